' Plain stand-in for the devDept Eyeshot control (commercial 3D CAD renderer) that can't be had
' here: the settings objects the form designers build. They take the designers' arguments and
' do nothing with them.
Imports devDept.Geometry

Namespace devDept.Eyeshot

    Public Enum backgroundStyleType
        LinearGradient
    End Enum

    ''' <summary>
    ''' Only Perspective is defined here, while Eyeshot's projectionType also has Orthographic.
    ''' </summary>
    Public Enum projectionType
        Perspective
    End Enum

    Public Enum toolBarPositionType
        HorizontalTopCenter
    End Enum

    Public Enum originSymbolStyleType
        Ball
    End Enum

    Public Enum MouseButtonsZPR
        Left
        Middle
    End Enum

    Public Enum ModifierKeys
        None
        Shift
        Control
    End Enum

    Public Enum rotationStyleType
        Trackball
    End Enum

    Public Enum rotationCenterType
        CursorLocation
    End Enum

    Public Enum zoomStyleType
        AtCursorLocation
    End Enum

    Public Enum perspectiveFitType
        Accurate
    End Enum

    Public Enum navigationType
        Examine
    End Enum

    Public Enum coordinateSystemPositionType
        TopRight
        BottomLeft
    End Enum

    Public Class OriginSymbol
        Public Property Visible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal dimensione As Integer, ByVal stile As originSymbolStyleType, ByVal font As Font, ByVal c1 As Color, ByVal c2 As Color, ByVal c3 As Color, ByVal c4 As Color, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal s4 As String, ByVal visibile As Boolean)
            Visible = visibile
        End Sub
    End Class

    Public Class Grid
        Public Property Visible As Boolean = True

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Every argument is dropped, so Visible stays True whatever is passed, whereas Eyeshot's
        ''' Grid keeps its extents, step, plane and colours.
        ''' </summary>
        Public Sub New(ByVal min As Point3D, ByVal max As Point3D, ByVal passo As Double, ByVal piano As Plane, ByVal c1 As Color, ByVal c2 As Color, ByVal c3 As Color, ByVal b1 As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean, ByVal b4 As Boolean, ByVal n1 As Integer, ByVal n2 As Integer, ByVal n3 As Integer, ByVal c4 As Color)
        End Sub
    End Class

    ' The toolbar is not drawn, so no point is on it.
    Public Class ToolBar
        Public Sub New()
        End Sub

        Public Sub New(ByVal posizione As toolBarPositionType, ByVal visibile As Boolean, ByVal pulsanti As ToolBarButton())
        End Sub

        Public Function Contains(ByVal punto As Point) As Boolean
            Return False
        End Function
    End Class

    Public Class ToolBarButton
        Public Sub New(ByVal nome As String, ByVal stile As ToolBarButtonStyle, ByVal b1 As Boolean, ByVal b2 As Boolean)
        End Sub
    End Class

    Public Class ZoomWindowToolBarButton : Inherits ToolBarButton
        Public Sub New(ByVal n As String, ByVal s As ToolBarButtonStyle, ByVal b1 As Boolean, ByVal b2 As Boolean)
            MyBase.New(n, s, b1, b2)
        End Sub
    End Class
    Public Class ZoomToolBarButton : Inherits ToolBarButton
        Public Sub New(ByVal n As String, ByVal s As ToolBarButtonStyle, ByVal b1 As Boolean, ByVal b2 As Boolean)
            MyBase.New(n, s, b1, b2)
        End Sub
    End Class
    Public Class PanToolBarButton : Inherits ToolBarButton
        Public Sub New(ByVal n As String, ByVal s As ToolBarButtonStyle, ByVal b1 As Boolean, ByVal b2 As Boolean)
            MyBase.New(n, s, b1, b2)
        End Sub
    End Class
    Public Class RotateToolBarButton : Inherits ToolBarButton
        Public Sub New(ByVal n As String, ByVal s As ToolBarButtonStyle, ByVal b1 As Boolean, ByVal b2 As Boolean)
            MyBase.New(n, s, b1, b2)
        End Sub
    End Class
    Public Class ZoomFitToolBarButton : Inherits ToolBarButton
        Public Sub New(ByVal n As String, ByVal s As ToolBarButtonStyle, ByVal b1 As Boolean, ByVal b2 As Boolean)
            MyBase.New(n, s, b1, b2)
        End Sub
    End Class

    Public Class BackgroundSettings
        ''' <summary>
        ''' The style, colours and image are dropped here, while Eyeshot's BackgroundSettings keeps
        ''' them for drawing the viewport background.
        ''' </summary>
        Public Sub New(ByVal stile As backgroundStyleType, ByVal c1 As Color, ByVal c2 As Color, ByVal c3 As Color, ByVal d As Double, ByVal immagine As Image)
        End Sub
    End Class

    Public Class Camera
        ''' <summary>
        ''' Every argument is dropped here, while Eyeshot's Camera keeps its target, distance,
        ''' rotation and projection mode.
        ''' </summary>
        Public Sub New(ByVal obiettivo As Point3D, ByVal distanza As Double, ByVal rotazione As Quaternion, ByVal proiezione As projectionType, ByVal d1 As Double, ByVal d2 As Double, ByVal b As Boolean)
        End Sub
    End Class

    Public Class MouseButton
        Public Sub New(ByVal pulsante As MouseButtonsZPR, ByVal tasti As ModifierKeys)
        End Sub
    End Class

    Public Class RotateSettings
        Public Sub New(ByVal pulsante As MouseButton, ByVal d1 As Double, ByVal b1 As Boolean, ByVal d2 As Double, ByVal stile As rotationStyleType, ByVal centro As rotationCenterType, ByVal punto As Point3D)
        End Sub
    End Class

    Public Class ZoomSettings
        Public Sub New(ByVal pulsante As MouseButton, ByVal n As Integer, ByVal b1 As Boolean, ByVal stile As zoomStyleType, ByVal b2 As Boolean, ByVal d As Double, ByVal c As Color, ByVal adatta As perspectiveFitType, ByVal b3 As Boolean)
        End Sub
    End Class

    Public Class PanSettings
        Public Sub New(ByVal pulsante As MouseButton, ByVal n As Integer, ByVal b As Boolean)
        End Sub
    End Class

    Public Class NavigationSettings
        Public Sub New(ByVal tipo As navigationType, ByVal pulsante As MouseButton, ByVal min As Point3D, ByVal max As Point3D, ByVal d1 As Double, ByVal d2 As Double, ByVal d3 As Double)
        End Sub
    End Class

    Public Class CoordinateSystemIcon
        Public Sub New(ByVal font As Font, ByVal c1 As Color, ByVal c2 As Color, ByVal c3 As Color, ByVal c4 As Color, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal s4 As String, ByVal b As Boolean, ByVal posizione As coordinateSystemPositionType, ByVal n As Integer)
        End Sub
    End Class

    Public Class ViewCubeIcon
        Public Sub New(ByVal posizione As coordinateSystemPositionType, ByVal b1 As Boolean, ByVal c1 As Color, ByVal b2 As Boolean, ByVal n1 As Integer,
                       ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal s4 As String, ByVal s5 As String, ByVal s6 As String,
                       ByVal c2 As Color, ByVal c3 As Color, ByVal c4 As Color, ByVal c5 As Color, ByVal c6 As Color, ByVal c7 As Color,
                       ByVal k1 As Char, ByVal k2 As Char, ByVal k3 As Char, ByVal k4 As Char, ByVal b3 As Boolean, ByVal immagine As Image,
                       ByVal c8 As Color, ByVal c9 As Color, ByVal n2 As Integer, ByVal b4 As Boolean, ByVal b5 As Boolean)
        End Sub
    End Class

    Public Class Legend
    End Class

    Public Class Viewport
        Public Property ViewCubeIcon As ViewCubeIcon

        Public Sub New(ByVal posizione As Point, ByVal dimensione As Size, ByVal sfondo As BackgroundSettings, ByVal camera As Camera, ByVal barra As ToolBar, ByVal legende As Legend(),
                       ByVal modo As displayType, ByVal b1 As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean, ByVal b4 As Boolean, ByVal griglie As Grid(), ByVal origine As OriginSymbol,
                       ByVal b5 As Boolean, ByVal rotazione As RotateSettings, ByVal zoom As ZoomSettings, ByVal pan As PanSettings, ByVal navigazione As NavigationSettings,
                       ByVal icona As CoordinateSystemIcon, ByVal cubo As ViewCubeIcon, ByVal viste As SavedViewsManager)
            ' Only the view cube icon is kept; Eyeshot's Viewport also exposes its camera,
            ' background, toolbar, grids and other settings, which are dropped here.
            Me.ViewCubeIcon = cubo
        End Sub

        Public Class SavedViewsManager
            Public Sub New(ByVal n As Integer)
            End Sub
        End Class
    End Class

End Namespace
