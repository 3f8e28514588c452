' Appends one text row (comment, symbol, value, unit, colour, bold) to the caller's
' strutturaStringa array, or resets that array.
Option Strict Off
Option Explicit On

Partial Module ModCalc

    Public Sub compila(ByRef stringhe() As strutturaStringa, Optional ByVal str1$ = "", Optional ByVal str2$ = "", Optional ByVal str3$ = "", Optional ByVal col As Short = 1, Optional ByVal bold As Boolean = False, Optional ByVal str4$ = "", Optional ByVal cancella As Boolean = False)
        Dim x As Short
        ' A vector still Nothing is only initialised, as with cancella: compila(x) prepares x.
        If IsNothing(stringhe) Then cancella = True
        If Not cancella Then
            Try
                ' The new row goes one past the current upper bound, so an array with UBound 3
                ' gains index 4.
                x = UBound(stringhe) + 1
                ReDim Preserve stringhe(x)
                With stringhe(x)
                    .commento = str1
                    .simbolo = str2
                    .dato = str3
                    .unita = str4
                    .colore = col
                    .bold = bold
                End With
            Catch ex As Exception
            End Try
        Else
            ' The reset leaves one default element at index 0, so rows added later start at index
            ' 1.
            ReDim stringhe(0)
        End If
    End Sub

End Module
