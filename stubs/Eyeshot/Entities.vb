' Plain stand-in for the devDept Eyeshot control (commercial 3D CAD renderer) that can't be had
' here: the drawing entities. Each keeps its geometry in world coordinates (Vertices, and for a
' solid its Edges and, when round, its axis), Translate and Rotate move it, Clone copies it.
' There is no boolean modelling: Difference and CutBy leave the shape as it was.
Imports devDept.Geometry

Namespace devDept.Eyeshot.Entities

    Public Enum colorMethodType
        byLayer
        byEntity
    End Enum

    Public Enum dimElementPositionType
        Span
    End Enum

    Public Interface ICurve
    End Interface

    Public MustInherit Class Entity
        Public Property Color As System.Drawing.Color
        Public Property ColorMethod As colorMethodType
        Public Property EntityData As Object
        Public Property LayerIndex As Integer
        Public Property Selected As Boolean

        ''' <summary>The entity's points in world coordinates.</summary>
        Public Vertices As Point3D()

        ' The points that Translate and Rotate move.
        Friend Overridable Function Punti() As IEnumerable(Of Point3D)
            Return Vertices
        End Function

        Public Sub Translate(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
            For Each p In Punti()
                p.X += dx
                p.Y += dy
                p.Z += dz
            Next
        End Sub

        ' Angles are in radians, counterclockwise about the axis (right-hand rule).
        Public Sub Rotate(ByVal angolo As Double, ByVal asse As Vector3D)
            Rotate(angolo, asse, Point3D.Origin)
        End Sub

        Public Overridable Sub Rotate(ByVal angolo As Double, ByVal asse As Vector3D, ByVal centro As Point3D)
            For Each p In Punti()
                Dim r As Vector3D = Ruota(New Vector3D(centro, p), angolo, asse)
                p.X = centro.X + r.X
                p.Y = centro.Y + r.Y
                p.Z = centro.Z + r.Z
            Next
        End Sub

        ' Rodrigues' formula: v cos + (k x v) sin + k (k . v)(1 - cos), k the unit axis.
        Friend Shared Function Ruota(ByVal v As Vector3D, ByVal angolo As Double, ByVal asse As Vector3D) As Vector3D
            Dim k As Vector3D = asse.Unitario
            Dim c As Double = Math.Cos(angolo), s As Double = Math.Sin(angolo)
            Dim kv As Vector3D = Vector3D.Prodotto(k, v)
            Dim d As Double = k.Scalare(v.X, v.Y, v.Z) * (1 - c)
            Return New Vector3D(v.X * c + kv.X * s + k.X * d, v.Y * c + kv.Y * s + k.Y * d, v.Z * c + kv.Z * s + k.Z * d)
        End Function

        Friend Shared Function Copia(ByVal p As Point3D) As Point3D
            Return If(p Is Nothing, Nothing, New Point3D(p.X, p.Y, p.Z))
        End Function

        ' The copy has its own points, so moving it leaves the original in place.
        Public Overridable Function Clone() As Object
            Dim c As Entity = CType(MemberwiseClone(), Entity)
            c.Vertices = Array.ConvertAll(Vertices, AddressOf Copia)
            Return c
        End Function
    End Class

    Public Class Solid
        Inherits Entity

        ''' <summary>Edges as pairs of indices into Vertices.</summary>
        Public Edges As New List(Of Integer())
        ''' <summary>Cylinder and cone only (Nothing for other solids): the axis from the base
        ''' centre (radius Radius) to the top centre (radius TopRadius), Height long.</summary>
        Public AxisStart, AxisEnd As Point3D
        Public Radius, TopRadius, Height As Double

        Friend Overrides Function Punti() As IEnumerable(Of Point3D)
            If AxisStart Is Nothing Then Return Vertices
            Return Vertices.Concat({AxisStart, AxisEnd})
        End Function

        Public Overrides Function Clone() As Object
            Dim c As Solid = MyBase.Clone()
            c.Edges = New List(Of Integer())(Edges)
            c.AxisStart = Copia(AxisStart)
            c.AxisEnd = Copia(AxisEnd)
            Return c
        End Function

        ' A prism joining the base outline to the top outline point by point.
        Private Shared Function Prisma(ByVal base As List(Of Point3D), ByVal cima As List(Of Point3D)) As Solid
            Dim s As New Solid With {.Vertices = base.Concat(cima).ToArray}
            Dim n As Integer = base.Count
            For i = 0 To n - 1
                s.Edges.Add({i, (i + 1) Mod n})
                s.Edges.Add({n + i, n + (i + 1) Mod n})
                s.Edges.Add({i, n + i})
            Next
            Return s
        End Function

        ' Regular polygon of the given radius at height z, centred on the Z axis.
        Private Shared Function Cerchio(ByVal raggio As Double, ByVal z As Double, ByVal lati As Integer) As List(Of Point3D)
            Return Enumerable.Range(0, lati).Select(Function(i) New Point3D(raggio * Math.Cos(2 * Math.PI * i / lati), raggio * Math.Sin(2 * Math.PI * i / lati), z)).ToList
        End Function

        ' From the origin to (x, y, z).
        Public Shared Function CreateBox(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Solid
            Dim base As New List(Of Point3D) From {New Point3D(0, 0, 0), New Point3D(x, 0, 0), New Point3D(x, y, 0), New Point3D(0, y, 0)}
            Return Prisma(base, base.Select(Function(p) New Point3D(p.X, p.Y, z)).ToList)
        End Function

        ' Axis along Z from the origin; the side is drawn with the given number of faces.
        Public Shared Function CreateCylinder(ByVal raggio As Double, ByVal altezza As Double, Optional ByVal lati As Integer = 16) As Solid
            Return CreateCone(raggio, raggio, altezza, lati)
        End Function

        Public Shared Function CreateCone(ByVal raggioBase As Double, ByVal raggioCima As Double, ByVal altezza As Double, Optional ByVal lati As Integer = 16) As Solid
            Dim s As Solid = Prisma(Cerchio(raggioBase, 0, lati), Cerchio(raggioCima, altezza, lati))
            s.AxisStart = New Point3D(0, 0, 0)
            s.AxisEnd = New Point3D(0, 0, altezza)
            s.Radius = raggioBase
            s.TopRadius = raggioCima
            s.Height = altezza
            Return s
        End Function

        ' The closed outline of the curve swept along direzione * lunghezza.
        Public Shared Function Extrude(ByVal curva As ICurve, ByVal lunghezza As Double, ByVal direzione As Vector3D, ByVal chiuso As Boolean) As Solid
            Dim base As List(Of Point3D) = CType(curva, Entity).Vertices.Select(AddressOf Copia).ToList
            Return Prisma(base, base.Select(Function(p) New Point3D(p.X + direzione.X * lunghezza, p.Y + direzione.Y * lunghezza, p.Z + direzione.Z * lunghezza)).ToList)
        End Function

        ' No boolean modelling: the result is a copy of the first solid.
        Public Shared Function Difference(ByVal a As Solid, ByVal b As Solid, Optional ByVal flag As Boolean = False) As Solid()
            Return {CType(a.Clone, Solid)}
        End Function

        ' No boolean modelling: the solid stays whole.
        Public Sub CutBy(ByVal piano As Plane)
        End Sub
    End Class

    Public Class Line
        Inherits Entity
        Implements ICurve

        Public Sub New(ByVal p1 As Point3D, ByVal p2 As Point3D)
            Vertices = {Copia(p1), Copia(p2)}
        End Sub

        Public ReadOnly Property StartPoint As Point3D
            Get
                Return Vertices(0)
            End Get
        End Property

        Public ReadOnly Property EndPoint As Point3D
            Get
                Return Vertices(1)
            End Get
        End Property
    End Class

    Public Class Quad
        Inherits Entity

        Public Sub New(ByVal p1 As Point3D, ByVal p2 As Point3D, ByVal p3 As Point3D, ByVal p4 As Point3D)
            Vertices = {Copia(p1), Copia(p2), Copia(p3), Copia(p4)}
        End Sub
    End Class

    ' Vertices are the start of each curve in order, so they outline the closed contour.
    Public Class CompositeCurve
        Inherits Entity
        Implements ICurve

        Public Curves As ICurve()

        Public Sub New(ByVal curve As ICurve())
            Curves = curve
            Vertices = curve.Select(Function(c) Copia(CType(c, Entity).Vertices(0))).ToArray
        End Sub
    End Class

    ' Vertices are the two measured points and the text point.
    Public Class LinearDim
        Inherits Entity

        Public Property TextLocation As dimElementPositionType
        Public Property TextOverride As String
        Public Plane As Plane
        Public TextHeight As Double

        Public Sub New(ByVal piano As Plane, ByVal p1 As Point3D, ByVal p2 As Point3D, ByVal puntoTesto As Point3D, ByVal altezzaTesto As Double)
            Plane = piano
            Vertices = {Copia(p1), Copia(p2), Copia(puntoTesto)}
            TextHeight = altezzaTesto
        End Sub
    End Class

    ' The block's entities placed at InsertionPoint with their X, Y and Z along XAxis, YAxis and
    ' ZAxis: a block point (x, y, z) lies at InsertionPoint + x XAxis + y YAxis + z ZAxis.
    Public Class BlockReference
        Inherits Entity

        Public BlockName As String
        Public XAxis, YAxis, ZAxis As Vector3D

        ' rotazione: radians about Z.
        Public Sub New(ByVal puntoInserimento As Point3D, ByVal nomeBlocco As String, ByVal rotazione As Double)
            Vertices = {Copia(puntoInserimento)}
            BlockName = nomeBlocco
            XAxis = New Vector3D(Math.Cos(rotazione), Math.Sin(rotazione), 0)
            YAxis = New Vector3D(-Math.Sin(rotazione), Math.Cos(rotazione), 0)
            ZAxis = Vector3D.AxisZ
        End Sub

        Public ReadOnly Property InsertionPoint As Point3D
            Get
                Return Vertices(0)
            End Get
        End Property

        Public Overrides Sub Rotate(ByVal angolo As Double, ByVal asse As Vector3D, ByVal centro As Point3D)
            MyBase.Rotate(angolo, asse, centro)
            XAxis = Ruota(XAxis, angolo, asse)
            YAxis = Ruota(YAxis, angolo, asse)
            ZAxis = Ruota(ZAxis, angolo, asse)
        End Sub

        ' Where a point of the block lies in the world.
        Public Function Posiziona(ByVal p As Point3D) As Point3D
            Dim o As Point3D = InsertionPoint
            Return New Point3D(o.X + p.X * XAxis.X + p.Y * YAxis.X + p.Z * ZAxis.X,
                               o.Y + p.X * XAxis.Y + p.Y * YAxis.Y + p.Z * ZAxis.Y,
                               o.Z + p.X * XAxis.Z + p.Y * YAxis.Z + p.Z * ZAxis.Z)
        End Function
    End Class

End Namespace

Namespace devDept.Eyeshot.Labels

    Public MustInherit Class Label
    End Class

    ' A text with a leader to its anchor point; the offset is in pixels.
    Public Class LeaderAndText
        Inherits Label

        Public Location As Point3D
        Public Text As String

        Public Sub New(ByVal punto As Point3D, ByVal testo As String, ByVal font As System.Drawing.Font, ByVal colore As System.Drawing.Color, ByVal scostamento As Vector2D)
            Location = punto
            Text = testo
        End Sub
    End Class

End Namespace
