Option Explicit On

Imports System.Math

<Serializable()>
Public Class ParametriNormaZenrotec
    ''' <summary>
    ''' Name of the action last looked up. Every psi property read overwrites it.
    ''' </summary>
    Public tipo_azione As String
    ''' <summary>
    ''' Action names for the current norm, allocated 0 to NoTipiAzione by ReDim in the constructor.
    ''' A name's row number is the number used by CoeffDiCombinazione, TipoAzione, the default
    ''' fields and indiciCarichiPrincipali. TipoAzione matches caller text against these exact
    ''' strings, so a caller should pass a name read from this array. Entry 0 is never assigned, so
    ''' it stays Nothing.
    ''' </summary>
    Public tipi_azione() As String
    ''' <summary>
    ''' Highest valid row of tipi_azione: 13, 12 or 14 depending on the norm.
    ''' </summary>
    Public NoTipiAzione As Short

    Public TipoAzioneDefaultLunga As Short
    ''' <summary>
    ''' The medium-duration default is row 2 under EC2009_EU and NTC2008, and row 1 under NTC2018.
    ''' Each of these rows carries 0.7, 0.5 and 0.3 in its norm. Code that reads psi values through
    ''' this field therefore gets the same three numbers under every norm, even though the row
    ''' number differs.
    ''' </summary>
    Public TipoAzioneDefaultMedia As Short
    ''' <summary>
    ''' The short and instantaneous defaults equal indiciCarichiPrincipali(neveBreve) and
    ''' indiciCarichiPrincipali(vento) under all three norms: 11 and 12, 10 and 9, 12 and 11.
    ''' Through these rows psi0 is 0.5 for short and 0.6 for instantaneous in every norm, so the
    ''' defaults and the mapping must be renumbered together.
    ''' </summary>
    Public TipoAzioneDefaultBreve As Short
    Public TipoAzioneDefaultIstantanea As Short

    ''' <summary>
    ''' Display text of the chosen norm. It is read from str_ParametriNorma separately from the
    ''' combo captions in VociNorme, so the two texts need not be the same string.
    ''' </summary>
    Public NormaCorrenteString As String


    ''' <summary>
    ''' Outputs of CoeffDiCombinazione, shared by all the psi getters. Each getter refills all five
    ''' fields from one row and returns one of them, so at any moment they describe only the row of
    ''' the latest lookup. A caller that needs several coefficients of one row reads each through
    ''' its own getter with the same row number.
    ''' </summary>
    Private psi0_ As Single
    Private psi1_ As Single
    Private psi2_ As Single

    ''' <summary>
    ''' Fire-situation counterparts of psi1_ and psi2_, filled in the same CoeffDiCombinazione call.
    ''' No fire copy of psi0 is kept, so psi0 has a single value per row.
    ''' </summary>
    Private psi1_fi_ As Single
    Private psi2_fi_ As Single


    Public k_h As Single
    ''' <summary>
    ''' Nine entries (0 to 8) filled by classeServizio and read through kmodLegno.
    ''' </summary>
    Private k_mod(8) As Single
    ''' <summary>
    ''' The EC2009_EU branch of the classeServizio setter assigns 1.0 here after its class Select,
    ''' for any class value passed in.
    ''' </summary>
    Private k_mod_fi As Single
    Private k_def(8) As Single
    ''' <summary>
    ''' Partial factors on permanent and variable actions, 1.3 and 1.5 under every norm. In a
    ''' fundamental combination with Gk = 3 kN/m² and a leading Qk = 2 kN/m², they give 1.3 × 3 +
    ''' 1.5 × 2 = 6.9 kN/m².
    ''' </summary>
    Public GammaG As Single
    Public GammaQ As Single
    ''' <summary>
    ''' Fire-situation load factors, both 1. With the same Gk = 3 kN/m² and a psi2_fi of 0.3 applied
    ''' to Qk = 2 kN/m², the fire combination is 3 + 0.3 × 2 = 3.6 kN/m².
    ''' </summary>
    Public GammaG_fi As Single
    Public GammaQ_fi As Single

    ''' <summary>
    ''' Holds the result of the last yMlegno read. yMlegno is its only writer and returns it at
    ''' once, so after controllato_ changes, this field keeps the old factor until the next read.
    ''' </summary>
    Private yMLegno_ As Single
    Private yMcollegamentiLegno_ As Single
    ''' <summary>
    ''' The steel factors are set to 1.05 and 1.25 in every constructor branch and exposed read-only
    ''' through yMacciaio and yMcollegamentiAcciaio. The steel label written by caricaLabelYM shows
    ''' the connection value 1.25, not 1.05.
    ''' </summary>
    Private yMacciaio_ As Single
    Private yMcollegamentiAcciaio_ As Single
    Private yMPannello_ As Single

    ''' <summary>
    ''' Filled by the kmodPannello routines for the panel type set in pannello.
    ''' </summary>
    Private k_modPannello(8) As Single
    ''' <summary>
    ''' Panel creep factors, written together with k_modPannello by the three panel routines. Each
    ''' panel table puts one value at all nine indices, whereas the timber k_def table drops to 0
    ''' from index 5.
    ''' </summary>
    Private k_defPannello(8) As Single

    ''' <summary>
    ''' km is assigned 0.7 separately in each constructor branch, so a change meant for all norms
    ''' has to be made three times.
    ''' </summary>
    Public km As Single
    Public VDC As Single

    Public d0 As Short
    Public fmax_accidentali, fmax_lunga, fmax_netta,
        fmax_accidentali_sbalzo, fmax_lunga_sbalzo, fmax_netta_sbalzo As Short

    Public angoloMaxRastremazione As Single

    Public V0 As Single
    Public k_fi As Single

    Public kdis As Single
    Public kdisIC As Single
    Public rapportoRaggioLamella As Single

    ''' <summary>
    ''' Chosen in the constructor, and every Select in this class switches on it. If this public
    ''' field is reassigned later, the lookups follow the new norm while tipi_azione, the defaults,
    ''' indiciCarichiPrincipali and the steel factors stay those of the old norm. To change norm,
    ''' build a new instance.
    ''' </summary>
    Public NormaCorrente As norme
    ''' <summary>
    ''' Set by the yMlegno getter to the class it was last asked about.
    ''' </summary>
    Private tipoLegno As ParametriLegno_EN14080_EN14081.tipo_legno
    ''' <summary>
    ''' Set by pannello before it calls the panel routines. Those routines switch on this field
    ''' rather than on an argument, so calling a kmodPannello routine directly works on the last
    ''' panel passed to pannello.
    ''' </summary>
    Private tipoPannello As ParametriPannelliEN636_300_312.tipo_pannello

    ''' <summary>
    ''' Members are numbered 0, 1 and 2 in declaration order: NTC2008, EC2009_EU, NTC2018. Because
    ''' the class is Serializable, stored instances keep NormaCorrente as that number. Reordering
    ''' the members therefore also changes which norm a stored instance comes back with.
    ''' </summary>
    Public Enum norme
        NTC2008
        EC2009_EU
        NTC2018
    End Enum
    ''' <summary>
    ''' One caption per norm, indexed by norme value and filled by the constructor.
    ''' </summary>
    Public VociNorme() As String
    ''' <summary>
    ''' Declared with four slots, 0 to 3, but the constructor fills only slots 0 to 2, one per
    ''' indiciPrincipali member. Each slot holds a tipi_azione row number, which the psi*_perTipo
    ''' getters pass to CoeffDiCombinazione.
    ''' </summary>
    Private indiciCarichiPrincipali(3) As Short

    ''' <summary>
    ''' Set by caricaCombo to the control it fills.
    ''' </summary>
    Private comboNorma As ComboBox
    ''' <summary>
    ''' Makes kmodLegno and kmodPannello return 0 until a service class is assigned.
    ''' </summary>
    Private classeSettata As Boolean = False

    ''' <summary>
    ''' Values run 1 to 5. kmodLegno and kmodPannello use the value itself as the table index.
    ''' kmodLegno(classiCarico.media) reads k_mod(3), which is 0.9 in class 1 under every norm.
    ''' istantaneo reads k_mod(5), which is 1.0 in every timber table.
    ''' </summary>
    <Serializable()>
    Public Enum classiCarico
        permanente = 1
        lunga
        media
        breve
        istantaneo
    End Enum

    ''' <summary>
    ''' Labels kept by caricaLabelYM. The controllato setter passes them back in, so the displayed
    ''' factors follow the flag.
    ''' </summary>
    Private lbl_YMLc, lbl_YMAc As Label

    ''' <summary>
    ''' Values 0 to 2 index indiciCarichiPrincipali directly. This order must match the order in
    ''' which the constructor fills those slots.
    ''' </summary>
    Public Enum indiciPrincipali
        neveBreve
        neveMedia
        vento
    End Enum

    ''' <summary>
    ''' Values start at 1, so a 0 from TipoAzione means no entry matched.
    ''' </summary>
    Public Enum tipoApplicazioneAzione
        GravidazionaleInProiezioneOrizzontale = 1
        GravidazionaleInProiezioneInclinata = 2
        InDirezionePerpendicolareAdInclinazione = 3
    End Enum

    ''' <summary>
    ''' Written only by the panel routines, so it means something only after pannello has run.
    ''' </summary>
    Public MaterialeAmmessoPerClasseCorrente As Boolean
    ''' <summary>
    ''' Sets every norm-dependent constant for the chosen norm. The service class and panel type
    ''' are not set here, so kmodLegno and kmodPannello return 0 until classeServizio is
    ''' assigned and pannello is called, in that order. The second label decides whether
    ''' caricaLabelYM writes anything.
    ''' </summary>
    Public Sub New(norma As norme, Optional ByVal label_YML As Label = Nothing, Optional ByVal label_YMA As Label = Nothing)
        ' One entry per norme value, in enum order, because caricaCombo selects the current
        ' norm by its enum value.
        ReDim VociNorme(2)
        ' Indices 1 to 3 of str_ParametriNorma become the captions for norme 0 to 2. The norm
        ' titles and row names read below come from index 4 upward.
        VociNorme(0) = str_ParametriNorma(1)
        VociNorme(1) = str_ParametriNorma(2)
        VociNorme(2) = str_ParametriNorma(3)
        ' Assigned before the Select and before caricaLabelYM runs, because gammaUnioni, called
        ' from caricaLabelYM, switches on NormaCorrente. If it were assigned later, the label
        ' would show the value for norme 0, NTC2008, the field's default.
        NormaCorrente = norma

        ' There is no Case Else. A norme value outside the three leaves tipi_azione as Nothing and
        ' every factor at 0, and later lookups reach the Stop in their own Case Else.
        Select Case norma
            'EuroCodici 95 rivisti a fine 2009
            Case norme.EC2009_EU
                ' The EC2009_EU title is at index 45, after all three row blocks. The NTC2008 and
                ' NTC2018 titles sit just before their own rows, at 17 and 30.
                NormaCorrenteString = str_ParametriNorma(45)
                NoTipiAzione = 13
                ' Indices run from 0 to NoTipiAzione. Slot 0 is not assigned here and the
                ' action rows are 1-based. The defaults, indiciCarichiPrincipali and
                ' CoeffDiCombinazione all use this numbering.
                ReDim tipi_azione(NoTipiAzione)
                ' Row r reads str_ParametriNorma(r + 3) in this branch, r + 17 under NTC2008 and r
                ' + 30 under NTC2018. Inserting a row shifts every later string index in that
                ' block. It also shifts the row numbers used by CoeffDiCombinazione, TipoAzione,
                ' the defaults and indiciCarichiPrincipali.
                tipi_azione(1) = str_ParametriNorma(4)
                tipi_azione(2) = str_ParametriNorma(5)
                tipi_azione(3) = str_ParametriNorma(6)
                tipi_azione(4) = str_ParametriNorma(7)
                tipi_azione(5) = str_ParametriNorma(8)
                tipi_azione(6) = str_ParametriNorma(9)
                tipi_azione(7) = str_ParametriNorma(10)
                tipi_azione(8) = str_ParametriNorma(11)
                tipi_azione(9) = str_ParametriNorma(12)
                tipi_azione(10) = str_ParametriNorma(13)
                tipi_azione(11) = str_ParametriNorma(14)
                tipi_azione(12) = str_ParametriNorma(15)
                tipi_azione(13) = str_ParametriNorma(16)

                ' Default rows of tipi_azione per load duration. These are positions in this
                ' norm's list, not classiCarico values. The short and instantaneous defaults
                ' are the rows mapped to neveBreve and vento below.
                TipoAzioneDefaultLunga = 5
                TipoAzioneDefaultMedia = 2
                TipoAzioneDefaultBreve = 11
                TipoAzioneDefaultIstantanea = 12

                ' Rows of tipi_azione for neveBreve, neveMedia and vento, in the enum order of
                ' indiciPrincipali. The three rows always give 0.5/0.2/0.0, 0.7/0.5/0.2 and
                ' 0.6/0.2/0.0. If tipi_azione is renumbered, update these rows and the Select
                ' in CoeffDiCombinazione with it.
                indiciCarichiPrincipali(0) = 11
                indiciCarichiPrincipali(1) = 10
                indiciCarichiPrincipali(2) = 12


                ' The load factors are the same in all three norms, and the fire factors of 1
                ' leave characteristic loads unscaled. In the usual fundamental combination an
                ' accompanying action enters as GammaQ·psi0·Qk: for example, 1.5 × 0.7 × 2.0
                ' kN/m² = 2.1 kN/m².
                GammaG = 1.3
                GammaQ = 1.5

                GammaG_fi = 1
                GammaQ_fi = 1

                km = 0.7

                ' The cantilever limits (the _sbalzo fields) are exactly half the span ones:
                ' 150, 100 and 125 against 300, 200 and 250. They are the same in all three
                ' norms.
                fmax_accidentali = 300
                fmax_lunga = 200
                fmax_netta = 250
                fmax_accidentali_sbalzo = 150
                fmax_lunga_sbalzo = 100
                fmax_netta_sbalzo = 125

                ' 10° in radians: 10·π/180 ≈ 0.1745.
                angoloMaxRastremazione = 10 * PI / 180 'rad

                ' V0, kdis, kdisIC and rapportoRaggioLamella are identical in all three norms.
                ' A change meant for one norm must be made only in that branch.
                V0 = 0.01
                kdis = 1.4
                kdisIC = 1.7
                ' For a 40 mm lamella this ratio gives a radius of 240 × 40 = 9600 mm.
                rapportoRaggioLamella = 240.0#

                ' The steel factors are fixed when the instance is built and are the same in
                ' every norm. Only the timber and panel factors depend on controllato_.
                yMacciaio_ = 1.05
                yMcollegamentiAcciaio_ = 1.25
            'NTC 2008 e 2006
            Case norme.NTC2008
                ' NTC2008 lists 12 action rows. neveBreve, neveMedia and vento sit at 10, 11
                ' and 9, which is why the defaults and indiciCarichiPrincipali differ from the
                ' EC2009_EU branch.
                NormaCorrenteString = str_ParametriNorma(17)

                NoTipiAzione = 12
                ReDim tipi_azione(NoTipiAzione)
                tipi_azione(1) = str_ParametriNorma(18)
                tipi_azione(2) = str_ParametriNorma(19)
                tipi_azione(3) = str_ParametriNorma(20)
                tipi_azione(4) = str_ParametriNorma(21)
                tipi_azione(5) = str_ParametriNorma(22)
                tipi_azione(6) = str_ParametriNorma(23)
                tipi_azione(7) = str_ParametriNorma(24)
                tipi_azione(8) = str_ParametriNorma(25)
                tipi_azione(9) = str_ParametriNorma(26)
                tipi_azione(10) = str_ParametriNorma(27)
                tipi_azione(11) = str_ParametriNorma(28)
                tipi_azione(12) = str_ParametriNorma(29)

                TipoAzioneDefaultLunga = 5
                TipoAzioneDefaultMedia = 2
                TipoAzioneDefaultBreve = 10
                TipoAzioneDefaultIstantanea = 9

                indiciCarichiPrincipali(0) = 10
                indiciCarichiPrincipali(1) = 11
                indiciCarichiPrincipali(2) = 9

                GammaG = 1.3
                GammaQ = 1.5

                GammaG_fi = 1
                GammaQ_fi = 1

                km = 0.7

                fmax_accidentali = 300
                fmax_lunga = 200
                fmax_netta = 250
                fmax_accidentali_sbalzo = 150
                fmax_lunga_sbalzo = 100
                fmax_netta_sbalzo = 125

                angoloMaxRastremazione = 10 * PI / 180 'rad

                V0 = 0.01
                kdis = 1.4
                kdisIC = 1.7
                rapportoRaggioLamella = 240.0#


                ' Set in this branch as in the others. Without these two lines, yMacciaio would
                ' return 0 and the steel label would show 0 under NTC2008.
                yMacciaio_ = 1.05
                yMcollegamentiAcciaio_ = 1.25


            Case norme.NTC2018
                ' NTC2018 lists 14 action rows. neveBreve, neveMedia and vento sit at 12, 13
                ' and 11, and the medium default moves to row 1.
                NormaCorrenteString = str_ParametriNorma(30)
                ' Fourteen rows, 1 to 14, get names here. CoeffDiCombinazione has fifteen cases
                ' for this norm, 0 to 14, because row 0 also has an entry there.
                NoTipiAzione = 14
                ReDim tipi_azione(NoTipiAzione)
                tipi_azione(1) = str_ParametriNorma(31)
                tipi_azione(2) = str_ParametriNorma(32)
                tipi_azione(3) = str_ParametriNorma(33)
                tipi_azione(4) = str_ParametriNorma(34)
                tipi_azione(5) = str_ParametriNorma(35)
                tipi_azione(6) = str_ParametriNorma(36)
                tipi_azione(7) = str_ParametriNorma(37)
                tipi_azione(8) = str_ParametriNorma(38)
                tipi_azione(9) = str_ParametriNorma(39)
                tipi_azione(10) = str_ParametriNorma(40)
                tipi_azione(11) = str_ParametriNorma(41)
                tipi_azione(12) = str_ParametriNorma(42)
                tipi_azione(13) = str_ParametriNorma(43)
                tipi_azione(14) = str_ParametriNorma(44)

                TipoAzioneDefaultLunga = 5
                TipoAzioneDefaultMedia = 1
                TipoAzioneDefaultBreve = 12
                TipoAzioneDefaultIstantanea = 11

                indiciCarichiPrincipali(0) = 12
                indiciCarichiPrincipali(1) = 13
                indiciCarichiPrincipali(2) = 11

                GammaG = 1.3
                GammaQ = 1.5

                GammaG_fi = 1
                GammaQ_fi = 1

                km = 0.7

                fmax_accidentali = 300
                fmax_lunga = 200
                fmax_netta = 250
                fmax_accidentali_sbalzo = 150
                fmax_lunga_sbalzo = 100
                fmax_netta_sbalzo = 125

                angoloMaxRastremazione = 10 * PI / 180 'rad

                V0 = 0.01
                kdis = 1.4
                kdisIC = 1.7
                rapportoRaggioLamella = 240.0#

                yMacciaio_ = 1.05
                yMcollegamentiAcciaio_ = 1.25
        End Select
        ' Runs after the Select so the labels show the factors of the chosen norm.
        caricaLabelYM(label_YML, label_YMA)

    End Sub
    ''' <summary>
    ''' Keeps both labels so the controllato setter can refresh them later. Only the second
    ''' label is tested, and both are written, so a caller giving the second must give the first
    ''' too. When the second label is absent the call does nothing and any stored labels are
    ''' kept.
    ''' </summary>
    Public Sub caricaLabelYM(lbl_YML As Label, lbl_YMA As Label)
        If Not IsNothing(lbl_YMA) Then
            ' Stored before the texts are written, so the controllato setter, which passes these
            ' fields back in, keeps updating the same pair. A later call with a non-Nothing second
            ' label replaces both.
            lbl_YMLc = lbl_YML
            lbl_YMAc = lbl_YMA

            ' Under NTC2018 the connection factor depends on controllato_, so the text is
            ' recomputed on every call.
            lbl_YMLc.Text = gammaUnioni()
            ' Assigning a Single to Text converts it with the current culture, so 1.25 appears as
            ' 1,25 under an Italian locale. gammaUnioni returns its Single as Object, and that
            ' value is converted the same way on the line above.
            lbl_YMAc.Text = yMcollegamentiAcciaio_
        End If
    End Sub

    ''' <summary>
    ''' Defaults to False. Under NTC2018 a new instance therefore starts with the higher factors
    ''' (1.45 or 1.5 for timber, 1.5 for connections, 1.4 or 1.5 for panels) until controllato is
    ''' set to True.
    ''' </summary>
    Private controllato_ As Boolean
    ''' <summary>
    ''' Switches the NTC2018 partial factors between their two values. GammaMateriale and
    ''' gammaUnioni read the flag at call time. yMPannello_ is set only in pannello, so call
    ''' pannello again for the panel factor to follow. The property is untyped, so any value
    ''' convertible to Boolean is accepted.
    ''' </summary>
    Public Property controllato
        Get
            Return controllato_
        End Get
        Set(value)
            ' Converts the Object to Boolean at run time. 1 or "True" give True, and 0 or "False"
            ' give False. Text that is not a Boolean throws InvalidCastException here, before the
            ' labels are touched.
            controllato_ = value
            ' Refreshes the labels, if any were given. Under NTC2018 the connection label moves
            ' between 1.5 and 1.4; under the other two norms it rewrites the same value.
            caricaLabelYM(lbl_YMLc, lbl_YMAc)

        End Set
    End Property

    ''' <summary>
    ''' No type is declared, so callers receive the Single boxed as Object. The same holds for
    ''' yMcollegamentiAcciaio, yMlegno, yMcollegamentiLegno and the psi getters.
    ''' </summary>
    Public ReadOnly Property yMacciaio
        Get
            Return yMacciaio_
        End Get
    End Property

    Public ReadOnly Property yMcollegamentiAcciaio
        Get
            Return yMcollegamentiAcciaio_
        End Get
    End Property

    ''' <summary>
    ''' Reading this property also stores the class in tipoLegno and the factor in yMLegno_, so
    ''' the instance keeps the last class read.
    ''' </summary>
    Public ReadOnly Property yMlegno(ByVal tpLegno As ParametriLegno_EN14080_EN14081.classe)
        Get
            tipoLegno = tpLegno
            ' A class outside the GL and C/D lists gives 0 here, and that 0 is cached in yMLegno_
            ' as well. Dividing a Single strength by it yields infinity rather than an exception.
            yMLegno_ = GammaMateriale(tpLegno)
            Return yMLegno_
        End Get
    End Property

    Public ReadOnly Property yMcollegamentiLegno
        Get
            ' Recomputed on every read, so it follows controllato_ without any refresh.
            Return gammaUnioni()

        End Get
    End Property

    ''' <summary>
    ''' The indiciPrincipali value is used directly as the array index. A value cast to 3 reads slot
    ''' 3, which holds 0, and CoeffDiCombinazione(0) then matches nothing except under NTC2018,
    ''' where it gives 1.0. Values above 3 throw IndexOutOfRangeException.
    ''' </summary>
    Public ReadOnly Property psi0_perTipo(ByVal tipo As indiciPrincipali)
        Get
            ' Maps the enum value to this norm's row in tipi_azione before the lookup. The
            ' same enum value therefore reaches a different row under each norm but the same
            ' coefficients. neveBreve is row 11 under EC2009_EU, 10 under NTC2008 and 12 under
            ' NTC2018, and each gives psi0 0.5, psi1 0.2, psi2 0.0.
            CoeffDiCombinazione(indiciCarichiPrincipali(tipo))
            Return psi0_
        End Get
    End Property
    ''' <summary>
    ''' Same lookup as psi0_perTipo, returning psi1. It gives 0.2 for neveBreve and vento and 0.5
    ''' for neveMedia under each norm.
    ''' </summary>
    Public ReadOnly Property psi1_perTipo(ByVal tipo As indiciPrincipali)
        Get
            CoeffDiCombinazione(indiciCarichiPrincipali(tipo))
            Return psi1_
        End Get
    End Property
    ''' <summary>
    ''' psi2 is 0.2 for neveMedia and 0.0 for neveBreve and vento in every norm. Of these three
    ''' loads, only medium-term snow adds to a quasi-permanent combination: 0.2 × 1.5 kN/m² = 0.3
    ''' kN/m².
    ''' </summary>
    Public ReadOnly Property psi2_perTipo(ByVal tipo As indiciPrincipali)
        Get
            CoeffDiCombinazione(indiciCarichiPrincipali(tipo))
            Return psi2_
        End Get
    End Property
    ''' <summary>
    ''' Fire values equal the ordinary ones row by row, so this returns the same number as
    ''' psi1_perTipo for the same argument, for example 0.5 for neveMedia.
    ''' </summary>
    Public ReadOnly Property psi1_fi_perTipo(ByVal tipo As indiciPrincipali)
        Get
            CoeffDiCombinazione(indiciCarichiPrincipali(tipo))
            Return psi1_fi_
        End Get
    End Property
    Public ReadOnly Property psi2_fi_perTipo(ByVal tipo As indiciPrincipali)
        Get
            CoeffDiCombinazione(indiciCarichiPrincipali(tipo))
            Return psi2_fi_
        End Get
    End Property

    ''' <summary>
    ''' Takes the tipi_azione row number directly, unlike psi0_perTipo. The same number can name
    ''' a different action under each norm. For example, row 5 gives psi0 1.0, psi1 0.9 and psi2
    ''' 0.8 in every norm.
    ''' </summary>
    Public ReadOnly Property psi0(ByVal tipo As Short)
        Get
            ' A row with no case leaves the fields as they were, so the call returns the previous
            ' lookup's value. After psi0(5) returns 1.0, psi0(20) also returns 1.0 under any norm.
            CoeffDiCombinazione(tipo)
            Return psi0_
        End Get
    End Property
    ''' <summary>
    ''' psi1(3) is 0.7 under all three norms. Rows 3, 4 and 6 share 0.7, 0.7 and 0.6 in each table.
    ''' </summary>
    Public ReadOnly Property psi1(ByVal tipo As Short)
        Get
            CoeffDiCombinazione(tipo)
            Return psi1_
        End Get
    End Property
    ''' <summary>
    ''' Row numbers above 8 give different values per norm. psi2(9) is 0.2 under EC2009_EU and 0.0
    ''' under NTC2008, where row 9 is vento. It is also 0.0 under NTC2018, where rows 8 to 10 are
    ''' all zero.
    ''' </summary>
    Public ReadOnly Property psi2(ByVal tipo As Short)
        Get
            CoeffDiCombinazione(tipo)
            Return psi2_
        End Get
    End Property
    Public ReadOnly Property psi1_fi(ByVal tipo As Short)
        Get
            CoeffDiCombinazione(tipo)
            Return psi1_fi_
        End Get
    End Property
    Public ReadOnly Property psi2_fi(ByVal tipo As Short)
        Get
            CoeffDiCombinazione(tipo)
            Return psi2_fi_
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the list on each call, so calling it again with the same combo does not duplicate
    ''' entries. The loop adds all three captions in VociNorme order before any index is chosen.
    ''' </summary>
    Public Sub caricaCombo(ByVal cmb As ComboBox)
        comboNorma = cmb
        With comboNorma
            ' Clearing also sets SelectedIndex to -1. The assignment below is therefore a change
            ' and raises SelectedIndexChanged on the combo, which runs any handler attached to it.
            .Items.Clear()
            For i = 0 To VociNorme.Length - 1
                .Items.Add(VociNorme(i))
            Next
            ' This only works because VociNorme is filled in the order of the norme enum
            ' (NTC2008 = 0, EC2009_EU = 1, NTC2018 = 2). If either order changes, the combo
            ' shows the wrong norm as selected.
            .SelectedIndex = NormaCorrente

        End With
    End Sub

    ''' <summary>
    ''' Fills psi0_, psi1_, psi2_, psi1_fi_, psi2_fi_ and tipo_azione for action row i of the
    ''' current norm. Every psi property calls this and then reads one field, so reading any psi
    ''' value overwrites all five coefficients and tipo_azione. If an index matches no case, the
    ''' values from the previous call stay in place. The row numbers match tipi_azione as the
    ''' constructor fills it, so change the two lists together.
    ''' </summary>
    Private Sub CoeffDiCombinazione(ByVal i As Short)
        ' Rows 1 to 8 carry the same coefficients in all three norms. From row 9 on, the tables
        ' diverge because the same number names a different action in each norm.
        Select Case NormaCorrente
            Case norme.EC2009_EU
                ' Cases 1 to 13 under EC2009_EU. Row 0 and any row above 13 match nothing.
                Select Case i
                    Case 1
                        ' tipo_azione is taken from the same row as the coefficients, so after any
                        ' lookup it names the action the five values belong to.
                        tipo_azione = tipi_azione(1)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        ' In every row of every norm, psi1_fi_ and psi2_fi_ equal psi1_ and
                        ' psi2_. Changing one without the other makes fire and ordinary
                        ' combinations differ.
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 2
                        tipo_azione = tipi_azione(2)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 3
                        tipo_azione = tipi_azione(3)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 4
                        tipo_azione = tipi_azione(4)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 5
                        tipo_azione = tipi_azione(5)
                        ' Among rows 1 and above, row 5 is the only one with psi0 = 1.0. It is
                        ' also TipoAzioneDefaultLunga in every norm.
                        psi0_ = 1.0
                        psi1_ = 0.9
                        psi2_ = 0.8
                        psi1_fi_ = 0.9
                        psi2_fi_ = 0.8
                    ' Row 6 repeats rows 3 and 4: 0.7, 0.7, 0.6.
                    Case 6
                        tipo_azione = tipi_azione(6)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    ' Row 7 repeats rows 1 and 2: 0.7, 0.5, 0.3.
                    Case 7
                        tipo_azione = tipi_azione(7)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 8
                        tipo_azione = tipi_azione(8)
                        ' Row 8 has every coefficient at zero, so any term scaled by one of
                        ' these psi values vanishes.
                        psi0_ = 0.0
                        psi1_ = 0.0
                        psi2_ = 0.0
                        psi1_fi_ = 0.0
                        psi2_fi_ = 0.0
                    ' Rows 9 and 10 share 0.7, 0.5 and 0.2 here. Row 10 is the one mapped to
                    ' neveMedia.
                    Case 9
                        tipo_azione = tipi_azione(9)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.2
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.2
                    Case 10
                        tipo_azione = tipi_azione(10)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.2
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.2
                    ' Row 11 is neveBreve and the short default here. With psi0 0.5, an
                    ' accompanying short snow load of 1.2 kN/m² enters the fundamental combination
                    ' as 1.5 × 0.5 × 1.2 = 0.9 kN/m².
                    Case 11
                        tipo_azione = tipi_azione(11)
                        psi0_ = 0.5
                        psi1_ = 0.2
                        psi2_ = 0.0
                        psi1_fi_ = 0.2
                        psi2_fi_ = 0.0
                    ' Row 12 is vento and the instantaneous default: 0.6, 0.2, 0.0.
                    Case 12
                        tipo_azione = tipi_azione(12)
                        psi0_ = 0.6
                        psi1_ = 0.2
                        psi2_ = 0.0
                        psi1_fi_ = 0.2
                        psi2_fi_ = 0.0
                    ' Row 13 is the last EC2009_EU row. No default or indiciPrincipali member
                    ' points to it, and TipoAzione has no case for its text, so its application
                    ' type comes back as 0.
                    Case 13
                        tipo_azione = tipi_azione(13)
                        psi0_ = 0.6
                        psi1_ = 0.5
                        psi2_ = 0.0
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.0
                End Select

            ' Cases 1 to 12, one for each row the constructor names under NTC2008.
            Case norme.NTC2008
                Select Case i
                    Case 1
                        tipo_azione = tipi_azione(1)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 2
                        tipo_azione = tipi_azione(2)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 3
                        tipo_azione = tipi_azione(3)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 4
                        tipo_azione = tipi_azione(4)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 5
                        tipo_azione = tipi_azione(5)
                        psi0_ = 1.0
                        psi1_ = 0.9
                        psi2_ = 0.8
                        psi1_fi_ = 0.9
                        psi2_fi_ = 0.8
                    Case 6
                        tipo_azione = tipi_azione(6)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 7
                        tipo_azione = tipi_azione(7)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 8
                        tipo_azione = tipi_azione(8)
                        psi0_ = 0.0
                        psi1_ = 0.0
                        psi2_ = 0.0
                        psi1_fi_ = 0.0
                        psi2_fi_ = 0.0
                    ' Row 9 is vento under NTC2008, with the values row 12 has under EC2009_EU.
                    Case 9
                        tipo_azione = tipi_azione(9)
                        psi0_ = 0.6
                        psi1_ = 0.2
                        psi2_ = 0.0
                        psi1_fi_ = 0.2
                        psi2_fi_ = 0.0
                    ' Row 10 is neveBreve under NTC2008: 0.5, 0.2, 0.0.
                    Case 10
                        tipo_azione = tipi_azione(10)
                        psi0_ = 0.5
                        psi1_ = 0.2
                        psi2_ = 0.0
                        psi1_fi_ = 0.2
                        psi2_fi_ = 0.0
                    ' Row 11 is neveMedia under NTC2008: 0.7, 0.5, 0.2.
                    Case 11
                        tipo_azione = tipi_azione(11)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.2
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.2
                    ' Row 12 shares psi0 0.6 with vento but has psi1 0.5. It is not mapped by
                    ' indiciCarichiPrincipali, and TipoAzione has no case for its text, so it
                    ' classifies as 0.
                    Case 12
                        tipo_azione = tipi_azione(12)
                        psi0_ = 0.6
                        psi1_ = 0.5
                        psi2_ = 0.0
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.0

                End Select

            Case norme.NTC2018
                ' Cases 0 to 14 under NTC2018.
                Select Case i
                    ' Under NTC2018, row 0 gives 1.0 for every coefficient.
                    Case 0
                        ' The constructor never names row 0, so this sets tipo_azione to Nothing.
                        tipo_azione = tipi_azione(0)
                        psi0_ = 1.0
                        psi1_ = 1.0
                        psi2_ = 1.0
                        psi1_fi_ = 1.0
                        psi2_fi_ = 1.0
                    Case 1

                        tipo_azione = tipi_azione(1)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3

                    Case 2
                        tipo_azione = tipi_azione(2)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 3
                        tipo_azione = tipi_azione(3)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 4
                        tipo_azione = tipi_azione(4)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 5
                        tipo_azione = tipi_azione(5)
                        psi0_ = 1.0
                        psi1_ = 0.9
                        psi2_ = 0.8
                        psi1_fi_ = 0.9
                        psi2_fi_ = 0.8
                    Case 6
                        tipo_azione = tipi_azione(6)
                        psi0_ = 0.7
                        psi1_ = 0.7
                        psi2_ = 0.6
                        psi1_fi_ = 0.7
                        psi2_fi_ = 0.6
                    Case 7
                        tipo_azione = tipi_azione(7)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.3
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.3
                    Case 8
                        tipo_azione = tipi_azione(8)
                        psi0_ = 0.0
                        psi1_ = 0.0
                        psi2_ = 0.0
                        psi1_fi_ = 0.0
                        psi2_fi_ = 0.0
                    ' Under NTC2018, rows 8, 9 and 10 all give zero coefficients.
                    Case 9
                        tipo_azione = tipi_azione(9)
                        psi0_ = 0.0
                        psi1_ = 0.0
                        psi2_ = 0.0
                        psi1_fi_ = 0.0
                        psi2_fi_ = 0.0
                    Case 10
                        tipo_azione = tipi_azione(10)
                        psi0_ = 0.0
                        psi1_ = 0.0
                        psi2_ = 0.0
                        psi1_fi_ = 0.0
                        psi2_fi_ = 0.0
                    ' Row 11 is vento and the instantaneous default under NTC2018.
                    Case 11
                        tipo_azione = tipi_azione(11)
                        psi0_ = 0.6
                        psi1_ = 0.2
                        psi2_ = 0.0
                        psi1_fi_ = 0.2
                        psi2_fi_ = 0.0
                    ' Row 12 is neveBreve and the short default under NTC2018.
                    Case 12
                        tipo_azione = tipi_azione(12)
                        psi0_ = 0.5
                        psi1_ = 0.2
                        psi2_ = 0.0
                        psi1_fi_ = 0.2
                        psi2_fi_ = 0.0
                    ' Row 13 is neveMedia under NTC2018.
                    Case 13
                        tipo_azione = tipi_azione(13)
                        psi0_ = 0.7
                        psi1_ = 0.5
                        psi2_ = 0.2
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.2
                    ' Row 14 repeats NTC2008 row 12 and EC2009_EU row 13 (0.6, 0.5, 0.0). Like
                    ' them, it is unmapped and has no case in TipoAzione.
                    Case 14
                        tipo_azione = tipi_azione(14)
                        psi0_ = 0.6
                        psi1_ = 0.5
                        psi2_ = 0.0
                        psi1_fi_ = 0.5
                        psi2_fi_ = 0.0
                End Select
            ' Reached only for a norme value outside the three cases. Stop suspends execution
            ' the way a breakpoint does.
            Case Else
                Stop

        End Select
    End Sub

    ''' <summary>
    ''' These are the values classeServizio matches on: service class n is stored as n − 1.
    ''' </summary>
    <Serializable()>
    Enum ClasseServ
        classe1 = 0
        classe2 = 1
        classe3 = 2
    End Enum
    Private classeServizio_ As ClasseServ
    Private classeCarico_ As classiCarico
    ''' <summary>
    ''' Returns Object. The only gate is classeSettata. The norm and the class given at the last
    ''' classeServizio assignment decide which values the table holds.
    ''' </summary>
    Public ReadOnly Property kmodLegno(ByVal tc As classiCarico)
        Get
            ' Returns 0 until classeServizio has been assigned at least once. A strength
            ' scaled before the service class is set comes out as zero rather than raising an
            ' error.
            If classeSettata Then
                ' An index above 8 throws IndexOutOfRangeException. classiCarico stops at 5, so
                ' its members stay in range.
                Return k_mod(tc)
            Else
                ' This is a literal 0, so the boxed value here is an Integer, while a set class
                ' returns a boxed Single.
                Return 0

            End If
        End Get
    End Property

    ''' <summary>
    ''' Gated by the same classeSettata flag, not by whether pannello has run. After classeServizio
    ''' is set but before pannello runs, it returns 0 from the zero-initialised k_modPannello array.
    ''' It does not look at MaterialeAmmessoPerClasseCorrente either.
    ''' </summary>
    Public ReadOnly Property kmodPannello(ByVal tc As classiCarico)
        Get
            If classeSettata Then
                Return k_modPannello(tc)
            Else
                Return 0

            End If
        End Get
    End Property

    ''' <summary>
    ''' This property is write-only and untyped. The value is matched against 0, 1 and 2, the
    ''' values of ClasseServ. classeSettata is set before the Select, so a value outside 0 to 2
    ''' still marks the class as set while k_mod and k_def keep their old contents. The panel
    ''' tables are not touched here. Call pannello after this so the panel factors follow the
    ''' new class.
    ''' </summary>
    Public WriteOnly Property classeServizio
        Set(ByVal value)
            ' The Object value is converted to ClasseServ. An out-of-range number such as 3 is
            ' stored as it is, and the panel routines then match no class case and leave their
            ' tables untouched.
            classeServizio_ = value

            classeSettata = True
            Select Case NormaCorrente
                'Eocodici modificati fine 2009 EUROPA
                Case norme.EC2009_EU
                    Select Case value
                        Case 0
                            'classe1
                            k_def(0) = 0.6
                            ' Indices 0 to 4 share one creep factor per service class: 0.6,
                            ' 0.8 and 2.0 for classes 1 to 3. Indices 5 to 8 are zero. Under
                            ' the usual rule u_fin = u_inst·(1 + k_def), a 10 mm instantaneous
                            ' deflection becomes 16 mm in class 1, 18 mm in class 2 and 30 mm
                            ' in class 3.
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            ' With k_def 0 at indices 5 to 8, the same rule leaves a 10 mm
                            ' instantaneous deflection at 10 mm.
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            ' k_mod rises from 0.6 to 1.1 for indices 0 to 4, and indices 5 to
                            ' 8 are 1. Design strength follows k_mod·f_k/γM. For f_k = 24
                            ' N/mm², k_mod = 0.8 and γM = 1.25, that is 19.2/1.25 = 15.36
                            ' N/mm².
                            k_mod(0) = 0.6
                            k_mod(1) = 0.7
                            k_mod(2) = 0.8
                            k_mod(3) = 0.9
                            k_mod(4) = 1.1
                            ' A k_mod of 1 leaves the characteristic strength unscaled: f_k = 24
                            ' N/mm² with γM 1.25 gives 24/1.25 = 19.2 N/mm².
                            k_mod(5) = 1
                            k_mod(6) = 1
                            k_mod(7) = 1
                            k_mod(8) = 1
                        ' Class 2 keeps the class 1 k_mod values and changes only k_def, from 0.6
                        ' to 0.8. The same holds in both NTC branches.
                        Case 1
                            'classe2
                            k_def(0) = 0.8
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            k_mod(0) = 0.6
                            k_mod(1) = 0.7
                            k_mod(2) = 0.8
                            k_mod(3) = 0.9
                            k_mod(4) = 1.1
                            k_mod(5) = 1
                            k_mod(6) = 1
                            k_mod(7) = 1
                            k_mod(8) = 1
                        Case 2
                            'classe3
                            k_def(0) = 2.0
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            ' Service class 3 lowers every factor for indices 0 to 4: 0.5 to
                            ' 0.9 instead of 0.6 to 1.1.
                            k_mod(0) = 0.5
                            k_mod(1) = 0.55
                            k_mod(2) = 0.65
                            k_mod(3) = 0.7
                            k_mod(4) = 0.9
                            k_mod(5) = 1.0
                            k_mod(6) = 1.0
                            k_mod(7) = 1.0
                            k_mod(8) = 1.0
                    End Select
                    ' Runs after the class Select, whatever value was passed.
                    k_mod_fi = 1.0
                ' Every k_def value here matches EC2009_EU. The only k_mod difference is index 4
                ' in classes 1 and 2.
                Case norme.NTC2008

                    Select Case value
                        Case 0
                            'classe1
                            k_def(0) = 0.6
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            k_mod(0) = 0.6
                            k_mod(1) = 0.7
                            k_mod(2) = 0.8
                            k_mod(3) = 0.9
                            ' Index 4 is 1.0 under NTC2008, while the other two norms use 1.1
                            ' in classes 1 and 2.
                            k_mod(4) = 1.0
                            k_mod(5) = 1.0
                            k_mod(6) = 1.0
                            k_mod(7) = 1.0
                            k_mod(8) = 1.0
                        Case 1
                            'classe2
                            k_def(0) = 0.8
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            k_mod(0) = 0.6
                            k_mod(1) = 0.7
                            k_mod(2) = 0.8
                            k_mod(3) = 0.9
                            k_mod(4) = 1.0
                            k_mod(5) = 1.0
                            k_mod(6) = 1.0
                            k_mod(7) = 1.0
                            k_mod(8) = 1.0
                        Case 2
                            'classe3
                            k_def(0) = 2.0
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            ' Class 3 under NTC2008 is identical to EC2009_EU, including 0.9 at
                            ' index 4.
                            k_mod(0) = 0.5
                            k_mod(1) = 0.55
                            k_mod(2) = 0.65
                            k_mod(3) = 0.7
                            k_mod(4) = 0.9
                            k_mod(5) = 1.0
                            k_mod(6) = 1.0
                            k_mod(7) = 1.0
                            k_mod(8) = 1.0
                    End Select
                ' NTC2018 repeats the EC2009_EU k_def and k_mod values for all three classes.
                Case norme.NTC2018
                    Select Case value
                        Case 0
                            'classe1
                            k_def(0) = 0.6
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            k_mod(0) = 0.6
                            k_mod(1) = 0.7
                            k_mod(2) = 0.8
                            k_mod(3) = 0.9
                            k_mod(4) = 1.1
                            k_mod(5) = 1.0
                            k_mod(6) = 1.0
                            k_mod(7) = 1.0
                            k_mod(8) = 1.0
                        Case 1
                            'classe2
                            k_def(0) = 0.8
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            k_mod(0) = 0.6
                            k_mod(1) = 0.7
                            k_mod(2) = 0.8
                            k_mod(3) = 0.9
                            k_mod(4) = 1.1
                            k_mod(5) = 1.0
                            k_mod(6) = 1.0
                            k_mod(7) = 1.0
                            k_mod(8) = 1.0
                        Case 2
                            'classe3
                            k_def(0) = 2.0
                            k_def(1) = k_def(0)
                            k_def(2) = k_def(0)
                            k_def(3) = k_def(0)
                            k_def(4) = k_def(0)
                            k_def(5) = 0.0
                            k_def(6) = 0.0
                            k_def(7) = 0.0
                            k_def(8) = 0.0

                            k_mod(0) = 0.5
                            k_mod(1) = 0.55
                            k_mod(2) = 0.65
                            k_mod(3) = 0.7
                            k_mod(4) = 0.9
                            k_mod(5) = 1.0
                            k_mod(6) = 1.0
                            k_mod(7) = 1.0
                            k_mod(8) = 1.0
                    End Select
                Case Else
                    Stop
                    k_mod_fi = 1.0
            End Select


        End Set
    End Property

    ''' <summary>
    ''' Partial factor for a timber class under the current norm. Glued laminated classes (GL)
    ''' take the lower value and solid classes (C14 to C40, D30) the higher. A class not listed
    ''' in any case returns 0, so only listed classes should reach a division by this value.
    ''' Under NTC2018, set controllato_ before reading.
    ''' </summary>
    Public ReadOnly Property GammaMateriale(ByVal legno As ParametriLegno_EN14080_EN14081.classe) As Single
        Get

            ' This is the value returned for a class not covered below.
            GammaMateriale = 0
            Select Case NormaCorrente
                'Eocodici modificati fine 2009 EUROPA
                Case norme.EC2009_EU
                    Select Case legno
                        ' Fourteen glulam classes, the h and c variants of GL20 to GL32. A GL
                        ' member of the enum that is not listed here, in all three norms, returns
                        ' 0.
                        Case ParametriLegno_EN14080_EN14081.classe.GL20h,
                            ParametriLegno_EN14080_EN14081.classe.GL20c,
                            ParametriLegno_EN14080_EN14081.classe.GL22h,
                            ParametriLegno_EN14080_EN14081.classe.GL22c,
                            ParametriLegno_EN14080_EN14081.classe.GL24h,
                            ParametriLegno_EN14080_EN14081.classe.GL24c,
                            ParametriLegno_EN14080_EN14081.classe.GL26h,
                            ParametriLegno_EN14080_EN14081.classe.GL26c,
                            ParametriLegno_EN14080_EN14081.classe.GL28h,
                            ParametriLegno_EN14080_EN14081.classe.GL28c,
                            ParametriLegno_EN14080_EN14081.classe.GL30h,
                            ParametriLegno_EN14080_EN14081.classe.GL30c,
                            ParametriLegno_EN14080_EN14081.classe.GL32h,
                            ParametriLegno_EN14080_EN14081.classe.GL32c
                            ' Under EC2009_EU glulam is 1.25 and solid timber 1.3, and
                            ' controllato_ has no effect.
                            GammaMateriale = 1.25
                        ' Eleven solid classes: C14 to C40 and D30. For k_mod·f_k = 19.2 N/mm², a
                        ' factor of 1.3 gives 19.2/1.3 ≈ 14.77 N/mm².
                        Case ParametriLegno_EN14080_EN14081.classe.C14,
                            ParametriLegno_EN14080_EN14081.classe.C16,
                            ParametriLegno_EN14080_EN14081.classe.C18,
                            ParametriLegno_EN14080_EN14081.classe.C20,
                            ParametriLegno_EN14080_EN14081.classe.C22,
                            ParametriLegno_EN14080_EN14081.classe.C24,
                            ParametriLegno_EN14080_EN14081.classe.C27,
                            ParametriLegno_EN14080_EN14081.classe.C30,
                            ParametriLegno_EN14080_EN14081.classe.C35,
                            ParametriLegno_EN14080_EN14081.classe.C40,
                            ParametriLegno_EN14080_EN14081.classe.D30
                            GammaMateriale = 1.3
                    End Select
                Case norme.NTC2008
                    Select Case legno
                        Case ParametriLegno_EN14080_EN14081.classe.GL20h,
                           ParametriLegno_EN14080_EN14081.classe.GL20c,
                           ParametriLegno_EN14080_EN14081.classe.GL22h,
                           ParametriLegno_EN14080_EN14081.classe.GL22c,
                           ParametriLegno_EN14080_EN14081.classe.GL24h,
                           ParametriLegno_EN14080_EN14081.classe.GL24c,
                           ParametriLegno_EN14080_EN14081.classe.GL26h,
                           ParametriLegno_EN14080_EN14081.classe.GL26c,
                           ParametriLegno_EN14080_EN14081.classe.GL28h,
                           ParametriLegno_EN14080_EN14081.classe.GL28c,
                           ParametriLegno_EN14080_EN14081.classe.GL30h,
                           ParametriLegno_EN14080_EN14081.classe.GL30c,
                           ParametriLegno_EN14080_EN14081.classe.GL32h,
                           ParametriLegno_EN14080_EN14081.classe.GL32c
                            ' Under NTC2008 glulam is 1.45 and solid timber 1.5, and
                            ' controllato_ has no effect.
                            GammaMateriale = 1.45
                        Case ParametriLegno_EN14080_EN14081.classe.C14,
                           ParametriLegno_EN14080_EN14081.classe.C16,
                           ParametriLegno_EN14080_EN14081.classe.C18,
                           ParametriLegno_EN14080_EN14081.classe.C20,
                           ParametriLegno_EN14080_EN14081.classe.C22,
                           ParametriLegno_EN14080_EN14081.classe.C24,
                           ParametriLegno_EN14080_EN14081.classe.C27,
                           ParametriLegno_EN14080_EN14081.classe.C30,
                           ParametriLegno_EN14080_EN14081.classe.C35,
                           ParametriLegno_EN14080_EN14081.classe.C40,
                           ParametriLegno_EN14080_EN14081.classe.D30
                            ' For the same 19.2 N/mm², NTC2008 solid timber gives 19.2/1.5 = 12.8
                            ' N/mm², against 19.2/1.45 ≈ 13.24 N/mm² for glulam.
                            GammaMateriale = 1.5
                    End Select
                Case norme.NTC2018
                    Select Case legno
                        Case ParametriLegno_EN14080_EN14081.classe.GL20h,
                           ParametriLegno_EN14080_EN14081.classe.GL20c,
                           ParametriLegno_EN14080_EN14081.classe.GL22h,
                           ParametriLegno_EN14080_EN14081.classe.GL22c,
                           ParametriLegno_EN14080_EN14081.classe.GL24h,
                           ParametriLegno_EN14080_EN14081.classe.GL24c,
                           ParametriLegno_EN14080_EN14081.classe.GL26h,
                           ParametriLegno_EN14080_EN14081.classe.GL26c,
                           ParametriLegno_EN14080_EN14081.classe.GL28h,
                           ParametriLegno_EN14080_EN14081.classe.GL28c,
                           ParametriLegno_EN14080_EN14081.classe.GL30h,
                           ParametriLegno_EN14080_EN14081.classe.GL30c,
                           ParametriLegno_EN14080_EN14081.classe.GL32h,
                           ParametriLegno_EN14080_EN14081.classe.GL32c
                            ' With controllato_ set, glulam drops from 1.45 to 1.35, which
                            ' raises design strength by 1.45/1.35 ≈ 1.074. For k_mod·f_k = 0.8
                            ' × 24 = 19.2 N/mm², that is 19.2/1.45 ≈ 13.24 against 19.2/1.35 ≈
                            ' 14.22 N/mm².
                            If controllato_ Then
                                GammaMateriale = 1.35
                            Else
                                GammaMateriale = 1.45
                            End If

                        Case ParametriLegno_EN14080_EN14081.classe.C14,
                           ParametriLegno_EN14080_EN14081.classe.C16,
                           ParametriLegno_EN14080_EN14081.classe.C18,
                           ParametriLegno_EN14080_EN14081.classe.C20,
                           ParametriLegno_EN14080_EN14081.classe.C22,
                           ParametriLegno_EN14080_EN14081.classe.C24,
                           ParametriLegno_EN14080_EN14081.classe.C27,
                           ParametriLegno_EN14080_EN14081.classe.C30,
                           ParametriLegno_EN14080_EN14081.classe.C35,
                           ParametriLegno_EN14080_EN14081.classe.C40,
                           ParametriLegno_EN14080_EN14081.classe.D30
                            ' Solid timber under NTC2018 is 1.45 with controllato_ and 1.5
                            ' without, always 0.1 above glulam in the same state.
                            If controllato_ Then
                                GammaMateriale = 1.45
                            Else
                                GammaMateriale = 1.5
                            End If
                    End Select
                Case Else
                    Stop
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Partial factor for timber connections: 1.3 under EC2009_EU and 1.5 under NTC2008. Under
    ''' NTC2018 it is 1.4 with controllato_ and 1.5 without. There is no declared return type,
    ''' so callers receive the Single as Object.
    ''' </summary>
    Public Function gammaUnioni()
        ' Starts at 0, the value returned if execution resumes past the Stop in Case Else.
        Dim gamma As Single

        ' The per-norm values are fixed except under NTC2018, where controllato_ picks between
        ' 1.4 and 1.5.
        Select Case NormaCorrente
            Case norme.EC2009_EU
                gamma = 1.3
            Case norme.NTC2008
                gamma = 1.5
            Case norme.NTC2018
                ' A connection resistance of 10 kN becomes 10/1.4 ≈ 7.14 kN with controllato_ and
                ' 10/1.5 ≈ 6.67 kN without it.
                If controllato_ Then
                    gamma = 1.4
                Else
                    gamma = 1.5
                End If
            Case Else
                Stop
        End Select
        Return gamma
    End Function

    ''' <summary>
    ''' Classifies an action, given by name, into a tipoApplicazioneAzione value, returned as
    ''' Single. The name is compared as text with this norm's tipi_azione entries. A name that
    ''' matches none of the listed entries returns 0, which is not a member of the enum.
    ''' </summary>
    Public ReadOnly Property TipoAzione(ByVal tipo As String) As Single
        Get
            ' Each Case lists array entries that are read at call time, so the comparison uses the
            ' text the constructor stored for this norm. A name taken from another norm's list can
            ' land in a different group or in none.
            Select Case NormaCorrente
                Case norme.EC2009_EU
                    Select Case tipo
                        Case tipi_azione(1),
                            tipi_azione(2),
                            tipi_azione(3),
                            tipi_azione(4),
                            tipi_azione(5),
                            tipi_azione(6),
                            tipi_azione(7),
                            tipi_azione(8)
                            ' Under EC2009_EU, rows 1 to 8 act on the inclined projection.
                            ' Rows 10 and 11, mapped to neveMedia and neveBreve, act on the
                            ' horizontal projection. Row 12, mapped to vento, acts
                            ' perpendicular to the inclination.
                            Return tipoApplicazioneAzione.GravidazionaleInProiezioneInclinata

                        ' Row 9 is horizontal here as well, beside rows 10 and 11, although no
                        ' indiciPrincipali member points to it under EC2009_EU.
                        Case tipi_azione(9),
                            tipi_azione(10),
                            tipi_azione(11)
                            Return tipoApplicazioneAzione.GravidazionaleInProiezioneOrizzontale

                        Case tipi_azione(12)
                            Return tipoApplicazioneAzione.InDirezionePerpendicolareAdInclinazione

                    End Select

                Case norme.NTC2008
                    Select Case tipo
                        ' Rows 1 to 8 are inclined, as under EC2009_EU. Row 12 is not listed, so
                        ' its name returns 0.
                        Case tipi_azione(1), tipi_azione(2),
                            tipi_azione(3), tipi_azione(4), tipi_azione(5), tipi_azione(6), tipi_azione(7), tipi_azione(8)
                            Return tipoApplicazioneAzione.GravidazionaleInProiezioneInclinata

                        ' Under NTC2008, rows 10 and 11 (neveBreve and neveMedia) act on the
                        ' horizontal projection. Row 9 (vento) acts perpendicular to the
                        ' inclination.
                        Case tipi_azione(10), tipi_azione(11)
                            Return tipoApplicazioneAzione.GravidazionaleInProiezioneOrizzontale

                        Case tipi_azione(9)
                            Return tipoApplicazioneAzione.InDirezionePerpendicolareAdInclinazione

                    End Select
                Case norme.NTC2018
                    Select Case tipo
                        ' Rows 9 and 10 are inclined under NTC2018, while under NTC2008 row 9 is
                        ' the perpendicular vento row. Row 14 is not listed and returns 0.
                        Case tipi_azione(1), tipi_azione(2),
                            tipi_azione(3), tipi_azione(4), tipi_azione(5), tipi_azione(6), tipi_azione(7), tipi_azione(8),
                            tipi_azione(9), tipi_azione(10)
                            Return tipoApplicazioneAzione.GravidazionaleInProiezioneInclinata

                        ' Under NTC2018, rows 12 and 13 (neveBreve and neveMedia) act on the
                        ' horizontal projection. Row 11 (vento) acts perpendicular to the
                        ' inclination.
                        Case tipi_azione(12), tipi_azione(13)
                            Return tipoApplicazioneAzione.GravidazionaleInProiezioneOrizzontale

                        Case tipi_azione(11)
                            Return tipoApplicazioneAzione.InDirezionePerpendicolareAdInclinazione

                    End Select
                Case Else
                    Stop
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Stores the panel type, sets its partial factor and fills the panel k_mod and k_def
    ''' tables for the current norm and service class. The tables read classeServizio_, so
    ''' assign the service class first. Before that, classeServizio_ holds its default classe1 =
    ''' 0 and kmodPannello still returns 0.
    ''' </summary>
    Public Sub pannello(ByVal pann As ParametriPannelliEN636_300_312.tipo_pannello)
        ' Stored first, because the panel routines switch on tipoPannello rather than on an
        ' argument.
        Me.tipoPannello = pann
        ' A panel type outside the three families matches no case, so yMPannello_, the admission
        ' flag and both tables keep their previous values.
        Select Case NormaCorrente
            Case norme.EC2009_EU
                Select Case tipoPannello
                    Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1,
                    ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2,
                    ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                        ' Under EC2009_EU every panel family takes 1.3. NTC2008 uses 1.4 for
                        ' plywood and 1.5 for OSB and particle board.
                        yMPannello_ = 1.3
                        ' Called after yMPannello_ is set, although the tables it writes depend
                        ' only on NormaCorrente, classeServizio_ and tipoPannello.
                        Me.kmodPannelloCompensato()
                    Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                    ParametriPannelliEN636_300_312.tipo_pannello.OSB4
                        yMPannello_ = 1.3
                        Me.kmodPannelloOSB()
                    Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP5,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP6,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP7
                        yMPannello_ = 1.3
                        Me.kmodPannelloParticelle()

                End Select

            Case norme.NTC2008
                Select Case tipoPannello
                    Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1,
                    ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2,
                    ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                        yMPannello_ = 1.4
                        Me.kmodPannelloCompensato()
                    Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                    ParametriPannelliEN636_300_312.tipo_pannello.OSB4
                        yMPannello_ = 1.5
                        Me.kmodPannelloOSB()
                    Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP5,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP6,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP7
                        yMPannello_ = 1.5
                        Me.kmodPannelloParticelle()
                End Select
            Case norme.NTC2018
                Select Case tipoPannello
                    Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1,
                    ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2,
                    ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                        ' Under NTC2018 each family is 0.1 lower with controllato_: plywood
                        ' 1.3 against 1.4, OSB and particle board 1.4 against 1.5.
                        If controllato_ Then
                            yMPannello_ = 1.3
                        Else
                            yMPannello_ = 1.4
                        End If
                        Me.kmodPannelloCompensato()
                    Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                    ParametriPannelliEN636_300_312.tipo_pannello.OSB4
                        If controllato_ Then
                            yMPannello_ = 1.4
                        Else
                            yMPannello_ = 1.5
                        End If

                        Me.kmodPannelloOSB()
                    Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP5,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP6,
                    ParametriPannelliEN636_300_312.tipo_pannello.particelleP7
                        If controllato_ Then
                            yMPannello_ = 1.4
                        Else
                            yMPannello_ = 1.5
                        End If

                        Me.kmodPannelloParticelle()
                End Select
            Case Else
                Stop

        End Select
    End Sub

    ''' <summary>
    ''' Plywood tables. Class 1 admits all three types, class 2 only types 2 and 3, and class 3
    ''' only type 3. k_def is one value per class (0.8, 1.0, 2.5) repeated at every index.
    ''' </summary>
    Public Sub kmodPannelloCompensato()
        ' Public, so it can run on its own, but it does not set tipoPannello. A direct call uses
        ' the panel stored by the last pannello call and classeServizio_ as last assigned.
        Select Case NormaCorrente
            Case norme.EC2009_EU
                ' Reads classeServizio_, so the service class must already be assigned.
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        ' MaterialeAmmessoPerClasseCorrente says whether this panel type may
                        ' be used in the current service class. When it becomes False,
                        ' k_modPannello and k_defPannello are not cleared and keep the
                        ' previous call's values. Check the flag before reading kmodPannello.
                        MaterialeAmmessoPerClasseCorrente = True
                        ' Class 1 does not test tipoPannello, so all three plywood types receive
                        ' these tables.
                        k_defPannello(0) = 0.8
                        k_defPannello(1) = 0.8
                        k_defPannello(2) = 0.8
                        k_defPannello(3) = 0.8
                        k_defPannello(4) = 0.8
                        k_defPannello(5) = 0.8
                        k_defPannello(6) = 0.8
                        k_defPannello(7) = 0.8
                        k_defPannello(8) = 0.8

                        ' Plywood in class 1 follows the solid-timber k_mod steps from 0.6
                        ' upward, but its k_def is 0.8 at every index instead of 0.6.
                        k_modPannello(0) = 0.6
                        k_modPannello(1) = 0.7
                        k_modPannello(2) = 0.8
                        k_modPannello(3) = 0.9
                        k_modPannello(4) = 1.1
                        ' Under EC2009_EU, indices 5 to 8 repeat the index-4 value. The NTC
                        ' tables use 1.0 there in several cases.
                        k_modPannello(5) = 1.1
                        k_modPannello(6) = 1.1
                        k_modPannello(7) = 1.1
                        k_modPannello(8) = 1.1
                    Case ClasseServ.classe2

                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2,
                            ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                                MaterialeAmmessoPerClasseCorrente = True
                                ' Under u_inst·(1 + k_def), a k_def of 1.0 doubles deflection: 10
                                ' mm becomes 20 mm. k_mod keeps the class 1 values.
                                k_defPannello(0) = 1.0
                                k_defPannello(1) = 1.0
                                k_defPannello(2) = 1.0
                                k_defPannello(3) = 1.0
                                k_defPannello(4) = 1.0
                                k_defPannello(5) = 1.0
                                k_defPannello(6) = 1.0
                                k_defPannello(7) = 1.0
                                k_defPannello(8) = 1.0

                                k_modPannello(0) = 0.6
                                k_modPannello(1) = 0.7
                                k_modPannello(2) = 0.8
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.1
                                k_modPannello(5) = 1.1
                                k_modPannello(6) = 1.1
                                k_modPannello(7) = 1.1
                                k_modPannello(8) = 1.1

                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1
                                ' Type 1 is refused in class 2 and no table is written, so the
                                ' previous values remain.
                                MaterialeAmmessoPerClasseCorrente = False
                        End Select
                    ' Class 3 admits type 3 only. Types 1 and 2 set the flag to False and write
                    ' nothing, so the earlier tables remain.
                    Case ClasseServ.classe3
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1,
                            ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2
                                MaterialeAmmessoPerClasseCorrente = False
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                                MaterialeAmmessoPerClasseCorrente = True
                                ' Class 3 plywood has k_def 2.5, against 2.0 for solid timber
                                ' in the same class.
                                k_defPannello(0) = 2.5
                                k_defPannello(1) = 2.5
                                k_defPannello(2) = 2.5
                                k_defPannello(3) = 2.5
                                k_defPannello(4) = 2.5
                                k_defPannello(5) = 2.5
                                k_defPannello(6) = 2.5
                                k_defPannello(7) = 2.5
                                k_defPannello(8) = 2.5

                                ' Under EC2009_EU, indices 5 to 8 copy 0.9 from index 4. The NTC
                                ' branches put 1 there for class 3 plywood.
                                k_modPannello(0) = 0.5
                                k_modPannello(1) = 0.55
                                k_modPannello(2) = 0.65
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 0.9
                                k_modPannello(6) = 0.9
                                k_modPannello(7) = 0.9
                                k_modPannello(8) = 0.9
                        End Select
                End Select

            ' NTC2008 plywood uses 1.0 at index 4 in classes 1 and 2, as the NTC2008 timber k_mod
            ' does. Class 3 keeps 0.9.
            Case norme.NTC2008
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        MaterialeAmmessoPerClasseCorrente = True

                        k_defPannello(0) = 0.8
                        k_defPannello(1) = 0.8
                        k_defPannello(2) = 0.8
                        k_defPannello(3) = 0.8
                        k_defPannello(4) = 0.8
                        k_defPannello(5) = 0.8
                        k_defPannello(6) = 0.8
                        k_defPannello(7) = 0.8
                        k_defPannello(8) = 0.8

                        k_modPannello(0) = 0.6
                        k_modPannello(1) = 0.7
                        k_modPannello(2) = 0.8
                        k_modPannello(3) = 0.9
                        k_modPannello(4) = 1
                        k_modPannello(5) = 1
                        k_modPannello(6) = 1
                        k_modPannello(7) = 1
                        k_modPannello(8) = 1
                    Case ClasseServ.classe2
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2,
                            ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 1.0
                                k_defPannello(1) = 1.0
                                k_defPannello(2) = 1.0
                                k_defPannello(3) = 1.0
                                k_defPannello(4) = 1.0
                                k_defPannello(5) = 1.0
                                k_defPannello(6) = 1.0
                                k_defPannello(7) = 1.0
                                k_defPannello(8) = 1.0

                                k_modPannello(0) = 0.6
                                k_modPannello(1) = 0.7
                                k_modPannello(2) = 0.8
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.0
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1
                                MaterialeAmmessoPerClasseCorrente = False
                        End Select
                    Case ClasseServ.classe3
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1,
                            ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2

                                MaterialeAmmessoPerClasseCorrente = False

                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.5
                                k_defPannello(1) = 2.5
                                k_defPannello(2) = 2.5
                                k_defPannello(3) = 2.5
                                k_defPannello(4) = 2.5
                                k_defPannello(5) = 2.5
                                k_defPannello(6) = 2.5
                                k_defPannello(7) = 2.5
                                k_defPannello(8) = 2.5

                                k_modPannello(0) = 0.5
                                k_modPannello(1) = 0.55
                                k_modPannello(2) = 0.65
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 1
                                k_modPannello(6) = 1
                                k_modPannello(7) = 1
                                k_modPannello(8) = 1
                        End Select
                End Select
            ' NTC2018 plywood keeps 1.1 at index 4 in classes 1 and 2 but uses 1.0 at indices 5 to
            ' 8, where EC2009_EU keeps 1.1. Class 3 matches NTC2008.
            Case norme.NTC2018
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        MaterialeAmmessoPerClasseCorrente = True
                        k_defPannello(0) = 0.8
                        k_defPannello(1) = 0.8
                        k_defPannello(2) = 0.8
                        k_defPannello(3) = 0.8
                        k_defPannello(4) = 0.8
                        k_defPannello(5) = 0.8
                        k_defPannello(6) = 0.8
                        k_defPannello(7) = 0.8
                        k_defPannello(8) = 0.8

                        k_modPannello(0) = 0.6
                        k_modPannello(1) = 0.7
                        k_modPannello(2) = 0.8
                        k_modPannello(3) = 0.9
                        k_modPannello(4) = 1.1
                        k_modPannello(5) = 1.0
                        k_modPannello(6) = 1.0
                        k_modPannello(7) = 1.0
                        k_modPannello(8) = 1.0
                    Case ClasseServ.classe2
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2,
                            ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 1.0
                                k_defPannello(1) = 1.0
                                k_defPannello(2) = 1.0
                                k_defPannello(3) = 1.0
                                k_defPannello(4) = 1.0
                                k_defPannello(5) = 1.0
                                k_defPannello(6) = 1.0
                                k_defPannello(7) = 1.0
                                k_defPannello(8) = 1.0

                                k_modPannello(0) = 0.6
                                k_modPannello(1) = 0.7
                                k_modPannello(2) = 0.8
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.1
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1
                                MaterialeAmmessoPerClasseCorrente = False
                        End Select
                    Case ClasseServ.classe3
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1,
                            ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo2
                                MaterialeAmmessoPerClasseCorrente = False

                            Case ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo3
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.5
                                k_defPannello(1) = 2.5
                                k_defPannello(2) = 2.5
                                k_defPannello(3) = 2.5
                                k_defPannello(4) = 2.5
                                k_defPannello(5) = 2.5
                                k_defPannello(6) = 2.5
                                k_defPannello(7) = 2.5
                                k_defPannello(8) = 2.5

                                k_modPannello(0) = 0.5
                                k_modPannello(1) = 0.55
                                k_modPannello(2) = 0.65
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 1
                                k_modPannello(6) = 1
                                k_modPannello(7) = 1
                                k_modPannello(8) = 1
                        End Select
                End Select
            Case Else
                Stop

        End Select
    End Sub

    ''' <summary>
    ''' OSB tables. Classes 1 and 2 admit OSB3 and OSB4, with k_def 1.5 and 2.25. Class 3 is
    ''' never admitted. Any other panel type falls through the inner Select without touching the
    ''' flag or the tables.
    ''' </summary>
    Public Sub kmodPannelloOSB()
        Select Case NormaCorrente
            Case norme.EC2009_EU
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        ' OSB3 and OSB4 share identical tables in every class. The type check only
                        ' separates OSB from other panel types.
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                            ParametriPannelliEN636_300_312.tipo_pannello.OSB4

                                MaterialeAmmessoPerClasseCorrente = True

                                ' In class 1, OSB starts k_mod at 0.4 against 0.6 for timber,
                                ' so the longest durations lose the most strength.
                                k_defPannello(0) = 1.5
                                k_defPannello(1) = 1.5
                                k_defPannello(2) = 1.5
                                k_defPannello(3) = 1.5
                                k_defPannello(4) = 1.5
                                k_defPannello(5) = 1.5
                                k_defPannello(6) = 1.5
                                k_defPannello(7) = 1.5
                                k_defPannello(8) = 1.5

                                k_modPannello(0) = 0.4
                                k_modPannello(1) = 0.5
                                k_modPannello(2) = 0.7
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.1
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0

                        End Select
                    Case ClasseServ.classe2
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                            ParametriPannelliEN636_300_312.tipo_pannello.OSB4

                                MaterialeAmmessoPerClasseCorrente = True

                                ' With k_def 2.25, a 10 mm instantaneous deflection grows to 10 ×
                                ' 3.25 = 32.5 mm.
                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                ' Class 2 OSB k_mod runs from 0.3 to 0.9 at indices 0 to 4,
                                ' between 0.1 and 0.2 below class 1.
                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.4
                                k_modPannello(2) = 0.55
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0

                        End Select
                    Case ClasseServ.classe3
                        ' No table is written for class 3, so the previous panel's values
                        ' remain and the flag is the only signal.
                        MaterialeAmmessoPerClasseCorrente = False

                        ' non ammesso

                End Select

            ' NTC2008 OSB differs from EC2009_EU only at index 4 of class 1, where it has 1
            ' instead of 1.1.
            Case norme.NTC2008
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                            ParametriPannelliEN636_300_312.tipo_pannello.OSB4

                                MaterialeAmmessoPerClasseCorrente = True
                                k_defPannello(0) = 1.5
                                k_defPannello(1) = 1.5
                                k_defPannello(2) = 1.5
                                k_defPannello(3) = 1.5
                                k_defPannello(4) = 1.5
                                k_defPannello(5) = 1.5
                                k_defPannello(6) = 1.5
                                k_defPannello(7) = 1.5
                                k_defPannello(8) = 1.5

                                k_modPannello(0) = 0.4
                                k_modPannello(1) = 0.5
                                k_modPannello(2) = 0.7
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1
                                k_modPannello(5) = 1
                                k_modPannello(6) = 1
                                k_modPannello(7) = 1
                                k_modPannello(8) = 1

                        End Select
                    Case ClasseServ.classe2
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                            ParametriPannelliEN636_300_312.tipo_pannello.OSB4

                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.4
                                k_modPannello(2) = 0.55
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0

                        End Select
                    Case ClasseServ.classe3
                        MaterialeAmmessoPerClasseCorrente = False

                        ' non ammesso

                End Select
            ' NTC2018 OSB tables match EC2009_EU value for value.
            Case norme.NTC2018
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                            ParametriPannelliEN636_300_312.tipo_pannello.OSB4

                                MaterialeAmmessoPerClasseCorrente = True
                                k_defPannello(0) = 1.5
                                k_defPannello(1) = 1.5
                                k_defPannello(2) = 1.5
                                k_defPannello(3) = 1.5
                                k_defPannello(4) = 1.5
                                k_defPannello(5) = 1.5
                                k_defPannello(6) = 1.5
                                k_defPannello(7) = 1.5
                                k_defPannello(8) = 1.5

                                k_modPannello(0) = 0.4
                                k_modPannello(1) = 0.5
                                k_modPannello(2) = 0.7
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.1
                                k_modPannello(5) = 1
                                k_modPannello(6) = 1
                                k_modPannello(7) = 1
                                k_modPannello(8) = 1

                        End Select
                    Case ClasseServ.classe2
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.OSB3,
                            ParametriPannelliEN636_300_312.tipo_pannello.OSB4

                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.4
                                k_modPannello(2) = 0.55
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 1
                                k_modPannello(6) = 1
                                k_modPannello(7) = 1
                                k_modPannello(8) = 1

                        End Select
                    Case ClasseServ.classe3
                        MaterialeAmmessoPerClasseCorrente = False

                        ' non ammesso

                End Select
            Case Else
                Stop

        End Select
    End Sub

    ''' <summary>
    ''' Particle board tables. Class 1 admits all four grades: P4 and P5 with k_def 2.25, P6 and
    ''' P7 with 1.5. Class 2 admits only P5 (k_def 3.0) and P7 (k_def 2.25). Class 3 admits
    ''' none.
    ''' </summary>
    Public Sub kmodPannelloParticelle()
        ' Classes 1 and 2 switch on the exact grade. A non-particle type matches no inner case and
        ' leaves the flag and tables unchanged.
        Select Case NormaCorrente
            Case norme.EC2009_EU
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP5
                                MaterialeAmmessoPerClasseCorrente = True

                                ' P4 and P5 in class 1 have k_def 2.25 and start k_mod at 0.3, the
                                ' same start as class 2 OSB.
                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.45
                                k_modPannello(2) = 0.65
                                k_modPannello(3) = 0.85
                                k_modPannello(4) = 1.1
                                ' EC2009_EU repeats 1.1 at indices 5 to 8 for class 1 particle
                                ' board, as it does for plywood. NTC2018 puts 1.0 there.
                                k_modPannello(5) = 1.1
                                k_modPannello(6) = 1.1
                                k_modPannello(7) = 1.1
                                k_modPannello(8) = 1.1


                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP6,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP7

                                MaterialeAmmessoPerClasseCorrente = True

                                ' P6 and P7 in class 1 take the class 1 OSB values: k_def 1.5 and
                                ' k_mod 0.4 to 1.1 at indices 0 to 4.
                                k_defPannello(0) = 1.5
                                k_defPannello(1) = 1.5
                                k_defPannello(2) = 1.5
                                k_defPannello(3) = 1.5
                                k_defPannello(4) = 1.5
                                k_defPannello(5) = 1.5
                                k_defPannello(6) = 1.5
                                k_defPannello(7) = 1.5
                                k_defPannello(8) = 1.5

                                k_modPannello(0) = 0.4
                                k_modPannello(1) = 0.5
                                k_modPannello(2) = 0.7
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.1
                                k_modPannello(5) = 1.1
                                k_modPannello(6) = 1.1
                                k_modPannello(7) = 1.1
                                k_modPannello(8) = 1.1
                        End Select

                    ' Class 2 admits only P5 and P7, each with its own tables.
                    Case ClasseServ.classe2

                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP6
                                ' P4 and P6 are refused in class 2 without writing the tables.
                                MaterialeAmmessoPerClasseCorrente = False
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP5
                                MaterialeAmmessoPerClasseCorrente = True
                                ' Class 2 P5 has the highest creep factor of any panel here,
                                ' 3.0, and its k_mod starts at 0.2.
                                k_defPannello(0) = 3.0
                                k_defPannello(1) = 3.0
                                k_defPannello(2) = 3.0
                                k_defPannello(3) = 3.0
                                k_defPannello(4) = 3.0
                                k_defPannello(5) = 3.0
                                k_defPannello(6) = 3.0
                                k_defPannello(7) = 3.0
                                k_defPannello(8) = 3.0

                                ' At index 0, a characteristic strength of 20 N/mm² with γM 1.3
                                ' gives 0.2 × 20 / 1.3 ≈ 3.08 N/mm².
                                k_modPannello(0) = 0.2
                                k_modPannello(1) = 0.3
                                k_modPannello(2) = 0.45
                                k_modPannello(3) = 0.6
                                k_modPannello(4) = 0.8
                                k_modPannello(5) = 0.8
                                k_modPannello(6) = 0.8
                                k_modPannello(7) = 0.8
                                k_modPannello(8) = 0.8

                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP7
                                MaterialeAmmessoPerClasseCorrente = True

                                ' P7 in class 2 uses the class 2 OSB values, k_def 2.25 and k_mod
                                ' 0.3 to 0.9, but keeps 0.9 at indices 5 to 8 where OSB has 1.0.
                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.4
                                k_modPannello(2) = 0.55
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 0.9
                                k_modPannello(6) = 0.9
                                k_modPannello(7) = 0.9
                                k_modPannello(8) = 0.9

                        End Select

                    ' No table is written for class 3, so earlier values persist behind a
                    ' False flag.
                    Case ClasseServ.classe3
                        ' non ammesso
                        MaterialeAmmessoPerClasseCorrente = False
                End Select
            ' NTC2008 class 1 particle tables use 1.0 from index 4 on. The class 2 tables equal
            ' the EC2009_EU ones.
            Case norme.NTC2008
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP5
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.45
                                k_modPannello(2) = 0.65
                                k_modPannello(3) = 0.85
                                k_modPannello(4) = 1.0
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0


                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP6,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP7

                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 1.5
                                k_defPannello(1) = 1.5
                                k_defPannello(2) = 1.5
                                k_defPannello(3) = 1.5
                                k_defPannello(4) = 1.5
                                k_defPannello(5) = 1.5
                                k_defPannello(6) = 1.5
                                k_defPannello(7) = 1.5
                                k_defPannello(8) = 1.5

                                k_modPannello(0) = 0.4
                                k_modPannello(1) = 0.5
                                k_modPannello(2) = 0.7
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.0
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0
                        End Select

                    Case ClasseServ.classe2

                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP6
                                MaterialeAmmessoPerClasseCorrente = False
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP5
                                MaterialeAmmessoPerClasseCorrente = True
                                k_defPannello(0) = 3.0
                                k_defPannello(1) = 3.0
                                k_defPannello(2) = 3.0
                                k_defPannello(3) = 3.0
                                k_defPannello(4) = 3.0
                                k_defPannello(5) = 3.0
                                k_defPannello(6) = 3.0
                                k_defPannello(7) = 3.0
                                k_defPannello(8) = 3.0

                                k_modPannello(0) = 0.2
                                k_modPannello(1) = 0.3
                                k_modPannello(2) = 0.45
                                k_modPannello(3) = 0.6
                                k_modPannello(4) = 0.8
                                k_modPannello(5) = 0.8
                                k_modPannello(6) = 0.8
                                k_modPannello(7) = 0.8
                                k_modPannello(8) = 0.8

                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP7
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.4
                                k_modPannello(2) = 0.55
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 0.9
                                k_modPannello(6) = 0.9
                                k_modPannello(7) = 0.9
                                k_modPannello(8) = 0.9
                        End Select

                    Case ClasseServ.classe3
                        ' non ammesso
                        MaterialeAmmessoPerClasseCorrente = False
                End Select

            ' NTC2018 class 1 keeps 1.1 at index 4 and uses 1.0 at indices 5 to 8. Class 2 again
            ' equals EC2009_EU.
            Case norme.NTC2018
                Select Case classeServizio_
                    Case ClasseServ.classe1
                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP5
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.45
                                k_modPannello(2) = 0.65
                                k_modPannello(3) = 0.85
                                k_modPannello(4) = 1.1
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0

                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP6,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP7

                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 1.5
                                k_defPannello(1) = 1.5
                                k_defPannello(2) = 1.5
                                k_defPannello(3) = 1.5
                                k_defPannello(4) = 1.5
                                k_defPannello(5) = 1.5
                                k_defPannello(6) = 1.5
                                k_defPannello(7) = 1.5
                                k_defPannello(8) = 1.5

                                k_modPannello(0) = 0.4
                                k_modPannello(1) = 0.5
                                k_modPannello(2) = 0.7
                                k_modPannello(3) = 0.9
                                k_modPannello(4) = 1.1
                                k_modPannello(5) = 1.0
                                k_modPannello(6) = 1.0
                                k_modPannello(7) = 1.0
                                k_modPannello(8) = 1.0
                        End Select

                    Case ClasseServ.classe2

                        Select Case tipoPannello
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP4,
                            ParametriPannelliEN636_300_312.tipo_pannello.particelleP6
                                MaterialeAmmessoPerClasseCorrente = False
                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP5
                                MaterialeAmmessoPerClasseCorrente = True
                                k_defPannello(0) = 3.0
                                k_defPannello(1) = 3.0
                                k_defPannello(2) = 3.0
                                k_defPannello(3) = 3.0
                                k_defPannello(4) = 3.0
                                k_defPannello(5) = 3.0
                                k_defPannello(6) = 3.0
                                k_defPannello(7) = 3.0
                                k_defPannello(8) = 3.0

                                k_modPannello(0) = 0.2
                                k_modPannello(1) = 0.3
                                k_modPannello(2) = 0.45
                                k_modPannello(3) = 0.6
                                k_modPannello(4) = 0.8
                                k_modPannello(5) = 0.8
                                k_modPannello(6) = 0.8
                                k_modPannello(7) = 0.8
                                k_modPannello(8) = 0.8

                            Case ParametriPannelliEN636_300_312.tipo_pannello.particelleP7
                                MaterialeAmmessoPerClasseCorrente = True

                                k_defPannello(0) = 2.25
                                k_defPannello(1) = 2.25
                                k_defPannello(2) = 2.25
                                k_defPannello(3) = 2.25
                                k_defPannello(4) = 2.25
                                k_defPannello(5) = 2.25
                                k_defPannello(6) = 2.25
                                k_defPannello(7) = 2.25
                                k_defPannello(8) = 2.25

                                k_modPannello(0) = 0.3
                                k_modPannello(1) = 0.4
                                k_modPannello(2) = 0.55
                                k_modPannello(3) = 0.7
                                k_modPannello(4) = 0.9
                                k_modPannello(5) = 0.9
                                k_modPannello(6) = 0.9
                                k_modPannello(7) = 0.9
                                k_modPannello(8) = 0.9
                        End Select

                    Case ClasseServ.classe3
                        ' non ammesso
                        MaterialeAmmessoPerClasseCorrente = False
                End Select
            Case Else

                Stop
        End Select
    End Sub
End Class
