' Loads a catalogue of ritegno entries from a workbook in the support folder, one entry per
' worksheet, and lets the caller pick one entry and, for each side, one connector. The constructor
' always runs caricaRitegni first; when asked, it then lists the descriptions in a combo and
' selects the first entry through azioni_selectCombo. azioni_selectCombo copies the chosen entry's
' sides into ritegnoSelezionato and refills the connector lists for sides 1 and 2.
' SettaIndiceConnettore then fixes the connector for a side and shows its fuk value and picture.
' SettaIndiceRitegno reselects an entry by description, and IndexScelto ties these selection
' methods to the same entry of ritegno.
Option Explicit On

Imports System.IO


Imports DTG.Excel

<Serializable()>
Partial Public Class RitegniExc
    Implements ICloneable

    ''' <summary>
    ''' Workbook name, appended to Dir_supporto in caricaRitegni; each worksheet of this workbook
    ''' becomes one entry of ritegno.
    ''' </summary>
    Public Const FileAngolariStandard = "Angolari(analisi).xlsx"

    'Variabile di controllo
    Dim vai As Boolean = True
    ''' <summary>
    ''' Stored by SettaIndiceRitegno from its analisi argument.
    ''' </summary>
    Dim tipoCalc As tipoCalcolo
    ''' <summary>
    ''' Catalogue filled by caricaRitegni, indexed from 0 in worksheet order; noRitegni holds its
    ''' length and IndexScelto the entry currently selected.
    ''' </summary>
    Public ritegno() As Listaritegni

    ''' <summary>
    ''' Raised to IdxScheda + 1 on each worksheet, so it equals the worksheet count once loading
    ''' ends; it bounds the combo fill and the search in SettaIndiceRitegno.
    ''' </summary>
    Public noRitegni As Short
    ''' <summary>
    ''' Rebuilt from scratch by azioni_selectCombo on each new choice; SettaIndiceConnettore then
    ''' writes the chosen connector into its sides.
    ''' </summary>
    Public ritegnoSelezionato As DatiritegnoSelezionato
    ''' <summary>
    ''' Index into ritegno of the current choice; SettaIndiceConnettore reads connectors from this
    ''' entry, so azioni_selectCombo must have set it before that call.
    ''' </summary>
    Public IndexScelto As Short

    Public tipoRitegni As tipologiaResistenza

    'Effetto fattore di modificazione kmod in funzione della classe della durata del carico
    Dim kmod As Single = 1 'CARICHI PERMANENTI
    Dim YMl As Single = 1.5 'coefficiente di sicurezza per le sollecitazioni in esercizio
    Dim YMa As Single = 1.25 'coefficiente di sicurezza per le connessioni

    Dim YMc As Single = 1.5 'coefficiente di sicurezza per le travi in acciaio

    'componenti da pag
    Dim comboRit As Object

    ''' <summary>
    ''' Slots 1 and 2 hold the connector lists for side 1 and side 2; the constructor never fills
    ''' slot 0.
    ''' </summary>
    Dim comboCon(2) As Object ' SONO 0 E 1 QUINDI 0-NO,1=SI. Sono array perchè è molto più semplice raggrupparli in più oggetti
    ''' <summary>
    ''' Slots 1 and 2 show the fuk of the connector chosen on sides 1 and 2; slots 3 and 4 show the
    ''' hole count of those same sides.
    ''' </summary>
    Dim labelCon(5) As Object
    Dim ProgBar As Object
    Dim listValid As Object

    ''' <summary>
    ''' Slots 1 and 2 show the picture of the connector chosen on sides 1 and 2.
    ''' </summary>
    Dim picCon(2) As PictureBox

    Public NumeroMinimoSequenzaImposto As Short
    Public NumeroMassimoSequenzaImposto As Short


    ''' <summary>
    ''' Loading always runs first, so ritegno and noRitegni are ready before any combo is filled.
    ''' Only caricaBox 1 or 2 with a non-null box wires the controls. Any other value, or no box,
    ''' leaves an instance with data only, and ritegnoSelezionato stays Nothing until a select
    ''' method is called.
    ''' </summary>
    Public Sub New(ByVal caricaBox As carica, Optional box As Object = Nothing, Optional box1 As Object = Nothing, Optional box2 As Object = Nothing, Optional lbl1 As Object = Nothing, Optional lbl2 As Object = Nothing, Optional lst_valido As Object = Nothing, Optional lbl3 As Object = Nothing, Optional lbl4 As Object = Nothing, Optional lbl5 As Object = Nothing, Optional pbc1 As PictureBox = Nothing, Optional pbc2 As PictureBox = Nothing, Optional pgb As Object = Nothing)

        listValid = lst_valido

        caricaRitegni()

        Select Case caricaBox
            Case 1, 2

                If IsNothing(box) = False Then
                    comboRit = box

                    ' Cleared first so a reused combo does not keep old entries; items are added
                    ' in ritegno order, so a combo index equals a ritegno index.
                    comboRit.Items.Clear()

                    For idx = 0 To noRitegni - 1
                        comboRit.items.add(ritegno(idx).Descrizione)
                    Next

                    ' Index 0 requires noRitegni of at least 1, meaning the workbook must have at
                    ' least one worksheet.
                    comboRit.selectedindex = 0

                    comboCon(1) = box1
                    comboCon(2) = box2


                    labelCon(1) = lbl1
                    labelCon(2) = lbl2
                    labelCon(3) = lbl3
                    labelCon(4) = lbl4
                    labelCon(5) = lbl5

                    ProgBar = pgb

                    picCon(1) = pbc1
                    picCon(2) = pbc2

                    ' The controls are stored before this call because it fills comboCon and
                    ' labelCon and, through SettaIndiceConnettore, picCon.
                    azioni_selectCombo(0)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds ritegno from the workbook, growing the array with ReDim Preserve once per
    ''' worksheet. Every cell goes through the class default indexer, Me(sheet, a, b, current),
    ''' whose last argument is the field's current value. Each result is cast with CStr, CShort,
    ''' CInt or CSng, so a value that does not convert raises an exception and stops the load.
    ''' </summary>
    Public Sub caricaRitegni()
        'apro il file e riempio la variabile 'ritegni()
        'si vede che questa versionje di exceldatareader ha il codice privato per cui posso usarlo solo se sono dentro interscambio
        ExcelWorkbook.SetLicenseCode("YOUR-DTG-EXCEL-LICENSE-CODE")

        Dim mybook As ExcelWorkbook
        Dim IdxScheda As Short

        Dim mysheet As ExcelWorksheet

        Dim noSchede As Short


        ' The path is Dir_supporto followed directly by the file name with no separator added, so
        ' Dir_supporto must end with one.
        mybook = ExcelWorkbook.ReadXLSX(Dir_supporto & FileAngolariStandard)

        ' Holds the last worksheet index rather than the count, because it is the upper bound of
        ' the For below.
        noSchede = mybook.Worksheets.Count - 1


        Dim riga, idx As Short
        Dim tmpSeqImposte As Short
        Dim tmpSeqProve As Short

        ' Fixed cell positions of the header block shared by every sheet; the side blocks further
        ' down are placed relative to start values read from the sheet itself.
        Dim ancor_riga As Short = 2  'INDICA LA RIGA IN CUI SI TROVAO I DATI GENERALI DI ANCORAGGIO
        'DESCRIZIONE AZIENDA CODICE TIPO
        Dim ancor_colDESC As Short = 1
        Dim ancor_colAZIENDA As Short = 2
        Dim ancor_colCODICE As Short = 3
        Dim ancor_colTIPO As Short = 4
        Dim ancor_colIMMAGINE As Short = 5
        Dim ancor_colFILELATO2 As Short = 6
        Dim ancor_colFILELATO3 As Short = 7
        Dim ancor_colFILE3D As Short = 8

        Dim ancorlati_riga As Short = 2 'INDICA LA RIGA IN CUI SI TROVANO I NUMERO DI LATI DEL RITEGNO
        Dim ancorlati_col As Short = 9

        Dim latiinie_riga As Short = 2 'INIZIO PROGRESSIVO LATI
        Dim latiprove_riga As Short = 4
        'PIANO MATERIALI
        Dim latiinie_colPIANO As Short = 3
        Dim latiinie_colMATERIALI As Short = 5

        ' Column holding, for each side, the start value of its data block (from latiinie_riga on)
        ' and of its test-value row (from latiprove_riga on); side n reads offset n - 1 from each.
        Dim latiarray_col As Short = 10
        'tipo connettori diam n h
        Dim latidati_colCONNETTORE As Short = 1
        Dim latidati_colDIAM As Short = 2
        Dim latidati_colNO As Short = 3
        Dim latidati_colH As Short = 4


        ' Offsets added to a side's start value: connector type, diameter, count and size sit at
        ' start + 1 to start + 4, and hole rows begin at start + 6.
        Dim latidati_coldatiforo As Short = 6
        Dim latidati_colXforo As Short = 2
        Dim latidati_colYforo As Short = 3
        Dim latidati_colZforo As Short = 4
        'Id CONNETTORE 0 o 90 FORO
        Dim latidati_coltipoforo As Short = 5
        Dim latidati_coltipoforo90 As Short = 6

        ' Columns of each effect row: effect code, rotation point X, Y and Z, and the share to
        ' absorb.
        Dim latieffx_colEFFETTO As Short = 2
        Dim latieffx_colXPT As Short = 3
        Dim latieffx_colYPT As Short = 4
        Dim latieffx_colZPT As Short = 5
        Dim latieffx_coleffmax As Short = 6


        ' Fixed origin of the connector table, read from this row downward across offsets 0 to 12
        ' from this column.
        Dim tconExc_riga As Short = 4
        Dim tconExc_col As Short = 12


        For IdxScheda = 0 To noSchede

            mysheet = mybook.Worksheets(IdxScheda)

            ' Set before the ReDim, so noRitegni already counts the sheet being filled.
            noRitegni = IdxScheda + 1

            ReDim Preserve ritegno(IdxScheda)
            With ritegno(IdxScheda)
                .NomeScheda = mysheet.Name

                'lettura codici presenti nella tabella delle ancore
                .Descrizione = CStr(Me(mysheet, ancor_colDESC, ancor_riga, .Descrizione))
                .Azienda = CStr(Me(mysheet, ancor_colAZIENDA, ancor_riga, .Azienda))
                .Codice = CStr(Me(mysheet, ancor_colCODICE, ancor_riga, .Codice))
                .Tipo = CInt(Me(mysheet, ancor_colTIPO, ancor_riga, .Tipo))

                .immagine = CStr(Me(mysheet, ancor_colIMMAGINE, ancor_riga, .immagine))
                ' Only slots 1 and 2 are filled; slot 0 stays Nothing.
                ReDim .FileDxfLato(2)


                .FileDxfLato(1) = CStr(Me(mysheet, ancor_colFILELATO2, ancor_riga, .FileDxfLato(1)))
                .FileDxfLato(2) = CStr(Me(mysheet, ancor_colFILELATO3, ancor_riga, .FileDxfLato(2)))
                .FileDwg3D = CStr(Me(mysheet, ancor_colFILE3D, ancor_riga, .FileDwg3D))

                'lettura numero di lati

                .nLati = CShort(Me(mysheet, ancorlati_col, ancorlati_riga, .nLati))

                ' Sides are 1-based: slot 0 is left empty, and every later side loop runs 1 To
                ' nLati.
                ReDim .Lato(.nLati)

                ' Each side's cells hang off tmpSeqImposte. For a start value of 20 with 4
                ' connectors, the type is at 21, the diameter at 22, the counts at 23, H/B/Sp at
                ' 24, the hole rows at 26 to 29, and the X-effect header at 20 + 6 + 4 + 1 = 31.
                For ilato = 1 To .nLati
                    'lettura caratteristiche lato

                    tmpSeqImposte = CShort(Me(mysheet, latiarray_col, latiinie_riga + ilato - 1, tmpSeqImposte))

                    ' The row after the start value carries indiceStandard.
                    riga = tmpSeqImposte + 1

                    tmpSeqProve = CShort(Me(mysheet, latiarray_col, latiprove_riga + ilato - 1, tmpSeqProve))

                    .Lato(ilato).pianoLato = CInt(Me(mysheet, tmpSeqImposte, latiinie_colPIANO, .Lato(ilato).pianoLato))
                    .Lato(ilato).materialeSuLato = CInt(Me(mysheet, tmpSeqImposte, latiinie_colMATERIALI, .Lato(ilato).materialeSuLato))

                    'dati standard imposti dalla finestra Materiali gestiti
                    .Lato(ilato).indiceStandard = CShort(Me(mysheet, riga, latiinie_colMATERIALI, .Lato(ilato).indiceStandard))


                    .Lato(ilato).TipoConnettoriLato = CInt(Me(mysheet, tmpSeqImposte + latidati_colCONNETTORE, latidati_colDIAM, .Lato(ilato).TipoConnettoriLato))
                    .Lato(ilato).DiametroForoConnettoriLato = CSng(Me(mysheet, tmpSeqImposte + latidati_colDIAM, latidati_colDIAM, .Lato(ilato).DiametroForoConnettoriLato))

                    .Lato(ilato).NoConnettoriLato = CShort(Me(mysheet, tmpSeqImposte + latidati_colNO, latidati_colDIAM, .Lato(ilato).NoConnettoriLato))
                    ' Read from the same row as NoConnettoriLato, one column to the right; B and
                    ' Sp likewise sit beside H.
                    .Lato(ilato).NoMinConnettoriLato = CShort(Me(mysheet, tmpSeqImposte + latidati_colNO, latidati_colDIAM + 1, .Lato(ilato).NoMinConnettoriLato))

                    .Lato(ilato).HLato = CSng(Me(mysheet, tmpSeqImposte + latidati_colH, latidati_colDIAM, .Lato(ilato).HLato))
                    .Lato(ilato).BLato = CSng(Me(mysheet, tmpSeqImposte + latidati_colH, latidati_colDIAM + 1, .Lato(ilato).BLato))
                    .Lato(ilato).SpLato = CSng(Me(mysheet, tmpSeqImposte + latidati_colH, latidati_colDIAM + 2, .Lato(ilato).SpLato))

                    ' Both arrays are 0-based with one slot per connector; the counters for the 0°
                    ' and 90° hole lists are reset to zero here.
                    ReDim .Lato(ilato).XYZforilato(.Lato(ilato).NoConnettoriLato - 1)
                    ReDim .Lato(ilato).vettoreFori(.Lato(ilato).NoConnettoriLato - 1)
                    .Lato(ilato).nFori0pro = 0
                    .Lato(ilato).nFori90pro = 0

                    For idx = 0 To .Lato(ilato).NoConnettoriLato - 1


                        .Lato(ilato).XYZforilato(idx).X = CSng(Me(mysheet, tmpSeqImposte + latidati_coldatiforo + idx, latidati_colXforo, .Lato(ilato).XYZforilato(idx).X))
                        .Lato(ilato).XYZforilato(idx).Y = CSng(Me(mysheet, tmpSeqImposte + latidati_coldatiforo + idx, latidati_colYforo, .Lato(ilato).XYZforilato(idx).Y))
                        .Lato(ilato).XYZforilato(idx).Z = CSng(Me(mysheet, tmpSeqImposte + latidati_coldatiforo + idx, latidati_colZforo, .Lato(ilato).XYZforilato(idx).Z))


                        'valutazione se il foro è passante 0° o 90°
                        'il codice di riga corrisponde a zero o uno quindi seciclo sul valore

                        .Lato(ilato).vettoreFori(idx) = idx.ToString

                        ' A flag cell equal to 1 marks the hole as 0° (this column) or 90° (next
                        ' column); a hole can land in both lists, one or neither. Each hit grows
                        ' its list by one with ReDim Preserve, so the counter always equals the
                        ' list length. Example: flags 1, 0, 1 on holes 0 to 2 give vettoreFori0pro
                        ' = {0, 2} and nFori0pro = 2.
                        If Me(mysheet, tmpSeqImposte + latidati_coldatiforo + idx, latidati_coltipoforo, 1) = 1 Then
                            .Lato(ilato).nFori0pro += 1
                            ReDim Preserve .Lato(ilato).vettoreFori0pro(.Lato(ilato).nFori0pro - 1)
                            .Lato(ilato).vettoreFori0pro(.Lato(ilato).nFori0pro - 1) = idx
                        End If
                        If Me(mysheet, tmpSeqImposte + latidati_coldatiforo + idx, latidati_coltipoforo90, 1) = 1 Then
                            .Lato(ilato).nFori90pro += 1
                            ReDim Preserve .Lato(ilato).vettoreFori90pro(.Lato(ilato).nFori90pro - 1)
                            .Lato(ilato).vettoreFori90pro(.Lato(ilato).nFori90pro - 1) = idx
                        End If



                    Next

                    ' Joins the hole indices with commas and appends the last one without a
                    ' trailing comma, so 4 connectors give "0,1,2,3". The final append reads the
                    ' last index directly, so at least one connector is required.
                    For idx = 0 To .Lato(ilato).NoConnettoriLato - 2
                        .Lato(ilato).stringaFori &= .Lato(ilato).vettoreFori(idx).ToString & ","
                    Next

                    .Lato(ilato).stringaFori &= .Lato(ilato).vettoreFori(.Lato(ilato).NoConnettoriLato - 1).ToString


                    'definisco e acquisisco i dati sugli effetti x dalla 
                    Dim riga_successiva As Short = tmpSeqImposte + latidati_coldatiforo + .Lato(ilato).NoConnettoriLato + 1 + 0

                    ' One blank row is skipped after the last hole row; the effect count sits in
                    ' column 2 of that header row, and the effects fill the rows right after it.
                    .Lato(ilato).NoEffettiXLato = CShort(Me(mysheet, riga_successiva, 2, .Lato(ilato).NoEffettiXLato))

                    ' 1-based like Lato. A count of 0 leaves only the empty slot 0, and the
                    ' direction then counts as not resisted.
                    ReDim .Lato(ilato).EffettiXLato(.Lato(ilato).NoEffettiXLato)


                    For idx = 1 To .Lato(ilato).NoEffettiXLato

                        .Lato(ilato).EffettiXLato(idx).effetto = CInt(Me(mysheet, riga_successiva + idx, latieffx_colEFFETTO, .Lato(ilato).EffettiXLato(idx).effetto))


                        .Lato(ilato).EffettiXLato(idx).pontoRotazione.X = CSng(Me(mysheet, riga_successiva + idx, latieffx_colXPT, .Lato(ilato).EffettiXLato(idx).pontoRotazione.X))
                        .Lato(ilato).EffettiXLato(idx).pontoRotazione.Y = CSng(Me(mysheet, riga_successiva + idx, latieffx_colYPT, .Lato(ilato).EffettiXLato(idx).pontoRotazione.Y))
                        .Lato(ilato).EffettiXLato(idx).pontoRotazione.Z = CSng(Me(mysheet, riga_successiva + idx, latieffx_colZPT, .Lato(ilato).EffettiXLato(idx).pontoRotazione.Z))

                        .Lato(ilato).EffettiXLato(idx).aliquotaDaAssorbire = CSng(Me(mysheet, riga_successiva + idx, latieffx_coleffmax, .Lato(ilato).EffettiXLato(idx).aliquotaDaAssorbire))

                    Next
                    ' This flag feeds the x/y/z letter code built further down.
                    Dim lAttEffX As Boolean = False : If .Lato(ilato).NoEffettiXLato > 0 Then lAttEffX = True

                    'definisco e acquisisco i dati sugli effetti y dalla 
                    riga_successiva = riga_successiva + .Lato(ilato).NoEffettiXLato + 2

                    ' The next header lies count + 2 rows on, past the effect rows and one blank
                    ' row. With 2 X effects under header 31, the Y header is at 31 + 2 + 2 = 35.
                    .Lato(ilato).NoEffettiYLato = CShort(Me(mysheet, riga_successiva, 2, .Lato(ilato).NoEffettiYLato))

                    ReDim .Lato(ilato).EffettiYLato(.Lato(ilato).NoEffettiYLato)

                    For idx = 1 To .Lato(ilato).NoEffettiYLato
                        .Lato(ilato).EffettiYLato(idx).effetto = CInt(Me(mysheet, riga_successiva + idx, latieffx_colEFFETTO, .Lato(ilato).EffettiYLato(idx).effetto))

                        .Lato(ilato).EffettiYLato(idx).pontoRotazione.X = CSng(Me(mysheet, riga_successiva + idx, latieffx_colXPT, .Lato(ilato).EffettiYLato(idx).pontoRotazione.X))
                        .Lato(ilato).EffettiYLato(idx).pontoRotazione.Y = CSng(Me(mysheet, riga_successiva + idx, latieffx_colYPT, .Lato(ilato).EffettiYLato(idx).pontoRotazione.Y))
                        .Lato(ilato).EffettiYLato(idx).pontoRotazione.Z = CSng(Me(mysheet, riga_successiva + idx, latieffx_colZPT, .Lato(ilato).EffettiYLato(idx).pontoRotazione.Z))

                        .Lato(ilato).EffettiYLato(idx).aliquotaDaAssorbire = CSng(Me(mysheet, riga_successiva + idx, latieffx_coleffmax, .Lato(ilato).EffettiYLato(idx).aliquotaDaAssorbire))

                    Next
                    Dim lAttEffY As Boolean = False : If .Lato(ilato).NoEffettiYLato > 0 Then lAttEffY = True

                    'definisco e acquisisco i dati sugli effetti z dalla 
                    riga_successiva = riga_successiva + .Lato(ilato).NoEffettiYLato + 2

                    ' The Z block follows the Y block by the same count + 2 rule.
                    .Lato(ilato).NoEffettiZLato = CShort(Me(mysheet, riga_successiva, 2, .Lato(ilato).NoEffettiZLato))

                    ReDim .Lato(ilato).EffettiZLato(.Lato(ilato).NoEffettiZLato)

                    For idx = 1 To .Lato(ilato).NoEffettiZLato
                        .Lato(ilato).EffettiZLato(idx).effetto = CInt(Me(mysheet, riga_successiva + idx, latieffx_colEFFETTO, .Lato(ilato).EffettiZLato(idx).effetto))

                        .Lato(ilato).EffettiZLato(idx).pontoRotazione.X = CSng(Me(mysheet, riga_successiva + idx, latieffx_colXPT, .Lato(ilato).EffettiZLato(idx).pontoRotazione.X))
                        .Lato(ilato).EffettiZLato(idx).pontoRotazione.Y = CSng(Me(mysheet, riga_successiva + idx, latieffx_colYPT, .Lato(ilato).EffettiZLato(idx).pontoRotazione.Y))
                        .Lato(ilato).EffettiZLato(idx).pontoRotazione.Z = CSng(Me(mysheet, riga_successiva + idx, latieffx_colZPT, .Lato(ilato).EffettiZLato(idx).pontoRotazione.Z))

                        .Lato(ilato).EffettiZLato(idx).aliquotaDaAssorbire = CSng(Me(mysheet, riga_successiva + idx, latieffx_coleffmax, .Lato(ilato).EffettiZLato(idx).aliquotaDaAssorbire))

                    Next
                    Dim lAttEffZ As Boolean = False : If .Lato(ilato).NoEffettiZLato > 0 Then lAttEffZ = True

                    ' The test row comes from the second start value. The text NONE in column 1
                    ' means resistances come from the connectors; the five test values in columns
                    ' 2 to 6 are then not read and keep their current values.
                    .Lato(ilato).valoriProve.Azienda = Me(mysheet, tmpSeqProve, 1, .Lato(ilato).valoriProve.Azienda)

                    If .Lato(ilato).valoriProve.Azienda = "NONE" Then
                        .Lato(ilato).valoriProve.DaConnettori = True
                    Else
                        .Lato(ilato).valoriProve.DaConnettori = False
                        .Lato(ilato).valoriProve.RktagT_O = CSng(Me(mysheet, tmpSeqProve, 2, .Lato(ilato).valoriProve.RktagT_O))
                        .Lato(ilato).valoriProve.RktagN_O = CSng(Me(mysheet, tmpSeqProve, 3, .Lato(ilato).valoriProve.RktagN_O))

                        .Lato(ilato).valoriProve.RktagT_9O = CSng(Me(mysheet, tmpSeqProve, 4, .Lato(ilato).valoriProve.RktagT_9O))
                        .Lato(ilato).valoriProve.RktagN_9O = CSng(Me(mysheet, tmpSeqProve, 5, .Lato(ilato).valoriProve.RktagN_9O))

                        .Lato(ilato).valoriProve.Rkestraz = CSng(Me(mysheet, tmpSeqProve, 6, .Lato(ilato).valoriProve.Rkestraz))
                    End If


                    ' Grown once per side so that tmpazioniPossibili(ilato) is 1-based like Lato.
                    ReDim Preserve .tmpazioniPossibili(ilato)

                    Dim stringaPossibili As String = ""

                    ' Letters are appended in fixed x, y, z order, so the seven cases cover every
                    ' non-empty combination. A side with no effects in any direction matches no
                    ' case and keeps the slot's default.
                    If lAttEffX = True Then stringaPossibili = "x"
                    If lAttEffY = True Then stringaPossibili &= "y"
                    If lAttEffZ = True Then stringaPossibili &= "z"
                    Select Case stringaPossibili
                        Case "x"
                            .tmpazioniPossibili(ilato) = TipoAzioniPossibili.Fx
                        Case "y"
                            .tmpazioniPossibili(ilato) = TipoAzioniPossibili.Fy
                        Case "z"
                            .tmpazioniPossibili(ilato) = TipoAzioniPossibili.Fz
                        Case "xy"
                            .tmpazioniPossibili(ilato) = TipoAzioniPossibili.Fxy
                        Case "xz"
                            .tmpazioniPossibili(ilato) = TipoAzioniPossibili.Fxz
                        Case "yz"
                            .tmpazioniPossibili(ilato) = TipoAzioniPossibili.Fyz
                        Case "xyz"
                            .tmpazioniPossibili(ilato) = TipoAzioniPossibili.Fxyz
                    End Select


                    ' Reads the connector table row by row from its fixed origin. The first row is
                    ' always read, and reading stops when the next row's tipo cell is not above 0.
                    ' Example: rows 4 to 6 filled and row 7 reading 0 give id = 2 and
                    ' nTipoConnettori = 3.
                    Dim lcont As Boolean = True
                    Dim id As Short = -1
                    Do While lcont = True
                        id += 1
                        ReDim Preserve .connettori(id)

                        .connettori(id).materiale = CInt(Me(mysheet, tconExc_riga + id, tconExc_col, .connettori(id).materiale))
                        .connettori(id).tipo = CInt(Me(mysheet, tconExc_riga + id, tconExc_col + 1, .connettori(id).tipo))
                        .connettori(id).descrizione = CStr(Me(mysheet, tconExc_riga + id, tconExc_col + 2, .connettori(id).descrizione))
                        .connettori(id).diametro = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 3, .connettori(id).diametro))
                        .connettori(id).lunghezza = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 4, .connettori(id).lunghezza))
                        .connettori(id).calcolato = CInt(Me(mysheet, tconExc_riga + id, tconExc_col + 5, .connettori(id).calcolato))
                        .connettori(id).RkTrazione = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 6, .connettori(id).RkTrazione))
                        .connettori(id).yMtrazione = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 7, .connettori(id).yMtrazione))
                        .connettori(id).RkTaglio = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 8, .connettori(id).RkTaglio))
                        .connettori(id).yMtaglio = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 9, .connettori(id).yMtaglio))
                        .connettori(id).fuk = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 10, .connettori(id).fuk))
                        .connettori(id).imin = CSng(Me(mysheet, tconExc_riga + id, tconExc_col + 11, .connettori(id).imin))
                        .connettori(id).img = CStr(Me(mysheet, tconExc_riga + id, tconExc_col + 12, .connettori(id).img))


                        If Me(mysheet, tconExc_riga + id + 1, tconExc_col + 1, 1) > 0 Then
                            lcont = True
                        Else
                            lcont = False
                        End If

                    Loop

                    .nTipoConnettori = id + 1
                Next


                ' Every side must report the same combination of resisted directions. A mismatch
                ' with the previous side only shows a message and loading goes on, while a match
                ' copies the value into azioniPossibili.
                For ilato = 2 To .nLati
                    If .tmpazioniPossibili(ilato) <> .tmpazioniPossibili(ilato - 1) Then
                        MessageBox.Show("Il ritegno " & .Descrizione & " contiene ipostazioni errate negli effetti possibili. Non possono esistere differenti capacità di reazione alle sollecitazioni)")
                    Else
                        .azioniPossibili = .tmpazioniPossibili(ilato)
                    End If
                Next
            End With
        Next

        ' Drops the workbook reference once every sheet has been copied into ritegno.
        mybook = Nothing

    End Sub

    ''' <summary>
    ''' Sceglie il ritegno index: copia i dati dei lati in ritegnoSelezionato, ricarica in comboCon(lato)
    ''' i connettori ammessi sul materiale del lato, scrive i fori in labelCon(2 + lato) e sceglie il primo connettore.
    ''' </summary>
    Public Sub azioni_selectCombo(ByVal index As Short)
        ' Set first so that SettaIndiceConnettore, called further down, reads connectors from the
        ' newly chosen entry.
        IndexScelto = index
        Dim rit As Listaritegni = ritegno(index)
        ' A fresh object discards the previous choice, including any connector already picked on
        ' its sides.
        ritegnoSelezionato = New DatiritegnoSelezionato
        With ritegnoSelezionato
            .Descrizione = rit.Descrizione
            .Tipo = rit.Tipo
            .immagine = rit.immagine
            ' Arrays are reference types, so here and below ritegnoSelezionato shares them with
            ' the ritegno entry instead of copying them; changing an element through one changes
            ' it in the other.
            .FileDxfLato = rit.FileDxfLato
            .FileDwg3D = rit.FileDwg3D
            .nLati = rit.nLati
            .azioniPossibili = rit.azioniPossibili
            ReDim .Lato(rit.nLati)
        End With

        For ilato As Short = 1 To rit.nLati
            Dim sel As New caratteristicheLatoSelezionato
            With rit.Lato(ilato)
                sel.materialeSuLato = .materialeSuLato
                sel.pianoLato = .pianoLato
                sel.diametroForoConnettoriLato = .DiametroForoConnettoriLato
                sel.NoConnettoriLato = .NoConnettoriLato
                sel.NoMinConnettoriLato = .NoMinConnettoriLato
                sel.HLato = .HLato
                sel.BLato = .BLato
                sel.SpLato = .SpLato
                sel.NoEffettiXLato = .NoEffettiXLato
                sel.NoEffettiYLato = .NoEffettiYLato
                sel.NoEffettiZLato = .NoEffettiZLato
                sel.EffettiXLato = .EffettiXLato
                sel.EffettiYLato = .EffettiYLato
                sel.EffettiZLato = .EffettiZLato
                sel.vettoreFori = .vettoreFori
                sel.stringaFori = .stringaFori
                sel.nFori0pro = .nFori0pro
                sel.vettoreFori0pro = .vettoreFori0pro
                sel.nFori90pro = .nFori90pro
                sel.vettoreFori90pro = .vettoreFori90pro
                ' i fori del catalogo vanno sul piano del lato: (X, Z) su xz, (Y, Z) su yz, (X, Y) su xy
                ReDim sel.Connettore(.NoConnettoriLato - 1)
                ' Point takes integers, so each Single coordinate is rounded to the nearest whole
                ' number, with ties going to the even value. A pianoLato outside the three planes
                ' leaves the point at its default.
                For i As Integer = 0 To .NoConnettoriLato - 1
                    Select Case .pianoLato
                        Case piani.xz
                            sel.Connettore(i).XYforilato = New Point(.XYZforilato(i).X, .XYZforilato(i).Z)
                        Case piani.yz
                            sel.Connettore(i).XYforilato = New Point(.XYZforilato(i).Y, .XYZforilato(i).Z)
                        Case piani.xy
                            sel.Connettore(i).XYforilato = New Point(.XYZforilato(i).X, .XYZforilato(i).Y)
                    End Select
                Next
            End With
            ritegnoSelezionato.Lato(ilato) = sel

            ' le liste dei connettori sono due (lato 1 e lato 2); senza controlli (annullaControlli) si aggiornano solo i dati
            If ilato <= 2 And IsNothing(comboCon) = False Then
                If IsNothing(comboCon(ilato)) = False Then
                    comboCon(ilato).Items.Clear()
                    For id = 0 To rit.nTipoConnettori - 1
                        ' Only connectors whose material matches the side's material are listed,
                        ' in table order.
                        If rit.connettori(id).materiale = sel.materialeSuLato Then comboCon(ilato).Items.Add(rit.connettori(id).descrizione)
                    Next
                    If IsNothing(labelCon(2 + ilato)) = False Then labelCon(2 + ilato).text = sel.NoConnettoriLato & " fori"
                    ' With no matching connector the list stays empty, and the side keeps the
                    ' default connettori of the new object.
                    If comboCon(ilato).Items.Count > 0 Then
                        ' The side's connector is stored before SelectedIndex is set, so it is
                        ' already in place when the combo shows the selection.
                        SettaIndiceConnettore(comboCon(ilato).Items(0), ilato, 0)
                        comboCon(ilato).SelectedIndex = 0
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Connettore scelto sul lato: quello della tabella del ritegno con questa descrizione e il materiale del lato.
    ''' indice è la sua riga nella lista; fuk e immagine vanno in labelCon(lato) e picCon(lato).
    ''' </summary>
    Public Sub SettaIndiceConnettore(ByVal descrizione As String, ByVal lato As lati, ByVal indice As Short)
        ' Linear search of the current entry's table, where the first row matching both
        ' description and side material wins. If nothing matches, the side keeps its previous
        ' connector and indiceConnettori, while indiceListboxConnettori is still updated. lato is
        ' used as a numeric index into Lato, labelCon and picCon.
        With ritegno(IndexScelto)
            For id = 0 To .nTipoConnettori - 1
                If .connettori(id).descrizione = descrizione And .connettori(id).materiale = .Lato(lato).materialeSuLato Then
                    ritegnoSelezionato.Lato(lato).connettori = .connettori(id)
                    ritegnoSelezionato.Lato(lato).indiceConnettori = id
                    Exit For
                End If
            Next
        End With
        ritegnoSelezionato.Lato(lato).indiceListboxConnettori = indice

        If IsNothing(labelCon) = False Then
            ' Shows the fuk of the connector now stored on the side, which is the previous one
            ' when no row matched.
            If IsNothing(labelCon(lato)) = False Then labelCon(lato).text = ritegnoSelezionato.Lato(lato).connettori.fuk.ToString
        End If
        If IsNothing(picCon) = False Then
            If IsNothing(picCon(lato)) = False Then
                Try
                    ' Any exception from immagineDaFile clears the picture instead of propagating.
                    picCon(lato).Image = immagineDaFile(Dir_supporto & ritegnoSelezionato.Lato(lato).connettori.img)
                Catch
                    picCon(lato).Image = Nothing
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sceglie il ritegno per descrizione (il testo della combo); se è un altro da quello corrente ricarica i lati.
    ''' </summary>
    Public Sub SettaIndiceRitegno(ByVal nome As String, ByVal analisi As tipoCalcolo)
        ' The analysis type is stored even when the name is not found or is already selected.
        tipoCalc = analisi
        For idx As Short = 0 To noRitegni - 1
            If ritegno(idx).Descrizione = nome Then
                ' Reselecting the current entry is skipped, so its chosen connectors are not
                ' reset. With duplicate descriptions the first entry wins, and an unknown name
                ' changes nothing else.
                If idx <> IndexScelto Then azioni_selectCombo(idx)
                Exit Sub
            End If
        Next
    End Sub

End Class
