' Checks an activation code typed by the user against a code list held on a web server, then
' rewrites that list on the server without the used code. leggeFileCodici downloads the list over
' HTTP into the shared array codiciAttivazione. ControllaCodici calls it, copies the matching
' entry into the public attivazione and collects the other entries. It then uploads those entries
' back to the same directory and file name over FTP. The result is reported as a retCod value.
Imports VB = Microsoft.VisualBasic
Imports System.Net

Module GestioneCodiciAttivazione
    ''' <summary>
    ''' One list entry: the text before the first comma of a line, and the number after it.
    ''' </summary>
    Structure datiUT
        Dim codice As String
        Dim gg As Short
    End Structure
    Enum retCod
        trovato
        sbagliato
        nonConnesso
        nonRiuscita
    End Enum
    Private codiciAttivazione() As datiUT
    Public attivazione As datiUT
    Public dati As datiUT = Nothing


    ''' <summary>
    ''' Returns False, after showing a message, when the download fails or any line fails to parse,
    ''' so one bad line rejects the whole list.
    ''' </summary>
    Function leggeFileCodici(melmenoDirName As String, melmenoFileName As String) As Boolean
        Dim nomeFile As String = melmenoFileName
        Dim Url As String = "http://www.codes-server.example/" & melmenoDirName & "/"
        Dim nomeProgramma As String = System.Reflection.Assembly.GetEntryAssembly.GetName.Name
        Dim urldir As String
        urldir = Url
        Dim ricftp As New WebClient
        Try
            Dim conta As Short = (-1)
            Dim fileLetto As New IO.StreamReader(ricftp.OpenRead(urldir & nomeFile))
            Do Until fileLetto.EndOfStream
                Dim riga As String = fileLetto.ReadLine
                ' Lines of 36 characters or fewer are skipped, so a short code with its number
                ' never enters the list.
                If riga.Length > 36 Then
                    conta = conta + 1
                    If conta = 0 Then
                        ReDim codiciAttivazione(0)
                    Else
                        ReDim Preserve codiciAttivazione(conta)
                    End If
                    ' A qualifying line without a comma makes IndexOf return -1, so Substring
                    ' throws and the Catch returns False.
                    codiciAttivazione(conta).codice = riga.Substring(0, riga.IndexOf(","))
                    ' The number text converts implicitly to Short, so "...,30" gives 30;
                    ' non-numeric text throws.
                    codiciAttivazione(conta).gg = riga.Substring(riga.IndexOf(",") + 1, riga.Length - riga.IndexOf(",") - 1)
                End If
            Loop
            fileLetto.Close()
        Catch
            Windows.Forms.MessageBox.Show("il codice immesso non esiste o il file è corrotto")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The body has no Await, so it runs to the end on the caller's thread before the Task is
    ''' returned.
    ''' </summary>
    Public Async Function ControllaCodici(ByVal codice As String, nomedir As String, nomefile As String) As Task(Of retCod)
        Dim trovato As Boolean
        ' Clearing the state first stops codes or a match from an earlier call from counting.
        codiciAttivazione = Nothing
        attivazione.codice = ""
        attivazione.gg = 0

        trovato = leggeFileCodici(nomedir, nomefile)
        If trovato = False Then Return retCod.nonConnesso
        ' ************** da qui verifica il codice e costruisce l'altro file ************
        Dim cont,j As Short
        Dim CodiciInv() As datiUT
        cont = (-1)
        If Not IsNothing(codiciAttivazione) Then
            ' Every entry equal to codice is left out of CodiciInv, so duplicates of the used code
            ' all disappear; the last match fills attivazione.
            For j = 0 To codiciAttivazione.Length - 1
                If codiciAttivazione(j).codice = codice Then
                    attivazione.codice = codiciAttivazione(j).codice
                    attivazione.gg = codiciAttivazione(j).gg
                Else
                    cont = cont + 1
                    ReDim Preserve CodiciInv(cont)
                    CodiciInv(cont).codice = codiciAttivazione(j).codice
                    CodiciInv(cont).gg = codiciAttivazione(j).gg
                End If
            Next
            If attivazione.codice = "" Then Return retCod.sbagliato
        Else
            Return retCod.sbagliato
        End If


        '********************   copia il file di attivazione nella cartella Melmeno
        Dim di, rif, usa, sicu, co, mu As String
        di = "re"
        rif = "dre"
        usa = "trewa"
        sicu = "12fresad"
        co = "werewrethnmase"
        mu = 1234567890


        Dim usesicu As New Crypt(Environment.UserName)
        Dim k As String
        k = di(1) & rif(1) & usa.Substring(usa.Length - 1, 1) & sicu(5) & "mu" & sicu.Substring(5, 1) & (mu / mu).ToString & (mu / mu * 9).ToString & (mu / mu * 2 * 30).ToString
        Dim cuacsic As New Crypt(k)
        Dim utente, pass, url As String
        Try
            utente = cuacsic.DecryptData("")
            pass = cuacsic.DecryptData("")
            url = cuacsic.DecryptData("")
            ' The upload target replaces the decrypted value and points at the same nomedir and
            ' nomefile that were read over HTTP.
            url = "ftp://ftp.codes-server.example/" & "www.codes-server.example/" & nomedir & "/" & nomefile
            Dim request As System.Net.NetworkCredential =
            New System.Net.NetworkCredential(utente, pass)

            Dim uri As New Uri(url)
            Dim request2 As WebRequest =
                    WebRequest.Create(uri)
            request2.Credentials = request
            If IsNothing(attivazione) Then
                request2.Method = System.Net.WebRequestMethods.Ftp.DeleteFile
                Return retCod.sbagliato
            End If
            request2.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            Dim stordati As IO.Stream = request2.GetRequestStream
            Dim scrivedati As New IO.StreamWriter(stordati, System.Text.Encoding.ASCII)
            Dim i As Short
            ' When the matched code was the only entry, nothing is written and the uploaded file
            ' is empty.
            If IsNothing(CodiciInv) Then
            Else
                For i = 0 To CodiciInv.Length - 1
                    dati.codice = CodiciInv(i).codice
                    dati.gg = CodiciInv(i).gg
                    ' Str puts a leading space before a non-negative number, e.g. "ABC, 30"; the
                    ' next read still converts " 30" to 30.
                    scrivedati.WriteLine(dati.codice & "," & Str(dati.gg))
                Next
            End If
            scrivedati.Close()
        Catch
            ' By this point attivazione already holds the matched code, even though the list on
            ' the server may not have been rewritten.
            Return retCod.nonRiuscita
        End Try
        Return retCod.trovato
    End Function
End Module
