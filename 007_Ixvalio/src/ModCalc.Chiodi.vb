' Checks whether a nailed connection in timber, panel or steel can be built, then computes its
' characteristic design values. The connection record `conn` moves through the checks in order:
' predrilling limits for undrilled nails, penetration length by connection type, minimum
' penetration, withdrawal capacity, embedment strengths, yield moment, slip modulus, effective
' nail count and minimum spacings. Each computed value is appended to `stringheOut` through
' `compila`, and several steps overwrite fields of `conn` that later steps read. Any failed check
' sets `ret` to False, puts the message in `stringaRitorno`, returns `conn` as modified so far,
' and stops, so callers must test `ret` before using the values.
Imports System.Math
Partial Module ModCalc
    ''' <summary>
    ''' The result is built in the function's own return variable. Every exit path copies the
    ''' updated `conn` into `RitornoConnessione`. The optional flag is passed only to the first
    ''' element's effective-number calculation.
    ''' </summary>
    Public Function calcola_chiodo(ByRef stringheOut As strutturaStringa(), ByVal conn As dati_connessione, Optional ByVal svincolaNeffPrimoStadioChiodiSenzaPreforo As Boolean = False) As ritornoCalcoloConnessione
        calcola_chiodo = New ritornoCalcoloConnessione
        calcola_chiodo.ret = True

        ' These limits apply only to nails without predrilling; predrilled nails skip all of them.
        If conn.flagPreforo = False Then
            ' Either member's density above 500 makes predrilling mandatory, whatever the
            ' connection type.
            If conn.Legno_1.rk > 500 Or conn.Legno_2.rk > 500 Then
                calcola_chiodo.stringaRitorno = "PREFORATURA OBBLIGATORIA PER MASSA VOLUMETRICA>500 Kg/mc"
                calcola_chiodo.RitornoConnessione = conn
                calcola_chiodo.ret = False
                Exit Function
            End If

            If conn.d > 6 Then
                calcola_chiodo.stringaRitorno = "PREFORATURA OBBLIGATORIA PER DIAMETRO>6 mm"
                calcola_chiodo.RitornoConnessione = conn
                calcola_chiodo.ret = False
                Exit Function
            End If

            ' Minimum thickness without predrilling is max(7d, (13d−30)·ρ/400). For example, with
            ' d=4 and ρ=350 the two terms are 28 and 19.25, so any thickness under 28 mm fails
            ' with "28".
            Select Case conn.collegati
                Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno
                    If conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400) _
                        Or conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400) Then
                        calcola_chiodo.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " _
                            & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400), "00") & " mm"
                        calcola_chiodo.RitornoConnessione = conn
                        calcola_chiodo.ret = False
                        Exit Function
                    End If

                    ' The same check is repeated with the second member's density, so the stricter
                    ' of the two densities governs both thicknesses.
                    If conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400) _
                        Or conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400) Then
                        calcola_chiodo.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " _
                            & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400), "00") & " mm"
                        calcola_chiodo.RitornoConnessione = conn
                        calcola_chiodo.ret = False
                        Exit Function
                    End If

                ' With a panel on the head side, only the timber member `t2` is checked.
                Case tipoCollegati.PannelloLegno
                    If conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400) Then
                        calcola_chiodo.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " _
                            & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400), "00") & " mm"
                        calcola_chiodo.RitornoConnessione = conn
                        calcola_chiodo.ret = False
                        Exit Function
                    End If

                ' Only the outer timber thickness `t1` is checked here, as it is for
                ' steel-to-timber below.
                Case tipoCollegati.LegnoPannelloLegno
                    If conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400) Then
                        calcola_chiodo.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " _
                            & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400), "00") & " mm"
                        calcola_chiodo.RitornoConnessione = conn
                        calcola_chiodo.ret = False
                        Exit Function
                    End If

                Case tipoCollegati.AcciaioLegno
                    If conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400) Then
                        calcola_chiodo.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " _
                            & Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400), "00") & " mm"
                        calcola_chiodo.RitornoConnessione = conn
                        calcola_chiodo.ret = False
                        Exit Function
                    End If

            End Select
        End If

        ' `s` stays empty unless the nail comes out of the far side. A non-empty value becomes the
        ' exit message once the Select Case ends.
        Dim s As String = ""

        ' The point-side thickness is saved before `t1` or `t2` is overwritten by the effective
        ' penetration. The minimum-penetration message reads this saved value.
        Dim LunghezzaStP_1 As Short
        Dim LunghezzaStP_2 As Short
        ' `tef` is the nail length left after the head-side layers. It is capped at the point-side
        ' thickness, and that thickness field is then overwritten with `tef`, so the withdrawal
        ' and embedment formulas that follow read the penetration, not the member thickness.
        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno
                LunghezzaStP_1 = conn.t1
                LunghezzaStP_2 = conn.t2
                ' For example, with t1=40, t2=60 and lh=90, tef=50 and t2 becomes 50. With lh=110,
                ' tef=70 exceeds 60, so it is capped and `s` forces a failure.
                conn.tef = conn.lh - conn.t1
                If conn.tef > conn.t2 Then
                    conn.tef = conn.t2
                    s = "il collegamento esce dalla parte opposta"
                End If
                conn.t2 = conn.tef
                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
            ' In a three-member connection the nail passes through the first two layers, and the
            ' point lands in a third layer whose thickness is taken from `t1`.
            Case tipoCollegati.LegnoLegnoLegno
                LunghezzaStP_1 = conn.t1 + conn.t2
                LunghezzaStP_2 = conn.t1
                conn.tef = conn.lh - conn.t1 - conn.t2
                If conn.tef > conn.t1 Then
                    conn.tef = conn.t1
                    s = "il collegamento esce dalla parte opposta"
                End If
                conn.t1 = conn.tef
                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.tIN1, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 3", "Lp3", Format(conn.t1, "0"), 1, False, "mm", False)
            ' The steel plate thickness is subtracted, and the rest must fit in timber `t1`.
            Case tipoCollegati.AcciaioLegno
                LunghezzaStP_1 = conn.t2
                LunghezzaStP_2 = conn.t1
                conn.tef = conn.lh - conn.spessore_acciaio
                If conn.tef > conn.t1 Then
                    conn.tef = conn.t1
                    s = "il collegamento esce dalla parte opposta"
                End If
                conn.t1 = conn.tef
                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
            ' Connections with a steel plate between timbers, steel on both sides, or a panel on
            ' both sides are rejected outright for nails.
            Case tipoCollegati.LegnoAcciaioLegno
                calcola_chiodo.stringaRitorno = "CHIODI NON AMMESSI"
                calcola_chiodo.RitornoConnessione = conn
                calcola_chiodo.ret = False
                Exit Function
            Case tipoCollegati.AcciaioLegnoAcciaio
                calcola_chiodo.stringaRitorno = "CHIODI NON AMMESSI"
                calcola_chiodo.RitornoConnessione = conn
                calcola_chiodo.ret = False
                Exit Function
            ' The panel thickness is subtracted, and the rest must fit in timber `t2`.
            Case tipoCollegati.PannelloLegno
                LunghezzaStP_1 = conn.t1
                LunghezzaStP_2 = conn.t2
                conn.tef = conn.lh - conn.spessore_pannello
                If conn.tef > conn.t2 Then
                    conn.tef = conn.t2
                    s = "il collegamento esce dalla parte opposta"
                End If
                conn.t2 = conn.tef
                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp1", Format(conn.t2, "0"), 1, False, "mm", False)
            Case tipoCollegati.LegnoPannelloLegno
                LunghezzaStP_1 = conn.t1 + conn.t2
                LunghezzaStP_2 = conn.t1
                conn.tef = conn.lh - conn.t1 - conn.spessore_pannello
                If conn.tef > conn.t1 Then
                    conn.tef = conn.t1
                    s = "il collegamento esce dalla parte opposta"
                End If
                conn.t1 = conn.tef
                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.tIN1, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp1", Format(conn.t2, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 3", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
            Case tipoCollegati.PannelloLegnoPannello
                calcola_chiodo.stringaRitorno = "CHIODI NON AMMESSI"
                calcola_chiodo.RitornoConnessione = conn
                calcola_chiodo.ret = False
                Exit Function
            Case Else
                Stop
        End Select

        ' A nail that passes right through is reported as a failure, not trimmed silently.
        If s <> "" Then
            calcola_chiodo.stringaRitorno = s
            calcola_chiodo.RitornoConnessione = conn
            calcola_chiodo.ret = False
            Exit Function
        End If

        ' The required penetration is 6d for predrilled nails and 8d otherwise. When it is not
        ' reached, the message tells whether the point-side member is too thin or only the nail is
        ' too short.
        If conn.flagPreforo = True Then
            ' For example, with d=4 and tef=30 undrilled, 30/8=3.75 < 4 fails. If the saved
            ' point-side thickness is at least 32, the message asks to check the connector length.
            If conn.tef / 6 < conn.d Then
                If LunghezzaStP_2 < 6 * conn.d Then
                    calcola_chiodo.stringaRitorno = "Spessore lato punta minore della lunghezza minima di penetrazione ( " & Format(6 * conn.d, "00") & "mm (6d))"
                    calcola_chiodo.RitornoConnessione = conn
                    calcola_chiodo.ret = False
                Else
                    calcola_chiodo.stringaRitorno = "LUNGHEZZA MINIMA PENETRAZIONE, " & Format(6 * conn.d, "00") & "mm (6d)" & vbCrLf & _
                        "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    calcola_chiodo.RitornoConnessione = conn
                    calcola_chiodo.ret = False
                End If
                Exit Function
            End If
        Else
            If conn.tef / 8 < conn.d Then
                If LunghezzaStP_2 < 8 * conn.d Then
                    calcola_chiodo.stringaRitorno = "Spessore lato punta minore della lunghezza minima di penetrazione ( " & Format(8 * conn.d, "00") & "mm (8d))"
                    calcola_chiodo.RitornoConnessione = conn
                    calcola_chiodo.ret = False
                Else
                    calcola_chiodo.stringaRitorno = "LUNGHEZZA MINIMA PENETRAZIONE" & Format(8 * conn.d, "00") & "mm (8d)" & vbCrLf & _
                    "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    calcola_chiodo.RitornoConnessione = conn
                    calcola_chiodo.ret = False
                End If
                Exit Function
            End If
        End If

        ' Total nail count is nails per row times rows.
        conn.nefe = conn.nc * conn.nf

        ' A preset withdrawal value replaces the whole calculation below.
        If conn.flagEstrazione = True Then  'RESISTENZA A ESTRAZIONE PREIMPOSTATA
            conn.Faxrk = conn.estrazione
            compila(stringheOut, "Resistenza a estrazione preimpostata", "Fax,Rk", Format(conn.Faxrk, "0"), 1, False, "N", False)
        Else
            Dim rho_k_Pre As Single
            Dim rho_k_Post As Single
            ' The first density feeds withdrawal along the penetration and the second feeds head
            ' pull-through. For two members the point-side density is `Legno_2` and the head side
            ' is `Legno_1`.
            Select Case conn.collegati
                Case tipoCollegati.LegnoLegnoLegno, tipoCollegati.LegnoPannelloLegno
                    rho_k_Pre = conn.Legno_1.rk
                    rho_k_Post = conn.Legno_1.rk
                Case tipoCollegati.AcciaioLegno
                    rho_k_Pre = conn.Legno_1.rk
                    rho_k_Post = conn.Legno_2.rk
                Case tipoCollegati.LegnoLegno, tipoCollegati.PannelloLegno
                    rho_k_Pre = conn.Legno_2.rk
                    rho_k_Post = conn.Legno_1.rk
                Case Else
                    Stop
            End Select

            ' Withdrawal strength per unit area is 2e-5·ρ². For example, ρ=350 gives 2.45 N/mm².
            Select Case conn.ferramenta
                Case tipoFerramenta.ChiodoAderenzaMigliorata
                    conn.Faxk = 0.00002 * rho_k_Pre ^ 2
                    Dim lReal As Single = conn.tef
                    Dim lef As Single
                    ' The reduction factor tef/(2d)−3 is 0 at tef=6d and 1 at tef=8d. For example,
                    ' with d=4 and tef=28 it is 0.5. From 8d upwards no reduction applies.
                    If lReal < (conn.d * 8) Then
                        lef = (conn.tef / (2 * conn.d)) - 3
                    Else
                        lef = 1
                    End If
                    Dim Fax_withHead As Single = conn.Faxk * conn.d * conn.tef * lef
                    ' Steel on the head side has no pull-through mode, so only point-side
                    ' withdrawal counts. Otherwise the lower of withdrawal and head pull-through
                    ' (7e-5·ρ²·dh²) governs.
                    Select Case conn.collegati
                        Case tipoCollegati.AcciaioLegno
                            conn.Faxrk = Fax_withHead
                        Case tipoCollegati.PannelloLegno
                            ' With a panel on the head side, pull-through uses the panel's
                            ' density, not the timber's.
                            conn.Fheadk = 0.00007 * conn.Pannello.rk ^ 2
                            Dim Fax_NoHead As Single = conn.Fheadk * conn.dh ^ 2
                            conn.Faxrk = min_(Fax_withHead, Fax_NoHead)
                        Case Else
                            conn.Fheadk = 0.00007 * rho_k_Post ^ 2
                            Dim Fax_NoHead As Single = conn.Fheadk * conn.dh ^ 2
                            conn.Faxrk = Math.Min(Fax_withHead, Fax_NoHead)
                    End Select
                Case tipoFerramenta.ChiodoLiscio
                    conn.Faxk = 0.00002 * rho_k_Pre ^ 2

                    Dim lReal As Single = conn.tef
                    Dim lef As Single
                    ' Smooth nails reduce more: tef/(4d)−2 is 0 at 8d and reaches 1 at 12d.
                    If lReal < (conn.d * 12) Then
                        lef = (conn.tef / (4 * conn.d)) - 2
                    Else
                        lef = 1
                    End If
                    Dim Fax_withHead As Single = conn.Faxk * conn.d * conn.tef * lef
                    ' This is the withdrawal of the shank portion left in the head-side layer,
                    ' lh−tef.
                    Dim Fax_NoHead As Single = conn.Faxk * conn.d * (conn.lh - conn.tef)
                    Select Case conn.collegati
                        Case tipoCollegati.AcciaioLegno
                            conn.Faxrk = Fax_withHead
                        Case tipoCollegati.PannelloLegno
                            conn.Fheadk = 0.00007 * conn.Pannello.rk ^ 2
                            Dim Fax_NoHead2 As Single = conn.Fheadk * conn.dh ^ 2
                            ' For smooth nails the head-side resistance is the larger of head
                            ' pull-through and head-side shank withdrawal. The point-side
                            ' withdrawal still caps the result.
                            conn.Faxrk = Utilità.min_(Fax_withHead, Utilità.max_(Fax_NoHead2, Fax_NoHead))
                        Case Else
                            conn.Fheadk = 0.00007 * rho_k_Post ^ 2
                            Dim Fax_NoHead2 As Single = conn.Fheadk * conn.dh ^ 2
                            conn.Faxrk = Math.Min(Fax_withHead, Utilità.max_(Fax_NoHead2, Fax_NoHead))
                    End Select

            End Select
            compila(stringheOut, "Resistenza a estrazione calcolata", "Fax,Rk", Format(conn.Faxrk, "0"), 1, False, "N", False)
        End If

        ' Embedment strengths fill `fh1k` for the head-side layer and `fh2k` for the other. Panel
        ' layers use formulas by panel family, and timber layers depend on diameter and
        ' predrilling.
        Select Case conn.collegati
            Case tipoCollegati.PannelloLegno
                Select Case conn.Pannello.tipoGenerale
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                        ' Plywood depends on panel density. OSB, particleboard and gypsum-fibre
                        ' depend on diameter and on the panel thickness `t1` instead.
                        conn.fh1k = 0.11 * conn.Pannello.rk * conn.d ^ (-0.3)
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB
                        conn.fh1k = 30 * conn.d ^ (-0.3) * conn.t1 ^ (0.6)
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                        conn.fh1k = 65 * conn.d ^ (-0.7) * conn.t1 ^ (0.1)
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                        ' Gypsum-fibre boards accept only nails with 2 ≤ d ≤ 3 mm. Anything
                        ' outside that range ends the calculation.
                        If conn.d < 2 Or conn.d > 3 Then
                            calcola_chiodo.stringaRitorno = "DIAMETRO CHIODI OMOLOGATI 2 mm< d <3 mm"
                            calcola_chiodo.RitornoConnessione = conn
                            calcola_chiodo.ret = False
                            Exit Function
                        End If
                        conn.fh1k = 7 * conn.d ^ (-0.7) * conn.t1 ^ (0.9)
                End Select

                ' For d ≤ 8 the grain angle is ignored. Predrilled: 0.082(1−0.01d)ρ. Undrilled:
                ' 0.082ρd^−0.3. For example, with ρ=350 and d=4 these give 27.55 and about 18.94
                ' N/mm².
                If conn.d <= 8 Then
                    If conn.flagPreforo = True Then
                        conn.fh2k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                    Else
                        conn.fh2k = 0.082 * conn.Legno_2.rk * conn.d ^ (-0.3)
                    End If
                Else
                    ' Above 8 mm the parallel-to-grain value is reduced by the angle through
                    ' β=1.35+0.015d. `a2` goes to `Sin` and `Cos`, so it must be in radians.
                    conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                    Dim Beta As Single = 1.35 + 0.015 * conn.d
                    conn.fh2k = conn.fh0k / (Beta * Sin(conn.a2) ^ 2 + Cos(conn.a2) ^ 2)
                End If
                compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)

            Case tipoCollegati.LegnoPannelloLegno
                ' This mirrors the panel-timber case with the roles swapped. Timber is the first
                ' element and the panel is the second, and the panel formulas read `t2`, which now
                ' holds the penetration.
                If conn.d <= 8 Then
                    If conn.flagPreforo = True Then
                        conn.fh1k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                    Else
                        conn.fh1k = 0.082 * conn.Legno_1.rk * conn.d ^ (-0.3)
                    End If
                Else
                    conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                    Dim Beta As Single = 1.35 + 0.015 * conn.d
                    conn.fh1k = conn.fh0k / (Beta * Sin(conn.a1) ^ 2 + Cos(conn.a1) ^ 2)
                End If

                compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)

                Select Case conn.Pannello.tipoGenerale
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                        conn.fh2k = 0.11 * conn.Pannello.rk * conn.d ^ (-0.3)
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB
                        conn.fh2k = 30 * conn.d ^ (-0.3) * conn.t2 ^ (0.6)
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                        conn.fh2k = 65 * conn.d ^ (-0.7) * conn.t2 ^ (0.1)
                    Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                        If conn.d < 2 Or conn.d > 3 Then
                            calcola_chiodo.stringaRitorno = "DIAMETRO CHIODI OMOLOGATI 2 mm< d <3 mm"
                            calcola_chiodo.RitornoConnessione = conn
                            calcola_chiodo.ret = False
                            Exit Function
                        End If
                        conn.fh2k = 7 * conn.d ^ (-0.7) * conn.t2 ^ (0.9)
                End Select

                compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
            Case Else
                ' For timber-timber and steel-timber both strengths use the same rule with each
                ' member's own density. `fh0k` is reused as scratch, so after this block it holds
                ' the second member's value.
                If conn.d <= 8 Then
                    If conn.flagPreforo = True Then
                        conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                        conn.fh1k = conn.fh0k
                        conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                        conn.fh2k = conn.fh0k
                    Else
                        conn.fh0k = 0.082 * conn.Legno_1.rk * conn.d ^ (-0.3)
                        conn.fh1k = conn.fh0k
                        conn.fh0k = 0.082 * conn.Legno_2.rk * conn.d ^ (-0.3)
                        conn.fh2k = conn.fh0k
                    End If
                Else
                    Dim beta As Single = 1.35 + 0.015 * conn.d
                    conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk
                    conn.fh1k = conn.fh0k / (beta * Sin(conn.a1) ^ 2 + Cos(conn.a1) ^ 2)
                    conn.fh0k = 0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk
                    conn.fh2k = conn.fh0k / (beta * Sin(conn.a2) ^ 2 + Cos(conn.a2) ^ 2)
                End If
                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 1", "Fh1,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento elemento 2", "Fh2,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
        End Select

        ' Myk = (1.8/d^0.4)·fuk·d³/6, which works out to 0.3·fuk·d^2.6. For example, d=4 and
        ' fuk=600 give about 6617 Nmm.
        Dim LambdaR As Single = 1.8 / conn.d ^ 0.4
        conn.Wplb = conn.d ^ 3 / 6
        conn.Myk = LambdaR * conn.Acciaio_chiodi.fuk * conn.Wplb
        compila(stringheOut, "Momento di snervamento acciaio", "Myk", Format(conn.Myk, "0"), 1, False, "Nmm", False)

        ' This is the share of rope-effect contribution allowed relative to the shear capacity: a
        ' fixed 0.5 when predrilled, otherwise 0.15.
        If conn.flagPreforo Then
            conn.aliquota_contributo = 0.5      'forfettario preforato
        Else
            conn.aliquota_contributo = 0.15      'forfettario avvitato
        End If
        compila(stringheOut, "Max aliquota (rispetto taglio) contributo trazione", "", Format(conn.aliquota_contributo, "0.00"), 1, False, "", False)

        '---------------Kser
        Dim RMeanFib As Single
        ' The mean density for the slip modulus is the geometric mean of the two members' mean
        ' densities. Panel combinations pair the panel's `rk` with the timber's `rm`.
        Select Case conn.collegati
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno
                RMeanFib = Sqrt(conn.Legno_1.rm * conn.Legno_2.rm)
            Case tipoCollegati.AcciaioLegno, tipoCollegati.LegnoAcciaioLegno
                RMeanFib = conn.Legno_1.rm
            Case tipoCollegati.AcciaioLegnoAcciaio
                RMeanFib = conn.Legno_2.rm
            Case tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello
                RMeanFib = Sqrt(conn.Pannello.rk * conn.Legno_2.rm)
            Case tipoCollegati.LegnoPannelloLegno
                RMeanFib = Sqrt(conn.Pannello.rk * conn.Legno_1.rm)
        End Select

        Dim ia As Single
        ' `ia` doubles the slip modulus for steel-to-timber combinations.
        Select Case conn.collegati
            Case tipoCollegati.AcciaioLegno, tipoCollegati.AcciaioLegnoAcciaio, tipoCollegati.LegnoAcciaioLegno
                ia = 2
            Case tipoCollegati.LegnoLegno, tipoCollegati.LegnoLegnoLegno, tipoCollegati.PannelloLegno, tipoCollegati.PannelloLegnoPannello, tipoCollegati.LegnoPannelloLegno
                ia = 1
        End Select

        ' Kser = ρm^1.5·d/23 if predrilled, else ρm^1.5·d^0.8/23, times `ia`. For example, ρm=420
        ' and d=4 undrilled give about 1134 N/mm.
        If conn.flagPreforo Then
            conn.Kser = (RMeanFib ^ 1.5) * conn.d / 23 * ia
        Else
            conn.Kser = (RMeanFib ^ 1.5) * (conn.d ^ 0.8) / 23 * ia
        End If

        'Calcolo del nef
        Dim nef1n As New numeriEfficaci
        ' A steel element takes the plain nail count per row. Timber elements get a reduced count
        ' from `NumeroEfficace` at the element's grain angle in degrees. An error there ends the
        ' calculation.
        If conn.Materiale_t1 = materiali.acciaio Then
            nef1n.nef = conn.nf
        Else
            nef1n = distanze.NumeroEfficace(conn.ferramenta, conn, conn.a1DEG, svincolaNeffPrimoStadioChiodiSenzaPreforo)
            If nef1n.ret = False Then
                calcola_chiodo.stringaRitorno = nef1n.strRet
                calcola_chiodo.RitornoConnessione = conn
                calcola_chiodo.ret = False
                Exit Function
            End If
        End If

        Dim nef2n As New numeriEfficaci
        If conn.Materiale_t2 = materiali.acciaio Then
            nef2n.nef = conn.nf
        Else
            nef2n = distanze.NumeroEfficace(conn.ferramenta, conn, conn.a2DEG, False)
            If nef2n.ret = False Then
                calcola_chiodo.stringaRitorno = nef2n.strRet
                calcola_chiodo.RitornoConnessione = conn
                calcola_chiodo.ret = False
                Exit Function
            End If
        End If

        conn.nef1 = nef1n.nef
        conn.nef2 = nef2n.nef
        ' The smaller of the two effective counts governs the connection.
        conn.nef = Math.Min(conn.nef1, conn.nef2)
        compila(stringheOut, "Numero efficace chiodi paralleli alle fibre elemento 1", "nef", Format(conn.nef1, "0.00"), 1, False, "", False)
        compila(stringheOut, "Numero efficace chiodi paralleli alle fibre elemento 2", "nef", Format(conn.nef2, "0.00"), 1, False, "", False)
        compila(stringheOut, "Numero efficace chiodi paralleli alle fibre", "nef", Format(conn.nef, "0.00"), 1, False, "", False)
        'distanze minime

        conn.dis1 = distanze.tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t1, conn.MassaVolumetrica_t1, _
                                         conn.d, 0, conn.a1, conn.a1DEGorig, conn.flagPreforo, False)
        ' Each element's minimum spacings and edge/end distances are copied into flat fields of
        ' `conn` so later code can read them without `dis1`/`dis2`.
        conn.da1_1 = conn.dis1.a1
        conn.da2_1 = conn.dis1.a2
        conn.da3f_1 = conn.dis1.a3f
        conn.da3c_1 = conn.dis1.a3c
        conn.da4f_1 = conn.dis1.a4f
        conn.da4c_1 = conn.dis1.a4c

        conn.dis2 = distanze.tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t2, conn.MassaVolumetrica_t2, _
                                        conn.d, 0, conn.a2, conn.a2DEGorig, conn.flagPreforo, False)
        conn.da1_2 = conn.dis2.a1
        conn.da2_2 = conn.dis2.a2
        conn.da3f_2 = conn.dis2.a3f
        conn.da3c_2 = conn.dis2.a3c
        conn.da4f_2 = conn.dis2.a4f
        conn.da4c_2 = conn.dis2.a4c

        ' Spacings are printed only for non-steel elements, although they are computed for both.
        If Not conn.Materiale_t1 = materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 1 (" & conn.Materiale_t1.ToString & "):", "", "", 2, False, "", False)
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_1, "0"), 1, False, "mm", False)
        End If

        If Not conn.Materiale_t2 = materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 2 (" & conn.Materiale_t2.ToString & "):", "", "", 2, False, "", False)
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_2, "0"), 1, False, "mm", False)
        End If

        ' Both `conn.ret` and the function result are set True only after every check has passed.
        conn.ret = True

        calcola_chiodo.RitornoConnessione = conn
        calcola_chiodo.ret = True
    End Function

End Module
