''' <summary>
''' Disegno 2D in una PictureBox delle entità lette da un DXF (lati degli angolari): polilinee,
''' linee, cerchi (anche pieni) e scritte. Gli array partono da 1, il layer è l'indice dato da
''' UtilitaDisegno.controllaLayer.
''' </summary>
Public Class Disegna

    ''' <summary>
    ''' A closed outline. It is drawn only from x and y, so z is stored but never read by
    ''' disegnaEstensione.
    ''' </summary>
    Public Structure polilinea
        Dim lati As Short
        Dim layer As Short
        Dim z As Single
        ''' <summary>
        ''' Vertici 1..lati; lo 0 ripete l'ultimo per chiudere il contorno.
        ''' </summary>
        Dim ini() As Dxflib.dxfRead.punto
    End Structure
    Public Structure linea
        Dim ini As Dxflib.dxfRead.punto
        Dim fin As Dxflib.dxfRead.punto
        Dim layer As Short
    End Structure
    ''' <summary>
    ''' When fill is set, fillcolor is painted first and the layer pen's outline is drawn over it.
    ''' </summary>
    Public Structure cerchio
        Dim Raggio As Single
        Dim layer As Short
        Dim cen As Dxflib.dxfRead.punto
        Dim fill As Boolean
        Dim fillcolor As Brush
    End Structure
    Public Structure stringa
        Dim valore As String
        Dim color As Brush
        Dim layer As Short
        ''' <summary>
        ''' Gradi, antiorario.
        ''' </summary>
        Dim angolo As Single
        Dim carattere As Font
        Dim ins As Dxflib.dxfRead.punto
    End Structure
    ''' <summary>
    ''' Each count is the last index used in its 1-based array, so every array needs count+1
    ''' elements. The loops never read index 0, except a polyline's ini(0).
    ''' </summary>
    Public Structure entitàDisegno
        Dim npolilinee As Short
        Dim Polilinee() As polilinea
        Dim nlinee As Short
        Dim linee() As linea
        Dim ncerchi As Short
        Dim Cerchi() As cerchio
        Dim nstringhe As Short
        Dim Stringhe() As stringa
    End Structure

    Private pbx As PictureBox
    ''' <summary>
    ''' The entities are kept here so disegnaEstensione can be called again later, for example with
    ''' layer pens.
    ''' </summary>
    Private db As entitàDisegno

    Public Sub New(ByVal pbx_ As PictureBox)
        pbx = pbx_
    End Sub

    ''' <summary>
    ''' Memorizza le entità e le disegna nella PictureBox, scritte comprese.
    ''' </summary>
    Public Sub caricaDatabase(ByVal e As entitàDisegno)
        db = e
        ' Nothing for the pens draws every layer in black.
        pbx.Image = disegnaEstensione(Nothing, True)
    End Sub

    ''' <summary>
    ''' Immagine grande quanto la PictureBox con il disegno intero centrato (zoom estensione);
    ''' penne(layer) dà il colore del layer, nero se manca.
    ''' </summary>
    Public Function disegnaEstensione(ByVal penne() As Pen, ByVal conTesti As Boolean) As Image
        ' A minimum of 100 px keeps the bitmap valid and the scale positive even when the
        ' PictureBox is collapsed.
        Dim w As Integer = Math.Max(pbx.ClientSize.Width, 100), h As Integer = Math.Max(pbx.ClientSize.Height, 100)
        ' The bounding box starts inverted. estendi widens it, and a circle adds its radius on
        ' every side.
        Dim xmin As Single = Single.MaxValue, ymin As Single = Single.MaxValue, xmax As Single = Single.MinValue, ymax As Single = Single.MinValue
        Dim estendi = Sub(x As Single, y As Single, r As Single)
                          xmin = Math.Min(xmin, x - r) : xmax = Math.Max(xmax, x + r)
                          ymin = Math.Min(ymin, y - r) : ymax = Math.Max(ymax, y + r)
                      End Sub
        For i As Integer = 1 To db.npolilinee
            For j As Integer = 1 To db.Polilinee(i).lati
                estendi(db.Polilinee(i).ini(j).x, db.Polilinee(i).ini(j).y, 0)
            Next
        Next
        For i As Integer = 1 To db.nlinee
            estendi(db.linee(i).ini.x, db.linee(i).ini.y, 0)
            estendi(db.linee(i).fin.x, db.linee(i).fin.y, 0)
        Next
        For i As Integer = 1 To db.ncerchi
            estendi(db.Cerchi(i).cen.x, db.Cerchi(i).cen.y, db.Cerchi(i).Raggio)
        Next
        Dim bmp As New Bitmap(w, h)
        ' If no entity widened the box, the blank bitmap is returned without the white background.
        ' Strings alone never widen it.
        If xmax < xmin Then Return bmp
        Dim margine As Single = 10
        ' The fit uses the tighter axis. For example, w=300, h=200 and an extent of 100×50 give
        ' min(280/100, 180/50) = 2.8. Then x0 = (300−280)/2 = 10 and y0 = (200−140)/2 = 30. The
        ' 0.001 floor avoids dividing by zero for a single point or an axis-aligned line.
        Dim scala As Single = Math.Min((w - 2 * margine) / Math.Max(xmax - xmin, 0.001F), (h - 2 * margine) / Math.Max(ymax - ymin, 0.001F))
        Dim x0 As Single = (w - (xmax - xmin) * scala) / 2, y0 As Single = (h - (ymax - ymin) * scala) / 2
        ' asse y del disegno verso l'alto, quello dell'immagine verso il basso
        Dim P = Function(x As Single, y As Single) New PointF(x0 + (x - xmin) * scala, h - y0 - (y - ymin) * scala)
        ' Falls back to black when pens are missing, the layer index is outside the array, or that
        ' pen is Nothing.
        Dim penna = Function(layer As Short) If(penne IsNot Nothing AndAlso layer >= 0 AndAlso layer <= penne.GetUpperBound(0) AndAlso penne(layer) IsNot Nothing, penne(layer), Pens.Black)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For i As Integer = 1 To db.npolilinee
                With db.Polilinee(i)
                    For j As Integer = 1 To .lati
                        ' Segment j joins vertex j−1 to j, so ini(0) supplies the closing side.
                        ' With lati=4 the sides drawn are 0-1, 1-2, 2-3 and 3-4.
                        g.DrawLine(penna(.layer), P(.ini(j - 1).x, .ini(j - 1).y), P(.ini(j).x, .ini(j).y))
                    Next
                End With
            Next
            For i As Integer = 1 To db.nlinee
                With db.linee(i)
                    g.DrawLine(penna(.layer), P(.ini.x, .ini.y), P(.fin.x, .fin.y))
                End With
            Next
            For i As Integer = 1 To db.ncerchi
                With db.Cerchi(i)
                    ' The ellipse's top-left corner is (x−R, y+R) in drawing units, because y is
                    ' flipped. Its size is 2R·scala on both axes.
                    Dim c As PointF = P(.cen.x - .Raggio, .cen.y + .Raggio)
                    If .fill Then g.FillEllipse(.fillcolor, c.X, c.Y, 2 * .Raggio * scala, 2 * .Raggio * scala)
                    g.DrawEllipse(penna(.layer), c.X, c.Y, 2 * .Raggio * scala, 2 * .Raggio * scala)
                End With
            Next
            If conTesti Then
                For i As Integer = 1 To db.nstringhe
                    With db.Stringhe(i)
                        Dim c As PointF = P(.ins.x, .ins.y)
                        ' The text is moved to its insertion point and rotated by −angolo, since
                        ' with y pointing down a positive rotation turns clockwise. The font size
                        ' is not scaled with the drawing.
                        g.TranslateTransform(c.X, c.Y)
                        g.RotateTransform(-.angolo)
                        g.DrawString(.valore, .carattere, .color, 0, 0)
                        ' The transform is reset so the next string starts again from the
                        ' untransformed image.
                        g.ResetTransform()
                    End With
                Next
            End If
        End Using
        Return bmp
    End Function

End Class
