Imports System.IO
Imports DTG.Excel, Strutture_Dati.componenteFerr


Public Class CaricaCataloghiALU

    ''' <summary>
    ''' Workbook opened by the loading constructor; it is set to Nothing once every sheet has been
    ''' read without an exception.
    ''' </summary>
    Dim Wb As ExcelWorkbook
    ''' <summary>
    ''' Current worksheet, chosen by settaScheda; cella, NomeScheda and every read in caricaALU go
    ''' through it, so it must be set before any cell is read.
    ''' </summary>
    Dim sheet As ExcelWorksheet
    ''' <summary>
    ''' Catalogue built sheet by sheet in caricaALU and then written whole by salvaCataloghi.
    ''' </summary>
    Dim archivio As CataloghiALU.ArcCat
    Dim indiceCataloghi As CataloghiALU.ArcIndiceCat
    Dim DirCataloghi As String
    ''' <summary>
    ''' Index file kept in the same directory as the catalogues; both salvaCataloghi and
    ''' cancellaCatalogo rewrite it.
    ''' </summary>
    Dim nomeIndice As String = "IndiceALU.Viv"
    ''' <summary>
    ''' Becomes True only at the end of a load with no exception, and the constructor saves nothing
    ''' unless it is True.
    ''' </summary>
    Dim caricamentoOk As Boolean

    ''' <summary>
    ''' Loads the workbook, takes the sheet count as the product count, and reads the company name
    ''' and image from the first sheet (row 1, columns 4 and 7). It then parses every sheet and,
    ''' only if that succeeds, writes the catalogue and adds it to the index.
    ''' </summary>
    Sub New(ByVal DirC As String, ByVal volume As String, ByVal nomeFile As String)
        Dim iRD As Short, iCD As Short, iRL As Short
        Dim iRQT As Short, iCQ As Short, iRP As Short
        iRD = 4 : iCD = 7 : iRL = 1
        DirCataloghi = DirC
        'apertura Workbook catalogo alluminio
        ExcelWorkbook.SetLicenseCode("YOUR-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)
        archivio.nProdotti = Nschede
        settaScheda(0)
        archivio.azienda = Me.cella(iRL, iRD)
        archivio.ImgAzienda = Me.cella(iRL, iCD)
        caricaALU()
        If Not caricamentoOk Then Exit Sub
        ' The version is today's date, the time of day and the volume text joined with no
        ' separator.
        archivio.versione = Today() & TimeOfDay() & volume
        ' The catalogue file name comes from the company cell, so two loads for the same company
        ' write to the same file.
        Dim NomeCataloografile As String = archivio.azienda & "_ALU.Vct"
        salvaCataloghi(NomeCataloografile, archivio.azienda, archivio.versione)
    End Sub
    ''' <summary>
    ''' Sets only the directory, for callers that need cancellaCatalogo and not a workbook load.
    ''' </summary>
    Sub New(ByVal DirC As String)
        DirCataloghi = DirC
    End Sub

    ''' <summary>
    ''' Takes 1-based row and column and shifts both to the 0-based cell indices of the current
    ''' sheet, so cella(1,1) is the top-left cell.
    ''' </summary>
    Default Property cella(ByVal row As Short, ByVal col As Short)
        Get
            Return sheet.Cells(row - 1, col - 1).Value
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
    Property Nschede()
        Get
            Return Wb.Worksheets.Count
        End Get
        Set(ByVal value)

        End Set
    End Property
    Sub settaScheda(ByVal no As Short)
        sheet = Wb.Worksheets(no)
    End Sub

    ''' <summary>
    ''' Each worksheet is one product. The product header lies in fixed cells, and each aluminium
    ''' profile takes one row from row 10 down. A row has eight fixed columns, then a
    ''' variable-length run whose position is tracked by iC0Q, then language names starting at a
    ''' column given in the header.
    ''' </summary>
    Sub caricaALU()
        Dim prodotto, lingua, ric As Short

        Dim iRD As Short, iCD As Short, iRlingue As Short
        Dim iRQT As Short, iCq As Short, iRP As Short 'riferimento quota profondità luce netta
        Dim iRdlg As Short, iCdlg As Short ' riferimento lunghezza drittima, larghezza drittima e guarnizione, ala appiattita
        Dim iRTdist As Short, iCTdist As Short
        iRD = 4 : iCD = 2 : iRQT = 4 : iCq = 3 : iRP = 4 : iRdlg = 4 : iCdlg = 5 : iRlingue = 4 : iCTdist = 5 : iRTdist = 5
        Dim iRprod, iC0 As Short
        iC0 = 1 : iRprod = 10
        Dim iCD0 As Short, iCQ0 As Short, iCq1 As Short
        Dim iCP As Short, iCI0 As Short, iCI1 As Short
        iCD0 = 2 : iCQ0 = 3 : iCq1 = 4 : iCP = 5 : iCI0 = 6 : iCI1 = 7


        Dim scheda As String = ""
        Dim iR As Short, iC0Q As Short

        Try
        For prodotto = 0 To archivio.nProdotti - 1
            settaScheda(prodotto)
            scheda = NomeScheda

            ' The catalogue array grows by one slot per sheet, so its index matches the sheet
            ' index.
            ReDim Preserve archivio.catalogo(prodotto)
            With archivio.catalogo(prodotto)
                ' Reads row 2, column 4 of the sheet.
                .DenominazioneALU = Me.cella(iCD, iRD)
                'inserimento denominazione in diverse lingue
                Dim nOCdlg, nORdlg As Short
                ' Row 2, column 9 holds a column number and row 2, column 10 a row number. The
                ' language count sits at that row and column, with the names in the cells to its
                ' right.
                nORdlg = Me.cella(2, 9)
                nOCdlg = Me.cella(2, 10)
                Dim nRdlg As Short
                ' Row 3, column 9 gives the first column of the per-profile language names read
                ' further down.
                nRdlg = Me.cella(3, 9)
                .nlingue = Me.cella(nOCdlg, nORdlg)
                ReDim .DenominazioneALULingua(.nlingue - 1)
                For lingua = 0 To .nlingue - 1
                    .DenominazioneALULingua(lingua) = Me.cella(nOCdlg, nORdlg + 1 + lingua)
                Next

                ' Reads row 3, column 4; the profile count on the next line comes from row 4,
                ' column 4.
                .Imgscarpa = cella(iCq, iRQT)
                .nALU = Me.cella(iRdlg, iRP)
                ' Row 5, column 4 must be "si"/"SI" or "no"/"NO". Any other value matches neither
                ' branch, so possibileInclinata and Lstecca keep whatever they already held.
                Select Case cella(iRTdist, iRlingue)
                    Case "si", "SI"
                        .possibileInclinata = True
                        .Lstecca = cella(iRTdist, iCTdist)
                    Case "no", "NO"
                        .possibileInclinata = False
                        .Lstecca = 0
                End Select

                Dim extraR As Short
                ReDim Preserve archivio.catalogo(prodotto).ALU(.nALU)

                extraR = 10
                For ric = 0 To .nALU - 1
                    ' Profile ric is on sheet row 10 + ric.
                    iR = iRprod + ric
                    With .ALU(ric)
                        .denominazione = cella(iR, iC0)
                        .codice = cella(iR, iC0 + 1)
                        .altezzaFondello = cella(iR, iC0 + 2)
                        .larghezzaFondello = cella(iR, iC0 + 3)
                        .spessoreFondello = cella(iR, iC0 + 4)
                        .LunghezzaAla = cella(iR, iC0 + 5)
                        .SpessoreAla = cella(iR, iC0 + 6)
                        ' Column 8 gives the column count. It is followed by count − 1 spacing
                        ' values, so a count of 1 gives an empty array and no columns read.
                        .fondello.noColonne = cella(iR, iC0 + 7)

                        ' iC0Q is always advanced before each read, so it holds the last column
                        ' read. For example, with 3 columns the spacings are in 9 and 10, and the
                        ' full and partial hole counts and spacings in 11–14. The fastener count
                        ' then comes from 15.
                        iC0Q = iC0 + 7
                        ReDim .fondello.interassi(.fondello.noColonne - 2)
                        For iC = 0 To .fondello.noColonne - 2
                            iC0Q = iC0Q + 1
                            .fondello.interassi(iC) = cella(iR, iC0Q)
                        Next
                        iC0Q = iC0Q + 1
                        .fondello.noForiPieno = cella(iR, iC0Q)
                        iC0Q = iC0Q + 1
                        .fondello.interasseForiPieno = cella(iR, iC0Q)
                        iC0Q = iC0Q + 1
                        .fondello.noForiParziale = cella(iR, iC0Q)
                        iC0Q = iC0Q + 1
                        .fondello.interasseForiParziale = cella(iR, iC0Q)
                        iC0Q = iC0Q + 1
                        .fondello.noFissanti = cella(iR, iC0Q)
                        ' Each base fastener takes four columns (type, name, diameter, count of
                        ' lengths), followed by that many length columns.
                        ReDim .fondello.fissanti(.fondello.noFissanti - 1)

                        For iC = 0 To .fondello.noFissanti - 1
                            iC0Q = iC0Q + 1
                            .fondello.fissanti(iC).tipo = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .fondello.fissanti(iC).nome = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .fondello.fissanti(iC).d = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .fondello.fissanti(iC).noLpossibili = cella(iR, iC0Q)
                            ' Sized with upper bound noLpossibili, while the loop fills only
                            ' indices 0 to noLpossibili − 1.
                            ReDim .fondello.fissanti(iC).L(.fondello.fissanti(iC).noLpossibili)
                            For ri = 0 To .fondello.fissanti(iC).noLpossibili - 1
                                iC0Q = iC0Q + 1
                                .fondello.fissanti(iC).L(ri) = cella(iR, iC0Q)
                            Next
                        Next

                        iC0Q = iC0Q + 1
                        .ala.noFissanti = cella(iR, iC0Q)
                        ' Each wing fastener takes eleven consecutive columns.
                        ReDim .ala.fissanti(.ala.noFissanti - 1)
                        For iC = 0 To .ala.noFissanti - 1
                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).tipo = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).nome = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            ' A cell equal to 1 sets the flag; any other value leaves the field as
                            ' it was.
                            If cella(iR, iC0Q) = 1 Then .ala.fissanti(iC).iVariabile = True
                            iC0Q = iC0Q + 1
                            If cella(iR, iC0Q) = 1 Then .ala.fissanti(iC).DaETA = True
                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).iMinDaETA = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).iMaxDaETA = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).iFisso = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).daBordoLaterale = cella(iR, iC0Q)

                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).daBordoFrontale = cella(iR, iC0Q)

                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).d = cella(iR, iC0Q)
                            iC0Q = iC0Q + 1
                            .ala.fissanti(iC).noConsigliato = cella(iR, iC0Q)
                        Next
                        iC0Q = iC0Q + 1
                        .img = cella(iR, iC0Q)

                        iC0Q = iC0Q + 1
                        ' These two cells give the first row and column of this profile's
                        ' hole-coordinate table elsewhere on the same sheet.
                        Dim iR0Img2D, iC0Img2D As Short
                        iR0Img2D = cella(iR, iC0Q)

                        iC0Q = iC0Q + 1
                        iC0Img2D = cella(iR, iC0Q)

                        iC0Q = iC0Q + 1
                        .img1reportALU = cella(iR, iC0Q)

                        iC0Q = iC0Q + 1
                        .img2reportALU = cella(iR, iC0Q)

                        iC0Q = iC0Q + 1
                        .dxf2DALU = cella(iR, iC0Q)

                        iC0Q = iC0Q + 1
                        .dxf3DALU = cella(iR, iC0Q)
                        'inserimento denominazione n lingue
                        ReDim .DenominazioneALULingua(archivio.catalogo(prodotto).nlingue - 1)
                        For lingua = 0 To archivio.catalogo(prodotto).nlingue - 1
                            ' Names are read from the absolute column given by row 3, column 9,
                            ' not from iC0Q.
                            .DenominazioneALULingua(lingua) = cella(iR, nRdlg + lingua)
                        Next
                        ReDim .fondello.XYforiPiccoli(.fondello.noForiPieno - 1)
                        ReDim .fondello.XYforiPiccoliParziale(.fondello.noForiParziale - 1)
                        Dim nF As Short
                        nF = -1
                        ' Each row of the hole table holds x, y and a flag. y is stored negated,
                        ' and a flag of 1 also copies the point into the partial-hole list in
                        ' order.
                        For iC = 0 To .fondello.noForiPieno - 1
                            .fondello.XYforiPiccoli(iC).x = cella(iR0Img2D + iC, iC0Img2D)
                            .fondello.XYforiPiccoli(iC).y = -cella(iR0Img2D + iC, iC0Img2D + 1)
                            If cella(iR0Img2D + iC, iC0Img2D + 2) = 1 Then
                                ' nF is the index of the last partial hole filled. If more rows
                                ' are flagged than the declared partial count, the extra writes
                                ' fall outside the array and show a message instead of failing the
                                ' load.
                                nF = nF + 1
                                Try
                                    .fondello.XYforiPiccoliParziale(nF).x = .fondello.XYforiPiccoli(iC).x
                                    .fondello.XYforiPiccoliParziale(nF).y = .fondello.XYforiPiccoli(iC).y
                                Catch
                                    MessageBox.Show("numero fori parziali in " & .denominazione & " non corrisponde", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            End If
                        Next
                        ' Runs after the loop, so a mismatch in either direction is reported.
                        ' Loading still goes on, and in the overflow case both messages appear.
                        If nF <> .fondello.noForiParziale - 1 Then
                            MessageBox.Show("numero fori parziali in " & .denominazione & " non corrisponde", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End With
                Next
            End With
        Next

        Wb = Nothing
        caricamentoOk = True

        Catch
        ' Error 13 is the Visual Basic type-mismatch error, raised when a cell's value can't be
        ' converted to the field's type. The row and column shown are the last values of iR and
        ' iC0Q. They point at the failing cell only when the failure falls in the variable-length
        ' part of a profile row.
        If Err.Number = 13 Then
            MessageBox.Show("L'archivio viti non è caricabile. " & _
                                   "Un dato è inderito nel formato errato " & _
                                   "(cartella " & scheda & ": riga = " & iR.ToString() & _
                                   " colonna = " & iC0Q.ToString() & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("L'archivio viti non è caricabile. " & _
                                          "(problema in " & scheda & ": riga = " & iR.ToString() & _
                                          "colonna = " & iC0Q.ToString() & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        End Try

    End Sub


    ''' <summary>
    ''' Writes the catalogue, then reads the index, appends the new entry and writes the index back.
    ''' If the index can't be read for a reason other than a missing file, the catalogue file stays
    ''' written but the index is left unchanged.
    ''' </summary>
    Sub salvaCataloghi(ByVal nomeCatalogo As String, ByVal azienda As String, versione As String)
        Dim fs As FileStream
        ' The directory and file name are concatenated directly, so DirCataloghi must end with a
        ' path separator; FileMode.Create replaces an existing file.
        fs = New FileStream(DirCataloghi & nomeCatalogo, FileMode.Create)
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        bf.Serialize(fs, archivio)
        bf.AssemblyFormat = System.Runtime.Serialization.formatters.FormatterAssemblyStyle.Simple
        fs.Close()

        Dim bfI As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            Using fsIn As New FileStream(DirCataloghi & nomeIndice, IO.FileMode.Open)
                bfI = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                indiceCataloghi = bfI.Deserialize(fsIn)
            End Using
        Catch ex As FileNotFoundException

        Catch
            MessageBox.Show("L'indice dei cataloghi non è leggibile.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Entries are kept at indices 1 to nCat, and slot 0 is left unused. For example, nCat 2
        ' becomes 3, the arrays get upper bound 3, and the new entry is stored at index 3.
        indiceCataloghi.nCat += 1
        ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        indiceCataloghi.IndiceAziende(indiceCataloghi.nCat) = azienda
        indiceCataloghi.NomiFileCat(indiceCataloghi.nCat) = nomeCatalogo
        indiceCataloghi.versione(indiceCataloghi.nCat) = versione
        Dim fsOc As FileStream
        fsOc = New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim bfOc As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter


        bfOc.Serialize(fsOc, indiceCataloghi)
        bfOc.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fsOc.Close()
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")

    End Sub

    ''' <summary>
    ''' index uses the same 1-based positions as the index arrays. Only the index file is rewritten;
    ''' the catalogue file of the removed entry stays on disk.
    ''' </summary>
    Sub cancellaCatalogo(ByVal index As Short)
        Dim fs As FileStream
        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim bfI As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            Using fsIn As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                bfI = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                indiceCataloghi = bfI.Deserialize(fsIn)
            End Using
        Catch
            ' An index that is missing or unreadable ends the call silently, with nothing changed.
            Return
        End Try
        Select Case index
            ' This case is tested first, so index 0 is rejected even when nCat is also 0.
            Case 0
                MessageBox.Show("Non esistono cataloghi da eliminare", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Case indiceCataloghi.nCat
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
            Case Else
                ' Shifts every later entry down by one before the last slot is dropped. For
                ' example, with nCat 3 and index 1, entries 2 and 3 move to 1 and 2, and nCat
                ' becomes 2.
                For i As Short = index To indiceCataloghi.nCat - 1
                    indiceCataloghi.IndiceAziende(i) = indiceCataloghi.IndiceAziende(i + 1)
                    indiceCataloghi.NomiFileCat(i) = indiceCataloghi.NomiFileCat(i + 1)
                    indiceCataloghi.versione(i) = indiceCataloghi.versione(i + 1)
                Next
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        End Select
        ' The whole index is rewritten, replacing the previous file.
        fs = New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        bf.Serialize(fs, indiceCataloghi)
        bf.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub
End Class
