' Keeps the characteristic values of one timber class at a time in public fields and fills
' WinForms controls from them. parametri_classe copies a fixed row of numbers and texts into those
' fields for a member of the classe enum. parametri_classeOld does the same for the older
' classeOld numbering and converts the index through the default property indice2013. The
' constructor loads every class once to build listaOrdClassi, the display order that
' carica_lista_classi and tornaIndice rely on. Every loader overwrites the same fields, so readers
' and carica_lista_caratteristiche see whichever class was loaded last.
Imports System.Windows.Forms

''' <summary>
''' Serializable applies to the whole instance. The current class values, the three texts and the
''' filled listaOrdClassi array are all instance fields, so they are serialized together, and
''' enum-typed fields are stored as their numeric values.
''' </summary>
<Serializable()> _
Public Class ParametriLegno_EN14080_EN14081

    Public materiale As String
    Public tipo As tipo_legno
    Public testo_id As String

    ''' <summary>
    ''' These hold the characteristic values of the class loaded last. carica_lista_caratteristiche
    ''' shows the strengths and the moduli with the unit N/mmq. Each call to a loader overwrites the
    ''' fields that its case assigns and leaves the others as they were.
    ''' </summary>
    Public fmk, ft0k, ft90k, fc0k, fc90k, fvk As Single
    Public E0mean, Emean_inf, E005 As Single
    Public E90mean As Single
    Public Gmean As Single
    ''' <summary>
    ''' carica_lista_caratteristiche shows rk with the unit Kg/mc and does not show rm. In every
    ''' case that sets both, rm is larger than rk, for example 370 against 340 for GL20h.
    ''' </summary>
    Public rk, rm As Single
    ''' <summary>
    ''' Only the glulam cases GL20h to GL32c of parametri_classe assign frk, E90005, G005, Grmean
    ''' and Gr005. The C, D and GL70lat cases leave them untouched, so they keep the values of the
    ''' last glulam class loaded. After the constructor that class is GL32c, which gives frk 1.2,
    ''' E90005 250, G005 540, Grmean 65 and Gr005 54.
    ''' </summary>
    Public frk As Single
    Public E90005, G005, Grmean, Gr005 As Single
    ''' <summary>
    ''' Holds the short code of the class, such as "GL24h" or "C24". Only parametri_classe sets it,
    ''' so after parametri_classeOld it still holds the code of the class loaded before.
    ''' </summary>
    Public testoSintetico As String

    ''' <summary>
    ''' In every case of parametri_classe, beta_c is 0.1 and kcr is 0.67. kn is 6.5 for all glulam
    ''' classes, GL70lat included, and 5 for the C and D classes. parametri_classeOld sets beta_c
    ''' and kn but never kcr.
    ''' </summary>
    Public kcr, kn, beta_c As Single
    Private _GL As classe
    ''' <summary>
    ''' Older numbering of the classes, used only by parametri_classeOld. Its values 0 to 25 are
    ''' exactly the inputs that indice2013 converts into members of classe.
    ''' </summary>
    Public Enum classeOld
        GL24h = 0
        GL24c
        GL28h
        GL28c
        GL32h
        GL32c
        GL36h
        GL36c
        C14
        C16
        C18
        C20
        C22
        C24
        C27
        C30
        C35
        C40
        C45
        C50
        D30
        D35
        D40
        D50
        D60
        D70
    End Enum
    ''' <summary>
    ''' The numeric value of each member is what indice_classe, listaOrdClassi(i).indice and the
    ''' Short array in the combo Tag hold, so existing values must not be renumbered. D24 and the
    ''' members after it have values after D70 (32 to 40) and are out of strength order, which is
    ''' why the constructor builds a separate display order. There are 41 members, the same as
    ''' no_cl.
    ''' </summary>
    Public Enum classe

        GL20h = 0
        GL20c
        GL22h
        GL22c
        GL24h
        GL24c
        GL26h
        GL26c
        GL28h
        GL28c
        GL30h
        GL30c
        GL32h
        GL32c
        C14
        C16
        C18
        C20
        C22
        C24
        C27
        C30
        C35
        C40
        C45
        C50
        D30
        D35
        D40
        D50
        D60
        D70
        D24
        GL70lat
        D18
        D27
        D45
        D55
        D65
        D75
        D80
    End Enum
    <Serializable()> _
    Public Enum tipo_legno
        massello
        lamellare
    End Enum
    ''' <summary>
    ''' One row of the display list. indice is the class, descrizione is a copy of its testo_id, and
    ''' indiceOrdine is its position in the list. The constructor sets indiceOrdine equal to the
    ''' array index.
    ''' </summary>
    <Serializable()> Structure listaOrdinataClassi
        Public indice As classe
        Public descrizione As String
        Public indiceOrdine As Short
    End Structure
    ''' <summary>
    ''' Sizes listaOrdClassi and codici and bounds the loops in carica_lista_classi and tornaIndice.
    ''' It equals both the number of classe members and the number of blocks in the constructor.
    ''' Adding a class therefore means raising this constant and adding a constructor block, or the
    ''' loops would read a slot that was never filled.
    ''' </summary>
    Const no_cl As Short = 41
    ''' <summary>
    ''' The constructor fills this array in display order. Slot i describes item i of the combo
    ''' filled by carica_lista_classi, and tornaIndice searches it to map a class back to that item.
    ''' </summary>
    Public listaOrdClassi(no_cl - 1) As listaOrdinataClassi
    ''' <summary>
    ''' Both loaders set this to the class now held in the fields. It always uses the current classe
    ''' numbering, even when the class was loaded through parametri_classeOld.
    ''' </summary>
    Public indice_classe As classe
    ''' <summary>
    ''' Builds listaOrdClassi in display order: the 14 glulam classes GL20h to GL32c, then C14 to
    ''' C50, then the D classes by strength from D18 to D80, and GL70lat last. Each block loads the
    ''' class before reading testo_id, because only that call sets the text; swapping the two lines
    ''' would store the previous class's text. When the constructor returns, the fields hold
    ''' GL70lat's values.
    ''' </summary>
    Public Sub New()

        ' Running slot index. It is not incremented after the last block, so it stops at 40 and
        ' each of the 41 slots is written exactly once.
        Dim conta As Short
        conta = 0
        ' Writing conta here keeps indiceOrdine equal to the slot number, for example 0 for GL20h.
        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL20h
        ' Fills all the fields for GL20h and sets testo_id, which the next line copies into
        ' descrizione. The same load-then-copy pair repeats in every block below.
        parametri_classe(classe.GL20h)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL20c
        parametri_classe(classe.GL20c)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL22h
        parametri_classe(classe.GL22h)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL22c
        parametri_classe(classe.GL22c)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL24h
        parametri_classe(classe.GL24h)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL24c
        parametri_classe(classe.GL24c)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL26h
        parametri_classe(classe.GL26h)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL26c
        parametri_classe(classe.GL26c)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL28h
        parametri_classe(classe.GL28h)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL28c
        parametri_classe(classe.GL28c)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL30h
        parametri_classe(classe.GL30h)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL30c
        parametri_classe(classe.GL30c)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL32h
        parametri_classe(classe.GL32h)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL32c
        parametri_classe(classe.GL32c)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        ' The C classes start at slot 14, right after glulam slots 0 to 13. Up to C50 in slot 25,
        ' the slot number and the enum value coincide.
        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C14
        parametri_classe(classe.C14)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C16
        parametri_classe(classe.C16)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C18
        parametri_classe(classe.C18)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C20
        parametri_classe(classe.C20)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C22
        parametri_classe(classe.C22)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C24
        parametri_classe(classe.C24)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C27
        parametri_classe(classe.C27)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C30
        parametri_classe(classe.C30)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C35
        parametri_classe(classe.C35)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C40
        parametri_classe(classe.C40)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C45
        parametri_classe(classe.C45)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.C50
        parametri_classe(classe.C50)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        ' The D classes follow in strength order, not enum order. D18 has enum value 34 but goes
        ' to slot 26, right after C50.
        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D18
        parametri_classe(classe.D18)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D24
        parametri_classe(classe.D24)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D27
        parametri_classe(classe.D27)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        ' From here on, slot and value differ. D30 has value 26 but sits in slot 29, after D18,
        ' D24 and D27.
        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D30
        parametri_classe(classe.D30)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D35
        parametri_classe(classe.D35)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D40
        parametri_classe(classe.D40)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D45
        parametri_classe(classe.D45)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D50
        parametri_classe(classe.D50)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D55
        parametri_classe(classe.D55)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D60
        parametri_classe(classe.D60)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D65
        parametri_classe(classe.D65)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D70
        parametri_classe(classe.D70)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D75
        parametri_classe(classe.D75)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.D80
        parametri_classe(classe.D80)
        listaOrdClassi(conta).descrizione = testo_id
        conta += 1

        ' GL70lat goes to the last slot, 40, although its enum value is 33. No increment follows
        ' because no slots remain.
        listaOrdClassi(conta).indiceOrdine = conta
        listaOrdClassi(conta).indice = classe.GL70lat
        parametri_classe(classe.GL70lat)
        listaOrdClassi(conta).descrizione = testo_id

    End Sub
    ''' <summary>
    ''' Loads one class by assigning that class's fixed values to the public fields and recording
    ''' the id in indice_classe. Fields that a case does not assign keep their earlier contents, so
    ''' the final state can depend on which class was loaded before.
    ''' </summary>
    Public Sub parametri_classe(ByVal id As classe)
        indice_classe = id
        _GL = id
        Select Case id

            ' In each h glulam case fc0k equals fmk. All fourteen GL cases share ft90k 0.5, fc90k
            ' 2.5, fvk 3.5, E90mean 300 and Gmean 650.
            Case classe.GL20h
                fmk = 20
                ft0k = 16

                ft90k = 0.5
                fc0k = 20
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 8400
                E005 = 7000
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 340

                rm = 370

                beta_c = 0.1
                ' Each case sets three text forms. materiale is the long description, testo_id is
                ' the list text that is also copied into descrizione, and testoSintetico is the
                ' short code.
                materiale = "Lamellare GL20h (omogeneo)"
                testo_id = "Lamellare GL20h"
                testoSintetico = "GL20h"
                kn = 6.5
                kcr = 0.67
            ' Each c variant keeps the fmk of its strength but has lower ft0k and fc0k than the h
            ' variant, for example 15 and 18.5 for GL20c against 16 and 20 for GL20h.
            Case classe.GL20c
                fmk = 20
                ft0k = 15

                ft90k = 0.5
                fc0k = 18.5
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 10400
                E005 = 8600
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 355

                rm = 390
                beta_c = 0.1
                materiale = "Lamellare GL20c (combinato)"
                testo_id = "Lamellare GL20c"
                testoSintetico = "GL20c"
                kn = 6.5

                kcr = 0.67
            Case classe.GL22h
                fmk = 22
                ft0k = 17.6

                ft90k = 0.5
                fc0k = 22
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 10500
                E005 = 8800
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 370

                rm = 410
                beta_c = 0.1
                materiale = "Lamellare GL22h (omogeneo)"
                testo_id = "Lamellare GL22h"
                testoSintetico = "GL22h"
                kn = 6.5

                kcr = 0.67
            Case classe.GL22c
                fmk = 22
                ft0k = 16

                ft90k = 0.5
                fc0k = 20
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 10400
                E005 = 8600
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 355

                rm = 390
                beta_c = 0.1
                materiale = "Lamellare GL22c (combinato)"
                testo_id = "Lamellare GL22c"
                testoSintetico = "GL22c"
                kn = 6.5

                kcr = 0.67
            Case classe.GL24h
                fmk = 24
                ft0k = 19.2

                ft90k = 0.5
                fc0k = 24
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 11500
                E005 = 9600
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 385

                rm = 420
                beta_c = 0.1
                materiale = "Lamellare GL24h (omogeneo)"
                testo_id = "Lamellare GL24h"
                testoSintetico = "GL24h"
                kn = 6.5

                kcr = 0.67
            Case classe.GL24c
                fmk = 24
                ft0k = 17

                ft90k = 0.5
                fc0k = 21.5
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 11000
                E005 = 9100
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 365

                rm = 400
                beta_c = 0.1
                materiale = "Lamellare GL24c (combinato)"
                testo_id = "Lamellare GL24c"
                testoSintetico = "GL24c"
                kn = 6.5

                kcr = 0.67
            Case classe.GL26h
                fmk = 26
                ft0k = 20.8

                ft90k = 0.5
                fc0k = 26
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 12100
                E005 = 10100
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 405

                rm = 445
                beta_c = 0.1
                materiale = "Lamellare GL26h (omogeneo)"
                testo_id = "Lamellare GL26h"
                testoSintetico = "GL26h"
                kn = 6.5

                kcr = 0.67
            Case classe.GL26c
                fmk = 26
                ft0k = 19

                ft90k = 0.5
                fc0k = 23.5
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 12000
                E005 = 10000
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 385

                rm = 420
                beta_c = 0.1
                materiale = "Lamellare GL26c (combinato)"
                testo_id = "Lamellare GL26c"
                testoSintetico = "GL26c"
                kn = 6.5

                kcr = 0.67
            Case classe.GL28h
                fmk = 28
                ft0k = 22.3

                ft90k = 0.5
                fc0k = 28
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 12600
                E005 = 10500
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 425

                rm = 460
                beta_c = 0.1
                materiale = "Lamellare GL28h (omogeneo)"
                testo_id = "Lamellare GL28h"
                testoSintetico = "GL28h"
                kn = 6.5

                kcr = 0.67
            Case classe.GL28c
                fmk = 28
                ft0k = 19.5

                ft90k = 0.5
                fc0k = 24
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 12500
                E005 = 10400
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 390

                rm = 420
                beta_c = 0.1
                materiale = "Lamellare GL28c (combinato)"
                testo_id = "Lamellare GL28c"
                testoSintetico = "GL28c"
                kn = 6.5

                kcr = 0.67
            Case classe.GL30h
                fmk = 30
                ft0k = 24

                ft90k = 0.5
                fc0k = 30
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 13600
                E005 = 11300
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 430

                rm = 480
                beta_c = 0.1
                materiale = "Lamellare GL30h (omogeneo)"
                testo_id = "Lamellare GL30h"
                testoSintetico = "GL30h"
                kn = 6.5

                kcr = 0.67
            Case classe.GL30c
                fmk = 30
                ft0k = 19.5

                ft90k = 0.5
                fc0k = 24.5
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 13000
                E005 = 10800
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 390

                rm = 430
                beta_c = 0.1
                materiale = "Lamellare GL30c (combinato)"
                testo_id = "Lamellare GL30c"
                testoSintetico = "GL30c"
                kn = 6.5

                kcr = 0.67
            Case classe.GL32h
                fmk = 32
                ft0k = 25.6

                ft90k = 0.5
                fc0k = 32
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 14200
                E005 = 11800
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 440

                rm = 490
                beta_c = 0.1
                materiale = "Lamellare GL32h (omogeneo)"
                testo_id = "Lamellare GL32h"
                testoSintetico = "GL32h"
                kn = 6.5

                kcr = 0.67
            Case classe.GL32c
                fmk = 32
                ft0k = 19.5

                ft90k = 0.5
                fc0k = 24.5
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2
                E0mean = 13500
                E005 = 11200
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 400

                rm = 440
                beta_c = 0.1
                materiale = "Lamellare GL32c (combinato)"
                testo_id = "Lamellare GL32c"
                testoSintetico = "GL32c"
                kn = 6.5

                kcr = 0.67
            ' The solid C classes all have ft90k 0.4 and kn 5. None of them assigns frk, E90005,
            ' G005, Grmean or Gr005.
            Case classe.C14
                fmk = 14
                ft0k = 7.2

                ft90k = 0.4
                fc0k = 16
                fc90k = 2

                fvk = 3
                E0mean = 7000
                E005 = 4700
                E90mean = 230

                Gmean = 440
                rk = 290
                rm = 350
                beta_c = 0.1
                materiale = "Massiccio C14"
                testo_id = "Massiccio C14"
                testoSintetico = "C14"
                kn = 5

                kcr = 0.67
            Case classe.C16
                fmk = 16
                ft0k = 8.5

                ft90k = 0.4
                fc0k = 17
                fc90k = 2.2
                fvk = 3.2
                E0mean = 8000
                E005 = 5400
                E90mean = 270
                Gmean = 500
                rk = 310
                rm = 370
                beta_c = 0.1
                materiale = "Massiccio C16"
                testo_id = "Massiccio C16"
                testoSintetico = "C16"
                kn = 5

                kcr = 0.67
            Case classe.C18
                fmk = 18
                ft0k = 10

                ft90k = 0.4
                fc0k = 18
                fc90k = 2.2

                fvk = 3.4
                E0mean = 9000
                E005 = 6000
                E90mean = 300
                Gmean = 560
                rk = 320

                rm = 380
                beta_c = 0.1
                materiale = "Massiccio C18"
                testo_id = "Massiccio C18"
                testoSintetico = "C18"
                kn = 5

                kcr = 0.67
            Case classe.C20
                fmk = 20
                ft0k = 11.5

                ft90k = 0.4
                fc0k = 19
                fc90k = 2.3
                fvk = 3.6
                E0mean = 9500
                E005 = 6400
                E90mean = 320
                Gmean = 590
                rk = 330
                rm = 400
                beta_c = 0.1
                materiale = "Massiccio C20"
                testo_id = "Massiccio C20"
                testoSintetico = "C20"
                kn = 5

                kcr = 0.67
            Case classe.C22
                fmk = 22
                ft0k = 13

                ft90k = 0.4
                fc0k = 20
                fc90k = 2.4
                fvk = 3.8
                E0mean = 10000
                E005 = 6700
                E90mean = 330
                Gmean = 630
                rk = 340
                rm = 410
                beta_c = 0.1
                materiale = "Massiccio C22"
                testo_id = "Massiccio C22"
                testoSintetico = "C22"
                kn = 5

                kcr = 0.67
            Case classe.C24
                fmk = 24
                ft0k = 14.5

                ft90k = 0.4
                fc0k = 21
                fc90k = 2.5

                fvk = 4
                E0mean = 11000
                E005 = 7400
                E90mean = 370

                Gmean = 690
                rk = 350

                rm = 420
                beta_c = 0.1
                materiale = "Massiccio C24"
                testo_id = "Massiccio C24"
                testoSintetico = "C24"
                kn = 5

                kcr = 0.67
            Case classe.C27
                fmk = 27
                ft0k = 16.5

                ft90k = 0.4
                fc0k = 22
                fc90k = 2.5
                fvk = 4
                E0mean = 11500
                E005 = 7700
                E90mean = 380
                Gmean = 720
                rk = 360
                rm = 430
                beta_c = 0.1
                materiale = "Massiccio C27"
                testo_id = "Massiccio C27"
                testoSintetico = "C27"
                kn = 5

                kcr = 0.67
            Case classe.C30
                fmk = 30
                ft0k = 19

                ft90k = 0.4
                fc0k = 24
                fc90k = 2.7
                fvk = 4
                E0mean = 12000
                E005 = 8000
                E90mean = 400
                Gmean = 750

                rk = 380
                rm = 460
                beta_c = 0.1
                materiale = "Massiccio C30"
                testo_id = "Massiccio C30"
                testoSintetico = "C30"
                kn = 5

                kcr = 0.67
            Case classe.C35
                fmk = 35
                ft0k = 22.5

                ft90k = 0.4
                fc0k = 25
                fc90k = 2.7
                fvk = 4
                E0mean = 13000
                E005 = 8700
                E90mean = 430
                Gmean = 810
                rk = 390
                rm = 470

                beta_c = 0.1
                materiale = "Massiccio C35"
                testo_id = "Massiccio C35"
                testoSintetico = "C35"
                kn = 5

                kcr = 0.67
            Case classe.C40
                fmk = 40
                ft0k = 26

                ft90k = 0.4
                fc0k = 27
                fc90k = 2.8
                fvk = 4
                E0mean = 14000
                E005 = 9400
                E90mean = 470
                Gmean = 880
                rk = 400
                rm = 480

                beta_c = 0.1
                materiale = "Massiccio C40"
                testo_id = "Massiccio C40"
                testoSintetico = "C40"
                kn = 5

                kcr = 0.67
            Case classe.C45
                fmk = 45
                ft0k = 30

                ft90k = 0.4
                fc0k = 29
                fc90k = 2.9
                fvk = 4
                E0mean = 15000
                E005 = 10100
                E90mean = 500
                Gmean = 940
                rk = 410
                rm = 490

                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C45"
                testo_id = "Massiccio C45"
                testoSintetico = "C45"
                kn = 5

                kcr = 0.67
            Case classe.C50
                fmk = 50
                ft0k = 33.5

                ft90k = 0.4
                fc0k = 30
                fc90k = 3
                fvk = 4
                E0mean = 16000
                E005 = 10700
                E90mean = 530
                Gmean = 1000
                rk = 430
                rm = 520

                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C50"
                testo_id = "Massiccio C50"
                testoSintetico = "C50"
                kn = 5

                kcr = 0.67
            ' The D classes all have ft90k 0.6. Their fc90k is far above the C class of the same
            ' number, for example 4.8 for D18 against 2.2 for C18.
            Case classe.D18
                fmk = 18
                ft0k = 11

                ft90k = 0.6
                fc0k = 18

                fc90k = 4.8
                fvk = 3.5
                E0mean = 9500
                E005 = 8000
                E90mean = 630
                Gmean = 590
                rk = 475

                rm = 570

                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D18"
                testo_id = "Massiccio D18"
                testoSintetico = "D18"
                kn = 5

                kcr = 0.67
            Case classe.D24
                fmk = 24
                ft0k = 14

                ft90k = 0.6
                fc0k = 21

                fc90k = 4.9
                fvk = 3.7
                E0mean = 10000
                E005 = 8400
                E90mean = 670
                Gmean = 630
                rk = 485

                rm = 580

                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D24"
                testo_id = "Massiccio D24"
                testoSintetico = "D24"
                kn = 5

                kcr = 0.67
            Case classe.D27
                fmk = 27
                ft0k = 16

                ft90k = 0.6
                fc0k = 22

                fc90k = 5.1
                fvk = 3.8
                E0mean = 10500
                E005 = 8800
                E90mean = 700
                Gmean = 660
                rk = 510

                rm = 610

                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D27"
                testo_id = "Massiccio D27"
                testoSintetico = "D27"
                kn = 5

                kcr = 0.67
            Case classe.D30
                fmk = 30
                ft0k = 18

                ft90k = 0.6
                fc0k = 24

                fc90k = 5.3
                fvk = 3.9
                E0mean = 11000
                E005 = 9200
                E90mean = 730
                Gmean = 690
                rk = 530

                rm = 640

                beta_c = 0.1
                materiale = "Massiccio latifoglia (no pioppo) D30"
                testo_id = "Massiccio D30"
                testoSintetico = "D30"
                kn = 5

                kcr = 0.67
            Case classe.D35
                fmk = 35
                ft0k = 21

                ft90k = 0.6
                fc0k = 25

                fc90k = 5.4
                fvk = 4.1
                E0mean = 12000
                E005 = 10100
                E90mean = 800
                Gmean = 750
                rk = 540

                rm = 650

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D35"
                testo_id = "Massiccio D35"
                testoSintetico = "D35"
                kn = 5

                kcr = 0.67
            Case classe.D40
                fmk = 40
                ft0k = 24

                ft90k = 0.6
                fc0k = 27

                fc90k = 5.5
                fvk = 4.2
                E0mean = 13000
                E005 = 10900
                E90mean = 870
                Gmean = 810
                rk = 550

                rm = 660

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D40"
                testo_id = "Massiccio D40"
                testoSintetico = "D40"
                kn = 5

                kcr = 0.67
            Case classe.D45
                fmk = 45
                ft0k = 27

                ft90k = 0.6
                fc0k = 29

                fc90k = 5.8
                fvk = 4.4
                E0mean = 13500
                E005 = 11300
                E90mean = 900
                Gmean = 840
                rk = 580

                rm = 700

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D45"
                testo_id = "Massiccio D45"
                testoSintetico = "D45"
                kn = 5

                kcr = 0.67
            Case classe.D50
                fmk = 50
                ft0k = 30

                ft90k = 0.6
                fc0k = 30

                fc90k = 6.2
                fvk = 4.5
                E0mean = 14000
                E005 = 11800
                E90mean = 930
                Gmean = 880
                rk = 620

                rm = 740

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D50"
                testo_id = "Massiccio D50"
                testoSintetico = "D50"
                kn = 5

                kcr = 0.67
            Case classe.D55
                fmk = 55
                ft0k = 33

                ft90k = 0.6
                fc0k = 32

                fc90k = 6.6
                fvk = 4.7
                E0mean = 15500
                E005 = 13000
                E90mean = 1030
                Gmean = 970
                rk = 660

                rm = 790

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D55"
                testo_id = "Massiccio D55"
                testoSintetico = "D55"
                kn = 5

                kcr = 0.67
            Case classe.D60
                fmk = 60
                ft0k = 36

                ft90k = 0.6
                fc0k = 33

                fc90k = 10.5
                fvk = 4.8
                E0mean = 17000
                E005 = 14300
                E90mean = 1130
                Gmean = 1060
                rk = 700

                rm = 840

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D60"
                testo_id = "Massiccio D60"
                testoSintetico = "D60"
                kn = 5

                kcr = 0.67
            Case classe.D65
                fmk = 65
                ft0k = 39

                ft90k = 0.6
                fc0k = 35

                fc90k = 11.3
                fvk = 5
                E0mean = 18500
                E005 = 15500
                E90mean = 1230
                Gmean = 1160
                rk = 750

                rm = 900

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D65"
                testo_id = "Massiccio D65"
                testoSintetico = "D65"
                kn = 5

                kcr = 0.67
            Case classe.D70
                fmk = 70
                ft0k = 42

                ft90k = 0.6
                fc0k = 36

                fc90k = 12
                fvk = 5
                E0mean = 20000
                E005 = 16800
                E90mean = 1330
                Gmean = 1250
                rk = 800

                rm = 960

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D70"
                testo_id = "Massiccio D70"
                testoSintetico = "D70"
                kn = 5

                kcr = 0.67
            Case classe.D75
                fmk = 75
                ft0k = 45

                ft90k = 0.6
                fc0k = 37

                fc90k = 12.8
                fvk = 5
                E0mean = 22000
                E005 = 18500
                E90mean = 1470
                Gmean = 1380
                rk = 850

                rm = 1020

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D75"
                testo_id = "Massiccio D75"
                testoSintetico = "D75"
                kn = 5

                kcr = 0.67
            Case classe.D80
                fmk = 80
                ft0k = 48

                ft90k = 0.6
                fc0k = 38

                fc90k = 13.5
                fvk = 5
                E0mean = 24000
                E005 = 20200
                E90mean = 1600
                Gmean = 1500
                rk = 900

                rm = 1080

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D80"
                testo_id = "Massiccio D80"
                testoSintetico = "D80"
                kn = 5

                kcr = 0.67
            ' The last class in the display list. Its kn of 6.5 matches the glulam cases and its
            ' ft90k of 0.6 matches the D cases. Like the solid cases, it does not assign frk,
            ' E90005, G005, Grmean or Gr005.
            Case classe.GL70lat
                fmk = 70
                ft0k = 55

                ft90k = 0.6
                fc0k = 59.4

                fc90k = 10.2
                fvk = 4
                E0mean = 16700
                E005 = 15300
                E90mean = 470
                Gmean = 850
                rk = 680
                rm = 740

                beta_c = 0.1
                materiale = "Lamellare di faggio GL70"
                testo_id = "BauBuche GL70"
                testoSintetico = "GL70"
                kn = 6.5

                kcr = 0.67
            ' A value not listed above reaches the Stop statement, and no field is changed.
            Case Else
                Stop

        End Select


    End Sub
    ''' <summary>
    ''' Loads a class given in the older classeOld numbering, with its own table values, for example
    ''' ft0k 8 for C14 here against 7.2 in parametri_classe. It never sets testoSintetico, kcr, frk,
    ''' E90005, G005, Grmean or Gr005, and its glulam cases do not set rm, so all of these keep the
    ''' values of the previous load.
    ''' </summary>
    Public Sub parametri_classeOld(ByVal id As classeOld)
        ' CShort turns the enum into the number from 0 to 25 that indice2013 expects. For example,
        ' classeOld.C14 (8) becomes classe.C14 (14).
        indice_classe = indice2013(CShort(id))
        _GL = id
        ' There is no Case Else here. A value outside classeOld still updates indice_classe but
        ' leaves every table field as it was.
        Select Case id
            ' The old glulam texts contain spaces, such as "Lamellare GL 24 h", so they differ
            ' from the testo_id strings stored as descrizione in listaOrdClassi.
            Case classeOld.GL24h
                fmk = 24
                ft0k = 16.5

                ft90k = 0.4
                fc0k = 24
                fc90k = 2.7
                fvk = 2.7
                E0mean = 11600
                E005 = 9400
                E90mean = 390
                Gmean = 720
                rk = 380
                beta_c = 0.1
                materiale = "Lamellare GL 24 h (omogeneo)"
                testo_id = "Lamellare GL 24 h"
                kn = 6.5
            Case classeOld.GL24c
                fmk = 24
                ft0k = 14


                ft90k = 0.35
                fc0k = 21
                fc90k = 2.4
                fvk = 2.2
                E0mean = 11600
                E005 = 9400
                E90mean = 320
                Gmean = 590
                rk = 350
                beta_c = 0.1
                materiale = "Lamellare GL 24 c (combinato)"
                testo_id = "Lamellare GL 24 c"
                kn = 6.5
            Case classeOld.GL28h
                fmk = 28
                ft0k = 19.5

                ft90k = 0.45
                fc0k = 26.5
                fc90k = 3
                fvk = 3.2
                E0mean = 12600
                E005 = 10200
                E90mean = 420
                Gmean = 780
                rk = 410
                beta_c = 0.1
                materiale = "Lamellare GL 28 h (omogeneo)"
                testo_id = "Lamellare GL 28 h"
                kn = 6.5
            Case classeOld.GL28c
                fmk = 28
                ft0k = 16.5


                ft90k = 0.4
                fc0k = 24
                fc90k = 2.7
                fvk = 2.7
                E0mean = 12600
                E005 = 10200
                E90mean = 390
                Gmean = 720
                rk = 380
                beta_c = 0.1
                materiale = "Lamellare GL 28 c (combinato)"
                testo_id = "Lamellare GL 28 c"
                kn = 6.5
            Case classeOld.GL32h
                fmk = 32
                ft0k = 22.5

                ft90k = 0.5
                fc0k = 29
                fc90k = 3.3
                fvk = 3.8
                E0mean = 13700
                E005 = 11100
                E90mean = 460
                Gmean = 850
                rk = 430
                beta_c = 0.1
                materiale = "Lamellare GL 32 h (omogeneo)"
                testo_id = "Lamellare GL 32 h"
                kn = 6.5
            Case classeOld.GL32c
                fmk = 32
                ft0k = 19.5


                ft90k = 0.45
                fc0k = 26.5
                fc90k = 3
                fvk = 3.2
                E0mean = 13700
                E005 = 11100
                E90mean = 420
                Gmean = 780
                rk = 410
                beta_c = 0.1
                materiale = "Lamellare GL 32 c (combinato)"
                testo_id = "Lamellare GL 32 c"
                kn = 6.5
            Case classeOld.GL36h
                fmk = 36
                ft0k = 26

                ft90k = 0.6
                fc0k = 31
                fc90k = 3.6
                fvk = 4.3
                E0mean = 14700
                E005 = 11900
                E90mean = 490
                Gmean = 910
                rk = 450
                beta_c = 0.1
                materiale = "Lamellare GL 36 h (omogeneo)"
                testo_id = "Lamellare GL 36 h"
                kn = 6.5
            Case classeOld.GL36c
                fmk = 36
                ft0k = 22.5


                ft90k = 0.5
                fc0k = 29
                fc90k = 3.3
                fvk = 3.8
                E0mean = 14700
                E005 = 11900
                E90mean = 460
                Gmean = 850
                rk = 430
                beta_c = 0.1
                materiale = "Lamellare GL 36 c (combinato)"
                testo_id = "Lamellare GL 36 c"
                kn = 6.5
            ' Unlike the old glulam cases, the old C and D cases do set rm as well as rk.
            Case classeOld.C14
                fmk = 14
                ft0k = 8

                ft90k = 0.4
                fc0k = 16
                fc90k = 2

                fvk = 1.7
                E0mean = 7000
                E005 = 4700
                E90mean = 230

                Gmean = 440
                rk = 290
                rm = 350


                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 14"
                testo_id = "Massiccio C 14"
                kn = 5
            Case classeOld.C16
                fmk = 16
                ft0k = 10


                ft90k = 0.5
                fc0k = 17
                fc90k = 2.2
                fvk = 1.8
                E0mean = 8000
                E005 = 5400
                E90mean = 270
                Gmean = 500
                rk = 310
                rm = 370

                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 16"
                testo_id = "Massiccio C 16"
                kn = 5
            Case classeOld.C18
                fmk = 18
                ft0k = 11


                ft90k = 0.5
                fc0k = 18
                fc90k = 2.2

                fvk = 2
                E0mean = 9000
                E005 = 6000
                E90mean = 300
                Gmean = 560
                rk = 320

                rm = 380
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 18"
                testo_id = "Massiccio C 18"
                kn = 5
            Case classeOld.C20
                fmk = 20
                ft0k = 12

                ft90k = 0.5
                fc0k = 19
                fc90k = 2.3
                fvk = 2.2
                E0mean = 9500
                E005 = 6400
                E90mean = 320
                Gmean = 590
                rk = 330
                rm = 390
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 20"
                testo_id = "Massiccio C 20"
                kn = 5
            Case classeOld.C22
                fmk = 22
                ft0k = 13

                ft90k = 0.5
                fc0k = 20
                fc90k = 2.4
                fvk = 2.4
                E0mean = 10000
                E005 = 6700
                E90mean = 330
                Gmean = 630
                rk = 340
                rm = 410
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 22"
                testo_id = "Massiccio C 22"
                kn = 5
            Case classeOld.C24
                fmk = 24
                ft0k = 14

                ft90k = 0.5
                fc0k = 21
                fc90k = 2.5
                fvk = 2.5
                E0mean = 11000
                E005 = 7400
                E90mean = 370
                Gmean = 690
                rk = 350
                rm = 420
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 24"
                testo_id = "Massiccio C 24"
                kn = 5
            Case classeOld.C27
                fmk = 27
                ft0k = 16

                ft90k = 0.6
                fc0k = 22
                fc90k = 2.6
                fvk = 2.8
                E0mean = 11500
                E005 = 7700
                E90mean = 380
                Gmean = 720
                rk = 370
                rm = 450
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 27"
                testo_id = "Massiccio C 27"
                kn = 5
            Case classeOld.C30
                fmk = 30
                ft0k = 18

                ft90k = 0.6
                fc0k = 23
                fc90k = 2.7
                fvk = 3
                E0mean = 12000
                E005 = 8000
                E90mean = 400
                Gmean = 750
                rk = 380
                rm = 460
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 30"
                testo_id = "Massiccio C 30"
                kn = 5
            Case classeOld.C35
                fmk = 35
                ft0k = 21

                ft90k = 0.6
                fc0k = 25
                fc90k = 2.8
                fvk = 3.4
                E0mean = 13000
                E005 = 8700
                E90mean = 430
                Gmean = 810
                rk = 400
                rm = 480
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 35"
                testo_id = "Massiccio C 35"
                kn = 5
            Case classeOld.C40
                fmk = 40
                ft0k = 24

                ft90k = 0.6
                fc0k = 26
                fc90k = 2.9
                fvk = 3.8
                E0mean = 14000
                E005 = 9400
                E90mean = 470
                Gmean = 880
                rk = 420
                rm = 500
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 40"
                testo_id = "Massiccio C 40"
                kn = 5
            Case classeOld.C45
                fmk = 45
                ft0k = 27

                ft90k = 0.6
                fc0k = 27
                fc90k = 3.1
                fvk = 3.8
                E0mean = 15000
                E005 = 10000
                E90mean = 500
                Gmean = 940
                rk = 440
                rm = 520
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 45"
                testo_id = "Massiccio C 45"
                kn = 5
            Case classeOld.C50
                fmk = 50
                ft0k = 30

                ft90k = 0.6
                fc0k = 29
                fc90k = 3.2
                fvk = 3.8
                E0mean = 16000
                E005 = 10700
                E90mean = 530
                Gmean = 1000
                rk = 460
                rm = 550
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 50"
                testo_id = "Massiccio C 50"
                kn = 5



            ' The old D list holds only D30, D35, D40, D50, D60 and D70. Classes such as D18 or
            ' D45 can be loaded only through parametri_classe.
            Case classeOld.D30
                fmk = 30
                ft0k = 18

                ft90k = 0.6
                fc0k = 23

                fc90k = 8
                fvk = 3
                E0mean = 10000
                E005 = 8000
                E90mean = 690
                Gmean = 600
                rk = 530

                rm = 640

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 30"
                testo_id = "Massiccio D 30"
                kn = 5
            Case classeOld.D35
                fmk = 35
                ft0k = 21

                ft90k = 0.6
                fc0k = 25

                fc90k = 8.4
                fvk = 3.4
                E0mean = 10000
                E005 = 8700
                E90mean = 690
                Gmean = 650
                rk = 560

                rm = 670
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 35"
                testo_id = "Massiccio D 35"
                kn = 5
            Case classeOld.D40
                fmk = 40
                ft0k = 24

                ft90k = 0.6
                fc0k = 26

                fc90k = 8.8
                fvk = 3.8
                E0mean = 11000
                E005 = 9400
                E90mean = 750
                Gmean = 700
                rk = 590
                rm = 700

                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 40"
                testo_id = "Massiccio D 40"
                kn = 5
            Case classeOld.D50
                fmk = 50
                ' Statements separated by colons on one line run in order, exactly as they would
                ' on separate lines.
                ft0k = 30: ft90k = 0.6: fc0k = 29: fc90k = 9.7: fvk = 4.6: E0mean = 14000
                E005 = 11800
                E90mean = 930
                Gmean = 880
                rk = 650
                rm = 780
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 50"
                testo_id = "Massiccio D 50"
                kn = 5
            Case classeOld.D60
                fmk = 60
                ft0k = 36: ft90k = 0.6: fc0k = 32: fc90k = 10.5: fvk = 5.3
                E0mean = 17000
                E005 = 14300
                E90mean = 1130
                Gmean = 1030
                rk = 700
                rm = 840
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 60"
                testo_id = "Massiccio D 60"
                kn = 5
            Case classeOld.D70
                fmk = 70
                ft0k = 42: ft90k = 0.6: fc0k = 34: fc90k = 13.5: fvk = 6
                E0mean = 20000
                E005 = 16800
                E90mean = 1330
                Gmean = 1250
                rk = 900
                rm = 1080
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 70"
                testo_id = "Massiccio D 70"
                kn = 5

        End Select


    End Sub
    ''' <summary>
    ''' carica la lista delle classi nella listbox o combobox indicata
    ''' Assegna come Tag alla listbox/combobox il codice della classe
    ''' </summary>
    Public Sub carica_lista_classi(ByVal lb As ComboBox)

        ' Clearing first means a repeated call replaces the items instead of appending a second
        ' set.
        lb.Items.Clear()
        ' With OwnerDrawFixed the combo raises DrawItem for each item at the fixed ItemHeight of
        ' 18 pixels instead of drawing the item text itself.
        lb.DrawMode = DrawMode.OwnerDrawFixed
        lb.ItemHeight = 18

        With lb
            ' Declared as classe but used only as a counter from 0 to 40 that indexes
            ' listaOrdClassi and codici, not as a class value.
            Dim conta As classe
            ' A position-to-class table: codici(i) is the numeric classe of combo item i. For
            ' example, item 27 gives 32, which is D24.
            Dim codici(no_cl - 1) As Short
            ' Visits every slot, so the combo gets 41 items in the constructor's order.
            For conta = 0 To no_cl - 1
                codici(conta) = listaOrdClassi(conta).indice
                ' The class is reloaded only to obtain its testo_id. As a side effect, the object
                ' ends up holding GL70lat's values, whatever class was loaded before the call.
                Me.parametri_classe(listaOrdClassi(conta).indice)
                ' The item text is the same string that the constructor stored as descrizione for
                ' this slot.
                .Items.Add(Me.testo_id)
            Next
            ' Tag holds the Short array itself. Reading it back requires a cast to Short() before
            ' indexing with SelectedIndex.
            lb.Tag = codici
        End With
    End Sub
    ''' <summary>
    ''' Shows the class currently held in the fields as ten rows of label, value and unit. The
    ''' fields are read as they are, so the caller must call parametri_classe for the wanted class
    ''' first.
    ''' </summary>
    Public Sub carica_lista_caratteristiche(ByVal lsv_GL_car As ListView, ByVal sel_ As Short)

        With lsv_GL_car
            ' ListView.Clear removes columns as well as items, so the three columns are added
            ' again on every call.
            .Clear()
            ' Details view is needed for the value and unit subitems to appear as columns.
            .View = View.Details
            .GridLines = True
            ' The headers are empty strings. The widths of 50, 60 and 48 pixels hold the label,
            ' the value and the unit.
            .Columns.Add("", 50, HorizontalAlignment.Left)
            .Columns.Add("", 60, HorizontalAlignment.Left)
            .Columns.Add("", 48, HorizontalAlignment.Left)
            ' Each row is added as an item whose text is the label. Its two subitems then fill the
            ' value and unit columns.
            .Items.Add("fm,k")
            ' Items(n) works only because rows are added in order, so index n is the row just
            ' added; inserting a row means renumbering every later index. "#0.00" gives two
            ' decimals, so an ft0k of 7.2 appears as 7.20, with the decimal separator of the
            ' current culture.
            .Items(0).SubItems.Add(Format(fmk, "#0.00"))
            .Items(0).SubItems.Add("N/mmq")
            .Items.Add("ft,0,k")
            .Items(1).SubItems.Add(Format(ft0k, "#0.00"))
            .Items(1).SubItems.Add("N/mmq")
            .Items.Add("ft,90,k")
            .Items(2).SubItems.Add(Format(ft90k, "#0.00"))
            .Items(2).SubItems.Add("N/mmq")
            .Items.Add("fc,0,k")
            .Items(3).SubItems.Add(Format(fc0k, "#0.00"))
            .Items(3).SubItems.Add("N/mmq")
            .Items.Add("fc,90,k")
            .Items(4).SubItems.Add(Format(fc90k, "#0.00"))
            .Items(4).SubItems.Add("N/mmq")
            .Items.Add("fv,k")
            .Items(5).SubItems.Add(Format(fvk, "#0.00"))
            .Items(5).SubItems.Add("N/mmq")
            ' The two moduli rows use the same N/mmq unit as the strengths.
            .Items.Add("E0,mean")
            .Items(6).SubItems.Add(Format(E0mean, "#0.00"))
            .Items(6).SubItems.Add("N/mmq")
            .Items.Add("E0,05")
            .Items(7).SubItems.Add(Format(E005, "#0.00"))
            .Items(7).SubItems.Add("N/mmq")
            .Items.Add("Gmean")
            .Items(8).SubItems.Add(Format(Gmean, "#0.00"))
            .Items(8).SubItems.Add("N/mmq")
            ' rk is the only row with a density unit. frk, E90mean, rm and the other fields are
            ' not listed.
            .Items.Add("rk")
            .Items(9).SubItems.Add(Format(rk, "#0.00"))
            .Items(9).SubItems.Add("Kg/mc")
        End With

    End Sub
    ''' <summary>
    ''' Scans forward from slot 0 and returns the position of the first entry whose indice equals
    ''' indiceClasse; for listaOrdClassi and classe.D24 the result is 27. Because the method is
    ''' Shared it works on any array passed in, which must have at least no_cl entries. If nothing
    ''' matches, ind keeps its default 0, the same result as a match in slot 0.
    ''' </summary>
    Public Shared Function tornaIndice(ByVal lista() As listaOrdinataClassi, ByVal indiceClasse As classe) As Short
        'torna l'indice della classe cercato (l'indice è quello della lista nella selezione combo)
        Dim conta As Short = 0
        Dim ind As Short
        Do While conta <= no_cl - 1
            ' Only the indice field of each entry is compared; descrizione and indiceOrdine play
            ' no part.
            If lista(conta).indice = indiceClasse Then
                ind = conta
                Exit Do
            End If

            conta += 1
        Loop
        ' ind is set only on a match, so it is 0 when the loop ends without finding the class.
        Return ind

    End Function

    ''' <summary>
    ''' A default property, so for an instance p, p(13) returns classe.C24. Old GL24h to GL32c map
    ''' to the classes of the same name. Old GL36h and GL36c (6 and 7) map to GL32h and GL32c,
    ''' because classe has no GL36 member. A number outside 0 to 25 matches no case, so the getter
    ''' ends without Return and yields the default value 0, which is GL20h.
    ''' </summary>
    Default Public ReadOnly Property indice2013(ByVal indicePre As Short) As classe
        Get

            Select Case indicePre
                Case 0
                    Return classe.GL24h
                Case 1
                    Return classe.GL24c
                Case 2
                    Return classe.GL28h
                Case 3
                    Return classe.GL28c
                Case 4
                    Return classe.GL32h
                Case 5
                    Return classe.GL32c
                Case 6
                    Return classe.GL32h
                Case 7
                    Return classe.GL32c
                ' Old C14 to C50 (8 to 19) map to classe values 14 to 25, a constant shift of 6.
                Case 8
                    Return classe.C14
                Case 9
                    Return classe.C16
                Case 10
                    Return classe.C18
                Case 11
                    Return classe.C20
                Case 12
                    Return classe.C22
                Case 13
                    Return classe.C24
                Case 14
                    Return classe.C27
                Case 15
                    Return classe.C30
                Case 16
                    Return classe.C35
                Case 17
                    Return classe.C40
                Case 18
                    Return classe.C45
                Case 19
                    Return classe.C50
                ' Old D values 20 to 25 map to D30, D35, D40, D50, D60 and D70, whose values in
                ' classe are 26 to 31.
                Case 20
                    Return classe.D30
                Case 21
                    Return classe.D35
                Case 22
                    Return classe.D40
                Case 23
                    Return classe.D50
                Case 24
                    Return classe.D60
                Case 25
                    Return classe.D70
            End Select
        End Get
    End Property


End Class
