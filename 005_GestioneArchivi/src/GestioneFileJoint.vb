''' <summary>
''' Numbers the calculation kinds with explicit values; 13 is unused, so DGZ is 14 rather than
''' following ALU.
''' </summary>
Public Class GestioneFileJoint
    Public Enum tipoCalcolo
        connettore = 1
        BMF = 2
        giunto = 3
        angolare = 4
        FerramentaAngolare = 5
        FerramentaScarpaBMF = 6
        FerramentaParete = 7
        FerramentaStandard = 8
        FerramentaAngolareAnalisi = 9
        risultati = 10
        GCtuttofiletto = 11
        ALU = 12
        DGZ = 14
    End Enum
End Class
