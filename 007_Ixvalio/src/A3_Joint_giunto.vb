' Checks and calculates a moment-bearing timber joint with bolts or steel pins for the five
' layouts the code handles, selected by the module-level tipoGiunto. AzioniControlloEcalcoloGIUNTO
' is the entry point. controllaGiunto validates the form, lists every alert, stores dimensions and
' a rebuilt connector grid in GIUNTOglobale and refreshes the 3D view; only if it succeeds does
' CalcolaGiunto run the connector and element checks and fill the result grids. Both rely on
' shared module state: GIUNTOglobale, tipoGiunto, ferramentaGiunto, TmpGconnettori, TmpGanima,
' TolleranzaIntaglioG and the attivaControlloPerCambioTesto flag. dimensioniConnettori derives
' fastener lengths, and the two scriveSuSpeciali routines fill DGW_speciali_1 with per-connector
' forces for this joint and for a portal joint.
Option Explicit On
Imports Ixvalio.Dichiarazioni
Imports Ixvalio.Controlli
Imports Ixvalio.ModCalc
Imports Ixvalio.ParametriLegno_EN14080_EN14081
''' <summary>
''' Everything declared in this module is shared project-wide. The entry sub runs the check before
''' the calculation and skips the calculation when the check fails.
''' </summary>
Module A3_Joint_giunto
    ''' <summary>
    ''' Public module-level field, so any code in the project can read or replace it. It holds one
    ''' geometriaGrigliaTemp value.
    ''' </summary>
    Public geometriaGrigliaTemporanea As geometriaGrigliaTemp
    ''' <summary>
    ''' Six Int16 fields grouped as a value type. As a Structure it is copied on assignment, so a
    ''' change made to a copy does not reach geometriaGrigliaTemporanea, and a Single assigned to a
    ''' field is rounded to a whole number.
    ''' </summary>
    Structure geometriaGrigliaTemp
        Dim dBordoSup As Int16
        Dim dTesta As Int16
        Dim nFile As Int16
        Dim iFile As Int16
        Dim nColonne As Int16
        Dim iColonne As Int16
    End Structure

    ''' <summary>
    ''' Entry point for a text change on the joint form. An empty text does nothing. Nothing runs
    ''' while attivaControlloPerCambioTesto is False, and controllaGiunto sets it False for its own
    ''' run, so any call arriving meanwhile returns at once. A failed check skips CalcolaGiunto
    ''' entirely. AzioniAllerteERisultatiSintesi gets code 2 only after a successful calculation,
    ''' and 1 when either step fails.
    ''' </summary>
    Sub AzioniControlloEcalcoloGIUNTO(ByVal scheda As FormJoint, ByVal testo As String)

        Dim datiOK As Boolean = False
        Dim calcolato As Boolean = False

        ' testo is only tested for being empty; its content is not used otherwise.
        If testo = "" Then Exit Sub
        If controlli.attivaControlloPerCambioTesto = True Then
            ' controllaGiunto collects failures through controlla_input_continuo and returns False
            ' if any check failed or an exception occurred.
            datiOK = controllaGiunto(scheda)
            If datiOK = True Then


                calcolato = CalcolaGiunto(scheda)

                If calcolato = True Then
                    AzioniAllerteERisultatiSintesi(scheda, 2, Dichiarazioni.tipoWshow.nessunaAzione)
                Else
                    AzioniAllerteERisultatiSintesi(scheda, 1, Dichiarazioni.tipoWshow.nessunaAzione)
                End If
            Else
                AzioniAllerteERisultatiSintesi(scheda, 1, Dichiarazioni.tipoWshow.nessunaAzione)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Computes forces and resistances for the current joint, fills DGW_speciali_1, copies every
    ''' result into GIUNTOglobale and builds the report rows in Out and the summary rows in OutSint.
    ''' It returns False when a calculation step reports an error. Any exception is caught:
    ''' calcoloEseguitoJoint is reset to none, and the function returns False.
    ''' </summary>
    Public Function CalcolaGiunto(ByVal scheda As FormJoint) As Boolean

        Dim VerTlExt As Single
        Dim verTAcc As Single
        Dim combTlgno As Short
        Dim combTAcc As Short
        ' Row codes handed to compila for every check row: 4 when a ratio is below 1, and 5
        ' otherwise. A ratio of exactly 1.00 therefore gets 5.
        Dim codVerificato As Short = 4
        Dim codNonVerificato As Short = 5
        Dim CodVerifica As Short
        Dim ErrInGiunto As Boolean = True

        Dim SollecitazioniGiunto As InputGiunto
        Dim RitornoConnessioneGiunto As dati_connessione
        Dim FvRkGiunto As resistenza
        Dim OutSint() As strutturaStringa = Nothing
        ' OutSint and Tmp1 are each seeded by a compila call with the trailing True before
        ' anything is appended. Out gets the same seeding later, just before the report rows are
        ' built.
        compila(OutSint, "", "", "", 1, False, "", True)
        Dim Out() As strutturaStringa = Nothing
        Dim Tmp1() As strutturaStringa = Nothing
        compila(Tmp1, "", "", "", 1, False, "", True)
        Try
            ' Set before any step that can fail. The early Return False paths leave it set; only
            ' the Catch resets it to none.
            calcoloEseguitoJoint = tipoCalcoloJoint.giuntoMomento
            Dim coeffNormaGiunto As coeffNorma
            Dim RitornoCalcolo As ritornoCalcoloConnessione
            Dim GncC As Single
            Dim GdcC As Single
            Dim GnfC As Single
            Dim GdfC As Single

            SollecitazioniGiunto = New InputGiunto

            RitornoConnessioneGiunto = New dati_connessione

            ' Picks the order of the two timber members for geometriaConnettori: lameTrave passes
            ' legno_2 first, and the other four types pass legno_1 first. A tipoGiunto outside
            ' these five leaves SollecitazioniGiunto as the empty InputGiunto created above.
            Select Case tipoGiunto
                Case GiuntiGenerici.TraveLama, GiuntiGenerici.TraviLama, GiuntiGenerici.TraviTubo, GiuntiGenerici.TraviTrave
                    SollecitazioniGiunto = geometriaConnettori(scheda, GIUNTOglobale.legno_1, GIUNTOglobale.legno_2)
                Case GiuntiGenerici.lameTrave
                    SollecitazioniGiunto = geometriaConnettori(scheda, GIUNTOglobale.legno_2, GIUNTOglobale.legno_1)
            End Select

            ' The class index comes from the combo's Tag, read at the combo's selected position.
            ' Tag must therefore hold one class index per combo item, in the same order.
            ' controllaGiunto reads the same Tags.
            SollecitazioniGiunto.GLegno1.indice_Classe = scheda.cmb_G1Slegno.Tag(scheda.cmb_G1Slegno.SelectedIndex)
            SollecitazioniGiunto.GLegno2.indice_Classe = scheda.cmb_G2Slegno.Tag(scheda.cmb_G2Slegno.SelectedIndex)
            ' The steel grades for the fasteners and for the steel element come from module-level
            ' temporaries, not from GIUNTOglobale.
            SollecitazioniGiunto.GFconnessioni = TmpGconnettori
            SollecitazioniGiunto.GFanima = TmpGanima


            Dim TaglioLama As Single
            ' Two paths. With usaSollecitazioniEsterne False, the forces come from three text
            ' boxes and are checked once. Otherwise every stored load combination is checked, and
            ' then the governing ones are recalculated so that the final state belongs to them.
            If GIUNTOglobale.usaSollecitazioniEsterne = False Then

                ' The combo positions are used directly as class codes, so the combo items must
                ' stay in the order definisce_yM_Kmod expects.
                SollecitazioniGiunto.generali.classeCarico = scheda.cmb_clsCarico2.SelectedIndex
                SollecitazioniGiunto.generali.classeServizio = scheda.cmb_classeServ2.SelectedIndex

                ' The class returned by minimo for the two timbers is the one used for kmod and
                ' the partial factors. The panel type argument is fixed and does not depend on the
                ' joint.
                Dim Qualita As ParametriLegno_EN14080_EN14081.classe = minimo(SollecitazioniGiunto.GLegno1.CL, SollecitazioniGiunto.GLegno2.CL)

                coeffNormaGiunto = HBS_e_viti.definisce_yM_Kmod(SollecitazioniGiunto.generali.classeServizio, SollecitazioniGiunto.generali.classeCarico, Qualita, ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
                SollecitazioniGiunto.kmod = coeffNormaGiunto.kmodLegno
                SollecitazioniGiunto.yMacciaioColl = coeffNormaGiunto.yM2acciaio
                SollecitazioniGiunto.yMlegnoColl = coeffNormaGiunto.yMlegnoColl
                ' Text values are scaled to the internal units that the report undoes later: kN
                ' times 1000 and kNm times 1,000,000. For example, 12.5 kN becomes 12500 and 3 kNm
                ' becomes 3000000. Shear and moment lose their sign through Math.Abs; the normal
                ' force keeps it.
                SollecitazioniGiunto.GTaglio = Math.Abs(TxtToSng(scheda.txt_GTAGLIO.Text)) * 1000
                SollecitazioniGiunto.GsforzoNormale = TxtToSng(scheda.txt_GSforzoNormale.Text) * 1000
                SollecitazioniGiunto.GMomento = Math.Abs(TxtToSng(scheda.txt_GMomento.Text)) * 1000 * 1000
                'ottengo sollecitazioni riferite all'indice del connettore(è molto importante in quanto posso poi agire con il metodo proporzionale)
                SollecitazioniGiunto = sollecitazioniSuConnettori(SollecitazioniGiunto)

                ' The four grid values from sollecitazioniSuConnettori are saved and then replaced
                ' by one column, one row and zero spacings, so CalcolaConnettoriGiunto sees a
                ' single fastener. The group effect is applied afterwards through each connector's
                ' Keff. The saved values are restored right after the call, before anything else
                ' reads them.
                GncC = SollecitazioniGiunto.GncC
                GdcC = SollecitazioniGiunto.GdcC
                GnfC = SollecitazioniGiunto.GnfC
                GdfC = SollecitazioniGiunto.GdfC

                SollecitazioniGiunto.GncC = 1
                SollecitazioniGiunto.GdcC = 0
                SollecitazioniGiunto.GnfC = 1
                SollecitazioniGiunto.GdfC = 0
                ' controllaGiunto subtracts TolleranzaIntaglioG, together with the blade
                ' thickness, from the beam width for TraveLama. It is assigned only in this
                ' branch, so a check run before any manual calculation uses whatever value the
                ' variable already holds.
                TolleranzaIntaglioG = 2

                ' OutSint receives the summary rows of this call and is displayed at the end; Tmp1
                ' is passed but not written to a grid afterwards. On failure, the returned message
                ' is posted through controlla_input with sempreFalse and the calculation stops.
                RitornoCalcolo = Processi_calcolo.CalcolaConnettoriGiunto(scheda, SollecitazioniGiunto, Tmp1, OutSint)
                If RitornoCalcolo.ret = False Then
                    controlli.controlla_input(scheda, controllo.sempreFalse, 0, RitornoCalcolo.stringaRitorno, 0, 0)
                    Return False
                End If
                RitornoConnessioneGiunto = RitornoCalcolo.RitornoConnessione
                SollecitazioniGiunto.GncC = GncC
                SollecitazioniGiunto.GdcC = GdcC
                SollecitazioniGiunto.GnfC = GnfC
                SollecitazioniGiunto.GdfC = GdfC

                ' Max_Frk is the characteristic resistance of one fastener over all its shear
                ' planes: with FvarkMin = 8000 and nTagli = 2 it is 16000. Max_Frd is the design
                ' value of that single fastener, before any group reduction.
                SollecitazioniGiunto.geometriaConnessioni.Max_Frk = RitornoConnessioneGiunto.FvarkMin * RitornoConnessioneGiunto.nTagli
                SollecitazioniGiunto.geometriaConnessioni.Max_Frd = RitornoConnessioneGiunto.FconnRd
                ' The ratio starts at 0. With no connectors the loop does not run, the ratio stays
                ' 0 and Max_Frdeff keeps its earlier value.
                SollecitazioniGiunto.verificaConnettori.valore = 0
                For j = 1 To SollecitazioniGiunto.geometriaConnessioni.numero
                    ' This local Keff is a force: the single-fastener design resistance scaled by
                    ' that connector's own factor. With FconnRd = 10000 and a factor of 0.8 it is
                    ' 8000, so a resultant of 6000 gives a ratio of 0.75.
                    Dim Keff As Single = RitornoConnessioneGiunto.FconnRd * SollecitazioniGiunto.geometriaConnessioni.connettore(j).Keff
                    SollecitazioniGiunto.geometriaConnessioni.connettore(j).ver.valore = SollecitazioniGiunto.geometriaConnessioni.connettore(j).ForzaRisultante / Keff
                    ' Keeps the largest ratio over all connectors and the reduced resistance of
                    ' the connector that produced it; the report prints that resistance as Fc,Rd'.
                    ' On ties the first connector wins, because the comparison is strict.
                    If SollecitazioniGiunto.verificaConnettori.valore < SollecitazioniGiunto.geometriaConnessioni.connettore(j).ver.valore Then
                        SollecitazioniGiunto.verificaConnettori.valore = SollecitazioniGiunto.geometriaConnessioni.connettore(j).ver.valore
                        SollecitazioniGiunto.geometriaConnessioni.Max_Frdeff = Keff
                    End If
                Next

                ' calcolaElementiGiunto checks the joined elements under the three forces passed
                ' in and returns a whole InputGiunto, which replaces SollecitazioniGiunto. When
                ' its ret is False, its message is posted and the calculation stops.
                SollecitazioniGiunto = calcolaElementiGiunto(RitornoConnessioneGiunto,
                                                             SollecitazioniGiunto,
                                                             SollecitazioniGiunto.GsforzoNormale,
                                                             SollecitazioniGiunto.GMomento,
                                                             SollecitazioniGiunto.GTaglio)


                If SollecitazioniGiunto.ret = False Then
                    controlli.controlla_input(scheda, controllo.sempreFalse, 0, SollecitazioniGiunto.stringaErrore, 0, 0)
                    Return False
                End If
            Else
                If GIUNTOglobale.usaSollecitazioniEsterne = True Then
                    ' One service class applies to all combinations; only the load duration
                    ' changes per combination.
                    SollecitazioniGiunto.generali.classeServizio = GIUNTOglobale.SollecitazioniEsterneDaVerificare.classeServizio

                    ' Each combination gets its own kmod and partial factors, forces, connector
                    ' distribution, fastener resistance and element check. Only the largest ratios
                    ' and their combination numbers are kept across iterations.
                    For k As Int32 = 1 To GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni

                        ' Subtracting 1 turns caricoDominante into the class code passed on, so
                        ' caricoDominante 2 gives class code 1.
                        SollecitazioniGiunto.generali.classeCarico = GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(k).caricoDominante - 1

                        Dim Qualita As ParametriLegno_EN14080_EN14081.classe = minimo(SollecitazioniGiunto.GLegno1.CL, SollecitazioniGiunto.GLegno2.CL)

                        coeffNormaGiunto = HBS_e_viti.definisce_yM_Kmod(SollecitazioniGiunto.generali.classeServizio, SollecitazioniGiunto.generali.classeCarico, Qualita, ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
                        SollecitazioniGiunto.kmod = coeffNormaGiunto.kmodLegno
                        SollecitazioniGiunto.yMacciaioColl = coeffNormaGiunto.yM2acciaio
                        SollecitazioniGiunto.yMlegnoColl = coeffNormaGiunto.yMlegnoColl
                        ' Combination forces are used without the ×1000 scaling of the manual
                        ' path, and the report multiplies them by 0.001 just as it does the manual
                        ' values. Shear and moment are made positive; the normal force keeps its
                        ' sign.
                        SollecitazioniGiunto.GsforzoNormale = GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(k).SollNodo.SfNormale
                        SollecitazioniGiunto.GMomento = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(k).SollNodo.Momento)
                        SollecitazioniGiunto.GTaglio = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(k).SollNodo.Taglio)

                        '2°-ottengo sollecitazioni riferite all'indice del connettore(è molto importante in quanto posso poi agire con il metodo proporzionale)
                        SollecitazioniGiunto = sollecitazioniSuConnettori(SollecitazioniGiunto)

                        GncC = SollecitazioniGiunto.GncC
                        GdcC = SollecitazioniGiunto.GdcC
                        GnfC = SollecitazioniGiunto.GnfC
                        GdfC = SollecitazioniGiunto.GdfC
                        '3°-Calcolo resistenza connettori(non calcolo l'elemento ancora)
                        SollecitazioniGiunto.GncC = 1
                        SollecitazioniGiunto.GdcC = 0
                        SollecitazioniGiunto.GnfC = 1
                        SollecitazioniGiunto.GdfC = 0
                        ' The same single-fastener call as in the manual path. OutSint and Tmp1
                        ' are the same arrays for every combination and are not reset between
                        ' them.
                        RitornoCalcolo = Processi_calcolo.CalcolaConnettoriGiunto(scheda, SollecitazioniGiunto, Tmp1, OutSint)
                        If RitornoCalcolo.ret = False Then
                            controlla_input(scheda, controllo.sempreFalse, 0, RitornoCalcolo.stringaRitorno, 0, 0)
                            Return False
                        End If
                        RitornoConnessioneGiunto = RitornoCalcolo.RitornoConnessione
                        SollecitazioniGiunto.GncC = GncC
                        SollecitazioniGiunto.GdcC = GdcC
                        SollecitazioniGiunto.GnfC = GnfC
                        SollecitazioniGiunto.GdfC = GdfC

                        SollecitazioniGiunto.geometriaConnessioni.Max_Frk = RitornoConnessioneGiunto.FvarkMin * RitornoConnessioneGiunto.nTagli
                        SollecitazioniGiunto.geometriaConnessioni.Max_Frd = RitornoConnessioneGiunto.FconnRd
                        SollecitazioniGiunto.verificaConnettori.valore = 0
                        For j = 1 To SollecitazioniGiunto.geometriaConnessioni.numero
                            Dim Keff As Single = RitornoConnessioneGiunto.FconnRd * SollecitazioniGiunto.geometriaConnessioni.connettore(j).Keff
                            SollecitazioniGiunto.geometriaConnessioni.connettore(j).ver.valore = SollecitazioniGiunto.geometriaConnessioni.connettore(j).ForzaRisultante / Keff
                            If SollecitazioniGiunto.verificaConnettori.valore < SollecitazioniGiunto.geometriaConnessioni.connettore(j).ver.valore Then
                                SollecitazioniGiunto.verificaConnettori.valore = SollecitazioniGiunto.geometriaConnessioni.connettore(j).ver.valore
                                SollecitazioniGiunto.geometriaConnessioni.Max_Frdeff = Keff
                            End If
                        Next


                        SollecitazioniGiunto = calcolaElementiGiunto(RitornoConnessioneGiunto,
                                                             SollecitazioniGiunto,
                                                             SollecitazioniGiunto.GsforzoNormale,
                                                             SollecitazioniGiunto.GMomento,
                                                             SollecitazioniGiunto.GTaglio)
                        If SollecitazioniGiunto.ret = False Then
                            controlla_input(scheda, controllo.sempreFalse, 0, SollecitazioniGiunto.stringaErrore, 0, 0)
                            Return False
                        End If

                        ' VerTlExt and verTAcc start at 0, so a combination is recorded only when
                        ' its ratio is strictly larger than every earlier one; if no ratio exceeds
                        ' 0, the combination numbers stay 0. Connector ratios and steel element
                        ' ratios are tracked separately and may come from different combinations.
                        If VerTlExt < SollecitazioniGiunto.verificaConnettori.valore Then
                            VerTlExt = SollecitazioniGiunto.verificaConnettori.valore
                            combTlgno = k
                        End If
                        If verTAcc < SollecitazioniGiunto.ver.valore Then
                            verTAcc = SollecitazioniGiunto.ver.valore
                            combTAcc = k
                        End If
                        ' Cleared so that each combination starts from an empty connection result.
                        RitornoConnessioneGiunto = New dati_connessione
                    Next
                    ' Stored for the report, which prints one governing combination when both
                    ' numbers match and two lines otherwise.
                    GIUNTOglobale.SollecitazioniEsterneDaVerificare.combMaxLegno = combTlgno
                    GIUNTOglobale.SollecitazioniEsterneDaVerificare.combMaxAcciaio = combTAcc
                    ' The wood-governing combination is run again in full. The kmod, forces,
                    ' connector distribution and resistances left in SollecitazioniGiunto then
                    ' belong to it, and these are what get copied to GIUNTOglobale and reported.
                    SollecitazioniGiunto.generali.classeCarico = GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combTlgno).caricoDominante - 1
                    coeffNormaGiunto = HBS_e_viti.definisce_yM_Kmod(SollecitazioniGiunto.generali.classeServizio, SollecitazioniGiunto.generali.classeCarico, minimo(SollecitazioniGiunto.GLegno1.CL, SollecitazioniGiunto.GLegno2.CL), ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
                    SollecitazioniGiunto.kmod = coeffNormaGiunto.kmodLegno
                    SollecitazioniGiunto.yMacciaioColl = coeffNormaGiunto.yM2acciaio
                    SollecitazioniGiunto.yMlegnoColl = coeffNormaGiunto.yMlegnoColl
                    SollecitazioniGiunto.GsforzoNormale = GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combTlgno).SollNodo.SfNormale
                    SollecitazioniGiunto.GMomento = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combTlgno).SollNodo.Momento)
                    SollecitazioniGiunto.GTaglio = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combTlgno).SollNodo.Taglio)
                    SollecitazioniGiunto = sollecitazioniSuConnettori(SollecitazioniGiunto)




                    GncC = SollecitazioniGiunto.GncC
                    GdcC = SollecitazioniGiunto.GdcC
                    GnfC = SollecitazioniGiunto.GnfC
                    GdfC = SollecitazioniGiunto.GdfC

                    SollecitazioniGiunto.GncC = 1
                    SollecitazioniGiunto.GdcC = 0
                    SollecitazioniGiunto.GnfC = 1
                    SollecitazioniGiunto.GdfC = 0

                    RitornoCalcolo = Processi_calcolo.CalcolaConnettoriGiunto(scheda, SollecitazioniGiunto, Tmp1, OutSint)
                    If RitornoCalcolo.ret = False Then
                        controlla_input(scheda, controllo.sempreFalse, 0, RitornoCalcolo.stringaRitorno, 0, 0)
                        Return False
                    End If
                    RitornoConnessioneGiunto = RitornoCalcolo.RitornoConnessione
                    SollecitazioniGiunto.GncC = GncC
                    SollecitazioniGiunto.GdcC = GdcC
                    SollecitazioniGiunto.GnfC = GnfC
                    SollecitazioniGiunto.GdfC = GdfC
                    SollecitazioniGiunto.geometriaConnessioni.Max_Frk = RitornoConnessioneGiunto.FvarkMin * RitornoConnessioneGiunto.nTagli
                    SollecitazioniGiunto.geometriaConnessioni.Max_Frd = RitornoConnessioneGiunto.FconnRd
                    ' In this pass Max_Frdeff is Max_Frd times geometriaConnessioni.Max_k, and the
                    ' per-fastener ratio loop is not run: the connector ratio is the governing one.
                    SollecitazioniGiunto.geometriaConnessioni.Max_Frdeff = SollecitazioniGiunto.geometriaConnessioni.Max_Frd * SollecitazioniGiunto.geometriaConnessioni.Max_k
                    SollecitazioniGiunto.verificaConnettori.valore = VerTlExt


                    ' Element checks for the wood-governing combination; its timber results stay
                    ' in SollecitazioniGiunto.
                    SollecitazioniGiunto = calcolaElementiGiunto(RitornoConnessioneGiunto, SollecitazioniGiunto, SollecitazioniGiunto.GsforzoNormale, SollecitazioniGiunto.GMomento, SollecitazioniGiunto.GTaglio)

                    If SollecitazioniGiunto.ret = False Then
                        controlla_input(scheda, controllo.sempreFalse, 0, SollecitazioniGiunto.stringaErrore, 0, 0)
                        Return False
                    End If

                    ' The fields ending in A hold the forces of the steel-governing combination,
                    ' again with shear and moment made positive.
                    SollecitazioniGiunto.GsforzoNormaleA = GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combTAcc).SollNodo.SfNormale
                    SollecitazioniGiunto.GMomentoA = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combTAcc).SollNodo.Momento)
                    SollecitazioniGiunto.GTaglioA = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combTAcc).SollNodo.Taglio)


                    Dim sollecitazioniGiuntoAcciaio As InputGiunto
                    sollecitazioniGiuntoAcciaio = New InputGiunto
                    ' A second element check with the steel-governing forces but the
                    ' wood-governing connection. Only Wp, Ap, tauf, sigmaf and ver are taken from
                    ' it, so sigmacf and the timber results still come from the wood-governing
                    ' run.
                    sollecitazioniGiuntoAcciaio = calcolaElementiGiunto(RitornoConnessioneGiunto, SollecitazioniGiunto, SollecitazioniGiunto.GsforzoNormaleA, SollecitazioniGiunto.GMomentoA, SollecitazioniGiunto.GTaglioA)
                    If sollecitazioniGiuntoAcciaio.ret = False Then
                        controlla_input(scheda, controllo.sempreFalse, 0, sollecitazioniGiuntoAcciaio.stringaErrore, 0, 0)
                        Return False
                    Else
                        SollecitazioniGiunto.Wp = sollecitazioniGiuntoAcciaio.Wp
                        SollecitazioniGiunto.Ap = sollecitazioniGiuntoAcciaio.Ap
                        SollecitazioniGiunto.tauf = sollecitazioniGiuntoAcciaio.tauf
                        SollecitazioniGiunto.sigmaf = sollecitazioniGiuntoAcciaio.sigmaf
                        SollecitazioniGiunto.ver = sollecitazioniGiuntoAcciaio.ver
                    End If
                End If

            End If


            ' Fills the per-connector grid from SollecitazioniGiunto before the copy to
            ' GIUNTOglobale, so the grid and the report show the same final state.
            scriveSuSpecialiGiunto(scheda, SollecitazioniGiunto)
            ' A result must be copied here to reach the report, which reads GIUNTOglobale or its
            ' Giunto copy for almost every row.
            With GIUNTOglobale
                .kmod = SollecitazioniGiunto.kmod
                .yMacciaioColl = SollecitazioniGiunto.yMacciaioColl
                .yMlegnoColl = SollecitazioniGiunto.yMlegnoColl
                .tipoConnettore = SollecitazioniGiunto.tipoConnettore
                .generali.classeCarico = SollecitazioniGiunto.generali.classeCarico
                .generali.classeServizio = SollecitazioniGiunto.generali.classeServizio
                .geometriaConnessioni = SollecitazioniGiunto.geometriaConnessioni
                .connessione = RitornoConnessioneGiunto

                .verificaConnettori = SollecitazioniGiunto.verificaConnettori

                .Wp = SollecitazioniGiunto.Wp
                .Ap = SollecitazioniGiunto.Ap
                .sigmaf = SollecitazioniGiunto.sigmaf
                .tauf = SollecitazioniGiunto.tauf
                .sigmacf = SollecitazioniGiunto.sigmacf
                .ver = SollecitazioniGiunto.ver

                .Wl = SollecitazioniGiunto.Wl
                .Al = SollecitazioniGiunto.Al
                .sigmal = SollecitazioniGiunto.sigmal
                .taul = SollecitazioniGiunto.taul
                .sigmacl = SollecitazioniGiunto.sigmacl
                .verTl = SollecitazioniGiunto.verTl
                .verMNl = SollecitazioniGiunto.verMNl


                .W2 = SollecitazioniGiunto.W2
                .A2 = SollecitazioniGiunto.A2
                .sigma2 = SollecitazioniGiunto.sigma2
                .tau2 = SollecitazioniGiunto.tau2
                .sigmac2 = SollecitazioniGiunto.sigmac2
                .verT2 = SollecitazioniGiunto.verT2
                .verMN2 = SollecitazioniGiunto.verMN2


                ' The joint type is stored as the list position plus one, so the first list item
                ' maps to 1.
                .tipoGiunto = scheda.lst_collegatiGiunto.SelectedIndex + 1
                .GFanima = SollecitazioniGiunto.GFanima
                .GFconnessioni = SollecitazioniGiunto.GFconnessioni
                .legno_1 = SollecitazioniGiunto.GLegno1
                .legno_2 = SollecitazioniGiunto.GLegno2
                .Gb = SollecitazioniGiunto.Gb
                .Gb1 = SollecitazioniGiunto.Gb1
                .GdC = SollecitazioniGiunto.GdC
                .GdcC = SollecitazioniGiunto.GdcC
                .GdfC = SollecitazioniGiunto.GdfC
                .Gdr = SollecitazioniGiunto.Gdr
                .GdtC = SollecitazioniGiunto.GdtC
                .GdbC = SollecitazioniGiunto.GdbC

                .Gh = SollecitazioniGiunto.Gh
                .Gh1 = SollecitazioniGiunto.Gh1
                .Gha = SollecitazioniGiunto.Gha
                .GKcritC = SollecitazioniGiunto.GKcritC
                .GKcritC1 = SollecitazioniGiunto.GKcritC1
                .GKcritM = SollecitazioniGiunto.GKcritM
                .GKcritM1 = SollecitazioniGiunto.GKcritM1
                .Glc = SollecitazioniGiunto.Glc
                .GncC = SollecitazioniGiunto.GncC
                .GnfC = SollecitazioniGiunto.GnfC
                .Gsa = SollecitazioniGiunto.Gsa
                .Gsf = SollecitazioniGiunto.Gsf
                .Gss = SollecitazioniGiunto.Gss
                .GsforzoNormale = SollecitazioniGiunto.GsforzoNormale
                .GMomento = SollecitazioniGiunto.GMomento
                .GTaglio = SollecitazioniGiunto.GTaglio

            End With

            Dim strElemento As String

            strElemento = RitornoConnessioneGiunto.STRelemento
            Dim strUpElemento As String = RitornoConnessioneGiunto.STRupElemento
            Dim strSingElemento As String = RitornoConnessioneGiunto.STRsingElemento
            Dim Giunto As dati_GIUNTO = GIUNTOglobale      'ELEMENTO RESISTENTE


            compila(Out, "", "", "", 1, False, "", True)
            'ritorno dati input
            compila(Out, "DATI INGRESSO:", "", "", 2, True, "")

            compila(Out, "Classe di servizio", "cl", tornaClasseSer(Giunto.generali.classeServizio), 1, False, "")

            'ritorno dati sollecitazioni esterne
            Dim SollecitazioniStr As String
            ' The manual path prints its single set of forces converted back: an internal moment
            ' of 3000000 times 0.001 twice shows 3.00 KNm.
            If GIUNTOglobale.usaSollecitazioniEsterne = False Then
                compila(Out, "Durata carico dominante", "tq", tornaClasseCar(Giunto.generali.classeCarico), 1, False, "")
                compila(Out, "coefficente kmod", "kmod", Giunto.kmod, 1, False, "")
                compila(Out, "Taglio sul giunto", "T", Format(Giunto.GTaglio * 0.001F, "0.00"), 1, False, "KN")
                compila(Out, "Momento sul giunto", "M", Format(Giunto.GMomento * 0.001F * 0.001F, "0.00"), 1, False, "KNm")
                compila(Out, "Sforzo normale sul giunto", "N", Format(Giunto.GsforzoNormale * 0.001F, "0.00"), 1, False, "KN")

            Else
                If GIUNTOglobale.usaSollecitazioniEsterne = True Then
                    Dim Numcomb As Int32 = GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni
                    ' Every combination is listed with its raw forces. Here moment and shear keep
                    ' their sign, unlike the values used in the calculation.
                    For j As Int32 = 1 To Numcomb
                        compila(Out, "Descrizione combinazione:" & Giunto.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(j).descrizioneCombinazione, "", "", 1, True)
                        compila(Out, "Taglio sul giunto", "T", Format(Giunto.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(j).SollNodo.Taglio * 0.001F, "0.00"), 1, False, "KN")
                        compila(Out, "Momento sul giunto", "M", Format(Giunto.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(j).SollNodo.Momento * 0.001F * 0.001F, "0.00"), 1, False, "KNm")
                        compila(Out, "Sforzo normale sul giunto", "N", Format(Giunto.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(j).SollNodo.SfNormale * 0.001F, "0.00"), 1, False, "KN")
                    Next
                    ' One governing line is printed when the wood and steel combinations coincide,
                    ' or for TraviTrave, whose inner member is timber. Otherwise both lines are
                    ' listed, and the kmod shown belongs to the wood-governing combination.
                    If (Giunto.SollecitazioniEsterneDaVerificare.combMaxLegno = Giunto.SollecitazioniEsterneDaVerificare.combMaxAcciaio) Or (tipoGiunto = GiuntiGenerici.TraviTrave) Then
                        compila(Out, "Combinazione più gravosa:" & Giunto.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(Giunto.SollecitazioniEsterneDaVerificare.combMaxLegno).descrizioneCombinazione, "", "", 1, True)
                        compila(Out, "coefficente kmod", "kmod", Giunto.kmod, 1, False, "")
                    Else
                        compila(Out, "Combinazione più gravosa legno:" & Giunto.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(GIUNTOglobale.SollecitazioniEsterneDaVerificare.combMaxLegno).descrizioneCombinazione, "", "", 1, True)
                        compila(Out, "coefficente kmod", "kmod", Giunto.kmod, 1, False, "")
                        compila(Out, "Combinazione più gravosa Acciaio:" & Giunto.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(GIUNTOglobale.SollecitazioniEsterneDaVerificare.combMaxAcciaio).descrizioneCombinazione, "", "", 1, True)
                    End If
                End If
            End If



            compila(Out, "", "", "", 2, True)
            compila(Out, "Caratteristiche " & strUpElemento & ":", "", "", 2, True)
            compila(Out, "Tipo acciaio " & strUpElemento, "", Giunto.GFconnessioni.strClasse, 1, False, "")
            compila(Out, "Resistenza ultima caratteristica", "fuk", Giunto.GFconnessioni.fuk, 1, False, "N/mm²")
            compila(Out, "Diametro " & strUpElemento, "d", Format(Giunto.connessione.d, "0.0"), 1, False, "mm")

            ' Pins print their length. Bolts print the recess and washer diameter instead,
            ' matching how controllaGiunto treats Bulloni_lh as a recess for bolts.
            If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                compila(Out, "Lunghezza " & strUpElemento, "lh", Format(Giunto.connessione.lh, "0"), 1, False, "mm")
            Else
                compila(Out, "Incasso " & strUpElemento, "", Format(Giunto.Glc, "0"), 1, False, "mm")

                compila(Out, "Diametro rondella " & strUpElemento, "", Format(Giunto.Gdr, "0"), 1, False, "mm")
            End If
            compila(Out, "Lunghezza efficace laterale " & strUpElemento, "t1", Format(Giunto.connessione.t1, "0"), 1, False, "mm")

            compila(Out, "Geometria " & strUpElemento & ":", "", "", 2, True)

            ' A regular grid also prints the row and column spacings; any other arrangement prints
            ' only counts and edge distances.
            Select Case GIUNTOglobale.geometriaConnessioni.tipoInsieme
                Case tipoInsiemeConnettori.grigliaRegolare
                    compila(Out, "Tipo distribuzione ", "", "Griglia regolare", 1, False)
                    Dim str As String = Format(GIUNTOglobale.geometriaConnessioni.numero, "0")
                    compila(Out, "Numero totale ", "ntot", str, 1, False)

                    str = Format(GIUNTOglobale.geometriaConnessioni.nFile, "0")
                    compila(Out, "Numero file ", "nf", str, 1, False)
                    str = Format(GIUNTOglobale.geometriaConnessioni.iFile, "0")

                    compila(Out, "Interasse file ", "if", str, 1, False, "mm")
                    str = Format(GIUNTOglobale.geometriaConnessioni.nColonne, "0")
                    compila(Out, "Numero colonne ", "nc", str, 1, False)
                    str = Format(GIUNTOglobale.geometriaConnessioni.iColonne, "0")
                    compila(Out, "Interasse colonne ", "ic", str, 1, False, "mm")

                    str = Format(GIUNTOglobale.geometriaConnessioni.dTesta, "0")
                    compila(Out, "Distanza minima da testa ", "a3", str, 1, False)
                    str = Format(GIUNTOglobale.geometriaConnessioni.dBordoInf, "0")
                    compila(Out, "Distanza minima bordo inferiore ", "a4i", str, 1, False)
                    str = Format(GIUNTOglobale.geometriaConnessioni.dBordoSup, "0")
                    compila(Out, "Distanza minima bordo superiore ", "a4s", str, 1, False)
                Case Else
                    compila(Out, "Tipo distribuzione ", "", "Griglia non regolare", 1, False)
                    Dim str As String = Format(GIUNTOglobale.geometriaConnessioni.numero, "0")
                    compila(Out, "Numero totale ", "ntot", str, 1, False)

                    str = Format(GIUNTOglobale.geometriaConnessioni.nFile, "0")
                    compila(Out, "Numero file ", "nf", str, 1, False)
                    str = Format(GIUNTOglobale.geometriaConnessioni.nColonne, "0")
                    compila(Out, "Numero colonne ", "nc", str, 1, False)

                    str = Format(GIUNTOglobale.geometriaConnessioni.dTesta, "0")
                    compila(Out, "Distanza minima da testa ", "a3", str, 1, False)
                    str = Format(GIUNTOglobale.geometriaConnessioni.dBordoInf, "0")
                    compila(Out, "Distanza minima bordo inferiore ", "a4i", str, 1, False)
                    str = Format(GIUNTOglobale.geometriaConnessioni.dBordoSup, "0")
                    compila(Out, "Distanza minima bordo superiore ", "a4s", str, 1, False)

            End Select

            compila(Out, "Momento polare " & strElemento, "Jp", Format(GIUNTOglobale.geometriaConnessioni.Jp.JP, "0"), 1, False, "mm²")
            compila(Out, "Sollecitazioni " & strUpElemento & ":", "", "", 2, True)
            compila(Out, "ELEMENTO PIU' SOLLECITATO: ", "", "", 1, False)

            compila(Out, "Distanza dal centro di rotazione", "dG", Format(GIUNTOglobale.geometriaConnessioni.Max_dist, "0"), 1, False, "mm")
            compila(Out, "Forza generata dal taglio ", "FT", Format(GIUNTOglobale.geometriaConnessioni.Max_T * 0.001F, "0.00"), 1, False, "KN")
            compila(Out, "Forza generata dallo sforzo normale ", "FN", Format(GIUNTOglobale.geometriaConnessioni.Max_N * 0.001F, "0.00"), 1, False, "KN")
            compila(Out, "Forza generata dal momento su ", "FM", Format(GIUNTOglobale.geometriaConnessioni.Max_M * 0.001F, "0.00"), 1, False, "KN")
            compila(Out, "Forza risultante ", "Ftot", Format(GIUNTOglobale.geometriaConnessioni.Max_F * 0.001F, "0.00"), 3, True, "KN")
            ' Max_ang is in radians, so π/4 prints as 45.00.
            compila(Out, "Angolo risultante rispetto alle fibre", "", Format(GIUNTOglobale.geometriaConnessioni.Max_ang * 180 / Math.PI, "0.00"), 1, False, "°")

            compila(Out, "Resistenza caratteristica " & strSingElemento, "Fc,Rk", Format(GIUNTOglobale.geometriaConnessioni.Max_Frk * 0.001F, "0.00"), 1, True, "KN")
            compila(Out, "Resistenza di design " & strSingElemento, "Fc,Rd", Format(GIUNTOglobale.geometriaConnessioni.Max_Frd * 0.001F, "0.00"), 1, True, "KN")
            compila(Out, "Resistenza di design " & strSingElemento & " ridotto per nef", "Fc,Rd'", Format(GIUNTOglobale.geometriaConnessioni.Max_Frdeff * 0.001F, "0.00"), 3, True, "KN")
            ' The pass code is decided from SollecitazioniGiunto while the printed value comes
            ' from GIUNTOglobale; both hold the same ratio after the copy above. A ratio of 0.99
            ' passes and 1.00 does not.
            If SollecitazioniGiunto.verificaConnettori.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
            compila(Out, "Verifica " & strElemento, "", Format(GIUNTOglobale.verificaConnettori.valore, "0.00"), CodVerifica, True, SollecitazioniGiunto.verificaConnettori.strVerificato)
            compila(OutSint, "Verifica " & strElemento, "", Format(GIUNTOglobale.verificaConnettori.valore, "0.00"), CodVerifica, True, SollecitazioniGiunto.verificaConnettori.strVerificato)
            compila(Out, "", "", "", 2, True)
            ' Inner element section: a steel blade for TraveLama and TraviLama, a tube for
            ' TraviTubo, the inner glulam beam for TraviTrave, and for lameTrave the beam between
            ' the outer plates.
            Select Case tipoGiunto
                Case GiuntiGenerici.TraveLama, GiuntiGenerici.TraviLama
                    compila(Out, "LAMA INTERNA:", "", "", 2, True)
                    compila(Out, "Tipo acciaio lama", "", Giunto.GFanima.strClasse, 1, False, "")
                    compila(Out, "Resistenza snervamento", "fyk", Giunto.GFanima.fyk, 1, False, "N/mm²")
                    compila(Out, "Spessore lama", "sa", Format(Giunto.Gsa, "0.0"), 1, False, "mm")
                    compila(Out, "Altezza lama", "ha", Format(Giunto.Gha, "0"), 1, False, "mm")
                    compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Ap, "0"), 1, False, "mm²")
                    compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wp, "0"), 1, False, "mm³")
                    compila(Out, "Coeff. sicurezza acciaio", "уM", Format(Val(Giunto.yMacciaioColl), "0.00"), 1, False, "")
                    compila(Out, "Coeff. influenza Taglio", "ρ", Format(Giunto.GFanima.ro, "0.00"), 1, False, "")
                    If Giunto.ver.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                    compila(Out, "Verifica lama interna", "", Format(Giunto.ver.valore, "0.00"), CodVerifica, True, Giunto.ver.strVerificato)
                    compila(OutSint, "Verifica lama interna", "", Format(Giunto.ver.valore, "0.00"), CodVerifica, True, Giunto.ver.strVerificato)
                Case GiuntiGenerici.TraviTubo
                    compila(Out, "TUBO INTERNA:", "", "", 2, True)
                    compila(Out, "Tipo acciaio tubo", "", Giunto.GFanima.strClasse, 1, False, "")
                    compila(Out, "Resistenza snervamento", "fyk", Giunto.GFanima.fyk, 1, False, "N/mm²")
                    compila(Out, "Base tubo", "bt", Format(Giunto.Gsa, "0.0"), 1, False, "mm")
                    compila(Out, "Altezza tubo", "ht", Format(Giunto.Gha, "0"), 1, False, "mm")
                    compila(Out, "Spessore lame verticali", "sa", Format(Giunto.Gss, "0"), 1, False, "mm")
                    compila(Out, "Spessore lame orizzontali", "sf", Format(Giunto.Gsf, "0"), 1, False, "mm")
                    compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Ap, "0"), 1, False, "mm²")
                    compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wp, "0"), 1, False, "mm³")
                    ' This case reads the steel factor from the form label text through Val, while
                    ' the blade cases use the stored yMacciaioColl.
                    compila(Out, "Coeff. sicurezza acciaio", "уM", Format(Val(scheda.lbl_gammaMa.Text), "0.00"), 1, False, "")
                    compila(Out, "Coeff. influenza Taglio", "ρ", Format(Giunto.GFanima.ro, "0.00"), 1, False, "")
                    If Giunto.ver.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                    compila(Out, "Verifica lama interna", "", Format(Giunto.ver.valore, "0.00"), CodVerifica, True, Giunto.ver.strVerificato)
                    compila(OutSint, "Verifica lama interna", "", Format(Giunto.ver.valore, "0.00"), CodVerifica, True, Giunto.ver.strVerificato)
                ' The inner beam uses the second timber, the dimensions and critical coefficients
                ' ending in 1, and the verTl and verMNl ratios.
                Case GiuntiGenerici.TraviTrave
                    With Giunto.connessione

                        compila(Out, "TRAVE LAMELLARE INTERNA:", "", "", 2, True)
                        compila(Out, "Tipo legno", "", Giunto.connessione.Legno_2.materiale, 1, False, "")
                        compila(Out, "Massa volumetrica legno", "rk", Giunto.connessione.Legno_2.rk, 1, False, "Kg/m³")
                        compila(Out, "Base trave", "b", Giunto.Gb1, 1, False, "mm")
                        compila(Out, "Altezza trave", "h", Format(Giunto.Gh1, "0"), 1, False, "mm")
                        compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Al, "0"), 1, False, "mm²")
                        compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wl, "0"), 1, False, "mm³")
                        If Giunto.verTl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                        compila(Out, "Verifica taglio trave interna", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)
                        compila(OutSint, "Verifica taglio trave interna", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)
                        compila(Out, "Coeff. instab. di colonna", "Kcrit,c", Format(Giunto.GKcritC1, "0"), 1, False, "")
                        compila(Out, "Coeff. instab. flessionale", "Kcrit,m", Format(Giunto.GKcritM1, "0"), 1, False, "")
                        If Giunto.verMNl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                        compila(Out, "Verifica pressoflessione trave interna", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)
                        compila(OutSint, "Verifica pressoflessione trave interna", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)
                    End With
                Case GiuntiGenerici.lameTrave
                    compila(Out, "TRAVE LAMELLARE INTERNA:", "", "", 2, True)
                    compila(Out, "Tipo legno", "", Giunto.connessione.Legno_1.materiale, 1, False, "")
                    compila(Out, "Massa volumetrica legno", "rk", Giunto.connessione.Legno_1.rk, 1, False, "Kg/m³")
                    compila(Out, "Base trave", "b", Giunto.Gb, 1, False, "mm")
                    compila(Out, "Altezza trave", "h", Format(Giunto.Gh, "0"), 1, False, "mm")
                    compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Al, "0"), 1, False, "mm²")
                    compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wl, "0"), 1, False, "mm³")
                    If Giunto.verTl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                    compila(Out, "Verifica taglio trave", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)
                    compila(OutSint, "Verifica taglio trave", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)
                    compila(Out, "Coeff. instab. di colonna", "Kcrit,c", Format(Giunto.GKcritC, "0"), 1, False, "")
                    compila(Out, "Coeff. instab. flessionale", "Kcrit,m", Format(Giunto.GKcritM, "0"), 1, False, "")
                    If Giunto.verMNl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                    compila(Out, "Verifica pressoflessione trave", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)
                    compila(OutSint, "Verifica pressoflessione trave", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)
            End Select

            compila(Out, "", "", "", 2, True)
            ' Outer element section. For TraviTrave the outer beams use verT2 and verMN2; the
            ' other timber layouts use verTl and verMNl.
            Select Case tipoGiunto
                Case GiuntiGenerici.TraveLama
                    compila(Out, "TRAVE LAMELLARE:", "", "", 2, True)
                    compila(Out, "Tipo legno", "", Giunto.connessione.Legno_1.materiale, 1, False, "")
                    compila(Out, "Massa volumetrica legno", "rk", Giunto.connessione.Legno_1.rk, 1, False, "Kg/m³")
                    compila(Out, "Base trave", "b", Giunto.Gb, 1, False, "mm")
                    compila(Out, "Altezza trave", "h", Format(Giunto.Gh, "0"), 1, False, "mm")
                    compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Al, "0"), 1, False, "mm²")
                    compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wl, "0"), 1, False, "mm³")
                    If Giunto.verTl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                    compila(Out, "Verifica taglio trave", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)
                    compila(OutSint, "Verifica taglio trave", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)
                    compila(Out, "Coeff. instab. di colonna", "Kcrit,c", Format(Giunto.GKcritC, "0"), 1, False, "")
                    compila(Out, "Coeff. instab. flessionale", "Kcrit,m", Format(Giunto.GKcritM, "0"), 1, False, "")
                    If Giunto.verMNl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                    compila(Out, "Verifica pressoflessione trave", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)
                    compila(OutSint, "Verifica pressoflessione trave", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)

                Case GiuntiGenerici.TraviTrave

                    With Giunto.connessione
                        compila(Out, "TRAVE LAMELLARE:", "", "", 2, True)
                        compila(Out, "Tipo legno", "", Giunto.connessione.Legno_1.materiale, 1, False, "")
                        compila(Out, "Massa volumetrica legno", "rk", Giunto.connessione.Legno_1.rk, 1, False, "Kg/m³")
                        compila(Out, "Base trave", "b", Giunto.Gb, 1, False, "mm")
                        compila(Out, "Altezza trave", "h", Format(Giunto.Gh, "0"), 1, False, "mm")
                        compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Al, "0"), 1, False, "mm²")
                        compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wl, "0"), 1, False, "mm³")
                        If Giunto.verT2.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                        compila(Out, "Verifica taglio travi esterne", "", Format(Giunto.verT2.valore, "0.00"), CodVerifica, True, Giunto.verT2.strVerificato)
                        compila(OutSint, "Verifica taglio travi esterne", "", Format(Giunto.verT2.valore, "0.00"), CodVerifica, True, Giunto.verT2.strVerificato)
                        compila(Out, "Coeff. instab. di colonna", "Kcrit,c", Format(Giunto.GKcritC, "0"), 1, False, "")
                        compila(Out, "Coeff. instab. flessionale", "Kcrit,m", Format(Giunto.GKcritM, "0"), 1, False, "")
                        If Giunto.verMN2.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                        compila(Out, "Verifica pressoflessione travi esterne", "", Format(Giunto.verMN2.valore, "0.00"), CodVerifica, True, Giunto.verMN2.strVerificato)
                        compila(OutSint, "Verifica pressoflessione travi esterne", "", Format(Giunto.verMN2.valore, "0.00"), CodVerifica, True, Giunto.verMN2.strVerificato)
                    End With
                Case GiuntiGenerici.TraviLama, GiuntiGenerici.TraviTubo
                    With Giunto.connessione
                        compila(Out, "TRAVE LAMELLARE:", "", "", 2, True)
                        compila(Out, "Tipo legno", "", Giunto.connessione.Legno_1.materiale, 1, False, "")
                        compila(Out, "Massa volumetrica legno", "rk", Giunto.connessione.Legno_1.rk, 1, False, "Kg/m³")
                        compila(Out, "Base trave", "b", Giunto.Gb, 1, False, "mm")
                        compila(Out, "Altezza trave", "h", Format(Giunto.Gh, "0"), 1, False, "mm")
                        compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Al, "0"), 1, False, "mm²")
                        compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wl, "0"), 1, False, "mm³")
                        If Giunto.verTl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                        compila(Out, "Verifica taglio travi esterne", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)
                        compila(OutSint, "Verifica taglio travi esterne", "", Format(Giunto.verTl.valore, "0.00"), CodVerifica, True, Giunto.verTl.strVerificato)

                        compila(Out, "Coeff. instab. di colonna", "Kcrit,c", Format(Giunto.GKcritC, "0"), 1, False, "")
                        compila(Out, "Coeff. instab. flessionale", "Kcrit,m", Format(Giunto.GKcritM, "0"), 1, False, "")
                        If Giunto.verMNl.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                        compila(Out, "Verifica pressoflessione travi esterne", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)
                        compila(OutSint, "Verifica pressoflessione travi esterne", "", Format(Giunto.verMNl.valore, "0.00"), CodVerifica, True, Giunto.verMNl.strVerificato)
                    End With
                Case GiuntiGenerici.lameTrave

                    compila(Out, "LAME ESTERNE:", "", "", 2, True)
                    compila(Out, "Tipo acciaio lame", "", Giunto.GFanima.strClasse, 1, False, "")
                    compila(Out, "Resistenza snervamento", "fyk", Giunto.GFanima.fyk, 1, False, "N/mm²")
                    compila(Out, "Spessore lame", "sa", Format(Giunto.Gsa, "0.0"), 1, False, "mm")
                    compila(Out, "Altezza lame", "ha", Format(Giunto.Gha, "0"), 1, False, "mm")
                    compila(Out, "Area depurata da fori", "Aef", Format(Giunto.Ap, "0"), 1, False, "mm²")
                    compila(Out, "Momento resistente depurato da fori", "Wef", Format(Giunto.Wp, "0"), 1, False, "mm³")
                    compila(Out, "Coeff. sicurezza acciaio", "уM", Format(Giunto.yMacciaioColl, "0.00"), 1, False, "")
                    compila(Out, "Coeff. influenza Taglio", "ρ", Format(Giunto.GFanima.ro, "0.00"), 1, False, "")

                    If Giunto.ver.valore < 1 Then CodVerifica = codVerificato Else CodVerifica = codNonVerificato
                    compila(Out, "Verifica lama interna", "", Format(Giunto.ver.valore, "0.00"), CodVerifica, True, Giunto.ver.strVerificato)
                    compila(OutSint, "Verifica lama interna", "", Format(Giunto.ver.valore, "0.00"), CodVerifica, True, Giunto.ver.strVerificato)


            End Select
            ' Results are shown only after every row is built; reaching this point means no step
            ' returned early.
            scheda.lbl_allert.Visible = False
            scheda.dgw_RisSint.Height = 130

            abilitaStampa = True
            scriveSuDGWJoint(scheda.dgw_risultati, Out, {"Descrizione", "", "", ""}, {300, 60, 60, 110})
            scheda.Tab_ris.SelectedIndex = 2
            scheda.Tab_graph.SelectedIndex = 2

            ' UltimoOut and UltimoOutSint keep the last report arrays after the function returns.
            ' abilitaStampa and the export button are turned on only on this successful path.
            UltimoOut = Out
            scriveSuDGWJoint(scheda.dgw_RisSint, OutSint, {"", "", "", ""}, {300, 60, 60, 110})
            UltimoOutSint = OutSint
            scheda.btn_esportaDXF_1.Enabled = True
        Catch
            calcoloEseguitoJoint = tipoCalcoloJoint.none
            Return False
        End Try
        ' Reached only when no step returned False and no exception occurred.
        Return True

    End Function
    ''' <summary>
    ''' Every check goes through controlla_input_continuo and only clears tuttoOK, so all failures
    ''' are listed in one pass instead of stopping at the first. Besides checking, it writes minimum
    ''' distances and neff to form controls, stores the joint dimensions and a rebuilt connector
    ''' grid in GIUNTOglobale, and refreshes the 3D view. Any exception returns False.
    ''' </summary>
    Public Function controllaGiunto(ByVal scheda As FormJoint) As Boolean

        ' Cleared first and set back to True both at the end and in the Catch. While this function
        ' runs, AzioniControlloEcalcoloGIUNTO returns without acting.
        Controlli.attivaControlloPerCambioTesto = False
        Dim tuttoOK As Boolean = True


        scheda.lbx_allerta.Items.Clear() 'elimino elenco allerte precedenti()
        Dim CodVerifica As Short
        Dim spessoreLama As Single
        Dim Angolo_ As Single
        Dim momentoCollegamento As Long
        Try
            ' Stored later in GIUNTOglobale.controllato; it does not change which checks run.
            Dim verBisoggno As Boolean = scheda.ckb_Connessioni_controllato.Checked

            Dim connessioneGiunto As New ModCalc.dati_connessione
            ' Seven resistance slots, indices 0 to 6.
            connessioneGiunto.FvRk = New ModCalc.resistenza(6) {}

            Dim Legno_1 As New ParametriLegno_EN14080_EN14081
            Dim Legno_2 As New ParametriLegno_EN14080_EN14081
            Dim Gcollegamento As ModCalc.tipoAcciaio = TmpGconnettori
            Dim Ganima As ModCalc.tipoAcciaio = TmpGanima
            Legno_1.indice_Classe = scheda.cmb_G1Slegno.Tag(scheda.cmb_G1Slegno.SelectedIndex)
            Legno_2.indice_Classe = scheda.cmb_G2Slegno.Tag(scheda.cmb_G2Slegno.SelectedIndex)
            ' Only the connector geometry from geometriaConnettori is kept. The timbers are passed
            ' in combo order for every joint type, whereas CalcolaGiunto swaps the order for
            ' lameTrave.
            GIUNTOglobale.geometriaConnessioni = geometriaConnettori(scheda, Legno_1, Legno_2).geometriaConnessioni
            Dim TaglioGiunto As Single
            Dim SforzoNormaleGiunto As Single
            Dim MomentoGiunto As Single
            If GIUNTOglobale.usaSollecitazioniEsterne = False Then
                ' These scaled values serve only the all-zero test and the force direction used
                ' for the connection angle. CalcolaGiunto rescales the magnitudes from the same
                ' text boxes for the actual checks.
                TaglioGiunto = TxtToSng(scheda.txt_GTAGLIO.Text) * 10
                SforzoNormaleGiunto = TxtToSng(scheda.txt_GSforzoNormale.Text) * 10
                MomentoGiunto = TxtToSng(scheda.txt_GMomento.Text) * 1000 * 10
            Else
                If GIUNTOglobale.usaSollecitazioniEsterne = True Then
                    ' With external forces, only the first combination is used for this check.
                    Dim combinazioneDaVerificare As Int16 = 1
                    '  calcolo le sollecitazioni in funzione della combinazione da verificare
                    SforzoNormaleGiunto = GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combinazioneDaVerificare).SollNodo.SfNormale
                    MomentoGiunto = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combinazioneDaVerificare).SollNodo.Momento)
                    TaglioGiunto = Math.Abs(GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(combinazioneDaVerificare).SollNodo.Taglio)
                End If

            End If
            ' All three forces exactly zero produce a single Sollecitazioni alert.
            If SforzoNormaleGiunto = 0 And TaglioGiunto = 0 And MomentoGiunto = 0 Then
                If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "Sollecitazioni", "") = False Then tuttoOK = False
            End If
            Dim LarghezzaTrave As Single = TxtToSng(scheda.txt_G1b.Text)
            Dim AltezzaTrave As Single = TxtToSng(scheda.txt_G1h.Text)

            Dim LarghezzaTrave2 As Single = TxtToSng(scheda.txt_G2b.Text)
            Dim AltezzaTrave2 As Single = TxtToSng(scheda.txt_G2h.Text)

            Dim kcritc As Single = TxtToSng(scheda.txt_GKcritC.Text)
            Dim kcritm As Single = TxtToSng(scheda.txt_GKcritM.Text)
            Dim kcritc1 As Single = TxtToSng(scheda.txt_GKcritC1.Text)
            Dim kcritm1 As Single = TxtToSng(scheda.txt_GKcritM1.Text)

            ' altezzaLame holds txt_G3sa, which is checked below under the labels for blade
            ' thickness or tube base. Base holds txt_G3ha, which is checked as blade or tube
            ' height.
            Dim altezzaLame As Single = TxtToSng(scheda.txt_G3sa.Text)
            Dim Base As Single = TxtToSng(scheda.txt_G3ha.Text)
            Dim SpessoreLame As Single = TxtToSng(scheda.txt_G4ss.Text)
            Dim SpessoreFalde As Single = TxtToSng(scheda.txt_G4sf.Text)
            Dim LarghezzaTrave_meta As Single

            Select Case tipoGiunto
                Case GiuntiGenerici.TraveLama

                    LarghezzaTrave_meta = LarghezzaTrave / 2 '= base a/2 di mezza trave 
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, LarghezzaTrave, "base trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, AltezzaTrave, "altezza trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, altezzaLame, "spessore lama", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Base, "altezza lama", "") = False Then tuttoOK = False
                    ' Only TraveLama requires the beam width to be at least the blade thickness,
                    ' because the blade sits inside that single beam.
                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, LarghezzaTrave, "base trave", "mm", altezzaLame) = False Then tuttoOK = False
                    ' spessoreLama is the thickness a pin must exceed later. It is the blade or
                    ' tube value here, the inner beam width for TraviTrave, and it stays 0 for
                    ' lameTrave.
                    spessoreLama = altezzaLame
                Case GiuntiGenerici.TraviLama
                    LarghezzaTrave_meta = LarghezzaTrave  'lLarghezzaTrave è di una trave e non va diviso in 2
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, LarghezzaTrave, "base trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, AltezzaTrave, "altezza trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, altezzaLame, "spessore lama", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Base, "altezza lama", "") = False Then tuttoOK = False
                    spessoreLama = altezzaLame
                Case GiuntiGenerici.TraviTubo
                    LarghezzaTrave_meta = LarghezzaTrave
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, LarghezzaTrave, "base trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, AltezzaTrave, "altezza trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, altezzaLame, "base tubo", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Base, "altezza tubo", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, SpessoreLame, "spessore spalle tubo", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, SpessoreFalde, "spessore ali tubo", "") = False Then tuttoOK = False
                    spessoreLama = altezzaLame
                Case GiuntiGenerici.TraviTrave
                    LarghezzaTrave_meta = LarghezzaTrave
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, LarghezzaTrave, "base trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, AltezzaTrave, "altezza trave", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, LarghezzaTrave2, "base trave interna", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, AltezzaTrave2, "altezza trave interna", "") = False Then tuttoOK = False
                    spessoreLama = LarghezzaTrave2
                ' lameTrave leaves LarghezzaTrave_meta and spessoreLama at 0, and it is excluded
                ' from the bolt recess check below.
                Case GiuntiGenerici.lameTrave
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, LarghezzaTrave, "base trave interna", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, AltezzaTrave, "altezza trave interna", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, altezzaLame, "spessore lame esterne", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Base, "altezza lame esterne", "") = False Then tuttoOK = False

            End Select
            ' All four critical coefficients must be positive for every joint type, including the
            ' inner-beam pair for layouts without an inner beam.
            If kcritc <= 0 Or kcritm <= 0 Or kcritc1 <= 0 Or kcritm1 <= 0 Then
                If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "K ctitico trave", "") = False Then tuttoOK = False
            End If


            'distanze minime
            Dim Distanza_Bordo_verticale As Single = GIUNTOglobale.geometriaConnessioni.dBordoInf
            Dim Bulloni_d As Single = TxtToSng(scheda.txt_G5d.Text)
            Dim Bulloni_lh As Single = TxtToSng(scheda.txt_G5l.Text)
            Dim Bulloni_rondella As Single = TxtToSng(scheda.txt_G6dr.Text)
            Dim Bulloni_ncol As Single = TxtToSng(scheda.txt_Gnc.Text)
            Dim Bulloni_dc As Single = TxtToSng(scheda.txt_Gdc.Text)
            Dim Bulloni_nf As Single = TxtToSng(scheda.txt_Gnf.Text)
            Dim Bulloni_df As Single = TxtToSng(scheda.txt_Gdf.Text)
            Dim Distanza_Bordo_orizzontale As Single = GIUNTOglobale.geometriaConnessioni.dTesta

            ' The tighter of the lower and upper edge distances is the one checked against the
            ' minimum.
            Dim distanza_min_bordo As Single = Math.Min(GIUNTOglobale.geometriaConnessioni.dBordoInf, GIUNTOglobale.geometriaConnessioni.dBordoSup)

            Dim NumeroConnettori As Int16
            Dim TaglioCollegamento As Single
            Dim SforzoNormaleCollegamento As Single
            Dim MomentoPolare As Single
            Dim distanzaPiùLontano As Single
            ' With both counts positive, the farthest connector gets M·dmax/Jp of the moment. Four
            ' connectors each 100 away give Jp = 40000, and a moment of 4000000 then gives
            ' 4000000·100/40000 = 10000. Otherwise the group counts as one connector, with no
            ' moment share and an angle of 0.
            If Bulloni_nf > 0 And Bulloni_ncol > 0 Then
                ' calcolo momento medio
                NumeroConnettori = GIUNTOglobale.geometriaConnessioni.numero
                ' Shear and normal force are shared equally among all connectors.
                TaglioCollegamento = TaglioGiunto / NumeroConnettori
                SforzoNormaleCollegamento = SforzoNormaleGiunto / NumeroConnettori
                MomentoPolare = GIUNTOglobale.geometriaConnessioni.Jp.JP
                distanzaPiùLontano = GIUNTOglobale.geometriaConnessioni.Jp.distMax
                Angolo_ = GIUNTOglobale.geometriaConnessioni.Jp.angolo
                ' The result is stored in a Long, so it is rounded to a whole number.
                momentoCollegamento = MomentoGiunto * distanzaPiùLontano / MomentoPolare
            Else
                NumeroConnettori = 1

                TaglioCollegamento = TaglioGiunto / NumeroConnettori
                SforzoNormaleCollegamento = SforzoNormaleGiunto / NumeroConnettori

            End If

            ' Shear and normal share combine into one vector: T = 3 and N = 4 give 5 at Atan2(3,
            ' 4) ≈ 0.6435 rad, about 36.87° from the N direction.
            Dim FvEdCollegamento As Single = Math.Sqrt(TaglioCollegamento ^ 2 + SforzoNormaleCollegamento ^ 2)
            Dim alfaVEdTcollegamento As Single = Math.Atan2(TaglioCollegamento, SforzoNormaleCollegamento)
            ' composizione_forze is called twice with the same arguments, once for the resultant
            ' and once for its angle to the grain. Only the angle is carried on, into a1 and a2 of
            ' the connection.
            Dim FvEdRisultante As Single = composizione_forze(FvEdCollegamento, alfaVEdTcollegamento, momentoCollegamento, Angolo_).Risultante
            Dim AngFvEd_fib As Single = composizione_forze(FvEdCollegamento, alfaVEdTcollegamento, momentoCollegamento, Angolo_).angoloCONfibre


            ' Writes the lower edge distance of the geometry stored above into txt_Gdb.
            calcolaDistanzaBordo(scheda)

            ' Builds a connection description for the distance and effective-number checks below.
            ' Each layout sets the member thicknesses: tIN1 and tIN2 are always the full values,
            ' while t1 and t2 depend on the fastener length.
            Select Case tipoGiunto
                Case GiuntiGenerici.TraveLama
                    connessioneGiunto.Legno_1 = Legno_1
                    connessioneGiunto.Legno_2 = Legno_2
                    connessioneGiunto.collegati = tipoCollegati.LegnoAcciaioLegno
                    If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                        connessioneGiunto.ferramenta = tipoFerramenta.PernoAcciaio
                        connessioneGiunto.Acciaio_perni = Gcollegamento
                        ' This is the side of the beam on each side of the blade slot. With width
                        ' 160, blade 10 and tolerance 2 it is (160 - 12) / 2 = 74.
                        connessioneGiunto.tIN1 = (LarghezzaTrave - (altezzaLame + TolleranzaIntaglioG)) / 2
                        connessioneGiunto.tIN2 = altezzaLame
                        ' A pin at least as long as the beam width uses the full side thickness. A
                        ' shorter pin of 120 uses (120 - 12) / 2 = 54, with the same blade and
                        ' tolerance.
                        If Bulloni_lh >= LarghezzaTrave Then
                            connessioneGiunto.t1 = (LarghezzaTrave - (altezzaLame + TolleranzaIntaglioG)) / 2
                            connessioneGiunto.t2 = altezzaLame
                        Else
                            connessioneGiunto.t1 = (Bulloni_lh - (altezzaLame + TolleranzaIntaglioG)) / 2
                            connessioneGiunto.t2 = altezzaLame
                        End If
                    Else
                        connessioneGiunto.ferramenta = tipoFerramenta.Bullone
                        connessioneGiunto.Acciaio_bulloni = Gcollegamento
                        connessioneGiunto.tIN1 = (LarghezzaTrave - (altezzaLame + TolleranzaIntaglioG)) / 2
                        connessioneGiunto.tIN2 = altezzaLame
                        ' For bolts, Bulloni_lh is the recess depth: 0 keeps 74, and a recess of
                        ' 20 leaves 74 - 20 = 54.
                        If Bulloni_lh = 0 Then
                            connessioneGiunto.t1 = (LarghezzaTrave - (altezzaLame + TolleranzaIntaglioG)) / 2
                            connessioneGiunto.t2 = altezzaLame
                        Else

                            connessioneGiunto.t1 = (LarghezzaTrave - (altezzaLame + TolleranzaIntaglioG)) / 2 - Bulloni_lh
                            connessioneGiunto.t2 = altezzaLame
                        End If
                        connessioneGiunto.drond = Bulloni_rondella
                    End If
                    ' The degree value is derived from the angle and converted back, so a1 and a2
                    ' both end up equal to AngFvEd_fib; both members get the same angle to the
                    ' grain.
                    connessioneGiunto.a1DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a2DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a1 = connessioneGiunto.a1DEG * Math.PI / 180
                    connessioneGiunto.a2 = connessioneGiunto.a2DEG * Math.PI / 180

                    ' Counts and spacings are crossed: the connection's nf and df take the form's
                    ' column values, and nc and dc take the file values. Every layout below
                    ' repeats this mapping.
                    connessioneGiunto.nf = Bulloni_ncol
                    connessioneGiunto.df = Bulloni_dc
                    connessioneGiunto.nc = Bulloni_nf
                    connessioneGiunto.dc = Bulloni_df
                    ' The steel thickness and the plate thickness are both the blade thickness.
                    connessioneGiunto.spessore_acciaio = altezzaLame
                    connessioneGiunto.spPia = altezzaLame 'spessore lama
                    connessioneGiunto.d = Bulloni_d
                    connessioneGiunto.lh = Bulloni_lh
                    connessioneGiunto.dh = 0
                    ' No predrilling, staggering or withdrawal is considered for any layout.
                    connessioneGiunto.flagPreforo = False
                    connessioneGiunto.flagSfalsatura = False
                    connessioneGiunto.flagEstrazione = False

                    connessioneGiunto.estrazione = 0

                ' TraviLama has an outer beam of full width on each side of the blade, so tIN1 is
                ' the whole beam width.
                Case GiuntiGenerici.TraviLama
                    connessioneGiunto.Legno_1 = Legno_1
                    connessioneGiunto.Legno_2 = Legno_2
                    connessioneGiunto.collegati = tipoCollegati.LegnoAcciaioLegno
                    If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                        connessioneGiunto.ferramenta = tipoFerramenta.PernoAcciaio
                        connessioneGiunto.Acciaio_perni = Gcollegamento
                        connessioneGiunto.tIN1 = LarghezzaTrave
                        connessioneGiunto.tIN2 = altezzaLame
                        ' A pin is full length when it crosses both beams and the blade: with
                        ' width 100 and blade 10 that is 210. A 180 pin gives (180 - 10) / 2 = 85
                        ' per side.
                        If Bulloni_lh >= LarghezzaTrave * 2 + altezzaLame Then
                            connessioneGiunto.t1 = LarghezzaTrave
                            connessioneGiunto.t2 = altezzaLame

                        Else
                            connessioneGiunto.t1 = (Bulloni_lh - altezzaLame) / 2
                            connessioneGiunto.t2 = altezzaLame
                        End If
                    Else
                        connessioneGiunto.ferramenta = tipoFerramenta.Bullone
                        connessioneGiunto.Acciaio_bulloni = Gcollegamento
                        connessioneGiunto.tIN1 = LarghezzaTrave
                        connessioneGiunto.tIN2 = altezzaLame
                        If Bulloni_lh = 0 Then
                            connessioneGiunto.t1 = LarghezzaTrave
                            connessioneGiunto.t2 = altezzaLame
                        Else
                            ' The bolt recess is taken off the full outer beam width: 100 - 20 =
                            ' 80.
                            connessioneGiunto.t1 = (LarghezzaTrave - Bulloni_lh)
                            connessioneGiunto.t2 = altezzaLame
                        End If
                        connessioneGiunto.drond = Bulloni_rondella
                    End If

                    connessioneGiunto.nf = Bulloni_ncol
                    connessioneGiunto.df = Bulloni_dc
                    connessioneGiunto.nc = Bulloni_nf
                    connessioneGiunto.dc = Bulloni_df
                    connessioneGiunto.a1DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a2DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a1 = connessioneGiunto.a1DEG * Math.PI / 180
                    connessioneGiunto.a2 = connessioneGiunto.a2DEG * Math.PI / 180

                    connessioneGiunto.spessore_acciaio = altezzaLame
                    connessioneGiunto.d = Bulloni_d
                    connessioneGiunto.lh = Bulloni_lh
                    connessioneGiunto.dh = 0
                    connessioneGiunto.flagPreforo = False
                    connessioneGiunto.flagSfalsatura = False
                    connessioneGiunto.flagEstrazione = False

                    connessioneGiunto.estrazione = 0
                ' TraviTubo uses the same thicknesses as TraviLama, with the tube base value in
                ' place of the blade.
                Case GiuntiGenerici.TraviTubo
                    connessioneGiunto.Legno_1 = Legno_1
                    connessioneGiunto.Legno_2 = Legno_2
                    connessioneGiunto.collegati = tipoCollegati.LegnoAcciaioLegno
                    If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                        connessioneGiunto.ferramenta = tipoFerramenta.PernoAcciaio
                        connessioneGiunto.Acciaio_perni = Gcollegamento
                        connessioneGiunto.tIN1 = LarghezzaTrave
                        connessioneGiunto.tIN2 = altezzaLame
                        If Bulloni_lh >= LarghezzaTrave * 2 + altezzaLame Then
                            connessioneGiunto.t1 = LarghezzaTrave
                            connessioneGiunto.t2 = altezzaLame

                        Else
                            connessioneGiunto.t1 = (Bulloni_lh - altezzaLame) / 2
                            connessioneGiunto.t2 = altezzaLame
                        End If
                    Else
                        connessioneGiunto.ferramenta = tipoFerramenta.Bullone
                        connessioneGiunto.Acciaio_bulloni = Gcollegamento
                        connessioneGiunto.tIN1 = LarghezzaTrave
                        connessioneGiunto.tIN2 = altezzaLame
                        If Bulloni_lh = 0 Then
                            connessioneGiunto.t1 = LarghezzaTrave
                            connessioneGiunto.t2 = altezzaLame
                        Else
                            connessioneGiunto.t1 = (LarghezzaTrave - Bulloni_lh)
                            connessioneGiunto.t2 = altezzaLame
                        End If
                        connessioneGiunto.drond = Bulloni_rondella
                    End If

                    connessioneGiunto.nf = Bulloni_ncol
                    connessioneGiunto.df = Bulloni_dc
                    connessioneGiunto.nc = Bulloni_nf
                    connessioneGiunto.dc = Bulloni_df
                    connessioneGiunto.a1DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a2DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a1 = connessioneGiunto.a1DEG * Math.PI / 180
                    connessioneGiunto.a2 = connessioneGiunto.a2DEG * Math.PI / 180

                    connessioneGiunto.spessore_acciaio = altezzaLame
                    connessioneGiunto.d = Bulloni_d
                    connessioneGiunto.lh = Bulloni_lh
                    connessioneGiunto.dh = 0
                    connessioneGiunto.flagPreforo = False
                    connessioneGiunto.flagSfalsatura = False
                    connessioneGiunto.flagEstrazione = False

                    connessioneGiunto.estrazione = 0
                ' TraviTrave is timber-timber-timber: the inner beam width takes the blade's place
                ' and the steel thickness is 0.
                Case GiuntiGenerici.TraviTrave
                    connessioneGiunto.Legno_1 = Legno_1
                    connessioneGiunto.Legno_2 = Legno_2
                    connessioneGiunto.collegati = tipoCollegati.LegnoLegnoLegno
                    If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                        connessioneGiunto.ferramenta = tipoFerramenta.PernoAcciaio
                        connessioneGiunto.Acciaio_perni = Gcollegamento
                        connessioneGiunto.tIN1 = LarghezzaTrave
                        connessioneGiunto.tIN2 = LarghezzaTrave2
                        ' Full length needs two outer widths plus the inner width, so 100, 100 and
                        ' 120 require 320.
                        If Bulloni_lh >= LarghezzaTrave * 2 + LarghezzaTrave2 Then
                            connessioneGiunto.t1 = LarghezzaTrave
                            connessioneGiunto.t2 = LarghezzaTrave2
                        Else
                            connessioneGiunto.t1 = (Bulloni_lh - LarghezzaTrave2) / 2
                            connessioneGiunto.t2 = LarghezzaTrave2
                        End If
                    Else
                        connessioneGiunto.ferramenta = tipoFerramenta.Bullone
                        connessioneGiunto.Acciaio_bulloni = Gcollegamento
                        connessioneGiunto.tIN1 = LarghezzaTrave
                        connessioneGiunto.tIN2 = LarghezzaTrave2
                        If Bulloni_lh = 0 Then
                            connessioneGiunto.t1 = LarghezzaTrave
                            connessioneGiunto.t2 = LarghezzaTrave2

                        Else
                            connessioneGiunto.t1 = (LarghezzaTrave - Bulloni_lh)
                            connessioneGiunto.t2 = LarghezzaTrave2
                        End If
                        connessioneGiunto.drond = Bulloni_rondella
                    End If
                    connessioneGiunto.a1DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a2DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a1 = connessioneGiunto.a1DEG * Math.PI / 180
                    connessioneGiunto.a2 = connessioneGiunto.a2DEG * Math.PI / 180

                    connessioneGiunto.nf = Bulloni_ncol
                    connessioneGiunto.df = Bulloni_dc
                    connessioneGiunto.nc = Bulloni_nf
                    connessioneGiunto.dc = Bulloni_df
                    connessioneGiunto.spessore_acciaio = 0
                    connessioneGiunto.d = Bulloni_d
                    connessioneGiunto.lh = Bulloni_lh
                    connessioneGiunto.dh = 0
                    connessioneGiunto.flagPreforo = False
                    connessioneGiunto.flagSfalsatura = False
                    connessioneGiunto.flagEstrazione = False

                    connessioneGiunto.estrazione = 0
                ' lameTrave is steel-timber-steel. Both timber slots take the first timber, t1 is
                ' the plate thickness, t2 is the beam width, and bearing is on a plate.
                Case GiuntiGenerici.lameTrave
                    connessioneGiunto.Legno_1 = Legno_1
                    connessioneGiunto.Legno_2 = Legno_1
                    connessioneGiunto.collegati = tipoCollegati.AcciaioLegnoAcciaio
                    ' Plain bolts stay bolts and calibrated bolts are modelled as steel pins; any
                    ' other fastener type leaves ferramenta unset.
                    If ferramentaGiunto = tipoFerramenta.Bullone Then
                        connessioneGiunto.ferramenta = tipoFerramenta.Bullone
                    ElseIf ferramentaGiunto = tipoFerramenta.BulloneCalibrato Then
                        connessioneGiunto.ferramenta = tipoFerramenta.PernoAcciaio
                    End If
                    connessioneGiunto.Acciaio_bulloni = Gcollegamento

                    connessioneGiunto.tIN1 = altezzaLame
                    connessioneGiunto.tIN2 = LarghezzaTrave
                    connessioneGiunto.t1 = altezzaLame
                    connessioneGiunto.t2 = LarghezzaTrave
                    connessioneGiunto.drond = Bulloni_rondella
                    connessioneGiunto.contrasto = tipoContrasto.piastra
                    connessioneGiunto.spPia = connessioneGiunto.t1
                    connessioneGiunto.a1DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a2DEG = AngFvEd_fib * 180 / Math.PI
                    connessioneGiunto.a1 = connessioneGiunto.a1DEG * Math.PI / 180
                    connessioneGiunto.a2 = connessioneGiunto.a2DEG * Math.PI / 180

                    connessioneGiunto.nf = Bulloni_ncol
                    connessioneGiunto.df = Bulloni_dc
                    connessioneGiunto.nc = Bulloni_nf
                    connessioneGiunto.dc = Bulloni_df
                    connessioneGiunto.spessore_acciaio = connessioneGiunto.t1
                    connessioneGiunto.d = Bulloni_d
                    connessioneGiunto.lh = Bulloni_lh
                    connessioneGiunto.dh = 0
                    connessioneGiunto.flagPreforo = False
                    connessioneGiunto.flagSfalsatura = False
                    connessioneGiunto.flagEstrazione = False

                    connessioneGiunto.estrazione = 0


            End Select

            ' Fastener checks depend on ferramentaGiunto. A value matching neither case, such as
            ' BulloneCalibrato, gets none of these checks.
            Select Case ferramentaGiunto
                Case tipoFerramenta.Bullone
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_d, "Diametro bulloni", "") = False Then tuttoOK = False
                    ' A diameter outside 6 to 30 raises an extra alert only when positive: 5 is
                    ' flagged as not allowed, while 0 is caught only by the check above.
                    If (connessioneGiunto.d > 30 Or connessioneGiunto.d < 6) And connessioneGiunto.d > 0 Then
                        If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "DIAMETRO NON AMMESSO (ammessi 6-30)", "") = False Then tuttoOK = False
                    End If
                    ' Comparisons bind before And. The condition reads: Bulloni_lh at least
                    ' LarghezzaTrave_meta (half the width for TraveLama, the full width for the
                    ' other timber layouts) and the joint is not lameTrave.
                    If Bulloni_lh >= LarghezzaTrave_meta And tipoGiunto = GiuntiGenerici.lameTrave = False Then
                        If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "incasso bulloni", "") = False Then tuttoOK = False
                    End If
                    ' Every layout except lameTrave needs a positive washer diameter.
                    Select Case tipoGiunto
                        Case GiuntiGenerici.lameTrave
                        Case Else
                            If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_rondella, "Diametro rondella", "") = False Then tuttoOK = False

                    End Select
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_ncol, "numero colonne bulloni", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_dc, "interasse colonne bulloni", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_nf, "numero file bulloni", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_df, "interasse file bulloni", "") = False Then tuttoOK = False

                Case tipoFerramenta.PernoAcciaio
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_d, "Diametro perni", "") = False Then tuttoOK = False
                    If (connessioneGiunto.d > 30 Or connessioneGiunto.d < 6) And connessioneGiunto.d > 0 Then
                        If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "DIAMETRO NON AMMESSO (ammessi 6-30)", "") = False Then tuttoOK = False
                    End If
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_lh, "Lunghezza perni", "") = False Then tuttoOK = False
                    ' The pin must be longer than spessoreLama, the inner element thickness set
                    ' per layout above.
                    If controlla_input_continuo(scheda, controllo.maggioreDi, Bulloni_lh, "Lunghezza perni", "mm", spessoreLama) = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_ncol, "numero colonne perni", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_dc, "interasse colonne perni", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_nf, "numero file perni", "") = False Then tuttoOK = False
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, Bulloni_df, "interasse file perni", "") = False Then tuttoOK = False
            End Select

            ' Minimum spacings and edge distances are computed for each member, and the larger of
            ' the two governs. They are shown on the form labels and compared with the head
            ' distance, the tighter edge distance and both spacings. Nothing here runs when the
            ' diameter is 0.
            If connessioneGiunto.d > 0 Then
                Dim connessioneVuota As New ModCalc.dati_connessione
                Dim dis As distanze.distanze_minime
                dis = distanze.tornaDistanzeNew(connessioneVuota, connessioneGiunto.ferramenta, connessioneGiunto.Materiale_t1, connessioneGiunto.Legno_1.rk, connessioneGiunto.d, 0, connessioneGiunto.a1, connessioneGiunto.a1DEGorig, connessioneGiunto.flagPreforo, False)
                Dim dis2 As distanze.distanze_minime
                dis2 = distanze.tornaDistanzeNew(connessioneVuota, connessioneGiunto.ferramenta, connessioneGiunto.Materiale_t2, connessioneGiunto.Legno_2.rk, connessioneGiunto.d, 0, connessioneGiunto.a2, connessioneGiunto.a2DEGorig, connessioneGiunto.flagPreforo, False)
                scheda.lbl_distParallMinG.Text = Math.Max(dis.a1, dis2.a1)
                scheda.lbl_distPerpMinG.Text = Math.Max(dis.a2, dis2.a2)
                scheda.lbl_distTestaMinG.Text = Math.Max(dis.a3, dis2.a3)
                If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, Distanza_Bordo_orizzontale, "distanza dalla testa", "mm", Math.Max(dis.a3, dis2.a3)) = False Then tuttoOK = False

                scheda.lbl_distBordoMinG.Text = Math.Max(dis.a4, dis2.a4)

                If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, distanza_min_bordo, "distanza dai bordi", "mm", Math.Max(dis.a4, dis2.a4)) = False Then tuttoOK = False

                ' Bulloni_dc is compared with the spacing parallel to the grain, and Bulloni_df
                ' with the spacing perpendicular to it.
                If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, Bulloni_dc, "Interasse parallelo alle fibre", "mm", Math.Max(dis.a1, dis2.a1)) = False Then tuttoOK = False
                If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, Bulloni_df, "Interasse perpendicolare alle fibre", "mm", Math.Max(dis.a2, dis2.a2)) = False Then tuttoOK = False
            End If

            ' neff is computed for both member angles and the smaller value is shown. A failed
            ' computation clears tuttoOK without a separate alert. The "#.00" format drops the
            ' leading zero, so 0.85 shows as .85.
            If connessioneGiunto.nf > 0 And connessioneGiunto.df > 0 Then
                Dim neff As numeriEfficaci
                Dim neff2 As numeriEfficaci
                neff = distanze.NumeroEfficace(connessioneGiunto.ferramenta, connessioneGiunto, connessioneGiunto.a1DEG, False)
                If neff.ret = False Then tuttoOK = False
                neff2 = distanze.NumeroEfficace(connessioneGiunto.ferramenta, connessioneGiunto, connessioneGiunto.a2DEG, False)
                If neff2.ret = False Then tuttoOK = False
                scheda.txt_neffG.Text = Format(Math.Min(neff.nef, neff2.nef), "#.00")
            End If


            ' dis1 and dis2 are stored on the connection for the height checks below. ferr carries
            ' only the panel, and predrilling is off.
            Dim ferr As New ModCalc.dati_connessione
            ferr.Pannello = connessioneGiunto.Pannello
            connessioneGiunto.dis1 = distanze.tornaDistanzeNew(ferr, connessioneGiunto.ferramenta, connessioneGiunto.Materiale_t1, connessioneGiunto.Legno_1.rk, connessioneGiunto.d, 0, connessioneGiunto.a1, connessioneGiunto.a1DEGorig, False, False)
            connessioneGiunto.dis2 = distanze.tornaDistanzeNew(ferr, connessioneGiunto.ferramenta, connessioneGiunto.Materiale_t2, connessioneGiunto.Legno_2.rk, connessioneGiunto.d, 0, connessioneGiunto.a2, connessioneGiunto.a2DEGorig, False, False)

            Dim str As String = ""
            Select Case tipoGiunto
                Case GiuntiGenerici.TraveLama
                    ' The required member height is the vertical span of the connectors plus a4f
                    ' on both sides. A span from -60 to 60 with a4f = 40 needs 200.
                    Dim distunione As Single = GIUNTOglobale.geometriaConnessioni.ymax - GIUNTOglobale.geometriaConnessioni.ymin + 2 * (connessioneGiunto.dis1.a4f)
                    str = "altezza trave"
                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, AltezzaTrave, str, "mm", distunione) = False Then tuttoOK = False


                Case GiuntiGenerici.TraviLama, GiuntiGenerici.TraviTubo, GiuntiGenerici.TraviTrave
                    Dim distunione As Single = GIUNTOglobale.geometriaConnessioni.ymax - GIUNTOglobale.geometriaConnessioni.ymin + 2 * (connessioneGiunto.dis1.a4f)
                    str = "altezza travi esterne"
                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, AltezzaTrave, str, "mm", distunione) = False Then tuttoOK = False

                Case GiuntiGenerici.lameTrave
                    Dim distunione As Single = GIUNTOglobale.geometriaConnessioni.ymax - GIUNTOglobale.geometriaConnessioni.ymin + 2 * (connessioneGiunto.dis1.a4f)
                    str = "altezza trave intera"
                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, AltezzaTrave, str, "mm", distunione) = False Then tuttoOK = False

            End Select
            str = ""
            Select Case tipoGiunto
                Case GiuntiGenerici.TraveLama, GiuntiGenerici.TraviLama
                    ' The blade or tube height must cover the connector span plus twice 2d: a span
                    ' of 120 with d = 12 needs 168.
                    Dim distunione As Single = GIUNTOglobale.geometriaConnessioni.ymax - GIUNTOglobale.geometriaConnessioni.ymin + 2 * (2 * connessioneGiunto.d)
                    str = "altezza lama intena"
                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, Base, str, "mm", distunione) = False Then tuttoOK = False
                Case GiuntiGenerici.TraviTubo
                    ' The tube base must fit two wall thicknesses, so 20 with walls of 12 fails.
                    If altezzaLame - SpessoreLame * 2 < 0 Then
                        If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "Valore larghezza tubo insufficiente", "") = False Then tuttoOK = False

                    End If
                    Dim distunione As Single = GIUNTOglobale.geometriaConnessioni.ymax - GIUNTOglobale.geometriaConnessioni.ymin + 2 * (2 * connessioneGiunto.d)
                    str = "altezza tubo inteno"
                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, Base, str, "mm", distunione) = False Then tuttoOK = False
                Case GiuntiGenerici.TraviTrave
                    ' For TraviTrave, the inner beam height is checked with the second member's
                    ' edge distance.
                    Dim distunione As Single = GIUNTOglobale.geometriaConnessioni.ymax - GIUNTOglobale.geometriaConnessioni.ymin + 2 * (connessioneGiunto.dis2.a4f)

                    str = "altezza trave intena"
                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, AltezzaTrave2, str, "mm", distunione) = False Then tuttoOK = False
                Case GiuntiGenerici.lameTrave
                    Dim distunione As Single = GIUNTOglobale.geometriaConnessioni.ymax - GIUNTOglobale.geometriaConnessioni.ymin + 2 * (connessioneGiunto.d * 2)
                    str = "altezza lame esterne"

                    If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, Base, str, "mm", distunione) = False Then tuttoOK = False

            End Select

            ' Stores the check state and dimensions in GIUNTOglobale for CalcolaGiunto, the report
            ' and the 3D view.
            With GIUNTOglobale
                .controllato = verBisoggno
                .tipoGiunto = tipoGiunto


                .geometriaConnessioni.tipo_ = ferramentaGiunto
                .connessione.ferramenta = ferramentaGiunto

                'geometria distribuzione bulloni
                If .geometriaCaricata = False Then
                    .Gh = AltezzaTrave
                    .GdC = TxtToSng(Bulloni_d)
                    .tipoConnettore = ferramentaGiunto
                    .Glc = Bulloni_lh
                    .Gdr = Bulloni_rondella
                    .GncC = Bulloni_ncol
                    .GdcC = Bulloni_dc
                    .GnfC = Bulloni_nf
                    .GdfC = Bulloni_df
                    .GdtC = Distanza_Bordo_orizzontale
                    .GdbC = distanza_min_bordo
                    Dim applicaValoriMinimi As Boolean = True
                    If .Gh > 0 And .GdfC > 0 And .GnfC > 0 Then
                        ' A height of 300 with 3 rows 80 apart leaves 70 below the first row and
                        ' above the last.
                        .GdbC = (.Gh - (.GnfC - 1) * .GdfC) / 2
                    Else
                        'errore
                        applicaValoriMinimi = False
                    End If

                    ' A zero column count, column spacing or head distance also prevents the grid
                    ' from being built.
                    If .GncC * .GdcC * .GdtC = 0 Then
                        applicaValoriMinimi = False
                    End If
                    Dim i As Int16 = 0
                    If applicaValoriMinimi Then
                        .geometriaConnessioni.numero = .GnfC * .GncC
                        .geometriaConnessioni.d = .GdC
                        .geometriaConnessioni.tipo = .tipoConnettore
                        ' ReDim gives indices 0 to numero. The connectors fill 1 to numero, and
                        ' slot 0 stays empty.
                        ReDim .geometriaConnessioni.connettore(.geometriaConnessioni.numero)
                        For a As Single = 1 To .GnfC
                            For b As Single = 1 To .GncC
                                i = i + 1
                                .geometriaConnessioni.connettore(i).numero = i
                                ' Rows go upward from the lower edge, with the beam axis at Y = 0.
                                ' In the 300/70/80 example they sit at -80, 0 and 80.
                                .geometriaConnessioni.connettore(i).xy.Y = -.Gh / 2 + .GdbC + .GdfC * (a - 1)

                                ' Columns go in negative X from the head: a head distance of 50
                                ' and a spacing of 60 give -50, -110 and -170.
                                .geometriaConnessioni.connettore(i).xy.X = -.GdtC - .GdcC * (b - 1)

                            Next
                        Next
                    Else
                        ' Without a valid grid the geometry has no connectors, but the diameter
                        ' and type are still set from the form.
                        .geometriaConnessioni.numero = 0
                        .geometriaConnessioni.d = 0
                        .geometriaConnessioni.tipo = 0
                        .geometriaConnessioni.d = .GdC
                        .geometriaConnessioni.tipo = .tipoConnettore

                    End If
                Else
                    buffer.offsetX = GIUNTOglobale.geometriaConnessioni.dminSuFile
                    buffer.offsetY = GIUNTOglobale.geometriaConnessioni.dminSuCol
                    buffer.bordoX = GIUNTOglobale.geometriaConnessioni.dTesta
                    buffer.bordoY = GIUNTOglobale.geometriaConnessioni.dBordoInf

                End If
                ' These dimensions are overwritten on both paths, whether or not a geometry was
                ' loaded.
                .Gb = LarghezzaTrave
                .Gh = AltezzaTrave
                .Gb1 = LarghezzaTrave2
                .Gh1 = AltezzaTrave2
                .GdC = Bulloni_d
                .Glc = Bulloni_lh
                .Gdr = Bulloni_rondella
                .GncC = Bulloni_ncol
                .GdcC = Bulloni_dc
                .GnfC = Bulloni_nf
                .GdfC = Bulloni_df


                .Gsa = altezzaLame 'lame
                .Gha = Base
                .Gss = SpessoreLame 'tubolare ad u o o
                .Gsf = SpessoreFalde 'tubolare ad u o o
            End With
            ' Fastener lengths are derived after the dimensions are stored, because they read Gb,
            ' Gsa, Gb1, Glc and Gdr.
            GIUNTOglobale = dimensioniConnettori(GIUNTOglobale)
            ' The 3D view is refreshed from the updated GIUNTOglobale whenever no exception
            ' occurred, even when tuttoOK is False.
            lanciaGrafica3D(scheda.VPL_1, scheda.VPprint, scheda.monitor3D.VP3D, GIUNTOglobale, tipoCalcoloJoint.giuntoMomento)
            controlli.attivaControlloPerCambioTesto = True
        Catch
            controlli.attivaControlloPerCambioTesto = True
            tuttoOK = False
        End Try
        Return tuttoOK

    End Function
    ''' <summary>
    ''' The layout and fastener type come from the module-level tipoGiunto and ferramentaGiunto, not
    ''' from fields of giunto. Pins take Glc as their length. Bolts take Glc as the recess at both
    ''' ends and subtract it twice from the total thickness, and they keep Gdr as the washer.
    ''' Unlisted types return giunto unchanged.
    ''' </summary>
    Public Function dimensioniConnettori(ByVal giunto As dati_GIUNTO) As dati_GIUNTO

        Dim lib_Fonte As Single
        Select Case tipoGiunto
            Case GiuntiGenerici.TraveLama
                If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                    giunto.geometriaConnessioni.Lconnettore = giunto.Glc
                Else
                    giunto.geometriaConnessioni.Lincasso = giunto.Glc
                    ' A 160 beam with 20 recesses gives a bolt of 120.
                    giunto.geometriaConnessioni.Lconnettore = giunto.Gb - giunto.geometriaConnessioni.Lincasso * 2
                    giunto.geometriaConnessioni.Drndella = giunto.Gdr
                End If
            Case GiuntiGenerici.TraviLama
                If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                    giunto.geometriaConnessioni.Lconnettore = giunto.Glc
                Else
                    giunto.geometriaConnessioni.Lincasso = giunto.Glc
                    ' Two 100 beams and a 10 blade with no recess give 210.
                    giunto.geometriaConnessioni.Lconnettore = giunto.Gb * 2 + giunto.Gsa - giunto.geometriaConnessioni.Lincasso * 2
                    giunto.geometriaConnessioni.Drndella = giunto.Gdr
                End If

            Case GiuntiGenerici.TraviTubo
                If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                    giunto.geometriaConnessioni.Lconnettore = giunto.Glc
                Else
                    giunto.geometriaConnessioni.Lincasso = giunto.Glc
                    giunto.geometriaConnessioni.Lconnettore = giunto.Gb * 2 + giunto.Gsa - giunto.geometriaConnessioni.Lincasso * 2
                    giunto.geometriaConnessioni.Drndella = giunto.Gdr
                End If
            Case GiuntiGenerici.TraviTrave
                If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                    giunto.geometriaConnessioni.Lconnettore = giunto.Glc
                Else
                    giunto.geometriaConnessioni.Lincasso = giunto.Glc
                    ' Two outer widths plus the inner width, less both recesses.
                    giunto.geometriaConnessioni.Lconnettore = giunto.Gb * 2 + giunto.Gb1 - giunto.geometriaConnessioni.Lincasso * 2
                    giunto.geometriaConnessioni.Drndella = giunto.Gdr
                End If
            Case GiuntiGenerici.lameTrave
                If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
                    giunto.geometriaConnessioni.Lconnettore = giunto.Glc
                Else
                    giunto.geometriaConnessioni.Lincasso = 0
                    ' Bolts through the plates and the beam have no recess or washer: a 120 beam
                    ' with 10 plates gives 140.
                    giunto.geometriaConnessioni.Lconnettore = giunto.Gb + giunto.Gsa * 2
                    giunto.geometriaConnessioni.Drndella = 0
                End If

            Case Else
        End Select
        Return giunto
    End Function
    ''' <summary>
    ''' Rebuilds DGW_speciali_1 with one row per connector of Archivio. Each row holds the position,
    ''' the normal, shear and moment force parts and the resultant, each followed by its angle in
    ''' degrees, and the Keff factor. Columns and rows are cleared first, so each call replaces the
    ''' whole grid.
    ''' </summary>
    Public Sub scriveSuSpecialiGiunto(ByVal scheda As FormJoint, ByVal Archivio As InputGiunto)
        Dim coloreTitoliRiga As Color = System.Drawing.Color.DarkSlateGray
        Dim coloreNumeri As Color = System.Drawing.Color.Black
        ' Carattere only supplies a name and Height for the per-row fonts.
        Dim Carattere As Font = New System.Drawing.Font("Arial", 5)

        Dim riga1 As New DataGridViewCellStyle()
        riga1.ForeColor = Color.White
        riga1.BackColor = Color.DarkSlateGray

        Dim riga2 As New DataGridViewCellStyle()
        riga2.ForeColor = Color.Black
        riga2.BackColor = Color.LightSkyBlue

        Dim riga3 As New DataGridViewCellStyle()
        riga3.ForeColor = Color.Black
        riga3.BackColor = Color.FromArgb(170, 192, 235)

        Dim riga4 As New DataGridViewCellStyle()
        riga4.ForeColor = coloreNumeri
        riga4.BackColor = Color.FromArgb(135, 215, 170)

        Dim riga5 As New DataGridViewCellStyle()
        riga5.ForeColor = Color.White
        riga5.BackColor = Color.DarkRed

        Dim riga6 As New DataGridViewCellStyle()
        riga6.ForeColor = Color.LightSkyBlue
        riga6.BackColor = Color.FromArgb(50, 50, 50)

        Dim risultato As New DataGridViewCellStyle()
        risultato.ForeColor = Color.White
        risultato.BackColor = Color.Black

        Dim R As DataGridViewCellStyle = Nothing
        Dim R1 As DataGridViewCellStyle = Nothing
        Dim R2 As DataGridViewCellStyle = Nothing
        Dim R3 As DataGridViewCellStyle = Nothing

        With scheda.DGW_speciali_1
            .Columns.Clear()
            .Columns.Add("col0", "Connettore")
            .Columns(0).Width = 60
            .Columns.Add("col1", "x,y")
            .Columns(1).Width = 60
            .Columns(1).ReadOnly = True




            .Columns.Add("col2", "FN")
            .Columns(2).Width = 60
            .Columns(2).ReadOnly = True

            .Columns.Add("col3", "α1")
            .Columns(3).Width = 60
            .Columns(3).ReadOnly = True

            .Columns.Add("col4", "FT")
            .Columns(4).Width = 60
            .Columns(4).ReadOnly = True
            .Columns.Add("col5", "α2")
            .Columns(5).Width = 60
            .Columns(5).ReadOnly = True
            .Columns.Add("col6", "FM")
            .Columns(6).Width = 60
            .Columns(6).ReadOnly = True

            .Columns.Add("col7", "α3")
            .Columns(7).Width = 60
            .Columns(7).ReadOnly = True

            .Columns.Add("col8", "Ftot")
            .Columns(8).Width = 60
            .Columns(8).ReadOnly = True

            .Columns.Add("col9", "αtot")
            .Columns(9).Width = 60
            .Columns(9).ReadOnly = True

            .Columns.Add("col10", "neff/n")
            .Columns(10).Width = 60
            .Columns(10).ReadOnly = True

            .Rows.Clear()
            .ColumnHeadersDefaultCellStyle = risultato
        End With


        ' One buffer of eleven values is reused for each row; Rows.Add takes its values at the
        ' time of the call.
        Dim Scrivi(10) As String

        ' Connectors are 1-based and grid rows 0-based, hence j - 1 below. This matches only
        ' because Rows.Clear emptied the grid first.
        For j = 1 To Archivio.geometriaConnessioni.numero

            ' Each row gets its own cloned styles and new fonts: bold for the connector id,
            ' regular for the rest, with a different background from the resultant column onward.
            R = riga2.Clone
            R1 = riga1.Clone
            R2 = riga3.Clone
            R.Font = New System.Drawing.Font(Carattere.Name, Carattere.Height, FontStyle.Bold)

            R1.Font = New System.Drawing.Font(Carattere.Name, Carattere.Height, FontStyle.Regular)
            R2.Font = New System.Drawing.Font(Carattere.Name, Carattere.Height, FontStyle.Regular)
            Scrivi(0) = Archivio.geometriaConnessioni.connettore(j).id
            Scrivi(1) = Format(Archivio.geometriaConnessioni.connettore(j).xy.X, "0") & "," & Format(Archivio.geometriaConnessioni.connettore(j).xy.Y, "0")

            Scrivi(2) = Format(Archivio.geometriaConnessioni.connettore(j).forzaDaN, "0")
            ' Radians to degrees, so an angle of π/2 shows 90.00.
            Scrivi(3) = Format(Archivio.geometriaConnessioni.connettore(j).angFibN * CSng(180 / Math.PI), "0.00")
            Scrivi(4) = Format(Archivio.geometriaConnessioni.connettore(j).ForzaDaT, "0")
            Scrivi(5) = Format(Archivio.geometriaConnessioni.connettore(j).angFibT * CSng(180 / Math.PI), "0.00")
            Scrivi(6) = Format(Archivio.geometriaConnessioni.connettore(j).ForzaDaM, "0")

            Scrivi(7) = Format(Archivio.geometriaConnessioni.connettore(j).angFibM * CSng(180 / Math.PI), "0.00")
            Scrivi(8) = Format(Archivio.geometriaConnessioni.connettore(j).ForzaRisultante, "0")
            Scrivi(9) = Format(Archivio.geometriaConnessioni.connettore(j).angRisultante * CSng(180 / Math.PI), "0.00")

            Scrivi(10) = Format(Archivio.geometriaConnessioni.connettore(j).Keff, "0.00")


            With scheda.DGW_speciali_1
                .Rows.Add(Scrivi)
                .Rows(j - 1).Cells(0).Style = R
                .Rows(j - 1).Cells(1).Style = R1
                .Rows(j - 1).Cells(2).Style = R1
                .Rows(j - 1).Cells(3).Style = R1
                .Rows(j - 1).Cells(4).Style = R1
                .Rows(j - 1).Cells(5).Style = R1
                .Rows(j - 1).Cells(6).Style = R1
                .Rows(j - 1).Cells(7).Style = R1
                .Rows(j - 1).Cells(8).Style = R2
                .Rows(j - 1).Cells(9).Style = R2
                .Rows(j - 1).Cells(10).Style = R2
            End With

        Next
    End Sub
    ''' <summary>
    ''' The same grid for a portal joint, with 22 columns. Each connector row holds the Montante
    ''' side first, then the TraveFalda side, each with forces, angles, design resistance and ratio.
    ''' </summary>
    Public Sub scriveSuSpecialiGiuntoPortale(ByVal scheda As FormJoint, ByVal Archivio As dati_GIUNTOANGOLARE)
        Dim coloreTitoliRiga As Color = System.Drawing.Color.DarkSlateGray
        Dim coloreNumeri As Color = System.Drawing.Color.Black
        Dim Carattere As Font = New System.Drawing.Font("Arial", 5)

        Dim riga1 As New DataGridViewCellStyle()
        riga1.ForeColor = Color.White
        riga1.BackColor = Color.DarkSlateGray

        Dim riga2 As New DataGridViewCellStyle()
        riga2.ForeColor = Color.Black
        riga2.BackColor = Color.LightSkyBlue

        Dim riga3 As New DataGridViewCellStyle()
        riga3.ForeColor = Color.Black
        riga3.BackColor = Color.FromArgb(170, 192, 235)

        Dim riga4 As New DataGridViewCellStyle()
        riga4.ForeColor = coloreNumeri
        riga4.BackColor = Color.FromArgb(135, 215, 170)

        Dim riga5 As New DataGridViewCellStyle()
        riga5.ForeColor = Color.White
        riga5.BackColor = Color.DarkRed

        Dim riga6 As New DataGridViewCellStyle()
        riga6.ForeColor = Color.LightSkyBlue
        riga6.BackColor = Color.FromArgb(50, 50, 50)

        Dim risultato As New DataGridViewCellStyle()
        risultato.ForeColor = Color.White
        risultato.BackColor = Color.Black

        Dim R As DataGridViewCellStyle = Nothing
        Dim R1 As DataGridViewCellStyle = Nothing
        Dim R2 As DataGridViewCellStyle = Nothing
        Dim R3 As DataGridViewCellStyle = Nothing

        With scheda.DGW_speciali_1
            .Columns.Clear()
            .Columns.Add("col0", "Connettore")
            .Columns(0).Width = 60
            .Columns.Add("col1", "x,y")
            .Columns(1).Width = 60
            .Columns(1).ReadOnly = True




            .Columns.Add("col2", "FN(pil)")
            .Columns(2).Width = 60
            .Columns(2).ReadOnly = True

            .Columns.Add("col3", "α1")
            .Columns(3).Width = 60
            .Columns(3).ReadOnly = True

            .Columns.Add("col4", "FT(pil)")
            .Columns(4).Width = 60
            .Columns(4).ReadOnly = True
            .Columns.Add("col5", "α2")
            .Columns(5).Width = 60
            .Columns(5).ReadOnly = True
            .Columns.Add("col6", "FM(pil)")
            .Columns(6).Width = 60
            .Columns(6).ReadOnly = True

            .Columns.Add("col7", "α3")
            .Columns(7).Width = 60
            .Columns(7).ReadOnly = True

            .Columns.Add("col8", "Ftot(pil)")
            .Columns(8).Width = 60
            .Columns(8).ReadOnly = True

            .Columns.Add("col9", "αtot")
            .Columns(9).Width = 60
            .Columns(9).ReadOnly = True

            .Columns.Add("col10", "Rd conn")
            .Columns(10).Width = 60
            .Columns(10).ReadOnly = True

            .Columns.Add("col11", "ver (pil)")
            .Columns(11).Width = 60
            .Columns(11).ReadOnly = True


            .Columns.Add("col12", "FN(tra)")
            .Columns(12).Width = 60
            .Columns(12).ReadOnly = True

            .Columns.Add("col13", "α1")
            .Columns(13).Width = 60
            .Columns(13).ReadOnly = True

            .Columns.Add("col14", "FT(tra)")
            .Columns(14).Width = 60
            .Columns(14).ReadOnly = True
            .Columns.Add("col15", "α2")
            .Columns(15).Width = 60
            .Columns(15).ReadOnly = True
            .Columns.Add("col16", "FM(tra)")
            .Columns(16).Width = 60
            .Columns(16).ReadOnly = True

            .Columns.Add("col17", "α3")
            .Columns(17).Width = 60
            .Columns(17).ReadOnly = True

            .Columns.Add("col18", "Ftot(tra)")
            .Columns(18).Width = 60
            .Columns(18).ReadOnly = True

            .Columns.Add("col19", "αtot")
            .Columns(19).Width = 60
            .Columns(19).ReadOnly = True

            .Columns.Add("col20", "Rd conn")
            .Columns(20).Width = 60
            .Columns(20).ReadOnly = True

            .Columns.Add("col21", "ver Trave")
            .Columns(21).Width = 60
            .Columns(21).ReadOnly = True


            .Rows.Clear()
            .ColumnHeadersDefaultCellStyle = risultato
        End With


        Dim Scrivi(21) As String

        ' Indices are 0-based here, and row j matches connector j. The count comes from
        ' TraveFalda, so Montante must have at least as many connectors.
        For j = 0 To Archivio.geometriaConnessioniTraveFalda.numero - 1

            R = riga2.Clone
            R1 = riga1.Clone
            R2 = riga3.Clone
            R.Font = New System.Drawing.Font(Carattere.Name, Carattere.Height, FontStyle.Bold)

            R1.Font = New System.Drawing.Font(Carattere.Name, Carattere.Height, FontStyle.Regular)
            R2.Font = New System.Drawing.Font(Carattere.Name, Carattere.Height, FontStyle.Regular)
            Scrivi(0) = Archivio.geometriaConnessioniMontante.connettore(j).id
            Scrivi(1) = Format(Archivio.geometriaConnessioniMontante.connettore(j).xy.X, "0") & "," & Format(Archivio.geometriaConnessioniMontante.connettore(j).xy.Y, "0")

            Scrivi(2) = Format(Archivio.geometriaConnessioniMontante.connettore(j).forzaDaN, "0")
            Scrivi(3) = Format(Archivio.geometriaConnessioniMontante.connettore(j).angFibN * CSng(180 / Math.PI), "0.00")
            Scrivi(4) = Format(Archivio.geometriaConnessioniMontante.connettore(j).ForzaDaT, "0")
            Scrivi(5) = Format(Archivio.geometriaConnessioniMontante.connettore(j).angFibT * CSng(180 / Math.PI), "0.00")
            Scrivi(6) = Format(Archivio.geometriaConnessioniMontante.connettore(j).ForzaDaM, "0")

            Scrivi(7) = Format(Archivio.geometriaConnessioniMontante.connettore(j).angFibM * CSng(180 / Math.PI), "0.00")
            Scrivi(8) = Format(Archivio.geometriaConnessioniMontante.connettore(j).ForzaRisultante, "0")
            Scrivi(9) = Format(Archivio.geometriaConnessioniMontante.connettore(j).angRisultante * CSng(180 / Math.PI), "0.00")
            ' ResistenzaDPerno and ver.valore, not Keff, fill the last two columns of each side.
            Scrivi(10) = Format(Archivio.geometriaConnessioniMontante.connettore(j).ResistenzaDPerno, "0")
            Scrivi(11) = Format(Archivio.geometriaConnessioniMontante.connettore(j).ver.valore, "0.00")

            Scrivi(12) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).forzaDaN, "0")
            Scrivi(13) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).angFibN * CSng(180 / Math.PI), "0.00")
            Scrivi(14) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).ForzaDaT, "0")
            Scrivi(15) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).angFibT * CSng(180 / Math.PI), "0.00")
            Scrivi(16) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).ForzaDaM, "0")

            Scrivi(17) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).angFibM * CSng(180 / Math.PI), "0.00")
            Scrivi(18) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).ForzaRisultante, "0")
            Scrivi(19) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).angRisultante * CSng(180 / Math.PI), "0.00")
            Scrivi(20) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).ResistenzaDPerno, "0")
            Scrivi(21) = Format(Archivio.geometriaConnessioniTraveFalda.connettore(j).ver.valore, "0.00")


            With scheda.DGW_speciali_1
                .Rows.Add(Scrivi)
                .Rows(j).Cells(0).Style = R
                .Rows(j).Cells(1).Style = R1
                .Rows(j).Cells(2).Style = R1
                .Rows(j).Cells(3).Style = R1
                .Rows(j).Cells(4).Style = R1
                .Rows(j).Cells(5).Style = R1
                .Rows(j).Cells(6).Style = R1
                .Rows(j).Cells(7).Style = R1
                .Rows(j).Cells(8).Style = R2
                .Rows(j).Cells(9).Style = R2
                .Rows(j).Cells(10).Style = R2
                .Rows(j).Cells(11).Style = R2
                .Rows(j).Cells(12).Style = R1
                .Rows(j).Cells(13).Style = R1
                .Rows(j).Cells(14).Style = R1
                .Rows(j).Cells(15).Style = R1
                .Rows(j).Cells(16).Style = R1
                .Rows(j).Cells(17).Style = R2
                .Rows(j).Cells(18).Style = R2
                .Rows(j).Cells(19).Style = R2
                .Rows(j).Cells(20).Style = R2
                .Rows(j).Cells(21).Style = R2
            End With

        Next
    End Sub
    ''' <summary>
    ''' Scrive nella scheda giunto la distanza dal bordo del gruppo di connettori, che centrato
    ''' sull'altezza trave vale (h - (nf - 1)·df) / 2 (geometriaConnettori).
    ''' </summary>
    Public Sub calcolaDistanzaBordo(ByVal scheda As FormJoint)
        ' Reads the geometry stored in GIUNTOglobale, so the value shown is the one from the last
        ' geometriaConnettori result stored there. The "0" format rounds it to a whole number.
        scheda.txt_Gdb.Text = Format(GIUNTOglobale.geometriaConnessioni.dBordoInf, "0")
    End Sub
End Module
