<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutJoint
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_nome = New System.Windows.Forms.Label()
        Me.lbl_versione = New System.Windows.Forms.Label()
        Me.lbl_utente = New System.Windows.Forms.Label()
        Me.lbl_indirizzo = New System.Windows.Forms.Label()
        Me.lbl_telefono = New System.Windows.Forms.Label()
        Me.lbl_email = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_codice = New System.Windows.Forms.TextBox()
        Me.btn_attiva = New System.Windows.Forms.Button()
        Me.lbl_licenza = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_annulla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_nome
        '
        Me.lbl_nome.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_nome.Location = New System.Drawing.Point(12, 9)
        Me.lbl_nome.Name = "lbl_nome"
        Me.lbl_nome.Size = New System.Drawing.Size(360, 26)
        Me.lbl_nome.Text = "Melmeno joint"
        '
        'lbl_versione
        '
        Me.lbl_versione.Location = New System.Drawing.Point(12, 38)
        Me.lbl_versione.Name = "lbl_versione"
        Me.lbl_versione.Size = New System.Drawing.Size(360, 18)
        '
        'lbl_utente
        '
        Me.lbl_utente.Location = New System.Drawing.Point(12, 66)
        Me.lbl_utente.Name = "lbl_utente"
        Me.lbl_utente.Size = New System.Drawing.Size(360, 18)
        '
        'lbl_indirizzo
        '
        Me.lbl_indirizzo.Location = New System.Drawing.Point(12, 86)
        Me.lbl_indirizzo.Name = "lbl_indirizzo"
        Me.lbl_indirizzo.Size = New System.Drawing.Size(360, 18)
        '
        'lbl_telefono
        '
        Me.lbl_telefono.Location = New System.Drawing.Point(12, 106)
        Me.lbl_telefono.Name = "lbl_telefono"
        Me.lbl_telefono.Size = New System.Drawing.Size(360, 18)
        '
        'lbl_email
        '
        Me.lbl_email.Location = New System.Drawing.Point(12, 126)
        Me.lbl_email.Name = "lbl_email"
        Me.lbl_email.Size = New System.Drawing.Size(360, 18)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 158)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 18)
        Me.Label1.Text = "Codice attivazione"
        '
        'txt_codice
        '
        Me.txt_codice.Location = New System.Drawing.Point(125, 155)
        Me.txt_codice.Name = "txt_codice"
        Me.txt_codice.Size = New System.Drawing.Size(170, 20)
        '
        'btn_attiva
        '
        Me.btn_attiva.Location = New System.Drawing.Point(300, 153)
        Me.btn_attiva.Name = "btn_attiva"
        Me.btn_attiva.Size = New System.Drawing.Size(72, 23)
        Me.btn_attiva.Text = "Attiva"
        '
        'lbl_licenza
        '
        Me.lbl_licenza.Location = New System.Drawing.Point(12, 184)
        Me.lbl_licenza.Name = "lbl_licenza"
        Me.lbl_licenza.Size = New System.Drawing.Size(360, 18)
        Me.lbl_licenza.Text = "Licenza non attivata"
        '
        'btn_OK
        '
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(216, 215)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.Text = "OK"
        '
        'btn_annulla
        '
        Me.btn_annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_annulla.Location = New System.Drawing.Point(297, 215)
        Me.btn_annulla.Name = "btn_annulla"
        Me.btn_annulla.Size = New System.Drawing.Size(75, 23)
        Me.btn_annulla.Text = "Annulla"
        '
        'AboutJoint
        '
        Me.AcceptButton = Me.btn_OK
        Me.CancelButton = Me.btn_annulla
        Me.ClientSize = New System.Drawing.Size(384, 250)
        Me.Controls.Add(Me.lbl_nome)
        Me.Controls.Add(Me.lbl_versione)
        Me.Controls.Add(Me.lbl_utente)
        Me.Controls.Add(Me.lbl_indirizzo)
        Me.Controls.Add(Me.lbl_telefono)
        Me.Controls.Add(Me.lbl_email)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_codice)
        Me.Controls.Add(Me.btn_attiva)
        Me.Controls.Add(Me.lbl_licenza)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_annulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutJoint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melmeno joint"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_nome As System.Windows.Forms.Label
    Friend WithEvents lbl_versione As System.Windows.Forms.Label
    Friend WithEvents lbl_utente As System.Windows.Forms.Label
    Friend WithEvents lbl_indirizzo As System.Windows.Forms.Label
    Friend WithEvents lbl_telefono As System.Windows.Forms.Label
    Friend WithEvents lbl_email As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_codice As System.Windows.Forms.TextBox
    Friend WithEvents btn_attiva As System.Windows.Forms.Button
    Friend WithEvents lbl_licenza As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_annulla As System.Windows.Forms.Button
End Class
