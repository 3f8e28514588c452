<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Grafica_collegamenti
    Inherits System.Windows.Forms.Form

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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DeepSkyBlue1 As devDept.Eyeshot.BackgroundSettings = New devDept.Eyeshot.BackgroundSettings(devDept.Eyeshot.backgroundStyleType.LinearGradient, System.Drawing.Color.WhiteSmoke, System.Drawing.Color.White, System.Drawing.Color.White, 0.75R, Nothing)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(1.4210854715202004E-14R, -4.933897629236513E-15R, 72.22029999999995R), 147.11380000000003R, New devDept.Geometry.Quaternion(0.4999999999999999R, 0.5R, 0.5R, 0.5000000000000001R), devDept.Eyeshot.projectionType.Perspective, 50.0R, 1.8820875802527541R, False)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.ZoomWindowToolBarButton = New devDept.Eyeshot.ZoomWindowToolBarButton("Zoom Window", System.Windows.Forms.ToolBarButtonStyle.ToggleButton, True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.ZoomToolBarButton = New devDept.Eyeshot.ZoomToolBarButton("Zoom", System.Windows.Forms.ToolBarButtonStyle.ToggleButton, True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.PanToolBarButton = New devDept.Eyeshot.PanToolBarButton("Pan", System.Windows.Forms.ToolBarButtonStyle.ToggleButton, True, True)
        Dim RotateToolBarButton1 As devDept.Eyeshot.RotateToolBarButton = New devDept.Eyeshot.RotateToolBarButton("Rotate", System.Windows.Forms.ToolBarButtonStyle.ToggleButton, True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.ZoomFitToolBarButton = New devDept.Eyeshot.ZoomFitToolBarButton("Zoom Fit", System.Windows.Forms.ToolBarButtonStyle.PushButton, True, True)
        Dim ToolBar1 As devDept.Eyeshot.ToolBar = New devDept.Eyeshot.ToolBar(devDept.Eyeshot.toolBarPositionType.HorizontalTopCenter, True, New devDept.Eyeshot.ToolBarButton() {ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, RotateToolBarButton1, ZoomFitToolBarButton1})
        Dim Grid1 As devDept.Eyeshot.Grid = New devDept.Eyeshot.Grid(New devDept.Geometry.Point3D(-50.0R, -50.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 1.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)), False, False, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)))
        Dim OriginSymbol1 As devDept.Eyeshot.OriginSymbol = New devDept.Eyeshot.OriginSymbol(10I, devDept.Eyeshot.originSymbolStyleType.Ball, New System.Drawing.Font("Tahoma", 8.25!), System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True)
        Dim RotateSettings1 As devDept.Eyeshot.RotateSettings = New devDept.Eyeshot.RotateSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.MouseButtonsZPR.Middle, devDept.Eyeshot.ModifierKeys.None), 10.0R, False, 1.0R, devDept.Eyeshot.rotationStyleType.Trackball, devDept.Eyeshot.rotationCenterType.CursorLocation, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R))
        Dim ZoomSettings1 As devDept.Eyeshot.ZoomSettings = New devDept.Eyeshot.ZoomSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.MouseButtonsZPR.Middle, devDept.Eyeshot.ModifierKeys.Shift), 25I, True, devDept.Eyeshot.zoomStyleType.AtCursorLocation, False, 1.0R, System.Drawing.Color.DeepSkyBlue, devDept.Eyeshot.perspectiveFitType.Accurate, False)
        Dim PanSettings1 As devDept.Eyeshot.PanSettings = New devDept.Eyeshot.PanSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.MouseButtonsZPR.Middle, devDept.Eyeshot.ModifierKeys.Control), 25I, True)
        Dim NavigationSettings1 As devDept.Eyeshot.NavigationSettings = New devDept.Eyeshot.NavigationSettings(devDept.Eyeshot.navigationType.Examine, New devDept.Eyeshot.MouseButton(devDept.Eyeshot.MouseButtonsZPR.Left, devDept.Eyeshot.ModifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.CoordinateSystemIcon = New devDept.Eyeshot.CoordinateSystemIcon(New System.Drawing.Font("Tahoma", 8.25!), System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.coordinateSystemPositionType.BottomLeft, 37)
        Dim ViewCubeIcon1 As devDept.Eyeshot.ViewCubeIcon = New devDept.Eyeshot.ViewCubeIcon(devDept.Eyeshot.coordinateSystemPositionType.TopRight, False, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(0, Byte), Integer)), True, 300I, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120I, True, True)
        Dim SavedViewsManager1 As devDept.Eyeshot.Viewport.SavedViewsManager = New devDept.Eyeshot.Viewport.SavedViewsManager(8I)
        Dim Viewport1 As devDept.Eyeshot.Viewport = New devDept.Eyeshot.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(839, 508), DeepSkyBlue1, Camera1, ToolBar1, New devDept.Eyeshot.Legend() {}, devDept.Eyeshot.displayType.Wireframe, True, False, False, False, New devDept.Eyeshot.Grid() {Grid1}, OriginSymbol1, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, SavedViewsManager1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Grafica_collegamenti))
        Me.chk_griglia = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.bord_Y = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.bord_X = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.num_y = New System.Windows.Forms.NumericUpDown()
        Me.num_X = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdb_naviga = New System.Windows.Forms.RadioButton()
        Me.rdb_inserisci = New System.Windows.Forms.RadioButton()
        Me.rdb_cancella = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Dati = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbl_Gy = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_Gx = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_JP = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.VP = New Ixvalio.MyViewportLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.bord_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bord_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_X, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Dati.SuspendLayout()
        CType(Me.VP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chk_griglia
        '
        Me.chk_griglia.AutoSize = True
        Me.chk_griglia.Location = New System.Drawing.Point(6, 9)
        Me.chk_griglia.Name = "chk_griglia"
        Me.chk_griglia.Size = New System.Drawing.Size(55, 17)
        Me.chk_griglia.TabIndex = 2
        Me.chk_griglia.Text = "Griglia"
        Me.chk_griglia.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Delta X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Delta Y"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.bord_Y)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.bord_X)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.num_y)
        Me.GroupBox1.Controls.Add(Me.num_X)
        Me.GroupBox1.Controls.Add(Me.chk_griglia)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(230, 360)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(72, 220)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'bord_Y
        '
        Me.bord_Y.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.bord_Y.Location = New System.Drawing.Point(6, 171)
        Me.bord_Y.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.bord_Y.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.bord_Y.Name = "bord_Y"
        Me.bord_Y.Size = New System.Drawing.Size(59, 20)
        Me.bord_Y.TabIndex = 12
        Me.bord_Y.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Bordo Y"
        '
        'bord_X
        '
        Me.bord_X.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.bord_X.Location = New System.Drawing.Point(6, 93)
        Me.bord_X.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.bord_X.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.bord_X.Name = "bord_X"
        Me.bord_X.Size = New System.Drawing.Size(52, 20)
        Me.bord_X.TabIndex = 10
        Me.bord_X.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Bordo X"
        '
        'num_y
        '
        Me.num_y.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.num_y.Location = New System.Drawing.Point(6, 132)
        Me.num_y.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.num_y.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.num_y.Name = "num_y"
        Me.num_y.Size = New System.Drawing.Size(58, 20)
        Me.num_y.TabIndex = 8
        Me.num_y.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'num_X
        '
        Me.num_X.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.num_X.Location = New System.Drawing.Point(6, 57)
        Me.num_X.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.num_X.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.num_X.Name = "num_X"
        Me.num_X.Size = New System.Drawing.Size(55, 20)
        Me.num_X.TabIndex = 7
        Me.num_X.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdb_naviga)
        Me.GroupBox2.Controls.Add(Me.rdb_inserisci)
        Me.GroupBox2.Controls.Add(Me.rdb_cancella)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(310, 508)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(493, 72)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Funzione tasto sinistro del mouse"
        '
        'rdb_naviga
        '
        Me.rdb_naviga.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdb_naviga.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdb_naviga.Location = New System.Drawing.Point(16, 21)
        Me.rdb_naviga.Name = "rdb_naviga"
        Me.rdb_naviga.Size = New System.Drawing.Size(115, 25)
        Me.rdb_naviga.TabIndex = 31
        Me.rdb_naviga.TabStop = True
        Me.rdb_naviga.Text = "Naviga"
        Me.rdb_naviga.UseVisualStyleBackColor = True
        '
        'rdb_inserisci
        '
        Me.rdb_inserisci.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdb_inserisci.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdb_inserisci.Location = New System.Drawing.Point(258, 21)
        Me.rdb_inserisci.Name = "rdb_inserisci"
        Me.rdb_inserisci.Size = New System.Drawing.Size(115, 25)
        Me.rdb_inserisci.TabIndex = 30
        Me.rdb_inserisci.TabStop = True
        Me.rdb_inserisci.Text = "Inserisci"
        Me.rdb_inserisci.UseVisualStyleBackColor = True
        '
        'rdb_cancella
        '
        Me.rdb_cancella.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdb_cancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdb_cancella.Location = New System.Drawing.Point(137, 21)
        Me.rdb_cancella.Name = "rdb_cancella"
        Me.rdb_cancella.Size = New System.Drawing.Size(115, 25)
        Me.rdb_cancella.TabIndex = 29
        Me.rdb_cancella.TabStop = True
        Me.rdb_cancella.Text = "Cancella"
        Me.rdb_cancella.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.DimGray
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(4, 360)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(222, 20)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Posizione connettori"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView1
        '
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(4, 382)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(220, 198)
        Me.ListView1.TabIndex = 12
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Dati
        '
        Me.Dati.Controls.Add(Me.Label13)
        Me.Dati.Controls.Add(Me.lbl_Gy)
        Me.Dati.Controls.Add(Me.Label12)
        Me.Dati.Controls.Add(Me.lbl_Gx)
        Me.Dati.Controls.Add(Me.Label8)
        Me.Dati.Controls.Add(Me.lbl_JP)
        Me.Dati.Controls.Add(Me.Label6)
        Me.Dati.Location = New System.Drawing.Point(809, 508)
        Me.Dati.Name = "Dati"
        Me.Dati.Size = New System.Drawing.Size(260, 72)
        Me.Dati.TabIndex = 13
        Me.Dati.TabStop = False
        Me.Dati.Text = "Dati:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(224, 44)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 13)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "mm"
        '
        'lbl_Gy
        '
        Me.lbl_Gy.BackColor = System.Drawing.Color.PaleGreen
        Me.lbl_Gy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Gy.Location = New System.Drawing.Point(174, 40)
        Me.lbl_Gy.Name = "lbl_Gy"
        Me.lbl_Gy.Size = New System.Drawing.Size(40, 21)
        Me.lbl_Gy.TabIndex = 7
        Me.lbl_Gy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(220, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "cmq"
        '
        'lbl_Gx
        '
        Me.lbl_Gx.BackColor = System.Drawing.Color.PaleGreen
        Me.lbl_Gx.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Gx.Location = New System.Drawing.Point(129, 40)
        Me.lbl_Gx.Name = "lbl_Gx"
        Me.lbl_Gx.Size = New System.Drawing.Size(39, 21)
        Me.lbl_Gx.TabIndex = 3
        Me.lbl_Gx.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Centro connettori (G) "
        '
        'lbl_JP
        '
        Me.lbl_JP.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.lbl_JP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_JP.Location = New System.Drawing.Point(129, 12)
        Me.lbl_JP.Name = "lbl_JP"
        Me.lbl_JP.Size = New System.Drawing.Size(85, 21)
        Me.lbl_JP.TabIndex = 1
        Me.lbl_JP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Momento polare (JP)"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1075, 515)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(73, 33)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Assegna"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1075, 548)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(73, 32)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "Annulla"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.DimGray
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.Control
        Me.Label7.Location = New System.Drawing.Point(4, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(290, 20)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "File connettori"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView2
        '
        Me.ListView2.FullRowSelect = True
        Me.ListView2.Location = New System.Drawing.Point(4, 201)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(290, 153)
        Me.ListView2.TabIndex = 18
        Me.ListView2.UseCompatibleStateImageBehavior = False
        '
        'ListView3
        '
        Me.ListView3.FullRowSelect = True
        Me.ListView3.Location = New System.Drawing.Point(4, 22)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(290, 153)
        Me.ListView3.TabIndex = 22
        Me.ListView3.UseCompatibleStateImageBehavior = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.DimGray
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(290, 20)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Colonne connettori"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VP
        '
        Me.VP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VP.Cursor = System.Windows.Forms.Cursors.Default
        Me.VP.Location = New System.Drawing.Point(309, 0)
        Me.VP.Name = "VP"
        Me.VP.Size = New System.Drawing.Size(839, 508)
        Me.VP.TabIndex = 25
        Viewport1.ViewCubeIcon = ViewCubeIcon1
        Me.VP.Viewports.Add(Viewport1)
        '
        'Grafica_collegamenti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1149, 583)
        Me.Controls.Add(Me.Dati)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.VP)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListView3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Grafica_collegamenti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Grafica_collegamenti"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.bord_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bord_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_X, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.Dati.ResumeLayout(False)
        Me.Dati.PerformLayout()
        CType(Me.VP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chk_griglia As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents num_y As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_X As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents bord_Y As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents bord_X As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Dati As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_Gx As System.Windows.Forms.Label
    Friend WithEvents lbl_JP As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbl_Gy As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rdb_cancella As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_inserisci As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_naviga As System.Windows.Forms.RadioButton
    Friend WithEvents VP As Ixvalio.MyViewportLayout
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
