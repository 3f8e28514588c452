Imports System.IO
Imports Xunit
Imports ClosedXML.Excel
Imports Gestione_Archivi

Public Class CataloghiTest
    ' The loaders end with a modal MessageBox: a timer on the same thread closes it (only modal forms: FormJoints of other tests stay open).
    Private Shared Sub chiudiMessaggi(azione As Action)
        ' The timer ticks on the test thread, so its ticks run while the loader's modal MessageBox
        ' pumps messages. Disposing it in Finally stops it, so it cannot close dialogs opened by
        ' later code.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            azione()
        Finally
            t.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub VitiDaXlsx()
        ' The directory name is random, so each run starts with no catalogue files left over. It
        ' ends with the separator because the paths below are built by plain concatenation.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        Dim xlsx As String = dir & "viti.xlsx"
        Using wb As New XLWorkbook
            Dim ws = wb.AddWorksheet("HBS")
            ws.Cell("N19").Value = "Acme" : ws.Cell("T19").Value = "acme.png" : ws.Cell("N20").Value = "marchio.png"
            ws.Cell("B1").Value = "Viti HBS" : ws.Cell("B2").Value = "hbs.png" : ws.Cell("B3").Value = 2
            ' E2: tipo viti (3 = normali) e colonna del blocco lingue; F2: sua riga
            ws.Cell("E2").Value = 3 : ws.Cell("F2").Value = 30
            ' F2 points to row 30. The two names in D30 and E30 come back below as
            ' DenominazioneVitiLingua.
            ws.Cell("C30").Value = 2 : ws.Cell("D30").Value = "vite" : ws.Cell("E30").Value = "screw"
            ' The loop writes two screw rows, 7 and 8. With r = 1, row 8 becomes "HBS 6x100" with
            ' length 100, which is what Vite(1) is checked against.
            For r As Integer = 0 To 1
                Dim riga = ws.Row(7 + r)
                riga.Cell(1).Value = "HBS 6x" & (80 + 20 * r) : riga.Cell(2).Value = "C" & r
                riga.Cell(3).Value = 4.3 : riga.Cell(5).Value = 6 : riga.Cell(7).Value = 80 + 20 * r : riga.Cell(9).Value = 800
            Next
            wb.SaveAs(xlsx)
        End Using

        ' The constructor does all the loading. Calling GetType() on the new object only turns the
        ' New into a statement.
        chiudiMessaggi(Sub() Call New CaricaCataloghiViti(dir, "v1", xlsx).GetType())

        Dim cat As New CataloghiViti(dir)
        ' The catalogue file takes its name from the maker written in N19 ("Acme") followed by
        ' "_viti.Vct".
        Assert.Equal(1, cat.IndiceCataloghi.nCat)
        Assert.Equal("Acme_viti.Vct", cat.IndiceCataloghi.NomiFileCat(1))
        ' Catalogue indexes start at 1 here, while catalogo(0) below is the first entry in the
        ' loaded archive.
        cat.IndexCatalogoCorrente = 1
        With cat.ArchivioCatalogi.catalogo(0)
            Assert.Equal("HBS", .SiglaTipo)
            Assert.Equal(CataloghiViti.tipi.normali, .tipoViti)
            Assert.Equal({"vite", "screw"}, .DenominazioneVitiLingua)
            Assert.Equal(2, .Nviti)
            Assert.Equal("HBS 6x100", .Vite(1).denominazione)
            Assert.Equal(100.0F, .Vite(1).Lvite)
            Assert.Equal(800.0F, .Vite(1).fuk)
        End With
    End Sub
End Class
