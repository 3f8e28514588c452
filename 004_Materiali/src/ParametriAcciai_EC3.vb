''' <summary>
''' Classi di acciaio secondo EN 1993-1-1 (profilati) e EN 1993-1-8 (bulloni), numerate come nel
''' programma (1 = S235 ... 9 = classe 10.9). Tensioni e moduli in N/mm².
''' </summary>
<Serializable()> _
Public Class ParametriAcciai_EC3

    <Serializable()> _
    Public Enum classe
        S235 = 1
        S275
        S355
        S440
        C46
        C56
        C68
        C88
        C109
    End Enum

    ' fyk e fuk nell'ordine di classe
    Private Shared ReadOnly fykClassi() As Single = {235, 275, 355, 440, 240, 300, 480, 640, 900}
    Private Shared ReadOnly fukClassi() As Single = {360, 430, 510, 550, 400, 500, 600, 800, 1000}

    Public indice_classe As classe
    Public fyk, fuk As Single
    ''' <summary>
    ''' modulo elastico EC3 3.2.6
    ''' </summary>
    Public E As Single = 210000

    Public Sub parametri_classe(ByVal id As classe)
        indice_classe = id
        fyk = fykClassi(id - 1)
        fuk = fukClassi(id - 1)
    End Sub

End Class
