' Rotates the connector coordinates into a frame set by the matrix and force angles, sorts the
' connectors into rows of equal Y and columns of equal X, and merges rows or columns that lie
' closer together than the minimum spacings returned by distanze.torna_interassiGenerale.
' definisceCaratteristicheGeneraliInsiemeConnettori then measures neighbour gaps in each merged
' row and column, records failing gaps in the controllo structure, and builds per-row neff values
' from runs of equal spacing through distanze.Neff_paralleloGenerale. The two rank sorts reorder
' the index matrices it fills, and ordinaElementi reorders merged rows by X.
' scriveSuSpecialiConnessioneGenerale only reads a structure the calculation has already filled
' and writes it to a grid on the form.
Imports System.Math
Imports PGSTR
Imports ModCalc

Module Caratteristiche_generali_connessioni

    ''' <summary>
    ''' Holds both the input layout (connettore, numero, tipo and the values passed to the spacing
    ''' tables) and every result the calculation writes back. It is a value type, so a caller keeps
    ''' the results only by storing the returned copy, although the arrays inside it are shared with
    ''' that copy.
    ''' </summary>
    <Serializable()>
    Public Structure GeometriaGeneraleConnessioni
        Dim d As Single
        Dim dPERdistanze As Single
        ''' <summary>
        ''' Indexed from 0 to numero - 1. The calculation replaces each xy with its rotated position
        ''' and fills distXmin, distYmin, Koriz, neffOriz and the distDaG fields.
        ''' </summary>
        Dim connettore() As dati_GeomConnettore
        Dim tipo_ As tipoFerramenta
        ''' <summary>
        ''' Typed as Object but stored in a tipoFerramenta field. Setting it also updates the plural
        ''' label strElementi for the three hardware kinds handled; any other value leaves the
        ''' previous label in place.
        ''' </summary>
        Property tipo() As Object
            Get
                Return tipo_
            End Get
            Set(ByVal value As Object)
                tipo_ = value
                Select Case tipo_

                    Case tipoFerramenta.PernoAcciaio
                        strElementi = "Perni"
                    Case tipoFerramenta.Bullone
                        strElementi = "Bulloni"
                    Case tipoFerramenta.ChiodoAderenzaMigliorata
                        strElementi = "Chiodi AM"
                    Case Else

                End Select
            End Set
        End Property
        Dim strElementi As String
        ''' <summary>
        ''' Single used as the connector count: loops run from 0 to numero - 1 over connettore.
        ''' </summary>
        Dim numero As Single
        Dim G As Point
        Dim Jp As datiJP
        ''' <summary>
        ''' Bounding box of the rotated connectors, filled while they are split into rows and
        ''' columns. It starts inverted (xmin and ymin at 10000, xmax and ymax at -10000) so the
        ''' first connector sets it.
        ''' </summary>
        Dim xmax As Single
        Dim xmin As Single
        Dim ymax As Single
        Dim ymin As Single
        Dim neffTot As Single

        ''' <summary>
        ''' Fila is sized nFile + 1 and used from index 1. Slot 0 stays empty because the temporary
        ''' row arrays keep index 0 for a sentinel.
        ''' </summary>
        Dim nFile As Int16
        Dim Fila() As dati_fila
        ''' <summary>
        ''' Rows after merging, indexed from 0, one entry per group of rows whose Y lies within a2
        ''' of the first row of the group.
        ''' </summary>
        Dim FilaComplessa As List(Of dati_filaComplessa)
        Dim nColonne As Int16
        ''' <summary>
        ''' Same 1-based layout as Fila, for columns of equal X.
        ''' </summary>
        Dim Colonna() As dati_colonna
        Dim nColonneComplesse As Int16
        Dim ColonnaComplessa As List(Of dati_colonnaComplessa)

        ''' <summary>
        ''' Smallest and largest neighbour gap across all merged rows (dminSuFile and dmaxSuFile,
        ''' measured along X) and across all merged columns (dminSuCol and dmaxSuCol, measured along
        ''' Y).
        ''' </summary>
        Dim dminSuFile As Single
        Dim dmaxSuFile As Single
        Dim dminSuCol As Single
        Dim dmaxSuCol As Single

        ''' <summary>
        ''' Outcome of the minimum-spacing check. It is rebuilt each time the calculation passes the
        ''' diameter test.
        ''' </summary>
        Dim controllo As StrutturaControllo

    End Structure

    ''' <summary>
    ''' ret stays True while no gap is below its minimum. commento starts with a header naming the
    ''' element and gets one line per failing connector pair; TipoDistanza tells whether row gaps,
    ''' column gaps or both failed.
    ''' </summary>
    <Serializable()>
    Public Structure StrutturaControllo
        Dim ret As Boolean

        Dim TipoDistanza As tipiDistanza
        Dim commento As List(Of String)
    End Structure

    ''' <summary>
    ''' colonne marks a failing gap along a row (checked against a1), file a failing gap along a
    ''' column (checked against a2), and fileEcolonne failures of both kinds.
    ''' </summary>
    <Serializable()>
    Public Enum tipiDistanza
        file = 0
        colonne = 1
        fileEcolonne = 2
    End Enum

    ''' <summary>
    ''' One merged row: Yminfila and Ymaxfila span the Y values of the rows joined, Elemento holds
    ''' its connectors, dxMin and dxMax hold its smallest and largest gap along X, and neff is the
    ''' row total built from the spacing groups in gruppi.
    ''' </summary>
    <Serializable()>
    Public Structure dati_filaComplessa

        Dim Yminfila As Single
        Dim Ymaxfila As Single
        Dim numeroElementiFila As Int16
        Dim Elemento As List(Of DatiEstesiElemento)
        Dim dxMin As Single
        Dim dxMax As Single
        Dim dyMin As Single
        Dim dyMax As Single
        Dim neff As Single
        Dim gruppi As dati_filaGruppi

    End Structure

    ''' <summary>
    ''' Column counterpart of dati_filaComplessa: XminColonna and XmaxColonna span the X values
    ''' joined, and dyMin and dyMax hold the smallest and largest gap along Y.
    ''' </summary>
    <Serializable()>
    Public Structure dati_colonnaComplessa

        Dim XminColonna As Single
        Dim XmaxColonna As Single
        Dim numeroElementiColonna As Int16
        Dim Elemento As List(Of DatiEstesiElemento)
        Dim dxMin As Single
        Dim dxMax As Single
        Dim dyMin As Single
        Dim dyMax As Single
        Dim neff As Single
        Dim gruppi As dati_filaGruppi

    End Structure

    ''' <summary>
    ''' indice points into connettore. The neighbour lists hold one entry for the first connector of
    ''' a line (the next one) and for the last (the previous one), and two for inner connectors,
    ''' previous first. A connector alone in its line gets -1 as nearest index and distance.
    ''' </summary>
    <Serializable()>
    Public Structure DatiEstesiElemento
        Dim indice As Int16
        Dim xy As Point
        Dim indiceElementoVicino As List(Of Int16)
        Dim distanzaElementoVicino As List(Of Single)
        Dim indiceElementoPIUvicino As Int16
        Dim distanzaElementoPiuVicino As Single
        Dim controlloDistanza As Boolean
    End Structure

    ''' <summary>
    ''' Works on its own copy of the structure and returns it with every result filled in.
    ''' angoloMatrice and angoloForza are used as radians by Cos and Sin; elemento only labels the
    ''' report header. Steps run in a fixed order: rotate, group, merge, check gaps, compute neff,
    ''' then G and Jp, because each step reads what the previous one wrote.
    ''' </summary>
    Public Function definisceCaratteristicheGeneraliInsiemeConnettori(connettori As GeometriaGeneraleConnessioni, angoloMatrice As Single, angoloForza As Single, Materiale As materiali, altroMateriale As materiali, flagPreforo As Boolean, flagSfalsatura As Boolean, tipoPannello As ParametriPannelliEN636_300_312.tipo_GenericoPannello, massaMateriale As Single, elemento As Int16) As GeometriaGeneraleConnessioni

        ' The minimum spacings below depend on d, so a zero diameter is reported and the
        ' connectors are returned as they came.
        If connettori.d = 0 Then
            MessageBox.Show("diametro non definito", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return connettori
        End If

        ' The check starts as passed and the header line goes in first, so commento always holds
        ' at least that line, even when every gap is valid.
        connettori.controllo.ret = True
        connettori.controllo.commento = New List(Of String)
        connettori.controllo.commento.Add("ELEMENTO " & elemento.ToString & ": (distanze minime non conformi)")

        Dim i As Int16
        Dim j As Int16
        Dim k As Int16
        Dim xmin, xmax, ymin, ymax As Single
        Dim x, y As Single
        Dim xt, yt As Double

        'memorizza rotazione puntoX,Y
        For i = 0 To connettori.numero - 1

            x = connettori.connettore(i).xy.X
            y = connettori.connettore(i).xy.Y

            ' Rotates each point about the origin by angoloMatrice - angoloForza. With
            ' angoloMatrice = 0 and angoloForza = π/2, the point (0, 10) becomes (10, 0). In that
            ' case a connector lying along the force direction ends up on the X axis, so rows of
            ' equal Y run along the force.
            xt = Cos(-angoloForza + angoloMatrice) * x - Sin(-angoloForza + angoloMatrice) * y
            yt = Sin(-angoloForza + angoloMatrice) * x + Cos(-angoloForza + angoloMatrice) * y

            ' Because connettore is an array, this copy of the structure shares it with the
            ' caller, so the rotated coordinates also replace the caller's coordinates.
            connettori.connettore(i).xy.X = xt
            connettori.connettore(i).xy.Y = yt

        Next

        ' These locals keep the 10000 and -10000 values for the whole method. They seed the
        ' structure's extents here and, later, the starting values of the per-row and per-column
        ' gap searches.
        xmin = 10000
        xmax = -10000

        connettori.xmax = xmax
        connettori.ymax = xmax
        connettori.xmin = xmin
        connettori.ymin = xmin

        'files

        'nuovo
        Dim yRigheTemp() As Single = {xmax}
        ' Index 0 of yRigheTemp and xcolonneTemp holds the -10000 sentinel, so real rows and
        ' columns are numbered from 1, and nElemTempriga and nElemTempcol count them.
        ' matrElemRigaTemp(r, p) and matrElemColTemp(c, p) store connector indices with positions
        ' from 1, within the fixed 0 to 100 bounds in each dimension.
        Dim nElemTempriga As Int16 = 0
        Dim matrElemRigaTemp(100, 100) As Int16
        Dim xcolonneTemp() As Single = {xmax}
        Dim nElemTempcol As Int16 = 0
        Dim matrElemColTemp(100, 100) As Int16
        Dim Erip_riga() As Int16 = Nothing
        Dim Ecol_col() As Int16 = Nothing



        For i = 0 To connettori.numero - 1

            If connettori.connettore(i).xy.X > connettori.xmax Then
                connettori.xmax = connettori.connettore(i).xy.X
            End If
            If connettori.connettore(i).xy.X < connettori.xmin Then
                connettori.xmin = connettori.connettore(i).xy.X
            End If

            If connettori.connettore(i).xy.Y > connettori.ymax Then
                connettori.ymax = connettori.connettore(i).xy.Y
            End If
            If connettori.connettore(i).xy.Y < connettori.ymin Then
                connettori.ymin = connettori.connettore(i).xy.Y
            End If

            'RIGHE
            Dim x_val As Single = connettori.connettore(i).xy.Y

            ' Rows are keyed by exact Y equality through Array.IndexOf, so Y = 50 and Y = 50.2
            ' form two separate rows at this stage; near rows are joined later using a2. A new Y
            ' opens a row with count 1, and an existing Y appends the connector at the row's next
            ' position.
            If Array.IndexOf(yRigheTemp, x_val) = -1 Then
                nElemTempriga = nElemTempriga + 1
                ReDim Preserve yRigheTemp(nElemTempriga)
                ReDim Preserve Erip_riga(nElemTempriga)

                yRigheTemp(nElemTempriga) = connettori.connettore(i).xy.Y
                Erip_riga(nElemTempriga) = 1
                matrElemRigaTemp(nElemTempriga, Erip_riga(nElemTempriga)) = i
            Else

                Dim x_temp As Int16 = Array.IndexOf(yRigheTemp, x_val)
                Erip_riga(x_temp) += 1
                matrElemRigaTemp(x_temp, Erip_riga(x_temp)) = i
            End If

            'COLONNE
            Dim xs_val As Single = connettori.connettore(i).xy.X

            ' Same grouping for columns, keyed by exact X.
            If Array.IndexOf(xcolonneTemp, xs_val) = -1 Then
                nElemTempcol = nElemTempcol + 1
                ReDim Preserve xcolonneTemp(nElemTempcol)
                ReDim Preserve Ecol_col(nElemTempcol)

                xcolonneTemp(nElemTempcol) = connettori.connettore(i).xy.X
                Ecol_col(nElemTempcol) = 1
                matrElemColTemp(nElemTempcol, Ecol_col(nElemTempcol)) = i
            Else

                Dim xs_temp As Int16 = Array.IndexOf(xcolonneTemp, xs_val)
                Ecol_col(xs_temp) += 1
                matrElemColTemp(xs_temp, Ecol_col(xs_temp)) = i
            End If


        Next

        ' Each row's indices are put in decreasing X order by the rank sort below, and each
        ' column's indices in increasing Y order.
        For i = 1 To nElemTempriga
            ordinaElementiFilaPerX_generale(Erip_riga(i), i, matrElemRigaTemp, connettori)
        Next

        For i = 1 To nElemTempcol
            ordinaElementiColonnaPerY_generale(Ecol_col(i), i, matrElemColTemp, connettori)
        Next

        ordina(nElemTempriga, yRigheTemp, Erip_riga, matrElemRigaTemp)
        ordina(nElemTempcol, xcolonneTemp, Ecol_col, matrElemColTemp)



        ' Copies the temporary arrays into Fila and Colonna with the same 1-based numbering, so
        ' Fila(i) matches yRigheTemp(i), Erip_riga(i) and row i of matrElemRigaTemp.
        connettori.nFile = nElemTempriga
        ReDim Preserve connettori.Fila(connettori.nFile)

        For i = 1 To connettori.nFile
            connettori.Fila(i).numeroElementiFila = Erip_riga(i)
            connettori.Fila(i).Yfila = yRigheTemp(i)
            ReDim Preserve connettori.Fila(i).Elemento(connettori.Fila(i).numeroElementiFila)
            For j = 1 To connettori.Fila(i).numeroElementiFila
                connettori.Fila(i).Elemento(j).numero = matrElemRigaTemp(i, j)
            Next
        Next

        connettori.nColonne = nElemTempcol
        ReDim Preserve connettori.Colonna(connettori.nColonne)

        For i = 1 To connettori.nColonne
            connettori.Colonna(i).numeroElementiCol = Ecol_col(i)
            connettori.Colonna(i).XCol = xcolonneTemp(i)
            ReDim Preserve connettori.Colonna(i).Elemento(connettori.Colonna(i).numeroElementiCol)
            For j = 1 To connettori.Colonna(i).numeroElementiCol
                connettori.Colonna(i).Elemento(j).numero = matrElemColTemp(i, j)
            Next

        Next

        'calcolo delle dimensioni minime normative
        Dim paramDist As ModCalc.dati_connessione
        ' a1 and a2 from this result each serve twice. a1 is the minimum gap along a row and the X
        ' tolerance for merging columns; a2 is the minimum gap along a column and the Y tolerance
        ' for merging rows. The force angle is passed as its absolute value.
        Dim dm_intA As distanze.distanze_minime = distanze.torna_interassiGenerale(connettori.tipo, tipoPannello, Materiale, altroMateriale, massaMateriale, connettori.d,
                                                                          connettori.dPERdistanze, Abs(angoloForza), flagPreforo)

        connettori.FilaComplessa = New List(Of dati_filaComplessa)

        ' Row merging: every later row whose Y is within a2 of row i joins it, and the joined list
        ' is re-sorted by increasing X. Example with a2 = 20 and rows 1 to 3 at Y = 0, 15, 60:
        ' rows 1 and 2 form one merged row spanning 0 to 15, and row 3 forms a second one at 60.
        For i = 1 To connettori.nFile


            Dim elementoComplessoFila As New List(Of DatiEstesiElemento)
            For q As Integer = 1 To connettori.Fila(i).numeroElementiFila
                Dim element As New DatiEstesiElemento
                element.indice = connettori.Fila(i).Elemento(q).numero
                element.xy = connettori.connettore(element.indice).xy
                elementoComplessoFila.Add(element)

                ' ymin and ymax restart at row i's Y for each group and widen as rows join.
                ymin = connettori.Fila(i).Yfila
                ymax = connettori.Fila(i).Yfila
            Next

            Dim k_temp As Int16 = i


            'elementi su più righe
            For j = i + 1 To connettori.nFile
                If Abs(connettori.Fila(i).Yfila - connettori.Fila(j).Yfila) < dm_intA.a2 And Not (i = j) Then
                    For q As Integer = 1 To connettori.Fila(j).numeroElementiFila
                        Dim element As New DatiEstesiElemento
                        element.indice = connettori.Fila(j).Elemento(q).numero
                        element.xy = connettori.connettore(element.indice).xy
                        elementoComplessoFila.Add(element)

                    Next

                    ' ordinaElementi empties the list it receives and returns a new one, so its
                    ' result has to be reassigned, as here.
                    elementoComplessoFila = ordinaElementi(elementoComplessoFila)

                    If ymin > connettori.Fila(j).Yfila Then ymin = connettori.Fila(j).Yfila
                    If ymax < connettori.Fila(j).Yfila Then ymax = connettori.Fila(j).Yfila

                    k_temp = j

                End If
            Next

            Dim elementiFila As List(Of DatiEstesiElemento) = elementoComplessoFila

            ' Moving the loop counter to the last joined row makes the outer For resume after it,
            ' so a row that has already been joined does not start a group of its own.
            i = k_temp

            Dim filaComplessa As New dati_filaComplessa
            filaComplessa.Elemento = New List(Of DatiEstesiElemento)
            filaComplessa.Elemento = elementiFila
            filaComplessa.numeroElementiFila = elementiFila.Count
            filaComplessa.Yminfila = ymin
            filaComplessa.Ymaxfila = ymax

            connettori.FilaComplessa.Add(filaComplessa)

        Next
        'file - fine

        Dim dxminFile As Single
        Dim dxMaxFile As Single
        Dim dminFile As Single

        ' Row-wide extremes start from the same 10000 and -10000 sentinels. dminFile (999) is the
        ' gap value given to a connector that is alone in its row.
        dxminFile = xmin
        dxMaxFile = xmax
        dminFile = 999

        ' For each merged row, every connector takes its neighbour gaps along X from its position
        ' in the list, since the list is ordered by X.
        For k = 0 To connettori.FilaComplessa.Count - 1

            Dim vectFile As dati_filaComplessa = connettori.FilaComplessa(k)

            Dim dxMinFila As Single
            Dim dxMaxFila As Single

            dxMinFila = xmin
            dxMaxFila = xmax

            Dim indice As Int16
            Dim distanza As Single
            Dim dxVicinoX1 As Single
            Dim dxMin As Single

            For j = 0 To vectFile.Elemento.Count - 1

                Dim vect As DatiEstesiElemento = vectFile.Elemento(j)
                vect.distanzaElementoVicino = New List(Of Single)
                vect.indiceElementoVicino = New List(Of Int16)
                indice = vect.indice
                If j = 0 Then
                    ' A row with one connector: nearest index and distance become -1, and 999
                    ' flows into distXmin and into the maximum search. Such a row ends with dxMin
                    ' 10000, because the -1 is skipped, and dxMax 999.
                    If vectFile.numeroElementiFila = 1 Then
                        vect.indiceElementoPIUvicino = -1
                        vect.distanzaElementoPiuVicino = -1
                        distanza = -1
                        dxVicinoX1 = dminFile
                        dxMin = dminFile
                    Else
                        Dim indeceF1 As Int16 = j + 1
                        Dim elementoF1 As DatiEstesiElemento = vectFile.Elemento(indeceF1)
                        vect.indiceElementoVicino.Add(elementoF1.indice)
                        vect.distanzaElementoVicino.Add(Abs(vect.xy.X - elementoF1.xy.X))
                        vect.indiceElementoPIUvicino = vect.indiceElementoVicino(0)
                        vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(0)

                        distanza = vect.distanzaElementoPiuVicino
                        dxVicinoX1 = vect.distanzaElementoPiuVicino
                        dxMin = vect.distanzaElementoPiuVicino
                    End If
                ElseIf j < (vectFile.numeroElementiFila - 1) Then   'non è l'ultimo elemento e nemmeno il primo

                    ' An inner connector compares its previous and its next gap. The smaller
                    ' becomes the nearest neighbour and dxMin; the larger feeds the maximum
                    ' search. Gaps of 30 and 45 give nearest 30 and dxVicinoX1 45; on a tie the
                    ' next connector wins.
                    Dim indeceF1 As Int16 = j + 1
                    Dim elementoF1 As DatiEstesiElemento = vectFile.Elemento(indeceF1)
                    Dim indeceF2 As Int16 = j - 1
                    Dim elementoF2 As DatiEstesiElemento = vectFile.Elemento(indeceF2)
                    'indice precedente
                    vect.indiceElementoVicino.Add(elementoF2.indice)

                    'distanza prec
                    vect.distanzaElementoVicino.Add(Abs(vect.xy.X - elementoF2.xy.X))
                    vect.indiceElementoVicino.Add(elementoF1.indice)
                    vect.distanzaElementoVicino.Add(Abs(vect.xy.X - elementoF1.xy.X))

                    If vect.distanzaElementoVicino(0) < vect.distanzaElementoVicino(1) Then
                        vect.indiceElementoPIUvicino = vect.indiceElementoVicino(0)
                        vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(0)
                        dxVicinoX1 = vect.distanzaElementoVicino(1)
                        dxMin = vect.distanzaElementoVicino(0)
                    Else
                        vect.indiceElementoPIUvicino = vect.indiceElementoVicino(1)
                        vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(1)
                        dxVicinoX1 = vect.distanzaElementoVicino(0)
                        dxMin = vect.distanzaElementoVicino(1)
                    End If

                    distanza = vect.distanzaElementoPiuVicino
                Else 'ultimo elemento

                    ' The last connector has only its previous gap, which serves as both its
                    ' minimum and its maximum.
                    Dim indeceF1 As Int16 = j - 1
                    Dim elementoF1 As DatiEstesiElemento = vectFile.Elemento(indeceF1)

                    'indice precedente
                    vect.indiceElementoVicino.Add(elementoF1.indice)
                    'distanza prec
                    vect.distanzaElementoVicino.Add(Abs(vect.xy.X - elementoF1.xy.X))
                    vect.indiceElementoPIUvicino = vect.indiceElementoVicino(0)
                    vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(0)

                    distanza = -1

                    dxVicinoX1 = vect.distanzaElementoPiuVicino
                    dxMin = vect.distanzaElementoPiuVicino
                End If

                ' distXmin records the nearest gap along the row. A gap below a1 clears ret, sets
                ' TipoDistanza to colonne and logs the pair, with k as the 0-based merged row
                ' number.
                connettori.connettore(indice).distXmin = dxMin
                If dxMin < dm_intA.a1 Then
                    connettori.controllo.ret = False
                    connettori.controllo.TipoDistanza = tipiDistanza.colonne
                    connettori.controllo.commento.Add("- Fila " & k.ToString & ": connettori " _
                        & indice.ToString & "-" & vect.indiceElementoPIUvicino.ToString _
                        & " (d=" & Format(dxMin, "0") & "| dmin=" & Format(dm_intA.a1, "0") & ")")
                    vect.controlloDistanza = False
                Else
                    vect.controlloDistanza = True
                End If

                'ricerca distanza massima in X
                If dxMaxFila < dxVicinoX1 Then
                    dxMaxFila = dxVicinoX1
                End If

                If dxMinFila > vect.distanzaElementoPiuVicino And vect.distanzaElementoPiuVicino <> -1 Then
                    dxMinFila = vect.distanzaElementoPiuVicino
                End If
                ' vect and vectFile are structure copies, so they are written back into their
                ' lists after each change; without this the neighbour data and the check flags
                ' would be lost.
                vectFile.Elemento(j) = vect

            Next

            vectFile.dxMin = dxMinFila
            vectFile.dxMax = dxMaxFila

            If dxminFile > dxMinFila Then
                dxminFile = dxMinFila
            End If

            If dxMaxFile < dxMaxFila Then
                dxMaxFile = dxMaxFila
            End If
            connettori.FilaComplessa(k) = vectFile

        Next
        connettori.dminSuFile = dxminFile
        connettori.dmaxSuFile = dxMaxFile

        'ANALISI GRUPPI
        Dim nElem() As Int16 = Nothing
        Dim deltaElem() As Single = Nothing
        Dim frazioneElem() As Single = Nothing

        Dim neff_g() As Single = Nothing
        Dim neff() As Single
        Dim neffGruppo() As Single = Nothing
        ' neff gets one slot per merged row, and each row's group contributions are added to it
        ' starting from 0.
        ReDim neff(connettori.FilaComplessa.Count - 1)

        For i = 0 To connettori.FilaComplessa.Count - 1
            Dim vect As dati_filaComplessa = connettori.FilaComplessa(i)

            ' A row with a single connector counts as 1.
            If vect.numeroElementiFila = 1 Then
                neff(i) = 1
            Else
                ' k counts groups from -1, so the first gap found makes it 0. deltaPrec starts at
                ' -1, so the first gap always opens a group.
                k = -1
                Dim deltaSup As Single = 0
                Dim deltaPrec As Single = -1

                ' deltaSup is each element's gap to the next one, the last entry of its neighbour
                ' list. Equal consecutive gaps, compared exactly, extend a group; a new gap opens
                ' a group of 2, and so does the first gap, even 0. Example X = 0, 40, 80, 140 gives
                ' groups (40, 3) and (60, 2).
                For j = 0 To vect.Elemento.Count - 2
                    Dim element As DatiEstesiElemento = vect.Elemento(j)
                    If element.distanzaElementoVicino.Count > 0 Then
                        deltaSup = element.distanzaElementoVicino(element.distanzaElementoVicino.Count - 1)
                        If Not deltaSup = deltaPrec Then
                            k += 1
                            ReDim Preserve nElem(k)
                            ReDim Preserve deltaElem(k)
                            deltaElem(k) = deltaSup
                            nElem(k) = 2
                        Else
                            nElem(k) += 1
                        End If
                        deltaPrec = deltaSup
                    End If
                Next

                ' After the scan, k is the last group index. Ngruppi stores that index, which is
                ' one less than the number of groups.
                ReDim frazioneElem(k)
                ReDim neffGruppo(k)
                ReDim neff_g(k)

                vect.gruppi.Nelem = New Int16(k) {}
                vect.gruppi.Delem = New Single(k) {}
                vect.gruppi.Ngruppi = k
                For iGruppo As Int16 = 0 To k
                    vect.gruppi.Nelem(iGruppo) = nElem(iGruppo)
                    vect.gruppi.Delem(iGruppo) = deltaElem(iGruppo)

                    'calcolo numero elementi gruppo "vincoli" (sono uno in più)
                    Dim numero As Int16
                    ' Consecutive groups share their boundary connector, so only the first group
                    ' counts all its members and each later group drops one. For X = 0, 40, 80,
                    ' 140 the groups (40, 3) and (60, 2) give counts 3 and 1, that is fractions
                    ' 3/4 and 1/4, which add up to the whole row.
                    If iGruppo = 0 Then
                        numero = nElem(iGruppo)
                    Else
                        numero = nElem(iGruppo) - 1
                    End If
                    frazioneElem(iGruppo) = numero / vect.numeroElementiFila

                    ' Each group is evaluated with the row's total connector count and its own
                    ' spacing, with the force angle converted to degrees. The row's neff is the
                    ' fraction-weighted sum; in the example, neff = 3/4 * N(4, 40) + 1/4 * N(4,
                    ' 60), where N is what Neff_paralleloGenerale returns.
                    neffGruppo(iGruppo) = distanze.Neff_paralleloGenerale(connettori.tipo, vect.numeroElementiFila,
                                                               deltaElem(iGruppo), connettori.d, connettori.dPERdistanze,
                                                               altroMateriale, Abs(angoloForza * CSng(180 / PI)), flagPreforo,
                                                               flagSfalsatura)
                    neff_g(iGruppo) = frazioneElem(iGruppo) * neffGruppo(iGruppo)
                    neff(i) += neff_g(iGruppo)

                Next

            End If
        Next

        ' Stores each row's neff and gives every connector in the row Koriz = neff / number of
        ' connectors in the row, so a lone connector gets 1. neffOriz keeps the row total.
        For i = 0 To connettori.FilaComplessa.Count - 1
            Dim vect As dati_filaComplessa = connettori.FilaComplessa(i)
            vect.neff = neff(i)

            For k = 0 To vect.Elemento.Count - 1
                Dim element As DatiEstesiElemento = vect.Elemento(k)
                Dim ind As Int16 = element.indice
                connettori.connettore(ind).Koriz = vect.neff / connettori.FilaComplessa(i).numeroElementiFila
                connettori.connettore(ind).neffOriz = vect.neff
                vect.Elemento(k) = element

            Next

            connettori.FilaComplessa(i) = vect
        Next

        connettori.neffTot = 0
        For Each vect As dati_filaComplessa In connettori.FilaComplessa
            connettori.neffTot += vect.neff
        Next

        'file - fine

        'colonne        
        Dim XminColonna, XmaxColonna As Single
        connettori.ColonnaComplessa = New List(Of dati_colonnaComplessa)
        Dim kIndice As Int16
        Dim kDistanza As Single
        Dim kdxVicinoX1 As Single
        Dim kdxMin As Single

        ' Column merging mirrors row merging: later columns whose X is within a1 of column i join
        ' it, the list is sorted by increasing Y with List.Sort, and XminColonna and XmaxColonna
        ' span the joined X values.
        For i = 1 To connettori.nColonne


            Dim elementoComplessoColonna As New List(Of DatiEstesiElemento)
            For q As Integer = 1 To connettori.Colonna(i).numeroElementiCol
                Dim element As New DatiEstesiElemento
                element.indice = connettori.Colonna(i).Elemento(q).numero
                element.xy = connettori.connettore(element.indice).xy
                elementoComplessoColonna.Add(element)

                XminColonna = connettori.Colonna(i).XCol
                XmaxColonna = connettori.Colonna(i).XCol
            Next

            Dim k_temp As Int16 = i


            'elementi su più righe
            For j = i + 1 To connettori.nColonne
                If Abs(connettori.Colonna(i).XCol - connettori.Colonna(j).XCol) < dm_intA.a1 And Not (i = j) Then
                    For q As Integer = 1 To connettori.Colonna(j).numeroElementiCol
                        Dim element As New DatiEstesiElemento
                        element.indice = connettori.Colonna(j).Elemento(q).numero
                        element.xy = connettori.connettore(element.indice).xy
                        elementoComplessoColonna.Add(element)
                    Next

                    elementoComplessoColonna.Sort(Function(a, b) a.xy.Y.CompareTo(b.xy.Y))

                    If XminColonna > connettori.Colonna(j).XCol Then
                        XminColonna = connettori.Colonna(j).XCol
                    End If
                    If XmaxColonna < connettori.Colonna(j).XCol Then
                        XmaxColonna = connettori.Colonna(j).XCol
                    End If
                    k_temp = j
                End If
            Next

            Dim elementiColonna As List(Of DatiEstesiElemento) = elementoComplessoColonna

            ' Same skip of joined columns as for rows.
            i = k_temp

            Dim ColonnaComplessa As New dati_colonnaComplessa
            ColonnaComplessa.Elemento = New List(Of DatiEstesiElemento)
            'ordinare le colonne ed assegnare gli elementi
            ColonnaComplessa.Elemento = elementiColonna
            ColonnaComplessa.numeroElementiColonna = elementiColonna.Count
            ColonnaComplessa.XminColonna = XminColonna
            ColonnaComplessa.XmaxColonna = XmaxColonna

            connettori.ColonnaComplessa.Add(ColonnaComplessa)


        Next

        'colonne - fine

        kIndice = 0
        kDistanza = 0
        kdxVicinoX1 = 0
        kdxMin = 0

        Dim dyminColonna As Single
        Dim dyMaxColonna As Single
        Dim dminColonna As Single

        ' Column extremes along Y start from the same 10000 and -10000 sentinels, and 999 is the
        ' gap given to a connector alone in its column.
        dyminColonna = xmin
        dyMaxColonna = xmax
        dminColonna = 999

        For k = 0 To connettori.ColonnaComplessa.Count - 1

            Dim vectFile As dati_colonnaComplessa = connettori.ColonnaComplessa(k)

            Dim dyMinFila As Single
            Dim dyMaxFila As Single

            dyMinFila = xmin
            dyMaxFila = xmax

            ' Neighbour gaps along Y follow the same first, inner and last cases as the rows, with
            ' kdxMin and kdxVicinoX1 in the roles of dxMin and dxVicinoX1.
            For j = 0 To vectFile.Elemento.Count - 1

                Dim vect As DatiEstesiElemento = vectFile.Elemento(j)
                vect.distanzaElementoVicino = New List(Of Single)
                vect.indiceElementoVicino = New List(Of Int16)
                kIndice = vect.indice
                If j = 0 Then
                    If vectFile.numeroElementiColonna = 1 Then
                        vect.indiceElementoPIUvicino = -1
                        vect.distanzaElementoPiuVicino = -1
                        kDistanza = -1
                        kdxVicinoX1 = dminColonna
                        kdxMin = dminColonna
                    Else
                        Dim indeceF1 As Int16 = j + 1
                        Dim elementoF1 As DatiEstesiElemento = vectFile.Elemento(indeceF1)
                        vect.indiceElementoVicino.Add(elementoF1.indice)
                        vect.distanzaElementoVicino.Add(Abs(vect.xy.Y - elementoF1.xy.Y))
                        vect.indiceElementoPIUvicino = vect.indiceElementoVicino(0)
                        vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(0)

                        kDistanza = vect.distanzaElementoPiuVicino
                        kdxVicinoX1 = vect.distanzaElementoPiuVicino
                        kdxMin = vect.distanzaElementoPiuVicino
                    End If
                ElseIf j < (vectFile.numeroElementiColonna - 1) Then   'non è l'ultimo elemento e nemmeno il primo

                    Dim indeceF1 As Int16 = j + 1
                    Dim elementoF1 As DatiEstesiElemento = vectFile.Elemento(indeceF1)
                    Dim indeceF2 As Int16 = j - 1
                    Dim elementoF2 As DatiEstesiElemento = vectFile.Elemento(indeceF2)
                    'indice precedente
                    vect.indiceElementoVicino.Add(elementoF2.indice)

                    'distanza prec
                    vect.distanzaElementoVicino.Add(Abs(vect.xy.Y - elementoF2.xy.Y))
                    vect.indiceElementoVicino.Add(elementoF1.indice)
                    vect.distanzaElementoVicino.Add(Abs(vect.xy.Y - elementoF1.xy.Y))

                    If vect.distanzaElementoVicino(0) < vect.distanzaElementoVicino(1) Then
                        vect.indiceElementoPIUvicino = vect.indiceElementoVicino(0)
                        vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(0)
                        kdxVicinoX1 = vect.distanzaElementoVicino(1)
                        kdxMin = vect.distanzaElementoVicino(0)
                    Else
                        vect.indiceElementoPIUvicino = vect.indiceElementoVicino(1)
                        vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(1)
                        kdxVicinoX1 = vect.distanzaElementoVicino(0)
                        kdxMin = vect.distanzaElementoVicino(1)
                    End If

                    kDistanza = vect.distanzaElementoPiuVicino
                Else 'ultimo elemento

                    Dim indeceF1 As Int16 = j - 1
                    Dim elementoF1 As DatiEstesiElemento = vectFile.Elemento(indeceF1)

                    'indice precedente
                    vect.indiceElementoVicino.Add(elementoF1.indice)
                    'distanza prec
                    vect.distanzaElementoVicino.Add(Abs(vect.xy.Y - elementoF1.xy.Y))
                    vect.indiceElementoPIUvicino = vect.indiceElementoVicino(0)
                    vect.distanzaElementoPiuVicino = vect.distanzaElementoVicino(0)

                    kDistanza = -1

                    kdxVicinoX1 = vect.distanzaElementoPiuVicino
                    kdxMin = vect.distanzaElementoPiuVicino
                End If

                ' distYmin records the nearest gap along the column, checked against a2. A failure
                ' here sets TipoDistanza to file if no failure came before it, turns colonne into
                ' fileEcolonne, and otherwise leaves the type unchanged; ret stays False once
                ' cleared.
                connettori.connettore(kIndice).distYmin = kdxMin
                If kdxMin < dm_intA.a2 Then
                    If connettori.controllo.ret Then
                        connettori.controllo.ret = False
                        connettori.controllo.TipoDistanza = tipiDistanza.file
                    ElseIf connettori.controllo.TipoDistanza = tipiDistanza.colonne Then
                        connettori.controllo.TipoDistanza = tipiDistanza.fileEcolonne
                    End If

                    connettori.controllo.commento.Add("- Colonna " & k.ToString & ": connettori " _
                        & kIndice.ToString & "-" & vect.indiceElementoPIUvicino.ToString _
                        & " (d=" & Format(kdxMin, "0") & "| dmin=" & Format(dm_intA.a2, "0") & ")")

                    vect.controlloDistanza = False
                Else
                    vect.controlloDistanza = True
                End If

                'ricerca distanza massima in Y
                If dyMaxFila < kdxVicinoX1 Then
                    dyMaxFila = kdxVicinoX1
                End If

                If dyMinFila > vect.distanzaElementoPiuVicino And Not vect.distanzaElementoPiuVicino = -1 Then
                    dyMinFila = vect.distanzaElementoPiuVicino
                End If
                vectFile.Elemento(j) = vect

            Next

            vectFile.dyMin = dyMinFila
            vectFile.dyMax = dyMaxFila

            If dyminColonna > dyMinFila Then
                dyminColonna = dyMinFila
            End If

            If dyMaxColonna < dyMaxFila Then
                dyMaxColonna = dyMaxFila
            End If
            connettori.ColonnaComplessa(k) = vectFile

        Next

        connettori.dminSuCol = dyminColonna
        connettori.dmaxSuCol = dyMaxColonna

        ' G and Jp are computed from the finished structure, so they see the rotated coordinates.
        ' Each connector then gets its distance to G, its X and Y offsets, and angG from
        ' Math.Atan2 in radians between -π and π; offsets (0, 10) give π/2.
        connettori.G = calcolaG(connettori)
        connettori.Jp = calcolaJP(connettori)

        For i = 0 To connettori.numero - 1
            connettori.connettore(i).distDaG = distanzaFRA(connettori.G, connettori.connettore(i).xy)
            Dim dxg As Single = connettori.connettore(i).xy.X - connettori.G.X
            connettori.connettore(i).distDaG_X = dxg

            Dim dyg As Single = connettori.connettore(i).xy.Y - connettori.G.Y
            connettori.connettore(i).distDaG_Y = dyg

            connettori.connettore(i).angG = Math.Atan2(dyg, dxg)
        Next

        Return connettori

    End Function

    ''' <summary>
    ''' Selection sort by increasing X. Each pass finds the first element with the smallest X, adds
    ''' it to the new list and removes it from the input, so the caller's list ends up empty.
    ''' </summary>
    Public Function ordinaElementi(elementi As List(Of DatiEstesiElemento)) As List(Of DatiEstesiElemento)
        Dim elementoComplesso As New List(Of DatiEstesiElemento) 'qui saranno aggiunti gli elementi ordinati per X crescente
        Dim xMin As Single = 100000
        Dim elmentoDiX As New DatiEstesiElemento
        Do

            For Each el As DatiEstesiElemento In elementi
                If el.xy.X < xMin Then
                    xMin = el.xy.X
                    elmentoDiX = el
                End If
            Next

            elementoComplesso.Add(elmentoDiX)
            elementi.Remove(elmentoDiX)
            ' xMin is reset so that the next pass searches the remaining elements from scratch.
            xMin = 100000
        Loop While Not elementi.Count = 0

        Return elementoComplesso
    End Function

    ''' <summary>
    ''' Rank sort of row nf in place, positions 1 to num. Each connector's slot is 1 plus the number
    ''' of others in the row with a larger X, so the row ends in decreasing X order: X = 10, 30, 20
    ''' get ranks 3, 1, 2, giving 30, 20, 10. connettori is only read.
    ''' </summary>
    Public Sub ordinaElementiFilaPerX_generale(num As Int16, nf As Int16, ByRef Fila(,) As Int16, connettori As GeometriaGeneraleConnessioni)

        Dim EleOrdinato(num) As Int16

        Dim i_ As Int16
        Dim i As Int16
        Dim j As Int16
        Dim minor As Int16
        Dim xp As Int16  'varibile temporanea per x

        For i = 1 To num
            i_ = Fila(nf, i)
            minor = 1

            For j = 1 To num
                xp = Fila(nf, j)
                If connettori.connettore(i_).xy.X < connettori.connettore(xp).xy.X And Not i = j Then
                    minor += 1
                End If

            Next
            EleOrdinato(minor) = i_
        Next

        For i = 1 To num
            Fila(nf, i) = EleOrdinato(i)
        Next
    End Sub

    ''' <summary>
    ''' Same rank sort for column nc, but counting the others with a smaller Y, so the column ends
    ''' in increasing Y order: Y = 10, 30, 20 become 10, 20, 30.
    ''' </summary>
    Public Sub ordinaElementiColonnaPerY_generale(num As Int16, nc As Int16, ByRef col(,) As Int16, connettori As GeometriaGeneraleConnessioni)

        Dim EleOrdinato(num) As Int16

        Dim i_ As Int16
        Dim i As Int16
        Dim j As Int16
        Dim minor As Int16
        Dim xp As Int16  'varibile temporanea per x

        For i = 1 To num
            i_ = col(nc, i)
            minor = 1

            For j = 1 To num
                xp = col(nc, j)
                If connettori.connettore(i_).xy.Y > connettori.connettore(xp).xy.Y And Not i = j Then
                    minor += 1
                End If

            Next
            EleOrdinato(minor) = i_
        Next

        For i = 1 To num
            col(nc, i) = EleOrdinato(i)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the grid DGW_speciali_1 of the form from an already computed structure: a title
    ''' row, then for each merged row a summary row, a header row and one row per connector, then
    ''' the same for the merged columns. The validity cell is green when controlloDistanza is True
    ''' and dark red otherwise.
    ''' </summary>
    Public Sub scriveSuSpecialiConnessioneGenerale(scheda As FormJoint, geometriaConnessioni As GeometriaGeneraleConnessioni)

        '1. SET-UP
        Dim myColor1 As Color = Color.DarkSlateGray
        Dim myColor2 As Color = Color.Black
        Dim myFont As Font = New Font("Arial", 5)

        Dim scuro As New DataGridViewCellStyle
        scuro.ForeColor = Color.White
        scuro.BackColor = Color.Black

        Dim azzurroMedio As New DataGridViewCellStyle
        azzurroMedio.ForeColor = Color.Black
        azzurroMedio.BackColor = Color.LightSkyBlue

        Dim verdeScuro As New DataGridViewCellStyle
        verdeScuro.ForeColor = Color.White
        verdeScuro.BackColor = Color.DarkSlateGray

        Dim grigio As New DataGridViewCellStyle
        grigio.ForeColor = Color.Black
        grigio.BackColor = Color.LightGray

        Dim verde As New DataGridViewCellStyle
        verde.ForeColor = myColor2
        verde.BackColor = Color.FromArgb(135, 215, 170)

        Dim rosso As New DataGridViewCellStyle
        rosso.ForeColor = Color.White
        rosso.BackColor = Color.DarkRed

        Dim azzurroChiaro As New DataGridViewCellStyle
        azzurroChiaro.ForeColor = Color.LightSkyBlue
        azzurroChiaro.BackColor = Color.FromArgb(50, 50, 50)

        Dim inverso As New DataGridViewCellStyle
        inverso.ForeColor = Color.White
        inverso.BackColor = Color.Black

        Dim stileScuro As DataGridViewCellStyle = Nothing
        Dim stileAzzurroMedio As DataGridViewCellStyle = Nothing
        Dim stileVerdeScuro As DataGridViewCellStyle = Nothing
        Dim stileGrigio As DataGridViewCellStyle = Nothing
        Dim stileVerde As DataGridViewCellStyle = Nothing
        Dim stileRosso As DataGridViewCellStyle = Nothing

        ' Columns and rows are cleared first, so i0, which starts at -1 and is raised before each
        ' Rows.Add, stays equal to the index of the row just added.
        With scheda.DGW_speciali_1

            'a.ELIMINA DGW
            .Columns.Clear()

            'inserisce colonne
            .Columns.Add("col0", "")
            .Columns.Item(0).Width = 130
            .Columns.Add("col1", "Connettore")
            .Columns.Item(1).Width = 110
            .Columns.Item(1).ReadOnly = True
            .Columns.Add("col2", "Y")
            .Columns.Item(2).Width = 110
            .Columns.Item(2).ReadOnly = True
            .Columns.Add("col3", "x,y")
            .Columns.Item(3).Width = 110
            .Columns.Item(3).ReadOnly = True
            .Columns.Add("col4", "dXmin")
            .Columns.Item(4).Width = 110
            .Columns.Item(4).ReadOnly = True
            .Columns.Add("col5", "dXmax")
            .Columns.Item(5).Width = 110
            .Columns.Item(5).ReadOnly = True

            .Rows.Clear()

            'b.Stili
            .ColumnHeadersDefaultCellStyle = inverso

            ' stileVerdeScuro is cloned from the light gray style and stileGrigio from the dark
            ' slate gray one; header rows use the first and connector rows the second. Cloning
            ' lets each style get its own font without changing the base styles.
            stileScuro = scuro.Clone()
            stileAzzurroMedio = azzurroMedio.Clone()
            stileVerdeScuro = grigio.Clone()
            stileGrigio = verdeScuro.Clone()
            stileVerde = verde.Clone()
            stileRosso = rosso.Clone()

            stileScuro.Font = New Font(myFont.Name, CSng(myFont.Height), FontStyle.Bold)
            stileAzzurroMedio.Font = New Font(myFont.Name, CSng(myFont.Height), FontStyle.Bold)
            stileVerdeScuro.Font = New Font(myFont.Name, CSng(myFont.Height), FontStyle.Bold)
            stileGrigio.Font = New Font(myFont.Name, CSng(myFont.Height), FontStyle.Regular)
            stileVerde.Font = New Font(myFont.Name, CSng(myFont.Height), FontStyle.Regular)
            stileRosso.Font = New Font(myFont.Name, CSng(myFont.Height), FontStyle.Regular)

            '2. SCRITTURA
            Dim i0 As Int16 = -1
            ' linea is reused for every row, and only its first five entries are set, so each row
            ' fills columns 0 to 4.
            Dim linea(11) As String

            i0 += 1
            linea(0) = "STRUTTURA FILE "
            linea(1) = ""
            linea(2) = ""
            linea(3) = ""
            linea(4) = ""

            .Rows.Add(linea)
            .Rows(i0).Cells(0).Style = stileScuro
            .Rows(i0).Cells(1).Style = stileScuro
            .Rows(i0).Cells(2).Style = stileScuro
            .Rows(i0).Cells(3).Style = stileScuro
            .Rows(i0).Cells(4).Style = stileScuro

            'file
            For i As Integer = 0 To geometriaConnessioni.FilaComplessa.Count - 1

                'intestazione File
                i0 += 1
                ' The title uses the 0-based merged row number, the same number that appears in
                ' the controllo messages, together with the row's Y span.
                linea(0) = "FILA " & i.ToString & ":(Y=" & Format(geometriaConnessioni.FilaComplessa(i).Yminfila, "0") & "-" & Format(geometriaConnessioni.FilaComplessa(i).Ymaxfila, "0") & ")"
                linea(1) = "no. conn.= " & Format(geometriaConnessioni.FilaComplessa(i).numeroElementiFila, "0")
                linea(2) = "d min    = " & Format(geometriaConnessioni.FilaComplessa(i).dxMin, "0")
                linea(3) = "d max    = " & Format(geometriaConnessioni.FilaComplessa(i).dxMax, "0")
                linea(4) = "neff tot = " & Format(geometriaConnessioni.FilaComplessa(i).neff, "0.00")

                .Rows.Add(linea)

                .Rows(i0).Cells(0).Style = stileAzzurroMedio
                .Rows(i0).Cells(1).Style = stileAzzurroMedio
                .Rows(i0).Cells(2).Style = stileAzzurroMedio
                .Rows(i0).Cells(3).Style = stileAzzurroMedio
                .Rows(i0).Cells(4).Style = stileAzzurroMedio

                'scrittura header fila
                i0 += 1
                linea(0) = "Conn. no."
                linea(1) = "Y "
                linea(2) = "x,y"
                linea(3) = "valido"
                linea(4) = "neff/n"

                .Rows.Add(linea)

                .Rows(i0).Cells(0).Style = stileVerdeScuro
                .Rows(i0).Cells(1).Style = stileVerdeScuro
                .Rows(i0).Cells(2).Style = stileVerdeScuro
                .Rows(i0).Cells(3).Style = stileVerdeScuro
                .Rows(i0).Cells(4).Style = stileVerdeScuro

                'scrittura connettori
                For j As Integer = 0 To geometriaConnessioni.FilaComplessa(i).numeroElementiFila - 1

                    Dim key As Int16 = geometriaConnessioni.FilaComplessa(i).Elemento(j).indice

                    i0 += 1
                    linea(0) = geometriaConnessioni.FilaComplessa(i).Elemento(j).indice.ToString
                    linea(1) = Format(geometriaConnessioni.connettore(key).xy.Y, "0")
                    linea(2) = Format(geometriaConnessioni.connettore(key).xy.X, "0") & "," & Format(geometriaConnessioni.connettore(key).xy.Y, "0")
                    linea(3) = CStr(geometriaConnessioni.FilaComplessa(i).Elemento(j).controlloDistanza)
                    ' The neff/n column shows Koriz, the row's neff divided by its connector
                    ' count.
                    linea(4) = Format(geometriaConnessioni.connettore(key).Koriz, "0.00")

                    .Rows.Add(linea)

                    .Rows(i0).Cells(0).Style = stileGrigio
                    .Rows(i0).Cells(1).Style = stileGrigio
                    .Rows(i0).Cells(2).Style = stileGrigio
                    If geometriaConnessioni.FilaComplessa(i).Elemento(j).controlloDistanza Then
                        .Rows(i0).Cells(3).Style = stileVerde
                    Else
                        .Rows(i0).Cells(3).Style = stileRosso
                    End If
                    .Rows(i0).Cells(4).Style = stileGrigio
                Next

            Next

            'COLONNA

            i0 += 1
            linea(0) = "STRUTTURA COLONNE "
            linea(1) = ""
            linea(2) = ""
            linea(3) = ""
            linea(4) = ""

            .Rows.Add(linea)
            .Rows(i0).Cells(0).Style = stileScuro
            .Rows(i0).Cells(1).Style = stileScuro
            .Rows(i0).Cells(2).Style = stileScuro
            .Rows(i0).Cells(3).Style = stileScuro
            .Rows(i0).Cells(4).Style = stileScuro

            'colonne
            For i As Integer = 0 To geometriaConnessioni.ColonnaComplessa.Count - 1

                'intestazione colonne
                i0 += 1
                ' No neff is computed for columns, so the last cell of the column rows stays
                ' empty.
                linea(0) = "COLONNA " & i.ToString & ":(X=" & Format(geometriaConnessioni.ColonnaComplessa(i).XminColonna, "0") & "-" & Format(geometriaConnessioni.ColonnaComplessa(i).XmaxColonna, "0") & ")"
                linea(1) = "no. conn.= " & Format(geometriaConnessioni.ColonnaComplessa(i).numeroElementiColonna, "0")
                linea(2) = "d min    = " & Format(geometriaConnessioni.ColonnaComplessa(i).dyMin, "0")
                linea(3) = "d max    = " & Format(geometriaConnessioni.ColonnaComplessa(i).dyMax, "0")
                linea(4) = ""

                .Rows.Add(linea)

                .Rows(i0).Cells(0).Style = stileAzzurroMedio
                .Rows(i0).Cells(1).Style = stileAzzurroMedio
                .Rows(i0).Cells(2).Style = stileAzzurroMedio
                .Rows(i0).Cells(3).Style = stileAzzurroMedio
                .Rows(i0).Cells(4).Style = stileAzzurroMedio

                'scrittura header colonna
                i0 += 1
                linea(0) = "Conn. no."
                linea(1) = "X"
                linea(2) = "x,y"
                linea(3) = "valido"
                linea(4) = ""

                .Rows.Add(linea)

                .Rows(i0).Cells(0).Style = stileVerdeScuro
                .Rows(i0).Cells(1).Style = stileVerdeScuro
                .Rows(i0).Cells(2).Style = stileVerdeScuro
                .Rows(i0).Cells(3).Style = stileVerdeScuro
                .Rows(i0).Cells(4).Style = stileVerdeScuro

                'scrittura connettori
                For j As Integer = 0 To geometriaConnessioni.ColonnaComplessa(i).numeroElementiColonna - 1


                    Dim key As Int16 = geometriaConnessioni.ColonnaComplessa(i).Elemento(j).indice

                    i0 += 1
                    linea(0) = geometriaConnessioni.ColonnaComplessa(i).Elemento(j).indice.ToString
                    linea(1) = Format(geometriaConnessioni.connettore(key).xy.X, "0")
                    linea(2) = Format(geometriaConnessioni.connettore(key).xy.X, "0") & "," & Format(geometriaConnessioni.connettore(key).xy.Y, "0")
                    linea(3) = CStr(geometriaConnessioni.ColonnaComplessa(i).Elemento(j).controlloDistanza)
                    linea(4) = ""

                    .Rows.Add(linea)

                    .Rows(i0).Cells(0).Style = stileGrigio
                    .Rows(i0).Cells(1).Style = stileGrigio
                    .Rows(i0).Cells(2).Style = stileGrigio
                    If geometriaConnessioni.ColonnaComplessa(i).Elemento(j).controlloDistanza Then
                        .Rows(i0).Cells(3).Style = stileVerde
                    Else
                        .Rows(i0).Cells(3).Style = stileRosso
                    End If
                    .Rows(i0).Cells(4).Style = stileGrigio
                Next

            Next

        End With

    End Sub




End Module
