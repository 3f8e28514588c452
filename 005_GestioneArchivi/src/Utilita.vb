''' <summary>
''' Converts text to Single by turning the first comma into a dot before Val, so "3,5" gives 3.5 and
''' an empty string gives 0.
''' </summary>
Module Utilita
    Public Function TxtToSng(ByVal NumTxt As String) As Single
        If NumTxt = "" Then Return 0
        If NumTxt.IndexOf(",") >= 0 Then Mid(NumTxt, NumTxt.IndexOf(",") + 1, 1) = "."
        Dim r As Single = Val(NumTxt)
        Console.WriteLine(NumTxt, r)
        Return r
    End Function
End Module
