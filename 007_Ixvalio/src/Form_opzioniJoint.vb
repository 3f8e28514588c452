''' <summary>
''' Opzioni del programma: tolleranza dell'intaglio delle scarpe (ModCalc.TolleranzaIntaglioBMF), lingua
''' e dati dell'utente per l'intestazione e il piè di pagina della relazione. OK salva in JointSet.cfg.
''' </summary>
Public Class Form_opzioniJoint

    ''' <summary>
    ''' The caller sets this before ShowDialog and Load shows it; OK overwrites it with the parsed
    ''' text.
    ''' </summary>
    Public tolleranza As Single

    Private Sub Form_opzioniJoint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txt_tolleranza.Text = tolleranza
        parLingua.caricaCombo(cmb_lingua, str_ParametriLingua)
        txt_ragioneSociale.Text = opzioniJoint.RagioneSociale
        txt_indirizzo.Text = opzioniJoint.Indirizzo
        txt_telefono.Text = opzioniJoint.Telefono
        txt_email.Text = opzioniJoint.IndirizzoEM
        pbx_logo.Image = opzioniJoint.logo
    End Sub

    Private Sub btn_logo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_logo.Click
        Dim apri As New OpenFileDialog
        apri.Filter = "Immagini|*.bmp;*.jpg;*.png;*.gif"
        If apri.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the preview changes here; the logo reaches opzioniJoint only when OK is
            ' pressed, and cancelling the file dialog keeps the previous image.
            pbx_logo.Image = immagineDaFile(apri.FileName)
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The parsed value goes to both ModCalc.TolleranzaIntaglioBMF and opzioniJoint.tolleranza,
        ' so the value in use and the saved value agree.
        tolleranza = TxtToSng(txt_tolleranza.Text)
        ModCalc.TolleranzaIntaglioBMF = tolleranza
        With opzioniJoint
            .lingua = cmb_lingua.SelectedIndex
            .RagioneSociale = txt_ragioneSociale.Text
            .Indirizzo = txt_indirizzo.Text
            .Telefono = txt_telefono.Text
            .IndirizzoEM = txt_email.Text
            .logo = pbx_logo.Image
            .tolleranza = tolleranza
        End With
        salvaOpzioniJoint()
        ' Setting DialogResult closes the modal dialog; closing it any other way skips this
        ' handler and leaves every option unchanged.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
