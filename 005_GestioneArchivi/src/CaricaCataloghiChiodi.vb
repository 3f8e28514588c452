Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports DTG.Excel

''' <summary>
''' Builds a binary nail catalogue from an Excel workbook and registers it in a shared index file;
''' it can also remove entries from that index. The full constructor opens the workbook and takes
''' the company name and image from the first sheet. It then calls caricaChiodi, which reads every
''' worksheet as one product into archivio. Only if that load succeeds does salvaCataloghi run,
''' writing the catalogue file and appending it to the index. Wb and sheet are the shared state:
''' settaScheda must pick a sheet before cella reads from it.
''' </summary>
Public Class CaricaCataloghiChiodi
    ''' <summary>
    ''' Set by the constructor and cleared by caricaChiodi only after every sheet loads, so the
    ''' constructor uses it as a success flag.
    ''' </summary>
    Dim Wb As ExcelWorkbook
    Dim sheet As ExcelWorksheet

    Dim archivio As CataloghiChiodi.ArcCat
    Dim indiceCataloghi As CataloghiChiodi.ArcIndiceCat
    ''' <summary>
    ''' Joined to file names with no separator added, so it must already end with a path separator.
    ''' </summary>
    Dim DirCataloghi As String
    Dim nomeIndice As String = "IndiceChiodi.Viv"

    Sub New(ByVal DirC As String, ByVal volume As String, ByVal nomeFile As String)
        Dim row As Short = 5
        Dim col As Short = 7
        Dim lingua As Short = 1

        DirCataloghi = DirC
        ExcelWorkbook.SetLicenseCode("YOUR-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)

        ' One product per worksheet, so the worksheet count fixes how many catalogue entries
        ' caricaChiodi builds.
        archivio.nProdotti = Nschede

        settaScheda(0)
        ' The arguments go in as (row, column), so these read row 1, column 5 and row 1, column 7
        ' of the first sheet.
        archivio.azienda = cella(lingua, row)
        archivio.ImgAzienda = cella(lingua, col)

        caricaChiodi()
        ' A failed load leaves Wb set, so nothing is written when any sheet could not be read.
        If Wb IsNot Nothing Then Exit Sub
        ' The version text is today's date, then the current time, then the volume argument,
        ' joined with no separators.
        archivio.versione = CStr(Today) + CStr(TimeOfDay) + volume
        Dim nomeCatalogo As String = archivio.azienda + "_Chiodi.Vct"

        salvaCataloghi(nomeCatalogo, archivio.azienda, archivio.versione)
    End Sub

    ''' <summary>
    ''' Sets only the directory, which is all cancellaCatalogo needs; the workbook members are not
    ''' usable from this constructor.
    ''' </summary>
    Sub New(ByVal DirC As String)
        DirCataloghi = DirC
    End Sub
    ''' <summary>
    ''' Takes 1-based sheet coordinates and converts them to the workbook's 0-based cells, so
    ''' cella(1, 1) reads Cells(0, 0) of the sheet chosen by settaScheda.
    ''' </summary>
    Default Public Property cella(ByVal row As Short, ByVal col As Short)
        Get
            Dim cl As ExcelCell
            cl = sheet.Cells(row - 1, col - 1)
            Return cl.Value
        End Get
        Set(ByVal value)

        End Set
    End Property

    Public Property NomeScheda()
        Get
            Return sheet.Name
        End Get
        Set(ByVal value)

        End Set
    End Property

    Public Property Nschede()
        Get
            Return Wb.Worksheets.Count
        End Get
        Set(ByVal value)

        End Set
    End Property
    ''' <summary>
    ''' The sheet index is 0-based, and every other read depends on this call having been made
    ''' first.
    ''' </summary>
    Sub settaScheda(ByVal no As Short)
        sheet = Wb.Worksheets(no)
    End Sub
    Sub caricaChiodi()
        Dim c As Short, no As Short
        Dim row As Short
        Dim col As Short

        Dim testoLargo As String

        Dim rigaAzienda As Short = 1
        Dim colAzienda As Short = 4
        Dim colMarchio As Short = 7

        Dim rigaDenominazione As Short = 2
        Dim colDenominazione As Short = 4

        Dim rigaFileGraph As Short = 3
        Dim colFileGraph As Short = 4

        Dim rigaNchiodi As Short = 4
        Dim colNchiodi As Short = 4

        Dim rigaIntestazione As Short = 5
        Dim colIntestazione As Short = 4

        Dim rigaInizio As Short = 6
        Dim colInizio As Short = 4

        Dim colNomeChiodo As Short = 1
        Dim colCodice As Short = 2
        Dim coldiametro As Short = 3
        Dim colLunghezza As Short = 4
        Dim colEfficace As Short = 5
        Dim colTesta As Short = 6
        Dim colAcciaio As Short = 7
        Dim colFuk As Short = 8
        Dim colImmagine As Short = 9
        testoLargo = ""

        Try
            ' Each worksheet fills one catalogo entry; ReDim Preserve grows the array by one slot
            ' per sheet and keeps earlier products.
            For c = 0 To archivio.nProdotti - 1
                settaScheda(c)
                ReDim Preserve archivio.catalogo(c)
                With archivio.catalogo(c)
                    .azienda = cella(rigaAzienda, colAzienda)
                    .ImgMarchio = cella(rigaAzienda, colMarchio)
                    .DenominazioneChiodi = cella(rigaDenominazione, colDenominazione)
                    ' The position of the language block is itself stored in the sheet: row 1,
                    ' column 9 gives its column and row 1, column 10 gives its row.
                    Dim colLingua As Short = cella(1, 9)
                    Dim rigaLingua As Short = cella(1, 10)
                    ' The language count sits at that position; full names follow in the next
                    ' columns of the same row, and short names in the row below.
                    .nlingue = cella(rigaLingua, colLingua)
                    ' A count of zero gives bounds of -1, which makes empty arrays, so the loop
                    ' below does not run.
                    ReDim .DenominazioneChiodiLingua(.nlingue - 1)
                    ReDim .DenominazioneCortaChiodiLingua(.nlingue - 1)
                    For i As Integer = 0 To .nlingue - 1
                        .DenominazioneChiodiLingua(i) = cella(rigaLingua, colLingua + i + 1)
                        .DenominazioneCortaChiodiLingua(i) = cella(rigaLingua + 1, colLingua + i + 1)
                    Next

                    .FileGraph = cella(rigaFileGraph, colFileGraph)
                    .Nchiodi = cella(rigaNchiodi, colNchiodi)
                    ' Keeps the sheet name so an error message can say which sheet failed.
                    testoLargo = NomeScheda
                    ' The first nail row is read from a cell, so nail number no is on sheet row
                    ' rigaPrimoChiodo + no; for example, 10 + 2 gives row 12.
                    Dim rigaPrimoChiodo As Short = cella(rigaInizio, colInizio)

                    ReDim .chiodi(.Nchiodi - 1)
                    For no = 0 To .Nchiodi - 1
                        With .chiodi(no)
                            '----------------- Ricerca i dati dei chiodi -------------------------
                            row = rigaPrimoChiodo + no

                            .denominazione = cella(row, colNomeChiodo)
                            .codice = cella(row, colCodice)
                            .Dchiodo = cella(row, coldiametro)
                            .Lchiodo = cella(row, colLunghezza)
                            .LefficaceChiodo = cella(row, colEfficace)
                            .Dtesta = cella(row, colTesta)
                            .indexAcciaio = cella(row, colAcciaio)
                            .fuk = cella(row, colFuk)
                            .img = cella(row, colImmagine)
                        End With
                    Next
                End With
            Next
            Wb = Nothing
        Catch
            ' Error 13 is the Visual Basic type mismatch raised when a cell value cannot be
            ' converted to the target field's type.
            If Err.Number = 13 Then
                MessageBox.Show("L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " + testoLargo + ": riga = " + CStr(row + 1) + " colonna = " + CStr(col + 1) + ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("L'archivio viti non è caricabile. (problema in " + testoLargo + ": riga = " + CStr(row + 1) + "colonna = " + CStr(col + 1) + ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
        End Try
    End Sub
    Sub salvaCataloghi(ByVal nomeCatalogo As String, ByVal azienda As String, ByVal versione As String)
        ' FileMode.Create replaces any existing catalogue with the same company name.
        Dim FS1 As New FileStream(DirCataloghi + nomeCatalogo, FileMode.Create)
        Dim BF1 As New BinaryFormatter
        BF1.Serialize(FS1, archivio)
        BF1.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        FS1.Close()

        ' A missing index file is not treated as an error: the code goes on using whatever
        ' indiceCataloghi already holds.
        Try
            Using FS2 As New FileStream(DirCataloghi + nomeIndice, FileMode.Open)
                Dim BF2 As New BinaryFormatter
                indiceCataloghi = BF2.Deserialize(FS2)
            End Using
        Catch ex As FileNotFoundException

        Catch
            MessageBox.Show("L'indice dei cataloghi non è leggibile.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Entries run from 1 to nCat and slot 0 is never written here; with nCat at 2, the count
        ' becomes 3, the arrays cover 0..3, and the new entry goes into slot 3.
        indiceCataloghi.nCat += 1
        ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        indiceCataloghi.IndiceAziende(indiceCataloghi.nCat) = azienda
        indiceCataloghi.NomiFileCat(indiceCataloghi.nCat) = nomeCatalogo
        indiceCataloghi.versione(indiceCataloghi.nCat) = versione
        Dim FS As New FileStream(DirCataloghi + nomeIndice, FileMode.Create)
        Dim BF As New BinaryFormatter
        BF.Serialize(FS, indiceCataloghi)
        BF.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        FS.Close()
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")


    End Sub
    ''' <summary>
    ''' Removes one entry from the index file only; the catalogue file itself is left on disk.
    ''' </summary>
    Sub cancellaCatalogo(ByVal index As Short)
        Try
            Using FS2 As New FileStream(DirCataloghi + nomeIndice, FileMode.Open)
                Dim BF2 As New BinaryFormatter
                indiceCataloghi = BF2.Deserialize(FS2)
            End Using
        Catch
            ' If the index cannot be read, the method returns without showing a message.
            Return

        End Try
        ' Index 0 is the unused slot, so it is read as the case where there is nothing to delete.
        Select Case index
            Case 0
                MessageBox.Show("Non esistono cataloghi da eliminare", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ' When the last entry is removed, shrinking the arrays is enough and no entries need
            ' to move.
            Case indiceCataloghi.nCat
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
            Case Else
                ' Each later entry moves down one slot; with nCat at 3 and index 1, entry 2 moves
                ' to slot 1 and entry 3 to slot 2, then the arrays are cut back to 0..2.
                For i As Integer = index To indiceCataloghi.nCat - 1
                    indiceCataloghi.IndiceAziende(i) = indiceCataloghi.IndiceAziende(i + 1)
                    indiceCataloghi.NomiFileCat(i) = indiceCataloghi.NomiFileCat(i + 1)
                    indiceCataloghi.versione(i) = indiceCataloghi.versione(i + 1)
                Next
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        End Select
        Dim FS As New FileStream(DirCataloghi + nomeIndice, FileMode.Create)
        Dim BF As New BinaryFormatter
        BF.Serialize(FS, indiceCataloghi)
        BF.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        FS.Close()


    End Sub


End Class
