Imports Xunit
Imports Ixvalio

''' <summary>
''' Stampa del rapporto dall'anteprima (Frm_Out, Button4) sulla coda PDF di CUPS: il PDF va in ~/PDF;
''' la guida aperta con xdg-open.
''' </summary>
<Collection("FormJoint")>
Public Class StampaTests

    ''' <summary>
    ''' The preview is modal, so the test drives it from two WinForms timers whose ticks run inside
    ''' the modal message loop that the preview click starts.
    ''' </summary>
    <Fact>
    Public Sub AnteprimaStampataSuDuePagineA4()
        ' scheda 0: chiodi lisci 4 × 60 con preforo, 2 file × 2 colonne, taglio 3 kN
        Dim f As FormJoint = Foglio0Tests.chiodatura()
        schedeLavoro.schedaAttiva = Idschede.ConnessioniGeneriche
        Foglio0Tests.calcola(f)

        Dim cartella As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        IO.Directory.CreateDirectory(cartella)
        ' Going one second back lets a PDF written in the same second pass the LastWriteTime
        ' check, while older PDFs already in the folder are ignored.
        Dim prima As DateTime = DateTime.Now.AddSeconds(-1)
        ' l'anteprima è modale: un timer stampa da Frm_Out e la chiude, l'altro dà OK al PrintDialog
        Dim tOut As New Timer With {.Interval = 500}, tDlg As New Timer With {.Interval = 500}
        AddHandler tOut.Tick, Sub()
                                  Dim o = Application.OpenForms.OfType(Of Frm_Out).FirstOrDefault()
                                  If o Is Nothing OrElse Not o.Visible Then Exit Sub
                                  ' Stopping before the click keeps this tick from firing again
                                  ' while the print dialog opened by Button4 is showing.
                                  tOut.Stop()
                                  o.Button4.PerformClick()
                                  ' Closing the preview ends its modal loop, so the preview click
                                  ' below can return.
                                  o.Close()
                              End Sub
        AddHandler tDlg.Tick, Sub()
                                  ' The dialog is found as a visible form that has an accept
                                  ' button and whose type is nested in CommonDialog.
                                  Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.AcceptButton IsNot Nothing AndAlso x.GetType.DeclaringType Is GetType(CommonDialog))
                                  If d Is Nothing Then Exit Sub
                                  tDlg.Stop()
                                  d.AcceptButton.PerformClick()
                              End Sub
        tOut.Start() : tDlg.Start()
        f.btn_anteprima_0.PerformClick()
        tOut.Dispose() : tDlg.Dispose()

        ' cups-pdf scrive il file poco dopo
        Dim testo As String = ""
        ' Polls for up to 60 × 0.5 = 30 s, and a trailing %%EOF marks a finished file; if no such
        ' file appears, testo stays empty and the page count assertion fails.
        For n = 1 To 60
            Threading.Thread.Sleep(500)
            Dim pdf = New IO.DirectoryInfo(cartella).GetFiles("*.pdf").FirstOrDefault(Function(x) x.LastWriteTime > prima)
            If pdf IsNot Nothing Then testo = Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(pdf.FullName))
            If testo.TrimEnd().EndsWith("%%EOF") Then Exit For
        Next
        ' Singleline lets the lazy .*? cross line breaks to the nearest MediaBox after each page
        ' object, and \b keeps /Pages from matching.
        Dim pagine = Text.RegularExpressions.Regex.Matches(testo, "/Type\s*/Page\b.*?/MediaBox\s*\[([^\]]*)\]", Text.RegularExpressions.RegexOptions.Singleline)
        Assert.Equal(2, pagine.Count)
        For Each p As Text.RegularExpressions.Match In pagine
            ' A4 (827 × 1169 centesimi di pollice) in punti: 595 × 841
            Assert.Equal("0 0 595 841", p.Groups(1).Value.Trim())
        Next
    End Sub

    <Fact>
    Public Sub GuidaInIngleseApertaDaXdgOpen()
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        ' un xdg-open finto, primo nel PATH, scrive il file che riceve
        Dim cartella As String = IO.Path.Combine(IO.Path.GetTempPath(), "xdgfinto")
        IO.Directory.CreateDirectory(cartella)
        ' Removing earlier output makes the wait below see only what this click produces.
        IO.File.Delete(cartella & "/aperto")
        IO.File.WriteAllText(cartella & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" > """ & cartella & "/aperto""" & vbLf)
        Process.Start("chmod", "+x """ & cartella & "/xdg-open""").WaitForExit()
        Dim path0 As String = Environment.GetEnvironmentVariable("PATH")
        ' Prepending the folder to PATH makes the script the first xdg-open found.
        Environment.SetEnvironmentVariable("PATH", cartella & ":" & path0)
        GestioneOpzioni.opzioni.lingua = Gestione_Archivi.ParametriLingua.lingue.English
        f.btn_help_0.PerformClick()
        GestioneOpzioni.opzioni.lingua = Gestione_Archivi.ParametriLingua.lingue.italiano
        ' Language and PATH are put back right after the click, so later tests start from the
        ' usual settings.
        Environment.SetEnvironmentVariable("PATH", path0)
        ' Waits up to 20 × 250 ms = 5 s for the script's output, then a further 250 ms so the
        ' echoed line is fully written.
        For n = 1 To 20
            If IO.File.Exists(cartella & "/aperto") Then Exit For
            Threading.Thread.Sleep(250)
        Next
        Threading.Thread.Sleep(250)
        ' With English selected, the help button is expected to open the _EN guide under
        ' Dir_AppData.
        Assert.Equal(Dir_AppData & "/Documenti/MyProject_Guida all'utilizzo_EN.pdf", IO.File.ReadAllText(cartella & "/aperto").Trim())
    End Sub
End Class
