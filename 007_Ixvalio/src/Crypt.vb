''' <summary>
''' Cifratura delle credenziali del server dei codici di attivazione. Il decodificatore non fa parte
''' di questo progetto: DecryptData non restituisce alcun testo e segnala che il server non è raggiungibile,
''' così ControllaCodici non attiva nulla.
''' </summary>
Public Class Crypt

    Public Sub New(ByVal chiave As String)
    End Sub

    Public Function DecryptData(ByVal testoCifrato As String) As String
        Throw New System.Net.WebException("Server dei codici non raggiungibile")
    End Function
End Class
