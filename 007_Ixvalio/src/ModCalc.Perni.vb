' Calculates the characteristic values of a dowel connection between timber, steel or panel
' members and writes each value as a labelled row through compila into stringheOut. The depths
' come first from trovaSpessori, and the configuration decides whether the calculation can go on.
' It then works out the embedding strengths, the yield moment, the slip modulus, the effective
' numbers from NumeroEfficace and the minimum distances from tornaDistanzeNew, storing each one on
' conn. Every exit puts conn into ris.RitornoConnessione, and ris.ret is True only when the last
' step is reached.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Math

Imports Dxf
Imports devDept.Serialization
Imports Ixvalio.cls_Materiali


Partial Module ModCalc

    ''' <summary>
    ''' Returns ris with ret True only after every step succeeds; each early exit sets ret False and
    ''' returns conn with whatever has been filled in so far, and any rows already added to
    ''' stringheOut stay there.
    ''' </summary>
    Public Function calcola_perno(ByRef stringheOut() As strutturaStringa, ByVal conn As dati_connessione) As ritornoCalcoloConnessione

        Dim ris As New ritornoCalcoloConnessione
        ris.ret = False

        ' The penetration depths from trovaSpessori overwrite conn.t1 and conn.t2 before any
        ' check, so the depth rows and the OSB formula further down use these values, not the ones
        ' passed in.
        Dim sp As profondità = trovaSpessori(conn)

        conn.t1 = sp.profT1
        conn.t2 = sp.profT2

        ' Only LegnoLegno, LegnoLegnoLegno, LegnoAcciaioLegno and LegnoPannelloLegno go on, and
        ' each of them needs t1 > 0; t2 is printed but not checked.
        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno
                If conn.t1 > 0 Then
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
                Else
                    ris.stringaRitorno = "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    ris.RitornoConnessione = conn
                    ris.ret = False
                    Return ris
                End If
            Case tipoCollegati.LegnoLegnoLegno
                If conn.t1 > 0 Then
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
                Else
                    ris.stringaRitorno = "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    ris.RitornoConnessione = conn
                    ris.ret = False
                    Return ris
                End If
            ' Configurations with an outer steel plate or an outer panel return "PERNI NON
            ' AMMESSI" before any strength is computed.
            Case tipoCollegati.AcciaioLegno
                ris.stringaRitorno = "PERNI NON AMMESSI"
                ris.RitornoConnessione = conn
                ris.ret = False
                Return ris
            Case tipoCollegati.LegnoAcciaioLegno
                If conn.t1 > 0 Then
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
                Else
                    ris.stringaRitorno = "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    ris.RitornoConnessione = conn
                    ris.ret = False
                    Return ris
                End If
            Case tipoCollegati.AcciaioLegnoAcciaio
                ris.stringaRitorno = "PERNI NON AMMESSI"
                ris.RitornoConnessione = conn
                ris.ret = False
                Return ris
            Case tipoCollegati.PannelloLegno
                ris.stringaRitorno = "PERNI NON AMMESSI"
                ris.RitornoConnessione = conn
                ris.ret = False
                Return ris
            Case tipoCollegati.LegnoPannelloLegno
                If conn.t1 > 0 Then
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
                Else
                    ris.stringaRitorno = "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    ris.RitornoConnessione = conn
                    ris.ret = False
                    Return ris
                End If
            Case tipoCollegati.PannelloLegnoPannello
                ris.stringaRitorno = "PERNI NON AMMESSI"
                ris.RitornoConnessione = conn
                ris.ret = False
                Return ris

        End Select
        ' The withdrawal resistance and nefe are set to zero, so the Fax,Rk row always shows 0.
        conn.nefe = 0
        conn.Faxrk = 0
        Call compila(stringheOut, "Resistenza a estrazione ", "Fax,Rk", Format(conn.Faxrk, "0"), 1, False, "N", False)

        Select Case conn.collegati
            Case tipoCollegati.LegnoPannelloLegno
                ' fh0k = 0.082(1-0.01d)ρk; for d=12 and ρk=350 this gives 0.082*0.88*350 = 25.26
                ' N/mm². Kdef = 1.35+0.015*12 = 1.53, so at a1 = 90° (Sin and Cos take radians)
                ' fh1k = 25.26/1.53 = 16.51, and at 0° fh1k equals fh0k.
                conn.fh0k = (0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)
                Dim Kdef As Single = (1.35 + 0.015 * conn.d)
                conn.fh1k = conn.fh0k / (Kdef * Sin(conn.a1) ^ 2 + Cos(conn.a1) ^ 2)

                ' The panel strength depends on the panel type. OSB with d=12 and t2=18 gives
                ' 50*12^-0.6*18^0.2 = 50*0.2252*1.7826 = 20.07 N/mm². Gypsum fibre panels are
                ' rejected, and a type not listed here leaves fh2k as it was.
                Select Case conn.Pannello.tipoGenerale
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                        'O.11(1-O.O1d)ρk
                        conn.fh2k = (0.11 * (1 - 0.01 * conn.d)) * conn.Pannello.rk
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB, ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                        conn.fh2k = 50 * conn.d ^ -0.6 * conn.t2 ^ 0.2
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                        ris.stringaRitorno = "Pannello non omologato per questi connettori"
                        ris.RitornoConnessione = conn
                        ris.ret = False
                        Return ris

                End Select
                ' Both rows carry the same symbol "Fh,k"; only the description tells timber from
                ' panel.
                Call compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                Call compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
            Case Else
                ' fh0k is reused for each member, so after this block it holds member 2's value,
                ' not member 1's.
                Dim Kdef As Single = (1.35 + 0.015 * conn.d)
                conn.fh0k = (0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)
                conn.fh1k = conn.fh0k / (Kdef * Sin(conn.a1) ^ 2 + Cos(conn.a1) ^ 2)

                conn.fh0k = (0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk)
                conn.fh2k = conn.fh0k / (Kdef * Sin(conn.a2) ^ 2 + Cos(conn.a2) ^ 2)

                ' With a central steel plate only member 1's strength is printed. Each
                ' configuration that passes the first check has its own branch, so Stop is reached
                ' only by a value not listed there.
                Select Case conn.collegati
                    Case tipoCollegati.LegnoAcciaioLegno
                        Call compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 1", "Fhα1,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                    Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno
                        Call compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 1", "Fhα1,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                        Call compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 2", "Fhα2,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
                    Case Else
                        Stop
                End Select
        End Select

        ' The yield moment is Myk = (1.8/d^0.4)*fuk*d³/6, which is 0.3*fuk*d^2.6. For d=12 and
        ' fuk=360: kcoeff = 1.8/2.702 = 0.666, and 0.666*360*288 ≈ 69070 Nmm.
        Dim kcoeff As Single = (1.8 / conn.d ^ 0.4)
        conn.Myk = kcoeff * conn.Acciaio_perni.fuk * conn.d ^ 3 / 6
        Call compila(stringheOut, "Momento di snervamento acciaio", "Myk", Format(conn.Myk, "0"), 1, False, "Nmm", False)

        ' The rope-effect contribution is fixed at zero and printed as 0.00.
        conn.aliquota_contributo = 0

        Call compila(stringheOut, "Max aliquota (rispetto taglio) contributo trazione", "", Format(conn.aliquota_contributo, "0.00"), 1, False, "", False)

        Dim Rm As Single

        ' This is the mean density used for the slip modulus. Two timber members take the
        ' geometric mean of their rm. A steel pairing uses the single timber member. Panel
        ' pairings multiply the panel's rk, not an rm, by the timber's rm.
        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno
                Rm = Sqrt(conn.Legno_1.rm * conn.Legno_2.rm)
            Case tipoCollegati.AcciaioLegno, tipoCollegati.LegnoAcciaioLegno
                Rm = conn.Legno_1.rm
            Case tipoCollegati.AcciaioLegnoAcciaio
                Rm = conn.Legno_2.rm
            Case tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello
                Rm = Sqrt(conn.Pannello.rk * (conn.Legno_2.rm))
            Case tipoCollegati.LegnoPannelloLegno
                Rm = Sqrt(conn.Pannello.rk * (conn.Legno_1.rm))
        End Select

        Dim mult As Single

        ' Configurations that include steel double the slip modulus; all the others keep it as it
        ' is.
        Select Case conn.collegati
            Case tipoCollegati.AcciaioLegno, tipoCollegati.AcciaioLegnoAcciaio, tipoCollegati.LegnoAcciaioLegno
                mult = 2
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno, tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello, tipoCollegati.LegnoPannelloLegno
                mult = 1
        End Select

        ' Kser = ρm^1.5*d/23*mult. For ρm=420, d=12 and a steel plate this gives 8607.5*12/23*2 ≈
        ' 8982 N/mm. It is stored on conn but not printed.
        conn.Kser = Rm ^ 1.5 * conn.d / 23 * mult


        '**************************************************************************'
        '   Numero efficace dei perni soggetti a carico  laterale                 '
        '**************************************************************************'

        Dim numEff1 As New numeriEfficaci
        Dim numEff2 As New numeriEfficaci


        ' The effective number is computed separately at each member's grain angle in degrees. A
        ' failure returns without setting stringaRitorno, so the caller gets ret False with no
        ' message.
        numEff1 = NumeroEfficace(conn.ferramenta, conn, conn.a1DEG, False)
        If numEff1.ret = False Then
            ris.RitornoConnessione = conn
            ris.ret = False
            Return ris
        End If


        numEff2 = NumeroEfficace(conn.ferramenta, conn, conn.a2DEG, False)
        If numEff2.ret = False Then
            ris.RitornoConnessione = conn
            ris.ret = False
            Return ris
        End If

        conn.nef1 = numEff1.nef
        conn.nef2 = numEff2.nef
        ' The connection takes the smaller effective number; with nef1=3.2 and nef2=4.0, nef
        ' becomes 3.2.
        conn.nef = Min(conn.nef1, conn.nef2)


        Call compila(stringheOut, "Numero efficace perni paralleli alle fibre elemento 1", "nef", Format(conn.nef1, "0.00"), 1, False, "", False)
        Call compila(stringheOut, "Numero efficace perni paralleli alle fibre elemento 2", "nef", Format(conn.nef2, "0.00"), 1, False, "", False)
        Call compila(stringheOut, "Numero efficace perni paralleli alle fibre", "nef", Format(conn.nef, "0.00"), 1, False, "", False)

        ' Minimum distances for member 1 come from its material, its density, d, its grain angle
        ' in radians and its original angle in degrees. The six values are then copied into the
        ' per-member fields da*_1.
        conn.dis1 = tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t1, conn.MassaVolumetrica_t1, conn.d, 0, conn.a1, conn.a1DEGorig, False, False)
        conn.da1_1 = conn.dis1.a1
        conn.da2_1 = conn.dis1.a2
        conn.da3f_1 = conn.dis1.a3f
        conn.da3c_1 = conn.dis1.a3c
        conn.da4f_1 = conn.dis1.a4f
        conn.da4c_1 = conn.dis1.a4c

        ' The same lookup runs for member 2 with its own material, density and angle, and fills
        ' the da*_2 fields.
        conn.dis2 = tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t2, conn.MassaVolumetrica_t2, conn.d, 0, conn.a2, conn.a2DEGorig, False, False)
        conn.da1_2 = conn.dis2.a1
        conn.da2_2 = conn.dis2.a2
        conn.da3f_2 = conn.dis2.a3f
        conn.da3c_2 = conn.dis2.a3c
        conn.da4f_2 = conn.dis2.a4f
        conn.da4c_2 = conn.dis2.a4c

        ' No distance rows are written for a member made of steel, although its values are still
        ' stored on conn.
        If conn.Materiale_t1 <> materiali.acciaio Then
            Call compila(stringheOut, "DISTANZE MINIME elemento 1 (" & conn.Materiale_t1.ToString & "):", "", "", 2, False, "", False)
            Call compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_1, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_1, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_1, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_1, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_1, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_1, "0"), 1, False, "mm", False)

        End If
        ' Member 2's rows follow member 1's, so the order of the output rows depends on which
        ' members are steel.
        If conn.Materiale_t2 <> materiali.acciaio Then
            Call compila(stringheOut, "DISTANZE MINIME elemento 2 (" & conn.Materiale_t2.ToString & "):", "", "", 2, False, "", False)
            Call compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_2, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_2, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_2, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_2, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_2, "0"), 1, False, "mm", False)

            Call compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_2, "0"), 1, False, "mm", False)

        End If
        ' conn.ret and ris.ret are set True only here, after every row has been written.
        conn.ret = True
        ris.RitornoConnessione = conn
        ris.ret = True
        Return ris
    End Function


End Module
