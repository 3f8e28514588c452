Option Strict Off
Option Explicit On

Partial Module ModCalc

    Public Sub compila(ByRef stringhe() As strutturaStringa, ByVal str1$, ByVal str2$, ByVal str3$, ByVal col As Short, ByVal bold As Boolean, ByVal str4$, Optional ByVal cancella As Boolean = False)
        Dim x As Short
        If Not cancella Then
            Try
                ' If stringhe is Nothing, UBound throws and the line is silently skipped.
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
            ' Keeps one empty element at index 0, so added lines start at index 1.
            ReDim stringhe(0)
        End If
    End Sub

End Module
