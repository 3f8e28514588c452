''' <summary>
''' Works on 1-based arrays of resistenza, leaving slot 0 out. AssegnaNeff_Rk writes an
''' angle-weighted Reff and neff into each entry, and MinOverZeroRkConNeff picks the entry with the
''' smallest bu times neff among positive bu. The two FminSpessoriAcciaioIntermedi functions split
''' Fvrk into slots 1–2 and 3–5, take each group's minimum, and raise the smaller minimum toward the
''' larger in proportion to steel thickness relative to d/2.
''' </summary>
Module ModCalcETArotho
    Public Enum tipoConfigurazioneViti
        singolaCoibenteDuro = 0
        doppiaCoibenteMorbido = 1
    End Enum
    Public Enum elementiSollecitati
        elemento_1 = 0
        elemento_2 = 1
        elemento_3 = 2
        elemento_4 = 3
        elemento_5 = 4
        connettore_acciaio = 5
        elementi_1e2 = 6
    End Enum

    Public StrMateriali(4) As String

    Public Function AssegnaNeff_Rk(ByVal d() As ModCalc.resistenza, ByVal neff As Single, ByVal nfile As Single, ByVal ncolonne As Single)
        Dim i As Integer

        ' The loop starts at 1, so d(0) is untouched; elements are written in place, so the
        ' caller's array sees the new values too.
        For i = 1 To d.Length - 1
            With d(i)
                Dim A As Single = Math.Cos(.angolo) * neff / nfile
                Dim B As Single = Math.Sin(.angolo)

                ' Reff = cos²(angolo)·neff/nfile + sin²(angolo), with the angle in radians; angle
                ' 0, neff 4, nfile 5 and ncolonne 2 give Reff 0.8 and neff 8.
                Dim Reff As Single = A * Math.Cos(.angolo) + B * Math.Sin(.angolo)

                .Reff = Reff
                .neff = Reff * nfile * ncolonne
            End With

        Next

        Return d

    End Function
    Public Function MinOverZeroRkConNeff(ByVal d() As ModCalc.resistenza) As ModCalc.resistenza

        Dim min As ModCalc.resistenza = d(1), i As Integer
        For i = 2 To UBound(d)
            With d(i)
                ' Entries with bu not above zero never win, but d(1) starts as the minimum even
                ' when its own bu is 0.
                If min.bu * min.neff > .bu * .neff And .bu > 0 Then min = d(i)
            End With
        Next

        Return min

    End Function

    Public Function FminSpessoriAcciaioIntermediNew(ByVal d As Single, ByVal Fvrk() As ModCalc.resistenza, ByVal spessoreAcciaio As Single) As ModCalc.resistenza

        ' Seven-slot arrays; the unfilled slots keep bu 0, so the minimum search skips them.
        Dim fvrkTraviLegno(6) As ModCalc.resistenza, FvrkTraviAcciaio(6) As ModCalc.resistenza

        Dim resistenzaTraviLegno, resistenzaTraviacciaio, Resistenza As ModCalc.resistenza

        fvrkTraviLegno(1) = Fvrk(1)
        fvrkTraviLegno(2) = Fvrk(2)

        resistenzaTraviLegno = MinOverZeroRkConNeff(fvrkTraviLegno)

        FvrkTraviAcciaio(1) = Fvrk(3)
        FvrkTraviAcciaio(2) = Fvrk(4)
        FvrkTraviAcciaio(3) = Fvrk(5)

        resistenzaTraviacciaio = MinOverZeroRkConNeff(FvrkTraviAcciaio)

        Dim diff As Single = Math.Abs(resistenzaTraviacciaio.bu - resistenzaTraviLegno.bu)
        ' For d 8 and thickness 6, per = (6 − 4)/4 = 0.5, so minima of 1000 and 1400 give 1200; a
        ' thickness of d/2 yields the smaller and d the larger.
        Dim per As Single = (spessoreAcciaio - d / 2) / (d / 2)

        Resistenza = resistenzaTraviLegno

        Resistenza.bu = Math.Min(resistenzaTraviacciaio.bu, resistenzaTraviLegno.bu) + diff * per

        Return Resistenza

    End Function

    Public Function FminSpessoriAcciaioIntermedi(ByVal d As Single, ByVal Fvrk() As ModCalc.resistenza, ByVal spessoreAcciaio As Single) As ModCalc.resistenza

        Dim fvrkTraviLegno(6) As ModCalc.resistenza, FvrkTraviAcciaio(6) As ModCalc.resistenza

        Dim valoreResistenzaTraviLegno, valoreResistenzaTraviacciaio As Single, Resistenza As ModCalc.resistenza
        Dim indiceTraviLegno As Short

        fvrkTraviLegno(1) = Fvrk(1)
        fvrkTraviLegno(2) = Fvrk(2)
        valoreResistenzaTraviLegno = Utilità.MinOverZero(fvrkTraviLegno).R.bu
        indiceTraviLegno = Utilità.MinOverZero(fvrkTraviLegno).indice

        FvrkTraviAcciaio(1) = Fvrk(3)
        FvrkTraviAcciaio(2) = Fvrk(4)
        FvrkTraviAcciaio(3) = Fvrk(5)
        valoreResistenzaTraviacciaio = Utilità.MinOverZero(FvrkTraviAcciaio).R.bu

        Dim diff As Single = Math.Abs(valoreResistenzaTraviacciaio - valoreResistenzaTraviLegno)
        Dim per As Single = (spessoreAcciaio - d / 2) / (d / 2)

        Resistenza.bu = Math.Min(valoreResistenzaTraviacciaio, valoreResistenzaTraviLegno) + diff * per

        ' elemento takes the index of the wood-group minimum; the other fields keep their
        ' defaults.
        Resistenza.elemento = indiceTraviLegno

        Return Resistenza

    End Function
End Module
