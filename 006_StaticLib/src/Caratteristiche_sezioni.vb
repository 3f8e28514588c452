''' <summary>
''' Computes geometric and stiffness properties of structural cross-sections and keeps them in
''' private fields, which callers read back through the read-only properties. The shapes are plain,
''' doubled, notched, chamfered and circular timber sections, concrete–timber composite floor
''' sections, and cross-laminated layered panels. calcola_sezione copies the shape inputs into
''' fields and dispatches to one private calcola_ routine, while the panel methods are called
''' directly and chain RicomponeStrati, CaratteristicheStatichePannello and
''' caratteristicheDeformazionePannelloMetodoY. Each routine overwrites only the fields it sets, so
''' values from an earlier call for another shape can remain. calcolaSezioneMistaInfinita builds on
''' fields that calcola_4 leaves behind, so it has to run after calcola_sezione with mistaCALL.
''' </summary>
<Serializable()> Public Class Caratteristiche_sezioni
    ''' <summary>
    ''' b_ and h_ are width and depth. d_ is the gap between the two pieces of a doubled section.
    ''' spiSxU_ to spiDxD_ are the four corner chamfer legs used by calcola_6, and bss_, hss_, bsd_
    ''' and hsd_ are the notch sizes passed to calcola_3.
    ''' </summary>
    Private b_, h_, diam_, d_, i_, spiSxU_, spiSxD_, spiDxU_, spiDxD_, bss_, hss_, bsd_, hsd_ As Single
    Private Area_, S1, S2 As Single
    Private Wx_, Wy_, Wz_ As Single
    Private Jx_, Jy_, Jz_ As Single
    ''' <summary>
    ''' Net and effective second moments filled by the layered-panel methods; the 0 and 90 suffixes
    ''' follow the two CaratteristicheStatichePannello passes, one with 0° layers carrying and one
    ''' with 90° layers carrying.
    ''' </summary>
    Private Jx0eff_, Jx0net_, Jy0eff_, Jy0net_, Jz0eff_, Jz0net_ As Single
    Private Wx0net_, Wy0net_, Wz0net_ As Single, Sx0net_, Sy0net_ As Single
    Private Sx90net_, Sy90net_, Jx90net_, Jz90net_, Jy90net_, Wx90net_, Wy90net_, Wz90net_ As Single
    Private ro_x_, ro_y_, ro_z_ As Single
    Private xg_, yg_, zg_ As Single
    Private Jt_ As Single
    ''' <summary>
    ''' Board thicknesses and areas per direction, and the thicknesses summed for shear, set by the
    ''' panel methods; which of them a call fills depends on the method and on the panel type.
    ''' </summary>
    Private spTavoleDirZ_, SpTavoleDirX_, SpTavoleDirY_, AreaTavoleDirZ_, AreaTavoleDirX_, AreaTavoleDirY_, spTotTaglioZ_, spTotTaglioY_ As Single
    Private spTotTaglioYretto_, spTotTaglioYtrasversale_ As Single
    Private spTotTaglioZretto_, spTotTaglioZtrasversale_ As Single
    ''' <summary>
    ''' Only CalcolaSezioneXlam_metodoA assigns this count.
    ''' </summary>
    Private numeroStratiEfficaci_ As Short
    ''' <summary>
    ''' Per-layer arrays read through xlam_a, xlam_Y, xlam_b and xlam_h; they are indexed from 1,
    ''' and slot 0 is never written by the code that fills them.
    ''' </summary>
    Private XLa_(), XLY_(), XLb_(), XLh_() As Single
    Private Xkc_ As Single
    Private areaCA_, areaLL_ As Single
    Private JyCA_, JzCA_, JyLL_, JzLL_ As Single
    ''' <summary>
    ''' Connection slip stiffnesses set by calcola_4; after that routine Ku_ is always two thirds of
    ''' Kser_.
    ''' </summary>
    Private Kser_, Ku_ As Single
    ''' <summary>
    ''' Composite factors for concrete (y1_) and timber (y2_, held at 1), and lever arms from each
    ''' part's centroid to the neutral axis (a1_ for concrete, a2_ for timber), all from calcola_4.
    ''' </summary>
    Private y1_, y2_, a1_, a2_ As Single
    Private EJyef_, EJzef_ As Single
    Private tau, flussotaglio As Single
    Private bCA_, hCA_, bLL_, hLL_, hTav_ As Single
    ''' <summary>
    ''' Connector inputs for the composite section as passed to calcola_sezione; iCon_ is the
    ''' spacing that calcola_4 picks from the minimum, the maximum and the constant-spacing flag.
    ''' </summary>
    Private TpCon_ As tipo_connettoreSolaio
    Private dCon_, pCon_, iMinCon_, iMaxCon_, iCon_ As Single
    Private iCost_ As Boolean
    Private nCon_ As Short
    ''' <summary>
    ''' Material objects as passed to calcola_sezione; calcola_4 also stores them in CA_, LL_ and
    ''' S_, which the properties and calcolaSezioneMistaInfinita read.
    ''' </summary>
    Private cLL_ As Materiali.ParametriLegno_EN14080_EN14081
    Private cCA_ As Materiali.parametriCalcestruzzo_EC2
    Private cS_ As Materiali.ParametriAcciai_EC3
    Private L_ As Single
    Private CA_ As Materiali.parametriCalcestruzzo_EC2
    Private LL_ As Materiali.ParametriLegno_EN14080_EN14081
    Private S_ As Materiali.ParametriAcciai_EC3
    ''' <summary>
    ''' Composite results recomputed with the Ecinf and ELinf moduli and with connector stiffness
    ''' divided by rid; only calcolaSezioneMistaInfinita writes these fields.
    ''' </summary>
    Private Ku_inf, y1_inf, y2_inf, a1_inf, a2_inf As Single
    Private EJyef_inf, EJzef_inf, yg_inf, zg_inf As Single
    Private S1_inf, S2_inf, Wy_inf, Wz_inf, Jy_inf, Jz_inf, ro_y_inf, ro_z_inf As Single
    ''' <summary>
    ''' The same composite quantities computed with Kser_ in place of Ku_, written by calcola_4.
    ''' </summary>
    Private y1ser_, y2ser_, a1ser_, a2ser_, zgser_ As Single
    Private EJyefser_, EJyefser_inf As Single
    Private Kserinf_, y1serinf_, y2serinf_, a1serinf_, a2serinf_, zgserinf_ As Single
    ''' <summary>
    ''' Factor applied to Kser_ for the interlayer thickness in calcola_4; it equals 1 when
    ''' GammaCon·hTav_ is 0, since 3/((−1)³ + 4) = 1.
    ''' </summary>
    Private kht_ As Single
    Public SezioneOK As Boolean

    ''' <summary>
    ''' Width and depth are the only writable dimensions; every section routine except calcola_5
    ''' overwrites them on each run.
    ''' </summary>
    Public Property b() As Single
        Get
            Return b_
        End Get
        Set(ByVal value As Single)
            b_ = value
        End Set
    End Property

    Public Property h() As Single
        Get
            Return h_
        End Get
        Set(ByVal value As Single)
            h_ = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by calcola_5, which stores the diameter it is given even when it is non-positive.
    ''' </summary>
    Public ReadOnly Property diam() As Single
        Get
            Return diam_
        End Get
    End Property

    ''' <summary>
    ''' Notch sizes stored by calcola_sezione in the rettangolare_con_selle case before calcola_3
    ''' runs.
    ''' </summary>
    Public ReadOnly Property bss() As Single
        Get
            Return bss_
        End Get
    End Property

    Public ReadOnly Property hss() As Single
        Get
            Return hss_
        End Get
    End Property

    Public ReadOnly Property bsd() As Single
        Get
            Return bsd_
        End Get
    End Property

    Public ReadOnly Property hsd() As Single
        Get
            Return hsd_
        End Get
    End Property


    ''' <summary>
    ''' For the composite section this is the plain sum of the concrete and timber areas, not a
    ''' transformed area. For the layered panels it is the gross area of every layer.
    ''' </summary>
    Public ReadOnly Property Area() As Single
        Get
            Return Area_
        End Get
    End Property

    Public ReadOnly Property Wx() As Single
        Get
            Return Wx_
        End Get
    End Property

    Public ReadOnly Property Wy() As Single
        Get
            Return Wy_
        End Get
    End Property

    ''' <summary>
    ''' Filled only by CalcolaSezioneXlamParete, which maps the panel's y-axis results onto the x
    ''' fields.
    ''' </summary>
    Public ReadOnly Property Wx0net() As Single
        Get
            Return Wx0net_
        End Get
    End Property

    Public ReadOnly Property Wx90net() As Single
        Get
            Return Wx90net_
        End Get
    End Property

    Public ReadOnly Property Wy0net() As Single
        Get
            Return Wy0net_
        End Get
    End Property

    Public ReadOnly Property Wy90net() As Single
        Get
            Return Wy90net_
        End Get
    End Property


    Public ReadOnly Property Wz() As Single
        Get
            Return Wz_
        End Get
    End Property

    Public ReadOnly Property Wz0net() As Single
        Get
            Return Wz0net_
        End Get
    End Property

    Public ReadOnly Property Jx() As Single
        Get
            Return Jx_
        End Get
    End Property

    ''' <summary>
    ''' Static moments of the net section about its centroid, counting only the part on one side of
    ''' it, from Soy0net of the panel structure.
    ''' </summary>
    Public ReadOnly Property Sx0net() As Single
        Get
            Return Sx0net_
        End Get
    End Property

    Public ReadOnly Property Sy0net() As Single
        Get
            Return Sy0net_
        End Get
    End Property

    Public ReadOnly Property Sx90net() As Single
        Get
            Return Sx90net_
        End Get
    End Property

    Public ReadOnly Property Sy90net() As Single
        Get
            Return Sy90net_
        End Get
    End Property

    ''' <summary>
    ''' Depending on the routine, Jy_ is a geometric second moment, an inertia expressed in
    ''' timber-modulus units (composite section), an effective value from the shear solve (floor
    ''' panel), or a modulus-ratio-weighted sum (panel method A).
    ''' </summary>
    Public ReadOnly Property Jy() As Single
        Get
            Return Jy_
        End Get
    End Property

    Public ReadOnly Property Jx0eff() As Single
        Get
            Return Jx0eff_
        End Get
    End Property

    Public ReadOnly Property Jy0eff() As Single
        Get
            Return Jy0eff_
        End Get
    End Property

    Public ReadOnly Property Jz0eff() As Single
        Get
            Return Jz0eff_
        End Get
    End Property

    Public ReadOnly Property Jx0net() As Single
        Get
            Return Jx0net_
        End Get
    End Property

    Public ReadOnly Property Jy0net() As Single
        Get
            Return Jy0net_
        End Get
    End Property

    Public ReadOnly Property Jz0net() As Single
        Get
            Return Jz0net_
        End Get
    End Property

    Public ReadOnly Property Jx90net() As Single
        Get
            Return Jx90net_
        End Get
    End Property

    Public ReadOnly Property Jy90net() As Single
        Get
            Return Jy90net_
        End Get
    End Property

    Public ReadOnly Property Jz90net() As Single
        Get
            Return Jz90net_
        End Get
    End Property


    Public ReadOnly Property Jz() As Single
        Get
            Return Jz_
        End Get
    End Property

    ''' <summary>
    ''' Torsion constant. The rectangular routines use k·h·b³, with k read from a table by h/b, and
    ''' calcola_5 uses Jy_ + Jz_.
    ''' </summary>
    Public ReadOnly Property Jt() As Single
        Get
            Return Jt_
        End Get
    End Property

    Public ReadOnly Property ro_x() As Single
        Get
            Return ro_x_
        End Get
    End Property

    Public ReadOnly Property ro_y() As Single
        Get
            Return ro_y_
        End Get
    End Property

    Public ReadOnly Property ro_z() As Single
        Get
            Return ro_z_
        End Get
    End Property

    Public ReadOnly Property xg() As Single
        Get
            Return xg_
        End Get
    End Property

    Public ReadOnly Property yg() As Single
        Get
            Return yg_
        End Get
    End Property

    ''' <summary>
    ''' Height of the centroid or neutral axis, set by calcola_4, calcola_6 and the panel methods;
    ''' calcola_1 puts its mid-height in yg_ instead.
    ''' </summary>
    Public ReadOnly Property zg() As Single
        Get
            Return zg_
        End Get
    End Property

    ''' <summary>
    ''' Zero until calcolaSezioneMistaInfinita has run.
    ''' </summary>
    Public ReadOnly Property zginf() As Single
        Get
            Return zg_inf
        End Get
    End Property


    ''' <summary>
    ''' Returns d_, which only the main branches of calcola_2 and calcola_2old assign.
    ''' </summary>
    Public ReadOnly Property dist() As Single
        Get
            Return d_

        End Get
    End Property

    ''' <summary>
    ''' Connector spacing chosen by calcola_4.
    ''' </summary>
    Public ReadOnly Property iCon() As Single
        Get
            Return iCon_
        End Get
    End Property

    Public ReadOnly Property y1() As Single
        Get
            Return y1_
        End Get
    End Property

    Public ReadOnly Property y2() As Single
        Get
            Return y2_
        End Get
    End Property

    Public ReadOnly Property a1() As Single
        Get
            Return a1_
        End Get
    End Property

    Public ReadOnly Property a2() As Single
        Get
            Return a2_
        End Get
    End Property

    Public ReadOnly Property y1inf() As Single
        Get
            Return y1_inf
        End Get
    End Property

    Public ReadOnly Property y2inf() As Single
        Get
            Return y2_inf
        End Get
    End Property

    Public ReadOnly Property a1inf() As Single
        Get
            Return a1_inf
        End Get
    End Property

    Public ReadOnly Property a2inf() As Single
        Get
            Return a2_inf
        End Get
    End Property

    Public ReadOnly Property hCA() As Single
        Get
            Return hCA_
        End Get
    End Property

    Public ReadOnly Property bCA() As Single
        Get
            Return bCA_
        End Get
    End Property

    Public ReadOnly Property AreaCA() As Single
        Get
            Return areaCA_
        End Get
    End Property

    Public ReadOnly Property bLL() As Single
        Get
            Return bLL_
        End Get
    End Property

    Public ReadOnly Property hLL() As Single
        Get
            Return hLL_
        End Get
    End Property

    Public ReadOnly Property hTav() As Single

        Get
            Return hTav_
        End Get
    End Property

    ''' <summary>
    ''' Effective bending stiffness of the composite section from calcola_4, with Ku_; EJyefser uses
    ''' Kser_.
    ''' </summary>
    Public ReadOnly Property EJyef() As Single
        Get
            Return EJyef_
        End Get
    End Property

    ''' <summary>
    ''' Long-term stiffnesses are zero until calcolaSezioneMistaInfinita runs.
    ''' </summary>
    Public ReadOnly Property EJyefinf() As Single
        Get
            Return EJyef_inf
        End Get
    End Property

    Public ReadOnly Property EJyefser() As Single
        Get
            Return EJyefser_
        End Get
    End Property

    Public ReadOnly Property EJyefserinf() As Single
        Get
            Return EJyefser_inf
        End Get
    End Property

    ''' <summary>
    ''' Material stored by calcola_4; calcolaSezioneMistaInfinita also writes Emean_inf and Ecm_inf
    ''' on the objects held here.
    ''' </summary>
    Public ReadOnly Property LL() As Materiali.ParametriLegno_EN14080_EN14081
        Get
            Return LL_
        End Get
    End Property

    Public ReadOnly Property CA() As Materiali.parametriCalcestruzzo_EC2
        Get
            Return CA_
        End Get
    End Property


    ''' <summary>
    ''' Slip modulus after the doubling and the kht scaling in calcola_4.
    ''' </summary>
    Public ReadOnly Property Kser() As Single
        Get
            Return Kser_
        End Get
    End Property

    Public ReadOnly Property Ku() As Single
        Get
            Return Ku_
        End Get
    End Property

    ''' <summary>
    ''' Kser_ divided by rid in calcolaSezioneMistaInfinita.
    ''' </summary>
    Public ReadOnly Property Kserinf() As Single
        Get
            Return Kserinf_
        End Get
    End Property

    Public ReadOnly Property Kuinf() As Single
        Get
            Return Ku_inf
        End Get
    End Property

    Public ReadOnly Property kht() As Single
        Get
            Return kht_
        End Get
    End Property

    ''' <summary>
    ''' Chamfer legs that calcola_6 records in all three of its branches.
    ''' </summary>
    Public ReadOnly Property smussoSxU() As Single
        Get
            Return spiSxU_
        End Get
    End Property

    Public ReadOnly Property smussoSxD() As Single
        Get
            Return spiSxD_
        End Get
    End Property

    Public ReadOnly Property smussoDxU() As Single
        Get
            Return spiDxU_
        End Get
    End Property

    Public ReadOnly Property smussoDxD() As Single
        Get
            Return spiDxD_
        End Get
    End Property


    ''' <summary>
    ''' Board thicknesses per direction from the panel methods; which routine fills which field
    ''' differs between the wall, floor and method-A variants.
    ''' </summary>
    Public ReadOnly Property spTavoleDirezioneX() As Single
        Get
            Return SpTavoleDirX_
        End Get
    End Property

    Public ReadOnly Property spTavoleDirezioneZ() As Single
        Get
            Return spTavoleDirZ_
        End Get
    End Property

    Public ReadOnly Property AreaTavoleDirezioneX() As Single
        Get
            Return AreaTavoleDirX_
        End Get
    End Property

    Public ReadOnly Property AreaTavoleDirezioneZ() As Single
        Get
            Return AreaTavoleDirZ_
        End Get
    End Property


    ''' <summary>
    ''' Filled only by CalcolaSezioneXlam_metodoA with tipoPannello.trave; the solaio branch fills
    ''' spTotTaglioY_, which has no property.
    ''' </summary>
    Public ReadOnly Property spTotaleTaglioZ() As Single
        Get
            Return spTotTaglioZ_
        End Get
    End Property

    Public ReadOnly Property spTotaleTaglioYtavoleLongitudinali() As Single
        Get
            Return spTotTaglioYretto_
        End Get
    End Property

    Public ReadOnly Property spTotaleTaglioYtavoleTrasversali() As Single
        Get
            Return spTotTaglioYtrasversale_
        End Get
    End Property

    Public ReadOnly Property spTotaleTaglioZtavoleTrasversali() As Single
        Get
            Return spTotTaglioZtrasversale_
        End Get
    End Property

    Public ReadOnly Property spTotaleTaglioZtavoleLongitudinali() As Single
        Get
            Return spTotTaglioZretto_
        End Get
    End Property


    ''' <summary>
    ''' The Short field widens to Single here; only CalcolaSezioneXlam_metodoA sets it.
    ''' </summary>
    Public ReadOnly Property numeroStratiEfficaci() As Single
        Get
            Return numeroStratiEfficaci_
        End Get
    End Property

    ''' <summary>
    ''' Returns the internal array itself rather than a copy, so a caller writing into it changes
    ''' the stored values.
    ''' </summary>
    Public ReadOnly Property xlam_a() As Array
        Get
            Return XLa_
        End Get
    End Property

    Public ReadOnly Property xlam_Y() As Array
        Get
            Return XLY_
        End Get
    End Property

    Public ReadOnly Property xlam_b() As Array
        Get
            Return XLb_
        End Get
    End Property

    Public ReadOnly Property xlam_h() As Array
        Get
            Return XLh_
        End Get
    End Property

    ''' <summary>
    ''' Buckling factor from the last panel calculation.
    ''' </summary>
    Public ReadOnly Property xlam_kc() As Single
        Get
            Return Xkc_
        End Get
    End Property

    ' calcola caratteristiche della sezione
    Public Sub calcola_sezione(ByVal Tipo As sezioni, ByVal base As Single, ByVal altezza As Single, Optional ByVal a_1 As Single = 0.0#, Optional ByVal a_2 As Single = 0.0#, Optional ByVal a_3 As Single = 0.0#, Optional ByVal a_4 As Single = 0.0#, Optional ByVal a_5 As Single = 0.0#, Optional ByVal a_6 As Single = 0.0#, Optional ByVal a_7 As Single = 0.0#, Optional ByVal a_8 As Single = 0.0#, Optional ByVal a_9 As Single = 0.0#, Optional ByVal a_10 As Single = 0.0#, Optional ByVal a_11 As Single = 0.0#, Optional ByVal a_12 As Materiali.ParametriAcciai_EC3 = Nothing, Optional ByVal a_13 As Materiali.ParametriLegno_EN14080_EN14081 = Nothing, Optional ByVal a_14 As Materiali.parametriCalcestruzzo_EC2 = Nothing, Optional ByVal fuoco As Boolean = False)
        ' Dispatches on Tipo; a_1 to a_14 are positional extras whose meaning depends on the case.
        ' Values with no Case, XlamVerticale and XlamOrizzontale, fall through and leave every
        ' field as it was.
        Select Case Tipo
            Case sezioni.rettangolare
                calcola_1(base, altezza)
            ' a_4 carries the fastening type as a number and is converted to calcola_2's
            ' tipo_serraggio parameter. Values 1 to 4 pick a DeltaN and mu pair; any other value
            ' leaves both at zero.
            Case sezioni.doppia
                Dim w_dist As Single
                Dim w_ical As Single
                Dim w_iirr As Single
                Dim w_cala As Single
                w_dist = a_1
                w_ical = a_2
                w_iirr = a_3
                w_cala = a_4
                calcola_2(base, altezza, w_dist, w_ical, w_iirr, w_cala)
            Case sezioni.rettangolare_con_selle
                ' The notch sizes are kept in fields so that bss, hss, bsd and hsd report them
                ' later; calcola_3 receives the same values.
                bss_ = a_1
                hss_ = a_2
                bsd_ = a_3
                hsd_ = a_4
                calcola_3(base, altezza, bss_, hss_, bsd_, hsd_)
            Case sezioni.mistaCALL
                ' The composite inputs are saved in fields before calcola_4 runs because calcola_4
                ' reads dCon_ and hTav_, and calcolaSezioneMistaInfinita reads L_, hTav_, hCA_ and
                ' hLL_, rather than parameters of the same name.
                bCA_ = base
                hCA_ = altezza
                bLL_ = a_1
                hLL_ = a_2
                hTav_ = a_3
                ' a_4 is converted from Single to the connector enum, so 0 to 4 pick a type; any
                ' other value reaches the Stop in calcola_4's Case Else.
                TpCon_ = a_4
                dCon_ = a_5
                pCon_ = a_6
                iMinCon_ = a_7
                iMaxCon_ = a_8
                ' Any nonzero a_9 means constant spacing; 0 makes calcola_4 blend the minimum and
                ' maximum spacing.
                iCost_ = Not (a_9 = 0)
                nCon_ = a_10
                L_ = a_11
                cS_ = a_12
                cLL_ = a_13
                cCA_ = a_14
                calcola_4(bCA_, hCA_, bLL_, hLL_, hTav_, TpCon_, dCon_, pCon_, iMinCon_, iMaxCon_, iCost_, nCon_, L_, cS_, cLL_, cCA_, fuoco)
            Case sezioni.circolare
                ' altezza is the number of identical bars. CShort rounds to the nearest integer,
                ' with halves going to the even one, so 2.5 gives 2 pieces.
                calcola_5(base, CShort(altezza))
            Case sezioni.uso_fiume
                ' a_1 to a_4 are the four corner chamfer legs that calcola_6 cuts.
                calcola_6(base, altezza, a_1, a_2, a_3, a_4)
        End Select

    End Sub
    ''' <summary>
    ''' Wall-panel variant. It merges adjacent equal-angle layers, computes the net section twice
    ''' (0° layers carrying, then 90° layers carrying), and runs the shear solve on the 0° pass with
    ''' the wall height as buckling length. Results are stored with the panel's y quantities in the
    ''' x fields and its z quantities in the y fields. Bparete is the width given to every layer.
    ''' </summary>
    Public Sub CalcolaSezioneXlamParete(ByVal Hparete As Single, ByVal ipuntoni As Single, ByVal numeroStratiXlam As Short, ByVal stratiXlam() As datiStrati, ByVal Bparete As Single, ByVal legno As Materiali.ParametriLegno_EN14080_EN14081, ByVal moduloScorrimentoColla As Single, ByVal tipo As tipoPannello)


        Dim nn As Short


        'RICOSTRUISCO SEQUENZA STRATI



        Dim stratiricostruiti() As datiStrati = RicomponeStrati(stratiXlam)
        Dim numStrati As Short = stratiricostruiti.Length


        '****** CALCOLO CARATTERISTICHE GEOMETRICHE PANNELLO NO PUNTONI / CON PUNTONI
        Dim caratteristichePannelloSpuntoni As caratteristichePannelloXlam
        Dim caratteristichePannelloCpuntoni As caratteristichePannelloXlam
        ' Angle 0 makes the 0° layers the carrying ones for the main results.
        caratteristichePannelloSpuntoni = CaratteristicheStatichePannello(stratiricostruiti, 0, legno, Bparete)
        ' Lef must be set before the deformation step, which divides by Lef² in every betay term
        ' and uses it for the slenderness.
        caratteristichePannelloSpuntoni.Lef = Hparete
        ' The structure is passed and returned by value, so the result has to be assigned back for
        ' valoriY, Jy0ef, roy0ef and kc to be kept.
        caratteristichePannelloSpuntoni = caratteristicheDeformazionePannelloMetodoY(caratteristichePannelloSpuntoni, legno)


        ' Only the net values of this 90° pass are used later (Wy0net, Soy0net, Jy0net), so no
        ' deformation step runs on it.
        caratteristichePannelloCpuntoni = CaratteristicheStatichePannello(stratiricostruiti, 90, legno, Bparete)
        caratteristichePannelloCpuntoni.Lef = Hparete


        Dim a1pannello As Single
        Dim b1pannello As Single
        ' Torsion shape factors from r = t/B, with t the total thickness. Example: t = 100 and B =
        ' 1000 give r = 0.1, a1 = 1 − 0.063 + 0.052·1e-5 ≈ 0.937, and b1 = 1 − 0.65·0.001/1.001 ≈
        ' 0.99935.
        a1pannello = 1 - (0.63 * caratteristichePannelloSpuntoni.SpessoreTotale / Bparete) + (0.052 * (caratteristichePannelloSpuntoni.SpessoreTotale / Bparete) ^ 5)
        b1pannello = 1 - 0.65 * (caratteristichePannelloSpuntoni.SpessoreTotale / Bparete) ^ 3 / (1 + (caratteristichePannelloSpuntoni.SpessoreTotale / Bparete) ^ 3)
        Dim Jtpannello1 As Single
        Dim Jtpannello2 As Single

        Jtpannello1 = a1pannello / b1pannello * (caratteristichePannelloSpuntoni.SpessoreTotale) ^ 2 * Bparete / 3
        ' Jt_ takes this second form, 0.65·a1·t³·B/3. With the numbers above it is
        ' 0.65·0.937·1e6·1000/3 ≈ 2.03e8.
        Jtpannello2 = 0.65 * a1pannello * ((caratteristichePannelloSpuntoni.SpessoreTotale) ^ 3) * Bparete / 3


        ' Depth is the total thickness of all layers, including those outside the carrying range;
        ' width is the panel width held in the structure.
        h_ = caratteristichePannelloSpuntoni.SpessoreTotale
        b_ = caratteristichePannelloSpuntoni.bpannello
        Area_ = caratteristichePannelloSpuntoni.AreaTot

        zg_ = caratteristichePannelloSpuntoni.Zbaricentro

        ' Thickness of the 0° layers goes to the Z-direction board field and that of the other
        ' layers to the X field. Their areas multiply by the panel width and by the wall height
        ' respectively.
        spTavoleDirZ_ = caratteristichePannelloSpuntoni.spessoreX
        SpTavoleDirX_ = caratteristichePannelloSpuntoni.spessoreY
        AreaTavoleDirZ_ = caratteristichePannelloSpuntoni.spessoreX * Bparete
        AreaTavoleDirX_ = caratteristichePannelloSpuntoni.spessoreY * Hparete

        ' Axis swap: the panel's through-thickness (y) results become the x fields and its
        ' in-plane (z) results become the y fields. Jy_ here is therefore the in-plane net
        ' inertia, and Jx_ is the effective value from the shear solve.
        Jx0net_ = caratteristichePannelloSpuntoni.Jy0net
        Wx0net_ = caratteristichePannelloSpuntoni.Wy0net


        Sx0net_ = caratteristichePannelloSpuntoni.Soy0net


        Jy0net_ = caratteristichePannelloSpuntoni.Jz0net

        Jy_ = caratteristichePannelloSpuntoni.Jz0net

        Wy0net_ = caratteristichePannelloSpuntoni.Wz0net
        Wy_ = caratteristichePannelloSpuntoni.Wz0net

        ro_y_ = caratteristichePannelloSpuntoni.roz
        Jx0eff_ = caratteristichePannelloSpuntoni.Jy0ef
        Jx_ = caratteristichePannelloSpuntoni.Jy0ef
        ro_x_ = caratteristichePannelloSpuntoni.roy0ef


        ' The lever-arm array is taken over as it is, indexed from 1 with slot 0 at zero.
        XLa_ = caratteristichePannelloSpuntoni.a


        ' Copies the solved factors from the 0-based solution column into XLY_, indexed from 1.
        ' ReDim Preserve resizes the array on each pass, so it ends with numeroStratiEfficaciNetti
        ' + 1 slots and slot 0 is never written here.
        For nn = 1 To caratteristichePannelloSpuntoni.numeroStratiEfficaciNetti

            ReDim Preserve XLY_(nn)
            XLY_(nn) = caratteristichePannelloSpuntoni.valoriY(nn - 1, 0)


        Next


        XLb_ = caratteristichePannelloSpuntoni.b
        XLh_ = caratteristichePannelloSpuntoni.h
        Xkc_ = caratteristichePannelloSpuntoni.kc


        Jt_ = Jtpannello2
        ' The 90 fields come from the pass in which the 90° layers carry.
        Wx90net_ = caratteristichePannelloCpuntoni.Wy0net
        Sx90net_ = caratteristichePannelloCpuntoni.Soy0net

        Jx90net_ = caratteristichePannelloCpuntoni.Jy0net
    End Sub


    ''' <summary>
    ''' Floor-panel counterpart of CalcolaSezioneXlamParete. The steps are the same, but L is the
    ''' buckling length and the panel axes are kept, so y results go to y fields and z results to z
    ''' fields.
    ''' </summary>
    Public Sub CalcolaSezioneXlamSolaio(ByVal L As Single, ByVal ipuntoni As Single, ByVal numeroStratiXlam As Short, ByVal stratiXlam() As datiStrati, ByVal bSolaio As Single, ByVal legno As Materiali.ParametriLegno_EN14080_EN14081, ByVal moduloScorrimentoColla As Single, ByVal tipo As tipoPannello)
        Dim nn As Short


        'RICOSTRUISCO SEQUENZA STRATI
        Dim stratiricostruiti() As datiStrati = RicomponeStrati(stratiXlam)
        Dim numStrati As Short = stratiricostruiti.Length


        '****** CALCOLO CARATTERISTICHE GEOMETRICHE PANNELLO NO PUNTONI / CON PUNTONI
        Dim caratteristichePannelloSpuntoni As caratteristichePannelloXlam
        Dim caratteristichePannelloCpuntoni As caratteristichePannelloXlam
        caratteristichePannelloSpuntoni = CaratteristicheStatichePannello(stratiricostruiti, 0, legno, bSolaio)
        caratteristichePannelloSpuntoni.Lef = L
        caratteristichePannelloSpuntoni = caratteristicheDeformazionePannelloMetodoY(caratteristichePannelloSpuntoni, legno)


        caratteristichePannelloCpuntoni = CaratteristicheStatichePannello(stratiricostruiti, 90, legno, bSolaio)
        caratteristichePannelloCpuntoni.Lef = L


        Dim a1pannello As Single
        Dim b1pannello As Single
        a1pannello = 1 - (0.63 * caratteristichePannelloSpuntoni.SpessoreTotale / bSolaio) + (0.052 * (caratteristichePannelloSpuntoni.SpessoreTotale / bSolaio) ^ 5)
        b1pannello = 1 - 0.65 * (caratteristichePannelloSpuntoni.SpessoreTotale / bSolaio) ^ 3 / (1 + (caratteristichePannelloSpuntoni.SpessoreTotale / bSolaio) ^ 3)
        Dim Jtpannello1 As Single
        Dim Jtpannello2 As Single

        Jtpannello1 = a1pannello / b1pannello * (caratteristichePannelloSpuntoni.SpessoreTotale) ^ 2 * bSolaio / 3
        Jtpannello2 = 0.65 * a1pannello * ((caratteristichePannelloSpuntoni.SpessoreTotale) ^ 3) * bSolaio / 3


        h_ = caratteristichePannelloSpuntoni.SpessoreTotale
        b_ = caratteristichePannelloSpuntoni.bpannello
        Area_ = caratteristichePannelloSpuntoni.AreaTot

        zg_ = caratteristichePannelloSpuntoni.Zbaricentro

        ' 0° board thickness goes to the X field and the rest to the Y field; their areas use the
        ' floor width and the span L respectively.
        SpTavoleDirX_ = caratteristichePannelloSpuntoni.spessoreX
        SpTavoleDirY_ = caratteristichePannelloSpuntoni.spessoreY
        AreaTavoleDirX_ = caratteristichePannelloSpuntoni.spessoreX * bSolaio
        AreaTavoleDirY_ = caratteristichePannelloSpuntoni.spessoreY * L

        Jy0net_ = caratteristichePannelloSpuntoni.Jy0net
        Wy0net_ = caratteristichePannelloSpuntoni.Wy0net


        Sy0net_ = caratteristichePannelloSpuntoni.Soy0net


        ' In-plane inertia and modulus: all 0° thickness acting as one strip of width bSolaio.
        Jz0net_ = caratteristichePannelloSpuntoni.Jz0net
        Jz_ = caratteristichePannelloSpuntoni.Jz0net

        Wz0net_ = caratteristichePannelloSpuntoni.Wz0net
        Wz_ = caratteristichePannelloSpuntoni.Wz0net

        ro_z_ = caratteristichePannelloSpuntoni.roz
        ' Jy_ takes the effective inertia from the shear solve, while Jy0net_ keeps the fully
        ' composite net value that the solve reduces.
        Jy0eff_ = caratteristichePannelloSpuntoni.Jy0ef
        Jy_ = caratteristichePannelloSpuntoni.Jy0ef
        ro_y_ = caratteristichePannelloSpuntoni.roy0ef


        XLa_ = caratteristichePannelloSpuntoni.a


        For nn = 1 To caratteristichePannelloSpuntoni.numeroStratiEfficaciNetti

            ReDim Preserve XLY_(nn)
            XLY_(nn) = caratteristichePannelloSpuntoni.valoriY(nn - 1, 0)


        Next


        XLb_ = caratteristichePannelloSpuntoni.b
        XLh_ = caratteristichePannelloSpuntoni.h
        Xkc_ = caratteristichePannelloSpuntoni.kc


        Jt_ = Jtpannello2
        ' The 90 fields again come from the pass in which the 90° layers carry.
        Wy90net_ = caratteristichePannelloCpuntoni.Wy0net
        Sy90net_ = caratteristichePannelloCpuntoni.Soy0net

        Jy90net_ = caratteristichePannelloCpuntoni.Jy0net

    End Sub
    ''' <summary>
    ''' Layered strip computed in one pass. Layers between the first and last 0° layer are
    ''' effective, and each is weighted by its modulus over the largest along-strip modulus. A
    ''' shear-flexibility factor reduces each layer's Steiner term, and a buckling factor follows
    ''' from the resulting radius of gyration. tipo decides how the results are laid out; strati is
    ''' 0-based while every working array is 1-based.
    ''' </summary>
    Public Sub CalcolaSezioneXlam_metodoA(ByVal L As Single, ByVal ipuntoni As Single, ByVal numeroStrati As Short,
                                          ByVal strati() As datiStrati, ByVal htrave As Single, ByVal legno As Materiali.ParametriLegno_EN14080_EN14081,
                                          ByVal moduloScorrimentoColla As Single, ByVal tipo As tipoPannello)
        Dim sx, dx As Short
        sx = 0
        dx = 0
        ' sx and dx end as the 1-based positions of the first and last 0° layer; layers outside
        ' that range are left out of the effective sums.
        For n As Short = 1 To numeroStrati
            If strati(n - 1).angolo = 0 Then
                sx = n
                Exit For
            End If
        Next
        For n As Short = numeroStrati To 1 Step -1
            If strati(n - 1).angolo = 0 Then
                dx = n
                Exit For
            End If
        Next
        Dim spE As Single = 0
        Dim numeroEfficaci As Short = 0
        Dim spTneff, spTmeff As Single
        Dim EstratiE(), EstratiL(), bmedia(), hmedia(), EstratiGv(), saggio(), Jzstrati() As Single
        Dim bstrati(), hstrati() As Single
        Dim areaxlam As Single
        spTneff = 0
        spTmeff = 0


        ' Each effective layer is a strip htrave wide and one layer thick. 0° layers get E0mean
        ' along the strip and E90mean across it; other layers get the reverse.
        For nn As Short = sx To dx
            numeroEfficaci = numeroEfficaci + 1
            ReDim Preserve bstrati(numeroEfficaci), hstrati(numeroEfficaci), EstratiL(numeroEfficaci), EstratiE(numeroEfficaci), saggio(numeroEfficaci), EstratiGv(numeroEfficaci), bmedia(numeroEfficaci), hmedia(numeroEfficaci), Jzstrati(numeroEfficaci)
            bstrati(numeroEfficaci) = htrave
            hstrati(numeroEfficaci) = strati(nn - 1).spessore
            saggio(numeroEfficaci) = 1
            EstratiGv(numeroEfficaci) = moduloScorrimentoColla
            If strati(nn - 1).angolo = 0 Then
                EstratiL(numeroEfficaci) = legno.E0mean
                EstratiE(numeroEfficaci) = legno.E90mean
            Else
                EstratiL(numeroEfficaci) = legno.E90mean
                EstratiE(numeroEfficaci) = legno.E0mean
            End If

            ' bmedia holds the layer area, hmedia its own second moment for bending through the
            ' thickness, and Jzstrati its own second moment about the other axis. spE ends as the
            ' largest along-strip modulus, the reference for every ratio below.
            bmedia(numeroEfficaci) = bstrati(numeroEfficaci) * hstrati(numeroEfficaci)
            areaxlam = areaxlam + bmedia(numeroEfficaci)
            hmedia(numeroEfficaci) = bstrati(numeroEfficaci) * hstrati(numeroEfficaci) ^ 3 / 12
            Jzstrati(numeroEfficaci) = hstrati(numeroEfficaci) * bstrati(numeroEfficaci) ^ 3 / 12

            spTmeff = spTmeff + hstrati(numeroEfficaci)
            If EstratiL(numeroEfficaci) > spE Then spE = EstratiL(numeroEfficaci)

        Next

        ' The centroid is placed at half the effective thickness, whatever the layer moduli.
        Dim baricentrog As Single = spTmeff / 2
        Dim spessoretot As Single = 0
        Dim spttot As Single = 0
        Dim spTsottotrasv As Single = 0
        ' Totals over every layer, effective or not: spttot is the full thickness, spessoretot the
        ' gross area, spTsottotrasv the summed 0° thickness and spTneff the summed thickness of
        ' the other layers.
        For nn As Short = 1 To numeroStrati
            spttot = spttot + strati(nn - 1).spessore
            spessoretot = spessoretot + htrave * strati(nn - 1).spessore
            If strati(nn - 1).angolo = 0 Then
                spTsottotrasv = spTsottotrasv + strati(nn - 1).spessore
            Else
                spTneff = spTneff + strati(nn - 1).spessore
            End If

        Next

        Dim EJrefmedio, SommaInfiniti, ro_ritorto, betarit As Double
        Dim distanze(), Eiic(), Egic(), Eiit(), Egit(), Beam(), esponente() As Single
        Dim SommaInfinitiJz, ro_ritorto1 As Single
        ReDim distanze(numeroEfficaci), Eiit(numeroEfficaci), Beam(numeroEfficaci), Egit(numeroEfficaci), esponente(numeroEfficaci), Eiic(numeroEfficaci), Egic(numeroEfficaci)
        Dim spCumulato As Single = 0
        ' distanze is the signed distance from the mid-thickness to each layer centre, positive
        ' for layers before it in the sequence. Example: layers 30, 20 and 30 give a centroid at
        ' 40 and distances 25, 0 and −25.
        For n As Short = 1 To numeroEfficaci
            Eiic(n) = EstratiL(n) / spE
            Egic(n) = EstratiE(n) / spE
            distanze(n) = baricentrog - hstrati(n) / 2 - spCumulato
            spCumulato = spCumulato + hstrati(n)
        Next

        ' Eiit is the shear term for the span between props (ipuntoni) and Egit the one for the
        ' full span L, each π²·E·A/(span²·Gv) with π written as 3.1415. Beam = 1/(1 + Eiit) scales
        ' each layer's Steiner term, and esponente does the same with Egit.
        For n As Short = 1 To numeroEfficaci
            Eiit(n) = 3.1415 ^ 2 * EstratiL(n) * bmedia(n) * saggio(n) / (ipuntoni ^ 2 * EstratiGv(n))
            Egit(n) = 3.1415 ^ 2 * EstratiE(n) * bmedia(n) * saggio(n) / (L ^ 2 * EstratiGv(n))
            ' When numeroStrati is odd, the middle effective layer, index (numeroEfficaci + 1)/2
            ' rounded by CInt, has both terms zeroed so its factors become 1. The zeroing repeats
            ' on every pass, and on that layer's own pass it happens before Beam and esponente are
            ' computed.
            If numeroStrati / 2 - Int(numeroStrati / 2) = 0.5 Then

                Eiit(CInt((numeroEfficaci + 1) / 2)) = 0
                Egit(CInt((numeroEfficaci + 1) / 2)) = 0
            End If
            Beam(n) = 1 / (1 + Eiit(n))
            esponente(n) = 1 / (1 + Egit(n))

        Next


        ' SommaInfiniti is the modulus-ratio-weighted second moment: own terms plus Beam-reduced
        ' Steiner terms. EJrefmedio divides it by half the effective thickness, giving a section
        ' modulus, and ro_ritorto is the radius of gyration over the effective area.
        For n As Short = 1 To numeroEfficaci
            SommaInfiniti = SommaInfiniti + Eiic(n) * hmedia(n) + Beam(n) * Eiic(n) * bmedia(n) * distanze(n) ^ 2
        Next
        EJrefmedio = SommaInfiniti / (spTmeff / 2)
        ro_ritorto = (SommaInfiniti / areaxlam) ^ 0.5

        ' The same weighting for bending about the other axis, where the layers sit side by side
        ' and have no Steiner term; ialbaricentrotott divides by half of htrave.
        For n As Short = 1 To numeroEfficaci
            SommaInfinitiJz = SommaInfinitiJz + Eiic(n) * Jzstrati(n)
        Next

        Dim ialbaricentrotott As Single = SommaInfinitiJz / (htrave / 2)

        ro_ritorto1 = (SommaInfinitiJz / areaxlam) ^ 0.5


        Dim lamdaef As Single = 0
        ' lamdaef sums, over the numeroStrati − 1 interfaces, Utility.varie.min_ of the two
        ' thicknesses meeting there, with the outer layer's thickness doubled at the first and
        ' last interface. With two layers the only interface takes the first-interface form,
        ' because that test comes first.
        Dim ncomp As Short = numeroStrati - 1
        Dim gij(), gik() As Single
        ReDim Preserve gij(ncomp)
        ReDim Preserve gik(ncomp)
        For n As Short = 1 To ncomp
            gij(n) = htrave

            If n = 1 Then
                gik(n) = Utility.varie.min_(strati(n - 1).spessore * 2, strati(n).spessore)
            ElseIf n = ncomp Then
                gik(n) = Utility.varie.min_(strati(n - 1).spessore, strati(n).spessore * 2)
            Else
                gik(n) = Utility.varie.min_(strati(n - 1).spessore, strati(n).spessore)
            End If
            lamdaef = lamdaef + gik(n)

        Next
        ' betarit is the slenderness between props over ro_ritorto; lamdarel turns it into a
        ' relative slenderness using fc0k over the reference modulus spE.
        betarit = ipuntoni / ro_ritorto


        Dim lamdarel, lamdarel_z, kc As Single
        lamdarel_z = L / ro_ritorto1
        lamdarel = betarit / 3.1415 * ((legno.fc0k / spE) ^ 0.5)
        Dim Zi As Single
        ' Buckling factor: Zi = 0.5·(1 + 0.1·(λ − 0.3) + λ²) and kc = 1/(Zi + √(Zi² − λ²)). λ = 1
        ' gives Zi = 1.035 and kc ≈ 0.768, λ = 0.3 gives kc = 1, and λ = 0.2 gives about 1.01,
        ' since no cap is applied.
        Zi = 0.5 * (1 + 0.1 * (lamdarel - 0.3) + lamdarel ^ 2)
        kc = 1 / (Zi + (Zi ^ 2 - lamdarel ^ 2) ^ 0.5)
        ' These results are read back through numeroStratiEfficaci, xlam_a, xlam_b, xlam_h and
        ' xlam_kc.
        numeroStratiEfficaci_ = numeroEfficaci
        XLa_ = distanze
        XLb_ = bstrati
        XLh_ = hstrati
        Xkc_ = kc
        Dim et_t As Single
        ' With trave, width is the total thickness and depth is htrave, so the layered sum becomes
        ' Jz_ and the side-by-side sum becomes Jy_. With solaio, width and depth swap, and so do
        ' the two sums. Any other value, such as pilastro, reaches Stop.
        Select Case tipo
            Case tipoPannello.trave
                b_ = spttot
                h_ = htrave
                SpTavoleDirX_ = spTsottotrasv
                spTavoleDirZ_ = spTneff
                spTotTaglioZ_ = lamdaef
                spTotTaglioYretto_ = spTsottotrasv
                spTotTaglioYtrasversale_ = spTneff
                yg_ = baricentrog
                Area_ = spessoretot
                AreaTavoleDirX_ = spTsottotrasv * htrave
                AreaTavoleDirZ_ = spTneff * L
                Wz_ = EJrefmedio
                Wy_ = ialbaricentrotott
                Jz_ = SommaInfiniti
                Jy_ = SommaInfinitiJz
                ro_y_ = ro_ritorto1
                ro_z_ = ro_ritorto
            Case tipoPannello.solaio
                h_ = spttot
                b_ = htrave
                SpTavoleDirX_ = spTsottotrasv
                SpTavoleDirY_ = spTneff
                spTotTaglioY_ = lamdaef
                spTotTaglioZretto_ = spTsottotrasv
                spTotTaglioZtrasversale_ = spTneff
                zg_ = baricentrog
                Area_ = spessoretot
                AreaTavoleDirX_ = spTsottotrasv * htrave
                AreaTavoleDirY_ = spTneff * L
                Wy_ = EJrefmedio
                Wz_ = ialbaricentrotott
                Jy_ = SommaInfiniti
                Jz_ = SommaInfinitiJz
                ro_z_ = ro_ritorto1
                ro_y_ = ro_ritorto
            Case Else
                Stop
        End Select
        ' Torsion coefficient from the final h_/b_ ratio, using the banded table of the
        ' rectangular routines. Shared band ends resolve to the lower band because the first match
        ' wins, so a ratio of exactly 1 gives 0.141.
        Dim crapp As Single = h_ / b_
        If crapp >= 0 And crapp <= 1 Then
            et_t = 0.141
        ElseIf crapp >= 1 And crapp <= 1.2 Then
            et_t = 0.166
        ElseIf crapp >= 1.2 And crapp <= 1.5 Then
            et_t = 0.196
        ElseIf crapp >= 1.5 And crapp <= 2 Then
            et_t = 0.229
        ElseIf crapp >= 2 And crapp <= 2.5 Then
            et_t = 0.249
        ElseIf crapp >= 2.5 And crapp <= 3 Then
            et_t = 0.263
        ElseIf crapp >= 3 And crapp <= 5 Then
            et_t = 0.291
        ElseIf crapp >= 5 And crapp <= 10 Then
            et_t = 0.312
        Else
            et_t = 0.333
        End If
        Jt_ = et_t * h_ * b_ ^ 3

    End Sub
    ''' <summary>
    ''' Long-term counterpart of calcola_4: the concrete and timber moduli are replaced by Ecinf and
    ''' ELinf, and both connection stiffnesses are divided by rid. It reads areaCA_, areaLL_, the
    ''' part inertias, Ku_, Kser_, iCon_, L_, hTav_, b_, h_ and Area_ as calcola_4 left them, so it
    ''' has to run after calcola_sezione with mistaCALL.
    ''' </summary>
    Public Sub calcolaSezioneMistaInfinita(ByVal rid As Single, ByVal Ecinf As Single, ByVal ELinf As Single)
        ' VARIABILI LOCALI
        Dim a As Single

        ' VARIABILI PROPRIETA'
        ' rigidezze infinite

        CA_.Ecm_inf = Ecinf
        LL_.Emean_inf = ELinf

        ' Example: Ku_ = 5000 and rid = 2 give Ku_inf = 2500, which lowers y1_inf below.
        Ku_inf = Ku_ / rid
        Kserinf_ = Kser_ / rid

        ' parametri y1 e y2 inf e ser
        y1_inf = (1 + Math.PI ^ 2 * Ecinf * areaCA_ * iCon_ / (Ku_inf * L_ ^ 2)) ^ -1
        y2_inf = 1
        y1serinf_ = (1 + Math.PI ^ 2 * Ecinf * areaCA_ * iCon_ / (Kserinf_ * L_ ^ 2)) ^ -1
        y2serinf_ = 1

        ' distanza tra i baricentri di CLS e legno
        a = hCA / 2 + hLL / 2 + hTav_

        ' bracci inf e ser
        a2_inf = (y1_inf * Ecinf * areaCA_ * a) / (y1_inf * Ecinf * areaCA_ + y2_inf * ELinf * areaLL_)
        a1_inf = a - a2_inf
        a2serinf_ = (y1serinf_ * Ecinf * areaCA_ * a) / (y1serinf_ * Ecinf * areaCA_ + y2serinf_ * ELinf * areaLL_)
        a1serinf_ = a - a2serinf_

        ' baricentro asse debole inf e ser
        zg_inf = hLL / 2 + a2_inf
        zgserinf_ = hLL / 2 + a2serinf_
        yg_inf = bCA / 2

        ' rigidezza flessionale efficace inf e ser
        EJyef_inf = Ecinf * JyCA_ + y1_inf * Ecinf * areaCA_ * a1_inf ^ 2 + (ELinf * JyLL_ + y2_inf * ELinf * areaLL_ * a2_inf ^ 2)
        EJyefser_inf = Ecinf * JyCA_ + y1serinf_ * Ecinf * areaCA_ * a1serinf_ ^ 2 + (ELinf * JyLL_ + y2serinf_ * ELinf * areaLL_ * a2serinf_ ^ 2)
        EJzef_inf = Ecinf * JzCA_ + ELinf * JzLL_

        ' S1_inf is the concrete area times its lever a1. S2_inf is bLL·d²/2 with d = hLL/2 − a2,
        ' the first moment of a bLL-wide strip of depth d about one of its edges.
        S1_inf = bCA * hCA * a1_inf
        S2_inf = bLL * (hLL / 2 - a2_inf) ^ 2 / 2

        ' INERZIE EQUIVALENTI LEGNO inf e ser
        ' inerzia equivalente legno inf
        Jy_inf = EJyef_inf / ELinf
        Jz_inf = EJzef_inf / ELinf

        ' modulo di resistenza equivalente legno inf e ser
        Wz_inf = Jz_inf / Math.Max(yg_inf, b_ - yg_inf)
        Wy_inf = Jy_inf / Math.Max(zg_inf, h_ - zg_inf)

        ' raggi di inerzia inf e ser
        ro_y_inf = (Jy_inf / Area_) ^ 0.5
        ro_z_inf = (Jz_inf / Area_) ^ 0.5

    End Sub
    ''' <summary>
    ''' Solid rectangle. A non-positive base or height is stored as given but replaced by sinf in
    ''' the formulas, so Area_ and the inertias stay positive while the other dimension is positive.
    ''' These fallback branches use k = 1 in Jt_.
    ''' </summary>
    Private Sub calcola_1(ByVal passa_base As Single, ByVal passa_alt As Single)
        Dim i, Jt_t, Jxtot As Single
        If passa_base <= 0.0# Then
            b_ = passa_base
            h_ = passa_alt
            Dim w_base As Single
            w_base = StaticLib.Caratteristiche_sezioni.sinf
            yg_ = h_ / 2
            Area_ = w_base * h_
            Wz_ = h_ * w_base ^ 2 / 6
            Wy_ = w_base * h_ ^ 2 / 6
            Jz_ = h_ * w_base ^ 3 / 12
            Jy_ = w_base * h_ ^ 3 / 12
            Jt_ = 1 * h_ * w_base ^ 3
            ro_y_ = (Jy_ / Area_) ^ 0.5
            ro_z_ = (Jz_ / Area_) ^ 0.5
        Else
            If passa_alt <= 0.0# Then
                b_ = passa_base
                h_ = passa_alt
                Dim w_alt As Single
                w_alt = StaticLib.Caratteristiche_sezioni.sinf
                yg_ = w_alt / 2
                Area_ = b_ * w_alt
                Wz_ = w_alt * b ^ 2 / 6
                Wy_ = b_ * w_alt ^ 2 / 6
                Jz_ = w_alt * b_ ^ 3 / 12
                Jy_ = b_ * w_alt ^ 3 / 12
                Jt_ = 1 * w_alt * b_ ^ 3
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5
            Else
                b_ = passa_base
                h_ = passa_alt

                ' Main case. Example b = 100, h = 200: Area 20,000, Wy 666,667, Jy 66,666,667 and
                ' ro_y ≈ 57.7.
                yg_ = h_ / 2
                Area_ = b_ * h_
                Wz_ = h_ * b_ ^ 2 / 6
                Wy_ = b_ * h_ ^ 2 / 6
                Jz_ = h_ * b_ ^ 3 / 12
                Jy_ = b_ * h_ ^ 3 / 12

                ' Torsion coefficient from h/b; bands share their ends and the first match wins.
                ' h/b = 2 falls in the 1.5–2 band, so k = 0.229 and Jt = 0.229·200·100³ = 4.58e7.
                i = h_ / b
                If i >= 0 And i <= 1 Then
                    Jt_t = 0.141
                ElseIf i >= 1 And i <= 1.2 Then
                    Jt_t = 0.166
                ElseIf i >= 1.2 And i <= 1.5 Then
                    Jt_t = 0.196
                ElseIf i >= 1.5 And i <= 2 Then
                    Jt_t = 0.229
                ElseIf i >= 2 And i <= 2.5 Then
                    Jt_t = 0.249
                ElseIf i >= 2.5 And i <= 3 Then
                    Jt_t = 0.263
                ElseIf i >= 3 And i <= 5 Then
                    Jt_t = 0.291
                ElseIf i >= 5 And i <= 10 Then
                    Jt_t = 0.312
                Else
                    Jt_t = 0.333
                End If
                Jt_ = Jt_t * h_ * b_ ^ 3
                Jxtot = Jy_ + Jz_
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5
            End If
        End If
    End Sub
    ''' <summary>
    ''' Two equal rectangles b × h side by side with a clear gap dist. The radius of the pair about
    ''' z is combined with the slenderness of one piece over ical, weighted by a fastener
    ''' coefficient, to give an effective ro_z_. The torsion constant counts both pieces.
    ''' </summary>
    Private Sub calcola_2(ByVal passa_base As Single, ByVal passa_alt As Single, ByVal passa_dist As Single, ByVal passa_ical As Single, ByVal passa_iirr As Single, ByVal passa_cala As tipo_serraggio)
        Dim areaSingola, inerziaSingola, i0, ialb_t, iirr_t, ical_t, cala_t, rapportoLuci, DeltaN, mu, lamrely, lamrelz, lamEffDelta, lamEff As Single
        ' In the fallback branches d_ is not assigned, so dist returns whatever d_ held from an
        ' earlier call; ical_t, iirr_t and cala_t are still zero there.
        If passa_base <= 0.0# Then
            b_ = passa_base
            h_ = passa_alt
            Dim w_base As Single
            w_base = StaticLib.Caratteristiche_sezioni.sinf
            yg_ = h_ / 2
            Area_ = 2 * StaticLib.Caratteristiche_sezioni.sinf * h_
            areaSingola = StaticLib.Caratteristiche_sezioni.sinf * h_
            inerziaSingola = h_ * 1.0000000400542964E-30 / 12
            Jz_ = inerziaSingola + 2 * areaSingola * (StaticLib.Caratteristiche_sezioni.sinf / 2 + dist / 2) ^ 2
            Jy_ = 2 * StaticLib.Caratteristiche_sezioni.sinf * h_ ^ 3 / 12
            Wz_ = Jz_ / (StaticLib.Caratteristiche_sezioni.sinf + dist / 2)
            Wy_ = 2 * StaticLib.Caratteristiche_sezioni.sinf * h_ ^ 2 / 6
            Jt_ = 2 * h_ * w_base ^ 3
            i0 = (inerziaSingola / areaSingola) ^ 0.5
            ialb_t = (Jz_ / Area_) ^ 0.5
            rapportoLuci = ical_t / iirr_t
            ro_z_ = 1 / ((1 / ialb_t) ^ 2 + cala_t * (rapportoLuci / i0) ^ 2) ^ 0.5
            ro_y_ = (Jy_ / Area_) ^ 0.5
        Else
            If passa_alt <= 0.0# Then
                b_ = passa_base
                h_ = passa_alt
                Dim w_alt As Single
                w_alt = StaticLib.Caratteristiche_sezioni.sinf
                Area_ = 2 * b_ * w_alt
                areaSingola = b_ * w_alt
                inerziaSingola = w_alt * b_ ^ 3 / 12
                Jz_ = inerziaSingola + 2 * areaSingola * (b_ / 2 + dist / 2) ^ 2
                Jy_ = 2 * b_ * w_alt ^ 3 / 12
                Wz_ = Jz_ / (passa_base + dist / 2)
                Wy_ = 2 * b_ * w_alt ^ 2 / 6
                Jt_ = 2 * w_alt * passa_base ^ 3
                i0 = (inerziaSingola / areaSingola) ^ 0.5
                ialb_t = (Jz_ / Area_) ^ 0.5
                rapportoLuci = ical_t / iirr_t
                ro_z_ = 1 / ((1 / ialb_t) ^ 2 + cala_t * (rapportoLuci / i0) ^ 2) ^ 0.5
                ro_y_ = (Jy_ / Area_) ^ 0.5
            Else
                ' The fastening type sets mu for the effective slenderness and DeltaN for
                ' lamEffDelta. A type outside the four Cases leaves both at zero, so lamEff
                ' reduces to lamrelz.
                Select Case passa_cala
                    Case tipo_serraggio.Spinotti_Bulloni
                        DeltaN = 3.5
                        mu = 2.5
                    Case tipo_serraggio.Chiodi, tipo_serraggio.Viti
                        DeltaN = 4
                        mu = 3
                    Case tipo_serraggio.Colla
                        DeltaN = 1
                        mu = 1
                End Select

                ' caratteristiche sezione generica
                b_ = passa_base
                h_ = passa_alt
                d_ = passa_dist
                ical_t = passa_ical
                iirr_t = passa_iirr
                cala_t = passa_cala
                ' caratteristiche geometriche
                Area_ = 2 * b_ * h_
                areaSingola = b_ * h_
                inerziaSingola = h_ * b_ ^ 3 / 12
                ' Outer box minus the gap: h·((2b + d)³ − d³)/12. Example b = 60, h = 200, d = 40:
                ' 200·(4,096,000 − 64,000)/12 = 67,200,000, equal to two own inertias plus two
                ' Steiner terms at 50. Wz = Jz/(b + d/2) = 840,000.
                Jz_ = h_ * ((2 * b_ + dist) ^ 3 - dist ^ 3) / 12
                Wz_ = Jz_ / (b_ + dist / 2)
                ' i0 is the radius of one piece about its own axis, b/√12; ialb_t is the radius of
                ' the whole pair.
                i0 = (inerziaSingola / areaSingola) ^ 0.5
                ialb_t = (Jz_ / Area_) ^ 0.5

                ' elancio torsionale ridotto
                lamrelz = iirr_t / ialb_t
                lamrely = Utility.varie.max_(30, ical_t / i0)

                lamEffDelta = (lamrelz ^ 2 + DeltaN * lamrely ^ 2) ^ 0.5
                ' Effective slenderness √(λz² + mu·λy²), then ro_z_ = iirr/lamEff so that
                ' iirr/ro_z_ reproduces it. λz = 56.7, λy = 57.7 and mu = 3 give lamEff ≈ 114.9,
                ' and iirr = 3000 gives ro_z_ ≈ 26.1.
                lamEff = (lamrelz ^ 2 + mu * lamrely ^ 2) ^ 0.5

                ' raggio giratore efficace
                ro_z_ = iirr_t / lamEff

                Jy_ = 2 * b_ * h_ ^ 3 / 12
                Wy_ = 2 * b_ * h_ ^ 2 / 6
                ro_y_ = (Jy_ / Area_) ^ 0.5

                Dim k_1 As Single
                ' rapp uses the width of one piece, and Jt_ doubles the single-piece value for the
                ' two pieces.
                Dim rapp As Single = h_ / b
                If rapp >= 0 And rapp <= 1 Then
                    k_1 = 0.141
                ElseIf rapp >= 1 And rapp <= 1.2 Then
                    k_1 = 0.166
                ElseIf rapp >= 1.2 And rapp <= 1.5 Then
                    k_1 = 0.196
                ElseIf rapp >= 1.5 And rapp <= 2 Then
                    k_1 = 0.229
                ElseIf rapp >= 2 And rapp <= 2.5 Then
                    k_1 = 0.249
                ElseIf rapp >= 2.5 And rapp <= 3 Then
                    k_1 = 0.263
                ElseIf rapp >= 3 And rapp <= 5 Then
                    k_1 = 0.291
                ElseIf rapp >= 5 And rapp <= 10 Then
                    k_1 = 0.312
                Else
                    k_1 = 0.333
                End If

                Jt_ = 2 * k_1 * h_ * b_ ^ 3
                rapportoLuci = ical_t / iirr_t

            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubled section with Jz as two own inertias plus Steiner terms, and ro_z_ = 1/√(1/ialb² +
    ''' cala·(ical/iirr/i0)²), where cala is the fastening value taken as a plain Single.
    ''' </summary>
    Private Sub calcola_2old(ByVal passa_base As Single, ByVal passa_alt As Single, ByVal passa_dist As Single, ByVal passa_ical As Single, ByVal passa_iirr As Single, ByVal passa_cala As Single)
        Dim areaSingola, inerziaSingola, i0, ialb_t, iirr_t, ical_t, cala_t, rapportoLuci As Single
        If passa_base <= 0.0# Then
            b_ = passa_base
            h_ = passa_alt
            Dim w_base As Single
            w_base = StaticLib.Caratteristiche_sezioni.sinf
            yg_ = h_ / 2
            Area_ = 2 * StaticLib.Caratteristiche_sezioni.sinf * h_
            areaSingola = StaticLib.Caratteristiche_sezioni.sinf * h_
            inerziaSingola = h_ * 1.0000000400542964E-30 / 12
            Jz_ = inerziaSingola + 2 * areaSingola * (StaticLib.Caratteristiche_sezioni.sinf / 2 + dist / 2) ^ 2
            Jy_ = 2 * StaticLib.Caratteristiche_sezioni.sinf * h_ ^ 3 / 12
            Wz_ = Jz_ / (StaticLib.Caratteristiche_sezioni.sinf + dist / 2)
            Wy_ = 2 * StaticLib.Caratteristiche_sezioni.sinf * h_ ^ 2 / 6
            Jt_ = 2 * h_ * w_base ^ 3
            i0 = (inerziaSingola / areaSingola) ^ 0.5
            ialb_t = (Jz_ / Area_) ^ 0.5
            rapportoLuci = ical_t / iirr_t
            ro_z_ = 1 / ((1 / ialb_t) ^ 2 + cala_t * (rapportoLuci / i0) ^ 2) ^ 0.5
            ro_y_ = (Jy_ / Area_) ^ 0.5
        Else
            If passa_alt <= 0.0# Then
                b_ = passa_base
                h_ = passa_alt
                Dim w_alt As Single
                w_alt = StaticLib.Caratteristiche_sezioni.sinf
                Area_ = 2 * b_ * w_alt
                areaSingola = b_ * w_alt
                inerziaSingola = w_alt * b_ ^ 3 / 12
                Jz_ = inerziaSingola + 2 * areaSingola * (b_ / 2 + dist / 2) ^ 2
                Jy_ = 2 * b_ * w_alt ^ 3 / 12
                Wz_ = Jz_ / (passa_base + dist / 2)
                Wy_ = 2 * b_ * w_alt ^ 2 / 6
                Jt_ = 2 * w_alt * passa_base ^ 3
                i0 = (inerziaSingola / areaSingola) ^ 0.5
                ialb_t = (Jz_ / Area_) ^ 0.5
                rapportoLuci = ical_t / iirr_t
                ro_z_ = 1 / ((1 / ialb_t) ^ 2 + cala_t * (rapportoLuci / i0) ^ 2) ^ 0.5
                ro_y_ = (Jy_ / Area_) ^ 0.5
            Else
                b_ = passa_base
                h_ = passa_alt
                d_ = passa_dist
                ical_t = passa_ical
                iirr_t = passa_iirr
                cala_t = passa_cala
                Area_ = 2 * b_ * h_
                areaSingola = b_ * h_
                inerziaSingola = h_ * b_ ^ 3 / 12
                ' Each piece's centroid sits (b + d)/2 from the middle of the pair.
                Jz_ = 2 * inerziaSingola + 2 * areaSingola * (b_ / 2 + dist / 2) ^ 2
                Jy_ = 2 * b_ * h_ ^ 3 / 12
                Wz_ = Jz_ / (b_ + dist / 2)
                Wy_ = 2 * b_ * h_ ^ 2 / 6
                Dim k_1 As Single
                Dim rapp As Single = h_ / b
                If rapp >= 0 And rapp <= 1 Then
                    k_1 = 0.141
                ElseIf rapp >= 1 And rapp <= 1.2 Then
                    k_1 = 0.166
                ElseIf rapp >= 1.2 And rapp <= 1.5 Then
                    k_1 = 0.196
                ElseIf rapp >= 1.5 And rapp <= 2 Then
                    k_1 = 0.229
                ElseIf rapp >= 2 And rapp <= 2.5 Then
                    k_1 = 0.249
                ElseIf rapp >= 2.5 And rapp <= 3 Then
                    k_1 = 0.263
                ElseIf rapp >= 3 And rapp <= 5 Then
                    k_1 = 0.291
                ElseIf rapp >= 5 And rapp <= 10 Then
                    k_1 = 0.312
                Else
                    k_1 = 0.333
                End If
                Jt_ = 2 * k_1 * h_ * b_ ^ 3

                i0 = (inerziaSingola / areaSingola) ^ 0.5
                ialb_t = (Jz_ / Area_) ^ 0.5
                rapportoLuci = ical_t / iirr_t
                ro_z_ = 1 / ((1 / ialb_t) ^ 2 + cala_t * (rapportoLuci / i0) ^ 2) ^ 0.5
                ro_y_ = (Jy_ / Area_) ^ 0.5

            End If
        End If
    End Sub
    ''' <summary>
    ''' Rectangle b × h with a notch at each upper corner: b_s × h_s on the left and b_d × h_d on
    ''' the right, with y measured up from the uncut bottom face. Three horizontal bands give the
    ''' area, ystar and Jy; three vertical strips give xstar and Jz. The two splittings cover the
    ''' same area when h_d ≤ h_s.
    ''' </summary>
    Private Sub calcola_3(ByVal passa_base As Single, ByVal passa_alt As Single, ByVal b_s As Object, ByVal h_s As Object, ByVal b_d As Object, ByVal h_d As Object)
        Dim spost_lato, b_sin, b_des, h_inf, h_sup As Single
        Dim csx, cdx, ystar, xstar, a_sin, a_des, a_inf, a_sup As Single
        Dim i_cxsi, i_cxss As Single
        Dim d_z_si, d_z_ss, d_z_id, d_y_si, d_y_ss, d_y_id As Single

        If passa_base <= 0.0# Then
            b_ = passa_base
            h_ = passa_alt
            Dim w_base As Single
            w_base = StaticLib.Caratteristiche_sezioni.sinf
            yg_ = h_ / 2
            Area_ = w_base * h_
            Wz_ = h_ * w_base ^ 2 / 6
            Wy_ = w_base * h_ ^ 2 / 6
            Jz_ = h_ * w_base ^ 3 / 12
            Jy_ = w_base * h_ ^ 3 / 12
            Jt_ = 1 * h_ * w_base ^ 3
            ro_y_ = (Jy_ / Area_) ^ 0.5
            ro_z_ = (Jz_ / Area_) ^ 0.5
        Else
            If passa_alt <= 0.0# Then
                b_ = passa_base
                h_ = passa_alt
                Dim w_alt As Single
                w_alt = StaticLib.Caratteristiche_sezioni.sinf
                yg_ = w_alt / 2
                Area_ = b_ * w_alt
                Wz_ = w_alt * b ^ 2 / 6
                Wy_ = b_ * w_alt ^ 2 / 6
                Jz_ = w_alt * b_ ^ 3 / 12
                Jy_ = b_ * w_alt ^ 3 / 12
                Jt_ = 1 * w_alt * b_ ^ 3
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5
            Else
                b_ = passa_base
                h_ = passa_alt
                csx = CSng(b_s)
                ' Uncut middle width, clipped at zero when the notch widths add up to more than b.
                spost_lato = b_ - b_s - b_d
                If spost_lato < 0 Then spost_lato = 0
                cdx = CSng(b_d)
                b_sin = spost_lato + cdx
                If b_sin < 0 Then b_sin = 0
                ' Bottom band below the left notch, middle band between the two notch depths, top
                ' band of depth h_d over the middle width only.
                h_inf = h_ - h_s
                h_sup = CSng(h_d)
                b_des = h_ - h_inf - h_sup
                a_sin = h_ - h_sup
                ' With no middle width the top band vanishes, and with no width beside the left
                ' notch the middle band vanishes.
                If spost_lato = 0 Then h_sup = 0
                If b_sin = 0 Then b_des = 0
                a_inf = b_ * h_inf
                a_des = b_sin * b_des
                a_sup = spost_lato * h_sup
                Area_ = a_inf + a_des + a_sup
                ' Example b = 200, h = 400, left notch 50 × 100, right notch 50 × 50. The bands
                ' 200×300, 150×50 and 100×50 give Area 72,500, which the strips 50×300, 100×400
                ' and 50×350 match, and ystar = 13,312,500/72,500 ≈ 183.6.
                ystar = (b_ * h_inf * h_inf / 2 + b_sin * b_des * (b_des / 2 + h_inf) + spost_lato * h_sup * (h_sup / 2 + b_des + h_inf)) / Area_
                ' xstar uses the vertical strips over the same Area_; in the example (375,000 +
                ' 4,000,000 + 3,062,500)/72,500 ≈ 102.6.
                xstar = (h_inf * csx * csx / 2 + h_ * spost_lato * (spost_lato / 2 + csx) + a_sin * cdx * (cdx / 2 + spost_lato + csx)) / Area_
                i_cxsi = h_inf * csx ^ 3 / 12 + h_ * spost_lato ^ 3 / 12 + a_sin * cdx ^ 3 / 12
                d_z_si = Math.Abs(xstar - csx / 2)
                d_z_ss = Math.Abs(xstar - (csx + spost_lato / 2))
                d_z_id = Math.Abs(xstar - (csx + spost_lato + cdx / 2))
                ' Jz is the own inertias of the strips plus Steiner terms to xstar; Jy does the
                ' same with the bands and ystar.
                Jz_ = i_cxsi + csx * h_inf * d_z_si ^ 2 + spost_lato * h_ * d_z_ss ^ 2 + cdx * a_sin * d_z_id ^ 2
                i_cxss = b_ * h_inf ^ 3 / 12 + b_sin * b_des ^ 3 / 12 + spost_lato * h_sup ^ 3 / 12
                d_y_si = Math.Abs(ystar - h_inf / 2)
                d_y_ss = Math.Abs(ystar - (h_inf + b_des / 2))
                d_y_id = Math.Abs(ystar - (h_inf + b_des + h_sup / 2))
                Jy_ = i_cxss + a_inf * d_y_si ^ 2 + a_des * d_y_ss ^ 2 + a_sup * d_y_id ^ 2

                Dim k_1 As Single
                ' The torsion coefficient uses the gross h/b and ignores the notches.
                Dim rapp As Single = h_ / b
                If rapp >= 0 And rapp <= 1 Then
                    k_1 = 0.141
                ElseIf rapp >= 1 And rapp <= 1.2 Then
                    k_1 = 0.166
                ElseIf rapp >= 1.2 And rapp <= 1.5 Then
                    k_1 = 0.196
                ElseIf rapp >= 1.5 And rapp <= 2 Then
                    k_1 = 0.229
                ElseIf rapp >= 2 And rapp <= 2.5 Then
                    k_1 = 0.249
                ElseIf rapp >= 2.5 And rapp <= 3 Then
                    k_1 = 0.263
                ElseIf rapp >= 3 And rapp <= 5 Then
                    k_1 = 0.291
                ElseIf rapp >= 5 And rapp <= 10 Then
                    k_1 = 0.312
                Else
                    k_1 = 0.333
                End If

                Jt_ = k_1 * h_ * b_ ^ 3
                ' Extreme-fibre distances are the larger of xstar and b − xstar, and of ystar and
                ' the cut height minus ystar.
                Wz_ = Jz_ / Math.Max(xstar, b_ - xstar)
                Wy_ = Jy_ / Math.Max(ystar, h_inf + b_des + h_sup - ystar)
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5

            End If
        End If
    End Sub

#Region "sezione mista solaio calcestruzzo legno"
    ''' <summary>
    ''' Concrete slab over a timber beam joined by connectors, with an optional interlayer.
    ''' Connector stiffness comes from LL.rk and the diameter and is then adjusted for the
    ''' interlayer. The composite factor, neutral axis, effective stiffnesses and timber-unit
    ''' properties follow from it. fuoco selects Ecm_fi over Ecm. Some steps read the fields dCon_
    ''' and hTav_ rather than parameters of the same name.
    ''' </summary>
    Private Sub calcola_4(ByVal bCA As Single, ByVal hCA As Single, ByVal bLL As Single, ByVal hLL As Single, ByVal hTav As Single, ByVal TpCon As tipo_connettoreSolaio, ByVal dcon As Single, ByVal pcon As Single, ByVal iMinCon As Single, ByVal iMaxCon As Single, ByVal icost As Boolean, ByVal nCon As Short, ByVal L As Single, ByVal S As Materiali.ParametriAcciai_EC3, ByVal LL As Materiali.ParametriLegno_EN14080_EN14081, ByVal CA As Materiali.parametriCalcestruzzo_EC2, ByVal fuoco As Boolean)
        ' VARIABILI LOCALI

        Dim EcmCA_ As Single
        If fuoco Then
            EcmCA_ = CA.Ecm_fi
        Else
            EcmCA_ = CA.Ecm
        End If


        ' forzo almeno dimensioni non nulle della sezione
        If bLL <= 0.0# Then
            bLL = StaticLib.Caratteristiche_sezioni.sinf
            hLL = StaticLib.Caratteristiche_sezioni.sinf
            hCA = StaticLib.Caratteristiche_sezioni.sinf
        End If

        If hLL <= 0.0# Then
            bLL = StaticLib.Caratteristiche_sezioni.sinf
            hLL = StaticLib.Caratteristiche_sezioni.sinf
            hCA = StaticLib.Caratteristiche_sezioni.sinf
        End If

        ' dimensioni complessive sezione equivalente
        b_ = bLL
        h_ = hLL

        ' collego materiali alla sezione
        CA_ = CA
        LL_ = LL
        S_ = S

        ' caratteristiche geometriche parziali
        areaCA_ = bCA * hCA
        areaLL_ = bLL * hLL
        JyCA_ = bCA * hCA ^ 3 / 12
        JzCA_ = bCA ^ 3 * hCA / 12
        JyLL_ = bLL * hLL ^ 3 / 12
        JzLL_ = bLL ^ 3 * hLL / 12

        ' calcolo interasse connettori scelto
        If icost Then
            If iMinCon > 0 Then
                iCon_ = iMinCon
            Else
                iCon_ = iMaxCon
            End If
        Else
            iCon_ = 0.75 * iMinCon + 0.25 * iMaxCon
        End If

        ' rigidezza unitaria connessione
        Select Case TpCon
            ' Slip modulus per connector from rk^1.5 and diameter. rk = 400 and d = 10 give
            ' 8000·10/20 = 4000 for dowels, screws, predrilled nails and resin bars, and
            ' 8000·10^0.8/30 ≈ 1683 for nails without predrilling. Any other type reaches Stop.
            Case tipo_connettoreSolaio.Spinotti, tipo_connettoreSolaio.vitiLegno, tipo_connettoreSolaio.ChiodoConPreforo
                Kser_ = LL.rk ^ 1.5 * dcon / 20
            Case tipo_connettoreSolaio.barraConResina
                Kser_ = LL.rk ^ 1.5 * dcon / 20
            Case tipo_connettoreSolaio.ChiodoSenzaPreforo
                Kser_ = LL.rk ^ 1.5 * dcon ^ 0.8 / 30
            Case Else
                Stop
        End Select
        Dim Mi As Single
        Dim GammaCon, Jcon As Single

        ' Interlayer correction: Mi from the steel-to-timber modulus ratio, Jcon the connector's
        ' circular second moment, GammaCon = (E0/(4·Mi·Es·Jcon))^0.25, and kht = 3/((GammaCon·hTav
        ' − 1)³ + 4). No interlayer gives kht = 1, and GammaCon·hTav = 1 gives 0.75.
        Mi = 16.86 * (S.E / LL_.E0mean) ^ (1 / 3)
        Jcon = Math.PI * dCon_ ^ 4 / 64
        GammaCon = (LL_.E0mean / (4 * Mi * S.E * Jcon)) ^ 0.25
        kht_ = 3 * ((GammaCon * hTav_ - 1) ^ 3 + 4) ^ -1
        ' The stiffness is doubled and scaled by kht, then Ku_ is set to two thirds of the result.
        Kser_ = 2 * Kser_ * kht_
        Ku_ = 2 / 3 * Kser_

        ' calcolo parametro y1 e y1ser, y2 e y2ser
        y1_ = (1 + Math.PI ^ 2 * EcmCA_ * areaCA_ * iCon_ / (Ku_ * L ^ 2)) ^ -1
        y1ser_ = (1 + Math.PI ^ 2 * EcmCA_ * areaCA_ * iCon_ / (Kser_ * L ^ 2)) ^ -1
        y2_ = 1
        y2ser_ = 1

        ' calcolo distanza tra i baricentri del CLS e del legno
        Dim a As Single
        a = hCA / 2 + hLL / 2 + hTav

        ' calcolo dei bracci a1 e a2 e a1ser a2ser
        a2_ = y1_ * EcmCA_ * areaCA_ * a / (y1_ * EcmCA_ * areaCA_ + y2_ * LL.E0mean * areaLL_)
        a2ser_ = y1ser_ * EcmCA_ * areaCA_ * a / (y1ser_ * EcmCA_ * areaCA_ + y2ser_ * LL.E0mean * areaLL_)
        a1_ = a - a2_
        a1ser_ = a - a2ser_

        ' calcolo baricentro asse debole
        zg_ = hLL / 2 + a2_
        zgser_ = hLL / 2 + a2ser_
        yg_ = bCA / 2

        ' calcolo rigidezza flessionale efficace
        EJyef_ = EcmCA_ * JyCA_ + y1_ * EcmCA_ * areaCA_ * a1_ ^ 2 + (LL.E0mean * JyLL_ + y2_ * LL.E0mean * areaLL_ * a2_ ^ 2)
        EJyefser_ = EcmCA_ * JyCA_ + y1ser_ * EcmCA_ * areaCA_ * a1ser_ ^ 2 + (LL.E0mean * JyLL_ + y2ser_ * LL.E0mean * areaLL_ * a2ser_ ^ 2)
        EJzef_ = EcmCA_ * JzCA_ + LL.E0mean * JzLL_

        ' calcolo area equivalente
        S1 = bCA * hCA * a1_
        S2 = bLL * (hLL / 2 - a2_) ^ 2 / 2
        Area_ = areaCA_ + areaLL_

        ' INERZIE EQUIVALENTI LEGNO
        ' inerzia equivalente legno
        Jy_ = EJyef_ / LL.E0mean
        Jz_ = EJzef_ / LL.E0mean

        ' modulo di resistenza equivalente legno
        Wz_ = Jz_ / Math.Max(yg_, b_ - yg_)
        Wy_ = Jy_ / Math.Max(zg_, h_ - zg_)

        ' raggi di inerzia
        ro_y_ = (Jy_ / Area_) ^ 0.5
        ro_z_ = (Jz_ / Area_) ^ 0.5

    End Sub
#End Region

    ''' <summary>
    ''' Round bars: pezzi identical circles of diameter passa_diametro, with every quantity
    ''' multiplied by pezzi, so the radius of gyration stays d/4 whatever the count. Example d =
    ''' 100, pezzi = 2: Area ≈ 15,708, Jy = Jz ≈ 9.82e6, ro = 25, Jt = Jy + Jz.
    ''' </summary>
    Private Sub calcola_5(ByVal passa_diametro As Single, ByVal pezzi As Short)
        ' Fallback branch: a single circle of diameter sinf; yg_ uses the given diameter and Jt_
        ' is not set.
        If passa_diametro <= 0.0# Then
            diam_ = passa_diametro
            Dim w_diam As Single
            w_diam = StaticLib.Caratteristiche_sezioni.sinf
            yg_ = diam_ / 2
            Area_ = Math.PI * w_diam ^ 2 / 4
            Wz_ = Math.PI * w_diam ^ 3 / 32
            Wy_ = Math.PI * w_diam ^ 3 / 32
            Jz_ = Math.PI * w_diam ^ 4 / 64
            Jy_ = Math.PI * w_diam ^ 4 / 64
            ro_y_ = (Jy_ / Area_) ^ 0.5
            ro_z_ = (Jz_ / Area_) ^ 0.5
        Else
            diam_ = passa_diametro
            yg_ = diam_ / 2
            Area_ = Math.PI * diam_ ^ 2 / 4 * pezzi
            Wz_ = Math.PI * diam_ ^ 3 / 32 * pezzi
            Wy_ = Math.PI * diam_ ^ 3 / 32 * pezzi
            Jz_ = Math.PI * diam_ ^ 4 / 64 * pezzi
            Jy_ = Math.PI * diam_ ^ 4 / 64 * pezzi
            ro_y_ = (Jy_ / Area_) ^ 0.5
            ro_z_ = (Jz_ / Area_) ^ 0.5
            Jt_ = Jz_ + Jy_

        End If
    End Sub
    ''' <summary>
    ''' Rectangle with each corner cut by a right isosceles triangle. sp1 is top-left, sp2
    ''' bottom-left, sp3 top-right and sp4 bottom-right, as the centroid terms below place them.
    ''' Gross values are reduced by the four triangles.
    ''' </summary>
    Private Sub calcola_6(ByVal passa_base As Single, ByVal passa_alt As Single, ByVal sp1 As Single, ByVal sp2 As Single, ByVal sp3 As Single, ByVal sp4 As Single)
        Dim Cysi, Cysd, Cyii, Cyid, Czsi, Czsd, Czii, Czid As Single
        Dim Is1Y, Is2Y, Is3Y, Is4Y, Is1Z, Is2Z, Is3Z, Is4Z As Single
        Dim AreaNetta, ytot, ztot As Single
        If passa_base <= 0.0# Then
            b_ = passa_base
            h_ = passa_alt
            spiSxU_ = sp1
            spiSxD_ = sp2
            spiDxU_ = sp3
            spiDxD_ = sp4
            Dim w_base As Single
            w_base = StaticLib.Caratteristiche_sezioni.sinf
            yg_ = h_ / 2
            Area_ = w_base * h_
            Wz_ = h_ * w_base ^ 2 / 6
            Wy_ = w_base * h_ ^ 2 / 6
            Jz_ = h_ * w_base ^ 3 / 12
            Jy_ = w_base * h_ ^ 3 / 12
            Jt_ = 1 * h_ * w_base ^ 3
            ro_y_ = (Jy_ / Area_) ^ 0.5
            ro_z_ = (Jz_ / Area_) ^ 0.5
        Else
            If passa_alt <= 0.0# Then
                b_ = passa_base
                h_ = passa_alt

                spiSxU_ = sp1
                spiSxD_ = sp2
                spiDxU_ = sp3
                spiDxD_ = sp4
                Dim w_alt As Single
                w_alt = StaticLib.Caratteristiche_sezioni.sinf
                yg_ = w_alt / 2
                Area_ = b_ * w_alt
                Wz_ = w_alt * b ^ 2 / 6
                Wy_ = b_ * w_alt ^ 2 / 6
                Jz_ = w_alt * b_ ^ 3 / 12
                Jy_ = b_ * w_alt ^ 3 / 12
                Jt_ = 1 * w_alt * b_ ^ 3
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5
            Else
                b_ = passa_base
                h_ = passa_alt
                spiSxU_ = sp1
                spiSxD_ = sp2
                spiDxU_ = sp3
                spiDxD_ = sp4

                ' Triangle centroids lie a third of the leg from both cut edges; the Cy values are
                ' heights and the Cz values are positions across the width.
                Cysi = h_ - spiSxU_ / 3
                Cysd = h_ - spiDxU_ / 3
                Cyii = spiSxD_ / 3
                Cyid = spiDxD_ / 3
                Czsi = spiSxU_ / 3
                Czsd = b_ - spiDxU_ / 3
                Czii = spiSxD_ / 3
                Czid = b_ - spiDxD_ / 3

                ' Each triangle removes sp²/2. Example b = 200, h = 300 with all legs 20: 60,000 −
                ' 4·200 = 59,200.
                AreaNetta = b_ * h_ - spiSxU_ ^ 2 / 2 - spiDxU_ ^ 2 / 2 - spiSxD_ ^ 2 / 2 - spiDxD_ ^ 2 / 2

                ytot = b_ * h_ * h_ / 2 - spiSxU_ ^ 2 / 2 * Cysi - spiDxU_ ^ 2 / 2 * Cysd - spiSxD_ ^ 2 / 2 * Cyii - spiDxD_ ^ 2 / 2 * Cyid
                ztot = b_ * h_ * b_ / 2 - spiSxU_ ^ 2 / 2 * Czsi - spiDxU_ ^ 2 / 2 * Czsd - spiSxD_ ^ 2 / 2 * Czii - spiDxD_ ^ 2 / 2 * Czid
                ' The vertical centroid goes into zg_ and the horizontal one into yg_. They must
                ' be set before the triangle terms, which read them through zg and yg. With equal
                ' legs the example lands at 150 and 100.
                zg_ = ytot / AreaNetta
                yg_ = ztot / AreaNetta

                ' Each triangle's own inertia, sp·sp³/36, plus its area times the squared distance
                ' to the net centroid is subtracted from the gross rectangle's inertia about its
                ' own centre.
                Is1Y = spiSxU_ * spiSxU_ ^ 3 / 36 + spiSxU_ * spiSxU_ / 2 * (Cysi - zg) ^ 2
                Is2Y = spiDxU_ * spiDxU_ ^ 3 / 36 + spiDxU_ * spiDxU_ / 2 * (Cysd - zg) ^ 2
                Is3Y = spiSxD_ * spiSxD_ ^ 3 / 36 + spiSxD_ * spiSxD_ / 2 * (Cyii - zg) ^ 2
                Is4Y = spiDxD_ * spiDxD_ ^ 3 / 36 + spiDxD_ * spiDxD_ / 2 * (Cyid - zg) ^ 2
                Is1Z = spiSxU_ * spiSxU_ ^ 3 / 36 + spiSxU_ * spiSxU_ / 2 * (Czsi - yg) ^ 2
                Is2Z = spiDxU_ * spiDxU_ ^ 3 / 36 + spiDxU_ * spiDxU_ / 2 * (Czsd - yg) ^ 2
                Is3Z = spiSxD_ * spiSxD_ ^ 3 / 36 + spiSxD_ * spiSxD_ / 2 * (Czii - yg) ^ 2
                Is4Z = spiDxD_ * spiDxD_ ^ 3 / 36 + spiDxD_ * spiDxD_ / 2 * (Czid - yg) ^ 2

                Area_ = AreaNetta
                Jz_ = h_ * b_ ^ 3 / 12 - Is1Z - Is2Z - Is3Z - Is4Z
                Jy_ = b_ * h_ ^ 3 / 12 - Is1Y - Is2Y - Is3Y - Is4Y
                Wz_ = Jz_ / Math.Max(yg_, b - yg_)
                Wy_ = Jy_ / Math.Max(zg_, h - zg_)
                Dim k_1 As Single
                ' The torsion coefficient uses the gross h/b and ignores the chamfers.
                Dim rapp As Single = h_ / b
                If rapp >= 0 And rapp <= 1 Then
                    k_1 = 0.141
                ElseIf rapp >= 1 And rapp <= 1.2 Then
                    k_1 = 0.166
                ElseIf rapp >= 1.2 And rapp <= 1.5 Then
                    k_1 = 0.196
                ElseIf rapp >= 1.5 And rapp <= 2 Then
                    k_1 = 0.229
                ElseIf rapp >= 2 And rapp <= 2.5 Then
                    k_1 = 0.249
                ElseIf rapp >= 2.5 And rapp <= 3 Then
                    k_1 = 0.263
                ElseIf rapp >= 3 And rapp <= 5 Then
                    k_1 = 0.291
                ElseIf rapp >= 5 And rapp <= 10 Then
                    k_1 = 0.312
                Else
                    k_1 = 0.333
                End If
                Jt_ = k_1 * h_ * b_ ^ 3
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5

            End If
        End If
    End Sub

    ''' <summary>
    ''' Every field starts at its default, zero or Nothing, until a routine fills it.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "pannelloXlam"

    ''' <summary>
    ''' Notched rectangle computed like calcola_3, except that the bottom band height is h minus the
    ''' larger notch depth, the top band takes the smaller depth, and no zero-width adjustment is
    ''' made.
    ''' </summary>
    Private Sub calcola_3_OLD(ByVal passa_base As Single, ByVal passa_alt As Single, ByVal b_s As Object, ByVal h_s As Object, ByVal b_d As Object, ByVal h_d As Object)
        Dim spost_lato, b_sin, b_des, h_inf, h_sup As Single
        Dim csx, cdx, ystar, xstar, a_sin, a_des, a_inf, a_sup As Single
        Dim i_cxsi, i_cxss As Single
        Dim d_z_si, d_z_ss, d_z_id, d_y_si, d_y_ss, d_y_id As Single

        If passa_base <= 0.0# Then
            b_ = passa_base
            h_ = passa_alt
            Dim w_base As Single
            w_base = StaticLib.Caratteristiche_sezioni.sinf
            yg_ = h_ / 2
            Area_ = w_base * h_
            Wz_ = h_ * w_base ^ 2 / 6
            Wy_ = w_base * h_ ^ 2 / 6
            Jz_ = h_ * w_base ^ 3 / 12
            Jy_ = w_base * h_ ^ 3 / 12
            Jt_ = 1 * h_ * w_base ^ 3
            ro_y_ = (Jy_ / Area_) ^ 0.5
            ro_z_ = (Jz_ / Area_) ^ 0.5
        Else
            If passa_alt <= 0.0# Then
                b_ = passa_base
                h_ = passa_alt
                Dim w_alt As Single
                w_alt = StaticLib.Caratteristiche_sezioni.sinf
                yg_ = w_alt / 2
                Area_ = b_ * w_alt
                Wz_ = w_alt * b ^ 2 / 6
                Wy_ = b_ * w_alt ^ 2 / 6
                Jz_ = w_alt * b_ ^ 3 / 12
                Jy_ = b_ * w_alt ^ 3 / 12
                Jt_ = 1 * w_alt * b_ ^ 3
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5
            Else
                b_ = passa_base
                h_ = passa_alt
                csx = CSng(b_s)
                spost_lato = b_ - b_s - b_d
                If spost_lato < 0 Then spost_lato = 0
                cdx = CSng(b_d)
                b_sin = spost_lato + cdx
                If b_sin < 0 Then b_sin = 0
                h_inf = h_ - Math.Max(h_s, h_d)
                h_sup = Math.Min(h_s, h_d)
                b_des = h_ - h_inf - h_sup
                a_sin = h_ - h_sup
                a_inf = b_ * h_inf
                a_des = b_sin * b_des
                a_sup = spost_lato * h_sup
                Area_ = a_inf + a_des + a_sup
                ystar = (b_ * h_inf * h_inf / 2 + b_sin * b_des * (b_des / 2 + h_inf) + spost_lato * h_sup * (h_sup / 2 + b_des + h_inf)) / Area_
                xstar = (h_inf * csx * csx / 2 + h_ * spost_lato * (spost_lato / 2 + csx) + a_sin * cdx * (cdx / 2 + spost_lato + csx)) / Area_
                i_cxsi = h_inf * csx ^ 3 / 12 + h_ * spost_lato ^ 3 / 12 + a_sin * cdx ^ 3 / 12
                d_z_si = Math.Abs(xstar - csx / 2)
                d_z_ss = Math.Abs(xstar - (csx + spost_lato / 2))
                d_z_id = Math.Abs(xstar - (csx + spost_lato + cdx / 2))
                Jz_ = i_cxsi + csx * h_inf * d_z_si ^ 2 + spost_lato * h_ * d_z_ss ^ 2 + cdx * a_sin * d_z_id ^ 2
                i_cxss = b_ * h_inf ^ 3 / 12 + b_sin * b_des ^ 3 / 12 + spost_lato * h_sup ^ 3 / 12
                d_y_si = Math.Abs(ystar - h_inf / 2)
                d_y_ss = Math.Abs(ystar - (h_inf + b_des / 2))
                d_y_id = Math.Abs(ystar - (h_inf + b_des + h_sup / 2))
                Jy_ = i_cxss + a_inf * d_y_si ^ 2 + a_des * d_y_ss ^ 2 + a_sup * d_y_id ^ 2

                Dim k_1 As Single
                Dim rapp As Single = h_ / b
                If rapp >= 0 And rapp <= 1 Then
                    k_1 = 0.141
                ElseIf rapp >= 1 And rapp <= 1.2 Then
                    k_1 = 0.166
                ElseIf rapp >= 1.2 And rapp <= 1.5 Then
                    k_1 = 0.196
                ElseIf rapp >= 1.5 And rapp <= 2 Then
                    k_1 = 0.229
                ElseIf rapp >= 2 And rapp <= 2.5 Then
                    k_1 = 0.249
                ElseIf rapp >= 2.5 And rapp <= 3 Then
                    k_1 = 0.263
                ElseIf rapp >= 3 And rapp <= 5 Then
                    k_1 = 0.291
                ElseIf rapp >= 5 And rapp <= 10 Then
                    k_1 = 0.312
                Else
                    k_1 = 0.333
                End If

                Jt_ = k_1 * h_ * b_ ^ 3
                Wz_ = Jz_ / Math.Max(xstar, b_ - xstar)
                Wy_ = Jy_ / Math.Max(ystar, h_inf + b_des + h_sup - ystar)
                ro_y_ = (Jy_ / Area_) ^ 0.5
                ro_z_ = (Jz_ / Area_) ^ 0.5

            End If
        End If
    End Sub

#End Region

#Region "ELEMENTI PLACCATI XLAM"

    ''' <summary>
    ''' Merges runs of adjacent layers with the same angle into one layer whose thickness is their
    ''' sum; equal angles that are not adjacent stay separate. Example: 30@0, 20@0, 20@90, 30@0
    ''' becomes 50@0, 20@90, 30@0. datiStrati is a structure, so the rebuilt array holds copies and
    ''' the += leaves the caller's array untouched. An empty input throws at stratiOriginali(0).
    ''' </summary>
    Public Function RicomponeStrati(ByVal stratiOriginali() As datiStrati) As Array
        Dim numStratiOriginali As Short = stratiOriginali.Length
        Dim stratiRicostruiti() As datiStrati
        ReDim stratiRicostruiti(0)
        Dim NumStratiricostruiti As Short = 0
        stratiRicostruiti(NumStratiricostruiti) = stratiOriginali(0)
        For nn As Short = 1 To numStratiOriginali - 1
            'controllo se angolo ripetuto, nel caso in cui siano adiacenti
            If stratiRicostruiti(NumStratiricostruiti).angolo <> stratiOriginali(nn).angolo Then
                NumStratiricostruiti = NumStratiricostruiti + 1
                ReDim Preserve stratiRicostruiti(NumStratiricostruiti)

                stratiRicostruiti(NumStratiricostruiti) = stratiOriginali(nn)
            Else
                'aggiungo spessore se angolo uguale
                stratiRicostruiti(NumStratiricostruiti).spessore += stratiOriginali(nn).spessore
            End If

        Next

        Return stratiRicostruiti
    End Function
    ''' <summary>
    ''' Value-type carrier passed from CaratteristicheStatichePannello to
    ''' caratteristicheDeformazionePannelloMetodoY. Per-layer arrays are indexed from 1 with slot 0
    ''' unused, while the Bluebit matrices are indexed from 0.
    ''' </summary>
    <Serializable()> Public Structure caratteristichePannelloXlam
        ''' <summary>
        ''' Counts every layer between the first and last carrying layer, of either angle.
        ''' </summary>
        Public numeroStratiEfficaci As Short

        ' spessore semplicemente efficace
        Public numeroStratiTrasversaliEfficaci As Short

        Public SpessoreTotaleEfficaci As Single

        'strati efficaci solo longitudinali
        Public numeroStratiEfficaciNetti As Short
        Public AreaTotEfficaceNetti As Single

        Public AreaTot, SpessoreTotale, bpannello, Lef As Single
        'strati tutti efficaci e disposti secondo NTC
        Public a() As Single
        Public nams As Short
        ''' <summary>
        ''' Levers and areas of the part on one side of the centroid, summed into Soy0net.
        ''' </summary>
        Public ams() As Single
        Public Areams() As Single

        Public b() As Single, h() As Single
        Public E() As Single
        Public Area() As Single, jy() As Single, z() As Single
        Public Zbaricentro As Single
        Public spessoreY As Single
        Public spessoreX As Single
        ''' <summary>
        ''' Transverse layers inside the carrying range, used as shear links in the deformation
        ''' step.
        ''' </summary>
        Public btrasv() As Single
        Public htrasv() As Single
        Public hstrati() As Single
        Public Estrati() As Single
        Public Jy0net As Double, Wy0net, Soy0net As Single, Jz0net As Double, Wz0net As Single, roz As Double
        ''' <summary>
        ''' valoriY holds the solved reduction factor for each carrying layer, row n − 1 for layer
        ''' n.
        ''' </summary>
        Public MatriceY As Bluebit.MatrixLibrary.Matrix, VettoreY As Bluebit.MatrixLibrary.Matrix, valoriY As Bluebit.MatrixLibrary.Matrix
        Public Jy0ef, roy0ef As Double, LamdaY, Lamdarely, kc As Single


    End Structure
    ''' <summary>
    ''' Net section of a layered panel for one carrying angle (0 or 90): layers at that angle carry,
    ''' and the others count for thickness and as shear links. Positions are measured from the start
    ''' of the first carrying layer, and bpannello is the width of every layer. Any other angle
    ''' shows a message box and the calculation continues.
    ''' </summary>
    Public Function CaratteristicheStatichePannello(ByVal strati() As datiStrati, ByVal angoloCorretto As Single, ByVal legno As Materiali.ParametriLegno_EN14080_EN14081, ByVal bpannello As Single) As caratteristichePannelloXlam
        Select Case angoloCorretto
            Case 0, 90
            Case Else
                System.Windows.Forms.MessageBox.Show("angolo strati errato")
        End Select


        Dim numeroS As Short
        ' find indici strati corretti
        numeroS = strati.Length
        Dim numS0, numSf As Short
        ' numS0 and numSf end as the 1-based positions of the first and last carrying layers.
        For nn As Short = 1 To numeroS
            If strati(nn - 1).angolo = angoloCorretto Then numS0 = nn : Exit For
        Next
        For nn As Short = numeroS To 1 Step -1
            If strati(nn - 1).angolo = angoloCorretto Then numSf = nn : Exit For
        Next
        Dim ind As indici
        ind.numIni = numS0
        ind.numFin = numSf
        Dim spessore0 As Single = 0
        Dim zG As Single = 0
        Dim caratteristichePannello As caratteristichePannelloXlam
        caratteristichePannello.bpannello = bpannello
        For nn As Short = ind.numIni To ind.numFin
            caratteristichePannello.numeroStratiEfficaci += 1
            ReDim Preserve caratteristichePannello.hstrati(caratteristichePannello.numeroStratiEfficaci)
            ReDim Preserve caratteristichePannello.Estrati(caratteristichePannello.numeroStratiEfficaci)


            'centro baricentrico strato
            spessore0 += strati(nn - 1).spessore / 2
            caratteristichePannello.hstrati(caratteristichePannello.numeroStratiEfficaci) = strati(nn - 1).spessore
            If strati(nn - 1).angolo = angoloCorretto Then
                'parametri strati efficaci nette
                caratteristichePannello.Estrati(caratteristichePannello.numeroStratiEfficaci) = legno.E0mean
                caratteristichePannello.numeroStratiEfficaciNetti += 1
                ReDim Preserve caratteristichePannello.b(caratteristichePannello.numeroStratiEfficaciNetti)
                ReDim Preserve caratteristichePannello.h(caratteristichePannello.numeroStratiEfficaciNetti)
                ReDim Preserve caratteristichePannello.E(caratteristichePannello.numeroStratiEfficaciNetti)
                ReDim Preserve caratteristichePannello.Area(caratteristichePannello.numeroStratiEfficaciNetti)
                ReDim Preserve caratteristichePannello.jy(caratteristichePannello.numeroStratiEfficaciNetti)
                ReDim Preserve caratteristichePannello.z(caratteristichePannello.numeroStratiEfficaciNetti)
                caratteristichePannello.b(caratteristichePannello.numeroStratiEfficaciNetti) = bpannello
                caratteristichePannello.h(caratteristichePannello.numeroStratiEfficaciNetti) = strati(nn - 1).spessore
                caratteristichePannello.E(caratteristichePannello.numeroStratiEfficaciNetti) = legno.E0mean
                caratteristichePannello.Area(caratteristichePannello.numeroStratiEfficaciNetti) = caratteristichePannello.b(caratteristichePannello.numeroStratiEfficaciNetti) * caratteristichePannello.h(caratteristichePannello.numeroStratiEfficaciNetti)
                caratteristichePannello.jy(caratteristichePannello.numeroStratiEfficaciNetti) = caratteristichePannello.b(caratteristichePannello.numeroStratiEfficaciNetti) * caratteristichePannello.h(caratteristichePannello.numeroStratiEfficaciNetti) ^ 3 / 12

                caratteristichePannello.z(caratteristichePannello.numeroStratiEfficaciNetti) = spessore0
                caratteristichePannello.AreaTotEfficaceNetti += caratteristichePannello.Area(caratteristichePannello.numeroStratiEfficaciNetti)
                ' zG accumulates area × centre for carrying layers only.
                zG += caratteristichePannello.Area(caratteristichePannello.numeroStratiEfficaciNetti) * caratteristichePannello.z(caratteristichePannello.numeroStratiEfficaciNetti)




            Else
                caratteristichePannello.Estrati(caratteristichePannello.numeroStratiEfficaci) = legno.E90mean
                'sezione strati trasversali
                caratteristichePannello.numeroStratiTrasversaliEfficaci += 1
                ReDim Preserve caratteristichePannello.btrasv(caratteristichePannello.numeroStratiTrasversaliEfficaci)
                ReDim Preserve caratteristichePannello.htrasv(caratteristichePannello.numeroStratiTrasversaliEfficaci)

                caratteristichePannello.btrasv(caratteristichePannello.numeroStratiTrasversaliEfficaci) = bpannello
                caratteristichePannello.htrasv(caratteristichePannello.numeroStratiTrasversaliEfficaci) = strati(nn - 1).spessore

            End If
            spessore0 += strati(nn - 1).spessore / 2
            caratteristichePannello.SpessoreTotaleEfficaci += caratteristichePannello.hstrati(caratteristichePannello.numeroStratiEfficaci)
        Next

        ' baricentro zg
        caratteristichePannello.Zbaricentro = zG / caratteristichePannello.AreaTotEfficaceNetti

        ' Gross totals over every layer, including any outside the carrying range; spessoreX sums
        ' the carrying thicknesses and spessoreY the rest.
        For nn As Short = 1 To numeroS
            caratteristichePannello.SpessoreTotale += strati(nn - 1).spessore
            caratteristichePannello.AreaTot += bpannello * strati(nn - 1).spessore
            If strati(nn - 1).angolo = angoloCorretto Then
                caratteristichePannello.spessoreX += strati(nn - 1).spessore
            Else
                caratteristichePannello.spessoreY += strati(nn - 1).spessore
            End If


        Next


        ReDim caratteristichePannello.a(caratteristichePannello.numeroStratiEfficaciNetti)
        Dim w_a As Single
        Dim nams As Short = 0
        ' Layers with positive a enter the one-side static moment whole; a layer whose centre is
        ' exactly on the centroid enters with half its area at lever h/4. Example 30@0, 20@90,
        ' 30@0, 20@90, 30@0 with b = 1000: a = 50, 0, −50, so Soy0net = 30,000·50 + 15,000·7.5 =
        ' 1,612,500.
        For nn As Short = 1 To caratteristichePannello.numeroStratiEfficaciNetti
            caratteristichePannello.a(nn) = caratteristichePannello.Zbaricentro - caratteristichePannello.z(nn)
            w_a = caratteristichePannello.Zbaricentro - caratteristichePannello.z(nn)
            'caratteristiche corrette sezione ridotta
            Select Case w_a
                Case Is > 0
                    nams += 1
                    ReDim Preserve caratteristichePannello.ams(nams)
                    caratteristichePannello.ams(nams) = w_a
                    ReDim Preserve caratteristichePannello.Areams(nams)
                    caratteristichePannello.Areams(nams) = caratteristichePannello.Area(nn)

                Case Is = 0
                    nams += 1
                    ReDim Preserve caratteristichePannello.ams(nams)
                    caratteristichePannello.ams(nams) = caratteristichePannello.h(nn) / 4
                    ReDim Preserve caratteristichePannello.Areams(nams)
                    caratteristichePannello.Areams(nams) = caratteristichePannello.Area(nn) / 2

            End Select
        Next

        ' Net inertia is own plus Steiner terms of the carrying layers. In the 40/30/40 example it
        ' is 2·5,333,333 + 2·40,000·35² ≈ 108,666,667, and Wy0net divides it by Utility.varie.max_
        ' of 55 and 110 − 55.
        For nn As Short = 1 To caratteristichePannello.numeroStratiEfficaciNetti
            caratteristichePannello.Jy0net += caratteristichePannello.jy(nn) + caratteristichePannello.Area(nn) * caratteristichePannello.a(nn) ^ 2
        Next
        caratteristichePannello.Wy0net = caratteristichePannello.Jy0net / Utility.varie.max_(caratteristichePannello.Zbaricentro, caratteristichePannello.SpessoreTotaleEfficaci - caratteristichePannello.Zbaricentro)
        For nn As Short = 1 To nams
            caratteristichePannello.Soy0net += caratteristichePannello.Areams(nn) * Math.Abs(caratteristichePannello.ams(nn))
        Next
        ' In-plane values treat all carrying thickness as one strip of width bpannello; roz uses
        ' the net carrying area.
        caratteristichePannello.Jz0net = caratteristichePannello.spessoreX * bpannello ^ 3 / 12
        caratteristichePannello.Wz0net = caratteristichePannello.spessoreX * bpannello ^ 2 / 6
        caratteristichePannello.roz = (caratteristichePannello.Jz0net / caratteristichePannello.AreaTotEfficaceNetti) ^ 0.5
        Return caratteristichePannello
    End Function
    ''' <summary>
    ''' Reduces each carrying layer's Steiner term by a factor found from a tridiagonal linear
    ''' system. The system balances the shear stiffness of the transverse layers against a
    ''' π²·E·A/Lef² term for each carrying layer. Transverse layer n is taken as the link between
    ''' carrying layers n and n + 1. The returned copy carries valoriY, Jy0ef, roy0ef, LamdaY,
    ''' Lamdarely and kc.
    ''' </summary>
    Public Function caratteristicheDeformazionePannelloMetodoY(ByVal pannello As caratteristichePannelloXlam, ByVal legno As Materiali.ParametriLegno_EN14080_EN14081) As caratteristichePannelloXlam
        Dim x As Short
        Dim y As Short
        Dim Coreff(pannello.numeroStratiEfficaciNetti, pannello.numeroStratiEfficaciNetti) As Single
        ' matrice is sized one larger so that matrice(n, n + 1) stays in range for the last
        ' transverse layer.
        Dim matrice(pannello.numeroStratiEfficaciNetti + 1, pannello.numeroStratiEfficaciNetti + 1) As Single

        Dim betay(pannello.numeroStratiEfficaciNetti) As Single
        Dim tersoMembro(pannello.numeroStratiEfficaciNetti) As Single

        For x = 1 To pannello.numeroStratiEfficaciNetti
            For y = 1 To pannello.numeroStratiEfficaciNetti
                matrice(x, y) = 0

            Next
        Next

        'determino Gamma solo per gli strati trasversali
        For n As Short = 1 To pannello.numeroStratiTrasversaliEfficaci
            ' Shear stiffness of each transverse link: width × Grmean / thickness.
            matrice(n, n + 1) = pannello.btrasv(n) * legno.Grmean / pannello.htrasv(n)

        Next

        For n As Short = 1 To pannello.numeroStratiEfficaciNetti

            ' betay uses Lef, so Lef must be set on the structure before this call.
            betay(n) = Math.PI ^ 2 * pannello.E(n) * pannello.b(n) * pannello.h(n) / pannello.Lef ^ 2

        Next


        For x = 1 To pannello.numeroStratiEfficaciNetti
            For y = 1 To pannello.numeroStratiEfficaciNetti
                Coreff(x, y) = 0
            Next
        Next

        ' Row y of the system: the first and last rows have one neighbour and inner rows have two.
        ' Select Case takes the first matching Case, so with one carrying layer the first-row form
        ' is used.
        For y = 1 To pannello.numeroStratiEfficaciNetti
            Select Case y
                Case 1
                    Coreff(y, y) = (matrice(y, y + 1) + betay(y)) * pannello.a(y)
                    Coreff(y, y + 1) = -matrice(y, y + 1) * pannello.a(y + 1)
                Case pannello.numeroStratiEfficaciNetti
                    Coreff(y, y - 1) = -matrice(y - 1, y) * pannello.a(y - 1)
                    Coreff(y, y) = (matrice(y - 1, y) + betay(y)) * pannello.a(y)
                Case Else

                    Coreff(y, y - 1) = -matrice(y - 1, y) * pannello.a(y - 1)
                    Coreff(y, y) = (matrice(y - 1, y) + matrice(y, y + 1) + betay(y)) * pannello.a(y)
                    Coreff(y, y + 1) = -matrice(y, y + 1) * pannello.a(y + 1)
                    ' A carrying layer with lever 0 gives a zero diagonal and a singular system;
                    ' setting the diagonal to 1 keeps the system solvable.
                    If Coreff(y, y) = 0 Then Coreff(y, y) = 1
            End Select
        Next


        'termine noto
        For n As Short = 1 To pannello.numeroStratiEfficaciNetti

            ' Right-hand side: each link's stiffness times the difference of the neighbouring
            ' lever arms, with the same first, last and inner row forms as the coefficients.
            Select Case n
                Case 1
                    tersoMembro(n) = -matrice(n, n + 1) * (pannello.a(n + 1) - (pannello.a(n)))

                Case pannello.numeroStratiEfficaciNetti
                    tersoMembro(n) = matrice(n - 1, n) * (pannello.a(n) - (pannello.a(n - 1)))

                Case Else
                    tersoMembro(n) = -matrice(n, n + 1) * (pannello.a(n + 1) - pannello.a(n)) +
                                   matrice(n - 1, n) *
                                   (pannello.a(n) - (pannello.a(n - 1)))
            End Select

        Next


        'definizione vettore termine noto e coefficienti risolutori
        pannello.MatriceY = New Bluebit.MatrixLibrary.Matrix(pannello.numeroStratiEfficaciNetti, pannello.numeroStratiEfficaciNetti)

        pannello.VettoreY = New Bluebit.MatrixLibrary.Matrix(pannello.numeroStratiEfficaciNetti, 1)

        For x = 0 To pannello.numeroStratiEfficaciNetti - 1
            For y = 0 To pannello.numeroStratiEfficaciNetti - 1
                pannello.MatriceY(x, y) = Coreff(x + 1, y + 1)

            Next

        Next
        For x = 0 To pannello.numeroStratiEfficaciNetti - 1
            pannello.VettoreY(x, 0) = tersoMembro(x + 1)

        Next


        pannello.valoriY = pannello.MatriceY.Solve(pannello.VettoreY)

        ' Effective inertia is own inertias plus factor-scaled Steiner terms; factors of 1
        ' reproduce Jy0net.
        For n As Short = 1 To pannello.numeroStratiEfficaciNetti
            pannello.Jy0ef += pannello.jy(n) + pannello.valoriY(n - 1, 0) * pannello.Area(n) * pannello.a(n) ^
                              2
        Next
        pannello.roy0ef = (pannello.Jy0ef / pannello.AreaTotEfficaceNetti) ^ 0.5
        ' Slenderness over Lef, then relative slenderness with fc0k over E005 and π written as
        ' 3.1415, then the same kc formula as CalcolaSezioneXlam_metodoA, where 0.3 gives kc = 1.
        pannello.LamdaY = pannello.Lef / pannello.roy0ef
        pannello.Lamdarely = pannello.LamdaY / 3.1415 * (legno.fc0k / legno.E005) ^ 0.5

        Dim Zi As Single
        Zi = 0.5 * (1 + 0.1 * (pannello.Lamdarely - 0.3) + pannello.Lamdarely ^ 2)
        pannello.kc = 1 / (Zi + (Zi ^ 2 - pannello.Lamdarely ^ 2) ^ 0.5)


        Return pannello

    End Function
    ''' <summary>
    ''' One layer: thickness and angle. Angles are compared exactly, with 0 or 90 and with each
    ''' other.
    ''' </summary>
    <Serializable()> Public Structure datiStrati
        Public spessore As Single
        Public angolo As Single
    End Structure
    <Serializable()> Public Structure datipannello
        Public numeroStrati As Short
        Public strati As datiStrati
    End Structure
    ''' <summary>
    ''' 1-based positions of the first and last carrying layer.
    ''' </summary>
    Public Structure indici
        Public numIni As Short
        Public numFin As Short
    End Structure
#End Region

#Region "Enumerazioni e strutture"
    ''' <summary>
    ''' Values handled by calcola_sezione; XlamVerticale and XlamOrizzontale have no Case there.
    ''' </summary>
    <Serializable()> Public Enum sezioni
        rettangolare = 0
        doppia = 1
        rettangolare_con_selle = 2
        mistaCALL = 3
        circolare = 4
        uso_fiume = 5
        XlamVerticale = 6
        XlamOrizzontale = 7
    End Enum
    ''' <summary>
    ''' pilastro has no branch in CalcolaSezioneXlam_metodoA and reaches Stop there.
    ''' </summary>
    <Serializable()> Public Enum tipoPannello
        trave = 0
        solaio = 1
        pilastro = 2
    End Enum
    ''' <summary>
    ''' Chooses the slip-modulus formula in calcola_4.
    ''' </summary>
    <Serializable()> Public Enum tipo_connettoreSolaio
        Spinotti = 0
        barraConResina = 1
        vitiLegno = 2
        ChiodoConPreforo = 3
        ChiodoSenzaPreforo = 4
    End Enum
    ''' <summary>
    ''' Starts at 1, so the default 0 matches none of calcola_2's Cases and leaves DeltaN and mu at
    ''' zero.
    ''' </summary>
    <Serializable()> Public Enum tipo_serraggio
        Spinotti_Bulloni = 1
        Chiodi = 2
        Viti = 3
        Colla = 4
    End Enum

#End Region

#Region "variabili private"

    ''' <summary>
    ''' Replacement dimension (1e-10) used by the fallback branches for a non-positive base, height
    ''' or diameter, so areas and inertias stay nonzero.
    ''' </summary>
    Private Const sinf As Single = 0.0000000001

#End Region

End Class
