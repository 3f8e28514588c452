' Holds the characteristic strength, stiffness and density values of timber grades: GL glulam, C
' and D solid classes, and GL70lat. It loads them into public fields one class at a time.
' parametri_classe fills the fields for a member of classe. parametri_classeOld does the same from
' an older numbering and translates that numbering through the default property indice2013. The
' constructor builds listaOrdClassi, the display order of all 41 classes, by calling
' parametri_classe once per class, so the fields end up holding the last one. carica_lista_classi
' and carica_lista_caratteristiche push that list and the current values into Windows Forms
' controls, and tornaIndice maps a class back to its list position.
Imports System.Windows.Forms

''' <summary>
''' Being Serializable, an instance carries all its public fields, the currently loaded values and
''' the 41-entry listaOrdClassi array. The structure and tipo_legno are marked as well, and enum
''' members travel as their numbers.
''' </summary>
<Serializable()> _
Public Class ParametriLegno_EN14080_EN14081
    'NOTE OPERATIVE PER AGGIUNGERE UN NUOVO LEGNO
    'Aggiungere il valore a enumerazione classe 
    'Aggiungere numero totale di classi a const no_cl
    'Aggiungere valori caratteristici a parametri_classe
    'Attribuire un valore di indiceOrdine e un valore di indice alle variabili di listaOrdinataClassi 
    'Aggiungere valore a setDipendenzeParam nella classe OGG secondo la logica della tabella 4.2 NTC2008

    Enum classe 'classeOld precedenti norme EC5 - classe prevalentemente usate per i controlli
        ''' <summary>
        ''' Numbers are explicit and are what gets stored, for example in the Short array that
        ''' carica_lista_classi puts in a ComboBox Tag, so renumbering a member changes the meaning
        ''' of stored values. Every member from 0 to 40 has its own case in parametri_classe, and
        ''' no_cl equals the member count.
        ''' </summary>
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
        ''' <summary>
        ''' The softwood group runs from 14 to 25. For these and for the glulam members 0 to 13, the
        ''' position the constructor gives a class in listaOrdClassi equals its number; that match
        ''' stops from position 26 on.
        ''' </summary>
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
        ''' <summary>
        ''' The D numbers are not in strength order: D24 is 32, GL70lat is 33, and D18 and the other
        ''' later D classes take 34 to 40. The strength sequence is found in listaOrdClassi, where
        ''' the constructor puts D18 to D80 at positions 26 to 39.
        ''' </summary>
        D30 = 26
        D35 = 27
        D40 = 28
        D50 = 29
        D60 = 30
        D70 = 31
        D24 = 32
        ''' <summary>
        ''' GL70lat takes the last list position, 40, although its number is 33. parametri_classe
        ''' gives it the glulam kn and kcrNTC2018 formula but assigns no frk, E90005, G005, Grmean
        ''' or Gr005.
        ''' </summary>
        GL70lat = 33
        'UE 2010
        D18 = 34
        ''' <summary>
        ''' The seven members after GL70lat continue the numbering from 34 instead of sitting beside
        ''' D30 to D70, so number order and strength order differ for the D group.
        ''' </summary>
        D27 = 35
        D45 = 36
        D55 = 37
        D65 = 38
        D75 = 39
        D80 = 40
    End Enum
    Enum classeOld '26 classi
        ''' <summary>
        ''' Older numbering with 26 members. Its numbers collide with different classe members, so a
        ''' classeOld value passes through indice2013 before it is used as a classe; e.g. old C24 =
        ''' 13 becomes classe.C24 = 19.
        ''' </summary>
        GL24h = 0
        GL24c = 1
        GL28h = 2
        GL28c = 3
        GL32h = 4
        GL32c = 5
        ''' <summary>
        ''' Neither GL36 grade exists in classe, so indice2013 sends 6 and 7 to GL32h and GL32c,
        ''' while parametri_classeOld still loads the GL36 figures (fmk = 36).
        ''' </summary>
        GL36h = 6
        GL36c = 7
        C14 = 8
        C16 = 9
        C18 = 10
        C20 = 11
        C22 = 12
        C24 = 13
        C27 = 14 'non presenti nella Norma valori stimati
        C30 = 15
        C35 = 16
        C40 = 17
        C45 = 18
        C50 = 19
        D30 = 20
        D35 = 21
        D40 = 22
        D50 = 23
        D60 = 24
        D70 = 25
    End Enum

    ''' <summary>
    ''' Count of classe members, 0 to 40. It sizes listaOrdClassi and the Tag array in
    ''' carica_lista_classi and ends that loop. tornaIndice stops at a literal 40 instead, so both
    ''' values change together when a class is added.
    ''' </summary>
    Const no_cl As Short = 41
    'GRUPPO - questa classificazione è più fine di tipo_legno in DB e tipo_legn in ANA.
    <Serializable()> _
    Enum tipo_legno
        massello
        lamellare
    End Enum

    ''' <summary>
    ''' Long description set by each case, e.g. "Lamellare GL24h (omogeneo)". testo_id is the
    ''' shorter form shown in lists, and testoSintetico is the bare code, which only
    ''' parametri_classe sets.
    ''' </summary>
    Public materiale As String
    Public tipo As tipo_legno
    ''' <summary>
    ''' The constructor copies this into descrizione right after each parametri_classe call, and
    ''' carica_lista_classi adds it as the ComboBox text, so a class's display text is whatever its
    ''' case assigns here.
    ''' </summary>
    Public testo_id As String
    ''' <summary>
    ''' Strengths in N/mmq, the unit carica_lista_caratteristiche shows beside them. Each case of
    ''' both loading methods assigns all six fields from fmk to fvk.
    ''' </summary>
    Public fmk As Single
    Public ft0k As Single
    Public ft90k As Single
    Public fc0k As Single
    Public fc90k As Single
    Public fvk As Single
    ''' <summary>
    ''' Moduli, also labelled N/mmq in the ListView. Every case assigns E0mean, E005, E90mean and
    ''' Gmean, while E90005 and G005 come only from the glulam cases of parametri_classe.
    ''' </summary>
    Public E0mean As Single
    Public Emean_inf As Single
    Public E005 As Single
    Public E90mean As Single
    Public Gmean As Single
    ''' <summary>
    ''' rk is shown in Kg/mc. parametri_classe assigns rm next to rk in each case, but
    ''' parametri_classeOld sets rm only for C and D classes, so after an old glulam class rm keeps
    ''' the earlier value.
    ''' </summary>
    Public rk As Single
    Public rm As Single
    'NOTA size effect
    Public frk As Single
    ''' <summary>
    ''' E90005, G005, Grmean and Gr005 follow the same rule as frk: the glulam cases write 250, 540,
    ''' 65 and 54, and every other case leaves them as they were.
    ''' </summary>
    Public E90005 As Single
    Public G005 As Single
    Public Grmean As Single 'G rhomean
    Public Gr005 As Single 'G rho 0.05
    ''' <summary>
    ''' Bare class code such as "C24". parametri_classeOld does not assign it, so it keeps the code
    ''' of the last parametri_classe load.
    ''' </summary>
    Public testoSintetico As String
    ''' <summary>
    ''' Every case of parametri_classe sets 0.67. It becomes kcrNTC2018 only when perNTC2018 is
    ''' True, and each later call without the flag puts 0.67 back. parametri_classeOld leaves it
    ''' alone.
    ''' </summary>
    Public kcr As Single
    ''' <summary>
    ''' Computed from fvk: 2.5 / fvk for the GL classes and GL70lat, 2 / fvk for C and D. With fvk =
    ''' 3.5 that is about 0.714, for C24 (fvk 4.0) it is 0.5, and for C14 (fvk 3) about 0.667.
    ''' </summary>
    Public kcrNTC2018 As Single
    ''' <summary>
    ''' 6.5 for the GL classes and GL70lat, 5 for C and D classes, in both loading methods.
    ''' </summary>
    Public kn As Single
    ''' <summary>
    ''' Set to 0.1 by every case of both loading methods.
    ''' </summary>
    Public beta_c As Single
    Private _GL As classe ' classe complessiva in senso lato per il materiale
    <Serializable()> _
    Structure listaOrdinataClassi
        Public indice As classe
        Public descrizione As String
        Public indiceOrdine As Short
    End Structure
    ''' <summary>
    ''' The constructor fills this in display order: GL20h to GL32c, C14 to C50, D18 to D80 by
    ''' strength, then GL70lat. Position and enum number differ from 26 on, so tornaIndice turns a
    ''' class into its position, and the Tag array of carica_lista_classi turns a position back into
    ''' a class.
    ''' </summary>
    Public listaOrdClassi(no_cl - 1) As listaOrdinataClassi

    ''' <summary>
    ''' Class last loaded. parametri_classe stores its argument. parametri_classeOld stores the
    ''' translated classe, so for old GL36h and GL36c this field and the loaded values name
    ''' different grades.
    ''' </summary>
    Public indice_classe As classe

    '   new
    Public Sub New()
        'carico lista classi in ordine alfabetico --> assegno indiceOrdine solo attraverso il programma-----------------
        ' newLamellare ------------------------
        Dim i As Short = 0

        ' Each block sets the row's position and class, then calls parametri_classe before reading
        ' testo_id. Swapping those last two steps would copy the previous class's text into
        ' descrizione.
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL20h
        parametri_classe(classe.GL20h)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL20c
        parametri_classe(classe.GL20c)
        listaOrdClassi(i).descrizione = testo_id


        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL22h
        parametri_classe(classe.GL22h)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL22c
        parametri_classe(classe.GL22c)
        listaOrdClassi(i).descrizione = testo_id


        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL24h
        parametri_classe(classe.GL24h)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL24c
        parametri_classe(classe.GL24c)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL26h
        parametri_classe(classe.GL26h)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL26c
        parametri_classe(classe.GL26c)
        listaOrdClassi(i).descrizione = testo_id

        '--------------------

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL28h
        parametri_classe(classe.GL28h)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL28c
        parametri_classe(classe.GL28c)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL30h
        parametri_classe(classe.GL30h)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL30c
        parametri_classe(classe.GL30c)
        listaOrdClassi(i).descrizione = testo_id

        '-----------------------------------
        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL32h
        parametri_classe(classe.GL32h)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL32c
        parametri_classe(classe.GL32c)
        listaOrdClassi(i).descrizione = testo_id

        'newMassello-------------------------------
        i += 1
        ' The softwood block takes positions 14 to 25, which match the numbers of C14 to C50.
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C14
        parametri_classe(classe.C14)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C16
        parametri_classe(classe.C16)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C18
        parametri_classe(classe.C18)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C20
        parametri_classe(classe.C20)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C22
        parametri_classe(classe.C22)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C24
        parametri_classe(classe.C24)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C27
        parametri_classe(classe.C27)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C30
        parametri_classe(classe.C30)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C35
        parametri_classe(classe.C35)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C40
        parametri_classe(classe.C40)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C45
        parametri_classe(classe.C45)
        listaOrdClassi(i).descrizione = testo_id


        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.C50
        parametri_classe(classe.C50)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        ' D18 (number 34) goes to position 26, ahead of D24 (32), because D classes are listed by
        ' strength; tornaIndice(listaOrdClassi, classe.D18) therefore returns 26.
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D18
        parametri_classe(classe.D18)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        ' D24, number 32, lands at position 27.
        listaOrdClassi(i).indice = classe.D24
        parametri_classe(classe.D24)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D27
        parametri_classe(classe.D27)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        ' D30 is number 26 but lands at position 29, after D18, D24 and D27.
        listaOrdClassi(i).indice = classe.D30
        parametri_classe(classe.D30)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D35
        parametri_classe(classe.D35)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D40
        parametri_classe(classe.D40)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D45
        parametri_classe(classe.D45)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D50
        parametri_classe(classe.D50)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D55
        parametri_classe(classe.D55)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D60
        parametri_classe(classe.D60)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D65
        parametri_classe(classe.D65)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D70
        parametri_classe(classe.D70)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.D75
        parametri_classe(classe.D75)
        listaOrdClassi(i).descrizione = testo_id

        i += 1
        listaOrdClassi(i).indiceOrdine = i
        ' D80 at position 39 closes the hardwood block; positions 26 to 39 hold all 14 D classes.
        listaOrdClassi(i).indice = classe.D80
        parametri_classe(classe.D80)
        listaOrdClassi(i).descrizione = testo_id


        i += 1
        ' Last row, position 40. Because this is the final parametri_classe call, a newly built
        ' object holds GL70lat values, with indice_classe = GL70lat, until the caller loads
        ' another class.
        listaOrdClassi(i).indiceOrdine = i
        listaOrdClassi(i).indice = classe.GL70lat
        parametri_classe(classe.GL70lat)
        listaOrdClassi(i).descrizione = testo_id

    End Sub
    '-----------------calcola le classi di resistenze in base alla classe legno
    Sub parametri_classe(ByVal id As classe, Optional ByVal perNTC2018 As Boolean = False)
        ' per default perNTC2018=false
        indice_classe = id

        ' Both indice_classe and _GL are written before the Select, so they change even when the
        ' value falls to Case Else.
        _GL = id
        Select Case id
            Case classe.GL20h
                ' Glulam rows also set frk and the four fields E90005, G005, Grmean and Gr005,
                ' which the C and D rows below do not touch.
                fmk = 20 : ft0k = 16 : ft90k = 0.5 : fc0k = 20 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 8400.0 : E005 = 7000.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 340 : rm = 370
                beta_c = 0.1
                materiale = "Lamellare GL20h (omogeneo)"
                testo_id = "Lamellare GL20h"
                testoSintetico = "GL20h"
                kn = 6.5
                kcr = 0.67
                ' 2.5 / 3.5 is about 0.714, the value kcr takes for GL20h when perNTC2018 is True.
                ' The divisor is the fvk assigned earlier in the same case, so this line stays
                ' after fvk.
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL20c
                fmk = 20 : ft0k = 15 : ft90k = 0.5 : fc0k = 18.5 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 10400.0 : E005 = 8600.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 355 : rm = 390
                beta_c = 0.1
                materiale = "Lamellare GL20c (combinato)"
                testo_id = "Lamellare GL20c"
                testoSintetico = "GL20c"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL22h
                fmk = 22 : ft0k = 17.6 : ft90k = 0.5 : fc0k = 22 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 10500.0 : E005 = 8800.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 370 : rm = 410
                beta_c = 0.1
                materiale = "Lamellare GL22h (omogeneo)"
                testo_id = "Lamellare GL22h"
                testoSintetico = "GL22h"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL22c
                fmk = 22 : ft0k = 16 : ft90k = 0.5 : fc0k = 20 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 10400.0 : E005 = 8600.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 355 : rm = 390
                beta_c = 0.1
                materiale = "Lamellare GL22c (combinato)"
                testo_id = "Lamellare GL22c"
                testoSintetico = "GL22c"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL24h
                fmk = 24 : ft0k = 19.2 : ft90k = 0.5 : fc0k = 24 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 11500.0 : E005 = 9600.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 385 : rm = 420
                beta_c = 0.1
                materiale = "Lamellare GL24h (omogeneo)"
                testo_id = "Lamellare GL24h"
                testoSintetico = "GL24h"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL24c
                fmk = 24 : ft0k = 17 : ft90k = 0.5 : fc0k = 21.5 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 11000.0 : E005 = 9100.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 365 : rm = 400
                beta_c = 0.1
                materiale = "Lamellare GL24c (combinato)"
                testo_id = "Lamellare GL24c"
                testoSintetico = "GL24c"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk

            Case classe.GL26h
                fmk = 26 : ft0k = 20.8 : ft90k = 0.5 : fc0k = 26 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 12100.0 : E005 = 10100.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 405 : rm = 445
                beta_c = 0.1
                materiale = "Lamellare GL26h (omogeneo)"
                testo_id = "Lamellare GL26h"
                testoSintetico = "GL26h"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL26c
                fmk = 26 : ft0k = 19 : ft90k = 0.5 : fc0k = 23.5 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 12000.0 : E005 = 10000.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 385 : rm = 420
                beta_c = 0.1
                materiale = "Lamellare GL26c (combinato)"
                testo_id = "Lamellare GL26c"
                testoSintetico = "GL26c"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk

            Case classe.GL28h
                fmk = 28 : ft0k = 22.3 : ft90k = 0.5 : fc0k = 28 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 12600.0 : E005 = 10500.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 425 : rm = 460
                beta_c = 0.1
                materiale = "Lamellare GL28h (omogeneo)"
                testo_id = "Lamellare GL28h"
                testoSintetico = "GL28h"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL28c
                fmk = 28 : ft0k = 19.5 : ft90k = 0.5 : fc0k = 24 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 12500.0 : E005 = 10400.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 390 : rm = 420
                beta_c = 0.1
                materiale = "Lamellare GL28c (combinato)"
                testo_id = "Lamellare GL28c"
                testoSintetico = "GL28c"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL30h
                fmk = 30 : ft0k = 24 : ft90k = 0.5 : fc0k = 30 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 13600.0 : E005 = 11300.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 430 : rm = 480
                beta_c = 0.1
                materiale = "Lamellare GL30h (omogeneo)"
                testo_id = "Lamellare GL30h"
                testoSintetico = "GL30h"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL30c
                fmk = 30 : ft0k = 19.5 : ft90k = 0.5 : fc0k = 24.5 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 13000.0 : E005 = 10800.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 390 : rm = 430
                beta_c = 0.1
                materiale = "Lamellare GL30c (combinato)"
                testo_id = "Lamellare GL30c"
                testoSintetico = "GL30c"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL32h
                fmk = 32 : ft0k = 25.6 : ft90k = 0.5 : fc0k = 32 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 14200.0 : E005 = 11800.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 440 : rm = 490
                beta_c = 0.1
                materiale = "Lamellare GL32h (omogeneo)"
                testo_id = "Lamellare GL32h"
                testoSintetico = "GL32h"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case classe.GL32c
                fmk = 32 : ft0k = 19.5 : ft90k = 0.5 : fc0k = 24.5 : fc90k = 2.5 : fvk = 3.5 : frk = 1.2
                E0mean = 13500.0 : E005 = 11200.0
                E90mean = 300 : E90005 = 250 : Gmean = 650 : G005 = 540
                Grmean = 65 : Gr005 = 54
                rk = 400 : rm = 440
                beta_c = 0.1
                materiale = "Lamellare GL32c (combinato)"
                testo_id = "Lamellare GL32c"
                testoSintetico = "GL32c"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk


            Case classe.C14
                ' C and D rows set neither frk nor E90005, G005, Grmean or Gr005; these keep the
                ' values of the last glulam load.
                fmk = 14 : ft0k = 7.2 : ft90k = 0.4 : fc0k = 16 : fc90k = 2 : fvk = 3
                E0mean = 7000.0 : E005 = 4700.0
                E90mean = 230 : Gmean = 440
                rk = 290 : rm = 350
                beta_c = 0.1
                materiale = "Massiccio C14"
                testo_id = "Massiccio C14"
                testoSintetico = "C14"
                kn = 5
                kcr = 0.67
                ' For C14 this gives 2 / 3, about 0.667. It reads the fvk assigned earlier in this
                ' case; placed before it, it would use the previous class's fvk.
                kcrNTC2018 = 2 / fvk

            Case classe.C16
                fmk = 16 : ft0k = 8.5 : ft90k = 0.4 : fc0k = 17 : fc90k = 2.2 : fvk = 3.2
                E0mean = 8000.0 : E005 = 5400.0
                E90mean = 270 : Gmean = 500
                rk = 310 : rm = 370
                beta_c = 0.1
                materiale = "Massiccio C16"
                testo_id = "Massiccio C16"
                testoSintetico = "C16"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C18
                fmk = 18 : ft0k = 10 : ft90k = 0.4 : fc0k = 18 : fc90k = 2.2 : fvk = 3.4
                E0mean = 9000.0 : E005 = 6000.0
                E90mean = 300 : Gmean = 560
                rk = 320 : rm = 380
                beta_c = 0.1
                materiale = "Massiccio C18"
                testo_id = "Massiccio C18"
                testoSintetico = "C18"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C20
                fmk = 20 : ft0k = 11.5 : ft90k = 0.4 : fc0k = 19 : fc90k = 2.3 : fvk = 3.6
                E0mean = 9500.0 : E005 = 6400.0
                E90mean = 320 : Gmean = 590
                rk = 330 : rm = 400
                beta_c = 0.1
                materiale = "Massiccio C20"
                testo_id = "Massiccio C20"
                testoSintetico = "C20"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C22
                fmk = 22 : ft0k = 13 : ft90k = 0.4 : fc0k = 20 : fc90k = 2.4 : fvk = 3.8
                E0mean = 10000.0 : E005 = 6700.0
                E90mean = 330 : Gmean = 630
                rk = 340 : rm = 410
                beta_c = 0.1
                materiale = "Massiccio C22"
                testo_id = "Massiccio C22"
                testoSintetico = "C22"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C24
                ' C24: fvk = 4.0 gives kcrNTC2018 = 2 / 4.0 = 0.5.
                fmk = 24 : ft0k = 14.5 : ft90k = 0.4 : fc0k = 21 : fc90k = 2.5 : fvk = 4.0
                E0mean = 11000.0 : E005 = 7400.0
                E90mean = 370 : Gmean = 690
                rk = 350 : rm = 420
                beta_c = 0.1
                materiale = "Massiccio C24"
                testo_id = "Massiccio C24"
                testoSintetico = "C24"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C27
                fmk = 27 : ft0k = 16.5 : ft90k = 0.4 : fc0k = 22 : fc90k = 2.5 : fvk = 4.0
                E0mean = 11500.0 : E005 = 7700.0
                E90mean = 380 : Gmean = 720
                rk = 360 : rm = 430
                beta_c = 0.1
                materiale = "Massiccio C27"
                testo_id = "Massiccio C27"
                testoSintetico = "C27"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C30
                fmk = 30 : ft0k = 19 : ft90k = 0.4 : fc0k = 24 : fc90k = 2.7 : fvk = 4.0
                E0mean = 12000.0 : E005 = 8000.0
                E90mean = 400 : Gmean = 750
                rk = 380 : rm = 460
                beta_c = 0.1
                materiale = "Massiccio C30"
                testo_id = "Massiccio C30"
                testoSintetico = "C30"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk

            Case classe.C35
                fmk = 35 : ft0k = 22.5 : ft90k = 0.4 : fc0k = 25 : fc90k = 2.7 : fvk = 4.0
                E0mean = 13000.0 : E005 = 8700.0
                E90mean = 430 : Gmean = 810
                rk = 390 : rm = 470
                beta_c = 0.1
                materiale = "Massiccio C35"
                testo_id = "Massiccio C35"
                testoSintetico = "C35"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk

            Case classe.C40
                fmk = 40 : ft0k = 26 : ft90k = 0.4 : fc0k = 27 : fc90k = 2.8 : fvk = 4.0
                E0mean = 14000.0 : E005 = 9400.0
                E90mean = 470 : Gmean = 880
                rk = 400 : rm = 480
                beta_c = 0.1
                materiale = "Massiccio C40"
                testo_id = "Massiccio C40"
                testoSintetico = "C40"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C45
                fmk = 45 : ft0k = 30 : ft90k = 0.4 : fc0k = 29 : fc90k = 2.9 : fvk = 4.0
                E0mean = 15000.0 : E005 = 10100.0
                E90mean = 500 : Gmean = 940
                rk = 410 : rm = 490
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C45"
                testo_id = "Massiccio C45"
                testoSintetico = "C45"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.C50
                fmk = 50 : ft0k = 33.5 : ft90k = 0.4 : fc0k = 30 : fc90k = 3.0 : fvk = 4.0
                E0mean = 16000.0 : E005 = 10700.0
                E90mean = 530 : Gmean = 1000
                rk = 430 : rm = 520
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C50"
                testo_id = "Massiccio C50"
                testoSintetico = "C50"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D18  'nuova 2010
                ' The D rows cover both the classes numbered 26 to 31 and those numbered 34 to 40;
                ' their Case order here follows strength, not number.
                fmk = 18 : ft0k = 11 : ft90k = 0.6 : fc0k = 18 : fc90k = 4.8 : fvk = 3.5
                E0mean = 9500.0 : E005 = 8000.0
                E90mean = 630 : Gmean = 590
                rk = 475 : rm = 570
                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D18"
                testo_id = "Massiccio D18"
                testoSintetico = "D18"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D24
                fmk = 24 : ft0k = 14 : ft90k = 0.6 : fc0k = 21 : fc90k = 4.9 : fvk = 3.7
                E0mean = 10000.0 : E005 = 8400.0
                E90mean = 670 : Gmean = 630
                rk = 485 : rm = 580
                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D24"
                testo_id = "Massiccio D24"
                testoSintetico = "D24"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D27
                fmk = 27 : ft0k = 16 : ft90k = 0.6 : fc0k = 22 : fc90k = 5.1 : fvk = 3.8
                E0mean = 10500.0 : E005 = 8800.0
                E90mean = 700 : Gmean = 660
                rk = 510 : rm = 610
                beta_c = 0.1
                materiale = "Massiccio latifogla (no pioppo) D27"
                testo_id = "Massiccio D27"
                testoSintetico = "D27"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D30
                fmk = 30 : ft0k = 18 : ft90k = 0.6 : fc0k = 24 : fc90k = 5.3 : fvk = 3.9
                E0mean = 11000.0 : E005 = 9200.0
                E90mean = 730 : Gmean = 690
                rk = 530 : rm = 640
                beta_c = 0.1
                materiale = "Massiccio latifoglia (no pioppo) D30"
                testo_id = "Massiccio D30"
                testoSintetico = "D30"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D35
                fmk = 35 : ft0k = 21 : ft90k = 0.6 : fc0k = 25 : fc90k = 5.4 : fvk = 4.1
                E0mean = 12000.0 : E005 = 10100.0
                E90mean = 800 : Gmean = 750
                rk = 540 : rm = 650
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D35"
                testo_id = "Massiccio D35"
                testoSintetico = "D35"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D40
                fmk = 40 : ft0k = 24 : ft90k = 0.6 : fc0k = 27 : fc90k = 5.5 : fvk = 4.2
                E0mean = 13000.0 : E005 = 10900.0
                E90mean = 870 : Gmean = 810
                rk = 550 : rm = 660
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D40"
                testo_id = "Massiccio D40"
                testoSintetico = "D40"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D45
                fmk = 45 : ft0k = 27 : ft90k = 0.6 : fc0k = 29 : fc90k = 5.8 : fvk = 4.4
                E0mean = 13500.0 : E005 = 11300.0
                E90mean = 900 : Gmean = 840
                rk = 580 : rm = 700
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D45"
                testo_id = "Massiccio D45"
                testoSintetico = "D45"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D50
                fmk = 50 : ft0k = 30 : ft90k = 0.6 : fc0k = 30 : fc90k = 6.2 : fvk = 4.5
                E0mean = 14000.0 : E005 = 11800.0
                E90mean = 930 : Gmean = 880
                rk = 620 : rm = 740
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D50"
                testo_id = "Massiccio D50"
                testoSintetico = "D50"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk

            Case classe.D55
                fmk = 55 : ft0k = 33 : ft90k = 0.6 : fc0k = 32 : fc90k = 6.6 : fvk = 4.7
                E0mean = 15500.0 : E005 = 13000.0
                E90mean = 1030 : Gmean = 970
                rk = 660 : rm = 790
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D55"
                testo_id = "Massiccio D55"
                testoSintetico = "D55"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D60
                fmk = 60 : ft0k = 36 : ft90k = 0.6 : fc0k = 33 : fc90k = 10.5 : fvk = 4.8
                E0mean = 17000.0 : E005 = 14300.0
                E90mean = 1130 : Gmean = 1060
                rk = 700 : rm = 840
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D60"
                testo_id = "Massiccio D60"
                testoSintetico = "D60"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D65
                fmk = 65 : ft0k = 39 : ft90k = 0.6 : fc0k = 35 : fc90k = 11.3 : fvk = 5.0
                E0mean = 18500.0 : E005 = 15500.0
                E90mean = 1230 : Gmean = 1160
                rk = 750 : rm = 900
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D65"
                testo_id = "Massiccio D65"
                testoSintetico = "D65"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D70
                fmk = 70 : ft0k = 42 : ft90k = 0.6 : fc0k = 36 : fc90k = 12 : fvk = 5.0
                E0mean = 20000.0 : E005 = 16800.0
                E90mean = 1330 : Gmean = 1250
                rk = 800 : rm = 960
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D70"
                testo_id = "Massiccio D70"
                testoSintetico = "D70"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk

            Case classe.D75
                fmk = 75 : ft0k = 45 : ft90k = 0.6 : fc0k = 37 : fc90k = 12.8 : fvk = 5.0
                E0mean = 22000.0 : E005 = 18500.0
                E90mean = 1470 : Gmean = 1380
                rk = 850 : rm = 1020
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D75"
                testo_id = "Massiccio D75"
                testoSintetico = "D75"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.D80
                fmk = 80 : ft0k = 48 : ft90k = 0.6 : fc0k = 38 : fc90k = 13.5 : fvk = 5.0
                E0mean = 24000.0 : E005 = 20200.0
                E90mean = 1600 : Gmean = 1500
                rk = 900 : rm = 1080
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D80"
                testo_id = "Massiccio D80"
                testoSintetico = "D80"
                kn = 5
                kcr = 0.67
                kcrNTC2018 = 2 / fvk
            Case classe.GL70lat
                'UNI11119
                fmk = 70 : ft0k = 55 : ft90k = 0.6 : fc0k = 59.4 : fc90k = 10.2 : fvk = 4.0
                E0mean = 16700.0 : E005 = 15300.0
                E90mean = 470 : Gmean = 850
                rk = 680 : rm = 740
                beta_c = 0.1
                materiale = "Lamellare di faggio GL70"
                testo_id = "BauBuche GL70"
                testoSintetico = "GL70"
                kn = 6.5
                kcr = 0.67
                kcrNTC2018 = 2.5 / fvk
            Case Else
                ' Every classe member from 0 to 40 has a case above, so only a number outside that
                ' range cast to classe reaches here. It signals a breakpoint to the debugger, and
                ' all material fields keep their previous values while indice_classe and _GL
                ' already hold that number.
                System.Diagnostics.Debugger.Break()

        End Select
        ' Applied after the Select so it overrides the 0.67 the case just set. Example:
        ' parametri_classe(classe.C24, True) leaves kcr = 0.5, and the same call without the flag
        ' leaves 0.67. After Case Else it copies the kcrNTC2018 of the previous load.
        If perNTC2018 Then
            kcr = kcrNTC2018  'riassegno solo se true
        End If
    End Sub
    '-----------------calcola le classi di resistenze in base alla classe legno
    Sub parametri_classeOld(ByVal id As classeOld)
        ' The classeOld value is stored by number in _GL, a classe-typed field, so _GL then reads
        ' as a different member of classe. For example, old C14 = 8 reads as classe.GL28h.
        ' indice2013 gives indice_classe the matching classe value.
        indice_classe = indice2013(CShort(id))
        _GL = id
        ' Cases here assign fewer fields than parametri_classe: testoSintetico, kcr, kcrNTC2018,
        ' frk, E90005, G005, Grmean and Gr005 are never set, nor is rm for glulam. Example: after
        ' parametri_classe(classe.C24), a call with classeOld.GL24h leaves rm = 420 and
        ' testoSintetico = "C24".
        Select Case id

            Case classeOld.GL24h
                ' Old glulam values differ from the current table; GL24h here has fvk 2.7 against
                ' 3.5 in parametri_classe.
                fmk = 24 : ft0k = 16.5 : ft90k = 0.4 : fc0k = 24 : fc90k = 2.7 : fvk = 2.7
                E0mean = 11600.0 : E005 = 9400.0
                E90mean = 390 : Gmean = 720
                rk = 380
                beta_c = 0.1
                materiale = "Lamellare GL 24 h (omogeneo)"
                testo_id = "Lamellare GL 24 h"
                kn = 6.5
            Case classeOld.GL24c
                fmk = 24 : ft0k = 14.0 : ft90k = 0.35 : fc0k = 21 : fc90k = 2.4 : fvk = 2.2
                E0mean = 11600.0 : E005 = 9400.0
                E90mean = 320 : Gmean = 590
                rk = 350
                beta_c = 0.1
                materiale = "Lamellare GL 24 c (combinato)"
                testo_id = "Lamellare GL 24 c"
                kn = 6.5
            Case classeOld.GL28h
                fmk = 28 : ft0k = 19.5 : ft90k = 0.45 : fc0k = 26.5 : fc90k = 3 : fvk = 3.2
                E0mean = 12600.0 : E005 = 10200.0
                E90mean = 420 : Gmean = 780
                rk = 410
                beta_c = 0.1
                materiale = "Lamellare GL 28 h (omogeneo)"
                testo_id = "Lamellare GL 28 h"
                kn = 6.5
            Case classeOld.GL28c
                fmk = 28 : ft0k = 16.5 : ft90k = 0.4 : fc0k = 24 : fc90k = 2.7 : fvk = 2.7
                E0mean = 12600.0 : E005 = 10200.0
                E90mean = 390 : Gmean = 720
                rk = 380
                beta_c = 0.1
                materiale = "Lamellare GL 28 c (combinato)"
                testo_id = "Lamellare GL 28 c"
                kn = 6.5
            Case classeOld.GL32h
                fmk = 32 : ft0k = 22.5 : ft90k = 0.5 : fc0k = 29 : fc90k = 3.3 : fvk = 3.8
                E0mean = 13700.0 : E005 = 11100.0
                E90mean = 460 : Gmean = 850
                rk = 430
                beta_c = 0.1
                materiale = "Lamellare GL 32 h (omogeneo)"
                testo_id = "Lamellare GL 32 h"
                kn = 6.5
            Case classeOld.GL32c
                fmk = 32 : ft0k = 19.5 : ft90k = 0.45 : fc0k = 26.5 : fc90k = 3 : fvk = 3.2
                E0mean = 13700.0 : E005 = 11100.0
                E90mean = 420 : Gmean = 780
                rk = 410
                beta_c = 0.1
                materiale = "Lamellare GL 32 c (combinato)"
                testo_id = "Lamellare GL 32 c"
                kn = 6.5
            Case classeOld.GL36h
                ' GL36h loads fmk 36, while indice2013 has already set indice_classe to GL32h.
                fmk = 36 : ft0k = 26 : ft90k = 0.6 : fc0k = 31 : fc90k = 3.6 : fvk = 4.3
                E0mean = 14700.0 : E005 = 11900.0
                E90mean = 490 : Gmean = 910
                rk = 450
                beta_c = 0.1
                materiale = "Lamellare GL 36 h (omogeneo)"
                testo_id = "Lamellare GL 36 h"
                kn = 6.5
            Case classeOld.GL36c
                fmk = 36 : ft0k = 22.5 : ft90k = 0.5 : fc0k = 29 : fc90k = 3.3 : fvk = 3.8
                E0mean = 14700.0 : E005 = 11900.0
                E90mean = 460 : Gmean = 850
                rk = 430
                beta_c = 0.1
                materiale = "Lamellare GL 36 c (combinato)"
                testo_id = "Lamellare GL 36 c"
                kn = 6.5
            Case classeOld.C14
                ' Old C14 has fvk 1.7 and ft0k 8.0, against 3 and 7.2 in parametri_classe.
                fmk = 14 : ft0k = 8.0 : ft90k = 0.4 : fc0k = 16 : fc90k = 2 : fvk = 1.7
                E0mean = 7000.0 : E005 = 4700.0
                E90mean = 230 : Gmean = 440
                rk = 290 : rm = 350
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 14"
                testo_id = "Massiccio C 14"
                kn = 5
            Case classeOld.C16
                fmk = 16 : ft0k = 10 : ft90k = 0.5 : fc0k = 17 : fc90k = 2.2 : fvk = 1.8
                E0mean = 8000.0 : E005 = 5400.0
                E90mean = 270 : Gmean = 500
                rk = 310 : rm = 370
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 16"
                testo_id = "Massiccio C 16"
                kn = 5
            Case classeOld.C18
                fmk = 18 : ft0k = 11 : ft90k = 0.5 : fc0k = 18 : fc90k = 2.2 : fvk = 2
                E0mean = 9000.0 : E005 = 6000.0
                E90mean = 300 : Gmean = 560
                rk = 320 : rm = 380
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 18"
                testo_id = "Massiccio C 18"
                kn = 5
            Case classeOld.C20
                fmk = 20 : ft0k = 12 : ft90k = 0.5 : fc0k = 19 : fc90k = 2.3 : fvk = 2.2
                E0mean = 9500.0 : E005 = 6400.0
                E90mean = 320 : Gmean = 590
                rk = 330 : rm = 390
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 20"
                testo_id = "Massiccio C 20"
                kn = 5
            Case classeOld.C22
                fmk = 22 : ft0k = 13 : ft90k = 0.5 : fc0k = 20 : fc90k = 2.4 : fvk = 2.4
                E0mean = 10000.0 : E005 = 6700.0
                E90mean = 330 : Gmean = 630
                rk = 340 : rm = 410
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 22"
                testo_id = "Massiccio C 22"
                kn = 5
            Case classeOld.C24
                fmk = 24 : ft0k = 14 : ft90k = 0.5 : fc0k = 21 : fc90k = 2.5 : fvk = 2.5
                E0mean = 11000.0 : E005 = 7400.0
                E90mean = 370 : Gmean = 690
                rk = 350 : rm = 420
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 24"
                testo_id = "Massiccio C 24"
                kn = 5

            Case classeOld.C27
                fmk = 27 : ft0k = 16.0 : ft90k = 0.6 : fc0k = 22 : fc90k = 2.6 : fvk = 2.8
                E0mean = 11500.0 : E005 = 7700.0
                E90mean = 380 : Gmean = 720
                rk = 370 : rm = 450
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 27"
                testo_id = "Massiccio C 27"
                kn = 5

            Case classeOld.C30
                fmk = 30 : ft0k = 18 : ft90k = 0.6 : fc0k = 23 : fc90k = 2.7 : fvk = 3
                E0mean = 12000.0 : E005 = 8000.0
                E90mean = 400 : Gmean = 750
                rk = 380 : rm = 460
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 30"
                testo_id = "Massiccio C 30"
                kn = 5
            Case classeOld.C35
                fmk = 35 : ft0k = 21 : ft90k = 0.6 : fc0k = 25 : fc90k = 2.8 : fvk = 3.4
                E0mean = 13000.0 : E005 = 8700.0
                E90mean = 430 : Gmean = 810
                rk = 400 : rm = 480
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 35"
                testo_id = "Massiccio C 35"
                kn = 5
            Case classeOld.C40
                fmk = 40 : ft0k = 24 : ft90k = 0.6 : fc0k = 26 : fc90k = 2.9 : fvk = 3.8
                E0mean = 14000.0 : E005 = 9400.0
                E90mean = 470 : Gmean = 880
                rk = 420 : rm = 500
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 40"
                testo_id = "Massiccio C 40"
                kn = 5
            Case classeOld.C45
                fmk = 45 : ft0k = 27 : ft90k = 0.6 : fc0k = 27 : fc90k = 3.1 : fvk = 3.8
                E0mean = 15000.0 : E005 = 10000.0
                E90mean = 500 : Gmean = 940
                rk = 440 : rm = 520
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 45"
                testo_id = "Massiccio C 45"
                kn = 5
            Case classeOld.C50
                fmk = 50 : ft0k = 30 : ft90k = 0.6 : fc0k = 29 : fc90k = 3.2 : fvk = 3.8
                E0mean = 16000.0 : E005 = 10700.0
                E90mean = 530 : Gmean = 1000
                rk = 460 : rm = 550
                beta_c = 0.1
                materiale = "Massiccio conifera/pioppo C 50"
                testo_id = "Massiccio C 50"
                kn = 5
            Case classeOld.D30
                ' Old D30 differs too, e.g. fc90k 8 and E0mean 10000 against 5.3 and 11000.
                fmk = 30 : ft0k = 18 : ft90k = 0.6 : fc0k = 23 : fc90k = 8 : fvk = 3
                E0mean = 10000.0 : E005 = 8000.0
                E90mean = 690 : Gmean = 600
                rk = 530 : rm = 640
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 30"
                testo_id = "Massiccio D 30"
                kn = 5
            Case classeOld.D35
                fmk = 35 : ft0k = 21 : ft90k = 0.6 : fc0k = 25 : fc90k = 8.4 : fvk = 3.4
                E0mean = 10000.0 : E005 = 8700.0
                E90mean = 690 : Gmean = 650
                rk = 560 : rm = 670
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 35"
                testo_id = "Massiccio D 35"
                kn = 5
            Case classeOld.D40
                fmk = 40 : ft0k = 24 : ft90k = 0.6 : fc0k = 26 : fc90k = 8.8 : fvk = 3.8
                E0mean = 11000.0 : E005 = 9400.0
                E90mean = 750 : Gmean = 700
                rk = 590 : rm = 700
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 40"
                testo_id = "Massiccio D 40"
                kn = 5
            Case classeOld.D50
                fmk = 50 : ft0k = 30 : ft90k = 0.6 : fc0k = 29 : fc90k = 9.7 : fvk = 4.6
                E0mean = 14000.0 : E005 = 11800.0
                E90mean = 930 : Gmean = 880
                rk = 650 : rm = 780
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 50"
                testo_id = "Massiccio D 50"
                kn = 5
            Case classeOld.D60
                fmk = 60 : ft0k = 36 : ft90k = 0.6 : fc0k = 32 : fc90k = 10.5 : fvk = 5.3
                E0mean = 17000.0 : E005 = 14300.0
                E90mean = 1130 : Gmean = 1030
                rk = 700 : rm = 840
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 60"
                testo_id = "Massiccio D 60"
                kn = 5
            Case classeOld.D70
                ' There is no Case Else here. Every classeOld member from 0 to 25 has a case, and
                ' any other number changes only indice_classe (to GL20h through indice2013) and
                ' _GL.
                fmk = 70 : ft0k = 42 : ft90k = 0.6 : fc0k = 34 : fc90k = 13.5 : fvk = 6
                E0mean = 20000.0 : E005 = 16800.0
                E90mean = 1330 : Gmean = 1250
                rk = 900 : rm = 1080
                beta_c = 0.1
                materiale = "Massiccio latifoglia(no pioppo) D 70"
                testo_id = "Massiccio D 70"
                kn = 5
        End Select
    End Sub
    '----Carica la lista in una ListBox otre a testo_id riempie la variabile Tag con indici Enum classe 
    Sub carica_lista_classi(ByVal lb As ComboBox)
        ' The list is rebuilt from scratch. With OwnerDrawFixed the ComboBox raises DrawItem for
        ' each entry at the fixed 18-pixel height, so how the entries look depends on whoever
        ' handles that event.
        lb.Items.Clear()
        lb.DrawMode = DrawMode.OwnerDrawFixed
        lb.ItemHeight = 18
        With lb
            ' i_vc maps ComboBox position to class number, e.g. i_vc(26) = 34 (D18) and i_vc(40) =
            ' 33 (GL70lat).
            Dim i_vc(no_cl - 1) As Short
            Dim i As classe
            ' The loop variable is typed classe but serves only as a position from 0 to 40,
            ' following the order the constructor built.
            For i = classe.GL20h To no_cl - 1
                i_vc(i) = Me.listaOrdClassi(i).indice
                ' Reloading each class to get its testo_id rewrites the public fields and resets
                ' kcr to 0.67. After the loop the object holds GL70lat values, whatever class was
                ' loaded before.
                parametri_classe(Me.listaOrdClassi(i).indice) : .Items.Add(Me.testo_id)
            Next
            ' The Short array stored in Tag lets a selected index be turned back into a class
            ' number, because the entries were added in the same order.
            lb.Tag = i_vc
        End With
    End Sub
    '---Carica caratteristiche classe di legno nel ListView
    Sub carica_lista_caratteristiche(ByVal lsv_GL_car As ListView, ByVal sel_ As Short)
        With lsv_GL_car
            ' ListView.Clear removes columns as well as items, so repeated calls start from an
            ' empty control instead of adding columns again.
            .Clear()
            .View = View.Details
            .GridLines = True
            ' Three untitled columns: label (50 pixels), value (60) and unit (48).
            .Columns.Add("", 50, HorizontalAlignment.Left)
            .Columns.Add("", 60, HorizontalAlignment.Left)
            .Columns.Add("", 48, HorizontalAlignment.Left)


            ' Rows are addressed by position 0 to 9, so inserting or reordering a row means
            ' renumbering the Items.Item indices below. The values come from the current fields,
            ' so a class is loaded before this is called.
            .Items.Add("fm,k")
            ' "#0.00" keeps at least one integer digit and two decimals: fmk 24 shows as 24.00 and
            ' ft90k 0.4 as 0.40, with the current culture's separator.
            .Items.Item(0).SubItems.Add(Format(fmk, "#0.00"))
            .Items.Item(0).SubItems.Add("N/mmq")

            .Items.Add("ft,0,k")
            .Items.Item(1).SubItems.Add(Format(ft0k, "#0.00"))
            .Items.Item(1).SubItems.Add("N/mmq")

            .Items.Add("ft,90,k")
            .Items.Item(2).SubItems.Add(Format(ft90k, "#0.00"))
            .Items.Item(2).SubItems.Add("N/mmq")

            .Items.Add("fc,0,k")
            .Items.Item(3).SubItems.Add(Format(fc0k, "#0.00"))
            .Items.Item(3).SubItems.Add("N/mmq")

            .Items.Add("fc,90,k")
            .Items.Item(4).SubItems.Add(Format(fc90k, "#0.00"))
            .Items.Item(4).SubItems.Add("N/mmq")

            .Items.Add("fv,k")
            .Items.Item(5).SubItems.Add(Format(fvk, "#0.00"))
            .Items.Item(5).SubItems.Add("N/mmq")

            .Items.Add("E0,mean")
            .Items.Item(6).SubItems.Add(Format(E0mean, "#0.00"))
            .Items.Item(6).SubItems.Add("N/mmq")

            .Items.Add("E0,05")
            .Items.Item(7).SubItems.Add(Format(E005, "#0.00"))
            .Items.Item(7).SubItems.Add("N/mmq")

            .Items.Add("Gmean")
            .Items.Item(8).SubItems.Add(Format(Gmean, "#0.00"))
            .Items.Item(8).SubItems.Add("N/mmq")

            ' rk is the only row with a density unit, Kg/mc; rm and the glulam-only fields are not
            ' shown.
            .Items.Add("rk")
            .Items.Item(9).SubItems.Add(Format(rk, "#0.00"))
            .Items.Item(9).SubItems.Add("Kg/mc")

        End With
    End Sub
    '-----
    Shared Function tornaIndice(ByVal lista() As listaOrdinataClassi, ByVal indiceClasse As classe) As Short
        'partendo da classe torna Indice nella listaOrdClassi in ordine alfabetico
        Dim i As Short = 0
        ' Linear scan of positions 0 to 40: the first row whose indice equals indiceClasse gives
        ' the result. With the constructor's list, GL24c returns 5 and D18 returns 26.
        Do
            If lista(i).indice = indiceClasse Then
                ' Exit Do stops at the first match, so with duplicate indice values the lowest
                ' position wins.
                tornaIndice = i
                Exit Do
            End If
            ' The bound 40 is fixed instead of taken from the array, so lista needs at least 41
            ' rows or an IndexOutOfRangeException follows. If no row matches, the function returns
            ' 0, the same as a match at position 0.
            i += 1
        Loop Until i > 40
    End Function

    'torna indice della classe dell'ogg_DB_materiali_legno che era contemplata nel materiali 2008
    ' vale per la visualizzazione , quindi va da 0 a 38 e non per metterle proprio nella sequenza numerica simile al Db (indiceLegno)

    Default ReadOnly Property indice2013(ByVal indicePre As Short) As classe
        Get

            ' As the Default property, it lets an instance be indexed directly, so x(13) gives
            ' classe.C24. Numbers 0 to 25 follow classeOld; any other number matches no Case, and
            ' the property returns the default classe, 0, which is GL20h.
            Select Case indicePre
                ' Numbers 0 to 5 map to glulam members that are not a fixed shift away: old GL24h
                ' 0 becomes 4, and old GL28h 2 becomes 8.
                Case 0
                    indice2013 = classe.GL24h
                Case 1
                    indice2013 = classe.GL24c
                Case 2
                    indice2013 = classe.GL28h
                Case 3
                    indice2013 = classe.GL28c
                Case 4
                    indice2013 = classe.GL32h
                Case 5
                    indice2013 = classe.GL32c
                ' GL36h (6) and GL36c (7) have no counterpart in classe and map to GL32h and
                ' GL32c, so two old numbers share each of these results.
                Case 6
                    indice2013 = classe.GL32h
                Case 7
                    indice2013 = classe.GL32c
                ' From 8 on, each old class maps to its namesake with a shift of 6: 8 (C14)
                ' becomes 14, 19 (C50) becomes 25, and 20 (D30) becomes 26.
                Case 8
                    indice2013 = classe.C14
                Case 9
                    indice2013 = classe.C16
                Case 10
                    indice2013 = classe.C18
                Case 11
                    indice2013 = classe.C20
                Case 12
                    indice2013 = classe.C22
                Case 13
                    indice2013 = classe.C24
                Case 14
                    indice2013 = classe.C27
                Case 15
                    indice2013 = classe.C30
                Case 16
                    indice2013 = classe.C35
                Case 17
                    indice2013 = classe.C40
                Case 18
                    indice2013 = classe.C45
                Case 19
                    indice2013 = classe.C50
                Case 20
                    indice2013 = classe.D30
                Case 21
                    indice2013 = classe.D35
                Case 22
                    indice2013 = classe.D40
                Case 23
                    indice2013 = classe.D50
                Case 24
                    indice2013 = classe.D60
                Case 25
                    indice2013 = classe.D70
            End Select
        End Get
    End Property
End Class
