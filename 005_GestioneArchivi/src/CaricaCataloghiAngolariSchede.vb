Imports DTG
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Public Class CaricaCataloghiAngolariSchede
    ''' <summary>
    ''' Held open only while a workbook is being loaded; caricaAngolari sets it to Nothing after
    ''' every sheet has been read successfully.
    ''' </summary>
    Private Wb As Excel.ExcelWorkbook
    Private sheet As Excel.ExcelWorksheet
    ''' <summary>
    ''' Catalog built in memory from the workbook: general data, product count and one catalogo
    ''' entry per worksheet. salvaCataloghi serializes it as a whole.
    ''' </summary>
    Private archivio As CataloghiAngolariSchede.ArcCat
    ''' <summary>
    ''' In-memory copy of the catalog index file. It is reloaded from disk before each change and
    ''' then written back in full. Entries use positions 1..nCat and position 0 is left unused.
    ''' </summary>
    Private indiceCataloghi As CataloghiAngolariSchede.ArcIndiceCat
    ''' <summary>
    ''' The file names are appended to this path directly, so the directory passed in must already
    ''' end with a path separator.
    ''' </summary>
    Private DirCataloghi As String
    Private nomeIndice As String = "IndiceAngolariSchede.Viv"
    ''' <summary>
    ''' Set only when caricaAngolari finishes every sheet. The constructor checks it to decide
    ''' whether anything gets saved.
    ''' </summary>
    Private caricamentoOk As Boolean

    ''' <summary>
    ''' Full import: opens the workbook, reads the general data from the first sheet, parses every
    ''' sheet into archivio, and only if all of that succeeds writes the catalog file and adds it to
    ''' the index.
    ''' </summary>
    Sub New(DirC As String, volume As String, nomeFile As String)
        'apre il wb. Estra i dati generali

        DirCataloghi = DirC

        Dim rigaNomeProdotto As Short = 4
        Dim rigaAziende As Short = 7
        Dim ColonnaDatiGenerlai As Short = 1

        Excel.ExcelWorkbook.SetLicenseCode("YOUR-LICENSE-CODE")
        Wb = Excel.ExcelWorkbook.ReadXLSX(nomeFile)
        ' The product count has to be set before caricaAngolari runs, because its loop treats
        ' every worksheet as one product.
        archivio.nProdotti = Nschede
        ' The general data below is read from the first worksheet, so the current sheet must be
        ' selected before cella is used.
        settaScheda(0)
        archivio.azienda = Me.cella(ColonnaDatiGenerlai, rigaNomeProdotto)
        archivio.ImgAzienda = Me.cella(ColonnaDatiGenerlai, rigaAziende)

        caricaAngolari()
        ' If any sheet failed to parse, the user has already seen a message, and nothing is
        ' written to disk.
        If Not caricamentoOk Then Exit Sub
        ' The version string joins the current date, the time of day and the volume text passed
        ' in, with no separators between them.
        archivio.versione = Today & TimeOfDay() & volume
        ' The catalog file is named after the company text read from the sheet. For example, "ABC"
        ' gives "ABC_AngolariScheda.Vct". Loading the same company again therefore overwrites the
        ' same file.
        Dim nomeCatalogo As String = archivio.azienda & "_AngolariScheda.Vct"
        salvaCataloghi(nomeCatalogo, archivio.azienda, archivio.versione)
    End Sub
    ''' <summary>
    ''' Index-only constructor used by cancellaCatalogo. No workbook is opened, so cella,
    ''' NomeScheda, Nschede and settaScheda cannot be used on an instance built this way.
    ''' </summary>
    Sub New(DirC As String)
        'per la lettura degli indicii
        DirCataloghi = DirC
    End Sub

#Region "dati generali"
    ''' <summary>
    ''' Default property that reads a cell of the current sheet using 1-based indexes. The first
    ''' argument is passed to the sheet as the row and the second as the column.
    ''' </summary>
    Default Public Property cella(row As Short, col As Short)
        Get
            ' The sheet's cell collection is zero-based, so both indexes drop by one. For example,
            ' cella(10, 1) reads the sheet's row 9, column 0.
            Return sheet.Cells(row - 1, col - 1).Value
        End Get
        Set(value)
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
    ''' Number of worksheets in the open workbook. Each worksheet is read as one product.
    ''' </summary>
    Public Property Nschede
        Get
            Return Wb.Worksheets.Count
        End Get
        Set(value)

        End Set
    End Property

    ''' <summary>
    ''' Changes which worksheet cella and NomeScheda read from. The index is zero-based, following
    ''' the workbook's worksheet collection.
    ''' </summary>
    Public Sub settaScheda(no As Short)
        sheet = Wb.Worksheets(no)
    End Sub
#End Region

#Region "TASSELLI"

#End Region

#Region "Carica file excel NUOVO"
    ''' <summary>
    ''' Result of parsing one sheet. ret is True on success, and motivo carries the message shown to
    ''' the user when ret is False.
    ''' </summary>
    Public Structure responso
        Dim ret As Boolean
        Dim motivo As String
    End Structure

    ''' <summary>
    ''' Walks every worksheet in order and reads the header cells that choose the parser for that
    ''' sheet. The sheet is then handed to angolari, viti or tasselli. The first failure shows a
    ''' message and stops the whole load.
    ''' </summary>
    Sub caricaAngolari()

        Dim i As Short
        Dim colonnaStaffe As Short = 4
        Dim rigaPunzoneAng As Short = 2
        Dim rigaNoSchedeA As Short = 4
        Dim colonnaNoSchedeA As Short = 4

        'tipi controllo
        Dim nomeCorrente As String = ""
        Dim responso As responso


        ' Cleared first so that any early exit below leaves the load marked as failed.
        caricamentoOk = False
        Try
            'caricameno angolri
            For i = 0 To archivio.nProdotti - 1
                ' The sheet name is kept so that error messages can say which sheet caused the
                ' problem.
                settaScheda(i)
                nomeCorrente = NomeScheda

                ' Grows the catalog array by one slot for each sheet, so entry i always matches
                ' worksheet i.
                ReDim Preserve archivio.catalogo(i)

                ' Sheet header: the name comes from row 2, column 4, and the anchor count from row
                ' 4, column 4. The anchor type comes from row 5, column 4 and is compared with the
                ' tipiAncoraggio values.
                archivio.catalogo(i).DenominazioneAncoraggio = Me.cella(rigaPunzoneAng, colonnaStaffe)
                archivio.catalogo(i).nAncoraggi = Me.cella(colonnaNoSchedeA, rigaNoSchedeA)
                archivio.catalogo(i).tipoAncoraggio = Me.cella(5, rigaNoSchedeA)

                ' Angle brackets, foundation plates and floor plates share one row layout, so all
                ' three go to angolari. Screws and anchors each have their own parser.
                Select Case archivio.catalogo(i).tipoAncoraggio
                    Case CataloghiAngolariSchede.tipiAncoraggio.angolare, CataloghiAngolariSchede.tipiAncoraggio.piastraFondazione, CataloghiAngolariSchede.tipiAncoraggio.piastraPiano
                        responso = angolari(archivio.catalogo(i), nomeCorrente, i)
                        If responso.ret = False Then
                            MessageBox.Show(responso.motivo, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    Case CataloghiAngolariSchede.tipiAncoraggio.viti
                        responso = viti(archivio.catalogo(i), nomeCorrente, i)
                        If responso.ret = False Then
                            MessageBox.Show(responso.motivo, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    Case CataloghiAngolariSchede.tipiAncoraggio.tasselli
                        responso = tasselli(archivio.catalogo(i), nomeCorrente, i)
                        If responso.ret = False Then
                            MessageBox.Show(responso.motivo, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    ' A type code that matches none of the cases stops the load just as a parsing
                    ' error does.
                    Case Else
                        MessageBox.Show("Tipo di ancoraggio non riconosciuto (cartella " & nomeCorrente & ")", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select
                
            Next
            ' The workbook reference is released only after a complete load. Any Exit Sub above
            ' leaves it set.
            Wb = Nothing
            caricamentoOk = True
        Catch
            ' Catches errors outside the per-sheet parsers, such as a header cell whose value
            ' cannot be converted to the target field.
            MessageBox.Show("Problema lettura iniziale", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reads one anchor-type sheet. Row riga of the catalog comes from sheet row 10 + riga, and
    ''' each attribute has a fixed column from 1 to 21. The filled array is stored back into
    ''' archivio.catalogo(i).
    ''' </summary>
    Function tasselli(catalogo As CataloghiAngolariSchede.cataloghi, schedaAperta As String, i As Short) As responso

        'tipi controllo
        Dim rigaCella As Short
        Dim colonnaCella As Short

        'colonne derietri
        Dim Cdenominazione As Short = 1
        Dim CPagCodice As Short = 2
        Dim Caltezza As Short = 3
        Dim Cbase As Short = 4
        Dim Ctipo As Short = 5

        Dim CTipoFerr As Short = 6
        Dim CTipoSupp As Short = 7
        Dim CDiam As Short = 8
        Dim CClasse As Short = 9
        Dim CDiamRond As Short = 10

        Dim CIncasso As Short = 11
        Dim CProfonInCA As Short = 12
        Dim crkTagliocls As Short = 13
        Dim cymTagliocls As Short = 14
        Dim crkTrazcls As Short = 15
        Dim cymTrazCla As Short = 16
        Dim cNrkp As Short = 17

        'codice inizio dati
        Dim rigaInizioCod As Short = 10

        'per salvataggio archivio
        Try
            ' ReDim Preserve sizes the array with an upper bound of nAncoraggi, which gives
            ' nAncoraggi + 1 slots. The loop fills slots 0 to nAncoraggi - 1.
            ReDim Preserve catalogo.Tasselli(catalogo.nAncoraggi)
            rigaInizioCod = 10
            ' For example, with nAncoraggi = 3, rows 10, 11 and 12 are read into slots 0, 1 and 2.
            For riga = 0 To catalogo.nAncoraggi - 1
                rigaCella = rigaInizioCod + riga
                catalogo.Tasselli(riga).denominazioneTassello = Me.cella(rigaCella, Cdenominazione)
                catalogo.Tasselli(riga).codice = Me.cella(rigaCella, CPagCodice)
                catalogo.Tasselli(riga).altezzaMinRadice = Me.cella(rigaCella, Caltezza)
                catalogo.Tasselli(riga).baseMinRadice = Me.cella(rigaCella, Cbase)
                catalogo.Tasselli(riga).tipoSoll = Me.cella(rigaCella, Ctipo)
                catalogo.Tasselli(riga).tipoferr = Me.cella(rigaCella, CTipoFerr)

                catalogo.Tasselli(riga).Supporto = Me.cella(rigaCella, CTipoSupp)
                catalogo.Tasselli(riga).diametro = Me.cella(rigaCella, CDiam)
                catalogo.Tasselli(riga).classe = Me.cella(rigaCella, CClasse)
                catalogo.Tasselli(riga).diametroRondella = Me.cella(rigaCella, CDiamRond)
                catalogo.Tasselli(riga).incassoNelLegno = Me.cella(rigaCella, CIncasso)
                catalogo.Tasselli(riga).ProfonditàNelCA = Me.cella(rigaCella, CProfonInCA)
                catalogo.Tasselli(riga).RkTagCA = Me.cella(rigaCella, crkTagliocls)
                catalogo.Tasselli(riga).yMTagCA = Me.cella(rigaCella, cymTagliocls)
                catalogo.Tasselli(riga).RkTrazCA = Me.cella(rigaCella, crkTrazcls)
                catalogo.Tasselli(riga).yMTrazCA = Me.cella(rigaCella, cymTrazCla)

                ' Five consecutive columns, 17 to 21, hold one value for each range suffix in the
                ' field names.
                catalogo.Tasselli(riga).Nrkp20_25 = Me.cella(rigaCella, cNrkp)
                catalogo.Tasselli(riga).Nrkp25_30 = Me.cella(rigaCella, cNrkp + 1)
                catalogo.Tasselli(riga).Nrkp30_37 = Me.cella(rigaCella, cNrkp + 2)
                catalogo.Tasselli(riga).Nrkp40_50 = Me.cella(rigaCella, cNrkp + 3)
                catalogo.Tasselli(riga).Nrkp50_60 = Me.cella(rigaCella, cNrkp + 4)

            Next
            ' The parsed array is written into the shared archive at the sheet's index. This is
            ' what makes the result visible to salvaCataloghi.
            archivio.catalogo(i).Tasselli = catalogo.Tasselli
            Return New responso With {.ret = True, .motivo = ""}
        Catch
            ' Error 13 is the VB type-mismatch code, raised when a cell's value cannot be
            ' converted to the target field type. Every other error falls through to the generic
            ' message.
            If Err.Number = 13 Then
                Return New responso With {.ret = False, .motivo = "L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " & schedaAperta & ": riga = " & rigaCella.ToString & " colonna = " & colonnaCella.ToString & ")"}
            Else
                Return New responso With {.ret = False, .motivo = "L'archivio viti non è caricabile. (problema in " & schedaAperta & ": riga = " & rigaCella.ToString & "colonna = " & colonnaCella.ToString & ")"}
            End If
        End Try


    End Function
    ''' <summary>
    ''' Reads one angle or plate sheet. The first nine columns are fixed. After those, the row has a
    ''' variable-length run of columns, walked with the colonnaSupporto cursor: height fasteners,
    ''' base fasteners, then steel values and the image.
    ''' </summary>
    Function angolari(catalogo As CataloghiAngolariSchede.cataloghi, schedaAperta As String, i As Short) As responso

        'tipi controllo
        Dim rigaCella As Short
        Dim colonnaSupporto As Short

        'colonne derietri
        Dim Cdenominazione As Short = 1
        Dim CPagCodice As Short = 2
        Dim Caltezza As Short = 3
        Dim Cbase As Short = 4
        Dim Clarghezza As Short = 5

        Dim CspessAlt As Short = 6
        Dim CspessBase As Short = 7
        Dim Ckt As Short = 8
        Dim CtipoRit As Short = 9

        'codice inizio dati
        Dim rigaInizioCod As Short = 10

        'per salvataggio archivio
        Try
            ReDim Preserve catalogo.Angolare(catalogo.nAncoraggi)
            rigaInizioCod = 10
            ' Catalog row riga is read from sheet row 10 + riga. Because the column layout depends
            ' on the fastener counts and types, every row is walked on its own.
            For riga = 0 To catalogo.nAncoraggi - 1
                rigaCella = rigaInizioCod + riga
                catalogo.Angolare(riga).denominazioneAngolare = Me.cella(rigaCella, Cdenominazione)
                catalogo.Angolare(riga).codice = Me.cella(rigaCella, CPagCodice)
                catalogo.Angolare(riga).altezza = Me.cella(rigaCella, Caltezza)
                catalogo.Angolare(riga).base = Me.cella(rigaCella, Cbase)
                catalogo.Angolare(riga).Larghezza = Me.cella(rigaCella, Clarghezza)
                catalogo.Angolare(riga).spessoreAltezza = Me.cella(rigaCella, CspessAlt)
                catalogo.Angolare(riga).spessoreBase = Me.cella(rigaCella, CspessBase)
                catalogo.Angolare(riga).kt = Me.cella(rigaCella, Ckt)
                catalogo.Angolare(riga).tipoRitegno = Me.cella(rigaCella, CtipoRit)

                'altezza
                colonnaSupporto = CtipoRit + 1
                ' Column 10 holds the number of height fasteners. Each height fastener then takes
                ' 11 consecutive columns: tipo, supporto, nome, d, L, classe, pezzi and four Rk
                ' values.
                catalogo.Angolare(riga).ForiAltezza.noFissanti = Me.cella(rigaCella, colonnaSupporto)
                ' A count of 0 gives ReDim with an upper bound of -1, which is an empty array. The
                ' loop below is then skipped and the cursor moves straight to the base count.
                ReDim catalogo.Angolare(riga).ForiAltezza.fissanti(catalogo.Angolare(riga).ForiAltezza.noFissanti - 1)
                ' The cursor is moved forward before each read, so it always points at the last
                ' column consumed. With 2 height fasteners, the fasteners fill columns 11 to 32.
                For j = 0 To catalogo.Angolare(riga).ForiAltezza.noFissanti - 1


                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).tipo = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).supporto = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).nome = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).d = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).L = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).classe = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).pezzi = Me.cella(rigaCella, colonnaSupporto)

                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).RkTaglioTRAVE = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).RkTaglioCOLONNA = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).RkTrazioneTRAVE = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiAltezza.fissanti(j).RkTrazioneCOLONNA = Me.cella(rigaCella, colonnaSupporto)

                Next
                ' The base fastener count follows straight after the last height fastener. That is
                ' column 33 in the two-fastener example.
                colonnaSupporto = colonnaSupporto + 1
                catalogo.Angolare(riga).ForiBase.noFissanti = Me.cella(rigaCella, colonnaSupporto)
                ReDim catalogo.Angolare(riga).ForiBase.fissanti(catalogo.Angolare(riga).ForiBase.noFissanti - 1)
                ' Each base fastener takes 7 shared columns, followed by either 9 anchor-specific
                ' columns or 4 generic Rk columns, depending on its tipo.
                For j = 0 To catalogo.Angolare(riga).ForiBase.noFissanti - 1
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiBase.fissanti(j).tipo = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiBase.fissanti(j).supporto = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiBase.fissanti(j).nome = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiBase.fissanti(j).d = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiBase.fissanti(j).L = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiBase.fissanti(j).classe = Me.cella(rigaCella, colonnaSupporto)
                    colonnaSupporto = colonnaSupporto + 1
                    catalogo.Angolare(riga).ForiBase.fissanti(j).pezzi = Me.cella(rigaCella, colonnaSupporto)

                    ' The tipo value has just been read, so it decides how many further columns
                    ' this fastener takes. A mismatch here shifts every later column in the row.
                    Select Case catalogo.Angolare(riga).ForiBase.fissanti(j).tipo
                        ' Anchor case: 7 + 9 = 16 columns. With the base count at column 33, one
                        ' anchor fills columns 34 to 49.
                        Case CataloghiAngolariSchede.tipoFerramenta.Tassello
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).RkTaglio = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).yMTaglio = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).RkTrazione = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).yMTrazione = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).Nrkp20_25 = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).Nrkp25_30 = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).Nrkp30_37 = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).Nrkp40_50 = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).Nrkp50_60 = Me.cella(rigaCella, colonnaSupporto)
                        ' Any other fastener type takes 7 + 4 = 11 columns, the same layout as a
                        ' height fastener.
                        Case Else

                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).RkTaglioTRAVE = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).RkTaglioCOLONNA = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).RkTrazioneTRAVE = Me.cella(rigaCella, colonnaSupporto)
                            colonnaSupporto = colonnaSupporto + 1
                            catalogo.Angolare(riga).ForiBase.fissanti(j).RkTrazioneCOLONNA = Me.cella(rigaCella, colonnaSupporto)
                    End Select

                Next
                ' The last three values follow the final base fastener. In the example with one
                ' anchor they fall at columns 50, 51 and 52.
                colonnaSupporto = colonnaSupporto + 1
                catalogo.Angolare(riga).Rkacciaio = Me.cella(rigaCella, colonnaSupporto)
                colonnaSupporto = colonnaSupporto + 1
                catalogo.Angolare(riga).YMacciaio = Me.cella(rigaCella, colonnaSupporto)
                colonnaSupporto = colonnaSupporto + 1
                catalogo.Angolare(riga).img = Me.cella(rigaCella, colonnaSupporto)
            Next
            archivio.catalogo(i).Angolare = catalogo.Angolare
            Return New responso With {.ret = True, .motivo = ""}
        Catch
            ' colonnaSupporto still holds the last column attempted, so the message points at the
            ' cell that failed.
            If Err.Number = 13 Then
                Return New responso With {.ret = False, .motivo = "L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " & schedaAperta & ": riga = " & rigaCella.ToString & " colonna = " & colonnaSupporto.ToString & ")"}
            Else
                Return New responso With {.ret = False, .motivo = "L'archivio viti non è caricabile. (problema in " & schedaAperta & ": riga = " & rigaCella.ToString & "colonna = " & colonnaSupporto.ToString & ")"}
            End If
        End Try

    End Function
    ''' <summary>
    ''' Reads one screw sheet. Catalog row riga comes from sheet row 10 + riga, and twelve fixed
    ''' columns from 1 to 12 map one-to-one onto the screw fields.
    ''' </summary>
    Function viti(catalogo As CataloghiAngolariSchede.cataloghi, schedaAperta As String, i As Short) As responso

        'tipi controllo
        Dim rigaCella As Short
        Dim colonnaCella As Short

        'colonne derietri
        Dim Cdenominazione As Short = 1
        Dim CPagCodice As Short = 2
        Dim ctiposoll As Short = 3
        Dim ctiposupp As Short = 4
        Dim ctipoferr As Short = 5

        Dim cdiametro As Short = 6
        Dim clunghezza As Short = 7
        Dim classe As Short = 8
        Dim cprofonodidnella As Short = 9
        Dim CrktagLegno As Short = 10

        Dim crkaccaioTaglio As Short = 11
        Dim cymacciaioTaaglio As Short = 12

        'codice inizio dati
        Dim rigaInizioCod As Short = 10

        'per salvataggio archivio
        Try
            ' As in tasselli, the upper bound is nAncoraggi, and the loop fills slots 0 to
            ' nAncoraggi - 1.
            ReDim Preserve catalogo.Viti(catalogo.nAncoraggi)
            rigaInizioCod = 10
            For riga = 0 To catalogo.nAncoraggi - 1
                rigaCella = rigaInizioCod + riga
                catalogo.Viti(riga).denominazioneVite = Me.cella(rigaCella, Cdenominazione)
                catalogo.Viti(riga).codice = Me.cella(rigaCella, CPagCodice)
                catalogo.Viti(riga).tipoSoll = Me.cella(rigaCella, ctiposoll)
                catalogo.Viti(riga).Supporto = Me.cella(rigaCella, ctiposupp)
                catalogo.Viti(riga).tipoFerr = Me.cella(rigaCella, ctipoferr)
                catalogo.Viti(riga).diametro = Me.cella(rigaCella, cdiametro)
                catalogo.Viti(riga).lunghezza = Me.cella(rigaCella, clunghezza)
                catalogo.Viti(riga).classe = Me.cella(rigaCella, classe)
                catalogo.Viti(riga).profondità = Me.cella(rigaCella, cprofonodidnella)
                catalogo.Viti(riga).RkTagLegno = Me.cella(rigaCella, CrktagLegno)
                catalogo.Viti(riga).Rkacciaio = Me.cella(rigaCella, crkaccaioTaglio)
                catalogo.Viti(riga).YMacciaio = Me.cella(rigaCella, cymacciaioTaaglio)

            Next
            ' The filled array is stored into the shared archive at the sheet's index.
            archivio.catalogo(i).Viti = catalogo.Viti
            Return New responso With {.ret = True, .motivo = ""}
        Catch
            If Err.Number = 13 Then
                Return New responso With {.ret = False, .motivo = "L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " & schedaAperta & ": riga = " & rigaCella.ToString & " colonna = " & colonnaCella.ToString & ")"}
            Else
                Return New responso With {.ret = False, .motivo = "L'archivio viti non è caricabile. (problema in " & schedaAperta & ": riga = " & rigaCella.ToString & "colonna = " & colonnaCella.ToString & ")"}
            End If
        End Try

    End Function
#End Region

#Region "salva"
    ''' <summary>
    ''' Writes the catalog file first, then loads the index, appends an entry and rewrites the index
    ''' file. The two files are written one after the other and are not updated as a single
    ''' operation.
    ''' </summary>
    Sub salvaCataloghi(nomeCatalogo As String, azienda As String, versione As String)
        'salva indice
        'salvafile catalogo
        Dim strmFile As New FileStream(DirCataloghi & nomeCatalogo, FileMode.Create)
        ' FileMode.Create replaces any existing file with the same name, so the previous catalog
        ' for that company is lost.
        Dim binaryFmt As New BinaryFormatter
        binaryFmt.Serialize(strmFile, archivio)
        binaryFmt.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        strmFile.Close()

        ''carica archivio

        Try
            ' The whole index is deserialized so that the new entry can be appended to the current
            ' contents.
            Using strmFile1 As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim binaryFmt1 As New BinaryFormatter
                indiceCataloghi = binaryFmt1.Deserialize(strmFile1)
            End Using
        Catch ex As FileNotFoundException
            'new file
        Catch
            ' Any read error other than a missing file stops here. The catalog file written above
            ' stays on disk with no index entry.
            MessageBox.Show("L'indice dei cataloghi non è leggibile.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        ' nCat is incremented before use, so the new entry goes at position nCat. For example, an
        ' index with nCat = 2 gains its entry at position 3, and the arrays are resized to an
        ' upper bound of 3.
        indiceCataloghi.nCat += 1
        ' All three parallel arrays are resized to the same upper bound, so one position describes
        ' one catalog in each of them.
        ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
        ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        ' There is no check for an existing entry for the same company. Loading it again adds a
        ' second index entry that points at the same file name.
        indiceCataloghi.IndiceAziende(indiceCataloghi.nCat) = azienda
        indiceCataloghi.NomiFileCat(indiceCataloghi.nCat) = nomeCatalogo
        indiceCataloghi.versione(indiceCataloghi.nCat) = versione

        'salvataggio indice
        Dim strmFile3 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim binaryFmt3 As New BinaryFormatter
        ' FileMode.Create on the line above means the serialized index fully replaces the old
        ' file.
        binaryFmt3.Serialize(strmFile3, indiceCataloghi)
        binaryFmt3.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        strmFile3.Close()
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")

    End Sub

#End Region

#Region "cancella"
    ''' <summary>
    ''' Removes entry index, numbered from 1, from the catalog index and rewrites the index file.
    ''' The catalog file itself is not deleted.
    ''' </summary>
    Sub cancellaCatalogo(index As Short)

        Try
            ' The index is reloaded from disk, so the deletion works on the saved state and not on
            ' any copy already in memory.
            Using strmFile1 As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim binaryFmt1 As New BinaryFormatter
                indiceCataloghi = binaryFmt1.Deserialize(strmFile1)
            End Using
        Catch
            ' If the index cannot be read for any reason, the method returns silently and changes
            ' nothing.
            Return
            'new file
        End Try

        ' Position 0 is never used for a catalog, so index 0 means there is nothing to delete. It
        ' is checked first, which also covers an empty index where nCat is 0.
        Select Case index
            Case 0
                MessageBox.Show("Non esistono cataloghi da eliminare", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ' Deleting the last entry only needs the count reduced and the arrays trimmed. ReDim
            ' Preserve drops the final position.
            Case indiceCataloghi.nCat

                'ultimo
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)

            ' For entries in the middle, the later entries are shifted down one place before the
            ' arrays are trimmed.
            Case Else
                '2 a n-1
                For i = index To indiceCataloghi.nCat - 1
                    ' For example, with nCat = 3 and index = 2, entry 3 is copied into position 2.
                    ' The count then becomes 2 and position 3 is removed by the ReDim below.
                    indiceCataloghi.IndiceAziende(i) = indiceCataloghi.IndiceAziende(i + 1)
                    indiceCataloghi.NomiFileCat(i) = indiceCataloghi.NomiFileCat(i + 1)
                    indiceCataloghi.versione(i) = indiceCataloghi.versione(i + 1)
                Next
                ' After the shift the last position holds a duplicate, so reducing the count and
                ' trimming removes it.
                indiceCataloghi.nCat -= 1
                ReDim Preserve indiceCataloghi.IndiceAziende(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.NomiFileCat(indiceCataloghi.nCat)
                ReDim Preserve indiceCataloghi.versione(indiceCataloghi.nCat)
        End Select
        'aggiornamento indice
        Dim strmFile3 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim binaryFmt3 As New BinaryFormatter
        binaryFmt3.Serialize(strmFile3, indiceCataloghi)
        binaryFmt3.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        strmFile3.Close()

    End Sub
#End Region
End Class
