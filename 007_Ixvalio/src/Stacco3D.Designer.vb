<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Stacco3D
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
        Me.VP3D = New devDept.Eyeshot.ViewportLayoutEx()
        Me.SuspendLayout()
        '
        'VP3D
        '
        Me.VP3D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VP3D.Location = New System.Drawing.Point(0, 0)
        Me.VP3D.Name = "VP3D"
        Me.VP3D.Size = New System.Drawing.Size(800, 600)
        Me.VP3D.TabIndex = 0
        '
        'Stacco3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.VP3D)
        Me.Name = "Stacco3D"
        Me.Text = "Vista 3D"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VP3D As devDept.Eyeshot.ViewportLayoutEx
End Class
