''' <summary>
''' Draws a connector layout on a Graphics surface, and computes the geometry and per-connector
''' forces of a fastener group in a beam section whose end lies at x = 0 and whose height is centred
''' on y = 0. definisceCaratteristicheInsiemeConnessione is the core. It groups connectors into rows
''' of equal Y and columns of equal X, and sorts them with the ordinaElementi routines and ordina.
''' It then derives spacings, effective counts through Neff_parallelo, the centroid through calcolaG
''' and the polar moment through calcolaJP. The load routines read the distDaG, angG, Jp, Koriz and
''' neffOriz values it stores, so the geometry must be built before any load is distributed.
''' identificaComposizione classifies the same results read from a global joint. The drawing routine
''' keeps its view state between redraws in a passaDatiGrafica passed by reference.
''' </summary>
Module Calcoli_geometria_connessioni

    ''' <summary>
    ''' Redraws the whole view in order: a white background, the section outline, the optional grid,
    ''' the connectors and the centroid cross. Grid node coordinates and the highlighted node
    ''' indices are written back into buffer_, so picking code can map a click to a node. The same
    ''' Graphics object is returned in every case. An exception anywhere leaves a partly drawn
    ''' picture and is swallowed by the outer Catch.
    ''' </summary>
    Public Function graficaConnessioniGlobali(ByVal pb As Graphics, ByVal width As Single, ByVal height As Single, ByVal zoom As Single, ByRef buffer_ As passaDatiGrafica, ByVal griglia As Boolean, ByVal nx As Single, ByVal ny As Single, ByVal bx As Single, ByVal by As Single, ByVal connettori As GeomConnessioni) As Graphics
        Try
            pb.Clear(Color.White)
            ' A matrix with -1 in the Y term mirrors the vertical axis, so model Y grows upwards
            ' on screen. The scale and translation below are prepended, so they act in model units
            ' before this flip.
            pb.Transform = New Drawing2D.Matrix(1, 0, 0, -1, 0, 0)

            ' The X scale carries an extra factor of 2 that the Y scale lacks. Example: width 800,
            ' height 600, zoom 1 gives scalax = 800 / 4000 × 2 = 0.4 and scalay = 600 / 3000 =
            ' 0.2.
            buffer_.scalax = width * zoom / Wdis * 2
            buffer_.scalay = height * zoom / Hdis
            pb.ScaleTransform(buffer_.scalax, buffer_.scalay, Drawing2D.MatrixOrder.Prepend)
            ' Dx and Dy are divided by the current scale to turn a screen offset into model units.
            ' Dy is subtracted because the Y axis is mirrored. Because the transform is prepended,
            ' the whole offset is applied before scaling, so it is expressed in model units
            ' divided by zoom.
            pb.TranslateTransform((buffer_.spostamentoAsseX + buffer_.Dx / buffer_.scalax) / zoom, (buffer_.spostamentoAsseY - buffer_.Dy / buffer_.scalay) / zoom, Drawing2D.MatrixOrder.Prepend)


            Dim Penna As New Pen(Color.Blue, 10)
            Dim Penna1 As New Pen(Color.Green)
            Dim penna1Grigia As New Pen(Color.Gray, 1)
            ' The section is drawn from x = -2500 to the end at x = 0, so connector X values are
            ' negative distances from that end. This matches distanzaTesta = -x computed later.
            Dim centraSezioneLunga As Single = 2500
            'disegno cls
            pb.DrawLine(Penna, -centraSezioneLunga, buffer_.Htrave / 2, 0, buffer_.Htrave / 2)
            pb.DrawLine(Penna, -centraSezioneLunga, -buffer_.Htrave / 2, 0, -buffer_.Htrave / 2)
            ' The vertical line at x = 0 closes the section at its end. The two horizontal edges
            ' stay open at x = -2500.
            pb.DrawLine(Penna, 0, buffer_.Htrave / 2, 0, -buffer_.Htrave / 2)


            Dim Y As Single
            If griglia Then
                ' The grid spacing and border values are stored in buffer_ so later redraws and
                ' picking code use the same grid.
                buffer_.offsetX = nx
                buffer_.offsetY = ny
                buffer_.bordoX = bx
                buffer_.bordoY = by
                ' Both counts size the node arrays with CInt upper bounds. Example: nx = 50 gives
                ' 2500 / 50 = 50, so xNodiGriglia runs 0..50. If the loops below produce more
                ' nodes than this, the out-of-range write ends the drawing through the outer
                ' Catch.
                Dim larghezzaFile As Single = centraSezioneLunga / buffer_.offsetX
                Dim larghezzaColonne As Single = buffer_.Htrave / buffer_.offsetY
                ReDim buffer_.xNodiGriglia(CInt(larghezzaFile))
                ReDim buffer_.yNodiGriglia(CInt(larghezzaColonne) + 1)
                Dim cont As Single = 0
                Dim cont2 As Single = 0
                ' Slot 0 of both arrays holds 100000, far outside the drawn area, so index 0
                ' places any marker off view. Real nodes start at index 1.
                buffer_.xNodiGriglia(0) = 100000
                buffer_.yNodiGriglia(0) = 100000

                Dim Xini, Xfin, passoX, yIni, yfin, passoY As Single
                ' Vertical grid lines run from the end leftwards: the first sits bordoX from x = 0
                ' and the last one step before x = -2500. Example: bx = 50, nx = 50 gives lines at
                ' -50, -100 … -2450, which is 49 nodes in slots 1..49.
                Xini = -buffer_.bordoX
                Xfin = -centraSezioneLunga + buffer_.offsetX
                passoX = -buffer_.offsetX

                ' Y is reused here as the X coordinate of each vertical line. The Single-typed For
                ' with a negative step walks leftwards.
                For Y = Xini To Xfin Step passoX
                    cont = cont + 1
                    buffer_.xNodiGriglia(cont) = Y
                    pb.DrawLine(Penna1, Y, -buffer_.Htrave / 2, Y, buffer_.Htrave / 2)
                Next


                ' Horizontal lines are measured from the lower edge at -Htrave/2 and inset by
                ' bordoY at both edges. Example: Htrave 400, ny 50, by 50 gives offsets 50..350,
                ' so seven nodes stored at -150..150.
                yIni = buffer_.bordoY
                yfin = buffer_.Htrave - buffer_.bordoY
                passoY = buffer_.offsetY
                For Y = yIni To yfin Step passoY
                    cont2 = cont2 + 1
                    buffer_.yNodiGriglia(cont2) = -buffer_.Htrave / 2 + Y
                    pb.DrawLine(Penna1, -centraSezioneLunga, -buffer_.Htrave / 2 + Y, 0, -buffer_.Htrave / 2 + Y)
                Next

                ' The highlight square is drawn when either index is set. An index of 0 on one
                ' axis uses the 100000 sentinel and so falls off view.
                If buffer_.indiceX > 0 Or buffer_.indiceY > 0 Then
                    ' An index beyond the arrays throws here. The empty Catch then skips the
                    ' square and leaves indiceXold and indiceYold unchanged.
                    Try
                        Dim latox As Single = 15
                        pb.DrawRectangle(penna1Grigia, buffer_.xNodiGriglia(buffer_.indiceX) - latox / 2, buffer_.yNodiGriglia(buffer_.indiceY) - latox / 2, latox, latox)
                        ' The drawn indices are remembered as the previous selection for code that
                        ' compares the old node with a new one.
                        buffer_.indiceXold = buffer_.indiceX
                        buffer_.indiceYold = buffer_.indiceY
                    Catch

                    End Try
                End If

            End If

            'scala colori
            Dim coloreLibero As Color = Color.Red
            ' evidenziato connectors are drawn in green and all others in red. selezionato ones
            ' are then redrawn in blue-violet on top.
            Dim coloreSelezionato As Color = Color.Green
            Dim coloreMultiSelezione As Color = Color.BlueViolet

            'disegno connettori
            Dim sz As Single = 20
            If Not IsNothing(connettori.numero) Then
                ' Connectors are numbered from 1 to numero in this layout, and slot 0 of
                ' connettore is not drawn.
                For i = 1 To connettori.numero
                    If connettori.connettore(i).evidenziato Then
                        disegnaConnettore(pb, connettori.connettore(i).xy.X, connettori.connettore(i).xy.Y, sz, coloreSelezionato)
                    Else
                        disegnaConnettore(pb, connettori.connettore(i).xy.X, connettori.connettore(i).xy.Y, sz, coloreLibero)
                    End If
                    ' This second draw comes after the first one, so the multi-selection colour
                    ' covers the highlight colour when both flags are set.
                    If connettori.connettore(i).selezionato Then
                        disegnaConnettore(pb, connettori.connettore(i).xy.X, connettori.connettore(i).xy.Y, sz, coloreMultiSelezione)
                    End If
                Next
            End If


            '***************** centro griglia
            Dim Penna2 As New Pen(Drawing.Brushes.Fuchsia, 1)
            ' The arms are 25 model units long, so the cross scales with zoom like the rest of the
            ' drawing.
            Dim l1 As Short = 25
            Dim caratterePiccolo As New Font("Arial", 10 / buffer_.scalay, FontStyle.Bold, GraphicsUnit.Point)

            ' The fuchsia cross marks connettori.G, the centroid stored by
            ' definisceCaratteristicheInsiemeConnessione.
            pb.DrawLine(Penna2, connettori.G.X, connettori.G.Y, connettori.G.X - l1, connettori.G.Y)
            pb.DrawLine(Penna2, connettori.G.X, connettori.G.Y, connettori.G.X + l1, connettori.G.Y)
            pb.DrawLine(Penna2, connettori.G.X, connettori.G.Y, connettori.G.X, connettori.G.Y - l1)
            pb.DrawLine(Penna2, connettori.G.X, connettori.G.Y, connettori.G.X, connettori.G.Y + l1)
            Penna.Dispose() : Penna1.Dispose() : penna1Grigia.Dispose() : Penna2.Dispose() : caratterePiccolo.Dispose()

            Return pb

        Catch
            Return pb
        End Try
    End Function

    ''' <summary>
    ''' Draws one connector as a ring of diameter d with a 4-wide coloured pen, then a thin black
    ''' circle of diameter d - 2 inside it. Black crosshair arms 0.7·d long are added on top. With d
    ''' = 20 each arm reaches 14 units, beyond the ring radius of 10.
    ''' </summary>
    Private Sub disegnaConnettore(ByVal pb As Graphics, ByVal x As Single, ByVal y As Single, ByVal d As Single, ByVal colore As Color)
        Dim Penna1 As New Pen(colore, 4)
        Dim Penna2 As New Pen(Color.Black)

        'cerchio
        pb.DrawEllipse(Penna1, x - d / 2, y - d / 2, d, d)
        pb.DrawEllipse(Penna2, x - (d - 2) / 2, y - (d - 2) / 2, d - 2, d - 2)
        'croce
        pb.DrawLine(Penna2, x, y, x + 0.7F * d, y)
        pb.DrawLine(Penna2, x, y, x - 0.7F * d, y)
        pb.DrawLine(Penna2, x, y, x, y + 0.7F * d)
        pb.DrawLine(Penna2, x, y, x, y - 0.7F * d)
        Penna1.Dispose()
        Penna2.Dispose()
    End Sub

    ''' <summary>
    ''' Holds the view state shared by successive calls of graficaConnessioniGlobali. Each draw
    ''' recomputes the scales, while the pan values, grid parameters, node coordinates and selection
    ''' indices persist because the structure is passed by reference.
    ''' </summary>
    Public Structure passaDatiGrafica
        Public scalax As Single
        Public scalay As Single
        ''' <summary>
        ''' spostamentoAsseX and spostamentoAsseY are pan offsets in model units. Each is divided by
        ''' zoom in the translation.
        ''' </summary>
        Public spostamentoAsseX As Single
        Public spostamentoAsseY As Single

        ''' <summary>
        ''' Node coordinates in model units, filled from index 1 by the grid loops. Slot 0 holds the
        ''' 100000 sentinel.
        ''' </summary>
        Public xNodiGriglia() As Single
        Public yNodiGriglia() As Single
        Public offsetX As Single
        Public bordoX As Single
        Public offsetY As Single
        Public bordoY As Single
        ''' <summary>
        ''' Indices into xNodiGriglia and yNodiGriglia for the highlighted node. A value of 0 on
        ''' both means no highlight.
        ''' </summary>
        Public indiceX As Short
        Public indiceY As Short
        Public indiceXold As Short
        Public indiceYold As Short
        Public Htrave As Single
        ''' <summary>
        ''' Dx and Dy are screen-space drag offsets. The draw converts them to model units by
        ''' dividing by scalax and scalay.
        ''' </summary>
        Public Dx As Single
        Public Dy As Single
    End Structure
    ''' <summary>
    ''' The module-level instance shared by callers that keep the view state between redraws.
    ''' </summary>
    Public buffer As passaDatiGrafica

    Public Const traslazioneAsseX As Integer = 2500 / 1
    Public Const traslazioneAsseY As Integer = -1500 / 1

    ''' <summary>
    ''' These are the model-unit extents used in the scale formulas. At zoom 1 the window height
    ''' covers 3000 units vertically.
    ''' </summary>
    Public Wdis As Single = 4000
    Public Hdis As Single = 3000

    ''' <summary>
    ''' Ranks each element of row nf by counting how many other elements have a larger key, so the
    ''' row is rewritten in descending key order. Example: keys 10, 30, 20 for elements 3, 5, 7 give
    ''' ranks 3, 1, 2, so the row becomes 5, 7, 3. Equal keys get the same rank, so the later
    ''' element overwrites the earlier one in temp and the freed slot keeps 0.
    ''' </summary>
    Public Sub ordinaElementiFila(ByVal num As Short, ByVal nf As Short, ByRef Fila(,) As Short, ByVal asc() As Single)
        Dim i, j, co As Short
        Dim temp(num) As Short
        For i = 1 To num
            j = Fila(nf, i)
            co = 1
            For k = 1 To num
                Dim l As Short = Fila(nf, k)
                If asc(j) < asc(l) And i <> k Then
                    co = co + 1
                End If
            Next
            temp(co) = j
        Next
        ' Only positions 1..num of row nf in the two-dimensional array are replaced. Other rows
        ' and slot 0 are untouched.
        For i = 1 To num
            Fila(nf, i) = temp(i)
        Next
    End Sub
    ''' <summary>
    ''' Same counting rank as ordinaElementiFila, but it counts smaller keys, so column nc ends up
    ''' in ascending key order.
    ''' </summary>
    Public Sub ordinaElementiColonna(ByVal num As Short, ByVal nc As Short, ByRef col(,) As Short, ByVal asc() As Single)
        Dim i, j, co As Short
        Dim temp(num) As Short
        For i = 1 To num
            j = col(nc, i)
            co = 1
            For k = 1 To num
                Dim l As Short = col(nc, k)
                If asc(j) > asc(l) And i <> k Then
                    co = co + 1
                End If
            Next
            temp(co) = j
        Next
        For i = 1 To num
            col(nc, i) = temp(i)
        Next
    End Sub
    ''' <summary>
    ''' Orders the connectors of a same-Y line by X descending, so the connector nearest the end at
    ''' x = 0 comes first. Example: X values -50, -350, -150 become -50, -150, -350.
    ''' </summary>
    Public Sub ordinaElementiFilaPerX(ByVal num As Short, ByVal nf As Short, ByRef Fila(,) As Short, ByVal connettori As GeomConnessioni)
        Dim i, j, k, co As Short
        Dim temp(num) As Short
        For i = 1 To num
            j = Fila(nf, i)
            co = 1
            For k = 1 To num
                Dim l As Short = Fila(nf, k)
                If connettori.connettore(j).xy.X < connettori.connettore(l).xy.X And i <> k Then
                    co = co + 1
                End If
            Next
            temp(co) = j
        Next
        For i = 1 To num
            Fila(nf, i) = temp(i)
        Next
    End Sub
    ''' <summary>
    ''' Orders the connectors of a same-X line by Y ascending, from the lowest to the highest
    ''' connector.
    ''' </summary>
    Public Sub ordinaElementiColonnaPerY(ByVal num As Short, ByVal nc As Short, ByRef col(,) As Short, ByVal connettori As GeomConnessioni)
        Dim i, j, k, co As Short
        Dim temp(num) As Short
        For i = 1 To num
            j = col(nc, i)
            co = 1
            For k = 1 To num
                Dim l As Short = col(nc, k)
                If connettori.connettore(j).xy.Y > connettori.connettore(l).xy.Y And i <> k Then
                    co = co + 1
                End If
            Next
            temp(co) = j
        Next
        For i = 1 To num
            col(nc, i) = temp(i)
        Next
    End Sub

    ''' <summary>
    ''' Polar moment over connectors elementoIni..elementoFin: the sum of squared distances from G.
    ''' It also records the farthest distance and the angle of that connector. Atan2(|dx|, |dy|)
    ''' measures that angle from the vertical and lies in 0..π/2. Example: offsets 30 and 40 give a
    ''' distance of 50, a term of 2500 and an angle of 0.6435 rad. Ties keep the first farthest
    ''' connector. The result is returned as Object holding a datiJP, so callers convert it with
    ''' CType.
    ''' </summary>
    Public Function calcolaJP(ByVal connettori As GeomConnessioni, ByVal elementoIni As Short, ByVal elementoFin As Short)
        Dim i As Short
        Dim dist As Single

        Dim jp As Single = 0
        Dim distMax As Single = 0

        Dim angoloMax As Single = 0
        For i = elementoIni To elementoFin
            dist = distanzaFRA(connettori.G, connettori.connettore(i).xy)
            If distMax < dist Then
                distMax = dist
                Dim a As Single = Math.Abs(connettori.connettore(i).xy.X - connettori.G.X)
                Dim b As Single = Math.Abs(connettori.connettore(i).xy.Y - connettori.G.Y)
                angoloMax = Math.Atan2(a, b)
            End If
            jp = jp + dist ^ 2
        Next
        Dim datitmp As A42_Joint_AngolariStandard.datiJP
        datitmp.distMax = distMax
        datitmp.JP = jp
        datitmp.angolo = angoloMax

        Return datitmp
    End Function
    ''' <summary>
    ''' Same calculation for the general geometry type, which stores connectors zero-based from 0 to
    ''' numero - 1.
    ''' </summary>
    Public Function calcolaJP(ByVal connettori As Caratteristiche_generali_connessioni.GeometriaGeneraleConnessioni)
        Dim i As Short
        Dim dist As Single

        Dim jp As Single = 0
        Dim distMax As Single = 0

        Dim angoloMax As Single = 0
        For i = 0 To connettori.numero - 1
            dist = distanzaFRA(connettori.G, connettori.connettore(i).xy)
            If distMax < dist Then
                distMax = dist
                Dim a As Single = Math.Abs(connettori.connettore(i).xy.X - connettori.G.X)
                Dim b As Single = Math.Abs(connettori.connettore(i).xy.Y - connettori.G.Y)
                angoloMax = Math.Atan2(a, b)
            End If
            jp = jp + dist ^ 2
        Next
        Dim datitmp As A42_Joint_AngolariStandard.datiJP
        datitmp.distMax = distMax
        datitmp.JP = jp
        datitmp.angolo = angoloMax

        Return datitmp
    End Function
    ''' <summary>
    ''' Out-of-plane variant built on the bulloni array and GfuoriPiano. It uses only the vertical
    ''' distance from the reference Y. The angle becomes π/2 once any non-zero distance is found and
    ''' stays 0 if every distance is zero.
    ''' </summary>
    Public Function calcolaJPfuoriPiano(ByVal connettori As GeomConnessioni, ByVal elementoIni As Short, ByVal elementoFin As Short)
        Dim i As Short
        Dim dist As Single

        Dim jp As Single = 0
        Dim distMax As Single = 0

        Dim angoloMax As Single = 0
        For i = elementoIni To elementoFin
            dist = Math.Abs(connettori.GfuoriPiano.Y - connettori.bulloni(i).xy.Y)
            If distMax < dist Then
                distMax = dist
                Dim a As Single = 0
                Dim b As Single = Math.Abs(connettori.bulloni(i).xy.Y - connettori.GfuoriPiano.Y)
                angoloMax = 90 / 180 * Math.PI
            End If
            jp = jp + dist ^ 2
        Next
        Dim datitmp As A42_Joint_AngolariStandard.datiJP
        datitmp.distMax = distMax
        datitmp.JP = jp
        datitmp.angolo = angoloMax

        Return datitmp
    End Function

    ''' <summary>
    ''' Builds the full description of a connector group from its coordinates. It computes the
    ''' bounding box and edge distances, groups connectors into rows of equal Y (Fila) and columns
    ''' of equal X (Colonna), sorts them, and derives spacings and effective counts. It then
    ''' computes the centroid, the polar moment and each connector's polar position. Htrave is the
    ''' section height used only for edge distances. A zero diameter shows an error and returns the
    ''' input unchanged.
    ''' </summary>
    Public Function definisceCaratteristicheInsiemeConnessione(ByVal connettori As GeomConnessioni, ByVal Htrave As Single) As GeomConnessioni
        If connettori.d = 0 Then
            MessageBox.Show("diametro non definito", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return connettori
        End If


        Dim i, j, k, temp As Short
        Dim tmp As Single

        ' ±10000 serve as starting extremes for the bounding box and minimum searches. A connector
        ' with no neighbour on its line keeps 10000 as its nearest spacing.
        Dim minimo As Single = 10000
        Dim massimo As Single = -10000
        connettori.xmax = massimo : connettori.ymax = massimo
        connettori.xmin = minimo : connettori.ymin = minimo

        'creo le connessioni

        Dim yrif(0) As Single : yrif(0) = massimo
        ' ColonneyFila(line, position) lists the connector numbers on each distinct Y, and
        ' FilexColonna does the same for each distinct X. Both have a fixed capacity of 100 lines
        ' with 100 connectors each. yrif and nrif are seeded with -10000 in slot 0, so real lines
        ' start at index 1.
        Dim ColonneyFila(100, 100) As Short
        Dim nrif(0) As Single : nrif(0) = massimo
        Dim FilexColonna(100, 100) As Short

        Dim Nriga As Short = 0
        Dim Ncolonna As Short = 0
        Dim NelementiSuFila() As Short = Nothing
        Dim NelementiSuColonna() As Short = Nothing

        For i = 1 To connettori.numero
            If connettori.connettore(i).xy.X > connettori.xmax Then connettori.xmax = connettori.connettore(i).xy.X
            If connettori.connettore(i).xy.X < connettori.xmin Then connettori.xmin = connettori.connettore(i).xy.X
            If connettori.connettore(i).xy.Y > connettori.ymax Then connettori.ymax = connettori.connettore(i).xy.Y
            If connettori.connettore(i).xy.Y < connettori.ymin Then connettori.ymin = connettori.connettore(i).xy.Y

            ' The end lies at x = 0, so the end distance is -x. The edge distances use a section
            ' centred on y = 0. Example: Htrave 400 and y = 120 give 320 to the lower edge and 80
            ' to the upper one.
            connettori.connettore(i).distanzaTesta = 0 - connettori.connettore(i).xy.X
            connettori.connettore(i).distanzaBordoInf = Htrave / 2 + connettori.connettore(i).xy.Y
            connettori.connettore(i).distanzaBordoSup = Htrave / 2 - connettori.connettore(i).xy.Y

            tmp = connettori.connettore(i).xy.Y
            ' Array.IndexOf uses exact equality, so only connectors with exactly the same Y share
            ' a line. Values such as 100 and 100.001 open two separate lines.
            Dim nr As Short = Array.IndexOf(yrif, tmp)
            If nr = -1 Then
                'no struttura non c'è nessun asse y individuato 
                Ncolonna = Ncolonna + 1
                ReDim Preserve yrif(Ncolonna)
                ReDim Preserve NelementiSuColonna(Ncolonna)
                yrif(Ncolonna) = connettori.connettore(i).xy.Y
                NelementiSuColonna(Ncolonna) = 1
                ColonneyFila(Ncolonna, NelementiSuColonna(Ncolonna)) = i
            Else
                'la colonna esiste già
                temp = Array.IndexOf(yrif, tmp)
                NelementiSuColonna(temp) += 1
                ColonneyFila(temp, NelementiSuColonna(temp)) = i
            End If

            tmp = connettori.connettore(i).xy.X
            nr = Array.IndexOf(nrif, tmp)
            If nr = -1 Then
                'no struttura non c'è nessun asse x individuato 
                Nriga = Nriga + 1
                ReDim Preserve nrif(Nriga)
                ReDim Preserve NelementiSuFila(Nriga)
                nrif(Nriga) = connettori.connettore(i).xy.X
                NelementiSuFila(Nriga) = 1
                FilexColonna(Nriga, NelementiSuFila(Nriga)) = i
            Else
                'la fila esiste già
                temp = Array.IndexOf(nrif, tmp)
                NelementiSuFila(temp) += 1
                FilexColonna(temp, NelementiSuFila(temp)) = i
            End If
        Next

        ' Each same-Y line is first put in X order and each same-X line in Y order, before the
        ' lines themselves are reordered by ordina.
        For i = 1 To Ncolonna
            ordinaElementiFilaPerX(NelementiSuColonna(i), i, ColonneyFila, connettori)
        Next
        For i = 1 To Nriga
            ordinaElementiColonnaPerY(NelementiSuFila(i), i, FilexColonna, connettori)
        Next

        ' ordina reorders the lines themselves by coordinate descending. Same-Y lines run from the
        ' top down, and same-X lines from the end at x = 0 backwards, carrying their counts and
        ' members with them.
        ordina(Ncolonna, yrif, NelementiSuColonna, ColonneyFila)
        ordina(Nriga, nrif, NelementiSuFila, FilexColonna)

        'scrivo fila e colonne x sezione
        connettori.nFile = Ncolonna
        ReDim Preserve connettori.Fila(connettori.nFile)
        For i = 1 To connettori.nFile
            connettori.Fila(i).numeroElementiFila = NelementiSuColonna(i)
            connettori.Fila(i).Yfila = yrif(i)
            ReDim Preserve connettori.Fila(i).Elemento(connettori.Fila(i).numeroElementiFila)
            For j = 1 To connettori.Fila(i).numeroElementiFila
                connettori.Fila(i).Elemento(j).numero = ColonneyFila(i, j)
            Next
        Next
        connettori.nColonne = Nriga
        ReDim Preserve connettori.Colonna(connettori.nColonne)
        For i = 1 To connettori.nColonne
            connettori.Colonna(i).numeroElementiCol = NelementiSuFila(i)
            connettori.Colonna(i).XCol = nrif(i)
            ReDim Preserve connettori.Colonna(i).Elemento(connettori.Colonna(i).numeroElementiCol)
            For j = 1 To connettori.Colonna(i).numeroElementiCol
                connettori.Colonna(i).Elemento(j).numero = FilexColonna(i, j)
            Next
        Next

        'distanze minime e massime sulle file
        Dim dmin As Single = minimo
        Dim dmax As Single = massimo
        Dim minLocale, maxLocale As Single

        ' Each connector gets distXmin, the gap to the nearest other connector in its row. Each
        ' row then records the smallest and largest of these gaps. Example: X = -50, -150, -350
        ' gives 100, 100, 200, so dxMin is 100 and dxMax is 200. These row values are replaced
        ' below by group spacings, but dminSuFile and dmaxSuFile keep the values from this pass.
        For i = 1 To connettori.nFile
            For j = 1 To connettori.Fila(i).numeroElementiFila
                Dim indice = connettori.Fila(i).Elemento(j).numero
                minLocale = minimo
                For k = 1 To connettori.Fila(i).numeroElementiFila
                    Dim indice2 = connettori.Fila(i).Elemento(k).numero
                    If Not k = j Then
                        Dim dx As Single = Math.Abs(connettori.connettore(indice).xy.X - connettori.connettore(indice2).xy.X)
                        If minLocale > dx Then minLocale = dx
                    End If
                Next
                connettori.connettore(indice).distXmin = minLocale
            Next
            minLocale = minimo : maxLocale = massimo
            For j = 1 To connettori.Fila(i).numeroElementiFila
                Dim indice = connettori.Fila(i).Elemento(j).numero
                If maxLocale < connettori.connettore(indice).distXmin Then maxLocale = connettori.connettore(indice).distXmin
                If minLocale > connettori.connettore(indice).distXmin Then minLocale = connettori.connettore(indice).distXmin
            Next
            connettori.Fila(i).dxMin = minLocale : connettori.Fila(i).dxMax = maxLocale
            If dmin > minLocale Then dmin = minLocale
            If dmax < maxLocale Then dmax = maxLocale
        Next
        connettori.dminSuFile = dmin : connettori.dmaxSuFile = dmax

        ' dyMin is the vertical gap from each row to its nearest other row. With a single row it
        ' stays 10000.
        For i = 1 To connettori.nFile
            Dim a As Single = connettori.Fila(i).Yfila
            minLocale = minimo
            For j = 1 To connettori.nFile
                If Not i = j Then
                    If minLocale > Math.Abs(connettori.Fila(j).Yfila - a) Then minLocale = Math.Abs(connettori.Fila(j).Yfila - a)
                End If
            Next
            connettori.Fila(i).dyMin = minLocale
        Next

        'suddivisione in gruppi_laminari
        Dim Nelementi() As Short = Nothing
        Dim Delementi() As Single = Nothing
        Dim Pgruppo() As Single = Nothing
        Dim Neff_elementi() As Single = Nothing 'numero efficace elementi
        Dim Neff_Delementi() As Single = Nothing
        Dim j_ As Short

        '*************************************
        'NOTA HO ELIMINATO PARALLELO
        '**********************************

        Dim gruppo2() As Object = Nothing
        ' gruppo2 collects each row's effective count as Object. A one-connector row starts at 1.
        ' Longer rows start from Nothing, which VB addition treats as 0, so they accumulate only
        ' group contributions.
        ReDim gruppo2(connettori.nFile)
        For i = 1 To connettori.nFile
            If connettori.Fila(i).numeroElementiFila = 1 Then gruppo2(i) = 1
            Dim gruppo As Short = 0
            Dim Dgruppo As Single = 0
            Dim Dtmp As Single = 0
            ' Splits the sorted row into runs of equal consecutive spacing. Dtmp starts at 0, so
            ' the first gap always opens group 1. Example: gaps 100, 100, 200 over four connectors
            ' give group 1 (spacing 100, 3 connectors) and group 2 (spacing 200, 2 connectors),
            ' with the middle connector counted in both.
            For j = 1 To connettori.Fila(i).numeroElementiFila - 1
                Dim el1 As Short = connettori.Fila(i).Elemento(j).numero
                Dim el2 As Short = connettori.Fila(i).Elemento(j + 1).numero
                Dgruppo = Math.Abs(connettori.connettore(el1).xy.X - connettori.connettore(el2).xy.X)
                If Not Dgruppo = Dtmp Then
                    gruppo = gruppo + 1
                    ReDim Preserve Nelementi(gruppo)
                    ReDim Preserve Delementi(gruppo)
                    Delementi(gruppo) = Dgruppo
                    Nelementi(gruppo) = 2
                Else
                    Nelementi(gruppo) += 1
                End If
                Dtmp = Dgruppo
            Next

            ReDim Pgruppo(gruppo)
            ReDim Neff_Delementi(gruppo)
            ReDim Neff_elementi(gruppo)
            connettori.Fila(i).gruppi.Nelem = New Short(gruppo) {}
            connettori.Fila(i).gruppi.Delem = New Single(gruppo) {}
            connettori.Fila(i).gruppi.Ngruppi = gruppo
            For j_ = 1 To gruppo
                connettori.Fila(i).gruppi.Nelem(j_) = Nelementi(j_)
                connettori.Fila(i).gruppi.Delem(j_) = Delementi(j_)
                Dim numeroGruppiIntermedi As Short
                ' Only the first group counts all its connectors. Later groups drop the one they
                ' share with the previous group, so the shares sum to 1. In the example above the
                ' shares are 3/4 and 1/4.
                If j_ = 1 Then
                    numeroGruppiIntermedi = Nelementi(j_)
                Else
                    numeroGruppiIntermedi = Nelementi(j_) - 1
                End If
                Pgruppo(j_) = numeroGruppiIntermedi / connettori.Fila(i).numeroElementiFila
                ' Each group's factor uses the whole row count with that group's spacing, and the
                ' row's neff is the share-weighted sum. Example: bolts, n = 4, d = 12, spacings
                ' 100 and 200 give 3.116 and 3.705, so neff = 0.75·3.116 + 0.25·3.705 = 3.263.
                Neff_elementi(j_) = Neff_parallelo(connettori.tipo, connettori.Fila(i).numeroElementiFila, Delementi(j_), connettori.d)
                Neff_Delementi(j_) = Pgruppo(j_) * Neff_elementi(j_)
                gruppo2(i) = gruppo2(i) + Neff_Delementi(j_)
            Next

        Next
        For i = 1 To connettori.nFile
            connettori.Fila(i).neff = gruppo2(i)
            For j = 1 To connettori.Fila(i).numeroElementiFila
                Dim indice As Short = connettori.Fila(i).Elemento(j).numero
                ' Koriz is the per-connector reduction for the row, for instance 3.263 / 4 =
                ' 0.816. neffOriz keeps the row's effective count for the angle-dependent
                ' interpolation in sollecitazioniSuConnettori.
                connettori.connettore(indice).Koriz = connettori.Fila(i).neff / connettori.Fila(i).numeroElementiFila
                connettori.connettore(indice).neffOriz = connettori.Fila(i).neff
            Next
        Next

        For i = 1 To connettori.nFile
            minLocale = minimo : maxLocale = massimo
            ' Row dxMin and dxMax become the smallest and largest group spacing. A one-connector
            ' row has no groups, so it keeps 10000 and -10000.
            For j = 1 To connettori.Fila(i).gruppi.Ngruppi
                If minLocale > connettori.Fila(i).gruppi.Delem(j) Then minLocale = connettori.Fila(i).gruppi.Delem(j)
                If maxLocale < connettori.Fila(i).gruppi.Delem(j) Then maxLocale = connettori.Fila(i).gruppi.Delem(j)
            Next
            connettori.Fila(i).dxMin = minLocale : connettori.Fila(i).dxMax = maxLocale

        Next
        ' neffTot adds up the effective counts of all rows.
        connettori.neffTot = 0
        For i = 1 To connettori.nFile
            connettori.neffTot += connettori.Fila(i).neff
        Next

        'ELEMENTI EFFICACI NEL CASO COLONNE
        dmin = minimo : dmax = massimo
        For i = 1 To connettori.nColonne
            For j = 1 To connettori.Colonna(i).numeroElementiCol
                Dim indice = connettori.Colonna(i).Elemento(j).numero
                minLocale = minimo
                ' distYmin is the gap to the nearest other connector in the same column. A lone
                ' connector keeps 10000.
                For k = 1 To connettori.Colonna(i).numeroElementiCol
                    Dim indice2 = connettori.Colonna(i).Elemento(k).numero
                    If Not k = j Then
                        Dim dy As Single = Math.Abs(connettori.connettore(indice).xy.Y - connettori.connettore(indice2).xy.Y)
                        If minLocale > dy Then minLocale = dy
                    End If
                Next
                connettori.connettore(indice).distYmin = minLocale
            Next
            ' distYmax takes the larger gap to either neighbour in sorted order, and the end
            ' connectors use their one neighbour. Example: Y = -100, 0, 150 give 100, 150 and 150.
            ' A column with one connector leaves distYmax as it was.
            If connettori.Colonna(i).numeroElementiCol > 1 Then
                For j = 1 To connettori.Colonna(i).numeroElementiCol
                    Dim dymeno As Single = 0 : Dim dypiu As Single = 0
                    Dim indice1 As Short = 0 : Dim indice2 As Short = 0 : Dim indice3 As Short = 0
                    Select Case j
                        Case Is = 1
                            'primo
                            indice1 = connettori.Colonna(i).Elemento(j).numero
                            indice2 = connettori.Colonna(i).Elemento(j + 1).numero
                            dymeno = Math.Abs(connettori.connettore(indice1).xy.Y - connettori.connettore(indice2).xy.Y)
                            connettori.connettore(indice1).distYmax = dymeno
                        Case Is = connettori.Colonna(i).numeroElementiCol
                            'ultimo
                            indice1 = connettori.Colonna(i).Elemento(j - 1).numero
                            indice2 = connettori.Colonna(i).Elemento(j).numero
                            dymeno = Math.Abs(connettori.connettore(indice1).xy.Y - connettori.connettore(indice2).xy.Y)
                            connettori.connettore(indice2).distYmax = dymeno
                        Case Else
                            indice1 = connettori.Colonna(i).Elemento(j - 1).numero
                            indice2 = connettori.Colonna(i).Elemento(j).numero
                            indice3 = connettori.Colonna(i).Elemento(j + 1).numero
                            dymeno = Math.Abs(connettori.connettore(indice1).xy.Y - connettori.connettore(indice2).xy.Y)
                            dypiu = Math.Abs(connettori.connettore(indice2).xy.Y - connettori.connettore(indice3).xy.Y)
                            connettori.connettore(indice2).distYmax = Math.Max(dymeno, dypiu)
                    End Select
                Next
            End If
            ' The column's dyMin comes from distYmin and its dyMax from distYmax. dminSuCol and
            ' dmaxSuCol gather these over all columns.
            minLocale = minimo : maxLocale = massimo
            For j = 1 To connettori.Colonna(i).numeroElementiCol
                Dim indice = connettori.Colonna(i).Elemento(j).numero
                If maxLocale < connettori.connettore(indice).distYmax Then maxLocale = connettori.connettore(indice).distYmax
                If minLocale > connettori.connettore(indice).distYmin Then minLocale = connettori.connettore(indice).distYmin
            Next
            connettori.Colonna(i).dyMin = minLocale : connettori.Colonna(i).dyMax = maxLocale
            If dmin > minLocale Then dmin = minLocale
            If dmax < maxLocale Then dmax = maxLocale
        Next
        connettori.dminSuCol = dmin : connettori.dmaxSuCol = dmax

        ' dxMin is the horizontal gap from each column to its nearest other column, or 10000 when
        ' there is only one.
        For i = 1 To connettori.nColonne
            Dim a As Single = connettori.Colonna(i).XCol
            minLocale = minimo
            For j = 1 To connettori.nColonne
                If Not i = j Then
                    If minLocale > Math.Abs(connettori.Colonna(j).XCol - a) Then minLocale = Math.Abs(connettori.Colonna(j).XCol - a)
                End If
            Next
            connettori.Colonna(i).dxMin = minLocale
        Next
        ' Columns get no reduction: every column neff and every Kvert is set to 1.
        For i = 1 To connettori.nColonne
            connettori.Colonna(i).neff = 1
            For j = 1 To connettori.Colonna(i).numeroElementiCol
                Dim indice = connettori.Colonna(i).Elemento(j).numero
                connettori.connettore(indice).Kvert = 1
            Next
        Next


        ' The centroid and polar moment cover connectors 1..numero. They are needed before the
        ' per-connector polar data below, which measures from G.
        connettori.G = calcolaG(connettori, 1, connettori.numero)
        connettori.Jp = CType(calcolaJP(connettori, 1, connettori.numero), A42_Joint_AngolariStandard.datiJP)
        Dim dx_ As Single : Dim dy_ As Single
        ' Signed offsets from G and the angle Atan2(dy, dx), measured from +X in -π..π. Example:
        ' dx = -30, dy = 40 gives distance 50 and 2.214 rad. ForzaDaM and angFibM are later built
        ' from these values.
        For i = 1 To connettori.numero
            connettori.connettore(i).distDaG = distanzaFRA(connettori.G, connettori.connettore(i).xy)
            dx_ = connettori.connettore(i).xy.X - connettori.G.X
            connettori.connettore(i).distDaG_X = dx_
            dy_ = connettori.connettore(i).xy.Y - connettori.G.Y
            connettori.connettore(i).distDaG_Y = dy_
            connettori.connettore(i).angG = Math.Atan2(dy_, dx_)
        Next

        Return connettori
    End Function

    ''' <summary>
    ''' Sorts arY with a companion index array, then reverses positions 1 onwards so the lines run
    ''' in descending order from slot 1. Slot 0 holds the -10000 seed, sorts first and is left out
    ''' of the reversal. Example: 50, -100, 150 in slots 1..3 become 150, 50, -100 with indices 3,
    ''' 1, 2. arNum and arEl are then rebuilt from copies through those indices.
    ''' </summary>
    Public Sub ordina(ByVal n As Short, ByRef arY() As Single, ByRef arNum() As Short, ByRef arEl(,) As Short)
        Dim i, j As Short
        Dim indice(n) As Short

        For i = 1 To n
            indice(i) = i
        Next

        Array.Sort(arY, indice)
        Array.Reverse(arY, 1, arY.Length - 1)
        Array.Reverse(indice, 1, indice.Length - 1)

        ' The copies are read while the originals are overwritten. Reading in place would pick up
        ' entries already moved.
        Dim NnumTMP() As Short = arNum.Clone
        Dim NelTMP(,) As Short = arEl.Clone

        For i = 1 To n
            arNum(i) = NnumTMP(indice(i))
            For j = 1 To arNum(i)
                arEl(i, j) = NelTMP(indice(i), j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Euclidean distance between two points; for example (0, 0) and (30, 40) give 50.
    ''' </summary>
    Public Function distanzaFRA(ByVal a As Point, ByVal b As Point) As Single
        Dim catX As Single = Math.Abs(a.X - b.X)
        Dim catY As Single = Math.Abs(a.Y - b.Y)
        Return Math.Sqrt((catX ^ 2 + catY ^ 2))
    End Function
    ''' <summary>
    ''' Effective count of nf connectors in a line at spacing df for diameter d. For bolts and
    ''' dowels it is min(nf, nf^0.9·(df/(13·d))^0.25), with one connector counting 1. For nails the
    ''' exponent of nf rises piecewise linearly with spacing: 0.5 at 4d, 0.7 at 7d, 0.85 at 10d and
    ''' 1 from 14d. Example: d = 4 and df = 48 give an exponent of 0.925, so 5 nails count 4.43.
    ''' Below 4d or for any other type no case matches and the result stays 0.
    ''' </summary>
    Public Function Neff_parallelo(ByVal tipoConnettore As tipoFerramenta, ByVal nf As Short, ByVal df As Single, ByVal d As Single) As Single

        Select Case tipoConnettore
            Case Is = tipoFerramenta.Bullone, tipoFerramenta.PernoAcciaio, tipoFerramenta.BulloneCalibrato
                If nf > 1 Then
                    Neff_parallelo = min_(nf, nf ^ 0.9 * (df / (13 * d)) ^ 0.25)
                Else
                    Neff_parallelo = 1
                End If
            Case Is = tipoFerramenta.ChiodoAderenzaMigliorata, tipoFerramenta.ChiodoLiscio
                Select Case df
                    ' Cases are tested top down, so a boundary value such as exactly 10·d takes
                    ' the higher band.
                    Case Is >= 14 * d
                        Neff_parallelo = nf ^ (1)
                    Case 10 * d To 14 * d
                        Neff_parallelo = nf ^ (0.85 + 0.15 / (4 * d) * (df - 10 * d))
                    Case 7 * d To 10 * d
                        Neff_parallelo = nf ^ (0.7 + 0.15 / (3 * d) * (df - 7 * d))
                    Case 4 * d To 7 * d
                        Neff_parallelo = nf ^ (0.5 + 0.2 / (3 * d) * (df - 4 * d))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Arithmetic mean of the connectors in the inclusive range elementoIni..elementoFin. Example:
    ''' X = -50, -150, -250 gives -150. Any exception, such as an index past the array, makes it
    ''' return (0, 0).
    ''' </summary>
    Public Function calcolaG(ByVal connettori As GeomConnessioni, ByVal elementoIni As Short, ByVal elementoFin As Short) As Point
        Dim G As Point
        Try


            Dim i As Short
            Dim y, x As Single
            For i = elementoIni To elementoFin
                x = x + connettori.connettore(i).xy.X
                y = y + connettori.connettore(i).xy.Y
            Next
            G.X = x / (elementoFin - elementoIni + 1)
            G.Y = y / (elementoFin - elementoIni + 1)
        Catch
            G.X = 0
            G.Y = 0

        End Try
        Return G
    End Function
    ''' <summary>
    ''' Zero-based overload over 0..numero - 1 for the general geometry type.
    ''' </summary>
    Public Function calcolaG(ByVal connettori As Caratteristiche_generali_connessioni.GeometriaGeneraleConnessioni) As Point
        Dim G As Point
        Try


            Dim i As Short
            Dim y, x As Single
            For i = 0 To connettori.numero - 1
                x = x + connettori.connettore(i).xy.X
                y = y + connettori.connettore(i).xy.Y
            Next
            G.X = x / connettori.numero
            G.Y = y / connettori.numero
        Catch
            G.X = 0
            G.Y = 0

        End Try
        Return G
    End Function

    ''' <summary>
    ''' Mean position of the bulloni entries in the range, for the out-of-plane calculation.
    ''' Failures give (0, 0).
    ''' </summary>
    Public Function calcolaG_fuoriPiano(ByVal connettori As GeomConnessioni, ByVal elementoIni As Short, ByVal elementoFin As Short) As Point
        Dim G As Point
        Try


            Dim i As Short
            Dim y, x As Single
            Dim temp As Short = 0
            For i = elementoIni To elementoFin
                x = x + connettori.bulloni(i).xy.X
                y = y + connettori.bulloni(i).xy.Y
            Next
            G.X = x / (elementoFin - elementoIni + 1)
            G.Y = y / (elementoFin - elementoIni + 1)
        Catch
            G.X = 0
            G.Y = 0

        End Try
        Return G
    End Function


    ''' <summary>
    ''' Fills the pitch, end distance, edge distances and layout type of the global joint's
    ''' connector group, using values from definisceCaratteristicheInsiemeConnessione, which must
    ''' run first. It returns False and changes nothing when there are fewer than two connectors.
    ''' </summary>
    Public Function identificaComposizione() As Boolean
        With GIUNTOglobale.geometriaConnessioni
            If .numero < 2 Then Return False
            'File 
            .iFile = .dminSuCol 'passo file
            .iColonne = .dmaxSuFile 'passo colonne

            ' dTesta comes from the connector nearest the end. The edge distances come from the
            ' lowest and highest connectors, using the joint height Gh.
            .dTesta = -.xmax
            .dBordoInf = GIUNTOglobale.Gh / 2 + .ymin
            .dBordoSup = GIUNTOglobale.Gh / 2 - .ymax

            'check type
            If .dminSuFile = .dmaxSuFile And .dminSuCol = .dmaxSuCol Then
                .tipoInsieme = tipoInsiemeConnettori.grigliaRegolare
            Else
                .tipoInsieme = tipoInsiemeConnettori.casuale
            End If
            Return True
        End With
    End Function

#Region "SOLLECITAZIONI CONCENTRICI"
    ''' <summary>
    ''' Splits the joint's axial force and shear equally over all connectors. Each connector's
    ''' moment share is M·r/Jp, acting perpendicular to its radius from G. Example: 4 connectors, N
    ''' = 8000, T = 4000 give 2000 and 1000 each. M = 1e6, r = 100, Jp = 40000 give 2500. The most
    ''' loaded connector's values are then stored on the group.
    ''' </summary>
    Public Function sollecitazioniSuConnettori(ByVal giunto As InputGiunto) As InputGiunto
        With giunto

            Dim Max_F As Single = 0
            Dim Max_ang, Max_k, Max_dist, Max_el, Max_T, Max_N, Max_M As Single
            For i = 1 To giunto.geometriaConnessioni.numero
                giunto.geometriaConnessioni.connettore(i).forzaDaN = giunto.GsforzoNormale / giunto.geometriaConnessioni.numero
                giunto.geometriaConnessioni.connettore(i).angFibN = 0

                giunto.geometriaConnessioni.connettore(i).ForzaDaT = giunto.GTaglio / giunto.geometriaConnessioni.numero
                giunto.geometriaConnessioni.connettore(i).angFibT = Math.PI / 2
                giunto.geometriaConnessioni.connettore(i).ForzaDaM = (giunto.GMomento * giunto.geometriaConnessioni.connettore(i).distDaG) / giunto.geometriaConnessioni.Jp.JP 'NB i valori di momento sono con segno
                giunto.geometriaConnessioni.connettore(i).angFibM = Math.PI / 2 + giunto.geometriaConnessioni.connettore(i).angG


                ' Axial and shear parts are first merged into one force at Atan2(T, N) from the
                ' grain. Example: 2000 and 1000 give 2236 at 26.57°. That force is then composed
                ' with the moment part.
                Dim Nris As Single = Math.Sqrt((giunto.geometriaConnessioni.connettore(i).ForzaDaT) ^ 2 + (giunto.geometriaConnessioni.connettore(i).forzaDaN) ^ 2)
                Dim angoloRispetto_orizzontale As Single = Math.Atan2(giunto.geometriaConnessioni.connettore(i).ForzaDaT, giunto.geometriaConnessioni.connettore(i).forzaDaN)
                ' composizione_forze is called twice with the same arguments, once for the
                ' magnitude and once for the angle.
                giunto.geometriaConnessioni.connettore(i).ForzaRisultante = composizione_forze(Nris, angoloRispetto_orizzontale, giunto.geometriaConnessioni.connettore(i).ForzaDaM, giunto.geometriaConnessioni.connettore(i).angFibM).Risultante
                giunto.geometriaConnessioni.connettore(i).angRisultante = composizione_forze(Nris, angoloRispetto_orizzontale, giunto.geometriaConnessioni.connettore(i).ForzaDaM, giunto.geometriaConnessioni.connettore(i).angFibM).angoloCONfibre

                Select Case giunto.tipoConnettore
                    Case Is = tipoFerramenta.Bullone, tipoFerramenta.PernoAcciaio, tipoFerramenta.BulloneCalibrato
                        ' Finds the connector's row by scanning the row lists, so the reduction
                        ' uses that row's full and effective counts.
                        Dim fila As Short = tornaFilaConnettore(i, giunto)
                        Dim delta As Single = giunto.geometriaConnessioni.Fila(fila).numeroElementiFila - giunto.geometriaConnessioni.connettore(i).neffOriz
                        Dim angolo As Single = angoloRiportatoApigrecoMezzi(giunto.geometriaConnessioni.connettore(i).angRisultante)
                        ' The reduced count moves linearly from the row value at 0° to the full
                        ' row count at 90°. Example: n = 4, neff 2.742 and 30° give 2.742 +
                        ' 1.258·30/90 = 3.161, so Keff = 0.79. neffOriz keeps the row value, so
                        ' every call on the same geometry starts from it.
                        giunto.geometriaConnessioni.connettore(i).Keff = (giunto.geometriaConnessioni.connettore(i).neffOriz + delta / 90 * (angolo * 180 / Math.PI)) / giunto.geometriaConnessioni.Fila(fila).numeroElementiFila
                        ' Koriz is the row's neff over its count. A value above 1 after rounding
                        ' to two decimals brings up a warning box once per affected connector.
                        If Math.Round(giunto.geometriaConnessioni.connettore(i).Koriz, 2) > 1 Then MessageBox.Show("Errore di riduzione Neff (salvare e contattare il distributore)", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Select
                ' With fase_debug set, each connector's index, its angles in degrees and its
                ' resultant go to the debug output.
                If fase_debug Then
                    Debug.Print(i)
                    Debug.Print(giunto.geometriaConnessioni.connettore(i).angFibM * 180 / Math.PI)
                    Debug.Print(angoloRispetto_orizzontale * 180 / Math.PI)
                    Debug.Print(giunto.geometriaConnessioni.connettore(i).angRisultante * 180 / Math.PI)
                    Debug.Print(giunto.geometriaConnessioni.connettore(i).ForzaRisultante)
                End If

                ' The strict comparison keeps the first connector with the largest resultant. If
                ' every resultant is 0, Max_el stays 0 and all recorded maxima stay 0.
                If Max_F < giunto.geometriaConnessioni.connettore(i).ForzaRisultante Then
                    Max_el = i
                    Max_M = giunto.geometriaConnessioni.connettore(i).ForzaDaM
                    Max_T = giunto.geometriaConnessioni.connettore(i).ForzaDaT
                    Max_N = giunto.geometriaConnessioni.connettore(i).forzaDaN
                    Max_F = giunto.geometriaConnessioni.connettore(i).ForzaRisultante
                    Max_ang = giunto.geometriaConnessioni.connettore(i).angRisultante
                    Max_k = giunto.geometriaConnessioni.connettore(i).Keff
                    Max_dist = giunto.geometriaConnessioni.connettore(i).distDaG
                End If
            Next

            giunto.geometriaConnessioni.Max_M = Max_M
            giunto.geometriaConnessioni.Max_T = Max_T
            giunto.geometriaConnessioni.Max_N = Max_N
            giunto.geometriaConnessioni.Max_F = Max_F
            giunto.geometriaConnessioni.Max_ang = Max_ang
            giunto.geometriaConnessioni.Max_k = Max_k
            giunto.geometriaConnessioni.Max_el = Max_el
            giunto.geometriaConnessioni.Max_dist = Max_dist

            ' The joint's total force angle is taken from the most loaded connector.
            giunto.gangoloForzaTot = Max_ang
        End With
        Return giunto
    End Function

#End Region
    ''' <summary>
    ''' Returns the column holding the connector, or 0 if none does. Exit For leaves only the inner
    ''' loop, so a connector listed in more than one column returns the last match.
    ''' </summary>
    Public Function tornaColonnaConnettore(ByVal indiceConnettore As Short, ByVal giunto As InputGiunto)
        Dim nc As Short
        For i As Integer = 1 To giunto.geometriaConnessioni.nColonne
            For j As Integer = 1 To giunto.geometriaConnessioni.Colonna(i).numeroElementiCol
                If giunto.geometriaConnessioni.Colonna(i).Elemento(j).numero = indiceConnettore Then
                    nc = i
                    Exit For
                End If
            Next
        Next
        Return nc
    End Function
#Region "SOLLECITAZIONI ECCENTRICHE"
    ''' <summary>
    ''' Returns the row holding the connector, or 0 if none does. Exit For leaves only the inner
    ''' loop, so the last matching row wins.
    ''' </summary>
    Public Function tornaFilaConnettore(ByVal indiceConnettore As Short, ByVal giunto As InputGiunto)
        Dim nc As Short
        For i As Integer = 1 To giunto.geometriaConnessioni.nFile
            For j As Integer = 1 To giunto.geometriaConnessioni.Fila(i).numeroElementiFila
                If giunto.geometriaConnessioni.Fila(i).Elemento(j).numero = indiceConnettore Then
                    nc = i
                    Exit For
                End If
            Next
        Next
        Return nc
    End Function
    ''' <summary>
    ''' Same row lookup for the column-base joint type.
    ''' </summary>
    Public Function tornaFilaConnettore(ByVal indiceConnettore As Short, ByVal giunto As A6_Joint_PiedePilastro.dati_PiedePilastro)
        Dim nc As Short
        For i As Integer = 1 To giunto.geometriaConnessioni.nFile
            For j As Integer = 1 To giunto.geometriaConnessioni.Fila(i).numeroElementiFila
                If giunto.geometriaConnessioni.Fila(i).Elemento(j).numero = indiceConnettore Then
                    nc = i
                    Exit For
                End If
            Next
        Next
        Return nc
    End Function

    ''' <summary>
    ''' Replaces only the moment part on each connector and keeps the ForzaDaT and forzaDaN already
    ''' stored. Those must be set before this call, and distDaG, angG and Jp must come from the
    ''' geometry routine. The resultants are then recomposed and the maximum recorded.
    ''' </summary>
    Public Function SommaSollecitazioneMomentoSuConnettoriEcompone(ByVal tmpFerramenta As dati_ferramentaStandard, ByVal Momento As Single) As dati_ferramentaStandard

        Dim Max_F As Single = 0
        Dim Max_ang, Max_k, Max_dist, Max_el, Max_T, Max_N, Max_M As Single
        For i = 1 To tmpFerramenta.geometriaConnessioni.numero
            tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaM = (Momento * tmpFerramenta.geometriaConnessioni.connettore(i).distDaG) / tmpFerramenta.geometriaConnessioni.Jp.JP 'NB i valori di momento sono con segno
            tmpFerramenta.geometriaConnessioni.connettore(i).angFibM = Math.PI / 2 + tmpFerramenta.geometriaConnessioni.connettore(i).angG

            Dim Nris As Single = Math.Sqrt((tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaT) ^ 2 + (tmpFerramenta.geometriaConnessioni.connettore(i).forzaDaN) ^ 2)
            Dim angoloRispetto_orizzontale As Single = Math.Atan2(tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaT, tmpFerramenta.geometriaConnessioni.connettore(i).forzaDaN)
            tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante = composizione_forze(Nris, angoloRispetto_orizzontale, tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaM, tmpFerramenta.geometriaConnessioni.connettore(i).angFibM).Risultante
            tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante = composizione_forze(Nris, angoloRispetto_orizzontale, tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaM, tmpFerramenta.geometriaConnessioni.connettore(i).angFibM).angoloCONfibre

            ' Keff blends the row reduction along the grain with 1 across it: Koriz·cos² + sin² of
            ' the resultant angle. Example: Koriz 0.8 at 30° gives 0.8·0.75 + 0.25 = 0.85.
            tmpFerramenta.geometriaConnessioni.connettore(i).Keff = tmpFerramenta.geometriaConnessioni.connettore(i).Koriz * Math.Cos(tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante) ^ 2 + Math.Sin(tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante) ^ 2

            If fase_debug Then
                Debug.Print(i)
                Debug.Print(tmpFerramenta.geometriaConnessioni.connettore(i).angFibM * 180 / Math.PI)
                Debug.Print(angoloRispetto_orizzontale * 180 / Math.PI)
                Debug.Print(tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante * 180 / Math.PI)
                Debug.Print(tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante)
            End If

            ' As in the concentric case, the first connector with the largest resultant is kept.
            ' All maxima stay 0 if no resultant exceeds 0.
            If Max_F < tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante Then
                Max_el = i
                Max_M = tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaM
                Max_T = tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaT
                Max_N = tmpFerramenta.geometriaConnessioni.connettore(i).forzaDaN
                Max_F = tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante
                Max_ang = tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante
                Max_k = tmpFerramenta.geometriaConnessioni.connettore(i).Keff
                Max_dist = tmpFerramenta.geometriaConnessioni.connettore(i).distDaG
            End If
        Next

        tmpFerramenta.geometriaConnessioni.Max_M = Max_M
        tmpFerramenta.geometriaConnessioni.Max_T = Max_T
        tmpFerramenta.geometriaConnessioni.Max_N = Max_N
        tmpFerramenta.geometriaConnessioni.Max_F = Max_F
        tmpFerramenta.geometriaConnessioni.Max_ang = Max_ang
        tmpFerramenta.geometriaConnessioni.Max_k = Max_k
        tmpFerramenta.geometriaConnessioni.Max_el = Max_el
        tmpFerramenta.geometriaConnessioni.Max_dist = Max_dist

        Return tmpFerramenta
    End Function

    ''' <summary>
    ''' Loads only the actions each connector lists in SollecitazioniDaCaricare: T, N and M. Shear
    ''' and axial force are divided by the resisting counts NresistentiT and NresistentiN supplied
    ''' on tmpFerramenta, not by the number of connectors. A connector whose list lacks a letter
    ''' keeps the value it already had for that action.
    ''' </summary>
    Public Function AttribuisceSollecitazioniSelettivamente(ByVal tmpFerramenta As dati_ferramentaStandard, ByVal Momento As Single, ByVal SforzoNormale As Single, ByVal Taglio As Single) As dati_ferramentaStandard
        For i = 1 To tmpFerramenta.geometriaConnessioni.numero
            If tmpFerramenta.geometriaConnessioni.connettore(i).SollecitazioniDaCaricare.Contains("T") Then
                tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaT = Taglio / tmpFerramenta.NresistentiT
                tmpFerramenta.geometriaConnessioni.connettore(i).angFibT = Math.PI / 2
            End If

            If tmpFerramenta.geometriaConnessioni.connettore(i).SollecitazioniDaCaricare.Contains("N") Then
                tmpFerramenta.geometriaConnessioni.connettore(i).forzaDaN = SforzoNormale / tmpFerramenta.NresistentiN
                tmpFerramenta.geometriaConnessioni.connettore(i).angFibN = 0
            End If
        Next

        'ricostruisco nuovo gruppo di connessione

        Dim Nelementi As Short = 0
        ' The connectors that take moment are copied into a sub-group numbered from 1.
        ' NumeroDaCuiDeriva records each one's index in the full group so results can be copied
        ' back.
        Dim nuovoGruppo As New GeomConnessioni
        For i = 1 To tmpFerramenta.geometriaConnessioni.numero
            If tmpFerramenta.geometriaConnessioni.connettore(i).SollecitazioniDaCaricare.Contains("M") Then
                Nelementi = Nelementi + 1
                ReDim Preserve nuovoGruppo.connettore(Nelementi)
                nuovoGruppo.connettore(Nelementi) = tmpFerramenta.geometriaConnessioni.connettore(i)
                nuovoGruppo.connettore(Nelementi).NumeroDaCuiDeriva = i
            End If
        Next

        nuovoGruppo.d = tmpFerramenta.geometriaConnessioni.d
        nuovoGruppo.numero = Nelementi
        nuovoGruppo.tipo_ = tmpFerramenta.geometriaConnessioni.tipo_

        ' The sub-group gets its own centroid, Jp and distDaG, so the moment is shared only among
        ' the connectors that carry it. The 200 passed as height affects only edge distances,
        ' which are not used here. With no M connectors the sub-group stays empty and the loops
        ' below do nothing.
        If Nelementi > 0 Then nuovoGruppo = definisceCaratteristicheInsiemeConnessione(nuovoGruppo, 200) 'calcola sollecitazioni sull'insieme di sottogruppo

        For i = 1 To nuovoGruppo.numero
            nuovoGruppo.connettore(i).ForzaDaM = (Momento * nuovoGruppo.connettore(i).distDaG) / nuovoGruppo.Jp.JP 'NB i valori di momento sono con segno
            nuovoGruppo.connettore(i).angFibM = Math.PI / 2 + nuovoGruppo.connettore(i).angG
        Next

        Dim el As Short
        ' The moment forces and directions computed in the sub-group are written back to the
        ' matching connectors of the full group.
        For i = 1 To nuovoGruppo.numero
            el = nuovoGruppo.connettore(i).NumeroDaCuiDeriva
            tmpFerramenta.geometriaConnessioni.connettore(el).ForzaDaM = nuovoGruppo.connettore(i).ForzaDaM
            tmpFerramenta.geometriaConnessioni.connettore(el).angFibM = nuovoGruppo.connettore(i).angFibM
        Next


        ' Re-analysing the full group refreshes Koriz, distDaG and the other geometry without
        ' touching the copied moment forces. Max_dist therefore reports distances from the full
        ' group's centroid, while the moment shares came from the sub-group's.
        tmpFerramenta.geometriaConnessioni = definisceCaratteristicheInsiemeConnessione(tmpFerramenta.geometriaConnessioni, 200)

        Dim Max_F As Single = 0
        Dim Max_ang, Max_k, Max_dist, Max_el, Max_T, Max_N, Max_M As Single
        For i = 1 To tmpFerramenta.geometriaConnessioni.numero

            ' The resultant, Keff and maximum search below work the same way as in
            ' SommaSollecitazioneMomentoSuConnettoriEcompone.
            Dim Nris As Single = Math.Sqrt((tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaT) ^ 2 + (tmpFerramenta.geometriaConnessioni.connettore(i).forzaDaN) ^ 2)
            Dim angoloRispetto_orizzontale As Single = Math.Atan2(tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaT, tmpFerramenta.geometriaConnessioni.connettore(i).forzaDaN)

            tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante = composizione_forze(Nris, angoloRispetto_orizzontale, tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaM, tmpFerramenta.geometriaConnessioni.connettore(i).angFibM).Risultante
            tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante = composizione_forze(Nris, angoloRispetto_orizzontale, tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaM, tmpFerramenta.geometriaConnessioni.connettore(i).angFibM).angoloCONfibre

            tmpFerramenta.geometriaConnessioni.connettore(i).Keff = tmpFerramenta.geometriaConnessioni.connettore(i).Koriz * Math.Cos(tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante) ^ 2 + Math.Sin(tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante) ^ 2

            If fase_debug Then
                Debug.Print(i)
                Debug.Print(tmpFerramenta.geometriaConnessioni.connettore(i).angFibM * 180 / Math.PI)
                Debug.Print(angoloRispetto_orizzontale * 180 / Math.PI)
                Debug.Print(tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante * 180 / Math.PI)
                Debug.Print(tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante)
            End If

            If Max_F < tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante Then
                Max_el = i
                Max_M = tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaM
                Max_T = tmpFerramenta.geometriaConnessioni.connettore(i).ForzaDaT
                Max_N = tmpFerramenta.geometriaConnessioni.connettore(i).forzaDaN
                Max_F = tmpFerramenta.geometriaConnessioni.connettore(i).ForzaRisultante
                Max_ang = tmpFerramenta.geometriaConnessioni.connettore(i).angRisultante
                Max_k = tmpFerramenta.geometriaConnessioni.connettore(i).Keff
                Max_dist = tmpFerramenta.geometriaConnessioni.connettore(i).distDaG
            End If
        Next

        tmpFerramenta.geometriaConnessioni.Max_M = Max_M
        tmpFerramenta.geometriaConnessioni.Max_T = Max_T
        tmpFerramenta.geometriaConnessioni.Max_N = Max_N
        tmpFerramenta.geometriaConnessioni.Max_F = Max_F
        tmpFerramenta.geometriaConnessioni.Max_ang = Max_ang
        tmpFerramenta.geometriaConnessioni.Max_k = Max_k
        tmpFerramenta.geometriaConnessioni.Max_el = Max_el
        tmpFerramenta.geometriaConnessioni.Max_dist = Max_dist

        Return tmpFerramenta
    End Function

#End Region

End Module
