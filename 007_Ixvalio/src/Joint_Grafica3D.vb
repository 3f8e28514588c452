' Declares module-wide state only, with no procedures: a private constant, four private fields of
' one type, and two public fields.
Imports VB = Microsoft.VisualBasic
Imports devDept.Geometry
Imports Generale
Imports System.Reflection
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Module Joint_Grafica3D
    Private Const coloreGrigio As Integer = 50000
    Private trave1 As solido
    Private trave1a As solido
    Private trave2 As solido
    Private trave2a As solido
    ''' <summary>
    ''' Declared without bounds, so this array is Nothing until code elsewhere sizes or assigns it.
    ''' </summary>
    Public puntiGriglia(,) As devDept.Geometry.Point2D
    Public bPann As Single
End Module
