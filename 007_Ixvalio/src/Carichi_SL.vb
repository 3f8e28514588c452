''' <summary>
''' Holds the load values of five duration classes plus a separate negative instantaneous value, and
''' turns them into numbered ultimate-limit-state combinations with factors, text descriptions and
''' the resulting load components across and along an inclined member. Setters on dati_condizioni
''' store each value, its application type and its category in arrays keyed by tipi_carico, and set
''' a flag when the condition is present. genera_combinazioniSLU reads those flags to build digit
''' strings such as "124" with the permanent code 1 first. For each string it picks k_mod through
''' IndiceMinorDurata and accumulates load components through somma_condizione. Arrays keyed by load
''' code or combination number are used from index 1.
''' </summary>
Public Class Carichi_SL
    ''' <summary>
    ''' Tells somma_condizione how to resolve a condition's load into components relative to the
    ''' member angle; an entry left at 0 matches none of these values and contributes nothing.
    ''' </summary>
    Public Enum tipoApplicazioneAzione
        GravidazionaleInProiezioneOrizzontale = 1
        GravidazionaleInProiezioneInclinata = 2
        InDirezionePerpendicolareAdInclinazione = 3
    End Enum
    ''' <summary>
    ''' The numeric codes double as array indices and as the digits of combination strings;
    ''' genera_combinazioniSLU only emits codes 1 to 5, and IndiceMinorDurata picks the highest
    ''' digit present.
    ''' </summary>
    <Serializable()> Public Enum tipi_carico
        permanenti = 1
        Lunga_durata = 2
        Media_durata = 3
        Breve_durata = 4
        Istantaneo = 5
        SLV = 6
        SLD = 7
    End Enum

    ''' <summary>
    ''' Label tables indexed by tipi_carico code 1 to 7, each filled from a fixed range of
    ''' str_CarichiSL entries; index 0 stays Nothing.
    ''' </summary>
    <Serializable()> Public Structure str_tipi_carico

        Public v_ini As Short
        Public descrizione() As String
        Public sigla() As String
        Public sigla_piu() As String

        ''' <summary>
        ''' A VB Structure cannot declare a parameterless Sub New, so callers pass a value (1 in
        ''' this class) to run this initialisation.
        ''' </summary>
        Public Sub New(ByVal v_ini As Short)

            '----------------------DESCRIZIONE CARICHI
            ReDim descrizione(7)
            ReDim sigla(7)
            ReDim sigla_piu(7)

            descrizione(1) = str_CarichiSL(1)
            descrizione(2) = str_CarichiSL(2)
            descrizione(3) = str_CarichiSL(3)
            descrizione(4) = str_CarichiSL(4)
            descrizione(5) = str_CarichiSL(5)
            descrizione(6) = str_CarichiSL(6)
            descrizione(7) = str_CarichiSL(7)

            ' Short labels, written into combination descriptions as Q(label).
            sigla(1) = str_CarichiSL(8)
            sigla(2) = str_CarichiSL(9)
            sigla(3) = str_CarichiSL(10)
            sigla(4) = str_CarichiSL(11)
            sigla(5) = str_CarichiSL(12)
            sigla(6) = str_CarichiSL(13)
            sigla(7) = str_CarichiSL(14)

            ' Read by CondizioneAttivaNo_ to label the i-th active condition.
            sigla_piu(1) = str_CarichiSL(15)
            sigla_piu(2) = str_CarichiSL(16)
            sigla_piu(3) = str_CarichiSL(17)
            sigla_piu(4) = str_CarichiSL(18)
            sigla_piu(5) = str_CarichiSL(19)
            sigla_piu(6) = str_CarichiSL(20)
            sigla_piu(7) = str_CarichiSL(21)


        End Sub
    End Structure


    ''' <summary>
    ''' Each setter writes both its own Single and the shared arrays at the same tipi_carico index,
    ''' so value, flag, category and application type stay in step for one code.
    ''' </summary>
    <Serializable()> Public Structure dati_condizioni

        Public caricoCondizione_() As Object
        Public tipologiaCarico_() As Short
        Public tipoCaricoCondizione() As tipoApplicazioneAzione

        ''' <summary>
        ''' True for codes whose last set value was positive (non-zero for Istantaneo);
        ''' genera_combinazioniSLU uses these flags, not the percentages, to choose which actions
        ''' enter combinations.
        ''' </summary>
        Private FlagCondizioniNoNull_() As Boolean
        Private Permanenti_ As Single
        Private perc_Permanenti_ As Single
        Private Lunga_durata_ As Single
        Private perc_Lunga_ As Single
        Private Media_durata_ As Single
        Private perc_Media_ As Single
        Private Breve_durata_ As Single
        Private perc_Breve_ As Single
        Private Istantaneo_ As Single
        Private IstantaneoNegativo_ As Single
        Private perc_Istantaneo_ As Single

        ''' <summary>
        ''' Sizes the arrays 0 to 5 so codes 1 to 5 index them directly; without this constructor
        ''' the arrays stay Nothing and every setter fails.
        ''' </summary>
        Public Sub New(ByVal value As Boolean)
            ReDim FlagCondizioniNoNull_(5)

            ReDim caricoCondizione_(5)
            ReDim tipologiaCarico_(5)
            ReDim tipoCaricoCondizione(5)

        End Sub
        ''' <summary>
        ''' Default property, so condizioni(code) returns the value stored by that code's setter, or
        ''' Nothing if it was never set.
        ''' </summary>
        Default Public ReadOnly Property caricoCondizione(ByVal tipo As Carichi_SL.tipi_carico) As Object
            Get
                Return Me.caricoCondizione_(tipo)
            End Get
        End Property

        ''' <summary>
        ''' Returns the internal flag array itself as Object, so indexing it, as
        ''' genera_combinazioniSLU does, relies on late binding.
        ''' </summary>
        Public ReadOnly Property FlagCondizioniNoNull() As Object
            Get
                FlagCondizioniNoNull = FlagCondizioniNoNull_
            End Get
        End Property
        ''' <summary>
        ''' The tp parameter is recorded as the application type for code 1 and the getter ignores
        ''' it; no category is stored, so tipologiaCarico_(1) keeps 0.
        ''' </summary>
        Public Property permanenti(ByVal tp As tipoApplicazioneAzione) As Object
            Get
                permanenti = Permanenti_
            End Get
            Set(ByVal value As Object)
                Permanenti_ = value

                Me.caricoCondizione_(Carichi_SL.tipi_carico.permanenti) = value
                ' Value is Object and the comparison converts it, so a zero or negative permanent
                ' load leaves the flag False.
                Me.FlagCondizioniNoNull_(Carichi_SL.tipi_carico.permanenti) = (value > 0)
                Me.tipoCaricoCondizione(Carichi_SL.tipi_carico.permanenti) = tp
            End Set
        End Property

        Public ReadOnly Property perc_Permanenti() As Object
            Get
                perc_Permanenti = perc_Permanenti_
            End Get
        End Property

        ''' <summary>
        ''' Setting Lunga_durata(cat, tp) = q records q, the category cat later used to pick psi0,
        ''' and the application type, all under code 2; the getter ignores both arguments.
        ''' </summary>
        Public Property Lunga_durata(ByVal tipologiaCarico As Short, ByVal tp As tipoApplicazioneAzione) As Object
            Get
                Lunga_durata = Lunga_durata_
            End Get
            Set(ByVal value As Object)
                Lunga_durata_ = value

                Me.caricoCondizione_(Carichi_SL.tipi_carico.Lunga_durata) = value
                Me.FlagCondizioniNoNull_(Carichi_SL.tipi_carico.Lunga_durata) = (value > 0)
                Me.tipologiaCarico_(Carichi_SL.tipi_carico.Lunga_durata) = tipologiaCarico
                Me.tipoCaricoCondizione(Carichi_SL.tipi_carico.Lunga_durata) = tp

            End Set
        End Property

        Public ReadOnly Property perc_Lunga() As Object
            Get
                perc_Lunga = perc_Lunga_
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as Lunga_durata, stored under code 3.
        ''' </summary>
        Public Property Media_durata(ByVal tipologiaCarico As Short, ByVal tp As tipoApplicazioneAzione) As Object
            Get
                Media_durata = Media_durata_
            End Get
            Set(ByVal value As Object)
                Media_durata_ = value

                Me.caricoCondizione_(Carichi_SL.tipi_carico.Media_durata) = value
                Me.FlagCondizioniNoNull_(Carichi_SL.tipi_carico.Media_durata) = (value > 0)
                Me.tipologiaCarico_(Carichi_SL.tipi_carico.Media_durata) = tipologiaCarico
                Me.tipoCaricoCondizione(Carichi_SL.tipi_carico.Media_durata) = tp

            End Set
        End Property

        Public ReadOnly Property perc_Media() As Object
            Get
                perc_Media = perc_Media_
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as Lunga_durata, stored under code 4.
        ''' </summary>
        Public Property Breve_durata(ByVal tipologiaCarico As Short, ByVal tp As tipoApplicazioneAzione) As Object
            Get
                Breve_durata = Breve_durata_
            End Get
            Set(ByVal value As Object)
                Breve_durata_ = value

                Me.caricoCondizione_(Carichi_SL.tipi_carico.Breve_durata) = value
                Me.FlagCondizioniNoNull_(Carichi_SL.tipi_carico.Breve_durata) = (value > 0)
                Me.tipologiaCarico_(Carichi_SL.tipi_carico.Breve_durata) = tipologiaCarico
                Me.tipoCaricoCondizione(Carichi_SL.tipi_carico.Breve_durata) = tp


            End Set
        End Property

        Public ReadOnly Property perc_Breve() As Object
            Get
                perc_Breve = perc_Breve_
            End Get
        End Property

        ''' <summary>
        ''' Same pattern under code 5, except the flag tests for non-zero, so a negative
        ''' instantaneous value also switches the condition on.
        ''' </summary>
        Public Property Istantaneo(ByVal tipologiaCarico As Short, ByVal tp As tipoApplicazioneAzione) As Object
            Get
                Istantaneo = Istantaneo_
            End Get
            Set(ByVal value As Object)
                Istantaneo_ = value

                Me.caricoCondizione_(Carichi_SL.tipi_carico.Istantaneo) = value
                Me.FlagCondizioniNoNull_(Carichi_SL.tipi_carico.Istantaneo) = (value <> 0)
                Me.tipologiaCarico_(Carichi_SL.tipi_carico.Istantaneo) = tipologiaCarico
                Me.tipoCaricoCondizione(Carichi_SL.tipi_carico.Istantaneo) = tp


            End Set
        End Property

        ''' <summary>
        ''' Feeds no array or flag, but a value below zero makes genera_combinazioniSLU add the
        ''' extra "5-" combination, and somma_condizione then uses it with the application type
        ''' stored for code 5.
        ''' </summary>
        Public Property IstantaneoNeg()
            Get
                IstantaneoNeg = IstantaneoNegativo_
            End Get
            Set(ByVal value)
                IstantaneoNegativo_ = value
            End Set
        End Property

        Public ReadOnly Property perc_Istantaneo() As Object
            Get
                perc_Istantaneo = perc_Istantaneo_
            End Get
        End Property

        ''' <summary>
        ''' Sets each perc_ field to that value's share of the five-value sum. Example: 2, 1, 0, 1,
        ''' 0 gives a total of 4 and shares 0.5, 0.25, 0, 0.25, 0. IstantaneoNeg is not in the sum.
        ''' With all five at zero each share is 0/0, NaN in Single arithmetic, which fails every
        ''' &gt; 0 test below.
        ''' </summary>
        Public Sub caricaPercentuali()

            Dim tot As Single

            tot = Permanenti_ + _
                    Lunga_durata_ + _
                    Media_durata_ + _
                    Breve_durata_ + _
                    Istantaneo_

            perc_Permanenti_ = Permanenti_ / tot
            perc_Lunga_ = Lunga_durata_ / tot
            perc_Media_ = Media_durata_ / tot
            perc_Breve_ = Breve_durata_ / tot
            perc_Istantaneo_ = Istantaneo_ / tot

        End Sub

        ''' <summary>
        ''' Returns the sigla_piu label of the i-th code (1-based) with a positive share, scanning
        ''' codes 1 to 5 in order; caricaPercentuali must run first. With shares 0.5, 0.25, 0, 0.25,
        ''' 0 the list is 1, 2, 4, so i = 3 gives sigla_piu(4). An i outside the list raises an
        ''' index error, and with no positive share the list stays Nothing.
        ''' </summary>
        Public Function CondizioneAttivaNo_(ByVal i As Short) As String

            Dim i_condAttive() As Short = Nothing
            Dim cnt_cond_attive As Short = 0

            If perc_Permanenti > 0 Then
                cnt_cond_attive += 1
                ' ReDim Preserve grows the list by one and keeps earlier entries; index 0 stays
                ' unused so positions match i.
                ReDim Preserve i_condAttive(cnt_cond_attive)
                i_condAttive(cnt_cond_attive) = 1
            End If
            If perc_Lunga_ > 0 Then
                cnt_cond_attive += 1
                ReDim Preserve i_condAttive(cnt_cond_attive)
                i_condAttive(cnt_cond_attive) = 2
            End If
            If perc_Media_ > 0 Then
                cnt_cond_attive += 1
                ReDim Preserve i_condAttive(cnt_cond_attive)
                i_condAttive(cnt_cond_attive) = 3
            End If
            If perc_Breve_ > 0 Then
                cnt_cond_attive += 1
                ReDim Preserve i_condAttive(cnt_cond_attive)
                i_condAttive(cnt_cond_attive) = 4
            End If
            If perc_Istantaneo_ > 0 Then
                cnt_cond_attive += 1
                ReDim Preserve i_condAttive(cnt_cond_attive)
                i_condAttive(cnt_cond_attive) = 5
            End If
            Dim tipi As New Carichi_SL.str_tipi_carico(1)


            Return tipi.sigla_piu(i_condAttive(i))

        End Function

        ''' <summary>
        ''' Counts code 1 without testing it, then adds one for each of codes 2 to 5 with a positive
        ''' share; with shares 0.5, 0.25, 0, 0.25, 0 the result is 3.
        ''' </summary>
        Public Function NumeroCondizioni_attive() As Short

            NumeroCondizioni_attive = 1
            If perc_Lunga_ > 0 Then NumeroCondizioni_attive += 1
            If perc_Media_ > 0 Then NumeroCondizioni_attive += 1
            If perc_Breve_ > 0 Then NumeroCondizioni_attive += 1
            If perc_Istantaneo_ > 0 Then NumeroCondizioni_attive += 1

        End Function

    End Structure

    ''' <summary>
    ''' Design values carried by each combination; nothing in this class writes them.
    ''' </summary>
    <Serializable()> Public Structure Valori_design
        Public fmyd As Single
        Public fmzd As Single
        Public ft0d As Single
        Public ft90d As Single
        Public fc0d As Single
        Public fc90d As Single
        Public fvd As Single
        Public fmyd_fi As Single
        Public fmzd_fi As Single
        Public ft0d_fi As Single
        Public ft90d_fi As Single
        Public fc0d_fi As Single
        Public fc90d_fi As Single
        Public fvd_fi As Single
        Public E005_fi As Single
        Public E0meanInf As Single
        Public fcd As Single
        Public fctd As Single
        Public EcInf As Single
        Public fcd_fi As Single
        Public fctd_fi As Single

    End Structure
    <Serializable()> Public Structure Valori_designAcciaio
        Public fyd As Single
        Public fvd As Single

    End Structure

    ''' <summary>
    ''' Within one combination, gamma and moltiplicatore_condizione use index 1 for the permanent
    ''' action, 2 for the leading variable action and position+2 for each accompanying one, while
    ''' psi uses the character position alone; the two entita fields collect the combined load
    ''' across and along the member.
    ''' </summary>
    <Serializable()> Public Structure dati_combinazione
        Public indice As Short
        Public descrizione_combinazione As String
        Public sequenza_condizioni_componenti As String

        Public indiciCondizioni() As tipi_carico
        Public gamma() As Single
        Public psi() As Single
        Public entitaCaricoCombinato_parallelaAtrave As Single
        Public entitaCaricoCombinato_perpendicolareAtrave As Single

        Public k_mod As Single
        Public k_def As Single
        Public design As Valori_design
        Public designAcciaio As Valori_designAcciaio
        Dim moltiplicatore_condizione() As Single
    End Structure

    <Serializable()> Public Structure passa_4_valori
        Public passa1 As Single
        Public passa2 As Single
        Public passa3 As Single
        Public passa4 As Single
    End Structure

    Public tipo_carico As New str_tipi_carico(1)
    Public condizioni As New dati_condizioni(1)
    ''' <summary>
    ''' Filled by genera_combinazioniSLU at indices 1 to noCombinazioni.
    ''' </summary>
    Public combinazioniSLU() As dati_combinazione
    Public noCombinazioni, noCondizioniSLU As Short
    Dim normaCorrente As ParametriNormaZenrotec
    Private angoloTrave As Single

    Sub New()
        noCondizioniSLU = 5
    End Sub
    ''' <summary>
    ''' Needs the condizioni setters to have run, since their flags decide the actions, and reads
    ''' GammaG, GammaQ, psi0 and kmodLegno from normaCorrente.
    ''' </summary>
    Sub genera_combinazioniSLU()

        Dim i, cnt_el, comb As Short
        Dim combinazione_iniz(5) As String
        Dim sequenzaCond As String = ""

        cnt_el = 0

        ' Code 1 is skipped because it is prefixed to every string later; afterwards cnt_el is the
        ' number of flagged codes among 2 to 5 and combinazione_iniz(1..cnt_el) holds their digits
        ' in ascending order.
        For i = 2 To 5
            If condizioni.FlagCondizioniNoNull(i) Then
                sequenzaCond = sequenzaCond & Trim(Str(i))
                cnt_el = cnt_el + 1
                combinazione_iniz(cnt_el) = Trim(Str(i))
            End If
        Next i

        ' Adds ordered pairs, then strings of three and four digits; the first digit of each
        ' becomes the leading action. Example: flags on 2 and 4 give "2", "4", "24", "42", with
        ' comb = 4.
        Select Case cnt_el
            Case 0
                comb = 0
                ReDim Preserve combinazione_iniz(comb)
            Case 1
                comb = 1
                ReDim Preserve combinazione_iniz(comb)
            Case 2
                comb = 4
                ReDim Preserve combinazione_iniz(comb)
                combinazione_iniz(3) = combinazione_iniz(1) & combinazione_iniz(2)
                combinazione_iniz(4) = combinazione_iniz(2) & combinazione_iniz(1)
            ' Three actions give 3 singles, all 6 ordered pairs and the 3 triples that differ in
            ' their first digit, 12 in all.
            Case 3
                comb = 12
                ReDim Preserve combinazione_iniz(comb)
                combinazione_iniz(4) = combinazione_iniz(1) & combinazione_iniz(2)
                combinazione_iniz(5) = combinazione_iniz(1) & combinazione_iniz(3)
                combinazione_iniz(6) = combinazione_iniz(2) & combinazione_iniz(1)
                combinazione_iniz(7) = combinazione_iniz(2) & combinazione_iniz(3)
                combinazione_iniz(8) = combinazione_iniz(3) & combinazione_iniz(1)
                combinazione_iniz(9) = combinazione_iniz(3) & combinazione_iniz(2)
                combinazione_iniz(10) = combinazione_iniz(1) & combinazione_iniz(2) & combinazione_iniz(3)
                combinazione_iniz(11) = combinazione_iniz(2) & combinazione_iniz(1) & combinazione_iniz(3)
                combinazione_iniz(12) = combinazione_iniz(3) & combinazione_iniz(1) & combinazione_iniz(2)
            ' Four actions give 4 singles, 12 ordered pairs, 12 triples (each digit leading, the
            ' other two in ascending order) and 4 quadruples, one per leading digit, 32 in all.
            Case 4
                comb = 32
                ReDim Preserve combinazione_iniz(comb)
                combinazione_iniz(5) = combinazione_iniz(1) & combinazione_iniz(2)
                combinazione_iniz(6) = combinazione_iniz(1) & combinazione_iniz(3)
                combinazione_iniz(7) = combinazione_iniz(1) & combinazione_iniz(4)
                combinazione_iniz(8) = combinazione_iniz(2) & combinazione_iniz(1)
                combinazione_iniz(9) = combinazione_iniz(2) & combinazione_iniz(3)
                combinazione_iniz(10) = combinazione_iniz(2) & combinazione_iniz(4)
                combinazione_iniz(11) = combinazione_iniz(3) & combinazione_iniz(1)
                combinazione_iniz(12) = combinazione_iniz(3) & combinazione_iniz(2)
                combinazione_iniz(13) = combinazione_iniz(3) & combinazione_iniz(4)
                combinazione_iniz(14) = combinazione_iniz(4) & combinazione_iniz(1)
                combinazione_iniz(15) = combinazione_iniz(4) & combinazione_iniz(2)
                combinazione_iniz(16) = combinazione_iniz(4) & combinazione_iniz(3)
                combinazione_iniz(17) = combinazione_iniz(1) & combinazione_iniz(2) & combinazione_iniz(3)
                combinazione_iniz(18) = combinazione_iniz(1) & combinazione_iniz(2) & combinazione_iniz(4)
                combinazione_iniz(19) = combinazione_iniz(1) & combinazione_iniz(3) & combinazione_iniz(4)
                combinazione_iniz(20) = combinazione_iniz(2) & combinazione_iniz(1) & combinazione_iniz(3)
                combinazione_iniz(21) = combinazione_iniz(2) & combinazione_iniz(1) & combinazione_iniz(4)
                combinazione_iniz(22) = combinazione_iniz(2) & combinazione_iniz(3) & combinazione_iniz(4)
                combinazione_iniz(23) = combinazione_iniz(3) & combinazione_iniz(1) & combinazione_iniz(2)
                combinazione_iniz(24) = combinazione_iniz(3) & combinazione_iniz(1) & combinazione_iniz(4)
                combinazione_iniz(25) = combinazione_iniz(3) & combinazione_iniz(2) & combinazione_iniz(4)
                combinazione_iniz(26) = combinazione_iniz(4) & combinazione_iniz(1) & combinazione_iniz(2)
                combinazione_iniz(27) = combinazione_iniz(4) & combinazione_iniz(1) & combinazione_iniz(3)
                combinazione_iniz(28) = combinazione_iniz(4) & combinazione_iniz(2) & combinazione_iniz(3)
                combinazione_iniz(29) = combinazione_iniz(1) & combinazione_iniz(2) & combinazione_iniz(3) & combinazione_iniz(4)
                combinazione_iniz(30) = combinazione_iniz(2) & combinazione_iniz(1) & combinazione_iniz(3) & combinazione_iniz(4)
                combinazione_iniz(31) = combinazione_iniz(3) & combinazione_iniz(1) & combinazione_iniz(2) & combinazione_iniz(4)
                combinazione_iniz(32) = combinazione_iniz(4) & combinazione_iniz(1) & combinazione_iniz(2) & combinazione_iniz(3)
        End Select

        ' A negative IstantaneoNeg adds the string "5-"; the minus routes it to the negative
        ' branch below.
        If condizioni.IstantaneoNeg < 0 Then
            comb = comb + 1
            ReDim Preserve combinazione_iniz(comb)
            combinazione_iniz(comb) = "5-"
        End If


        ' Shifts every string up one slot with "1" in front, then puts "1" alone in slot 1; the
        ' loop runs downward so nothing is overwritten before it moves. Continuing the example:
        ' "1", "12", "14", "124", "142", and comb becomes 5.
        ReDim Preserve combinazione_iniz(comb + 1)
        For i = comb To 1 Step -1
            combinazione_iniz(i + 1) = "1" & combinazione_iniz(i)
        Next i
        combinazione_iniz(1) = "1"

        comb = comb + 1

        ' The next loop resets both totals because somma_condizione adds to them with +=, so a
        ' repeated call would otherwise add onto earlier results.
        ReDim Preserve combinazioniSLU(comb)

        For i = 1 To comb
            combinazioniSLU(i).indice = i
            combinazioniSLU(i).entitaCaricoCombinato_parallelaAtrave = 0
            combinazioniSLU(i).entitaCaricoCombinato_perpendicolareAtrave = 0
        Next i

        Dim ilc As Short
        ' k_mod is looked up by the highest digit in the string, minus one for a zero-based table:
        ' "124" gives 4, so kmodLegno(3); in "15-" the minus reads as 0 and the digit is 5.
        For i = 1 To comb
            ilc = IndiceMinorDurata(combinazione_iniz(i))
            combinazioniSLU(i).k_mod = normaCorrente.kmodLegno(ilc - 1)
        Next i

        For i = 1 To comb
            With combinazioniSLU(i)
                .descrizione_combinazione = str_CarichiSL(22) & " " & Str(i) & ": "
                .sequenza_condizioni_componenti = combinazione_iniz(i)
                ' For a string of length n, gamma and moltiplicatore_condizione get indices 0..n+1
                ' and psi 0..n-1, enough for the position+2 and position indices used below.
                ReDim .moltiplicatore_condizione(.sequenza_condizioni_componenti.Length + 1)
                'combinazione_iniz(i) = indice dei carichi nella combinazione
                ReDim .gamma(.sequenza_condizioni_componenti.Length + 1)
                ReDim .psi(.sequenza_condizioni_componenti.Length - 1)
                .gamma(1) = normaCorrente.GammaG
                .moltiplicatore_condizione(1) = .gamma(1)
                .descrizione_combinazione = .descrizione_combinazione & _
                                                Format(.gamma(1), "") & "*G"
                ' The permanent action, code 1, enters every combination with multiplier GammaG;
                ' combination 1 is the string "1" alone.
                somma_condizione(combinazioniSLU(i), 1, 1)
                If i > 1 Then 'evita di associare accidentali senza associare permanenti
                    ' The second character is the leading variable action, with factor GammaQ and
                    ' no psi.
                    ilc = TxtToSng(.sequenza_condizioni_componenti.Substring(1, 1))
                    .gamma(2) = normaCorrente.GammaQ
                    .moltiplicatore_condizione(2) = .gamma(2)
                    Dim p As Short
                    ' Only "15-" contains a minus; sign -1 makes somma_condizione use
                    ' IstantaneoNeg, and p = length - 2 = 1 keeps the accompanying loop from
                    ' running.
                    If (.sequenza_condizioni_componenti.Contains("-")) Then
                        .descrizione_combinazione = .descrizione_combinazione & _
                                    "-" & Format(.gamma(2), "") & "*Q(" & tipo_carico.sigla(ilc) & ")"
                        somma_condizione(combinazioniSLU(i), ilc, 2, -1)
                        p = .sequenza_condizioni_componenti.Length - 2
                    Else

                        .descrizione_combinazione = .descrizione_combinazione & _
                                    "+" & Format(.gamma(2), "") & "*Q(" & tipo_carico.sigla(ilc) & ")"

                        somma_condizione(combinazioniSLU(i), ilc, 2, 1)
                        ' p is the last character index, so for "124" (length 3) the loop reads
                        ' position 2 only.
                        p = .sequenza_condizioni_componenti.Length - 1
                    End If

                    ' Each further character is an accompanying action with multiplier GammaQ
                    ' times psi0 of the category stored by its setter; for "124" the digit 4 fills
                    ' gamma(4), psi(2) and moltiplicatore_condizione(4), leaving index 3 empty.
                    For cnt_el = 2 To p
                        ilc = TxtToSng(.sequenza_condizioni_componenti.Substring(cnt_el, 1))
                        .gamma(cnt_el + 2) = normaCorrente.GammaQ
                        .psi(cnt_el) = normaCorrente.psi0(condizioni.tipologiaCarico_(ilc))
                        .moltiplicatore_condizione(cnt_el + 2) = .gamma(cnt_el + 2) * .psi(cnt_el)
                        .descrizione_combinazione = .descrizione_combinazione & _
                                    "+" & Format(.gamma(cnt_el + 2), "") & "*" & Format(.psi(cnt_el), "") & "*Q(" & tipo_carico.sigla(ilc) & ")"
                        somma_condizione(combinazioniSLU(i), ilc, cnt_el + 2)
                    Next cnt_el
                End If

            End With
        Next i
        noCombinazioni = comb
    End Sub
    ''' <summary>
    ''' Adds condition Ncond's load times comb.moltiplicatore_condizione(IndCond) to comb's totals,
    ''' resolved by the application type stored for Ncond; comb is ByRef, so the array element
    ''' passed in is updated. angoloTrave goes into Math.Cos and Math.Sin, so it is in radians.
    ''' </summary>
    Public Function somma_condizione(ByRef comb As dati_combinazione, ByVal Ncond As Short, ByVal IndCond As Short, Optional ByVal segno As Single = 1) As passa_4_valori
        Select Case condizioni.tipoCaricoCondizione(Ncond)
            ' Load along the inclined length: with q = 2, multiplier 1.3 and angle 0.5 rad, 2.6 ×
            ' cos 0.5 ≈ 2.28 across and 2.6 × sin 0.5 ≈ 1.25 along.
            Case tipoApplicazioneAzione.GravidazionaleInProiezioneInclinata
                comb.entitaCaricoCombinato_perpendicolareAtrave += condizioni.caricoCondizione(Ncond) * comb.moltiplicatore_condizione(IndCond) * Math.Cos(angoloTrave)
                comb.entitaCaricoCombinato_parallelaAtrave += condizioni.caricoCondizione(Ncond) * comb.moltiplicatore_condizione(IndCond) * Math.Sin(angoloTrave)
            ' Load per horizontal projection takes one more cos factor; the same numbers give
            ' about 2.00 across and 1.09 along.
            Case tipoApplicazioneAzione.GravidazionaleInProiezioneOrizzontale
                comb.entitaCaricoCombinato_perpendicolareAtrave += condizioni.caricoCondizione(Ncond) * comb.moltiplicatore_condizione(IndCond) * Math.Cos(angoloTrave) * Math.Cos(angoloTrave)
                comb.entitaCaricoCombinato_parallelaAtrave += condizioni.caricoCondizione(Ncond) * comb.moltiplicatore_condizione(IndCond) * Math.Cos(angoloTrave) * Math.Sin(angoloTrave)
            ' Only the perpendicular total changes; segno -1, passed only for "5-", swaps in
            ' IstantaneoNeg, and the other two cases ignore segno.
            Case tipoApplicazioneAzione.InDirezionePerpendicolareAdInclinazione
                If segno = -1 Then
                    comb.entitaCaricoCombinato_perpendicolareAtrave += condizioni.IstantaneoNeg * comb.moltiplicatore_condizione(IndCond)
                Else
                    comb.entitaCaricoCombinato_perpendicolareAtrave += condizioni.caricoCondizione(Ncond) * comb.moltiplicatore_condizione(IndCond)
                End If
        End Select
    End Function
    ''' <summary>
    ''' Returns the largest digit in the string, or 0 if it is empty or has none, since Val of a
    ''' non-digit such as "-" is 0. tipi_carico codes rise from permanenti to Istantaneo, so the
    ''' result is the shortest-duration code present.
    ''' </summary>
    Public Function IndiceMinorDurata(ByVal SintesiCombinazione As String) As Short

        Dim j, i As Short

        For j = 0 To SintesiCombinazione.Length - 1
            If Val(SintesiCombinazione.Chars(j)) > i Then
                i = Val(SintesiCombinazione.Chars(j))
            End If
        Next j
        IndiceMinorDurata = i
    End Function

End Class
