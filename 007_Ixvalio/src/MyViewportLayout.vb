' Draws a crosshair with a coordinate label that follows the mouse across an Eyeshot viewport.
' OnMouseMove records the pointer and repaints; DrawOverlay then projects that pointer onto the
' stored plane, draws two XOR lines through the hit point and prints its X and Z. SetPlane swaps
' the default ZX plane for one through three points.
Imports devDept.Eyeshot
Imports devDept.Geometry
Public Class MyViewportLayout
    Inherits ViewportLayout


    Private p1, p2, p3 As Point3D
    Private plane As Plane

    Sub New()
        p1 = Point3D.Origin
        p2 = Point3D.Origin
        p3 = Point3D.Origin
        ' ZX stays the projection plane until SetPlane is called, which is why the label shows X
        ' and Z.
        plane = Plane.ZX
    End Sub

    Public Sub SetPlane(ByVal p1 As Point3D, ByVal p2 As Point3D, ByVal p3 As Point3D)
        Me.p1 = p1
        Me.p2 = p2
        Me.p3 = p3
        plane = New Plane(p1, p2, p3)
    End Sub

    Private start, endPt, current As Point3D

    Private mouseLocation As Point

    Private labelFont As New System.Drawing.Font("Tahoma", 8.25F, GraphicsUnit.Point)


    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        mouseLocation = e.Location

        ' This matches the test in DrawOverlay, so while an action runs or the pointer is over the
        ' toolbar the base class handles everything.
        If ActionMode <> actionType.None OrElse ToolBar.Contains(e.Location) Then
            MyBase.OnMouseMove(e)
            Return
        End If

        PaintBackBuffer()
        SwapBuffers()

        MyBase.OnMouseMove(e)

    End Sub

    Protected Overrides Sub DrawOverlay(ByVal myParams As DrawSceneParams)

        If ActionMode <> actionType.None OrElse ToolBar.Contains(mouseLocation) Then
            MyBase.DrawOverlay(myParams)
            Return
        End If

        ' When no plane point is found for the pointer, the check below skips the crosshair.
        ScreenToWorld(mouseLocation, plane, current)
        If current = Nothing Then
            MyBase.DrawOverlay(myParams)
            Return
        End If

        OpenGL.gl.LineWidth(1.0F)

        OpenGL.gl.Enable(OpenGL.gl.GL_COLOR_LOGIC_OP)
        ' XOR with white inverts the pixels underneath, so the cursor shows on any background.
        OpenGL.gl.LogicOp(OpenGL.gl.GL_XOR)

        OpenGL.gl.Color3ub(255, 255, 255)

        OpenGL.gl.Disable(OpenGL.gl.GL_DEPTH_TEST)

        OpenGL.gl.LineWidth(1.0F)
        OpenGL.gl.Begin(OpenGL.gl.GL_LINES)

        Dim endPoint As Point2D
        Dim startPoint As Point2D

        'vertical line

        startPoint = WorldToScreen(current.X, current.Y, current.Z + 20)
        endPoint = WorldToScreen(current.X, current.Y, current.Z - 20)

        startPoint.DrawGL()
        endPoint.DrawGL()


        ' Each arm spans 40 world units, so its length on screen changes with zoom.
        startPoint = WorldToScreen(current.X - 20, current.Y, current.Z)
        endPoint = WorldToScreen(current.X + 20, current.Y, current.Z)

        startPoint.DrawGL()
        endPoint.DrawGL()

        OpenGL.gl.End()

        OpenGL.gl.Disable(OpenGL.gl.GL_COLOR_LOGIC_OP)
        OpenGL.gl.Enable(OpenGL.gl.GL_DEPTH_TEST)


        ' Mouse Y grows downward while drawing Y grows upward, so Height minus Y flips it, and +10
        ' lifts the label above the cursor; "0" rounds, so 12.6 prints as 13.
        DrawText(mouseLocation.X, Me.Height - mouseLocation.Y + 10, Me.current.X.ToString("0") & ", " & Me.current.Z.ToString("0"), labelFont, Color.DimGray, ContentAlignment.BottomLeft)

        MyBase.DrawOverlay(myParams)

    End Sub

End Class
