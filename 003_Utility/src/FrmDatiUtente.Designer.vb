<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmDatiUtente
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTA: la procedura che segue è stata richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDatiUtente))
        Me.Button22 = New System.Windows.Forms.Button()
        Me.lbl_loadDati = New System.Windows.Forms.Label()
        Me.txt_note = New System.Windows.Forms.TextBox()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.txt_operatore = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.txt_committente = New System.Windows.Forms.TextBox()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.DTP_data = New System.Windows.Forms.DateTimePicker()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.txt_elementoProgetto = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.txt_indirizzoProgetto = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.lbl_EMutente = New System.Windows.Forms.Label()
        Me.lbl_telutente = New System.Windows.Forms.Label()
        Me.lbl_indirizzoUtente = New System.Windows.Forms.Label()
        Me.lbl_utente = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.lbl_EM = New System.Windows.Forms.Label()
        Me.lbl_tel = New System.Windows.Forms.Label()
        Me.lbl_ut = New System.Windows.Forms.Label()
        Me.txt_NomeProgetto = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Button22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button22.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button22.Location = New System.Drawing.Point(465, 145)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(28, 43)
        Me.Button22.TabIndex = 66
        Me.Button22.Text = "..."
        Me.Button22.UseVisualStyleBackColor = False
        '
        'lbl_loadDati
        '
        Me.lbl_loadDati.BackColor = System.Drawing.Color.DarkSlateGray
        Me.lbl_loadDati.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lbl_loadDati.Location = New System.Drawing.Point(363, 145)
        Me.lbl_loadDati.Name = "lbl_loadDati"
        Me.lbl_loadDati.Size = New System.Drawing.Size(101, 43)
        Me.lbl_loadDati.TabIndex = 67
        Me.lbl_loadDati.Text = "Carica da altro file MyProject"
        Me.lbl_loadDati.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txt_note
        '
        Me.txt_note.Location = New System.Drawing.Point(169, 300)
        Me.txt_note.Name = "txt_note"
        Me.txt_note.Size = New System.Drawing.Size(324, 20)
        Me.txt_note.TabIndex = 48
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label166.Location = New System.Drawing.Point(13, 307)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(32, 14)
        Me.Label166.TabIndex = 65
        Me.Label166.Text = "Note:"
        '
        'txt_operatore
        '
        Me.txt_operatore.Location = New System.Drawing.Point(169, 275)
        Me.txt_operatore.Name = "txt_operatore"
        Me.txt_operatore.Size = New System.Drawing.Size(324, 20)
        Me.txt_operatore.TabIndex = 47
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label165.Location = New System.Drawing.Point(13, 281)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(62, 14)
        Me.Label165.TabIndex = 64
        Me.Label165.Text = "Redatto da:"
        '
        'txt_committente
        '
        Me.txt_committente.Location = New System.Drawing.Point(169, 225)
        Me.txt_committente.Name = "txt_committente"
        Me.txt_committente.Size = New System.Drawing.Size(324, 20)
        Me.txt_committente.TabIndex = 45
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label164.Location = New System.Drawing.Point(13, 229)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(68, 14)
        Me.Label164.TabIndex = 63
        Me.Label164.Text = "Committente:"
        '
        'DTP_data
        '
        Me.DTP_data.Location = New System.Drawing.Point(169, 169)
        Me.DTP_data.Name = "DTP_data"
        Me.DTP_data.Size = New System.Drawing.Size(188, 20)
        Me.DTP_data.TabIndex = 62
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label163.Location = New System.Drawing.Point(13, 175)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(32, 14)
        Me.Label163.TabIndex = 61
        Me.Label163.Text = "Data:"
        '
        'txt_elementoProgetto
        '
        Me.txt_elementoProgetto.Location = New System.Drawing.Point(169, 346)
        Me.txt_elementoProgetto.Name = "txt_elementoProgetto"
        Me.txt_elementoProgetto.Size = New System.Drawing.Size(324, 20)
        Me.txt_elementoProgetto.TabIndex = 49
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label114.Location = New System.Drawing.Point(13, 352)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(99, 14)
        Me.Label114.TabIndex = 60
        Me.Label114.Text = "Elemento calcolato:"
        '
        'txt_indirizzoProgetto
        '
        Me.txt_indirizzoProgetto.Location = New System.Drawing.Point(169, 250)
        Me.txt_indirizzoProgetto.Name = "txt_indirizzoProgetto"
        Me.txt_indirizzoProgetto.Size = New System.Drawing.Size(324, 20)
        Me.txt_indirizzoProgetto.TabIndex = 46
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label113.Location = New System.Drawing.Point(13, 255)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(93, 14)
        Me.Label113.TabIndex = 59
        Me.Label113.Text = "Indirizzo progetto:"
        '
        'lbl_EMutente
        '
        Me.lbl_EMutente.BackColor = System.Drawing.Color.Silver
        Me.lbl_EMutente.ForeColor = System.Drawing.Color.Black
        Me.lbl_EMutente.Location = New System.Drawing.Point(273, 108)
        Me.lbl_EMutente.Name = "lbl_EMutente"
        Me.lbl_EMutente.Size = New System.Drawing.Size(220, 20)
        Me.lbl_EMutente.TabIndex = 58
        '
        'lbl_telutente
        '
        Me.lbl_telutente.BackColor = System.Drawing.Color.Silver
        Me.lbl_telutente.ForeColor = System.Drawing.Color.Black
        Me.lbl_telutente.Location = New System.Drawing.Point(95, 108)
        Me.lbl_telutente.Name = "lbl_telutente"
        Me.lbl_telutente.Size = New System.Drawing.Size(124, 20)
        Me.lbl_telutente.TabIndex = 57
        '
        'lbl_indirizzoUtente
        '
        Me.lbl_indirizzoUtente.BackColor = System.Drawing.Color.Silver
        Me.lbl_indirizzoUtente.ForeColor = System.Drawing.Color.Black
        Me.lbl_indirizzoUtente.Location = New System.Drawing.Point(95, 70)
        Me.lbl_indirizzoUtente.Name = "lbl_indirizzoUtente"
        Me.lbl_indirizzoUtente.Size = New System.Drawing.Size(398, 20)
        Me.lbl_indirizzoUtente.TabIndex = 56
        '
        'lbl_utente
        '
        Me.lbl_utente.BackColor = System.Drawing.Color.Silver
        Me.lbl_utente.Font = New System.Drawing.Font("Maiandra GD", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_utente.ForeColor = System.Drawing.Color.Black
        Me.lbl_utente.Location = New System.Drawing.Point(95, 43)
        Me.lbl_utente.Name = "lbl_utente"
        Me.lbl_utente.Size = New System.Drawing.Size(398, 20)
        Me.lbl_utente.TabIndex = 55
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.White
        Me.Label112.Location = New System.Drawing.Point(12, 9)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(165, 20)
        Me.Label112.TabIndex = 54
        Me.Label112.Text = "Intestazione relazione"
        '
        'lbl_EM
        '
        Me.lbl_EM.AutoSize = True
        Me.lbl_EM.ForeColor = System.Drawing.Color.White
        Me.lbl_EM.Location = New System.Drawing.Point(234, 117)
        Me.lbl_EM.Name = "lbl_EM"
        Me.lbl_EM.Size = New System.Drawing.Size(33, 13)
        Me.lbl_EM.TabIndex = 53
        Me.lbl_EM.Text = "EMail"
        '
        'lbl_tel
        '
        Me.lbl_tel.AutoSize = True
        Me.lbl_tel.ForeColor = System.Drawing.Color.White
        Me.lbl_tel.Location = New System.Drawing.Point(13, 117)
        Me.lbl_tel.Name = "lbl_tel"
        Me.lbl_tel.Size = New System.Drawing.Size(49, 13)
        Me.lbl_tel.TabIndex = 52
        Me.lbl_tel.Text = "Telefono"
        '
        'lbl_ut
        '
        Me.lbl_ut.AutoSize = True
        Me.lbl_ut.ForeColor = System.Drawing.Color.White
        Me.lbl_ut.Location = New System.Drawing.Point(13, 50)
        Me.lbl_ut.Name = "lbl_ut"
        Me.lbl_ut.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ut.TabIndex = 51
        Me.lbl_ut.Text = "Utente:"
        '
        'txt_NomeProgetto
        '
        Me.txt_NomeProgetto.Location = New System.Drawing.Point(169, 200)
        Me.txt_NomeProgetto.Name = "txt_NomeProgetto"
        Me.txt_NomeProgetto.Size = New System.Drawing.Size(324, 20)
        Me.txt_NomeProgetto.TabIndex = 44
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label110.Location = New System.Drawing.Point(13, 203)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(80, 14)
        Me.Label110.TabIndex = 50
        Me.Label110.Text = "Nome progetto:"
        '
        'Button7
        '
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Location = New System.Drawing.Point(461, 9)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(32, 18)
        Me.Button7.TabIndex = 525
        Me.Button7.UseVisualStyleBackColor = True
        '
        'FrmDatiUtente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(514, 386)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.lbl_loadDati)
        Me.Controls.Add(Me.txt_note)
        Me.Controls.Add(Me.Label166)
        Me.Controls.Add(Me.txt_operatore)
        Me.Controls.Add(Me.Label165)
        Me.Controls.Add(Me.txt_committente)
        Me.Controls.Add(Me.Label164)
        Me.Controls.Add(Me.DTP_data)
        Me.Controls.Add(Me.Label163)
        Me.Controls.Add(Me.txt_elementoProgetto)
        Me.Controls.Add(Me.Label114)
        Me.Controls.Add(Me.txt_indirizzoProgetto)
        Me.Controls.Add(Me.Label113)
        Me.Controls.Add(Me.lbl_EMutente)
        Me.Controls.Add(Me.lbl_telutente)
        Me.Controls.Add(Me.lbl_indirizzoUtente)
        Me.Controls.Add(Me.lbl_utente)
        Me.Controls.Add(Me.Label112)
        Me.Controls.Add(Me.lbl_EM)
        Me.Controls.Add(Me.lbl_tel)
        Me.Controls.Add(Me.lbl_ut)
        Me.Controls.Add(Me.txt_NomeProgetto)
        Me.Controls.Add(Me.Label110)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmDatiUtente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DatiUtente"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents lbl_loadDati As System.Windows.Forms.Label
    Friend WithEvents txt_note As System.Windows.Forms.TextBox
    Friend WithEvents Label166 As System.Windows.Forms.Label
    Friend WithEvents txt_operatore As System.Windows.Forms.TextBox
    Friend WithEvents Label165 As System.Windows.Forms.Label
    Friend WithEvents txt_committente As System.Windows.Forms.TextBox
    Friend WithEvents Label164 As System.Windows.Forms.Label
    Friend WithEvents DTP_data As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label163 As System.Windows.Forms.Label
    Friend WithEvents txt_elementoProgetto As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents txt_indirizzoProgetto As System.Windows.Forms.TextBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents lbl_EMutente As System.Windows.Forms.Label
    Friend WithEvents lbl_telutente As System.Windows.Forms.Label
    Friend WithEvents lbl_indirizzoUtente As System.Windows.Forms.Label
    Friend WithEvents lbl_utente As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents lbl_EM As System.Windows.Forms.Label
    Friend WithEvents lbl_tel As System.Windows.Forms.Label
    Friend WithEvents lbl_ut As System.Windows.Forms.Label
    Friend WithEvents txt_NomeProgetto As System.Windows.Forms.TextBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
End Class
