' Computes characteristic design values for a screwed timber connection and reports them as
' labelled rows. calcola_vite runs in a fixed order. It first rejects set-ups that need
' predrilling or that screws cannot serve. It then clamps the penetration lengths per connection
' layout and checks the minimum penetration. Next it derives axial withdrawal, embedding strength,
' yield moment, slip modulus, effective number and minimum distances, storing each in the
' connection record and passing a report row to compila through stringheOut. Every exit returns a
' ritornoCalcoloConnessione carrying the connection as modified so far, and ret is True only when
' the whole chain has run.
Option Explicit On
Imports System.Xml.Serialization

Partial Module ModCalc


    ''' <summary>
    ''' Results travel in ritSet, while conn is changed along the way (t1, t2, tef, extraction
    ''' lengths, resistances) and attached to the result on every return, so the caller sees values
    ''' as far as the calculation got. Rows are passed to compila before some later failures, so a
    ''' failed result can come with a partly filled stringheOut. saltaControlli_rk_d skips only the
    ''' predrilling checks that follow; the geometry, penetration, withdrawal and embedding steps
    ''' always run.
    ''' </summary>
    Public Function calcola_vite(ByRef stringheOut() As strutturaStringa, ByVal conn As dati_connessione, Optional ByVal saltaControlli_rk_d As Boolean = False) As ritornoCalcoloConnessione
        Dim ritSet As New ritornoCalcoloConnessione

        ' ret starts False and is set True only at the final return; every early exit leaves it
        ' False.
        ritSet.ret = False

        ' These checks apply only to screws without predrilling and only when the caller does not
        ' skip them. Each returns at the first violated rule, so only one message is ever
        ' reported.
        If Not saltaControlli_rk_d Then
            ' A characteristic density above 500 in either element forces predrilling, checked
            ' before diameter and thickness.
            If conn.flagPreforo = False Then
                '240913-modifiche documetazione
                If (conn.Legno_1.rk > 500 Or conn.Legno_2.rk > 500) Then
                    ritSet.stringaRitorno = "PREFORATURA OBBLIGATORIA PER MASSA VOLUMETRICA>500 Kg/mc"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                End If

                ' A diameter strictly above 6 mm is refused; exactly 6 mm goes on to the thickness
                ' checks.
                If conn.d > 6 Then
                    ritSet.stringaRitorno = "PREFORATURA OBBLIGATORIA PER DIAMETRO>6 mm"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                End If


                ' The minimum thickness without predrilling is max(7d, (13d − 30)·rk/400) with the
                ' density of the element in question. Example d = 6, rk = 420: max(42, 48·1.05 =
                ' 50.4) = 50.4 mm, shown as "50". For d = 5, rk = 350 the first term wins: max(35,
                ' 30.6) = 35.
                Select Case conn.collegati
                    Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno
                        ' Both t1 and t2 are tested first against the limit from Legno_1's density
                        ' and then against the one from Legno_2's, so with a denser Legno_2 a
                        ' thickness can pass the first test and still be caught by the second; the
                        ' message quotes the limit of the test that tripped.
                        If (conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400)) Or (conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400)) Then
                            ritSet.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " + Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400), "00") + " mm"
                            ritSet.RitornoConnessione = conn
                            ritSet.ret = False
                            Return ritSet
                        ElseIf (conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400)) Or (conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400)) Then
                            ritSet.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " + Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400), "00") + " mm"
                            ritSet.RitornoConnessione = conn
                            ritSet.ret = False
                            Return ritSet
                        End If
                    ' Panel to timber tests only t2, the timber element, against Legno_2's
                    ' density.
                    Case ModCalc.tipoCollegati.PannelloLegno
                        If (conn.t2 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400)) Then
                            ritSet.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " + Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_2.rk / 400), "00") + " mm"
                            ritSet.RitornoConnessione = conn
                            ritSet.ret = False
                            Return ritSet
                        End If
                    ' Timber–panel–timber tests only t1, with Legno_1's density.
                    Case ModCalc.tipoCollegati.LegnoPannelloLegno
                        If (conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400)) Then
                            ritSet.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A " + Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400), "00") + " mm"
                            ritSet.RitornoConnessione = conn
                            ritSet.ret = False
                            Return ritSet
                        End If
                    ' Steel to timber tests only the timber thickness t1 against Legno_1's
                    ' density; the steel side has no thickness rule here.
                    Case ModCalc.tipoCollegati.AcciaioLegno
                        '280210
                        If (conn.t1 < max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400)) Then
                            ritSet.stringaRitorno = "PREFORATURA OBBLIGATORIA PER SPESSORE INFERIORE A" + Format(max_(7 * conn.d, (13 * conn.d - 30) * conn.Legno_1.rk / 400), "00") + " mm"
                            ritSet.RitornoConnessione = conn
                            ritSet.ret = False
                            Return ritSet
                        End If


                End Select
            End If
        End If

        ' stringa records a penetration problem during the geometry step; any non-empty value
        ' turns into a failed result right after this Select.
        Dim stringa As String = ""
        ' t_min and t_max capture thicknesses before t1 or t2 are overwritten with the clamped
        ' penetration; CShort rounds to the nearest integer, ties to even. t_max later chooses the
        ' minimum-penetration message and t_min feeds the middle extraction length in three-member
        ' layouts.
        Dim t_min As Int16
        Dim t_max As Int16

        Select Case conn.collegati
            ' Two timber members: the screw crosses t1 and its point reaches lh − t1 into element
            ' 2. Example lh = 100, t1 = 40, t2 = 80: tef = 60 and t2 becomes 60. With t2 = 50, tef
            ' is clamped to 50 and the warning makes the whole call fail, so the screw must end
            ' inside element 2.
            Case ModCalc.tipoCollegati.LegnoLegno
                'profondita filetto inserita manualmente come parametro
                t_min = CShort(conn.t1)
                t_max = CShort(conn.t2)

                conn.tef = conn.lh - conn.t1
                If conn.tef > conn.t2 Then
                    conn.tef = conn.t2
                    stringa = "il collegamento esce dalla parte opposta"
                End If
                ' From here t2 holds the rounded penetration, not the member thickness, and every
                ' later use of t2 sees that value.
                conn.t2 = CInt(conn.tef)

                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)

                Dim distanza_testa As Single
                Dim distanza_punta As Single
                Dim distanza_senzafiletto As Single
                Dim distanza_foro As Single

                ' distanza_testa is the unthreaded length under the head, distanza_punta the screw
                ' length inside the members, distanza_foro the smaller of the two. ttEstr is the
                ' thread left in element 1 and tpEstr the thread beyond element 1. Example lh =
                ' 100, lFiletto = 80, t1 = 40, t2 = 60: testa = 20, punta = 100, foro = 20, ttEstr
                ' = 20, tpEstr = 100 − 40 = 60. With lFiletto = 60, testa = 40 and ttEstr drops to
                ' 0 while tpEstr stays 60.
                distanza_testa = conn.lh - conn.lFiletto
                distanza_punta = Math.Min(conn.lh, conn.t1 + conn.t2)
                distanza_senzafiletto = distanza_punta - distanza_testa
                distanza_foro = Math.Min(distanza_punta, distanza_testa)
                '260214-distanza estrazione calcolata a partire dalla penetrazione effettiva
                conn.ttEstr = Math.Max(conn.t1 - distanza_foro, 0.0!)
                ' Taking the larger of t1 and distanza_foro counts only thread past the first
                ' member; the outer Max keeps tpEstr at 0 when the screw stops short of it.
                conn.tpEstr = Math.Max(distanza_punta - Math.Max(CSng(conn.t1), distanza_foro), 0.0!)


            ' Three timber members: t1Conn keeps the original outer thickness because t1 is reused
            ' for the penetration into the third member. tef = lh − t1 − t2 is what remains after
            ' crossing the first two and is clamped to the original t1. Example t1 = 40, t2 = 30,
            ' lh = 100: tef = 30, so t1 becomes 30.
            Case ModCalc.tipoCollegati.LegnoLegnoLegno
                Dim t1Conn As Single
                t1Conn = conn.t1
                t_min = CShort(conn.t1 + conn.t2)
                t_max = CShort(conn.t1)

                'connessione interna
                conn.tef = conn.lh - conn.t1 - conn.t2
                If conn.tef > conn.t1 Then
                    conn.tef = conn.t1
                    stringa = "il collegamento esce dalla parte opposta"
                End If
                ' A screw that ends inside the middle member (tef ≤ 0) is refused before t1 is
                ' overwritten.
                If conn.tef <= 0 Then
                    ritSet.stringaRitorno = "il connettore deve prendere tutti i pezzi"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                End If

                conn.t1 = CInt(conn.tef)


                ' The element-1 row reads tIN1 because t1 now holds the clamped penetration, which
                ' is reported as element 3.
                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.tIN1, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 3", "Lp3", Format(conn.t1, "0"), 1, False, "mm", False)

                Dim distanza_testa As Single
                ' Extraction lengths, continuing the example above with lFiletto = 70 (testa =
                ' 30): ttEstr = max(40 − 30, 0) = 10 in the first member; tcEstr = max(70 − 30 −
                ' 10, 0) = 30 through the middle, with t_min = t1 + t2 = 70; tpEstr = min(100 −
                ' 30, 30) = 30 in the third member.
                distanza_testa = conn.lh - conn.lFiletto


                '260214-distanza estrazione calcolata a partire dalla penetrazione effettiva
                conn.ttEstr = Math.Max(t1Conn - distanza_testa, 0.0!)

                conn.tcEstr = Math.Max(t_min - distanza_testa - conn.ttEstr, 0.0!)

                conn.tpEstr = Math.Min(conn.lh - distanza_testa, CSng(conn.t1))

            ' Steel plate to timber: tef is lh minus the plate thickness, clamped to the timber
            ' thickness t1, which is then overwritten with the rounded tef. Example lh = 60,
            ' spessore_acciaio = 5, t1 = 80: tef = 55 and t1 = 55.
            Case ModCalc.tipoCollegati.AcciaioLegno
                'profondita filetto inserita manualmente come parametro
                t_min = CShort(conn.t2)
                t_max = CShort(conn.t1)

                'spessore acciaio inserita da utente, es 3 mm
                conn.tef = conn.lh - conn.spessore_acciaio
                If conn.tef > conn.t1 Then
                    conn.tef = conn.t1
                    stringa = "il collegamento esce dalla parte opposta"
                End If
                conn.t1 = CInt(conn.tef)

                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)

                Dim distanza_testa As Single
                Dim distanza_punta As Single
                Dim distanza_senzafiletto As Single
                Dim distanza_foro As Single
                distanza_testa = conn.lh - conn.lFiletto
                distanza_punta = Math.Min(conn.lh, conn.t2 + conn.t1)
                distanza_senzafiletto = distanza_punta - distanza_testa
                distanza_foro = Math.Min(distanza_punta, distanza_testa)
                ' No thread is counted on the head side, so ttEstr is zeroed and only tpEstr
                ' matters. Continuing with lFiletto = 60 and, say, t2 = 5: testa = 0, punta =
                ' min(60, 60) = 60, foro = 0, tpEstr = 60 − max(5, 0) = 55.
                conn.ttEstr = 0
                conn.tpEstr = Math.Max(distanza_punta - Math.Max(CSng(conn.t2), distanza_foro), 0.0!)


            ' Layouts with steel in the middle, steel on both sides, or panels on both sides are
            ' refused outright for screws.
            Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                ritSet.stringaRitorno = "VITI NON AMMESSE"
                ritSet.RitornoConnessione = conn
                ritSet.ret = False
                Return ritSet

            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                ritSet.stringaRitorno = "VITI NON AMMESSE"
                ritSet.RitornoConnessione = conn
                ritSet.ret = False
                Return ritSet

            ' Panel to timber: tef is lh minus the panel thickness, clamped to t2 and stored back
            ' into t2. The extraction lengths then follow the two-timber formulas, with t1 as the
            ' head-side member.
            Case ModCalc.tipoCollegati.PannelloLegno
                'profondita filetto inserita manualmente come parametro
                t_min = CShort(conn.t1)
                t_max = CShort(conn.t2)

                conn.tef = conn.lh - conn.spessore_pannello
                If conn.tef > conn.t2 Then
                    conn.tef = conn.t2
                    stringa = "il collegamento esce dalla parte opposta"
                End If
                conn.t2 = CInt(conn.tef)

                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.t1, "0"), 1, False, "mm", False)


                Dim distanza_testa As Single
                Dim distanza_punta As Single
                Dim distanza_senzafiletto As Single
                Dim distanza_foro As Single
                distanza_testa = conn.lh - conn.lFiletto
                distanza_punta = Math.Min(conn.lh, conn.t1 + conn.t2)
                distanza_senzafiletto = distanza_punta - distanza_testa
                distanza_foro = Math.Min(distanza_punta, distanza_testa)
                '260214-distanza estrazione calcolata a partire dalla penetrazione effettiva
                conn.ttEstr = Math.Max(conn.t1 - distanza_foro, 0.0!)
                conn.tpEstr = Math.Max(distanza_punta - Math.Max(CSng(conn.t1), distanza_foro), 0.0!)
            ' Same geometry as three timber members, except that the panel thickness replaces t2
            ' when computing tef; t2 itself is left unchanged and still enters t_min.
            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                Dim t1Conn As Single
                t1Conn = conn.t1
                t_min = CShort(conn.t1 + conn.t2)
                t_max = CShort(conn.t1)

                'connessione interna
                conn.tef = conn.lh - conn.t1 - conn.spessore_pannello
                If conn.tef > conn.t1 Then
                    conn.tef = conn.t1
                    stringa = "il collegamento esce dalla parte opposta"
                End If
                If conn.tef <= 0 Then
                    ritSet.stringaRitorno = "il connettore deve prendere tutti i pezzi"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                End If

                conn.t1 = CInt(conn.tef)


                compila(stringheOut, "Lunghezza penetrazione elemento 1", "Lp1", Format(conn.tIN1, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 2", "Lp2", Format(conn.t2, "0"), 1, False, "mm", False)
                compila(stringheOut, "Lunghezza penetrazione elemento 3", "Lp3", Format(conn.t1, "0"), 1, False, "mm", False)

                Dim distanza_testa As Single
                distanza_testa = conn.lh - conn.lFiletto


                '260214-distanza estrazione calcolata a partire dalla penetrazione effettiva
                conn.ttEstr = Math.Max(t1Conn - distanza_testa, 0.0!)

                conn.tcEstr = Math.Max(t_min - distanza_testa - conn.ttEstr, 0.0!)

                conn.tpEstr = Math.Min(conn.lh - distanza_testa, CSng(conn.t1))

            Case ModCalc.tipoCollegati.PannelloLegnoPannello
                ritSet.stringaRitorno = "VITI NON AMMESSE"
                ritSet.RitornoConnessione = conn
                ritSet.ret = False
                Return ritSet

            ' Any other layout reaches Stop, the Visual Basic breakpoint statement, instead of
            ' returning a message.
            Case Else
                Stop

        End Select

        ' A clamped penetration recorded above ends the calculation here, after the Lp rows have
        ' already been passed to compila.
        If stringa <> "" Then
            ritSet.stringaRitorno = stringa
            ritSet.RitornoConnessione = conn
            ritSet.ret = False
            Return ritSet
        End If


        'enstr e eint
        If conn.flagPreforo Then
            'Eurocodice legno 2005
            If (conn.tef / 6) < conn.d Then
                'Eurocodelgno EN 1005-2010
                If t_max < 6 * conn.d Then
                    ' Minimum penetration: tef must reach 6d with predrilling and 8d without. Both
                    ' inner branches fail; t_max only chooses the wording. It blames the
                    ' point-side thickness when that thickness is itself below the limit, and the
                    ' screw length otherwise.
                    ritSet.stringaRitorno = "Spessore lato punta minore della lunghezza minima di penetrazione ( " + Format(6 * conn.d, "00") + "mm (6d))"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                Else
                    ritSet.stringaRitorno = "LUNGHEZZA MINIMA PENETRAZIONE, " + Format(6 * conn.d, "00") + "mm (6d)" + vbCrLf + "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                End If
            End If
        Else
            '' 220912
            'Eurocodice legno 2005
            If (conn.tef / 8) < conn.d Then
                'Eurocodelgno EN 1005-2010
                If t_max < 8 * conn.d Then
                    ' Example without predrilling, d = 6, tef = 40: 40/8 = 5 < 6, so the call
                    ' fails. The message quotes 48 mm, and t_max decides which of the two messages
                    ' is used.
                    ritSet.stringaRitorno = "Spessore lato punta minore della lunghezza minima di penetrazione ( " + Format(8 * conn.d, "00") + "mm (8d))"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                Else
                    ritSet.stringaRitorno = "LUNGHEZZA MINIMA PENETRAZIONE" + Format(8 * conn.d, "00") + "mm (8d)" + vbCrLf + "CONTROLLA LA LUNGHEZZA DEL CONNETTORE"
                    ritSet.RitornoConnessione = conn
                    ritSet.ret = False
                    Return ritSet
                End If
            End If

        End If
        ' faxrk_head ends as the governing head-side axial value, later compared with the point
        ' side; fa_head and kd_head are the head-side counterparts of Faxak and kd.
        Dim fa_head As Double

        Dim kd_head As Single
        Dim faxrk_head As Single
        Dim caratteristica_partepenetrata As Single
        Dim caratteristica_partetennuta As Single


        'Caratteristiche generale della vite
        If conn.flagEstrazione Then
            ' With flagEstrazione the user-given withdrawal resistance replaces the whole computed
            ' chain; nefe, ftd and the head and point resistances are then not recomputed in this
            ' call.
            conn.Faxrk = conn.estrazione
            compila(stringheOut, "Resistenza a estrazione preimpostata", "Fax,Rk", Format(conn.Faxrk, "0"), 1, False, "N", False)

        Else
            ' nefe = (nf·nc)^0.9; 10 screws give 7.94. Each group value below is multiplied by
            ' nefe and divided by nf·nc, so per screw it is scaled by 0.794 in that example, and
            ' by 1 for a single screw.
            conn.nefe = CSng(conn.nf * conn.nc) ^ 0.9
            'Calcolo di rtrazione
            Dim Arottura As Single
            ' The core section comes from dNocciolo: 4 mm gives π·16/4 = 12.57 mm². With fuk = 400
            ' the core resistance is 12.57 · 0.9 · 400 ≈ 4524 N.
            Arottura = CSng(Math.PI * conn.dNocciolo ^ 2 / 4)
            conn.RrotturaNoccioloVITE = Arottura * 0.9 * conn.Acciaio_viti.fuk

            compila(stringheOut, "Resistenza caratteristica nocciolo acciaio", "Rk,na", Format(conn.RrotturaNoccioloVITE, "0"), 1, False, "N", False)

            Dim ftd As Single
            ' ftd rescales the core resistance by 1/kmod and by the ratio of the timber and
            ' screw-steel partial factors, then applies the same nefe/(nf·nc) group factor. It is
            ' the head-side value for a steel plate and the replacement when the core governs.
            ftd = conn.RrotturaNoccioloVITE / conn.kmod * ModCalc.dati_connessione.gammaMlegno / conn.gammaMacciaioVite
            ftd = conn.nefe / CSng(conn.nf * conn.nc) * ftd

            ' partepenetrata is the density where the point-side thread sits and partetennuta the
            ' density on the head side. Any layout not listed reaches Stop.
            Select Case conn.collegati
                Case ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.LegnoPannelloLegno
                    caratteristica_partetennuta = conn.Legno_1.rk
                    caratteristica_partepenetrata = conn.Legno_1.rk

                ' Steel to timber takes the point density from Legno_1 and the head density from
                ' Legno_2, although the head side below uses ftd instead.
                Case ModCalc.tipoCollegati.AcciaioLegno
                    caratteristica_partepenetrata = conn.Legno_1.rk
                    caratteristica_partetennuta = conn.Legno_2.rk


                ' For two timber members or a panel, the point sits in element 2 and the head in
                ' element 1. Three-member layouts above use Legno_1 for both sides.
                Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.PannelloLegno
                    caratteristica_partepenetrata = conn.Legno_2.rk
                    caratteristica_partetennuta = conn.Legno_1.rk

                Case Else
                    Stop
            End Select
            ' Withdrawal strength is 0.52·dFiletto^−0.5·ρ^0.8·tpEstr^−0.1. Example dFiletto = 6, ρ
            ' = 350, tpEstr = 60: 0.2123 · 108.5 · 0.664 ≈ 15.3 N/mm².
            conn.Faxk = CSng(0.52 * conn.dFiletto ^ -0.5 * caratteristica_partepenetrata ^ 0.8 * conn.tpEstr ^ -0.1)

            ' kd caps at 1 from dFiletto = 8 upward; dFiletto = 6 gives 0.75. The divisor is 1
            ' when a3 is a right angle and 1.2 when it is zero, with a3 in radians as Math.Sin and
            ' Math.Cos expect. Continuing the example: 15.3 · 6 · 60 · 0.75 / 1 ≈ 4128 N for one
            ' screw at 90°.
            conn.kd = Math.Min(conn.dFiletto / 8, 1.0!)
            conn.Faxak = conn.nefe * conn.Faxk * conn.dFiletto * conn.tpEstr * conn.kd / (Math.Sin(conn.a3) ^ 2 + 1.2 * Math.Cos(conn.a3) ^ 2)

            ' Dividing by nf·nc turns the group value back into a per-screw resistance.
            conn.Faxak = conn.Faxak / CSng(conn.nf * conn.nc)

            conn.RestrazioneFilettoLatoPunta = conn.Faxak

            compila(stringheOut, "Lunghezza efficace estrazione filetto (lato punta)", "", Format(conn.tpEstr, "0"), 1, False, "mm", False)
            compila(stringheOut, "Resistenza estrazione filetto (lato punta)", "Rest2", Format(conn.RestrazioneFilettoLatoPunta, "0"), 1, False, "N", False)


            'calcolo delle resoste secondo imposta programma famiglia 

            Select Case conn.collegati
                ' The head-side value depends on what the head bears on. A steel plate takes ftd.
                ' Panels and timber take head pull-through, raised to the head-side thread
                ' withdrawal when thread remains in the head-side member.
                Case ModCalc.tipoCollegati.AcciaioLegno
                    'nel caso sia lato testa metallo
                    conn.RpenetrazioneTesta = ftd
                    faxrk_head = conn.RpenetrazioneTesta

                Case ModCalc.tipoCollegati.PannelloLegno
                    ' Pull-through through a panel uses the panel density: 0.00007·ρ², so ρ = 600
                    ' gives 25.2, then times dh² and (ρpanel/ρhead-side)^0.8.
                    conn.Fheadk = 0.00007 * conn.Pannello.rk ^ 2
                    conn.RpenetrazioneTesta = conn.Fheadk * conn.dh ^ 2 * (conn.Pannello.rk / caratteristica_partetennuta) ^ 0.8
                    conn.RpenetrazioneTesta = conn.nefe / CSng(conn.nf * conn.nc) * conn.RpenetrazioneTesta
                    faxrk_head = conn.RpenetrazioneTesta

                    ' When thread is left in the head-side member (ttEstr > 0), its withdrawal is
                    ' computed with the point-side formula but with the head-side density and
                    ' ttEstr. Otherwise pull-through alone is used.
                    If conn.ttEstr > 0 Then
                        Dim Fa_head_k As Double
                        Fa_head_k = 0.52 * conn.dFiletto ^ -0.5 * caratteristica_partetennuta ^ 0.8 * conn.ttEstr ^ -0.1

                        kd_head = Math.Min(conn.dFiletto / 8, 1.0!)
                        fa_head = conn.nefe * Fa_head_k * conn.dFiletto * conn.ttEstr * kd_head / (Math.Sin(conn.a3) ^ 2 + 1.2 * Math.Cos(conn.a3) ^ 2)
                        fa_head = fa_head / CSng(conn.nf * conn.nc)
                        conn.RestrazioneFilettoLatoTesta = CSng(fa_head)


                        compila(stringheOut, "Lunghezza filetto (lato testa)", "", Format(conn.ttEstr, "0"), 1, False, "mm", False)
                        compila(stringheOut, "Resistenza estrazione filetto (lato testa)", "Rest1", Format(conn.RestrazioneFilettoLatoTesta, "0"), 1, False, "N", False)
                        compila(stringheOut, "Resistenza penetrazione testa", "Rhead", Format(conn.RpenetrazioneTesta, "0"), 1, False, "N", False)

                        ' max_ keeps the stronger of the two head-side mechanisms, so thread on
                        ' the head side can only raise the head value.
                        faxrk_head = max_(conn.RpenetrazioneTesta, conn.RestrazioneFilettoLatoTesta)

                        compila(stringheOut, "Resistenza penetrazione testa + estrazione filetto (lato testa)", "Rest1,t", Format(faxrk_head, "0"), 1, False, "N", False)
                    Else
                        faxrk_head = conn.RpenetrazioneTesta
                        compila(stringheOut, "Resistenza penetrazione testa", "Rhead", Format(faxrk_head, "0"), 1, False, "N", False)
                    End If
                ' Timber head: Fheadk = 0.00007·ρ² with the head-side density; ρ = 350 gives
                ' 8.575. With dh = 12 and equal densities, pull-through is 8.575 · 144 ≈ 1235 N
                ' for nf·nc = 1.
                Case ModCalc.tipoCollegati.LegnoLegno
                    conn.Fheadk = 0.00007 * caratteristica_partetennuta ^ 2
                    conn.RpenetrazioneTesta = conn.Fheadk * conn.dh ^ 2 * (caratteristica_partetennuta / caratteristica_partepenetrata) ^ 0.8
                    conn.RpenetrazioneTesta = conn.nefe / CSng(conn.nf * conn.nc) * conn.RpenetrazioneTesta
                    faxrk_head = conn.RpenetrazioneTesta

                    If conn.ttEstr > 0 Then
                        Dim Fa_head_k As Double
                        Fa_head_k = 0.52 * conn.dFiletto ^ -0.5 * caratteristica_partetennuta ^ 0.8 * conn.ttEstr ^ -0.1

                        kd_head = Math.Min(conn.dFiletto / 8, 1.0!)
                        fa_head = conn.nefe * Fa_head_k * conn.dFiletto * conn.ttEstr * kd_head / (Math.Sin(conn.a3) ^ 2 + 1.2 * Math.Cos(conn.a3) ^ 2)
                        fa_head = fa_head / CSng(conn.nf * conn.nc)
                        conn.RestrazioneFilettoLatoTesta = CSng(fa_head)


                        compila(stringheOut, "Lunghezza filetto (lato testa)", "", Format(conn.ttEstr, "0"), 1, False, "mm", False)
                        compila(stringheOut, "Resistenza estrazione filetto (lato testa)", "Rest1", Format(conn.RestrazioneFilettoLatoTesta, "0"), 1, False, "N", False)
                        compila(stringheOut, "Resistenza penetrazione testa", "Rhead", Format(conn.RpenetrazioneTesta, "0"), 1, False, "N", False)


                        faxrk_head = max_(conn.RpenetrazioneTesta, conn.RestrazioneFilettoLatoTesta)

                        compila(stringheOut, "Resistenza penetrazione testa o estrazione filetto (lato testa)", "Rest1,t", Format(faxrk_head, "0"), 1, False, "N", False)


                    Else
                        faxrk_head = conn.RpenetrazioneTesta

                        compila(stringheOut, "Resistenza penetrazione testa", "Rhead", Format(faxrk_head, "0"), 1, False, "N", False)
                    End If

                ' Three-member layouts repeat the timber-head path; since both densities come from
                ' Legno_1, the density ratio is 1.
                Case ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.LegnoPannelloLegno
                    'nel caso sia lato testa legno
                    conn.Fheadk = 0.00007 * caratteristica_partetennuta ^ 2
                    conn.RpenetrazioneTesta = conn.Fheadk * conn.dh ^ 2 * (caratteristica_partetennuta / caratteristica_partepenetrata) ^ 0.8
                    conn.RpenetrazioneTesta = conn.nefe / CSng(conn.nf * conn.nc) * conn.RpenetrazioneTesta
                    faxrk_head = conn.RpenetrazioneTesta

                    If conn.ttEstr > 0 Then
                        Dim Fa_head_k As Double
                        Fa_head_k = 0.52 * conn.dFiletto ^ -0.5 * caratteristica_partetennuta ^ 0.8 * conn.ttEstr ^ -0.1

                        kd_head = Math.Min(conn.dFiletto / 8, 1.0!)
                        fa_head = conn.nefe * Fa_head_k * conn.dFiletto * conn.ttEstr * kd_head / (Math.Sin(conn.a3) ^ 2 + 1.2 * Math.Cos(conn.a3) ^ 2)
                        fa_head = fa_head / CSng(conn.nf * conn.nc)
                        conn.RestrazioneFilettoLatoTesta = CSng(fa_head)


                        compila(stringheOut, "Lunghezza filetto (lato testa)", "", Format(conn.ttEstr, "0"), 1, False, "mm", False)
                        compila(stringheOut, "Resistenza estrazione filetto (lato testa)", "Rest1", Format(conn.RestrazioneFilettoLatoTesta, "0"), 1, False, "N", False)
                        compila(stringheOut, "Resistenza penetrazione testa", "Rhead", Format(conn.RpenetrazioneTesta, "0"), 1, False, "N", False)


                        faxrk_head = max_(conn.RpenetrazioneTesta, conn.RestrazioneFilettoLatoTesta)

                        compila(stringheOut, "Resistenza penetrazione testa o estrazione filetto (lato testa)", "Rest1,t", Format(faxrk_head, "0"), 1, False, "N", False)


                    Else
                        faxrk_head = conn.RpenetrazioneTesta

                        compila(stringheOut, "Resistenza penetrazione testa", "Rhead", Format(faxrk_head, "0"), 1, False, "N", False)
                    End If

            End Select

            'Scelta derla resistenza minima a trazione

            conn.Faxrk = Math.Min(conn.RestrazioneFilettoLatoPunta, faxrk_head)
            ' The axial resistance is the weaker of the point and head sides, e.g. min(4128, 1235)
            ' = 1235 N. If the core resistance is below that, ftd replaces it; with a 4524 N core
            ' the example stays at 1235 N.
            If conn.RrotturaNoccioloVITE < conn.Faxrk Then
                conn.Faxrk = ftd
            End If

        End If

        'calcolo della resistenza a rifollamento


        Select Case conn.collegati
            ' Panel to timber: the panel side fh1k depends on panel type and diameter, with
            ' thickness t1. Fibre-gypsum is accepted only for 3.5 mm ≤ d ≤ 6 mm, because it is
            ' refused above 6 and outside that range below.
            Case ModCalc.tipoCollegati.PannelloLegno
                Select Case conn.d
                    Case Is > 6

                        Select Case conn.Pannello.tipoGenerale
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                                ' Plywood above 6 mm uses 0.11(1 − 0.01d)ρ; d = 8, ρ = 500 gives
                                ' 0.11 · 0.92 · 500 = 50.6 N/mm².
                                conn.fh1k = ((0.11 * (1 - 0.01 * conn.d)) * conn.Pannello.rk)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB, ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                                conn.fh1k = CSng(50 * conn.d ^ -0.6 * conn.t1 ^ 0.2)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                                ritSet.stringaRitorno = "Pannello non omologato per questi diametri"
                                ritSet.RitornoConnessione = conn
                                ritSet.ret = False
                                Return ritSet
                        End Select
                    Case Else
                        Select Case conn.Pannello.tipoGenerale
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                                ' Up to 6 mm, plywood uses 0.11·ρ·d^−0.3. OSB, particle and gypsum
                                ' boards use power laws in d and the panel thickness t1 instead of
                                ' density.
                                conn.fh1k = 0.11 * conn.Pannello.rk * conn.d ^ -0.3
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB
                                conn.fh1k = CSng(30 * conn.d ^ -0.3 * conn.t1 ^ 0.6)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                                conn.fh1k = CSng(65 * conn.d ^ -0.7 * conn.t1 ^ 0.1)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                                If conn.d < 3.5 Or conn.d > 6 Then
                                    ritSet.stringaRitorno = "Diametro vite non omulogato 3,5 mm <= d <= 6 mm"
                                    ritSet.RitornoConnessione = conn
                                    ritSet.ret = False
                                    Return ritSet
                                End If
                                conn.fh1k = CSng(7 * conn.d ^ -0.7 * conn.t1 ^ 0.9)
                        End Select
                End Select

                ' Timber side: for d > 6 the base 0.082(1 − 0.01d)ρ is divided by kdef·sin²a2 +
                ' cos²a2, with kdef = 1.35 + 0.015d. Example d = 8, ρ = 350: fh0k = 26.4, kdef =
                ' 1.47, so fh2k ≈ 17.96 at a right angle and 26.4 along the grain. Up to 6 mm the
                ' angle is ignored.
                If conn.flagPreforo Then
                    Select Case conn.d
                        Case Is > 6
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk)
                            Dim kdef As Single
                            kdef = CSng(1.35 + 0.015 * conn.d)
                            conn.fh2k = conn.fh0k / (kdef * Math.Sin(conn.a2) ^ 2 + Math.Cos(conn.a2) ^ 2)
                        Case Else
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk)
                            conn.fh2k = conn.fh0k
                    End Select
                Else
                    Select Case conn.d
                        Case Is > 6
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk)
                            Dim kdef As Single
                            kdef = CSng(1.35 + 0.015 * conn.d)
                            conn.fh2k = conn.fh0k / (kdef * Math.Sin(conn.a2) ^ 2 + Math.Cos(conn.a2) ^ 2)

                        Case Else
                            ' Without predrilling, small screws use 0.082·ρ·d^−0.3: d = 5, ρ = 350
                            ' gives 28.7 · 0.617 ≈ 17.7 N/mm², against 0.082 · 0.95 · 350 ≈ 27.3
                            ' with predrilling.
                            conn.fh0k = CSng(0.082 * conn.Legno_2.rk * conn.d ^ -0.3)
                            conn.fh2k = conn.fh0k
                    End Select
                End If
                ' Both rows carry the symbol Fh,k; only the descriptions tell panel and timber
                ' apart.
                compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)

            ' Timber–panel–timber mirrors the panel case with roles swapped: fh1k is the timber
            ' from Legno_1 and angle a1, and fh2k is the panel using thickness t2.
            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                If conn.flagPreforo Then
                    Select Case conn.d
                        Case Is > 6
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)
                            Dim kdef As Single
                            kdef = CSng(1.35 + 0.015 * conn.d)
                            conn.fh1k = conn.fh0k / (kdef * Math.Sin(conn.a1) ^ 2 + Math.Cos(conn.a1) ^ 2)
                        Case Else
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)
                            conn.fh1k = conn.fh0k
                    End Select
                Else
                    Select Case conn.d
                        Case Is > 6
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)
                            Dim kdef As Single
                            kdef = CSng(1.35 + 0.015 * conn.d)
                            conn.fh1k = conn.fh0k / (kdef * Math.Sin(conn.a1) ^ 2 + Math.Cos(conn.a1) ^ 2)

                        Case Else
                            conn.fh0k = CSng(0.082 * conn.Legno_1.rk * conn.d ^ -0.3)
                            conn.fh1k = conn.fh0k
                    End Select
                End If
                Select Case conn.d
                    Case Is > 6

                        Select Case conn.Pannello.tipoGenerale
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                                conn.fh2k = ((0.11 * (1 - 0.01 * conn.d)) * conn.Pannello.rk)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB, ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                                conn.fh2k = CSng(50 * conn.d ^ -0.6 * conn.t2 ^ 0.2)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                                ritSet.stringaRitorno = "Pannello non omologato per questi diametri"
                                ritSet.RitornoConnessione = conn
                                ritSet.ret = False
                                Return ritSet
                        End Select
                    Case Else
                        Select Case conn.Pannello.tipoGenerale
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato
                                conn.fh2k = 0.11 * conn.Pannello.rk * conn.d ^ -0.3
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.OSB
                                conn.fh2k = CSng(30 * conn.d ^ -0.3 * conn.t2 ^ 0.6)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.particelle
                                conn.fh2k = CSng(65 * conn.d ^ -0.7 * conn.t2 ^ 0.1)
                            Case ParametriPannelliEN636_300_312.tipo_GenericoPannello.fibraGesso
                                If conn.d < 3.5 Or conn.d > 6 Then
                                    ritSet.stringaRitorno = "Diametro vite non omulogato 3,5 mm <= d <= 6 mm"
                                    ritSet.RitornoConnessione = conn
                                    ritSet.ret = False
                                    Return ritSet
                                End If
                                conn.fh2k = CSng(7 * conn.d ^ -0.7 * conn.t2 ^ 0.9)
                        End Select
                End Select


                compila(stringheOut, "Resistenza caratteristica a rifollamento legno", "Fh,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut, "Resistenza caratteristica a rifollamento pannello", "Fh,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)

            ' The remaining layouts compute both elements from Legno_1/a1 and Legno_2/a2 with the
            ' same formulas. fh0k is overwritten in between, so after this block it holds element
            ' 2's base value.
            Case Else
                If conn.flagPreforo Then
                    Select Case conn.d

                        Case Is > 6
                            Dim kdef As Single
                            kdef = CSng(1.35 + 0.015 * conn.d)
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)
                            conn.fh1k = conn.fh0k / (kdef * Math.Sin(conn.a1) ^ 2 + Math.Cos(conn.a1) ^ 2)

                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk)
                            conn.fh2k = conn.fh0k / (kdef * Math.Sin(conn.a2) ^ 2 + Math.Cos(conn.a2) ^ 2)
                        Case Else
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)
                            conn.fh1k = conn.fh0k
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk)
                            conn.fh2k = conn.fh0k
                    End Select
                Else
                    Select Case conn.d

                        Case Is > 6
                            Dim kdef As Single
                            kdef = CSng(1.35 + 0.015 * conn.d)
                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_1.rk)

                            conn.fh1k = conn.fh0k / (kdef * Math.Sin(conn.a1) ^ 2 + Math.Cos(conn.a1) ^ 2)

                            conn.fh0k = CSng(0.082 * (1 - 0.01 * conn.d) * conn.Legno_2.rk)
                            conn.fh2k = conn.fh0k / (kdef * Math.Sin(conn.a2) ^ 2 + Math.Cos(conn.a2) ^ 2)
                        Case Else
                            conn.fh0k = CSng(0.082 * conn.Legno_1.rk * conn.d ^ -0.3)
                            conn.fh1k = conn.fh0k
                            conn.fh0k = CSng(0.082 * conn.Legno_2.rk * conn.d ^ -0.3)
                            conn.fh2k = conn.fh0k
                    End Select
                End If

                ' Rows are skipped for steel elements, though fh1k and fh2k are still computed for
                ' them.
                If conn.Materiale_t1 <> ModCalc.materiali.acciaio Then
                    compila(stringheOut, "Resistenza caratteristica a rifollamento elementoo 1", "Fh1,k", Format(conn.fh1k, "0.00"), 1, False, "N/mm²", False)
                End If

                If conn.Materiale_t2 <> ModCalc.materiali.acciaio Then
                    compila(stringheOut, "Resistenza caratteristica a rifollamento elementoo 2", "Fh2,k", Format(conn.fh2k, "0.00"), 1, False, "N/mm²", False)
                End If

        End Select
        'momento a rottura
        conn.Myk = 0.3 * conn.Acciaio_viti.fuk * conn.d ^ 2.6

        ' Myk was just set to 0.3·fuk·d^2.6 from the nominal diameter; d = 6, fuk = 400 gives 0.3
        ' · 400 · 105.5 ≈ 12 660 Nmm.
        compila(stringheOut, "Momento di snervamento acciaio", "Myk", Format(conn.Myk, "0"), 1, False, "Nmm", False)


        ' aliquota_contributo is reset to 1 on every call that gets this far.
        conn.aliquota_contributo = 1.0!




        'dcaratteristica resistenza elementi
        Dim resistenzaCarattElementi As Single

        ' The density for the slip modulus is the geometric mean of the two rm for timber pairs, a
        ' single member's rm when steel is involved, and the panel rk paired with the timber rm
        ' for panel layouts.
        Select Case conn.collegati
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno
                resistenzaCarattElementi = Math.Sqrt(conn.Legno_1.rm * conn.Legno_2.rm)
            Case ModCalc.tipoCollegati.AcciaioLegno, ModCalc.tipoCollegati.LegnoAcciaioLegno
                resistenzaCarattElementi = conn.Legno_1.rm
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                resistenzaCarattElementi = conn.Legno_2.rm
            Case ModCalc.tipoCollegati.PannelloLegno, ModCalc.tipoCollegati.PannelloLegnoPannello
                resistenzaCarattElementi = CSng(Math.Sqrt(conn.Pannello.rk * conn.Legno_2.rm))
            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                resistenzaCarattElementi = CSng(Math.Sqrt(conn.Pannello.rk * conn.Legno_1.rm))
        End Select

        'coefficiente di piano di taglio
        Dim numeroPianidiTaglio As Single

        ' Layouts containing steel double the slip modulus; all others use 1.
        Select Case conn.collegati
            Case ModCalc.tipoCollegati.AcciaioLegno, ModCalc.tipoCollegati.AcciaioLegnoAcciaio, ModCalc.tipoCollegati.LegnoAcciaioLegno
                numeroPianidiTaglio = 2.0!
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.PannelloLegno, ModCalc.tipoCollegati.PannelloLegnoPannello, ModCalc.tipoCollegati.LegnoPannelloLegno
                numeroPianidiTaglio = 1.0!
        End Select

        ' Kser = ρm^1.5·d/23 times that factor: ρm = 420, d = 6 gives 8607 · 6 / 23 ≈ 2245 N/mm,
        ' or about 4490 with steel.
        conn.Kser = CSng(resistenzaCarattElementi ^ (3 / 2) * conn.d / 23 * numeroPianidiTaglio)

        'numerosita' efficace
        Dim num_a1 As numeriEfficaci
        Dim num_a2 As numeriEfficaci
        ' The effective number is computed separately for the two grain angles in degrees. A
        ' failure from either call ends here with ret False; this method sets no message for it.
        num_a1 = distanze.NumeroEfficace(conn.ferramenta, conn, conn.a1DEG, False)
        If Not num_a1.ret Then
            ritSet.RitornoConnessione = conn
            ritSet.ret = False
            Return ritSet
        End If
        num_a2 = distanze.NumeroEfficace(conn.ferramenta, conn, conn.a2DEG, False)
        If Not num_a2.ret Then
            ritSet.RitornoConnessione = conn
            ritSet.ret = False
            Return ritSet
        End If
        conn.nef1 = num_a1.nef
        conn.nef2 = num_a2.nef
        ' The smaller of the two governs, e.g. 3.2 and 4.0 give nef = 3.2.
        conn.nef = Math.Min(conn.nef1, conn.nef2)
        compila(stringheOut, "Numero efficace chiodi paralleli alle fibre elemento 1", "nef", Format(conn.nef1, "0.00"), 1, False, "", False)
        compila(stringheOut, "Numero efficace chiodi paralleli alle fibre elemento 2", "nef", Format(conn.nef2, "0.00"), 1, False, "", False)
        compila(stringheOut, "Numero efficace chiodi paralleli alle fibre", "nef", Format(conn.nef, "0.00"), 1, False, "", False)

        'calcolo distanze elemento 1
        conn.dis1 = distanze.tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t1, conn.Legno_1.rk, conn.d, conn.dFiletto, conn.a1, conn.a1DEGorig, conn.flagPreforo, False)
        ' dis1 holds element 1's spacings and edge distances from tornaDistanzeNew, which uses
        ' that element's material, density, angles and the predrilling flag. They are copied into
        ' the flat da*_1 fields, and the same is done for element 2 into da*_2.
        conn.da1_1 = conn.dis1.a1
        conn.da2_1 = conn.dis1.a2
        conn.da3f_1 = conn.dis1.a3f
        conn.da3c_1 = conn.dis1.a3c
        conn.da4f_1 = conn.dis1.a4f
        conn.da4c_1 = conn.dis1.a4c
        'calcolo distanze elemento 2
        conn.dis2 = distanze.tornaDistanzeNew(conn, conn.ferramenta, conn.Materiale_t2, conn.Legno_2.rk, conn.d, conn.dFiletto, conn.a2, conn.a2DEGorig, conn.flagPreforo, False)
        conn.da1_2 = conn.dis2.a1
        conn.da2_2 = conn.dis2.a2
        conn.da3f_2 = conn.dis2.a3f
        conn.da3c_2 = conn.dis2.a3c
        conn.da4f_2 = conn.dis2.a4f
        conn.da4c_2 = conn.dis2.a4c
        ' Distances are reported only for non-steel elements. Each block opens with a header row
        ' passed to compila with 2 as its level argument instead of 1.
        If conn.Materiale_t1 <> ModCalc.materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 1 (" & conn.Materiale_t1.ToString & "):", "", "", 2, False, "", False)
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_1, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_1, "0"), 1, False, "mm", False)
        End If
        If conn.Materiale_t2 <> ModCalc.materiali.acciaio Then
            compila(stringheOut, "DISTANZE MINIME elemento 2 (" & conn.Materiale_t2.ToString & "):", "", "", 2, False, "", False)
            compila(stringheOut, "Parallela alle fibre", "a1", Format(conn.da1_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre", "a2", Format(conn.da2_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo sollecitato", "a3f", Format(conn.da3f_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Parallela alle fibre dal bordo scarico", "a3c", Format(conn.da3c_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo sollecitato", "a4f", Format(conn.da4f_2, "0"), 1, False, "mm", False)
            compila(stringheOut, "Perpendicolare alle fibre dal bordo scarico", "a4c", Format(conn.da4c_2, "0"), 1, False, "mm", False)


        End If


        ' conn.ret and ritSet.ret become True only here, after every step has passed.
        conn.ret = True
        ritSet.RitornoConnessione = conn
        ritSet.ret = True
        Return ritSet
    End Function


End Module
