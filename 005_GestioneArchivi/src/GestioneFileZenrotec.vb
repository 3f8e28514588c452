''' <summary>
''' A subset of calculation kinds, using the same numbers as GestioneFileJoint.tipoCalcolo.
''' </summary>
Public Class GestioneFileZenrotec
    Public Enum tipoCalcolo
        connettore = 1
        risultati = 10
        ALU = 12
        DGZ = 14

    End Enum
End Class
