' Supports interactive editing of the connector layout on a beam joint in a Grafica_collegamenti
' form. It draws and removes a snap marker in an Eyeshot viewport, hit-tests clicked points
' against a point grid or against connector positions, and validates typed coordinates. It also
' refills the form's three list views and labels. An edited value flows from controllaEaggiorna
' into connettori, then through scriveListaConnettori, which recomputes rows, columns, centroid
' and Jp before rewriting the lists, then into A_DisegnaTraveGiuntoConfiguraConnessioni for the
' redraw. Module-level state ties the calls together: snapEntity and indexSnap pair a draw with
' its later cancel, casellaSel picks the connector an edit targets, and current2D with
' offsetConnettore drive ProductGT10.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Graphics
Imports Ixvalio.Dichiarazioni

Module Grafica_collegamenti__modulo_
    ''' <summary>
    ''' Zero-based position of the selected list row; callers add 1 to reach the one-based
    ''' connettore array, so row 0 edits connettore(1).
    ''' </summary>
    Public casellaSel As Int16 'casella usata per identificare il punto di connettore
    Public Enum casella
        casellaX = 1
        casellaY = 2
        none = 0
    End Enum
    Private mouseLocation As Point 'serve per leggere la posizione del mouse in 2d
    Public snapEntity As Entity
    Private p1 As Point3D = Point3D.Origin
    Private p2 As Point3D = Point3D.Origin
    Private p3 As Point3D = Point3D.Origin
    Public Enum tipiAzioneSnap
        disegnaSnap
        cancellaSnap
    End Enum
    Public Enum tiporiconoscimento
        nulla
        connettore
        griglia
        connettoreEgriglia
    End Enum
    Public riconosciutoAlPassaggio As tiporiconoscimento
    ''' <summary>
    ''' serve nella gestione dei snap per capire cosa rappresenta lo snap in alcune funzioni
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum tipiAzioneGraph
        none
        inserisci
        cancella
    End Enum
    Public azioneGraph As tipiAzioneGraph
    ''' <summary>
    ''' determina funzione su vista snap
    ''' </summary>
    ''' <remarks></remarks>
    Public indexSnap As Int16 = -1
    Public attivaAzione As Boolean = False
    Public entitàSelezionata As Entity
    Public puntoMove As Point2D
    Public offsetPoint As Single = 20
    ''' <summary>
    ''' Hit tolerance used by ProductGT10, halved on each axis, so the default 20 accepts points
    ''' within 10 units.
    ''' </summary>
    Public offsetConnettore As Single = 20
    ''' <summary>
    ''' Draws or removes the single snap marker in the X-Z plane (Y = 0), the same plane findIndex
    ''' maps its results into.
    ''' </summary>
    Public Sub DisplaySnappedVertex(VP As ViewportLayout, punto As Point3D, azione As tipiAzioneSnap)
        'funzione per disegnare punti snap
        Select Case azione
            Case tipiAzioneSnap.disegnaSnap
                ' Half-diagonal of the diamond: a snap at (100, 0, 50) gets corners (100,0,65),
                ' (115,0,50), (100,0,35) and (85,0,50).
                Dim lato As Int16 = 15
                Dim punto1 As New Point3D(punto.X, 0, punto.Z + lato)
                Dim punto2 As New Point3D(punto.X + lato, 0, punto.Z)
                Dim punto3 As New Point3D(punto.X, 0, punto.Z - lato)
                Dim punto4 As New Point3D(punto.X - lato, 0, punto.Z)
                Dim snapPoint As New Quad(punto1, punto2, punto3, punto4)
                snapPoint.ColorMethod = colorMethodType.byEntity
                snapPoint.Color = Color.Black
                VP.Entities.Add(snapPoint)
                ' The marker was just appended, so it is the last entity; snapEntity keeps the
                ' reference that cancellaSnap later removes.
                indexSnap = VP.Entities.Count - 1
                snapEntity = VP.Entities(indexSnap)
                VP.Invalidate()
            ' Relies on a preceding disegnaSnap having set snapEntity; the index is reset before
            ' removal so -1 again means "no marker".
            Case tipiAzioneSnap.cancellaSnap
                indexSnap = -1
                VP.Entities.Remove(snapEntity)
                VP.Invalidate()
        End Select
    End Sub
    ''' <summary>
    ''' Applies one typed coordinate to the selected connector and returns True; on rejection it
    ''' shows an error and returns False. The result is untyped, so callers receive a boxed Boolean,
    ''' and connettori is ByRef so the caller sees the updated layout.
    ''' </summary>
    Public Function controllaEaggiorna(scheda As Grafica_collegamenti, testo As String, var As Grafica_collegamenti__modulo_.casella, ByRef connettori As Dichiarazioni.GeomConnessioni)
        'funzione per controllare una variazione di geometria di posizionamento nodi connettori
        Dim modifica As Single = TxtToSng(testo)
        'modifico il tutto senza riferimento
        Select Case var
            ' X is measured from the same reference face for every connector, so only zero or
            ' negative values are accepted.
            Case casella.casellaX
                'in questo caso le caselle di di posizionamento piastre sono relative al filo inferiore della trave in grafico e si leggono tutte dalla stessa faccia
                If modifica > 0 Then
                    'indica che il nuovo disegno dovrà essere minore che il riferimento e cioè non cambia!
                    MessageBox.Show("Posizione connettore non valida", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Rewrites the lists from the unchanged connettori, so the rejected text is
                    ' replaced by the stored value.
                    connettori = scriveListaConnettori(scheda, connettori)
                    Return False
                Else
                    connettori.connettore(casellaSel + 1).xy.x = modifica
                End If
            Case casella.casellaY
                ' Y is measured from the beam axis and must lie within half the beam height: with
                ' Htrave 200, values from -100 to 100 pass.
                If modifica > buffer.Htrave / 2 Or modifica < -buffer.Htrave / 2 Then
                    'indica che la nuova locazione è fuori dall'altezza della trave
                    MessageBox.Show("Posizione connettore non valida", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    connettori = scriveListaConnettori(scheda, connettori)
                    Return False
                End If
                connettori.connettore(casellaSel + 1).xy.y = modifica
        End Select
        ' Refreshing the lists also recomputes the group characteristics, and this must happen
        ' before the redraw uses connettori.
        connettori = scriveListaConnettori(scheda, connettori)
        A_DisegnaTraveGiuntoConfiguraConnessioni(scheda.VP, GIUNTOglobale, connettori, scheda.chk_griglia.Checked, scheda.num_X.Value, scheda.num_y.Value, scheda.bord_X.Value, scheda.bord_Y.Value, True, True)
        Return True
    End Function
    Public Sub deselezionaTutti(connettori As GeomConnessioni)
        Dim i As Int16
        ' Connectors are stored one-based, from 1 through numero.
        For i = 1 To connettori.numero
            connettori.connettore(i).selezionato = False
        Next
    End Sub
    ''' <summary>
    ''' grafica connessioni con possibile rotazione in X
    ''' </summary>
    ''' <param name="scheda"></param>
    ''' <param name="connettori"></param>
    ''' <param name="pb"></param>
    ''' <param name="width"></param>
    ''' <param name="height"></param>
    ''' <param name="zoom"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function graficaConnessioni(scheda As Ixvalio.Grafica_collegamenti, connettori As Ixvalio.Dichiarazioni.GeomConnessioni, pb As System.Drawing.Graphics, width!, height!, zoom!) As System.Drawing.Graphics
        'disegno sul pannello
        With scheda
            ' Jp is shown divided by 100, the same scaling scriveListaConnettori uses, so both
            ' label updates match.
            .lbl_JP.Text = connettori.Jp.JP * 0.01F 'in grafica divido per 100
            .lbl_Gx.Text = connettori.G.x
            .lbl_Gy.Text = connettori.G.Y
            ' Drawing is delegated to graficaConnessioniGlobali with the form's grid settings and
            ' the shared buffer; its Graphics is returned unchanged.
            Return graficaConnessioniGlobali(pb, width, height, zoom, buffer, .chk_griglia.Checked, .num_X.Value, .num_y.Value, .bord_X.Value, .bord_Y.Value, connettori)
        End With
    End Function
    ''' <summary>
    ''' Aggiunge alla lista una riga di quattro celle, ciascuna con i suoi colori di sfondo (bc) e
    ''' di testo (fc); grassetto mette il carattere in grassetto.
    ''' </summary>
    Public Sub scrive_item(ByVal lsv As System.Windows.Forms.ListView, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal s4 As String,
                           ByVal colori As Ixvalio.ModCalc.struttura_colori, ByVal carattere As Font, ByVal grassetto As Boolean)
        Dim item As System.Windows.Forms.ListViewItem = lsv.Items.Add(s1)
        ' Without this the item's own style would override the per-cell colours and fonts set
        ' below.
        item.UseItemStyleForSubItems = False
        item.SubItems.AddRange({s2, s3, s4})
        Dim bc() As Color = {colori.bc1, colori.bc2, colori.bc3, colori.bc4}, fc() As Color = {colori.fc1, colori.fc2, colori.fc3, colori.fc4}
        For i As Integer = 0 To 3
            ' SubItems(0) is the item itself, so index i pairs bc(i) and fc(i) with s1 through s4
            ' in order.
            item.SubItems(i).BackColor = bc(i)
            item.SubItems(i).ForeColor = fc(i)
            item.SubItems(i).Font = If(grassetto, New Font(carattere, FontStyle.Bold), carattere)
        Next
    End Sub
    ''' <summary>
    ''' Adds a row whose first string is the item text and whose remaining strings become subitems;
    ''' rosso colours the whole row red.
    ''' </summary>
    Public Sub scrive_item_multi(ByVal lsv As System.Windows.Forms.ListView, ByVal s_f() As String, ByVal rosso As Boolean)
        Dim i As Short, n As Short
        Dim k As Short
        Dim item As System.Windows.Forms.ListViewItem
        ' Index 0 of this array stays empty because the first string is written as the item
        ' itself.
        Dim subitem(s_f.Length - 1) As System.Windows.Forms.ListViewItem.ListViewSubItem
        k = s_f.Length - 1 'numero di subitem da scrivere
        With lsv
            n = .Items.Count
            item = .Items.Add(s_f(0))
            If rosso = True Then
                item.ForeColor = Color.Red
            Else
                item.ForeColor = Color.Black
            End If
            For i = 1 To k
                subitem(i) = item.SubItems.Add(s_f(i))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the per-connector, per-row and per-column lists and the centroid and Jp labels, and
    ''' returns connettori with its group characteristics recomputed. On any exception it shows a
    ''' message and returns connettori as far as it got.
    ''' </summary>
    Public Function scriveListaConnettori(scheda As Grafica_collegamenti, connettori As Ixvalio.Dichiarazioni.GeomConnessioni) As GeomConnessioni
        'procedura che riempie le varie liste delle connessioni divise per filo, colonna e riassunto
        Try
            Dim BASE As Boolean = True
            With scheda
                Dim ft1 As New Font("Arial", 9, FontStyle.Regular)
                With .ListView1
                    .Clear() : .View = View.Details
                    .GridLines = True
                    .Columns.Add("N.", 30, HorizontalAlignment.Left)
                    .Columns.Add("X da testa", 80, HorizontalAlignment.Left)
                    .Columns.Add("Y da asse", 80, HorizontalAlignment.Right)
                    'definisce colore di background prova sicurezza
                    .Columns.Add("", 1, HorizontalAlignment.Left)
                End With
                Dim coloriVerifica As Ixvalio.ModCalc.struttura_colori
                coloriVerifica.bc1 = Color.White : coloriVerifica.bc2 = Color.White : coloriVerifica.bc3 = Color.White : coloriVerifica.bc4 = Color.White
                coloriVerifica.fc1 = Color.Black : coloriVerifica.fc2 = Color.Black : coloriVerifica.fc3 = Color.Black : coloriVerifica.fc4 = Color.Black
                Dim x As Boolean
                For i = 1 To connettori.numero
                    x = connettori.connettore(i).selezionato
                    Select Case x
                        ' BASE is True, so this branch matches selected connectors and highlights
                        ' only their number cell.
                        Case BASE
                            coloriVerifica.bc1 = Color.YellowGreen : coloriVerifica.bc2 = Color.White : coloriVerifica.bc3 = Color.White : coloriVerifica.bc4 = Color.White
                            coloriVerifica.fc1 = Color.Black : coloriVerifica.fc2 = Color.Black : coloriVerifica.fc3 = Color.Black : coloriVerifica.fc4 = Color.Black
                        Case Else
                            coloriVerifica.bc1 = Color.White : coloriVerifica.bc2 = Color.White : coloriVerifica.bc3 = Color.White : coloriVerifica.bc4 = Color.White
                            coloriVerifica.fc1 = Color.Black : coloriVerifica.fc2 = Color.Black : coloriVerifica.fc3 = Color.Black : coloriVerifica.fc4 = Color.Black
                    End Select
                    Call scrive_item(.ListView1, i.ToString, Format(connettori.connettore(i).xy.x, "0") & " mm", Format(connettori.connettore(i).xy.y, "0") & " mm", "", coloriVerifica, ft1, False)
                Next
                ' Must run before ListView2 and ListView3 are built, because nFile, nColonne and
                ' the row and column contents they read come from here.
                connettori = definisceCaratteristicheInsiemeConnessione(connettori, buffer.Htrave)
                With .ListView2
                    .Clear() : .View = View.Details
                    .GridLines = True
                    .Columns.Add("fila", 30, HorizontalAlignment.Left)
                    .Columns.Add("elem.", 40, HorizontalAlignment.Left)
                    .Columns.Add("dx min", 70, HorizontalAlignment.Right)
                    .Columns.Add("dx max", 70, HorizontalAlignment.Left)
                    .Columns.Add("Neff", 50, HorizontalAlignment.Left)
                    ' One extra column per connector column, enough for the longest possible row.
                    For i = 1 To connettori.nColonne
                        .Columns.Add("conn", 50, HorizontalAlignment.Left)
                    Next
                End With
                Dim item() As String = Nothing
                ReDim item(4)
                For i = 1 To connettori.nFile
                    item(0) = i.ToString
                    item(1) = connettori.Fila(i).numeroElementiFila.ToString
                    item(2) = Format(connettori.Fila(i).dxMin, "0") & " mm"
                    item(3) = Format(connettori.Fila(i).dxMax, "0") & " mm"
                    item(4) = Format(connettori.Fila(i).neff, "0.00")
                    Dim j As Int32 = 4
                    For i2 = 1 To connettori.Fila(i).numeroElementiFila
                        j = j + 1
                        ' The array is resized to each row's own length; ReDim Preserve shrinks it
                        ' as well, so a row of 3 elements uses indexes 0 through 7 with no
                        ' leftovers from a longer previous row.
                        ReDim Preserve item(j)
                        item(j) = Format(connettori.Fila(i).Elemento(i2).numero, "")
                    Next
                    Call scrive_item_multi(scheda.ListView2, item, False)
                Next
                With .ListView3
                    .Clear() : .View = View.Details
                    .GridLines = True
                    .Columns.Add("Col.", 30, HorizontalAlignment.Left)
                    .Columns.Add("elem.", 40, HorizontalAlignment.Left)
                    .Columns.Add("dy min", 70, HorizontalAlignment.Right)
                    .Columns.Add("dy max", 70, HorizontalAlignment.Left)
                    .Columns.Add("conn", 50, HorizontalAlignment.Left)
                    ' Starts at 2 because one "conn" column is already added above, giving nFile
                    ' connector columns in total.
                    For i = 2 To connettori.nFile
                        .Columns.Add("conn", 50, HorizontalAlignment.Left)
                    Next
                End With
                ' Same per-row resizing as for ListView2, with four fixed cells before the element
                ' numbers.
                ReDim item(3)
                For i = 1 To connettori.nColonne
                    item(0) = i.ToString
                    item(1) = connettori.Colonna(i).numeroElementiCol.ToString
                    item(2) = Format(connettori.Colonna(i).dyMin, "0") & " mm"
                    item(3) = Format(connettori.Colonna(i).dyMax, "0") & " mm"
                    Dim j As Int32 = 3
                    For i2 = 1 To connettori.Colonna(i).numeroElementiCol
                        j = j + 1
                        ReDim Preserve item(j)
                        item(j) = Format(connettori.Colonna(i).Elemento(i2).numero, "")
                    Next
                    Call scrive_item_multi(scheda.ListView3, item, False)
                Next
                'scrive baricentro e jpieni sulla scheda
                With scheda
                    .lbl_JP.Text = connettori.Jp.JP * 0.01F
                    .lbl_Gx.Text = connettori.G.x
                    .lbl_Gy.Text = connettori.G.y
                End With
            End With
        Catch
            MessageBox.Show("Errore di definizione conettori")
        End Try
        Return connettori
    End Function
    Public current2D As Point
    ''' <summary>
    ''' Scans the grid row by row and returns the first point lying within offset on both axes, a
    ''' square test, as a Point3D with its Y moved into Z to match the X-Z drawing plane. It returns
    ''' Nothing when no point qualifies.
    ''' </summary>
    Public Function findIndex(punti As Point2D(,), punto As Point, offset As Single) As Point3D
        'punto.x e punto. y sono espressi in 2d "Virtuali" quindi zoomati! bisogna quindi dividerli per lo zoom e poi aggiungerci 
        'lo spostamento
        'funzione per riconoscere l'elemento nel secondo ritegno su cui si è cliccato
        Dim puntoF As Point3D = Nothing
        For i = 0 To punti.GetLength(0) - 1
            For i2 = 0 To punti.GetLength(1) - 1
                If Math.Abs(punti(i, i2).X - punto.X) < offset And Math.Abs(punti(i, i2).Y - punto.Y) < offset Then
                    puntoF = New Point3D(punti(i, i2).X, 0, punti(i, i2).Y)
                    Return puntoF
                End If
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' True when p lies within half of offsetConnettore of current2D on both axes: with current2D
    ''' (100, 50) and the default offset, (108, 45) passes and (111, 50) fails.
    ''' </summary>
    Public Function ProductGT10(p As Point2D) As Boolean
        'funzione che controlla se il layer entity selezionato è un foro!
        If Math.Abs(p.X - current2D.X) < offsetConnettore / 2 And Math.Abs(p.Y - current2D.Y) < offsetConnettore / 2 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public w As Single = 1
End Module
