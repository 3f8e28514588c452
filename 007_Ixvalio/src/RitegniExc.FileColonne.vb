' Analyses the connector layout of one configuration on one side of a restraint: it finds the
' bounding box of the connectors, groups them into rows and columns by exact coordinate, and
' stores spacing figures per connector, per row and per column. TipoAscissa picks which axis is
' the row ordinate, so testa and bordo swap the roles of X and Y throughout. Rows are split into
' runs of equal spacing, and the effective numbers from Neff_parallelo give each row's neff and
' each connector's Koriz, while columns get no reduction. All results are written in place into
' the configuration, with index 0 of the row and column tables left unused.
Imports Esporta
Imports System.Xml.Serialization
Imports System.Math
Imports Ixvalio.Calcoli_geometria_connessioni

Partial Public Class RitegniExc
    Implements ICloneable

#Region "Form Leggi"
    ''' <summary>
    ''' Fills the Fila and Colonna tables and the spacing and effectiveness fields of configuration
    ''' iConf on side lato, and returns True. The steps depend on their order: the element lists
    ''' built first go through the ordina helpers, are copied into Fila and Colonna, and are then
    ''' read by every later loop, which treats consecutive entries k and k+1 as neighbours.
    ''' </summary>
    Public Function definisceCaratteristicheInsiemeConnessione(ByVal ritegno As DatiritegnoSelezionato, ByVal lato As Short, ByVal iConf As Short) As Boolean
        Dim s, w As Single
        Dim nFile, riga, CE, CI As Short
        ' Slot 0 holds a sentinel so that found rows start at index 1, matching the 1-based Fila
        ' table; ascisseColonne works the same way for columns.
        Dim ordinateFile() As Single = {-1000000}
        Dim ascisseColonne() As Single = {-1000000}
        Dim nFileTrovate, nColonneTrovate As Short
        ' Fixed 101 x 101 tables: the first index is the row or column, the second is the 1-based
        ' position within it, and the value is a connector index. They hold at most 100 rows or
        ' columns of at most 100 connectors each.
        Dim elementiFila(100, 100), elementiColonna(100, 100) As Short
        Dim nElementiFila(), nElementiColonna() As Short
        Dim k As Short
        Dim OrdRiga(), AscRiga() As Single
        Dim GrupOrd, GrupAsc As Short
        Dim j, nCol As Short
        Dim nfilesingola As Object()
        Dim conf As Short
        Dim d1, d2 As Single
        With ritegno.Lato(lato).configurazioni(iConf)
            ' Extremes start inverted so the first connector sets all four bounds; with nCon = 0
            ' they keep these values.
            .xmax = -100000
            .ymax = -100000
            .xmin = 100000
            .ymin = 100000

            For riga = 0 To (.nCon - 1)
                If .connettore(riga).coord.X > .xmax Then .xmax = .connettore(riga).coord.X
                If .connettore(riga).coord.X < .xmin Then .xmin = .connettore(riga).coord.X
                If .connettore(riga).coord.Y > .ymax Then .ymax = .connettore(riga).coord.Y
                If .connettore(riga).coord.Y < .ymin Then .ymin = .connettore(riga).coord.Y
                ' testa takes Y as the row ordinate w and X as the position s along the row; bordo
                ' swaps them. Example: under testa, connectors at (0,10) and (50,10) share row w =
                ' 10 and fall in columns s = 0 and s = 50.
                Select Case .TipoAscissa
                    Case tipoBordo.testa
                        w = .connettore(riga).coord.Y
                        s = .connettore(riga).coord.X
                    Case tipoBordo.bordo
                        w = .connettore(riga).coord.X
                        s = .connettore(riga).coord.Y
                End Select
                ' Array.IndexOf compares Single values exactly, so coordinates that differ by any
                ' rounding start a new row. The same holds for columns below.
                If Array.IndexOf(ordinateFile, w) = -1 Then
                    nFileTrovate = nFileTrovate + 1
                    ReDim Preserve ordinateFile(nFileTrovate)
                    ReDim Preserve nElementiFila(nFileTrovate)
                    ordinateFile(nFileTrovate) = w
                    nElementiFila(nFileTrovate) = 1
                    elementiFila(nFileTrovate, nElementiFila(nFileTrovate)) = riga
                Else
                    CE = Array.IndexOf(ordinateFile, w)
                    nElementiFila(CE) = nElementiFila(CE) + 1
                    elementiFila(CE, nElementiFila(CE)) = riga
                End If
                If Array.IndexOf(ascisseColonne, s) = -1 Then
                    nColonneTrovate = nColonneTrovate + 1
                    ReDim Preserve ascisseColonne(nColonneTrovate)
                    ReDim Preserve nElementiColonna(nColonneTrovate)
                    ascisseColonne(nColonneTrovate) = s
                    nElementiColonna(nColonneTrovate) = 1
                    elementiColonna(nColonneTrovate, nElementiColonna(nColonneTrovate)) = riga
                Else
                    CI = Array.IndexOf(ascisseColonne, s)
                    nElementiColonna(CI) = nElementiColonna(CI) + 1
                    elementiColonna(CI, nElementiColonna(CI)) = riga
                End If
            Next
            ' Indexed by connector: OrdRiga holds each connector's position along its row (the s
            ' above) and AscRiga its position along its column (the w above). These are the keys
            ' given to the helpers below.
            ReDim OrdRiga(.nCon - 1)
            ReDim AscRiga(.nCon - 1)
            Select Case .TipoAscissa
                Case tipoBordo.testa
                    For riga = 0 To (.nCon - 1)
                        OrdRiga(riga) = .connettore(riga).coord.X
                        AscRiga(riga) = .connettore(riga).coord.Y
                    Next
                Case tipoBordo.bordo
                    For riga = 0 To (.nCon - 1)
                        OrdRiga(riga) = .connettore(riga).coord.Y
                        AscRiga(riga) = .connettore(riga).coord.X
                    Next
            End Select

            ' Each row and column element list is passed to its helper with these keys, and then
            ' the headers with their lists go to ordina. The spacing loops further down measure
            ' consecutive entries, so the order left here decides which pairs are compared.
            For nFile = 1 To nFileTrovate
                Call ordinaElementiFila(nElementiFila(nFile), nFile, elementiFila, OrdRiga)
            Next
            For nCol = 1 To nColonneTrovate
                Call ordinaElementiColonna(nElementiColonna(nCol), nCol, elementiColonna, AscRiga)
            Next
            Call ordina(nFileTrovate, ordinateFile, nElementiFila, elementiFila)
            Call ordina(nColonneTrovate, ascisseColonne, nElementiColonna, elementiColonna)
            'passo dalle possibili 2 fila a quella effettiva (prima dei calcoli)
            .nFile = nFileTrovate
            ' Only indices 1 to nFile are filled, and the element list inside each row is 1-based
            ' as well.
            ReDim Preserve .Fila(.nFile)
            For nFile = 1 To .nFile
                .Fila(nFile).numeroElementiFila = nElementiFila(nFile)
                .Fila(nFile).Ordfila = ordinateFile(nFile)
                ReDim Preserve .Fila(nFile).numeroElemento(.Fila(nFile).numeroElementiFila)
                For j = 1 To .Fila(nFile).numeroElementiFila
                    .Fila(nFile).numeroElemento(j) = elementiFila(nFile, j)
                Next
            Next
            'passo dalle possibili 2 colonne a quella effettiva (prima dei calcoli)
            .nColonne = nColonneTrovate
            ReDim Preserve .Colonna(.nColonne)
            For nCol = 1 To .nColonne
                .Colonna(nCol).numeroElementiCol = nElementiColonna(nCol)
                .Colonna(nCol).AscCol = ascisseColonne(nCol)
                ReDim Preserve .Colonna(nCol).numeroElemento(.Colonna(nCol).numeroElementiCol)
                For k = 1 To .Colonna(nCol).numeroElementiCol
                    .Colonna(nCol).numeroElemento(k) = elementiColonna(nCol, k)
                Next
            Next

            Dim ElementoSuOrdM, Elem1, ElementoSuAscM As Short
            Dim dmin, dmax As Single
            Dim dminCol, dmaxcol As Single
            Dim dAsc, dOrd As Single
            dmin = 10000
            dmax = -10000
            ' distAscMin of each connector is the smallest distanzaParallDa to any other connector
            ' in its row. It is read from the side's Connettore list, not from the
            ' configuration's, and a connector alone in its row keeps 10000.
            For nFile = 1 To .nFile
                For k = 1 To .Fila(nFile).numeroElementiFila
                    Elem1 = .Fila(nFile).numeroElemento(k)
                    dminCol = 10000
                    For nCol = 1 To .Fila(nFile).numeroElementiFila
                        ElementoSuOrdM = .Fila(nFile).numeroElemento(nCol)
                        If nCol <> k Then
                            If dminCol > ritegno.Lato(lato).Connettore(Elem1).distanzaParallDa(ElementoSuOrdM) Then
                                dminCol = ritegno.Lato(lato).Connettore(Elem1).distanzaParallDa(ElementoSuOrdM)
                            End If
                        End If
                    Next
                    .connettore(Elem1).distAscMin = dminCol
                Next
                dminCol = 10000
                dmaxcol = -10000
                For nCol = 1 To .Fila(nFile).numeroElementiFila
                    ElementoSuAscM = .Fila(nFile).numeroElemento(nCol)
                    If dmaxcol < .connettore(ElementoSuAscM).distAscMin Then dmaxcol = .connettore(ElementoSuAscM).distAscMin
                    If dminCol > .connettore(ElementoSuAscM).distAscMin Then dminCol = .connettore(ElementoSuAscM).distAscMin
                Next
                ' The per-row extremes set here are replaced by group spacings further down; this
                ' pass survives only through dminSuFile and dmaxSuFile.
                .Fila(nFile).dAscMin = dminCol
                .Fila(nFile).dAscMax = dmaxcol
                If dmin > dminCol Then dmin = dminCol
                If dmax < dmaxcol Then dmax = dmaxcol
            Next
            .dminSuFile = dmin
            .dmaxSuFile = dmax
            'calcolo distanze minime tra file (colonne) tra elementi di fila
            For nFile = 1 To .nFile
                dOrd = .Fila(nFile).Ordfila
                dminCol = 10000
                For GrupOrd = 1 To .nFile
                    If nFile <> GrupOrd Then
                        If dminCol > Abs(.Fila(GrupOrd).Ordfila - dOrd) Then
                            dminCol = Abs(.Fila(GrupOrd).Ordfila - dOrd)
                        End If
                    End If
                Next
                .Fila(nFile).dOrdMin = dminCol
            Next
            'riempimento tabella dati_gruppi
            Dim gruppi_file(), gruppi_oscillazione(), gruppi_neff(), gruppi_Koriz() As Single
            Dim gruppi_num_elementi() As Short
            Dim d, ElementoMin As Short
            Dim elm As Short
            ReDim nfilesingola(.nFile)
            For nFile = 1 To .nFile 'per ogni fila mi calcolo i gruppi
                ' A single-element row has no spacing pairs, so d stays 0, no groups are made and
                ' its neff is exactly 1.
                If .Fila(nFile).numeroElementiFila = 1 Then nfilesingola(nFile) = 1

                d = 0
                d1 = 0
                d2 = 0
                ' Consecutive spacings are walked, and a new group opens whenever a spacing
                ' differs exactly from the previous one; d2 starts at 0, so the first pair always
                ' opens group 1. A new group counts 2 elements and each further equal spacing adds
                ' one. Example: positions 0, 50, 100, 180 give spacings 50, 50, 80, hence group 1
                ' (spacing 50, 3 elements) and group 2 (spacing 80, 2 elements).
                For k = 1 To .Fila(nFile).numeroElementiFila - 1
                    ElementoSuOrdM = .Fila(nFile).numeroElemento(k)
                    ElementoMin = .Fila(nFile).numeroElemento(k + 1)
                    Select Case .TipoAscissa
                        Case tipoBordo.testa
                            d1 = Abs(.connettore(ElementoSuOrdM).coord.X - .connettore(ElementoMin).coord.X)
                        Case tipoBordo.bordo
                            d1 = Abs(.connettore(ElementoSuOrdM).coord.Y - .connettore(ElementoMin).coord.Y)
                    End Select
                    If d1 <> d2 Then
                        d = d + 1
                        ReDim Preserve gruppi_num_elementi(d)
                        ReDim Preserve gruppi_file(d)
                        gruppi_file(d) = d1
                        gruppi_num_elementi(d) = 2
                    Else
                        gruppi_num_elementi(d) = gruppi_num_elementi(d) + 1
                    End If
                    d2 = d1
                Next
                ReDim gruppi_oscillazione(d)
                ReDim gruppi_neff(d)
                ReDim gruppi_Koriz(d)
                ReDim .Fila(nFile).gruppi.Nelem(d)
                ReDim .Fila(nFile).gruppi.Delem(d)
                .Fila(nFile).gruppi.Ngruppi = d
                For elm = 1 To d
                    .Fila(nFile).gruppi.Nelem(elm) = gruppi_num_elementi(elm)
                    .Fila(nFile).gruppi.Delem(elm) = gruppi_file(elm)
                    ' Adjacent groups share their boundary connector, so each group after the
                    ' first drops one element and the shares add up to the row count. In the
                    ' example above the shares are 3/4 and (2-1)/4 = 1/4.
                    If elm = 1 Then
                        conf = gruppi_num_elementi(elm)
                    Else
                        conf = gruppi_num_elementi(elm) - 1
                    End If
                    gruppi_oscillazione(elm) = conf / .Fila(nFile).numeroElementiFila
                    ' Neff_parallelo gets the connector type, the whole row count, the group
                    ' spacing and the configuration's d. The row's effective number is the
                    ' share-weighted sum of these values.
                    gruppi_neff(elm) = Neff_parallelo(ritegno.Lato(lato).connettori.tipo, .Fila(nFile).numeroElementiFila, gruppi_file(elm), .d)
                    gruppi_Koriz(elm) = gruppi_oscillazione(elm) * gruppi_neff(elm)
                    ' For multi-element rows nfilesingola starts unset, and the first addition
                    ' makes it numeric.
                    nfilesingola(nFile) = nfilesingola(nFile) + gruppi_Koriz(elm)
                Next
            Next
            For nFile = 1 To .nFile
                .Fila(nFile).neff = nfilesingola(nFile)
                For elm = 1 To .Fila(nFile).numeroElementiFila
                    ElementoMin = .Fila(nFile).numeroElemento(elm)
                    ' Each connector gets an equal part of its row's effective number. Example:
                    ' neff 3.2 over 4 connectors gives Koriz 0.8.
                    .connettore(ElementoMin).Koriz = .Fila(nFile).neff / .Fila(nFile).numeroElementiFila
                Next
            Next
            ' dAscMin and dAscMax become the smallest and largest group spacing of the row. A
            ' single-element row has no groups and keeps 10000 and -10000.
            For nFile = 1 To .nFile
                dminCol = 10000
                dmaxcol = -10000
                For GrupOrd = 1 To .Fila(nFile).gruppi.Ngruppi
                    If dminCol > .Fila(nFile).gruppi.Delem(GrupOrd) Then dminCol = .Fila(nFile).gruppi.Delem(GrupOrd)
                    If dmaxcol < .Fila(nFile).gruppi.Delem(GrupOrd) Then dmaxcol = .Fila(nFile).gruppi.Delem(GrupOrd)
                Next
                .Fila(nFile).dAscMin = dminCol
                .Fila(nFile).dAscMax = dmaxcol
            Next
            ' neffTot is the sum of the row neff values, so a layout of single connectors counts 1
            ' per row.
            .neffTot = 0
            For nFile = 1 To .nFile
                .neffTot = .neffTot + .Fila(nFile).neff
            Next
            Dim ElementoSuAscM3 As Short
            Dim dAsc2, dAsc3 As Single
            dmin = 10000
            dmax = -10000
            ' The column pass mirrors the rows but uses raw coordinates instead of
            ' distanzaParallDa, and nFile here indexes columns. distOrdmin is the nearest other
            ' connector along the column (Y difference under testa, X under bordo), or 10000 when
            ' the connector is alone.
            For nFile = 1 To .nColonne
                For k = 1 To .Colonna(nFile).numeroElementiCol
                    Elem1 = .Colonna(nFile).numeroElemento(k)
                    dminCol = 10000
                    For nCol = 1 To .Colonna(nFile).numeroElementiCol
                        ElementoSuOrdM = .Colonna(nFile).numeroElemento(nCol)
                        If nCol <> k Then
                            Select Case .TipoAscissa
                                Case tipoBordo.testa
                                    dAsc = Abs(.connettore(Elem1).coord.Y - .connettore(ElementoSuOrdM).coord.Y)
                                Case tipoBordo.bordo
                                    dAsc = Abs(.connettore(Elem1).coord.X - .connettore(ElementoSuOrdM).coord.X)
                            End Select
                            If dminCol > dAsc Then dminCol = dAsc
                        End If
                    Next
                    .connettore(Elem1).distOrdmin = dminCol
                Next
                ' distOrdmax is the larger gap to an adjacent entry: the first and last entries
                ' have one neighbour, and middle ones take Max of both. For a one-connector column
                ' distOrdmax is left unchanged. Example: positions 0, 30, 100 give 30, 70, 70.
                If .Colonna(nFile).numeroElementiCol > 1 Then
                    For k = 1 To .Colonna(nFile).numeroElementiCol
                        dAsc = 0 : dAsc2 = 0
                        Elem1 = 0 : ElementoSuOrdM = 0 : ElementoSuAscM = 0
                        Select Case k
                            Case 1
                                Elem1 = .Colonna(nFile).numeroElemento(k)
                                ElementoSuOrdM = .Colonna(nFile).numeroElemento(k + 1)
                                Select Case .TipoAscissa
                                    Case tipoBordo.testa
                                        dAsc = Abs(.connettore(Elem1).coord.Y - .connettore(ElementoSuOrdM).coord.Y)
                                    Case tipoBordo.bordo
                                        dAsc = Abs(.connettore(Elem1).coord.X - .connettore(ElementoSuOrdM).coord.X)
                                End Select
                                .connettore(Elem1).distOrdmax = dAsc
                            Case .Colonna(nFile).numeroElementiCol
                                ElementoSuOrdM = .Colonna(nFile).numeroElemento(k - 1)
                                Elem1 = .Colonna(nFile).numeroElemento(k)
                                Select Case .TipoAscissa
                                    Case tipoBordo.testa
                                        dAsc = Abs(.connettore(ElementoSuOrdM).coord.Y - .connettore(Elem1).coord.Y)
                                    Case tipoBordo.bordo
                                        dAsc = Abs(.connettore(ElementoSuOrdM).coord.X - .connettore(Elem1).coord.X)
                                End Select
                                .connettore(Elem1).distOrdmax = dAsc
                            Case Else
                                ElementoSuOrdM = .Colonna(nFile).numeroElemento(k - 1)
                                Elem1 = .Colonna(nFile).numeroElemento(k)
                                ElementoSuAscM = .Colonna(nFile).numeroElemento(k + 1)
                                Select Case .TipoAscissa
                                    Case tipoBordo.testa
                                        dAsc = Abs(.connettore(ElementoSuOrdM).coord.Y - .connettore(Elem1).coord.Y)
                                        dAsc2 = Abs(.connettore(Elem1).coord.Y - .connettore(ElementoSuAscM).coord.Y)
                                    Case tipoBordo.bordo
                                        dAsc = Abs(.connettore(ElementoSuOrdM).coord.X - .connettore(Elem1).coord.X)
                                        dAsc2 = Abs(.connettore(Elem1).coord.X - .connettore(ElementoSuAscM).coord.X)
                                End Select
                                .connettore(Elem1).distOrdmax = Max(dAsc, dAsc2)
                        End Select
                    Next
                End If
                dminCol = 10000
                dmaxcol = -10000
                For nCol = 1 To .Colonna(nFile).numeroElementiCol
                    ElementoSuAscM3 = .Colonna(nFile).numeroElemento(nCol)
                    If dmaxcol < .connettore(ElementoSuAscM3).distOrdmax Then dmaxcol = .connettore(ElementoSuAscM3).distOrdmax
                    If dminCol > .connettore(ElementoSuAscM3).distOrdmin Then dminCol = .connettore(ElementoSuAscM3).distOrdmin
                Next
                ' The column keeps its smallest distOrdmin and largest distOrdmax, and these also
                ' feed the configuration-wide dminSuCol and dmaxSuCol.
                .Colonna(nFile).dOrdMin = dminCol
                .Colonna(nFile).dOrdMax = dmaxcol
                If dmin > dminCol Then dmin = dminCol
                If dmax < dmaxcol Then dmax = dmaxcol
            Next
            .dminSuCol = dmin
            .dmaxSuCol = dmax
            'calcolo distanze minime tra file (colonne) tra elementi di colonna
            For nFile = 1 To .nColonne
                dAsc3 = .Colonna(nFile).AscCol
                dminCol = 10000
                For GrupAsc = 1 To .nColonne
                    If nFile <> GrupAsc Then
                        If dminCol > Abs(.Colonna(GrupAsc).AscCol - dAsc3) Then
                            dminCol = Abs(.Colonna(GrupAsc).AscCol - dAsc3)
                        End If
                    End If
                Next
                .Colonna(nFile).dAscMin = dminCol
            Next

            ' Columns get no reduction: each column's neff and each of its connectors' Kvert are
            ' set to 1.
            For nFile = 1 To .nColonne
                .Colonna(nFile).neff = 1
                For k = 1 To .Colonna(nFile).numeroElementiCol
                    ElementoSuOrdM = .Colonna(nFile).numeroElemento(k)
                    .connettore(ElementoSuOrdM).Kvert = 1
                Next
            Next

        End With
        ' No path in the method returns False.
        Return True
    End Function

#End Region

End Class
