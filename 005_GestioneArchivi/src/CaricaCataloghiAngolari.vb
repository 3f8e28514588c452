Imports DTG.Excel
Imports Gestione_Archivi.CataloghiAngolari
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
''' <summary>
''' Loads an angle-bracket catalogue from an Excel workbook, with one worksheet per product family
''' and one row per bracket. It serialises the result to a binary catalogue file and records that
''' file in a shared binary index, which cancellaCatalogo can later shrink.
''' </summary>
Public Class CaricaCataloghiAngolari
    ''' <summary>
    ''' Workbook opened by the loading constructor. It is released at the end of a successful
    ''' caricaAngolari, so cella and settaScheda work only before that point.
    ''' </summary>
    Dim Wb As ExcelWorkbook
    ''' <summary>
    ''' Current worksheet. Every cella read uses it, so settaScheda must be called first.
    ''' </summary>
    Dim sheet As ExcelWorksheet
    ''' <summary>
    ''' Catalogue being built; salvaCataloghi serialises it whole.
    ''' </summary>
    Dim archivio As ArcCat
    ''' <summary>
    ''' Index of saved catalogues, read from and rewritten to nomeIndice under DirCataloghi.
    ''' </summary>
    Dim indiceCataloghi As ArcIndiceCat
    Dim DirCataloghi As String
    Dim nomeIndice As String = "IndiceAngolari.Viv"
    ''' <summary>
    ''' Set by caricaAngolari on any read error so the constructor stops before anything is saved.
    ''' </summary>
    Dim caricamentoFallito As Boolean

    ''' <summary>
    ''' Reads the workbook at nomeFile, loads every sheet and saves the catalogue as
    ''' "&lt;company&gt;_Angolari.Vct" in DirC. Paths are built by plain concatenation, so DirC must
    ''' end with a path separator.
    ''' </summary>
    Public Sub New(ByVal DirC As String, ByVal volume As String, ByVal nomeFile As String)
        DirCataloghi = DirC
        Dim col_Azienda As Short = 4
        Dim col_percorsoImg As Short = 7
        Dim row_Azienda As Short = 1

        ExcelWorkbook.SetLicenseCode("YOUR-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)
        ' One catalogue entry per worksheet; caricaAngolari loops over this count.
        archivio.nProdotti = Nschede
        ' Company name and logo path come from the first sheet, row 1, columns 4 and 7.
        settaScheda(0)

        archivio.azienda = cella(row_Azienda, col_Azienda)
        archivio.ImgAzienda = cella(row_Azienda, col_percorsoImg)
        caricaAngolari()
        If caricamentoFallito Then Return

        ' Version string is today's date, the time of day and the volume text joined with no
        ' separator.
        archivio.versione = Today & TimeOfDay() & volume
        Dim nomeArchivio As String = archivio.azienda & "_Angolari.Vct"
        salvaCataloghi(nomeArchivio, archivio.azienda, archivio.versione)
    End Sub

    Public Sub New(ByVal DirC As String)
        DirCataloghi = DirC
    End Sub

    ''' <summary>
    ''' Default indexer with 1-based coordinates mapped to the library's 0-based cells; for example,
    ''' cella(10, 1) reads Cells(9, 0). The setter discards the value.
    ''' </summary>
    Default Public Property cella(ByVal row As Short, ByVal col As Short)
        Get
            Return sheet.Cells(row - 1, col - 1).Value
        End Get
        Set(ByVal value)

        End Set
    End Property
    Public Property NomeScheda
        Get
            Return sheet.Name
        End Get
        Set(value)

        End Set
    End Property

    ''' <summary>
    ''' Number of worksheets in the open workbook; the setter does nothing.
    ''' </summary>
    Public Property Nschede()
        Get
            Return Wb.Worksheets.Count
        End Get
        Set(ByVal value)

        End Set
    End Property

    ''' <summary>
    ''' Selects a worksheet by its 0-based position for later cella reads.
    ''' </summary>
    Public Sub settaScheda(ByVal no As Short)
        sheet = Wb.Worksheets(no)
    End Sub

    ''' <summary>
    ''' Fills archivio.catalogo from every sheet. Each bracket row has a fixed block in columns 1 to
    ''' 7, then a variable-length run starting at column 11 whose layout depends on counts read
    ''' along the way. A separate block of hole coordinates is located by two cells in that run.
    ''' </summary>
    Public Sub caricaAngolari()
        Dim i, no, j, iniziofori, nL As Short

        Dim rowCampione As Short = 4
        Dim colCampione As Short = 2
        Dim rowNumerotipologie As Short = 4
        Dim colNumerotipologie As Short = 4
        Dim rowInizioAngolari As Short = 10
        Dim colDenominazione As Short = 1
        Dim colCodice As Short = 2
        Dim colAltezza As Short = 3
        Dim colBase As Short = 4
        Dim colLarghezza As Short = 5
        Dim colspessoreAltezza As Short = 6
        Dim colSpessoreBase As Short = 7
        Dim colTotaleForiAltezza As Short = 10
        ' Column cursor for the variable part of a row. It is incremented before each read, so it
        ' always names the column just read, and the error message reports it.
        Dim inizioincremento As Short

        Dim col As Short
        Dim nome As String = ""
        Try
            For no = 0 To archivio.nProdotti - 1
                Call settaScheda(no)
                nome = NomeScheda
                ' Grows the catalogue by one slot per sheet and keeps the entries already filled.
                ReDim Preserve archivio.catalogo(no)
                With archivio.catalogo(no)
                    ' Reads the cell at row 2, column 4 of the sheet; the next line reads the
                    ' bracket count at row 4, column 4.
                    .DenominazioneAngolare = cella(colCampione, rowCampione)
                    .nAngolari = cella(colNumerotipologie, rowNumerotipologie)
                    ' Upper bound nAngolari gives nAngolari + 1 slots; the loop below fills
                    ' indexes 0 to nAngolari - 1.
                    ReDim Preserve archivio.catalogo(no).Angolare(.nAngolari)
                    ' Bracket rows start at row 10; bracket i is on row 10 + i.
                    iniziofori = rowInizioAngolari
                    For i = 0 To .nAngolari - 1
                        j = iniziofori + i
                        .Angolare(i).denominazioneAngolare = cella(j, colDenominazione)
                        .Angolare(i).codice = cella(j, colCodice)
                        .Angolare(i).altezza = cella(j, colAltezza)
                        .Angolare(i).base = cella(j, colBase)
                        .Angolare(i).Larghezza = cella(j, colLarghezza)
                        .Angolare(i).spessoreAltezza = cella(j, colspessoreAltezza)
                        .Angolare(i).spessoreBase = cella(j, colSpessoreBase)

                        ' The fixer count for the height side is at column 11. Each fixer then
                        ' takes 4 cells (type, name, diameter, count of lengths), followed by 2
                        ' cells per length. Each length whose Rk flag is True adds 4 more cells.
                        inizioincremento = colTotaleForiAltezza + 1
                        .Angolare(i).ForiAltezza.noFissanti = cella(j, inizioincremento)
                        ' A zero count gives ReDim x(-1), an empty array, so the loop below is
                        ' skipped.
                        ReDim .Angolare(i).ForiAltezza.fissanti(.Angolare(i).ForiAltezza.noFissanti - 1)
                        For col = 0 To .Angolare(i).ForiAltezza.noFissanti - 1
                            inizioincremento = inizioincremento + 1
                            ' CInt fails on non-numeric text, which ends up in the Catch below.
                            .Angolare(i).ForiAltezza.fissanti(col).tipo = CInt(cella(j, inizioincremento))

                            inizioincremento = inizioincremento + 1
                            .Angolare(i).ForiAltezza.fissanti(col).nome = cella(j, inizioincremento)
                            inizioincremento = inizioincremento + 1
                            .Angolare(i).ForiAltezza.fissanti(col).d = cella(j, inizioincremento)
                            inizioincremento = inizioincremento + 1
                            .Angolare(i).ForiAltezza.fissanti(col).noLpossibili = cella(j, inizioincremento)
                            ReDim .Angolare(i).ForiAltezza.fissanti(col).L(.Angolare(i).ForiAltezza.fissanti(col).noLpossibili - 1)
                            ReDim .Angolare(i).ForiAltezza.fissanti(col).Rkassegnato(.Angolare(i).ForiAltezza.fissanti(col).noLpossibili - 1)
                            For nL = 0 To .Angolare(i).ForiAltezza.fissanti(col).noLpossibili - 1
                                inizioincremento = inizioincremento + 1
                                .Angolare(i).ForiAltezza.fissanti(col).L(nL) = cella(j, inizioincremento)
                                inizioincremento = inizioincremento + 1
                                .Angolare(i).ForiAltezza.fissanti(col).Rkassegnato(nL) = cella(j, inizioincremento)
                                ' Example: one fixer with one unflagged length reads columns 12 to
                                ' 17. If that length is flagged, columns 18 to 21 hold its tension
                                ' and shear Rk and yM.
                                If .Angolare(i).ForiAltezza.fissanti(col).Rkassegnato(nL) = True Then
                                    ' These arrays grow only to the current length index, so slots
                                    ' for earlier unflagged lengths keep default values.
                                    ReDim Preserve .Angolare(i).ForiAltezza.fissanti(col).RkTraz(nL), .Angolare(i).ForiAltezza.fissanti(col).RkTag(nL)
                                    ReDim Preserve .Angolare(i).ForiAltezza.fissanti(col).yMTraz(nL), .Angolare(i).ForiAltezza.fissanti(col).yMTag(nL)
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiAltezza.fissanti(col).RkTraz(nL) = cella(j, inizioincremento)
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiAltezza.fissanti(col).yMTraz(nL) = cella(j, inizioincremento)
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiAltezza.fissanti(col).RkTag(nL) = cella(j, inizioincremento)
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiAltezza.fissanti(col).yMTag(nL) = cella(j, inizioincremento)
                                End If
                            Next
                            ',Rk,yM
                        Next
                        ' The base-side fixers follow directly after the last height-side cell and
                        ' use the same layout.
                        inizioincremento = inizioincremento + 1
                        .Angolare(i).ForiBase.noFissanti = cella(j, inizioincremento)
                        ReDim .Angolare(i).ForiBase.fissanti(.Angolare(i).ForiBase.noFissanti - 1)
                        For col = 0 To .Angolare(i).ForiBase.noFissanti - 1
                            inizioincremento = inizioincremento + 1
                            .Angolare(i).ForiBase.fissanti(col).tipo = CInt(cella(j, inizioincremento))

                            inizioincremento = inizioincremento + 1
                            .Angolare(i).ForiBase.fissanti(col).nome = cella(j, inizioincremento)
                            inizioincremento = inizioincremento + 1
                            .Angolare(i).ForiBase.fissanti(col).d = cella(j, inizioincremento)
                            inizioincremento = inizioincremento + 1
                            .Angolare(i).ForiBase.fissanti(col).noLpossibili = cella(j, inizioincremento)
                            ReDim .Angolare(i).ForiBase.fissanti(col).L(.Angolare(i).ForiBase.fissanti(col).noLpossibili - 1)

                            ReDim .Angolare(i).ForiBase.fissanti(col).Rkassegnato(.Angolare(i).ForiBase.fissanti(col).noLpossibili - 1)
                            For nL = 0 To .Angolare(i).ForiBase.fissanti(col).noLpossibili - 1
                                inizioincremento = inizioincremento + 1
                                .Angolare(i).ForiBase.fissanti(col).L(nL) = cella(j, inizioincremento)
                                inizioincremento = inizioincremento + 1
                                .Angolare(i).ForiBase.fissanti(col).Rkassegnato(nL) = cella(j, inizioincremento)
                                If .Angolare(i).ForiBase.fissanti(col).Rkassegnato(nL) = True Then
                                    ReDim Preserve .Angolare(i).ForiBase.fissanti(col).RkTraz(nL), .Angolare(i).ForiBase.fissanti(col).RkTag(nL)
                                    ReDim Preserve .Angolare(i).ForiBase.fissanti(col).yMTraz(nL), .Angolare(i).ForiBase.fissanti(col).yMTag(nL)
                                    'Rk1,yM1,Rk1_tag,yM1_tag
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiBase.fissanti(col).RkTraz(nL) = cella(j, inizioincremento)
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiBase.fissanti(col).yMTraz(nL) = cella(j, inizioincremento)
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiBase.fissanti(col).RkTag(nL) = cella(j, inizioincremento)
                                    inizioincremento = inizioincremento + 1
                                    .Angolare(i).ForiBase.fissanti(col).yMTag(nL) = cella(j, inizioincremento)
                                End If

                            Next
                        Next
                        inizioincremento = inizioincremento + 1
                        .Angolare(i).RotazioneBloccata = cella(j, inizioincremento)
                        inizioincremento = inizioincremento + 1
                        .Angolare(i).img = cella(j, inizioincremento)
                        ' These two cells give the row and column of the block listing the small
                        ' holes. The cursor is then moved past both cells.
                        Dim xCella As Short = cella(j, inizioincremento + 1)
                        Dim yCella As Short = cella(j, inizioincremento + 2)
                        inizioincremento = inizioincremento + 2

                        inizioincremento = inizioincremento + 1
                        ' Number of holes on the height side, which sizes the coordinate arrays
                        ' filled below.
                        .Angolare(i).ForiAltezza.noForiPieno = cella(j, inizioincremento)

                        inizioincremento = inizioincremento + 1   'celle aggiunte 14_08_2015 con relativo salvataggio nel modulo apposito
                        .Angolare(i).img1reportAngolare = cella(j, inizioincremento)
                        inizioincremento = inizioincremento + 1
                        .Angolare(i).img2reportAngolare = cella(j, inizioincremento)
                        inizioincremento = inizioincremento + 1
                        .Angolare(i).dxf2DAngolare = cella(j, inizioincremento)
                        inizioincremento = inizioincremento + 1
                        .Angolare(i).dxf3DAngolare = cella(j, inizioincremento)
                        inizioincremento = inizioincremento + 1
                        .Angolare(i).dwg3DAngolare = cella(j, inizioincremento)

                        ' A zero hole count gives empty arrays and no reads.
                        ReDim .Angolare(i).ForiAltezza.XYforiPiccoli(.Angolare(i).ForiAltezza.noForiPieno - 1)
                        ReDim .Angolare(i).ForiAltezza.LavoraEstrazione(.Angolare(i).ForiAltezza.noForiPieno - 1)
                        Dim ProgressiveForiAltezza As Integer = -1
                        ' Each hole takes one row of the block starting at xCella: x in column
                        ' yCella, y in the next column, and the extraction flag in the one after.
                        For row = 0 To .Angolare(i).ForiAltezza.noForiPieno - 1
                            .Angolare(i).ForiAltezza.XYforiPiccoli(row).x = cella(xCella + row, yCella)
                            .Angolare(i).ForiAltezza.XYforiPiccoli(row).y = cella(xCella + row, yCella + 1)
                            .Angolare(i).ForiAltezza.LavoraEstrazione(row) = cella(xCella + row, yCella + 2)
                        Next
                    Next
                End With
            Next
            ' Reached only if every sheet loaded.
            Wb = Nothing
        Catch
            ' Any failure stops the load. j and inizioincremento pinpoint the cell reached, though
            ' inside the hole block the reported column is that of the last bracket-row read.
            caricamentoFallito = True
            ' VB error 13 is a type mismatch, meaning a cell held a value of the wrong kind.
            If Err.Number = 13 Then
                MessageBox.Show("L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " & nome & ": riga = " & j.ToString & " colonna = " & inizioincremento.ToString & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("L'archivio viti non è caricabile. (problema in " & nome & ": riga = " & j.ToString & "colonna = " & inizioincremento.ToString & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Writes the catalogue file first, then appends it to the index. If the index cannot be read,
    ''' the catalogue file stays written but is not indexed.
    ''' </summary>
    Public Sub salvaCataloghi(ByVal nomeCatalogo As String, ByVal azienda As String, ByVal versione As String)
        ' FileMode.Create overwrites an existing catalogue of the same name.
        Dim fs As New FileStream(DirCataloghi & nomeCatalogo, FileMode.Create)
        Dim bf As New BinaryFormatter
        bf.Serialize(fs, archivio)
        bf.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()

        ' A missing index file is ignored, so indiceCataloghi keeps its current value and becomes
        ' the base of a new index. Any other read failure aborts before the index is rewritten.
        Try
            Using fsindice As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim bfIndice As New BinaryFormatter
                indiceCataloghi = CType(bfIndice.Deserialize(fsindice), ArcIndiceCat)
            End Using
        Catch ex As FileNotFoundException

        Catch
            MessageBox.Show("L'indice dei cataloghi non è leggibile.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        ' Entries occupy positions 1 to nCat; position 0 is never written here. Example: with nCat
        ' = 2, the new entry goes to position 3 and the arrays get upper bound 3.
        indiceCataloghi.nCat += 1
        ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat), indiceCataloghi.NomiFileCat(indiceCataloghi.nCat), indiceCataloghi.versione(indiceCataloghi.nCat)
        indiceCataloghi.IndiceAziende(indiceCataloghi.nCat) = azienda
        indiceCataloghi.NomiFileCat(indiceCataloghi.nCat) = nomeCatalogo
        indiceCataloghi.versione(indiceCataloghi.nCat) = versione

        ' The whole index is rewritten, replacing the previous file.
        Dim fsindice1 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim bfIndice1 As New BinaryFormatter
        bfIndice1.Serialize(fsindice1, indiceCataloghi)
        bfIndice1.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fsindice1.Close()

        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")
    End Sub

    ''' <summary>
    ''' Removes entry index (1 to nCat) from the index file by shifting later entries down and
    ''' trimming the arrays. Catalogue files themselves are left on disk. If the index cannot be
    ''' read, the method returns silently.
    ''' </summary>
    Public Sub cancellaCatalogo(index As Short)
        Try
            Using fsindice As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim bfIndice As New BinaryFormatter
                indiceCataloghi = CType(bfIndice.Deserialize(fsindice), ArcIndiceCat)
            End Using
        Catch
            Return
        End Try
        ' Index 0 is the unused slot, so it is treated as "nothing to delete" and the file is not
        ' rewritten.
        Select Case index
            Case 0
                MessageBox.Show("Non esistono cataloghi da eliminare", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Removing the last entry only needs the count reduced and the arrays trimmed.
            Case indiceCataloghi.nCat
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat), indiceCataloghi.NomiFileCat(indiceCataloghi.nCat), indiceCataloghi.versione(indiceCataloghi.nCat)
            ' Example: with nCat = 3 and index 1, entries 2 and 3 move to 1 and 2, nCat becomes 2,
            ' and the arrays are trimmed to upper bound 2.
            Case Else
                Dim i As Integer
                For i = index To indiceCataloghi.nCat - 1
                    indiceCataloghi.IndiceAziende(i) = indiceCataloghi.IndiceAziende(i + 1)
                    indiceCataloghi.NomiFileCat(i) = indiceCataloghi.NomiFileCat(i + 1)
                    indiceCataloghi.versione(i) = indiceCataloghi.versione(i + 1)
                Next
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat), indiceCataloghi.NomiFileCat(indiceCataloghi.nCat), indiceCataloghi.versione(indiceCataloghi.nCat)
        End Select

        ' Saves only when an entry was actually removed.
        If index <> 0 Then
            Dim fsindice1 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
            Dim bfIndice1 As New BinaryFormatter
            bfIndice1.Serialize(fsindice1, indiceCataloghi)
            bfIndice1.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
            fsindice1.Close()
        End If
    End Sub
End Class
