' Stand-in for the Bluebit .NET Matrix Library (Bluebit.MatrixLibrary.Matrix): only the
' members the program uses. Solve gives the real solution of A·x = b by Gaussian
' elimination with partial pivoting.
Namespace Bluebit.MatrixLibrary

    <Serializable()> Public Class Matrix
        Private ReadOnly a(,) As Double

        Public Sub New(ByVal rows As Integer, ByVal cols As Integer)
            ReDim a(rows - 1, cols - 1)
        End Sub

        ' Row and column 0-based.
        Default Public Property Item(ByVal r As Integer, ByVal c As Integer) As Double
            Get
                Return a(r, c)
            End Get
            Set(ByVal value As Double)
                a(r, c) = value
            End Set
        End Property

        Public Sub Clear()
            Array.Clear(a, 0, a.Length)
        End Sub

        ' Solves Me·x = b (Me square n×n, b n×m); Me and b are left as they are.
        Public Function Solve(ByVal b As Matrix) As Matrix
            Dim n As Integer = a.GetLength(0), m As Integer = b.a.GetLength(1)
            Dim k(,) As Double = CType(a.Clone, Double(,))
            Dim x As New Matrix(n, m)
            Array.Copy(b.a, x.a, b.a.Length)
            For p As Integer = 0 To n - 1
                Dim piv As Integer = p
                For i As Integer = p + 1 To n - 1
                    If Math.Abs(k(i, p)) > Math.Abs(k(piv, p)) Then piv = i
                Next
                If k(piv, p) = 0 Then Throw New InvalidOperationException("Matrix is singular.")
                If piv <> p Then
                    For j As Integer = 0 To n - 1
                        Dim t As Double = k(p, j) : k(p, j) = k(piv, j) : k(piv, j) = t
                    Next
                    For j As Integer = 0 To m - 1
                        Dim t As Double = x.a(p, j) : x.a(p, j) = x.a(piv, j) : x.a(piv, j) = t
                    Next
                End If
                For i As Integer = p + 1 To n - 1
                    Dim f As Double = k(i, p) / k(p, p)
                    For j As Integer = p To n - 1
                        k(i, j) -= f * k(p, j)
                    Next
                    For j As Integer = 0 To m - 1
                        x.a(i, j) -= f * x.a(p, j)
                    Next
                Next
            Next
            For i As Integer = n - 1 To 0 Step -1
                For j As Integer = 0 To m - 1
                    Dim s As Double = x.a(i, j)
                    For c As Integer = i + 1 To n - 1
                        s -= k(i, c) * x.a(c, j)
                    Next
                    x.a(i, j) = s / k(i, i)
                Next
            Next
            Return x
        End Function
    End Class

End Namespace
