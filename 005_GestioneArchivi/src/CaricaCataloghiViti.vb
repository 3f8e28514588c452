Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Gestione_Archivi.CataloghiViti
Imports DTG.Excel
Imports cls_Materiali


''' <summary>
''' Converts a screw catalogue held in an Excel workbook into a binary archive file and keeps a
''' binary index of the saved catalogues up to date. The loading constructor opens the workbook and
''' reads the company from the first sheet. `caricaViti` then turns every sheet into one catalogue
''' entry and clears the workbook reference only on success. `salvaCataloghi` serializes the archive
''' and appends it to the index, and `cancellaCatalogo` removes an index entry. Shared state is the
''' workbook, the current sheet set by `settaScheda` (which `cella` reads from) and the two archive
''' structures.
''' </summary>
Public Class CaricaCataloghiViti
    Dim Wb As ExcelWorkbook
    Dim sheet As ExcelWorksheet
    Dim archivio As ArcCat
    Dim indiceCataloghi As ArcIndiceCat
    Dim DirCataloghi As String
    Dim nomeIndice As String = "IndiceViti.Viv"
    ''' <summary>
    ''' Loads, converts and saves in one go. Sheet 0 is selected before reading the company so that
    ''' `cella` has a sheet; company and logo come from row 19, columns 14 and 20. The output file
    ''' is named from the company, e.g. company X gives "X_viti.Vct".
    ''' </summary>
    Sub New(ByVal DirC As String, ByVal volume As String, ByVal nomeFile As String)
        DirCataloghi = DirC
        'su excel
        Dim RigaAzienda As Short = 14 'riga 13 (13+1)
        Dim colAzienda As Short = 14
        Dim rigaL As Short = 19
        Dim colL As Short = 20
        ExcelWorkbook.SetLicenseCode("YOUR-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)
        archivio.nProdotti = Nschede()
        settaScheda(0)
        archivio.azienda = cella(rigaL, colAzienda)
        archivio.ImgAzienda = cella(rigaL, colL)
        'carica viti
        caricaViti()
        ' `caricaViti` sets `Wb` to Nothing only after every sheet loads, so a workbook still
        ' present means the load failed and nothing is saved.
        If Wb IsNot Nothing Then Exit Sub 'caricamento non riuscito
        ' Version is the current date, time of day and volume text concatenated with no separator.
        archivio.versione = Today & TimeOfDay & volume
        Dim NomeFileCatalogo As String = archivio.azienda & "_viti.Vct"
        salvaCataloghi(NomeFileCatalogo, archivio.azienda, archivio.versione)
    End Sub
    ''' <summary>
    ''' Sets only the directory and loads no workbook, so `cella`, `Nschede` and `caricaViti` cannot
    ''' be used on an instance built this way.
    ''' </summary>
    Sub New(ByVal DirC As String)
        DirCataloghi = DirC
    End Sub
#Region "funzioni condivise"
    ''' <summary>
    ''' Takes 1-based row and column and reads the 0-based cell of the current sheet, e.g.
    ''' cella(1,1) reads cell (0,0).
    ''' </summary>
    Default Property cella(ByVal row As Short, ByVal col As Short)
        Get
            Return (sheet.Cells(row - 1, col - 1)).Value
        End Get
        Set(ByVal value)

        End Set
    End Property
    Property NomeScheda()
        Get
            Return sheet.Name
        End Get
        Set(ByVal value)
        End Set
    End Property
    ''' <summary>
    ''' The constructor stores this count as `nProdotti`, so each worksheet becomes one catalogue
    ''' entry.
    ''' </summary>
    Property Nschede()
        Get
            Return Wb.Worksheets.Count
        End Get
        Set(ByVal value)
        End Set
    End Property
    ''' <summary>
    ''' Must be called before `cella` or `NomeScheda`, which both read the sheet it selects.
    ''' </summary>
    Sub settaScheda(ByVal no As Short)
        sheet = Wb.Worksheets(no)
    End Sub
#End Region
#Region "viti"
    Sub caricaViti()
        Dim c As Short, r As Short, riga As Short
        Dim rigaCodiceViti As Short = 2
        Dim rigaDgambo As Short = 2
        Dim rigaDtesta As Short = 2
        Dim colDenominazioneVite As Short = 1
        Dim colCodiceVite As Short = 2
        Dim renDgambo As Short = 3
        Dim renDnucleo As Short = 4
        Dim renDfiletto As Short = 5
        Dim renDtesta As Short = 6
        Dim renLvite As Short = 7
        Dim renLfiletto As Short = 8
        Dim renfuk As Short = 9
        Dim renDrond As Short = 10
        Dim renLfilettoTesta As Short = 11
        Dim colTipoSuper As Short = 5
        Dim rigaNomiTipiViti As Short = 1
        Dim rigaNomeCat As Short = 2
        Dim renTipoViti As Short = 3
        Dim tabViti As Short = 7 'dove iniziano le viti nella scheda
        Dim renImgSN As Short = 7
        Dim renPossConnessi As Short = 2
        Dim renD1CG As Short = 12
        Dim renD2CG As Short = 13
        Dim rigaCodImgAzienda As Short = 20
        Dim colCodImgAzienda As Short = 14
        Dim renDnv As Short = 14
        Dim colDnv As Short = 3
        Dim renPc As Short = 7
        Dim NScheda As String = ""
        Try
            ' Sheet c fills catalogue entry c; the array is grown by one per sheet with earlier
            ' entries kept.
            For c = 0 To archivio.nProdotti - 1
                settaScheda(c)
                ReDim Preserve archivio.catalogo(c)
                With archivio.catalogo(c)
                    .SiglaTipo = NomeScheda()
                    .ImgMarchio = cella(rigaCodImgAzienda, colCodImgAzienda)
                    NScheda = NomeScheda() 'solo per debug
                    'tipo viti
                    .DenominazioneViti = cella(rigaNomiTipiViti, rigaCodiceViti)
                    .PossibiliAccoppiamenti = cella(4, renPc)
                    ' Row 2, columns 5 and 6 give the column and row where the language list
                    ' starts; that cell holds the count and the names follow to its right. E.g.
                    ' cNome=10, cLingua=3, cell(3,10)=2 reads names from (3,11) and (3,12).
                    Dim cNome As Short = cella(rigaNomeCat, colTipoSuper)
                    Dim cLingua As Short = cella(rigaNomeCat, colTipoSuper + 1)
                    .nlingue = cella(cLingua, cNome)
                    ' A count of 0 gives an empty array and the loop below does not run.
                    ReDim Preserve .DenominazioneVitiLingua(.nlingue - 1)
                    For r = 0 To .nlingue - 1
                        .DenominazioneVitiLingua(r) = cella(cLingua, cNome + r + 1)
                    Next
                    .FileGraph = cella(rigaCodiceViti, rigaDgambo) 'file immagine
                    ' Count of screws is read from row 3, column 2.
                    .Nviti = cella(renDgambo, rigaDtesta) 'in realtà -1 perchè contiene il titolo
                    .tipoViti = cella(rigaCodiceViti, colTipoSuper)
                    .possibiliConnessi = cella(renPossConnessi, renDnv)
                    .moltD1CG = cella(renD1CG, renDrond)
                    ' The D1CG flag is derived from whether its document cell in row 12 has text;
                    ' row 13 does the same for D2CG.
                    .docD1CG = cella(renD1CG, renLfilettoTesta)
                    If .docD1CG = "" Then
                        .D1CG = False
                    Else
                        .D1CG = True
                    End If

                    .moltD2CG = cella(renD2CG, renDrond)
                    .docD2CG = cella(renD2CG, renLfilettoTesta)
                    If .docD2CG = "" Then
                        .D2CG = False
                    Else
                        .D2CG = True
                    End If
                    'le viti
                    ReDim Preserve .Vite(.Nviti - 1)
                    For r = 0 To .Nviti - 1
                        With .Vite(r)
                            riga = tabViti + r
                            .denominazione = cella(riga, colDenominazioneVite)
                            .codice = cella(riga, colCodiceVite)
                            .Dgambo = cella(riga, renDgambo)
                            .Dnucleo = cella(riga, renDnucleo)
                            .Dfiletto = cella(riga, renDfiletto)
                            .Dtesta = cella(riga, renDtesta)
                            .Lvite = cella(riga, renLvite)
                            .Lfiletto = cella(riga, renLfiletto)
                            .fuk = cella(riga, renfuk)
                            .Drond = cella(riga, renDrond)
                            ' For double-thread screws, column 8 is moved to the tip-side length,
                            ' the plain thread length is zeroed, and column 11 gives the head-side
                            ' length.
                            If archivio.catalogo(c).tipoViti = tipi.doppioFiletto Then
                                .LfilettoLatoPunta = .Lfiletto
                                .Lfiletto = 0
                                .LfilettoLatoTesta = cella(riga, renLfilettoTesta)
                            End If
                        End With
                    Next
                End With
            Next
            ' Clearing the workbook is the success signal checked by the constructor.
            Wb = Nothing

        Catch
            ' Error 13 is the VB type-mismatch error, raised when a cell value cannot be converted
            ' to its field type. Both messages report the sheet name and the last row reached.
            If Err.Number = 13 Then
                MessageBox.Show("L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " & NScheda & ": riga = " & (riga + 1).ToString & " colonna = " & (c + 1).ToString & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("L'archivio viti non è caricabile. (problema in " & NScheda & ": riga = " & (riga + 1).ToString & "colonna = " & (c + 1).ToString & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)


            End If
        End Try

    End Sub

#End Region
    ''' <summary>
    ''' Writes the archive first, then reads the index, appends one entry and rewrites the whole
    ''' index.
    ''' </summary>
    Sub salvaCataloghi(ByVal nomeCatalogo As String, ByVal azienda As String, ByVal versione As String)

        ' Rejects an empty name or one with characters not allowed in file names, before any file
        ' is touched.
        If String.IsNullOrEmpty(nomeCatalogo) OrElse nomeCatalogo.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            MessageBox.Show("L'archivio viti non è salvabile. Nome del catalogo non valido: " & nomeCatalogo, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The directory is joined by plain concatenation, so it must end with a path separator.
        ' Create overwrites an existing catalogue with the same name.
        Dim file As New FileStream(DirCataloghi & nomeCatalogo, FileMode.Create)
        Dim binF As New BinaryFormatter
        binF.Serialize(file, archivio)
        binF.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        file.Close()
        Try
            ' A missing index file is not an error. Execution goes on with whatever
            ' `indiceCataloghi` already holds, while any other read failure aborts before the
            ' index is written.
            Using fileIndice As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim binFIndice As New BinaryFormatter
                indiceCataloghi = DirectCast(binFIndice.Deserialize(fileIndice), ArcIndiceCat)
            End Using
        Catch ex As FileNotFoundException

        Catch
            MessageBox.Show("L'indice dei cataloghi non è leggibile.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End Try
        ' This code stores entries from index 1 up to `nCat`. E.g. nCat 2 becomes 3, each array is
        ' resized to upper bound 3, and slot 3 gets the new entry.
        indiceCataloghi.nCat += 1
        ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        indiceCataloghi.IndiceAziende(indiceCataloghi.nCat) = azienda
        indiceCataloghi.NomiFileCat(indiceCataloghi.nCat) = nomeCatalogo
        indiceCataloghi.versione(indiceCataloghi.nCat) = versione
        ' The whole index is rewritten, replacing the previous file.
        Dim fileIndice1 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim binFIndice1 As New BinaryFormatter
        binFIndice1.Serialize(fileIndice1, indiceCataloghi)
        binFIndice1.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fileIndice1.Close()
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")
    End Sub

    ''' <summary>
    ''' `index` is the 1-based index position. Only the index entry is removed; the catalogue file
    ''' stays on disk.
    ''' </summary>
    Sub cancellaCatalogo(ByVal index As Short)
        'leggo l'indice
        Try
            Using fileIndice As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim binFIndice As New BinaryFormatter
                indiceCataloghi = DirectCast(binFIndice.Deserialize(fileIndice), ArcIndiceCat)
            End Using
        Catch
            Return

        End Try
        ' With 0 there is nothing to delete. The last entry is dropped by shrinking the arrays.
        ' Any other entry is removed by shifting later ones down, e.g. nCat 4 and index 2 copies
        ' entries 3 and 4 to 2 and 3, then shrinks to 3.
        Select Case index
            Case 0
                'non ce ne sono
                MessageBox.Show("Non esistono cataloghi da eliminare", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Case indiceCataloghi.nCat
                'ultimo
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
            Case Else
                'altri casi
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

        ' The updated index replaces the old file on disk.
        Dim fileIndice1 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim binFIndice1 As New BinaryFormatter
        binFIndice1.Serialize(fileIndice1, indiceCataloghi)
        binFIndice1.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fileIndice1.Close()
    End Sub

End Class
