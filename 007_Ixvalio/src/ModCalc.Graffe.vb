' Computes characteristic design values for stapled timber joints, either wood-to-wood or
' panel-to-wood, from a filled connection record. calcola_graffa first rejects unsupported inputs
' with an early return carrying a message. It then derives the effective penetration tef, which
' the withdrawal step depends on, and goes on to withdrawal resistance, embedding strength, yield
' moment, slip modulus and minimum spacings. Each derived value is written back into the
' connection and also appended as a report row into stringheOut through compila. The caller reads
' the ret flag, the message text and the updated connection from the returned structure.
Partial Module ModCalc
#Region "CALCOLO CONNESSIONI"

    ''' <summary>
    ''' Returns ret=False with stringaRitorno set on the first failed check. Only after every check
    ''' passes are ret=True and the computed connection returned in RitornoConnessione. Densities rk
    ''' are in kg/m³ and lengths in mm.
    ''' </summary>
    Public Function calcola_graffa(ByVal FRM As FormJoint, ByRef stringheOut() As strutturaStringa, ByVal conn As dati_connessione) As ritornoCalcoloConnessione
        Dim ret As New ritornoCalcoloConnessione
        ret.ret = False
        Dim strMsgAv As String
        Dim t2_p As Short, t2_tot As Short
        '
        'controlli preliminari
        '
        If conn.Legno_1.rk > 500 Or conn.Legno_2.rk > 500 Then
            ret.stringaRitorno = "GRAFFE NON AMMESSE PER MASSA VOLUMETRICA>500 Kg/mc"
            ret.RitornoConnessione = conn
            ret.ret = False
            Return ret
        End If
        If conn.d > 6 Then
            ret.stringaRitorno = "DIAMETRO GRAFFE>6 mm NON AMMESSO"
            ret.RitornoConnessione = conn
            ret.ret = False
            Return ret
        End If

        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno
                ' Minimum member thickness is max(7d, (13d−30)·rk/400), applied to both t1 and t2,
                ' first with the density of wood 1 and then with wood 2. E.g. d=6, rk=450: 7d=42
                ' and (78−30)·450/400=54, so 54 mm. For small d the second term goes negative
                ' (d=2, rk=380 gives −3.8), and 7d governs.
                If conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400) Or conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400) Then
                    ret.stringaRitorno = "NON AMMESSO SPESSORE INFERIORE A " & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400), "00") & " mm"
                    ret.RitornoConnessione = conn
                    ret.ret = False
                    Return ret
                End If
                If conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400) Or conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400) Then
                    ret.stringaRitorno = "NON AMMESSO SPESSORE INFERIORE A " & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400), "00") & " mm"
                    ret.RitornoConnessione = conn
                    ret.ret = False
                    Return ret
                End If
            Case tipoCollegati.PannelloLegno
                ' For panel-to-wood only t2, the wood side, is checked, using the density of wood
                ' 2.
                If conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400) Then
                    ret.stringaRitorno = "NON AMMESSO SPESSORE INFERIORE A " & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400), "00") & " mm"
                    ret.RitornoConnessione = conn
                    ret.ret = False
                    Return ret
                End If
            ' Only LegnoLegno and PannelloLegno get past this point; any other joint type returns
            ' here.
            Case Else
                ret.stringaRitorno = "TIPO DI COLLEGAMENTO NON AMMESSO"
                ret.RitornoConnessione = conn
                ret.ret = False
                Return ret
        End Select


        '
        'fine controlli preliminari
        '

        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno

                ' t2_tot keeps the original thickness of the point-side member, because t2 is
                ' overwritten a few lines below and the penetration check still needs the
                ' original.
                t2_p = conn.t1
                t2_tot = conn.t2
                'inserimento automatico
                conn.tef = conn.lh - conn.t1
                If conn.tef > conn.t2 Then
                    conn.tef = conn.t2
                    strMsgAv = "il collegamento esce dalla parte opposta"
                End If
                ' From here on, t2 means penetration depth, not member thickness, so the report
                ' row and every later use of t2 see tef.
                conn.t2 = conn.tef

                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm")
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm")

            Case tipoCollegati.PannelloLegno

                t2_p = conn.t1
                t2_tot = conn.t2
                'inserimento automatico
                conn.tef = conn.lh - conn.t1
                If conn.tef > conn.t2 Then
                    conn.tef = conn.t2
                    strMsgAv = "il collegamento esce dalla parte opposta"
                End If
                conn.t2 = conn.tef
                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm")
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm")

            Case tipoCollegati.LegnoLegnoLegno

            Case tipoCollegati.AcciaioLegno

            Case tipoCollegati.LegnoAcciaioLegno

            Case tipoCollegati.AcciaioLegnoAcciaio

            Case tipoCollegati.LegnoPannelloLegno

            Case tipoCollegati.PannelloLegnoPannello

        End Select


        ' Fails when tef < 14d (written as tef/14 < d). E.g. with d=2, tef=28 passes exactly,
        ' while tef=23 gives 1.64 < 2 and fails. Both branches return, and the returned connection
        ' already carries the overwritten t2 and tef.
        If conn.tef / 14 < conn.d Then
            ' Compares against the original member thickness. If even the full member is thinner
            ' than 14d, a longer staple cannot help; otherwise the message points at the connector
            ' length.
            If t2_tot < 14 * conn.d Then
                ret.stringaRitorno = "Spessore lato punta minore della lunghezza minima di penetrazione ( " & Format(8 * conn.d, "00") & "mm (8d))"
                ret.RitornoConnessione = conn
                ret.ret = False
                Return ret
            Else
                ret.stringaRitorno = "LUNGHEZZA MINIMA PENETRAZIONE" & Format(14 * conn.d, "00") & "mm (14d)" & vbNewLine & "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                ret.RitornoConnessione = conn
                ret.ret = False
                Return ret
            End If
        End If


        'END CONTROLLI

        'nefe
        conn.nefe = conn.nc * conn.nf


        ' Withdrawal and head pull-through parameters both scale with the square of wood 1
        ' density; e.g. rk=350 gives Faxk=2.45 and Fheadk=8.575.
        conn.Faxk = (1.9999999999999998E-05) * conn.Legno_1.rk ^ 2
        conn.Fheadk = 0.00007 * conn.Legno_1.rk ^ 2
        ' Takes the smaller of withdrawal along tef and withdrawal along t1 plus head pull-through
        ' on dh². E.g. Faxk=2.45, d=2, tef=28, t1=12, dh=4: 137.2 against 58.8+137.2=196, so
        ' Faxrk=137.2 N.
        conn.Faxrk = min_(conn.Faxk * conn.d * conn.tef, conn.Faxk * conn.d * conn.t1 + conn.Fheadk * conn.dh ^ 2)
        compila(stringheOut, "Resistenza a estrazione calcolata", "Fax,Rk", Format(conn.Faxrk, "0"), 1, False, "N")

        Select Case conn.collegati

            Case tipoCollegati.PannelloLegno
                ' Panel embedding strength depends on the panel type, and types not listed here
                ' leave fh1k as it was. Fibre-gypsum panels also restrict d to 1.5–3 mm and return
                ' a failure otherwise.
                Select Case conn.Pannello.tipoGenerale
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato

                        conn.fh1k = 0.11 * conn.Pannello.rk * conn.d ^ -0.3

                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB
                        conn.fh1k = 30 * conn.d ^ -0.3 * conn.t1 ^ 0.6
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                        conn.fh1k = 65 * conn.d ^ -0.7 * conn.t1 ^ 0.1
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                        If conn.d < 1.5 Or conn.d > 3 Then
                            ret.stringaRitorno = "Diametro graffa non omologato 1.5 mm < d < 3 mm"
                            ret.RitornoConnessione = conn
                            ret.ret = False
                            Return ret
                        Else
                            conn.fh1k = 7 * conn.d ^ -0.7 * conn.t1 ^ 0.9
                        End If

                End Select
                ' Wood-side embedding is 0.082·(1−0.01d)·rk with pre-drilling and 0.082·rk·d^−0.3
                ' without it. E.g. rk=350, d=2 gives 28.13 N/mm² pre-drilled and about 23.3 N/mm²
                ' otherwise.
                If conn.d <= 8 Then
                    If conn.flagPreforo Then
                        conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                        conn.fh2k = conn.fh0k
                    Else
                        conn.fh0k = 0.082 * conn.Legno_2.rk * conn.d ^ -0.3
                        conn.fh2k = conn.fh0k
                    End If
                Else
                    conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                    Dim k90 As Single = 1.35 + 0.015 * conn.d
                    ' Above 8 mm the strength is reduced for the load-to-grain angle a2 through
                    ' k90·sin²+cos². Math.Sin and Math.Cos take a2 in radians.
                    conn.fh2k = conn.fh0k / (k90 * (Math.Sin(conn.a2) ^ 2) + (Math.Cos(conn.a2)) ^ 2)
                End If
                compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²")
                compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²")

            Case Else


                ' fh0k is reused as scratch, first for wood 1 and then for wood 2, so after this
                ' block it holds the wood 2 value.
                If conn.d <= 8 Then
                    If conn.flagPreforo Then
                        conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                        conn.fh1k = conn.fh0k
                        conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                        conn.fh2k = conn.fh0k
                    Else
                        conn.fh0k = 0.082 * conn.Legno_1.rk * conn.d ^ -0.3
                        conn.fh1k = conn.fh0k
                        conn.fh0k = 0.082 * conn.Legno_2.rk * conn.d ^ -0.3
                        conn.fh2k = conn.fh0k
                    End If
                Else
                    Dim k90 As Single = 1.35 + 0.015 * conn.d
                    conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                    ' Same angle reduction as the panel case, with a1 for member 1 and a2 for
                    ' member 2.
                    conn.fh1k = conn.fh0k / (k90 * (Math.Sin(conn.a1) ^ 2) + (Math.Cos(conn.a1)) ^ 2)
                    conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                    conn.fh2k = conn.fh0k / (k90 * (Math.Sin(conn.a2) ^ 2) + (Math.Cos(conn.a2)) ^ 2)
                End If
                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 1", "Fh1,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²")
                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 2", "Fh2,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²")

        End Select


        ' Yield moment is 240·d^2.6; e.g. d=2 gives about 1455 Nmm.
        conn.Myk = 240 * (conn.d ^ 2.6)

        compila(stringheOut, "Momento di snervamento acciaio", "Myk", Format(conn.Myk, "0"), 1, False, "Nmm")

        ' Fixed ratio, reported without symbol or unit.
        conn.aliquota_contributo = 0.15
        compila(stringheOut, "Max aliquota (rispetto taglio) contributo trazione", "", Format(conn.aliquota_contributo, "0.00"))


        Dim r As Single
        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno
                ' r combines mean densities. It uses the geometric mean for two woods, the single
                ' wood density when steel is involved, and panel rk together with wood rm for
                ' panel joints.
                r = Math.Sqrt(conn.Legno_1.rm * conn.Legno_2.rm)
            Case tipoCollegati.AcciaioLegno, tipoCollegati.LegnoAcciaioLegno
                r = conn.Legno_1.rm
            Case tipoCollegati.AcciaioLegnoAcciaio
                r = conn.Legno_2.rm
            Case tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello
                ' The panel side uses Pannello.rk as its density, since no mean value is read for
                ' the panel.
                r = Math.Sqrt(conn.Pannello.rk * conn.Legno_2.rm)
            Case tipoCollegati.LegnoPannelloLegno
                r = Math.Sqrt(conn.Pannello.rk * conn.Legno_1.rm)
        End Select
        Dim s As Single
        Select Case conn.collegati
            ' Steel-to-wood joints double the slip modulus.
            Case tipoCollegati.AcciaioLegno, tipoCollegati.AcciaioLegnoAcciaio, tipoCollegati.LegnoAcciaioLegno
                s = 2
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno, tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello, tipoCollegati.LegnoPannelloLegno
                s = 1
        End Select
        ' Kser = r^1.5·d^0.8/80·s. E.g. r=420, d=2, s=1: 8607.5·1.741/80 ≈ 187 N/mm.
        conn.Kser = (r ^ 1.5) * (conn.d ^ 0.8) / 80 * s


        ' No reduction is applied to staples in a row, so all effective counts equal nf.
        conn.nef1 = conn.nf
        conn.nef2 = conn.nf
        conn.nef = conn.nf
        compila(stringheOut, "Numero efficace chiodi paralleli alle fibre", "nef", Format(conn.nef, "0.00"), 1, False, "")
        ' Minimum spacings for each member come from tornaDistanzeNew. It receives that member's
        ' material, its density, its angle in radians with the original degree value, and the
        ' pre-drilling and staple-angle flags. The results are copied into the da*_1 and da*_2
        ' fields.
        conn.dis1 = distanze.tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t1, conn.Legno_1.rk, conn.d, 0, conn.a1, conn.a1DEGorig, conn.flagPreforo, conn.flagAngGraf)
        conn.da1_1 = conn.dis1.a1
        conn.da2_1 = conn.dis1.a2

        conn.da3f_1 = conn.dis1.a3f
        conn.da3c_1 = conn.dis1.a3c
        conn.da4f_1 = conn.dis1.a4f
        conn.da4c_1 = conn.dis1.a4c

        conn.dis2 = distanze.tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t2, conn.Legno_2.rk, conn.d, 0, conn.a2, conn.a2DEGorig, conn.flagPreforo, conn.flagAngGraf)
        conn.da1_2 = conn.dis2.a1
        conn.da2_2 = conn.dis2.a2

        conn.da3f_2 = conn.dis2.a3f
        conn.da3c_2 = conn.dis2.a3c
        conn.da4f_2 = conn.dis2.a4f
        conn.da4c_2 = conn.dis2.a4c

        ' Spacing rows are printed only for non-steel members. Each group is preceded by a row of
        ' kind 2 with the material name and no value.
        If conn.Materiale_t1 <> materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 1 (" & conn.Materiale_t1.ToString & "):", "", "", 2, False, "")
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_1, "0"), 1, False, "mm")
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_1, "0"), 1, False, "mm")
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_1, "0"), 1, False, "mm")
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_1, "0"), 1, False, "mm")
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_1, "0"), 1, False, "mm")
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_1, "0"), 1, False, "mm")
        End If
        If conn.Materiale_t2 <> materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 2 (" & conn.Materiale_t2.ToString & "):", "", "", 2, False, "")
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_2, "0"), 1, False, "mm")
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_2, "0"), 1, False, "mm")
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_2, "0"), 1, False, "mm")
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_2, "0"), 1, False, "mm")
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_2, "0"), 1, False, "mm")
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_2, "0"), 1, False, "mm")
        End If

        ' conn.ret marks the connection itself as computed, separately from the returned ret flag.
        conn.ret = True
        ret.RitornoConnessione = conn
        ret.ret = True
        Return ret
    End Function

#End Region

End Module
