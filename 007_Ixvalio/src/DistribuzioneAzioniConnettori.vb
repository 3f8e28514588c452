' Works out the layout of a group of connectors from their coordinates. It sorts them into rows
' (equal Y) and columns (equal X), orders each, measures the spacings within and between rows and
' columns, and gives each connector distribution coefficients, its distance from the centroid and
' its angle. definisceCaratteristicheInsiemeConnessione takes a GeomConnessioni by value, fills it
' in and returns it. Along the way it calls the two per-row and per-column sort helpers, then
' calcolaG, then calcolaJP. calcolaJP reads the G already stored on the structure, so G must be
' written first. Every array is used from index 1, with slot 0 left unused, and .numero must not
' exceed the last filled index of connettore.
Imports System.IO

Public Class DistribuzioneAzioniConnettori

#Region "proprietà dell'insieme connessioni"
    ''' <summary>
    ''' Holds the input connector coordinates together with every derived result; it goes into
    ''' definisceCaratteristicheInsiemeConnessione and comes back out of it as a whole value.
    ''' </summary>
    <Serializable()> Structure GeomConnessioni
        Dim d As Single
        Dim tipo_ As tipoFerramenta
        Dim strElementi As String
        Dim numero As Object
        Dim G As Point
        Dim Jp As datiJP
        Dim Kser As Single
        Dim Max_el As Short
        Dim Max_F As Single
        Dim Max_ang As Single
        Dim Max_dist As Single
        Dim Max_k As Single
        Dim Max_M As Single
        Dim Max_N As Single
        Dim Max_T As Single
        Dim Max_Frk As Single
        Dim Max_Frd As Single
        Dim Max_Frdeff As Single
        Dim xmax As Single              'coordinata massima X 
        Dim xmin As Single              'coordinata minima X 
        Dim ymax As Single              'coordinata massima Y 
        Dim ymin As Single              'coordinata minima Y 
        Dim connettore() As dati_GeomConnettore    'dati singolo chiodo
        Dim tipoInsieme As tipoInsiemeConnettori
        Dim neffTot As Single           'numero efficace totale di chiodi
        Dim nFile As Short
        Dim Fila() As dati_fila
        Dim nColonne As Short
        Dim Colonna() As dati_colonna
        Dim dminSuFile As Single
        Dim dmaxSuFile As Single
        Dim dminSuCol As Single
        Dim dmaxSuCol As Single
        Dim iFile As Single
        Dim iColonne As Single
        Dim dTesta As Single        'distanza tra testa trave e fila more distante
        Dim dBordoInf As Single     'distanza tra testa bordo inferiore e fila più in basso
        Dim dBordoSup As Single     'distanza tra testa bordo superiore e fila più in alto

        ''' <summary>
        ''' The property is typed Object, so any assigned value is converted into tipo_. Setting it
        ''' also fills strElementi for three of the kinds; any other kind leaves strElementi as it
        ''' was.
        ''' </summary>
        Property tipo As Object
            Get
                Return tipo_
            End Get
            Set(value As Object)
                tipo_ = value
                Select Case tipo_
                    Case tipoFerramenta.PernoAcciaio
                        strElementi = "Perni"
                    Case tipoFerramenta.Bullone
                        strElementi = "Bulloni"
                    Case tipoFerramenta.ChiodoAderenzaMigliorata
                        strElementi = "Chiodi AM"
                End Select
            End Set
        End Property

    End Structure
#End Region

    ''' <summary>
    ''' One row of connectors sharing an exact Y. numeroElemento holds indices into connettore in
    ''' the order left by the sorting steps, and gruppi describes the runs of equal spacing along
    ''' it.
    ''' </summary>
    <Serializable()> Structure dati_fila
        Dim Yfila As Single
        Dim numeroElementiFila As Short
        Dim numeroElemento() As Short
        Dim dxMin As Single
        Dim dxMax As Single
        Dim dyMin As Single
        Dim dyMax As Single
        Dim neff As Single
        Dim gruppi As dati_filaGruppi
    End Structure
    ''' <summary>
    ''' Runs of equal consecutive spacing within a row: Nelem(m) counts the connectors in run m and
    ''' Delem(m) is that run's spacing; two adjacent runs share their boundary connector.
    ''' </summary>
    <Serializable()> Structure dati_filaGruppi
        Dim Ngruppi As Short
        Dim Nelem() As Short
        Dim Delem() As Single
    End Structure
    ''' <summary>
    ''' One column of connectors sharing an exact X; neff is always set to 1 by
    ''' definisceCaratteristicheInsiemeConnessione.
    ''' </summary>
    <Serializable()> Structure dati_colonna
        Dim XCol As Single
        Dim numeroElementiCol As Short
        Dim numeroElemento() As Short
        Dim dxMin As Single
        Dim dxMax As Single
        Dim dyMin As Single
        Dim dyMax As Single
        Dim neff As Single
    End Structure
    ''' <summary>
    ''' Per-connector input (xy) and everything the layout pass derives for it: Koriz from its row's
    ''' neff, Kvert, distances to neighbours and beam edges, and distDaG and angG relative to the
    ''' centroid G.
    ''' </summary>
    <Serializable()> Structure dati_GeomConnettore
        Dim numero As Object
        Dim xy As Point             'coordinate cartesiane (calcolo sforzi da N,T,M)
        Dim Koriz As Single           'coeffeciente distribuzione forze orizzontali
        Dim Kvert As Single           'coeffeciente distribuzione forze verticali
        Dim Keff As Single            'coeffeciente distribuzione forze efficace, visto come componente scomposta dalle forze assiali
        Dim distDaG As Single       'distanza dal baricentro
        Dim angG As Single          'angolo formato col baricentro del connettore
        Dim selezionato As Boolean
        Dim evidenziato As Boolean
        Dim distanzaTesta As Single
        Dim distanzaBordoSup As Single
        Dim distanzaBordoInf As Single

        Dim distXmin As Single
        Dim distYmin As Single
        Dim distYmax As Single
        Dim distMin As Single

        Dim forzaDaN As Single
        Dim angFibN As Single           'rispetto a baricentro lungo trave
        Dim ForzaDaT As Single
        Dim angFibT As Single           'rispetto a baricentro lungo trave
        Dim ForzaDaM As Single
        Dim angFibM As Single           'rispetto a baricentro
        Dim ForzaRisultante As Single
        Dim angRisultante As Single

        Dim SollecitazioniDaCaricare As String  'stringa che descrive quali caturate dal connettore 
        Dim NumeroDaCuiDeriva As Short
    End Structure

    <Serializable()> Enum tipoFerramenta As Integer
        ChiodoLiscio = 1
        ChiodoAderenzaMigliorata = 2
        PernoAcciaio = 3
        Bullone = 4
        vite = 5
        Cambretta = 6
        BulloneCalibrato = 7
        Tassello = 8
    End Enum

    Enum tipoInsiemeConnettori As Integer
        grigliaRegolare = 0
        grigliaIrregolare = 1
        casuale = 2
    End Enum

    Sub New()

    End Sub
    ''' <summary>
    ''' Fills the structure in a fixed order: row and column grouping, per-row sorting, spacings,
    ''' row groups and neff, column spacings, then G, Jp and centroid-relative geometry. Later steps
    ''' read arrays written by earlier ones.
    ''' </summary>
    Public Function definisceCaratteristicheInsiemeConnessione(ByVal connettori As GeomConnessioni, ByVal Htrave As Single) As GeomConnessioni
        ' Zero diameter is reported and the joint returned before any geometry is built, because
        ' the row factors below need d.
        If connettori.d = 0 Then MessageBox.Show("diametro non definito", "", MessageBoxButtons.OK, MessageBoxIcon.Stop) : Return connettori
        Dim n As Short
        Dim i, j As Short
        With connettori
            ' The extremes are seeded at plus or minus 100000, so any coordinate inside that range
            ' replaces them; with .numero = 0 they keep these seeds.
            .xmax = -100000
            .ymax = -100000
            .xmin = 100000
            .ymin = 100000
            'scopre minimo e massimo - assegna numero file e colonne
            Dim yFile() As Single = {-1000000} : Dim nFile As Short = 0 : Dim elementoFila(100, 100) As Short
            Dim xCol() As Single = {-1000000} : Dim nCol As Short = 0 : Dim elementoCol(100, 100) As Short
            Dim ordineColonne() As Short = Nothing : Dim ordineFile() As Short = Nothing
            Dim Y As Single : Dim n_ripetuto As Short
            Dim X As Single : Dim m_ripetuto As Short

            For n = 1 To .numero
                'coordinate minime
                If .connettore(n).xy.X > .xmax Then .xmax = .connettore(n).xy.X
                If .connettore(n).xy.X < .xmin Then .xmin = .connettore(n).xy.X
                If .connettore(n).xy.Y > .ymax Then .ymax = .connettore(n).xy.Y
                If .connettore(n).xy.Y < .ymin Then .ymin = .connettore(n).xy.Y
                'assegno distanza da estremità trave 
                .connettore(n).distanzaTesta = -.connettore(n).xy.X
                .connettore(n).distanzaBordoInf = Htrave / 2 + .connettore(n).xy.Y
                .connettore(n).distanzaBordoSup = Htrave / 2 - .connettore(n).xy.Y


                'scopre il numero di file
                Y = .connettore(n).xy.Y
                ' Array.IndexOf compares exact Single values, so Y = 40 and Y = 40.0001 open two
                ' separate rows.
                If Array.IndexOf(yFile, Y) = -1 Then
                    nFile += 1
                    ReDim Preserve yFile(nFile)
                    ReDim Preserve ordineFile(nFile)
                    yFile(nFile) = .connettore(n).xy.Y
                    ordineFile(nFile) = 1
                    elementoFila(nFile, ordineFile(nFile)) = n
                Else
                    ' ordineFile(r) counts the connectors found so far in row r and doubles as the
                    ' next free slot in elementoFila for that row.
                    n_ripetuto = Array.IndexOf(yFile, Y)
                    ordineFile(n_ripetuto) += 1
                    elementoFila(n_ripetuto, ordineFile(n_ripetuto)) = n
                End If
                X = .connettore(n).xy.X
                'scopre il numero di colonne
                If Array.IndexOf(xCol, X) = -1 Then
                    nCol += 1
                    ReDim Preserve xCol(nCol)
                    ReDim Preserve ordineColonne(nCol)
                    xCol(nCol) = .connettore(n).xy.X
                    ordineColonne(nCol) = 1
                    elementoCol(nCol, ordineColonne(nCol)) = n
                Else
                    m_ripetuto = Array.IndexOf(xCol, X)
                    ordineColonne(m_ripetuto) += 1
                    elementoCol(m_ripetuto, ordineColonne(m_ripetuto)) = n
                End If
            Next

            'colloco gli elementi in ordine con la X crescente in ciascuna fila
            For i = 1 To nFile
                ' Each row's index list is reordered in place through the ByRef array, before the
                ' row list itself is reordered.
                ordinaElementiFilaPerX(ordineFile(i), i, elementoFila, connettori)
            Next
            'ordino gli elementi come in colonna in ordine con la Y decrescente
            For i = 1 To nCol
                ordinaElementiColonnaPerY(ordineColonne(i), i, elementoCol, connettori)
            Next

            Call ordina(nFile, yFile, ordineFile, elementoFila)        'ordina in senso Y crescente partendo dall'alto
            Call ordina(nCol, xCol, ordineColonne, elementoCol)        'ordina in senso X crescente partendo da sinistra
            'scritura dati file
            .nFile = nFile
            ' Sized to nFile so Fila(1) to Fila(nFile) line up with the reordered yFile and
            ' ordineFile.
            ReDim Preserve .Fila(.nFile)
            For i = 1 To .nFile
                .Fila(i).numeroElementiFila = ordineFile(i)
                .Fila(i).Yfila = yFile(i)
                ReDim Preserve .Fila(i).numeroElemento(.Fila(i).numeroElementiFila)
                For j = 1 To .Fila(i).numeroElementiFila
                    .Fila(i).numeroElemento(j) = elementoFila(i, j)
                Next
            Next

            'scritura dati colonne
            .nColonne = nCol
            ReDim Preserve .Colonna(.nColonne)
            For i = 1 To .nColonne
                .Colonna(i).numeroElementiCol = ordineColonne(i)
                .Colonna(i).XCol = xCol(i)
                ReDim Preserve .Colonna(i).numeroElemento(.Colonna(i).numeroElementiCol)
                For j = 1 To .Colonna(i).numeroElementiCol
                    .Colonna(i).numeroElemento(j) = elementoCol(i, j)
                Next
            Next
            Dim dxminSuFila As Single = 10000
            Dim dxmaxSuFila As Single = -10000
            'ricerca interasse orizzontale minimo e massimo che feriscono ciascuna fila
            For i = 1 To .nFile
                For j = 1 To .Fila(i).numeroElementiFila
                    ' For each connector, distXmin is the X gap to its nearest neighbour in the
                    ' same row; a row with one connector leaves it at 10000.
                    n = .Fila(i).numeroElemento(j)
                    Dim dxMinElemento As Single = 10000
                    Dim m As Short
                    Dim dx As Single
                    For m = 1 To .Fila(i).numeroElementiFila
                        Dim k As Short = .Fila(i).numeroElemento(m)
                        If Not (m = j) Then
                            dx = Math.Abs(.connettore(n).xy.X - .connettore(k).xy.X)
                            If dxMinElemento > dx Then
                                dxMinElemento = dx
                            End If
                        End If
                    Next
                    .connettore(n).distXmin = dxMinElemento
                Next
                ' dyMin del connettore uguale per tutti perchè sempre a pari quota
                'cerco il più piccolo e il più grande all'interno di ciascun fila
                Dim dxMin As Single = 10000
                Dim dxMax As Single = -10000
                For j = 1 To .Fila(i).numeroElementiFila
                    n = .Fila(i).numeroElemento(j)
                    If dxMax < .connettore(n).distXmin Then dxMax = .connettore(n).distXmin
                    If dxMin > .connettore(n).distXmin Then dxMin = .connettore(n).distXmin
                Next
                ' This dxMin is later overwritten by the smallest run spacing in the loop that
                ' writes the gruppi spacings.
                .Fila(i).dxMin = dxMin
                .Fila(i).dyMax = dxMax
                If dxminSuFila > dxMin Then dxminSuFila = dxMin
                If dxmaxSuFila < dxMax Then dxmaxSuFila = dxMax
            Next
            'calcola il valore minimo e massimo delle dx suffila (si usa a fini di grafica)
            .dminSuFile = dxminSuFila
            .dmaxSuFile = dxmaxSuFila
            'ricerca interasse verticale minimo che unisce le file affacciate [mm]
            For i = 1 To .nFile
                Dim yFilaConsiderata As Single = .Fila(i).Yfila
                Dim dyminSuFila As Single = 10000
                For j = 1 To .nFile
                    If Not (i = j) Then
                        If dyminSuFila > (Math.Abs(.Fila(j).Yfila - yFilaConsiderata)) Then
                            dyminSuFila = (Math.Abs(.Fila(j).Yfila - yFilaConsiderata))
                        End If
                    End If
                Next
                .Fila(i).dyMin = dyminSuFila
            Next
            'calcola per le file, eventuale presenza di connettori in gruppo, i loro interassi
            Dim numGruppi() As Short = Nothing  'numero di gruppi in cui è spaziato ciascun connettore
            Dim dxGruppi() As Single = Nothing        'distanza trale teste dei connettori all'interno dello stesso gruppo
            Dim interasseFila() As Single = Nothing
            Dim neffFila() As Single = Nothing
            Dim neffParzialeFila() As Single = Nothing

            'calcola il neff di ciascuna fila
            Dim neffactualFila() As Object
            ' Holds one neff per row, accumulated from the runs below. A row with one connector
            ' gets 1 and, having no spacings, no runs.
            ReDim neffactualFila(.nFile)              'neff della singola fila
            For i = 1 To .nFile
                If .Fila(i).numeroElementiFila = 1 Then neffactualFila(i) = 1 'giunto riguardante singolo connettore sulla fila i
                ' Runs are built from consecutive spacings in stored order. dxFPrecedente starts
                ' at 0, so the first nonzero spacing always opens run 1. A new run starts at 2
                ' connectors, and each further equal spacing adds one.
                j = 0 : Dim dxF, dxFPrecedente As Single
                dxF = 0 : dxFPrecedente = 0
                For n = 1 To .Fila(i).numeroElementiFila - 1
                    Dim e1, e2 As Short
                    e1 = .Fila(i).numeroElemento(n)
                    e2 = .Fila(i).numeroElemento(n + 1)
                    dxF = Math.Abs(.connettore(e1).xy.X - .connettore(e2).xy.X)
                    If dxF <> dxFPrecedente Then
                        j += 1
                        ReDim Preserve numGruppi(j) : ReDim Preserve dxGruppi(j)
                        dxGruppi(j) = dxF : numGruppi(j) = 2
                    Else
                        numGruppi(j) += 1
                    End If
                    dxFPrecedente = dxF
                Next
                ' j is the run count of the current row. numGruppi and dxGruppi are not cleared
                ' between rows, but every slot from 1 to j is rewritten before it is read.
                ReDim interasseFila(j) : ReDim neffFila(j) : ReDim neffParzialeFila(j)
                ReDim .Fila(i).gruppi.Nelem(j) : ReDim .Fila(i).gruppi.Delem(j)
                .Fila(i).gruppi.Ngruppi = j
                For m As Short = 1 To j
                    Dim numSpezzamenti As Short
                    .Fila(i).gruppi.Nelem(m) = numGruppi(m)
                    .Fila(i).gruppi.Delem(m) = dxGruppi(m)
                    ' Each later run shares its first connector with the run before, so it counts
                    ' one less. For four connectors with spacings 50, 50, 80, run 1 has 3 and run
                    ' 2 has 2-1 = 1, giving weights 3/4 and 1/4.
                    If m = 1 Then numSpezzamenti = numGruppi(m) Else numSpezzamenti = numGruppi(m) - 1
                    interasseFila(m) = numSpezzamenti / .Fila(i).numeroElementiFila
                    ' Neff_parallelo is given the whole row's connector count with each run's own
                    ' spacing. The row neff is then the weighted sum, e.g. 0.75 times the value
                    ' for spacing 50 plus 0.25 times the value for spacing 80.
                    neffFila(m) = Neff_parallelo(.tipo, .Fila(i).numeroElementiFila, dxGruppi(m), .d)
                    neffParzialeFila(m) = interasseFila(m) * neffFila(m)
                    neffactualFila(i) += neffParzialeFila(m)
                Next
            Next
            'definisce K piante singolo connettore nelle file
            For i = 1 To .nFile
                .Fila(i).neff = neffactualFila(i)
                For n = 1 To .Fila(i).numeroElementiFila
                    Dim ordSingoloElemento As Short = .Fila(i).numeroElemento(n)
                    ' Every connector in a row gets the same share: a row neff of 3.2 over 4
                    ' connectors gives Koriz = 0.8 each.
                    .connettore(ordSingoloElemento).Koriz = .Fila(i).neff / .Fila(i).numeroElementiFila
                Next
            Next
            'scrive interasse delle piante tra connettori sulla stessa fila [mm]
            For i = 1 To .nFile
                'cerca minimo e massimo interasse tra interassI gruppi 
                Dim dxminSuGruppo As Single = 10000
                Dim dxmaxSuGruppo As Single = -10000

                ' dxMin and dxMax now come from the run spacings; a one-connector row has no runs
                ' and keeps 10000 and -10000.
                For n = 1 To .Fila(i).gruppi.Ngruppi
                    If dxminSuGruppo > .Fila(i).gruppi.Delem(n) Then dxminSuGruppo = .Fila(i).gruppi.Delem(n)
                    If dxmaxSuGruppo < .Fila(i).gruppi.Delem(n) Then dxmaxSuGruppo = .Fila(i).gruppi.Delem(n)
                Next
                .Fila(i).dxMin = dxminSuGruppo
                .Fila(i).dxMax = dxmaxSuGruppo
            Next
            'neff complessivo del giunto
            .neffTot = 0
            For i = 1 To .nFile
                .neffTot += .Fila(i).neff
            Next

            'ricerca interasse verticali minimo e massimo che feriscono singola colonna
            Dim dyMinSuColonne As Single = 10000
            Dim dyMaxSuColonne As Single = -10000
            For i = 1 To .nColonne
                For j = 1 To .Colonna(i).numeroElementiCol
                    ' Same nearest-neighbour search as for rows, in Y; a column with one connector
                    ' leaves distYmin at 10000.
                    n = .Colonna(i).numeroElemento(j)
                    Dim dyMinSElemento As Single = 10000
                    Dim m As Short
                    Dim dy As Single
                    For m = 1 To .Colonna(i).numeroElementiCol
                        Dim k As Short = .Colonna(i).numeroElemento(m)
                        If Not (m = j) Then
                            dy = Math.Abs(.connettore(n).xy.Y - .connettore(k).xy.Y)
                            If dyMinSElemento > dy Then
                                dyMinSElemento = dy
                            End If
                        End If
                    Next
                    .connettore(n).distYmin = dyMinSElemento
                Next
                'cerca interassI minimi e massimi della colonna i
                If .Colonna(i).numeroElementiCol > 1 Then    'se esistono almeno 2 connettori
                    For j = 1 To .Colonna(i).numeroElementiCol
                        Dim Dym1, Dym2 As Single : Dym1 = 0 : Dym2 = 0
                        Dim el1, el2, el3 As Short
                        el1 = 0 : el2 = 0 : el3 = 0
                        Select Case j
                            Case 1
                                el1 = .Colonna(i).numeroElemento(j)
                                el2 = .Colonna(i).numeroElemento(j + 1)
                                Dym1 = Math.Abs(.connettore(el1).xy.Y - .connettore(el2).xy.Y)
                                .connettore(el1).distYmax = Dym1
                            Case .Colonna(i).numeroElementiCol
                                el1 = .Colonna(i).numeroElemento(j - 1)
                                el2 = .Colonna(i).numeroElemento(j)
                                Dym1 = Math.Abs(.connettore(el1).xy.Y - .connettore(el2).xy.Y)
                                .connettore(el2).distYmax = Dym1
                            Case Else
                                el1 = .Colonna(i).numeroElemento(j - 1)
                                el2 = .Colonna(i).numeroElemento(j)
                                el3 = .Colonna(i).numeroElemento(j + 1)
                                Dym1 = Math.Abs(.connettore(el1).xy.Y - .connettore(el2).xy.Y)
                                Dym2 = Math.Abs(.connettore(el2).xy.Y - .connettore(el3).xy.Y)
                                .connettore(el2).distYmax = Math.Max(Dym1, Dym2)

                        End Select
                    Next
                End If

                'cerco la più piccola e la più grande degli interassi all'interno della stessa colonna
                Dim dyminSuColonna As Single = 10000
                Dim dymaxSuColonna As Single = -10000
                For j = 1 To .Colonna(i).numeroElementiCol
                    n = .Colonna(i).numeroElemento(j)
                    If dymaxSuColonna < .connettore(n).distYmax Then dymaxSuColonna = .connettore(n).distYmax
                    If dyminSuColonna > .connettore(n).distYmin Then dyminSuColonna = .connettore(n).distYmin
                Next
                .Colonna(i).dyMin = dyminSuColonna
                .Colonna(i).dyMax = dymaxSuColonna
                If dyMinSuColonne > dyminSuColonna Then dyMinSuColonne = dyminSuColonna
                If dyMaxSuColonne < dymaxSuColonna Then dyMaxSuColonne = dymaxSuColonna
            Next
            'calcola le dy minima e massima che ferisce le colonne - si usa a fini di grafica
            .dminSuCol = dyMinSuColonne
            .dmaxSuCol = dyMaxSuColonne

            'ricerca interasse orizzontale minimo che unisce le colonne affacciate [mm]
            For i = 1 To .nColonne
                Dim xcolonnaCons As Single = .Colonna(i).XCol
                Dim dxminSuColonna As Single = 10000
                For j = 1 To .nColonne
                    If Not (i = j) Then
                        If dxminSuColonna > (Math.Abs(.Colonna(j).XCol - xcolonnaCons)) Then
                            dxminSuColonna = (Math.Abs(.Colonna(j).XCol - xcolonnaCons))
                        End If
                    End If
                Next
                .Colonna(i).dxMin = dxminSuColonna
            Next

            ' Columns get no spacing reduction: every column neff and every connector Kvert is set
            ' to 1.
            For i = 1 To .nColonne
                .Colonna(i).neff = 1
                For j = 1 To .Colonna(i).numeroElementiCol
                    Dim ordSingoloElemento As Short = .Colonna(i).numeroElemento(j)
                    .connettore(ordSingoloElemento).Kvert = 1
                Next
            Next

            'calcola il baricentro delle connessioni
            .G = calcolaG(connettori)
            Dim datiJ = calcolaJP(connettori)
            If datiJ Is Nothing Then : .Jp = Nothing : Else : .Jp = datiJ : End If

            'calcola la distanza per ciascun connettore rispetto a G e l'angolo assiale
            For n = 1 To .numero
                ' angG is in radians in (-pi, pi], measured from +X around G: a connector directly
                ' above G gives pi/2, one directly left gives pi.
                .connettore(n).distDaG = distanzaFRA(.G, .connettore(n).xy)
                Dim dx As Single = .connettore(n).xy.X - .G.X
                Dim dy As Single = .connettore(n).xy.Y - .G.Y
                .connettore(n).angG = Math.Atan2(dy, dx)
            Next

        End With
        Return connettori

    End Function
    ''' <summary>
    ''' Places each element by rank: its slot is 1 plus the number of others in the row with a
    ''' larger X, so the largest X goes first. X = -10, -30, -20 gives the order -10, -20, -30. The
    ''' result is written back into the caller's array through ByRef.
    ''' </summary>
    Public Sub ordinaElementiFilaPerX(ByVal num As Short, ByVal nf As Short, ByRef Fila(,) As Short, ByVal connettori As GeomConnessioni)
        'ordina gli elementi in senso X crescente
        Dim ElementoCorretto(num) As Short
        Dim n, i, j As Short
        For i = 1 To num
            Dim e1, e As Short
            e1 = Fila(nf, i)
            n = 1
            For j = 1 To num
                e = Fila(nf, j)
                If connettori.connettore(e1).xy.X < connettori.connettore(e).xy.X And Not (i = j) Then n += 1
            Next
            ElementoCorretto(n) = e1
        Next
        For i = 1 To num
            Fila(nf, i) = ElementoCorretto(i)
        Next
    End Sub
    ''' <summary>
    ''' Places each element by rank: its slot is 1 plus the number of others in the column with a
    ''' smaller Y, so the smallest Y goes first. Y = 40, -40, 0 gives the order -40, 0, 40.
    ''' </summary>
    Public Sub ordinaElementiColonnaPerY(ByVal num As Short, ByVal nc As Short, ByRef col(,) As Short, ByVal connettori As GeomConnessioni)
        'ordina gli elementi in senso Y decrescente
        Dim ElementoCorretto(num) As Short
        Dim n, i, j As Short
        For i = 1 To num
            Dim e1, e As Short
            e1 = col(nc, i)
            n = 1
            For j = 1 To num
                e = col(nc, j)
                If connettori.connettore(e1).xy.Y > connettori.connettore(e).xy.Y And Not (i = j) Then n += 1
            Next
            ElementoCorretto(n) = e1
        Next
        For i = 1 To num
            col(nc, i) = ElementoCorretto(i)
        Next
    End Sub
    ''' <summary>
    ''' Plain mean of the connector coordinates: (0,0), (60,0) and (0,30) give G = (20,10). If
    ''' anything in the loop or the division throws, the Catch returns (0,0).
    ''' </summary>
    Public Function calcolaG(ByVal connettori As GeomConnessioni) As Point
        '[mm]
        Dim n As Short
        Dim sumX, sumY As Single
        Try
            With connettori
                For n = 1 To .numero
                    'baricentro geometrico
                    sumX += .connettore(n).xy.X
                    sumY += .connettore(n).xy.Y
                Next
                calcolaG.X = sumX / .numero
                calcolaG.Y = sumY / .numero
            End With
        Catch
            With calcolaG
                .X = 0
                .Y = 0
            End With
        End Try
    End Function
    ''' <summary>
    ''' Result of calcolaJP: the sum of squared distances from G, the largest of those distances,
    ''' and an angle for the farthest connector.
    ''' </summary>
    <Serializable()> Public Structure datiJP
        Dim JP As Single
        Dim distMax As Single
        Dim angolo As Single
    End Structure
    ''' <summary>
    ''' Adds the square of each connector's distanzaFRA distance from the stored G into Jp. It keeps
    ''' the first connector reaching the largest distance, because the test is a strict less-than.
    ''' The result is always a datiJP returned as Object.
    ''' </summary>
    Public Function calcolaJP(ByVal connettori As GeomConnessioni) As Object
        '[mm]
        'calcola momento polare d'inerzia di un giunto connettore
        Dim n As Short
        Dim Jp As Single = 0
        Dim distMax As Single = 0
        Dim angolo As Single = 0
        With connettori
            Dim distanza As Single
            For n = 1 To .numero
                distanza = distanzaFRA(.G, .connettore(n).xy)
                If distMax < distanza Then
                    distMax = distanza
                    Dim dx, dy As Single
                    dx = Math.Abs(.connettore(n).xy.X - .G.X)
                    dy = Math.Abs(.connettore(n).xy.Y - .G.Y)
                    ' The absolute offsets are passed as Atan2(dx, dy), so the angle is measured
                    ' from the Y axis and lies in [0, pi/2]: dx = 30, dy = 40 gives about 0.6435
                    ' rad.
                    angolo = Math.Atan2(dx, dy)
                End If
                Jp += distanza ^ 2
            Next
            Dim out As datiJP
            out.distMax = distMax
            out.JP = Jp
            out.angolo = angolo
            Return out
        End With
    End Function

End Class
