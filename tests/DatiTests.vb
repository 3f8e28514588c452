Imports System.IO
Imports Xunit
Imports ClosedXML.Excel
Imports Gestione_Archivi

' Same class as CataloghiTest.vb (Partial): shares its chiudiMessaggi.
Partial Public Class CataloghiTest
    <Fact>
    Public Sub LingueDaXlsx()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        Dim xlsx As String = dir & "lingue.xlsx"
        Using wb As New XLWorkbook
            ' B1 moduli, B2 lingue, riga 4 i file per lingua, dalla riga 7 i moduli: nome, prima e ultima riga, scheda
            Dim ind = wb.AddWorksheet("Indice")
            ' Two modules and two languages are set up. "Processi calcolo" covers rows 2 to 3 of
            ' Testi and "Output" covers only row 5.
            ind.Cell("B1").Value = 2 : ind.Cell("B2").Value = 2
            ind.Cell("B4").Value = "it.lng" : ind.Cell("C4").Value = "en.lng"
            ind.Cell("A7").Value = "Processi calcolo" : ind.Cell("B7").Value = 2 : ind.Cell("C7").Value = 3 : ind.Cell("D7").Value = "Testi"
            ind.Cell("A8").Value = "Output" : ind.Cell("B8").Value = 5 : ind.Cell("C8").Value = 5 : ind.Cell("D8").Value = "Testi"
            Dim ws = wb.AddWorksheet("Testi")
            ' Column A numbers each string within its module. Columns C and D hold the Italian and
            ' English texts, in the same order as the files in B4 and C4.
            ws.Cell("A2").Value = 1 : ws.Cell("C2").Value = "verificato" : ws.Cell("D2").Value = "verified"
            ws.Cell("A3").Value = 2 : ws.Cell("C3").Value = "non| verificato" : ws.Cell("D3").Value = "not verified"
            ws.Cell("A5").Value = 1 : ws.Cell("C5").Value = "Anteprima" : ws.Cell("D5").Value = "Preview"
            wb.SaveAs(xlsx)
        End Using

        chiudiMessaggi(Sub() Call New CaricaCataloghiLingua(dir, "v1", xlsx).GetType())

        Dim lingua As New ParametriLingua(dir)
        ' The language names are not written in the workbook. They come back in the order of the
        ' index's language files.
        Assert.Equal({"italiano", "English"}, lingua.indiceLingue.Strlingue)
        Assert.Equal({"it.lng", "en.lng"}, lingua.indiceLingue.fileLingua)
        lingua.settaLingua = ParametriLingua.lingue.English
        With lingua.archivioLinguaCorrente
            ' Modules are counted from 0, and strings are indexed by their column-A number. So row
            ' 5 (number 1) is stringhe(1) of module 1, and row 3 (number 2) is stringhe(2) of
            ' module 0.
            Assert.Equal(2, .NoModuli)
            Assert.Equal("Output", .stringheModuli(1).NomeModulo)
            Assert.Equal("Preview", .stringheModuli(1).stringhe(1).stringa)
            Assert.Equal("not verified", .stringheModuli(0).stringhe(2).stringa)
        End With
        lingua.settaLingua = ParametriLingua.lingue.italiano
        ' "|" and the character after it become a line break
        Assert.Equal("non" & vbCrLf & "verificato", lingua.archivioLinguaCorrente.stringheModuli(0).stringhe(2).stringa)
        ' una lingua che l'indice non ha: l'avviso, poi la prima dell'indice
        lingua.settaLingua = ParametriLingua.lingue.English
        ' Deutsch is not in the index, so a warning MessageBox opens and must be closed here.
        ' Because the language was English just before, the Italian text checked next shows the
        ' fallback to the index's first language.
        chiudiMessaggi(Sub() lingua.settaLingua = ParametriLingua.lingue.Deutsch)
        Assert.Equal("Anteprima", lingua.archivioLinguaCorrente.stringheModuli(1).stringhe(1).stringa)
    End Sub
End Class
