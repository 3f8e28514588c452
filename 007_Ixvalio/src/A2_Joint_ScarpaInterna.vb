' Checks and calculates a steel shoe joint that carries a shear T and an axial force N. Nails pass
' through a plate of thickness sf into the main beam, and steel dowels pass through a blade of
' thickness sa slotted into the secondary beam. AzioniControlloEcalcoloScarpaInterna is the entry
' point: it runs controllaScarpaInterna, and runs CalcolaScarpaInterna only if that passes, then
' reports the outcome. Both functions read the form's text boxes into the shared
' ScarpaInternaGlobale. The check also fills suggested limits on the form, the module-level
' geometriaStaffa and the 3D view, while the calculation builds report rows with compila and
' writes them to the result grids.
Imports System.Math
Imports Ixvalio.Joint_3D_generali
Imports Ferramenta

Module A2_Joint_ScarpaInterna

#Region "Codice viste Calcoli scarpa interna"

#Region "azioni controllo e calcolo scarpa interna"
    ''' <summary>
    ''' Does nothing when the triggering text is empty or when the global
    ''' attivaControlloPerCambioTesto flag is off. The calculation is attempted only after the check
    ''' succeeds. AzioniAllerteERisultatiSintesi receives 2 after a successful calculation, and 1
    ''' when either the check or the calculation fails.
    ''' </summary>
    Public Sub AzioniControlloEcalcoloScarpaInterna(scheda As FormJoint, testo As String)

        Dim controlloOk As Boolean = False
        Dim calcoloOk As Boolean = False

        If testo = "" Then Exit Sub

        If attivaControlloPerCambioTesto Then
            controlloOk = controllaScarpaInterna(scheda)
            If controlloOk Then
                calcoloOk = CalcolaScarpaInterna(scheda)
                If calcoloOk Then
                    AzioniAllerteERisultatiSintesi(scheda, 2, tipoWshow.nessunaAzione)
                Else
                    AzioniAllerteERisultatiSintesi(scheda, 1, tipoWshow.nessunaAzione)
                End If
            Else
                AzioniAllerteERisultatiSintesi(scheda, 1, tipoWshow.nessunaAzione)
            End If
        End If

    End Sub
#End Region

#Region "controlla input scarpa interna"
    ''' <summary>
    ''' Reads every input into ScarpaInternaGlobale, validates it and shows derived limits in the
    ''' *_min and *_max boxes next to the inputs. A failing controlla_input_continuo call only
    ''' clears ret, so all failures are collected in one pass instead of stopping at the first.
    ''' Returns True only when every check passes; the 3D view is refreshed either way.
    ''' </summary>
    Public Function controllaScarpaInterna(scheda As FormJoint) As Boolean

        Dim prima As Boolean = True
        Dim ret As Boolean = True

        ' Cleared first so the alert list shows only the messages from this pass.
        scheda.lbx_allerta.Items.Clear()

        Try

            With scheda

                ' The combo's Tag holds an indexable list that maps each visible item to a wood
                ' class index, and the selected position picks the entry.
                ScarpaInternaGlobale.LegnoPrinc.indice_Classe = .cmb_BMFlegnoPrinc.Tag(.cmb_BMFlegnoPrinc.SelectedIndex)
                ScarpaInternaGlobale.LegnoSec.indice_Classe = .cmb_BMFlegnoSec.Tag(.cmb_BMFlegnoSec.SelectedIndex)

                ' Loads are typed in kN and stored in N, so 12.5 kN becomes 12500; the report
                ' later multiplies by 0.001 to print kN again.
                ScarpaInternaGlobale.Taglio = TxtToSng(.txt_BMFtaglio.Text) * 1000
                ScarpaInternaGlobale.sforzoNormale = TxtToSng(.txt_BMFSN.Text) * 1000

                ' Only the sum of the absolute values must be positive, so one load alone is
                ' enough: T = 0 with N = -5 kN passes, while both zero fails.
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, Abs(ScarpaInternaGlobale.Taglio) + Abs(ScarpaInternaGlobale.sforzoNormale), "Taglio o Sforzo normale") Then ret = False

                ScarpaInternaGlobale.b = TxtToSng(.txt_BMFb.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.b, "base trave principale") Then ret = False

                ' The angle is typed in degrees and kept in radians; the nail spacing call below
                ' converts it back to degrees.
                ScarpaInternaGlobale.ang = TxtToSng(.txt_BMFang.Text) * PI / 180
                ScarpaInternaGlobale.bs = TxtToSng(.txt_BMFbs.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.bs, "base trave secondaria") Then ret = False
                ScarpaInternaGlobale.hs = TxtToSng(.txt_BMFhs.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.hs, "altezza trave secondaria") Then ret = False
                ScarpaInternaGlobale.sf = TxtToSng(.txt_BMFsf.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.sf, "spessore fondello") Then ret = False
                ScarpaInternaGlobale.sa = TxtToSng(.txt_BMFsa.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.sa, "spessore lama") Then ret = False

                ScarpaInternaGlobale.dP = TxtToSng(.txt_BMFdperni.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.dP, "Diametro perni") Then ret = False

                ScarpaInternaGlobale.d1fP = TxtToSng(.txt_BMFd1f.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.d1fP, "distanza prima fila perni da testa") Then ret = False
                ScarpaInternaGlobale.lP = TxtToSng(.txt_BMFlperni.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.lP, "Lunghezza perni") Then ret = False

                ScarpaInternaGlobale.ncP = TxtToSng(.txt_BMFncPerni.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.ncP, "numero colonne perni") Then ret = False

                ScarpaInternaGlobale.dcP = TxtToSng(.txt_BMFdcPerni.Text)
                If ScarpaInternaGlobale.dcP > 1 Then
                    If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.dcP, "interasse colonne perni") Then ret = False
                End If

                ScarpaInternaGlobale.nfP = TxtToSng(.txt_BMFnfPerni.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.nfP, "numero file perni") Then ret = False

                ScarpaInternaGlobale.dfP = TxtToSng(.txt_BMFdfPerni.Text)
                If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.dfP, "interasse file perni") Then ret = False

                ' When the base plate is not excluded, its nails are read and checked. When it is
                ' excluded, only the free-text anchoring note is kept and the nail fields of
                ' ScarpaInternaGlobale are not read, so later steps that use dC, ncC and the other
                ' nail values see whatever those fields held before.
                If Not .Chk_BMFescludiFondello.Checked Then

                    ScarpaInternaGlobale.ConnessioniFondelloNONConChiodi = False

                    ScarpaInternaGlobale.dC = TxtToSng(.txt_BMFdChiodi.Text)
                    If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.dC, "diametro chiodi") Then ret = False

                    ScarpaInternaGlobale.lC = TxtToSng(.txt_BMFlChiodi.Text)
                    If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.lC, "lunghezza chiodi") Then ret = False

                    ScarpaInternaGlobale.ncC = TxtToSng(.txt_BMFncChiodi.Text)
                    If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.ncC, "numero colonne chiodi") Then ret = False
                    ' An odd nail column count is reported through controlla_input_continuo with
                    ' Controllo.sempreFalse, so the check fails whatever the value.
                    If Edispari(ScarpaInternaGlobale.ncC) Then
                        If Not controlla_input_continuo(scheda, Controllo.sempreFalse, ScarpaInternaGlobale.ncC, "numero colonne chiodi deve essere pari -") Then ret = False
                    End If


                    ScarpaInternaGlobale.dcC = TxtToSng(.txt_BMFdcChiodi.Text)
                    If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.dcC, "interasse chiodi colonna") Then ret = False

                    ' With up to three columns there is no separate central gap: its box is
                    ' disabled and the central spacing equals the ordinary one. From four columns
                    ' upward the central spacing is read and checked on its own.
                    If ScarpaInternaGlobale.ncC <= 3 Then
                        .txt_BMFdccChiodi.Enabled = False
                        ScarpaInternaGlobale.dccC = ScarpaInternaGlobale.dcC
                    Else
                        .txt_BMFdccChiodi.Enabled = True
                        ScarpaInternaGlobale.dccC = TxtToSng(.txt_BMFdccChiodi.Text)
                        If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.dccC, "interasse chiodi colonna centrale") Then ret = False

                    End If

                    ScarpaInternaGlobale.nfC = TxtToSng(.txt_BMFnfChiodi.Text)
                    If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.nfC, "numero file chiodi") Then ret = False

                    ScarpaInternaGlobale.dfC = TxtToSng(.txt_BMFdfChiodi.Text)
                    If Not controlla_input_continuo(scheda, Controllo.maggioreDiZero, ScarpaInternaGlobale.dfC, "interasse chiodi fila") Then ret = False

                Else
                    ScarpaInternaGlobale.ConnessioniFondelloNONConChiodi = True
                    ScarpaInternaGlobale.commentoAncoraggioFondello = scheda.Txt_BMFcommentoAncoraggioFondello.Text

                End If

                ScarpaInternaGlobale.flagPreforoC = .ckb_BMFprefChiodi.Checked
                ScarpaInternaGlobale.flagSfalsaturaC = .ckb_BMFsfalsChiodi.Checked

                ' Lever arm of the shear, from the end distance d1fP to the middle of the dowel
                ' columns. For example, d1fP 60, dcP 80 and ncP 3 give 60 + 80·2/2 = 140 mm, and T
                ' = 10000 N then gives a moment of 1 400 000 N·mm.
                ScarpaInternaGlobale.braccioTaglio = ScarpaInternaGlobale.d1fP + ScarpaInternaGlobale.dcP * (ScarpaInternaGlobale.ncP - 1) / 2
                ScarpaInternaGlobale.Momento = ScarpaInternaGlobale.Taglio * ScarpaInternaGlobale.braccioTaglio

                ' cal_new is shared by all three spacing calls. Its materials are set to timber
                ' and steel only before the nail call, so the two dowel calls see it as freshly
                ' created.
                Dim cal_new As New dati_connessione

                ' Minimum dowel spacings in the secondary beam's timber, with zeros in the angle
                ' arguments. Below, a3 bounds the end distance, a1 the column spacing and a2 the
                ' row spacing.
                Dim dist_perni = tornaDistanzeNew(cal_new, tipoFerramenta.PernoAcciaio, materiali.legno, ScarpaInternaGlobale.LegnoSec.rk, ScarpaInternaGlobale.dP, 0, 0, 0, False)
                ' Same dowel spacings, but passing PI/2 and 90 where the previous call passes
                ' zeros; its a4c, a4 and a2 bound how many dowel rows fit in the beam height.
                Dim dist_perni_cerchi = tornaDistanzeNew(cal_new, tipoFerramenta.PernoAcciaio, materiali.legno, ScarpaInternaGlobale.LegnoSec.rk, ScarpaInternaGlobale.dP, 0, PI / 2, 90, False)

                cal_new.Materiale_t1 = materiali.legno
                cal_new.Materiale_t2 = materiali.acciaio

                ' Nail spacings in the main beam's timber, passing the beam angle in radians and
                ' in degrees and honouring pre-drilling. For nails, a2 governs the column spacing
                ' and a1 the row spacing, the reverse of the dowels.
                Dim dist_chiodi = tornaDistanzeNew(cal_new, tipoFerramenta.ChiodoAderenzaMigliorata, materiali.legno, ScarpaInternaGlobale.LegnoPrinc.rk,
                                                         ScarpaInternaGlobale.dC, 0, ScarpaInternaGlobale.ang, ScarpaInternaGlobale.ang * 180 / PI, ScarpaInternaGlobale.flagPreforoC, False)

                ' Suggested dowel length: at most the secondary beam width, and at least the blade
                ' thickness plus TolleranzaIntaglioBMF plus 2 mm.
                If ScarpaInternaGlobale.bs > 0 Then
                    .txt_BMFlperni_max.Text = Format(ScarpaInternaGlobale.bs, "0")
                    If ScarpaInternaGlobale.sa > 0 Then .txt_BMFlperni_min.Text = Format(ScarpaInternaGlobale.sa + TolleranzaIntaglioBMF + 2, "0")
                End If

                ' Dowel-derived checks run only with a positive diameter. Spacing checks apply
                ' only with more than one column or row, since a single column or row has no
                ' spacing.
                If ScarpaInternaGlobale.dP > 0 Then
                    .txt_BMFd1f_min.Text = Format(dist_perni.a3, "0")
                    If Not controlla_input_continuo(scheda, Controllo.maggioreUgualeDi, ScarpaInternaGlobale.d1fP, "distanza prima fila perni da testa", "mm", dist_perni.a3) Then ret = False

                    .txt_BMFdcPerni_min.Text = Format(dist_perni.a1, "0")
                    If ScarpaInternaGlobale.ncP > 1 Then
                        If Not controlla_input_continuo(scheda, Controllo.maggioreUgualeDi, ScarpaInternaGlobale.dcP, "interasse colonne perni", "mm", dist_perni.a1) Then ret = False
                    End If

                    .txt_BMFdfPerni_min.Text = Format(dist_perni.a2, "0")
                    If ScarpaInternaGlobale.nfP > 1 Then
                        If Not controlla_input_continuo(scheda, Controllo.maggioreUgualeDi, ScarpaInternaGlobale.dfP, "interasse file perni", "mm", dist_perni.a2) Then ret = False
                    End If

2:
                    ' Number of dowel rows that fit in the height. For example, hs 200, a4c 40,
                    ' a4f 30 and a2 40 give Int((200 - 70)/40 + 1) = Int(4.25) = 4.
                    .txt_BMFnperni_max.Text = Format(Int((ScarpaInternaGlobale.hs - dist_perni_cerchi.a4c - dist_perni.a4f) / dist_perni_cerchi.a2 + 1), "0")
                    If ScarpaInternaGlobale.nfP > 0 And ScarpaInternaGlobale.hs > 0 Then
                        .lbl_Hscarpa.Text = "(h minima scarpa = )"

                        ' Minimum height from the nails: the span of the nail rows plus a 2·dC
                        ' edge at top and bottom. For example, dfC 20, nfC 5 and dC 4 give 80 + 16
                        ' = 96 mm.
                        Dim HscarpaMin1 As Single = ScarpaInternaGlobale.dfC * (ScarpaInternaGlobale.nfC - 1) + ScarpaInternaGlobale.dC * 2 * 2

                        Dim HscarpaMin2 As Single
                        ' The dowel span uses the minimum row spacing a2 when the row spacing is
                        ' zero, then adds 2·dP at each edge. The larger of the nail and dowel
                        ' heights is what the label shows.
                        If ScarpaInternaGlobale.dfP = 0 Then
                            HscarpaMin2 = (ScarpaInternaGlobale.nfP - 1) * dist_perni.a2 + ScarpaInternaGlobale.dP * 2 * 2
                        Else
                            HscarpaMin2 = (ScarpaInternaGlobale.nfP - 1) * ScarpaInternaGlobale.dfP + ScarpaInternaGlobale.dP * 2 * 2
                        End If

                        HscarpaMin1 = Max(HscarpaMin1, HscarpaMin2)


                        .lbl_Hscarpa.Text = "(h minima scarpa = " & Format(HscarpaMin1) & ")"
                        ' Largest row spacing that still leaves the a4 distance from the 90-degree
                        ' call at both edges. For example, hs 200, a4 40 and nfP 3 give (200 -
                        ' 80)/2 = 60.
                        .txt_BMFdfPerni_max.Text = Format((ScarpaInternaGlobale.hs - dist_perni_cerchi.a4 * 2) / (ScarpaInternaGlobale.nfP - 1), "0")

                    End If


                End If

                If ScarpaInternaGlobale.dC > 0 Then
                    ' Suggested minimum nail length is 8·d without pre-drilling and 6·d with it,
                    ' plus the plate thickness sf. For example, d 4 and sf 5 give 37 mm or 29 mm.
                    Select Case ScarpaInternaGlobale.flagPreforoC
                        Case False
                            .txt_BMFlChiodi_min.Text = Format(ScarpaInternaGlobale.dC * 8 + ScarpaInternaGlobale.sf, "0")
                        Case True
                            .txt_BMFlChiodi_min.Text = Format(ScarpaInternaGlobale.dC * 6 + ScarpaInternaGlobale.sf, "0")
                    End Select

                    .txt_BMFdcChiodi_min.Text = Format(dist_chiodi.a2, "0")
                    If ScarpaInternaGlobale.ncC > 1 Then
                        If Not controlla_input_continuo(scheda, Controllo.maggioreUgualeDi, ScarpaInternaGlobale.dcC, "interasse colonne chiodi", "mm", dist_chiodi.a2) Then ret = False
                    End If

                    ' The central gap gets the same minimum as the ordinary column spacing, but it
                    ' is checked only from four columns upward, matching when it is read.
                    .txt_BMFdccChiodi_min.Text = Format(dist_chiodi.a2, "0")
                    If ScarpaInternaGlobale.ncC > 3 Then
                        If Not controlla_input_continuo(scheda, Controllo.maggioreUgualeDi, ScarpaInternaGlobale.dccC, "interasse colonne chiodi centrali", "mm", dist_chiodi.a2) Then ret = False
                    End If

                    .txt_BMFdfChiodi_min.Text = Format(dist_chiodi.a1, "0")
                    If ScarpaInternaGlobale.nfC > 1 Then
                        If Not controlla_input_continuo(scheda, Controllo.maggioreUgualeDi, ScarpaInternaGlobale.dfC, "interasse file chiodi", "mm", dist_chiodi.a1) Then ret = False
                    End If

                    ' Most nail rows that fit in the height spanned by the dowels plus 2·dP at
                    ' each edge. For example, nfP 3, dfP 60, dP 12 and a1 40 give Int(168/40) + 1
                    ' = 5.
                    If ScarpaInternaGlobale.nfP * ScarpaInternaGlobale.dP > 0 Then
                        .txt_BMFnfChiodi_max.Text = Format(Int(((ScarpaInternaGlobale.nfP - 1) * ScarpaInternaGlobale.dfP + ScarpaInternaGlobale.dP * 2 * 2) / dist_chiodi.a1) + 1, "0")
                    End If
                End If
                ' The bracket geometry is computed only when every check has passed, so
                ' geometriaStaffa keeps its earlier values after a failed check.
                If ret Then

                    With GeometriaStaffa

                        ' Edge distances are passed through arrotondaAsuperioreConObbiettivoN with
                        ' 5: 1.5·dC across for nails, 2·dC vertically for nails and 2·dP
                        ' vertically for dowels.
                        .bordoXchiodi = arrotondaAsuperioreConObbiettivoN(ScarpaInternaGlobale.dC * 1.5, 5)
                        .bordoYchiodi = arrotondaAsuperioreConObbiettivoN(ScarpaInternaGlobale.dC * 2, 5)
                        .bordoYperni = arrotondaAsuperioreConObbiettivoN(ScarpaInternaGlobale.dP * 2, 5)

                        .spazioIntermedio = ScarpaInternaGlobale.dccC

                        ' Plate width is two edges, ncC - 2 ordinary gaps and one central gap,
                        ' which makes ncC - 1 gaps in all. For example, edges of 10, ncC 4, dcC 20
                        ' and dccC 30 give 20 + 40 + 30 = 90. A result under 60 is raised to 60.
                        Dim larghezzaRegola As Single = .bordoXchiodi * 2 + (ScarpaInternaGlobale.ncC - 2) * ScarpaInternaGlobale.dcC + .spazioIntermedio

                        .larghezzaFondello = Max(larghezzaRegola, 60)
                        .altezzaMinimaStaffaChiodi = GeometriaStaffa.bordoYchiodi * 2 + (ScarpaInternaGlobale.nfC - 1) * ScarpaInternaGlobale.dfC
                        .altezzaMinimaStaffaPerni = GeometriaStaffa.bordoYperni * 2 + (ScarpaInternaGlobale.nfP - 1) * ScarpaInternaGlobale.dfP
                        ' Height is the larger of the nail and dowel needs and is never below 120
                        ' mm; a height greater than the secondary beam's hs fails the check.
                        .altezzaStaffa = Max(Max(.altezzaMinimaStaffaChiodi, .altezzaMinimaStaffaPerni), 120)

                        Dim spessoreAnima As Single = arrotondaAsuperioreConObbiettivoN(ScarpaInternaGlobale.dP * 2, 5)

                        ' Blade width runs from the end distance across all dowel columns, plus
                        ' one rounded 2·dP thickness.
                        .larghezzaAnima = ScarpaInternaGlobale.d1fP + (ScarpaInternaGlobale.ncP - 1) * ScarpaInternaGlobale.dcP + spessoreAnima

                        If .altezzaStaffa > ScarpaInternaGlobale.hs Then
                            ret = False
                            controlla_input_continuo(scheda, Controllo.sempreFalse, "", "altezza staffa supera l'altezza della trave - ", "mm")
                        End If

                    End With
                End If


                ' Drawn even when ret is False, using whatever values ScarpaInternaGlobale holds
                ' at this point.
                lanciaGrafica3D(.VPL_1, .VPprint, .monitor3D.VP3D, ScarpaInternaGlobale, tipoCalcoloJoint.scarpaInterna)

            End With

        Catch
        End Try

        ' The empty Catch swallows any exception, so ret is returned as it stood before the
        ' failure, and the later checks and the 3D refresh are skipped.
        Return ret

    End Function
#End Region

#Region "calcola scarpa interna"
    ''' <summary>
    ''' Re-reads all inputs from the form instead of relying on controllaScarpaInterna, then derives
    ''' the forces on one nail and on the most loaded dowel. It runs the nail and dowel connection
    ''' calculations and writes a detailed report and a summary to the result grids. Returns False
    ''' on a failed input check, a failed connection call or any exception; an exception also resets
    ''' calcoloEseguitoJoint to none.
    ''' </summary>
    Public Function CalcolaScarpaInterna(scheda As FormJoint) As Boolean
        ' Values passed to compila beside the verdict text for verified and not verified rows.
        Const verificato As Short = 4
        Const nonVerificato As Short = 5
        Dim cal_Chiodi As New dati_connessione
        Dim cal_Perni As New dati_connessione

        Dim esito As Short

        Dim coeffNorma As HBS_e_viti.coeffNorma

        Try
            ' Set at the start and reset to none in the Catch, so it stays set only for a
            ' calculation that completes the Try.
            calcoloEseguitoJoint = tipoCalcoloJoint.scarpaInterna

            ' Each connection gets a seven-element resistance array, indices 0 to 6, before the
            ' connection calls fill it.
            cal_Chiodi.Fvrk = New resistenza(6) {}
            cal_Perni.Fvrk = New resistenza(6) {}

            Dim JointStampaPrincChiodi() As strutturaStringa = Nothing
            ' Each report array starts as Nothing and goes through compila with only the last flag
            ' set. The same call later restarts the detailed report before the nail rows.
            compila(JointStampaPrincChiodi, , , , , , , True)
            Dim JointStampaPrincSINT() As strutturaStringa = Nothing
            compila(JointStampaPrincSINT, , , , , , , True)
            Dim JointStampaPrincPerni() As strutturaStringa = Nothing
            compila(JointStampaPrincPerni, , , , , , , True)
            Dim JointStampaPrincPerniSINT() As strutturaStringa = Nothing
            compila(JointStampaPrincPerniSINT, , , , , , , True)


            With ScarpaInternaGlobale

                .LegnoPrinc.indice_Classe = scheda.cmb_BMFlegnoPrinc.Tag(scheda.cmb_BMFlegnoPrinc.SelectedIndex)
                .LegnoSec.indice_Classe = scheda.cmb_BMFlegnoSec.Tag(scheda.cmb_BMFlegnoSec.SelectedIndex)

                ' An OSB4 panel type is passed to definisce_yM_Kmod together with the weaker of
                ' the two wood classes, and kmod and the partial factors for steel and timber
                ' connections are taken from the result.
                Dim TipoLegno As New ParametriPannelliEN636_300_312
                TipoLegno.indice_classe = ParametriPannelliEN636_300_312.tipo_pannello.OSB4

                .generali.classeCarico = scheda.cmb_clsCarico1.SelectedIndex
                .generali.classeServizio = scheda.cmb_classeServ1.SelectedIndex

                Dim classeLegnoMin As ParametriLegno_EN14080_EN14081.classe = ParametriLegno_EN14080_EN14081.minimo(.LegnoPrinc.CL, .LegnoSec.CL)

                coeffNorma = definisce_yM_Kmod(CShort(.generali.classeServizio),
                                              CShort(.generali.classeCarico), classeLegnoMin, TipoLegno.tipo)
                .kmod = coeffNorma.kmodLegno
                .yMacciaioColl = coeffNorma.yM2acciaio
                .yMlegnoColl = coeffNorma.yMlegnoColl

                .AcciaioChiodi = TmpBMFChiodi
                .AcciaioPerni = TmpBMFPerni

                .dP = TxtToSng(scheda.txt_BMFdperni.Text)
                .lP = TxtToSng(scheda.txt_BMFlperni.Text)
                .d1fP = TxtToSng(scheda.txt_BMFd1f.Text)
                .ncP = TxtToSng(scheda.txt_BMFncPerni.Text)
                .dcP = TxtToSng(scheda.txt_BMFdcPerni.Text)
                .nfP = TxtToSng(scheda.txt_BMFnfPerni.Text)
                .dfP = TxtToSng(scheda.txt_BMFdfPerni.Text)

                .lC = TxtToSng(scheda.txt_BMFlChiodi.Text)
                .dC = TxtToSng(scheda.txt_BMFdChiodi.Text)
                .ncC = TxtToSng(scheda.txt_BMFncChiodi.Text)
                .dcC = TxtToSng(scheda.txt_BMFdcChiodi.Text)
                .nfC = TxtToSng(scheda.txt_BMFnfChiodi.Text)
                .dfC = TxtToSng(scheda.txt_BMFdfChiodi.Text)
                .flagPreforoC = scheda.ckb_BMFprefChiodi.Checked
                .flagSfalsaturaC = scheda.ckb_BMFsfalsChiodi.Checked

                .NconAltroRitegno = scheda.chk_NaltroRitegno.Checked

                .b = TxtToSng(scheda.txt_BMFb.Text)
                .ang = TxtToSng(scheda.txt_BMFang.Text) * PI / 180

                .bs = TxtToSng(scheda.txt_BMFbs.Text)
                .hs = TxtToSng(scheda.txt_BMFhs.Text)
                .sf = TxtToSng(scheda.txt_BMFsf.Text)
                .sa = TxtToSng(scheda.txt_BMFsa.Text)

                .Taglio = TxtToSng(scheda.txt_BMFtaglio.Text) * 1000
                .sforzoNormale = TxtToSng(scheda.txt_BMFSN.Text) * 1000

                .braccioTaglio = .d1fP + .dcP * (.ncP - 1) / 2
                .Momento = .Taglio * .braccioTaglio

                If Not scheda.Chk_BMFescludiFondello.Checked Then

                    ' Nail forces are shared equally: T 10000 N on 4 columns × 5 rows gives 500 N
                    ' per nail. Axial force on the nails is zero when another restraint takes it
                    ' or when N is negative; otherwise it is split equally as well.
                    .nChiodi = .nfC * .ncC
                    .FTchiodi = .Taglio / .nChiodi
                    If .NconAltroRitegno Or .sforzoNormale < 0 Then
                        .FNchiodi = 0
                    Else
                        .FNchiodi = .sforzoNormale / .nChiodi
                    End If

                End If

                ' Dowels share T and |N| equally, so the sign of N does not matter here. The
                ' moment adds FM = M·dmax/Jp on the farthest dowel; for example, M 1 400 000 N·mm,
                ' dmax 56.6 mm and Jp 12800 give about 6190 N.
                .nPerni = .nfP * .ncP
                .FTperPerno = .Taglio / .nPerni
                .FNperPerno = Abs(.sforzoNormale / .nPerni)
                ' Jp is evaluated three times with the same arguments to take its polar value, its
                ' farthest distance and its angle.
                .JpPerno = Jp(.nfP, .ncP, .dfP, .dcP).Jp
                .dmaxPerno = Jp(.nfP, .ncP, .dfP, .dcP).d_max
                .angFMPerno = Jp(.nfP, .ncP, .dfP, .dcP).ang
                .FMperPerno = .Momento * .dmaxPerno / .JpPerno

                ' T and N per dowel combine into a resultant. Atan2(FT, FN) measures its angle
                ' from the N direction, so FT 2500 with FN 0 gives 90 degrees. composizione_forze
                ' then adds the moment force at its own angle to give the total force and its
                ' angle to the grain.
                .RisultanteFTFN = (.FTperPerno ^ 2 + .FNperPerno ^ 2) ^ 0.5
                .angoloFTFN = Atan2(.FTperPerno, .FNperPerno)
                .ForzaTot = composizione_forze(.RisultanteFTFN, .angoloFTFN, .FMperPerno, .angFMPerno).Risultante
                .angoloForzaTot = composizione_forze(.RisultanteFTFN, .angoloFTFN, .FMperPerno, .angFMPerno).angoloCONfibre

                ' An odd nail column count stops the calculation. This runs even when the base
                ' plate is excluded, on whatever ncC holds.
                If Not ((.ncC / 2) - Int(.ncC / 2)) = 0 Then
                    If Not controlla_input(scheda, Controllo.sempreFalse, 0, "Il numero di collonne deve essere pari", 0, 0) Then Return False

                End If

                ' With the plate excluded, only the input data and the anchoring note go in the
                ' report, or a default message when the note is empty, and no nail check is made.
                If scheda.Chk_BMFescludiFondello.Checked Then

                    compila(JointStampaPrincChiodi, "DATI INGRESSO:", , , 2, True)
                    compila(JointStampaPrincChiodi, "Carichi:", , , , True)
                    compila(JointStampaPrincChiodi, "Azione di taglio", "T", Format(.Taglio * 0.001, "0.00"), 1, , "KN")
                    compila(JointStampaPrincChiodi, "Sforzo Normale", "N", Format(.sforzoNormale * 0.001, "0.00"), , , "KN")
                    compila(JointStampaPrincChiodi, "Classe di servizio", "cl", tornaClasseSer(.generali.classeServizio))
                    compila(JointStampaPrincChiodi, "Durata carico dominante", "tq", tornaClasseCar(.generali.classeCarico))
                    compila(JointStampaPrincChiodi, "coefficente kmod", "kmod", .kmod)

                    compila(JointStampaPrincChiodi, "Travi:", , , , True)
                    compila(JointStampaPrincChiodi, "base trave principale", "bp", Format(.b, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Tipo legno principale", , .LegnoPrinc.materiale)
                    compila(JointStampaPrincChiodi, "Massa volumetrica legno", "rk", .LegnoPrinc.rk, , , "Kg/m³")

                    compila(JointStampaPrincChiodi, "base trave secondaria", "bs", Format(.bs, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Altezza trave secondaria", "hs", Format(.hs, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Tipo legno secondaria", , .LegnoSec.materiale)
                    compila(JointStampaPrincChiodi, "Massa volumetrica legno", "rk", .LegnoSec.rk, , , "Kg/m³")

                    compila(JointStampaPrincChiodi, "Scarpa:", , , , True)
                    compila(JointStampaPrincChiodi, "distanza prima fila perni da testa", "e", Format(.d1fP, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "spessore fondello", "sf", Format(.sf, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "spessore anima", "sa", Format(.sa, "0"), , , "mm")


                    compila(JointStampaPrincChiodi, "Ancoraggio lato fondello:", , , 2, True)

                    If scheda.Txt_BMFcommentoAncoraggioFondello.Text = "" Then
                        compila(JointStampaPrincChiodi, "Non sono stati inseriti dati per chiodi. Utilizzare connessioni in grado di annichilire le azioni in ingresso")
                    Else
                        compila(JointStampaPrincChiodi, scheda.Txt_BMFcommentoAncoraggioFondello.Text)
                    End If

                Else


                    ' Nail connection: main beam timber of width b against a steel plate of
                    ' thickness sf, at the beam angle to the grain. The calculation's nf takes the
                    ' column count and its nc the row count.
                    cal_Chiodi.Materiale_t1 = materiali.legno
                    cal_Chiodi.Materiale_t2 = materiali.acciaio
                    cal_Chiodi.Legno_1 = ScarpaInternaGlobale.LegnoPrinc
                    cal_Chiodi.Legno_2 = ScarpaInternaGlobale.LegnoPrinc
                    cal_Chiodi.collegati = tipoCollegati.AcciaioLegno

                    cal_Chiodi.ferramenta = tipoFerramenta.ChiodoAderenzaMigliorata
                    cal_Chiodi.STRelemento = "chiodi AM"
                    cal_Chiodi.Acciaio_chiodi = ScarpaInternaGlobale.AcciaioChiodi

                    cal_Chiodi.tIN1 = ScarpaInternaGlobale.b
                    cal_Chiodi.tIN2 = ScarpaInternaGlobale.sf

                    cal_Chiodi.t1 = ScarpaInternaGlobale.b
                    cal_Chiodi.t2 = ScarpaInternaGlobale.sf

                    cal_Chiodi.a1DEG = ScarpaInternaGlobale.ang * 180 / PI
                    cal_Chiodi.a2DEG = 0
                    cal_Chiodi.a1 = cal_Chiodi.a1DEG * PI / 180
                    cal_Chiodi.a2 = cal_Chiodi.a2DEG * PI / 180

                    cal_Chiodi.nf = ScarpaInternaGlobale.ncC
                    cal_Chiodi.df = ScarpaInternaGlobale.dcC

                    cal_Chiodi.nc = ScarpaInternaGlobale.nfC
                    cal_Chiodi.dc = ScarpaInternaGlobale.dfC

                    cal_Chiodi.spessore_acciaio = ScarpaInternaGlobale.sf
                    cal_Chiodi.d = ScarpaInternaGlobale.dC
                    cal_Chiodi.lh = ScarpaInternaGlobale.lC
                    ' Head diameter is taken as twice the shank diameter.
                    cal_Chiodi.dh = ScarpaInternaGlobale.dC * 2

                    cal_Chiodi.flagPreforo = ScarpaInternaGlobale.flagPreforoC
                    cal_Chiodi.flagSfalsatura = ScarpaInternaGlobale.flagSfalsaturaC
                    cal_Chiodi.flagEstrazione = False
                    cal_Chiodi.estrazione = 0

                    ' Nail diameters outside 2 to 8 are reported through controlla_input with
                    ' Controllo.sempreFalse, and the function returns False when that call does.
                    If cal_Chiodi.d > 8 Or cal_Chiodi.d < 2 Then
                        If Not controlla_input(scheda, Controllo.sempreFalse, 0, "DIAMETRO NON AMMESSO (ammessi 2-8)", 0, 0) Then Return False
                    End If

                    ' A failed nail calculation shows its message and ends the calculation.
                    ' Otherwise the returned connection data replaces cal_Chiodi before
                    ' Calcola_resistenze adds the design resistances.
                    Dim Chio As ritornoCalcoloConnessione = calcola_chiodo(JointStampaPrincPerni, cal_Chiodi)
                    If Not Chio.ret Then
                        controlla_input(scheda, Controllo.sempreFalse, 0, Chio.stringaRitorno)
                        Return False
                    End If
                    cal_Chiodi = Chio.RitornoConnessione

                    cal_Chiodi = Calcola_resistenze(cal_Chiodi, JointStampaPrincPerni, JointStampaPrincSINT, .kmod, .yMlegnoColl)

                    compila(JointStampaPrincChiodi, , , , , , , True)
                    compila(JointStampaPrincChiodi, "DATI INGRESSO:", , , 2, True)
                    compila(JointStampaPrincChiodi, "Carichi:", , , , True)
                    compila(JointStampaPrincChiodi, "Azione di taglio", "T", Format(ScarpaInternaGlobale.Taglio * 0.001, "0.00"), 1, , "KN")
                    compila(JointStampaPrincChiodi, "Sforzo Normale", "N", Format(ScarpaInternaGlobale.sforzoNormale * 0.001, "0.00"), 1, , "KN")
                    compila(JointStampaPrincChiodi, "Classe di servizio", "cl", tornaClasseSer(ScarpaInternaGlobale.generali.classeServizio))
                    compila(JointStampaPrincChiodi, "Durata carico dominante", "tq", tornaClasseCar(ScarpaInternaGlobale.generali.classeCarico))
                    compila(JointStampaPrincChiodi, "coefficente kmod", "kmod", ScarpaInternaGlobale.kmod)

                    compila(JointStampaPrincChiodi, "Travi:", , , , True)
                    compila(JointStampaPrincChiodi, "base trave principale", "bp", Format(ScarpaInternaGlobale.b, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Tipo legno", , ScarpaInternaGlobale.LegnoPrinc.materiale)
                    compila(JointStampaPrincChiodi, "Massa volumetrica legno", "rk", ScarpaInternaGlobale.LegnoPrinc.rk, , , "Kg/m³")

                    compila(JointStampaPrincChiodi, "base trave secondaria", "bs", Format(ScarpaInternaGlobale.bs, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Altezza trave secondaria", "hs", Format(ScarpaInternaGlobale.hs, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Tipo legno", , ScarpaInternaGlobale.LegnoSec.materiale)
                    compila(JointStampaPrincChiodi, "Massa volumetrica legno", "rk", ScarpaInternaGlobale.LegnoSec.rk, , , "Kg/m³")

                    compila(JointStampaPrincChiodi, "Scarpa:", , , , True)
                    compila(JointStampaPrincChiodi, "distanza prima fila perni da testa", "e", Format(ScarpaInternaGlobale.d1fP, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "spessore fondello", "sf", Format(ScarpaInternaGlobale.sf, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "spessore anima", "sa", Format(ScarpaInternaGlobale.sa, "0"), , , "mm")

                    If ScarpaInternaGlobale.NconAltroRitegno Then compila(JointStampaPrincChiodi, "Previsto ritegno extra per assorbire N su fondello (non grava su chiodi)")

                    compila(JointStampaPrincChiodi, "CHIODI:", , , 2, True)
                    compila(JointStampaPrincChiodi, "Tipo acciaio chiodi", , cal_Chiodi.Acciaio_chiodi.strClasse)
                    compila(JointStampaPrincChiodi, "Resistenza ultima caratteristica", "fuk", cal_Chiodi.Acciaio_chiodi.fuk, , , "N/mm²")
                    compila(JointStampaPrincChiodi, "Diametro chiodo", "d", Format(cal_Chiodi.d, "0.0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Lunghezza chiodo", "lh", Format(cal_Chiodi.lh, "0"), , , "mm")
                    compila(JointStampaPrincChiodi, "Diametro testa chiodo", "dh", Format(cal_Chiodi.dh, "0"), , , "mm")

                    If cal_Chiodi.flagPreforo Then
                        compila(JointStampaPrincChiodi, "Prevista preforatura 0.8*d")
                    Else
                        compila(JointStampaPrincChiodi, "Senza preforatura")
                    End If
                    If cal_Chiodi.flagSfalsatura Then
                        compila(JointStampaPrincChiodi, "Previsto sfalsamento 1.0*d")
                    Else
                        compila(JointStampaPrincChiodi, "Senza sfalsamento")
                    End If

                    compila(JointStampaPrincChiodi, "Numero colonne chiodi", "nc", Format(cal_Chiodi.nf, "0"))
                    compila(JointStampaPrincChiodi, "Interasse colonne", "dc", Format(cal_Chiodi.df, "0"), , , "mm")

                    compila(JointStampaPrincChiodi, "Numero file chiodi", "nf", Format(cal_Chiodi.nc, "0"))
                    compila(JointStampaPrincChiodi, "Interasse file", "df", Format(cal_Chiodi.dc, "0"), , , "mm")

                    compila(JointStampaPrincChiodi, "Numero effettivo chiodi paralleli alle fibre", "nef", Format(cal_Chiodi.nef, "0.00"))

                    compila(JointStampaPrincChiodi, "Azione max taglio su chiodo", "FTc", Format(ScarpaInternaGlobale.FTchiodi * 0.001, "0.00"), 3, True, "KN")
                    compila(JointStampaPrincChiodi, "Azione max sforzo normale su chiodo", "FNc", Format(ScarpaInternaGlobale.FNchiodi * 0.001, "0.00"), 3, True, "KN")
                    compila(JointStampaPrincChiodi, "Resistenza di design taglio chiodo ", "Fc,Rd", Format(cal_Chiodi.FvrdtotConn * 0.001, "0.00"), 3, True, "KN")
                    compila(JointStampaPrincChiodi, "Resistenza di design estrazione chiodo ", "Fc,Rd", Format(cal_Chiodi.FadTot * 0.001, "0.00"), 3, True, "KN")

                    Dim Fv, Fa, VFtot2 As Single
                    Dim esitoChiodi_str As String

                    ' Utilisation of one nail in shear and in withdrawal. The withdrawal
                    ' resistance per nail is Fad scaled by nefe over the actual count nc·nf; for
                    ' example, Fad 2000 N, nefe 16 and 20 nails give 1600 N.
                    Fv = ScarpaInternaGlobale.FTchiodi / cal_Chiodi.FvrdtotConn
                    Fa = ScarpaInternaGlobale.FNchiodi / (cal_Chiodi.Fad * cal_Chiodi.nefe / (cal_Chiodi.nc * cal_Chiodi.nf))
                    ' When one utilisation is zero, the other is used alone; otherwise the squares
                    ' are added without a square root. Both forms pass or fail at 1 alike, but the
                    ' printed value is the squared sum: Fv 0.6 and Fa 0.5 give 0.61, which is
                    ' verified.
                    If Fv = 0 Then
                        VFtot2 = Fa
                    ElseIf Fa = 0 Then
                        VFtot2 = Fv
                    Else
                        VFtot2 = (Fv ^ 2 + Fa ^ 2)
                    End If

                    If VFtot2 < 1 Then
                        esitoChiodi_str = "VERIFICATO"
                        esito = verificato
                    Else
                        esitoChiodi_str = "NON VERIFICATO"
                        esito = nonVerificato
                    End If
                    ' The verdict goes both into the detailed report and into the summary.
                    compila(JointStampaPrincChiodi, "Verifica " & cal_Chiodi.STRelemento, , Format(VFtot2, "0.00"), esito, True, esitoChiodi_str)
                    compila(JointStampaPrincSINT, "Verifica " & cal_Chiodi.STRelemento, , Format(VFtot2, "0.00"), esito, True, esitoChiodi_str)

                End If

                ' Dowel connection: secondary beam timber on each side of a central steel blade of
                ' thickness sa; Legno_2 is a freshly created timber object.
                cal_Perni.Legno_1 = ScarpaInternaGlobale.LegnoSec
                cal_Perni.Legno_2 = New ParametriLegno_EN14080_EN14081
                cal_Perni.collegati = tipoCollegati.LegnoAcciaioLegno

                cal_Perni.ferramenta = tipoFerramenta.PernoAcciaio
                cal_Perni.STRelemento = "Perni acciaio"
                cal_Perni.Acciaio_perni = ScarpaInternaGlobale.AcciaioPerni

                ' Each side timber is half the width left after the slot, which is the blade plus
                ' TolleranzaIntaglioBMF. For example, bs 160, sa 10 and a tolerance of 2 give 74
                ' mm.
                cal_Perni.tIN1 = (ScarpaInternaGlobale.bs - (ScarpaInternaGlobale.sa + TolleranzaIntaglioBMF)) / 2
                cal_Perni.tIN2 = ScarpaInternaGlobale.sa

                cal_Perni.t1 = (ScarpaInternaGlobale.bs - (ScarpaInternaGlobale.sa + TolleranzaIntaglioBMF)) / 2
                cal_Perni.t2 = ScarpaInternaGlobale.sa

                ' The grain angle for the dowels is the angle of the total force on the most
                ' loaded dowel, not the beam angle.
                cal_Perni.a1DEG = ScarpaInternaGlobale.angoloForzaTot * 180 / PI
                cal_Perni.a2DEG = 0
                cal_Perni.a1 = cal_Perni.a1DEG * PI / 180
                cal_Perni.a2 = cal_Perni.a2DEG * PI / 180

                ' As for the nails, the calculation's nf takes the column count and its nc the row
                ' count.
                cal_Perni.nf = ScarpaInternaGlobale.ncP
                cal_Perni.df = ScarpaInternaGlobale.dcP

                cal_Perni.nc = ScarpaInternaGlobale.nfP
                cal_Perni.dc = ScarpaInternaGlobale.dfP

                cal_Perni.spessore_acciaio = ScarpaInternaGlobale.sa
                cal_Perni.d = ScarpaInternaGlobale.dP
                cal_Perni.lh = ScarpaInternaGlobale.lP
                cal_Perni.dh = 0
                cal_Perni.flagPreforo = False
                cal_Perni.flagSfalsatura = False
                cal_Perni.flagEstrazione = False
                cal_Perni.estrazione = 0

                ' Dowel diameters outside 6 to 30 are reported the same way as nail diameters and
                ' end the calculation.
                If cal_Perni.d > 30 Or cal_Perni.d < 6 Then
                    If Not controlla_input(scheda, Controllo.sempreFalse, 0, "DIAMETRO NON AMMESSO (ammessi 6-30)", 0, 0) Then Return False
                End If

                ' The dowel calculation writes its detail into JointStampaPrincPerniSINT; a
                ' failure shows its message and returns False.
                Dim Pern As ritornoCalcoloConnessione = calcola_perno(JointStampaPrincPerniSINT, cal_Perni)
                If Not Pern.ret Then
                    controlla_input(scheda, Controllo.sempreFalse, 0, Pern.stringaRitorno)
                    Return False
                End If
                cal_Perni = Pern.RitornoConnessione

                cal_Perni = Calcola_resistenze(cal_Perni, JointStampaPrincPerniSINT, JointStampaPrincSINT, .kmod, .yMlegnoColl)

                ' Dowel rows are appended to the same detailed report as the nail rows, so both
                ' appear in one grid.
                compila(JointStampaPrincChiodi, "PERNI:", , , 2, True)
                compila(JointStampaPrincChiodi, "Tipo acciaio perni", , cal_Perni.Acciaio_perni.strClasse)
                compila(JointStampaPrincChiodi, "Resistenza ultima caratteristica", "fuk", cal_Perni.Acciaio_perni.fuk, , , "N/mm²")
                compila(JointStampaPrincChiodi, "Diametro perno", "d", Format(cal_Perni.d, "0.0"), , , "mm")
                compila(JointStampaPrincChiodi, "Lunghezza perno", "lh", Format(cal_Perni.lh, "0"), , , "mm")
                compila(JointStampaPrincChiodi, "Numero colonne perni", "nc", Format(cal_Perni.nf, "0"))
                compila(JointStampaPrincChiodi, "Interasse colonne", "dc", Format(cal_Perni.df, "0"), , , "mm")

                compila(JointStampaPrincChiodi, "Numero file perni", "nf", Format(cal_Perni.nc, "0"))
                compila(JointStampaPrincChiodi, "Interasse file", "df", Format(cal_Perni.dc, "0"), , , "mm")

                compila(JointStampaPrincChiodi, "Numero effettivo perni paralleli alle fibre", "nef", Format(cal_Perni.nef, "0.00"))

                compila(JointStampaPrincChiodi, "Momento polare perni", "Jp", Format(ScarpaInternaGlobale.JpPerno, "0"), , , "mm²")
                compila(JointStampaPrincChiodi, "Distanza perno estremo", "dmax", Format(ScarpaInternaGlobale.dmaxPerno, "0"), , , "mm")

                compila(JointStampaPrincChiodi, "Forza generata dal taglio perno più sollecitato", "FT", Format(ScarpaInternaGlobale.FTperPerno * 0.001, "0.00"), , , "KN")
                compila(JointStampaPrincChiodi, "Forza generata dallo sforzo normale perno più sollecitato", "FN", Format(ScarpaInternaGlobale.FNperPerno * 0.001, "0.00"), , , "KN")
                compila(JointStampaPrincChiodi, "Forza generata dal momento su perno più sollecitato", "FM", Format(ScarpaInternaGlobale.FMperPerno * 0.001, "0.00"), , , "KN")

                compila(JointStampaPrincChiodi, "Risultante perno più sollecitato", "Ftot", Format(ScarpaInternaGlobale.ForzaTot * 0.001, "0.00"), 3, True, "KN")
                compila(JointStampaPrincChiodi, "Angolo risultante rispetto alle fibre" & cal_Perni.STRelemento, , Format(ScarpaInternaGlobale.angoloForzaTot * 180 / PI, "0.00"), , , "°")
                compila(JointStampaPrincChiodi, "Resistenza di design perno " & cal_Perni.STRelemento, "Fc,Rd", Format(cal_Perni.FconnRd * 0.001, "0.00"), , True, "KN")
                compila(JointStampaPrincChiodi, "Resistenza di design perno ridotto per nef" & cal_Perni.STRelemento, "Fc,Rd", Format(cal_Perni.FvrdtotConn * 0.001, "0.00"), 3, True, "KN")

                Dim esito_str As String
                ' Verified when the total force on the most loaded dowel is below the design
                ' resistance reduced for the effective number. For example, 6800 N against 9000 N
                ' gives 0.76.
                If ScarpaInternaGlobale.ForzaTot / cal_Perni.FvrdtotConn < 1 Then
                    esito_str = "VERIFICATO"
                    esito = verificato
                Else
                    esito_str = "NON VERIFICATO"
                    esito = nonVerificato
                End If

                compila(JointStampaPrincChiodi, "Verifica " & cal_Perni.STRelemento, , Format((ScarpaInternaGlobale.ForzaTot / cal_Perni.FvrdtotConn), "0.00"), esito, True, esito_str)
                compila(JointStampaPrincSINT, "Verifica " & cal_Perni.STRelemento, , Format((ScarpaInternaGlobale.ForzaTot / cal_Perni.FvrdtotConn), "0.00"), esito, True, esito_str)

                ' The alert label is hidden, the summary grid resized, printing enabled and the
                ' help image loaded before the grids are filled.
                scheda.lbl_allert.Visible = False
                scheda.dgw_RisSint.Height = 130

                Dim stringaIntestazione() As String = {"Descrizione", "", "", ""}
                Dim Ampiezze() As Short = {300, 60, 60, 110}

                abilitaStampa = True
                ' immagineDaFile throws if the file is absent. Inside this Try, that resets
                ' calcoloEseguitoJoint and returns False after the grids may already have been
                ' partly written.
                immagineBMF.immagine = immagineDaFile(dirImage & "\Immagini\BMF help.png")
                immagineBMF.scala = 2

                ' The detailed report goes to dgw_risultati and is kept in UltimoOut; the summary
                ' goes to dgw_RisSint and UltimoOutSint, and both use the same column widths.
                scriveSuDGWJoint(scheda.dgw_risultati, JointStampaPrincChiodi, stringaIntestazione, Ampiezze)

                scheda.Tab_ris.SelectedIndex = 2
                scheda.Tab_graph.SelectedIndex = 2

                UltimoOut = JointStampaPrincChiodi

                Dim stringaIntestazione2() As String = {"", "", "", ""}
                Dim Ampiezze2() As Short = {300, 60, 60, 110}

                scriveSuDGWJoint(scheda.dgw_RisSint, JointStampaPrincSINT, stringaIntestazione2, Ampiezze2)

                UltimoOutSint = JointStampaPrincSINT


                ' DXF export is enabled only once the calculation has reached this point.
                scheda.btn_esportaDXF_1.Enabled = True

            End With

        Catch
            calcoloEseguitoJoint = tipoCalcoloJoint.none
            Return False
        End Try

        ' The print image is chosen by the number of dowel columns, and other counts leave
        ' ImmagineStampa1 as it was. This runs after the Try, so an exception from immagineDaFile
        ' goes to the caller instead of returning False.
        Select Case ScarpaInternaGlobale.ncP
            Case 1
                ImmagineStampa1 = immagineDaFile(dirImage & "\Immagini\BMF1.bmp")
            Case 2
                ImmagineStampa1 = immagineDaFile(dirImage & "\Immagini\BMF2.bmp")
            Case 3
                ImmagineStampa1 = immagineDaFile(dirImage & "\Immagini\BMF3.bmp")
        End Select

        Return True

    End Function
#End Region
#End Region

    ''' <summary>
    ''' Bracket dimensions, filled by controllaScarpaInterna only after every check passes. The
    ''' GeometriaStaffa written there is this same field, since Visual Basic names ignore case.
    ''' </summary>
    Public geometriaStaffa As datiGeometriaStaffa

    ''' <summary>
    ''' Sizes of the steel bracket in mm: the minimum heights from nails and from dowels and the
    ''' chosen height, the plate and blade widths, the central gap between the nail halves and the
    ''' rounded edge distances.
    ''' </summary>
    Public Structure datiGeometriaStaffa

        Dim altezzaMinimaStaffaChiodi As Single
        Dim altezzaMinimaStaffaPerni As Single
        Dim altezzaStaffa As Single

        Dim larghezzaFondello As Single
        Dim larghezzaAnima As Single

        Dim spazioIntermedio As Single

        Dim bordoYchiodi As Single
        Dim bordoXchiodi As Single
        Dim bordoYperni As Single

    End Structure


End Module
