Partial Class FormJoint
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents Label236 As System.Windows.Forms.Label
    Friend WithEvents Label237 As System.Windows.Forms.Label
    Friend WithEvents TextBox60 As System.Windows.Forms.TextBox
    Friend WithEvents Label238 As System.Windows.Forms.Label
    Friend WithEvents TextBox61 As System.Windows.Forms.TextBox
    Friend WithEvents Label239 As System.Windows.Forms.Label
    Friend WithEvents TextBox62 As System.Windows.Forms.TextBox
    Friend WithEvents Label240 As System.Windows.Forms.Label
    Friend WithEvents TextBox63 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox64 As System.Windows.Forms.TextBox
    Friend WithEvents Label241 As System.Windows.Forms.Label
    Friend WithEvents Label242 As System.Windows.Forms.Label
    Friend WithEvents TextBox65 As System.Windows.Forms.TextBox
    Friend WithEvents Label243 As System.Windows.Forms.Label
    Friend WithEvents Label244 As System.Windows.Forms.Label
    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents Label245 As System.Windows.Forms.Label
    Friend WithEvents Label246 As System.Windows.Forms.Label
    Friend WithEvents TextBox67 As System.Windows.Forms.TextBox
    Friend WithEvents Label247 As System.Windows.Forms.Label
    Friend WithEvents Label248 As System.Windows.Forms.Label
    Friend WithEvents TextBox68 As System.Windows.Forms.TextBox
    Friend WithEvents Label249 As System.Windows.Forms.Label
    Friend WithEvents Label250 As System.Windows.Forms.Label
    Friend WithEvents Label251 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox69 As System.Windows.Forms.TextBox
    Friend WithEvents Label252 As System.Windows.Forms.Label
    Friend WithEvents Label253 As System.Windows.Forms.Label
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents btn_anteprima_0 As System.Windows.Forms.Button
    Friend WithEvents btn_salva_0 As System.Windows.Forms.Button
    Friend WithEvents btn_apri_0 As System.Windows.Forms.Button
    Friend WithEvents btn_cancella_0 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btn_help_0 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Iml_collegamenti As System.Windows.Forms.ImageList
    Friend WithEvents Iml_collegati As System.Windows.Forms.ImageList
    Friend WithEvents Iml_collegatiSel As System.Windows.Forms.ImageList
    Friend WithEvents Iml_collegamentiSel As System.Windows.Forms.ImageList
    Friend WithEvents cmb_clsCarico1 As System.Windows.Forms.ComboBox
    Friend WithEvents pbx_principale As System.Windows.Forms.PictureBox
    Friend WithEvents Tab_Ferramenta As System.Windows.Forms.TabControl
    Friend WithEvents VitiTFcorr As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TabSoll As System.Windows.Forms.TabControl
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents lg18 As System.Windows.Forms.Label
    Friend WithEvents lgm18 As System.Windows.Forms.Label
    Friend WithEvents txt_GTAGLIO As System.Windows.Forms.TextBox
    Friend WithEvents lg19 As System.Windows.Forms.Label
    Friend WithEvents lgm19 As System.Windows.Forms.Label
    Friend WithEvents txt_GSforzoNormale As System.Windows.Forms.TextBox
    Friend WithEvents lg20 As System.Windows.Forms.Label
    Friend WithEvents lgm20 As System.Windows.Forms.Label
    Friend WithEvents txt_GMomento As System.Windows.Forms.TextBox
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents lst_soll As System.Windows.Forms.ListView
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label272 As System.Windows.Forms.Label
    Friend WithEvents txt_neffG As System.Windows.Forms.Label
    Friend WithEvents Label268 As System.Windows.Forms.Label
    Friend WithEvents Tab_connessioniG As System.Windows.Forms.TabControl
    Friend WithEvents TabPage14 As System.Windows.Forms.TabPage

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ' Gli eventi dei controlli scattano già durante la costruzione: come in Form1_Load,
        ' Carica e inizializza restano alzati finché la maschera non è completa.
        Dim caricaPrima As Boolean = Carica
        Dim inizializzaPrima As Boolean = inizializza
        Carica = True
        inizializza = True
        Me.components = New System.ComponentModel.Container()
        Me.Label236 = New System.Windows.Forms.Label()
        Me.Label237 = New System.Windows.Forms.Label()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.Label238 = New System.Windows.Forms.Label()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.Label239 = New System.Windows.Forms.Label()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.Label240 = New System.Windows.Forms.Label()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.Label241 = New System.Windows.Forms.Label()
        Me.Label242 = New System.Windows.Forms.Label()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.Label243 = New System.Windows.Forms.Label()
        Me.Label244 = New System.Windows.Forms.Label()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.Label245 = New System.Windows.Forms.Label()
        Me.Label246 = New System.Windows.Forms.Label()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.Label247 = New System.Windows.Forms.Label()
        Me.Label248 = New System.Windows.Forms.Label()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.Label249 = New System.Windows.Forms.Label()
        Me.Label250 = New System.Windows.Forms.Label()
        Me.Label251 = New System.Windows.Forms.Label()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.Label252 = New System.Windows.Forms.Label()
        Me.Label253 = New System.Windows.Forms.Label()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.btn_anteprima_0 = New System.Windows.Forms.Button()
        Me.btn_salva_0 = New System.Windows.Forms.Button()
        Me.btn_apri_0 = New System.Windows.Forms.Button()
        Me.btn_cancella_0 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btn_help_0 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Iml_collegamenti = New System.Windows.Forms.ImageList(Me.components)
        Me.Iml_collegati = New System.Windows.Forms.ImageList(Me.components)
        Me.Iml_collegatiSel = New System.Windows.Forms.ImageList(Me.components)
        Me.Iml_collegamentiSel = New System.Windows.Forms.ImageList(Me.components)
        Me.cmb_clsCarico1 = New System.Windows.Forms.ComboBox()
        Me.pbx_principale = New System.Windows.Forms.PictureBox()
        Me.Tab_Ferramenta = New System.Windows.Forms.TabControl()
        Me.VitiTFcorr = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TabSoll = New System.Windows.Forms.TabControl()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.lg18 = New System.Windows.Forms.Label()
        Me.lgm18 = New System.Windows.Forms.Label()
        Me.txt_GTAGLIO = New System.Windows.Forms.TextBox()
        Me.lg19 = New System.Windows.Forms.Label()
        Me.lgm19 = New System.Windows.Forms.Label()
        Me.txt_GSforzoNormale = New System.Windows.Forms.TextBox()
        Me.lg20 = New System.Windows.Forms.Label()
        Me.lgm20 = New System.Windows.Forms.Label()
        Me.txt_GMomento = New System.Windows.Forms.TextBox()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.lst_soll = New System.Windows.Forms.ListView()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label272 = New System.Windows.Forms.Label()
        Me.txt_neffG = New System.Windows.Forms.Label()
        Me.Label268 = New System.Windows.Forms.Label()
        Me.Tab_connessioniG = New System.Windows.Forms.TabControl()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.lg14 = New System.Windows.Forms.Label()
        Me.txt_Gnc = New System.Windows.Forms.TextBox()
        Me.lbl_distBordoMinG = New System.Windows.Forms.Label()
        Me.lg16 = New System.Windows.Forms.Label()
        Me.lbl_distTestaMinG = New System.Windows.Forms.Label()
        Me.txt_Gdb = New System.Windows.Forms.TextBox()
        Me.txt_Gnf = New System.Windows.Forms.TextBox()
        Me.Label276 = New System.Windows.Forms.Label()
        Me.lg17 = New System.Windows.Forms.Label()
        Me.lg22 = New System.Windows.Forms.Label()
        Me.lbl_distPerpMinG = New System.Windows.Forms.Label()
        Me.lgm17 = New System.Windows.Forms.Label()
        Me.lbl_distParallMinG = New System.Windows.Forms.Label()
        Me.txt_Gdf = New System.Windows.Forms.TextBox()
        Me.txt_Gdt = New System.Windows.Forms.TextBox()
        Me.lg15 = New System.Windows.Forms.Label()
        Me.Label275 = New System.Windows.Forms.Label()
        Me.lgm15 = New System.Windows.Forms.Label()
        Me.lg21 = New System.Windows.Forms.Label()
        Me.txt_Gdc = New System.Windows.Forms.TextBox()
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.lbl_infoCollegamenti = New System.Windows.Forms.Label()
        Me.txt_G6dr = New System.Windows.Forms.TextBox()
        Me.txt_GKcritM1 = New System.Windows.Forms.TextBox()
        Me.txt_GKcritM = New System.Windows.Forms.TextBox()
        Me.txt_GKcritC1 = New System.Windows.Forms.TextBox()
        Me.txt_GKcritC = New System.Windows.Forms.TextBox()
        Me.txt_G2h = New System.Windows.Forms.TextBox()
        Me.txt_G1h = New System.Windows.Forms.TextBox()
        Me.txt_G2b = New System.Windows.Forms.TextBox()
        Me.txt_G4sf = New System.Windows.Forms.TextBox()
        Me.txt_G4ss = New System.Windows.Forms.TextBox()
        Me.txt_G3ha = New System.Windows.Forms.TextBox()
        Me.txt_G5l = New System.Windows.Forms.TextBox()
        Me.txt_G5d = New System.Windows.Forms.TextBox()
        Me.txt_G3sa = New System.Windows.Forms.TextBox()
        Me.txt_G1b = New System.Windows.Forms.TextBox()
        Me.lbl_G6m = New System.Windows.Forms.Label()
        Me.lbl_G6 = New System.Windows.Forms.Label()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.lbl_g2m = New System.Windows.Forms.Label()
        Me.lbl_G1x = New System.Windows.Forms.Label()
        Me.lbl_G4m = New System.Windows.Forms.Label()
        Me.lbl_G4 = New System.Windows.Forms.Label()
        Me.ltit2 = New System.Windows.Forms.Label()
        Me.ltit1 = New System.Windows.Forms.Label()
        Me.cmb_G3anima = New System.Windows.Forms.ComboBox()
        Me.rb_gperno = New System.Windows.Forms.RadioButton()
        Me.rb_Gbulloni = New System.Windows.Forms.RadioButton()
        Me.cmb_G5connettori = New System.Windows.Forms.ComboBox()
        Me.lbl_G5m = New System.Windows.Forms.Label()
        Me.lbl_G5 = New System.Windows.Forms.Label()
        Me.ltit3 = New System.Windows.Forms.Label()
        Me.cmb_G1Slegno = New System.Windows.Forms.ComboBox()
        Me.lbl_G3m = New System.Windows.Forms.Label()
        Me.lbl_G3 = New System.Windows.Forms.Label()
        Me.lbl_G1m = New System.Windows.Forms.Label()
        Me.lbl_G1 = New System.Windows.Forms.Label()
        Me.PnlBMFfondello = New System.Windows.Forms.Panel()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_BMFSchiodo = New System.Windows.Forms.ComboBox()
        Me.txt_BMFlChiodi_min = New System.Windows.Forms.Label()
        Me.txt_BMFdcChiodi_min = New System.Windows.Forms.Label()
        Me.txt_BMFnfChiodi_max = New System.Windows.Forms.Label()
        Me.txt_BMFdfChiodi_min = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txt_BMFncChiodi = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txt_BMFdcChiodi = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txt_BMFnfChiodi = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txt_BMFdfChiodi = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txt_BMFdChiodi = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.txt_BMFlChiodi = New System.Windows.Forms.TextBox()
        Me.ckb_BMFsfalsChiodi = New System.Windows.Forms.CheckBox()
        Me.ckb_BMFprefChiodi = New System.Windows.Forms.CheckBox()
        Me.lbl_fukchiodi = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.txt_BMFd1f_min = New System.Windows.Forms.Label()
        Me.txt_BMFlperni_min = New System.Windows.Forms.Label()
        Me.txt_BMFlperni_max = New System.Windows.Forms.Label()
        Me.txt_BMFdcPerni_min = New System.Windows.Forms.Label()
        Me.txt_BMFdfPerni_min = New System.Windows.Forms.Label()
        Me.txt_BMFnperni_max = New System.Windows.Forms.Label()
        Me.txt_BMFdfPerni_max = New System.Windows.Forms.Label()
        Me.Label271 = New System.Windows.Forms.Label()
        Me.chk_NaltroRitegno = New System.Windows.Forms.CheckBox()
        Me.lbl_Hscarpa = New System.Windows.Forms.Label()
        Me.txt_BMFang = New System.Windows.Forms.TextBox()
        Me.txt_BMFhs = New System.Windows.Forms.TextBox()
        Me.txt_BMFbs = New System.Windows.Forms.TextBox()
        Me.txt_BMFsf = New System.Windows.Forms.TextBox()
        Me.txt_BMFlperni = New System.Windows.Forms.TextBox()
        Me.txt_BMFSN = New System.Windows.Forms.TextBox()
        Me.txt_BMFtaglio = New System.Windows.Forms.TextBox()
        Me.txt_BMFdcPerni = New System.Windows.Forms.TextBox()
        Me.txt_BMFdfPerni = New System.Windows.Forms.TextBox()
        Me.txt_BMFnfPerni = New System.Windows.Forms.TextBox()
        Me.txt_BMFncPerni = New System.Windows.Forms.TextBox()
        Me.txt_BMFdperni = New System.Windows.Forms.TextBox()
        Me.txt_BMFd1f = New System.Windows.Forms.TextBox()
        Me.txt_BMFsa = New System.Windows.Forms.TextBox()
        Me.txt_BMFb = New System.Windows.Forms.TextBox()
        Me.Label198 = New System.Windows.Forms.Label()
        Me.Label200 = New System.Windows.Forms.Label()
        Me.Label201 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.lbl_fukPerni = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.cmb_BMFSperni = New System.Windows.Forms.ComboBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmb_BMFlegnoPrinc = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label355 = New System.Windows.Forms.Label()
        Me.lbl_massaPannUNI = New System.Windows.Forms.Label()
        Me.lbl_MassaPannello = New System.Windows.Forms.Label()
        Me.txt_MassaPannello = New System.Windows.Forms.TextBox()
        Me.txt_t1 = New System.Windows.Forms.TextBox()
        Me.txt_DC = New System.Windows.Forms.TextBox()
        Me.txt_NF = New System.Windows.Forms.TextBox()
        Me.txt_ang_1 = New System.Windows.Forms.TextBox()
        Me.txt_NC = New System.Windows.Forms.TextBox()
        Me.txt_t2 = New System.Windows.Forms.TextBox()
        Me.txt_DF = New System.Windows.Forms.TextBox()
        Me.txt_ang_2 = New System.Windows.Forms.TextBox()
        Me.cmb_tipoPannello = New System.Windows.Forms.ComboBox()
        Me.Label300 = New System.Windows.Forms.Label()
        Me.Label299 = New System.Windows.Forms.Label()
        Me.Label298 = New System.Windows.Forms.Label()
        Me.Label263 = New System.Windows.Forms.Label()
        Me.lbl_t1Min = New System.Windows.Forms.Label()
        Me.lbl_distParallMin = New System.Windows.Forms.Label()
        Me.lbl_distPerpMin = New System.Windows.Forms.Label()
        Me.lbl_t2Min = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_neff = New System.Windows.Forms.Label()
        Me.Tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lbl_LchiodoMin = New System.Windows.Forms.Label()
        Me.Label278 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Cbx_sfalsatoChiodo = New System.Windows.Forms.CheckBox()
        Me.cbx_preforoChiodo = New System.Windows.Forms.CheckBox()
        Me.cbx_estrChiodo = New System.Windows.Forms.CheckBox()
        Me.txt_estrChiodo = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label280 = New System.Windows.Forms.Label()
        Me.Label279 = New System.Windows.Forms.Label()
        Me.Label274 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.lbl_fukC = New System.Windows.Forms.Label()
        Me.cmb_Schiodo = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_dTestaChiodo = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_lChiodo = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_dChiodo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Pbx_cad = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label283 = New System.Windows.Forms.Label()
        Me.Label394 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_dfilettoVite = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label395 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label392 = New System.Windows.Forms.Label()
        Me.txt_dVite = New System.Windows.Forms.TextBox()
        Me.txt_lfilettoVite = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label393 = New System.Windows.Forms.Label()
        Me.txt_lVite = New System.Windows.Forms.TextBox()
        Me.Label390 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_EstrazioneVite = New System.Windows.Forms.TextBox()
        Me.txt_dTestaVite = New System.Windows.Forms.TextBox()
        Me.cbx_estrazioneVite = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_dnoccioloVite = New System.Windows.Forms.TextBox()
        Me.cmb_Sviti = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl_fukV = New System.Windows.Forms.Label()
        Me.Label391 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.cbx_preforoVite = New System.Windows.Forms.CheckBox()
        Me.Label285 = New System.Windows.Forms.Label()
        Me.cbx_sfalsatoVite = New System.Windows.Forms.CheckBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label264 = New System.Windows.Forms.Label()
        Me.lbl_LviteMin = New System.Windows.Forms.Label()
        Me.ckb_rondVite = New System.Windows.Forms.CheckBox()
        Me.lsb_catViti = New System.Windows.Forms.ListBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label290 = New System.Windows.Forms.Label()
        Me.Label291 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.lbl_fukP = New System.Windows.Forms.Label()
        Me.cmb_Sperni = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_lPerno = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_dPerno = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.lbl_drondMax = New System.Windows.Forms.Label()
        Me.Label296 = New System.Windows.Forms.Label()
        Me.cmb_contrastoBull = New System.Windows.Forms.ComboBox()
        Me.Label292 = New System.Windows.Forms.Label()
        Me.Label293 = New System.Windows.Forms.Label()
        Me.Label286 = New System.Windows.Forms.Label()
        Me.Label287 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.lbl_fukB = New System.Windows.Forms.Label()
        Me.cmb_Sbulloni = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_SPiaBull = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_dRondBull = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_lBull = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_dBull = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.cbx_angInfGraf = New System.Windows.Forms.CheckBox()
        Me.Label297 = New System.Windows.Forms.Label()
        Me.lbl_lungMinGraf = New System.Windows.Forms.Label()
        Me.Label294 = New System.Windows.Forms.Label()
        Me.Label295 = New System.Windows.Forms.Label()
        Me.Label267 = New System.Windows.Forms.Label()
        Me.txt_lGraff = New System.Windows.Forms.TextBox()
        Me.Label269 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.txt_dGraff = New System.Windows.Forms.TextBox()
        Me.Label202 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.lbl_fukG = New System.Windows.Forms.Label()
        Me.cmb_Sgraffe = New System.Windows.Forms.ComboBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.cmb_legno1 = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lbl_ang1 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lbl_ang1UNI = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lbl_t1UNI = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.lbl_t2 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lbl_t2UNI = New System.Windows.Forms.Label()
        Me.lbl_t1 = New System.Windows.Forms.Label()
        Me.lbl_ang2UNI = New System.Windows.Forms.Label()
        Me.lbl_ang2 = New System.Windows.Forms.Label()
        Me.lst_collegatiGiunto = New System.Windows.Forms.ListBox()
        Me.Img_collegatiGiunto = New System.Windows.Forms.ImageList(Me.components)
        Me.Img_collegatiGiuntoSel = New System.Windows.Forms.ImageList(Me.components)
        Me.ImgInDati = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_opzioni_0 = New System.Windows.Forms.Button()
        Me.Img_btn16 = New System.Windows.Forms.ImageList(Me.components)
        Me.pbx_cl = New System.Windows.Forms.PictureBox()
        Me.Angolari = New System.Windows.Forms.TabPage()
        Me.Label405 = New System.Windows.Forms.Label()
        Me.lst_Angolari_Anc1 = New System.Windows.Forms.ListBox()
        Me.txt_Angolari_BP = New System.Windows.Forms.TextBox()
        Me.cmb_Angolari_Legno = New System.Windows.Forms.ComboBox()
        Me.Label403 = New System.Windows.Forms.Label()
        Me.Label404 = New System.Windows.Forms.Label()
        Me.rdb_Angolari_NA2 = New System.Windows.Forms.RadioButton()
        Me.rdb_Angolari_NA1 = New System.Windows.Forms.RadioButton()
        Me.Label400 = New System.Windows.Forms.Label()
        Me.rdb_Angolari_DF1 = New System.Windows.Forms.RadioButton()
        Me.rdb_Angolari_DF2 = New System.Windows.Forms.RadioButton()
        Me.Label375 = New System.Windows.Forms.Label()
        Me.txt_Angolari_N = New System.Windows.Forms.TextBox()
        Me.Label376 = New System.Windows.Forms.Label()
        Me.txt_Angolari_T = New System.Windows.Forms.TextBox()
        Me.Label396 = New System.Windows.Forms.Label()
        Me.Label398 = New System.Windows.Forms.Label()
        Me.Label399 = New System.Windows.Forms.Label()
        Me.Label407 = New System.Windows.Forms.Label()
        Me.Label406 = New System.Windows.Forms.Label()
        Me.lst_Angolari_Anc2 = New System.Windows.Forms.ListBox()
        Me.lbl_fukAng2 = New System.Windows.Forms.Label()
        Me.lbl_fukAng1 = New System.Windows.Forms.Label()
        Me.lbl_errore = New System.Windows.Forms.TextBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.pbx_col2 = New System.Windows.Forms.PictureBox()
        Me.pbx_col1 = New System.Windows.Forms.PictureBox()
        Me.lbl_foriLato2 = New System.Windows.Forms.Label()
        Me.Label411 = New System.Windows.Forms.Label()
        Me.lbl_foriLato1 = New System.Windows.Forms.Label()
        Me.Label408 = New System.Windows.Forms.Label()
        Me.pbx_mini = New System.Windows.Forms.PictureBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.cmb_AziendaViti = New System.Windows.Forms.ComboBox()
        Me.txt_ang_3 = New System.Windows.Forms.TextBox()
        Me.lbl_ang3UNI = New System.Windows.Forms.Label()
        Me.lbl_ang3 = New System.Windows.Forms.Label()
        Me.Label414 = New System.Windows.Forms.Label()
        Me.cmb_TipoViti = New System.Windows.Forms.ComboBox()
        Me.Label412 = New System.Windows.Forms.Label()
        Me.Pbx_imgVite = New System.Windows.Forms.PictureBox()
        Me.lbl_tipoVite = New System.Windows.Forms.Label()
        Me.Label415 = New System.Windows.Forms.Label()
        Me.schede = New System.Windows.Forms.TabControl()
        Me.coll_0 = New System.Windows.Forms.TabPage()
        Me.coll_1 = New System.Windows.Forms.TabPage()
        Me.NewCollegati = New System.Windows.Forms.ImageList(Me.components)
        Me.new_connessioni = New System.Windows.Forms.ImageList(Me.components)
        Me.lst_matCollegati = New System.Windows.Forms.ListBox()
        Me.lst_typeConnettori = New System.Windows.Forms.ListBox()
        Me.Tab_graph = New System.Windows.Forms.TabControl()
        Me.T0 = New System.Windows.Forms.TabPage()
        Me.T1 = New System.Windows.Forms.TabPage()
        Me.T2 = New System.Windows.Forms.TabPage()
        Me.T3 = New System.Windows.Forms.TabPage()
        Me.lbl_nota = New System.Windows.Forms.Label()
        Me.Tab_ris = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage18 = New System.Windows.Forms.TabPage()
        Me.TabPage19 = New System.Windows.Forms.TabPage()
        Me.Label265 = New System.Windows.Forms.Label()
        Me.Label281 = New System.Windows.Forms.Label()
        Me.lbl_Rdv = New System.Windows.Forms.Label()
        Me.Label444 = New System.Windows.Forms.Label()
        Me.Label445 = New System.Windows.Forms.Label()
        Me.Label446 = New System.Windows.Forms.Label()
        Me.txt_Taglio = New System.Windows.Forms.TextBox()
        Me.Label447 = New System.Windows.Forms.Label()
        Me.cmb_legno2 = New System.Windows.Forms.ComboBox()
        Me.Label284 = New System.Windows.Forms.Label()
        Me.lbl_connettore = New System.Windows.Forms.Label()
        Me.lbl_commessione = New System.Windows.Forms.Label()
        Me.dgw_risultati = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbx_allerta = New System.Windows.Forms.ListBox()
        Me.dgw_RisSint = New System.Windows.Forms.DataGridView()
        Me.pnl_scheda0 = New System.Windows.Forms.Panel()
        Me.pbx_norma_ = New System.Windows.Forms.PictureBox()
        Me.cmb_norma_ = New System.Windows.Forms.ComboBox()
        Me.lbl_gammaMl = New System.Windows.Forms.Label()
        Me.lbl_gammaMa = New System.Windows.Forms.Label()
        Me.Lingue = New System.Windows.Forms.ImageList(Me.components)
        Me.Norme = New System.Windows.Forms.ImageList(Me.components)
        Me.pnl_scheda1 = New System.Windows.Forms.Panel()
        Me.Label306 = New System.Windows.Forms.Label()
        Me.Label305 = New System.Windows.Forms.Label()
        Me.Label304 = New System.Windows.Forms.Label()
        Me.Label303 = New System.Windows.Forms.Label()
        Me.Label289 = New System.Windows.Forms.Label()
        Me.Label266 = New System.Windows.Forms.Label()
        Me.Label262 = New System.Windows.Forms.Label()
        Me.Label261 = New System.Windows.Forms.Label()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.btn_esportaDXF_1 = New System.Windows.Forms.Button()
        Me.coll_2 = New System.Windows.Forms.TabPage()
        Me.coll_3 = New System.Windows.Forms.TabPage()
        Me.coll_4 = New System.Windows.Forms.TabPage()
        Me.Chk_BMFescludiFondello = New System.Windows.Forms.CheckBox()
        Me.pnl_scheda2 = New System.Windows.Forms.Panel()
        Me.NewCollegatiGiunto = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_Gconnessi = New System.Windows.Forms.Label()
        Me.lbl_G5x = New System.Windows.Forms.Label()
        Me.lbl_G4x = New System.Windows.Forms.Label()
        Me.lbl_G3x = New System.Windows.Forms.Label()
        Me.cmb_G2Slegno = New System.Windows.Forms.ComboBox()
        Me.lbl_G2x = New System.Windows.Forms.Label()
        Me.lbl_G2 = New System.Windows.Forms.Label()
        Me.Label345 = New System.Windows.Forms.Label()
        Me.Label344 = New System.Windows.Forms.Label()
        Me.Label343 = New System.Windows.Forms.Label()
        Me.Label342 = New System.Windows.Forms.Label()
        Me.pnl_scheda3 = New System.Windows.Forms.Panel()
        Me.txt_note = New System.Windows.Forms.TextBox()
        Me.Label302 = New System.Windows.Forms.Label()
        Me.txt_operatore = New System.Windows.Forms.TextBox()
        Me.Label333 = New System.Windows.Forms.Label()
        Me.txt_committente = New System.Windows.Forms.TextBox()
        Me.Label346 = New System.Windows.Forms.Label()
        Me.DTP_data = New System.Windows.Forms.DateTimePicker()
        Me.txt_elementoProgetto = New System.Windows.Forms.TextBox()
        Me.Label348 = New System.Windows.Forms.Label()
        Me.txt_indirizzoProgetto = New System.Windows.Forms.TextBox()
        Me.Label349 = New System.Windows.Forms.Label()
        Me.lbl_EMutente = New System.Windows.Forms.Label()
        Me.lbl_telutente = New System.Windows.Forms.Label()
        Me.lbl_indirizzoUtente = New System.Windows.Forms.Label()
        Me.lbl_utente = New System.Windows.Forms.Label()
        Me.Label350 = New System.Windows.Forms.Label()
        Me.lbl_EM = New System.Windows.Forms.Label()
        Me.lbl_tel = New System.Windows.Forms.Label()
        Me.lbl_ut = New System.Windows.Forms.Label()
        Me.txt_NomeProgetto = New System.Windows.Forms.TextBox()
        Me.Label351 = New System.Windows.Forms.Label()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.lst_matCollegatiCLONE = New System.Windows.Forms.ListBox()
        Me.lst_typeConnettoriCLONE = New System.Windows.Forms.ListBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.lst_collegatiGiuntoCLONE = New System.Windows.Forms.ListBox()
        Me.Label352 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label353 = New System.Windows.Forms.Label()
        Me.Label277 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label354 = New System.Windows.Forms.Label()
        Me.Label358 = New System.Windows.Forms.Label()
        Me.Label356 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.pnl_class1 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ1 = New System.Windows.Forms.ComboBox()
        Me.pnl_class2 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ2 = New System.Windows.Forms.ComboBox()
        Me.Label359 = New System.Windows.Forms.Label()
        Me.Label360 = New System.Windows.Forms.Label()
        Me.cmb_clsCarico2 = New System.Windows.Forms.ComboBox()
        Me.pnl_class3 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ3 = New System.Windows.Forms.ComboBox()
        Me.Label361 = New System.Windows.Forms.Label()
        Me.Label362 = New System.Windows.Forms.Label()
        Me.cmb_clsCarico3 = New System.Windows.Forms.ComboBox()
        Me.pnl_class4 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ4 = New System.Windows.Forms.ComboBox()
        Me.Label363 = New System.Windows.Forms.Label()
        Me.Label364 = New System.Windows.Forms.Label()
        Me.cmb_clsCarico4 = New System.Windows.Forms.ComboBox()
        Me.pnl_class0 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ0 = New System.Windows.Forms.ComboBox()
        Me.Label365 = New System.Windows.Forms.Label()
        Me.Label366 = New System.Windows.Forms.Label()
        Me.cmb_clsCarico0 = New System.Windows.Forms.ComboBox()
        Me.cmb_BMFlegnoSec = New System.Windows.Forms.ComboBox()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.cmb_GRlegnoMont = New System.Windows.Forms.ComboBox()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.cmb_GRconnettori = New System.Windows.Forms.ComboBox()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.Label195 = New System.Windows.Forms.Label()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.lbl_GRicor = New System.Windows.Forms.Label()
        Me.lbl_GRicorUNI = New System.Windows.Forms.Label()
        Me.Label199 = New System.Windows.Forms.Label()
        Me.lbl_GRnc1 = New System.Windows.Forms.Label()
        Me.lbl_GRnc2 = New System.Windows.Forms.Label()
        Me.lbl_GRnc3 = New System.Windows.Forms.Label()
        Me.lbl_GRnc4 = New System.Windows.Forms.Label()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.Label207 = New System.Windows.Forms.Label()
        Me.Label206 = New System.Windows.Forms.Label()
        Me.Label205 = New System.Windows.Forms.Label()
        Me.Label204 = New System.Windows.Forms.Label()
        Me.Label203 = New System.Windows.Forms.Label()
        Me.Label260 = New System.Windows.Forms.Label()
        Me.Label259 = New System.Windows.Forms.Label()
        Me.Label258 = New System.Windows.Forms.Label()
        Me.Label257 = New System.Windows.Forms.Label()
        Me.Label256 = New System.Windows.Forms.Label()
        Me.Label255 = New System.Windows.Forms.Label()
        Me.Label254 = New System.Windows.Forms.Label()
        Me.TXT_GRb1 = New System.Windows.Forms.TextBox()
        Me.TXT_GRb2 = New System.Windows.Forms.TextBox()
        Me.TXT_GRh1 = New System.Windows.Forms.TextBox()
        Me.TXT_GRh2 = New System.Windows.Forms.TextBox()
        Me.TXT_GRa1 = New System.Windows.Forms.TextBox()
        Me.TXT_GRa2 = New System.Windows.Forms.TextBox()
        Me.TXT_GRkcritc1 = New System.Windows.Forms.TextBox()
        Me.TXT_GRkcritc2 = New System.Windows.Forms.TextBox()
        Me.TXT_GRkcritm1 = New System.Windows.Forms.TextBox()
        Me.TXT_GRkcritm2 = New System.Windows.Forms.TextBox()
        Me.txt_GRdC = New System.Windows.Forms.TextBox()
        Me.txt_GRlc = New System.Windows.Forms.TextBox()
        Me.txt_GRrmax = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.txt_GRicor = New System.Windows.Forms.TextBox()
        Me.txt_GRnc3 = New System.Windows.Forms.TextBox()
        Me.txt_GRnc2 = New System.Windows.Forms.TextBox()
        Me.txt_GRnc1 = New System.Windows.Forms.TextBox()
        Me.txt_GRnc4 = New System.Windows.Forms.TextBox()
        Me.TXT_GRTp = New System.Windows.Forms.TextBox()
        Me.TXT_GRNp = New System.Windows.Forms.TextBox()
        Me.TXT_GRTt = New System.Windows.Forms.TextBox()
        Me.TXT_GRNt = New System.Windows.Forms.TextBox()
        Me.txt_GRMt = New System.Windows.Forms.TextBox()
        Me.txt_GRMp = New System.Windows.Forms.TextBox()
        Me.Label273 = New System.Windows.Forms.Label()
        Me.pnl_scheda4 = New System.Windows.Forms.Panel()
        Me.cmb_GRlegnoFald = New System.Windows.Forms.ComboBox()
        Me.pnl_comandi = New System.Windows.Forms.Panel()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.VPL_1 = New devDept.Eyeshot.ViewportLayoutEx()
        Me.Chk_3D = New System.Windows.Forms.CheckBox()
        Me.Label367 = New System.Windows.Forms.Label()
        Me.Label288 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.pbx_Gico = New System.Windows.Forms.PictureBox()
        Me.pnl_class5 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ5 = New System.Windows.Forms.ComboBox()
        Me.Label368 = New System.Windows.Forms.Label()
        Me.Label369 = New System.Windows.Forms.Label()
        Me.cmb_clsCarico5 = New System.Windows.Forms.ComboBox()
        Me.Label318 = New System.Windows.Forms.Label()
        Me.Label370 = New System.Windows.Forms.Label()
        Me.cmb_Angolari_Ang = New System.Windows.Forms.ComboBox()
        Me.pbx_AngolariL1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.pbx_AngolariL2 = New System.Windows.Forms.PictureBox()
        Me.txt_P1_My = New System.Windows.Forms.TextBox()
        Me.txt_P1_N = New System.Windows.Forms.TextBox()
        Me.txt_P1_Ty = New System.Windows.Forms.TextBox()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.Label270 = New System.Windows.Forms.Label()
        Me.Label307 = New System.Windows.Forms.Label()
        Me.Label308 = New System.Windows.Forms.Label()
        Me.Label309 = New System.Windows.Forms.Label()
        Me.Label310 = New System.Windows.Forms.Label()
        Me.Label311 = New System.Windows.Forms.Label()
        Me.txt_P1_Mx = New System.Windows.Forms.TextBox()
        Me.Label312 = New System.Windows.Forms.Label()
        Me.Label313 = New System.Windows.Forms.Label()
        Me.Label314 = New System.Windows.Forms.Label()
        Me.Label317 = New System.Windows.Forms.Label()
        Me.txt_P1_hp = New System.Windows.Forms.TextBox()
        Me.txt_P1_bp = New System.Windows.Forms.TextBox()
        Me.Label319 = New System.Windows.Forms.Label()
        Me.Label321 = New System.Windows.Forms.Label()
        Me.Label328 = New System.Windows.Forms.Label()
        Me.Label371 = New System.Windows.Forms.Label()
        Me.Label372 = New System.Windows.Forms.Label()
        Me.Label373 = New System.Windows.Forms.Label()
        Me.Label374 = New System.Windows.Forms.Label()
        Me.Label377 = New System.Windows.Forms.Label()
        Me.txt_P1_ncolonne = New System.Windows.Forms.TextBox()
        Me.Label378 = New System.Windows.Forms.Label()
        Me.Label379 = New System.Windows.Forms.Label()
        Me.txt_P1_distBordo = New System.Windows.Forms.TextBox()
        Me.txt_P1_nfile = New System.Windows.Forms.TextBox()
        Me.Label380 = New System.Windows.Forms.Label()
        Me.Label381 = New System.Windows.Forms.Label()
        Me.Label382 = New System.Windows.Forms.Label()
        Me.Label383 = New System.Windows.Forms.Label()
        Me.txt_P1_ifile = New System.Windows.Forms.TextBox()
        Me.txt_P1_distTesta = New System.Windows.Forms.TextBox()
        Me.Label384 = New System.Windows.Forms.Label()
        Me.Label385 = New System.Windows.Forms.Label()
        Me.Label386 = New System.Windows.Forms.Label()
        Me.Label387 = New System.Windows.Forms.Label()
        Me.txt_P1_icolonne = New System.Windows.Forms.TextBox()
        Me.pnl_scheda5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rdb_P1_tipoConn1 = New System.Windows.Forms.RadioButton()
        Me.rdb_P1_tipoConn0 = New System.Windows.Forms.RadioButton()
        Me.Label388 = New System.Windows.Forms.Label()
        Me.txt_P1_Drond = New System.Windows.Forms.TextBox()
        Me.Label389 = New System.Windows.Forms.Label()
        Me.Label397 = New System.Windows.Forms.Label()
        Me.txt_P1_profIncasso = New System.Windows.Forms.TextBox()
        Me.txt_P1_db = New System.Windows.Forms.TextBox()
        Me.cmb_P1_acciaioBulloni = New System.Windows.Forms.ComboBox()
        Me.Label401 = New System.Windows.Forms.Label()
        Me.Label402 = New System.Windows.Forms.Label()
        Me.Img_PiedePil = New System.Windows.Forms.ImageList(Me.components)
        Me.cmb_P1_legno = New System.Windows.Forms.ComboBox()
        Me.txt_P1_lp = New System.Windows.Forms.TextBox()
        Me.cmb_P1_acciaioPerni = New System.Windows.Forms.ComboBox()
        Me.Label450 = New System.Windows.Forms.Label()
        Me.Label451 = New System.Windows.Forms.Label()
        Me.Label449 = New System.Windows.Forms.Label()
        Me.Label410 = New System.Windows.Forms.Label()
        Me.Label413 = New System.Windows.Forms.Label()
        Me.txt_P1_sf = New System.Windows.Forms.TextBox()
        Me.txt_P1_ss = New System.Windows.Forms.TextBox()
        Me.txt_P1_ht = New System.Windows.Forms.TextBox()
        Me.txt_P1_bt = New System.Windows.Forms.TextBox()
        Me.Label416 = New System.Windows.Forms.Label()
        Me.Label431 = New System.Windows.Forms.Label()
        Me.Label443 = New System.Windows.Forms.Label()
        Me.Label448 = New System.Windows.Forms.Label()
        Me.cmb_P1_acciaioScarpa = New System.Windows.Forms.ComboBox()
        Me.txt_P1_nBulloni = New System.Windows.Forms.TextBox()
        Me.Label452 = New System.Windows.Forms.Label()
        Me.Label316 = New System.Windows.Forms.Label()
        Me.txt_P1_Kcm = New System.Windows.Forms.TextBox()
        Me.txt_P1_Kcc = New System.Windows.Forms.TextBox()
        Me.Label454 = New System.Windows.Forms.Label()
        Me.Label455 = New System.Windows.Forms.Label()
        Me.Label453 = New System.Windows.Forms.Label()
        Me.Label315 = New System.Windows.Forms.Label()
        Me.txt_P1_dp = New System.Windows.Forms.TextBox()
        Me.coll_5 = New System.Windows.Forms.TabPage()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label470 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr13 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr12 = New System.Windows.Forms.Label()
        Me.Label471 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorrLunghMin = New System.Windows.Forms.TextBox()
        Me.lbl_vitiTFcorr9 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr8 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrNPerLato = New System.Windows.Forms.TextBox()
        Me.lbl_vitiTFcorr7 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr3 = New System.Windows.Forms.Label()
        Me.Label472 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr5 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrAngoloSec1 = New System.Windows.Forms.TextBox()
        Me.cmb_vitiTFcorrLegnoSec = New System.Windows.Forms.ComboBox()
        Me.Label473 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrAltezzaSec = New System.Windows.Forms.TextBox()
        Me.Label474 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrBaseSec = New System.Windows.Forms.TextBox()
        Me.lbl_vitiTFcorr4 = New System.Windows.Forms.Label()
        Me.Label475 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrAltezzaPrinc = New System.Windows.Forms.TextBox()
        Me.txt_vitiTFcorrBasePrinc = New System.Windows.Forms.TextBox()
        Me.Label476 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr2 = New System.Windows.Forms.Label()
        Me.cmb_vitiTFcorrLegnoPrinc = New System.Windows.Forms.ComboBox()
        Me.txt_vitiTFcorrTaglio = New System.Windows.Forms.TextBox()
        Me.lbl_vitiTFcorr1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_1 = New System.Windows.Forms.ToolStripButton()
        Me.btn_2 = New System.Windows.Forms.ToolStripButton()
        Me.Txt_BMFcommentoAncoraggioFondello = New System.Windows.Forms.TextBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.crn_1 = New System.Windows.Forms.ToolStripButton()
        Me.crn_2 = New System.Windows.Forms.ToolStripButton()
        Me.Tabcls = New System.Windows.Forms.TabControl()
        Me.Tpcls0 = New System.Windows.Forms.TabPage()
        Me.Tpcls1 = New System.Windows.Forms.TabPage()
        Me.Tpcls2 = New System.Windows.Forms.TabPage()
        Me.Tpcls3 = New System.Windows.Forms.TabPage()
        Me.Tpcls4 = New System.Windows.Forms.TabPage()
        Me.Tpcls5 = New System.Windows.Forms.TabPage()
        Me.Tpcls6 = New System.Windows.Forms.TabPage()
        Me.TabPan = New System.Windows.Forms.TabControl()
        Me.Tbpnl0 = New System.Windows.Forms.TabPage()
        Me.Tbpnl1 = New System.Windows.Forms.TabPage()
        Me.Tbpnl2 = New System.Windows.Forms.TabPage()
        Me.Tbpnl3 = New System.Windows.Forms.TabPage()
        Me.Tbpnl4 = New System.Windows.Forms.TabPage()
        Me.Tbpnl5 = New System.Windows.Forms.TabPage()
        Me.Tbpnl6 = New System.Windows.Forms.TabPage()
        Me.coll_6 = New System.Windows.Forms.TabPage()
        Me.toolGG = New System.Windows.Forms.ToolStrip()
        Me.TL_GG1 = New System.Windows.Forms.ToolStripButton()
        Me.TL_GG2 = New System.Windows.Forms.ToolStripButton()
        Me.pnl_scheda6 = New System.Windows.Forms.Panel()
        Me.lbl_WSlame = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rdb_WSpiastraTP2 = New System.Windows.Forms.RadioButton()
        Me.img_tipiPiastra = New System.Windows.Forms.ImageList(Me.components)
        Me.rdb_WSpiastraTP1 = New System.Windows.Forms.RadioButton()
        Me.txt_WS_a3t = New System.Windows.Forms.TextBox()
        Me.lbl_WSbordo = New System.Windows.Forms.Label()
        Me.lbl_WS_a2Xt = New System.Windows.Forms.Label()
        Me.lbl_WS_a1Xt = New System.Windows.Forms.Label()
        Me.txt_WS_na2t = New System.Windows.Forms.TextBox()
        Me.txt_WS_na1t = New System.Windows.Forms.TextBox()
        Me.lbl_WS_a3a4UNIt = New System.Windows.Forms.Label()
        Me.lbl_WS_a3a4t = New System.Windows.Forms.Label()
        Me.lbl_WS_a2UNIt = New System.Windows.Forms.Label()
        Me.txt_WS_a2t = New System.Windows.Forms.TextBox()
        Me.lbl_WS_a2t = New System.Windows.Forms.Label()
        Me.lbl_WS_a1UNIt = New System.Windows.Forms.Label()
        Me.txt_WS_a1t = New System.Windows.Forms.TextBox()
        Me.lbl_WS_a1t = New System.Windows.Forms.Label()
        Me.txt_WS_a3m = New System.Windows.Forms.TextBox()
        Me.lbl_WSlembi = New System.Windows.Forms.Label()
        Me.lbl_WS_TUNI = New System.Windows.Forms.Label()
        Me.txt_WS_T = New System.Windows.Forms.TextBox()
        Me.lbl_WS_T = New System.Windows.Forms.Label()
        Me.lbl_WS_MUNI = New System.Windows.Forms.Label()
        Me.txt_WS_M = New System.Windows.Forms.TextBox()
        Me.lbl_WS_M = New System.Windows.Forms.Label()
        Me.cmb_WS_acciaioLame = New System.Windows.Forms.ComboBox()
        Me.cmb_WS_noLame = New System.Windows.Forms.ComboBox()
        Me.lbl_WS_noxspX = New System.Windows.Forms.Label()
        Me.txt_WS_spLame = New System.Windows.Forms.TextBox()
        Me.lbl_WS_noxspUNI = New System.Windows.Forms.Label()
        Me.lbl_WS_noxsp = New System.Windows.Forms.Label()
        Me.lbl_WS_a2Xm = New System.Windows.Forms.Label()
        Me.lbl_WS_a1Xm = New System.Windows.Forms.Label()
        Me.txt_WS_na2m = New System.Windows.Forms.TextBox()
        Me.txt_WS_na1m = New System.Windows.Forms.TextBox()
        Me.lbl_WS_a3a4UNIm = New System.Windows.Forms.Label()
        Me.txt_WS_a4m = New System.Windows.Forms.TextBox()
        Me.lbl_WS_a3 = New System.Windows.Forms.Label()
        Me.lbl_WS_a2UNIm = New System.Windows.Forms.Label()
        Me.txt_WS_a2m = New System.Windows.Forms.TextBox()
        Me.lbl_WS_a2m = New System.Windows.Forms.Label()
        Me.lbl_WS_a1UNIm = New System.Windows.Forms.Label()
        Me.txt_WS_a1m = New System.Windows.Forms.TextBox()
        Me.lbl_WS_a1m = New System.Windows.Forms.Label()
        Me.lbl_WS_tipo = New System.Windows.Forms.Label()
        Me.lbl_WS_alfaNUNI = New System.Windows.Forms.Label()
        Me.lbl_WS_alfaN = New System.Windows.Forms.Label()
        Me.txt_WS_alfaN = New System.Windows.Forms.TextBox()
        Me.lbl_WS_bxhX = New System.Windows.Forms.Label()
        Me.txt_WS_altezza = New System.Windows.Forms.TextBox()
        Me.txt_WS_base = New System.Windows.Forms.TextBox()
        Me.lbl_WS_bxhUNI = New System.Windows.Forms.Label()
        Me.lbl_WS_bxh = New System.Windows.Forms.Label()
        Me.lbl_WS_NUNI = New System.Windows.Forms.Label()
        Me.txt_WS_N = New System.Windows.Forms.TextBox()
        Me.lbl_WS_N = New System.Windows.Forms.Label()
        Me.cmb_WS_legno = New System.Windows.Forms.ComboBox()
        Me.lbl_WS_tipoX = New System.Windows.Forms.Label()
        Me.txt_WS_Lperni = New System.Windows.Forms.TextBox()
        Me.txt_WS_dPerno = New System.Windows.Forms.TextBox()
        Me.lbl_WS_tipoUNI = New System.Windows.Forms.Label()
        Me.cmb_WS_acciaioConnettori = New System.Windows.Forms.ComboBox()
        Me.pnl_class6 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ6 = New System.Windows.Forms.ComboBox()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.cmb_clsCarico6 = New System.Windows.Forms.ComboBox()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.cmb_intestazioni = New System.Windows.Forms.ComboBox()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.Label323 = New System.Windows.Forms.Label()
        Me.txt_BMFdccChiodi_min = New System.Windows.Forms.Label()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.Label322 = New System.Windows.Forms.Label()
        Me.txt_BMFdccChiodi = New System.Windows.Forms.TextBox()
        Me.VPprint = New devDept.Eyeshot.ViewportLayoutEx()
        Me.btn_3D = New System.Windows.Forms.Button()
        Me.pnl_menu = New System.Windows.Forms.Panel()
        Me.rdb_menu6 = New System.Windows.Forms.RadioButton()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.rdb_menu5 = New System.Windows.Forms.RadioButton()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.rdb_menu4 = New System.Windows.Forms.RadioButton()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.rdb_menu3 = New System.Windows.Forms.RadioButton()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.rdb_menu2 = New System.Windows.Forms.RadioButton()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.rdb_menu1 = New System.Windows.Forms.RadioButton()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.rdb_menu0 = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdb_menu7 = New System.Windows.Forms.RadioButton()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.lbl_menu_Text = New System.Windows.Forms.Label()
        Me.Iml_menuPrincipale = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_menu_img = New System.Windows.Forms.Label()
        Me.lbl_menu_V = New System.Windows.Forms.Label()
        Me.Iml_apriList = New System.Windows.Forms.ImageList(Me.components)
        Me.pnl_schede = New System.Windows.Forms.Panel()
        Me.Label325 = New System.Windows.Forms.Label()
        Me.Label324 = New System.Windows.Forms.Label()
        Me.chk_reportDstG = New System.Windows.Forms.CheckBox()
        Me.segnaposto = New System.Windows.Forms.Label()
        Me.btn_helpDist = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_salvaCome = New System.Windows.Forms.Button()
        Me.lbl_WS_a4 = New System.Windows.Forms.Label()
        Me.pnl_scheda7 = New System.Windows.Forms.Panel()
        Me.Tbpnl7 = New System.Windows.Forms.TabPage()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.chk_WS_Ncontatto = New System.Windows.Forms.CheckBox()
        Me.lbl_allert = New System.Windows.Forms.Label()
        Me.Label301 = New System.Windows.Forms.Label()
        Me.Label320 = New System.Windows.Forms.Label()
        Me.Label326 = New System.Windows.Forms.Label()
        Me.cmb_CR_legnoSec = New System.Windows.Forms.ComboBox()
        Me.Label327 = New System.Windows.Forms.Label()
        Me.txt_CR_hs = New System.Windows.Forms.TextBox()
        Me.txt_CR_bs = New System.Windows.Forms.TextBox()
        Me.Label329 = New System.Windows.Forms.Label()
        Me.Label330 = New System.Windows.Forms.Label()
        Me.txt_CR_hp = New System.Windows.Forms.TextBox()
        Me.txt_CR_bp = New System.Windows.Forms.TextBox()
        Me.Label331 = New System.Windows.Forms.Label()
        Me.cmb_CR_legnoPrinc = New System.Windows.Forms.ComboBox()
        Me.txt_CR_Taglio = New System.Windows.Forms.TextBox()
        Me.Label332 = New System.Windows.Forms.Label()
        Me.Label418 = New System.Windows.Forms.Label()
        Me.Label417 = New System.Windows.Forms.Label()
        Me.pbx_CR = New System.Windows.Forms.PictureBox()
        Me.lbl_CRalfaUNI = New System.Windows.Forms.Label()
        Me.lbl_CR_alfa = New System.Windows.Forms.Label()
        Me.txt_CR_alfa = New System.Windows.Forms.TextBox()
        Me.Label340 = New System.Windows.Forms.Label()
        Me.txt_CR_sp = New System.Windows.Forms.TextBox()
        Me.Label341 = New System.Windows.Forms.Label()
        Me.Label338 = New System.Windows.Forms.Label()
        Me.txt_CR_z = New System.Windows.Forms.TextBox()
        Me.Label339 = New System.Windows.Forms.Label()
        Me.lbl_CR_betaUNI = New System.Windows.Forms.Label()
        Me.Label334 = New System.Windows.Forms.Label()
        Me.lbl_CR_beta = New System.Windows.Forms.Label()
        Me.txt_CR_beta = New System.Windows.Forms.TextBox()
        Me.txt_CR_bc1 = New System.Windows.Forms.TextBox()
        Me.Label335 = New System.Windows.Forms.Label()
        Me.Tpcls7 = New System.Windows.Forms.TabPage()
        Me.pnl_class7 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ7 = New System.Windows.Forms.ComboBox()
        Me.Label419 = New System.Windows.Forms.Label()
        Me.Label420 = New System.Windows.Forms.Label()
        Me.cmb_clsCarico7 = New System.Windows.Forms.ComboBox()
        Me.TabLegno = New System.Windows.Forms.TabControl()
        Me.codaRondine = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.coll_7 = New System.Windows.Forms.TabPage()
        Me.rdb_CRcoda = New System.Windows.Forms.RadioButton()
        Me.Label422 = New System.Windows.Forms.Label()
        Me.Label421 = New System.Windows.Forms.Label()
        Me.PictureBox18 = New System.Windows.Forms.PictureBox()
        Me.rdb_CR_2lati = New System.Windows.Forms.RadioButton()
        Me.codeRondine = New System.Windows.Forms.ImageList(Me.components)
        Me.rdb_CR_1lato = New System.Windows.Forms.RadioButton()
        Me.Label423 = New System.Windows.Forms.Label()
        Me.Label424 = New System.Windows.Forms.Label()
        Me.txt_CR_pend = New System.Windows.Forms.TextBox()
        Me.Label430 = New System.Windows.Forms.Label()
        Me.txt_CR_hcT = New System.Windows.Forms.TextBox()
        Me.Label432 = New System.Windows.Forms.Label()
        Me.Label428 = New System.Windows.Forms.Label()
        Me.txt_CR_bminT = New System.Windows.Forms.TextBox()
        Me.Label429 = New System.Windows.Forms.Label()
        Me.Label427 = New System.Windows.Forms.Label()
        Me.txt_CR_bmaxT = New System.Windows.Forms.TextBox()
        Me.Label426 = New System.Windows.Forms.Label()
        Me.Label425 = New System.Windows.Forms.Label()
        Me.pnl_CR_coda = New System.Windows.Forms.Panel()
        Me.rdb_CR_soloCur = New System.Windows.Forms.RadioButton()
        Me.rdb_CR_tutto = New System.Windows.Forms.RadioButton()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.rdb_CRtenone = New System.Windows.Forms.RadioButton()
        Me.pnl_CR_tenone = New System.Windows.Forms.Panel()
        Me.rdb_CR_tenRet = New System.Windows.Forms.RadioButton()
        Me.rdb_CR_tenCur = New System.Windows.Forms.RadioButton()
        Me.pnl_scheda8 = New System.Windows.Forms.Panel()
        Me.Label336 = New System.Windows.Forms.Label()
        Me.Label337 = New System.Windows.Forms.Label()
        Me.txt_pareteL = New System.Windows.Forms.TextBox()
        Me.Label357 = New System.Windows.Forms.Label()
        Me.Label433 = New System.Windows.Forms.Label()
        Me.txt_pareteH = New System.Windows.Forms.TextBox()
        Me.Label435 = New System.Windows.Forms.Label()
        Me.Label436 = New System.Windows.Forms.Label()
        Me.rdb_pareteCL = New System.Windows.Forms.RadioButton()
        Me.rdb_paretePF = New System.Windows.Forms.RadioButton()
        Me.Label437 = New System.Windows.Forms.Label()
        Me.txt_PareteFv3_SLV = New System.Windows.Forms.TextBox()
        Me.Label438 = New System.Windows.Forms.Label()
        Me.txt_PareteFv2_SLV = New System.Windows.Forms.TextBox()
        Me.txt_PareteFv1_SLV = New System.Windows.Forms.TextBox()
        Me.Label439 = New System.Windows.Forms.Label()
        Me.Label440 = New System.Windows.Forms.Label()
        Me.txt_PareteFo1 = New System.Windows.Forms.TextBox()
        Me.Label441 = New System.Windows.Forms.Label()
        Me.Label442 = New System.Windows.Forms.Label()
        Me.pnl_paretiPF = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.txt_pareteBmontanteTelaio = New System.Windows.Forms.TextBox()
        Me.txt_pareteImontanti = New System.Windows.Forms.TextBox()
        Me.Label479 = New System.Windows.Forms.Label()
        Me.Label480 = New System.Windows.Forms.Label()
        Me.Label481 = New System.Windows.Forms.Label()
        Me.Label482 = New System.Windows.Forms.Label()
        Me.txt_pareteHPannello = New System.Windows.Forms.TextBox()
        Me.Label483 = New System.Windows.Forms.Label()
        Me.Label484 = New System.Windows.Forms.Label()
        Me.txt_pareteBasePannello = New System.Windows.Forms.TextBox()
        Me.Label485 = New System.Windows.Forms.Label()
        Me.Label486 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.rdb_pareteSingolo = New System.Windows.Forms.RadioButton()
        Me.rdb_pareteDoppio = New System.Windows.Forms.RadioButton()
        Me.txt_ParetePannelloSP = New System.Windows.Forms.TextBox()
        Me.Label490 = New System.Windows.Forms.Label()
        Me.Label492 = New System.Windows.Forms.Label()
        Me.Label493 = New System.Windows.Forms.Label()
        Me.Label494 = New System.Windows.Forms.Label()
        Me.Label495 = New System.Windows.Forms.Label()
        Me.cmb_PareteLegno = New System.Windows.Forms.ComboBox()
        Me.Label496 = New System.Windows.Forms.Label()
        Me.txt_pareteLconPann = New System.Windows.Forms.TextBox()
        Me.Label497 = New System.Windows.Forms.Label()
        Me.txt_pareteDconPann = New System.Windows.Forms.TextBox()
        Me.rdb_PareteGraffa30 = New System.Windows.Forms.RadioButton()
        Me.Label498 = New System.Windows.Forms.Label()
        Me.Label499 = New System.Windows.Forms.Label()
        Me.cmb_ParetiAcciaioConn = New System.Windows.Forms.ComboBox()
        Me.cmb_ParetePannello = New System.Windows.Forms.ComboBox()
        Me.txt_ParetePannelloRK = New System.Windows.Forms.TextBox()
        Me.Label500 = New System.Windows.Forms.Label()
        Me.Label501 = New System.Windows.Forms.Label()
        Me.Label502 = New System.Windows.Forms.Label()
        Me.Label503 = New System.Windows.Forms.Label()
        Me.txt_PareteIconnettori = New System.Windows.Forms.TextBox()
        Me.Label504 = New System.Windows.Forms.Label()
        Me.Label505 = New System.Windows.Forms.Label()
        Me.rdb_PareteGraffa = New System.Windows.Forms.RadioButton()
        Me.rdb_PareteChiodi = New System.Windows.Forms.RadioButton()
        Me.Label478 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Tbpnl8 = New System.Windows.Forms.TabPage()
        Me.Label282 = New System.Windows.Forms.Label()
        Me.Label508 = New System.Windows.Forms.Label()
        Me.Label510 = New System.Windows.Forms.Label()
        Me.ckb_Connessioni_controllato = New System.Windows.Forms.CheckBox()
        Me.Label532 = New System.Windows.Forms.Label()
        Me.txt_pareteHcordoloTelaio = New System.Windows.Forms.TextBox()
        Me.Label533 = New System.Windows.Forms.Label()
        Me.Label534 = New System.Windows.Forms.Label()
        Me.Label536 = New System.Windows.Forms.Label()
        Me.Label531 = New System.Windows.Forms.Label()
        Me.txt_pareteHdormienteTelaio = New System.Windows.Forms.TextBox()
        Me.Label527 = New System.Windows.Forms.Label()
        Me.Label528 = New System.Windows.Forms.Label()
        Me.Label529 = New System.Windows.Forms.Label()
        Me.Label530 = New System.Windows.Forms.Label()
        Me.txt_pareteHmontanteTelaio = New System.Windows.Forms.TextBox()
        Me.Label526 = New System.Windows.Forms.Label()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.cmb_pareteCAR3_SLV = New System.Windows.Forms.ComboBox()
        Me.cmb_pareteCAR2_SLV = New System.Windows.Forms.ComboBox()
        Me.Label521 = New System.Windows.Forms.Label()
        Me.Label522 = New System.Windows.Forms.Label()
        Me.Label523 = New System.Windows.Forms.Label()
        Me.Label524 = New System.Windows.Forms.Label()
        Me.Label537 = New System.Windows.Forms.Label()
        Me.txt_PareteFo2 = New System.Windows.Forms.TextBox()
        Me.txt_PareteFv3_V = New System.Windows.Forms.TextBox()
        Me.Label538 = New System.Windows.Forms.Label()
        Me.cmb_pareteCAR3_V = New System.Windows.Forms.ComboBox()
        Me.Label539 = New System.Windows.Forms.Label()
        Me.cmb_pareteCAR2_V = New System.Windows.Forms.ComboBox()
        Me.txt_PareteFv1_V = New System.Windows.Forms.TextBox()
        Me.Label540 = New System.Windows.Forms.Label()
        Me.txt_PareteFv2_V = New System.Windows.Forms.TextBox()
        Me.Tpcls8 = New System.Windows.Forms.TabPage()
        Me.pnl_class8 = New System.Windows.Forms.Panel()
        Me.cmb_classeServ8 = New System.Windows.Forms.ComboBox()
        Me.Label541 = New System.Windows.Forms.Label()
        Me.rdb_menu8 = New System.Windows.Forms.RadioButton()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.coll_8 = New System.Windows.Forms.TabPage()
        Me.Label543 = New System.Windows.Forms.Label()
        Me.Label487 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.rdb_T1 = New System.Windows.Forms.RadioButton()
        Me.Label488 = New System.Windows.Forms.Label()
        Me.Label489 = New System.Windows.Forms.Label()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.PictureBox23 = New System.Windows.Forms.PictureBox()
        Me.Tab_pareteTerra = New System.Windows.Forms.TabControl()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.TabPage16 = New System.Windows.Forms.TabPage()
        Me.rdb_T3 = New System.Windows.Forms.RadioButton()
        Me.Label514 = New System.Windows.Forms.Label()
        Me.lbl_T3 = New System.Windows.Forms.Label()
        Me.rdb_T2 = New System.Windows.Forms.RadioButton()
        Me.Label512 = New System.Windows.Forms.Label()
        Me.Label513 = New System.Windows.Forms.Label()
        Me.TabPareti_ancorPiano = New System.Windows.Forms.TabControl()
        Me.terra = New System.Windows.Forms.TabPage()
        Me.piano = New System.Windows.Forms.TabPage()
        Me.Label515 = New System.Windows.Forms.Label()
        Me.Label516 = New System.Windows.Forms.Label()
        Me.rdb_T1_1 = New System.Windows.Forms.RadioButton()
        Me.Label517 = New System.Windows.Forms.Label()
        Me.Label518 = New System.Windows.Forms.Label()
        Me.rdb_T2_1 = New System.Windows.Forms.RadioButton()
        Me.Tab_paretePiano = New System.Windows.Forms.TabControl()
        Me.TabPage17 = New System.Windows.Forms.TabPage()
        Me.PictureBox24 = New System.Windows.Forms.PictureBox()
        Me.TabPage20 = New System.Windows.Forms.TabPage()
        Me.PictureBox25 = New System.Windows.Forms.PictureBox()
        Me.rdbPareti_piano = New System.Windows.Forms.RadioButton()
        Me.rdbPareti_terra = New System.Windows.Forms.RadioButton()
        Me.Label509 = New System.Windows.Forms.Label()
        Me.txt_ParetePsiFv3_V = New System.Windows.Forms.TextBox()
        Me.Label520 = New System.Windows.Forms.Label()
        Me.txt_ParetePsiFv2_V = New System.Windows.Forms.TextBox()
        Me.Label434 = New System.Windows.Forms.Label()
        Me.txt_ParetePsiFv3_SLV = New System.Windows.Forms.TextBox()
        Me.Label347 = New System.Windows.Forms.Label()
        Me.txt_ParetePsiFv2_SLV = New System.Windows.Forms.TextBox()
        Me.lbl_Parete_sovraresistenza = New System.Windows.Forms.Label()
        Me.Label551 = New System.Windows.Forms.Label()
        Me.Label549 = New System.Windows.Forms.Label()
        Me.cmb_Parete_duttilita = New System.Windows.Forms.ComboBox()
        Me.lbl_Parete_YMsismaConn = New System.Windows.Forms.Label()
        Me.Label548 = New System.Windows.Forms.Label()
        Me.lbl_Parete_YMVentoConn = New System.Windows.Forms.Label()
        Me.Label546 = New System.Windows.Forms.Label()
        Me.lbl_Parete_kmodSisma = New System.Windows.Forms.Label()
        Me.Label544 = New System.Windows.Forms.Label()
        Me.lbl_Parete_kmodVento = New System.Windows.Forms.Label()
        Me.Label519 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.lbl_Parete_YMsismaPannello = New System.Windows.Forms.Label()
        Me.Label552 = New System.Windows.Forms.Label()
        Me.lbl_Parete_YMsismaTelaio = New System.Windows.Forms.Label()
        Me.Label547 = New System.Windows.Forms.Label()
        Me.Label545 = New System.Windows.Forms.Label()
        Me.lbl_Parete_YMVentoPannello = New System.Windows.Forms.Label()
        Me.Label525 = New System.Windows.Forms.Label()
        Me.lbl_Parete_YMVentoTelaio = New System.Windows.Forms.Label()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.lbl_Parete_RIT1accYM = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT1ancoranteL2YM = New System.Windows.Forms.Label()
        Me.Label560 = New System.Windows.Forms.Label()
        Me.Label561 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT1accRk = New System.Windows.Forms.Label()
        Me.Label557 = New System.Windows.Forms.Label()
        Me.Label558 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT1ancoranteL2Rk = New System.Windows.Forms.Label()
        Me.Label556 = New System.Windows.Forms.Label()
        Me.Label555 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT1ancoranteL1Rk = New System.Windows.Forms.Label()
        Me.cmb_pareti_aziende = New System.Windows.Forms.ComboBox()
        Me.Label553 = New System.Windows.Forms.Label()
        Me.cmb_Parete_RIT2ancoranteL2 = New System.Windows.Forms.ComboBox()
        Me.cmb_Parete_RIT2ancoranteL1 = New System.Windows.Forms.ComboBox()
        Me.cmb_Parete_RIT1ancoranteL2 = New System.Windows.Forms.ComboBox()
        Me.lbl_Parete_RIT1ancoranteL2 = New System.Windows.Forms.Label()
        Me.cmb_Parete_RIT1ancoranteL1 = New System.Windows.Forms.ComboBox()
        Me.lbl_Parete_RIT1ancoranteL1 = New System.Windows.Forms.Label()
        Me.lbl_preselezione3_0 = New System.Windows.Forms.Label()
        Me.lbl_preselezione2_0 = New System.Windows.Forms.Label()
        Me.lbl_preselezione1_0 = New System.Windows.Forms.Label()
        Me.Label507 = New System.Windows.Forms.Label()
        Me.lbl_preselNo3_0 = New System.Windows.Forms.Label()
        Me.cmb_preselezione3_0 = New System.Windows.Forms.ComboBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.rdb_preselezione2lat1_0 = New System.Windows.Forms.RadioButton()
        Me.rdb_preselezione2lat2_0 = New System.Windows.Forms.RadioButton()
        Me.txt_preselezione2no_0 = New System.Windows.Forms.TextBox()
        Me.txt_preselezione1no_0 = New System.Windows.Forms.TextBox()
        Me.lbl_preselNo1_0 = New System.Windows.Forms.Label()
        Me.pbx_preselezione2_0 = New System.Windows.Forms.PictureBox()
        Me.pbx_preselezione1_0 = New System.Windows.Forms.PictureBox()
        Me.cmb_preselezione2_0 = New System.Windows.Forms.ComboBox()
        Me.cmb_preselezione1_0 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdb_preselezione1lat1_0 = New System.Windows.Forms.RadioButton()
        Me.rdb_preselezione1lat2_0 = New System.Windows.Forms.RadioButton()
        Me.Label506 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT1ancoranteL1YM = New System.Windows.Forms.Label()
        Me.cmb_Parete_RIT1ancoranteL1direz = New System.Windows.Forms.ComboBox()
        Me.cmb_Parete_RIT1ancoranteL2CA = New System.Windows.Forms.ComboBox()
        Me.lbl_Parete_RIT2accYM = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT2ancoranteL2YM = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT2ancoranteL1YM = New System.Windows.Forms.Label()
        Me.Label564 = New System.Windows.Forms.Label()
        Me.Label565 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT2accRk = New System.Windows.Forms.Label()
        Me.Label567 = New System.Windows.Forms.Label()
        Me.Label568 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT2ancoranteL2Rk = New System.Windows.Forms.Label()
        Me.Label570 = New System.Windows.Forms.Label()
        Me.Label571 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT2ancoranteL1Rk = New System.Windows.Forms.Label()
        Me.Label554 = New System.Windows.Forms.Label()
        Me.Label511 = New System.Windows.Forms.Label()
        Me.Label535 = New System.Windows.Forms.Label()
        Me.Label550 = New System.Windows.Forms.Label()
        Me.cmb_Parete_RIT2ancoranteL1direz = New System.Windows.Forms.ComboBox()
        Me.pnl_preselezione2 = New System.Windows.Forms.Panel()
        Me.pnl_preselezione1 = New System.Windows.Forms.Panel()
        Me.pnl_preselezione3 = New System.Windows.Forms.Panel()
        Me.pnl_paretiXL = New System.Windows.Forms.Panel()
        Me.Cmb_archivio = New System.Windows.Forms.ComboBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn_carica = New System.Windows.Forms.Button()
        Me.dgv_arch = New System.Windows.Forms.DataGridView()
        Me.Label559 = New System.Windows.Forms.Label()
        Me.txt_ParetiCL_nomePannello = New System.Windows.Forms.TextBox()
        Me.Label562 = New System.Windows.Forms.Label()
        Me.Label563 = New System.Windows.Forms.Label()
        Me.dtg_ParetiCL_strati = New System.Windows.Forms.DataGridView()
        Me.col1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txt_ParetiCL_modRot = New System.Windows.Forms.TextBox()
        Me.Label566 = New System.Windows.Forms.Label()
        Me.lst_piePil = New System.Windows.Forms.ListBox()
        Me.lst_piePilCLONE = New System.Windows.Forms.ListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.T4 = New System.Windows.Forms.TabPage()
        Me.DGW_speciali_1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.iml_pulsanti3D = New System.Windows.Forms.ImageList(Me.components)
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Label409 = New System.Windows.Forms.Label()
        Me.Label456 = New System.Windows.Forms.Label()
        Me.txt_P1_MxyPartecipazione = New System.Windows.Forms.TextBox()
        Me.txt_P1_Tx = New System.Windows.Forms.TextBox()
        Me.Label457 = New System.Windows.Forms.Label()
        Me.Label458 = New System.Windows.Forms.Label()
        Me.Label459 = New System.Windows.Forms.Label()
        Me.Label460 = New System.Windows.Forms.Label()
        Me.Label461 = New System.Windows.Forms.Label()
        Me.Label462 = New System.Windows.Forms.Label()
        Me.Label463 = New System.Windows.Forms.Label()
        Me.Label464 = New System.Windows.Forms.Label()
        Me.lbl_x2 = New System.Windows.Forms.Label()
        Me.grp_vitiTFcorr2 = New System.Windows.Forms.GroupBox()
        Me.chk_VGxconn_d2 = New System.Windows.Forms.RadioButton()
        Me.Iml_iconeTF = New System.Windows.Forms.ImageList(Me.components)
        Me.chk_VGxconn_d1 = New System.Windows.Forms.RadioButton()
        Me.Label465 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorrLunghSeparatore = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorrLunghMax = New System.Windows.Forms.TextBox()
        Me.Label466 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr6 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrAngoloSec2 = New System.Windows.Forms.TextBox()
        Me.grp_vitiTFcorr1 = New System.Windows.Forms.GroupBox()
        Me.cmb_VTF_posViti = New System.Windows.Forms.ComboBox()
        Me.chk_VGxconn_3 = New System.Windows.Forms.RadioButton()
        Me.chk_VGxconn_2 = New System.Windows.Forms.RadioButton()
        Me.chk_VGxconn_1 = New System.Windows.Forms.RadioButton()
        Me.grp_vitiTFcorr3 = New System.Windows.Forms.GroupBox()
        Me.cmb_vitiTFazienda = New System.Windows.Forms.ComboBox()
        Me.Label477 = New System.Windows.Forms.Label()
        Me.chk_vitiTFcorrPreforo = New System.Windows.Forms.CheckBox()
        Me.Label467 = New System.Windows.Forms.Label()
        Me.cmb_vitiTFcorr = New System.Windows.Forms.ComboBox()
        Me.pbx_vitiTFcorr = New System.Windows.Forms.PictureBox()
        Me.Label468 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr10 = New System.Windows.Forms.Label()
        Me.Label469 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrDtesta = New System.Windows.Forms.TextBox()
        Me.lsb_vitiTFcorr = New System.Windows.Forms.ListBox()
        Me.txt_vitiTFcorrLunghezza = New System.Windows.Forms.TextBox()
        Me.lbl_vitiTFcorrDescrizioneVite = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrGambo = New System.Windows.Forms.TextBox()
        Me.txt_vitiTFcorrNocciolo = New System.Windows.Forms.TextBox()
        Me.lbl_vitiTFcorr11 = New System.Windows.Forms.Label()
        Me.lbl_vitiTFcorr15 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrLfiletto = New System.Windows.Forms.TextBox()
        Me.lbl_vitiTFcorr14 = New System.Windows.Forms.Label()
        Me.txt_vitiTFcorrFiletto = New System.Windows.Forms.TextBox()
        Me.txt_ParetiCL_nstrati = New System.Windows.Forms.TextBox()
        Me.Label569 = New System.Windows.Forms.Label()
        Me.pb_1 = New System.Windows.Forms.PictureBox()
        Me.Label576 = New System.Windows.Forms.Label()
        Me.Label575 = New System.Windows.Forms.Label()
        Me.Label573 = New System.Windows.Forms.Label()
        Me.txt_parete_aliqSLU = New System.Windows.Forms.TextBox()
        Me.Label572 = New System.Windows.Forms.Label()
        Me.txt_parete_aliqSLV = New System.Windows.Forms.TextBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdb_aliqCombMAX = New System.Windows.Forms.RadioButton()
        Me.rdb_aliqCombMIN = New System.Windows.Forms.RadioButton()
        Me.Label542 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage21 = New System.Windows.Forms.TabPage()
        Me.Label491 = New System.Windows.Forms.Label()
        Me.TabPage22 = New System.Windows.Forms.TabPage()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.lbl_Parete_RIT3ancoranteL2YM = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT3ancoranteL1YM = New System.Windows.Forms.Label()
        Me.Label582 = New System.Windows.Forms.Label()
        Me.Label583 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT3ancoranteL2Rk = New System.Windows.Forms.Label()
        Me.Label585 = New System.Windows.Forms.Label()
        Me.Label586 = New System.Windows.Forms.Label()
        Me.lbl_Parete_RIT3ancoranteL1Rk = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label578 = New System.Windows.Forms.Label()
        Me.cmb_PareteLegnoRadice = New System.Windows.Forms.ComboBox()
        Me.Label577 = New System.Windows.Forms.Label()
        Me.cmb_Pareti_hradice = New System.Windows.Forms.ComboBox()
        Me.Label574 = New System.Windows.Forms.Label()
        Me.Label579 = New System.Windows.Forms.Label()
        Me.Label581 = New System.Windows.Forms.Label()
        Me.Label580 = New System.Windows.Forms.Label()
        Me.lbl_gammaMl = New System.Windows.Forms.Label()
        Me.lbl_gammaMa = New System.Windows.Forms.Label()
        Me.Tab_Ferramenta.SuspendLayout()
        Me.VitiTFcorr.SuspendLayout()
        Me.TabSoll.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.Tab_connessioniG.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.PnlBMFfondello.SuspendLayout()
        Me.Tab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.Angolari.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.schede.SuspendLayout()
        Me.coll_0.SuspendLayout()
        Me.coll_1.SuspendLayout()
        Me.Tab_graph.SuspendLayout()
        Me.T0.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.T2.SuspendLayout()
        Me.T3.SuspendLayout()
        Me.Tab_ris.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage18.SuspendLayout()
        Me.TabPage19.SuspendLayout()
        Me.pnl_scheda0.SuspendLayout()
        Me.pnl_scheda1.SuspendLayout()
        Me.coll_2.SuspendLayout()
        Me.coll_3.SuspendLayout()
        Me.coll_4.SuspendLayout()
        Me.pnl_scheda2.SuspendLayout()
        Me.pnl_scheda3.SuspendLayout()
        Me.pnl_class1.SuspendLayout()
        Me.pnl_class2.SuspendLayout()
        Me.pnl_class3.SuspendLayout()
        Me.pnl_class4.SuspendLayout()
        Me.pnl_class0.SuspendLayout()
        Me.pnl_scheda4.SuspendLayout()
        Me.pnl_comandi.SuspendLayout()
        Me.pnl_class5.SuspendLayout()
        Me.pnl_scheda5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.coll_5.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Tabcls.SuspendLayout()
        Me.Tpcls0.SuspendLayout()
        Me.Tpcls1.SuspendLayout()
        Me.Tpcls2.SuspendLayout()
        Me.Tpcls3.SuspendLayout()
        Me.Tpcls4.SuspendLayout()
        Me.Tpcls5.SuspendLayout()
        Me.Tpcls6.SuspendLayout()
        Me.TabPan.SuspendLayout()
        Me.Tbpnl0.SuspendLayout()
        Me.Tbpnl1.SuspendLayout()
        Me.Tbpnl2.SuspendLayout()
        Me.Tbpnl3.SuspendLayout()
        Me.Tbpnl4.SuspendLayout()
        Me.Tbpnl5.SuspendLayout()
        Me.Tbpnl6.SuspendLayout()
        Me.coll_6.SuspendLayout()
        Me.toolGG.SuspendLayout()
        Me.pnl_scheda6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnl_class6.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnl_menu.SuspendLayout()
        Me.pnl_schede.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_scheda7.SuspendLayout()
        Me.Tbpnl7.SuspendLayout()
        Me.Tpcls7.SuspendLayout()
        Me.pnl_class7.SuspendLayout()
        Me.TabLegno.SuspendLayout()
        Me.codaRondine.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.coll_7.SuspendLayout()
        Me.pnl_CR_coda.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnl_CR_tenone.SuspendLayout()
        Me.pnl_scheda8.SuspendLayout()
        Me.pnl_paretiPF.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.Tbpnl8.SuspendLayout()
        Me.Tpcls8.SuspendLayout()
        Me.pnl_class8.SuspendLayout()
        Me.coll_8.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Tab_pareteTerra.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.TabPareti_ancorPiano.SuspendLayout()
        Me.terra.SuspendLayout()
        Me.piano.SuspendLayout()
        Me.Tab_paretePiano.SuspendLayout()
        Me.TabPage17.SuspendLayout()
        Me.TabPage20.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_preselezione2.SuspendLayout()
        Me.pnl_preselezione1.SuspendLayout()
        Me.pnl_preselezione3.SuspendLayout()
        Me.pnl_paretiXL.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.T4.SuspendLayout()
        Me.grp_vitiTFcorr2.SuspendLayout()
        Me.grp_vitiTFcorr1.SuspendLayout()
        Me.grp_vitiTFcorr3.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage21.SuspendLayout()
        Me.TabPage22.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_principale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pbx_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_cl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_col2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_col1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_mini, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pbx_imgVite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgw_risultati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgw_RisSint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_norma_, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VPL_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_Gico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_AngolariL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_AngolariL2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VPprint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_CR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_preselezione2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_preselezione1_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_arch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtg_ParetiCL_strati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGW_speciali_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_vitiTFcorr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Iml_collegamenti.ImageSize = New System.Drawing.Size(48, 48)
        For i As Integer = 1 To 6 : Me.Iml_collegamenti.Images.Add(New System.Drawing.Bitmap(48, 48)) : Next
        For i As Integer = 1 To 2 : Me.ImgInDati.Images.Add(New System.Drawing.Bitmap(16, 16)) : Next
        Me.NewCollegati.ImageSize = New System.Drawing.Size(48, 48)
        For i As Integer = 1 To 8 : Me.NewCollegati.Images.Add(New System.Drawing.Bitmap(48, 48)) : Next
        Me.Norme.ImageSize = New System.Drawing.Size(32, 32)
        For i As Integer = 1 To 3 : Me.Norme.Images.Add(New System.Drawing.Bitmap(32, 32)) : Next
        Me.NewCollegatiGiunto.ImageSize = New System.Drawing.Size(48, 48)
        For i As Integer = 1 To 5 : Me.NewCollegatiGiunto.Images.Add(New System.Drawing.Bitmap(48, 48)) : Next
        Me.Img_PiedePil.ImageSize = New System.Drawing.Size(48, 48)
        For i As Integer = 1 To 2 : Me.Img_PiedePil.Images.Add(New System.Drawing.Bitmap(48, 48)) : Next
        For i As Integer = 1 To 4 : Me.img_tipiPiastra.Images.Add(New System.Drawing.Bitmap(16, 16)) : Next
        Me.Iml_menuPrincipale.ImageSize = New System.Drawing.Size(32, 32)
        For i As Integer = 1 To 9 : Me.Iml_menuPrincipale.Images.Add(New System.Drawing.Bitmap(32, 32)) : Next
        Me.Label236.Location = New System.Drawing.Point(3, 3)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(56, 15)
        Me.Label236.Visible = False
        Me.Label237.Location = New System.Drawing.Point(3, 3)
        Me.Label237.Name = "Label237"
        Me.Label237.Size = New System.Drawing.Size(56, 15)
        Me.Label237.Visible = False
        Me.TextBox60.Location = New System.Drawing.Point(3, 3)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(100, 20)
        Me.TextBox60.Visible = False
        Me.Label238.Location = New System.Drawing.Point(3, 3)
        Me.Label238.Name = "Label238"
        Me.Label238.Size = New System.Drawing.Size(56, 15)
        Me.Label238.Visible = False
        Me.TextBox61.Location = New System.Drawing.Point(3, 3)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(100, 20)
        Me.TextBox61.Visible = False
        Me.Label239.Location = New System.Drawing.Point(3, 3)
        Me.Label239.Name = "Label239"
        Me.Label239.Size = New System.Drawing.Size(56, 15)
        Me.Label239.Visible = False
        Me.TextBox62.Location = New System.Drawing.Point(3, 3)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(100, 20)
        Me.TextBox62.Visible = False
        Me.Label240.Location = New System.Drawing.Point(3, 3)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(56, 15)
        Me.Label240.Visible = False
        Me.TextBox63.Location = New System.Drawing.Point(3, 3)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(100, 20)
        Me.TextBox63.Visible = False
        Me.TextBox64.Location = New System.Drawing.Point(3, 3)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(100, 20)
        Me.TextBox64.Visible = False
        Me.Label241.Location = New System.Drawing.Point(3, 3)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(56, 15)
        Me.Label241.Visible = False
        Me.Label242.Location = New System.Drawing.Point(3, 3)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(56, 15)
        Me.Label242.Visible = False
        Me.TextBox65.Location = New System.Drawing.Point(3, 3)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(100, 20)
        Me.TextBox65.Visible = False
        Me.Label243.Location = New System.Drawing.Point(3, 3)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(56, 15)
        Me.Label243.Visible = False
        Me.Label244.Location = New System.Drawing.Point(3, 3)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(56, 15)
        Me.Label244.Visible = False
        Me.TextBox66.Location = New System.Drawing.Point(3, 3)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(100, 20)
        Me.TextBox66.Visible = False
        Me.Label245.Location = New System.Drawing.Point(3, 3)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(56, 15)
        Me.Label245.Visible = False
        Me.Label246.Location = New System.Drawing.Point(3, 3)
        Me.Label246.Name = "Label246"
        Me.Label246.Size = New System.Drawing.Size(56, 15)
        Me.Label246.Visible = False
        Me.TextBox67.Location = New System.Drawing.Point(3, 3)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(100, 20)
        Me.TextBox67.Visible = False
        Me.Label247.Location = New System.Drawing.Point(3, 3)
        Me.Label247.Name = "Label247"
        Me.Label247.Size = New System.Drawing.Size(56, 15)
        Me.Label247.Visible = False
        Me.Label248.Location = New System.Drawing.Point(3, 3)
        Me.Label248.Name = "Label248"
        Me.Label248.Size = New System.Drawing.Size(56, 15)
        Me.Label248.Visible = False
        Me.TextBox68.Location = New System.Drawing.Point(3, 3)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(100, 20)
        Me.TextBox68.Visible = False
        Me.Label249.Location = New System.Drawing.Point(3, 3)
        Me.Label249.Name = "Label249"
        Me.Label249.Size = New System.Drawing.Size(56, 15)
        Me.Label249.Visible = False
        Me.Label250.Location = New System.Drawing.Point(3, 3)
        Me.Label250.Name = "Label250"
        Me.Label250.Size = New System.Drawing.Size(56, 15)
        Me.Label250.Visible = False
        Me.Label251.Location = New System.Drawing.Point(3, 3)
        Me.Label251.Name = "Label251"
        Me.Label251.Size = New System.Drawing.Size(56, 15)
        Me.Label251.Visible = False
        Me.ComboBox10.Location = New System.Drawing.Point(3, 3)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(100, 20)
        Me.ComboBox10.Visible = False
        Me.TextBox69.Location = New System.Drawing.Point(3, 3)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(100, 20)
        Me.TextBox69.Visible = False
        Me.Label252.Location = New System.Drawing.Point(3, 3)
        Me.Label252.Name = "Label252"
        Me.Label252.Size = New System.Drawing.Size(56, 15)
        Me.Label252.Visible = False
        Me.Label253.Location = New System.Drawing.Point(3, 3)
        Me.Label253.Name = "Label253"
        Me.Label253.Size = New System.Drawing.Size(56, 15)
        Me.Label253.Visible = False
        Me.PictureBox11.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(120, 90)
        Me.PictureBox11.Visible = False
        Me.btn_anteprima_0.Location = New System.Drawing.Point(3, 1)
        Me.btn_anteprima_0.Name = "btn_anteprima_0"
        Me.btn_anteprima_0.Size = New System.Drawing.Size(75, 23)
        Me.btn_anteprima_0.Text = "Anteprima"
        Me.btn_salva_0.Location = New System.Drawing.Point(84, 1)
        Me.btn_salva_0.Name = "btn_salva_0"
        Me.btn_salva_0.Size = New System.Drawing.Size(75, 23)
        Me.btn_salva_0.Text = "Salva"
        Me.btn_apri_0.Location = New System.Drawing.Point(165, 1)
        Me.btn_apri_0.Name = "btn_apri_0"
        Me.btn_apri_0.Size = New System.Drawing.Size(75, 23)
        Me.btn_apri_0.Text = "Apri"
        Me.btn_cancella_0.Location = New System.Drawing.Point(246, 1)
        Me.btn_cancella_0.Name = "btn_cancella_0"
        Me.btn_cancella_0.Size = New System.Drawing.Size(99, 23)
        Me.btn_cancella_0.Text = "Cancella dati"
        Me.btn_help_0.Location = New System.Drawing.Point(351, 1)
        Me.btn_help_0.Name = "btn_help_0"
        Me.btn_help_0.Size = New System.Drawing.Size(75, 23)
        Me.btn_help_0.Text = "Guida"
        Me.cmb_clsCarico1.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico1.Name = "cmb_clsCarico1"
        Me.cmb_clsCarico1.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico1.SelectedIndex = 3
        Me.cmb_clsCarico1.Size = New System.Drawing.Size(180, 21)
        Me.pbx_principale.Name = "pbx_principale"
        Me.pbx_principale.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbx_principale.Size = New System.Drawing.Size(573, 374)
        Me.pbx_principale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tab_Ferramenta.Controls.Add(Me.VitiTFcorr)
        Me.Tab_Ferramenta.Controls.Add(Me.Angolari)
        Me.Tab_Ferramenta.Location = New System.Drawing.Point(3, 3)
        Me.Tab_Ferramenta.Name = "Tab_Ferramenta"
        Me.Tab_Ferramenta.Size = New System.Drawing.Size(559, 562)
        Me.VitiTFcorr.Controls.Add(Me.Button1)
        Me.VitiTFcorr.Controls.Add(Me.Button8)
        Me.VitiTFcorr.Controls.Add(Me.Label470)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr13)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr12)
        Me.VitiTFcorr.Controls.Add(Me.Label471)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorrLunghMin)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr9)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr8)
        Me.VitiTFcorr.Controls.Add(Me.txt_vitiTFcorrNPerLato)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr7)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr3)
        Me.VitiTFcorr.Controls.Add(Me.Label472)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr5)
        Me.VitiTFcorr.Controls.Add(Me.txt_vitiTFcorrAngoloSec1)
        Me.VitiTFcorr.Controls.Add(Me.cmb_vitiTFcorrLegnoSec)
        Me.VitiTFcorr.Controls.Add(Me.Label473)
        Me.VitiTFcorr.Controls.Add(Me.txt_vitiTFcorrAltezzaSec)
        Me.VitiTFcorr.Controls.Add(Me.Label474)
        Me.VitiTFcorr.Controls.Add(Me.txt_vitiTFcorrBaseSec)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr4)
        Me.VitiTFcorr.Controls.Add(Me.Label475)
        Me.VitiTFcorr.Controls.Add(Me.txt_vitiTFcorrAltezzaPrinc)
        Me.VitiTFcorr.Controls.Add(Me.txt_vitiTFcorrBasePrinc)
        Me.VitiTFcorr.Controls.Add(Me.Label476)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr2)
        Me.VitiTFcorr.Controls.Add(Me.cmb_vitiTFcorrLegnoPrinc)
        Me.VitiTFcorr.Controls.Add(Me.txt_vitiTFcorrTaglio)
        Me.VitiTFcorr.Controls.Add(Me.lbl_vitiTFcorr1)
        Me.VitiTFcorr.Controls.Add(Me.lbl_x2)
        Me.VitiTFcorr.Controls.Add(Me.grp_vitiTFcorr2)
        Me.VitiTFcorr.Controls.Add(Me.grp_vitiTFcorr1)
        Me.VitiTFcorr.Controls.Add(Me.grp_vitiTFcorr3)
        Me.VitiTFcorr.Location = New System.Drawing.Point(4, 22)
        Me.VitiTFcorr.Name = "VitiTFcorr"
        Me.VitiTFcorr.Size = New System.Drawing.Size(551, 536)
        Me.VitiTFcorr.Text = "Viti tutto filetto"
        Me.VitiTFcorr.AutoScroll = True
        Me.Button1.Location = New System.Drawing.Point(476, 99)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.Text = "ETA viti"
        Me.Button8.Location = New System.Drawing.Point(3, 125)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(116, 23)
        Me.Button8.Text = "Documentazione"
        Me.TabSoll.Controls.Add(Me.TabPage12)
        Me.TabSoll.Controls.Add(Me.TabPage13)
        Me.TabSoll.Location = New System.Drawing.Point(3, 332)
        Me.TabSoll.Name = "TabSoll"
        Me.TabSoll.Size = New System.Drawing.Size(559, 81)
        Me.TabPage12.Controls.Add(Me.lg18)
        Me.TabPage12.Controls.Add(Me.lgm18)
        Me.TabPage12.Controls.Add(Me.txt_GTAGLIO)
        Me.TabPage12.Controls.Add(Me.lg19)
        Me.TabPage12.Controls.Add(Me.lgm19)
        Me.TabPage12.Controls.Add(Me.txt_GSforzoNormale)
        Me.TabPage12.Controls.Add(Me.lg20)
        Me.TabPage12.Controls.Add(Me.lgm20)
        Me.TabPage12.Controls.Add(Me.txt_GMomento)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(551, 55)
        Me.TabPage12.Text = "Carichi manuali"
        Me.lg18.Location = New System.Drawing.Point(3, 6)
        Me.lg18.Name = "lg18"
        Me.lg18.Size = New System.Drawing.Size(92, 15)
        Me.lg18.Text = "Taglio"
        Me.lgm18.Location = New System.Drawing.Point(153, 6)
        Me.lgm18.Name = "lgm18"
        Me.lgm18.Size = New System.Drawing.Size(35, 15)
        Me.lgm18.Text = "kN"
        Me.txt_GTAGLIO.Location = New System.Drawing.Point(95, 3)
        Me.txt_GTAGLIO.Name = "txt_GTAGLIO"
        Me.txt_GTAGLIO.Size = New System.Drawing.Size(55, 20)
        Me.lg19.Location = New System.Drawing.Point(198, 6)
        Me.lg19.Name = "lg19"
        Me.lg19.Size = New System.Drawing.Size(92, 15)
        Me.lg19.Text = "Sforzo normale"
        Me.lgm19.Location = New System.Drawing.Point(348, 6)
        Me.lgm19.Name = "lgm19"
        Me.lgm19.Size = New System.Drawing.Size(35, 15)
        Me.lgm19.Text = "kN"
        Me.txt_GSforzoNormale.Location = New System.Drawing.Point(290, 3)
        Me.txt_GSforzoNormale.Name = "txt_GSforzoNormale"
        Me.txt_GSforzoNormale.Size = New System.Drawing.Size(55, 20)
        Me.lg20.Location = New System.Drawing.Point(3, 30)
        Me.lg20.Name = "lg20"
        Me.lg20.Size = New System.Drawing.Size(92, 15)
        Me.lg20.Text = "Momento"
        Me.lgm20.Location = New System.Drawing.Point(153, 30)
        Me.lgm20.Name = "lgm20"
        Me.lgm20.Size = New System.Drawing.Size(35, 15)
        Me.lgm20.Text = "kNm"
        Me.txt_GMomento.Location = New System.Drawing.Point(95, 27)
        Me.txt_GMomento.Name = "txt_GMomento"
        Me.txt_GMomento.Size = New System.Drawing.Size(55, 20)
        Me.TabPage13.Controls.Add(Me.lst_soll)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(551, 55)
        Me.TabPage13.Text = "Carichi esterni"
        Me.lst_soll.Name = "lst_soll"
        Me.lst_soll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_soll.GridLines = True
        Me.lst_soll.View = System.Windows.Forms.View.Details
        Me.lst_soll.Size = New System.Drawing.Size(200, 40)
        Me.Button10.Location = New System.Drawing.Point(455, 273)
        Me.Button10.Name = "Button10"
        Me.Button10.ImageIndex = 0
        Me.Button10.ImageList = Me.ImgInDati
        Me.Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button10.Size = New System.Drawing.Size(88, 23)
        Me.Button10.Text = "leggi   da"
        Me.Label272.Location = New System.Drawing.Point(3, 204)
        Me.Label272.Name = "Label272"
        Me.Label272.Size = New System.Drawing.Size(116, 15)
        Me.Label272.Text = "kcrit,m trave 2"
        Me.txt_neffG.Location = New System.Drawing.Point(375, 273)
        Me.txt_neffG.Name = "txt_neffG"
        Me.txt_neffG.Size = New System.Drawing.Size(70, 16)
        Me.txt_neffG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label268.Location = New System.Drawing.Point(184, 204)
        Me.Label268.Name = "Label268"
        Me.Label268.Size = New System.Drawing.Size(116, 15)
        Me.Label268.Text = "kcrit,m trave 1"
        Me.Tab_connessioniG.Controls.Add(Me.TabPage14)
        Me.Tab_connessioniG.Controls.Add(Me.TabPage15)
        Me.Tab_connessioniG.Location = New System.Drawing.Point(3, 416)
        Me.Tab_connessioniG.Name = "Tab_connessioniG"
        Me.Tab_connessioniG.Size = New System.Drawing.Size(559, 179)
        Me.TabPage14.Controls.Add(Me.lg14)
        Me.TabPage14.Controls.Add(Me.txt_Gnc)
        Me.TabPage14.Controls.Add(Me.lbl_distBordoMinG)
        Me.TabPage14.Controls.Add(Me.lg16)
        Me.TabPage14.Controls.Add(Me.lbl_distTestaMinG)
        Me.TabPage14.Controls.Add(Me.txt_Gdb)
        Me.TabPage14.Controls.Add(Me.txt_Gnf)
        Me.TabPage14.Controls.Add(Me.Label276)
        Me.TabPage14.Controls.Add(Me.lg17)
        Me.TabPage14.Controls.Add(Me.lg22)
        Me.TabPage14.Controls.Add(Me.lbl_distPerpMinG)
        Me.TabPage14.Controls.Add(Me.lgm17)
        Me.TabPage14.Controls.Add(Me.lbl_distParallMinG)
        Me.TabPage14.Controls.Add(Me.txt_Gdf)
        Me.TabPage14.Controls.Add(Me.txt_Gdt)
        Me.TabPage14.Controls.Add(Me.lg15)
        Me.TabPage14.Controls.Add(Me.Label275)
        Me.TabPage14.Controls.Add(Me.lgm15)
        Me.TabPage14.Controls.Add(Me.lg21)
        Me.TabPage14.Controls.Add(Me.txt_Gdc)
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Size = New System.Drawing.Size(551, 153)
        Me.TabPage14.Text = "Connettori"
        Me.lg14.Location = New System.Drawing.Point(3, 6)
        Me.lg14.Name = "lg14"
        Me.lg14.Size = New System.Drawing.Size(170, 15)
        Me.lg14.Text = "n. colonne (nc)"
        Me.txt_Gnc.Location = New System.Drawing.Point(173, 3)
        Me.txt_Gnc.Name = "txt_Gnc"
        Me.txt_Gnc.Size = New System.Drawing.Size(55, 20)
        Me.lbl_distBordoMinG.Location = New System.Drawing.Point(173, 75)
        Me.lbl_distBordoMinG.Name = "lbl_distBordoMinG"
        Me.lbl_distBordoMinG.Size = New System.Drawing.Size(70, 16)
        Me.lbl_distBordoMinG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lg16.Location = New System.Drawing.Point(3, 30)
        Me.lg16.Name = "lg16"
        Me.lg16.Size = New System.Drawing.Size(170, 15)
        Me.lg16.Text = "n. file (nf)"
        Me.lbl_distTestaMinG.Location = New System.Drawing.Point(423, 75)
        Me.lbl_distTestaMinG.Name = "lbl_distTestaMinG"
        Me.lbl_distTestaMinG.Size = New System.Drawing.Size(70, 16)
        Me.lbl_distTestaMinG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_Gdb.Location = New System.Drawing.Point(408, 3)
        Me.txt_Gdb.Name = "txt_Gdb"
        Me.txt_Gdb.Size = New System.Drawing.Size(55, 20)
        Me.txt_Gnf.Location = New System.Drawing.Point(173, 27)
        Me.txt_Gnf.Name = "txt_Gnf"
        Me.txt_Gnf.Size = New System.Drawing.Size(55, 20)
        Me.Label276.Location = New System.Drawing.Point(3, 75)
        Me.Label276.Name = "Label276"
        Me.Label276.Size = New System.Drawing.Size(170, 15)
        Me.Label276.Text = "dist. bordo min [mm]"
        Me.lg17.Location = New System.Drawing.Point(238, 30)
        Me.lg17.Name = "lg17"
        Me.lg17.Size = New System.Drawing.Size(170, 15)
        Me.lg17.Text = "interasse file (df)"
        Me.lg22.Location = New System.Drawing.Point(238, 6)
        Me.lg22.Name = "lg22"
        Me.lg22.Size = New System.Drawing.Size(170, 15)
        Me.lg22.Text = "dist. dal bordo (db) [mm]"
        Me.lbl_distPerpMinG.Location = New System.Drawing.Point(173, 96)
        Me.lbl_distPerpMinG.Name = "lbl_distPerpMinG"
        Me.lbl_distPerpMinG.Size = New System.Drawing.Size(70, 16)
        Me.lbl_distPerpMinG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lgm17.Location = New System.Drawing.Point(466, 30)
        Me.lgm17.Name = "lgm17"
        Me.lgm17.Size = New System.Drawing.Size(35, 15)
        Me.lgm17.Text = "mm"
        Me.lbl_distParallMinG.Location = New System.Drawing.Point(423, 96)
        Me.lbl_distParallMinG.Name = "lbl_distParallMinG"
        Me.lbl_distParallMinG.Size = New System.Drawing.Size(70, 16)
        Me.lbl_distParallMinG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_Gdf.Location = New System.Drawing.Point(408, 27)
        Me.txt_Gdf.Name = "txt_Gdf"
        Me.txt_Gdf.Size = New System.Drawing.Size(55, 20)
        Me.txt_Gdt.Location = New System.Drawing.Point(173, 51)
        Me.txt_Gdt.Name = "txt_Gdt"
        Me.txt_Gdt.Size = New System.Drawing.Size(55, 20)
        Me.lg15.Location = New System.Drawing.Point(238, 54)
        Me.lg15.Name = "lg15"
        Me.lg15.Size = New System.Drawing.Size(170, 15)
        Me.lg15.Text = "interasse colonne (dc)"
        Me.Label275.Location = New System.Drawing.Point(253, 75)
        Me.Label275.Name = "Label275"
        Me.Label275.Size = New System.Drawing.Size(170, 15)
        Me.Label275.Text = "dist. testa min [mm]"
        Me.lgm15.Location = New System.Drawing.Point(466, 54)
        Me.lgm15.Name = "lgm15"
        Me.lgm15.Size = New System.Drawing.Size(35, 15)
        Me.lgm15.Text = "mm"
        Me.lg21.Location = New System.Drawing.Point(3, 54)
        Me.lg21.Name = "lg21"
        Me.lg21.Size = New System.Drawing.Size(170, 15)
        Me.lg21.Text = "dist. dalla testa (dt) [mm]"
        Me.txt_Gdc.Location = New System.Drawing.Point(408, 51)
        Me.txt_Gdc.Name = "txt_Gdc"
        Me.txt_Gdc.Size = New System.Drawing.Size(55, 20)
        Me.TabPage15.Controls.Add(Me.PictureBox13)
        Me.TabPage15.Controls.Add(Me.lbl_infoCollegamenti)
        Me.TabPage15.Controls.Add(Me.pbx_Gico)
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Size = New System.Drawing.Size(551, 153)
        Me.TabPage15.Text = "Disposizione grafica"
        Me.PictureBox13.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(24, 24)
        Me.lbl_infoCollegamenti.Location = New System.Drawing.Point(30, 3)
        Me.lbl_infoCollegamenti.Name = "lbl_infoCollegamenti"
        Me.lbl_infoCollegamenti.Size = New System.Drawing.Size(400, 126)
        Me.txt_G6dr.Location = New System.Drawing.Point(248, 177)
        Me.txt_G6dr.Name = "txt_G6dr"
        Me.txt_G6dr.Size = New System.Drawing.Size(50, 20)
        Me.txt_GKcritM1.Location = New System.Drawing.Point(119, 201)
        Me.txt_GKcritM1.Name = "txt_GKcritM1"
        Me.txt_GKcritM1.Size = New System.Drawing.Size(55, 20)
        Me.txt_GKcritM.Location = New System.Drawing.Point(300, 201)
        Me.txt_GKcritM.Name = "txt_GKcritM"
        Me.txt_GKcritM.Size = New System.Drawing.Size(55, 20)
        Me.txt_GKcritC1.Location = New System.Drawing.Point(481, 201)
        Me.txt_GKcritC1.Name = "txt_GKcritC1"
        Me.txt_GKcritC1.Size = New System.Drawing.Size(55, 20)
        Me.txt_GKcritC.Location = New System.Drawing.Point(119, 225)
        Me.txt_GKcritC.Name = "txt_GKcritC"
        Me.txt_GKcritC.Size = New System.Drawing.Size(55, 20)
        Me.txt_G2h.Location = New System.Drawing.Point(320, 45)
        Me.txt_G2h.Name = "txt_G2h"
        Me.txt_G2h.Size = New System.Drawing.Size(50, 20)
        Me.txt_G1h.Location = New System.Drawing.Point(320, 21)
        Me.txt_G1h.Name = "txt_G1h"
        Me.txt_G1h.Size = New System.Drawing.Size(50, 20)
        Me.txt_G2b.Location = New System.Drawing.Point(248, 45)
        Me.txt_G2b.Name = "txt_G2b"
        Me.txt_G2b.Size = New System.Drawing.Size(50, 20)
        Me.txt_G4sf.Location = New System.Drawing.Point(248, 111)
        Me.txt_G4sf.Name = "txt_G4sf"
        Me.txt_G4sf.Size = New System.Drawing.Size(50, 20)
        Me.txt_G4ss.Location = New System.Drawing.Point(320, 111)
        Me.txt_G4ss.Name = "txt_G4ss"
        Me.txt_G4ss.Size = New System.Drawing.Size(50, 20)
        Me.txt_G3ha.Location = New System.Drawing.Point(320, 87)
        Me.txt_G3ha.Name = "txt_G3ha"
        Me.txt_G3ha.Size = New System.Drawing.Size(50, 20)
        Me.txt_G5l.Location = New System.Drawing.Point(320, 153)
        Me.txt_G5l.Name = "txt_G5l"
        Me.txt_G5l.Size = New System.Drawing.Size(50, 20)
        Me.txt_G5d.Location = New System.Drawing.Point(248, 153)
        Me.txt_G5d.Name = "txt_G5d"
        Me.txt_G5d.Size = New System.Drawing.Size(50, 20)
        Me.txt_G3sa.Location = New System.Drawing.Point(248, 87)
        Me.txt_G3sa.Name = "txt_G3sa"
        Me.txt_G3sa.Size = New System.Drawing.Size(50, 20)
        Me.txt_G1b.Location = New System.Drawing.Point(248, 21)
        Me.txt_G1b.Name = "txt_G1b"
        Me.txt_G1b.Size = New System.Drawing.Size(50, 20)
        Me.lbl_G6m.Location = New System.Drawing.Point(373, 180)
        Me.lbl_G6m.Name = "lbl_G6m"
        Me.lbl_G6m.Size = New System.Drawing.Size(30, 15)
        Me.lbl_G6m.Text = "mm"
        Me.lbl_G6.Location = New System.Drawing.Point(3, 180)
        Me.lbl_G6.Name = "lbl_G6"
        Me.lbl_G6.Size = New System.Drawing.Size(240, 15)
        Me.lbl_G6.Text = "Diametro rondella"
        Me.Label168.Location = New System.Drawing.Point(365, 204)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(116, 15)
        Me.Label168.Text = "kcrit,c trave 2"
        Me.Label169.Location = New System.Drawing.Point(3, 228)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(116, 15)
        Me.Label169.Text = "kcrit,c trave 1"
        Me.Label167.Location = New System.Drawing.Point(184, 228)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(116, 15)
        Me.Label167.Text = "acciaio lama"
        Me.Label166.Location = New System.Drawing.Point(3, 252)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(116, 15)
        Me.Label166.Text = "acciaio connettori"
        Me.lbl_g2m.Location = New System.Drawing.Point(373, 48)
        Me.lbl_g2m.Name = "lbl_g2m"
        Me.lbl_g2m.Size = New System.Drawing.Size(30, 15)
        Me.lbl_g2m.Text = "mm"
        Me.lbl_G1x.Location = New System.Drawing.Point(300, 24)
        Me.lbl_G1x.Name = "lbl_G1x"
        Me.lbl_G1x.Size = New System.Drawing.Size(18, 15)
        Me.lbl_G1x.Text = "X"
        Me.lbl_G4m.Location = New System.Drawing.Point(373, 114)
        Me.lbl_G4m.Name = "lbl_G4m"
        Me.lbl_G4m.Size = New System.Drawing.Size(30, 15)
        Me.lbl_G4m.Text = "mm"
        Me.lbl_G4.Location = New System.Drawing.Point(3, 114)
        Me.lbl_G4.Name = "lbl_G4"
        Me.lbl_G4.Size = New System.Drawing.Size(240, 15)
        Me.lbl_G4.Text = "Piastra: sp. X sp."
        Me.ltit2.Location = New System.Drawing.Point(3, 69)
        Me.ltit2.Name = "ltit2"
        Me.ltit2.Size = New System.Drawing.Size(300, 15)
        Me.ltit2.Text = "LAME"
        Me.ltit1.Location = New System.Drawing.Point(3, 3)
        Me.ltit1.Name = "ltit1"
        Me.ltit1.Size = New System.Drawing.Size(300, 15)
        Me.ltit1.Text = "TRAVI"
        Me.cmb_G3anima.Location = New System.Drawing.Point(300, 225)
        Me.cmb_G3anima.Name = "cmb_G3anima"
        Me.cmb_G3anima.Size = New System.Drawing.Size(130, 21)
        Me.rb_gperno.Location = New System.Drawing.Point(3, 299)
        Me.rb_gperno.Name = "rb_gperno"
        Me.rb_gperno.Size = New System.Drawing.Size(61, 17)
        Me.rb_gperno.Text = "perni"
        Me.rb_gperno.AutoSize = True
        Me.rb_Gbulloni.Location = New System.Drawing.Point(70, 299)
        Me.rb_Gbulloni.Name = "rb_Gbulloni"
        Me.rb_Gbulloni.Size = New System.Drawing.Size(75, 17)
        Me.rb_Gbulloni.Text = "bulloni"
        Me.rb_Gbulloni.AutoSize = True
        Me.cmb_G5connettori.Location = New System.Drawing.Point(119, 249)
        Me.cmb_G5connettori.Name = "cmb_G5connettori"
        Me.cmb_G5connettori.Size = New System.Drawing.Size(130, 21)
        Me.lbl_G5m.Location = New System.Drawing.Point(373, 156)
        Me.lbl_G5m.Name = "lbl_G5m"
        Me.lbl_G5m.Size = New System.Drawing.Size(30, 15)
        Me.lbl_G5m.Text = "mm"
        Me.lbl_G5.Location = New System.Drawing.Point(3, 156)
        Me.lbl_G5.Name = "lbl_G5"
        Me.lbl_G5.Size = New System.Drawing.Size(240, 15)
        Me.lbl_G5.Text = "Perni: diametro (d) - lunghezza (l)"
        Me.ltit3.Location = New System.Drawing.Point(3, 135)
        Me.ltit3.Name = "ltit3"
        Me.ltit3.Size = New System.Drawing.Size(300, 15)
        Me.ltit3.Text = "CONNETTORI"
        Me.cmb_G1Slegno.Location = New System.Drawing.Point(375, 249)
        Me.cmb_G1Slegno.Name = "cmb_G1Slegno"
        Me.cmb_G1Slegno.Size = New System.Drawing.Size(130, 21)
        Me.lbl_G3m.Location = New System.Drawing.Point(373, 90)
        Me.lbl_G3m.Name = "lbl_G3m"
        Me.lbl_G3m.Size = New System.Drawing.Size(30, 15)
        Me.lbl_G3m.Text = "mm"
        Me.lbl_G3.Location = New System.Drawing.Point(3, 90)
        Me.lbl_G3.Name = "lbl_G3"
        Me.lbl_G3.Size = New System.Drawing.Size(240, 15)
        Me.lbl_G3.Text = "Lama: sp. X h"
        Me.lbl_G1m.Location = New System.Drawing.Point(373, 24)
        Me.lbl_G1m.Name = "lbl_G1m"
        Me.lbl_G1m.Size = New System.Drawing.Size(30, 15)
        Me.lbl_G1m.Text = "mm"
        Me.lbl_G1.Location = New System.Drawing.Point(3, 24)
        Me.lbl_G1.Name = "lbl_G1"
        Me.lbl_G1.Size = New System.Drawing.Size(240, 15)
        Me.lbl_G1.Text = "Trave: b X h"
        Me.PnlBMFfondello.Controls.Add(Me.Label44)
        Me.PnlBMFfondello.Controls.Add(Me.cmb_BMFSchiodo)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFlChiodi_min)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFdcChiodi_min)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFnfChiodi_max)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFdfChiodi_min)
        Me.PnlBMFfondello.Controls.Add(Me.Label55)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFncChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.Label56)
        Me.PnlBMFfondello.Controls.Add(Me.Label54)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFdcChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.Label60)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFnfChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.Label58)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFdfChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.Label63)
        Me.PnlBMFfondello.Controls.Add(Me.Label62)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFdChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.Label95)
        Me.PnlBMFfondello.Controls.Add(Me.Label94)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFlChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.ckb_BMFsfalsChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.ckb_BMFprefChiodi)
        Me.PnlBMFfondello.Controls.Add(Me.lbl_fukchiodi)
        Me.PnlBMFfondello.Controls.Add(Me.Label101)
        Me.PnlBMFfondello.Controls.Add(Me.Label102)
        Me.PnlBMFfondello.Controls.Add(Me.Label271)
        Me.PnlBMFfondello.Controls.Add(Me.chk_NaltroRitegno)
        Me.PnlBMFfondello.Controls.Add(Me.Label59)
        Me.PnlBMFfondello.Controls.Add(Me.Label57)
        Me.PnlBMFfondello.Controls.Add(Me.Label47)
        Me.PnlBMFfondello.Controls.Add(Me.Label49)
        Me.PnlBMFfondello.Controls.Add(Me.Label323)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFdccChiodi_min)
        Me.PnlBMFfondello.Controls.Add(Me.Label187)
        Me.PnlBMFfondello.Controls.Add(Me.Label322)
        Me.PnlBMFfondello.Controls.Add(Me.txt_BMFdccChiodi)
        Me.PnlBMFfondello.Location = New System.Drawing.Point(3, 279)
        Me.PnlBMFfondello.Name = "PnlBMFfondello"
        Me.PnlBMFfondello.Size = New System.Drawing.Size(558, 164)
        Me.Label44.Location = New System.Drawing.Point(3, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(122, 15)
        Me.Label44.Text = "acciaio chiodi"
        Me.cmb_BMFSchiodo.Location = New System.Drawing.Point(125, 3)
        Me.cmb_BMFSchiodo.Name = "cmb_BMFSchiodo"
        Me.cmb_BMFSchiodo.Size = New System.Drawing.Size(130, 21)
        Me.txt_BMFlChiodi_min.Location = New System.Drawing.Point(125, 75)
        Me.txt_BMFlChiodi_min.Name = "txt_BMFlChiodi_min"
        Me.txt_BMFlChiodi_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFlChiodi_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFdcChiodi_min.Location = New System.Drawing.Point(327, 75)
        Me.txt_BMFdcChiodi_min.Name = "txt_BMFdcChiodi_min"
        Me.txt_BMFdcChiodi_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFdcChiodi_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFnfChiodi_max.Location = New System.Drawing.Point(125, 96)
        Me.txt_BMFnfChiodi_max.Name = "txt_BMFnfChiodi_max"
        Me.txt_BMFnfChiodi_max.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFnfChiodi_max.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFdfChiodi_min.Location = New System.Drawing.Point(327, 96)
        Me.txt_BMFdfChiodi_min.Name = "txt_BMFdfChiodi_min"
        Me.txt_BMFdfChiodi_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFdfChiodi_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label55.Location = New System.Drawing.Point(265, 6)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(122, 15)
        Me.Label55.Text = "nc chiodi"
        Me.txt_BMFncChiodi.Location = New System.Drawing.Point(387, 3)
        Me.txt_BMFncChiodi.Name = "txt_BMFncChiodi"
        Me.txt_BMFncChiodi.Size = New System.Drawing.Size(55, 20)
        Me.Label56.Location = New System.Drawing.Point(3, 30)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(122, 15)
        Me.Label56.Text = "dc chiodi [mm]"
        Me.Label54.Location = New System.Drawing.Point(190, 30)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(122, 15)
        Me.Label54.Text = "nf chiodi"
        Me.txt_BMFdcChiodi.Location = New System.Drawing.Point(125, 27)
        Me.txt_BMFdcChiodi.Name = "txt_BMFdcChiodi"
        Me.txt_BMFdcChiodi.Size = New System.Drawing.Size(55, 20)
        Me.Label60.Location = New System.Drawing.Point(377, 30)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(122, 15)
        Me.Label60.Text = "df chiodi [mm]"
        Me.txt_BMFnfChiodi.Location = New System.Drawing.Point(312, 27)
        Me.txt_BMFnfChiodi.Name = "txt_BMFnfChiodi"
        Me.txt_BMFnfChiodi.Size = New System.Drawing.Size(55, 20)
        Me.Label58.Location = New System.Drawing.Point(3, 54)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(122, 15)
        Me.Label58.Text = "d chiodi [mm]"
        Me.txt_BMFdfChiodi.Location = New System.Drawing.Point(499, 27)
        Me.txt_BMFdfChiodi.Name = "txt_BMFdfChiodi"
        Me.txt_BMFdfChiodi.Size = New System.Drawing.Size(55, 20)
        Me.Label63.Location = New System.Drawing.Point(190, 54)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(122, 15)
        Me.Label63.Text = "l chiodi [mm]"
        Me.Label62.Location = New System.Drawing.Point(377, 54)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(122, 15)
        Me.Label62.Text = "dcc chiodi [mm]"
        Me.txt_BMFdChiodi.Location = New System.Drawing.Point(125, 51)
        Me.txt_BMFdChiodi.Name = "txt_BMFdChiodi"
        Me.txt_BMFdChiodi.Size = New System.Drawing.Size(55, 20)
        Me.Label95.Location = New System.Drawing.Point(3, 75)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(122, 15)
        Me.Label95.Text = "l chiodi min [mm]"
        Me.Label94.Location = New System.Drawing.Point(205, 75)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(122, 15)
        Me.Label94.Text = "dc chiodi min [mm]"
        Me.txt_BMFlChiodi.Location = New System.Drawing.Point(312, 51)
        Me.txt_BMFlChiodi.Name = "txt_BMFlChiodi"
        Me.txt_BMFlChiodi.Size = New System.Drawing.Size(55, 20)
        Me.ckb_BMFsfalsChiodi.Location = New System.Drawing.Point(407, 117)
        Me.ckb_BMFsfalsChiodi.Name = "ckb_BMFsfalsChiodi"
        Me.ckb_BMFsfalsChiodi.Size = New System.Drawing.Size(131, 17)
        Me.ckb_BMFsfalsChiodi.Text = "chiodi sfalsati"
        Me.ckb_BMFsfalsChiodi.AutoSize = True
        Me.ckb_BMFprefChiodi.Location = New System.Drawing.Point(3, 138)
        Me.ckb_BMFprefChiodi.Name = "ckb_BMFprefChiodi"
        Me.ckb_BMFprefChiodi.Size = New System.Drawing.Size(124, 17)
        Me.ckb_BMFprefChiodi.Text = "preforo chiodi"
        Me.ckb_BMFprefChiodi.AutoSize = True
        Me.lbl_fukchiodi.Location = New System.Drawing.Point(125, 117)
        Me.lbl_fukchiodi.Name = "lbl_fukchiodi"
        Me.lbl_fukchiodi.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukchiodi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label101.Location = New System.Drawing.Point(3, 96)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(122, 15)
        Me.Label101.Text = "nf chiodi max"
        Me.Label102.Location = New System.Drawing.Point(205, 96)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(122, 15)
        Me.Label102.Text = "df chiodi min [mm]"
        Me.txt_BMFd1f_min.Location = New System.Drawing.Point(125, 195)
        Me.txt_BMFd1f_min.Name = "txt_BMFd1f_min"
        Me.txt_BMFd1f_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFd1f_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFlperni_min.Location = New System.Drawing.Point(327, 195)
        Me.txt_BMFlperni_min.Name = "txt_BMFlperni_min"
        Me.txt_BMFlperni_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFlperni_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFlperni_max.Location = New System.Drawing.Point(125, 216)
        Me.txt_BMFlperni_max.Name = "txt_BMFlperni_max"
        Me.txt_BMFlperni_max.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFlperni_max.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFdcPerni_min.Location = New System.Drawing.Point(327, 216)
        Me.txt_BMFdcPerni_min.Name = "txt_BMFdcPerni_min"
        Me.txt_BMFdcPerni_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFdcPerni_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFdfPerni_min.Location = New System.Drawing.Point(125, 237)
        Me.txt_BMFdfPerni_min.Name = "txt_BMFdfPerni_min"
        Me.txt_BMFdfPerni_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFdfPerni_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFnperni_max.Location = New System.Drawing.Point(327, 237)
        Me.txt_BMFnperni_max.Name = "txt_BMFnperni_max"
        Me.txt_BMFnperni_max.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFnperni_max.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txt_BMFdfPerni_max.Location = New System.Drawing.Point(125, 258)
        Me.txt_BMFdfPerni_max.Name = "txt_BMFdfPerni_max"
        Me.txt_BMFdfPerni_max.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFdfPerni_max.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label271.Location = New System.Drawing.Point(3, 117)
        Me.Label271.Name = "Label271"
        Me.Label271.Size = New System.Drawing.Size(122, 15)
        Me.Label271.Text = "fu,k chiodi [N/mm²]"
        Me.chk_NaltroRitegno.Location = New System.Drawing.Point(133, 138)
        Me.chk_NaltroRitegno.Name = "chk_NaltroRitegno"
        Me.chk_NaltroRitegno.Size = New System.Drawing.Size(117, 17)
        Me.chk_NaltroRitegno.Text = "altro ritegno"
        Me.chk_NaltroRitegno.AutoSize = True
        Me.lbl_Hscarpa.Location = New System.Drawing.Point(3, 446)
        Me.lbl_Hscarpa.Name = "lbl_Hscarpa"
        Me.lbl_Hscarpa.Size = New System.Drawing.Size(260, 15)
        Me.txt_BMFang.Location = New System.Drawing.Point(125, 3)
        Me.txt_BMFang.Name = "txt_BMFang"
        Me.txt_BMFang.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFhs.Location = New System.Drawing.Point(312, 3)
        Me.txt_BMFhs.Name = "txt_BMFhs"
        Me.txt_BMFhs.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFbs.Location = New System.Drawing.Point(499, 3)
        Me.txt_BMFbs.Name = "txt_BMFbs"
        Me.txt_BMFbs.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFsf.Location = New System.Drawing.Point(125, 27)
        Me.txt_BMFsf.Name = "txt_BMFsf"
        Me.txt_BMFsf.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFlperni.Location = New System.Drawing.Point(312, 27)
        Me.txt_BMFlperni.Name = "txt_BMFlperni"
        Me.txt_BMFlperni.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFSN.Location = New System.Drawing.Point(499, 27)
        Me.txt_BMFSN.Name = "txt_BMFSN"
        Me.txt_BMFSN.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFtaglio.Location = New System.Drawing.Point(125, 51)
        Me.txt_BMFtaglio.Name = "txt_BMFtaglio"
        Me.txt_BMFtaglio.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFdcPerni.Location = New System.Drawing.Point(312, 51)
        Me.txt_BMFdcPerni.Name = "txt_BMFdcPerni"
        Me.txt_BMFdcPerni.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFdfPerni.Location = New System.Drawing.Point(499, 51)
        Me.txt_BMFdfPerni.Name = "txt_BMFdfPerni"
        Me.txt_BMFdfPerni.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFnfPerni.Location = New System.Drawing.Point(125, 75)
        Me.txt_BMFnfPerni.Name = "txt_BMFnfPerni"
        Me.txt_BMFnfPerni.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFncPerni.Location = New System.Drawing.Point(312, 75)
        Me.txt_BMFncPerni.Name = "txt_BMFncPerni"
        Me.txt_BMFncPerni.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFdperni.Location = New System.Drawing.Point(499, 75)
        Me.txt_BMFdperni.Name = "txt_BMFdperni"
        Me.txt_BMFdperni.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFd1f.Location = New System.Drawing.Point(125, 99)
        Me.txt_BMFd1f.Name = "txt_BMFd1f"
        Me.txt_BMFd1f.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFsa.Location = New System.Drawing.Point(312, 99)
        Me.txt_BMFsa.Name = "txt_BMFsa"
        Me.txt_BMFsa.Size = New System.Drawing.Size(55, 20)
        Me.txt_BMFb.Location = New System.Drawing.Point(499, 99)
        Me.txt_BMFb.Name = "txt_BMFb"
        Me.txt_BMFb.Size = New System.Drawing.Size(55, 20)
        Me.Label198.Location = New System.Drawing.Point(3, 6)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(122, 15)
        Me.Label198.Text = "angolo [°]"
        Me.Label200.Location = New System.Drawing.Point(190, 6)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(122, 15)
        Me.Label200.Text = "hs angolare [mm]"
        Me.Label201.Location = New System.Drawing.Point(377, 6)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(122, 15)
        Me.Label201.Text = "bs angolare [mm]"
        Me.Label107.Location = New System.Drawing.Point(3, 30)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(122, 15)
        Me.Label107.Text = "sf [mm]"
        Me.Label105.Location = New System.Drawing.Point(190, 30)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(122, 15)
        Me.Label105.Text = "l perni [mm]"
        Me.Label96.Location = New System.Drawing.Point(377, 30)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(122, 15)
        Me.Label96.Text = "Sforzo normale [kN]"
        Me.Label103.Location = New System.Drawing.Point(3, 54)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(122, 15)
        Me.Label103.Text = "Taglio [kN]"
        Me.Label99.Location = New System.Drawing.Point(190, 54)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(122, 15)
        Me.Label99.Text = "dc perni [mm]"
        Me.Label100.Location = New System.Drawing.Point(377, 54)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(122, 15)
        Me.Label100.Text = "df perni [mm]"
        Me.lbl_fukPerni.Location = New System.Drawing.Point(327, 258)
        Me.lbl_fukPerni.Name = "lbl_fukPerni"
        Me.lbl_fukPerni.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukPerni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label98.Location = New System.Drawing.Point(3, 78)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(122, 15)
        Me.Label98.Text = "nf perni"
        Me.cmb_BMFSperni.Location = New System.Drawing.Point(125, 123)
        Me.cmb_BMFSperni.Name = "cmb_BMFSperni"
        Me.cmb_BMFSperni.Size = New System.Drawing.Size(130, 21)
        Me.Label97.Location = New System.Drawing.Point(190, 78)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(122, 15)
        Me.Label97.Text = "nc perni"
        Me.Label61.Location = New System.Drawing.Point(377, 78)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(122, 15)
        Me.Label61.Text = "d perni [mm]"
        Me.Label52.Location = New System.Drawing.Point(3, 102)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(122, 15)
        Me.Label52.Text = "d1f [mm]"
        Me.Label53.Location = New System.Drawing.Point(190, 102)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(122, 15)
        Me.Label53.Text = "sa [mm]"
        Me.Label50.Location = New System.Drawing.Point(377, 102)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(122, 15)
        Me.Label50.Text = "b [mm]"
        Me.Label51.Location = New System.Drawing.Point(3, 126)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(122, 15)
        Me.Label51.Text = "acciaio perni"
        Me.cmb_BMFlegnoPrinc.Location = New System.Drawing.Point(387, 123)
        Me.cmb_BMFlegnoPrinc.Name = "cmb_BMFlegnoPrinc"
        Me.cmb_BMFlegnoPrinc.Size = New System.Drawing.Size(130, 21)
        Me.Label48.Location = New System.Drawing.Point(265, 126)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(122, 15)
        Me.Label48.Text = "legno trave princ."
        Me.Label46.Location = New System.Drawing.Point(3, 150)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(122, 15)
        Me.Label46.Text = "legno trave sec."
        Me.Label45.Location = New System.Drawing.Point(3, 195)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(122, 15)
        Me.Label45.Text = "d1f min [mm]"
        Me.Label43.Location = New System.Drawing.Point(205, 195)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(122, 15)
        Me.Label43.Text = "l perni min [mm]"
        Me.Label7.Location = New System.Drawing.Point(3, 431)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(188, 15)
        Me.Label7.Text = "interasse colonne [mm]"
        Me.Label38.Location = New System.Drawing.Point(256, 431)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(188, 15)
        Me.Label38.Text = "n. file connettori"
        Me.Label5.Location = New System.Drawing.Point(3, 455)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(188, 15)
        Me.Label5.Text = "n. colonne connettori"
        Me.Label6.Location = New System.Drawing.Point(256, 455)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(188, 15)
        Me.Label6.Text = "interasse file [mm]"
        Me.Label3.Location = New System.Drawing.Point(3, 479)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(188, 15)
        Me.Label3.Text = "Taglio [kN]"
        Me.Label1.Location = New System.Drawing.Point(271, 542)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 15)
        Me.Label2.Location = New System.Drawing.Point(256, 476)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(188, 15)
        Me.Label2.Text = "t1 minimo [mm]"
        Me.Label355.Location = New System.Drawing.Point(3, 500)
        Me.Label355.Name = "Label355"
        Me.Label355.Size = New System.Drawing.Size(188, 15)
        Me.Label355.Text = "dist. min. parallela [mm]"
        Me.lbl_massaPannUNI.Location = New System.Drawing.Point(247, 350)
        Me.lbl_massaPannUNI.Name = "lbl_massaPannUNI"
        Me.lbl_massaPannUNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_massaPannUNI.Text = "kg/m³"
        Me.lbl_massaPannUNI.Visible = False
        Me.lbl_MassaPannello.Location = New System.Drawing.Point(121, 350)
        Me.lbl_MassaPannello.Name = "lbl_MassaPannello"
        Me.lbl_MassaPannello.Size = New System.Drawing.Size(78, 15)
        Me.lbl_MassaPannello.Text = "massa vol. pannello"
        Me.lbl_MassaPannello.Visible = False
        Me.txt_MassaPannello.Location = New System.Drawing.Point(200, 346)
        Me.txt_MassaPannello.Name = "txt_MassaPannello"
        Me.txt_MassaPannello.Size = New System.Drawing.Size(44, 20)
        Me.txt_MassaPannello.Visible = False
        Me.txt_t1.Location = New System.Drawing.Point(200, 325)
        Me.txt_t1.Name = "txt_t1"
        Me.txt_t1.Size = New System.Drawing.Size(44, 20)
        Me.txt_DC.Location = New System.Drawing.Point(191, 428)
        Me.txt_DC.Name = "txt_DC"
        Me.txt_DC.Size = New System.Drawing.Size(55, 20)
        Me.txt_NF.Location = New System.Drawing.Point(444, 428)
        Me.txt_NF.Name = "txt_NF"
        Me.txt_NF.Size = New System.Drawing.Size(55, 20)
        Me.txt_ang_1.Location = New System.Drawing.Point(200, 346)
        Me.txt_ang_1.Name = "txt_ang_1"
        Me.txt_ang_1.Size = New System.Drawing.Size(44, 20)
        Me.txt_NC.Location = New System.Drawing.Point(191, 452)
        Me.txt_NC.Name = "txt_NC"
        Me.txt_NC.Size = New System.Drawing.Size(55, 20)
        Me.txt_t2.Location = New System.Drawing.Point(485, 325)
        Me.txt_t2.Name = "txt_t2"
        Me.txt_t2.Size = New System.Drawing.Size(44, 20)
        Me.txt_DF.Location = New System.Drawing.Point(444, 452)
        Me.txt_DF.Name = "txt_DF"
        Me.txt_DF.Size = New System.Drawing.Size(55, 20)
        Me.txt_ang_2.Location = New System.Drawing.Point(485, 346)
        Me.txt_ang_2.Name = "txt_ang_2"
        Me.txt_ang_2.Size = New System.Drawing.Size(44, 20)
        Me.cmb_tipoPannello.Location = New System.Drawing.Point(3, 375)
        Me.cmb_tipoPannello.Name = "cmb_tipoPannello"
        Me.cmb_tipoPannello.Size = New System.Drawing.Size(115, 21)
        Me.cmb_tipoPannello.Visible = False
        Me.Label300.Location = New System.Drawing.Point(271, 500)
        Me.Label300.Name = "Label300"
        Me.Label300.Size = New System.Drawing.Size(188, 15)
        Me.Label300.Text = "dist. min. perpendicolare [mm]"
        Me.Label299.Location = New System.Drawing.Point(3, 521)
        Me.Label299.Name = "Label299"
        Me.Label299.Size = New System.Drawing.Size(188, 15)
        Me.Label299.Text = "t2 minimo [mm]"
        Me.Label298.Location = New System.Drawing.Point(271, 521)
        Me.Label298.Name = "Label298"
        Me.Label298.Size = New System.Drawing.Size(188, 15)
        Me.Label298.Text = "n efficace"
        Me.Label263.Location = New System.Drawing.Point(3, 542)
        Me.Label263.Name = "Label263"
        Me.Label263.Size = New System.Drawing.Size(188, 15)
        Me.Label263.Text = "Rd,v [kN]"
        Me.lbl_t1Min.Location = New System.Drawing.Point(444, 476)
        Me.lbl_t1Min.Name = "lbl_t1Min"
        Me.lbl_t1Min.Size = New System.Drawing.Size(70, 16)
        Me.lbl_t1Min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_distParallMin.Location = New System.Drawing.Point(191, 500)
        Me.lbl_distParallMin.Name = "lbl_distParallMin"
        Me.lbl_distParallMin.Size = New System.Drawing.Size(70, 16)
        Me.lbl_distParallMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_distPerpMin.Location = New System.Drawing.Point(459, 500)
        Me.lbl_distPerpMin.Name = "lbl_distPerpMin"
        Me.lbl_distPerpMin.Size = New System.Drawing.Size(70, 16)
        Me.lbl_distPerpMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_t2Min.Location = New System.Drawing.Point(191, 521)
        Me.lbl_t2Min.Name = "lbl_t2Min"
        Me.lbl_t2Min.Size = New System.Drawing.Size(70, 16)
        Me.lbl_t2Min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Name = "Label4"
        Me.Label4.Visible = False
        Me.lbl_neff.Location = New System.Drawing.Point(459, 521)
        Me.lbl_neff.Name = "lbl_neff"
        Me.lbl_neff.Size = New System.Drawing.Size(70, 16)
        Me.lbl_neff.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Tab1.Controls.Add(Me.TabPage1)
        Me.Tab1.Controls.Add(Me.TabPage2)
        Me.Tab1.Controls.Add(Me.TabPage3)
        Me.Tab1.Controls.Add(Me.TabPage4)
        Me.Tab1.Controls.Add(Me.TabPage5)
        Me.Tab1.Location = New System.Drawing.Point(3, 3)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Size = New System.Drawing.Size(559, 284)
        Me.TabPage1.Controls.Add(Me.lbl_LchiodoMin)
        Me.TabPage1.Controls.Add(Me.Label278)
        Me.TabPage1.Controls.Add(Me.GroupBox11)
        Me.TabPage1.Controls.Add(Me.txt_estrChiodo)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label280)
        Me.TabPage1.Controls.Add(Me.Label279)
        Me.TabPage1.Controls.Add(Me.Label274)
        Me.TabPage1.Controls.Add(Me.Label108)
        Me.TabPage1.Controls.Add(Me.Label109)
        Me.TabPage1.Controls.Add(Me.lbl_fukC)
        Me.TabPage1.Controls.Add(Me.cmb_Schiodo)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.txt_dTestaChiodo)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.txt_lChiodo)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.txt_dChiodo)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Pbx_cad)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(551, 258)
        Me.TabPage1.Text = "Chiodi"
        Me.lbl_LchiodoMin.Location = New System.Drawing.Point(372, 51)
        Me.lbl_LchiodoMin.Name = "lbl_LchiodoMin"
        Me.lbl_LchiodoMin.Size = New System.Drawing.Size(70, 16)
        Me.lbl_LchiodoMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label278.Location = New System.Drawing.Point(3, 6)
        Me.Label278.Name = "Label278"
        Me.Label278.Size = New System.Drawing.Size(152, 15)
        Me.Label278.Text = "fax,k estrazione [N/mm²]"
        Me.GroupBox11.Controls.Add(Me.Cbx_sfalsatoChiodo)
        Me.GroupBox11.Controls.Add(Me.cbx_preforoChiodo)
        Me.GroupBox11.Controls.Add(Me.cbx_estrChiodo)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 96)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(326, 43)
        Me.GroupBox11.Text = "Opzioni"
        Me.Cbx_sfalsatoChiodo.Location = New System.Drawing.Point(6, 17)
        Me.Cbx_sfalsatoChiodo.Name = "Cbx_sfalsatoChiodo"
        Me.Cbx_sfalsatoChiodo.Size = New System.Drawing.Size(131, 17)
        Me.Cbx_sfalsatoChiodo.Text = "chiodi sfalsati"
        Me.Cbx_sfalsatoChiodo.AutoSize = True
        Me.cbx_preforoChiodo.Location = New System.Drawing.Point(143, 17)
        Me.cbx_preforoChiodo.Name = "cbx_preforoChiodo"
        Me.cbx_preforoChiodo.Size = New System.Drawing.Size(75, 17)
        Me.cbx_preforoChiodo.Text = "preforo"
        Me.cbx_preforoChiodo.AutoSize = True
        Me.cbx_estrChiodo.Location = New System.Drawing.Point(224, 17)
        Me.cbx_estrChiodo.Name = "cbx_estrChiodo"
        Me.cbx_estrChiodo.Size = New System.Drawing.Size(96, 17)
        Me.cbx_estrChiodo.Text = "estrazione"
        Me.cbx_estrChiodo.AutoSize = True
        Me.txt_estrChiodo.Location = New System.Drawing.Point(155, 3)
        Me.txt_estrChiodo.Name = "txt_estrChiodo"
        Me.txt_estrChiodo.Size = New System.Drawing.Size(55, 20)
        Me.Label21.Location = New System.Drawing.Point(220, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(152, 15)
        Me.Label21.Text = "acciaio chiodi"
        Me.Label280.Location = New System.Drawing.Point(3, 30)
        Me.Label280.Name = "Label280"
        Me.Label280.Size = New System.Drawing.Size(152, 15)
        Me.Label280.Text = "d testa chiodo [mm]"
        Me.Label279.Location = New System.Drawing.Point(220, 30)
        Me.Label279.Name = "Label279"
        Me.Label279.Size = New System.Drawing.Size(152, 15)
        Me.Label279.Text = "l chiodo [mm]"
        Me.Label274.Location = New System.Drawing.Point(3, 54)
        Me.Label274.Name = "Label274"
        Me.Label274.Size = New System.Drawing.Size(152, 15)
        Me.Label274.Text = "d chiodo [mm]"
        Me.Label108.Location = New System.Drawing.Point(220, 51)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(152, 15)
        Me.Label108.Text = "l minima [mm]"
        Me.Label109.Location = New System.Drawing.Point(3, 75)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(152, 15)
        Me.Label109.Text = "fu,k [N/mm²]"
        Me.lbl_fukC.Location = New System.Drawing.Point(155, 75)
        Me.lbl_fukC.Name = "lbl_fukC"
        Me.lbl_fukC.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmb_Schiodo.Location = New System.Drawing.Point(372, 3)
        Me.cmb_Schiodo.Name = "cmb_Schiodo"
        Me.cmb_Schiodo.Size = New System.Drawing.Size(130, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Visible = False
        Me.txt_dTestaChiodo.Location = New System.Drawing.Point(155, 27)
        Me.txt_dTestaChiodo.Name = "txt_dTestaChiodo"
        Me.txt_dTestaChiodo.Size = New System.Drawing.Size(55, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Visible = False
        Me.txt_lChiodo.Location = New System.Drawing.Point(372, 27)
        Me.txt_lChiodo.Name = "txt_lChiodo"
        Me.txt_lChiodo.Size = New System.Drawing.Size(55, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Visible = False
        Me.txt_dChiodo.Location = New System.Drawing.Point(155, 51)
        Me.txt_dChiodo.Name = "txt_dChiodo"
        Me.txt_dChiodo.Size = New System.Drawing.Size(55, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Visible = False
        Me.Label9.Name = "Label9"
        Me.Label9.Visible = False
        Me.Label8.Name = "Label8"
        Me.Label8.Visible = False
        Me.Pbx_cad.Location = New System.Drawing.Point(335, 96)
        Me.Pbx_cad.Name = "Pbx_cad"
        Me.Pbx_cad.Size = New System.Drawing.Size(120, 90)
        Me.TabPage2.Controls.Add(Me.Label283)
        Me.TabPage2.Controls.Add(Me.Label394)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.txt_dfilettoVite)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label395)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label392)
        Me.TabPage2.Controls.Add(Me.txt_dVite)
        Me.TabPage2.Controls.Add(Me.txt_lfilettoVite)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label393)
        Me.TabPage2.Controls.Add(Me.txt_lVite)
        Me.TabPage2.Controls.Add(Me.Label390)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.txt_EstrazioneVite)
        Me.TabPage2.Controls.Add(Me.txt_dTestaVite)
        Me.TabPage2.Controls.Add(Me.cbx_estrazioneVite)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.txt_dnoccioloVite)
        Me.TabPage2.Controls.Add(Me.cmb_Sviti)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.lbl_fukV)
        Me.TabPage2.Controls.Add(Me.Label391)
        Me.TabPage2.Controls.Add(Me.Label112)
        Me.TabPage2.Controls.Add(Me.GroupBox12)
        Me.TabPage2.Controls.Add(Me.Label111)
        Me.TabPage2.Controls.Add(Me.Label264)
        Me.TabPage2.Controls.Add(Me.lbl_LviteMin)
        Me.TabPage2.Controls.Add(Me.ckb_rondVite)
        Me.TabPage2.Controls.Add(Me.lsb_catViti)
        Me.TabPage2.Controls.Add(Me.cmb_AziendaViti)
        Me.TabPage2.Controls.Add(Me.Label414)
        Me.TabPage2.Controls.Add(Me.cmb_TipoViti)
        Me.TabPage2.Controls.Add(Me.Label412)
        Me.TabPage2.Controls.Add(Me.Pbx_imgVite)
        Me.TabPage2.Controls.Add(Me.lbl_tipoVite)
        Me.TabPage2.Controls.Add(Me.Label415)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(551, 258)
        Me.TabPage2.Text = "Viti"
        Me.TabPage2.AutoScroll = True
        Me.Label283.Location = New System.Drawing.Point(3, 6)
        Me.Label283.Name = "Label283"
        Me.Label283.Size = New System.Drawing.Size(152, 15)
        Me.Label283.Text = "d filetto [mm]"
        Me.Label394.Location = New System.Drawing.Point(220, 6)
        Me.Label394.Name = "Label394"
        Me.Label394.Size = New System.Drawing.Size(152, 15)
        Me.Label394.Text = "d gambo [mm]"
        Me.Label19.Location = New System.Drawing.Point(3, 30)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(152, 15)
        Me.Label19.Text = "l filetto [mm]"
        Me.txt_dfilettoVite.Location = New System.Drawing.Point(155, 3)
        Me.txt_dfilettoVite.Name = "txt_dfilettoVite"
        Me.txt_dfilettoVite.Size = New System.Drawing.Size(55, 20)
        Me.Label18.Location = New System.Drawing.Point(220, 30)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(152, 15)
        Me.Label18.Text = "l vite [mm]"
        Me.Label395.Location = New System.Drawing.Point(3, 54)
        Me.Label395.Name = "Label395"
        Me.Label395.Size = New System.Drawing.Size(152, 15)
        Me.Label395.Text = "fax,k estrazione [N/mm²]"
        Me.Label17.Location = New System.Drawing.Point(220, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(152, 15)
        Me.Label17.Text = "d testa [mm]"
        Me.Label392.Location = New System.Drawing.Point(3, 78)
        Me.Label392.Name = "Label392"
        Me.Label392.Size = New System.Drawing.Size(152, 15)
        Me.Label392.Text = "d nocciolo [mm]"
        Me.txt_dVite.Location = New System.Drawing.Point(372, 3)
        Me.txt_dVite.Name = "txt_dVite"
        Me.txt_dVite.Size = New System.Drawing.Size(55, 20)
        Me.txt_lfilettoVite.Location = New System.Drawing.Point(155, 27)
        Me.txt_lfilettoVite.Name = "txt_lfilettoVite"
        Me.txt_lfilettoVite.Size = New System.Drawing.Size(55, 20)
        Me.Label16.Location = New System.Drawing.Point(220, 78)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(152, 15)
        Me.Label16.Text = "acciaio viti"
        Me.Label393.Location = New System.Drawing.Point(3, 102)
        Me.Label393.Name = "Label393"
        Me.Label393.Size = New System.Drawing.Size(152, 15)
        Me.Label393.Text = "produttore"
        Me.txt_lVite.Location = New System.Drawing.Point(372, 27)
        Me.txt_lVite.Name = "txt_lVite"
        Me.txt_lVite.Size = New System.Drawing.Size(55, 20)
        Me.Label390.Location = New System.Drawing.Point(3, 126)
        Me.Label390.Name = "Label390"
        Me.Label390.Size = New System.Drawing.Size(152, 15)
        Me.Label390.Text = "tipo vite"
        Me.Label15.Location = New System.Drawing.Point(295, 123)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(152, 15)
        Me.Label15.Text = "fu,k [N/mm²]"
        Me.txt_EstrazioneVite.Location = New System.Drawing.Point(155, 51)
        Me.txt_EstrazioneVite.Name = "txt_EstrazioneVite"
        Me.txt_EstrazioneVite.Size = New System.Drawing.Size(55, 20)
        Me.txt_dTestaVite.Location = New System.Drawing.Point(372, 51)
        Me.txt_dTestaVite.Name = "txt_dTestaVite"
        Me.txt_dTestaVite.Size = New System.Drawing.Size(55, 20)
        Me.cbx_estrazioneVite.Location = New System.Drawing.Point(235, 147)
        Me.cbx_estrazioneVite.Name = "cbx_estrazioneVite"
        Me.cbx_estrazioneVite.Size = New System.Drawing.Size(96, 17)
        Me.cbx_estrazioneVite.Text = "estrazione"
        Me.cbx_estrazioneVite.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 147)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(152, 15)
        Me.Label14.Text = "l minima [mm]"
        Me.txt_dnoccioloVite.Location = New System.Drawing.Point(155, 75)
        Me.txt_dnoccioloVite.Name = "txt_dnoccioloVite"
        Me.txt_dnoccioloVite.Size = New System.Drawing.Size(55, 20)
        Me.cmb_Sviti.Location = New System.Drawing.Point(372, 75)
        Me.cmb_Sviti.Name = "cmb_Sviti"
        Me.cmb_Sviti.Size = New System.Drawing.Size(130, 21)
        Me.Label20.Name = "Label20"
        Me.Label20.Visible = False
        Me.lbl_fukV.Location = New System.Drawing.Point(447, 123)
        Me.lbl_fukV.Name = "lbl_fukV"
        Me.lbl_fukV.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label391.Name = "Label391"
        Me.Label391.Visible = False
        Me.Label112.Name = "Label112"
        Me.Label112.Visible = False
        Me.GroupBox12.Controls.Add(Me.cbx_preforoVite)
        Me.GroupBox12.Controls.Add(Me.Label285)
        Me.GroupBox12.Controls.Add(Me.cbx_sfalsatoVite)
        Me.GroupBox12.Location = New System.Drawing.Point(337, 147)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(210, 43)
        Me.GroupBox12.Text = "Opzioni"
        Me.cbx_preforoVite.Location = New System.Drawing.Point(6, 17)
        Me.cbx_preforoVite.Name = "cbx_preforoVite"
        Me.cbx_preforoVite.Size = New System.Drawing.Size(75, 17)
        Me.cbx_preforoVite.Text = "preforo"
        Me.cbx_preforoVite.AutoSize = True
        Me.Label285.Name = "Label285"
        Me.Label285.Visible = False
        Me.cbx_sfalsatoVite.Location = New System.Drawing.Point(87, 17)
        Me.cbx_sfalsatoVite.Name = "cbx_sfalsatoVite"
        Me.cbx_sfalsatoVite.Size = New System.Drawing.Size(117, 17)
        Me.cbx_sfalsatoVite.Text = "viti sfalsate"
        Me.cbx_sfalsatoVite.AutoSize = True
        Me.Label111.Name = "Label111"
        Me.Label111.Visible = False
        Me.Label264.Name = "Label264"
        Me.Label264.Visible = False
        Me.lbl_LviteMin.Location = New System.Drawing.Point(155, 147)
        Me.lbl_LviteMin.Name = "lbl_LviteMin"
        Me.lbl_LviteMin.Size = New System.Drawing.Size(70, 16)
        Me.lbl_LviteMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ckb_rondVite.Location = New System.Drawing.Point(3, 193)
        Me.ckb_rondVite.Name = "ckb_rondVite"
        Me.ckb_rondVite.Size = New System.Drawing.Size(82, 17)
        Me.ckb_rondVite.Text = "rondella"
        Me.ckb_rondVite.AutoSize = True
        Me.lsb_catViti.Location = New System.Drawing.Point(91, 193)
        Me.lsb_catViti.Name = "lsb_catViti"
        Me.lsb_catViti.Size = New System.Drawing.Size(200, 95)
        Me.TabPage3.Controls.Add(Me.Label290)
        Me.TabPage3.Controls.Add(Me.Label291)
        Me.TabPage3.Controls.Add(Me.Label114)
        Me.TabPage3.Controls.Add(Me.lbl_fukP)
        Me.TabPage3.Controls.Add(Me.cmb_Sperni)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.txt_lPerno)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.txt_dPerno)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.PictureBox4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(551, 258)
        Me.TabPage3.Text = "Perni"
        Me.Label290.Location = New System.Drawing.Point(3, 6)
        Me.Label290.Name = "Label290"
        Me.Label290.Size = New System.Drawing.Size(90, 15)
        Me.Label290.Text = "acciaio perni"
        Me.Label291.Location = New System.Drawing.Point(233, 6)
        Me.Label291.Name = "Label291"
        Me.Label291.Size = New System.Drawing.Size(90, 15)
        Me.Label291.Text = "l perno [mm]"
        Me.Label114.Location = New System.Drawing.Point(388, 6)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(90, 15)
        Me.Label114.Text = "d perno [mm]"
        Me.lbl_fukP.Location = New System.Drawing.Point(93, 27)
        Me.lbl_fukP.Name = "lbl_fukP"
        Me.lbl_fukP.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmb_Sperni.Location = New System.Drawing.Point(93, 3)
        Me.cmb_Sperni.Name = "cmb_Sperni"
        Me.cmb_Sperni.Size = New System.Drawing.Size(130, 21)
        Me.Label22.Location = New System.Drawing.Point(3, 27)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 15)
        Me.Label22.Text = "fu,k [N/mm²]"
        Me.txt_lPerno.Location = New System.Drawing.Point(323, 3)
        Me.txt_lPerno.Name = "txt_lPerno"
        Me.txt_lPerno.Size = New System.Drawing.Size(55, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Visible = False
        Me.txt_dPerno.Location = New System.Drawing.Point(478, 3)
        Me.txt_dPerno.Name = "txt_dPerno"
        Me.txt_dPerno.Size = New System.Drawing.Size(55, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Visible = False
        Me.Label25.Name = "Label25"
        Me.Label25.Visible = False
        Me.PictureBox4.Location = New System.Drawing.Point(173, 27)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(120, 90)
        Me.TabPage4.Controls.Add(Me.Label104)
        Me.TabPage4.Controls.Add(Me.lbl_drondMax)
        Me.TabPage4.Controls.Add(Me.Label296)
        Me.TabPage4.Controls.Add(Me.cmb_contrastoBull)
        Me.TabPage4.Controls.Add(Me.Label292)
        Me.TabPage4.Controls.Add(Me.Label293)
        Me.TabPage4.Controls.Add(Me.Label286)
        Me.TabPage4.Controls.Add(Me.Label287)
        Me.TabPage4.Controls.Add(Me.Label117)
        Me.TabPage4.Controls.Add(Me.lbl_fukB)
        Me.TabPage4.Controls.Add(Me.cmb_Sbulloni)
        Me.TabPage4.Controls.Add(Me.Label33)
        Me.TabPage4.Controls.Add(Me.txt_SPiaBull)
        Me.TabPage4.Controls.Add(Me.Label34)
        Me.TabPage4.Controls.Add(Me.Label32)
        Me.TabPage4.Controls.Add(Me.Label30)
        Me.TabPage4.Controls.Add(Me.txt_dRondBull)
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.Label26)
        Me.TabPage4.Controls.Add(Me.txt_lBull)
        Me.TabPage4.Controls.Add(Me.Label27)
        Me.TabPage4.Controls.Add(Me.txt_dBull)
        Me.TabPage4.Controls.Add(Me.Label28)
        Me.TabPage4.Controls.Add(Me.Label29)
        Me.TabPage4.Controls.Add(Me.PictureBox5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(551, 258)
        Me.TabPage4.Text = "Bulloni"
        Me.Label104.Location = New System.Drawing.Point(3, 6)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(122, 15)
        Me.Label104.Text = "contrasto"
        Me.lbl_drondMax.Location = New System.Drawing.Point(125, 75)
        Me.lbl_drondMax.Name = "lbl_drondMax"
        Me.lbl_drondMax.Size = New System.Drawing.Size(70, 16)
        Me.lbl_drondMax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label296.Location = New System.Drawing.Point(265, 6)
        Me.Label296.Name = "Label296"
        Me.Label296.Size = New System.Drawing.Size(122, 15)
        Me.Label296.Text = "acciaio bulloni"
        Me.cmb_contrastoBull.Location = New System.Drawing.Point(125, 3)
        Me.cmb_contrastoBull.Name = "cmb_contrastoBull"
        Me.cmb_contrastoBull.Size = New System.Drawing.Size(130, 21)
        Me.Label292.Location = New System.Drawing.Point(3, 30)
        Me.Label292.Name = "Label292"
        Me.Label292.Size = New System.Drawing.Size(122, 15)
        Me.Label292.Text = "sp. piastra [mm]"
        Me.Label293.Location = New System.Drawing.Point(190, 30)
        Me.Label293.Name = "Label293"
        Me.Label293.Size = New System.Drawing.Size(122, 15)
        Me.Label293.Text = "d rondella [mm]"
        Me.Label286.Location = New System.Drawing.Point(3, 54)
        Me.Label286.Name = "Label286"
        Me.Label286.Size = New System.Drawing.Size(122, 15)
        Me.Label286.Text = "l bullone [mm]"
        Me.Label287.Location = New System.Drawing.Point(190, 54)
        Me.Label287.Name = "Label287"
        Me.Label287.Size = New System.Drawing.Size(122, 15)
        Me.Label287.Text = "d bullone [mm]"
        Me.Label117.Location = New System.Drawing.Point(3, 75)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(122, 15)
        Me.Label117.Text = "d rondella max [mm]"
        Me.lbl_fukB.Location = New System.Drawing.Point(327, 75)
        Me.lbl_fukB.Name = "lbl_fukB"
        Me.lbl_fukB.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmb_Sbulloni.Location = New System.Drawing.Point(387, 3)
        Me.cmb_Sbulloni.Name = "cmb_Sbulloni"
        Me.cmb_Sbulloni.Size = New System.Drawing.Size(130, 21)
        Me.Label33.Location = New System.Drawing.Point(205, 75)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(122, 15)
        Me.Label33.Text = "fu,k [N/mm²]"
        Me.txt_SPiaBull.Location = New System.Drawing.Point(125, 27)
        Me.txt_SPiaBull.Name = "txt_SPiaBull"
        Me.txt_SPiaBull.Size = New System.Drawing.Size(55, 20)
        Me.Label34.Name = "Label34"
        Me.Label34.Visible = False
        Me.Label32.Name = "Label32"
        Me.Label32.Visible = False
        Me.Label30.Name = "Label30"
        Me.Label30.Visible = False
        Me.txt_dRondBull.Location = New System.Drawing.Point(312, 27)
        Me.txt_dRondBull.Name = "txt_dRondBull"
        Me.txt_dRondBull.Size = New System.Drawing.Size(55, 20)
        Me.Label31.Name = "Label31"
        Me.Label31.Visible = False
        Me.Label26.Name = "Label26"
        Me.Label26.Visible = False
        Me.txt_lBull.Location = New System.Drawing.Point(125, 51)
        Me.txt_lBull.Name = "txt_lBull"
        Me.txt_lBull.Size = New System.Drawing.Size(55, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Visible = False
        Me.txt_dBull.Location = New System.Drawing.Point(312, 51)
        Me.txt_dBull.Name = "txt_dBull"
        Me.txt_dBull.Size = New System.Drawing.Size(55, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.Visible = False
        Me.Label29.Name = "Label29"
        Me.Label29.Visible = False
        Me.PictureBox5.Location = New System.Drawing.Point(407, 75)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(120, 90)
        Me.TabPage5.Controls.Add(Me.GroupBox13)
        Me.TabPage5.Controls.Add(Me.Label297)
        Me.TabPage5.Controls.Add(Me.lbl_lungMinGraf)
        Me.TabPage5.Controls.Add(Me.Label294)
        Me.TabPage5.Controls.Add(Me.Label295)
        Me.TabPage5.Controls.Add(Me.Label267)
        Me.TabPage5.Controls.Add(Me.txt_lGraff)
        Me.TabPage5.Controls.Add(Me.Label269)
        Me.TabPage5.Controls.Add(Me.Label106)
        Me.TabPage5.Controls.Add(Me.txt_dGraff)
        Me.TabPage5.Controls.Add(Me.Label202)
        Me.TabPage5.Controls.Add(Me.Label110)
        Me.TabPage5.Controls.Add(Me.lbl_fukG)
        Me.TabPage5.Controls.Add(Me.cmb_Sgraffe)
        Me.TabPage5.Controls.Add(Me.PictureBox12)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(551, 258)
        Me.TabPage5.Text = "Graffe"
        Me.GroupBox13.Controls.Add(Me.cbx_angInfGraf)
        Me.GroupBox13.Location = New System.Drawing.Point(347, 27)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(199, 43)
        Me.GroupBox13.Text = "Opzioni"
        Me.cbx_angInfGraf.Location = New System.Drawing.Point(6, 17)
        Me.cbx_angInfGraf.Name = "cbx_angInfGraf"
        Me.cbx_angInfGraf.Size = New System.Drawing.Size(187, 17)
        Me.cbx_angInfGraf.Text = "angolo infissione < 30°"
        Me.cbx_angInfGraf.AutoSize = True
        Me.Label297.Location = New System.Drawing.Point(3, 6)
        Me.Label297.Name = "Label297"
        Me.Label297.Size = New System.Drawing.Size(92, 15)
        Me.Label297.Text = "l graffa [mm]"
        Me.lbl_lungMinGraf.Location = New System.Drawing.Point(95, 27)
        Me.lbl_lungMinGraf.Name = "lbl_lungMinGraf"
        Me.lbl_lungMinGraf.Size = New System.Drawing.Size(70, 16)
        Me.lbl_lungMinGraf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label294.Location = New System.Drawing.Point(160, 6)
        Me.Label294.Name = "Label294"
        Me.Label294.Size = New System.Drawing.Size(92, 15)
        Me.Label294.Text = "d graffa [mm]"
        Me.Label295.Location = New System.Drawing.Point(317, 6)
        Me.Label295.Name = "Label295"
        Me.Label295.Size = New System.Drawing.Size(92, 15)
        Me.Label295.Text = "acciaio graffe"
        Me.Label267.Location = New System.Drawing.Point(3, 27)
        Me.Label267.Name = "Label267"
        Me.Label267.Size = New System.Drawing.Size(92, 15)
        Me.Label267.Text = "l minima [mm]"
        Me.txt_lGraff.Location = New System.Drawing.Point(95, 3)
        Me.txt_lGraff.Name = "txt_lGraff"
        Me.txt_lGraff.Size = New System.Drawing.Size(55, 20)
        Me.Label269.Location = New System.Drawing.Point(175, 27)
        Me.Label269.Name = "Label269"
        Me.Label269.Size = New System.Drawing.Size(92, 15)
        Me.Label269.Text = "fu,k [N/mm²]"
        Me.Label106.Name = "Label106"
        Me.Label106.Visible = False
        Me.txt_dGraff.Location = New System.Drawing.Point(252, 3)
        Me.txt_dGraff.Name = "txt_dGraff"
        Me.txt_dGraff.Size = New System.Drawing.Size(55, 20)
        Me.Label202.Name = "Label202"
        Me.Label202.Visible = False
        Me.Label110.Name = "Label110"
        Me.Label110.Visible = False
        Me.lbl_fukG.Location = New System.Drawing.Point(267, 27)
        Me.lbl_fukG.Name = "lbl_fukG"
        Me.lbl_fukG.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmb_Sgraffe.Location = New System.Drawing.Point(409, 3)
        Me.cmb_Sgraffe.Name = "cmb_Sgraffe"
        Me.cmb_Sgraffe.Size = New System.Drawing.Size(130, 21)
        Me.PictureBox12.Location = New System.Drawing.Point(3, 73)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(120, 90)
        Me.cmb_legno1.Location = New System.Drawing.Point(3, 327)
        Me.cmb_legno1.Name = "cmb_legno1"
        Me.cmb_legno1.Size = New System.Drawing.Size(115, 21)
        Me.Label35.Name = "Label35"
        Me.Label35.Visible = False
        Me.Label36.Name = "Label36"
        Me.Label36.Visible = False
        Me.lbl_ang1.Location = New System.Drawing.Point(121, 350)
        Me.lbl_ang1.Name = "lbl_ang1"
        Me.lbl_ang1.Size = New System.Drawing.Size(78, 15)
        Me.lbl_ang1.Text = "angolo fibra 1"
        Me.Label37.Name = "Label37"
        Me.Label37.Visible = False
        Me.lbl_ang1UNI.Location = New System.Drawing.Point(247, 350)
        Me.lbl_ang1UNI.Name = "lbl_ang1UNI"
        Me.lbl_ang1UNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_ang1UNI.Text = "°"
        Me.Label39.Name = "Label39"
        Me.Label39.Visible = False
        Me.lbl_t1UNI.Location = New System.Drawing.Point(247, 329)
        Me.lbl_t1UNI.Name = "lbl_t1UNI"
        Me.lbl_t1UNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_t1UNI.Text = "mm"
        Me.Label41.Name = "Label41"
        Me.Label41.Visible = False
        Me.lbl_t2.Location = New System.Drawing.Point(406, 329)
        Me.lbl_t2.Name = "lbl_t2"
        Me.lbl_t2.Size = New System.Drawing.Size(78, 15)
        Me.lbl_t2.Text = "t2"
        Me.Label42.Name = "Label42"
        Me.Label42.Visible = False
        Me.lbl_t2UNI.Location = New System.Drawing.Point(532, 329)
        Me.lbl_t2UNI.Name = "lbl_t2UNI"
        Me.lbl_t2UNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_t2UNI.Text = "mm"
        Me.lbl_t1.Location = New System.Drawing.Point(121, 329)
        Me.lbl_t1.Name = "lbl_t1"
        Me.lbl_t1.Size = New System.Drawing.Size(78, 15)
        Me.lbl_t1.Text = "t1"
        Me.lbl_ang2UNI.Location = New System.Drawing.Point(532, 350)
        Me.lbl_ang2UNI.Name = "lbl_ang2UNI"
        Me.lbl_ang2UNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_ang2UNI.Text = "°"
        Me.lbl_ang2.Location = New System.Drawing.Point(406, 350)
        Me.lbl_ang2.Name = "lbl_ang2"
        Me.lbl_ang2.Size = New System.Drawing.Size(78, 15)
        Me.lbl_ang2.Text = "angolo fibra 2"
        Me.lst_collegatiGiunto.Location = New System.Drawing.Point(113, 0)
        Me.lst_collegatiGiunto.Name = "lst_collegatiGiunto"
        Me.lst_collegatiGiunto.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_collegatiGiunto.ItemHeight = 48
        Me.lst_collegatiGiunto.Size = New System.Drawing.Size(240, 52)
        Me.btn_opzioni_0.Location = New System.Drawing.Point(432, 1)
        Me.btn_opzioni_0.Name = "btn_opzioni_0"
        Me.btn_opzioni_0.Size = New System.Drawing.Size(75, 23)
        Me.btn_opzioni_0.Text = "Opzioni"
        Me.pbx_cl.Name = "pbx_cl"
        Me.pbx_cl.Visible = False
        Me.Angolari.Controls.Add(Me.Label405)
        Me.Angolari.Controls.Add(Me.lst_Angolari_Anc1)
        Me.Angolari.Controls.Add(Me.txt_Angolari_BP)
        Me.Angolari.Controls.Add(Me.cmb_Angolari_Legno)
        Me.Angolari.Controls.Add(Me.Label403)
        Me.Angolari.Controls.Add(Me.Label404)
        Me.Angolari.Controls.Add(Me.rdb_Angolari_NA2)
        Me.Angolari.Controls.Add(Me.rdb_Angolari_NA1)
        Me.Angolari.Controls.Add(Me.Label400)
        Me.Angolari.Controls.Add(Me.Label375)
        Me.Angolari.Controls.Add(Me.txt_Angolari_N)
        Me.Angolari.Controls.Add(Me.Label376)
        Me.Angolari.Controls.Add(Me.txt_Angolari_T)
        Me.Angolari.Controls.Add(Me.Label396)
        Me.Angolari.Controls.Add(Me.Label398)
        Me.Angolari.Controls.Add(Me.Label399)
        Me.Angolari.Controls.Add(Me.Label407)
        Me.Angolari.Controls.Add(Me.Label406)
        Me.Angolari.Controls.Add(Me.lst_Angolari_Anc2)
        Me.Angolari.Controls.Add(Me.lbl_fukAng2)
        Me.Angolari.Controls.Add(Me.lbl_fukAng1)
        Me.Angolari.Controls.Add(Me.Panel11)
        Me.Angolari.Controls.Add(Me.Button11)
        Me.Angolari.Controls.Add(Me.Label318)
        Me.Angolari.Controls.Add(Me.Label370)
        Me.Angolari.Controls.Add(Me.cmb_Angolari_Ang)
        Me.Angolari.Controls.Add(Me.pbx_AngolariL1)
        Me.Angolari.Controls.Add(Me.PictureBox14)
        Me.Angolari.Controls.Add(Me.pbx_AngolariL2)
        Me.Angolari.Controls.Add(Me.chk_reportDstG)
        Me.Angolari.Location = New System.Drawing.Point(4, 22)
        Me.Angolari.Name = "Angolari"
        Me.Angolari.Size = New System.Drawing.Size(551, 536)
        Me.Angolari.Text = "Angolari"
        Me.Angolari.AutoScroll = True
        Me.Label405.Location = New System.Drawing.Point(3, 6)
        Me.Label405.Name = "Label405"
        Me.Label405.Size = New System.Drawing.Size(122, 15)
        Me.Label405.Text = "b parete [mm]"
        Me.lst_Angolari_Anc1.Location = New System.Drawing.Point(205, 75)
        Me.lst_Angolari_Anc1.Name = "lst_Angolari_Anc1"
        Me.lst_Angolari_Anc1.Size = New System.Drawing.Size(200, 95)
        Me.txt_Angolari_BP.Location = New System.Drawing.Point(125, 3)
        Me.txt_Angolari_BP.Name = "txt_Angolari_BP"
        Me.txt_Angolari_BP.Size = New System.Drawing.Size(55, 20)
        Me.cmb_Angolari_Legno.Location = New System.Drawing.Point(312, 3)
        Me.cmb_Angolari_Legno.Name = "cmb_Angolari_Legno"
        Me.cmb_Angolari_Legno.Size = New System.Drawing.Size(130, 21)
        Me.Label403.Location = New System.Drawing.Point(190, 6)
        Me.Label403.Name = "Label403"
        Me.Label403.Size = New System.Drawing.Size(122, 15)
        Me.Label403.Text = "legno"
        Me.Label404.Location = New System.Drawing.Point(3, 30)
        Me.Label404.Name = "Label404"
        Me.Label404.Size = New System.Drawing.Size(122, 15)
        Me.Label404.Text = "Trazione N [kN]"
        Me.rdb_Angolari_NA2.Location = New System.Drawing.Point(460, 28)
        Me.rdb_Angolari_NA2.Name = "rdb_Angolari_NA2"
        Me.rdb_Angolari_NA2.Size = New System.Drawing.Size(96, 17)
        Me.rdb_Angolari_NA2.Text = "2 angolari"
        Me.rdb_Angolari_NA2.AutoSize = True
        Me.rdb_Angolari_NA1.Location = New System.Drawing.Point(375, 28)
        Me.rdb_Angolari_NA1.Name = "rdb_Angolari_NA1"
        Me.rdb_Angolari_NA1.Size = New System.Drawing.Size(96, 17)
        Me.rdb_Angolari_NA1.Text = "1 angolare"
        Me.rdb_Angolari_NA1.AutoSize = True
        Me.rdb_Angolari_NA1.Checked = True
        Me.Label400.Location = New System.Drawing.Point(190, 30)
        Me.Label400.Name = "Label400"
        Me.Label400.Size = New System.Drawing.Size(122, 15)
        Me.Label400.Text = "Taglio T [kN]"
        Me.rdb_Angolari_DF1.Location = New System.Drawing.Point(3, 3)
        Me.rdb_Angolari_DF1.Name = "rdb_Angolari_DF1"
        Me.rdb_Angolari_DF1.Size = New System.Drawing.Size(103, 17)
        Me.rdb_Angolari_DF1.Text = "lamelle traverse"
        Me.rdb_Angolari_DF1.AutoSize = True
        Me.rdb_Angolari_DF1.Checked = True
        Me.rdb_Angolari_DF2.Location = New System.Drawing.Point(3, 26)
        Me.rdb_Angolari_DF2.Name = "rdb_Angolari_DF2"
        Me.rdb_Angolari_DF2.Size = New System.Drawing.Size(103, 17)
        Me.rdb_Angolari_DF2.Text = "lamelle montanti"
        Me.rdb_Angolari_DF2.AutoSize = True
        Me.Label375.Location = New System.Drawing.Point(3, 54)
        Me.Label375.Name = "Label375"
        Me.Label375.Size = New System.Drawing.Size(122, 15)
        Me.Label375.Text = "angolare"
        Me.txt_Angolari_N.Location = New System.Drawing.Point(125, 27)
        Me.txt_Angolari_N.Name = "txt_Angolari_N"
        Me.txt_Angolari_N.Size = New System.Drawing.Size(55, 20)
        Me.Label376.Location = New System.Drawing.Point(265, 51)
        Me.Label376.Name = "Label376"
        Me.Label376.Size = New System.Drawing.Size(122, 15)
        Me.Label376.Text = "fu,k lato 2 [N/mm²]"
        Me.txt_Angolari_T.Location = New System.Drawing.Point(312, 27)
        Me.txt_Angolari_T.Name = "txt_Angolari_T"
        Me.txt_Angolari_T.Size = New System.Drawing.Size(55, 20)
        Me.Label396.Location = New System.Drawing.Point(3, 75)
        Me.Label396.Name = "Label396"
        Me.Label396.Size = New System.Drawing.Size(122, 15)
        Me.Label396.Text = "fu,k lato 1 [N/mm²]"
        Me.Label398.Location = New System.Drawing.Point(3, 99)
        Me.Label398.Name = "Label398"
        Me.Label398.Size = New System.Drawing.Size(122, 15)
        Me.Label398.Text = "connettori lato 1"
        Me.Label399.Location = New System.Drawing.Point(3, 176)
        Me.Label399.Name = "Label399"
        Me.Label399.Size = New System.Drawing.Size(100, 15)
        Me.Label399.Text = "connettori lato 2"
        Me.Label407.Name = "Label407"
        Me.Label407.Visible = False
        Me.Label406.Name = "Label406"
        Me.Label406.Visible = False
        Me.lst_Angolari_Anc2.Location = New System.Drawing.Point(105, 173)
        Me.lst_Angolari_Anc2.Name = "lst_Angolari_Anc2"
        Me.lst_Angolari_Anc2.Size = New System.Drawing.Size(200, 95)
        Me.lbl_fukAng2.Location = New System.Drawing.Point(387, 51)
        Me.lbl_fukAng2.Name = "lbl_fukAng2"
        Me.lbl_fukAng2.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukAng2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_fukAng1.Location = New System.Drawing.Point(125, 75)
        Me.lbl_fukAng1.Name = "lbl_fukAng1"
        Me.lbl_fukAng1.Size = New System.Drawing.Size(70, 16)
        Me.lbl_fukAng1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_errore.Location = New System.Drawing.Point(3, 570)
        Me.lbl_errore.Name = "lbl_errore"
        Me.lbl_errore.ReadOnly = True
        Me.lbl_errore.Size = New System.Drawing.Size(559, 20)
        Me.lbl_errore.Visible = False
        Me.Panel11.Controls.Add(Me.rdb_Angolari_DF1)
        Me.Panel11.Controls.Add(Me.rdb_Angolari_DF2)
        Me.Panel11.Controls.Add(Me.pbx_col2)
        Me.Panel11.Controls.Add(Me.pbx_col1)
        Me.Panel11.Controls.Add(Me.lbl_foriLato2)
        Me.Panel11.Controls.Add(Me.Label411)
        Me.Panel11.Controls.Add(Me.lbl_foriLato1)
        Me.Panel11.Controls.Add(Me.Label408)
        Me.Panel11.Location = New System.Drawing.Point(3, 271)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(533, 120)
        Me.pbx_col2.Location = New System.Drawing.Point(347, 3)
        Me.pbx_col2.Name = "pbx_col2"
        Me.pbx_col2.Size = New System.Drawing.Size(120, 90)
        Me.pbx_col1.Location = New System.Drawing.Point(221, 3)
        Me.pbx_col1.Name = "pbx_col1"
        Me.pbx_col1.Size = New System.Drawing.Size(120, 90)
        Me.lbl_foriLato2.Location = New System.Drawing.Point(347, 96)
        Me.lbl_foriLato2.Name = "lbl_foriLato2"
        Me.lbl_foriLato2.Size = New System.Drawing.Size(56, 15)
        Me.Label411.Name = "Label411"
        Me.Label411.Visible = False
        Me.lbl_foriLato1.Location = New System.Drawing.Point(221, 96)
        Me.lbl_foriLato1.Name = "lbl_foriLato1"
        Me.lbl_foriLato1.Size = New System.Drawing.Size(56, 15)
        Me.Label408.Name = "Label408"
        Me.Label408.Visible = False
        Me.pbx_mini.Location = New System.Drawing.Point(430, 440)
        Me.pbx_mini.Name = "pbx_mini"
        Me.pbx_mini.Size = New System.Drawing.Size(120, 120)
        Me.pbx_mini.Visible = False
        Me.Button11.Location = New System.Drawing.Point(3, 394)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(123, 23)
        Me.Button11.Text = "Stampa su Excel"
        Me.cmb_AziendaViti.Location = New System.Drawing.Point(155, 99)
        Me.cmb_AziendaViti.Name = "cmb_AziendaViti"
        Me.cmb_AziendaViti.Size = New System.Drawing.Size(130, 21)
        Me.txt_ang_3.Location = New System.Drawing.Point(200, 400)
        Me.txt_ang_3.Name = "txt_ang_3"
        Me.txt_ang_3.Size = New System.Drawing.Size(44, 20)
        Me.lbl_ang3UNI.Location = New System.Drawing.Point(247, 404)
        Me.lbl_ang3UNI.Name = "lbl_ang3UNI"
        Me.lbl_ang3UNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_ang3UNI.Text = "°"
        Me.lbl_ang3.Location = New System.Drawing.Point(3, 404)
        Me.lbl_ang3.Name = "lbl_ang3"
        Me.lbl_ang3.Size = New System.Drawing.Size(195, 15)
        Me.lbl_ang3.Text = "angolo infissione vite"
        Me.Label414.Name = "Label414"
        Me.Label414.Visible = False
        Me.cmb_TipoViti.Location = New System.Drawing.Point(155, 123)
        Me.cmb_TipoViti.Name = "cmb_TipoViti"
        Me.cmb_TipoViti.Size = New System.Drawing.Size(130, 21)
        Me.Label412.Name = "Label412"
        Me.Label412.Visible = False
        Me.Pbx_imgVite.Location = New System.Drawing.Point(297, 193)
        Me.Pbx_imgVite.Name = "Pbx_imgVite"
        Me.Pbx_imgVite.Size = New System.Drawing.Size(120, 90)
        Me.lbl_tipoVite.Location = New System.Drawing.Point(3, 291)
        Me.lbl_tipoVite.Name = "lbl_tipoVite"
        Me.lbl_tipoVite.Size = New System.Drawing.Size(260, 15)
        Me.Label415.Name = "Label415"
        Me.Label415.Visible = False
        Me.schede.Controls.Add(Me.coll_0)
        Me.schede.Controls.Add(Me.coll_1)
        Me.schede.Controls.Add(Me.coll_2)
        Me.schede.Controls.Add(Me.coll_3)
        Me.schede.Controls.Add(Me.coll_4)
        Me.schede.Controls.Add(Me.coll_5)
        Me.schede.Controls.Add(Me.coll_6)
        Me.schede.Controls.Add(Me.coll_7)
        Me.schede.Controls.Add(Me.coll_8)
        Me.schede.Location = New System.Drawing.Point(58, 0)
        Me.schede.Name = "schede"
        Me.schede.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.schede.ItemSize = New System.Drawing.Size(1, 1)
        Me.schede.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.schede.Size = New System.Drawing.Size(408, 60)
        Me.coll_0.Controls.Add(Me.lst_matCollegati)
        Me.coll_0.Controls.Add(Me.lst_typeConnettori)
        Me.coll_0.Controls.Add(Me.Button16)
        Me.coll_0.Controls.Add(Me.Button17)
        Me.coll_0.Location = New System.Drawing.Point(4, 5)
        Me.coll_0.Name = "coll_0"
        Me.coll_0.Size = New System.Drawing.Size(400, 51)
        Me.coll_1.Location = New System.Drawing.Point(4, 5)
        Me.coll_1.Name = "coll_1"
        Me.coll_1.Size = New System.Drawing.Size(400, 51)
        Me.lst_matCollegati.Location = New System.Drawing.Point(40, 0)
        Me.lst_matCollegati.Name = "lst_matCollegati"
        Me.lst_matCollegati.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_matCollegati.ItemHeight = 48
        Me.lst_matCollegati.Size = New System.Drawing.Size(178, 52)
        Me.lst_typeConnettori.Location = New System.Drawing.Point(256, 0)
        Me.lst_typeConnettori.Name = "lst_typeConnettori"
        Me.lst_typeConnettori.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_typeConnettori.ItemHeight = 48
        Me.lst_typeConnettori.Size = New System.Drawing.Size(100, 52)
        Me.Tab_graph.Controls.Add(Me.T0)
        Me.Tab_graph.Controls.Add(Me.T1)
        Me.Tab_graph.Controls.Add(Me.T2)
        Me.Tab_graph.Controls.Add(Me.T3)
        Me.Tab_graph.Controls.Add(Me.T4)
        Me.Tab_graph.Location = New System.Drawing.Point(569, 90)
        Me.Tab_graph.Name = "Tab_graph"
        Me.Tab_graph.Size = New System.Drawing.Size(581, 400)
        Me.T0.Controls.Add(Me.txt_note)
        Me.T0.Controls.Add(Me.Label302)
        Me.T0.Controls.Add(Me.txt_operatore)
        Me.T0.Controls.Add(Me.Label333)
        Me.T0.Controls.Add(Me.txt_committente)
        Me.T0.Controls.Add(Me.Label346)
        Me.T0.Controls.Add(Me.DTP_data)
        Me.T0.Controls.Add(Me.txt_elementoProgetto)
        Me.T0.Controls.Add(Me.Label348)
        Me.T0.Controls.Add(Me.txt_indirizzoProgetto)
        Me.T0.Controls.Add(Me.Label349)
        Me.T0.Controls.Add(Me.lbl_EMutente)
        Me.T0.Controls.Add(Me.lbl_telutente)
        Me.T0.Controls.Add(Me.lbl_indirizzoUtente)
        Me.T0.Controls.Add(Me.lbl_utente)
        Me.T0.Controls.Add(Me.Label350)
        Me.T0.Controls.Add(Me.lbl_EM)
        Me.T0.Controls.Add(Me.lbl_tel)
        Me.T0.Controls.Add(Me.lbl_ut)
        Me.T0.Controls.Add(Me.txt_NomeProgetto)
        Me.T0.Controls.Add(Me.Label351)
        Me.T0.Controls.Add(Me.Label192)
        Me.T0.Controls.Add(Me.Label193)
        Me.T0.Controls.Add(Me.Panel6)
        Me.T0.Controls.Add(Me.Label196)
        Me.T0.Controls.Add(Me.Label197)
        Me.T0.Controls.Add(Me.Label301)
        Me.T0.Controls.Add(Me.Label320)
        Me.T0.Location = New System.Drawing.Point(4, 22)
        Me.T0.Name = "T0"
        Me.T0.Size = New System.Drawing.Size(573, 374)
        Me.T0.Text = "Dati generali"
        Me.T1.Controls.Add(Me.pbx_principale)
        Me.T1.Location = New System.Drawing.Point(4, 22)
        Me.T1.Name = "T1"
        Me.T1.Size = New System.Drawing.Size(573, 374)
        Me.T1.Text = "Schema"
        Me.T2.Controls.Add(Me.VPL_1)
        Me.T2.Controls.Add(Me.Chk_3D)
        Me.T2.Controls.Add(Me.Panel2)
        Me.T2.Location = New System.Drawing.Point(4, 22)
        Me.T2.Name = "T2"
        Me.T2.Size = New System.Drawing.Size(573, 374)
        Me.T2.Text = "Giunto 3D"
        Me.T3.Controls.Add(Me.lbl_nota)
        Me.T3.Location = New System.Drawing.Point(4, 22)
        Me.T3.Name = "T3"
        Me.T3.Size = New System.Drawing.Size(573, 374)
        Me.T3.Text = "Note"
        Me.lbl_nota.Name = "lbl_nota"
        Me.lbl_nota.Size = New System.Drawing.Size(573, 374)
        Me.lbl_nota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tab_ris.Controls.Add(Me.TabPage7)
        Me.Tab_ris.Controls.Add(Me.TabPage18)
        Me.Tab_ris.Controls.Add(Me.TabPage19)
        Me.Tab_ris.Location = New System.Drawing.Point(569, 492)
        Me.Tab_ris.Name = "Tab_ris"
        Me.Tab_ris.Size = New System.Drawing.Size(581, 158)
        Me.TabPage7.Controls.Add(Me.lbx_allerta)
        Me.TabPage7.Controls.Add(Me.lbl_allert)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(573, 132)
        Me.TabPage7.Text = "Allerte"
        Me.TabPage18.Controls.Add(Me.dgw_RisSint)
        Me.TabPage18.Location = New System.Drawing.Point(4, 22)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Size = New System.Drawing.Size(573, 132)
        Me.TabPage18.Text = "Sintesi"
        Me.TabPage19.Controls.Add(Me.dgw_risultati)
        Me.TabPage19.Location = New System.Drawing.Point(4, 22)
        Me.TabPage19.Name = "TabPage19"
        Me.TabPage19.Size = New System.Drawing.Size(573, 132)
        Me.TabPage19.Text = "Risultati"
        Me.Label265.Name = "Label265"
        Me.Label265.Visible = False
        Me.Label281.Name = "Label281"
        Me.Label281.Visible = False
        Me.lbl_Rdv.Location = New System.Drawing.Point(191, 542)
        Me.lbl_Rdv.Name = "lbl_Rdv"
        Me.lbl_Rdv.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Rdv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label444.Name = "Label444"
        Me.Label444.Visible = False
        Me.Label445.Name = "Label445"
        Me.Label445.Visible = False
        Me.Label446.Name = "Label446"
        Me.Label446.Visible = False
        Me.txt_Taglio.Location = New System.Drawing.Point(191, 476)
        Me.txt_Taglio.Name = "txt_Taglio"
        Me.txt_Taglio.Size = New System.Drawing.Size(55, 20)
        Me.Label447.Name = "Label447"
        Me.Label447.Visible = False
        Me.cmb_legno2.Location = New System.Drawing.Point(288, 327)
        Me.cmb_legno2.Name = "cmb_legno2"
        Me.cmb_legno2.Size = New System.Drawing.Size(115, 21)
        Me.Label284.Name = "Label284"
        Me.Label284.Visible = False
        Me.lbl_connettore.Location = New System.Drawing.Point(3, 563)
        Me.lbl_connettore.Name = "lbl_connettore"
        Me.lbl_connettore.Size = New System.Drawing.Size(260, 15)
        Me.lbl_commessione.Name = "lbl_commessione"
        Me.lbl_commessione.Visible = False
        Me.dgw_risultati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgw_risultati.Name = "dgw_risultati"
        Me.dgw_risultati.AllowUserToAddRows = False
        Me.dgw_risultati.Size = New System.Drawing.Size(573, 132)
        Me.dgw_risultati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Column1.Name = "Column1"
        Me.Column1.HeaderText = "Verifica"
        Me.Column1.Width = 300
        Me.Column2.Name = "Column2"
        Me.Column2.HeaderText = "Valore"
        Me.lbx_allerta.Location = New System.Drawing.Point(0, 18)
        Me.lbx_allerta.Name = "lbx_allerta"
        Me.lbx_allerta.Size = New System.Drawing.Size(573, 114)
        Me.dgw_RisSint.Name = "dgw_RisSint"
        Me.dgw_RisSint.AllowUserToAddRows = False
        Me.dgw_RisSint.Size = New System.Drawing.Size(573, 130)
        Me.pnl_scheda0.Controls.Add(Me.Label7)
        Me.pnl_scheda0.Controls.Add(Me.Label38)
        Me.pnl_scheda0.Controls.Add(Me.Label5)
        Me.pnl_scheda0.Controls.Add(Me.Label6)
        Me.pnl_scheda0.Controls.Add(Me.Label3)
        Me.pnl_scheda0.Controls.Add(Me.Label1)
        Me.pnl_scheda0.Controls.Add(Me.Label2)
        Me.pnl_scheda0.Controls.Add(Me.Label355)
        Me.pnl_scheda0.Controls.Add(Me.lbl_massaPannUNI)
        Me.pnl_scheda0.Controls.Add(Me.lbl_MassaPannello)
        Me.pnl_scheda0.Controls.Add(Me.txt_MassaPannello)
        Me.pnl_scheda0.Controls.Add(Me.txt_t1)
        Me.pnl_scheda0.Controls.Add(Me.txt_DC)
        Me.pnl_scheda0.Controls.Add(Me.txt_NF)
        Me.pnl_scheda0.Controls.Add(Me.txt_ang_1)
        Me.pnl_scheda0.Controls.Add(Me.txt_NC)
        Me.pnl_scheda0.Controls.Add(Me.txt_t2)
        Me.pnl_scheda0.Controls.Add(Me.txt_DF)
        Me.pnl_scheda0.Controls.Add(Me.txt_ang_2)
        Me.pnl_scheda0.Controls.Add(Me.cmb_tipoPannello)
        Me.pnl_scheda0.Controls.Add(Me.Label300)
        Me.pnl_scheda0.Controls.Add(Me.Label299)
        Me.pnl_scheda0.Controls.Add(Me.Label298)
        Me.pnl_scheda0.Controls.Add(Me.Label263)
        Me.pnl_scheda0.Controls.Add(Me.lbl_t1Min)
        Me.pnl_scheda0.Controls.Add(Me.lbl_distParallMin)
        Me.pnl_scheda0.Controls.Add(Me.lbl_distPerpMin)
        Me.pnl_scheda0.Controls.Add(Me.lbl_t2Min)
        Me.pnl_scheda0.Controls.Add(Me.Label4)
        Me.pnl_scheda0.Controls.Add(Me.lbl_neff)
        Me.pnl_scheda0.Controls.Add(Me.Tab1)
        Me.pnl_scheda0.Controls.Add(Me.cmb_legno1)
        Me.pnl_scheda0.Controls.Add(Me.Label35)
        Me.pnl_scheda0.Controls.Add(Me.Label36)
        Me.pnl_scheda0.Controls.Add(Me.lbl_ang1)
        Me.pnl_scheda0.Controls.Add(Me.Label37)
        Me.pnl_scheda0.Controls.Add(Me.lbl_ang1UNI)
        Me.pnl_scheda0.Controls.Add(Me.Label39)
        Me.pnl_scheda0.Controls.Add(Me.lbl_t1UNI)
        Me.pnl_scheda0.Controls.Add(Me.Label41)
        Me.pnl_scheda0.Controls.Add(Me.lbl_t2)
        Me.pnl_scheda0.Controls.Add(Me.Label42)
        Me.pnl_scheda0.Controls.Add(Me.lbl_t2UNI)
        Me.pnl_scheda0.Controls.Add(Me.lbl_t1)
        Me.pnl_scheda0.Controls.Add(Me.lbl_ang2UNI)
        Me.pnl_scheda0.Controls.Add(Me.lbl_ang2)
        Me.pnl_scheda0.Controls.Add(Me.txt_ang_3)
        Me.pnl_scheda0.Controls.Add(Me.lbl_ang3UNI)
        Me.pnl_scheda0.Controls.Add(Me.lbl_ang3)
        Me.pnl_scheda0.Controls.Add(Me.Label265)
        Me.pnl_scheda0.Controls.Add(Me.Label281)
        Me.pnl_scheda0.Controls.Add(Me.lbl_Rdv)
        Me.pnl_scheda0.Controls.Add(Me.Label444)
        Me.pnl_scheda0.Controls.Add(Me.Label445)
        Me.pnl_scheda0.Controls.Add(Me.Label446)
        Me.pnl_scheda0.Controls.Add(Me.txt_Taglio)
        Me.pnl_scheda0.Controls.Add(Me.Label447)
        Me.pnl_scheda0.Controls.Add(Me.cmb_legno2)
        Me.pnl_scheda0.Controls.Add(Me.Label284)
        Me.pnl_scheda0.Controls.Add(Me.lbl_connettore)
        Me.pnl_scheda0.Controls.Add(Me.lbl_commessione)
        Me.pnl_scheda0.Name = "pnl_scheda0"
        Me.pnl_scheda0.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbx_norma_.Location = New System.Drawing.Point(1056, 25)
        Me.pbx_norma_.Name = "pbx_norma_"
        Me.pbx_norma_.Size = New System.Drawing.Size(40, 40)
        Me.cmb_norma_.Location = New System.Drawing.Point(922, 27)
        Me.cmb_norma_.Name = "cmb_norma_"
        Me.cmb_norma_.Size = New System.Drawing.Size(130, 21)
        Me.lbl_gammaMl.Location = New System.Drawing.Point(937, 52)
        Me.lbl_gammaMl.Name = "lbl_gammaMl"
        Me.lbl_gammaMl.Size = New System.Drawing.Size(40, 15)
        Me.lbl_gammaMa.Location = New System.Drawing.Point(1047, 52)
        Me.lbl_gammaMa.Name = "lbl_gammaMa"
        Me.lbl_gammaMa.Size = New System.Drawing.Size(40, 15)
        Me.pnl_scheda1.Controls.Add(Me.PnlBMFfondello)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFd1f_min)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFlperni_min)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFlperni_max)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFdcPerni_min)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFdfPerni_min)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFnperni_max)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFdfPerni_max)
        Me.pnl_scheda1.Controls.Add(Me.lbl_Hscarpa)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFang)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFhs)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFbs)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFsf)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFlperni)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFSN)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFtaglio)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFdcPerni)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFdfPerni)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFnfPerni)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFncPerni)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFdperni)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFd1f)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFsa)
        Me.pnl_scheda1.Controls.Add(Me.txt_BMFb)
        Me.pnl_scheda1.Controls.Add(Me.Label198)
        Me.pnl_scheda1.Controls.Add(Me.Label200)
        Me.pnl_scheda1.Controls.Add(Me.Label201)
        Me.pnl_scheda1.Controls.Add(Me.Label107)
        Me.pnl_scheda1.Controls.Add(Me.Label105)
        Me.pnl_scheda1.Controls.Add(Me.Label96)
        Me.pnl_scheda1.Controls.Add(Me.Label103)
        Me.pnl_scheda1.Controls.Add(Me.Label99)
        Me.pnl_scheda1.Controls.Add(Me.Label100)
        Me.pnl_scheda1.Controls.Add(Me.lbl_fukPerni)
        Me.pnl_scheda1.Controls.Add(Me.Label98)
        Me.pnl_scheda1.Controls.Add(Me.cmb_BMFSperni)
        Me.pnl_scheda1.Controls.Add(Me.Label97)
        Me.pnl_scheda1.Controls.Add(Me.Label61)
        Me.pnl_scheda1.Controls.Add(Me.Label52)
        Me.pnl_scheda1.Controls.Add(Me.Label53)
        Me.pnl_scheda1.Controls.Add(Me.Label50)
        Me.pnl_scheda1.Controls.Add(Me.Label51)
        Me.pnl_scheda1.Controls.Add(Me.cmb_BMFlegnoPrinc)
        Me.pnl_scheda1.Controls.Add(Me.Label48)
        Me.pnl_scheda1.Controls.Add(Me.Label46)
        Me.pnl_scheda1.Controls.Add(Me.Label45)
        Me.pnl_scheda1.Controls.Add(Me.Label43)
        Me.pnl_scheda1.Controls.Add(Me.Label306)
        Me.pnl_scheda1.Controls.Add(Me.Label305)
        Me.pnl_scheda1.Controls.Add(Me.Label304)
        Me.pnl_scheda1.Controls.Add(Me.Label303)
        Me.pnl_scheda1.Controls.Add(Me.Label289)
        Me.pnl_scheda1.Controls.Add(Me.Label266)
        Me.pnl_scheda1.Controls.Add(Me.Label262)
        Me.pnl_scheda1.Controls.Add(Me.Label261)
        Me.pnl_scheda1.Controls.Add(Me.Label188)
        Me.pnl_scheda1.Controls.Add(Me.Chk_BMFescludiFondello)
        Me.pnl_scheda1.Controls.Add(Me.Label115)
        Me.pnl_scheda1.Controls.Add(Me.Label277)
        Me.pnl_scheda1.Controls.Add(Me.Label118)
        Me.pnl_scheda1.Controls.Add(Me.Label354)
        Me.pnl_scheda1.Controls.Add(Me.Label358)
        Me.pnl_scheda1.Controls.Add(Me.Label356)
        Me.pnl_scheda1.Controls.Add(Me.Label113)
        Me.pnl_scheda1.Controls.Add(Me.cmb_BMFlegnoSec)
        Me.pnl_scheda1.Controls.Add(Me.Label174)
        Me.pnl_scheda1.Controls.Add(Me.Label173)
        Me.pnl_scheda1.Controls.Add(Me.Txt_BMFcommentoAncoraggioFondello)
        Me.pnl_scheda1.Name = "pnl_scheda1"
        Me.pnl_scheda1.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label306.Location = New System.Drawing.Point(3, 216)
        Me.Label306.Name = "Label306"
        Me.Label306.Size = New System.Drawing.Size(122, 15)
        Me.Label306.Text = "l perni max [mm]"
        Me.Label305.Location = New System.Drawing.Point(205, 216)
        Me.Label305.Name = "Label305"
        Me.Label305.Size = New System.Drawing.Size(122, 15)
        Me.Label305.Text = "dc perni min [mm]"
        Me.Label304.Location = New System.Drawing.Point(3, 237)
        Me.Label304.Name = "Label304"
        Me.Label304.Size = New System.Drawing.Size(122, 15)
        Me.Label304.Text = "df perni min [mm]"
        Me.Label303.Location = New System.Drawing.Point(205, 237)
        Me.Label303.Name = "Label303"
        Me.Label303.Size = New System.Drawing.Size(122, 15)
        Me.Label303.Text = "n perni max"
        Me.Label289.Location = New System.Drawing.Point(3, 258)
        Me.Label289.Name = "Label289"
        Me.Label289.Size = New System.Drawing.Size(122, 15)
        Me.Label289.Text = "df perni max [mm]"
        Me.Label266.Location = New System.Drawing.Point(205, 258)
        Me.Label266.Name = "Label266"
        Me.Label266.Size = New System.Drawing.Size(122, 15)
        Me.Label266.Text = "fu,k perni [N/mm²]"
        Me.Label262.Name = "Label262"
        Me.Label262.Visible = False
        Me.Label261.Name = "Label261"
        Me.Label261.Visible = False
        Me.Label188.Name = "Label188"
        Me.Label188.Visible = False
        Me.btn_esportaDXF_1.Location = New System.Drawing.Point(3, 5)
        Me.btn_esportaDXF_1.Name = "btn_esportaDXF_1"
        Me.btn_esportaDXF_1.Enabled = False
        Me.btn_esportaDXF_1.Size = New System.Drawing.Size(100, 23)
        Me.btn_esportaDXF_1.Text = "Esporta DXF"
        Me.coll_2.Controls.Add(Me.lst_collegatiGiunto)
        Me.coll_2.Controls.Add(Me.Button18)
        Me.coll_2.Location = New System.Drawing.Point(4, 5)
        Me.coll_2.Name = "coll_2"
        Me.coll_2.Size = New System.Drawing.Size(400, 51)
        Me.coll_3.Controls.Add(Me.ToolStrip1)
        Me.coll_3.Location = New System.Drawing.Point(4, 5)
        Me.coll_3.Name = "coll_3"
        Me.coll_3.Size = New System.Drawing.Size(400, 51)
        Me.coll_4.Controls.Add(Me.ToolStrip2)
        Me.coll_4.Location = New System.Drawing.Point(4, 5)
        Me.coll_4.Name = "coll_4"
        Me.coll_4.Size = New System.Drawing.Size(400, 51)
        Me.Chk_BMFescludiFondello.Location = New System.Drawing.Point(269, 446)
        Me.Chk_BMFescludiFondello.Name = "Chk_BMFescludiFondello"
        Me.Chk_BMFescludiFondello.Size = New System.Drawing.Size(138, 17)
        Me.Chk_BMFescludiFondello.Text = "escludi fondello"
        Me.Chk_BMFescludiFondello.AutoSize = True
        Me.pnl_scheda2.Controls.Add(Me.TabSoll)
        Me.pnl_scheda2.Controls.Add(Me.Button10)
        Me.pnl_scheda2.Controls.Add(Me.Label272)
        Me.pnl_scheda2.Controls.Add(Me.txt_neffG)
        Me.pnl_scheda2.Controls.Add(Me.Label268)
        Me.pnl_scheda2.Controls.Add(Me.Tab_connessioniG)
        Me.pnl_scheda2.Controls.Add(Me.txt_G6dr)
        Me.pnl_scheda2.Controls.Add(Me.txt_GKcritM1)
        Me.pnl_scheda2.Controls.Add(Me.txt_GKcritM)
        Me.pnl_scheda2.Controls.Add(Me.txt_GKcritC1)
        Me.pnl_scheda2.Controls.Add(Me.txt_GKcritC)
        Me.pnl_scheda2.Controls.Add(Me.txt_G2h)
        Me.pnl_scheda2.Controls.Add(Me.txt_G1h)
        Me.pnl_scheda2.Controls.Add(Me.txt_G2b)
        Me.pnl_scheda2.Controls.Add(Me.txt_G4sf)
        Me.pnl_scheda2.Controls.Add(Me.txt_G4ss)
        Me.pnl_scheda2.Controls.Add(Me.txt_G3ha)
        Me.pnl_scheda2.Controls.Add(Me.txt_G5l)
        Me.pnl_scheda2.Controls.Add(Me.txt_G5d)
        Me.pnl_scheda2.Controls.Add(Me.txt_G3sa)
        Me.pnl_scheda2.Controls.Add(Me.txt_G1b)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G6m)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G6)
        Me.pnl_scheda2.Controls.Add(Me.Label168)
        Me.pnl_scheda2.Controls.Add(Me.Label169)
        Me.pnl_scheda2.Controls.Add(Me.Label167)
        Me.pnl_scheda2.Controls.Add(Me.Label166)
        Me.pnl_scheda2.Controls.Add(Me.lbl_g2m)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G1x)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G4m)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G4)
        Me.pnl_scheda2.Controls.Add(Me.ltit2)
        Me.pnl_scheda2.Controls.Add(Me.ltit1)
        Me.pnl_scheda2.Controls.Add(Me.cmb_G3anima)
        Me.pnl_scheda2.Controls.Add(Me.rb_gperno)
        Me.pnl_scheda2.Controls.Add(Me.rb_Gbulloni)
        Me.pnl_scheda2.Controls.Add(Me.cmb_G5connettori)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G5m)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G5)
        Me.pnl_scheda2.Controls.Add(Me.ltit3)
        Me.pnl_scheda2.Controls.Add(Me.cmb_G1Slegno)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G3m)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G3)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G1m)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G1)
        Me.pnl_scheda2.Controls.Add(Me.lbl_Gconnessi)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G5x)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G4x)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G3x)
        Me.pnl_scheda2.Controls.Add(Me.cmb_G2Slegno)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G2x)
        Me.pnl_scheda2.Controls.Add(Me.lbl_G2)
        Me.pnl_scheda2.Controls.Add(Me.Label345)
        Me.pnl_scheda2.Controls.Add(Me.Label344)
        Me.pnl_scheda2.Controls.Add(Me.Label343)
        Me.pnl_scheda2.Controls.Add(Me.Label342)
        Me.pnl_scheda2.Name = "pnl_scheda2"
        Me.pnl_scheda2.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Gconnessi.Location = New System.Drawing.Point(151, 299)
        Me.lbl_Gconnessi.Name = "lbl_Gconnessi"
        Me.lbl_Gconnessi.Size = New System.Drawing.Size(260, 30)
        Me.lbl_G5x.Location = New System.Drawing.Point(300, 156)
        Me.lbl_G5x.Name = "lbl_G5x"
        Me.lbl_G5x.Size = New System.Drawing.Size(18, 15)
        Me.lbl_G5x.Text = "-"
        Me.lbl_G4x.Location = New System.Drawing.Point(300, 114)
        Me.lbl_G4x.Name = "lbl_G4x"
        Me.lbl_G4x.Size = New System.Drawing.Size(18, 15)
        Me.lbl_G4x.Text = "X"
        Me.lbl_G3x.Location = New System.Drawing.Point(300, 90)
        Me.lbl_G3x.Name = "lbl_G3x"
        Me.lbl_G3x.Size = New System.Drawing.Size(18, 15)
        Me.lbl_G3x.Text = "X"
        Me.cmb_G2Slegno.Location = New System.Drawing.Point(119, 273)
        Me.cmb_G2Slegno.Name = "cmb_G2Slegno"
        Me.cmb_G2Slegno.Size = New System.Drawing.Size(130, 21)
        Me.lbl_G2x.Location = New System.Drawing.Point(300, 48)
        Me.lbl_G2x.Name = "lbl_G2x"
        Me.lbl_G2x.Size = New System.Drawing.Size(18, 15)
        Me.lbl_G2x.Text = "X"
        Me.lbl_G2.Location = New System.Drawing.Point(3, 48)
        Me.lbl_G2.Name = "lbl_G2"
        Me.lbl_G2.Size = New System.Drawing.Size(240, 15)
        Me.lbl_G2.Text = "Trave interna: b X h"
        Me.Label345.Location = New System.Drawing.Point(259, 252)
        Me.Label345.Name = "Label345"
        Me.Label345.Size = New System.Drawing.Size(116, 15)
        Me.Label345.Text = "legno trave 1"
        Me.Label344.Location = New System.Drawing.Point(3, 276)
        Me.Label344.Name = "Label344"
        Me.Label344.Size = New System.Drawing.Size(116, 15)
        Me.Label344.Text = "legno trave 2"
        Me.Label343.Location = New System.Drawing.Point(259, 273)
        Me.Label343.Name = "Label343"
        Me.Label343.Size = New System.Drawing.Size(116, 15)
        Me.Label343.Text = "n efficace"
        Me.Label342.Name = "Label342"
        Me.Label342.Visible = False
        Me.pnl_scheda3.Controls.Add(Me.Tab_Ferramenta)
        Me.pnl_scheda3.Controls.Add(Me.lbl_errore)
        Me.pnl_scheda3.Controls.Add(Me.pbx_mini)
        Me.pnl_scheda3.Name = "pnl_scheda3"
        Me.pnl_scheda3.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_note.Location = New System.Drawing.Point(93, 34)
        Me.txt_note.Name = "txt_note"
        Me.txt_note.Multiline = True
        Me.txt_note.Size = New System.Drawing.Size(437, 20)
        Me.Label302.Location = New System.Drawing.Point(3, 37)
        Me.Label302.Name = "Label302"
        Me.Label302.Size = New System.Drawing.Size(90, 15)
        Me.Label302.Text = "note"
        Me.txt_operatore.Location = New System.Drawing.Point(93, 58)
        Me.txt_operatore.Name = "txt_operatore"
        Me.txt_operatore.Size = New System.Drawing.Size(437, 20)
        Me.Label333.Location = New System.Drawing.Point(3, 61)
        Me.Label333.Name = "Label333"
        Me.Label333.Size = New System.Drawing.Size(90, 15)
        Me.Label333.Text = "operatore"
        Me.txt_committente.Location = New System.Drawing.Point(93, 82)
        Me.txt_committente.Name = "txt_committente"
        Me.txt_committente.Size = New System.Drawing.Size(437, 20)
        Me.Label346.Location = New System.Drawing.Point(3, 85)
        Me.Label346.Name = "Label346"
        Me.Label346.Size = New System.Drawing.Size(90, 15)
        Me.Label346.Text = "committente"
        Me.DTP_data.Location = New System.Drawing.Point(93, 106)
        Me.DTP_data.Name = "DTP_data"
        Me.DTP_data.Size = New System.Drawing.Size(130, 20)
        Me.txt_elementoProgetto.Location = New System.Drawing.Point(93, 130)
        Me.txt_elementoProgetto.Name = "txt_elementoProgetto"
        Me.txt_elementoProgetto.Size = New System.Drawing.Size(437, 20)
        Me.Label348.Location = New System.Drawing.Point(3, 109)
        Me.Label348.Name = "Label348"
        Me.Label348.Size = New System.Drawing.Size(90, 15)
        Me.Label348.Text = "data"
        Me.txt_indirizzoProgetto.Location = New System.Drawing.Point(93, 154)
        Me.txt_indirizzoProgetto.Name = "txt_indirizzoProgetto"
        Me.txt_indirizzoProgetto.Size = New System.Drawing.Size(437, 20)
        Me.Label349.Location = New System.Drawing.Point(3, 133)
        Me.Label349.Name = "Label349"
        Me.Label349.Size = New System.Drawing.Size(90, 15)
        Me.Label349.Text = "elemento"
        Me.lbl_EMutente.Location = New System.Drawing.Point(3, 202)
        Me.lbl_EMutente.Name = "lbl_EMutente"
        Me.lbl_EMutente.Size = New System.Drawing.Size(260, 15)
        Me.lbl_telutente.Location = New System.Drawing.Point(269, 202)
        Me.lbl_telutente.Name = "lbl_telutente"
        Me.lbl_telutente.Size = New System.Drawing.Size(260, 15)
        Me.lbl_indirizzoUtente.Location = New System.Drawing.Point(3, 220)
        Me.lbl_indirizzoUtente.Name = "lbl_indirizzoUtente"
        Me.lbl_indirizzoUtente.Size = New System.Drawing.Size(260, 15)
        Me.lbl_utente.Location = New System.Drawing.Point(269, 220)
        Me.lbl_utente.Name = "lbl_utente"
        Me.lbl_utente.Size = New System.Drawing.Size(260, 15)
        Me.Label350.Location = New System.Drawing.Point(3, 157)
        Me.Label350.Name = "Label350"
        Me.Label350.Size = New System.Drawing.Size(90, 15)
        Me.Label350.Text = "indirizzo"
        Me.lbl_EM.Location = New System.Drawing.Point(3, 238)
        Me.lbl_EM.Name = "lbl_EM"
        Me.lbl_EM.Size = New System.Drawing.Size(260, 15)
        Me.lbl_tel.Location = New System.Drawing.Point(269, 238)
        Me.lbl_tel.Name = "lbl_tel"
        Me.lbl_tel.Size = New System.Drawing.Size(260, 15)
        Me.lbl_ut.Location = New System.Drawing.Point(3, 256)
        Me.lbl_ut.Name = "lbl_ut"
        Me.lbl_ut.Size = New System.Drawing.Size(260, 15)
        Me.txt_NomeProgetto.Location = New System.Drawing.Point(93, 178)
        Me.txt_NomeProgetto.Name = "txt_NomeProgetto"
        Me.txt_NomeProgetto.Size = New System.Drawing.Size(437, 20)
        Me.Label351.Location = New System.Drawing.Point(3, 181)
        Me.Label351.Name = "Label351"
        Me.Label351.Size = New System.Drawing.Size(90, 15)
        Me.Label351.Text = "progetto"
        Me.Button16.Location = New System.Drawing.Point(220, 14)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(24, 24)
        Me.Button16.Text = "▼"
        Me.lst_matCollegatiCLONE.Location = New System.Drawing.Point(106, 32)
        Me.lst_matCollegatiCLONE.Name = "lst_matCollegatiCLONE"
        Me.lst_matCollegatiCLONE.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_matCollegatiCLONE.ItemHeight = 48
        Me.lst_matCollegatiCLONE.Size = New System.Drawing.Size(178, 388)
        Me.lst_typeConnettoriCLONE.Location = New System.Drawing.Point(318, 33)
        Me.lst_typeConnettoriCLONE.Name = "lst_typeConnettoriCLONE"
        Me.lst_typeConnettoriCLONE.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_typeConnettoriCLONE.ItemHeight = 48
        Me.lst_typeConnettoriCLONE.Size = New System.Drawing.Size(100, 148)
        Me.Button17.Location = New System.Drawing.Point(358, 14)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(24, 24)
        Me.Button17.Text = "▼"
        Me.Button18.Location = New System.Drawing.Point(355, 14)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(24, 24)
        Me.Button18.Text = "▼"
        Me.lst_collegatiGiuntoCLONE.Location = New System.Drawing.Point(171, 33)
        Me.lst_collegatiGiuntoCLONE.Name = "lst_collegatiGiuntoCLONE"
        Me.lst_collegatiGiuntoCLONE.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_collegatiGiuntoCLONE.ItemHeight = 48
        Me.lst_collegatiGiuntoCLONE.Size = New System.Drawing.Size(240, 248)
        Me.Label352.Location = New System.Drawing.Point(3, 6)
        Me.Label352.Name = "Label352"
        Me.Label352.Size = New System.Drawing.Size(110, 15)
        Me.Label352.Text = "classe di servizio"
        Me.Label115.Name = "Label115"
        Me.Label115.Visible = False
        Me.Label353.Location = New System.Drawing.Point(3, 33)
        Me.Label353.Name = "Label353"
        Me.Label353.Size = New System.Drawing.Size(110, 15)
        Me.Label353.Text = "classe di carico"
        Me.Label277.Name = "Label277"
        Me.Label277.Visible = False
        Me.Label118.Name = "Label118"
        Me.Label118.Visible = False
        Me.Label354.Name = "Label354"
        Me.Label354.Visible = False
        Me.Label358.Name = "Label358"
        Me.Label358.Visible = False
        Me.Label356.Name = "Label356"
        Me.Label356.Visible = False
        Me.Label113.Name = "Label113"
        Me.Label113.Visible = False
        Me.pnl_class1.Controls.Add(Me.cmb_clsCarico1)
        Me.pnl_class1.Controls.Add(Me.Label352)
        Me.pnl_class1.Controls.Add(Me.Label353)
        Me.pnl_class1.Controls.Add(Me.cmb_classeServ1)
        Me.pnl_class1.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class1.Name = "pnl_class1"
        Me.pnl_class1.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ1.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ1.Name = "cmb_classeServ1"
        Me.cmb_classeServ1.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ1.SelectedIndex = 0
        Me.cmb_classeServ1.Size = New System.Drawing.Size(180, 21)
        Me.pnl_class2.Controls.Add(Me.cmb_classeServ2)
        Me.pnl_class2.Controls.Add(Me.Label359)
        Me.pnl_class2.Controls.Add(Me.Label360)
        Me.pnl_class2.Controls.Add(Me.cmb_clsCarico2)
        Me.pnl_class2.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class2.Name = "pnl_class2"
        Me.pnl_class2.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ2.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ2.Name = "cmb_classeServ2"
        Me.cmb_classeServ2.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ2.SelectedIndex = 0
        Me.cmb_classeServ2.Size = New System.Drawing.Size(180, 21)
        Me.Label359.Location = New System.Drawing.Point(3, 6)
        Me.Label359.Name = "Label359"
        Me.Label359.Size = New System.Drawing.Size(110, 15)
        Me.Label359.Text = "classe di servizio"
        Me.Label360.Location = New System.Drawing.Point(3, 33)
        Me.Label360.Name = "Label360"
        Me.Label360.Size = New System.Drawing.Size(110, 15)
        Me.Label360.Text = "classe di carico"
        Me.cmb_clsCarico2.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico2.Name = "cmb_clsCarico2"
        Me.cmb_clsCarico2.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico2.SelectedIndex = 3
        Me.cmb_clsCarico2.Size = New System.Drawing.Size(180, 21)
        Me.pnl_class3.Controls.Add(Me.cmb_classeServ3)
        Me.pnl_class3.Controls.Add(Me.Label361)
        Me.pnl_class3.Controls.Add(Me.Label362)
        Me.pnl_class3.Controls.Add(Me.cmb_clsCarico3)
        Me.pnl_class3.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class3.Name = "pnl_class3"
        Me.pnl_class3.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ3.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ3.Name = "cmb_classeServ3"
        Me.cmb_classeServ3.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ3.SelectedIndex = 0
        Me.cmb_classeServ3.Size = New System.Drawing.Size(180, 21)
        Me.Label361.Location = New System.Drawing.Point(3, 6)
        Me.Label361.Name = "Label361"
        Me.Label361.Size = New System.Drawing.Size(110, 15)
        Me.Label361.Text = "classe di servizio"
        Me.Label362.Location = New System.Drawing.Point(3, 33)
        Me.Label362.Name = "Label362"
        Me.Label362.Size = New System.Drawing.Size(110, 15)
        Me.Label362.Text = "classe di carico"
        Me.cmb_clsCarico3.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico3.Name = "cmb_clsCarico3"
        Me.cmb_clsCarico3.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico3.SelectedIndex = 3
        Me.cmb_clsCarico3.Size = New System.Drawing.Size(180, 21)
        Me.pnl_class4.Controls.Add(Me.cmb_classeServ4)
        Me.pnl_class4.Controls.Add(Me.Label363)
        Me.pnl_class4.Controls.Add(Me.Label364)
        Me.pnl_class4.Controls.Add(Me.cmb_clsCarico4)
        Me.pnl_class4.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class4.Name = "pnl_class4"
        Me.pnl_class4.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ4.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ4.Name = "cmb_classeServ4"
        Me.cmb_classeServ4.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ4.SelectedIndex = 0
        Me.cmb_classeServ4.Size = New System.Drawing.Size(180, 21)
        Me.Label363.Location = New System.Drawing.Point(3, 6)
        Me.Label363.Name = "Label363"
        Me.Label363.Size = New System.Drawing.Size(110, 15)
        Me.Label363.Text = "classe di servizio"
        Me.Label364.Location = New System.Drawing.Point(3, 33)
        Me.Label364.Name = "Label364"
        Me.Label364.Size = New System.Drawing.Size(110, 15)
        Me.Label364.Text = "classe di carico"
        Me.cmb_clsCarico4.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico4.Name = "cmb_clsCarico4"
        Me.cmb_clsCarico4.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico4.SelectedIndex = 3
        Me.cmb_clsCarico4.Size = New System.Drawing.Size(180, 21)
        Me.pnl_class0.Controls.Add(Me.cmb_classeServ0)
        Me.pnl_class0.Controls.Add(Me.Label365)
        Me.pnl_class0.Controls.Add(Me.Label366)
        Me.pnl_class0.Controls.Add(Me.cmb_clsCarico0)
        Me.pnl_class0.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class0.Name = "pnl_class0"
        Me.pnl_class0.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ0.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ0.Name = "cmb_classeServ0"
        Me.cmb_classeServ0.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ0.SelectedIndex = 0
        Me.cmb_classeServ0.Size = New System.Drawing.Size(180, 21)
        Me.Label365.Location = New System.Drawing.Point(3, 6)
        Me.Label365.Name = "Label365"
        Me.Label365.Size = New System.Drawing.Size(110, 15)
        Me.Label365.Text = "classe di servizio"
        Me.Label366.Location = New System.Drawing.Point(3, 33)
        Me.Label366.Name = "Label366"
        Me.Label366.Size = New System.Drawing.Size(110, 15)
        Me.Label366.Text = "classe di carico"
        Me.cmb_clsCarico0.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico0.Name = "cmb_clsCarico0"
        Me.cmb_clsCarico0.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico0.SelectedIndex = 3
        Me.cmb_clsCarico0.Size = New System.Drawing.Size(180, 21)
        Me.cmb_BMFlegnoSec.Location = New System.Drawing.Point(125, 147)
        Me.cmb_BMFlegnoSec.Name = "cmb_BMFlegnoSec"
        Me.cmb_BMFlegnoSec.Size = New System.Drawing.Size(130, 21)
        Me.Label174.Name = "Label174"
        Me.Label174.Visible = False
        Me.Label173.Name = "Label173"
        Me.Label173.Visible = False
        Me.cmb_GRlegnoMont.Location = New System.Drawing.Point(143, 40)
        Me.cmb_GRlegnoMont.Name = "cmb_GRlegnoMont"
        Me.cmb_GRlegnoMont.Size = New System.Drawing.Size(130, 21)
        Me.Label171.Location = New System.Drawing.Point(3, 43)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(140, 15)
        Me.Label171.Text = "legno montante"
        Me.Label170.Location = New System.Drawing.Point(283, 43)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(140, 15)
        Me.Label170.Text = "acciaio connettori"
        Me.Label164.Location = New System.Drawing.Point(3, 67)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(140, 15)
        Me.Label164.Text = "b montante [mm]"
        Me.Label162.Location = New System.Drawing.Point(208, 67)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(140, 15)
        Me.Label162.Text = "b falda [mm]"
        Me.Label176.Location = New System.Drawing.Point(3, 91)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(140, 15)
        Me.Label176.Text = "h montante [mm]"
        Me.Label175.Location = New System.Drawing.Point(208, 91)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(140, 15)
        Me.Label175.Text = "h falda [mm]"
        Me.Label178.Location = New System.Drawing.Point(3, 115)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(140, 15)
        Me.Label178.Text = "angolo montante [°]"
        Me.Label177.Location = New System.Drawing.Point(208, 115)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(140, 15)
        Me.Label177.Text = "angolo falda [°]"
        Me.Label182.Location = New System.Drawing.Point(3, 139)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(140, 15)
        Me.Label182.Text = "kcrit,c montante"
        Me.Label181.Location = New System.Drawing.Point(208, 139)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(140, 15)
        Me.Label181.Text = "kcrit,c falda"
        Me.Label180.Location = New System.Drawing.Point(3, 163)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(140, 15)
        Me.Label180.Text = "kcrit,m montante"
        Me.Label179.Location = New System.Drawing.Point(208, 163)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(140, 15)
        Me.Label179.Text = "kcrit,m falda"
        Me.Label191.Location = New System.Drawing.Point(3, 187)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(140, 15)
        Me.Label191.Text = "d connettori [mm]"
        Me.Label190.Location = New System.Drawing.Point(208, 187)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(140, 15)
        Me.Label190.Text = "lc [mm]"
        Me.cmb_GRconnettori.Location = New System.Drawing.Point(423, 40)
        Me.cmb_GRconnettori.Name = "cmb_GRconnettori"
        Me.cmb_GRconnettori.Size = New System.Drawing.Size(130, 21)
        Me.Label189.Location = New System.Drawing.Point(3, 211)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(140, 15)
        Me.Label189.Text = "raggio corona max [mm]"
        Me.Label185.Location = New System.Drawing.Point(3, 235)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(140, 15)
        Me.Label185.Text = "T pilastro [kN]"
        Me.Label183.Location = New System.Drawing.Point(208, 235)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(140, 15)
        Me.Label183.Text = "N pilastro [kN]"
        Me.Label195.Location = New System.Drawing.Point(3, 259)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(140, 15)
        Me.Label195.Text = "T trave [kN]"
        Me.Label194.Location = New System.Drawing.Point(208, 259)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(140, 15)
        Me.Label194.Text = "N trave [kN]"
        Me.lbl_GRicor.Location = New System.Drawing.Point(208, 211)
        Me.lbl_GRicor.Name = "lbl_GRicor"
        Me.lbl_GRicor.Size = New System.Drawing.Size(140, 15)
        Me.lbl_GRicor.Text = "interasse corone"
        Me.lbl_GRicor.Visible = False
        Me.lbl_GRicorUNI.Location = New System.Drawing.Point(406, 211)
        Me.lbl_GRicorUNI.Name = "lbl_GRicorUNI"
        Me.lbl_GRicorUNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_GRicorUNI.Text = "mm"
        Me.lbl_GRicorUNI.Visible = False
        Me.Label199.Location = New System.Drawing.Point(3, 283)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(140, 15)
        Me.Label199.Text = "M trave [kNm]"
        Me.lbl_GRnc1.Location = New System.Drawing.Point(264, 3)
        Me.lbl_GRnc1.Name = "lbl_GRnc1"
        Me.lbl_GRnc1.Size = New System.Drawing.Size(48, 15)
        Me.lbl_GRnc1.Text = "c. 1"
        Me.lbl_GRnc2.Location = New System.Drawing.Point(316, 3)
        Me.lbl_GRnc2.Name = "lbl_GRnc2"
        Me.lbl_GRnc2.Size = New System.Drawing.Size(48, 15)
        Me.lbl_GRnc2.Text = "c. 2"
        Me.lbl_GRnc3.Location = New System.Drawing.Point(368, 3)
        Me.lbl_GRnc3.Name = "lbl_GRnc3"
        Me.lbl_GRnc3.Size = New System.Drawing.Size(48, 15)
        Me.lbl_GRnc3.Text = "c. 3"
        Me.lbl_GRnc4.Location = New System.Drawing.Point(420, 3)
        Me.lbl_GRnc4.Name = "lbl_GRnc4"
        Me.lbl_GRnc4.Size = New System.Drawing.Size(48, 15)
        Me.lbl_GRnc4.Text = "c. 4"
        Me.Label209.Location = New System.Drawing.Point(208, 283)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(140, 15)
        Me.Label209.Text = "M pilastro [kNm]"
        Me.Label208.Location = New System.Drawing.Point(3, 307)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(140, 15)
        Me.Label208.Text = "legno falda"
        Me.Label207.Name = "Label207"
        Me.Label207.Visible = False
        Me.Label206.Name = "Label206"
        Me.Label206.Visible = False
        Me.Label205.Name = "Label205"
        Me.Label205.Visible = False
        Me.Label204.Name = "Label204"
        Me.Label204.Visible = False
        Me.Label203.Name = "Label203"
        Me.Label203.Visible = False
        Me.Label260.Name = "Label260"
        Me.Label260.Visible = False
        Me.Label259.Name = "Label259"
        Me.Label259.Visible = False
        Me.Label258.Name = "Label258"
        Me.Label258.Visible = False
        Me.Label257.Name = "Label257"
        Me.Label257.Visible = False
        Me.Label256.Name = "Label256"
        Me.Label256.Visible = False
        Me.Label255.Name = "Label255"
        Me.Label255.Visible = False
        Me.Label254.Name = "Label254"
        Me.Label254.Visible = False
        Me.TXT_GRb1.Location = New System.Drawing.Point(143, 64)
        Me.TXT_GRb1.Name = "TXT_GRb1"
        Me.TXT_GRb1.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRb2.Location = New System.Drawing.Point(348, 64)
        Me.TXT_GRb2.Name = "TXT_GRb2"
        Me.TXT_GRb2.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRh1.Location = New System.Drawing.Point(143, 88)
        Me.TXT_GRh1.Name = "TXT_GRh1"
        Me.TXT_GRh1.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRh2.Location = New System.Drawing.Point(348, 88)
        Me.TXT_GRh2.Name = "TXT_GRh2"
        Me.TXT_GRh2.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRa1.Location = New System.Drawing.Point(143, 112)
        Me.TXT_GRa1.Name = "TXT_GRa1"
        Me.TXT_GRa1.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRa2.Location = New System.Drawing.Point(348, 112)
        Me.TXT_GRa2.Name = "TXT_GRa2"
        Me.TXT_GRa2.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRkcritc1.Location = New System.Drawing.Point(143, 136)
        Me.TXT_GRkcritc1.Name = "TXT_GRkcritc1"
        Me.TXT_GRkcritc1.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRkcritc2.Location = New System.Drawing.Point(348, 136)
        Me.TXT_GRkcritc2.Name = "TXT_GRkcritc2"
        Me.TXT_GRkcritc2.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRkcritm1.Location = New System.Drawing.Point(143, 160)
        Me.TXT_GRkcritm1.Name = "TXT_GRkcritm1"
        Me.TXT_GRkcritm1.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRkcritm2.Location = New System.Drawing.Point(348, 160)
        Me.TXT_GRkcritm2.Name = "TXT_GRkcritm2"
        Me.TXT_GRkcritm2.Size = New System.Drawing.Size(55, 20)
        Me.txt_GRdC.Location = New System.Drawing.Point(143, 184)
        Me.txt_GRdC.Name = "txt_GRdC"
        Me.txt_GRdC.Size = New System.Drawing.Size(55, 20)
        Me.txt_GRlc.Location = New System.Drawing.Point(348, 184)
        Me.txt_GRlc.Name = "txt_GRlc"
        Me.txt_GRlc.Size = New System.Drawing.Size(55, 20)
        Me.txt_GRrmax.Location = New System.Drawing.Point(143, 208)
        Me.txt_GRrmax.Name = "txt_GRrmax"
        Me.txt_GRrmax.Size = New System.Drawing.Size(55, 20)
        Me.ListBox1.Location = New System.Drawing.Point(283, 304)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(200, 95)
        Me.txt_GRicor.Location = New System.Drawing.Point(348, 208)
        Me.txt_GRicor.Name = "txt_GRicor"
        Me.txt_GRicor.Size = New System.Drawing.Size(55, 20)
        Me.txt_GRicor.Visible = False
        Me.txt_GRnc3.Location = New System.Drawing.Point(368, 17)
        Me.txt_GRnc3.Name = "txt_GRnc3"
        Me.txt_GRnc3.Size = New System.Drawing.Size(48, 20)
        Me.txt_GRnc2.Location = New System.Drawing.Point(316, 17)
        Me.txt_GRnc2.Name = "txt_GRnc2"
        Me.txt_GRnc2.Size = New System.Drawing.Size(48, 20)
        Me.txt_GRnc1.Location = New System.Drawing.Point(264, 17)
        Me.txt_GRnc1.Name = "txt_GRnc1"
        Me.txt_GRnc1.Size = New System.Drawing.Size(48, 20)
        Me.txt_GRnc4.Location = New System.Drawing.Point(420, 17)
        Me.txt_GRnc4.Name = "txt_GRnc4"
        Me.txt_GRnc4.Size = New System.Drawing.Size(48, 20)
        Me.TXT_GRTp.Location = New System.Drawing.Point(143, 232)
        Me.TXT_GRTp.Name = "TXT_GRTp"
        Me.TXT_GRTp.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRNp.Location = New System.Drawing.Point(348, 232)
        Me.TXT_GRNp.Name = "TXT_GRNp"
        Me.TXT_GRNp.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRTt.Location = New System.Drawing.Point(143, 256)
        Me.TXT_GRTt.Name = "TXT_GRTt"
        Me.TXT_GRTt.Size = New System.Drawing.Size(55, 20)
        Me.TXT_GRNt.Location = New System.Drawing.Point(348, 256)
        Me.TXT_GRNt.Name = "TXT_GRNt"
        Me.TXT_GRNt.Size = New System.Drawing.Size(55, 20)
        Me.txt_GRMt.Location = New System.Drawing.Point(143, 280)
        Me.txt_GRMt.Name = "txt_GRMt"
        Me.txt_GRMt.Size = New System.Drawing.Size(55, 20)
        Me.txt_GRMp.Location = New System.Drawing.Point(348, 280)
        Me.txt_GRMp.Name = "txt_GRMp"
        Me.txt_GRMp.Size = New System.Drawing.Size(55, 20)
        Me.Label273.Location = New System.Drawing.Point(3, 21)
        Me.Label273.Name = "Label273"
        Me.Label273.Size = New System.Drawing.Size(250, 15)
        Me.Label273.Text = "connettori per corona (n.)"
        Me.pnl_scheda4.Controls.Add(Me.Label236)
        Me.pnl_scheda4.Controls.Add(Me.Label237)
        Me.pnl_scheda4.Controls.Add(Me.TextBox60)
        Me.pnl_scheda4.Controls.Add(Me.Label238)
        Me.pnl_scheda4.Controls.Add(Me.TextBox61)
        Me.pnl_scheda4.Controls.Add(Me.Label239)
        Me.pnl_scheda4.Controls.Add(Me.TextBox62)
        Me.pnl_scheda4.Controls.Add(Me.Label240)
        Me.pnl_scheda4.Controls.Add(Me.TextBox63)
        Me.pnl_scheda4.Controls.Add(Me.TextBox64)
        Me.pnl_scheda4.Controls.Add(Me.Label241)
        Me.pnl_scheda4.Controls.Add(Me.Label242)
        Me.pnl_scheda4.Controls.Add(Me.TextBox65)
        Me.pnl_scheda4.Controls.Add(Me.Label243)
        Me.pnl_scheda4.Controls.Add(Me.Label244)
        Me.pnl_scheda4.Controls.Add(Me.TextBox66)
        Me.pnl_scheda4.Controls.Add(Me.Label245)
        Me.pnl_scheda4.Controls.Add(Me.Label246)
        Me.pnl_scheda4.Controls.Add(Me.TextBox67)
        Me.pnl_scheda4.Controls.Add(Me.Label247)
        Me.pnl_scheda4.Controls.Add(Me.Label248)
        Me.pnl_scheda4.Controls.Add(Me.TextBox68)
        Me.pnl_scheda4.Controls.Add(Me.Label249)
        Me.pnl_scheda4.Controls.Add(Me.Label250)
        Me.pnl_scheda4.Controls.Add(Me.Label251)
        Me.pnl_scheda4.Controls.Add(Me.ComboBox10)
        Me.pnl_scheda4.Controls.Add(Me.TextBox69)
        Me.pnl_scheda4.Controls.Add(Me.Label252)
        Me.pnl_scheda4.Controls.Add(Me.Label253)
        Me.pnl_scheda4.Controls.Add(Me.PictureBox11)
        Me.pnl_scheda4.Controls.Add(Me.cmb_GRlegnoMont)
        Me.pnl_scheda4.Controls.Add(Me.Label171)
        Me.pnl_scheda4.Controls.Add(Me.Label170)
        Me.pnl_scheda4.Controls.Add(Me.Label164)
        Me.pnl_scheda4.Controls.Add(Me.Label162)
        Me.pnl_scheda4.Controls.Add(Me.Label176)
        Me.pnl_scheda4.Controls.Add(Me.Label175)
        Me.pnl_scheda4.Controls.Add(Me.Label178)
        Me.pnl_scheda4.Controls.Add(Me.Label177)
        Me.pnl_scheda4.Controls.Add(Me.Label182)
        Me.pnl_scheda4.Controls.Add(Me.Label181)
        Me.pnl_scheda4.Controls.Add(Me.Label180)
        Me.pnl_scheda4.Controls.Add(Me.Label179)
        Me.pnl_scheda4.Controls.Add(Me.Label191)
        Me.pnl_scheda4.Controls.Add(Me.Label190)
        Me.pnl_scheda4.Controls.Add(Me.cmb_GRconnettori)
        Me.pnl_scheda4.Controls.Add(Me.Label189)
        Me.pnl_scheda4.Controls.Add(Me.Label185)
        Me.pnl_scheda4.Controls.Add(Me.Label183)
        Me.pnl_scheda4.Controls.Add(Me.Label195)
        Me.pnl_scheda4.Controls.Add(Me.Label194)
        Me.pnl_scheda4.Controls.Add(Me.lbl_GRicor)
        Me.pnl_scheda4.Controls.Add(Me.lbl_GRicorUNI)
        Me.pnl_scheda4.Controls.Add(Me.Label199)
        Me.pnl_scheda4.Controls.Add(Me.lbl_GRnc1)
        Me.pnl_scheda4.Controls.Add(Me.lbl_GRnc2)
        Me.pnl_scheda4.Controls.Add(Me.lbl_GRnc3)
        Me.pnl_scheda4.Controls.Add(Me.lbl_GRnc4)
        Me.pnl_scheda4.Controls.Add(Me.Label209)
        Me.pnl_scheda4.Controls.Add(Me.Label208)
        Me.pnl_scheda4.Controls.Add(Me.Label207)
        Me.pnl_scheda4.Controls.Add(Me.Label206)
        Me.pnl_scheda4.Controls.Add(Me.Label205)
        Me.pnl_scheda4.Controls.Add(Me.Label204)
        Me.pnl_scheda4.Controls.Add(Me.Label203)
        Me.pnl_scheda4.Controls.Add(Me.Label260)
        Me.pnl_scheda4.Controls.Add(Me.Label259)
        Me.pnl_scheda4.Controls.Add(Me.Label258)
        Me.pnl_scheda4.Controls.Add(Me.Label257)
        Me.pnl_scheda4.Controls.Add(Me.Label256)
        Me.pnl_scheda4.Controls.Add(Me.Label255)
        Me.pnl_scheda4.Controls.Add(Me.Label254)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRb1)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRb2)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRh1)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRh2)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRa1)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRa2)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRkcritc1)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRkcritc2)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRkcritm1)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRkcritm2)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRdC)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRlc)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRrmax)
        Me.pnl_scheda4.Controls.Add(Me.ListBox1)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRicor)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRnc3)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRnc2)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRnc1)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRnc4)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRTp)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRNp)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRTt)
        Me.pnl_scheda4.Controls.Add(Me.TXT_GRNt)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRMt)
        Me.pnl_scheda4.Controls.Add(Me.txt_GRMp)
        Me.pnl_scheda4.Controls.Add(Me.Label273)
        Me.pnl_scheda4.Controls.Add(Me.cmb_GRlegnoFald)
        Me.pnl_scheda4.Name = "pnl_scheda4"
        Me.pnl_scheda4.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cmb_GRlegnoFald.Location = New System.Drawing.Point(143, 304)
        Me.cmb_GRlegnoFald.Name = "cmb_GRlegnoFald"
        Me.cmb_GRlegnoFald.Size = New System.Drawing.Size(130, 21)
        Me.pnl_comandi.Controls.Add(Me.btn_esportaDXF_1)
        Me.pnl_comandi.Controls.Add(Me.btn_3D)
        Me.pnl_comandi.Location = New System.Drawing.Point(569, 652)
        Me.pnl_comandi.Name = "pnl_comandi"
        Me.pnl_comandi.Size = New System.Drawing.Size(581, 34)
        Me.Label40.Location = New System.Drawing.Point(875, 52)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(60, 15)
        Me.Label40.Text = "γM legno"
        Me.VPL_1.Location = New System.Drawing.Point(0, 30)
        Me.VPL_1.Name = "VPL_1"
        Me.VPL_1.Size = New System.Drawing.Size(573, 344)
        Me.Chk_3D.Location = New System.Drawing.Point(410, 7)
        Me.Chk_3D.Name = "Chk_3D"
        Me.Chk_3D.Size = New System.Drawing.Size(150, 17)
        Me.Chk_3D.Text = "rimani su 3D"
        Me.Chk_3D.AutoSize = True
        Me.Label367.Location = New System.Drawing.Point(875, 30)
        Me.Label367.Name = "Label367"
        Me.Label367.Size = New System.Drawing.Size(45, 15)
        Me.Label367.Text = "Norma"
        Me.Label288.Location = New System.Drawing.Point(980, 52)
        Me.Label288.Name = "Label288"
        Me.Label288.Size = New System.Drawing.Size(65, 15)
        Me.Label288.Text = "γM acciaio"
        Me.Label59.Location = New System.Drawing.Point(205, 117)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(122, 15)
        Me.Label59.Text = "dcc chiodi min [mm]"
        Me.Label57.Name = "Label57"
        Me.Label57.Visible = False
        Me.Label47.Name = "Label47"
        Me.Label47.Visible = False
        Me.Label49.Name = "Label49"
        Me.Label49.Visible = False
        Me.pbx_Gico.Location = New System.Drawing.Point(30, 3)
        Me.pbx_Gico.Name = "pbx_Gico"
        Me.pbx_Gico.Size = New System.Drawing.Size(400, 126)
        Me.pbx_Gico.Visible = False
        Me.pnl_class5.Controls.Add(Me.cmb_classeServ5)
        Me.pnl_class5.Controls.Add(Me.Label368)
        Me.pnl_class5.Controls.Add(Me.Label369)
        Me.pnl_class5.Controls.Add(Me.cmb_clsCarico5)
        Me.pnl_class5.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class5.Name = "pnl_class5"
        Me.pnl_class5.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ5.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ5.Name = "cmb_classeServ5"
        Me.cmb_classeServ5.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ5.SelectedIndex = 0
        Me.cmb_classeServ5.Size = New System.Drawing.Size(180, 21)
        Me.Label368.Location = New System.Drawing.Point(3, 6)
        Me.Label368.Name = "Label368"
        Me.Label368.Size = New System.Drawing.Size(110, 15)
        Me.Label368.Text = "classe di servizio"
        Me.Label369.Location = New System.Drawing.Point(3, 33)
        Me.Label369.Name = "Label369"
        Me.Label369.Size = New System.Drawing.Size(110, 15)
        Me.Label369.Text = "classe di carico"
        Me.cmb_clsCarico5.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico5.Name = "cmb_clsCarico5"
        Me.cmb_clsCarico5.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico5.SelectedIndex = 3
        Me.cmb_clsCarico5.Size = New System.Drawing.Size(180, 21)
        Me.Label318.Name = "Label318"
        Me.Label318.Visible = False
        Me.Label370.Name = "Label370"
        Me.Label370.Visible = False
        Me.cmb_Angolari_Ang.Location = New System.Drawing.Point(125, 51)
        Me.cmb_Angolari_Ang.Name = "cmb_Angolari_Ang"
        Me.cmb_Angolari_Ang.Size = New System.Drawing.Size(130, 21)
        Me.pbx_AngolariL1.Location = New System.Drawing.Point(132, 394)
        Me.pbx_AngolariL1.Name = "pbx_AngolariL1"
        Me.pbx_AngolariL1.Size = New System.Drawing.Size(120, 90)
        Me.PictureBox14.Location = New System.Drawing.Point(258, 394)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(120, 90)
        Me.pbx_AngolariL2.Location = New System.Drawing.Point(384, 394)
        Me.pbx_AngolariL2.Name = "pbx_AngolariL2"
        Me.pbx_AngolariL2.Size = New System.Drawing.Size(120, 90)
        Me.txt_P1_My.Location = New System.Drawing.Point(155, 3)
        Me.txt_P1_My.Name = "txt_P1_My"
        Me.txt_P1_My.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_N.Location = New System.Drawing.Point(372, 3)
        Me.txt_P1_N.Name = "txt_P1_N"
        Me.txt_P1_N.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_Ty.Location = New System.Drawing.Point(155, 27)
        Me.txt_P1_Ty.Name = "txt_P1_Ty"
        Me.txt_P1_Ty.Size = New System.Drawing.Size(55, 20)
        Me.Label172.Location = New System.Drawing.Point(3, 6)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(152, 15)
        Me.Label172.Text = "My [kNm]"
        Me.Label270.Location = New System.Drawing.Point(220, 6)
        Me.Label270.Name = "Label270"
        Me.Label270.Size = New System.Drawing.Size(152, 15)
        Me.Label270.Text = "N [kN]"
        Me.Label307.Location = New System.Drawing.Point(3, 30)
        Me.Label307.Name = "Label307"
        Me.Label307.Size = New System.Drawing.Size(152, 15)
        Me.Label307.Text = "Ty [kN]"
        Me.Label308.Location = New System.Drawing.Point(220, 30)
        Me.Label308.Name = "Label308"
        Me.Label308.Size = New System.Drawing.Size(152, 15)
        Me.Label308.Text = "Mx [kNm]"
        Me.Label309.Location = New System.Drawing.Point(3, 54)
        Me.Label309.Name = "Label309"
        Me.Label309.Size = New System.Drawing.Size(152, 15)
        Me.Label309.Text = "h trave [mm]"
        Me.Label310.Location = New System.Drawing.Point(220, 54)
        Me.Label310.Name = "Label310"
        Me.Label310.Size = New System.Drawing.Size(152, 15)
        Me.Label310.Text = "b trave [mm]"
        Me.Label311.Location = New System.Drawing.Point(3, 78)
        Me.Label311.Name = "Label311"
        Me.Label311.Size = New System.Drawing.Size(152, 15)
        Me.Label311.Text = "n. colonne"
        Me.txt_P1_Mx.Location = New System.Drawing.Point(372, 27)
        Me.txt_P1_Mx.Name = "txt_P1_Mx"
        Me.txt_P1_Mx.Size = New System.Drawing.Size(55, 20)
        Me.Label312.Location = New System.Drawing.Point(220, 78)
        Me.Label312.Name = "Label312"
        Me.Label312.Size = New System.Drawing.Size(152, 15)
        Me.Label312.Text = "dist. dal bordo [mm]"
        Me.Label313.Location = New System.Drawing.Point(3, 102)
        Me.Label313.Name = "Label313"
        Me.Label313.Size = New System.Drawing.Size(152, 15)
        Me.Label313.Text = "n. file"
        Me.Label314.Location = New System.Drawing.Point(220, 102)
        Me.Label314.Name = "Label314"
        Me.Label314.Size = New System.Drawing.Size(152, 15)
        Me.Label314.Text = "interasse file [mm]"
        Me.Label317.Location = New System.Drawing.Point(3, 126)
        Me.Label317.Name = "Label317"
        Me.Label317.Size = New System.Drawing.Size(152, 15)
        Me.Label317.Text = "dist. dalla testa [mm]"
        Me.txt_P1_hp.Location = New System.Drawing.Point(155, 51)
        Me.txt_P1_hp.Name = "txt_P1_hp"
        Me.txt_P1_hp.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_bp.Location = New System.Drawing.Point(372, 51)
        Me.txt_P1_bp.Name = "txt_P1_bp"
        Me.txt_P1_bp.Size = New System.Drawing.Size(55, 20)
        Me.Label319.Location = New System.Drawing.Point(220, 126)
        Me.Label319.Name = "Label319"
        Me.Label319.Size = New System.Drawing.Size(152, 15)
        Me.Label319.Text = "interasse colonne [mm]"
        Me.Label321.Location = New System.Drawing.Point(3, 150)
        Me.Label321.Name = "Label321"
        Me.Label321.Size = New System.Drawing.Size(152, 15)
        Me.Label321.Text = "d rondella [mm]"
        Me.Label328.Location = New System.Drawing.Point(220, 150)
        Me.Label328.Name = "Label328"
        Me.Label328.Size = New System.Drawing.Size(152, 15)
        Me.Label328.Text = "prof. incasso [mm]"
        Me.Label371.Location = New System.Drawing.Point(3, 174)
        Me.Label371.Name = "Label371"
        Me.Label371.Size = New System.Drawing.Size(152, 15)
        Me.Label371.Text = "d bulloni [mm]"
        Me.Label372.Location = New System.Drawing.Point(155, 363)
        Me.Label372.Name = "Label372"
        Me.Label372.Size = New System.Drawing.Size(55, 15)
        Me.Label373.Location = New System.Drawing.Point(372, 363)
        Me.Label373.Name = "Label373"
        Me.Label373.Size = New System.Drawing.Size(55, 15)
        Me.Label374.Location = New System.Drawing.Point(220, 174)
        Me.Label374.Name = "Label374"
        Me.Label374.Size = New System.Drawing.Size(152, 15)
        Me.Label374.Text = "acciaio bulloni"
        Me.Label377.Location = New System.Drawing.Point(155, 381)
        Me.Label377.Name = "Label377"
        Me.Label377.Size = New System.Drawing.Size(55, 15)
        Me.txt_P1_ncolonne.Location = New System.Drawing.Point(155, 75)
        Me.txt_P1_ncolonne.Name = "txt_P1_ncolonne"
        Me.txt_P1_ncolonne.Size = New System.Drawing.Size(55, 20)
        Me.Label378.Location = New System.Drawing.Point(372, 381)
        Me.Label378.Name = "Label378"
        Me.Label378.Size = New System.Drawing.Size(55, 15)
        Me.Label379.Location = New System.Drawing.Point(3, 198)
        Me.Label379.Name = "Label379"
        Me.Label379.Size = New System.Drawing.Size(152, 15)
        Me.Label379.Text = "legno pilastro"
        Me.txt_P1_distBordo.Location = New System.Drawing.Point(372, 75)
        Me.txt_P1_distBordo.Name = "txt_P1_distBordo"
        Me.txt_P1_distBordo.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_nfile.Location = New System.Drawing.Point(155, 99)
        Me.txt_P1_nfile.Name = "txt_P1_nfile"
        Me.txt_P1_nfile.Size = New System.Drawing.Size(55, 20)
        Me.Label380.Location = New System.Drawing.Point(295, 198)
        Me.Label380.Name = "Label380"
        Me.Label380.Size = New System.Drawing.Size(152, 15)
        Me.Label380.Text = "l perni [mm]"
        Me.Label381.Location = New System.Drawing.Point(3, 222)
        Me.Label381.Name = "Label381"
        Me.Label381.Size = New System.Drawing.Size(152, 15)
        Me.Label381.Text = "acciaio perni"
        Me.Label382.Location = New System.Drawing.Point(295, 222)
        Me.Label382.Name = "Label382"
        Me.Label382.Size = New System.Drawing.Size(152, 15)
        Me.Label382.Text = "sf [mm]"
        Me.Label383.Location = New System.Drawing.Point(3, 246)
        Me.Label383.Name = "Label383"
        Me.Label383.Size = New System.Drawing.Size(152, 15)
        Me.Label383.Text = "ss [mm]"
        Me.txt_P1_ifile.Location = New System.Drawing.Point(372, 99)
        Me.txt_P1_ifile.Name = "txt_P1_ifile"
        Me.txt_P1_ifile.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_distTesta.Location = New System.Drawing.Point(155, 123)
        Me.txt_P1_distTesta.Name = "txt_P1_distTesta"
        Me.txt_P1_distTesta.Size = New System.Drawing.Size(55, 20)
        Me.Label384.Location = New System.Drawing.Point(220, 246)
        Me.Label384.Name = "Label384"
        Me.Label384.Size = New System.Drawing.Size(152, 15)
        Me.Label384.Text = "h tubo [mm]"
        Me.Label385.Location = New System.Drawing.Point(3, 270)
        Me.Label385.Name = "Label385"
        Me.Label385.Size = New System.Drawing.Size(152, 15)
        Me.Label385.Text = "b tubo [mm]"
        Me.Label386.Location = New System.Drawing.Point(220, 270)
        Me.Label386.Name = "Label386"
        Me.Label386.Size = New System.Drawing.Size(152, 15)
        Me.Label386.Text = "acciaio scarpa"
        Me.Label387.Location = New System.Drawing.Point(3, 294)
        Me.Label387.Name = "Label387"
        Me.Label387.Size = New System.Drawing.Size(152, 15)
        Me.Label387.Text = "n. bulloni"
        Me.txt_P1_icolonne.Location = New System.Drawing.Point(372, 123)
        Me.txt_P1_icolonne.Name = "txt_P1_icolonne"
        Me.txt_P1_icolonne.Size = New System.Drawing.Size(55, 20)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_My)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_N)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_Ty)
        Me.pnl_scheda5.Controls.Add(Me.Label172)
        Me.pnl_scheda5.Controls.Add(Me.Label270)
        Me.pnl_scheda5.Controls.Add(Me.Label307)
        Me.pnl_scheda5.Controls.Add(Me.Label308)
        Me.pnl_scheda5.Controls.Add(Me.Label309)
        Me.pnl_scheda5.Controls.Add(Me.Label310)
        Me.pnl_scheda5.Controls.Add(Me.Label311)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_Mx)
        Me.pnl_scheda5.Controls.Add(Me.Label312)
        Me.pnl_scheda5.Controls.Add(Me.Label313)
        Me.pnl_scheda5.Controls.Add(Me.Label314)
        Me.pnl_scheda5.Controls.Add(Me.Label317)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_hp)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_bp)
        Me.pnl_scheda5.Controls.Add(Me.Label319)
        Me.pnl_scheda5.Controls.Add(Me.Label321)
        Me.pnl_scheda5.Controls.Add(Me.Label328)
        Me.pnl_scheda5.Controls.Add(Me.Label371)
        Me.pnl_scheda5.Controls.Add(Me.Label372)
        Me.pnl_scheda5.Controls.Add(Me.Label373)
        Me.pnl_scheda5.Controls.Add(Me.Label374)
        Me.pnl_scheda5.Controls.Add(Me.Label377)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_ncolonne)
        Me.pnl_scheda5.Controls.Add(Me.Label378)
        Me.pnl_scheda5.Controls.Add(Me.Label379)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_distBordo)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_nfile)
        Me.pnl_scheda5.Controls.Add(Me.Label380)
        Me.pnl_scheda5.Controls.Add(Me.Label381)
        Me.pnl_scheda5.Controls.Add(Me.Label382)
        Me.pnl_scheda5.Controls.Add(Me.Label383)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_ifile)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_distTesta)
        Me.pnl_scheda5.Controls.Add(Me.Label384)
        Me.pnl_scheda5.Controls.Add(Me.Label385)
        Me.pnl_scheda5.Controls.Add(Me.Label386)
        Me.pnl_scheda5.Controls.Add(Me.Label387)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_icolonne)
        Me.pnl_scheda5.Controls.Add(Me.Panel4)
        Me.pnl_scheda5.Controls.Add(Me.Label388)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_Drond)
        Me.pnl_scheda5.Controls.Add(Me.Label389)
        Me.pnl_scheda5.Controls.Add(Me.Label397)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_profIncasso)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_db)
        Me.pnl_scheda5.Controls.Add(Me.cmb_P1_acciaioBulloni)
        Me.pnl_scheda5.Controls.Add(Me.Label401)
        Me.pnl_scheda5.Controls.Add(Me.Label402)
        Me.pnl_scheda5.Controls.Add(Me.cmb_P1_legno)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_lp)
        Me.pnl_scheda5.Controls.Add(Me.cmb_P1_acciaioPerni)
        Me.pnl_scheda5.Controls.Add(Me.Label450)
        Me.pnl_scheda5.Controls.Add(Me.Label451)
        Me.pnl_scheda5.Controls.Add(Me.Label449)
        Me.pnl_scheda5.Controls.Add(Me.Label410)
        Me.pnl_scheda5.Controls.Add(Me.Label413)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_sf)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_ss)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_ht)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_bt)
        Me.pnl_scheda5.Controls.Add(Me.Label416)
        Me.pnl_scheda5.Controls.Add(Me.Label431)
        Me.pnl_scheda5.Controls.Add(Me.Label443)
        Me.pnl_scheda5.Controls.Add(Me.Label448)
        Me.pnl_scheda5.Controls.Add(Me.cmb_P1_acciaioScarpa)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_nBulloni)
        Me.pnl_scheda5.Controls.Add(Me.Label452)
        Me.pnl_scheda5.Controls.Add(Me.Label316)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_Kcm)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_Kcc)
        Me.pnl_scheda5.Controls.Add(Me.Label454)
        Me.pnl_scheda5.Controls.Add(Me.Label455)
        Me.pnl_scheda5.Controls.Add(Me.Label453)
        Me.pnl_scheda5.Controls.Add(Me.Label315)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_dp)
        Me.pnl_scheda5.Controls.Add(Me.Label409)
        Me.pnl_scheda5.Controls.Add(Me.Label456)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_MxyPartecipazione)
        Me.pnl_scheda5.Controls.Add(Me.txt_P1_Tx)
        Me.pnl_scheda5.Controls.Add(Me.Label457)
        Me.pnl_scheda5.Controls.Add(Me.Label458)
        Me.pnl_scheda5.Controls.Add(Me.Label459)
        Me.pnl_scheda5.Controls.Add(Me.Label460)
        Me.pnl_scheda5.Controls.Add(Me.Label461)
        Me.pnl_scheda5.Controls.Add(Me.Label462)
        Me.pnl_scheda5.Controls.Add(Me.Label463)
        Me.pnl_scheda5.Controls.Add(Me.Label464)
        Me.pnl_scheda5.Name = "pnl_scheda5"
        Me.pnl_scheda5.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.rdb_P1_tipoConn1)
        Me.Panel4.Controls.Add(Me.rdb_P1_tipoConn0)
        Me.Panel4.Location = New System.Drawing.Point(3, 399)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(149, 29)
        Me.rdb_P1_tipoConn1.Location = New System.Drawing.Point(3, 3)
        Me.rdb_P1_tipoConn1.Name = "rdb_P1_tipoConn1"
        Me.rdb_P1_tipoConn1.Size = New System.Drawing.Size(61, 17)
        Me.rdb_P1_tipoConn1.Text = "perni"
        Me.rdb_P1_tipoConn1.AutoSize = True
        Me.rdb_P1_tipoConn0.Location = New System.Drawing.Point(70, 3)
        Me.rdb_P1_tipoConn0.Name = "rdb_P1_tipoConn0"
        Me.rdb_P1_tipoConn0.Size = New System.Drawing.Size(75, 17)
        Me.rdb_P1_tipoConn0.Text = "bulloni"
        Me.rdb_P1_tipoConn0.AutoSize = True
        Me.rdb_P1_tipoConn0.Checked = True
        Me.Label388.Location = New System.Drawing.Point(220, 294)
        Me.Label388.Name = "Label388"
        Me.Label388.Size = New System.Drawing.Size(152, 15)
        Me.Label388.Text = "kcrit,m"
        Me.txt_P1_Drond.Location = New System.Drawing.Point(155, 147)
        Me.txt_P1_Drond.Name = "txt_P1_Drond"
        Me.txt_P1_Drond.Size = New System.Drawing.Size(55, 20)
        Me.Label389.Location = New System.Drawing.Point(3, 318)
        Me.Label389.Name = "Label389"
        Me.Label389.Size = New System.Drawing.Size(152, 15)
        Me.Label389.Text = "kcrit,c"
        Me.Label397.Location = New System.Drawing.Point(220, 318)
        Me.Label397.Name = "Label397"
        Me.Label397.Size = New System.Drawing.Size(152, 15)
        Me.Label397.Text = "d perni [mm]"
        Me.txt_P1_profIncasso.Location = New System.Drawing.Point(372, 147)
        Me.txt_P1_profIncasso.Name = "txt_P1_profIncasso"
        Me.txt_P1_profIncasso.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_db.Location = New System.Drawing.Point(155, 171)
        Me.txt_P1_db.Name = "txt_P1_db"
        Me.txt_P1_db.Size = New System.Drawing.Size(55, 20)
        Me.cmb_P1_acciaioBulloni.Location = New System.Drawing.Point(372, 171)
        Me.cmb_P1_acciaioBulloni.Name = "cmb_P1_acciaioBulloni"
        Me.cmb_P1_acciaioBulloni.Size = New System.Drawing.Size(130, 21)
        Me.Label401.Location = New System.Drawing.Point(3, 342)
        Me.Label401.Name = "Label401"
        Me.Label401.Size = New System.Drawing.Size(152, 15)
        Me.Label401.Text = "partecipazione My/Mx [%]"
        Me.Label402.Location = New System.Drawing.Point(220, 342)
        Me.Label402.Name = "Label402"
        Me.Label402.Size = New System.Drawing.Size(152, 15)
        Me.Label402.Text = "Tx [kN]"
        Me.cmb_P1_legno.Location = New System.Drawing.Point(155, 195)
        Me.cmb_P1_legno.Name = "cmb_P1_legno"
        Me.cmb_P1_legno.Size = New System.Drawing.Size(130, 21)
        Me.txt_P1_lp.Location = New System.Drawing.Point(447, 195)
        Me.txt_P1_lp.Name = "txt_P1_lp"
        Me.txt_P1_lp.Size = New System.Drawing.Size(55, 20)
        Me.cmb_P1_acciaioPerni.Location = New System.Drawing.Point(155, 219)
        Me.cmb_P1_acciaioPerni.Name = "cmb_P1_acciaioPerni"
        Me.cmb_P1_acciaioPerni.Size = New System.Drawing.Size(130, 21)
        Me.Label450.Location = New System.Drawing.Point(3, 363)
        Me.Label450.Name = "Label450"
        Me.Label450.Size = New System.Drawing.Size(152, 15)
        Me.Label450.Text = "dist. bordo min [mm]"
        Me.Label451.Location = New System.Drawing.Point(220, 363)
        Me.Label451.Name = "Label451"
        Me.Label451.Size = New System.Drawing.Size(152, 15)
        Me.Label451.Text = "dist. testa min [mm]"
        Me.Label449.Location = New System.Drawing.Point(3, 381)
        Me.Label449.Name = "Label449"
        Me.Label449.Size = New System.Drawing.Size(152, 15)
        Me.Label449.Text = "interasse file min [mm]"
        Me.Label410.Location = New System.Drawing.Point(220, 381)
        Me.Label410.Name = "Label410"
        Me.Label410.Size = New System.Drawing.Size(152, 15)
        Me.Label410.Text = "interasse col. min [mm]"
        Me.Label413.Name = "Label413"
        Me.Label413.Visible = False
        Me.txt_P1_sf.Location = New System.Drawing.Point(447, 219)
        Me.txt_P1_sf.Name = "txt_P1_sf"
        Me.txt_P1_sf.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_ss.Location = New System.Drawing.Point(155, 243)
        Me.txt_P1_ss.Name = "txt_P1_ss"
        Me.txt_P1_ss.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_ht.Location = New System.Drawing.Point(372, 243)
        Me.txt_P1_ht.Name = "txt_P1_ht"
        Me.txt_P1_ht.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_bt.Location = New System.Drawing.Point(155, 267)
        Me.txt_P1_bt.Name = "txt_P1_bt"
        Me.txt_P1_bt.Size = New System.Drawing.Size(55, 20)
        Me.Label416.Name = "Label416"
        Me.Label416.Visible = False
        Me.Label431.Name = "Label431"
        Me.Label431.Visible = False
        Me.Label443.Name = "Label443"
        Me.Label443.Visible = False
        Me.Label448.Name = "Label448"
        Me.Label448.Visible = False
        Me.cmb_P1_acciaioScarpa.Location = New System.Drawing.Point(372, 267)
        Me.cmb_P1_acciaioScarpa.Name = "cmb_P1_acciaioScarpa"
        Me.cmb_P1_acciaioScarpa.Size = New System.Drawing.Size(130, 21)
        Me.txt_P1_nBulloni.Location = New System.Drawing.Point(155, 291)
        Me.txt_P1_nBulloni.Name = "txt_P1_nBulloni"
        Me.txt_P1_nBulloni.Size = New System.Drawing.Size(55, 20)
        Me.Label452.Name = "Label452"
        Me.Label452.Visible = False
        Me.Label316.Name = "Label316"
        Me.Label316.Visible = False
        Me.txt_P1_Kcm.Location = New System.Drawing.Point(372, 291)
        Me.txt_P1_Kcm.Name = "txt_P1_Kcm"
        Me.txt_P1_Kcm.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_Kcc.Location = New System.Drawing.Point(155, 315)
        Me.txt_P1_Kcc.Name = "txt_P1_Kcc"
        Me.txt_P1_Kcc.Size = New System.Drawing.Size(55, 20)
        Me.Label454.Name = "Label454"
        Me.Label454.Visible = False
        Me.Label455.Name = "Label455"
        Me.Label455.Visible = False
        Me.Label453.Name = "Label453"
        Me.Label453.Visible = False
        Me.Label315.Name = "Label315"
        Me.Label315.Visible = False
        Me.txt_P1_dp.Location = New System.Drawing.Point(372, 315)
        Me.txt_P1_dp.Name = "txt_P1_dp"
        Me.txt_P1_dp.Size = New System.Drawing.Size(55, 20)
        Me.coll_5.Controls.Add(Me.Button15)
        Me.coll_5.Controls.Add(Me.lst_piePil)
        Me.coll_5.Location = New System.Drawing.Point(4, 5)
        Me.coll_5.Name = "coll_5"
        Me.coll_5.Size = New System.Drawing.Size(400, 51)
        Me.Button15.Location = New System.Drawing.Point(355, 14)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(24, 24)
        Me.Button15.Text = "▼"
        Me.Label470.Location = New System.Drawing.Point(3, 6)
        Me.Label470.Name = "Label470"
        Me.Label470.Size = New System.Drawing.Size(134, 15)
        Me.Label470.Text = "l vite min [mm]"
        Me.lbl_vitiTFcorr13.Location = New System.Drawing.Point(3, 102)
        Me.lbl_vitiTFcorr13.Name = "lbl_vitiTFcorr13"
        Me.lbl_vitiTFcorr13.Size = New System.Drawing.Size(134, 15)
        Me.lbl_vitiTFcorr13.Text = "legno trave princ."
        Me.lbl_vitiTFcorr12.Location = New System.Drawing.Point(277, 102)
        Me.lbl_vitiTFcorr12.Name = "lbl_vitiTFcorr12"
        Me.lbl_vitiTFcorr12.Size = New System.Drawing.Size(134, 15)
        Me.lbl_vitiTFcorr12.Text = "Taglio [kN]"
        Me.Label471.Location = New System.Drawing.Point(202, 6)
        Me.Label471.Name = "Label471"
        Me.Label471.Size = New System.Drawing.Size(134, 15)
        Me.Label471.Text = "n. viti per lato"
        Me.lbl_vitiTFcorrLunghMin.Location = New System.Drawing.Point(137, 3)
        Me.lbl_vitiTFcorrLunghMin.Name = "lbl_vitiTFcorrLunghMin"
        Me.lbl_vitiTFcorrLunghMin.ReadOnly = True
        Me.lbl_vitiTFcorrLunghMin.Size = New System.Drawing.Size(55, 20)
        Me.lbl_vitiTFcorr9.Name = "lbl_vitiTFcorr9"
        Me.lbl_vitiTFcorr9.Visible = False
        Me.lbl_vitiTFcorr8.Location = New System.Drawing.Point(3, 30)
        Me.lbl_vitiTFcorr8.Name = "lbl_vitiTFcorr8"
        Me.lbl_vitiTFcorr8.Size = New System.Drawing.Size(134, 15)
        Me.lbl_vitiTFcorr8.Text = "angolo trave sec. [°]"
        Me.txt_vitiTFcorrNPerLato.Location = New System.Drawing.Point(336, 3)
        Me.txt_vitiTFcorrNPerLato.Name = "txt_vitiTFcorrNPerLato"
        Me.txt_vitiTFcorrNPerLato.Size = New System.Drawing.Size(55, 20)
        Me.lbl_vitiTFcorr7.Name = "lbl_vitiTFcorr7"
        Me.lbl_vitiTFcorr7.Visible = False
        Me.lbl_vitiTFcorr3.Name = "lbl_vitiTFcorr3"
        Me.lbl_vitiTFcorr3.Visible = False
        Me.Label472.Location = New System.Drawing.Point(202, 30)
        Me.Label472.Name = "Label472"
        Me.Label472.Size = New System.Drawing.Size(134, 15)
        Me.Label472.Text = "legno trave sec."
        Me.lbl_vitiTFcorr5.Name = "lbl_vitiTFcorr5"
        Me.lbl_vitiTFcorr5.Visible = False
        Me.txt_vitiTFcorrAngoloSec1.Location = New System.Drawing.Point(137, 27)
        Me.txt_vitiTFcorrAngoloSec1.Name = "txt_vitiTFcorrAngoloSec1"
        Me.txt_vitiTFcorrAngoloSec1.Size = New System.Drawing.Size(55, 20)
        Me.cmb_vitiTFcorrLegnoSec.Location = New System.Drawing.Point(336, 27)
        Me.cmb_vitiTFcorrLegnoSec.Name = "cmb_vitiTFcorrLegnoSec"
        Me.cmb_vitiTFcorrLegnoSec.Size = New System.Drawing.Size(130, 21)
        Me.Label473.Location = New System.Drawing.Point(3, 54)
        Me.Label473.Name = "Label473"
        Me.Label473.Size = New System.Drawing.Size(134, 15)
        Me.Label473.Text = "h trave sec. [mm]"
        Me.txt_vitiTFcorrAltezzaSec.Location = New System.Drawing.Point(137, 51)
        Me.txt_vitiTFcorrAltezzaSec.Name = "txt_vitiTFcorrAltezzaSec"
        Me.txt_vitiTFcorrAltezzaSec.Size = New System.Drawing.Size(55, 20)
        Me.Label474.Location = New System.Drawing.Point(202, 54)
        Me.Label474.Name = "Label474"
        Me.Label474.Size = New System.Drawing.Size(134, 15)
        Me.Label474.Text = "b trave sec. [mm]"
        Me.txt_vitiTFcorrBaseSec.Location = New System.Drawing.Point(336, 51)
        Me.txt_vitiTFcorrBaseSec.Name = "txt_vitiTFcorrBaseSec"
        Me.txt_vitiTFcorrBaseSec.Size = New System.Drawing.Size(55, 20)
        Me.lbl_vitiTFcorr4.Name = "lbl_vitiTFcorr4"
        Me.lbl_vitiTFcorr4.Visible = False
        Me.Label475.Location = New System.Drawing.Point(3, 78)
        Me.Label475.Name = "Label475"
        Me.Label475.Size = New System.Drawing.Size(134, 15)
        Me.Label475.Text = "h trave princ. [mm]"
        Me.txt_vitiTFcorrAltezzaPrinc.Location = New System.Drawing.Point(137, 75)
        Me.txt_vitiTFcorrAltezzaPrinc.Name = "txt_vitiTFcorrAltezzaPrinc"
        Me.txt_vitiTFcorrAltezzaPrinc.Size = New System.Drawing.Size(55, 20)
        Me.txt_vitiTFcorrBasePrinc.Location = New System.Drawing.Point(336, 75)
        Me.txt_vitiTFcorrBasePrinc.Name = "txt_vitiTFcorrBasePrinc"
        Me.txt_vitiTFcorrBasePrinc.Size = New System.Drawing.Size(55, 20)
        Me.Label476.Location = New System.Drawing.Point(202, 78)
        Me.Label476.Name = "Label476"
        Me.Label476.Size = New System.Drawing.Size(134, 15)
        Me.Label476.Text = "b trave princ. [mm]"
        Me.lbl_vitiTFcorr2.Name = "lbl_vitiTFcorr2"
        Me.lbl_vitiTFcorr2.Visible = False
        Me.cmb_vitiTFcorrLegnoPrinc.Location = New System.Drawing.Point(137, 99)
        Me.cmb_vitiTFcorrLegnoPrinc.Name = "cmb_vitiTFcorrLegnoPrinc"
        Me.cmb_vitiTFcorrLegnoPrinc.Size = New System.Drawing.Size(130, 21)
        Me.txt_vitiTFcorrTaglio.Location = New System.Drawing.Point(411, 99)
        Me.txt_vitiTFcorrTaglio.Name = "txt_vitiTFcorrTaglio"
        Me.txt_vitiTFcorrTaglio.Size = New System.Drawing.Size(55, 20)
        Me.lbl_vitiTFcorr1.Name = "lbl_vitiTFcorr1"
        Me.lbl_vitiTFcorr1.Visible = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_1, Me.btn_2})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_1.Name = "btn_1"
        Me.btn_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_1.Text = "Viti tutto filetto"
        Me.btn_1.Checked = True
        Me.btn_2.Name = "btn_2"
        Me.btn_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn_2.Text = "Angolari"
        Me.Txt_BMFcommentoAncoraggioFondello.Location = New System.Drawing.Point(3, 279)
        Me.Txt_BMFcommentoAncoraggioFondello.Name = "Txt_BMFcommentoAncoraggioFondello"
        Me.Txt_BMFcommentoAncoraggioFondello.Multiline = True
        Me.Txt_BMFcommentoAncoraggioFondello.Size = New System.Drawing.Size(558, 164)
        Me.Txt_BMFcommentoAncoraggioFondello.Visible = False
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.crn_1, Me.crn_2})
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.crn_1.Name = "crn_1"
        Me.crn_1.CheckOnClick = True
        Me.crn_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.crn_1.Text = "1 corona"
        Me.crn_1.Checked = True
        Me.crn_2.Name = "crn_2"
        Me.crn_2.CheckOnClick = True
        Me.crn_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.crn_2.Text = "2 corone"
        Me.Tabcls.Controls.Add(Me.Tpcls0)
        Me.Tabcls.Controls.Add(Me.Tpcls1)
        Me.Tabcls.Controls.Add(Me.Tpcls2)
        Me.Tabcls.Controls.Add(Me.Tpcls3)
        Me.Tabcls.Controls.Add(Me.Tpcls4)
        Me.Tabcls.Controls.Add(Me.Tpcls5)
        Me.Tabcls.Controls.Add(Me.Tpcls6)
        Me.Tabcls.Controls.Add(Me.Tpcls7)
        Me.Tabcls.Controls.Add(Me.Tpcls8)
        Me.Tabcls.Location = New System.Drawing.Point(571, 25)
        Me.Tabcls.Name = "Tabcls"
        Me.Tabcls.Size = New System.Drawing.Size(310, 90)
        Me.Tpcls0.Controls.Add(Me.pnl_class0)
        Me.Tpcls0.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls0.Name = "Tpcls0"
        Me.Tpcls0.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls0.Text = "classi 0"
        Me.Tpcls1.Controls.Add(Me.pnl_class1)
        Me.Tpcls1.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls1.Name = "Tpcls1"
        Me.Tpcls1.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls1.Text = "classi 1"
        Me.Tpcls2.Controls.Add(Me.pnl_class2)
        Me.Tpcls2.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls2.Name = "Tpcls2"
        Me.Tpcls2.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls2.Text = "classi 2"
        Me.Tpcls3.Controls.Add(Me.pnl_class3)
        Me.Tpcls3.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls3.Name = "Tpcls3"
        Me.Tpcls3.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls3.Text = "classi 3"
        Me.Tpcls4.Controls.Add(Me.pnl_class4)
        Me.Tpcls4.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls4.Name = "Tpcls4"
        Me.Tpcls4.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls4.Text = "classi 4"
        Me.Tpcls5.Controls.Add(Me.pnl_class5)
        Me.Tpcls5.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls5.Name = "Tpcls5"
        Me.Tpcls5.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls5.Text = "classi 5"
        Me.Tpcls6.Controls.Add(Me.pnl_class6)
        Me.Tpcls6.Controls.Add(Me.pnl_class7)
        Me.Tpcls6.Controls.Add(Me.pnl_class8)
        Me.Tpcls6.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls6.Name = "Tpcls6"
        Me.Tpcls6.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls6.Text = "classi 6"
        Me.TabPan.Controls.Add(Me.Tbpnl0)
        Me.TabPan.Controls.Add(Me.Tbpnl1)
        Me.TabPan.Controls.Add(Me.Tbpnl2)
        Me.TabPan.Controls.Add(Me.Tbpnl3)
        Me.TabPan.Controls.Add(Me.Tbpnl4)
        Me.TabPan.Controls.Add(Me.Tbpnl5)
        Me.TabPan.Controls.Add(Me.Tbpnl6)
        Me.TabPan.Controls.Add(Me.Tbpnl7)
        Me.TabPan.Controls.Add(Me.Tbpnl8)
        Me.TabPan.Location = New System.Drawing.Point(0, 88)
        Me.TabPan.Name = "TabPan"
        Me.TabPan.Size = New System.Drawing.Size(585, 640)
        Me.Tbpnl0.Controls.Add(Me.pnl_scheda0)
        Me.Tbpnl0.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl0.Name = "Tbpnl0"
        Me.Tbpnl0.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl0.Text = "scheda 0"
        Me.Tbpnl1.Controls.Add(Me.pnl_scheda1)
        Me.Tbpnl1.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl1.Name = "Tbpnl1"
        Me.Tbpnl1.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl1.Text = "scheda 1"
        Me.Tbpnl2.Controls.Add(Me.pnl_scheda2)
        Me.Tbpnl2.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl2.Name = "Tbpnl2"
        Me.Tbpnl2.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl2.Text = "scheda 2"
        Me.Tbpnl3.Controls.Add(Me.pnl_scheda3)
        Me.Tbpnl3.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl3.Name = "Tbpnl3"
        Me.Tbpnl3.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl3.Text = "scheda 3"
        Me.Tbpnl4.Controls.Add(Me.pnl_scheda4)
        Me.Tbpnl4.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl4.Name = "Tbpnl4"
        Me.Tbpnl4.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl4.Text = "scheda 4"
        Me.Tbpnl5.Controls.Add(Me.pnl_scheda5)
        Me.Tbpnl5.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl5.Name = "Tbpnl5"
        Me.Tbpnl5.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl5.Text = "scheda 5"
        Me.Tbpnl6.Controls.Add(Me.pnl_scheda6)
        Me.Tbpnl6.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl6.Name = "Tbpnl6"
        Me.Tbpnl6.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl6.Text = "scheda 6"
        Me.coll_6.Controls.Add(Me.toolGG)
        Me.coll_6.Location = New System.Drawing.Point(4, 5)
        Me.coll_6.Name = "coll_6"
        Me.coll_6.Size = New System.Drawing.Size(400, 51)
        Me.toolGG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TL_GG1, Me.TL_GG2})
        Me.toolGG.Name = "toolGG"
        Me.toolGG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TL_GG1.Name = "TL_GG1"
        Me.TL_GG1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TL_GG1.Text = "giunto retto"
        Me.TL_GG1.Checked = True
        Me.TL_GG2.Name = "TL_GG2"
        Me.TL_GG2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TL_GG2.Text = "giunto a ginocchio"
        Me.pnl_scheda6.Controls.Add(Me.lbl_WSlame)
        Me.pnl_scheda6.Controls.Add(Me.Panel5)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_a3t)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WSbordo)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a2Xt)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a1Xt)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_na2t)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_na1t)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a3a4UNIt)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a3a4t)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a2UNIt)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_a2t)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a2t)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a1UNIt)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_a1t)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a1t)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_a3m)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WSlembi)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_TUNI)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_T)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_T)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_MUNI)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_M)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_M)
        Me.pnl_scheda6.Controls.Add(Me.cmb_WS_acciaioLame)
        Me.pnl_scheda6.Controls.Add(Me.cmb_WS_noLame)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_noxspX)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_spLame)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_noxspUNI)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_noxsp)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a2Xm)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a1Xm)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_na2m)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_na1m)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a3a4UNIm)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_a4m)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a3)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a2UNIm)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_a2m)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a2m)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a1UNIm)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_a1m)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a1m)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_tipo)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_alfaNUNI)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_alfaN)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_alfaN)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_bxhX)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_altezza)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_base)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_bxhUNI)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_bxh)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_NUNI)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_N)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_N)
        Me.pnl_scheda6.Controls.Add(Me.cmb_WS_legno)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_tipoX)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_Lperni)
        Me.pnl_scheda6.Controls.Add(Me.txt_WS_dPerno)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_tipoUNI)
        Me.pnl_scheda6.Controls.Add(Me.cmb_WS_acciaioConnettori)
        Me.pnl_scheda6.Controls.Add(Me.lbl_WS_a4)
        Me.pnl_scheda6.Controls.Add(Me.chk_WS_Ncontatto)
        Me.pnl_scheda6.Name = "pnl_scheda6"
        Me.pnl_scheda6.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_WSlame.Location = New System.Drawing.Point(9, 482)
        Me.lbl_WSlame.Name = "lbl_WSlame"
        Me.lbl_WSlame.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WSlame.Text = "Lame:"
        Me.Panel5.Controls.Add(Me.rdb_WSpiastraTP2)
        Me.Panel5.Controls.Add(Me.rdb_WSpiastraTP1)
        Me.Panel5.Location = New System.Drawing.Point(3, 26)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(137, 49)
        Me.rdb_WSpiastraTP2.Location = New System.Drawing.Point(3, 26)
        Me.rdb_WSpiastraTP2.Name = "rdb_WSpiastraTP2"
        Me.rdb_WSpiastraTP2.ImageList = Me.img_tipiPiastra
        Me.rdb_WSpiastraTP2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.rdb_WSpiastraTP2.Size = New System.Drawing.Size(124, 17)
        Me.rdb_WSpiastraTP2.Text = "piastra tipo 2"
        Me.rdb_WSpiastraTP2.AutoSize = True
        Me.rdb_WSpiastraTP1.Location = New System.Drawing.Point(3, 3)
        Me.rdb_WSpiastraTP1.Name = "rdb_WSpiastraTP1"
        Me.rdb_WSpiastraTP1.ImageList = Me.img_tipiPiastra
        Me.rdb_WSpiastraTP1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.rdb_WSpiastraTP1.Size = New System.Drawing.Size(124, 17)
        Me.rdb_WSpiastraTP1.Text = "piastra tipo 1"
        Me.rdb_WSpiastraTP1.AutoSize = True
        Me.rdb_WSpiastraTP1.Checked = True
        Me.txt_WS_a3t.Location = New System.Drawing.Point(236, 436)
        Me.txt_WS_a3t.Name = "txt_WS_a3t"
        Me.txt_WS_a3t.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WSbordo.Location = New System.Drawing.Point(9, 364)
        Me.lbl_WSbordo.Name = "lbl_WSbordo"
        Me.lbl_WSbordo.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WSbordo.Text = "Bordo:"
        Me.lbl_WS_a2Xt.Location = New System.Drawing.Point(323, 416)
        Me.lbl_WS_a2Xt.Name = "lbl_WS_a2Xt"
        Me.lbl_WS_a2Xt.Size = New System.Drawing.Size(136, 15)
        Me.lbl_WS_a2Xt.Text = "x"
        Me.lbl_WS_a1Xt.Location = New System.Drawing.Point(323, 390)
        Me.lbl_WS_a1Xt.Name = "lbl_WS_a1Xt"
        Me.lbl_WS_a1Xt.Size = New System.Drawing.Size(136, 15)
        Me.lbl_WS_a1Xt.Text = "x"
        Me.txt_WS_na2t.Location = New System.Drawing.Point(236, 410)
        Me.txt_WS_na2t.Name = "txt_WS_na2t"
        Me.txt_WS_na2t.Size = New System.Drawing.Size(50, 20)
        Me.txt_WS_na1t.Location = New System.Drawing.Point(236, 384)
        Me.txt_WS_na1t.Name = "txt_WS_na1t"
        Me.txt_WS_na1t.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_a3a4UNIt.Location = New System.Drawing.Point(288, 442)
        Me.lbl_WS_a3a4UNIt.Name = "lbl_WS_a3a4UNIt"
        Me.lbl_WS_a3a4UNIt.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_a3a4UNIt.Text = "mm"
        Me.lbl_WS_a3a4t.Location = New System.Drawing.Point(9, 442)
        Me.lbl_WS_a3a4t.Name = "lbl_WS_a3a4t"
        Me.lbl_WS_a3a4t.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_a3a4t.Text = "a3 = a4"
        Me.lbl_WS_a2UNIt.Location = New System.Drawing.Point(518, 416)
        Me.lbl_WS_a2UNIt.Name = "lbl_WS_a2UNIt"
        Me.lbl_WS_a2UNIt.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_a2UNIt.Text = "mm"
        Me.txt_WS_a2t.Location = New System.Drawing.Point(461, 410)
        Me.txt_WS_a2t.Name = "txt_WS_a2t"
        Me.txt_WS_a2t.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_a2t.Location = New System.Drawing.Point(9, 416)
        Me.lbl_WS_a2t.Name = "lbl_WS_a2t"
        Me.lbl_WS_a2t.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_a2t.Text = "a2: n. x passo"
        Me.lbl_WS_a1UNIt.Location = New System.Drawing.Point(518, 390)
        Me.lbl_WS_a1UNIt.Name = "lbl_WS_a1UNIt"
        Me.lbl_WS_a1UNIt.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_a1UNIt.Text = "mm"
        Me.txt_WS_a1t.Location = New System.Drawing.Point(461, 384)
        Me.txt_WS_a1t.Name = "txt_WS_a1t"
        Me.txt_WS_a1t.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_a1t.Location = New System.Drawing.Point(9, 390)
        Me.lbl_WS_a1t.Name = "lbl_WS_a1t"
        Me.lbl_WS_a1t.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_a1t.Text = "a1: n. x passo"
        Me.txt_WS_a3m.Location = New System.Drawing.Point(236, 332)
        Me.txt_WS_a3m.Name = "txt_WS_a3m"
        Me.txt_WS_a3m.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WSlembi.Location = New System.Drawing.Point(9, 258)
        Me.lbl_WSlembi.Name = "lbl_WSlembi"
        Me.lbl_WSlembi.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WSlembi.Text = "Lembi:"
        Me.lbl_WS_TUNI.Location = New System.Drawing.Point(432, 86)
        Me.lbl_WS_TUNI.Name = "lbl_WS_TUNI"
        Me.lbl_WS_TUNI.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_TUNI.Text = "kN"
        Me.txt_WS_T.Location = New System.Drawing.Point(373, 82)
        Me.txt_WS_T.Name = "txt_WS_T"
        Me.txt_WS_T.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_T.Location = New System.Drawing.Point(146, 86)
        Me.lbl_WS_T.Name = "lbl_WS_T"
        Me.lbl_WS_T.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_T.Text = "Taglio T"
        Me.lbl_WS_MUNI.Location = New System.Drawing.Point(432, 56)
        Me.lbl_WS_MUNI.Name = "lbl_WS_MUNI"
        Me.lbl_WS_MUNI.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_MUNI.Text = "kNm"
        Me.txt_WS_M.Location = New System.Drawing.Point(373, 54)
        Me.txt_WS_M.Name = "txt_WS_M"
        Me.txt_WS_M.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_M.Location = New System.Drawing.Point(146, 56)
        Me.lbl_WS_M.Name = "lbl_WS_M"
        Me.lbl_WS_M.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_M.Text = "Momento M"
        Me.cmb_WS_acciaioLame.Location = New System.Drawing.Point(367, 529)
        Me.cmb_WS_acciaioLame.Name = "cmb_WS_acciaioLame"
        Me.cmb_WS_acciaioLame.Size = New System.Drawing.Size(110, 21)
        Me.cmb_WS_noLame.Location = New System.Drawing.Point(236, 502)
        Me.cmb_WS_noLame.Name = "cmb_WS_noLame"
        Me.cmb_WS_noLame.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmb_WS_noLame.Size = New System.Drawing.Size(80, 21)
        Me.lbl_WS_noxspX.Location = New System.Drawing.Point(323, 508)
        Me.lbl_WS_noxspX.Name = "lbl_WS_noxspX"
        Me.lbl_WS_noxspX.Size = New System.Drawing.Size(136, 15)
        Me.lbl_WS_noxspX.Text = "x"
        Me.txt_WS_spLame.Location = New System.Drawing.Point(461, 502)
        Me.txt_WS_spLame.Name = "txt_WS_spLame"
        Me.txt_WS_spLame.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_noxspUNI.Location = New System.Drawing.Point(518, 508)
        Me.lbl_WS_noxspUNI.Name = "lbl_WS_noxspUNI"
        Me.lbl_WS_noxspUNI.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_noxspUNI.Text = "mm"
        Me.lbl_WS_noxsp.Location = New System.Drawing.Point(9, 508)
        Me.lbl_WS_noxsp.Name = "lbl_WS_noxsp"
        Me.lbl_WS_noxsp.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_noxsp.Text = "n. lame x spessore"
        Me.lbl_WS_a2Xm.Location = New System.Drawing.Point(323, 312)
        Me.lbl_WS_a2Xm.Name = "lbl_WS_a2Xm"
        Me.lbl_WS_a2Xm.Size = New System.Drawing.Size(136, 15)
        Me.lbl_WS_a2Xm.Text = "x"
        Me.lbl_WS_a1Xm.Location = New System.Drawing.Point(323, 286)
        Me.lbl_WS_a1Xm.Name = "lbl_WS_a1Xm"
        Me.lbl_WS_a1Xm.Size = New System.Drawing.Size(136, 15)
        Me.lbl_WS_a1Xm.Text = "x"
        Me.txt_WS_na2m.Location = New System.Drawing.Point(236, 306)
        Me.txt_WS_na2m.Name = "txt_WS_na2m"
        Me.txt_WS_na2m.Size = New System.Drawing.Size(50, 20)
        Me.txt_WS_na1m.Location = New System.Drawing.Point(236, 280)
        Me.txt_WS_na1m.Name = "txt_WS_na1m"
        Me.txt_WS_na1m.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_a3a4UNIm.Location = New System.Drawing.Point(518, 338)
        Me.lbl_WS_a3a4UNIm.Name = "lbl_WS_a3a4UNIm"
        Me.lbl_WS_a3a4UNIm.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_a3a4UNIm.Text = "mm"
        Me.txt_WS_a4m.Location = New System.Drawing.Point(461, 332)
        Me.txt_WS_a4m.Name = "txt_WS_a4m"
        Me.txt_WS_a4m.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_a3.Location = New System.Drawing.Point(9, 338)
        Me.lbl_WS_a3.Name = "lbl_WS_a3"
        Me.lbl_WS_a3.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_a3.Text = "a3"
        Me.lbl_WS_a2UNIm.Location = New System.Drawing.Point(518, 312)
        Me.lbl_WS_a2UNIm.Name = "lbl_WS_a2UNIm"
        Me.lbl_WS_a2UNIm.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_a2UNIm.Text = "mm"
        Me.txt_WS_a2m.Location = New System.Drawing.Point(461, 306)
        Me.txt_WS_a2m.Name = "txt_WS_a2m"
        Me.txt_WS_a2m.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_a2m.Location = New System.Drawing.Point(9, 312)
        Me.lbl_WS_a2m.Name = "lbl_WS_a2m"
        Me.lbl_WS_a2m.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_a2m.Text = "a2: n. x passo"
        Me.lbl_WS_a1UNIm.Location = New System.Drawing.Point(518, 286)
        Me.lbl_WS_a1UNIm.Name = "lbl_WS_a1UNIm"
        Me.lbl_WS_a1UNIm.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_a1UNIm.Text = "mm"
        Me.txt_WS_a1m.Location = New System.Drawing.Point(461, 280)
        Me.txt_WS_a1m.Name = "txt_WS_a1m"
        Me.txt_WS_a1m.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_a1m.Location = New System.Drawing.Point(9, 286)
        Me.lbl_WS_a1m.Name = "lbl_WS_a1m"
        Me.lbl_WS_a1m.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_a1m.Text = "a1: n. x passo"
        Me.lbl_WS_tipo.Location = New System.Drawing.Point(9, 228)
        Me.lbl_WS_tipo.Name = "lbl_WS_tipo"
        Me.lbl_WS_tipo.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_tipo.Text = "Perni: d x L"
        Me.lbl_WS_alfaNUNI.Location = New System.Drawing.Point(285, 230)
        Me.lbl_WS_alfaNUNI.Name = "lbl_WS_alfaNUNI"
        Me.lbl_WS_alfaNUNI.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_alfaNUNI.Text = "°"
        Me.lbl_WS_alfaNUNI.Visible = False
        Me.lbl_WS_alfaN.Location = New System.Drawing.Point(13, 230)
        Me.lbl_WS_alfaN.Name = "lbl_WS_alfaN"
        Me.lbl_WS_alfaN.Size = New System.Drawing.Size(221, 15)
        Me.lbl_WS_alfaN.Text = "angolo N"
        Me.lbl_WS_alfaN.Visible = False
        Me.txt_WS_alfaN.Location = New System.Drawing.Point(236, 226)
        Me.txt_WS_alfaN.Name = "txt_WS_alfaN"
        Me.txt_WS_alfaN.Size = New System.Drawing.Size(50, 20)
        Me.txt_WS_alfaN.Visible = False
        Me.lbl_WS_bxhX.Location = New System.Drawing.Point(285, 196)
        Me.lbl_WS_bxhX.Name = "lbl_WS_bxhX"
        Me.lbl_WS_bxhX.Size = New System.Drawing.Size(12, 15)
        Me.lbl_WS_bxhX.Text = "x"
        Me.txt_WS_altezza.Location = New System.Drawing.Point(299, 193)
        Me.txt_WS_altezza.Name = "txt_WS_altezza"
        Me.txt_WS_altezza.Size = New System.Drawing.Size(50, 20)
        Me.txt_WS_base.Location = New System.Drawing.Point(236, 193)
        Me.txt_WS_base.Name = "txt_WS_base"
        Me.txt_WS_base.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_bxhUNI.Location = New System.Drawing.Point(348, 196)
        Me.lbl_WS_bxhUNI.Name = "lbl_WS_bxhUNI"
        Me.lbl_WS_bxhUNI.Size = New System.Drawing.Size(28, 15)
        Me.lbl_WS_bxhUNI.Text = "mm"
        Me.lbl_WS_bxh.Location = New System.Drawing.Point(9, 196)
        Me.lbl_WS_bxh.Name = "lbl_WS_bxh"
        Me.lbl_WS_bxh.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_bxh.Text = "Trave: b x h"
        Me.lbl_WS_NUNI.Location = New System.Drawing.Point(432, 22)
        Me.lbl_WS_NUNI.Name = "lbl_WS_NUNI"
        Me.lbl_WS_NUNI.Size = New System.Drawing.Size(60, 15)
        Me.lbl_WS_NUNI.Text = "kN"
        Me.txt_WS_N.Location = New System.Drawing.Point(373, 26)
        Me.txt_WS_N.Name = "txt_WS_N"
        Me.txt_WS_N.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_N.Location = New System.Drawing.Point(146, 26)
        Me.lbl_WS_N.Name = "lbl_WS_N"
        Me.lbl_WS_N.Size = New System.Drawing.Size(225, 15)
        Me.lbl_WS_N.Text = "Sforzo normale N"
        Me.cmb_WS_legno.Location = New System.Drawing.Point(378, 196)
        Me.cmb_WS_legno.Name = "cmb_WS_legno"
        Me.cmb_WS_legno.Size = New System.Drawing.Size(110, 21)
        Me.lbl_WS_tipoX.Location = New System.Drawing.Point(285, 228)
        Me.lbl_WS_tipoX.Name = "lbl_WS_tipoX"
        Me.lbl_WS_tipoX.Size = New System.Drawing.Size(12, 15)
        Me.lbl_WS_tipoX.Text = "x"
        Me.txt_WS_Lperni.Location = New System.Drawing.Point(299, 225)
        Me.txt_WS_Lperni.Name = "txt_WS_Lperni"
        Me.txt_WS_Lperni.Size = New System.Drawing.Size(50, 20)
        Me.txt_WS_dPerno.Location = New System.Drawing.Point(236, 225)
        Me.txt_WS_dPerno.Name = "txt_WS_dPerno"
        Me.txt_WS_dPerno.Size = New System.Drawing.Size(50, 20)
        Me.lbl_WS_tipoUNI.Location = New System.Drawing.Point(348, 228)
        Me.lbl_WS_tipoUNI.Name = "lbl_WS_tipoUNI"
        Me.lbl_WS_tipoUNI.Size = New System.Drawing.Size(28, 15)
        Me.lbl_WS_tipoUNI.Text = "mm"
        Me.cmb_WS_acciaioConnettori.Location = New System.Drawing.Point(378, 228)
        Me.cmb_WS_acciaioConnettori.Name = "cmb_WS_acciaioConnettori"
        Me.cmb_WS_acciaioConnettori.Size = New System.Drawing.Size(110, 21)
        Me.pnl_class6.Controls.Add(Me.cmb_classeServ6)
        Me.pnl_class6.Controls.Add(Me.Label163)
        Me.pnl_class6.Controls.Add(Me.Label165)
        Me.pnl_class6.Controls.Add(Me.cmb_clsCarico6)
        Me.pnl_class6.Controls.Add(Me.Label184)
        Me.pnl_class6.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class6.Name = "pnl_class6"
        Me.pnl_class6.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ6.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ6.Name = "cmb_classeServ6"
        Me.cmb_classeServ6.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ6.SelectedIndex = 0
        Me.cmb_classeServ6.Size = New System.Drawing.Size(180, 21)
        Me.Label163.Location = New System.Drawing.Point(3, 6)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(110, 15)
        Me.Label163.Text = "classe di servizio"
        Me.Label165.Location = New System.Drawing.Point(3, 33)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(110, 15)
        Me.Label165.Text = "classe di carico"
        Me.cmb_clsCarico6.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico6.Name = "cmb_clsCarico6"
        Me.cmb_clsCarico6.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico6.SelectedIndex = 3
        Me.cmb_clsCarico6.Size = New System.Drawing.Size(180, 21)
        Me.Label184.Name = "Label184"
        Me.Label184.Visible = False
        Me.Label192.Name = "Label192"
        Me.Label192.Visible = False
        Me.Label193.Name = "Label193"
        Me.Label193.Visible = False
        Me.Panel6.Controls.Add(Me.Label186)
        Me.Panel6.Controls.Add(Me.cmb_intestazioni)
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(560, 28)
        Me.Label186.Location = New System.Drawing.Point(3, 6)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(90, 15)
        Me.Label186.Text = "intestazione"
        Me.cmb_intestazioni.Location = New System.Drawing.Point(93, 3)
        Me.cmb_intestazioni.Name = "cmb_intestazioni"
        Me.cmb_intestazioni.Size = New System.Drawing.Size(130, 21)
        Me.Label196.Name = "Label196"
        Me.Label196.Visible = False
        Me.Label323.Name = "Label323"
        Me.Label323.Visible = False
        Me.txt_BMFdccChiodi_min.Location = New System.Drawing.Point(327, 117)
        Me.txt_BMFdccChiodi_min.Name = "txt_BMFdccChiodi_min"
        Me.txt_BMFdccChiodi_min.Size = New System.Drawing.Size(70, 16)
        Me.txt_BMFdccChiodi_min.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label187.Name = "Label187"
        Me.Label187.Visible = False
        Me.Label322.Name = "Label322"
        Me.Label322.Visible = False
        Me.txt_BMFdccChiodi.Location = New System.Drawing.Point(499, 51)
        Me.txt_BMFdccChiodi.Name = "txt_BMFdccChiodi"
        Me.txt_BMFdccChiodi.Size = New System.Drawing.Size(55, 20)
        Me.VPprint.Location = New System.Drawing.Point(569, 90)
        Me.VPprint.Name = "VPprint"
        Me.VPprint.Size = New System.Drawing.Size(581, 400)
        Me.btn_3D.Location = New System.Drawing.Point(110, 5)
        Me.btn_3D.Name = "btn_3D"
        Me.btn_3D.Size = New System.Drawing.Size(75, 23)
        Me.btn_3D.Text = "3D"
        Me.pnl_menu.Controls.Add(Me.rdb_menu6)
        Me.pnl_menu.Controls.Add(Me.PictureBox15)
        Me.pnl_menu.Controls.Add(Me.rdb_menu5)
        Me.pnl_menu.Controls.Add(Me.PictureBox10)
        Me.pnl_menu.Controls.Add(Me.rdb_menu4)
        Me.pnl_menu.Controls.Add(Me.PictureBox7)
        Me.pnl_menu.Controls.Add(Me.rdb_menu3)
        Me.pnl_menu.Controls.Add(Me.PictureBox6)
        Me.pnl_menu.Controls.Add(Me.rdb_menu2)
        Me.pnl_menu.Controls.Add(Me.PictureBox3)
        Me.pnl_menu.Controls.Add(Me.rdb_menu1)
        Me.pnl_menu.Controls.Add(Me.PictureBox2)
        Me.pnl_menu.Controls.Add(Me.rdb_menu0)
        Me.pnl_menu.Controls.Add(Me.PictureBox1)
        Me.pnl_menu.Controls.Add(Me.rdb_menu7)
        Me.pnl_menu.Controls.Add(Me.PictureBox16)
        Me.pnl_menu.Controls.Add(Me.rdb_menu8)
        Me.pnl_menu.Controls.Add(Me.PictureBox20)
        Me.pnl_menu.Location = New System.Drawing.Point(2, 25)
        Me.pnl_menu.Name = "pnl_menu"
        Me.pnl_menu.Size = New System.Drawing.Size(567, 287)
        Me.rdb_menu6.Location = New System.Drawing.Point(342, 77)
        Me.rdb_menu6.Name = "rdb_menu6"
        Me.rdb_menu6.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu6.Text = "Giunto continuità e a ginocchio"
        Me.rdb_menu6.AutoSize = True
        Me.PictureBox15.Location = New System.Drawing.Point(288, 63)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(48, 48)
        Me.rdb_menu5.Location = New System.Drawing.Point(342, 22)
        Me.rdb_menu5.Name = "rdb_menu5"
        Me.rdb_menu5.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu5.Text = "Piede pilastro"
        Me.rdb_menu5.AutoSize = True
        Me.PictureBox10.Location = New System.Drawing.Point(288, 8)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(48, 48)
        Me.rdb_menu4.Location = New System.Drawing.Point(62, 242)
        Me.rdb_menu4.Name = "rdb_menu4"
        Me.rdb_menu4.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu4.Text = "Giunto a corona portale"
        Me.rdb_menu4.AutoSize = True
        Me.PictureBox7.Location = New System.Drawing.Point(8, 228)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(48, 48)
        Me.rdb_menu3.Location = New System.Drawing.Point(62, 187)
        Me.rdb_menu3.Name = "rdb_menu3"
        Me.rdb_menu3.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu3.Text = "Ferramenta standard"
        Me.rdb_menu3.AutoSize = True
        Me.PictureBox6.Location = New System.Drawing.Point(8, 173)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(48, 48)
        Me.rdb_menu2.Location = New System.Drawing.Point(62, 132)
        Me.rdb_menu2.Name = "rdb_menu2"
        Me.rdb_menu2.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu2.Text = "Giunto a momento generico"
        Me.rdb_menu2.AutoSize = True
        Me.PictureBox3.Location = New System.Drawing.Point(8, 118)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(48, 48)
        Me.rdb_menu1.Location = New System.Drawing.Point(62, 77)
        Me.rdb_menu1.Name = "rdb_menu1"
        Me.rdb_menu1.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu1.Text = "Staffa interna generica"
        Me.rdb_menu1.AutoSize = True
        Me.PictureBox2.Location = New System.Drawing.Point(8, 63)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(48, 48)
        Me.rdb_menu0.Location = New System.Drawing.Point(62, 22)
        Me.rdb_menu0.Name = "rdb_menu0"
        Me.rdb_menu0.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu0.Text = "Connessioni generiche"
        Me.rdb_menu0.AutoSize = True
        Me.rdb_menu0.Checked = True
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.rdb_menu7.Location = New System.Drawing.Point(342, 132)
        Me.rdb_menu7.Name = "rdb_menu7"
        Me.rdb_menu7.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu7.Text = "Coda di rondine"
        Me.rdb_menu7.AutoSize = True
        Me.PictureBox16.Location = New System.Drawing.Point(288, 118)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(48, 48)
        Me.lbl_menu_Text.Location = New System.Drawing.Point(760, 5)
        Me.lbl_menu_Text.Name = "lbl_menu_Text"
        Me.lbl_menu_Text.Size = New System.Drawing.Size(400, 15)
        Me.lbl_menu_img.Name = "lbl_menu_img"
        Me.lbl_menu_img.Size = New System.Drawing.Size(56, 40)
        Me.lbl_menu_V.Location = New System.Drawing.Point(0, 42)
        Me.lbl_menu_V.Name = "lbl_menu_V"
        Me.lbl_menu_V.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_menu_V.Size = New System.Drawing.Size(56, 16)
        Me.lbl_menu_V.Text = "Menu ▼"
        Me.pnl_schede.Controls.Add(Me.pbx_cl)
        Me.pnl_schede.Controls.Add(Me.schede)
        Me.pnl_schede.Controls.Add(Me.lbl_menu_img)
        Me.pnl_schede.Controls.Add(Me.lbl_menu_V)
        Me.pnl_schede.Controls.Add(Me.Label325)
        Me.pnl_schede.Controls.Add(Me.Label324)
        Me.pnl_schede.Location = New System.Drawing.Point(2, 25)
        Me.pnl_schede.Name = "pnl_schede"
        Me.pnl_schede.Size = New System.Drawing.Size(466, 60)
        Me.Label325.Name = "Label325"
        Me.Label325.Visible = False
        Me.Label324.Name = "Label324"
        Me.Label324.Visible = False
        Me.chk_reportDstG.Location = New System.Drawing.Point(3, 487)
        Me.chk_reportDstG.Name = "chk_reportDstG"
        Me.chk_reportDstG.Size = New System.Drawing.Size(131, 17)
        Me.chk_reportDstG.Text = "report distanze"
        Me.chk_reportDstG.AutoSize = True
        Me.segnaposto.Location = New System.Drawing.Point(2, 88)
        Me.segnaposto.Name = "segnaposto"
        Me.segnaposto.Size = New System.Drawing.Size(1, 1)
        Me.segnaposto.Visible = False
        Me.btn_helpDist.Location = New System.Drawing.Point(513, 1)
        Me.btn_helpDist.Name = "btn_helpDist"
        Me.btn_helpDist.Size = New System.Drawing.Size(106, 23)
        Me.btn_helpDist.Text = "Guida distanze"
        Me.Panel1.Controls.Add(Me.btn_anteprima_0)
        Me.Panel1.Controls.Add(Me.btn_salva_0)
        Me.Panel1.Controls.Add(Me.btn_apri_0)
        Me.Panel1.Controls.Add(Me.btn_cancella_0)
        Me.Panel1.Controls.Add(Me.btn_help_0)
        Me.Panel1.Controls.Add(Me.btn_opzioni_0)
        Me.Panel1.Controls.Add(Me.lbl_menu_Text)
        Me.Panel1.Controls.Add(Me.btn_helpDist)
        Me.Panel1.Controls.Add(Me.btn_salvaCome)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1170, 25)
        Me.btn_salvaCome.Location = New System.Drawing.Point(625, 1)
        Me.btn_salvaCome.Name = "btn_salvaCome"
        Me.btn_salvaCome.Size = New System.Drawing.Size(78, 23)
        Me.btn_salvaCome.Text = "Salva come"
        Me.lbl_WS_a4.Location = New System.Drawing.Point(323, 338)
        Me.lbl_WS_a4.Name = "lbl_WS_a4"
        Me.lbl_WS_a4.Size = New System.Drawing.Size(136, 15)
        Me.lbl_WS_a4.Text = "a4"
        Me.pnl_scheda7.Controls.Add(Me.Label326)
        Me.pnl_scheda7.Controls.Add(Me.cmb_CR_legnoSec)
        Me.pnl_scheda7.Controls.Add(Me.Label327)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_hs)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_bs)
        Me.pnl_scheda7.Controls.Add(Me.Label329)
        Me.pnl_scheda7.Controls.Add(Me.Label330)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_hp)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_bp)
        Me.pnl_scheda7.Controls.Add(Me.Label331)
        Me.pnl_scheda7.Controls.Add(Me.cmb_CR_legnoPrinc)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_Taglio)
        Me.pnl_scheda7.Controls.Add(Me.Label332)
        Me.pnl_scheda7.Controls.Add(Me.Label418)
        Me.pnl_scheda7.Controls.Add(Me.Label417)
        Me.pnl_scheda7.Controls.Add(Me.pbx_CR)
        Me.pnl_scheda7.Controls.Add(Me.lbl_CRalfaUNI)
        Me.pnl_scheda7.Controls.Add(Me.lbl_CR_alfa)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_alfa)
        Me.pnl_scheda7.Controls.Add(Me.Label340)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_sp)
        Me.pnl_scheda7.Controls.Add(Me.Label341)
        Me.pnl_scheda7.Controls.Add(Me.Label338)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_z)
        Me.pnl_scheda7.Controls.Add(Me.Label339)
        Me.pnl_scheda7.Controls.Add(Me.lbl_CR_betaUNI)
        Me.pnl_scheda7.Controls.Add(Me.Label334)
        Me.pnl_scheda7.Controls.Add(Me.lbl_CR_beta)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_beta)
        Me.pnl_scheda7.Controls.Add(Me.txt_CR_bc1)
        Me.pnl_scheda7.Controls.Add(Me.Label335)
        Me.pnl_scheda7.Controls.Add(Me.TabLegno)
        Me.pnl_scheda7.Name = "pnl_scheda7"
        Me.pnl_scheda7.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tbpnl7.Controls.Add(Me.pnl_scheda7)
        Me.Tbpnl7.Controls.Add(Me.pnl_scheda8)
        Me.Tbpnl7.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl7.Name = "Tbpnl7"
        Me.Tbpnl7.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl7.Text = "scheda 7"
        Me.Label197.Name = "Label197"
        Me.Label197.Visible = False
        Me.chk_WS_Ncontatto.Location = New System.Drawing.Point(146, 131)
        Me.chk_WS_Ncontatto.Name = "chk_WS_Ncontatto"
        Me.chk_WS_Ncontatto.Size = New System.Drawing.Size(200, 17)
        Me.chk_WS_Ncontatto.Text = "N per contatto"
        Me.chk_WS_Ncontatto.AutoSize = True
        Me.lbl_allert.Name = "lbl_allert"
        Me.lbl_allert.Size = New System.Drawing.Size(573, 18)
        Me.lbl_allert.Visible = False
        Me.Label301.Name = "Label301"
        Me.Label301.Visible = False
        Me.Label320.Name = "Label320"
        Me.Label320.Visible = False
        Me.Label326.Location = New System.Drawing.Point(3, 6)
        Me.Label326.Name = "Label326"
        Me.Label326.Size = New System.Drawing.Size(122, 15)
        Me.Label326.Text = "legno trave sec."
        Me.cmb_CR_legnoSec.Location = New System.Drawing.Point(125, 3)
        Me.cmb_CR_legnoSec.Name = "cmb_CR_legnoSec"
        Me.cmb_CR_legnoSec.Size = New System.Drawing.Size(130, 21)
        Me.Label327.Location = New System.Drawing.Point(265, 6)
        Me.Label327.Name = "Label327"
        Me.Label327.Size = New System.Drawing.Size(122, 15)
        Me.Label327.Text = "h trave sec. [mm]"
        Me.txt_CR_hs.Location = New System.Drawing.Point(387, 3)
        Me.txt_CR_hs.Name = "txt_CR_hs"
        Me.txt_CR_hs.Size = New System.Drawing.Size(55, 20)
        Me.txt_CR_bs.Location = New System.Drawing.Point(125, 27)
        Me.txt_CR_bs.Name = "txt_CR_bs"
        Me.txt_CR_bs.Size = New System.Drawing.Size(55, 20)
        Me.Label329.Location = New System.Drawing.Point(3, 30)
        Me.Label329.Name = "Label329"
        Me.Label329.Size = New System.Drawing.Size(122, 15)
        Me.Label329.Text = "b trave sec. [mm]"
        Me.Label330.Location = New System.Drawing.Point(190, 30)
        Me.Label330.Name = "Label330"
        Me.Label330.Size = New System.Drawing.Size(122, 15)
        Me.Label330.Text = "h trave princ. [mm]"
        Me.txt_CR_hp.Location = New System.Drawing.Point(312, 27)
        Me.txt_CR_hp.Name = "txt_CR_hp"
        Me.txt_CR_hp.Size = New System.Drawing.Size(55, 20)
        Me.txt_CR_bp.Location = New System.Drawing.Point(499, 27)
        Me.txt_CR_bp.Name = "txt_CR_bp"
        Me.txt_CR_bp.Size = New System.Drawing.Size(55, 20)
        Me.Label331.Location = New System.Drawing.Point(377, 30)
        Me.Label331.Name = "Label331"
        Me.Label331.Size = New System.Drawing.Size(122, 15)
        Me.Label331.Text = "b trave princ. [mm]"
        Me.cmb_CR_legnoPrinc.Location = New System.Drawing.Point(125, 51)
        Me.cmb_CR_legnoPrinc.Name = "cmb_CR_legnoPrinc"
        Me.cmb_CR_legnoPrinc.Size = New System.Drawing.Size(130, 21)
        Me.txt_CR_Taglio.Location = New System.Drawing.Point(387, 51)
        Me.txt_CR_Taglio.Name = "txt_CR_Taglio"
        Me.txt_CR_Taglio.Size = New System.Drawing.Size(55, 20)
        Me.Label332.Location = New System.Drawing.Point(3, 54)
        Me.Label332.Name = "Label332"
        Me.Label332.Size = New System.Drawing.Size(122, 15)
        Me.Label332.Text = "legno trave princ."
        Me.Label418.Location = New System.Drawing.Point(265, 54)
        Me.Label418.Name = "Label418"
        Me.Label418.Size = New System.Drawing.Size(122, 15)
        Me.Label418.Text = "Taglio [kN]"
        Me.Label417.Location = New System.Drawing.Point(228, 78)
        Me.Label417.Name = "Label417"
        Me.Label417.Size = New System.Drawing.Size(122, 15)
        Me.Label417.Text = "sp. coda [mm]"
        Me.pbx_CR.Location = New System.Drawing.Point(190, 123)
        Me.pbx_CR.Name = "pbx_CR"
        Me.pbx_CR.Size = New System.Drawing.Size(120, 90)
        Me.lbl_CRalfaUNI.Location = New System.Drawing.Point(183, 78)
        Me.lbl_CRalfaUNI.Name = "lbl_CRalfaUNI"
        Me.lbl_CRalfaUNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_CRalfaUNI.Text = "°"
        Me.lbl_CR_alfa.Location = New System.Drawing.Point(3, 78)
        Me.lbl_CR_alfa.Name = "lbl_CR_alfa"
        Me.lbl_CR_alfa.Size = New System.Drawing.Size(122, 15)
        Me.lbl_CR_alfa.Text = "alfa"
        Me.txt_CR_alfa.Location = New System.Drawing.Point(125, 75)
        Me.txt_CR_alfa.Name = "txt_CR_alfa"
        Me.txt_CR_alfa.Size = New System.Drawing.Size(55, 20)
        Me.Label340.Location = New System.Drawing.Point(3, 102)
        Me.Label340.Name = "Label340"
        Me.Label340.Size = New System.Drawing.Size(122, 15)
        Me.Label340.Text = "z [mm]"
        Me.txt_CR_sp.Location = New System.Drawing.Point(350, 75)
        Me.txt_CR_sp.Name = "txt_CR_sp"
        Me.txt_CR_sp.Size = New System.Drawing.Size(55, 20)
        Me.Label341.Location = New System.Drawing.Point(3, 126)
        Me.Label341.Name = "Label341"
        Me.Label341.Size = New System.Drawing.Size(122, 15)
        Me.Label341.Text = "bc1 [mm]"
        Me.Label338.Name = "Label338"
        Me.Label338.Visible = False
        Me.txt_CR_z.Location = New System.Drawing.Point(125, 99)
        Me.txt_CR_z.Name = "txt_CR_z"
        Me.txt_CR_z.Size = New System.Drawing.Size(55, 20)
        Me.Label339.Name = "Label339"
        Me.Label339.Visible = False
        Me.lbl_CR_betaUNI.Location = New System.Drawing.Point(370, 102)
        Me.lbl_CR_betaUNI.Name = "lbl_CR_betaUNI"
        Me.lbl_CR_betaUNI.Size = New System.Drawing.Size(35, 15)
        Me.lbl_CR_betaUNI.Text = "°"
        Me.Label334.Name = "Label334"
        Me.Label334.Visible = False
        Me.lbl_CR_beta.Location = New System.Drawing.Point(190, 102)
        Me.lbl_CR_beta.Name = "lbl_CR_beta"
        Me.lbl_CR_beta.Size = New System.Drawing.Size(122, 15)
        Me.lbl_CR_beta.Text = "beta"
        Me.txt_CR_beta.Location = New System.Drawing.Point(312, 99)
        Me.txt_CR_beta.Name = "txt_CR_beta"
        Me.txt_CR_beta.Size = New System.Drawing.Size(55, 20)
        Me.txt_CR_bc1.Location = New System.Drawing.Point(125, 123)
        Me.txt_CR_bc1.Name = "txt_CR_bc1"
        Me.txt_CR_bc1.Size = New System.Drawing.Size(55, 20)
        Me.Label335.Name = "Label335"
        Me.Label335.Visible = False
        Me.Tpcls7.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls7.Name = "Tpcls7"
        Me.Tpcls7.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls7.Text = "classi 7"
        Me.pnl_class7.Controls.Add(Me.cmb_classeServ7)
        Me.pnl_class7.Controls.Add(Me.Label419)
        Me.pnl_class7.Controls.Add(Me.Label420)
        Me.pnl_class7.Controls.Add(Me.cmb_clsCarico7)
        Me.pnl_class7.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class7.Name = "pnl_class7"
        Me.pnl_class7.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ7.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ7.Name = "cmb_classeServ7"
        Me.cmb_classeServ7.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ7.SelectedIndex = 0
        Me.cmb_classeServ7.Size = New System.Drawing.Size(180, 21)
        Me.Label419.Location = New System.Drawing.Point(3, 6)
        Me.Label419.Name = "Label419"
        Me.Label419.Size = New System.Drawing.Size(110, 15)
        Me.Label419.Text = "classe di servizio"
        Me.Label420.Location = New System.Drawing.Point(3, 33)
        Me.Label420.Name = "Label420"
        Me.Label420.Size = New System.Drawing.Size(110, 15)
        Me.Label420.Text = "classe di carico"
        Me.cmb_clsCarico7.Location = New System.Drawing.Point(115, 30)
        Me.cmb_clsCarico7.Name = "cmb_clsCarico7"
        Me.cmb_clsCarico7.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_clsCarico7.SelectedIndex = 3
        Me.cmb_clsCarico7.Size = New System.Drawing.Size(180, 21)
        Me.TabLegno.Controls.Add(Me.codaRondine)
        Me.TabLegno.Location = New System.Drawing.Point(3, 216)
        Me.TabLegno.Name = "TabLegno"
        Me.TabLegno.Size = New System.Drawing.Size(559, 379)
        Me.codaRondine.Controls.Add(Me.Panel3)
        Me.codaRondine.Controls.Add(Me.Label423)
        Me.codaRondine.Controls.Add(Me.Label424)
        Me.codaRondine.Controls.Add(Me.txt_CR_pend)
        Me.codaRondine.Controls.Add(Me.Label430)
        Me.codaRondine.Controls.Add(Me.txt_CR_hcT)
        Me.codaRondine.Controls.Add(Me.Label432)
        Me.codaRondine.Controls.Add(Me.Label428)
        Me.codaRondine.Controls.Add(Me.txt_CR_bminT)
        Me.codaRondine.Controls.Add(Me.Label429)
        Me.codaRondine.Controls.Add(Me.Label427)
        Me.codaRondine.Controls.Add(Me.txt_CR_bmaxT)
        Me.codaRondine.Controls.Add(Me.Label426)
        Me.codaRondine.Controls.Add(Me.Label425)
        Me.codaRondine.Controls.Add(Me.pnl_CR_coda)
        Me.codaRondine.Controls.Add(Me.pnl_CR_tenone)
        Me.codaRondine.Location = New System.Drawing.Point(4, 22)
        Me.codaRondine.Name = "codaRondine"
        Me.codaRondine.Size = New System.Drawing.Size(551, 353)
        Me.codaRondine.Text = "Coda di rondine"
        Me.Panel3.Controls.Add(Me.Label422)
        Me.Panel3.Controls.Add(Me.Label421)
        Me.Panel3.Controls.Add(Me.PictureBox18)
        Me.Panel3.Controls.Add(Me.rdb_CR_2lati)
        Me.Panel3.Controls.Add(Me.rdb_CR_1lato)
        Me.Panel3.Location = New System.Drawing.Point(178, 27)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(275, 99)
        Me.coll_7.Controls.Add(Me.Panel7)
        Me.coll_7.Location = New System.Drawing.Point(4, 5)
        Me.coll_7.Name = "coll_7"
        Me.coll_7.Size = New System.Drawing.Size(400, 51)
        Me.rdb_CRcoda.Location = New System.Drawing.Point(3, 3)
        Me.rdb_CRcoda.Name = "rdb_CRcoda"
        Me.rdb_CRcoda.Size = New System.Drawing.Size(150, 17)
        Me.rdb_CRcoda.Text = "coda di rondine"
        Me.rdb_CRcoda.AutoSize = True
        Me.rdb_CRcoda.Checked = True
        Me.Label422.Name = "Label422"
        Me.Label422.Visible = False
        Me.Label421.Name = "Label421"
        Me.Label421.Visible = False
        Me.PictureBox18.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(120, 90)
        Me.rdb_CR_2lati.Location = New System.Drawing.Point(129, 3)
        Me.rdb_CR_2lati.Name = "rdb_CR_2lati"
        Me.rdb_CR_2lati.Size = New System.Drawing.Size(68, 17)
        Me.rdb_CR_2lati.Text = "2 lati"
        Me.rdb_CR_2lati.AutoSize = True
        Me.rdb_CR_1lato.Location = New System.Drawing.Point(203, 3)
        Me.rdb_CR_1lato.Name = "rdb_CR_1lato"
        Me.rdb_CR_1lato.Size = New System.Drawing.Size(68, 17)
        Me.rdb_CR_1lato.Text = "1 lato"
        Me.rdb_CR_1lato.AutoSize = True
        Me.rdb_CR_1lato.Checked = True
        Me.Label423.Location = New System.Drawing.Point(3, 6)
        Me.Label423.Name = "Label423"
        Me.Label423.Size = New System.Drawing.Size(110, 15)
        Me.Label423.Text = "pendenza [°]"
        Me.Label424.Location = New System.Drawing.Point(178, 6)
        Me.Label424.Name = "Label424"
        Me.Label424.Size = New System.Drawing.Size(110, 15)
        Me.Label424.Text = "h tenone [mm]"
        Me.txt_CR_pend.Location = New System.Drawing.Point(113, 3)
        Me.txt_CR_pend.Name = "txt_CR_pend"
        Me.txt_CR_pend.Size = New System.Drawing.Size(55, 20)
        Me.Label430.Location = New System.Drawing.Point(353, 6)
        Me.Label430.Name = "Label430"
        Me.Label430.Size = New System.Drawing.Size(110, 15)
        Me.Label430.Text = "b min tenone [mm]"
        Me.txt_CR_hcT.Location = New System.Drawing.Point(288, 3)
        Me.txt_CR_hcT.Name = "txt_CR_hcT"
        Me.txt_CR_hcT.Size = New System.Drawing.Size(55, 20)
        Me.Label432.Location = New System.Drawing.Point(3, 30)
        Me.Label432.Name = "Label432"
        Me.Label432.Size = New System.Drawing.Size(110, 15)
        Me.Label432.Text = "b max tenone [mm]"
        Me.Label428.Name = "Label428"
        Me.Label428.Visible = False
        Me.txt_CR_bminT.Location = New System.Drawing.Point(463, 3)
        Me.txt_CR_bminT.Name = "txt_CR_bminT"
        Me.txt_CR_bminT.Size = New System.Drawing.Size(55, 20)
        Me.Label429.Name = "Label429"
        Me.Label429.Visible = False
        Me.Label427.Name = "Label427"
        Me.Label427.Visible = False
        Me.txt_CR_bmaxT.Location = New System.Drawing.Point(113, 27)
        Me.txt_CR_bmaxT.Name = "txt_CR_bmaxT"
        Me.txt_CR_bmaxT.Size = New System.Drawing.Size(55, 20)
        Me.Label426.Name = "Label426"
        Me.Label426.Visible = False
        Me.Label425.Name = "Label425"
        Me.Label425.Visible = False
        Me.pnl_CR_coda.Controls.Add(Me.rdb_CR_soloCur)
        Me.pnl_CR_coda.Controls.Add(Me.rdb_CR_tutto)
        Me.pnl_CR_coda.Location = New System.Drawing.Point(219, 179)
        Me.pnl_CR_coda.Name = "pnl_CR_coda"
        Me.pnl_CR_coda.Size = New System.Drawing.Size(274, 82)
        Me.rdb_CR_soloCur.Location = New System.Drawing.Point(3, 3)
        Me.rdb_CR_soloCur.Name = "rdb_CR_soloCur"
        Me.rdb_CR_soloCur.Size = New System.Drawing.Size(124, 17)
        Me.rdb_CR_soloCur.Text = "solo curvatura"
        Me.rdb_CR_soloCur.AutoSize = True
        Me.rdb_CR_soloCur.Checked = True
        Me.rdb_CR_tutto.Location = New System.Drawing.Point(133, 3)
        Me.rdb_CR_tutto.Name = "rdb_CR_tutto"
        Me.rdb_CR_tutto.Size = New System.Drawing.Size(61, 17)
        Me.rdb_CR_tutto.Text = "tutto"
        Me.rdb_CR_tutto.AutoSize = True
        Me.Panel7.Controls.Add(Me.rdb_CRcoda)
        Me.Panel7.Controls.Add(Me.rdb_CRtenone)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(300, 48)
        Me.rdb_CRtenone.Location = New System.Drawing.Point(3, 24)
        Me.rdb_CRtenone.Name = "rdb_CRtenone"
        Me.rdb_CRtenone.Size = New System.Drawing.Size(150, 17)
        Me.rdb_CRtenone.Text = "tenone"
        Me.rdb_CRtenone.AutoSize = True
        Me.pnl_CR_tenone.Controls.Add(Me.rdb_CR_tenRet)
        Me.pnl_CR_tenone.Controls.Add(Me.rdb_CR_tenCur)
        Me.pnl_CR_tenone.Location = New System.Drawing.Point(219, 179)
        Me.pnl_CR_tenone.Name = "pnl_CR_tenone"
        Me.pnl_CR_tenone.Size = New System.Drawing.Size(274, 82)
        Me.pnl_CR_tenone.Visible = False
        Me.rdb_CR_tenRet.Location = New System.Drawing.Point(3, 3)
        Me.rdb_CR_tenRet.Name = "rdb_CR_tenRet"
        Me.rdb_CR_tenRet.Size = New System.Drawing.Size(110, 17)
        Me.rdb_CR_tenRet.Text = "tenone retto"
        Me.rdb_CR_tenRet.AutoSize = True
        Me.rdb_CR_tenCur.Location = New System.Drawing.Point(119, 3)
        Me.rdb_CR_tenCur.Name = "rdb_CR_tenCur"
        Me.rdb_CR_tenCur.Size = New System.Drawing.Size(110, 17)
        Me.rdb_CR_tenCur.Text = "tenone curvo"
        Me.rdb_CR_tenCur.AutoSize = True
        Me.rdb_CR_tenCur.Checked = True
        Me.pnl_scheda8.Controls.Add(Me.Label336)
        Me.pnl_scheda8.Controls.Add(Me.Label337)
        Me.pnl_scheda8.Controls.Add(Me.txt_pareteL)
        Me.pnl_scheda8.Controls.Add(Me.Label357)
        Me.pnl_scheda8.Controls.Add(Me.Label433)
        Me.pnl_scheda8.Controls.Add(Me.txt_pareteH)
        Me.pnl_scheda8.Controls.Add(Me.Label435)
        Me.pnl_scheda8.Controls.Add(Me.Label436)
        Me.pnl_scheda8.Controls.Add(Me.rdb_pareteCL)
        Me.pnl_scheda8.Controls.Add(Me.rdb_paretePF)
        Me.pnl_scheda8.Controls.Add(Me.TabControl1)
        Me.pnl_scheda8.Name = "pnl_scheda8"
        Me.pnl_scheda8.Size = New System.Drawing.Size(567, 598)
        Me.pnl_scheda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label336.Location = New System.Drawing.Point(3, 6)
        Me.Label336.Name = "Label336"
        Me.Label336.Size = New System.Drawing.Size(90, 15)
        Me.Label336.Text = "L parete [mm]"
        Me.Label337.Location = New System.Drawing.Point(158, 6)
        Me.Label337.Name = "Label337"
        Me.Label337.Size = New System.Drawing.Size(90, 15)
        Me.Label337.Text = "H parete [mm]"
        Me.txt_pareteL.Location = New System.Drawing.Point(93, 3)
        Me.txt_pareteL.Name = "txt_pareteL"
        Me.txt_pareteL.Size = New System.Drawing.Size(55, 20)
        Me.Label357.Name = "Label357"
        Me.Label357.Visible = False
        Me.Label433.Name = "Label433"
        Me.Label433.Visible = False
        Me.txt_pareteH.Location = New System.Drawing.Point(248, 3)
        Me.txt_pareteH.Name = "txt_pareteH"
        Me.txt_pareteH.Size = New System.Drawing.Size(55, 20)
        Me.Label435.Name = "Label435"
        Me.Label435.Visible = False
        Me.Label436.Name = "Label436"
        Me.Label436.Visible = False
        Me.rdb_pareteCL.Location = New System.Drawing.Point(313, 3)
        Me.rdb_pareteCL.Name = "rdb_pareteCL"
        Me.rdb_pareteCL.Size = New System.Drawing.Size(82, 17)
        Me.rdb_pareteCL.Text = "crosslam"
        Me.rdb_pareteCL.AutoSize = True
        Me.rdb_paretePF.Location = New System.Drawing.Point(401, 3)
        Me.rdb_paretePF.Name = "rdb_paretePF"
        Me.rdb_paretePF.Size = New System.Drawing.Size(124, 17)
        Me.rdb_paretePF.Text = "platform frame"
        Me.rdb_paretePF.AutoSize = True
        Me.rdb_paretePF.Checked = True
        Me.Label437.Location = New System.Drawing.Point(3, 6)
        Me.Label437.Name = "Label437"
        Me.Label437.Size = New System.Drawing.Size(146, 15)
        Me.Label437.Text = "Fv3 SLV [kN]"
        Me.txt_PareteFv3_SLV.Location = New System.Drawing.Point(149, 3)
        Me.txt_PareteFv3_SLV.Name = "txt_PareteFv3_SLV"
        Me.txt_PareteFv3_SLV.Size = New System.Drawing.Size(55, 20)
        Me.Label438.Location = New System.Drawing.Point(214, 6)
        Me.Label438.Name = "Label438"
        Me.Label438.Size = New System.Drawing.Size(146, 15)
        Me.Label438.Text = "Fv2 SLV [kN]"
        Me.txt_PareteFv2_SLV.Location = New System.Drawing.Point(360, 3)
        Me.txt_PareteFv2_SLV.Name = "txt_PareteFv2_SLV"
        Me.txt_PareteFv2_SLV.Size = New System.Drawing.Size(55, 20)
        Me.txt_PareteFv1_SLV.Location = New System.Drawing.Point(149, 27)
        Me.txt_PareteFv1_SLV.Name = "txt_PareteFv1_SLV"
        Me.txt_PareteFv1_SLV.Size = New System.Drawing.Size(55, 20)
        Me.Label439.Location = New System.Drawing.Point(3, 30)
        Me.Label439.Name = "Label439"
        Me.Label439.Size = New System.Drawing.Size(146, 15)
        Me.Label439.Text = "Fv1 SLV [kN]"
        Me.Label440.Location = New System.Drawing.Point(214, 30)
        Me.Label440.Name = "Label440"
        Me.Label440.Size = New System.Drawing.Size(146, 15)
        Me.Label440.Text = "Fo piano 1 [kN]"
        Me.txt_PareteFo1.Location = New System.Drawing.Point(360, 27)
        Me.txt_PareteFo1.Name = "txt_PareteFo1"
        Me.txt_PareteFo1.Size = New System.Drawing.Size(55, 20)
        Me.Label441.Location = New System.Drawing.Point(3, 54)
        Me.Label441.Name = "Label441"
        Me.Label441.Size = New System.Drawing.Size(146, 15)
        Me.Label441.Text = "classe carico Fv3 SLV"
        Me.Label442.Location = New System.Drawing.Point(3, 78)
        Me.Label442.Name = "Label442"
        Me.Label442.Size = New System.Drawing.Size(146, 15)
        Me.Label442.Text = "classe carico Fv2 SLV"
        Me.pnl_paretiPF.Controls.Add(Me.Panel14)
        Me.pnl_paretiPF.Controls.Add(Me.Panel12)
        Me.pnl_paretiPF.Controls.Add(Me.Panel9)
        Me.pnl_paretiPF.Controls.Add(Me.Panel10)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteBmontanteTelaio)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteImontanti)
        Me.pnl_paretiPF.Controls.Add(Me.Label479)
        Me.pnl_paretiPF.Controls.Add(Me.Label480)
        Me.pnl_paretiPF.Controls.Add(Me.Label481)
        Me.pnl_paretiPF.Controls.Add(Me.Label482)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteHPannello)
        Me.pnl_paretiPF.Controls.Add(Me.Label483)
        Me.pnl_paretiPF.Controls.Add(Me.Label484)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteBasePannello)
        Me.pnl_paretiPF.Controls.Add(Me.Label485)
        Me.pnl_paretiPF.Controls.Add(Me.Label486)
        Me.pnl_paretiPF.Controls.Add(Me.GroupBox15)
        Me.pnl_paretiPF.Controls.Add(Me.txt_ParetePannelloSP)
        Me.pnl_paretiPF.Controls.Add(Me.Label490)
        Me.pnl_paretiPF.Controls.Add(Me.Label492)
        Me.pnl_paretiPF.Controls.Add(Me.Label493)
        Me.pnl_paretiPF.Controls.Add(Me.Label494)
        Me.pnl_paretiPF.Controls.Add(Me.Label495)
        Me.pnl_paretiPF.Controls.Add(Me.cmb_PareteLegno)
        Me.pnl_paretiPF.Controls.Add(Me.Label496)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteLconPann)
        Me.pnl_paretiPF.Controls.Add(Me.Label497)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteDconPann)
        Me.pnl_paretiPF.Controls.Add(Me.Label498)
        Me.pnl_paretiPF.Controls.Add(Me.Label499)
        Me.pnl_paretiPF.Controls.Add(Me.cmb_ParetiAcciaioConn)
        Me.pnl_paretiPF.Controls.Add(Me.cmb_ParetePannello)
        Me.pnl_paretiPF.Controls.Add(Me.txt_ParetePannelloRK)
        Me.pnl_paretiPF.Controls.Add(Me.Label500)
        Me.pnl_paretiPF.Controls.Add(Me.Label501)
        Me.pnl_paretiPF.Controls.Add(Me.Label502)
        Me.pnl_paretiPF.Controls.Add(Me.Label503)
        Me.pnl_paretiPF.Controls.Add(Me.txt_PareteIconnettori)
        Me.pnl_paretiPF.Controls.Add(Me.Label504)
        Me.pnl_paretiPF.Controls.Add(Me.Label505)
        Me.pnl_paretiPF.Controls.Add(Me.Label478)
        Me.pnl_paretiPF.Controls.Add(Me.Label282)
        Me.pnl_paretiPF.Controls.Add(Me.Label508)
        Me.pnl_paretiPF.Controls.Add(Me.Label510)
        Me.pnl_paretiPF.Controls.Add(Me.Label532)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteHcordoloTelaio)
        Me.pnl_paretiPF.Controls.Add(Me.Label533)
        Me.pnl_paretiPF.Controls.Add(Me.Label534)
        Me.pnl_paretiPF.Controls.Add(Me.Label536)
        Me.pnl_paretiPF.Controls.Add(Me.Label531)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteHdormienteTelaio)
        Me.pnl_paretiPF.Controls.Add(Me.Label527)
        Me.pnl_paretiPF.Controls.Add(Me.Label528)
        Me.pnl_paretiPF.Controls.Add(Me.Label529)
        Me.pnl_paretiPF.Controls.Add(Me.Label530)
        Me.pnl_paretiPF.Controls.Add(Me.txt_pareteHmontanteTelaio)
        Me.pnl_paretiPF.Controls.Add(Me.Label526)
        Me.pnl_paretiPF.Location = New System.Drawing.Point(3, 27)
        Me.pnl_paretiPF.Name = "pnl_paretiPF"
        Me.pnl_paretiPF.Size = New System.Drawing.Size(518, 305)
        Me.Panel14.Location = New System.Drawing.Point(449, 171)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(64, 9)
        Me.Panel12.Location = New System.Drawing.Point(3, 195)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(64, 9)
        Me.Panel9.Controls.Add(Me.rdb_PareteGraffa30)
        Me.Panel9.Controls.Add(Me.rdb_PareteGraffa)
        Me.Panel9.Controls.Add(Me.rdb_PareteChiodi)
        Me.Panel9.Location = New System.Drawing.Point(73, 195)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(251, 29)
        Me.Panel10.Location = New System.Drawing.Point(330, 195)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(64, 9)
        Me.txt_pareteBmontanteTelaio.Location = New System.Drawing.Point(161, 3)
        Me.txt_pareteBmontanteTelaio.Name = "txt_pareteBmontanteTelaio"
        Me.txt_pareteBmontanteTelaio.Size = New System.Drawing.Size(55, 20)
        Me.txt_pareteImontanti.Location = New System.Drawing.Point(384, 3)
        Me.txt_pareteImontanti.Name = "txt_pareteImontanti"
        Me.txt_pareteImontanti.Size = New System.Drawing.Size(55, 20)
        Me.Label479.Location = New System.Drawing.Point(3, 6)
        Me.Label479.Name = "Label479"
        Me.Label479.Size = New System.Drawing.Size(158, 15)
        Me.Label479.Text = "b montanti [mm]"
        Me.Label480.Location = New System.Drawing.Point(226, 6)
        Me.Label480.Name = "Label480"
        Me.Label480.Size = New System.Drawing.Size(158, 15)
        Me.Label480.Text = "interasse montanti [mm]"
        Me.Label481.Location = New System.Drawing.Point(3, 30)
        Me.Label481.Name = "Label481"
        Me.Label481.Size = New System.Drawing.Size(158, 15)
        Me.Label481.Text = "h pannello [mm]"
        Me.Label482.Location = New System.Drawing.Point(226, 30)
        Me.Label482.Name = "Label482"
        Me.Label482.Size = New System.Drawing.Size(158, 15)
        Me.Label482.Text = "b pannello [mm]"
        Me.txt_pareteHPannello.Location = New System.Drawing.Point(161, 27)
        Me.txt_pareteHPannello.Name = "txt_pareteHPannello"
        Me.txt_pareteHPannello.Size = New System.Drawing.Size(55, 20)
        Me.Label483.Location = New System.Drawing.Point(3, 54)
        Me.Label483.Name = "Label483"
        Me.Label483.Size = New System.Drawing.Size(158, 15)
        Me.Label483.Text = "sp. pannello [mm]"
        Me.Label484.Location = New System.Drawing.Point(226, 54)
        Me.Label484.Name = "Label484"
        Me.Label484.Size = New System.Drawing.Size(158, 15)
        Me.Label484.Text = "legno telaio"
        Me.txt_pareteBasePannello.Location = New System.Drawing.Point(384, 27)
        Me.txt_pareteBasePannello.Name = "txt_pareteBasePannello"
        Me.txt_pareteBasePannello.Size = New System.Drawing.Size(55, 20)
        Me.Label485.Location = New System.Drawing.Point(3, 78)
        Me.Label485.Name = "Label485"
        Me.Label485.Size = New System.Drawing.Size(158, 15)
        Me.Label485.Text = "l connettori [mm]"
        Me.Label486.Location = New System.Drawing.Point(226, 78)
        Me.Label486.Name = "Label486"
        Me.Label486.Size = New System.Drawing.Size(158, 15)
        Me.Label486.Text = "d connettori [mm]"
        Me.GroupBox15.Controls.Add(Me.rdb_pareteSingolo)
        Me.GroupBox15.Controls.Add(Me.rdb_pareteDoppio)
        Me.GroupBox15.Location = New System.Drawing.Point(3, 227)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(287, 43)
        Me.rdb_pareteSingolo.Location = New System.Drawing.Point(6, 17)
        Me.rdb_pareteSingolo.Name = "rdb_pareteSingolo"
        Me.rdb_pareteSingolo.Size = New System.Drawing.Size(138, 17)
        Me.rdb_pareteSingolo.Text = "pannello singolo"
        Me.rdb_pareteSingolo.AutoSize = True
        Me.rdb_pareteSingolo.Checked = True
        Me.rdb_pareteDoppio.Location = New System.Drawing.Point(150, 17)
        Me.rdb_pareteDoppio.Name = "rdb_pareteDoppio"
        Me.rdb_pareteDoppio.Size = New System.Drawing.Size(131, 17)
        Me.rdb_pareteDoppio.Text = "pannello doppio"
        Me.rdb_pareteDoppio.AutoSize = True
        Me.txt_ParetePannelloSP.Location = New System.Drawing.Point(161, 51)
        Me.txt_ParetePannelloSP.Name = "txt_ParetePannelloSP"
        Me.txt_ParetePannelloSP.Size = New System.Drawing.Size(55, 20)
        Me.Label490.Location = New System.Drawing.Point(3, 102)
        Me.Label490.Name = "Label490"
        Me.Label490.Size = New System.Drawing.Size(158, 15)
        Me.Label490.Text = "acciaio connettori"
        Me.Label492.Location = New System.Drawing.Point(3, 126)
        Me.Label492.Name = "Label492"
        Me.Label492.Size = New System.Drawing.Size(158, 15)
        Me.Label492.Text = "pannello"
        Me.Label493.Location = New System.Drawing.Point(301, 126)
        Me.Label493.Name = "Label493"
        Me.Label493.Size = New System.Drawing.Size(158, 15)
        Me.Label493.Text = "Rk pannello [kN]"
        Me.Label494.Location = New System.Drawing.Point(3, 150)
        Me.Label494.Name = "Label494"
        Me.Label494.Size = New System.Drawing.Size(158, 15)
        Me.Label494.Text = "interasse connettori [mm]"
        Me.Label495.Location = New System.Drawing.Point(226, 150)
        Me.Label495.Name = "Label495"
        Me.Label495.Size = New System.Drawing.Size(158, 15)
        Me.Label495.Text = "h cordolo [mm]"
        Me.cmb_PareteLegno.Location = New System.Drawing.Point(384, 51)
        Me.cmb_PareteLegno.Name = "cmb_PareteLegno"
        Me.cmb_PareteLegno.Size = New System.Drawing.Size(130, 21)
        Me.Label496.Location = New System.Drawing.Point(3, 174)
        Me.Label496.Name = "Label496"
        Me.Label496.Size = New System.Drawing.Size(158, 15)
        Me.Label496.Text = "h dormiente [mm]"
        Me.txt_pareteLconPann.Location = New System.Drawing.Point(161, 75)
        Me.txt_pareteLconPann.Name = "txt_pareteLconPann"
        Me.txt_pareteLconPann.Size = New System.Drawing.Size(55, 20)
        Me.Label497.Location = New System.Drawing.Point(226, 174)
        Me.Label497.Name = "Label497"
        Me.Label497.Size = New System.Drawing.Size(158, 15)
        Me.Label497.Text = "h montanti [mm]"
        Me.txt_pareteDconPann.Location = New System.Drawing.Point(384, 75)
        Me.txt_pareteDconPann.Name = "txt_pareteDconPann"
        Me.txt_pareteDconPann.Size = New System.Drawing.Size(55, 20)
        Me.rdb_PareteGraffa30.Location = New System.Drawing.Point(3, 3)
        Me.rdb_PareteGraffa30.Name = "rdb_PareteGraffa30"
        Me.rdb_PareteGraffa30.Size = New System.Drawing.Size(96, 17)
        Me.rdb_PareteGraffa30.Text = "graffe 30°"
        Me.rdb_PareteGraffa30.AutoSize = True
        Me.Label498.Name = "Label498"
        Me.Label498.Visible = False
        Me.Label499.Name = "Label499"
        Me.Label499.Visible = False
        Me.cmb_ParetiAcciaioConn.Location = New System.Drawing.Point(161, 99)
        Me.cmb_ParetiAcciaioConn.Name = "cmb_ParetiAcciaioConn"
        Me.cmb_ParetiAcciaioConn.Size = New System.Drawing.Size(130, 21)
        Me.cmb_ParetePannello.Location = New System.Drawing.Point(161, 123)
        Me.cmb_ParetePannello.Name = "cmb_ParetePannello"
        Me.cmb_ParetePannello.Size = New System.Drawing.Size(130, 21)
        Me.txt_ParetePannelloRK.Location = New System.Drawing.Point(459, 123)
        Me.txt_ParetePannelloRK.Name = "txt_ParetePannelloRK"
        Me.txt_ParetePannelloRK.Size = New System.Drawing.Size(55, 20)
        Me.Label500.Name = "Label500"
        Me.Label500.Visible = False
        Me.Label501.Name = "Label501"
        Me.Label501.Visible = False
        Me.Label502.Name = "Label502"
        Me.Label502.Visible = False
        Me.Label503.Name = "Label503"
        Me.Label503.Visible = False
        Me.txt_PareteIconnettori.Location = New System.Drawing.Point(161, 147)
        Me.txt_PareteIconnettori.Name = "txt_PareteIconnettori"
        Me.txt_PareteIconnettori.Size = New System.Drawing.Size(55, 20)
        Me.Label504.Name = "Label504"
        Me.Label504.Visible = False
        Me.Label505.Name = "Label505"
        Me.Label505.Visible = False
        Me.rdb_PareteGraffa.Location = New System.Drawing.Point(105, 3)
        Me.rdb_PareteGraffa.Name = "rdb_PareteGraffa"
        Me.rdb_PareteGraffa.Size = New System.Drawing.Size(68, 17)
        Me.rdb_PareteGraffa.Text = "graffe"
        Me.rdb_PareteGraffa.AutoSize = True
        Me.rdb_PareteChiodi.Location = New System.Drawing.Point(179, 3)
        Me.rdb_PareteChiodi.Name = "rdb_PareteChiodi"
        Me.rdb_PareteChiodi.Size = New System.Drawing.Size(68, 17)
        Me.rdb_PareteChiodi.Text = "chiodi"
        Me.rdb_PareteChiodi.AutoSize = True
        Me.rdb_PareteChiodi.Checked = True
        Me.Label478.Name = "Label478"
        Me.Label478.Visible = False
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Location = New System.Drawing.Point(3, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(559, 568)
        Me.TabPage6.Controls.Add(Me.Label437)
        Me.TabPage6.Controls.Add(Me.txt_PareteFv3_SLV)
        Me.TabPage6.Controls.Add(Me.Label438)
        Me.TabPage6.Controls.Add(Me.txt_PareteFv2_SLV)
        Me.TabPage6.Controls.Add(Me.txt_PareteFv1_SLV)
        Me.TabPage6.Controls.Add(Me.Label439)
        Me.TabPage6.Controls.Add(Me.Label440)
        Me.TabPage6.Controls.Add(Me.txt_PareteFo1)
        Me.TabPage6.Controls.Add(Me.Label441)
        Me.TabPage6.Controls.Add(Me.Label442)
        Me.TabPage6.Controls.Add(Me.PictureBox19)
        Me.TabPage6.Controls.Add(Me.cmb_pareteCAR3_SLV)
        Me.TabPage6.Controls.Add(Me.cmb_pareteCAR2_SLV)
        Me.TabPage6.Controls.Add(Me.Label521)
        Me.TabPage6.Controls.Add(Me.Label522)
        Me.TabPage6.Controls.Add(Me.Label523)
        Me.TabPage6.Controls.Add(Me.Label524)
        Me.TabPage6.Controls.Add(Me.Label537)
        Me.TabPage6.Controls.Add(Me.txt_PareteFo2)
        Me.TabPage6.Controls.Add(Me.txt_PareteFv3_V)
        Me.TabPage6.Controls.Add(Me.Label538)
        Me.TabPage6.Controls.Add(Me.cmb_pareteCAR3_V)
        Me.TabPage6.Controls.Add(Me.Label539)
        Me.TabPage6.Controls.Add(Me.cmb_pareteCAR2_V)
        Me.TabPage6.Controls.Add(Me.txt_PareteFv1_V)
        Me.TabPage6.Controls.Add(Me.Label540)
        Me.TabPage6.Controls.Add(Me.txt_PareteFv2_V)
        Me.TabPage6.Controls.Add(Me.Label509)
        Me.TabPage6.Controls.Add(Me.txt_ParetePsiFv3_V)
        Me.TabPage6.Controls.Add(Me.Label520)
        Me.TabPage6.Controls.Add(Me.txt_ParetePsiFv2_V)
        Me.TabPage6.Controls.Add(Me.Label434)
        Me.TabPage6.Controls.Add(Me.txt_ParetePsiFv3_SLV)
        Me.TabPage6.Controls.Add(Me.Label347)
        Me.TabPage6.Controls.Add(Me.txt_ParetePsiFv2_SLV)
        Me.TabPage6.Controls.Add(Me.Panel15)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(551, 542)
        Me.TabPage6.Text = "Carichi"
        Me.TabPage6.AutoScroll = True
        Me.TabPage8.Controls.Add(Me.pnl_paretiPF)
        Me.TabPage8.Controls.Add(Me.lbl_Parete_sovraresistenza)
        Me.TabPage8.Controls.Add(Me.Label551)
        Me.TabPage8.Controls.Add(Me.Label549)
        Me.TabPage8.Controls.Add(Me.cmb_Parete_duttilita)
        Me.TabPage8.Controls.Add(Me.Panel13)
        Me.TabPage8.Controls.Add(Me.pnl_paretiXL)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(551, 542)
        Me.TabPage8.Text = "Pareti"
        Me.TabPage8.AutoScroll = True
        Me.Tbpnl8.Location = New System.Drawing.Point(4, 22)
        Me.Tbpnl8.Name = "Tbpnl8"
        Me.Tbpnl8.Size = New System.Drawing.Size(577, 614)
        Me.Tbpnl8.Text = "scheda 8"
        Me.Label282.Name = "Label282"
        Me.Label282.Visible = False
        Me.Label508.Name = "Label508"
        Me.Label508.Visible = False
        Me.Label510.Name = "Label510"
        Me.Label510.Visible = False
        Me.ckb_Connessioni_controllato.Location = New System.Drawing.Point(875, 70)
        Me.ckb_Connessioni_controllato.Name = "ckb_Connessioni_controllato"
        Me.ckb_Connessioni_controllato.Size = New System.Drawing.Size(200, 18)
        Me.ckb_Connessioni_controllato.Text = "connessioni controllate"
        Me.ckb_Connessioni_controllato.AutoSize = True
        Me.Label532.Name = "Label532"
        Me.Label532.Visible = False
        Me.txt_pareteHcordoloTelaio.Location = New System.Drawing.Point(384, 147)
        Me.txt_pareteHcordoloTelaio.Name = "txt_pareteHcordoloTelaio"
        Me.txt_pareteHcordoloTelaio.Size = New System.Drawing.Size(55, 20)
        Me.Label533.Name = "Label533"
        Me.Label533.Visible = False
        Me.Label534.Name = "Label534"
        Me.Label534.Visible = False
        Me.Label536.Name = "Label536"
        Me.Label536.Visible = False
        Me.Label531.Name = "Label531"
        Me.Label531.Visible = False
        Me.txt_pareteHdormienteTelaio.Location = New System.Drawing.Point(161, 171)
        Me.txt_pareteHdormienteTelaio.Name = "txt_pareteHdormienteTelaio"
        Me.txt_pareteHdormienteTelaio.Size = New System.Drawing.Size(55, 20)
        Me.Label527.Name = "Label527"
        Me.Label527.Visible = False
        Me.Label528.Name = "Label528"
        Me.Label528.Visible = False
        Me.Label529.Name = "Label529"
        Me.Label529.Visible = False
        Me.Label530.Name = "Label530"
        Me.Label530.Visible = False
        Me.txt_pareteHmontanteTelaio.Location = New System.Drawing.Point(384, 171)
        Me.txt_pareteHmontanteTelaio.Name = "txt_pareteHmontanteTelaio"
        Me.txt_pareteHmontanteTelaio.Size = New System.Drawing.Size(55, 20)
        Me.Label526.Name = "Label526"
        Me.Label526.Visible = False
        Me.PictureBox19.Location = New System.Drawing.Point(214, 195)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(120, 90)
        Me.cmb_pareteCAR3_SLV.Location = New System.Drawing.Point(149, 51)
        Me.cmb_pareteCAR3_SLV.Name = "cmb_pareteCAR3_SLV"
        Me.cmb_pareteCAR3_SLV.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_pareteCAR3_SLV.Size = New System.Drawing.Size(130, 21)
        Me.cmb_pareteCAR2_SLV.Location = New System.Drawing.Point(149, 75)
        Me.cmb_pareteCAR2_SLV.Name = "cmb_pareteCAR2_SLV"
        Me.cmb_pareteCAR2_SLV.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_pareteCAR2_SLV.Size = New System.Drawing.Size(130, 21)
        Me.Label521.Location = New System.Drawing.Point(289, 78)
        Me.Label521.Name = "Label521"
        Me.Label521.Size = New System.Drawing.Size(146, 15)
        Me.Label521.Text = "Fo piano 2 [kN]"
        Me.Label522.Location = New System.Drawing.Point(3, 102)
        Me.Label522.Name = "Label522"
        Me.Label522.Size = New System.Drawing.Size(146, 15)
        Me.Label522.Text = "Fv3 vento [kN]"
        Me.Label523.Location = New System.Drawing.Point(214, 102)
        Me.Label523.Name = "Label523"
        Me.Label523.Size = New System.Drawing.Size(146, 15)
        Me.Label523.Text = "classe carico Fv3 vento"
        Me.Label524.Location = New System.Drawing.Point(3, 126)
        Me.Label524.Name = "Label524"
        Me.Label524.Size = New System.Drawing.Size(146, 15)
        Me.Label524.Text = "classe carico Fv2 vento"
        Me.Label537.Location = New System.Drawing.Point(289, 126)
        Me.Label537.Name = "Label537"
        Me.Label537.Size = New System.Drawing.Size(146, 15)
        Me.Label537.Text = "Fv1 vento [kN]"
        Me.txt_PareteFo2.Location = New System.Drawing.Point(435, 75)
        Me.txt_PareteFo2.Name = "txt_PareteFo2"
        Me.txt_PareteFo2.Size = New System.Drawing.Size(55, 20)
        Me.txt_PareteFv3_V.Location = New System.Drawing.Point(149, 99)
        Me.txt_PareteFv3_V.Name = "txt_PareteFv3_V"
        Me.txt_PareteFv3_V.Size = New System.Drawing.Size(55, 20)
        Me.Label538.Location = New System.Drawing.Point(3, 150)
        Me.Label538.Name = "Label538"
        Me.Label538.Size = New System.Drawing.Size(146, 15)
        Me.Label538.Text = "Fv2 vento [kN]"
        Me.cmb_pareteCAR3_V.Location = New System.Drawing.Point(360, 99)
        Me.cmb_pareteCAR3_V.Name = "cmb_pareteCAR3_V"
        Me.cmb_pareteCAR3_V.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_pareteCAR3_V.Size = New System.Drawing.Size(130, 21)
        Me.Label539.Location = New System.Drawing.Point(214, 150)
        Me.Label539.Name = "Label539"
        Me.Label539.Size = New System.Drawing.Size(146, 15)
        Me.Label539.Text = "psi Fv3 vento"
        Me.cmb_pareteCAR2_V.Location = New System.Drawing.Point(149, 123)
        Me.cmb_pareteCAR2_V.Name = "cmb_pareteCAR2_V"
        Me.cmb_pareteCAR2_V.Items.AddRange(New Object() {"permanenti", "lunga durata", "media durata", "breve durata", "istantaneo", "sisma YM=1", "sisma YM=1.1 (sovraresist. 10%)", "sisma YM=1.3 (sovraresist. 30%)"})
        Me.cmb_pareteCAR2_V.Size = New System.Drawing.Size(130, 21)
        Me.txt_PareteFv1_V.Location = New System.Drawing.Point(435, 123)
        Me.txt_PareteFv1_V.Name = "txt_PareteFv1_V"
        Me.txt_PareteFv1_V.Size = New System.Drawing.Size(55, 20)
        Me.Label540.Location = New System.Drawing.Point(3, 174)
        Me.Label540.Name = "Label540"
        Me.Label540.Size = New System.Drawing.Size(146, 15)
        Me.Label540.Text = "psi Fv2 vento"
        Me.txt_PareteFv2_V.Location = New System.Drawing.Point(149, 147)
        Me.txt_PareteFv2_V.Name = "txt_PareteFv2_V"
        Me.txt_PareteFv2_V.Size = New System.Drawing.Size(55, 20)
        Me.Tpcls8.Location = New System.Drawing.Point(4, 22)
        Me.Tpcls8.Name = "Tpcls8"
        Me.Tpcls8.Size = New System.Drawing.Size(302, 64)
        Me.Tpcls8.Text = "classi 8"
        Me.pnl_class8.Controls.Add(Me.cmb_classeServ8)
        Me.pnl_class8.Controls.Add(Me.Label541)
        Me.pnl_class8.Location = New System.Drawing.Point(571, 25)
        Me.pnl_class8.Name = "pnl_class8"
        Me.pnl_class8.Size = New System.Drawing.Size(298, 56)
        Me.cmb_classeServ8.Location = New System.Drawing.Point(115, 3)
        Me.cmb_classeServ8.Name = "cmb_classeServ8"
        Me.cmb_classeServ8.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmb_classeServ8.SelectedIndex = 0
        Me.cmb_classeServ8.Size = New System.Drawing.Size(180, 21)
        Me.Label541.Location = New System.Drawing.Point(3, 6)
        Me.Label541.Name = "Label541"
        Me.Label541.Size = New System.Drawing.Size(110, 15)
        Me.Label541.Text = "classe di servizio"
        Me.rdb_menu8.Location = New System.Drawing.Point(342, 187)
        Me.rdb_menu8.Name = "rdb_menu8"
        Me.rdb_menu8.Size = New System.Drawing.Size(210, 20)
        Me.rdb_menu8.Text = "Parete/diaframma"
        Me.rdb_menu8.AutoSize = True
        Me.PictureBox20.Location = New System.Drawing.Point(288, 173)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(48, 48)
        Me.coll_8.Controls.Add(Me.Label543)
        Me.coll_8.Controls.Add(Me.Label487)
        Me.coll_8.Location = New System.Drawing.Point(4, 5)
        Me.coll_8.Name = "coll_8"
        Me.coll_8.Size = New System.Drawing.Size(400, 51)
        Me.Label543.Name = "Label543"
        Me.Label543.Visible = False
        Me.Label487.Name = "Label487"
        Me.Label487.Visible = False
        Me.Panel8.Controls.Add(Me.rdb_T1)
        Me.Panel8.Controls.Add(Me.rdb_T3)
        Me.Panel8.Controls.Add(Me.rdb_T2)
        Me.Panel8.Location = New System.Drawing.Point(3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(139, 29)
        Me.rdb_T1.Location = New System.Drawing.Point(3, 3)
        Me.rdb_T1.Name = "rdb_T1"
        Me.rdb_T1.Size = New System.Drawing.Size(40, 17)
        Me.rdb_T1.Text = "T1"
        Me.rdb_T1.AutoSize = True
        Me.rdb_T1.Checked = True
        Me.Label488.Name = "Label488"
        Me.Label488.Visible = False
        Me.Label489.Name = "Label489"
        Me.Label489.Visible = False
        Me.PictureBox21.Location = New System.Drawing.Point(148, 3)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(120, 90)
        Me.PictureBox22.Location = New System.Drawing.Point(274, 3)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(120, 90)
        Me.PictureBox23.Location = New System.Drawing.Point(400, 3)
        Me.PictureBox23.Name = "PictureBox23"
        Me.PictureBox23.Size = New System.Drawing.Size(120, 90)
        Me.Tab_pareteTerra.Controls.Add(Me.TabPage10)
        Me.Tab_pareteTerra.Controls.Add(Me.TabPage11)
        Me.Tab_pareteTerra.Controls.Add(Me.TabPage16)
        Me.Tab_pareteTerra.Location = New System.Drawing.Point(3, 114)
        Me.Tab_pareteTerra.Name = "Tab_pareteTerra"
        Me.Tab_pareteTerra.Size = New System.Drawing.Size(531, 331)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1accYM)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1ancoranteL2YM)
        Me.TabPage10.Controls.Add(Me.Label560)
        Me.TabPage10.Controls.Add(Me.Label561)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1accRk)
        Me.TabPage10.Controls.Add(Me.Label557)
        Me.TabPage10.Controls.Add(Me.Label558)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1ancoranteL2Rk)
        Me.TabPage10.Controls.Add(Me.Label556)
        Me.TabPage10.Controls.Add(Me.Label555)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1ancoranteL1Rk)
        Me.TabPage10.Controls.Add(Me.cmb_Parete_RIT1ancoranteL2)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1ancoranteL2)
        Me.TabPage10.Controls.Add(Me.cmb_Parete_RIT1ancoranteL1)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1ancoranteL1)
        Me.TabPage10.Controls.Add(Me.Label507)
        Me.TabPage10.Controls.Add(Me.Label506)
        Me.TabPage10.Controls.Add(Me.lbl_Parete_RIT1ancoranteL1YM)
        Me.TabPage10.Controls.Add(Me.cmb_Parete_RIT1ancoranteL1direz)
        Me.TabPage10.Controls.Add(Me.cmb_Parete_RIT1ancoranteL2CA)
        Me.TabPage10.Controls.Add(Me.pnl_preselezione1)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(523, 305)
        Me.TabPage10.Text = "T1"
        Me.TabPage10.AutoScroll = True
        Me.TabPage11.Controls.Add(Me.cmb_Parete_RIT2ancoranteL2)
        Me.TabPage11.Controls.Add(Me.cmb_Parete_RIT2ancoranteL1)
        Me.TabPage11.Controls.Add(Me.lbl_Parete_RIT2accYM)
        Me.TabPage11.Controls.Add(Me.lbl_Parete_RIT2ancoranteL2YM)
        Me.TabPage11.Controls.Add(Me.lbl_Parete_RIT2ancoranteL1YM)
        Me.TabPage11.Controls.Add(Me.Label564)
        Me.TabPage11.Controls.Add(Me.Label565)
        Me.TabPage11.Controls.Add(Me.lbl_Parete_RIT2accRk)
        Me.TabPage11.Controls.Add(Me.Label567)
        Me.TabPage11.Controls.Add(Me.Label568)
        Me.TabPage11.Controls.Add(Me.lbl_Parete_RIT2ancoranteL2Rk)
        Me.TabPage11.Controls.Add(Me.Label570)
        Me.TabPage11.Controls.Add(Me.Label571)
        Me.TabPage11.Controls.Add(Me.lbl_Parete_RIT2ancoranteL1Rk)
        Me.TabPage11.Controls.Add(Me.Label554)
        Me.TabPage11.Controls.Add(Me.Label511)
        Me.TabPage11.Controls.Add(Me.Label535)
        Me.TabPage11.Controls.Add(Me.Label550)
        Me.TabPage11.Controls.Add(Me.cmb_Parete_RIT2ancoranteL1direz)
        Me.TabPage11.Controls.Add(Me.pnl_preselezione2)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(523, 305)
        Me.TabPage11.Text = "T2"
        Me.TabPage11.AutoScroll = True
        Me.TabPage16.Controls.Add(Me.pnl_preselezione3)
        Me.TabPage16.Controls.Add(Me.TabControl2)
        Me.TabPage16.Location = New System.Drawing.Point(4, 22)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Size = New System.Drawing.Size(523, 305)
        Me.TabPage16.Text = "T3"
        Me.rdb_T3.Location = New System.Drawing.Point(49, 3)
        Me.rdb_T3.Name = "rdb_T3"
        Me.rdb_T3.Size = New System.Drawing.Size(40, 17)
        Me.rdb_T3.Text = "T3"
        Me.rdb_T3.AutoSize = True
        Me.Label514.Name = "Label514"
        Me.Label514.Visible = False
        Me.lbl_T3.Location = New System.Drawing.Point(3, 96)
        Me.lbl_T3.Name = "lbl_T3"
        Me.lbl_T3.Size = New System.Drawing.Size(40, 15)
        Me.lbl_T3.Text = "T3"
        Me.rdb_T2.Location = New System.Drawing.Point(95, 3)
        Me.rdb_T2.Name = "rdb_T2"
        Me.rdb_T2.Size = New System.Drawing.Size(40, 17)
        Me.rdb_T2.Text = "T2"
        Me.rdb_T2.AutoSize = True
        Me.Label512.Name = "Label512"
        Me.Label512.Visible = False
        Me.Label513.Name = "Label513"
        Me.Label513.Visible = False
        Me.TabPareti_ancorPiano.Controls.Add(Me.terra)
        Me.TabPareti_ancorPiano.Controls.Add(Me.piano)
        Me.TabPareti_ancorPiano.Location = New System.Drawing.Point(3, 27)
        Me.TabPareti_ancorPiano.Name = "TabPareti_ancorPiano"
        Me.TabPareti_ancorPiano.Size = New System.Drawing.Size(545, 478)
        Me.terra.Controls.Add(Me.Panel8)
        Me.terra.Controls.Add(Me.Label488)
        Me.terra.Controls.Add(Me.Label489)
        Me.terra.Controls.Add(Me.PictureBox21)
        Me.terra.Controls.Add(Me.PictureBox22)
        Me.terra.Controls.Add(Me.PictureBox23)
        Me.terra.Controls.Add(Me.Tab_pareteTerra)
        Me.terra.Controls.Add(Me.Label514)
        Me.terra.Controls.Add(Me.lbl_T3)
        Me.terra.Controls.Add(Me.Label512)
        Me.terra.Controls.Add(Me.Label513)
        Me.terra.Location = New System.Drawing.Point(4, 22)
        Me.terra.Name = "terra"
        Me.terra.Size = New System.Drawing.Size(537, 452)
        Me.terra.Text = "Piano terra"
        Me.terra.AutoScroll = True
        Me.piano.Controls.Add(Me.Label515)
        Me.piano.Controls.Add(Me.Label516)
        Me.piano.Controls.Add(Me.rdb_T1_1)
        Me.piano.Controls.Add(Me.Label517)
        Me.piano.Controls.Add(Me.Label518)
        Me.piano.Controls.Add(Me.rdb_T2_1)
        Me.piano.Controls.Add(Me.Tab_paretePiano)
        Me.piano.Location = New System.Drawing.Point(4, 22)
        Me.piano.Name = "piano"
        Me.piano.Size = New System.Drawing.Size(537, 452)
        Me.piano.Text = "Piano superiore"
        Me.Label515.Name = "Label515"
        Me.Label515.Visible = False
        Me.Label516.Name = "Label516"
        Me.Label516.Visible = False
        Me.rdb_T1_1.Location = New System.Drawing.Point(3, 3)
        Me.rdb_T1_1.Name = "rdb_T1_1"
        Me.rdb_T1_1.Size = New System.Drawing.Size(40, 17)
        Me.rdb_T1_1.Text = "T1"
        Me.rdb_T1_1.AutoSize = True
        Me.rdb_T1_1.Checked = True
        Me.Label517.Name = "Label517"
        Me.Label517.Visible = False
        Me.Label518.Name = "Label518"
        Me.Label518.Visible = False
        Me.rdb_T2_1.Location = New System.Drawing.Point(49, 3)
        Me.rdb_T2_1.Name = "rdb_T2_1"
        Me.rdb_T2_1.Size = New System.Drawing.Size(40, 17)
        Me.rdb_T2_1.Text = "T2"
        Me.rdb_T2_1.AutoSize = True
        Me.Tab_paretePiano.Controls.Add(Me.TabPage17)
        Me.Tab_paretePiano.Controls.Add(Me.TabPage20)
        Me.Tab_paretePiano.Location = New System.Drawing.Point(3, 23)
        Me.Tab_paretePiano.Name = "Tab_paretePiano"
        Me.Tab_paretePiano.Size = New System.Drawing.Size(531, 148)
        Me.TabPage17.Controls.Add(Me.PictureBox24)
        Me.TabPage17.Location = New System.Drawing.Point(4, 22)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Size = New System.Drawing.Size(523, 122)
        Me.TabPage17.Text = "T1"
        Me.PictureBox24.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(120, 90)
        Me.TabPage20.Controls.Add(Me.PictureBox25)
        Me.TabPage20.Location = New System.Drawing.Point(4, 22)
        Me.TabPage20.Name = "TabPage20"
        Me.TabPage20.Size = New System.Drawing.Size(523, 122)
        Me.TabPage20.Text = "T2"
        Me.PictureBox25.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(120, 90)
        Me.rdbPareti_piano.Location = New System.Drawing.Point(233, 3)
        Me.rdbPareti_piano.Name = "rdbPareti_piano"
        Me.rdbPareti_piano.Size = New System.Drawing.Size(131, 17)
        Me.rdbPareti_piano.Text = "piano superiore"
        Me.rdbPareti_piano.AutoSize = True
        Me.rdbPareti_terra.Location = New System.Drawing.Point(370, 3)
        Me.rdbPareti_terra.Name = "rdbPareti_terra"
        Me.rdbPareti_terra.Size = New System.Drawing.Size(103, 17)
        Me.rdbPareti_terra.Text = "piano terra"
        Me.rdbPareti_terra.AutoSize = True
        Me.rdbPareti_terra.Checked = True
        Me.Label509.Location = New System.Drawing.Point(214, 174)
        Me.Label509.Name = "Label509"
        Me.Label509.Size = New System.Drawing.Size(146, 15)
        Me.Label509.Text = "psi Fv3 SLV"
        Me.txt_ParetePsiFv3_V.Location = New System.Drawing.Point(360, 147)
        Me.txt_ParetePsiFv3_V.Name = "txt_ParetePsiFv3_V"
        Me.txt_ParetePsiFv3_V.Size = New System.Drawing.Size(55, 20)
        Me.Label520.Location = New System.Drawing.Point(3, 198)
        Me.Label520.Name = "Label520"
        Me.Label520.Size = New System.Drawing.Size(146, 15)
        Me.Label520.Text = "psi Fv2 SLV"
        Me.txt_ParetePsiFv2_V.Location = New System.Drawing.Point(149, 171)
        Me.txt_ParetePsiFv2_V.Name = "txt_ParetePsiFv2_V"
        Me.txt_ParetePsiFv2_V.Size = New System.Drawing.Size(55, 20)
        Me.Label434.Name = "Label434"
        Me.Label434.Visible = False
        Me.txt_ParetePsiFv3_SLV.Location = New System.Drawing.Point(360, 171)
        Me.txt_ParetePsiFv3_SLV.Name = "txt_ParetePsiFv3_SLV"
        Me.txt_ParetePsiFv3_SLV.Size = New System.Drawing.Size(55, 20)
        Me.Label347.Name = "Label347"
        Me.Label347.Visible = False
        Me.txt_ParetePsiFv2_SLV.Location = New System.Drawing.Point(149, 195)
        Me.txt_ParetePsiFv2_SLV.Name = "txt_ParetePsiFv2_SLV"
        Me.txt_ParetePsiFv2_SLV.Size = New System.Drawing.Size(55, 20)
        Me.lbl_Parete_sovraresistenza.Location = New System.Drawing.Point(339, 3)
        Me.lbl_Parete_sovraresistenza.Name = "lbl_Parete_sovraresistenza"
        Me.lbl_Parete_sovraresistenza.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_sovraresistenza.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label551.Location = New System.Drawing.Point(3, 6)
        Me.Label551.Name = "Label551"
        Me.Label551.Size = New System.Drawing.Size(98, 15)
        Me.Label551.Text = "duttilità"
        Me.Label549.Location = New System.Drawing.Point(241, 3)
        Me.Label549.Name = "Label549"
        Me.Label549.Size = New System.Drawing.Size(98, 15)
        Me.Label549.Text = "sovraresistenza"
        Me.cmb_Parete_duttilita.Location = New System.Drawing.Point(101, 3)
        Me.cmb_Parete_duttilita.Name = "cmb_Parete_duttilita"
        Me.cmb_Parete_duttilita.Items.AddRange(New Object() {"bassa", "alta"})
        Me.cmb_Parete_duttilita.Size = New System.Drawing.Size(130, 21)
        Me.lbl_Parete_YMsismaConn.Location = New System.Drawing.Point(125, 3)
        Me.lbl_Parete_YMsismaConn.Name = "lbl_Parete_YMsismaConn"
        Me.lbl_Parete_YMsismaConn.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_YMsismaConn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label548.Location = New System.Drawing.Point(3, 3)
        Me.Label548.Name = "Label548"
        Me.Label548.Size = New System.Drawing.Size(122, 15)
        Me.Label548.Text = "γM sisma connettori"
        Me.lbl_Parete_YMVentoConn.Location = New System.Drawing.Point(327, 3)
        Me.lbl_Parete_YMVentoConn.Name = "lbl_Parete_YMVentoConn"
        Me.lbl_Parete_YMVentoConn.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_YMVentoConn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label546.Location = New System.Drawing.Point(205, 3)
        Me.Label546.Name = "Label546"
        Me.Label546.Size = New System.Drawing.Size(122, 15)
        Me.Label546.Text = "γM vento connettori"
        Me.lbl_Parete_kmodSisma.Location = New System.Drawing.Point(125, 24)
        Me.lbl_Parete_kmodSisma.Name = "lbl_Parete_kmodSisma"
        Me.lbl_Parete_kmodSisma.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_kmodSisma.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label544.Location = New System.Drawing.Point(3, 24)
        Me.Label544.Name = "Label544"
        Me.Label544.Size = New System.Drawing.Size(122, 15)
        Me.Label544.Text = "kmod sisma"
        Me.lbl_Parete_kmodVento.Location = New System.Drawing.Point(327, 24)
        Me.lbl_Parete_kmodVento.Name = "lbl_Parete_kmodVento"
        Me.lbl_Parete_kmodVento.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_kmodVento.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label519.Location = New System.Drawing.Point(205, 24)
        Me.Label519.Name = "Label519"
        Me.Label519.Size = New System.Drawing.Size(122, 15)
        Me.Label519.Text = "kmod vento"
        Me.Panel13.Controls.Add(Me.lbl_Parete_YMsismaConn)
        Me.Panel13.Controls.Add(Me.Label548)
        Me.Panel13.Controls.Add(Me.lbl_Parete_YMVentoConn)
        Me.Panel13.Controls.Add(Me.Label546)
        Me.Panel13.Controls.Add(Me.lbl_Parete_kmodSisma)
        Me.Panel13.Controls.Add(Me.Label544)
        Me.Panel13.Controls.Add(Me.lbl_Parete_kmodVento)
        Me.Panel13.Controls.Add(Me.Label519)
        Me.Panel13.Controls.Add(Me.lbl_Parete_YMsismaPannello)
        Me.Panel13.Controls.Add(Me.Label552)
        Me.Panel13.Controls.Add(Me.lbl_Parete_YMsismaTelaio)
        Me.Panel13.Controls.Add(Me.Label547)
        Me.Panel13.Controls.Add(Me.Label545)
        Me.Panel13.Controls.Add(Me.lbl_Parete_YMVentoPannello)
        Me.Panel13.Controls.Add(Me.Label525)
        Me.Panel13.Controls.Add(Me.lbl_Parete_YMVentoTelaio)
        Me.Panel13.Location = New System.Drawing.Point(3, 309)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(401, 93)
        Me.lbl_Parete_YMsismaPannello.Location = New System.Drawing.Point(125, 45)
        Me.lbl_Parete_YMsismaPannello.Name = "lbl_Parete_YMsismaPannello"
        Me.lbl_Parete_YMsismaPannello.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_YMsismaPannello.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label552.Location = New System.Drawing.Point(3, 45)
        Me.Label552.Name = "Label552"
        Me.Label552.Size = New System.Drawing.Size(122, 15)
        Me.Label552.Text = "γM sisma pannello"
        Me.lbl_Parete_YMsismaTelaio.Location = New System.Drawing.Point(327, 45)
        Me.lbl_Parete_YMsismaTelaio.Name = "lbl_Parete_YMsismaTelaio"
        Me.lbl_Parete_YMsismaTelaio.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_YMsismaTelaio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label547.Location = New System.Drawing.Point(205, 45)
        Me.Label547.Name = "Label547"
        Me.Label547.Size = New System.Drawing.Size(122, 15)
        Me.Label547.Text = "γM sisma telaio"
        Me.Label545.Location = New System.Drawing.Point(3, 66)
        Me.Label545.Name = "Label545"
        Me.Label545.Size = New System.Drawing.Size(122, 15)
        Me.Label545.Text = "γM vento pannello"
        Me.lbl_Parete_YMVentoPannello.Location = New System.Drawing.Point(125, 66)
        Me.lbl_Parete_YMVentoPannello.Name = "lbl_Parete_YMVentoPannello"
        Me.lbl_Parete_YMVentoPannello.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_YMVentoPannello.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label525.Location = New System.Drawing.Point(205, 66)
        Me.Label525.Name = "Label525"
        Me.Label525.Size = New System.Drawing.Size(122, 15)
        Me.Label525.Text = "γM vento telaio"
        Me.lbl_Parete_YMVentoTelaio.Location = New System.Drawing.Point(327, 66)
        Me.lbl_Parete_YMVentoTelaio.Name = "lbl_Parete_YMVentoTelaio"
        Me.lbl_Parete_YMVentoTelaio.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_YMVentoTelaio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage9.Controls.Add(Me.TabPareti_ancorPiano)
        Me.TabPage9.Controls.Add(Me.rdbPareti_piano)
        Me.TabPage9.Controls.Add(Me.rdbPareti_terra)
        Me.TabPage9.Controls.Add(Me.cmb_pareti_aziende)
        Me.TabPage9.Controls.Add(Me.Label553)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(551, 542)
        Me.TabPage9.Text = "Ancoraggi"
        Me.TabPage9.AutoScroll = True
        Me.lbl_Parete_RIT1accYM.Location = New System.Drawing.Point(107, 51)
        Me.lbl_Parete_RIT1accYM.Name = "lbl_Parete_RIT1accYM"
        Me.lbl_Parete_RIT1accYM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT1accYM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Parete_RIT1ancoranteL2YM.Location = New System.Drawing.Point(291, 51)
        Me.lbl_Parete_RIT1ancoranteL2YM.Name = "lbl_Parete_RIT1ancoranteL2YM"
        Me.lbl_Parete_RIT1ancoranteL2YM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT1ancoranteL2YM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label560.Location = New System.Drawing.Point(3, 6)
        Me.Label560.Name = "Label560"
        Me.Label560.Size = New System.Drawing.Size(104, 15)
        Me.Label560.Text = "ancorante lato 2"
        Me.Label561.Location = New System.Drawing.Point(247, 6)
        Me.Label561.Name = "Label561"
        Me.Label561.Size = New System.Drawing.Size(104, 15)
        Me.Label561.Text = "ancorante lato 1"
        Me.lbl_Parete_RIT1accRk.Location = New System.Drawing.Point(107, 72)
        Me.lbl_Parete_RIT1accRk.Name = "lbl_Parete_RIT1accRk"
        Me.lbl_Parete_RIT1accRk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT1accRk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label557.Location = New System.Drawing.Point(3, 30)
        Me.Label557.Name = "Label557"
        Me.Label557.Size = New System.Drawing.Size(104, 15)
        Me.Label557.Text = "direzione lato 1"
        Me.Label558.Location = New System.Drawing.Point(247, 30)
        Me.Label558.Name = "Label558"
        Me.Label558.Size = New System.Drawing.Size(104, 15)
        Me.Label558.Text = "ancorante cls"
        Me.lbl_Parete_RIT1ancoranteL2Rk.Location = New System.Drawing.Point(291, 72)
        Me.lbl_Parete_RIT1ancoranteL2Rk.Name = "lbl_Parete_RIT1ancoranteL2Rk"
        Me.lbl_Parete_RIT1ancoranteL2Rk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT1ancoranteL2Rk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label556.Location = New System.Drawing.Point(3, 51)
        Me.Label556.Name = "Label556"
        Me.Label556.Size = New System.Drawing.Size(104, 15)
        Me.Label556.Text = "γM acciaio"
        Me.Label555.Location = New System.Drawing.Point(187, 51)
        Me.Label555.Name = "Label555"
        Me.Label555.Size = New System.Drawing.Size(104, 15)
        Me.Label555.Text = "γM lato 2"
        Me.lbl_Parete_RIT1ancoranteL1Rk.Location = New System.Drawing.Point(107, 93)
        Me.lbl_Parete_RIT1ancoranteL1Rk.Name = "lbl_Parete_RIT1ancoranteL1Rk"
        Me.lbl_Parete_RIT1ancoranteL1Rk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT1ancoranteL1Rk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmb_pareti_aziende.Location = New System.Drawing.Point(93, 3)
        Me.cmb_pareti_aziende.Name = "cmb_pareti_aziende"
        Me.cmb_pareti_aziende.Size = New System.Drawing.Size(130, 21)
        Me.Label553.Location = New System.Drawing.Point(3, 6)
        Me.Label553.Name = "Label553"
        Me.Label553.Size = New System.Drawing.Size(90, 15)
        Me.Label553.Text = "produttore"
        Me.cmb_Parete_RIT2ancoranteL2.Location = New System.Drawing.Point(107, 3)
        Me.cmb_Parete_RIT2ancoranteL2.Name = "cmb_Parete_RIT2ancoranteL2"
        Me.cmb_Parete_RIT2ancoranteL2.Size = New System.Drawing.Size(130, 21)
        Me.cmb_Parete_RIT2ancoranteL1.Location = New System.Drawing.Point(351, 3)
        Me.cmb_Parete_RIT2ancoranteL1.Name = "cmb_Parete_RIT2ancoranteL1"
        Me.cmb_Parete_RIT2ancoranteL1.Size = New System.Drawing.Size(130, 21)
        Me.cmb_Parete_RIT1ancoranteL2.Location = New System.Drawing.Point(107, 3)
        Me.cmb_Parete_RIT1ancoranteL2.Name = "cmb_Parete_RIT1ancoranteL2"
        Me.cmb_Parete_RIT1ancoranteL2.Size = New System.Drawing.Size(130, 21)
        Me.lbl_Parete_RIT1ancoranteL2.Location = New System.Drawing.Point(3, 114)
        Me.lbl_Parete_RIT1ancoranteL2.Name = "lbl_Parete_RIT1ancoranteL2"
        Me.lbl_Parete_RIT1ancoranteL2.Size = New System.Drawing.Size(260, 15)
        Me.cmb_Parete_RIT1ancoranteL1.Location = New System.Drawing.Point(351, 3)
        Me.cmb_Parete_RIT1ancoranteL1.Name = "cmb_Parete_RIT1ancoranteL1"
        Me.cmb_Parete_RIT1ancoranteL1.Size = New System.Drawing.Size(130, 21)
        Me.lbl_Parete_RIT1ancoranteL1.Location = New System.Drawing.Point(3, 132)
        Me.lbl_Parete_RIT1ancoranteL1.Name = "lbl_Parete_RIT1ancoranteL1"
        Me.lbl_Parete_RIT1ancoranteL1.Size = New System.Drawing.Size(260, 15)
        Me.lbl_preselezione3_0.Name = "lbl_preselezione3_0"
        Me.lbl_preselezione3_0.Visible = False
        Me.lbl_preselezione2_0.Location = New System.Drawing.Point(3, 6)
        Me.lbl_preselezione2_0.Name = "lbl_preselezione2_0"
        Me.lbl_preselezione2_0.Size = New System.Drawing.Size(90, 15)
        Me.lbl_preselezione2_0.Text = "n. ritegni"
        Me.lbl_preselezione1_0.Location = New System.Drawing.Point(158, 6)
        Me.lbl_preselezione1_0.Name = "lbl_preselezione1_0"
        Me.lbl_preselezione1_0.Size = New System.Drawing.Size(90, 15)
        Me.lbl_preselezione1_0.Text = "preselezione"
        Me.Label507.Location = New System.Drawing.Point(3, 72)
        Me.Label507.Name = "Label507"
        Me.Label507.Size = New System.Drawing.Size(104, 15)
        Me.Label507.Text = "Rk acciaio [kN]"
        Me.lbl_preselNo3_0.Location = New System.Drawing.Point(3, 6)
        Me.lbl_preselNo3_0.Name = "lbl_preselNo3_0"
        Me.lbl_preselNo3_0.Size = New System.Drawing.Size(90, 15)
        Me.lbl_preselNo3_0.Text = "n."
        Me.cmb_preselezione3_0.Location = New System.Drawing.Point(93, 3)
        Me.cmb_preselezione3_0.Name = "cmb_preselezione3_0"
        Me.cmb_preselezione3_0.Size = New System.Drawing.Size(130, 21)
        Me.GroupBox14.Controls.Add(Me.rdb_preselezione2lat1_0)
        Me.GroupBox14.Controls.Add(Me.rdb_preselezione2lat2_0)
        Me.GroupBox14.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(154, 43)
        Me.rdb_preselezione2lat1_0.Location = New System.Drawing.Point(6, 17)
        Me.rdb_preselezione2lat1_0.Name = "rdb_preselezione2lat1_0"
        Me.rdb_preselezione2lat1_0.Size = New System.Drawing.Size(68, 17)
        Me.rdb_preselezione2lat1_0.Text = "1 lato"
        Me.rdb_preselezione2lat1_0.AutoSize = True
        Me.rdb_preselezione2lat1_0.Checked = True
        Me.rdb_preselezione2lat2_0.Location = New System.Drawing.Point(80, 17)
        Me.rdb_preselezione2lat2_0.Name = "rdb_preselezione2lat2_0"
        Me.rdb_preselezione2lat2_0.Size = New System.Drawing.Size(68, 17)
        Me.rdb_preselezione2lat2_0.Text = "2 lati"
        Me.rdb_preselezione2lat2_0.AutoSize = True
        Me.txt_preselezione2no_0.Location = New System.Drawing.Point(93, 3)
        Me.txt_preselezione2no_0.Name = "txt_preselezione2no_0"
        Me.txt_preselezione2no_0.Size = New System.Drawing.Size(55, 20)
        Me.txt_preselezione1no_0.Location = New System.Drawing.Point(93, 3)
        Me.txt_preselezione1no_0.Name = "txt_preselezione1no_0"
        Me.txt_preselezione1no_0.Size = New System.Drawing.Size(55, 20)
        Me.lbl_preselNo1_0.Location = New System.Drawing.Point(3, 6)
        Me.lbl_preselNo1_0.Name = "lbl_preselNo1_0"
        Me.lbl_preselNo1_0.Size = New System.Drawing.Size(90, 15)
        Me.lbl_preselNo1_0.Text = "n."
        Me.pbx_preselezione2_0.Location = New System.Drawing.Point(163, 27)
        Me.pbx_preselezione2_0.Name = "pbx_preselezione2_0"
        Me.pbx_preselezione2_0.Size = New System.Drawing.Size(120, 90)
        Me.pbx_preselezione1_0.Location = New System.Drawing.Point(388, 3)
        Me.pbx_preselezione1_0.Name = "pbx_preselezione1_0"
        Me.pbx_preselezione1_0.Size = New System.Drawing.Size(120, 90)
        Me.cmb_preselezione2_0.Location = New System.Drawing.Point(248, 3)
        Me.cmb_preselezione2_0.Name = "cmb_preselezione2_0"
        Me.cmb_preselezione2_0.Size = New System.Drawing.Size(130, 21)
        Me.cmb_preselezione1_0.Location = New System.Drawing.Point(248, 3)
        Me.cmb_preselezione1_0.Name = "cmb_preselezione1_0"
        Me.cmb_preselezione1_0.Size = New System.Drawing.Size(130, 21)
        Me.GroupBox1.Controls.Add(Me.rdb_preselezione1lat1_0)
        Me.GroupBox1.Controls.Add(Me.rdb_preselezione1lat2_0)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 96)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(154, 43)
        Me.rdb_preselezione1lat1_0.Location = New System.Drawing.Point(6, 17)
        Me.rdb_preselezione1lat1_0.Name = "rdb_preselezione1lat1_0"
        Me.rdb_preselezione1lat1_0.Size = New System.Drawing.Size(68, 17)
        Me.rdb_preselezione1lat1_0.Text = "1 lato"
        Me.rdb_preselezione1lat1_0.AutoSize = True
        Me.rdb_preselezione1lat1_0.Checked = True
        Me.rdb_preselezione1lat2_0.Location = New System.Drawing.Point(80, 17)
        Me.rdb_preselezione1lat2_0.Name = "rdb_preselezione1lat2_0"
        Me.rdb_preselezione1lat2_0.Size = New System.Drawing.Size(68, 17)
        Me.rdb_preselezione1lat2_0.Text = "2 lati"
        Me.rdb_preselezione1lat2_0.AutoSize = True
        Me.Label506.Location = New System.Drawing.Point(187, 72)
        Me.Label506.Name = "Label506"
        Me.Label506.Size = New System.Drawing.Size(104, 15)
        Me.Label506.Text = "Rk lato 2 [kN]"
        Me.lbl_Parete_RIT1ancoranteL1YM.Location = New System.Drawing.Point(291, 93)
        Me.lbl_Parete_RIT1ancoranteL1YM.Name = "lbl_Parete_RIT1ancoranteL1YM"
        Me.lbl_Parete_RIT1ancoranteL1YM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT1ancoranteL1YM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmb_Parete_RIT1ancoranteL1direz.Location = New System.Drawing.Point(107, 27)
        Me.cmb_Parete_RIT1ancoranteL1direz.Name = "cmb_Parete_RIT1ancoranteL1direz"
        Me.cmb_Parete_RIT1ancoranteL1direz.Size = New System.Drawing.Size(130, 21)
        Me.cmb_Parete_RIT1ancoranteL2CA.Location = New System.Drawing.Point(351, 27)
        Me.cmb_Parete_RIT1ancoranteL2CA.Name = "cmb_Parete_RIT1ancoranteL2CA"
        Me.cmb_Parete_RIT1ancoranteL2CA.Size = New System.Drawing.Size(130, 21)
        Me.lbl_Parete_RIT2accYM.Location = New System.Drawing.Point(351, 27)
        Me.lbl_Parete_RIT2accYM.Name = "lbl_Parete_RIT2accYM"
        Me.lbl_Parete_RIT2accYM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT2accYM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Parete_RIT2ancoranteL2YM.Location = New System.Drawing.Point(107, 51)
        Me.lbl_Parete_RIT2ancoranteL2YM.Name = "lbl_Parete_RIT2ancoranteL2YM"
        Me.lbl_Parete_RIT2ancoranteL2YM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT2ancoranteL2YM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Parete_RIT2ancoranteL1YM.Location = New System.Drawing.Point(291, 51)
        Me.lbl_Parete_RIT2ancoranteL1YM.Name = "lbl_Parete_RIT2ancoranteL1YM"
        Me.lbl_Parete_RIT2ancoranteL1YM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT2ancoranteL1YM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label564.Location = New System.Drawing.Point(3, 6)
        Me.Label564.Name = "Label564"
        Me.Label564.Size = New System.Drawing.Size(104, 15)
        Me.Label564.Text = "ancorante lato 2"
        Me.Label565.Location = New System.Drawing.Point(247, 6)
        Me.Label565.Name = "Label565"
        Me.Label565.Size = New System.Drawing.Size(104, 15)
        Me.Label565.Text = "ancorante lato 1"
        Me.lbl_Parete_RIT2accRk.Location = New System.Drawing.Point(107, 72)
        Me.lbl_Parete_RIT2accRk.Name = "lbl_Parete_RIT2accRk"
        Me.lbl_Parete_RIT2accRk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT2accRk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label567.Location = New System.Drawing.Point(3, 30)
        Me.Label567.Name = "Label567"
        Me.Label567.Size = New System.Drawing.Size(104, 15)
        Me.Label567.Text = "direzione lato 1"
        Me.Label568.Location = New System.Drawing.Point(247, 27)
        Me.Label568.Name = "Label568"
        Me.Label568.Size = New System.Drawing.Size(104, 15)
        Me.Label568.Text = "γM acciaio"
        Me.lbl_Parete_RIT2ancoranteL2Rk.Location = New System.Drawing.Point(291, 72)
        Me.lbl_Parete_RIT2ancoranteL2Rk.Name = "lbl_Parete_RIT2ancoranteL2Rk"
        Me.lbl_Parete_RIT2ancoranteL2Rk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT2ancoranteL2Rk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label570.Location = New System.Drawing.Point(3, 51)
        Me.Label570.Name = "Label570"
        Me.Label570.Size = New System.Drawing.Size(104, 15)
        Me.Label570.Text = "γM lato 2"
        Me.Label571.Location = New System.Drawing.Point(187, 51)
        Me.Label571.Name = "Label571"
        Me.Label571.Size = New System.Drawing.Size(104, 15)
        Me.Label571.Text = "γM lato 1"
        Me.lbl_Parete_RIT2ancoranteL1Rk.Location = New System.Drawing.Point(107, 93)
        Me.lbl_Parete_RIT2ancoranteL1Rk.Name = "lbl_Parete_RIT2ancoranteL1Rk"
        Me.lbl_Parete_RIT2ancoranteL1Rk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT2ancoranteL1Rk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label554.Location = New System.Drawing.Point(3, 72)
        Me.Label554.Name = "Label554"
        Me.Label554.Size = New System.Drawing.Size(104, 15)
        Me.Label554.Text = "Rk acciaio [kN]"
        Me.Label511.Location = New System.Drawing.Point(187, 72)
        Me.Label511.Name = "Label511"
        Me.Label511.Size = New System.Drawing.Size(104, 15)
        Me.Label511.Text = "Rk lato 2 [kN]"
        Me.Label535.Location = New System.Drawing.Point(3, 93)
        Me.Label535.Name = "Label535"
        Me.Label535.Size = New System.Drawing.Size(104, 15)
        Me.Label535.Text = "Rk lato 1 [kN]"
        Me.Label550.Name = "Label550"
        Me.Label550.Visible = False
        Me.cmb_Parete_RIT2ancoranteL1direz.Location = New System.Drawing.Point(107, 27)
        Me.cmb_Parete_RIT2ancoranteL1direz.Name = "cmb_Parete_RIT2ancoranteL1direz"
        Me.cmb_Parete_RIT2ancoranteL1direz.Size = New System.Drawing.Size(130, 21)
        Me.pnl_preselezione2.Controls.Add(Me.lbl_preselezione2_0)
        Me.pnl_preselezione2.Controls.Add(Me.GroupBox14)
        Me.pnl_preselezione2.Controls.Add(Me.txt_preselezione2no_0)
        Me.pnl_preselezione2.Controls.Add(Me.pbx_preselezione2_0)
        Me.pnl_preselezione2.Controls.Add(Me.cmb_preselezione2_0)
        Me.pnl_preselezione2.Location = New System.Drawing.Point(3, 114)
        Me.pnl_preselezione2.Name = "pnl_preselezione2"
        Me.pnl_preselezione2.Size = New System.Drawing.Size(382, 126)
        Me.pnl_preselezione1.Controls.Add(Me.lbl_preselezione1_0)
        Me.pnl_preselezione1.Controls.Add(Me.txt_preselezione1no_0)
        Me.pnl_preselezione1.Controls.Add(Me.lbl_preselNo1_0)
        Me.pnl_preselezione1.Controls.Add(Me.pbx_preselezione1_0)
        Me.pnl_preselezione1.Controls.Add(Me.cmb_preselezione1_0)
        Me.pnl_preselezione1.Controls.Add(Me.GroupBox1)
        Me.pnl_preselezione1.Location = New System.Drawing.Point(3, 150)
        Me.pnl_preselezione1.Name = "pnl_preselezione1"
        Me.pnl_preselezione1.Size = New System.Drawing.Size(512, 148)
        Me.pnl_preselezione3.Controls.Add(Me.lbl_preselezione3_0)
        Me.pnl_preselezione3.Controls.Add(Me.lbl_preselNo3_0)
        Me.pnl_preselezione3.Controls.Add(Me.cmb_preselezione3_0)
        Me.pnl_preselezione3.Location = New System.Drawing.Point(3, 3)
        Me.pnl_preselezione3.Name = "pnl_preselezione3"
        Me.pnl_preselezione3.Size = New System.Drawing.Size(227, 33)
        Me.pnl_paretiXL.Controls.Add(Me.Cmb_archivio)
        Me.pnl_paretiXL.Controls.Add(Me.Button4)
        Me.pnl_paretiXL.Controls.Add(Me.Button3)
        Me.pnl_paretiXL.Controls.Add(Me.btn_carica)
        Me.pnl_paretiXL.Controls.Add(Me.dgv_arch)
        Me.pnl_paretiXL.Controls.Add(Me.Label559)
        Me.pnl_paretiXL.Controls.Add(Me.txt_ParetiCL_nomePannello)
        Me.pnl_paretiXL.Controls.Add(Me.Label562)
        Me.pnl_paretiXL.Controls.Add(Me.Label563)
        Me.pnl_paretiXL.Controls.Add(Me.dtg_ParetiCL_strati)
        Me.pnl_paretiXL.Controls.Add(Me.txt_ParetiCL_modRot)
        Me.pnl_paretiXL.Controls.Add(Me.Label566)
        Me.pnl_paretiXL.Controls.Add(Me.txt_ParetiCL_nstrati)
        Me.pnl_paretiXL.Controls.Add(Me.Label569)
        Me.pnl_paretiXL.Controls.Add(Me.pb_1)
        Me.pnl_paretiXL.Location = New System.Drawing.Point(3, 27)
        Me.pnl_paretiXL.Name = "pnl_paretiXL"
        Me.pnl_paretiXL.Size = New System.Drawing.Size(518, 305)
        Me.pnl_paretiXL.Visible = False
        Me.Cmb_archivio.Location = New System.Drawing.Point(107, 3)
        Me.Cmb_archivio.Name = "Cmb_archivio"
        Me.Cmb_archivio.Size = New System.Drawing.Size(130, 21)
        Me.Button4.Location = New System.Drawing.Point(341, 27)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.Text = "Stampa"
        Me.Button3.Location = New System.Drawing.Point(422, 27)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.Text = "Annulla"
        Me.btn_carica.Location = New System.Drawing.Point(3, 53)
        Me.btn_carica.Name = "btn_carica"
        Me.btn_carica.Size = New System.Drawing.Size(75, 23)
        Me.btn_carica.Text = "Carica"
        Me.dgv_arch.Location = New System.Drawing.Point(84, 53)
        Me.dgv_arch.Name = "dgv_arch"
        Me.dgv_arch.Size = New System.Drawing.Size(270, 120)
        Me.Label559.Location = New System.Drawing.Point(3, 6)
        Me.Label559.Name = "Label559"
        Me.Label559.Size = New System.Drawing.Size(104, 15)
        Me.Label559.Text = "archivio"
        Me.txt_ParetiCL_nomePannello.Location = New System.Drawing.Point(351, 3)
        Me.txt_ParetiCL_nomePannello.Name = "txt_ParetiCL_nomePannello"
        Me.txt_ParetiCL_nomePannello.Size = New System.Drawing.Size(55, 20)
        Me.Label562.Location = New System.Drawing.Point(247, 6)
        Me.Label562.Name = "Label562"
        Me.Label562.Size = New System.Drawing.Size(104, 15)
        Me.Label562.Text = "nome pannello"
        Me.Label563.Location = New System.Drawing.Point(3, 30)
        Me.Label563.Name = "Label563"
        Me.Label563.Size = New System.Drawing.Size(104, 15)
        Me.Label563.Text = "modulo rotazione"
        Me.dtg_ParetiCL_strati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col1, Me.col2, Me.col3})
        Me.dtg_ParetiCL_strati.Location = New System.Drawing.Point(3, 176)
        Me.dtg_ParetiCL_strati.Name = "dtg_ParetiCL_strati"
        Me.dtg_ParetiCL_strati.Size = New System.Drawing.Size(270, 120)
        Me.col1.Name = "col1"
        Me.col1.HeaderText = "strato"
        Me.col2.Name = "col2"
        Me.col2.HeaderText = "spessore [mm]"
        Me.col3.Name = "col3"
        Me.col3.HeaderText = "orientamento"
        Me.txt_ParetiCL_modRot.Location = New System.Drawing.Point(107, 27)
        Me.txt_ParetiCL_modRot.Name = "txt_ParetiCL_modRot"
        Me.txt_ParetiCL_modRot.Size = New System.Drawing.Size(55, 20)
        Me.Label566.Location = New System.Drawing.Point(172, 30)
        Me.Label566.Name = "Label566"
        Me.Label566.Size = New System.Drawing.Size(104, 15)
        Me.Label566.Text = "n. strati"
        Me.lst_piePil.Location = New System.Drawing.Point(113, 0)
        Me.lst_piePil.Name = "lst_piePil"
        Me.lst_piePil.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_piePil.ItemHeight = 48
        Me.lst_piePil.Size = New System.Drawing.Size(240, 52)
        Me.lst_piePilCLONE.Location = New System.Drawing.Point(171, 33)
        Me.lst_piePilCLONE.Name = "lst_piePilCLONE"
        Me.lst_piePilCLONE.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lst_piePilCLONE.ItemHeight = 48
        Me.lst_piePilCLONE.Size = New System.Drawing.Size(240, 100)
        Me.Panel2.Controls.Add(Me.Button19)
        Me.Panel2.Controls.Add(Me.Button22)
        Me.Panel2.Controls.Add(Me.Button21)
        Me.Panel2.Controls.Add(Me.Button20)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(400, 30)
        Me.T4.Controls.Add(Me.DGW_speciali_1)
        Me.T4.Location = New System.Drawing.Point(4, 22)
        Me.T4.Name = "T4"
        Me.T4.Size = New System.Drawing.Size(573, 374)
        Me.T4.Text = "Verifiche speciali"
        Me.DGW_speciali_1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.DGW_speciali_1.Name = "DGW_speciali_1"
        Me.DGW_speciali_1.AllowUserToAddRows = False
        Me.DGW_speciali_1.Size = New System.Drawing.Size(573, 374)
        Me.DGW_speciali_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Verifica"
        Me.DataGridViewTextBoxColumn1.Width = 300
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valore"
        Me.Button19.Location = New System.Drawing.Point(3, 3)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(75, 23)
        Me.Button19.Text = "Zoom"
        Me.Button22.Location = New System.Drawing.Point(243, 3)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(75, 23)
        Me.Button22.Text = "Trimetrica"
        Me.Button21.Location = New System.Drawing.Point(163, 3)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(75, 23)
        Me.Button21.Text = "Dimetrica"
        Me.Button20.Location = New System.Drawing.Point(83, 3)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(75, 23)
        Me.Button20.Text = "Sinistra"
        Me.Label409.Name = "Label409"
        Me.Label409.Visible = False
        Me.Label456.Name = "Label456"
        Me.Label456.Visible = False
        Me.txt_P1_MxyPartecipazione.Location = New System.Drawing.Point(155, 339)
        Me.txt_P1_MxyPartecipazione.Name = "txt_P1_MxyPartecipazione"
        Me.txt_P1_MxyPartecipazione.Size = New System.Drawing.Size(55, 20)
        Me.txt_P1_Tx.Location = New System.Drawing.Point(372, 339)
        Me.txt_P1_Tx.Name = "txt_P1_Tx"
        Me.txt_P1_Tx.Size = New System.Drawing.Size(55, 20)
        Me.Label457.Name = "Label457"
        Me.Label457.Visible = False
        Me.Label458.Name = "Label458"
        Me.Label458.Visible = False
        Me.Label459.Name = "Label459"
        Me.Label459.Visible = False
        Me.Label460.Name = "Label460"
        Me.Label460.Visible = False
        Me.Label461.Name = "Label461"
        Me.Label461.Visible = False
        Me.Label462.Name = "Label462"
        Me.Label462.Visible = False
        Me.Label463.Name = "Label463"
        Me.Label463.Visible = False
        Me.Label464.Name = "Label464"
        Me.Label464.Visible = False
        Me.lbl_x2.Location = New System.Drawing.Point(394, 6)
        Me.lbl_x2.Name = "lbl_x2"
        Me.lbl_x2.Size = New System.Drawing.Size(25, 15)
        Me.lbl_x2.Text = "x2"
        Me.lbl_x2.Visible = False
        Me.grp_vitiTFcorr2.Controls.Add(Me.chk_VGxconn_d2)
        Me.grp_vitiTFcorr2.Controls.Add(Me.chk_VGxconn_d1)
        Me.grp_vitiTFcorr2.Controls.Add(Me.Label465)
        Me.grp_vitiTFcorr2.Controls.Add(Me.lbl_vitiTFcorrLunghSeparatore)
        Me.grp_vitiTFcorr2.Controls.Add(Me.lbl_vitiTFcorrLunghMax)
        Me.grp_vitiTFcorr2.Controls.Add(Me.Label466)
        Me.grp_vitiTFcorr2.Controls.Add(Me.lbl_vitiTFcorr6)
        Me.grp_vitiTFcorr2.Controls.Add(Me.txt_vitiTFcorrAngoloSec2)
        Me.grp_vitiTFcorr2.Location = New System.Drawing.Point(3, 151)
        Me.grp_vitiTFcorr2.Name = "grp_vitiTFcorr2"
        Me.grp_vitiTFcorr2.Size = New System.Drawing.Size(469, 67)
        Me.grp_vitiTFcorr2.Text = "Direzione viti"
        Me.chk_VGxconn_d2.Location = New System.Drawing.Point(332, 41)
        Me.chk_VGxconn_d2.Name = "chk_VGxconn_d2"
        Me.chk_VGxconn_d2.Size = New System.Drawing.Size(131, 17)
        Me.chk_VGxconn_d2.Text = "lontane dal bordo"
        Me.chk_VGxconn_d2.AutoSize = True
        Me.chk_VGxconn_d1.Location = New System.Drawing.Point(332, 17)
        Me.chk_VGxconn_d1.Name = "chk_VGxconn_d1"
        Me.chk_VGxconn_d1.Size = New System.Drawing.Size(173, 17)
        Me.chk_VGxconn_d1.Text = "vicine al bordo"
        Me.chk_VGxconn_d1.AutoSize = True
        Me.chk_VGxconn_d1.Checked = True
        Me.Label465.Location = New System.Drawing.Point(6, 20)
        Me.Label465.Name = "Label465"
        Me.Label465.Size = New System.Drawing.Size(98, 15)
        Me.Label465.Text = "l vite max [mm]"
        Me.lbl_vitiTFcorrLunghSeparatore.Location = New System.Drawing.Point(185, 41)
        Me.lbl_vitiTFcorrLunghSeparatore.Name = "lbl_vitiTFcorrLunghSeparatore"
        Me.lbl_vitiTFcorrLunghSeparatore.Size = New System.Drawing.Size(56, 15)
        Me.lbl_vitiTFcorrLunghMax.Location = New System.Drawing.Point(104, 17)
        Me.lbl_vitiTFcorrLunghMax.Name = "lbl_vitiTFcorrLunghMax"
        Me.lbl_vitiTFcorrLunghMax.ReadOnly = True
        Me.lbl_vitiTFcorrLunghMax.Size = New System.Drawing.Size(55, 20)
        Me.Label466.Location = New System.Drawing.Point(169, 20)
        Me.Label466.Name = "Label466"
        Me.Label466.Size = New System.Drawing.Size(98, 15)
        Me.Label466.Text = "angolo viti [°]"
        Me.lbl_vitiTFcorr6.Location = New System.Drawing.Point(247, 41)
        Me.lbl_vitiTFcorr6.Name = "lbl_vitiTFcorr6"
        Me.lbl_vitiTFcorr6.Size = New System.Drawing.Size(56, 15)
        Me.txt_vitiTFcorrAngoloSec2.Location = New System.Drawing.Point(267, 17)
        Me.txt_vitiTFcorrAngoloSec2.Name = "txt_vitiTFcorrAngoloSec2"
        Me.txt_vitiTFcorrAngoloSec2.Size = New System.Drawing.Size(55, 20)
        Me.grp_vitiTFcorr1.Controls.Add(Me.cmb_VTF_posViti)
        Me.grp_vitiTFcorr1.Controls.Add(Me.chk_VGxconn_3)
        Me.grp_vitiTFcorr1.Controls.Add(Me.chk_VGxconn_2)
        Me.grp_vitiTFcorr1.Controls.Add(Me.chk_VGxconn_1)
        Me.grp_vitiTFcorr1.Location = New System.Drawing.Point(3, 221)
        Me.grp_vitiTFcorr1.Name = "grp_vitiTFcorr1"
        Me.grp_vitiTFcorr1.Size = New System.Drawing.Size(503, 67)
        Me.grp_vitiTFcorr1.Text = "Tipo di collegamento - posizione viti"
        Me.cmb_VTF_posViti.Location = New System.Drawing.Point(96, 17)
        Me.cmb_VTF_posViti.Name = "cmb_VTF_posViti"
        Me.cmb_VTF_posViti.Size = New System.Drawing.Size(130, 21)
        Me.chk_VGxconn_3.Location = New System.Drawing.Point(236, 17)
        Me.chk_VGxconn_3.Name = "chk_VGxconn_3"
        Me.chk_VGxconn_3.Size = New System.Drawing.Size(124, 17)
        Me.chk_VGxconn_3.Text = "trave angolata"
        Me.chk_VGxconn_3.AutoSize = True
        Me.chk_VGxconn_2.Location = New System.Drawing.Point(366, 17)
        Me.chk_VGxconn_2.Name = "chk_VGxconn_2"
        Me.chk_VGxconn_2.Size = New System.Drawing.Size(131, 17)
        Me.chk_VGxconn_2.Text = "trave inclinata"
        Me.chk_VGxconn_2.AutoSize = True
        Me.chk_VGxconn_1.Location = New System.Drawing.Point(6, 41)
        Me.chk_VGxconn_1.Name = "chk_VGxconn_1"
        Me.chk_VGxconn_1.Size = New System.Drawing.Size(124, 17)
        Me.chk_VGxconn_1.Text = "trave su trave"
        Me.chk_VGxconn_1.AutoSize = True
        Me.chk_VGxconn_1.Checked = True
        Me.grp_vitiTFcorr3.Controls.Add(Me.cmb_vitiTFazienda)
        Me.grp_vitiTFcorr3.Controls.Add(Me.Label477)
        Me.grp_vitiTFcorr3.Controls.Add(Me.chk_vitiTFcorrPreforo)
        Me.grp_vitiTFcorr3.Controls.Add(Me.Label467)
        Me.grp_vitiTFcorr3.Controls.Add(Me.cmb_vitiTFcorr)
        Me.grp_vitiTFcorr3.Controls.Add(Me.pbx_vitiTFcorr)
        Me.grp_vitiTFcorr3.Controls.Add(Me.Label468)
        Me.grp_vitiTFcorr3.Controls.Add(Me.lbl_vitiTFcorr10)
        Me.grp_vitiTFcorr3.Controls.Add(Me.Label469)
        Me.grp_vitiTFcorr3.Controls.Add(Me.txt_vitiTFcorrDtesta)
        Me.grp_vitiTFcorr3.Controls.Add(Me.lsb_vitiTFcorr)
        Me.grp_vitiTFcorr3.Controls.Add(Me.txt_vitiTFcorrLunghezza)
        Me.grp_vitiTFcorr3.Controls.Add(Me.lbl_vitiTFcorrDescrizioneVite)
        Me.grp_vitiTFcorr3.Controls.Add(Me.txt_vitiTFcorrGambo)
        Me.grp_vitiTFcorr3.Controls.Add(Me.txt_vitiTFcorrNocciolo)
        Me.grp_vitiTFcorr3.Controls.Add(Me.lbl_vitiTFcorr11)
        Me.grp_vitiTFcorr3.Controls.Add(Me.lbl_vitiTFcorr15)
        Me.grp_vitiTFcorr3.Controls.Add(Me.txt_vitiTFcorrLfiletto)
        Me.grp_vitiTFcorr3.Controls.Add(Me.lbl_vitiTFcorr14)
        Me.grp_vitiTFcorr3.Controls.Add(Me.txt_vitiTFcorrFiletto)
        Me.grp_vitiTFcorr3.Location = New System.Drawing.Point(3, 291)
        Me.grp_vitiTFcorr3.Name = "grp_vitiTFcorr3"
        Me.grp_vitiTFcorr3.Size = New System.Drawing.Size(491, 211)
        Me.grp_vitiTFcorr3.Text = "Viti"
        Me.cmb_vitiTFazienda.Location = New System.Drawing.Point(104, 17)
        Me.cmb_vitiTFazienda.Name = "cmb_vitiTFazienda"
        Me.cmb_vitiTFazienda.Size = New System.Drawing.Size(130, 21)
        Me.Label477.Location = New System.Drawing.Point(6, 20)
        Me.Label477.Name = "Label477"
        Me.Label477.Size = New System.Drawing.Size(98, 15)
        Me.Label477.Text = "produttore"
        Me.chk_vitiTFcorrPreforo.Location = New System.Drawing.Point(6, 89)
        Me.chk_vitiTFcorrPreforo.Name = "chk_vitiTFcorrPreforo"
        Me.chk_vitiTFcorrPreforo.Size = New System.Drawing.Size(75, 17)
        Me.chk_vitiTFcorrPreforo.Text = "preforo"
        Me.chk_vitiTFcorrPreforo.AutoSize = True
        Me.Label467.Location = New System.Drawing.Point(244, 20)
        Me.Label467.Name = "Label467"
        Me.Label467.Size = New System.Drawing.Size(98, 15)
        Me.Label467.Text = "tipo vite"
        Me.cmb_vitiTFcorr.Location = New System.Drawing.Point(342, 17)
        Me.cmb_vitiTFcorr.Name = "cmb_vitiTFcorr"
        Me.cmb_vitiTFcorr.Size = New System.Drawing.Size(130, 21)
        Me.pbx_vitiTFcorr.Location = New System.Drawing.Point(87, 89)
        Me.pbx_vitiTFcorr.Name = "pbx_vitiTFcorr"
        Me.pbx_vitiTFcorr.Size = New System.Drawing.Size(120, 90)
        Me.Label468.Location = New System.Drawing.Point(6, 44)
        Me.Label468.Name = "Label468"
        Me.Label468.Size = New System.Drawing.Size(98, 15)
        Me.Label468.Text = "d testa [mm]"
        Me.lbl_vitiTFcorr10.Location = New System.Drawing.Point(332, 44)
        Me.lbl_vitiTFcorr10.Name = "lbl_vitiTFcorr10"
        Me.lbl_vitiTFcorr10.Size = New System.Drawing.Size(98, 15)
        Me.lbl_vitiTFcorr10.Text = "d gambo [mm]"
        Me.Label469.Location = New System.Drawing.Point(169, 44)
        Me.Label469.Name = "Label469"
        Me.Label469.Size = New System.Drawing.Size(98, 15)
        Me.Label469.Text = "l vite [mm]"
        Me.txt_vitiTFcorrDtesta.Location = New System.Drawing.Point(104, 41)
        Me.txt_vitiTFcorrDtesta.Name = "txt_vitiTFcorrDtesta"
        Me.txt_vitiTFcorrDtesta.Size = New System.Drawing.Size(55, 20)
        Me.lsb_vitiTFcorr.Location = New System.Drawing.Point(213, 89)
        Me.lsb_vitiTFcorr.Name = "lsb_vitiTFcorr"
        Me.lsb_vitiTFcorr.Size = New System.Drawing.Size(200, 95)
        Me.txt_vitiTFcorrLunghezza.Location = New System.Drawing.Point(267, 41)
        Me.txt_vitiTFcorrLunghezza.Name = "txt_vitiTFcorrLunghezza"
        Me.txt_vitiTFcorrLunghezza.Size = New System.Drawing.Size(55, 20)
        Me.lbl_vitiTFcorrDescrizioneVite.Location = New System.Drawing.Point(6, 187)
        Me.lbl_vitiTFcorrDescrizioneVite.Name = "lbl_vitiTFcorrDescrizioneVite"
        Me.lbl_vitiTFcorrDescrizioneVite.Size = New System.Drawing.Size(260, 15)
        Me.txt_vitiTFcorrGambo.Location = New System.Drawing.Point(430, 41)
        Me.txt_vitiTFcorrGambo.Name = "txt_vitiTFcorrGambo"
        Me.txt_vitiTFcorrGambo.Size = New System.Drawing.Size(55, 20)
        Me.txt_vitiTFcorrNocciolo.Location = New System.Drawing.Point(104, 65)
        Me.txt_vitiTFcorrNocciolo.Name = "txt_vitiTFcorrNocciolo"
        Me.txt_vitiTFcorrNocciolo.Size = New System.Drawing.Size(55, 20)
        Me.lbl_vitiTFcorr11.Location = New System.Drawing.Point(6, 68)
        Me.lbl_vitiTFcorr11.Name = "lbl_vitiTFcorr11"
        Me.lbl_vitiTFcorr11.Size = New System.Drawing.Size(98, 15)
        Me.lbl_vitiTFcorr11.Text = "d nocciolo [mm]"
        Me.lbl_vitiTFcorr15.Location = New System.Drawing.Point(169, 68)
        Me.lbl_vitiTFcorr15.Name = "lbl_vitiTFcorr15"
        Me.lbl_vitiTFcorr15.Size = New System.Drawing.Size(98, 15)
        Me.lbl_vitiTFcorr15.Text = "l filetto [mm]"
        Me.txt_vitiTFcorrLfiletto.Location = New System.Drawing.Point(267, 65)
        Me.txt_vitiTFcorrLfiletto.Name = "txt_vitiTFcorrLfiletto"
        Me.txt_vitiTFcorrLfiletto.Size = New System.Drawing.Size(55, 20)
        Me.lbl_vitiTFcorr14.Location = New System.Drawing.Point(332, 68)
        Me.lbl_vitiTFcorr14.Name = "lbl_vitiTFcorr14"
        Me.lbl_vitiTFcorr14.Size = New System.Drawing.Size(98, 15)
        Me.lbl_vitiTFcorr14.Text = "d filetto [mm]"
        Me.txt_vitiTFcorrFiletto.Location = New System.Drawing.Point(430, 65)
        Me.txt_vitiTFcorrFiletto.Name = "txt_vitiTFcorrFiletto"
        Me.txt_vitiTFcorrFiletto.Size = New System.Drawing.Size(55, 20)
        Me.txt_ParetiCL_nstrati.Location = New System.Drawing.Point(276, 27)
        Me.txt_ParetiCL_nstrati.Name = "txt_ParetiCL_nstrati"
        Me.txt_ParetiCL_nstrati.Size = New System.Drawing.Size(55, 20)
        Me.Label569.Name = "Label569"
        Me.Label569.Visible = False
        Me.pb_1.Location = New System.Drawing.Point(279, 176)
        Me.pb_1.Name = "pb_1"
        Me.pb_1.Size = New System.Drawing.Size(120, 90)
        Me.Label576.Location = New System.Drawing.Point(3, 6)
        Me.Label576.Name = "Label576"
        Me.Label576.Size = New System.Drawing.Size(90, 15)
        Me.Label576.Text = "aliquota SLU"
        Me.Label575.Location = New System.Drawing.Point(158, 6)
        Me.Label575.Name = "Label575"
        Me.Label575.Size = New System.Drawing.Size(90, 15)
        Me.Label575.Text = "aliquota SLV"
        Me.Label573.Name = "Label573"
        Me.Label573.Visible = False
        Me.txt_parete_aliqSLU.Location = New System.Drawing.Point(93, 3)
        Me.txt_parete_aliqSLU.Name = "txt_parete_aliqSLU"
        Me.txt_parete_aliqSLU.Size = New System.Drawing.Size(55, 20)
        Me.Label572.Name = "Label572"
        Me.Label572.Visible = False
        Me.txt_parete_aliqSLV.Location = New System.Drawing.Point(248, 3)
        Me.txt_parete_aliqSLV.Name = "txt_parete_aliqSLV"
        Me.txt_parete_aliqSLV.Size = New System.Drawing.Size(55, 20)
        Me.Panel15.Controls.Add(Me.Label576)
        Me.Panel15.Controls.Add(Me.Label575)
        Me.Panel15.Controls.Add(Me.Label573)
        Me.Panel15.Controls.Add(Me.txt_parete_aliqSLU)
        Me.Panel15.Controls.Add(Me.Label572)
        Me.Panel15.Controls.Add(Me.txt_parete_aliqSLV)
        Me.Panel15.Controls.Add(Me.GroupBox2)
        Me.Panel15.Controls.Add(Me.Label542)
        Me.Panel15.Location = New System.Drawing.Point(3, 288)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(307, 79)
        Me.GroupBox2.Controls.Add(Me.rdb_aliqCombMAX)
        Me.GroupBox2.Controls.Add(Me.rdb_aliqCombMIN)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(294, 43)
        Me.rdb_aliqCombMAX.Location = New System.Drawing.Point(6, 17)
        Me.rdb_aliqCombMAX.Name = "rdb_aliqCombMAX"
        Me.rdb_aliqCombMAX.Size = New System.Drawing.Size(138, 17)
        Me.rdb_aliqCombMAX.Text = "combinazione max"
        Me.rdb_aliqCombMAX.AutoSize = True
        Me.rdb_aliqCombMIN.Location = New System.Drawing.Point(150, 17)
        Me.rdb_aliqCombMIN.Name = "rdb_aliqCombMIN"
        Me.rdb_aliqCombMIN.Size = New System.Drawing.Size(138, 17)
        Me.rdb_aliqCombMIN.Text = "combinazione min"
        Me.rdb_aliqCombMIN.AutoSize = True
        Me.rdb_aliqCombMIN.Checked = True
        Me.Label542.Name = "Label542"
        Me.Label542.Visible = False
        Me.TabControl2.Controls.Add(Me.TabPage21)
        Me.TabControl2.Controls.Add(Me.TabPage22)
        Me.TabControl2.Location = New System.Drawing.Point(3, 39)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.Size = New System.Drawing.Size(517, 132)
        Me.TabPage21.Controls.Add(Me.Label491)
        Me.TabPage21.Location = New System.Drawing.Point(4, 22)
        Me.TabPage21.Name = "TabPage21"
        Me.TabPage21.Size = New System.Drawing.Size(509, 106)
        Me.TabPage21.Text = "ritegno"
        Me.Label491.Name = "Label491"
        Me.Label491.Visible = False
        Me.TabPage22.Controls.Add(Me.Button5)
        Me.TabPage22.Controls.Add(Me.lbl_Parete_RIT3ancoranteL2YM)
        Me.TabPage22.Controls.Add(Me.lbl_Parete_RIT3ancoranteL1YM)
        Me.TabPage22.Controls.Add(Me.Label582)
        Me.TabPage22.Controls.Add(Me.Label583)
        Me.TabPage22.Controls.Add(Me.lbl_Parete_RIT3ancoranteL2Rk)
        Me.TabPage22.Controls.Add(Me.Label585)
        Me.TabPage22.Controls.Add(Me.Label586)
        Me.TabPage22.Controls.Add(Me.lbl_Parete_RIT3ancoranteL1Rk)
        Me.TabPage22.Controls.Add(Me.TextBox31)
        Me.TabPage22.Controls.Add(Me.Label578)
        Me.TabPage22.Controls.Add(Me.cmb_PareteLegnoRadice)
        Me.TabPage22.Controls.Add(Me.Label577)
        Me.TabPage22.Controls.Add(Me.cmb_Pareti_hradice)
        Me.TabPage22.Controls.Add(Me.Label574)
        Me.TabPage22.Controls.Add(Me.Label579)
        Me.TabPage22.Controls.Add(Me.Label581)
        Me.TabPage22.Controls.Add(Me.Label580)
        Me.TabPage22.Location = New System.Drawing.Point(4, 22)
        Me.TabPage22.Name = "TabPage22"
        Me.TabPage22.Size = New System.Drawing.Size(509, 106)
        Me.TabPage22.Text = "radice"
        Me.Button5.Location = New System.Drawing.Point(199, 72)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.Text = "Calcola"
        Me.lbl_Parete_RIT3ancoranteL2YM.Location = New System.Drawing.Point(375, 27)
        Me.lbl_Parete_RIT3ancoranteL2YM.Name = "lbl_Parete_RIT3ancoranteL2YM"
        Me.lbl_Parete_RIT3ancoranteL2YM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT3ancoranteL2YM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Parete_RIT3ancoranteL1YM.Location = New System.Drawing.Point(119, 51)
        Me.lbl_Parete_RIT3ancoranteL1YM.Name = "lbl_Parete_RIT3ancoranteL1YM"
        Me.lbl_Parete_RIT3ancoranteL1YM.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT3ancoranteL1YM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label582.Location = New System.Drawing.Point(3, 6)
        Me.Label582.Name = "Label582"
        Me.Label582.Size = New System.Drawing.Size(116, 15)
        Me.Label582.Text = "carico radice [kN]"
        Me.Label583.Location = New System.Drawing.Point(184, 6)
        Me.Label583.Name = "Label583"
        Me.Label583.Size = New System.Drawing.Size(116, 15)
        Me.Label583.Text = "legno radice"
        Me.lbl_Parete_RIT3ancoranteL2Rk.Location = New System.Drawing.Point(315, 51)
        Me.lbl_Parete_RIT3ancoranteL2Rk.Name = "lbl_Parete_RIT3ancoranteL2Rk"
        Me.lbl_Parete_RIT3ancoranteL2Rk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT3ancoranteL2Rk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label585.Location = New System.Drawing.Point(3, 30)
        Me.Label585.Name = "Label585"
        Me.Label585.Size = New System.Drawing.Size(116, 15)
        Me.Label585.Text = "h radice"
        Me.Label586.Location = New System.Drawing.Point(259, 27)
        Me.Label586.Name = "Label586"
        Me.Label586.Size = New System.Drawing.Size(116, 15)
        Me.Label586.Text = "γM lato 2"
        Me.lbl_Parete_RIT3ancoranteL1Rk.Location = New System.Drawing.Point(119, 72)
        Me.lbl_Parete_RIT3ancoranteL1Rk.Name = "lbl_Parete_RIT3ancoranteL1Rk"
        Me.lbl_Parete_RIT3ancoranteL1Rk.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Parete_RIT3ancoranteL1Rk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextBox31.Location = New System.Drawing.Point(119, 3)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(55, 20)
        Me.Label578.Location = New System.Drawing.Point(3, 51)
        Me.Label578.Name = "Label578"
        Me.Label578.Size = New System.Drawing.Size(116, 15)
        Me.Label578.Text = "γM lato 1"
        Me.cmb_PareteLegnoRadice.Location = New System.Drawing.Point(300, 3)
        Me.cmb_PareteLegnoRadice.Name = "cmb_PareteLegnoRadice"
        Me.cmb_PareteLegnoRadice.Size = New System.Drawing.Size(130, 21)
        Me.Label577.Location = New System.Drawing.Point(199, 51)
        Me.Label577.Name = "Label577"
        Me.Label577.Size = New System.Drawing.Size(116, 15)
        Me.Label577.Text = "Rk lato 2 [kN]"
        Me.cmb_Pareti_hradice.Location = New System.Drawing.Point(119, 27)
        Me.cmb_Pareti_hradice.Name = "cmb_Pareti_hradice"
        Me.cmb_Pareti_hradice.Size = New System.Drawing.Size(130, 21)
        Me.Label574.Location = New System.Drawing.Point(3, 72)
        Me.Label574.Name = "Label574"
        Me.Label574.Size = New System.Drawing.Size(116, 15)
        Me.Label574.Text = "Rk lato 1 [kN]"
        Me.Label579.Name = "Label579"
        Me.Label579.Visible = False
        Me.Label581.Name = "Label581"
        Me.Label581.Visible = False
        Me.Label580.Name = "Label580"
        Me.Label580.Visible = False
        Me.lbl_gammaMl.Location = New System.Drawing.Point(937, 52)
        Me.lbl_gammaMl.Name = "lbl_gammaMl"
        Me.lbl_gammaMl.Size = New System.Drawing.Size(40, 15)
        Me.lbl_gammaMa.Location = New System.Drawing.Point(1047, 52)
        Me.lbl_gammaMa.Name = "lbl_gammaMa"
        Me.lbl_gammaMa.Size = New System.Drawing.Size(40, 15)
        Me.ClientSize = New System.Drawing.Size(1154, 690)
        Me.Controls.Add(Me.Tab_graph)
        Me.Controls.Add(Me.Tab_ris)
        Me.Controls.Add(Me.pbx_norma_)
        Me.Controls.Add(Me.cmb_norma_)
        Me.Controls.Add(Me.lbl_gammaMl)
        Me.Controls.Add(Me.lbl_gammaMa)
        Me.Controls.Add(Me.lst_matCollegatiCLONE)
        Me.Controls.Add(Me.lst_typeConnettoriCLONE)
        Me.Controls.Add(Me.lst_collegatiGiuntoCLONE)
        Me.Controls.Add(Me.pnl_comandi)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label367)
        Me.Controls.Add(Me.Label288)
        Me.Controls.Add(Me.Tabcls)
        Me.Controls.Add(Me.TabPan)
        Me.Controls.Add(Me.VPprint)
        Me.Controls.Add(Me.pnl_menu)
        Me.Controls.Add(Me.pnl_schede)
        Me.Controls.Add(Me.segnaposto)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ckb_Connessioni_controllato)
        Me.Controls.Add(Me.lst_piePilCLONE)
        Me.Controls.Add(Me.lbl_gammaMl)
        Me.Controls.Add(Me.lbl_gammaMa)
        Me.Name = "FormJoint"
        Me.Text = "Melmeno joint"
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_principale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pbx_cad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_cl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_col2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_col1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_mini, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pbx_imgVite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgw_risultati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgw_RisSint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_norma_, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VPL_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_Gico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_AngolariL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_AngolariL2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VPprint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_CR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_preselezione2_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_preselezione1_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_arch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtg_ParetiCL_strati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGW_speciali_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_vitiTFcorr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Ferramenta.ResumeLayout(False)
        Me.VitiTFcorr.ResumeLayout(False)
        Me.TabSoll.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        Me.Tab_connessioniG.ResumeLayout(False)
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage15.ResumeLayout(False)
        Me.PnlBMFfondello.ResumeLayout(False)
        Me.Tab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.Angolari.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.schede.ResumeLayout(False)
        Me.coll_0.ResumeLayout(False)
        Me.coll_1.ResumeLayout(False)
        Me.Tab_graph.ResumeLayout(False)
        Me.T0.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.T2.ResumeLayout(False)
        Me.T3.ResumeLayout(False)
        Me.Tab_ris.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage18.ResumeLayout(False)
        Me.TabPage19.ResumeLayout(False)
        Me.pnl_scheda0.ResumeLayout(False)
        Me.pnl_scheda1.ResumeLayout(False)
        Me.coll_2.ResumeLayout(False)
        Me.coll_3.ResumeLayout(False)
        Me.coll_4.ResumeLayout(False)
        Me.pnl_scheda2.ResumeLayout(False)
        Me.pnl_scheda3.ResumeLayout(False)
        Me.pnl_class1.ResumeLayout(False)
        Me.pnl_class2.ResumeLayout(False)
        Me.pnl_class3.ResumeLayout(False)
        Me.pnl_class4.ResumeLayout(False)
        Me.pnl_class0.ResumeLayout(False)
        Me.pnl_scheda4.ResumeLayout(False)
        Me.pnl_comandi.ResumeLayout(False)
        Me.pnl_class5.ResumeLayout(False)
        Me.pnl_scheda5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.coll_5.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.Tabcls.ResumeLayout(False)
        Me.Tpcls0.ResumeLayout(False)
        Me.Tpcls1.ResumeLayout(False)
        Me.Tpcls2.ResumeLayout(False)
        Me.Tpcls3.ResumeLayout(False)
        Me.Tpcls4.ResumeLayout(False)
        Me.Tpcls5.ResumeLayout(False)
        Me.Tpcls6.ResumeLayout(False)
        Me.TabPan.ResumeLayout(False)
        Me.Tbpnl0.ResumeLayout(False)
        Me.Tbpnl1.ResumeLayout(False)
        Me.Tbpnl2.ResumeLayout(False)
        Me.Tbpnl3.ResumeLayout(False)
        Me.Tbpnl4.ResumeLayout(False)
        Me.Tbpnl5.ResumeLayout(False)
        Me.Tbpnl6.ResumeLayout(False)
        Me.coll_6.ResumeLayout(False)
        Me.toolGG.ResumeLayout(False)
        Me.pnl_scheda6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnl_class6.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.pnl_menu.ResumeLayout(False)
        Me.pnl_schede.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnl_scheda7.ResumeLayout(False)
        Me.Tbpnl7.ResumeLayout(False)
        Me.Tpcls7.ResumeLayout(False)
        Me.pnl_class7.ResumeLayout(False)
        Me.TabLegno.ResumeLayout(False)
        Me.codaRondine.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.coll_7.ResumeLayout(False)
        Me.pnl_CR_coda.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.pnl_CR_tenone.ResumeLayout(False)
        Me.pnl_scheda8.ResumeLayout(False)
        Me.pnl_paretiPF.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.Tbpnl8.ResumeLayout(False)
        Me.Tpcls8.ResumeLayout(False)
        Me.pnl_class8.ResumeLayout(False)
        Me.coll_8.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Tab_pareteTerra.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage16.ResumeLayout(False)
        Me.TabPareti_ancorPiano.ResumeLayout(False)
        Me.terra.ResumeLayout(False)
        Me.piano.ResumeLayout(False)
        Me.Tab_paretePiano.ResumeLayout(False)
        Me.TabPage17.ResumeLayout(False)
        Me.TabPage20.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnl_preselezione2.ResumeLayout(False)
        Me.pnl_preselezione1.ResumeLayout(False)
        Me.pnl_preselezione3.ResumeLayout(False)
        Me.pnl_paretiXL.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.T4.ResumeLayout(False)
        Me.grp_vitiTFcorr2.ResumeLayout(False)
        Me.grp_vitiTFcorr1.ResumeLayout(False)
        Me.grp_vitiTFcorr3.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage21.ResumeLayout(False)
        Me.TabPage22.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        Carica = caricaPrima
        inizializza = inizializzaPrima
    End Sub
End Class
