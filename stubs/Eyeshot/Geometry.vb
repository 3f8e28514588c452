' Plain stand-in for the devDept Eyeshot control (commercial 3D CAD renderer) that can't be had
' here: the geometry types the program uses. They only hold their values; they are Serializable
' because the calculation modules save them in the project files.
Namespace devDept.Geometry

    <Serializable()>
    Public Class Point2D
        Public Property X As Double
        Public Property Y As Double

        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        ' Emits an OpenGL vertex in the real control; nothing is drawn here.
        Public Sub DrawGL()
        End Sub
    End Class

    <Serializable()>
    Public Class Point3D
        Inherits Point2D
        Public Property Z As Double

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            MyBase.New(x, y)
            Me.Z = z
        End Sub

        ' A new point each time, since points are changed in place.
        Public Shared ReadOnly Property Origin As Point3D
            Get
                Return New Point3D(0, 0, 0)
            End Get
        End Property

        ' Two Nothing points are equal; Nothing never equals a point.
        Public Shared Operator =(ByVal a As Point3D, ByVal b As Point3D) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator

        Public Shared Operator <>(ByVal a As Point3D, ByVal b As Point3D) As Boolean
            Return Not a = b
        End Operator
    End Class

    <Serializable()>
    Public Class Vector2D
        Public Property X As Double
        Public Property Y As Double

        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub
    End Class

    <Serializable()>
    Public Class Vector3D
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        ' The vector from the first point to the second.
        Public Sub New(ByVal da As Point3D, ByVal a As Point3D)
            Me.New(a.X - da.X, a.Y - da.Y, a.Z - da.Z)
        End Sub

        Public Shared ReadOnly Property AxisX As Vector3D
            Get
                Return New Vector3D(1, 0, 0)
            End Get
        End Property

        Public Shared ReadOnly Property AxisY As Vector3D
            Get
                Return New Vector3D(0, 1, 0)
            End Get
        End Property

        Public Shared ReadOnly Property AxisZ As Vector3D
            Get
                Return New Vector3D(0, 0, 1)
            End Get
        End Property

        Friend Shared Function Prodotto(ByVal a As Vector3D, ByVal b As Vector3D) As Vector3D
            Return New Vector3D(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X)
        End Function

        Friend Function Scalare(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
            Return Me.X * x + Me.Y * y + Me.Z * z
        End Function

        Friend Function Unitario() As Vector3D
            Dim l As Double = Math.Sqrt(Scalare(X, Y, Z))
            Return New Vector3D(X / l, Y / l, Z / l)
        End Function
    End Class

    <Serializable()>
    Public Class Plane
        Public Property Origin As Point3D
        Public Property Normal As Vector3D

        Public Sub New(ByVal origin As Point3D, ByVal normal As Vector3D)
            Me.Origin = origin
            Me.Normal = normal
        End Sub

        ' The plane through three points; its normal follows the right-hand rule p1, p2, p3.
        Public Sub New(ByVal p1 As Point3D, ByVal p2 As Point3D, ByVal p3 As Point3D)
            Me.New(p1, Vector3D.Prodotto(New Vector3D(p1, p2), New Vector3D(p1, p3)))
        End Sub

        Public Shared ReadOnly Property XY As Plane
            Get
                Return New Plane(Point3D.Origin, Vector3D.AxisZ)
            End Get
        End Property

        Public Shared ReadOnly Property ZX As Plane
            Get
                Return New Plane(Point3D.Origin, Vector3D.AxisY)
            End Get
        End Property
    End Class

    <Serializable()>
    Public Class Quaternion
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Property W As Double

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal w As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
            Me.W = w
        End Sub
    End Class

End Namespace
