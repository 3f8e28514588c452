' Keeps the strength, stiffness and text values of one timber class at a time in public fields,
' and replaces them all whenever a class is chosen. parametri_classe loads any member of the
' classe enum. The indice_Classe setter and the constructor both go through it, and it records the
' chosen class that CL and indice_Classe read back. The constructor calls it once per class to
' build listaOrdClassi, a fixed display order, which the ComboBox overload of carica_lista_classi
' uses to map combo rows back to classes. parametri_classeOld fills the same fields from the
' separate classeOld table with texts from an indexed string table, and minimo picks the lower of
' two class numbers.
Imports Ixvalio.Gestione_lingua
<Serializable()> _
Public Class ParametriLegno_EN14080_EN14081
    ''' <summary>
    ''' Long description of the loaded class. Every case of both loaders overwrites it:
    ''' parametri_classe uses a literal, parametri_classeOld uses an entry of
    ''' str_ParametriLegnoEN14080EN14081.
    ''' </summary>
    Public materiale As String
    Public tipo As tipo_legno  'ok
    <Serializable()> _
    Public Enum tipo_legno
        Massiccio
        lamellare
    End Enum
    ''' <summary>
    ''' Separate, older numbering, used only by parametri_classeOld. Its values 0..18 do not line up
    ''' with classe (GL24h is 0 here but 4 in classe, C14 is 8 here but 14 there), so a number taken
    ''' from one enum cannot be read as a member of the other.
    ''' </summary>
    Public Enum classeOld
        GL24h = 0  'ok  Lamellare incollato, simmetrico, omogeneo 
        GL24c = 1  'ok  Lamellare incollato, simmetrico, combinato 
        GL28h = 2  'ok  Lamellare incollato, simmetrico, omogeneo 
        GL28c = 3  'ok  Lamellare incollato, simmetrico, combinato 
        GL32h = 4  'ok  Lamellare incollato, simmetrico, omogeneo 
        GL32c = 5  'ok  Lamellare incollato, simmetrico, combinato 
        GL36h = 6  'ok  Lamellare incollato, simmetrico, omogeneo 
        GL36c = 7  'ok  Lamellare incollato, simmetrico, combinato 
        C14 = 8
        C16 = 9
        C18 = 10
        C20 = 11
        C22 = 12
        C24 = 13
        C27 = 14
        C30 = 15
        C35 = 16
        C40 = 17
        D30 = 18 'pioppo
    End Enum
    ''' <summary>
    ''' Current numbering, used by parametri_classe, both list loaders and minimo. Values are not
    ''' grouped by strength: glulam is 0..13, softwood C is 14..25 and hardwood D30..D70 is 26..31.
    ''' D24, GL70lat, D18 and D27..D80 were then appended as 32..40, so numeric order differs from
    ''' display order; listaOrdClassi carries the display order.
    ''' </summary>
    Public Enum classe
        GL20h = 0
        GL20c = 1
        GL22h = 2
        GL22c = 3
        GL24h = 4
        GL24c = 5
        GL26h = 6
        GL26c = 7
        GL28h = 8
        GL28c = 9
        GL30h = 10
        GL30c = 11
        GL32h = 12
        GL32c = 13
        C14 = 14
        C16 = 15
        C18 = 16
        C20 = 17
        C22 = 18
        C24 = 19
        C27 = 20
        C30 = 21
        C35 = 22
        C40 = 23
        C45 = 24
        C50 = 25
        D30 = 26
        D35 = 27
        D40 = 28
        D50 = 29
        D60 = 30
        D70 = 31
        D24 = 32
        GL70lat = 33
        D18 = 34
        D27 = 35
        D45 = 36
        D55 = 37
        D65 = 38
        D75 = 39
        D80 = 40
    End Enum
    ''' <summary>
    ''' testo_id is the label that goes into lists and into descrizione, and testoSintetico is the
    ''' bare class code such as "C24". Each load overwrites both, so read them right after the call
    ''' that loaded the class you want.
    ''' </summary>
    Public testo_id, testoSintetico As String

    ''' <summary>
    ''' Strength values of the loaded class, in N/mm2 per the code's own comments. Every case of
    ''' parametri_classe assigns all six, so they never carry over between classe loads.
    ''' </summary>
    Public fmk, ft0k, ft90k, fc0k, fc90k, fvk As Single 'caratteristiche di resistenza
    ''' <summary>
    ''' Stiffness values of the loaded class. In each table entry E005 is below E0mean, for example
    ''' C24 gives 7400 against 11000.
    ''' </summary>
    Public E0mean, E005, E90mean, Gmean As Single 'Caratteristiche di deformazione
    ''' <summary>
    ''' Every case of both loaders assigns these, except that the glulam cases of
    ''' parametri_classeOld do not assign rm, which then keeps the previous value.
    ''' </summary>
    Public rk, rm As Single
    ''' <summary>
    ''' Only the glulam cases GL20h..GL32c of parametri_classe assign frk, each with 1.2. The solid
    ''' C and D cases, GL70lat and every parametri_classeOld case leave whatever value was there
    ''' before.
    ''' </summary>
    Public frk As Single  'Bending strength perpendicular to the grain  in N/mm2 (???????)

    'Secondo UNI EN 1194
    Public E90005, G005, Grmean, Gr005 As Single
    'E_90_mean Modulo elastico medio perpendicolare alla fibratura, valore medio
    'E_90_005 Modulo elastico minimo perpendicolare alla fibratura, valore 5% frattile
    'G_mean modulo di taglio con caratt. mec. standartd
    'G_005 modulo di taglio con caratt. mec. minime
    'G_r_mean modulo di taglio medio associato alle resistenze caratt.
    'G_r_005
    Public kcr As Single   'coeff di interazione per effetti di essiccazione 0.67
    ''' <summary>
    ''' Every case of both loaders sets beta_c to 0.1, whatever the family.
    ''' </summary>
    Public beta_c As Single 'fattore per la curvatura del legno lamellare curvato.

    ''' <summary>
    ''' Each glulam case sets this to 6.5, GL70lat included, and each solid C or D case sets it to
    ''' 5, in both loaders.
    ''' </summary>
    Public kn As Single

    ''' <summary>
    ''' Class last loaded, written at the start of each loader before its Select runs and returned
    ''' through CL.
    ''' </summary>
    Private _CL As classe
    ''' <summary>
    ''' Count of classe members, values 0..40. It sizes listaOrdClassi and the ComboBox row lookup,
    ''' and both list loops stop at D80 = 40. A member added later needs this count, those loop
    ''' bounds and a new constructor block raised together.
    ''' </summary>
    Private Const no_cl As Int16 = 41  'numero di classi di legno
    ''' <summary>
    ''' Count of classeOld members, values 0..18.
    ''' </summary>
    Private Const no_clOld As Int16 = 19

    ''' <summary>
    ''' Declared without an As clause, so it returns Object holding the boxed classe value. Callers
    ''' need a conversion before comparing it as an enum. It reports the same class as indice_Classe
    ''' after every load.
    ''' </summary>
    Public ReadOnly Property CL()
        Get
            Return _CL
        End Get
    End Property
    ''' <summary>
    ''' Backing value for indice_Classe, written as the first step of each loader.
    ''' </summary>
    Private indice_classe_ As classe

    ''' <summary>
    ''' Reading returns the last loaded class. Assigning runs the full loader, so every design field
    ''' of this instance is replaced: setting C24 gives fmk = 24 and E0mean = 11000.
    ''' </summary>
    Public Property indice_Classe As classe
        Get
            Return indice_classe_
        End Get
        Set(ByVal value As classe)
            ' The setter stores nothing itself; parametri_classe writes indice_classe_ before
            ' filling the fields.
            parametri_classe(value)
        End Set

    End Property
    ''' <summary>
    ''' One row of the display list: the class it stands for, the label shown for it and its row
    ''' position.
    ''' </summary>
    <Serializable()> _
    Public Structure listaOrdinataClassi
        ''' <summary>
        ''' Enum value of this row, read by the ComboBox loader to build its row-to-class array.
        ''' </summary>
        Public indice As classe
        ''' <summary>
        ''' Copy of testo_id taken right after the constructor loaded this row's class.
        ''' </summary>
        Public descrizione As String
        ''' <summary>
        ''' Equals the entry's own array index, as the constructor writes it.
        ''' </summary>
        Public indiceOrdine As Int16
    End Structure
    ''' <summary>
    ''' 41 rows (0..no_cl - 1) in display order, filled by the constructor. Rows 0..25 coincide with
    ''' their enum values, but from row 26 on they differ: row 26 is D18 (34), row 29 is D30 (26)
    ''' and row 40 is GL70lat (33).
    ''' </summary>
    Public listaOrdClassi(no_cl - 1) As listaOrdinataClassi
    ''' <summary>
    ''' Builds listaOrdClassi by loading each class in turn and copying its label, so the order of
    ''' these blocks is the order users see in the ComboBox. Reordering the blocks changes what a
    ''' given sel means there. Because every block reloads the fields, a new instance ends up
    ''' holding the values of the last block, GL70lat, and indice_Classe reads GL70lat until another
    ''' class is set.
    ''' </summary>
    Public Sub New()
        ' Row counter, raised after each block and ending at 40, the last valid index of the
        ' 41-element array.
        Dim i_c As Int16 = 0
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL20h
        listaOrdClassi(i_c).indice = classe.GL20h
        parametri_classe(classe.GL20h)
        ' descrizione must be read after parametri_classe; before that call testo_id still holds
        ' the previous row's class.
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL20c
        listaOrdClassi(i_c).indice = classe.GL20c
        parametri_classe(classe.GL20c)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL22h
        listaOrdClassi(i_c).indice = classe.GL22h
        parametri_classe(classe.GL22h)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL22c
        listaOrdClassi(i_c).indice = classe.GL22c
        parametri_classe(classe.GL22c)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL24h
        listaOrdClassi(i_c).indice = classe.GL24h
        parametri_classe(classe.GL24h)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL24c
        listaOrdClassi(i_c).indice = classe.GL24c
        parametri_classe(classe.GL24c)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL26h
        listaOrdClassi(i_c).indice = classe.GL26h
        parametri_classe(classe.GL26h)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL26c
        listaOrdClassi(i_c).indice = classe.GL26c
        parametri_classe(classe.GL26c)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL28h
        listaOrdClassi(i_c).indice = classe.GL28h
        parametri_classe(classe.GL28h)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL28c
        listaOrdClassi(i_c).indice = classe.GL28c
        parametri_classe(classe.GL28c)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL30h
        listaOrdClassi(i_c).indice = classe.GL30h
        parametri_classe(classe.GL30h)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL30c
        listaOrdClassi(i_c).indice = classe.GL30c
        parametri_classe(classe.GL30c)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL32h
        listaOrdClassi(i_c).indice = classe.GL32h
        parametri_classe(classe.GL32h)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL32c
        listaOrdClassi(i_c).indice = classe.GL32c
        parametri_classe(classe.GL32c)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C14
        listaOrdClassi(i_c).indice = classe.C14
        parametri_classe(classe.C14)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C16
        listaOrdClassi(i_c).indice = classe.C16
        parametri_classe(classe.C16)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C18
        listaOrdClassi(i_c).indice = classe.C18
        parametri_classe(classe.C18)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C20
        listaOrdClassi(i_c).indice = classe.C20
        parametri_classe(classe.C20)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C22
        listaOrdClassi(i_c).indice = classe.C22
        parametri_classe(classe.C22)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C24
        listaOrdClassi(i_c).indice = classe.C24
        parametri_classe(classe.C24)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C27
        listaOrdClassi(i_c).indice = classe.C27
        parametri_classe(classe.C27)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C30
        listaOrdClassi(i_c).indice = classe.C30
        parametri_classe(classe.C30)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C35
        listaOrdClassi(i_c).indice = classe.C35
        parametri_classe(classe.C35)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C40
        listaOrdClassi(i_c).indice = classe.C40
        parametri_classe(classe.C40)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C45
        listaOrdClassi(i_c).indice = classe.C45
        parametri_classe(classe.C45)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.C50
        listaOrdClassi(i_c).indice = classe.C50
        parametri_classe(classe.C50)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        ' Hardwood rows follow rising strength (D18, D24, D27, D30, …). In enum order D18, D24 and
        ' D27 come after D70, which is why rows and enum values part ways from here on.
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D18
        listaOrdClassi(i_c).indice = classe.D18
        parametri_classe(classe.D18)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D24
        listaOrdClassi(i_c).indice = classe.D24
        parametri_classe(classe.D24)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D27
        listaOrdClassi(i_c).indice = classe.D27
        parametri_classe(classe.D27)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D30
        listaOrdClassi(i_c).indice = classe.D30
        parametri_classe(classe.D30)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D35
        listaOrdClassi(i_c).indice = classe.D35
        parametri_classe(classe.D35)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D40
        listaOrdClassi(i_c).indice = classe.D40
        parametri_classe(classe.D40)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D45
        listaOrdClassi(i_c).indice = classe.D45
        parametri_classe(classe.D45)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D50
        listaOrdClassi(i_c).indice = classe.D50
        parametri_classe(classe.D50)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D55
        listaOrdClassi(i_c).indice = classe.D55
        parametri_classe(classe.D55)
        listaOrdClassi(i_c).descrizione = testo_id

        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D60
        listaOrdClassi(i_c).indice = classe.D60
        parametri_classe(classe.D60)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D65
        listaOrdClassi(i_c).indice = classe.D65
        parametri_classe(classe.D65)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D70
        listaOrdClassi(i_c).indice = classe.D70
        parametri_classe(classe.D70)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D75
        listaOrdClassi(i_c).indice = classe.D75
        parametri_classe(classe.D75)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.D80
        listaOrdClassi(i_c).indice = classe.D80
        parametri_classe(classe.D80)
        listaOrdClassi(i_c).descrizione = testo_id
        i_c += 1
        ' GL70lat is placed last, at row 40, although its enum value is 33, so it is the class the
        ' instance holds once the constructor finishes.
        listaOrdClassi(i_c).indiceOrdine = i_c ' Class.GL70lat
        listaOrdClassi(i_c).indice = classe.GL70lat
        parametri_classe(classe.GL70lat)
        listaOrdClassi(i_c).descrizione = testo_id

    End Sub
    ''' <summary>
    ''' Loads every design field for class id through a Select with one case per classe member (all
    ''' 41). Fields a case does not assign keep the values of the previous call: the solid C and D
    ''' cases and GL70lat do not touch frk, E90005, G005, Grmean or Gr005. Every case sets kcr to
    ''' 0.67.
    ''' </summary>
    Public Sub parametri_classe(ByVal id As classe)

        ' Recorded before the Select, so even an id that matches no case changes what CL and
        ' indice_Classe report.
        indice_classe_ = id
        _CL = id
        Select Case id
            ' Glulam cases GL20h..GL32c share ft90k 0.5, fc90k 2.5, fvk 3.5, frk 1.2, E90mean 300,
            ' E90005 250, Gmean 650, G005 540, Grmean 65 and Gr005 54. Grmean and Gr005 are one
            ' tenth of Gmean and G005. Only fmk, ft0k, fc0k, E0mean, E005, rk and rm vary from
            ' class to class.
            Case classe.GL20h ' Lamellare incollato, simmetrico, omogeneo
                ' In the h cases fc0k equals fmk, and ft0k is 0.8 × fmk: 0.8 × 20 = 16 here and
                ' 0.8 × 32 = 25.6 for GL32h. GL28h uses 22.3.
                fmk = 20
                ft0k = 16
                ft90k = 0.5
                fc0k = 20
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2 'NACHWEISE "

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
                beta_c = 0.1  'Simmetrico
                materiale = "Lamellare GL20h (omogeneo)"
                testo_id = "Lamellare GL20h"
                testoSintetico = "GL20h"
                kn = 6.5
                kcr = 0.67
            ' Each c case keeps the fmk of its h partner but has lower ft0k and fc0k, here 15 and
            ' 18.5 against GL20h's 16 and 20.
            Case classe.GL20c '/ Lamellare incollato, simmetrico, combinato
                fmk = 20
                ft0k = 15
                ft90k = 0.5
                fc0k = 18.5
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2 'NACHWEISE "

                E0mean = 10400
                E005 = 8600
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 355  '?
                rm = 390  '?
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL20c (combinato)"
                testo_id = "Lamellare GL20c"
                testoSintetico = "GL20c"
                kn = 6.5
                kcr = 0.67

            Case classe.GL22h '/ Lamellare incollato, simmetrico, omogeneo
                fmk = 22 ' Bending strength in N/mm2
                ft0k = 17.6
                ft90k = 0.5
                fc0k = 22
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2 'NACHWEISE "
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
                beta_c = 0.1  'Simmetrico
                materiale = "Lamellare GL22h (omogeneo)"
                testo_id = "Lamellare GL22h"
                testoSintetico = "GL22h"
                kn = 6.5
                kcr = 0.67

            Case classe.GL22c ' / Lamellare incollato, simmetrico, combinato'
                fmk = 22 ' Bending strength in N/mm2
                ft0k = 16
                ft90k = 0.5
                fc0k = 20
                fc90k = 2.5
                fvk = 3.5
                frk = 1.2 'NACHWEISE "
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
                beta_c = 0.1  'Simmetrico
                materiale = "Lamellare GL22c (combinato)"
                testo_id = "Lamellare GL22c"
                testoSintetico = "GL22c"
                kn = 6.5
                kcr = 0.67

            Case classe.GL24h ' CASE "Lamellare incollato, simmetrico, omogeneo"
                fmk = 24 ' Bending strength in N/mm 2 | 12
                ft0k = 19.2 '| 14.4
                ft90k = 0.5 ' | 0.45
                fc0k = 24  '| 24
                fc90k = 2.5 '| 2.8
                fvk = 3.5 '| 3.2
                frk = 1.2 'NACHWEISE "
                E0mean = 11500
                E005 = 9600
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 385 '
                rm = 420 '
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL24h (omogeneo)"
                testo_id = "Lamellare GL24h"
                testoSintetico = "GL24h"
                kn = 6.5
                kcr = 0.67
            Case classe.GL24c '"Lamellare incollato, simmetrico, combinato"
                fmk = 24 ' Bending strength in N/mm 2 | 12
                ft0k = 17  '14.4
                ft90k = 0.5 ' | 0.35
                fc0k = 21.5  '21
                fc90k = 2.5 '2.2
                fvk = 3.5 '1.8
                frk = 1.2 'NACHWEISE "
                E0mean = 11000
                E005 = 9100
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 365 '
                rm = 400
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL24c (combinato)"
                testo_id = "Lamellare GL24c"
                testoSintetico = "GL24c"
                kn = 6.5
                kcr = 0.67
            Case classe.GL26h '' "Lamellare incollato, simmetrico, omogeneo"
                fmk = 26 ' Bending strength in N/mm 2 | 12
                ft0k = 20.8 '| 14.4
                ft90k = 0.5 ' | 0.45
                fc0k = 26  '| 24
                fc90k = 2.5 '| 2.8
                fvk = 3.5 '| 3.2
                frk = 1.2 'NACHWEISE "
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
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL26h (omogeneo)"
                testo_id = "Lamellare GL26h"
                testoSintetico = "GL26h"
                kn = 6.5
                kcr = 0.67
            Case classe.GL26c '"Lamellare incollato, simmetrico, combinato"
                fmk = 26 ' Bending strength in N/mm 2 | 12
                ft0k = 19    ' | 14.4
                ft90k = 0.5 ' | 0.35
                fc0k = 23.5  '21
                fc90k = 2.5 '2.2
                fvk = 3.5 '1.8
                frk = 1.2 'NACHWEISE "
                E0mean = 12000
                E005 = 10000
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 385 '
                rm = 420
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL26c (combinato)"
                testo_id = "Lamellare GL26c"
                testoSintetico = "GL26c"
                kn = 6.5
                kcr = 0.67
            Case classe.GL28h '"Lamellare incollato, simmetrico, omogeneo"
                fmk = 28 ' Bending strength in N/mm 2 | 12
                ft0k = 22.3 '| 14.4
                ft90k = 0.5 ' | 0.45
                fc0k = 28  '| 24
                fc90k = 2.5 '| 2.8
                fvk = 3.5 '| 3.2
                frk = 1.2 'NACHWEISE "
                E0mean = 12600
                E005 = 10500
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 425 '
                rm = 460 '
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL28h (omogeneo)"
                testo_id = "Lamellare GL28h"
                testoSintetico = "GL28h"
                kn = 6.5
                kcr = 0.67
            Case classe.GL28c '"Lamellare incollato, simmetrico, combinato"
                fmk = 28 ' Bending strength in N/mm 2 | 12
                ft0k = 19.5    ' | 14.4
                ft90k = 0.5 ' | 0.35
                fc0k = 24  '21
                fc90k = 2.5 '2.2
                fvk = 3.5 '1.8
                frk = 1.2 'NACHWEISE "
                E0mean = 12500
                E005 = 10400
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 390 '
                rm = 420
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL28c (combinato)"
                testo_id = "Lamellare GL28c"
                testoSintetico = "GL28c"
                kn = 6.5
                kcr = 0.67
            Case classe.GL30h '"Lamellare incollato, simmetrico, omogeneo" 
                fmk = 30 ' Bending strength in N/mm 2 | 12
                ft0k = 24 '| 14.4
                ft90k = 0.5 ' | 0.45
                fc0k = 30  '| 24
                fc90k = 2.5 '| 2.8
                fvk = 3.5 '| 3.2
                frk = 1.2 'NACHWEISE "
                E0mean = 13600
                E005 = 11300
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 430 '
                rm = 480 '
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL30h (omogeneo)"
                testo_id = "Lamellare GL30h"
                testoSintetico = "GL30h"
                kn = 6.5
                kcr = 0.67
            Case classe.GL30c ' "Lamellare incollato, simmetrico, combinato"   
                fmk = 30 ' Bending strength in N/mm 2 | 12
                ft0k = 19.5    ' | 14.4
                ft90k = 0.5 ' | 0.35
                fc0k = 24.5  '21
                fc90k = 2.5 '2.2
                fvk = 3.5 '1.8
                frk = 1.2 'NACHWEISE "
                E0mean = 13000
                E005 = 10800
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 390 '
                rm = 430
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL30c (combinato)"
                testo_id = "Lamellare GL30c"
                testoSintetico = "GL30c"
                kn = 6.5
                kcr = 0.67
            Case classe.GL32h ' "Lamellare incollato, simmetrico, omogeneo"  
                fmk = 32 ' Bending strength in N/mm 2 | 12
                ft0k = 25.6 '| 14.4
                ft90k = 0.5 ' | 0.45
                fc0k = 32  '| 24
                fc90k = 2.5 '| 2.8
                fvk = 3.5 '| 3.2
                frk = 1.2 'NACHWEISE "
                E0mean = 14200
                E005 = 11800
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 440 '
                rm = 490 '
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL32h (omogeneo)"
                testo_id = "Lamellare GL32h"
                testoSintetico = "GL32h"
                kn = 6.5
                kcr = 0.67
            Case classe.GL32c ' "Lamellare incollato, simmetrico, combinato"
                fmk = 32 ' Bending strength in N/mm 2 | 12
                ft0k = 19.5  '  | 14.4
                ft90k = 0.5 ' | 0.35
                fc0k = 24.5 ' '21
                fc90k = 2.5 '2.2
                fvk = 3.5 '1.8
                frk = 1.2 'NACHWEISE "
                E0mean = 13500
                E005 = 11200
                E90mean = 300
                E90005 = 250
                Gmean = 650
                G005 = 540
                Grmean = 65
                Gr005 = 54
                rk = 400 '
                rm = 440
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare GL32c (combinato)"
                testo_id = "Lamellare GL32c"
                testoSintetico = "GL32c"
                kn = 6.5
                kcr = 0.67


                'Massiccio

            Case classe.C14 '"Massiccio C14"
                ' Solid softwood cases C14..C50 set ft90k to 0.4 in each and fmk to the number in
                ' the class name (C24 gives fmk = 24). They carry no frk, E90005, G005, Grmean or
                ' Gr005 lines.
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C14"
                testo_id = "Massiccio C14"
                testoSintetico = "C14"
                kn = 5
                kcr = 0.67
            Case classe.C16 '"Massiccio C16"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C16"
                testo_id = "Massiccio C16"
                testoSintetico = "C16"
                kn = 5
                kcr = 0.67
            Case classe.C18 '"Massiccio C18"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C18"
                testo_id = "Massiccio C18"
                testoSintetico = "C18"
                kn = 5
                kcr = 0.67
            Case classe.C20 '"Massiccio C20"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C20"
                testo_id = "Massiccio C20"
                testoSintetico = "C20"
                kn = 5
                kcr = 0.67
            Case classe.C22 ' "Massiccio C22"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C22"
                testo_id = "Massiccio C22"
                testoSintetico = "C22"
                kn = 5
                kcr = 0.67
            Case classe.C24 '"Massiccio C24"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C24"
                testo_id = "Massiccio C24"
                testoSintetico = "C24"
                kn = 5
                kcr = 0.67
            Case classe.C27 '"Massiccio C27"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C27"
                testo_id = "Massiccio C27"
                testoSintetico = "C27"
                kn = 5
                kcr = 0.67
            Case classe.C30 '"Massiccio C30"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C30"
                testo_id = "Massiccio C30"
                testoSintetico = "C30"
                kn = 5
                kcr = 0.67
            Case classe.C35 '"Massiccio C35"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C35"
                testo_id = "Massiccio C35"
                testoSintetico = "C35"
                kn = 5
                kcr = 0.67
            Case classe.C40 '"Massiccio C40"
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
                beta_c = 0.1 'Simmetrico 
                materiale = "Massiccio C40"
                testo_id = "Massiccio C40"
                testoSintetico = "C40"
                kn = 5
                kcr = 0.67
            Case classe.C45
                ' C45 and C50 word materiale differently from C14..C40, while testo_id and
                ' testoSintetico keep the same pattern as the other C classes.
                fmk = 45 ' N/mm
                ft0k = 30
                ft90k = 0.4  '
                fc0k = 29   '| 26  (E015-1-2007, tab. 7.1)
                fc90k = 2.9 '
                fvk = 4 '
                E0mean = 15000
                E005 = 10100
                E90mean = 500 '
                Gmean = 940 '
                rk = 410
                rm = 490
                beta_c = 0.1 'Simmetrico
                materiale = "Massiccio conifera/pioppo C45"
                testo_id = "Massiccio C45"
                testoSintetico = "C45"
                kn = 5
                kcr = 0.67
            Case classe.C50
                fmk = 50 ' N/mm

                ft0k = 33.5
                ft90k = 0.4  '
                fc0k = 30   ' | 26  (E015-1-2007, tab. 7.1)
                fc90k = 3 '
                fvk = 4 '
                E0mean = 16000
                E005 = 10700
                E90mean = 530 '
                Gmean = 1000 '
                rk = 430
                rm = 520
                beta_c = 0.1 'Simmetrico
                materiale = "Massiccio conifera/pioppo C50"
                testo_id = "Massiccio C50"
                testoSintetico = "C50"
                kn = 5
                kcr = 0.67


                'Bank    
                'Caratteristiche di resistenza

            Case classe.D18 ' ' 10..20
                ' Hardwood D cases set ft90k to 0.6 in each and fmk to the class number. The
                ' Select matches by value, so D18 (enum 34) is found here although it is listed
                ' before D24 and D27.
                fmk = 18
                ft0k = 11 '8.34 *
                ft90k = 0.6 ' tensile 90°
                fc0k = 18 '17.76   | 16.56* compress //
                fc90k = 4.8 ' 4.08 compress 90°
                fvk = 3.5 ' shearing
                E0mean = 9500 ' elastic SL
                E005 = 8000 '
                E90mean = 630 ' elastic 90°
                Gmean = 590 ' G modulus medio
                rk = 475 ' density k
                rm = 570 ' density medio
                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D18" ' Bank
                testo_id = "Massiccio D18"
                testoSintetico = "D18"
                kn = 5
                kcr = 0.67
            Case classe.D24 ' ' 20.0..30
                fmk = 24 ' Bending strength in N/mm
                ft0k = 14 '10.92 *
                ft90k = 0.6 ' tensile 90°
                fc0k = 21  '20(18) *
                fc90k = 4.9 '          5.1(4.65)*
                fvk = 3.7
                E0mean = 10000 ' elastic // fibers
                E005 = 8400 '
                E90mean = 670 ' elastic 90°
                Gmean = 630 '
                rk = 485 '
                rm = 580 '
                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D24"
                testo_id = "Massiccio D24"
                testoSintetico = "D24"
                kn = 5
                kcr = 0.67
            Case classe.D27 '
                fmk = 27 ' Bending strength in N/mm
                ft0k = 16 '10.92 *
                ft90k = 0.6 ' tensile 90
                fc0k = 22  '20(18) *
                fc90k = 5.1 '          5.1(4.65)*
                fvk = 3.8
                E0mean = 10500 '
                E005 = 8800 '
                E90mean = 700 '
                Gmean = 660 ' G modulus medio
                rk = 510 ' density k
                rm = 610 ' density medio
                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D27"
                testo_id = "Massiccio D27"
                testoSintetico = "D27"
                kn = 5
                kcr = 0.67
            Case classe.D30
                fmk = 30 ' Bending strength in N/mm
                ft0k = 18 '10.92 *
                ft90k = 0.6 ' tensile 90° *
                fc0k = 24   '          5.1(4.65)*
                fc90k = 5.3
                fvk = 3.9
                E0mean = 11000 '
                E005 = 9200 '
                E90mean = 730
                Gmean = 690 ' G modulus medio
                rk = 530 ' density k
                rm = 640 ' density medio
                beta_c = 0.1
                materiale = "Massiccio latifoglia (no pioppo) D30"
                testo_id = "Massiccio D30"
                testoSintetico = "D30"
                kn = 5
                kcr = 0.67
            Case classe.D35
                fmk = 35 ' Bending strength in N/mm
                ft0k = 21 '10.92 *
                ft90k = 0.6 ' tensile 90°
                fc0k = 25   '20(18) *
                fc90k = 5.4 '             5.1(4.65)*
                fvk = 4.1
                E0mean = 12000 '
                E005 = 10100 '
                E90mean = 800 '
                Gmean = 750 ' G modulus medio
                rk = 540 ' density k
                rm = 650 ' density medio
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D35"
                testo_id = "Massiccio D35"
                testoSintetico = "D35"
                kn = 5
                kcr = 0.67
            Case classe.D40
                fmk = 40
                ft0k = 24 '16.83 *
                ft90k = 0.6 ' tensile 90°
                fc0k = 27 ' 23.4 *
                fc90k = 5.5
                fvk = 4.2
                E0mean = 13000 '
                E005 = 10900 '
                E90mean = 870 '
                Gmean = 810 ' G modulus medio
                rk = 550 ' density k
                rm = 660 ' density medio
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D40"
                testo_id = "Massiccio D40"
                testoSintetico = "D40"
                kn = 5
                kcr = 0.67
            Case classe.D45
                fmk = 45 '
                ft0k = 27 '21.06 *
                ft90k = 0.6 '
                fc0k = 29  '25.74*
                fc90k = 5.8 ' Comp. SL, 0° (Moduli)
                fvk = 4.4
                E0mean = 13500
                E005 = 11300
                E90mean = 900
                Gmean = 840 ' G modulus medio
                rk = 580 ' density k
                rm = 700 ' density medio
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D45"
                testo_id = "Massiccio D45"
                testoSintetico = "D45"
                kn = 5
                kcr = 0.67
            Case classe.D50
                fmk = 50 '
                ft0k = 30 '21.78 *
                ft90k = 0.6 ' ok
                fc0k = 30  '27.3 *
                fc90k = 6.2
                fvk = 4.5
                E0mean = 14000 '
                E005 = 11800 '
                E90mean = 930 '
                Gmean = 880 ' G modulus medio
                rk = 620 ' density k
                rm = 740 ' density medio
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D50"
                testo_id = "Massiccio D50"
                testoSintetico = "D50"
                kn = 5
                kcr = 0.67
            Case classe.D55

                fmk = 55 ' Bending strength in N/mm
                ft0k = 33 ' 28.98 *
                ft90k = 0.6
                fc0k = 32  ' 33.36 *
                fc90k = 6.6 '
                fvk = 4.7
                E0mean = 15500 ' (EN 338-2010) elastic // fibers
                E005 = 13000 ' (EN 338-2010)
                E90mean = 1030 ' elastic 90° (EN 338-2010)
                Gmean = 970 ' Shear modulus(EN 338-2010)
                rk = 660 ' density k (EN 338-2010)
                rm = 790 ' density medio (EN 338-2010)
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D55"
                testo_id = "Massiccio D55"
                testoSintetico = "D55"
                kn = 5
                kcr = 0.67

            Case classe.D60
                fmk = 60
                ' D60 to D80 set fc90k between 10.5 and 13.5, whereas D18..D55 stay between 4.8
                ' and 6.6.
                ft0k = 36 'modificato
                ft90k = 0.6
                fc0k = 33    ' modificato
                fc90k = 10.5 ' modificato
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
                fc0k = 35  'modificato
                fc90k = 11.3 'modificato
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
                ft0k = 42 'modificato
                ft90k = 0.6
                fc0k = 36 'modificato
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
                ft90k = 0.6 'modificato
                fc0k = 37 ' modificato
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

                ft0k = 48 'modificato
                ft90k = 0.6
                fc0k = 38 'modificato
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
            Case classe.GL70lat '"Lamellare incollato, simmetrico, combinato"
                ' Reached by enum value 33. GL70lat is the only laminated case without frk,
                ' E90005, G005, Grmean and Gr005, so those keep the previous load's values. Its kn
                ' of 6.5 matches the other glulam cases.
                fmk = 70 ' Bending strength in N/mm 2 | 12
                ft0k = 55.0    ' | 14.4
                ft90k = 0.6 ' | 0.35
                fc0k = 59.4  '21
                fc90k = 10.2 '2.2
                fvk = 4 '1.8
                E0mean = 16700
                E005 = 15300
                E90mean = 470 ' | 330
                Gmean = 850 ' ' 354 | 508
                rk = 680 '
                rm = 740 '
                beta_c = 0.1 'Simmetrico
                materiale = "Lamellare di faggio GL70"
                testo_id = "BauBuche GL70"
                testoSintetico = "GL70"
                kn = 6.5
                kcr = 0.67
            ' Reached only by a number outside 0..40 converted to classe. It calls Debugger.Break
            ' and assigns no field, so the previous class's values stay in place while CL and
            ' indice_Classe already report the new id.
            Case Else
                Debugger.Break()
        End Select
    End Sub

    ''' <summary>
    ''' Fills the same fields from the classeOld table. Texts come from
    ''' str_ParametriLegnoEN14080EN14081 by index, three consecutive indices per class in enum
    ''' order: GL24h uses 1..3, GL24c uses 4..6 and D30 uses 55..57. Reordering cases or adding
    ''' members therefore means renumbering those indices. No case sets kcr, frk, E90005, G005,
    ''' Grmean or Gr005, and a value matching no case assigns nothing.
    ''' </summary>
    Public Sub parametri_classeOld(ByVal id As classeOld)

        indice_classe_ = id
        _CL = id
        Select Case id
            ' As in the current table, each h entry has higher strengths than the c entry of the
            ' same grade: GL24h has ft0k 16.5 against GL24c's 14.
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
                ' The three indices of a case feed, in order, materiale, testo_id and
                ' testoSintetico.
                materiale = str_ParametriLegnoEN14080EN14081(1)
                testo_id = str_ParametriLegnoEN14080EN14081(2)
                testoSintetico = str_ParametriLegnoEN14080EN14081(3)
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
                materiale = str_ParametriLegnoEN14080EN14081(4)
                testo_id = str_ParametriLegnoEN14080EN14081(5)
                testoSintetico = str_ParametriLegnoEN14080EN14081(6)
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
                materiale = str_ParametriLegnoEN14080EN14081(7)
                testo_id = str_ParametriLegnoEN14080EN14081(8)
                testoSintetico = str_ParametriLegnoEN14080EN14081(9)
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
                materiale = str_ParametriLegnoEN14080EN14081(10)
                testo_id = str_ParametriLegnoEN14080EN14081(11)
                testoSintetico = str_ParametriLegnoEN14080EN14081(12)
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
                materiale = str_ParametriLegnoEN14080EN14081(13)
                testo_id = str_ParametriLegnoEN14080EN14081(14)
                testoSintetico = str_ParametriLegnoEN14080EN14081(15)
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
                materiale = str_ParametriLegnoEN14080EN14081(16)
                testo_id = str_ParametriLegnoEN14080EN14081(17)
                testoSintetico = str_ParametriLegnoEN14080EN14081(18)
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
                materiale = str_ParametriLegnoEN14080EN14081(19)
                testo_id = str_ParametriLegnoEN14080EN14081(20)
                testoSintetico = str_ParametriLegnoEN14080EN14081(21)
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
                materiale = str_ParametriLegnoEN14080EN14081(22)
                testo_id = str_ParametriLegnoEN14080EN14081(23)
                testoSintetico = str_ParametriLegnoEN14080EN14081(24)
                kn = 6.5

            ' The solid entries of this table also set rm. Their fvk is lower than in the current
            ' table for the same name: C24 gives 2.5 here against 4 in parametri_classe.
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
                materiale = str_ParametriLegnoEN14080EN14081(25)
                testo_id = str_ParametriLegnoEN14080EN14081(26)
                testoSintetico = str_ParametriLegnoEN14080EN14081(27)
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
                materiale = str_ParametriLegnoEN14080EN14081(28)
                testo_id = str_ParametriLegnoEN14080EN14081(29)
                testoSintetico = str_ParametriLegnoEN14080EN14081(30)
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
                materiale = str_ParametriLegnoEN14080EN14081(31)
                testo_id = str_ParametriLegnoEN14080EN14081(32)
                testoSintetico = str_ParametriLegnoEN14080EN14081(33)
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
                materiale = str_ParametriLegnoEN14080EN14081(34)
                testo_id = str_ParametriLegnoEN14080EN14081(35)
                testoSintetico = str_ParametriLegnoEN14080EN14081(36)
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
                materiale = str_ParametriLegnoEN14080EN14081(37)
                testo_id = str_ParametriLegnoEN14080EN14081(38)
                testoSintetico = str_ParametriLegnoEN14080EN14081(39)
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
                materiale = str_ParametriLegnoEN14080EN14081(40)
                testo_id = str_ParametriLegnoEN14080EN14081(41)
                testoSintetico = str_ParametriLegnoEN14080EN14081(42)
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
                materiale = str_ParametriLegnoEN14080EN14081(43)
                testo_id = str_ParametriLegnoEN14080EN14081(44)
                testoSintetico = str_ParametriLegnoEN14080EN14081(45)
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
                materiale = str_ParametriLegnoEN14080EN14081(46)
                testo_id = str_ParametriLegnoEN14080EN14081(47)
                testoSintetico = str_ParametriLegnoEN14080EN14081(48)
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
                materiale = str_ParametriLegnoEN14080EN14081(49)
                testo_id = str_ParametriLegnoEN14080EN14081(50)
                testoSintetico = str_ParametriLegnoEN14080EN14081(51)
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
                materiale = str_ParametriLegnoEN14080EN14081(52)
                testo_id = str_ParametriLegnoEN14080EN14081(53)
                testoSintetico = str_ParametriLegnoEN14080EN14081(54)
                kn = 5
            ' The only hardwood entry of classeOld, number 18, the last of its 19 members.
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
                materiale = str_ParametriLegnoEN14080EN14081(55)
                testo_id = str_ParametriLegnoEN14080EN14081(56)
                testoSintetico = str_ParametriLegnoEN14080EN14081(57)
                kn = 5
        End Select
    End Sub

    ''' <summary>
    ''' Fills a ListBox with the label of every classe member in numeric enum order, so a row index
    ''' equals the enum value (row 34 is D18). The ComboBox overload, by contrast, uses display
    ''' order. The method reloads this instance for each class, leaving it holding D80's values
    ''' afterwards.
    ''' </summary>
    Public Sub carica_lista_classi(ByVal lb As ListBox)
        Dim il As classe
        ' Existing rows are dropped first, so repeated calls do not append duplicates.
        lb.Items.Clear()
        ' With OwnerDrawFixed the ListBox does not paint item text itself; it raises DrawItem for
        ' each row at one fixed height.
        lb.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        ' Row height in pixels for every owner-drawn row.
        lb.ItemHeight = 18
        With lb
            ' D80 is the highest value (40), so the loop visits each member exactly once.
            For il = classe.GL20h To classe.D80
                ' Called only to refresh testo_id, but it also replaces all design fields of this
                ' instance on each pass.
                parametri_classe(il)
                ' Appends the label of the class just loaded, so rows come out in enum order.
                .Items.Add(testo_id)
            Next

        End With
    End Sub
    ''' <summary>
    ''' Fills a ComboBox with class labels in listaOrdClassi order, selects row sel and loads the
    ''' class at that row into legno, which may be another instance than the one owning the list.
    ''' The combo's Tag receives an Int16 array mapping row to class number, so a row can later be
    ''' turned back into a class: with sel = 26 the array gives 34, and legno loads D18. This
    ''' instance is left holding GL70lat, the last row's class, and listaOrdClassi must already be
    ''' filled, which the constructor does.
    ''' </summary>
    Public Sub carica_lista_classi(ByVal legno As ParametriLegno_EN14080_EN14081, _
                                   ByVal cb As ComboBox, ByVal sel As Int16)
        Dim il As classe
        ' Row-to-class lookup with one slot per row, 41 in all.
        Dim i_cl(no_cl - 1) As Int16
        ' Existing rows are cleared first, so repeated calls rebuild the list rather than extend
        ' it.
        cb.Items.Clear()
        With cb
            ' il serves as a row number here, not as a class: it walks rows 0..40 of
            ' listaOrdClassi, and D80 = 40 is the last row.
            For il = classe.GL20h To classe.D80
                ' Row il stores the class that listaOrdClassi places there, for example slot 40
                ' receives 33 (GL70lat).
                i_cl(il) = listaOrdClassi(il).indice
                ' Loads that row's class only to get its label; the fields of this instance change
                ' on every pass.
                parametri_classe(listaOrdClassi(il).indice)
                .Items.Add(testo_id)
            Next
            ' sel must be a row from 0 to 40. SelectedIndex rejects larger values with
            ' ArgumentOutOfRangeException, and -1 clears the selection but then fails at the array
            ' lookup below.
            .SelectedIndex = sel
            ' The lookup array stays reachable as the combo's Tag after this method returns.
            .Tag = i_cl
            ' Tag is Object, so cb.Tag(sel) is a late-bound array read that returns the Int16
            ' class number. The indice_Classe setter converts it to classe and loads that class
            ' into legno.
            legno.indice_Classe = cb.Tag(sel)
        End With
    End Sub
    ''' <summary>
    ''' Returns whichever class has the smaller enum number, which is not strength order because the
    ''' enum is not sorted by strength. minimo(C24, D18) gives C24 (19 &lt; 34), and minimo(GL32c,
    ''' C14) gives GL32c (13 &lt; 14). With equal values it returns c1.
    ''' </summary>
    Public Shared Function minimo(ByVal c1 As classe, c2 As classe) As Ixvalio.ParametriLegno_EN14080_EN14081.classe
        If c1 > c2 Then Return c2 Else Return c1
    End Function


End Class
