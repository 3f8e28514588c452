' Plain stand-in for the devDept Eyeshot control (commercial 3D CAD renderer) that can't be had
' here: the viewport control and its collections. It keeps the scene (entities, layers, blocks,
' labels), looks at it through a simple orthographic camera (SetView, ZoomFit, ScreenToWorld,
' WorldToScreen), draws the edges as a wireframe, picks the nearest entity in SelectByPick mode
' and copies its picture to the clipboard. Shading, OpenGL, the toolbar and reading DWG files are
' not there.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Namespace devDept.Eyeshot

    Public Enum actionType
        None
        SelectByPick
    End Enum

    Public Enum displayType
        Wireframe
        Shaded
    End Enum

    Public Enum shadowType
        None
    End Enum

    Public Enum viewType
        Trimetric
        Dimetric
        Left
    End Enum

    Public Class Layer
        Public Property Name As String
        Public Property Color As Color

        Public Sub New(ByVal nome As String)
            Name = nome
        End Sub
    End Class

    ' Add keeps the layer index already set on the entity; Add(e, indice) sets it.
    Public Class EntityList
        Inherits List(Of Entity)

        Public Overloads Sub Add(ByVal e As Entity, ByVal indiceLayer As Integer)
            e.LayerIndex = indiceLayer
            Add(e)
        End Sub
    End Class

    ' Each Add returns the index of the new layer.
    Public Class LayerList
        Inherits List(Of Layer)

        Public Shadows Function Add(ByVal l As Layer) As Integer
            MyBase.Add(l)
            Return Count - 1
        End Function

        Public Shadows Function Add(ByVal nome As String) As Integer
            Return Add(New Layer(nome))
        End Function

        Public Shadows Function Add(ByVal nome As String, ByVal colore As Color) As Integer
            Return Add(New Layer(nome) With {.Color = colore})
        End Function

        Public Overloads Sub Clear(ByVal predefinito As Layer)
            Clear()
        End Sub
    End Class

    ' Names are matched ignoring case, and adding a name again replaces its block.
    Public Class BlockDictionary
        Inherits Dictionary(Of String, Block)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Public Shadows Sub Add(ByVal nome As String, ByVal blocco As Block)
            Me(nome) = blocco
        End Sub
    End Class

    Public Class Block
        Public ReadOnly Property Entities As New EntityList
    End Class

    Public Class DrawSceneParams
    End Class

    Public Class ShadedSettings
        Public Property ShadowMode As shadowType
    End Class

    Public Class ViewportLayout
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Property Entities As New EntityList
        Public ReadOnly Property Layers As New LayerList
        Public ReadOnly Property Blocks As New BlockDictionary
        Public ReadOnly Property Labels As New List(Of Global.devDept.Eyeshot.Labels.Label)
        Public ReadOnly Property Viewports As New List(Of Viewport)
        Public ReadOnly Property Shaded As New ShadedSettings
        Public ReadOnly Property OriginSymbol As New OriginSymbol
        Public ReadOnly Property Grid As New Grid
        Public ReadOnly Property ToolBar As New ToolBar
        Public Property DisplayMode As displayType
        Public Property ActionMode As actionType
        Public Property AnimateCamera As Boolean
        Public Property SelectionColor As Color = Color.Red

        Public Event SelectionChanged As EventHandler

        ' The camera: the world point at the centre of the control, the pixels per unit, and the
        ' world directions of the screen's right, of its up and of the line of sight.
        Private centro As Point3D = Point3D.Origin
        Private scala As Double = 1
        Private destra, alto, vista As Vector3D

        Public Sub New()
            BackColor = Color.White
            SetView(viewType.Trimetric)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' There is no licence to check here.
        Public Sub Unlock(ByVal chiave As String)
        End Sub

        Public Sub InitializeViewports()
        End Sub

        Public Sub Clear()
            Entities.Clear()
            Blocks.Clear()
            Layers.Clear()
            Labels.Clear()
        End Sub

        ' Left faces the ZX plane (X to the right, Z up), the plane the connector editor works in.
        Public Sub SetView(ByVal tipo As viewType)
            Select Case tipo
                Case viewType.Left
                    Orienta(New Vector3D(0, 1, 0))
                Case viewType.Dimetric
                    Orienta(New Vector3D(1, 1, -0.8))
                Case Else
                    Orienta(New Vector3D(1, 2, -1.4))
            End Select
            Invalidate()
        End Sub

        Public Sub SetView(ByVal tipo As viewType, ByVal adatta As Boolean, ByVal anima As Boolean)
            SetView(tipo)
            If adatta Then ZoomFit()
        End Sub

        ' Screen up is world Z as seen along the line of sight.
        Private Sub Orienta(ByVal direzione As Vector3D)
            vista = direzione.Unitario
            alto = New Vector3D(-vista.Z * vista.X, -vista.Z * vista.Y, 1 - vista.Z * vista.Z).Unitario
            destra = Vector3D.Prodotto(vista, alto)
        End Sub

        ' Centres the scene and scales it to fill 90% of the control.
        Public Sub ZoomFit()
            Dim punti = Spigoli().SelectMany(Function(s) {s.A, s.B}).ToList
            If punti.Count = 0 Then Return
            Dim u = punti.Select(Function(p) destra.Scalare(p.X, p.Y, p.Z)).ToList
            Dim v = punti.Select(Function(p) alto.Scalare(p.X, p.Y, p.Z)).ToList
            Dim w = punti.Select(Function(p) vista.Scalare(p.X, p.Y, p.Z)).ToList
            Dim cu = (u.Max + u.Min) / 2, cv = (v.Max + v.Min) / 2, cw = (w.Max + w.Min) / 2
            centro = New Point3D(destra.X * cu + alto.X * cv + vista.X * cw, destra.Y * cu + alto.Y * cv + vista.Y * cw, destra.Z * cu + alto.Z * cv + vista.Z * cw)
            scala = 0.9 * Math.Min(Width / Math.Max(u.Max - u.Min, 1), Height / Math.Max(v.Max - v.Min, 1))
            Invalidate()
        End Sub

        ' Screen coordinates with Y up from the bottom edge, as OpenGL counts them; Z is the depth
        ' along the line of sight.
        Public Function WorldToScreen(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Point3D
            x -= centro.X
            y -= centro.Y
            z -= centro.Z
            Return New Point3D(Width / 2 + destra.Scalare(x, y, z) * scala, Height / 2 + alto.Scalare(x, y, z) * scala, vista.Scalare(x, y, z))
        End Function

        ' Where the line of sight through the mouse point (Y down) meets the plane. A line of sight
        ' parallel to the plane meets it nowhere: False and Nothing.
        Public Function ScreenToWorld(ByVal punto As Point, ByVal piano As Plane, ByRef risultato As Point3D) As Boolean
            Dim u As Double = (punto.X - Width / 2) / scala, v As Double = (Height / 2 - punto.Y) / scala
            Dim o As New Point3D(centro.X + destra.X * u + alto.X * v, centro.Y + destra.Y * u + alto.Y * v, centro.Z + destra.Z * u + alto.Z * v)
            Dim n As Vector3D = piano.Normal
            Dim den As Double = n.Scalare(vista.X, vista.Y, vista.Z)
            If Math.Abs(den) < 0.000000001 Then
                risultato = Nothing
                Return False
            End If
            Dim t As Double = n.Scalare(piano.Origin.X - o.X, piano.Origin.Y - o.Y, piano.Origin.Z - o.Z) / den
            risultato = New Point3D(o.X + vista.X * t, o.Y + vista.Y * t, o.Z + vista.Z * t)
            Return True
        End Function

        Private Structure Spigolo
            Public A, B As Point3D
            Public Selezionato As Boolean
        End Structure

        ' The edges of the scene in world coordinates: a solid's edges, a line or dimension from
        ' its first to its second point, a quad or contour all round, a block reference the
        ' entities of its block.
        Private Function Spigoli() As List(Of Spigolo)
            Dim l As New List(Of Spigolo)
            For Each e In Entities
                AggiungiSpigoli(e, Function(p) p, e.Selected, l)
            Next
            Return l
        End Function

        Private Sub AggiungiSpigoli(ByVal e As Entity, ByVal posto As Func(Of Point3D, Point3D), ByVal selezionato As Boolean, ByVal l As List(Of Spigolo))
            Dim v As Point3D() = e.Vertices
            If TypeOf e Is Solid Then
                For Each s In CType(e, Solid).Edges
                    l.Add(New Spigolo With {.A = posto(v(s(0))), .B = posto(v(s(1))), .Selezionato = selezionato})
                Next
            ElseIf TypeOf e Is BlockReference Then
                Dim r As BlockReference = CType(e, BlockReference), b As Block = Nothing
                If Blocks.TryGetValue(r.BlockName, b) AndAlso b IsNot Nothing Then
                    For Each be In b.Entities
                        AggiungiSpigoli(be, Function(p) posto(r.Posiziona(p)), selezionato, l)
                    Next
                End If
            Else
                Dim lati As Integer = If(TypeOf e Is Quad OrElse TypeOf e Is CompositeCurve, v.Length, 1)
                For i = 0 To lati - 1
                    l.Add(New Spigolo With {.A = posto(v(i)), .B = posto(v((i + 1) Mod v.Length)), .Selezionato = selezionato})
                Next
            End If
        End Sub

        Private Sub Disegna(ByVal g As Graphics)
            Using normale As New Pen(Color.DimGray), evidenziato As New Pen(SelectionColor)
                For Each s In Spigoli()
                    Dim a As Point3D = WorldToScreen(s.A.X, s.A.Y, s.A.Z), b As Point3D = WorldToScreen(s.B.X, s.B.Y, s.B.Z)
                    g.DrawLine(If(s.Selezionato, evidenziato, normale), CSng(a.X), CSng(Height - a.Y), CSng(b.X), CSng(Height - b.Y))
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Disegna(e.Graphics)
            DrawOverlay(New DrawSceneParams)
        End Sub

        ' Drawn over the scene at every repaint.
        Protected Overridable Sub DrawOverlay(ByVal parametri As DrawSceneParams)
        End Sub

        ' OpenGL buffer handling and text drawing of the real control; nothing is drawn here.
        Public Sub PaintBackBuffer()
        End Sub

        Public Sub SwapBuffers()
        End Sub

        Public Sub DrawText(ByVal x As Integer, ByVal y As Integer, ByVal testo As String, ByVal font As Font, ByVal colore As Color, ByVal allineamento As ContentAlignment)
        End Sub

        ' In SelectByPick mode a click selects the entity with a point nearest the pointer, within
        ' 10 pixels, deselects the others and raises SelectionChanged. The MouseClick handlers run
        ' first.
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If ActionMode <> actionType.SelectByPick Then Return
            Dim scelta As Entity = Nothing, minimo As Double = 10
            For Each ent In Entities
                For Each p In ent.Punti()
                    Dim s As Point3D = WorldToScreen(p.X, p.Y, p.Z)
                    Dim d As Double = Math.Sqrt((s.X - e.X) ^ 2 + (Height - s.Y - e.Y) ^ 2)
                    If d <= minimo Then
                        minimo = d
                        scelta = ent
                    End If
                Next
            Next
            If scelta Is Nothing Then Return
            For Each ent In Entities
                ent.Selected = ent Is scelta
            Next
            Invalidate()
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        ' Puts a Bitmap of the control's size, with the wireframe, on the clipboard. It goes
        ' through a DataObject set by type: under Mono an image set otherwise does not come back
        ' as a Bitmap.
        Public Sub CopyToClipboardRaster()
            Dim bmp As New Bitmap(Width, Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(BackColor)
                Disegna(g)
            End Using
            Dim dati As New DataObject()
            dati.SetData(GetType(Bitmap), bmp)
            Clipboard.SetDataObject(dati)
        End Sub
    End Class

    Public Class ViewportLayoutEx
        Inherits ViewportLayout

        ' Reads a DWG file in the real control; it can't be read here, so the viewport stays as
        ' it is.
        Public Sub StartWork(ByVal lavoro As Translators.ReadAutodesk)
        End Sub
    End Class

End Namespace

Namespace devDept.Eyeshot.Translators

    Public Class ReadAutodesk
        Public Sub New(ByVal nomeFile As String)
        End Sub
    End Class

End Namespace

Namespace devDept.Eyeshot.OpenGL

    ' The OpenGL calls MyViewportLayout makes; nothing is drawn.
    Public Class gl
        Public Const GL_LINES As Integer = &H1
        Public Const GL_DEPTH_TEST As Integer = &HB71
        Public Const GL_COLOR_LOGIC_OP As Integer = &HBF2
        Public Const GL_XOR As Integer = &H1506

        Public Shared Sub LineWidth(ByVal larghezza As Single)
        End Sub

        Public Shared Sub Enable(ByVal cap As Integer)
        End Sub

        Public Shared Sub Disable(ByVal cap As Integer)
        End Sub

        Public Shared Sub LogicOp(ByVal op As Integer)
        End Sub

        Public Shared Sub Color3ub(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
        End Sub

        Public Shared Sub Begin(ByVal modo As Integer)
        End Sub

        Public Shared Sub [End]()
        End Sub
    End Class

End Namespace
