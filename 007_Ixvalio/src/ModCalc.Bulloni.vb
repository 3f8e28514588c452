' Computes the characteristic strengths, stiffness, effective number and minimum spacings of a
' bolted timber connection, and picks the drawing for a connector and joint combination.
' calcola_bullone works through conn in a fixed order: lengths, withdrawal, embedding strengths,
' yield moment, Kser, effective numbers and then spacings. Each result is stored back in conn and,
' through compila, added as one report row to stringheOut. The updated conn comes back inside
' ritornoCalcoloConnessione, whose ret flag is True only when the end is reached. GestioneForm
' turns the connector type into a tab index and a two-digit code, then loads the matching image
' into the picture box and into ImmagineStampa1.
#Region "Imports"

Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Math
Imports Microsoft.VisualBasic

Imports StaticLib
Imports StaticLib.GestioneFilesString
Imports StaticLib.Stringhe
Imports GestArch.StringheFiles
Imports GestArch.controlloVersione
Imports Ixvalio.Enumerazioni
Imports Ixvalio.ModCalc
Imports Ixvalio.ElaborazioneTabelle

#End Region ' Imports

Partial Module ModCalc

#Region "Variabili e costanti locali"


#End Region 'Variabili e costanti locali

#Region "Chiodi-Graffe-Spinotti"

    ''' <summary>
    ''' Results are written into conn's fields and handed back through ret.RitornoConnessione, so
    ''' callers should read them from the return value. Report rows are appended to stringheOut in
    ''' the same order the quantities are computed.
    ''' </summary>
    Public Function calcola_bullone(ByRef stringheOut() As strutturaStringa, ByVal conn As dati_connessione) As ritornoCalcoloConnessione
        Dim ret As New ritornoCalcoloConnessione
        ' ret starts as a failure and is set True only at the last step, so every early Return
        ' reports failure.
        ret.ret = False

        compila(stringheOut, "Lunghezza efficace elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
        compila(stringheOut, "Lunghezza efficace elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
        '#Region "Resistenza a estrazione dalla parte laterale"

        '#Region "caratteristiche geometriche"

        If conn.collegati = tipoCollegati.AcciaioLegnoAcciaio Then
            ' For steel-timber-steel the outer steel plates bear the nut. contrasto is forced to
            ' piastra and the plate thickness is taken from t1, replacing whatever the caller set.
            conn.contrasto = tipoContrasto.piastra
            conn.spPia = conn.t1
        End If

        ' If contrasto is neither rondella nor piastra, A keeps its default of 0, so Faxrk becomes
        ' 0 unless flagEstrazione supplies a value.
        Dim A As Single
        If conn.contrasto = tipoContrasto.rondella Then
            ' A washer no wider than the bolt would give zero or negative bearing area, so the
            ' calculation stops with a message.
            If conn.drond <= conn.d Then
                ret.stringaRitorno = "Inserire diametro rondella"
                ret.RitornoConnessione = conn
                ret.ret = False
                Return ret
            End If
            ' The washer diameter is capped at 4d and the run continues. For example, d = 12 and
            ' drond = 60 becomes 48, with the message "ridotta a 48 mm". That message stays in the
            ' result unless a later early exit replaces it.
            If conn.drond > 4 * conn.d Then
                conn.drond = 4 * conn.d
                ret.stringaRitorno = "rondella non proporzionata, ridotta a " & Format(conn.drond, "00") & " mm"
                ' A is the washer's annular area, π(drond² − d²)/4, with π as 3.1415. For d = 12
                ' and drond = 48 this gives 3.1415 × (576 − 36) ≈ 1696.4 mm².
                A = 3.1415 * (conn.drond ^ 2 / 4 - conn.d ^ 2 / 4)
            Else
                A = 3.1415 * (conn.drond ^ 2 / 4 - conn.d ^ 2 / 4)
            End If
        ElseIf conn.contrasto = tipoContrasto.piastra Then
            ' A zero or negative plate thickness stops the calculation, because the equivalent
            ' washer diameter below is derived from it.
            If conn.spPia <= 0 Then
                ret.stringaRitorno = "Inserire spessore piastra"
                ret.RitornoConnessione = conn
                ret.ret = False
                Return ret
            End If
            ' The equivalent diameter obtained from the plate is written back into conn.drond, so
            ' it reaches the caller as if it were a washer.
            conn.drond = min_(12 * conn.spPia, 4 * conn.d)
            A = 3.1415 * (conn.drond ^ 2 / 4 - conn.d ^ 2 / 4)
        End If

        ' When flagEstrazione is set, the user's withdrawal value replaces the bearing value.
        ' Otherwise Faxrk is 3·A times what Min_ returns for the two fc90k values. For example, A
        ' = 1696.4 with 2.5 gives about 12723 N.
        If conn.flagEstrazione = True Then
            conn.Faxrk = conn.estrazione
        Else
            conn.Faxrk = A * Min_(conn.Legno_1.fc90k, conn.Legno_2.fc90k) * 3
        End If

        compila(stringheOut, "Resistenza a estrazione ", "Fax,Rk", Format(conn.Faxrk, "0"), 1, False, "N", False)

        ' nefe is simply nc·nf and does not depend on the nef computed later by NumeroEfficace.
        conn.nefe = conn.nc * conn.nf

        '#End Region ' resistenza ad estrazione


        '#Region " resistenze caratteristiche a rifollamento "

        Select Case conn.collegati
            ' Element 1 is the panel and element 2 is timber. Plywood uses 0.11(1 − 0.01d)ρ; OSB
            ' and particleboard use 50·d^-0.6·t^0.2. No grain-angle reduction is applied to the
            ' panel, and a panel type not listed leaves fh1k unchanged.
            Case tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello
                Select Case conn.Pannello.tipoGenerale
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                        conn.fh1k = 0.11 * (1 - 0.01 * conn.d) * conn.MassaVolumetrica_t1
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB, ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                        conn.fh1k = 50 * conn.d ^ -0.6 * conn.t1 ^ 0.2
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                        ' Gypsum-fibre panels end the calculation with a message instead of
                        ' producing a strength.
                        ret.stringaRitorno = "Pannello non omologato per questi connettori"
                        ret.RitornoConnessione = conn
                        ret.ret = False
                        Return ret
                End Select
                ' Timber embedding parallel to grain, 0.082(1 − 0.01d)ρ, is divided by k45·sin²α +
                ' cos²α, with α in radians. For d = 12, ρ = 350 and α = π/2: fh0k ≈ 25.26, k45 =
                ' 1.53, fh2k ≈ 16.51 N/mm².
                conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.MassaVolumetrica_t2
                Dim k45 As Single = 1.35 + 0.015 * conn.d
                conn.fh2k = conn.fh0k / (k45 * (Sin(conn.a2) ^ 2) + (Cos(conn.a2) ^ 2))
                compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
            ' Here the order is reversed: element 1 is timber at angle a1 and element 2 is the
            ' panel. Plywood takes its density from Pannello.rk rather than from
            ' MassaVolumetrica_t2.
            Case tipoCollegati.LegnoPannelloLegno
                conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                Dim k45 As Single = 1.35 + 0.015 * conn.d
                conn.fh1k = conn.fh0k / (k45 * (Sin(conn.a1) ^ 2) + (Cos(conn.a1) ^ 2))
                Select Case conn.Pannello.tipoGenerale
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                        conn.fh2k = 0.11 * (1 - 0.01 * conn.d) * conn.Pannello.rk
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB, ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                        conn.fh2k = 50 * conn.d ^ -0.6 * conn.t2 ^ 0.2
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                        ret.stringaRitorno = "Pannello non omologato per questi connettori"
                        ret.RitornoConnessione = conn
                        ret.ret = False
                        Return ret
                End Select
                compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
            ' With steel on both outer sides, only the inner timber (element 2) gets an embedding
            ' strength; fh1k is not set in this branch.
            Case tipoCollegati.AcciaioLegnoAcciaio
                conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                Dim k45 As Single = 1.35 + 0.015 * conn.d
                conn.fh2k = conn.fh0k / (k45 * (Sin(conn.a2) ^ 2) + (Cos(conn.a2) ^ 2))
                compila(stringheOut, "Resistenza caratteristica a rifollamento", "Fh0,k", Format(conn.fh0k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 2", "Fhα" & "2,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
            ' In these layouts only element 1 is timber, so fh2k is not set.
            Case tipoCollegati.AcciaioLegno, tipoCollegati.LegnoAcciaioLegno
                conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                Dim k45 As Single = 1.35 + 0.015 * conn.d
                conn.fh1k = conn.fh0k / (k45 * (Sin(conn.a1) ^ 2) + (Cos(conn.a1) ^ 2))
                compila(stringheOut, "Resistenza caratteristica a rifollamento", "Fh0,k", Format(conn.fh0k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 1", "Fhα" & "1,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
            ' The remaining layouts compute both timbers. fh0k is overwritten by element 2's
            ' value, so the stored fh0k belongs to element 2.
            Case Else
                Dim k45 As Single = 1.35 + 0.015 * conn.d
                conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                conn.fh1k = conn.fh0k / (k45 * (Sin(conn.a1) ^ 2) + (Cos(conn.a1) ^ 2))
                conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                conn.fh2k = conn.fh0k / (k45 * (Sin(conn.a2) ^ 2) + (Cos(conn.a2) ^ 2))
                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 1", "Fhα" & "1,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)

                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 2", "Fhα" & "2,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
        End Select

        '#End Region

        '#Region "Momento di snervamento dell'acciaio"

        Dim k90 As Single = 1.8 / conn.d ^ 0.4
        ' This equals 0.3·fuk·d^2.6, written as (1.8/d^0.4)·fuk·d³/6. For d = 12 and fuk = 800 it
        ' gives about 153500 Nmm.
        conn.Myk = k90 * conn.Acciaio_bulloni.fuk * (conn.d ^ 3) / 6
        compila(stringheOut, "Momento di snervamento acciaio", "Myk", Format(conn.Myk, "0"), 1, False, "Nmm", False)

        '#End Region


        '#Region "Valore aliquota max da applicare al contributo trazione rispetto taglio"
        conn.aliquota_contributo = 0.25
        ' The maximum share of the tension contribution is fixed at 0.25 and reported without a
        ' symbol or unit.
        compila(stringheOut, "Max aliquota (rispetto taglio) contributo trazione", "", Format(conn.aliquota_contributo, "0.00"), 1, False, "", False)

        '#End Region

        '#Region "Valutazione Kser"

        Dim MassaVol_effettiva As Single
        ' A layout missing from both Select blocks leaves MassaVol_effettiva and k at 0, which
        ' makes Kser 0.
        Dim k As Single

        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno
                ' Two timbers use the geometric mean of their mean densities. Panel layouts use
                ' Pannello.rk in place of the panel's mean density.
                MassaVol_effettiva = Sqrt(conn.Legno_1.rm * conn.Legno_2.rm)
            Case tipoCollegati.AcciaioLegno, tipoCollegati.LegnoAcciaioLegno
                MassaVol_effettiva = conn.Legno_1.rm
            Case tipoCollegati.AcciaioLegnoAcciaio
                MassaVol_effettiva = conn.Legno_2.rm
            Case tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello
                MassaVol_effettiva = Sqrt(conn.Pannello.rk * conn.Legno_2.rm)
            Case tipoCollegati.LegnoPannelloLegno
                MassaVol_effettiva = Sqrt(conn.Pannello.rk * conn.Legno_1.rm)
        End Select

        Select Case conn.collegati
            Case tipoCollegati.AcciaioLegno, tipoCollegati.AcciaioLegnoAcciaio, tipoCollegati.LegnoAcciaioLegno
                ' Steel-to-timber layouts double the slip modulus.
                k = 2
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno, tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello, tipoCollegati.LegnoPannelloLegno
                k = 1
        End Select

        ' Kser = ρm^1.5·d/23·k. For ρm = 420, d = 12 and steel (k = 2): 8607.4 × 12 / 23 × 2 ≈
        ' 8982 N/mm.
        conn.Kser = (MassaVol_effettiva ^ 1.5) * conn.d / 23 * k

        '#End Region ' Valutazione Kser

        '#Region "Valutazione Numero Efficace del connettore"

        Dim numefficace1 As numeriEfficaci = NumeroEfficace(conn.ferramenta, conn, conn.a1DEG, False)
        ' Each element is checked at its own grain angle in degrees. A failure returns without
        ' setting a message, so stringaRitorno holds only what earlier steps left there.
        If Not numefficace1.ret Then
            ret.RitornoConnessione = conn
            ret.ret = False
            Return ret
        End If

        Dim numefficace2 As numeriEfficaci = NumeroEfficace(conn.ferramenta, conn, conn.a2DEG, False)
        If Not numefficace2.ret Then
            ret.RitornoConnessione = conn
            ret.ret = False
            Return ret
        End If

        conn.nef1 = numefficace1.nef
        conn.nef2 = numefficace2.nef
        ' The connection is governed by the smaller of the two effective numbers.
        conn.nef = Min(conn.nef1, conn.nef2)


        compila(stringheOut, "Numero efficace perni paralleli alle fibre elemento 1", "nef", Format(conn.nef1, "0.00"), 1, False, "", False)
        compila(stringheOut, "Numero efficace perni paralleli alle fibre elemento 2", "nef", Format(conn.nef2, "0.00"), 1, False, "", False)
        compila(stringheOut, "Numero efficace perni paralleli alle fibre", "nef", Format(conn.nef, "0.00"), 1, False, "", False)

        '#End Region 'Valutazione Numero Efficace del connettore

        conn.dis1 = tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t1, conn.MassaVolumetrica_t1, conn.d, 0, conn.a1, conn.a1DEGorig, False, False)
        conn.da1_1 = conn.dis1.a1
        conn.da2_1 = conn.dis1.a2
        conn.da3f_1 = conn.dis1.a3f
        conn.da3c_1 = conn.dis1.a3c
        conn.da4f_1 = conn.dis1.a4f
        conn.da4c_1 = conn.dis1.a4c

        conn.dis2 = tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t2, conn.MassaVolumetrica_t2, conn.d, 0, conn.a2, conn.a2DEGorig, False, False)
        conn.da1_2 = conn.dis2.a1
        conn.da2_2 = conn.dis2.a2
        conn.da3f_2 = conn.dis2.a3f
        conn.da3c_2 = conn.dis2.a3c
        conn.da4f_2 = conn.dis2.a4f
        conn.da4c_2 = conn.dis2.a4c

        ' Spacings are still computed for a steel element but are left out of the report. Each
        ' timber or panel element gets a heading row followed by its six distances.
        If conn.Materiale_t1 <> materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 1 (" & conn.Materiale_t1.ToString & "):", "", "", 2, False, "", False)
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_1, "0"), 1, False, "mm", False)
        End If

        If conn.Materiale_t2 <> materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 2 (" & conn.Materiale_t2.ToString & "):", "", "", 2, False, "", False)
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_2, "0"), 1, False, "mm", False)
        End If

        ' conn.ret is also set so that the returned connection carries its own success flag
        ' alongside ret.ret.
        conn.ret = True
        ret.RitornoConnessione = conn
        ret.ret = True

        Return ret

    End Function

#End Region ' Chiodi - Graffe


    ''' <summary>
    ''' stringa_conn is built from two digits: the first is the connector type, the second the joint
    ''' layout. Both nail kinds share code 1 and tab 0. An unlisted connector leaves ind at 0 and
    ''' the code one digit long, which ends in null.png.
    ''' </summary>
    Public Sub GestioneForm(ByVal conn As tipoFerramenta, ByVal coll As tipoCollegati, ByVal pbx_principale As PictureBox, ByVal tab1 As TabControl)
        Dim ind As Int16

        Dim stringa_conn As String = ""

        Select Case conn
            Case tipoFerramenta.ChiodoLiscio
                stringa_conn = "1"
                ind = 0
            Case tipoFerramenta.ChiodoAderenzaMigliorata
                stringa_conn = "1"
                ind = 0
            Case tipoFerramenta.vite
                stringa_conn = "2"
                ind = 1
            Case tipoFerramenta.PernoAcciaio
                stringa_conn = "3"
                ind = 2
            Case tipoFerramenta.Bullone
                stringa_conn = "4"
                ind = 3
            Case tipoFerramenta.Cambretta
                stringa_conn = "5"
                ind = 4
        End Select

        Dim stringa_img As String = ""

        ' A failure to select the tab, for example when there are fewer pages than ind + 1, is
        ' ignored so that the image is still loaded.
        Try
            tab1.SelectedTab = tab1.TabPages(ind)
            tab1.Refresh()
        Catch ex As Exception
        End Try

        Select Case coll
            Case tipoCollegati.LegnoLegno
                stringa_conn = stringa_conn & "1"
            Case tipoCollegati.AcciaioLegno
                stringa_conn = stringa_conn & "2"
            Case tipoCollegati.LegnoLegnoLegno
                stringa_conn = stringa_conn & "3"
            Case tipoCollegati.AcciaioLegnoAcciaio
                stringa_conn = stringa_conn & "4"
            Case tipoCollegati.LegnoAcciaioLegno
                stringa_conn = stringa_conn & "5"
            Case tipoCollegati.PannelloLegno
                stringa_conn = stringa_conn & "6"
            Case tipoCollegati.PannelloLegnoPannello
                stringa_conn = stringa_conn & "7"
            Case tipoCollegati.LegnoPannelloLegno
                stringa_conn = stringa_conn & "8"
        End Select

        ' Combinations without a drawing fall back to null.png. For staples, only layouts 1 and 6
        ' have their own images; the rest reach Case Else.
        Select Case stringa_conn
            Case "11"
                stringa_img = "\LL chiodi.png"
            Case "12"
                stringa_img = "\LA chiodi.png"
            Case "13"
                stringa_img = "\LLL chiodi.png"
            Case "14"
                stringa_img = "\null.png"
            Case "15"
                stringa_img = "\null.png"
            Case "16"
                stringa_img = "\PL chiodi.png"
            Case "17"
                stringa_img = "\null.png"
            Case "18"
                stringa_img = "\LPL chiodi.png"
            Case "21"
                stringa_img = "\LL viti.png"
            Case "22"
                stringa_img = "\LA viti.png"
            Case "23"
                stringa_img = "\LLL viti.png"
            Case "24"
                stringa_img = "\null.png"
            Case "25"
                stringa_img = "\null.png"
            Case "26"
                stringa_img = "\PL viti.png"
            Case "27"
                stringa_img = "\null.png"
            Case "28"
                stringa_img = "\LPL viti.png"
            Case "31"
                stringa_img = "\LL perni.png"
            Case "32"
                stringa_img = "\null.png"
            Case "33"
                stringa_img = "\LLL perni.png"
            Case "34"
                stringa_img = "\null.png"
            Case "35"
                stringa_img = "\LAL perni.png"
            Case "36"
                stringa_img = "\null.png"
            Case "37"
                stringa_img = "\null.png"
            Case "38"
                stringa_img = "\LPL perni.png"

            Case "41"
                stringa_img = "\LL bulloni.png"
            Case "42"
                stringa_img = "\LA bulloni.png"
            Case "43"
                stringa_img = "\LLL bulloni.png"
            Case "44"
                stringa_img = "\ALA bulloni.png"
            Case "45"
                stringa_img = "\LAL bulloni.png"
            Case "46"
                stringa_img = "\PL bulloni.png"
            Case "47"
                stringa_img = "\PLP bulloni.png"
            Case "48"
                stringa_img = "\LPL bulloni.png"
            Case "51"
                stringa_img = "\LL graffe.png"
            Case "56"
                stringa_img = "\PL graffe.png"
            Case Else
                stringa_img = "\null.png"

        End Select

        ' StretchImage makes the drawing fill the picture box whatever the image size.
        pbx_principale.SizeMode = PictureBoxSizeMode.StretchImage
        ' dirImage must be set before this call. immagineDaFile throws if the file is missing. The
        ' second load gives the print image its own Image object, separate from the picture box.
        pbx_principale.Image = immagineDaFile(dirImage & "\Immagini\" & stringa_img)
        ImmagineStampa1 = immagineDaFile(dirImage & "\Immagini\" & stringa_img)

    End Sub


End Module 'ModCalc
