<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Avvisi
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Avvisi))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_noMinDB = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_noMaxCombin = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lbl_noTotCon = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_noComb = New System.Windows.Forms.Label()
        Me.nud_noMaxConn = New System.Windows.Forms.NumericUpDown()
        Me.nud_noMinConn = New System.Windows.Forms.NumericUpDown()
        CType(Me.nud_noMaxConn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud_noMinConn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.GhostWhite
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(675, 63)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(245, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "No. minimo della sequenza impostato su database "
        '
        'lbl_noMinDB
        '
        Me.lbl_noMinDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl_noMinDB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_noMinDB.Location = New System.Drawing.Point(273, 107)
        Me.lbl_noMinDB.Name = "lbl_noMinDB"
        Me.lbl_noMinDB.Size = New System.Drawing.Size(60, 21)
        Me.lbl_noMinDB.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(368, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(239, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Nuovo numero minimo connettori nella sequenza "
        '
        'lbl_noMaxCombin
        '
        Me.lbl_noMaxCombin.BackColor = System.Drawing.Color.Olive
        Me.lbl_noMaxCombin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_noMaxCombin.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_noMaxCombin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbl_noMaxCombin.Location = New System.Drawing.Point(273, 140)
        Me.lbl_noMaxCombin.Name = "lbl_noMaxCombin"
        Me.lbl_noMaxCombin.Size = New System.Drawing.Size(60, 35)
        Me.lbl_noMaxCombin.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(213, 34)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "No. delle sequenze da generare e verificare con questi parametri"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(456, 174)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(231, 44)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Calcola"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(381, 174)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(69, 44)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Annulla"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lbl_noTotCon
        '
        Me.lbl_noTotCon.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl_noTotCon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_noTotCon.Location = New System.Drawing.Point(273, 82)
        Me.lbl_noTotCon.Name = "lbl_noTotCon"
        Me.lbl_noTotCon.Size = New System.Drawing.Size(60, 21)
        Me.lbl_noTotCon.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(189, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Numero connettori sul lato selezionato "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(368, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(247, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Nuovo numero massimo connettori nella sequenza "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(368, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(141, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Nuovo numero combinazioni"
        '
        'lbl_noComb
        '
        Me.lbl_noComb.BackColor = System.Drawing.Color.Red
        Me.lbl_noComb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_noComb.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_noComb.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbl_noComb.Location = New System.Drawing.Point(623, 132)
        Me.lbl_noComb.Name = "lbl_noComb"
        Me.lbl_noComb.Size = New System.Drawing.Size(60, 21)
        Me.lbl_noComb.TabIndex = 15
        '
        'nud_noMaxConn
        '
        Me.nud_noMaxConn.Location = New System.Drawing.Point(623, 106)
        Me.nud_noMaxConn.Name = "nud_noMaxConn"
        Me.nud_noMaxConn.Size = New System.Drawing.Size(64, 20)
        Me.nud_noMaxConn.TabIndex = 16
        '
        'nud_noMinConn
        '
        Me.nud_noMinConn.Location = New System.Drawing.Point(623, 79)
        Me.nud_noMinConn.Name = "nud_noMinConn"
        Me.nud_noMinConn.Size = New System.Drawing.Size(64, 20)
        Me.nud_noMinConn.TabIndex = 17
        '
        'Avvisi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 230)
        Me.Controls.Add(Me.nud_noMinConn)
        Me.Controls.Add(Me.nud_noMaxConn)
        Me.Controls.Add(Me.lbl_noComb)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbl_noTotCon)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lbl_noMaxCombin)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_noMinDB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Avvisi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Avvisi"
        CType(Me.nud_noMaxConn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nud_noMinConn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_noMinDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_noMaxCombin As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lbl_noTotCon As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_noComb As System.Windows.Forms.Label
    Friend WithEvents nud_noMaxConn As System.Windows.Forms.NumericUpDown
    Friend WithEvents nud_noMinConn As System.Windows.Forms.NumericUpDown
End Class
