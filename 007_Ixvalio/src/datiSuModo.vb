''' <summary>
''' Serializable record of four parallel arrays plus spX and spY; tottoZero reports whether spX, spY
''' and every used SfN, Tag and Mom entry are zero.
''' </summary>
<Serializable()> Public Class datiSuModo

    Public Nnodo As Short
    Public Naste As Short

    Public asta() As Short = New Short(10) {}
    Public SfN() As Single = New Single(10) {}
    Public Mom() As Single = New Single(10) {}
    Public Tag() As Single = New Single(10) {}

    Public spX As Single
    Public spY As Single

    Public Function tottoZero() As Boolean
        Dim a As Short
        Dim b As Boolean
        b = True
        If (spX <> 0) Or (spY <> 0) Then
            b = False
        End If

        ' Entries run from 1 to Naste, so index 0 is never checked and a Naste of 0 skips the
        ' loop.
        For a = 1 To Naste
            If SfN(a) <> 0 Then
                b = False
            End If
            If Tag(a) <> 0 Then
                b = False
            End If
            If Mom(a) <> 0 Then
                b = False
            End If
        Next a

        Return b
    End Function

End Class
