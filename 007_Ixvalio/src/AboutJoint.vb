Imports Ixvalio.GestioneOpzioniJoint
Imports Ixvalio.GestioneCodiciAttivazione

''' <summary>
''' Finestra iniziale: nome e versione del programma, dati dell'utente e attivazione con codice.
''' OK prosegue, ogni altra risposta chiude il programma (FormJoint.Form1_Load).
''' </summary>
Public Class AboutJoint

    ''' <summary>
    ''' Runs once when the form loads and copies the shared options into the labels. The version
    ''' line joins versioneSoftware and EstensioneVersione, and the user's name, address, phone and
    ''' e-mail come straight from opzioniJoint.
    ''' </summary>
    Private Sub AboutJoint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbl_versione.Text = "versione " & versioneSoftware & " " & EstensioneVersione
        lbl_utente.Text = opzioniJoint.RagioneSociale
        lbl_indirizzo.Text = opzioniJoint.Indirizzo
        lbl_telefono.Text = opzioniJoint.Telefono
        lbl_email.Text = opzioniJoint.IndirizzoEM
    End Sub

    Private Async Sub btn_attiva_Click(sender As Object, e As EventArgs) Handles btn_attiva.Click
        ' The button stays disabled while the awaited check runs, so a second click cannot start a
        ' parallel check.
        btn_attiva.Enabled = False
        Dim esito As retCod = Await ControllaCodici(txt_codice.Text, "Joint", "codiciJoint.txt")
        ' Each retCod value has its own message, and only the trovato case reads attivazione.gg,
        ' the granted days. A value with no Case leaves lbl_licenza unchanged.
        Select Case esito
            Case retCod.trovato
                lbl_licenza.Text = "Codice attivato (" & attivazione.gg & " giorni)"
            Case retCod.sbagliato
                lbl_licenza.Text = "Codice non valido"
            Case retCod.nonConnesso
                lbl_licenza.Text = "Server dei codici non raggiungibile: licenza non attivata"
            Case retCod.nonRiuscita
                lbl_licenza.Text = "Attivazione non riuscita"
        End Select
        btn_attiva.Enabled = True
    End Sub
End Class
