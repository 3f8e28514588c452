''' <summary>
''' Maps a steel grade, given either as its label from ModCalc.classiAcciaio or as a 0-based
''' position, to a ModCalc.tipoAcciaio holding index, label, enum class and the strengths fuk and
''' fyk. Both overloads carry the same table of nine fixed grades plus a tenth grade whose fuk comes
''' from the shared ModCalc.fukImposto, so that value must be set before the tenth grade is
''' requested. Each overload fills a local value in one Select Case branch and returns it. The
''' indice from the label overload can be passed to the Short overload to rebuild the same grade.
''' </summary>
Module Module1
    ''' <summary>
    ''' Matches the label against ModCalc.classiAcciaio (1-based) and sets indice one lower. A label
    ''' matching no case returns a default structure with classe 0 and fuk and fyk 0. Neither
    ''' overload sets ro.
    ''' </summary>
    Public Function setta_classeAcciaio(ByVal classe As String)
        Dim materiale As New ModCalc.tipoAcciaio
        ' The With block writes fields only into the local materiale. Nothing shared is changed,
        ' so each call builds its result from its argument and, for the tenth grade,
        ' ModCalc.fukImposto.
        With materiale
            ' Cases are tested top to bottom and the first equal label wins. String equality
            ' follows the project's Option Compare setting, so under the default Binary mode a
            ' label that differs in case or has extra spaces matches nothing.
            Select Case classe
                ' Each branch stores indice one lower than the array position it compares against.
                ' For example, classiAcciaio(3) gives indice 2, which is the value the Short
                ' overload needs to rebuild the same grade.
                Case ModCalc.classiAcciaio(1)
                    .indice = 0
                    .strClasse = ModCalc.classiAcciaio(1)
                    .classe = ModCalc.classeTipoAcciaio.S235
                    .fuk = 360
                    .fyk = 235
                Case ModCalc.classiAcciaio(2)
                    .indice = 1
                    .strClasse = ModCalc.classiAcciaio(2)
                    .classe = ModCalc.classeTipoAcciaio.S275
                    .fuk = 430
                    .fyk = 275
                Case ModCalc.classiAcciaio(3)
                    .indice = 2
                    .strClasse = ModCalc.classiAcciaio(3)
                    .classe = ModCalc.classeTipoAcciaio.S335
                    .fuk = 510
                    .fyk = 355
                Case ModCalc.classiAcciaio(4)
                    .indice = 3
                    .strClasse = ModCalc.classiAcciaio(4)
                    .classe = ModCalc.classeTipoAcciaio.S440
                    .fuk = 550
                    .fyk = 440
                Case ModCalc.classiAcciaio(5)
                    .indice = 4
                    .strClasse = ModCalc.classiAcciaio(5)
                    .classe = ModCalc.classeTipoAcciaio.C46
                    .fuk = 400
                    .fyk = 240
                Case ModCalc.classiAcciaio(6)
                    .indice = 5
                    .strClasse = ModCalc.classiAcciaio(6)
                    .classe = ModCalc.classeTipoAcciaio.C56
                    .fuk = 500
                    .fyk = 300
                Case ModCalc.classiAcciaio(7)
                    .indice = 6
                    .strClasse = ModCalc.classiAcciaio(7)
                    .classe = ModCalc.classeTipoAcciaio.C68
                    .fuk = 600
                    .fyk = 480
                Case ModCalc.classiAcciaio(8)
                    .indice = 7
                    .strClasse = ModCalc.classiAcciaio(8)
                    .classe = ModCalc.classeTipoAcciaio.C88
                    .fuk = 800
                    .fyk = 649
                Case ModCalc.classiAcciaio(9)
                    .indice = 8
                    .strClasse = ModCalc.classiAcciaio(9)
                    .classe = ModCalc.classeTipoAcciaio.C109
                    .fuk = 1000
                    .fyk = 900
                ' The label built here carries the appended fuk, so passing it back to this
                ' overload matches no case.
                Case ModCalc.classiAcciaio(10)
                    .indice = 9
                    .classe = ModCalc.classeTipoAcciaio.imposto
                    ' fukImposto is read at call time, so the result reflects whatever value it
                    ' holds when this runs.
                    .fuk = ModCalc.fukImposto
                    ' fyk is taken as 0.9·fuk. Example: fukImposto 500 gives fyk 450.
                    .fyk = .fuk * 0.9
                    ' The label is built after fuk is assigned, so the appended value is the one
                    ' just read.
                    .strClasse = ModCalc.classiAcciaio(10) + " (fuk=" + Format(.fuk, "") + ")"
            End Select
        End With
        Return materiale
    End Function

    ''' <summary>
    ''' Here indice is 0-based, so the label is classiAcciaio(indice + 1) and classe is indice + 1.
    ''' Values outside 0–9 return a default structure. The strengths must stay in step with the
    ''' label overload.
    ''' </summary>
    Public Function setta_classeAcciaio(ByVal indice As Short)
        Dim materiale As New ModCalc.tipoAcciaio
        With materiale
            ' This is a numeric comparison on a Short. Negative values, or values of 10 and above,
            ' fall through with no branch taken.
            Select Case indice
                Case 0
                    .indice = 0
                    .strClasse = ModCalc.classiAcciaio(1)
                    .classe = ModCalc.classeTipoAcciaio.S235
                    .fuk = 360
                    .fyk = 235
                Case 1
                    .indice = 1
                    .strClasse = ModCalc.classiAcciaio(2)
                    .classe = ModCalc.classeTipoAcciaio.S275
                    .fuk = 430
                    .fyk = 275
                Case 2
                    .indice = 2
                    .strClasse = ModCalc.classiAcciaio(3)
                    .classe = ModCalc.classeTipoAcciaio.S335
                    .fuk = 510
                    .fyk = 355
                Case 3
                    .indice = 3
                    .strClasse = ModCalc.classiAcciaio(4)
                    .classe = ModCalc.classeTipoAcciaio.S440
                    .fuk = 550
                    .fyk = 440
                Case 4
                    .indice = 4
                    .strClasse = ModCalc.classiAcciaio(5)
                    .classe = ModCalc.classeTipoAcciaio.C46
                    .fuk = 400
                    .fyk = 240
                Case 5
                    .indice = 5
                    .strClasse = ModCalc.classiAcciaio(6)
                    .classe = ModCalc.classeTipoAcciaio.C56
                    .fuk = 500
                    .fyk = 300
                Case 6
                    .indice = 6
                    .strClasse = ModCalc.classiAcciaio(7)
                    .classe = ModCalc.classeTipoAcciaio.C68
                    .fuk = 600
                    .fyk = 480
                Case 7
                    .indice = 7
                    .strClasse = ModCalc.classiAcciaio(8)
                    .classe = ModCalc.classeTipoAcciaio.C88
                    .fuk = 800
                    .fyk = 649
                Case 8
                    .indice = 8
                    .strClasse = ModCalc.classiAcciaio(9)
                    .classe = ModCalc.classeTipoAcciaio.C109
                    .fuk = 1000
                    .fyk = 900
                ' Unlike the label overload, this label carries no fuk suffix.
                Case 9
                    .indice = 9
                    .strClasse = ModCalc.classiAcciaio(10)
                    .classe = ModCalc.classeTipoAcciaio.imposto
                    .fuk = ModCalc.fukImposto
                    ' The same 0.9 factor applies as in the label overload. For example,
                    ' fukImposto 430 gives fyk 387.
                    .fyk = .fuk * 0.9

            End Select
        End With
        ' For the nine fixed grades, the result matches field for field what the label overload
        ' returns for classiAcciaio(indice + 1).
        Return materiale
    End Function
End Module
