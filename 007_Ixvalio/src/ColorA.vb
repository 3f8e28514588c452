' Builds a Pen of the given RGB colour and line width for drawing.
Imports System.Drawing.Graphics

Public Class ColorA
    Public Shared Function SetColor(ByVal R As Byte, ByVal G As Byte, ByVal B As Byte, ByVal size As Short) As Pen
        Dim col As Color = Color.FromArgb(R, G, B)
        Dim Pe As New Pen(col, size)
        Return Pe
    End Function
End Class
