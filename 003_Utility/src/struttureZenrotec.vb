''' <summary>
''' Dati dell'utente e del progetto mostrati e modificati da FrmDatiUtente.
''' </summary>
Public Class struttureZenrotec

    ''' <summary>
    ''' dati della ditta utente
    ''' </summary>
    Public Structure StrutturaOpzioni
        Dim RagioneSociale As String
        Dim Indirizzo As String
        Dim Telefono As String
        Dim IndirizzoEM As String
    End Structure

    ''' <summary>
    ''' dati generali del progetto
    ''' </summary>
    Public Structure DatiGenerali
        Dim data As Date
        Dim progetto As String
        Dim committente As String
        Dim indirizzo As String
        Dim operatore As String
        Dim elemento As String
        Dim note As String
    End Structure

End Class
