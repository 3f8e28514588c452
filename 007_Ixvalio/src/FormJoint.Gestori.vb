' Event handlers for the joint-design form. They respond to tab changes, list and combo
' selections, check boxes and text edits by updating shared form state, such as the screw
' catalogue indices, the timber class and the current standard, and then rerun the calculation for
' the active joint type. Most handlers first check the Carica and inizializza flags, so filling
' controls in code does not start a recalculation. Several list boxes are owner-drawn with an icon
' from an image list, and each has a hidden "CLONE" twin that pops up at a fixed position and
' copies the chosen row back to the real list.
Imports System.Math
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Windows
Imports devDept.Eyeshot.Translators
Imports VB = Microsoft.VisualBasic
Imports devDept.Geometry
Imports devDept.Serialization
Imports DTG.Excel

Partial Public Class FormJoint
    Inherits System.Windows.Forms.Form

    Private Sub Tab_Ferramenta_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles Tab_Ferramenta.Deselecting
        ' Records which hardware tab is being left, before the newly selected tab's Selected
        ' handler runs, and hides the mini preview and the error label.
        tabFEselezionata = e.TabPageIndex
        pbx_mini.Visible = False
        lbl_errore.Visible = False
    End Sub
    Private Sub Tab_standard_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles Tab_Ferramenta.Selected

        ' The page is identified by its Name, not its index, so the actions stay tied to the page
        ' even if tabs are reordered.
        Call azioniTabFerramenta(Me, e.TabPage.Name)

    End Sub

    Private Sub Chk_BMFescludiFondello_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chk_BMFescludiFondello.CheckedChanged
        ' Excluding the base plate swaps its input panel for a free-text comment box. The two
        ' controls are always shown one at a time.
        If Chk_BMFescludiFondello.Checked Then
            PnlBMFfondello.Visible = False
            Txt_BMFcommentoAncoraggioFondello.Visible = True
        Else
            PnlBMFfondello.Visible = True
            Txt_BMFcommentoAncoraggioFondello.Visible = False
        End If
        If Not Carica Then
            ' sender is Object, so .text is resolved late at run time. Here it is the check box
            ' caption passed to the calculation.
            Call AzioniControlloEcalcoloScarpaInterna(Me, sender.text)
        End If

    End Sub
    Private Sub cbx_estrazioneVite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbx_estrazioneVite.CheckedChanged
        ' Checked disables the screw head diameter box. Its value is kept, not cleared.
        If sender.checked Then
            txt_dTestaVite.Enabled = False
        Else
            txt_dTestaVite.Enabled = True
        End If


    End Sub
    Private Sub lsb_catViti_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsb_catViti.SelectedIndexChanged
        If Carica Then Exit Sub

        ' The row index in the screw list is also the screw's index within the catalogue of the
        ' current screw type (IndexTipoViteCorrente).
        Dim x As Short = sender.selectedindex
        viti.IndexViteCorrente = x

        Dim _Vite As Gestione_Archivi.CataloghiViti.viti

        _Vite = viti.ArchivioCatalogi.catalogo(viti.IndexTipoViteCorrente).Vite(x)
        ' Carica is raised while the six text boxes and the washer box are filled, so handlers
        ' here that test Carica skip recalculating after each single assignment.
        Carica = True
        txt_dVite.Text = _Vite.Dgambo
        txt_dnoccioloVite.Text = _Vite.Dnucleo
        txt_dfilettoVite.Text = _Vite.Dfiletto
        txt_dTestaVite.Text = _Vite.Dtesta
        txt_lVite.Text = _Vite.Lvite
        txt_lfilettoVite.Text = _Vite.Lfiletto

        ' A washer diameter of zero means the screw has no washer, so the option is locked. In
        ' both branches the box starts unchecked, and the user must tick it.
        If _Vite.Drond = 0 Then
            ckb_rondVite.Checked = False
            ckb_rondVite.Enabled = False
        Else
            ckb_rondVite.Checked = False
            ckb_rondVite.Enabled = True
        End If
        Carica = False
        ' Set after Carica is cleared, taken straight from the catalogue entry.
        fukImposto = _Vite.fuk

        ' Going to 0 first makes the next assignment a real change. SelectedIndexChanged on
        ' cmb_Sviti then fires for index 9 even when 9 was already selected.
        cmb_Sviti.SelectedIndex = 0
        cmb_Sviti.SelectedIndex = 9

        ' The caption combines the screw-type name in the language from opzioni.lingua with the
        ' screw's own designation.
        lbl_tipoVite.Text = viti.viteCorrente.DenominazioneVitiLingua(opzioni.lingua) & " " & viti.viteCorrente.vite.denominazione

    End Sub
    Private Sub lst_collegati_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ListBox3_DrawItem1(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lst_collegatiGiunto.DrawItem
        ' Both branches draw the same icon, the image at the row's index in NewCollegatiGiunto.
        ' The caption starts 20 px to the right to clear it, 10 px further than in the other
        ' lists.
        Dim r As Rectangle = e.Bounds
        Dim myItem As String
        Dim Index As Short
        myItem = lst_collegatiGiunto.Items(e.Index)
        Index = e.Index

        ' IF ITEM IS SELECTED
        If e.State And DrawItemState.Selected Then

            e.Graphics.DrawImage(NewCollegatiGiunto.Images(Index), r.X, r.Y)

        Else
            e.Graphics.DrawImage(NewCollegatiGiunto.Images(Index), r.X, r.Y)

        End If
        e.Graphics.DrawString(myItem, e.Font, Brushes.Black, r.X + 20, r.Y + 2)
    End Sub
    Private Sub txt_GSforzoNormale_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_GTAGLIO.TextChanged, _
        txt_Gnc.TextChanged, _
        txt_Gdb.TextChanged, _
        txt_Gnf.TextChanged, _
        txt_Gdf.TextChanged, _
        txt_Gdt.TextChanged, _
        txt_Gdc.TextChanged, _
        txt_G6dr.TextChanged, _
        txt_G2h.TextChanged, _
        txt_G1h.TextChanged, _
        txt_G2b.TextChanged, _
        txt_G4sf.TextChanged, _
        txt_G4ss.TextChanged, _
        txt_G3ha.TextChanged, _
        txt_G5l.TextChanged, _
        txt_G5d.TextChanged, _
        txt_G3sa.TextChanged, _
        txt_G1b.TextChanged, _
        txt_GMomento.TextChanged, _
        txt_GSforzoNormale.TextChanged

        ' One handler serves all moment-joint inputs. A change recalculates the joint unless the
        ' form is being filled. Focus goes back to the edited box either way.
        If Not Carica Then Call AzioniControlloEcalcoloGIUNTO(Me, sender.text)
        sender.focus()
    End Sub
    Private Sub TextBox32_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Angolari_N.TextChanged, txt_Angolari_T.TextChanged, txt_Angolari_BP.TextChanged
        ' Angle-bracket inputs. The last argument 1 is passed the same way by every angle-bracket
        ' recalculation in this file.
        If Not Carica Then Call AzioniControlloEcalcoloAngolari(Me, sender.text, 1)
        sender.focus()

    End Sub
    Private Sub cmb_Angolari_Legno_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Angolari_Legno.SelectedIndexChanged
        If Carica Then Exit Sub
        ' Loads the timber class parameters for the selected row before recalculating, so the
        ' calculation sees the new strength class.
        ferramentaStandardAngolare.Legno_.parametri_classe(cmb_Angolari_Legno.SelectedIndex)
        Call AzioniControlloEcalcoloAngolari(Me, "-", 1)
    End Sub
    Private Sub rdb_Angolari_DF1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_Angolari_DF1.CheckedChanged
        If Carica Then Exit Sub
        ' CheckedChanged fires both for the button being cleared and for the one being set. Acting
        ' only when checked means one recalculation per choice.
        If sender.checked Then

            Call AzioniControlloEcalcoloAngolari(Me, sender.name, 1)

        End If
    End Sub
    Private Sub rdb_Angolari_DF2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_Angolari_DF2.CheckedChanged
        If Carica Then Exit Sub
        If sender.checked Then
            Call AzioniControlloEcalcoloAngolari(Me, sender.name, 1)

        End If
    End Sub
    Private Sub rdb_Angolari_NA1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        rdb_Angolari_NA1.CheckedChanged, rdb_Angolari_NA2.CheckedChanged, rdb_Angolari_DF1.CheckedChanged, rdb_Angolari_DF2.CheckedChanged
        If Carica Then Exit Sub
        ' Shared handler for the NA1/NA2/DF1/DF2 option buttons. The button's Name is passed so
        ' the calculation knows which option was picked.
        If sender.checked Then
            Call AzioniControlloEcalcoloAngolari(Me, sender.name, 1)
        End If

    End Sub
    Private Sub lst_Angolari_Anc1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Angolari_Anc1.SelectedIndexChanged, lst_Angolari_Anc2.SelectedIndexChanged
        ' Skipped both while loading values and during form initialisation.
        If Carica Or inizializza Then Exit Sub

        ' The sender's Name decides whether the chosen connector applies to side 1 or side 2 of
        ' the bracket. The list's text and row index are passed along.
        Select Case sender.name
            Case "lst_Angolari_Anc1"
                ferramentaStandardAngolare.AngolareStandard.SettaIndiceConnettore(sender.text, RitegniExc.lati.lato1, sender.selectedindex)

            Case "lst_Angolari_Anc2"
                ferramentaStandardAngolare.AngolareStandard.SettaIndiceConnettore(sender.text, RitegniExc.lati.lato2, sender.selectedindex)

        End Select

        Call AzioniControlloEcalcoloAngolari(Me, sender.text, 1)

    End Sub
    Private Sub cmb_tipoCalcolo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Carica Then Exit Sub
        Call AzioniControlloEcalcoloAngolari(Me, sender.text, 1)

    End Sub
    Private Function ProductGT10(ByVal p As System.Drawing.Point) As Boolean
        ' Hit test: true when p lies inside a square of side Dconnettore centred on (puntoX,
        ' puntoy). For example, with Dconnettore = 10 and p offset by (3, -4), both 3 and 4 are
        ' under 5, so it is a hit. An offset of (5, 0) is not.
        If Math.Abs(p.X - puntoX) < Dconnettore / 2 And Math.Abs(p.Y - puntoy) < Dconnettore / 2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub pbx_mini_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbx_mini.Paint
        If Carica Then Exit Sub
        ' Assigns the cached image only when the picture box has none. Later paints leave the
        ' current image alone, and nothing is set while loading.
        If Not IsNothing(immaginePbx) Then
            If IsNothing(sender.image) = True Then

                sender.image = immaginePbx
            End If
        End If
    End Sub
    Private Sub Button11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Sends the angle-bracket data held by this form to an Excel report.
        StampaSuExcel.StampaAngolare(Me)

    End Sub
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_AziendaViti.SelectedIndexChanged

        'È la scelta dell'azienda/ente produttore delle viti che verrà visualizzato nella combo  TIPO VITE o TIPO COLLEGAMENTO
        viti.IndexCatalogoCorrente = cmb_AziendaViti.SelectedIndex + 1
        ' Refills the screw-type combo and the screw list for the new maker. vitiAmmesseJoint is
        ' passed as the set of screws allowed in this form.
        Call caricaComboTipiViteCatalogo(cmb_TipoViti, lsb_catViti, vitiAmmesseJoint, True, True)
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_opzioni_0.Click
        Dim Opzione As Form_opzioniJoint = New Form_opzioniJoint
        ' The options dialog gets the current notch tolerance before it is shown modally, and it
        ' is disposed once closed.
        Opzione.tolleranza = TolleranzaIntaglioBMF
        Opzione.ShowDialog()
        Opzione.Dispose()
    End Sub
    Private Sub cmb_TipoViti_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_TipoViti.SelectedIndexChanged
        'selezione TIPO di VITE da utilizzare
        Dim IndexCatalogoViteCorrente As Short = sender.selectedindex
        ' The type index is stored first, because lsb_catViti_SelectedIndexChanged reads
        ' IndexTipoViteCorrente to find the screw.
        viti.IndexTipoViteCorrente = IndexCatalogoViteCorrente

        ' Reloads the screw list and its picture for the selected type.
        caricaComboVitiCatalogo(viti, IndexCatalogoViteCorrente, lsb_catViti, Pbx_imgVite, -1)

    End Sub

    Private Sub lst_matCollegati_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lst_matCollegati.DrawItem
        'Il codice delle righe che seguono contengono il riferimento per le immagini
        '0=legno
        '1=travi
        '2=pilastro
        Try
            Dim r As Rectangle = e.Bounds
            Dim myItem As String
            myItem = lst_matCollegati.Items(e.Index)
            ' The list's Tag is read by row to get the material code that picks the icon in
            ' NewCollegati.
            Dim codiceMateriale As Short = lst_matCollegati.Tag(e.Index)

            ' IF ITEM IS SELECTED
            If e.State And DrawItemState.Selected Then

                e.Graphics.DrawImage(NewCollegati.Images(codiceMateriale), r.X, r.Y)

            Else
                e.Graphics.DrawImage(NewCollegati.Images(codiceMateriale), r.X, r.Y)

            End If

            ' Any error while drawing a row, such as a missing Tag entry or image, is caught and
            ' ignored, so the paint of the other rows goes on.
            e.Graphics.DrawString(myItem, e.Font, Brushes.Black, r.X + 10, r.Y + 2)

        Catch

        End Try
    End Sub
    Private Sub lst_typeConnettori_DrawItem2(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles _
        lst_typeConnettori.DrawItem
        Dim r As Rectangle = e.Bounds
        Dim myItem As String
        Dim Index As Short
        myItem = lst_typeConnettori.Items(e.Index)
        Index = e.Index

        ' IF ITEM IS SELECTED
        If e.State And DrawItemState.Selected Then

            ' Icons in Iml_collegamenti are matched to connector types by row position, so the
            ' image list must keep the same order as the list items.
            e.Graphics.DrawImage(Iml_collegamenti.Images(Index), r.X, r.Y)

        Else
            e.Graphics.DrawImage(Iml_collegamenti.Images(Index), r.X, r.Y)

        End If

        e.Graphics.DrawString(myItem, e.Font, Brushes.Black, r.X + 10, r.Y + 2)

    End Sub
    Private Sub lst_typeConnettori_SelezioneCambiata(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_typeConnettori.SelectedIndexChanged
        Dim Index As Short = lst_typeConnettori.SelectedIndex
        If Index < 0 Then Exit Sub
        ' Like the joint list, a change of selection updates the connector selection and reloads the
        ' linked-material list from lst_matCollegati's current selection.
        selezioneTypeConnettori(Index)
        ' The caption shows the description of the selected connector type.
        lbl_connettore.Text = commentoConnettori(Index)

        'qui occorre caricare le informazione sui materialii collegati
        Dim IndexTipoMateriale As Short = lst_matCollegati.SelectedIndex

        ' The material row index can be -1 when nothing is selected in lst_matCollegati. It is
        ' passed on unchanged.
        caricaListaCollagati(Me, IndexTipoMateriale)

    End Sub
    Private Sub cmb_norma_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_norma_.SelectedIndexChanged

        ' Clearing this box fires the shared service-class handler below if it was checked. That
        ' handler runs against the current parNorma, before it is replaced a few lines later.
        ckb_Connessioni_controllato.Checked = False

        ' The standard's logo is updated even while the form is opening. Only the steps after
        ' inApertura are skipped then.
        pbx_norma_.Image = Norme.Images(sender.selectedindex)

        If inApertura Then Exit Sub

        ' The chosen standard is saved to the joint options, so the choice persists.
        opzioniJoint.norma = sender.selectedindex

        salvaOpzioniJoint()

        ' Rebuilds the standard parameters, which write their partial safety factors to the two
        ' gamma labels. A second copy with no labels is kept for wall service checks.
        parNorma = New ParametriNormaZenrotec(opzioniJoint.norma, lbl_gammaMl, lbl_gammaMa)
        stringaNorma = parNorma.NormaCorrenteString

        parametriNormaPARETEservizio = New ParametriNormaZenrotec(opzioniJoint.norma, Nothing, Nothing)

        If Carica Then Exit Sub

        ' Recalculates the calculation type that was last run, not the visible page, so results
        ' shown on screen are refreshed with the new standard.
        Select Case calcoloEseguitoJoint

            Case tipoCalcoloJoint.connettore

                Call AzioniControlloEcalcoloConnettoriJoint(Me, sender.text)

            Case tipoCalcoloJoint.scarpaInterna

                Call AzioniControlloEcalcoloScarpaInterna(Me, "-")

            Case tipoCalcoloJoint.giuntoMomento

                Call AzioniControlloEcalcoloGIUNTO(Me, "-")

            Case tipoCalcoloJoint.AncoraggioTuttofiletto

                Call AzioniControlloEcalcoloTUTTOFILETTOCorrente(Me, "-")

            Case tipoCalcoloJoint.angolareStandard

                Call AzioniControlloEcalcoloAngolari(Me, "-", 1)

            Case tipoCalcoloJoint.GiuntoCorona

                Call AzioniControlloEcalcoloGIUNTOCorona(Me, "-")

            Case tipoCalcoloJoint.PiedePilastro

                Call AzioniControlloEcalcoloPiedePilastro(Me, "-")

            Case tipoCalcoloJoint.GiuntoGinocchio

                Call AzioniControlloEcalcoloGintoGINOCCHIO(Me, "-")

            Case tipoCalcoloJoint.LegnoLegno

                Call AzioniControlloEcalcoloCODARONDINE(Me, "-")

            Case tipoCalcoloJoint.Parete

                Call AzioniControlloEcalcoloParete(Me, "-")

            ' No calculation run yet, so nothing to refresh.
            Case tipoCalcoloJoint.none


            Case Else

                ' An unknown calculation type stops execution as a breakpoint does under a
                ' debugger.
                Stop

        End Select

    End Sub
    Private Sub lst_collegatiGiunto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_collegatiGiunto.SelectedIndexChanged
        Dim Index As Short = lst_collegatiGiunto.SelectedIndex
        If Index < 0 Then Exit Sub
        ' This runs when the selection changes, also when Load selects row 0. The joint type is
        ' 1-based: row 0 is passed as type 1.
        lbl_Gconnessi.Text = commentoCollegatiGiunto(Index)
        SettaTipoGiunto(Me, Index + 1)
        ' Unlike the label and the joint type, the recalculation is skipped during initialisation
        ' and loading.
        If Not inizializza And Not Carica Then Call AzioniControlloEcalcoloGIUNTO(Me, "-")
    End Sub
    Private Sub schede_Deselected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles schede.Deselected

        ' On leaving page 0, the selected material row is saved to IndexCollegati.
        Select Case e.TabPageIndex
            Case 0
                IndexCollegati = lst_matCollegati.SelectedIndex
        End Select
    End Sub
    Private Sub schede_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles schede.DrawItem
        ' Fills a single 1×1 orange pixel at the top-left corner. This handler draws no tab text
        ' or background.
        Dim dee As New Rectangle(0, 0, 1, 1)

        e.Graphics.FillRectangle(Brushes.DarkOrange, dee)

    End Sub
    Private Sub schede_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles schede.SelectedIndexChanged
        ' Keeps TabAttiva in step with the visible page.
        TabAttiva = schede.SelectedIndex
    End Sub
    Private Sub cmb_legno1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_legno2.SelectedIndexChanged
        ' The timber class for member 2 is applied even while loading, so ConnessioneGenerale
        ' stays in step with the combo. Only the recalculation waits for Carica to clear.
        ConnessioneGenerale.Legno_2.parametri_classe(cmb_legno2.SelectedIndex)
        If Carica Then Exit Sub
        Call AzioniControlloEcalcoloConnettoriJoint(Me, "-")

    End Sub
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Toggles the pop-up copy of the material list at a fixed spot on the form. Opening it
        ' closes the connector-type pop-up so they never overlap.
        lst_matCollegatiCLONE.BringToFront()
        Select Case lst_matCollegatiCLONE.Visible
            Case False
                lst_matCollegatiCLONE.Left = 106
                lst_matCollegatiCLONE.Top = 32

                lst_typeConnettoriCLONE.Visible = False
                lst_matCollegatiCLONE.Visible = True
            Case True
                lst_matCollegatiCLONE.Visible = False


        End Select
    End Sub
    Private Sub lst_matCollegatiCLONE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_matCollegatiCLONE.Click
        ' Copying the index to the real list fires its SelectedIndexChanged, which then runs the
        ' normal selection logic. The pop-up is then hidden.
        lst_matCollegati.SelectedIndex = lst_matCollegatiCLONE.SelectedIndex
        lst_matCollegatiCLONE.Visible = False
    End Sub
    Private Sub lst_matCollegatiCLONE_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lst_matCollegatiCLONE.DrawItem
        Dim r As Rectangle = e.Bounds
        Dim myItem As String
        ' The pop-up draws text and Tag from lst_matCollegati by row, so it must hold the same
        ' items in the same order as that list.
        myItem = lst_matCollegati.Items(e.Index)
        Dim codiceMateriale As Short = lst_matCollegati.Tag(e.Index)

        ' IF ITEM IS SELECTED
        If e.State And DrawItemState.Selected Then

            e.Graphics.DrawImage(NewCollegati.Images(codiceMateriale), r.X, r.Y)

        Else
            e.Graphics.DrawImage(NewCollegati.Images(codiceMateriale), r.X, r.Y)

        End If
        e.Graphics.DrawString(myItem, e.Font, Brushes.Black, r.X + 10, r.Y + 2)

    End Sub
    Private Sub lst_typeConnettoriCLONE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_typeConnettoriCLONE.Click
        ' Handing the selection to the real list runs lst_typeConnettori_SelezioneCambiata for it.
        lst_typeConnettori.SelectedIndex = lst_typeConnettoriCLONE.SelectedIndex
        lst_typeConnettoriCLONE.Visible = False
    End Sub
    Private Sub lst_typeConnettoriCLONE_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lst_typeConnettoriCLONE.DrawItem
        Dim r As Rectangle = e.Bounds
        Dim myItem As String
        Dim Index As Short
        ' Items come from lst_typeConnettori, not from this pop-up, so both lists must match row
        ' for row.
        myItem = lst_typeConnettori.Items(e.Index)
        Index = e.Index

        If e.State And DrawItemState.Selected Then

            e.Graphics.DrawImage(Iml_collegamenti.Images(Index), r.X, r.Y)
        Else
            e.Graphics.DrawImage(Iml_collegamenti.Images(Index), r.X, r.Y)
        End If

        e.Graphics.DrawString(myItem, e.Font, Brushes.Black, r.X + 10, r.Y + 2)

    End Sub
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Toggles the connector-type pop-up at a fixed position and height, and closes the
        ' material pop-up first.
        lst_typeConnettoriCLONE.BringToFront()
        Select Case lst_typeConnettoriCLONE.Visible
            Case False
                lst_typeConnettoriCLONE.Left = 318
                lst_typeConnettoriCLONE.Top = 33
                lst_typeConnettoriCLONE.Height = 148

                lst_matCollegatiCLONE.Visible = False
                lst_typeConnettoriCLONE.Visible = True
            Case True
                lst_typeConnettoriCLONE.Visible = False


        End Select
    End Sub
    Private Sub lst_collegatiGiuntoCLONE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_collegatiGiuntoCLONE.Click
        ' Handing the selection to the real list runs lst_collegatiGiunto_SelectedIndexChanged,
        ' which sets the joint type and recalculates.
        lst_collegatiGiunto.SelectedIndex = lst_collegatiGiuntoCLONE.SelectedIndex
        lst_collegatiGiuntoCLONE.Visible = False
    End Sub
    Private Sub lst_collegatiGiuntoCLONE_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lst_collegatiGiuntoCLONE.DrawItem
        Dim r As Rectangle = e.Bounds
        Dim myItem As String
        Dim Index As Short

        ' Unlike the other pop-ups, the text comes from this list's own items. The icons still
        ' come from NewCollegatiGiunto by row.
        myItem = lst_collegatiGiuntoCLONE.Items(e.Index)
        Index = e.Index

        ' IF ITEM IS SELECTED
        If e.State And DrawItemState.Selected Then
            e.Graphics.DrawImage(NewCollegatiGiunto.Images(Index), r.X, r.Y)

        Else
            e.Graphics.DrawImage(NewCollegatiGiunto.Images(Index), r.X, r.Y)

        End If

        e.Graphics.DrawString(myItem, e.Font, Brushes.Black, r.X + 20, r.Y + 2)
    End Sub
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ' Toggles the joint-member pop-up at a fixed position and height. The other pop-ups are
        ' not closed here.
        lst_collegatiGiuntoCLONE.BringToFront()
        Select Case lst_collegatiGiuntoCLONE.Visible
            Case False
                lst_collegatiGiuntoCLONE.Left = 171
                lst_collegatiGiuntoCLONE.Top = 33
                lst_collegatiGiuntoCLONE.Height = 248
                lst_collegatiGiuntoCLONE.Visible = True
            Case True
                lst_collegatiGiuntoCLONE.Visible = False

        End Select
    End Sub
    Private Sub lbl_MassaPannello_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_MassaPannello.Click

    End Sub
    Private Sub cm_classeServ1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_classeServ7.SelectedIndexChanged, cmb_clsCarico5.SelectedIndexChanged, cmb_classeServ8.SelectedIndexChanged, cmb_classeServ6.SelectedIndexChanged, cmb_clsCarico6.SelectedIndexChanged, cmb_clsCarico7.SelectedIndexChanged, cmb_clsCarico2.SelectedIndexChanged, cmb_clsCarico1.SelectedIndexChanged, cmb_clsCarico0.SelectedIndexChanged, cmb_classeServ5.SelectedIndexChanged, cmb_classeServ2.SelectedIndexChanged, cmb_classeServ1.SelectedIndexChanged, cmb_classeServ0.SelectedIndexChanged, cmb_clsCarico4.SelectedIndexChanged, cmb_classeServ4.SelectedIndexChanged, cmb_clsCarico3.SelectedIndexChanged, cmb_classeServ3.SelectedIndexChanged, ckb_Connessioni_controllato.CheckedChanged
        'Questo sub gestice gli eventi di tutte le combo con le  classi di servizio e le classi di carico.
        If inizializza Then Exit Sub
        ' The controlled-production flag is copied into parNorma before recalculating, so it
        ' applies to the next check.
        parNorma.controllato = ckb_Connessioni_controllato.Checked
        If Not Carica Then
            ' Dispatches on the page in view (paginaAttivaJoint), where the standard handler uses
            ' the last calculation run.
            Select Case paginaAttivaJoint
                Case tipoCalcoloJoint.connettore
                    Call AzioniControlloEcalcoloConnettoriJoint(Me, "-")

                Case tipoCalcoloJoint.scarpaInterna
                    Call AzioniControlloEcalcoloScarpaInterna(Me, "-")

                Case tipoCalcoloJoint.giuntoMomento
                    Call AzioniControlloEcalcoloGIUNTO(Me, "-")

                Case tipoCalcoloJoint.FerramentaStandard
                    ' Standard hardware has two calculations: angle brackets, or the fully
                    ' threaded anchor for any other value of calcoloStandard.
                    Select Case calcoloStandard
                        Case tipoCalcoloStandard.Angolari
                            Call AzioniControlloEcalcoloAngolari(Me, "-", 1)
                        Case Else
                            Call AzioniControlloEcalcoloTUTTOFILETTOCorrente(Me, "-")
                    End Select

                Case tipoCalcoloJoint.GiuntoCorona

                    Call AzioniControlloEcalcoloGIUNTOCorona(Me, "-")

                Case tipoCalcoloJoint.PiedePilastro

                    Call AzioniControlloEcalcoloPiedePilastro(Me, "-")

                Case tipoCalcoloJoint.GiuntoGinocchio

                    Call AzioniControlloEcalcoloGintoGINOCCHIO(Me, "-")

                Case tipoCalcoloJoint.LegnoLegno

                    Call AzioniControlloEcalcoloCODARONDINE(Me, "-")

                Case tipoCalcoloJoint.Parete

                    Call AzioniControlloEcalcoloParete(Me, "-")

                ' There is no case for tipoCalcoloJoint.none here, so that value, like any page
                ' not listed, reaches Stop.
                Case Else

                    Stop

            End Select

        End If
    End Sub
    Private Sub Chk_3D_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chk_3D.CheckedChanged
        ' Copies the check box state into rimaniSu3D.
        Select Case Chk_3D.Checked
            Case True
                rimaniSu3D = True
            Case False
                rimaniSu3D = False
        End Select
    End Sub
    Private Sub PictureBox13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox13.Click
        ' The information label and the pbx_Gico icon take turns. The label is set to 400×126 each
        ' time it is shown.
        If lbl_infoCollegamenti.Visible Then
            lbl_infoCollegamenti.Visible = False
            pbx_Gico.Visible = True
        Else
            lbl_infoCollegamenti.Visible = True
            lbl_infoCollegamenti.Size = New System.Drawing.Size(400, 126)
            pbx_Gico.Visible = False
        End If


    End Sub
    Private Sub cmb_Angolari_Ang_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Angolari_Ang.SelectedIndexChanged
        If inizializza Or Carica Then Exit Sub
        ' The new bracket model is applied first, since the recalculation that follows reads the
        ' bracket now selected.
        Call GestioneCalcoloStandard.AzioniCambioSelezioneAngolari(Me, sender.selecteditem)
        Call AzioniControlloEcalcoloAngolari(Me, sender.text, 1)
    End Sub
End Class
