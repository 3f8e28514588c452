<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_stampa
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
    'Non modificarla mediante l'editor del codice sorgente.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_stampa))
        Me.pnl_salva = New System.Windows.Forms.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.pnl_stampa = New System.Windows.Forms.Panel()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.cmb_intestazioni = New System.Windows.Forms.ComboBox()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.Label320 = New System.Windows.Forms.Label()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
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
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pnl_salva.SuspendLayout()
        Me.pnl_stampa.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_salva
        '
        Me.pnl_salva.Controls.Add(Me.Button12)
        Me.pnl_salva.Controls.Add(Me.Button9)
        Me.pnl_salva.Location = New System.Drawing.Point(4, 323)
        Me.pnl_salva.Name = "pnl_salva"
        Me.pnl_salva.Size = New System.Drawing.Size(524, 74)
        Me.pnl_salva.TabIndex = 393
        Me.pnl_salva.Visible = False
        '
        'Button12
        '
        Me.Button12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Button12.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Location = New System.Drawing.Point(458, 6)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(60, 63)
        Me.Button12.TabIndex = 75
        Me.Button12.Text = "Annulla"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Button9.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button9.Location = New System.Drawing.Point(345, 6)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(107, 63)
        Me.Button9.TabIndex = 74
        Me.Button9.Text = "salva calcolo"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.UseVisualStyleBackColor = False
        '
        'pnl_stampa
        '
        Me.pnl_stampa.Controls.Add(Me.CheckBox3)
        Me.pnl_stampa.Controls.Add(Me.Button1)
        Me.pnl_stampa.Controls.Add(Me.CheckBox1)
        Me.pnl_stampa.Controls.Add(Me.CheckBox2)
        Me.pnl_stampa.Controls.Add(Me.Button7)
        Me.pnl_stampa.Controls.Add(Me.Button4)
        Me.pnl_stampa.Location = New System.Drawing.Point(4, 405)
        Me.pnl_stampa.Name = "pnl_stampa"
        Me.pnl_stampa.Size = New System.Drawing.Size(524, 74)
        Me.pnl_stampa.TabIndex = 392
        Me.pnl_stampa.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(14, 31)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(178, 17)
        Me.CheckBox3.TabIndex = 76
        Me.CheckBox3.Text = "escludi nota controllo progettista"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = My.Resources.Resources.salva1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(345, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 63)
        Me.Button1.TabIndex = 75
        Me.Button1.Text = "Salva in jpg"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(14, 9)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(174, 17)
        Me.CheckBox1.TabIndex = 64
        Me.CheckBox1.Text = "esclude intestazione da stampa"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(14, 52)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(167, 17)
        Me.CheckBox2.TabIndex = 72
        Me.CheckBox2.Text = "aggiungi 3D in coda a stampa"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button7.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Location = New System.Drawing.Point(458, 5)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 64)
        Me.Button7.TabIndex = 74
        Me.Button7.Text = "Annulla"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Image = My.Resources.Resources.Stampa
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(237, 5)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 64)
        Me.Button4.TabIndex = 73
        Me.Button4.Text = "lancia stampa"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel6.Controls.Add(Me.Label186)
        Me.Panel6.Controls.Add(Me.cmb_intestazioni)
        Me.Panel6.Location = New System.Drawing.Point(4, 256)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(530, 39)
        Me.Panel6.TabIndex = 391
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label186.ForeColor = System.Drawing.Color.Black
        Me.Label186.Location = New System.Drawing.Point(3, 12)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(95, 14)
        Me.Label186.TabIndex = 76
        Me.Label186.Text = "Ultime intestazioni:"
        '
        'cmb_intestazioni
        '
        Me.cmb_intestazioni.FormattingEnabled = True
        Me.cmb_intestazioni.Location = New System.Drawing.Point(131, 9)
        Me.cmb_intestazioni.Name = "cmb_intestazioni"
        Me.cmb_intestazioni.Size = New System.Drawing.Size(393, 21)
        Me.cmb_intestazioni.TabIndex = 75
        '
        'Label197
        '
        Me.Label197.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label197.Location = New System.Drawing.Point(134, 312)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(390, 1)
        Me.Label197.TabIndex = 390
        '
        'Label320
        '
        Me.Label320.AutoSize = True
        Me.Label320.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label320.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label320.Location = New System.Drawing.Point(9, 302)
        Me.Label320.Name = "Label320"
        Me.Label320.Size = New System.Drawing.Size(114, 18)
        Me.Label320.TabIndex = 389
        Me.Label320.Text = "Opzioni e lancio" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label193
        '
        Me.Label193.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label193.Location = New System.Drawing.Point(164, 112)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(362, 1)
        Me.Label193.TabIndex = 388
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label196.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label196.Location = New System.Drawing.Point(7, 102)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(151, 18)
        Me.Label196.TabIndex = 387
        Me.Label196.Text = "Intestazione relazione"
        '
        'Label192
        '
        Me.Label192.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label192.Location = New System.Drawing.Point(105, 17)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(420, 1)
        Me.Label192.TabIndex = 386
        '
        'txt_note
        '
        Me.txt_note.ForeColor = System.Drawing.Color.Black
        Me.txt_note.Location = New System.Drawing.Point(134, 211)
        Me.txt_note.Name = "txt_note"
        Me.txt_note.Size = New System.Drawing.Size(394, 20)
        Me.txt_note.TabIndex = 369
        '
        'Label302
        '
        Me.Label302.AutoSize = True
        Me.Label302.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label302.ForeColor = System.Drawing.Color.Black
        Me.Label302.Location = New System.Drawing.Point(9, 218)
        Me.Label302.Name = "Label302"
        Me.Label302.Size = New System.Drawing.Size(32, 14)
        Me.Label302.TabIndex = 385
        Me.Label302.Text = "Note:"
        '
        'txt_operatore
        '
        Me.txt_operatore.ForeColor = System.Drawing.Color.Black
        Me.txt_operatore.Location = New System.Drawing.Point(134, 189)
        Me.txt_operatore.Name = "txt_operatore"
        Me.txt_operatore.Size = New System.Drawing.Size(200, 20)
        Me.txt_operatore.TabIndex = 368
        '
        'Label333
        '
        Me.Label333.AutoSize = True
        Me.Label333.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label333.ForeColor = System.Drawing.Color.Black
        Me.Label333.Location = New System.Drawing.Point(10, 195)
        Me.Label333.Name = "Label333"
        Me.Label333.Size = New System.Drawing.Size(62, 14)
        Me.Label333.TabIndex = 384
        Me.Label333.Text = "Redatto da:"
        '
        'txt_committente
        '
        Me.txt_committente.ForeColor = System.Drawing.Color.Black
        Me.txt_committente.Location = New System.Drawing.Point(134, 145)
        Me.txt_committente.Name = "txt_committente"
        Me.txt_committente.Size = New System.Drawing.Size(394, 20)
        Me.txt_committente.TabIndex = 366
        '
        'Label346
        '
        Me.Label346.AutoSize = True
        Me.Label346.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label346.ForeColor = System.Drawing.Color.Black
        Me.Label346.Location = New System.Drawing.Point(10, 149)
        Me.Label346.Name = "Label346"
        Me.Label346.Size = New System.Drawing.Size(68, 14)
        Me.Label346.TabIndex = 383
        Me.Label346.Text = "Committente:"
        '
        'DTP_data
        '
        Me.DTP_data.Location = New System.Drawing.Point(340, 189)
        Me.DTP_data.Name = "DTP_data"
        Me.DTP_data.Size = New System.Drawing.Size(188, 20)
        Me.DTP_data.TabIndex = 382
        '
        'txt_elementoProgetto
        '
        Me.txt_elementoProgetto.ForeColor = System.Drawing.Color.Black
        Me.txt_elementoProgetto.Location = New System.Drawing.Point(134, 233)
        Me.txt_elementoProgetto.Name = "txt_elementoProgetto"
        Me.txt_elementoProgetto.Size = New System.Drawing.Size(394, 20)
        Me.txt_elementoProgetto.TabIndex = 370
        '
        'Label348
        '
        Me.Label348.AutoSize = True
        Me.Label348.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label348.ForeColor = System.Drawing.Color.Black
        Me.Label348.Location = New System.Drawing.Point(10, 239)
        Me.Label348.Name = "Label348"
        Me.Label348.Size = New System.Drawing.Size(99, 14)
        Me.Label348.TabIndex = 381
        Me.Label348.Text = "Elemento calcolato:"
        '
        'txt_indirizzoProgetto
        '
        Me.txt_indirizzoProgetto.ForeColor = System.Drawing.Color.Black
        Me.txt_indirizzoProgetto.Location = New System.Drawing.Point(134, 167)
        Me.txt_indirizzoProgetto.Name = "txt_indirizzoProgetto"
        Me.txt_indirizzoProgetto.Size = New System.Drawing.Size(394, 20)
        Me.txt_indirizzoProgetto.TabIndex = 367
        '
        'Label349
        '
        Me.Label349.AutoSize = True
        Me.Label349.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label349.ForeColor = System.Drawing.Color.Black
        Me.Label349.Location = New System.Drawing.Point(10, 172)
        Me.Label349.Name = "Label349"
        Me.Label349.Size = New System.Drawing.Size(93, 14)
        Me.Label349.TabIndex = 380
        Me.Label349.Text = "Indirizzo progetto:"
        '
        'lbl_EMutente
        '
        Me.lbl_EMutente.BackColor = System.Drawing.Color.Silver
        Me.lbl_EMutente.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_EMutente.ForeColor = System.Drawing.Color.Black
        Me.lbl_EMutente.Location = New System.Drawing.Point(279, 79)
        Me.lbl_EMutente.Name = "lbl_EMutente"
        Me.lbl_EMutente.Size = New System.Drawing.Size(246, 20)
        Me.lbl_EMutente.TabIndex = 379
        '
        'lbl_telutente
        '
        Me.lbl_telutente.BackColor = System.Drawing.Color.Silver
        Me.lbl_telutente.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_telutente.ForeColor = System.Drawing.Color.Black
        Me.lbl_telutente.Location = New System.Drawing.Point(121, 79)
        Me.lbl_telutente.Name = "lbl_telutente"
        Me.lbl_telutente.Size = New System.Drawing.Size(100, 20)
        Me.lbl_telutente.TabIndex = 378
        '
        'lbl_indirizzoUtente
        '
        Me.lbl_indirizzoUtente.BackColor = System.Drawing.Color.Silver
        Me.lbl_indirizzoUtente.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_indirizzoUtente.ForeColor = System.Drawing.Color.Black
        Me.lbl_indirizzoUtente.Location = New System.Drawing.Point(121, 53)
        Me.lbl_indirizzoUtente.Name = "lbl_indirizzoUtente"
        Me.lbl_indirizzoUtente.Size = New System.Drawing.Size(404, 20)
        Me.lbl_indirizzoUtente.TabIndex = 377
        '
        'lbl_utente
        '
        Me.lbl_utente.BackColor = System.Drawing.Color.Silver
        Me.lbl_utente.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_utente.ForeColor = System.Drawing.Color.Black
        Me.lbl_utente.Location = New System.Drawing.Point(121, 31)
        Me.lbl_utente.Name = "lbl_utente"
        Me.lbl_utente.Size = New System.Drawing.Size(404, 20)
        Me.lbl_utente.TabIndex = 376
        '
        'Label350
        '
        Me.Label350.AutoSize = True
        Me.Label350.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label350.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label350.Location = New System.Drawing.Point(8, 7)
        Me.Label350.Name = "Label350"
        Me.Label350.Size = New System.Drawing.Size(78, 18)
        Me.Label350.TabIndex = 375
        Me.Label350.Text = "Dati utente"
        '
        'lbl_EM
        '
        Me.lbl_EM.AutoSize = True
        Me.lbl_EM.ForeColor = System.Drawing.Color.Black
        Me.lbl_EM.Location = New System.Drawing.Point(240, 86)
        Me.lbl_EM.Name = "lbl_EM"
        Me.lbl_EM.Size = New System.Drawing.Size(33, 13)
        Me.lbl_EM.TabIndex = 374
        Me.lbl_EM.Text = "EMail"
        '
        'lbl_tel
        '
        Me.lbl_tel.AutoSize = True
        Me.lbl_tel.ForeColor = System.Drawing.Color.Black
        Me.lbl_tel.Location = New System.Drawing.Point(9, 83)
        Me.lbl_tel.Name = "lbl_tel"
        Me.lbl_tel.Size = New System.Drawing.Size(49, 13)
        Me.lbl_tel.TabIndex = 373
        Me.lbl_tel.Text = "Telefono"
        '
        'lbl_ut
        '
        Me.lbl_ut.AutoSize = True
        Me.lbl_ut.ForeColor = System.Drawing.Color.Black
        Me.lbl_ut.Location = New System.Drawing.Point(9, 36)
        Me.lbl_ut.Name = "lbl_ut"
        Me.lbl_ut.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ut.TabIndex = 372
        Me.lbl_ut.Text = "Utente:"
        '
        'txt_NomeProgetto
        '
        Me.txt_NomeProgetto.ForeColor = System.Drawing.Color.Black
        Me.txt_NomeProgetto.Location = New System.Drawing.Point(134, 123)
        Me.txt_NomeProgetto.Name = "txt_NomeProgetto"
        Me.txt_NomeProgetto.Size = New System.Drawing.Size(394, 20)
        Me.txt_NomeProgetto.TabIndex = 365
        '
        'Label351
        '
        Me.Label351.AutoSize = True
        Me.Label351.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label351.ForeColor = System.Drawing.Color.Black
        Me.Label351.Location = New System.Drawing.Point(10, 126)
        Me.Label351.Name = "Label351"
        Me.Label351.Size = New System.Drawing.Size(80, 14)
        Me.Label351.TabIndex = 371
        Me.Label351.Text = "Nome progetto:"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Frm_stampa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 507)
        Me.Controls.Add(Me.pnl_salva)
        Me.Controls.Add(Me.pnl_stampa)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Label197)
        Me.Controls.Add(Me.Label320)
        Me.Controls.Add(Me.Label193)
        Me.Controls.Add(Me.Label196)
        Me.Controls.Add(Me.Label192)
        Me.Controls.Add(Me.txt_note)
        Me.Controls.Add(Me.Label302)
        Me.Controls.Add(Me.txt_operatore)
        Me.Controls.Add(Me.Label333)
        Me.Controls.Add(Me.txt_committente)
        Me.Controls.Add(Me.Label346)
        Me.Controls.Add(Me.DTP_data)
        Me.Controls.Add(Me.txt_elementoProgetto)
        Me.Controls.Add(Me.Label348)
        Me.Controls.Add(Me.txt_indirizzoProgetto)
        Me.Controls.Add(Me.Label349)
        Me.Controls.Add(Me.lbl_EMutente)
        Me.Controls.Add(Me.lbl_telutente)
        Me.Controls.Add(Me.lbl_indirizzoUtente)
        Me.Controls.Add(Me.lbl_utente)
        Me.Controls.Add(Me.Label350)
        Me.Controls.Add(Me.lbl_EM)
        Me.Controls.Add(Me.lbl_tel)
        Me.Controls.Add(Me.lbl_ut)
        Me.Controls.Add(Me.txt_NomeProgetto)
        Me.Controls.Add(Me.Label351)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_stampa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Frm_stampa"
        Me.pnl_salva.ResumeLayout(False)
        Me.pnl_stampa.ResumeLayout(False)
        Me.pnl_stampa.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_salva As System.Windows.Forms.Panel
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents pnl_stampa As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label186 As System.Windows.Forms.Label
    Friend WithEvents cmb_intestazioni As System.Windows.Forms.ComboBox
    Friend WithEvents Label197 As System.Windows.Forms.Label
    Friend WithEvents Label320 As System.Windows.Forms.Label
    Friend WithEvents Label193 As System.Windows.Forms.Label
    Friend WithEvents Label196 As System.Windows.Forms.Label
    Friend WithEvents Label192 As System.Windows.Forms.Label
    Friend WithEvents txt_note As System.Windows.Forms.TextBox
    Friend WithEvents Label302 As System.Windows.Forms.Label
    Friend WithEvents txt_operatore As System.Windows.Forms.TextBox
    Friend WithEvents Label333 As System.Windows.Forms.Label
    Friend WithEvents txt_committente As System.Windows.Forms.TextBox
    Friend WithEvents Label346 As System.Windows.Forms.Label
    Friend WithEvents DTP_data As System.Windows.Forms.DateTimePicker
    Friend WithEvents txt_elementoProgetto As System.Windows.Forms.TextBox
    Friend WithEvents Label348 As System.Windows.Forms.Label
    Friend WithEvents txt_indirizzoProgetto As System.Windows.Forms.TextBox
    Friend WithEvents Label349 As System.Windows.Forms.Label
    Friend WithEvents lbl_EMutente As System.Windows.Forms.Label
    Friend WithEvents lbl_telutente As System.Windows.Forms.Label
    Friend WithEvents lbl_indirizzoUtente As System.Windows.Forms.Label
    Friend WithEvents lbl_utente As System.Windows.Forms.Label
    Friend WithEvents Label350 As System.Windows.Forms.Label
    Friend WithEvents lbl_EM As System.Windows.Forms.Label
    Friend WithEvents lbl_tel As System.Windows.Forms.Label
    Friend WithEvents lbl_ut As System.Windows.Forms.Label
    Friend WithEvents txt_NomeProgetto As System.Windows.Forms.TextBox
    Friend WithEvents Label351 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
End Class
