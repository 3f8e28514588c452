''' <summary>
''' Finestra 3D staccata: lanciaGrafica3D disegna anche su VP3D mentre è visibile (FlagStacco3D).
''' </summary>
Public Class Stacco3D

    Private Sub Stacco3D_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VP3D.Unlock("YOUR-EYESHOT-LICENSE-KEY")
        VP3D.InitializeViewports()
    End Sub

    Private Sub Stacco3D_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        FlagStacco3D = Visible
    End Sub

    ' FormJoint.monitor3D è creato una volta sola: chiudendo la finestra la si nasconde.
    Private Sub Stacco3D_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
