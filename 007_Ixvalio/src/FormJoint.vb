' Sets up the main calculation window for timber connections and joints. On load it sizes the form
' and moves the classification panels and input panels out of their tab pages onto the form
' itself. It then reads the saved options, builds the language and design-standard objects, and
' shows a startup dialog that can end the application. After that it fills the timber, panel,
' steel-class and catalogue combos for each kind of calculation. Shared state such as
' classiAcciaio, collPoss and the various Archivio and globale structures is filled here before
' any handler runs, and inizializza and inApertura stay True for the whole load. Closing asks for
' confirmation unless chiusuraSenzaConferma is set.
Option Explicit On
Imports System.Drawing.Point
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Data.Dxf
Imports devDept.Graphics
Imports devDept.Geometry
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Ixvalio.GestioneOpzioniJoint
Imports Ixvalio.Dichiarazioni
Imports Ixvalio.ModCalc
Imports Ixvalio.Controlli
Imports Ixvalio.GestioneFormPrincipale

Partial Public Class FormJoint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nine labels in a fixed order, so code that reads this array by position depends on that
    ''' order.
    ''' </summary>
    Public stringheScheda() As String = {"Connessioni generiche", "Staffa interna generica", "Giunto a momento generico", "Ferramenta standard", "Giunto a corona portale", "Piede pilastro", "Giunto continuità e a ginocchio", "Coda di rondine", "Parete/diaframma"}
    ''' <summary>
    ''' Used on load as the width of Tab_graph.
    ''' </summary>
    Public WtabG As Single = 581
    ''' <summary>
    ''' Five captions, the same as the five blank rows added to lst_collegatiGiunto and its clone (0
    ''' To 4) on load.
    ''' </summary>
    Public commentoCollegatiGiunto() As String = {"Giunto:" & vbCrLf & "Lama interna a trave", "Giunto:" & vbCrLf & "Lama fra 2 travi", "Giunto:" & vbCrLf & "Tubo fra 2 travi", "Giunto:" & vbCrLf & "3 travi", "Giunto:" & vbCrLf & "trave fra 2 lame"}
    ''' <summary>
    ''' Eight captions, the same as the eight columns 0 to 7 of each collPoss row set on load.
    ''' </summary>
    Public commentoCollegati() As String = {"Collegamento:" & vbCrLf & "legno-legno", "Collegamento:" & vbCrLf & "acciaio-legno", "Collegamento:" & vbCrLf & "legno-legno-legno", "Collegamento:" & vbCrLf & "acciaio-legno-acciaio", "Collegamento:" & vbCrLf & "legno-acciaio-legno", "Collegamento:" & vbCrLf & "pannello-legno", "Collegamento:" & vbCrLf & "pannello-legno-pannello", "Collegamento:" & vbCrLf & "legno-pannello-legno"}
    ''' <summary>
    ''' Six captions, the same as the six rows of lst_typeConnettori and the six cases mapped in
    ''' selezioneTypeConnettori.
    ''' </summary>
    Public commentoConnettori() As String = {"Connettore: chiodo liscio", "Connettore: chiodo Anker", "Connettore: vite legno", "Connettore: perno liscio", "Connettore: bullone", "Connettore: graffa"}
    Public monitor3D As New Stacco3D
    ''' <summary>
    ''' Set True only when the startup dialog is not confirmed, so that FormClosing skips its Yes/No
    ''' prompt while the application exits.
    ''' </summary>
    Private chiusuraSenzaConferma As Boolean = False
    Public TabAttiva As Integer
    ''' <summary>
    ''' True for the whole of Form1_Load and again around the norm combo fill, so handlers fired by
    ''' programmatic changes can tell they run during setup.
    ''' </summary>
    Public inApertura As Boolean
    ''' <summary>
    ''' Top-left corner of segnaposto, read on load; each pnl_scheda panel is moved to this point,
    ''' so all input panels overlap in one place.
    ''' </summary>
    Public xcontrol As Integer
    Public ycontrol As Integer
    ''' <summary>
    ''' Holds two sizes; only the open size is applied in this code.
    ''' </summary>
    Public frmSize As structFrm
    Public captionForm As String
    Public tabFEselezionata As Integer
    Public Dconnettore As Single
    Public puntoX As Single
    Public puntoy As Single

    ''' <summary>
    ''' InitializeComponent must run first, because VPL_1 and VPprint are created there and are
    ''' unlocked only after they exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        VPL_1.Unlock("YOUR-EYESHOT-LICENSE-KEY")
        VPprint.Unlock("YOUR-EYESHOT-LICENSE-KEY")
    End Sub


    ''' <summary>
    ''' Asks before closing; answering No cancels the close.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If chiusuraSenzaConferma Then Return
        Select Case MessageBox.Show("Sicuro di uscire?", "Uscita", MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Information)
            Case Windows.Forms.DialogResult.Yes

            Case Windows.Forms.DialogResult.No
                e.Cancel = True
                Return
        End Select
    End Sub



    ''' <summary>
    ''' The order here matters: options must be read before the language, norm and user labels use
    ''' opzioniJoint, and the steel classes must be set before any combo is filled from
    ''' classiAcciaio.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 1170x729 is applied at once; 585x355 is only stored.
        frmSize.open = New Size(1170, 729)
        frmSize.close = New Size(585, 355)
        inApertura = True
        inizializza = True

        Tabcls.Visible = False
        TabPan.Visible = False
        VPprint.Visible = False
        xcontrol = segnaposto.Left
        ycontrol = segnaposto.Top

        Size = frmSize.open


        ' Uses the primary screen's full bounds, not the screen the form is on or its working
        ' area.
        Dim wSchermo As Single = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim hSchermo As Single = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height

        ' Either size below its limit is enough. A 1366x768 screen gets auto scroll because
        ' its height is below 800.
        If wSchermo < 1280 Or hSchermo < 800 Then
            '
            '   se la risoluzione è minore di 1280 metto la maschera in modalità auto scroll
            '
            Location = New Point(0, 0)
            ' The form is moved to 0,0 so its top-left stays on screen while scrolling.
            AutoScroll = True
        End If


        ' Tab_graph starts where pnl_menu ends: pnl_menu's Left of 2 plus its width of 567 gives
        ' 569.
        With Tab_graph
            .Left = 569
            .Top = 90
            .Width = WtabG
            .Height = 400
        End With

        With pnl_menu
            .Left = 2
            .Top = 25
            .Width = 567
            .Height = 287
        End With


        With pnl_schede
            .Width = 466
            .Height = 60
        End With

        TabPan.Visible = False
        Tabcls.Visible = False


        pnl_menu.Visible = False
        VPprint.Visible = False
        ' The CLONE lists are filled further down but kept hidden.
        lst_collegatiGiuntoCLONE.Visible = False
        lst_matCollegatiCLONE.Visible = False
        lst_typeConnettoriCLONE.Visible = False
        lst_piePilCLONE.Visible = False

        ' Result tabs open on their first page and graph tabs open on their second page.
        Tab_ris.SelectedIndex = 0
        Tab_graph.SelectedIndex = 1

        '
        '   ecco la procedura per rendere fissi i pannelli di output della classificazione e la scheda
        '
        Tpcls0.Controls.Remove(pnl_class0)
        ' Re-parenting the panel to the form keeps it visible whatever tab is selected; its
        ' Location is now read in form coordinates instead of tab-page coordinates.
        Me.Controls.Add(pnl_class0)

        Tpcls1.Controls.Remove(pnl_class1)
        Me.Controls.Add(pnl_class1)
        Tpcls2.Controls.Remove(pnl_class2)
        Me.Controls.Add(pnl_class2)

        Tpcls3.Controls.Remove(pnl_class3)
        Me.Controls.Add(pnl_class3)
        '
        '   prova connettori scarpa
        '
        Tpcls4.Controls.Remove(pnl_class4)
        Me.Controls.Add(pnl_class4)

        Tpcls5.Controls.Remove(pnl_class5)
        Me.Controls.Add(pnl_class5)

        Tpcls6.Controls.Remove(pnl_class6)
        Me.Controls.Add(pnl_class6)
        Tpcls6.Controls.Remove(pnl_class7)
        Me.Controls.Add(pnl_class7)
        Tpcls6.Controls.Remove(pnl_class8)
        Me.Controls.Add(pnl_class8)

        Tbpnl0.Controls.Remove(pnl_scheda0)
        Me.Controls.Add(pnl_scheda0)
        ' Each input panel is placed at the segnaposto corner, so which one the user sees depends
        ' only on visibility and z-order.
        pnl_scheda0.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl1.Controls.Remove(pnl_scheda1)
        Me.Controls.Add(pnl_scheda1)
        pnl_scheda1.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl2.Controls.Remove(pnl_scheda2)
        Me.Controls.Add(pnl_scheda2)
        pnl_scheda2.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl3.Controls.Remove(pnl_scheda3)
        Me.Controls.Add(pnl_scheda3)
        pnl_scheda3.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl4.Controls.Remove(pnl_scheda4)
        Me.Controls.Add(pnl_scheda4)
        pnl_scheda4.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl5.Controls.Remove(pnl_scheda5)
        Me.Controls.Add(pnl_scheda5)
        pnl_scheda5.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl6.Controls.Remove(pnl_scheda6)
        Me.Controls.Add(pnl_scheda6)
        pnl_scheda6.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl7.Controls.Remove(pnl_scheda7)
        Me.Controls.Add(pnl_scheda7)
        pnl_scheda7.Location = New System.Drawing.Point(xcontrol, ycontrol)
        Tbpnl7.Controls.Remove(pnl_scheda8)
        Me.Controls.Add(pnl_scheda8)
        pnl_scheda8.Location = New System.Drawing.Point(xcontrol, ycontrol)

        ' The viewports are initialized after the layout changes and before any geometry is drawn.
        VPL_1.InitializeViewports()

        Dim i As Integer
        Dim Nclassi As Short
        '
        '   dimensionamento variabile (num classi di acciaio)
        '
        Dim acciaioGiunto As Short = 9

        ' ReDim classiAcciaio(10) gives indices 0 to 10; every loop here reads 1 to Nclassi, so
        ' index 0 is never listed.
        Nclassi = 10
        ReDim classiAcciaio(Nclassi)
        classeImposta = Nclassi
        '
        '   leggo gli eventuali settaggi salvati nell'utimao utilizzo del programma
        '
        LeggiOpzioniJoint()
        ' le opzioni generali (font di griglie e relazione) seguono quelle di Joint
        passaOpzioniJoint()
        ' The language object is created after LeggiOpzioniJoint, because it takes its language
        ' from opzioniJoint.
        parLingua = New Gestione_Archivi.ParametriLingua(Dichiarazioni.DirLingueJoint)
        parLingua.settaLingua = opzioniJoint.lingua


        associaStringheCatalogo()
        associaStringheSW()
        '
        '   definizione norma
        '
        parNorma = New ParametriNormaZenrotec(opzioniJoint.norma, lbl_gammaMl, lbl_gammaMa)
        stringaNorma = parNorma.NormaCorrenteString


        lbl_utente.Text = opzioniJoint.RagioneSociale
        lbl_indirizzoUtente.Text = opzioniJoint.Indirizzo
        lbl_telutente.Text = opzioniJoint.Telefono
        lbl_EMutente.Text = opzioniJoint.IndirizzoEM


        ' inApertura is forced True around caricaCombo so that selection changes raised while
        ' filling cmb_norma_ are seen as setup.
        inApertura = True
        parNorma.caricaCombo(cmb_norma_)
        inApertura = False

        '
        '   apertura form di inserimento utente
        '
        Dim about As AboutJoint = New AboutJoint
        ' Any result other than OK disposes the form, sets chiusuraSenzaConferma so FormClosing
        ' won't prompt, requests Application.Exit and returns, so none of the later setup runs.
        about.ShowDialog()
        Select Case about.DialogResult
            Case Windows.Forms.DialogResult.OK

            Case Else
                If Me.Disposing Then
                    If components IsNot Nothing Then
                        components.Dispose()
                    End If
                End If
                MyBase.Dispose(Me.Disposing)
                chiusuraSenzaConferma = True
                Application.Exit()
                Return

        End Select

        ' The caption is built only after the startup dialog has been accepted.
        captionForm = "Melmeno joint " & versioneSoftware
        Text = captionForm


        ' The header file is read first and then applied to the controls of this form.
        leggiFileIntestazioni()
        caricaIntestazioni(Me)

        '
        '   carica delle liste
        '
        ConnessioneGenerale.Legno_1 = New ParametriLegno_EN14080_EN14081

        ConnessioneGenerale.Legno_1.carica_lista_classi(ConnessioneGenerale.Legno_1, cmb_legno1, 4)
        ConnessioneGenerale.Legno_2 = New ParametriLegno_EN14080_EN14081

        ConnessioneGenerale.Legno_2.carica_lista_classi(ConnessioneGenerale.Legno_2, cmb_legno2, 4)

        ConnessioneGenerale.Pannello = New ParametriPannelliEN636_300_312
        ConnessioneGenerale.Pannello.carica_lista_classi(cmb_tipoPannello, 0)


        GIUNTOglobale.legno_1 = New ParametriLegno_EN14080_EN14081
        GIUNTOglobale.legno_1.carica_lista_classi(GIUNTOglobale.legno_1, cmb_G1Slegno, 4)
        GIUNTOglobale.legno_2 = New ParametriLegno_EN14080_EN14081
        GIUNTOglobale.legno_2.carica_lista_classi(GIUNTOglobale.legno_2, cmb_G2Slegno, 4)

        GIUNTOANGOLAREglobale.LegnoMont = New ParametriLegno_EN14080_EN14081
        GIUNTOANGOLAREglobale.LegnoMont.carica_lista_classi(GIUNTOANGOLAREglobale.LegnoMont, cmb_GRlegnoMont, 4)
        GIUNTOANGOLAREglobale.LegnoFald = New ParametriLegno_EN14080_EN14081
        GIUNTOANGOLAREglobale.LegnoFald.carica_lista_classi(GIUNTOANGOLAREglobale.LegnoFald, cmb_GRlegnoFald, 4)

        ScarpaInternaGlobale.LegnoPrinc = New ParametriLegno_EN14080_EN14081
        ScarpaInternaGlobale.LegnoPrinc.carica_lista_classi(ScarpaInternaGlobale.LegnoPrinc, cmb_BMFlegnoPrinc, 4)
        ScarpaInternaGlobale.LegnoSec = New ParametriLegno_EN14080_EN14081
        ScarpaInternaGlobale.LegnoSec.carica_lista_classi(ScarpaInternaGlobale.LegnoSec, cmb_BMFlegnoSec, 4)

        ferramentaStandardAngolare.Legno_ = New ParametriLegno_EN14080_EN14081
        ferramentaStandardAngolare.Legno_.carica_lista_classi(ferramentaStandardAngolare.Legno_, cmb_Angolari_Legno, 4)

        ' Combo indices are zero-based while the loop starts at 1, so SelectedIndex 7 shows
        ' classiAcciaio(8) and index 2 shows classiAcciaio(3).
        For i = 1 To Nclassi
            cmb_Schiodo.Items.Add(classiAcciaio(i))
        Next
        cmb_Schiodo.SelectedIndex = 7

        For i = 1 To Nclassi
            cmb_Sviti.Items.Add(classiAcciaio(i))
        Next
        cmb_Sviti.SelectedIndex = 7

        For i = 1 To Nclassi
            cmb_Sperni.Items.Add(classiAcciaio(i))
        Next
        cmb_Sperni.SelectedIndex = 2

        For i = 1 To Nclassi
            cmb_Sbulloni.Items.Add(classiAcciaio(i))
        Next
        cmb_Sbulloni.SelectedIndex = 7

        For i = 1 To Nclassi
            cmb_Sgraffe.Items.Add(classiAcciaio(i))
        Next
        cmb_Sgraffe.SelectedIndex = 7

        ' Nine entries here; SelectedIndex 2 shows classiAcciaio(3) and, for cmb_BMFSchiodo, 6
        ' shows classiAcciaio(7).
        For i = 1 To acciaioGiunto
            cmb_BMFSperni.Items.Add(classiAcciaio(i))
        Next
        cmb_BMFSperni.SelectedIndex = 2

        For i = 1 To acciaioGiunto
            cmb_BMFSchiodo.Items.Add(classiAcciaio(i))
        Next
        cmb_BMFSchiodo.SelectedIndex = 6

        For i = 1 To acciaioGiunto
            cmb_G5connettori.Items.Add(classiAcciaio(i))
        Next
        cmb_G5connettori.SelectedIndex = 2


        For i = 1 To acciaioGiunto
            cmb_G3anima.Items.Add(classiAcciaio(i))
        Next
        cmb_G3anima.SelectedIndex = 2

        For i = 1 To acciaioGiunto
            cmb_GRconnettori.Items.Add(classiAcciaio(i))
        Next
        cmb_GRconnettori.SelectedIndex = 2

        '
        '   inizializzazione contrasti presenti
        '
        Dim nCont As Short = 2
        ' ReDim contrasti(2) uses entries 1 and 2 only, so SelectedIndex 0 selects contrasti(1).
        ReDim contrasti(nCont)
        contrasti(1) = "Rondella"
        contrasti(2) = "piastra acciaio"


        For i = 1 To nCont
            cmb_contrastoBull.Items.Add(contrasti(i))
        Next
        cmb_contrastoBull.SelectedIndex = 0


        '
        '   carica gli archivi sia per il connettore generale sia per le scarpe interne
        '


        Try
            ' If building the catalogue or filling the company combo throws, a message is shown
            ' and the load goes on with the rest of the setup.
            vitiTUTTOFILETTOCorr = New Gestione_Archivi.CataloghiViti(Dir_supporto)
            caricaComboCataloghiViti_Aziende(vitiTUTTOFILETTOCorr, cmb_vitiTFazienda)
        Catch

            MessageBox.Show("Errore di caricamento archivio viti")

        End Try

        ' One-element arrays: only the full-thread type and only the timber-timber coupling are
        ' allowed for this screw calculation.
        ReDim vitiAmmesseTUTTOFILETTO(0)
        vitiAmmesseTUTTOFILETTO(0) = Gestione_Archivi.CataloghiViti.tipi.tuttoFiletto
        '
        '   ecco le accoppiamenti di materiale possibile per le viti TUTTOFILETTO
        '
        ReDim possibiliAccoppiamentiTUTTOFILETTO(0)
        possibiliAccoppiamentiTUTTOFILETTO(0) = accoppiamentiPossibili.LegnoLegno

        ArchivioTUTTOFILETTOcorrenti.LegnoPrincipale = New ParametriLegno_EN14080_EN14081
        ArchivioTUTTOFILETTOcorrenti.LegnoPrincipale.carica_lista_classi(ArchivioTUTTOFILETTOcorrenti.LegnoPrincipale, cmb_vitiTFcorrLegnoPrinc, 4)
        ArchivioTUTTOFILETTOcorrenti.LegnoSecondaria = New ParametriLegno_EN14080_EN14081
        ArchivioTUTTOFILETTOcorrenti.LegnoSecondaria.carica_lista_classi(ArchivioTUTTOFILETTOcorrenti.LegnoSecondaria, cmb_vitiTFcorrLegnoSec, 4)

        With cmb_VTF_posViti
            ' Clearing first means the combo holds exactly these two positions, whatever it held
            ' before.
            .Items.Clear()
            .Items.Add("Afilo bordo superiore")
            .Items.Add("Al centro del piano di taglio")
        End With

        cmb_VTF_posViti.SelectedIndex = 0

        ' The summary area starts by showing instructions.
        WshowTypeVGxC = tipoWshow.istruzioni
        WshowVGxC.IstruzioniCorrenti = True

        ' The calculation type is set before the bracket catalogue and its combo are loaded.
        calcoloStandard = tipoCalcoloStandard.AngolariKR
        Try
            AngolariStandard = New Gestione_Archivi.CataloghiAngolari(Dir_supporto)
            caricaComboCataloghi_AziendeAngolari(cmb_Angolari_Ang)
        Catch

            MessageBox.Show("Errore di caricamento archivio viti")

        End Try
        '
        '   ecco il contollo degli angolari
        '
        ferramentaStandardAngolare.AngolareStandard = New RitegniExc(RitegniExc.carica.listbox,
                                                                       cmb_Angolari_Ang, lst_Angolari_Anc1,
                                                                       lst_Angolari_Anc2, lbl_fukAng1, lbl_fukAng2, Nothing,
                                                                       lbl_foriLato1, lbl_foriLato2, Nothing, pbx_col1, pbx_col2, Nothing)
        '
        '   matrice di stato
        '
        collPoss(1, 0) = True
        collPoss(1, 1) = True
        collPoss(1, 2) = True
        collPoss(1, 3) = False
        collPoss(1, 4) = False
        collPoss(1, 5) = True
        collPoss(1, 6) = False
        collPoss(1, 7) = True


        collPoss(2, 0) = True
        collPoss(2, 1) = True
        collPoss(2, 2) = True
        collPoss(2, 3) = False
        collPoss(2, 4) = False
        collPoss(2, 5) = True
        collPoss(2, 6) = False
        collPoss(2, 7) = True


        collPoss(3, 0) = True
        collPoss(3, 1) = False
        collPoss(3, 2) = True
        collPoss(3, 3) = False
        collPoss(3, 4) = True
        collPoss(3, 5) = False
        collPoss(3, 6) = False
        collPoss(3, 7) = True


        collPoss(4, 0) = True
        collPoss(4, 1) = True
        collPoss(4, 2) = True
        collPoss(4, 3) = True
        collPoss(4, 4) = True
        collPoss(4, 5) = True
        collPoss(4, 6) = True
        collPoss(4, 7) = True


        collPoss(5, 0) = True
        collPoss(5, 1) = True
        collPoss(5, 2) = True
        collPoss(5, 3) = False
        collPoss(5, 4) = False
        collPoss(5, 5) = True
        collPoss(5, 6) = False
        collPoss(5, 7) = True


        collPoss(6, 0) = True
        collPoss(6, 1) = False
        collPoss(6, 2) = False
        collPoss(6, 3) = False
        collPoss(6, 4) = False
        collPoss(6, 5) = True
        collPoss(6, 6) = False
        collPoss(6, 7) = False
        '
        '   riempimento delle listbox collegaticonnettori
        '
        Dim iLista As Integer
        ' Six blank rows are added; only their count and index matter, since the row text is
        ' painted by the owner-draw handler named in selezioneTypeConnettori's summary.
        For iLista = 0 To 5
            lst_typeConnettori.Items.Add("")
        Next
        ' Row 0 fits the ChiodoLiscio default set just below.
        lst_typeConnettori.SelectedIndex = 0

        For iLista = 0 To 5
            lst_typeConnettoriCLONE.Items.Add("")
        Next


        TmpFerramenta = tipoFerramenta.ChiodoLiscio
        ' The related list is filled for index 0, after TmpFerramenta has been set to its default.
        caricaListaCollagati(Me, 0)

        ' One empty entry, so the array exists before any joint screw code reads it.
        ReDim vitiAmmesseJoint(0)
        vitiAmmesseJoint(0) = ""
        '
        '   carica catalogo viti x giunti a momento
        '
        Try
            ' Same failure handling as the other catalogue: a message is shown and the load
            ' continues.
            viti = New Gestione_Archivi.CataloghiViti(Dir_supporto)
            caricaComboCataloghiViti_Aziende(viti, cmb_AziendaViti)
        Catch

            MessageBox.Show("Errore di caricamento archivio viti")

        End Try

        For i = 0 To 4
            lst_collegatiGiunto.Items.Add("")
        Next
        lst_collegatiGiunto.SelectedIndex = 0

        For i = 0 To 4
            lst_collegatiGiuntoCLONE.Items.Add("")
        Next

        ' The pin option is checked and ferramentaGiunto is set to match it.
        rb_gperno.Checked = True
        ferramentaGiunto = tipoFerramenta.PernoAcciaio

        ArchivioGiuntoGINOCCHIO.legno_principale = New ParametriLegno_EN14080_EN14081
        ArchivioGiuntoGINOCCHIO.legno_principale.carica_lista_classi(ArchivioGiuntoGINOCCHIO.legno_principale, cmb_WS_legno, 4)
        '
        '   carica archivi di default normali
        '
        inizializzaAcciaio(cmb_WS_acciaioLame, Nclassi, 0)
        inizializzaAcciaio(cmb_WS_acciaioConnettori, Nclassi, 0)

        ' The knee-joint panel starts laid out for the right-angle moment joint.
        settaLayoutGINOCCHIO(Me, TipigiuntiGINOCCHIO.GiuntoMomentoRetto)

        '
        '   Piede pilastro
        '
        For i = 0 To 0
            lst_piePil.Items.Add("")
        Next
        lst_piePil.SelectedIndex = 0
        '
        '   piepil clone
        '
        For i = 0 To 0
            lst_piePilCLONE.Items.Add("")
        Next

        ArchivioPiedePilastro.legno_1 = New ParametriLegno_EN14080_EN14081
        ArchivioPiedePilastro.legno_1.carica_lista_classi(ArchivioPiedePilastro.legno_1, cmb_P1_legno, 4)

        inizializzaAcciaio(cmb_P1_acciaioScarpa, Nclassi, 0)
        ' Bolts default to classiAcciaio(8) and pins default to classiAcciaio(3).
        inizializzaAcciaio(cmb_P1_acciaioBulloni, Nclassi, 7)
        inizializzaAcciaio(cmb_P1_acciaioPerni, Nclassi, 2)
        '
        '   giunto longitudinale in asse (noto come giunto a coda di rondine)
        '

        ArchivioCodaRondine.legno_principale = New ParametriLegno_EN14080_EN14081
        ArchivioCodaRondine.legno_principale.carica_lista_classi(ArchivioCodaRondine.legno_principale, cmb_CR_legnoPrinc, 4)
        ArchivioCodaRondine.legno_secondaria = New ParametriLegno_EN14080_EN14081
        ArchivioCodaRondine.legno_secondaria.carica_lista_classi(ArchivioCodaRondine.legno_secondaria, cmb_CR_legnoSec, 4)
        '
        '   norma servizio angolari
        '
        parametriNormaPARETEservizio = New ParametriNormaZenrotec(opzioniJoint.norma, Nothing, Nothing)

        '
        '   collegamenti parete-misto
        '
        VNCParete.Legno = New ParametriLegno_EN14080_EN14081
        VNCParete.Legno.carica_lista_classi(VNCParete.Legno, cmb_PareteLegno, 4)
        VNCParete.LegnoRadice = New ParametriLegno_EN14080_EN14081
        VNCParete.LegnoRadice.carica_lista_classi(VNCParete.LegnoRadice, cmb_PareteLegnoRadice, 4)
        '
        '   connettori
        '
        inizializzaAcciaio(cmb_ParetiAcciaioConn, Nclassi, 2)

        VNCParete.pannelli.pannello = New ParametriPannelliEN636_300_312
        VNCParete.pannelli.pannello.carica_lista_classi(cmb_ParetePannello, 0)

        ' The connector page is marked active before the summary is refreshed with argument 1.
        paginaAttivaJoint = tipoCalcoloJoint.connettore
        AzioniAllerteERisultatiSintesi(Me, 1, tipoWshow.nessunaAzione)

        ' Records the tab that is selected when the load ends.
        TabAttiva = schede.SelectedIndex

        ' Cleared last, so every handler fired during setup still sees setup as in progress.
        inizializza = False
        inApertura = False
    End Sub
    ''' <summary>
    ''' Appends classes 1 to nTipi without clearing the combo, so calling it twice on one combo
    ''' lists them twice. index is zero-based, so index k shows classiAcciaio(k+1). nTipi must not
    ''' exceed the upper bound of classiAcciaio (10 after load), and index must be below nTipi, or
    ''' an exception is thrown.
    ''' </summary>
    Public Sub inizializzaAcciaio(ByVal combo As ComboBox, ByVal nTipi As Short, ByVal index As Short)
        Dim i As Integer

        For i = 1 To nTipi
            combo.Items.Add(classiAcciaio(i))
        Next

        combo.SelectedIndex = index

    End Sub
    ''' <summary>
    ''' Riga di lst_typeConnettori -> tipo di connettore (stesso ordine di A0_caricaDatiConnettoreDaFile), e input relativi.
    ''' Agisce solo per la riga selezionata, perché DrawItem la chiama per ogni riga disegnata.
    ''' </summary>
    Public Sub selezioneTypeConnettori(ByVal index As Short)
        If index <> lst_typeConnettori.SelectedIndex Then Exit Sub
        ' An index outside 0 to 5 leaves TmpFerramenta as it was, but settaInput still runs.
        Select Case index
            Case 0
                TmpFerramenta = tipoFerramenta.ChiodoLiscio
            Case 1
                TmpFerramenta = tipoFerramenta.ChiodoAderenzaMigliorata
            Case 2
                TmpFerramenta = tipoFerramenta.vite
            Case 3
                TmpFerramenta = tipoFerramenta.PernoAcciaio
            Case 4
                TmpFerramenta = tipoFerramenta.Bullone
            Case 5
                TmpFerramenta = tipoFerramenta.Cambretta
        End Select
        ' The input controls are adjusted for the chosen fastener type.
        settaInput(Me, TmpFerramenta)
    End Sub
    ''' <summary>
    ''' Elenca in lst_soll le combinazioni scelte in FormSollecitazioni (come FormSollecitazioni.compilaSollecitazioni).
    ''' </summary>
    Public Sub compila_sollecitazioni()
        ' Five cells, one for each column added below.
        Dim vet(4) As String
        With lst_soll
            ' ListView.Clear removes both items and columns, so the columns added next are never
            ' duplicated on a repeat call.
            .Clear()
            .View = View.Details
            .GridLines = True
            .Columns.Add("combinazione", 300, HorizontalAlignment.Left)
            .Columns.Add("Nodo", 50, HorizontalAlignment.Left)
            .Columns.Add("N (daN)", 80, HorizontalAlignment.Left)
            .Columns.Add("M (daNm)", 80, HorizontalAlignment.Left)
            .Columns.Add("T (daN)", 80, HorizontalAlignment.Left)
        End With
        With GIUNTOglobale.SollecitazioniEsterneDaVerificare
            ' Combinations are numbered from 1; with zero combinations only the headers remain.
            For num As Short = 1 To .NumeroCombinazioni
                vet(0) = .SollecitazioniCombinazioni(num).descrizioneCombinazione
                vet(1) = .nodo
                ' Forces are multiplied by 0.1 and the moment by 0.0001, which matches stored
                ' values in N and N·mm. For example, 12500 becomes 1250 daN and 2500000 becomes
                ' 250 daNm. The "0 " format rounds to a whole number and adds a trailing space.
                vet(2) = Format(.SollecitazioniCombinazioni(num).SollNodo.SfNormale * 0.1, "0 ")
                vet(3) = Format(.SollecitazioniCombinazioni(num).SollNodo.Momento * 0.0001, "0 ")
                vet(4) = Format(.SollecitazioniCombinazioni(num).SollNodo.Taglio * 0.1, "0 ")
                ' Writes the five cells as one row, passing False.
                scrive_item_multi(lst_soll, vet, False)
            Next
        End With
    End Sub
End Class
