Imports Gestione_Archivi.cataloghiPerniLisci
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO
Imports DTG.Excel

Public Class CaricaCataloghiPerniLisci
    ''' <summary>
    ''' Workbook opened by the constructor; caricaPerni sets it to Nothing only after every sheet
    ''' has loaded.
    ''' </summary>
    Private Wb As ExcelWorkbook
    Private sheet As ExcelWorksheet
    ''' <summary>
    ''' Catalog built in memory from the workbook, with one catalogo entry per worksheet, and then
    ''' serialized whole by salvaCataloghi.
    ''' </summary>
    Private archivio As ArcCat
    ''' <summary>
    ''' Catalog index; salvaCataloghi and cancellaCatalogo each reload it from disk before changing
    ''' it, so its in-memory contents last only for one call.
    ''' </summary>
    Private indiceCataloghi As ArcIndiceCat
    Private DirCataloghi As String
    Private nomeIndice As String = "IndicePerniLisci.Viv"
    ''' <summary>
    ''' Set only when caricaPerni reaches its end without an exception; the constructor checks it so
    ''' a partly read workbook is never saved.
    ''' </summary>
    Private perniCaricati As Boolean

    Public Sub New(ByVal DirC As String, ByVal volume As String, ByVal nomeFile As String)

        ' DirCataloghi is joined to file names by plain concatenation, so it must already end with
        ' a path separator.
        DirCataloghi = DirC
        Dim RCella As Short = 5
        Dim CCella As Short = 8
        Dim cCellaAzienda As Short = 1
        ExcelWorkbook.SetLicenseCode("YOUR-DTG-EXCEL-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)
        ' Every worksheet counts as one product, and caricaPerni loops over exactly this many
        ' sheets.
        archivio.nProdotti = CShort(Nschede)
        settaScheda(0)
        ' cella takes row then column, so the company name comes from row 1, column 5 of the first
        ' sheet and its image name from row 1, column 8.
        archivio.azienda = CStr(cella(cCellaAzienda, RCella))
        archivio.ImgAzienda = CStr(cella(cCellaAzienda, CCella))
        Call caricaPerni()
        If Not perniCaricati Then Exit Sub
        ' The version string is the current date and time followed by the volume, so each import
        ' gets a distinct stamp in the index.
        archivio.versione = CStr(Today) & CStr(TimeOfDay) & volume
        Dim nomeCatalogo As String
        nomeCatalogo = archivio.azienda & "_PerniLisci.Vct"
        ' The catalog file name depends only on the company, so a repeated import overwrites that
        ' company's catalog file but still appends another index entry.
        Call salvaCataloghi(nomeCatalogo, archivio.azienda, archivio.versione)

    End Sub
    Public Sub New(ByVal DirC As String)
        DirCataloghi = DirC
    End Sub
    Default Public Property cella(ByVal row As Short, ByVal col As Short) As Object
        Get
            ' Converts one-based row and column to the zero-based Cells indexer, so cella(1, 9)
            ' reads Cells(0, 8).
            cella = sheet.Cells(row - 1, col - 1).Value
        End Get
        Set(ByVal value As Object)

        End Set
    End Property

    Public Property NomeScheda() As Object
        Get
            NomeScheda = sheet.Name
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    Public Property Nschede() As Object
        Get
            Nschede = Wb.Worksheets.Count
        End Get
        Set(value As Object)

        End Set
    End Property

    Public Sub settaScheda(ByVal no As Short)
        sheet = Wb.Worksheets(CInt(no))
    End Sub

    Public Sub caricaPerni()
        Dim i, k As Short
        'celle in excel
        Dim rCellaDenominazione As Short = 5
        Dim cCellaDenominazione As Short = 2
        Dim rCellaDiametro As Short = 5
        Dim cCellaDiametro As Short = 3
        Dim rCellaImgPerno As Short = 5
        Dim cCellaImgPerno As Short = 4
        Dim rCellaNperni As Short = 5
        Dim cCellaNPerni As Short = 5
        Dim rigaDenominaz As Short = 9
        Dim rTabella As Short
        Dim cDenominazionePerno As Short = 1
        Dim cCodicePerno As Short = 2
        Dim cDiametroPerno As Short = 3
        Dim cLunghezzaPerno As Short = 4
        Dim cIndexTipoAcciaioPerno As Short = 5
        Dim cFukTipoAcciaioPerno As Short = 6
        Dim rCellaNlingue As Short = 8
        Dim cCellaNlingue As Short = 9
        Dim cinizioDenominazionePerniLingua As Short = 10
        Dim rinizioDenominazionePerniLingua As Short = 9
        Dim err_c As Short
        Dim ErrScheda As String = ""

        Try
            ' Worksheet i fills catalogo(i); the array grows one slot per sheet through ReDim
            ' Preserve.
            For i = 0 To archivio.nProdotti - 1
                settaScheda(i)
                ' The sheet name is kept so the error message can say which sheet failed.
                ErrScheda = CStr(NomeScheda)
                ReDim Preserve archivio.catalogo(i)
                With archivio.catalogo(i)
                    .DenominazionePerni = CStr(cella(cCellaDenominazione, rCellaDenominazione))
                    ' The layout of the language block is read from the sheet: row 1, column 9
                    ' holds its first column and row 1, column 10 holds its row.
                    Dim cinizioLingue As Short = CShort(cella(1, 9)) 'prima colonna delle lingue
                    Dim rigaDenominazione As Short = CShort(cella(1, 10))
                    .nlingue = CShort(cella(rigaDenominazione, cinizioLingue))
                    ' With nlingue = 0 these arrays get upper bound -1, which makes them empty,
                    ' and the loop below does not run.
                    ReDim .DenominazionePerniLingua(.nlingue - 1)
                    ReDim .DenominazioneCortaPerniLingua(.nlingue - 1)
                    ' Example: with cinizioLingue = 10, rigaDenominazione = 9 and nlingue = 2, the
                    ' long names come from (9,11) and (9,12) and the short names from (10,11) and
                    ' (10,12).
                    For j As Integer = 0 To .nlingue - 1
                        .DenominazionePerniLingua(j) = CStr(cella(rigaDenominazione, CShort(cinizioLingue + j + 1)))
                        .DenominazioneCortaPerniLingua(j) = CStr(cella(CShort(rigaDenominazione + 1), CShort(cinizioLingue + j + 1)))
                    Next
                    .ImgPerno = CStr(cella(cCellaImgPerno, rCellaImgPerno))
                    .diametro = CSng(cella(cCellaDiametro, rCellaDiametro))
                    .nPerniLisci = CShort(cella(cCellaNPerni, rCellaNperni))
                    ReDim Preserve archivio.catalogo(i).PerniLisci(.nPerniLisci - 1)
                    ' Pin rows start at row 9, one row per pin, with columns 1 to 6 holding name,
                    ' code, diameter, length, steel-type index and fuk; pin k = 2 is read from row
                    ' 11.
                    For k = 0 To .nPerniLisci - 1
                        rTabella = rigaDenominaz + k
                        .PerniLisci(k).denominazione = CStr(cella(rTabella, cDenominazionePerno))
                        .PerniLisci(k).codice = CStr(cella(rTabella, cCodicePerno))
                        .PerniLisci(k).diametro = CSng(cella(rTabella, cDiametroPerno))
                        .PerniLisci(k).lunghezza = CSng(cella(rTabella, cLunghezzaPerno))
                        .PerniLisci(k).indexTipoAcciaio = CShort(cella(rTabella, cIndexTipoAcciaioPerno))
                        .PerniLisci(k).fuk = CSng(cella(rTabella, cFukTipoAcciaioPerno))
                    Next
                End With
            Next
            Wb = Nothing
            perniCaricati = True
        Catch
            ' In Visual Basic, error 13 is a type mismatch, raised here when CShort or CSng cannot
            ' convert a cell. rTabella holds the last pin row reached, or 0 if the failure came
            ' before any pin row.
            If Err.Number = 13 Then MessageBox.Show("L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " & ErrScheda & ": riga = " & rTabella.ToString & " colonna = " & err_c.ToString & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("L'archivio viti non è caricabile. (problema in " & ErrScheda & ": riga = " & rTabella.ToString & "colonna = " & err_c.ToString & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub salvaCataloghi(ByVal nomeCatalogo As String, ByVal azienda As String, ByVal versione As String)
        ' FileMode.Create replaces any existing file with the same name.
        Dim stream As New FileStream(DirCataloghi & nomeCatalogo, FileMode.Create)
        Dim formatter As New BinaryFormatter
        formatter.Serialize(stream, archivio)
        formatter.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        stream.Close()

        Dim formatter2 As BinaryFormatter
        Dim stream3 As FileStream
        Dim formatter3 As BinaryFormatter

        Try
            ' The index is read back so the new entry is appended to the existing list instead of
            ' replacing it.
            Using stream2 As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                formatter2 = New BinaryFormatter
                indiceCataloghi = CType(formatter2.Deserialize(stream2), ArcIndiceCat)
            End Using
        Catch ex As FileNotFoundException

        Catch
            MessageBox.Show("L'indice dei cataloghi non è leggibile.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the index cannot be read, the method leaves before changing it, so the catalog
            ' file already written has no index entry.
            Exit Sub
        End Try

        ' Entries are one-based: nCat is the count and also the upper bound of each array, so slot
        ' 0 is never filled here. Example: nCat 2 becomes 3, the arrays are resized to bound 3 and
        ' the new entry goes into slot 3.
        indiceCataloghi.nCat += 1S
        ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        indiceCataloghi.IndiceAziende(indiceCataloghi.nCat) = azienda
        indiceCataloghi.NomiFileCat(indiceCataloghi.nCat) = nomeCatalogo
        indiceCataloghi.versione(indiceCataloghi.nCat) = versione

        ' The whole index is rewritten from the in-memory copy, replacing the previous file.
        stream3 = New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        formatter3 = New BinaryFormatter
        formatter3.Serialize(stream3, indiceCataloghi)
        formatter3.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        stream3.Close()
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")
    End Sub

    Public Sub cancellaCatalogo(ByVal index As Short)
        Dim stream As FileStream
        Dim formatter As BinaryFormatter
        Dim formatter2 As BinaryFormatter

        Try
            Using stream2 As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                formatter2 = New BinaryFormatter
                indiceCataloghi = CType(formatter2.Deserialize(stream2), ArcIndiceCat)
            End Using
        Catch
            ' Any failure to open or read the index ends the call silently, with nothing removed.
            Return
        End Try
        Select Case index
            ' Index 0 is not a valid entry, because entries start at 1.
            Case 0S
                MessageBox.Show("Non esistono cataloghi da eliminare", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ' Removing the last entry needs no shifting; shrinking the arrays drops it.
            Case indiceCataloghi.nCat
                indiceCataloghi.nCat -= 1S
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
            Case Else
                ' Later entries move down one slot. Example: with nCat = 3 and index = 1, slot 2
                ' goes to 1 and slot 3 to 2, then nCat becomes 2 and the arrays shrink to bound 2.
                For i As Integer = index To indiceCataloghi.nCat - 1
                    indiceCataloghi.IndiceAziende(i) = indiceCataloghi.IndiceAziende(i + 1)
                    indiceCataloghi.NomiFileCat(i) = indiceCataloghi.NomiFileCat(i + 1)
                    indiceCataloghi.versione(i) = indiceCataloghi.versione(i + 1)
                Next
                indiceCataloghi.nCat -= 1S
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        End Select
        ' Only the index is rewritten; the catalog file named in the removed entry stays on disk.
        stream = New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        formatter = New BinaryFormatter
        formatter.Serialize(stream, indiceCataloghi)
        formatter.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        stream.Close()

    End Sub

End Class
