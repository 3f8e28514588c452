<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSollecitazioni
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSollecitazioni))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.soll = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.lbl_nome = New System.Windows.Forms.Label()
        Me.Label283 = New System.Windows.Forms.Label()
        Me.Label282 = New System.Windows.Forms.Label()
        Me.Label281 = New System.Windows.Forms.Label()
        Me.Label280 = New System.Windows.Forms.Label()
        Me.Label277 = New System.Windows.Forms.Label()
        Me.lbl_classV = New System.Windows.Forms.Label()
        Me.lbl_sezV = New System.Windows.Forms.Label()
        Me.lbl_coordV = New System.Windows.Forms.Label()
        Me.lbl_puntoV = New System.Windows.Forms.Label()
        Me.Label279 = New System.Windows.Forms.Label()
        Me.Label278 = New System.Windows.Forms.Label()
        Me.Label276 = New System.Windows.Forms.Label()
        Me.Label275 = New System.Windows.Forms.Label()
        Me.Label274 = New System.Windows.Forms.Label()
        Me.Pbx_T = New System.Windows.Forms.PictureBox()
        Me.Pbx_M = New System.Windows.Forms.PictureBox()
        Me.Pbx_N = New System.Windows.Forms.PictureBox()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.TabControl1.SuspendLayout()
        Me.soll.SuspendLayout()
        CType(Me.Pbx_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pbx_M, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pbx_N, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.soll)
        Me.TabControl1.Location = New System.Drawing.Point(2, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1005, 587)
        Me.TabControl1.TabIndex = 19
        '
        'soll
        '
        Me.soll.Controls.Add(Me.Label1)
        Me.soll.Controls.Add(Me.Button11)
        Me.soll.Controls.Add(Me.lbl_nome)
        Me.soll.Controls.Add(Me.Label283)
        Me.soll.Controls.Add(Me.Label282)
        Me.soll.Controls.Add(Me.Label281)
        Me.soll.Controls.Add(Me.Label280)
        Me.soll.Controls.Add(Me.Label277)
        Me.soll.Controls.Add(Me.lbl_classV)
        Me.soll.Controls.Add(Me.lbl_sezV)
        Me.soll.Controls.Add(Me.lbl_coordV)
        Me.soll.Controls.Add(Me.lbl_puntoV)
        Me.soll.Controls.Add(Me.Label279)
        Me.soll.Controls.Add(Me.Label278)
        Me.soll.Controls.Add(Me.Label276)
        Me.soll.Controls.Add(Me.Label275)
        Me.soll.Controls.Add(Me.Label274)
        Me.soll.Controls.Add(Me.Pbx_T)
        Me.soll.Controls.Add(Me.Pbx_M)
        Me.soll.Controls.Add(Me.Pbx_N)
        Me.soll.Controls.Add(Me.ListView2)
        Me.soll.Location = New System.Drawing.Point(4, 22)
        Me.soll.Name = "soll"
        Me.soll.Padding = New System.Windows.Forms.Padding(3)
        Me.soll.Size = New System.Drawing.Size(997, 561)
        Me.soll.TabIndex = 5
        Me.soll.Text = "Sollecitazioni"
        Me.soll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 233)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(761, 91)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Selezionare le combinazioni da sottoporre a verifica. "
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(773, 233)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(216, 91)
        Me.Button11.TabIndex = 21
        Me.Button11.Text = "Assegna sollecitazioni"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'lbl_nome
        '
        Me.lbl_nome.BackColor = System.Drawing.Color.Moccasin
        Me.lbl_nome.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_nome.Location = New System.Drawing.Point(179, 13)
        Me.lbl_nome.Name = "lbl_nome"
        Me.lbl_nome.Size = New System.Drawing.Size(151, 22)
        Me.lbl_nome.TabIndex = 20
        '
        'Label283
        '
        Me.Label283.AutoSize = True
        Me.Label283.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label283.Location = New System.Drawing.Point(670, 335)
        Me.Label283.Name = "Label283"
        Me.Label283.Size = New System.Drawing.Size(41, 26)
        Me.Label283.TabIndex = 18
        Me.Label283.Text = "(T)"
        '
        'Label282
        '
        Me.Label282.AutoSize = True
        Me.Label282.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label282.Location = New System.Drawing.Point(342, 335)
        Me.Label282.Name = "Label282"
        Me.Label282.Size = New System.Drawing.Size(47, 26)
        Me.Label282.TabIndex = 17
        Me.Label282.Text = "(M)"
        '
        'Label281
        '
        Me.Label281.AutoSize = True
        Me.Label281.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label281.Location = New System.Drawing.Point(10, 335)
        Me.Label281.Name = "Label281"
        Me.Label281.Size = New System.Drawing.Size(45, 26)
        Me.Label281.TabIndex = 16
        Me.Label281.Text = "(N)"
        '
        'Label280
        '
        Me.Label280.AutoSize = True
        Me.Label280.Location = New System.Drawing.Point(571, 51)
        Me.Label280.Name = "Label280"
        Me.Label280.Size = New System.Drawing.Size(23, 13)
        Me.Label280.TabIndex = 15
        Me.Label280.Text = "mm"
        '
        'Label277
        '
        Me.Label277.AutoSize = True
        Me.Label277.Location = New System.Drawing.Point(294, 53)
        Me.Label277.Name = "Label277"
        Me.Label277.Size = New System.Drawing.Size(23, 13)
        Me.Label277.TabIndex = 14
        Me.Label277.Text = "mm"
        '
        'lbl_classV
        '
        Me.lbl_classV.BackColor = System.Drawing.Color.Moccasin
        Me.lbl_classV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_classV.Location = New System.Drawing.Point(700, 44)
        Me.lbl_classV.Name = "lbl_classV"
        Me.lbl_classV.Size = New System.Drawing.Size(151, 22)
        Me.lbl_classV.TabIndex = 13
        '
        'lbl_sezV
        '
        Me.lbl_sezV.BackColor = System.Drawing.Color.Moccasin
        Me.lbl_sezV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_sezV.Location = New System.Drawing.Point(405, 43)
        Me.lbl_sezV.Name = "lbl_sezV"
        Me.lbl_sezV.Size = New System.Drawing.Size(151, 22)
        Me.lbl_sezV.TabIndex = 12
        '
        'lbl_coordV
        '
        Me.lbl_coordV.BackColor = System.Drawing.Color.Moccasin
        Me.lbl_coordV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_coordV.Location = New System.Drawing.Point(207, 44)
        Me.lbl_coordV.Name = "lbl_coordV"
        Me.lbl_coordV.Size = New System.Drawing.Size(81, 22)
        Me.lbl_coordV.TabIndex = 11
        '
        'lbl_puntoV
        '
        Me.lbl_puntoV.BackColor = System.Drawing.Color.Moccasin
        Me.lbl_puntoV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_puntoV.Location = New System.Drawing.Point(59, 44)
        Me.lbl_puntoV.Name = "lbl_puntoV"
        Me.lbl_puntoV.Size = New System.Drawing.Size(52, 22)
        Me.lbl_puntoV.TabIndex = 10
        '
        'Label279
        '
        Me.Label279.AutoSize = True
        Me.Label279.Location = New System.Drawing.Point(141, 52)
        Me.Label279.Name = "Label279"
        Me.Label279.Size = New System.Drawing.Size(60, 13)
        Me.Label279.TabIndex = 9
        Me.Label279.Text = "coordinate:"
        '
        'Label278
        '
        Me.Label278.AutoSize = True
        Me.Label278.Location = New System.Drawing.Point(6, 52)
        Me.Label278.Name = "Label278"
        Me.Label278.Size = New System.Drawing.Size(38, 13)
        Me.Label278.TabIndex = 8
        Me.Label278.Text = "Punto:"
        '
        'Label276
        '
        Me.Label276.AutoSize = True
        Me.Label276.Location = New System.Drawing.Point(631, 51)
        Me.Label276.Name = "Label276"
        Me.Label276.Size = New System.Drawing.Size(69, 13)
        Me.Label276.TabIndex = 6
        Me.Label276.Text = "classe legno:"
        '
        'Label275
        '
        Me.Label275.AutoSize = True
        Me.Label275.Location = New System.Drawing.Point(351, 51)
        Me.Label275.Name = "Label275"
        Me.Label275.Size = New System.Drawing.Size(48, 13)
        Me.Label275.TabIndex = 5
        Me.Label275.Text = "Sezione:"
        '
        'Label274
        '
        Me.Label274.AutoSize = True
        Me.Label274.Location = New System.Drawing.Point(6, 15)
        Me.Label274.Name = "Label274"
        Me.Label274.Size = New System.Drawing.Size(163, 13)
        Me.Label274.TabIndex = 4
        Me.Label274.Text = "Nome elemento (in Melmeno 2009):"
        '
        'Pbx_T
        '
        Me.Pbx_T.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pbx_T.Location = New System.Drawing.Point(665, 329)
        Me.Pbx_T.Name = "Pbx_T"
        Me.Pbx_T.Size = New System.Drawing.Size(325, 226)
        Me.Pbx_T.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pbx_T.TabIndex = 3
        Me.Pbx_T.TabStop = False
        '
        'Pbx_M
        '
        Me.Pbx_M.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pbx_M.Location = New System.Drawing.Point(335, 329)
        Me.Pbx_M.Name = "Pbx_M"
        Me.Pbx_M.Size = New System.Drawing.Size(325, 226)
        Me.Pbx_M.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pbx_M.TabIndex = 2
        Me.Pbx_M.TabStop = False
        '
        'Pbx_N
        '
        Me.Pbx_N.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pbx_N.Location = New System.Drawing.Point(5, 329)
        Me.Pbx_N.Name = "Pbx_N"
        Me.Pbx_N.Size = New System.Drawing.Size(325, 226)
        Me.Pbx_N.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pbx_N.TabIndex = 1
        Me.Pbx_N.TabStop = False
        '
        'ListView2
        '
        Me.ListView2.CheckBoxes = True
        Me.ListView2.Location = New System.Drawing.Point(5, 69)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(985, 157)
        Me.ListView2.TabIndex = 0
        Me.ListView2.UseCompatibleStateImageBehavior = False
        '
        'FormSollecitazioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 588)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormSollecitazioni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormSollecitazioni"
        Me.TabControl1.ResumeLayout(False)
        Me.soll.ResumeLayout(False)
        Me.soll.PerformLayout()
        CType(Me.Pbx_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pbx_M, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pbx_N, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents soll As System.Windows.Forms.TabPage
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents lbl_nome As System.Windows.Forms.Label
    Friend WithEvents Label283 As System.Windows.Forms.Label
    Friend WithEvents Label282 As System.Windows.Forms.Label
    Friend WithEvents Label281 As System.Windows.Forms.Label
    Friend WithEvents Label280 As System.Windows.Forms.Label
    Friend WithEvents Label277 As System.Windows.Forms.Label
    Friend WithEvents lbl_classV As System.Windows.Forms.Label
    Friend WithEvents lbl_sezV As System.Windows.Forms.Label
    Friend WithEvents lbl_coordV As System.Windows.Forms.Label
    Friend WithEvents lbl_puntoV As System.Windows.Forms.Label
    Friend WithEvents Label279 As System.Windows.Forms.Label
    Friend WithEvents Label278 As System.Windows.Forms.Label
    Friend WithEvents Label276 As System.Windows.Forms.Label
    Friend WithEvents Label275 As System.Windows.Forms.Label
    Friend WithEvents Label274 As System.Windows.Forms.Label
    Friend WithEvents Pbx_T As System.Windows.Forms.PictureBox
    Friend WithEvents Pbx_M As System.Windows.Forms.PictureBox
    Friend WithEvents Pbx_N As System.Windows.Forms.PictureBox
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
