Imports System.IO

Public Class Traccia_log

    Public sopprimeScritturaTraccia As Boolean
    Private nomeFile As String = Dir_AppData & "\MyProject.log"

    <Serializable()> _
    Public Structure tracciamento
        Dim data As Date
        Dim azione As String
    End Structure

    Public Sub New()

    End Sub

    Public Sub ScriveTraccia(fase As String, azione As String)
        ' When suppression is set, the call returns before touching the file, so nothing is
        ' logged.
        If sopprimeScritturaTraccia Then
            Exit Sub
        End If
        Dim t As New tracciamento
        ' Now carries the date and the time of day, so entries within one day can be told
        ' apart.
        t.data = Now
        t.azione = azione
        Dim stringa = "|" & t.data.ToString() & "[" & versioneSoftware & "]: fase " & fase & "-> " & t.azione
        'scrittura dati su file di testo
        Dim sw As StreamWriter = Nothing
        Try
            ' True opens in append mode; the file is created if it does not exist.
            sw = New StreamWriter(nomeFile, True)
            sw.WriteLine(stringa)
        Finally
            ' The writer is closed even if WriteLine throws; the exception still reaches the
            ' caller.
            If sw IsNot Nothing Then sw.Close()
        End Try
    End Sub

    Public Sub inizializzaTraccia()
        ' File.Create truncates an existing log to zero length, discarding all earlier entries.
        Dim f As FileStream = File.Create(nomeFile)
        f.Close()
    End Sub

End Class
