Imports Ixvalio.Utilità
Imports Ixvalio.Dichiarazioni
Imports Ixvalio.Dichiarazioni_Zenrotec
Imports Ixvalio.ModCalc
Imports Ixvalio.A7_Joint_GiuntoAginocchio
Imports Ixvalio.Controlli
Imports Ixvalio.HBS_e_viti
Imports Ixvalio.Processi_calcolo

''' <summary>
''' This module checks dovetail and tenon joints between a main beam and a secondary beam. Lengths
''' are in mm, forces in N and angles in radians.
''' </summary>
Module A8_Joint_LegnoLegno

#Region "coda rondine"

    ''' <summary>
    ''' Picks the joint type. Both controllaCODARONDINE and calcolaCODARONDINE read the module field
    ''' calcoloLegnoLegno, not this enum stored in the archive, to decide which geometry and which
    ''' resistance formulas apply.
    ''' </summary>
    Public Enum tipoCalcoloLegnoLegno
        codaDiRondine
        Tenone
    End Enum
    ''' <summary>
    ''' Picks the tenon shape. controllaCODARONDINE sets it from the two tenon option buttons, and
    ''' only when the joint type is Tenone; for a dovetail it keeps its default.
    ''' </summary>
    Public Enum tipoGeometriaTenone
        curvo
        retto
    End Enum
    ''' <summary>
    ''' Carries one joint through both steps. controllaCODARONDINE fills the inputs and the derived
    ''' geometry, the struct is copied into ArchivioCodaRondine, and calcolaCODARONDINE adds the
    ''' check ratios and tef to that archived copy.
    ''' </summary>
    <Serializable>
    Public Structure dati_codaRondine
        Dim id As String

        ''' <summary>
        ''' Shear force in N. The input box is read in kN, made positive and multiplied by 1000, so
        ''' "12" and "-12" both become 12000; output rows scale it back by 0.001 for kN or 0.1 for
        ''' daN.
        ''' </summary>
        Dim Taglio As Single

        ''' <summary>
        ''' Main beam width in mm; in the calculation it only caps the effective width tef for the
        ''' splitting check.
        ''' </summary>
        Dim Bprincipale As Single
        ''' <summary>
        ''' Main beam height in mm; it sets the residual heights under the pocket, the factor kh and
        ''' the splitting resistance.
        ''' </summary>
        Dim Hprincipale As Single

        ''' <summary>
        ''' Secondary beam width in mm; the check fails when it is smaller than the head's maximum
        ''' width bmaxTesta.
        ''' </summary>
        Dim Bsecondaria As Single
        ''' <summary>
        ''' Secondary beam height in mm; the tail height is this minus z, and it enters the notch
        ''' factor kv.
        ''' </summary>
        Dim Hsecondaria As Single

        ''' <summary>
        ''' Secondary beam slope in radians, always positive because the input is taken as an
        ''' absolute value; it tilts the load-to-grain angle in the secondary bearing check.
        ''' </summary>
        Dim pendSec As Single
        ''' <summary>
        ''' Main beam timber. Only indice_Classe is set from the form; CL, the strengths and
        ''' testo_id are then read from this object.
        ''' </summary>
        Dim legno_principale As ParametriLegno_EN14080_EN14081

        ''' <summary>
        ''' Secondary beam timber; its kn, fvk, fc0k and fc90k feed the shear and bearing checks of
        ''' the tail.
        ''' </summary>
        Dim legno_secondaria As ParametriLegno_EN14080_EN14081

        Dim controllato As Boolean

        ''' <summary>
        ''' Bottom width b' of the tail at the beam interface, in mm; for a dovetail it fixes the
        ''' arc radius, for a tenon it is the tenon width.
        ''' </summary>
        Dim baseInferioreCoda As Single

        ''' <summary>
        ''' Dovetail flank angle β from vertical, in radians; a tenon forces it to 0, which turns
        ''' the dovetail formulas into the tenon ones.
        ''' </summary>
        Dim angoloCoda As Single
        ''' <summary>
        ''' Vertical shift z in mm; the tail height is Hsecondaria − z, and z may not be smaller
        ''' than the taper offset.
        ''' </summary>
        Dim spostamentoZ As Single
        ''' <summary>
        ''' Tail thickness s in mm; it sets the taper offset, the bearing width s + min(s, 30) and
        ''' the thickness-to-height limit.
        ''' </summary>
        Dim spessoreCoda As Single
        ''' <summary>
        ''' Taper angle α in radians; offset = s·tan α widens every head dimension compared with the
        ''' interface one.
        ''' </summary>
        Dim conicitaCoda As Single

        ''' <summary>
        ''' Chooses whether only the curved bottom carries bearing pressure (soloCurva) or the
        ''' straight flanks do too (tutto); tutto adds flank terms and the extra height lr.
        ''' </summary>
        Dim distribuzionePressioni As pressioniCoda
        ''' <summary>
        ''' One or two secondary beams hang on the main beam; this caps tef at 50 or 100 mm and
        ''' doubles the hanging load for two sides.
        ''' </summary>
        Dim latiScollamento As latiCoda

        ''' <summary>
        ''' This is the effective width for the splitting check. It is set by calcolaCODARONDINE,
        ''' not by the input check.
        ''' </summary>
        Dim tef As Single
        'controllati-----------------------------------
        Dim tipoCalcolo As tipoCalcoloLegnoLegno
        ''' <summary>
        ''' Set only in the tenon branch of controllaCODARONDINE, and read by calcolaCODARONDINE to
        ''' pick the curved or straight formulas.
        ''' </summary>
        Dim tipoTenone As tipoGeometriaTenone
        '----------------------------------------------

        Dim generali As DatiGenerali

        ''' <summary>
        ''' Both connection factors are copied from the call made with the main beam class.
        ''' </summary>
        Dim yMacciaioColl As Single
        Dim yMlegnoColl As Single
        ''' <summary>
        ''' Material γM and kmod are kept for each beam, because every design strength below is the
        ''' characteristic value × kmod / γM of the beam it belongs to.
        ''' </summary>
        Dim yMlegnoMatPrinc As Single
        Dim yMlegnoMatSec As Single
        Dim kmodPrinc As Single
        Dim kmodSec As Single


        '--output
        'su testa
        Dim offset As Single

        ''' <summary>
        ''' Every "Testa" value is the interface value enlarged by the taper: heights and radius by
        ''' offset, widths by 2·offset/cos β.
        ''' </summary>
        Dim baseInferioreCodaTesta As Single

        ''' <summary>
        ''' Tail height h = Hsecondaria − z at the interface. It must be at least half of
        ''' Hsecondaria and at least 1.25 times the thickness.
        ''' </summary>
        Dim altezzaCoda As Single
        Dim altezzaCodaTesta As Single

        ''' <summary>
        ''' Arc radius R of the dovetail bottom; it is b'/2 for a curved tenon and 0 for a straight
        ''' one.
        ''' </summary>
        Dim raggio As Single
        Dim raggioTesta As Single

        ''' <summary>
        ''' h2 is the depth of the curved part below the flank tangent points, and h1 = h − h2 is
        ''' the straight part above it.
        ''' </summary>
        Dim h2 As Single
        Dim h2Testa As Single

        Dim h1 As Single
        Dim h1Testa As Single

        ''' <summary>
        ''' Width at the top of the straight flanks, b' + 2·h1·tan β; it equals b' when β is 0.
        ''' </summary>
        Dim bmax As Single
        Dim bmaxTesta As Single

        ''' <summary>
        ''' Arc segment area, flank trapezoid area and their sum. The sum AreaTaglio is the shear
        ''' area reduced by kcr in the tail shear check.
        ''' </summary>
        Dim AreaCircolare As Single
        Dim AreaInclinata As Single
        Dim AreaTaglio As Single
        '----------------------------------------------
        '----------------------------------------------

        Dim verificapressioneSecondaria As verifiche
        ''' <summary>
        ''' Each verifiche field gets valore = action / resistance in calcolaCODARONDINE; a value
        ''' below 1 is reported as passing.
        ''' </summary>
        Dim verificapressionePrincipale As verifiche
        Dim verificascorrimento As verifiche

        Dim verificaTau As verifiche

    End Structure


    ''' <summary>
    ''' This holds the last checked joint. controllaCODARONDINE writes it and calcolaCODARONDINE
    ''' reads it and adds the check results to it.
    ''' </summary>
    Public ArchivioCodaRondine As dati_codaRondine
    ''' <summary>
    ''' Counts passes of AzioniControlloEcalcoloCODARONDINE since the last "Sel" text; only the
    ''' first pass asks for the instructions view.
    ''' </summary>
    Public contaPassaggiCODA As Short
    ''' <summary>
    ''' View requested for the summary. The pass counter sets it on every pass, and a successful
    ''' calculation then sets it to view3D.
    ''' </summary>
    Public WshowTypeCODA As tipoWshow

    ''' <summary>
    ''' Holds first-display flags for the straight and knee instructions and a 3D object typed as
    ''' Object; WshowCODA is its only instance here.
    ''' </summary>
    Public Structure primaVisualizzazioneCODA
        Dim istruzioniWSretto As Boolean
        Dim istruzioniWSginocchio As Boolean
        Dim _3DWS As Object
    End Structure
    Public WshowCODA As primaVisualizzazioneCODA
    ''' <summary>
    ''' soloCurva counts only the curved contact; tutto also counts both straight flanks.
    ''' </summary>
    Public Enum pressioniCoda
        soloCurva
        tutto
    End Enum

    ''' <summary>
    ''' Both controllaCODARONDINE and calcolaCODARONDINE branch on this value. The geometry archived
    ''' by the first matches the resistance formulas of the second only if the value does not change
    ''' between the two calls.
    ''' </summary>
    Public calcoloLegnoLegno As tipoCalcoloLegnoLegno
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub AzioniControlloEcalcoloCODARONDINE(scheda As FormJoint, testo As String)

        ' OK is the input check result and OKcalcolo the calculation result; both start False, so
        ' a path that skips a step reads as failed.
        Dim OK As Boolean = False
        Dim OKcalcolo As Boolean = False

        ' An empty text is ignored before any check or calculation runs.
        If testo = "" Then Exit Sub

        '################################################################################################################################
        If attivaControlloPerCambioTesto Then

            ' controllaCODARONDINE sets attivaControlloPerCambioTesto to False while it runs, so
            ' any call to this sub made meanwhile finds the flag False and does nothing.
            OK = controllaCODARONDINE(scheda, testo)

            ' "Sel" restarts the count, so that the instructions view is shown again.
            If testo = "Sel" Then contaPassaggiCODA = 0

            ' The count runs on every pass, whether the check succeeds or not, so a failed check
            ' still uses up the single instructions pass.
            contaPassaggiCODA += 1
            ' The counter is incremented before this test, so only the first pass after a "Sel"
            ' reset (value 1) shows instructions. Later passes take no view action.
            Select Case contaPassaggiCODA
                Case < 2
                    WshowTypeCODA = tipoWshow.istruzioni
                Case Else
                    WshowTypeCODA = tipoWshow.nessunaAzione
            End Select


            ' A failed check leaves the archive partly filled; the calculation is skipped, so that
            ' data is never used for results.
            If OK Then
                ' calcolaCODARONDINE reads ArchivioCodaRondine, which controllaCODARONDINE has
                ' just filled. The check must run first and must succeed before the calculation
                ' starts.
                OKcalcolo = calcolaCODARONDINE(scheda, testo)

                If OKcalcolo Then


                    ' After a successful calculation the summary uses the results view, and the
                    ' next view is the 3D one.
                    AzioniAllerteERisultatiSintesi(scheda, 2, tipoWshow.risultati)
                    ' This value stays until the next pass, where the counter Select replaces it
                    ' before the summary call.
                    WshowTypeCODA = tipoWshow.view3D
                Else
                    ' A failed calculation uses summary code 1 with whatever view the counter
                    ' chose, as a failed check does below.
                    AzioniAllerteERisultatiSintesi(scheda, 1, WshowTypeCODA)

                End If
            Else
                AzioniAllerteERisultatiSintesi(scheda, 1, WshowTypeCODA)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Reads the form, checks every input, derives the tail geometry at the interface and at the
    ''' head, shows the head sizes, and archives the result. It returns False if any rule fails or
    ''' any exception occurs. Rule failures only clear check, so all messages from one pass are
    ''' listed together.
    ''' </summary>
    Public Function controllaCODARONDINE(scheda As FormJoint, testo As String) As Boolean

        attivaControlloPerCambioTesto = False

        '=====================================================================================================
        Dim check As Boolean = True
        ' The alert list is emptied at the start so that messages from an earlier pass do not
        ' stay.
        scheda.lbx_allerta.Items.Clear()


        '=====================================================================================================
        Dim coef As coeffNorma
        Dim cod As dati_codaRondine
        ' A fresh struct means every field starts at 0 or Nothing, so nothing from the previous
        ' archive carries over into branches that set no value.
        cod = New dati_codaRondine

        Try
            cod.controllato = scheda.ckb_Connessioni_controllato.Checked

            '------------------legno principale
            cod.legno_principale = New ParametriLegno_EN14080_EN14081
            ' Tag is read as a list parallel to the combo items. Picking nothing gives index −1,
            ' the read fails, and the exception is caught below.
            cod.legno_principale.indice_Classe = scheda.cmb_CR_legnoPrinc.Tag(scheda.cmb_CR_legnoPrinc.SelectedIndex)


            '------------------legno secondario
            cod.legno_secondaria = New ParametriLegno_EN14080_EN14081
            ' Same parallel-list read as for the main beam; an empty selection also fails here and
            ' is caught below.
            cod.legno_secondaria.indice_Classe = scheda.cmb_CR_legnoSec.Tag(scheda.cmb_CR_legnoSec.SelectedIndex)

            '------------------durata del carico 
            cod.generali.classeCarico = scheda.cmb_clsCarico7.SelectedIndex
            '------------------classe di servizio
            cod.generali.classeServizio = scheda.cmb_classeServ7.SelectedIndex

            '--------coeff
            coef = HBS_e_viti.definisce_yM_Kmod(scheda.cmb_classeServ7.SelectedIndex, scheda.cmb_clsCarico7.SelectedIndex, cod.legno_principale.CL, ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
            ' The first coefficient call uses the main beam class, so the connection factors
            ' follow the main beam timber.
            cod.yMacciaioColl = coef.yM2acciaio
            cod.yMlegnoColl = coef.yMlegnoColl

            cod.yMlegnoMatPrinc = coef.yMlegnoMat
            cod.kmodPrinc = coef.kmodLegno

            ' Only the material γM and kmod are kept from this call for the secondary timber.
            coef = HBS_e_viti.definisce_yM_Kmod(scheda.cmb_classeServ7.SelectedIndex, scheda.cmb_clsCarico7.SelectedIndex, cod.legno_secondaria.CL, ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
            cod.yMlegnoMatSec = coef.yMlegnoMat
            cod.kmodSec = coef.kmodLegno

            '----------------taglio
            cod.Taglio = Math.Abs(TxtToSng(scheda.txt_CR_Taglio.Text)) * 1000
            ' The absolute value means a negative shear is accepted as positive; only 0 fails the
            ' greater-than-zero rule.
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, cod.Taglio, "Taglio") Then check = False
            '--------------
            cod.Bprincipale = TxtToSng(scheda.txt_CR_bp.Text)
            ' The four beam dimensions must each be greater than zero; a failure adds a message
            ' and clears check, but the remaining inputs are still read.
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, cod.Bprincipale, "base trave principale", "mm") Then check = False
            '----------------
            cod.Hprincipale = TxtToSng(scheda.txt_CR_hp.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, cod.Hprincipale, "altezza trave principale", "mm") Then check = False
            '----------------
            cod.Bsecondaria = TxtToSng(scheda.txt_CR_bs.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, cod.Bsecondaria, "base trave secondaria", "mm") Then check = False
            '----------------
            cod.Hsecondaria = TxtToSng(scheda.txt_CR_hs.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, cod.Hsecondaria, "altezza trave secondaria", "mm") Then check = False

            '----------------
            cod.pendSec = Math.Abs(TxtToSng(scheda.txt_CR_pend.Text) * DEG_rad)

            '----------------
            cod.baseInferioreCoda = TxtToSng(scheda.txt_CR_bc1.Text)
            ' b' must be positive: it divides no value here, but it sets R, whose square makes
            ' AreaCircolare.
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, cod.baseInferioreCoda, "base inferiore coda di rondine", "mm") Then check = False


            Select Case calcoloLegnoLegno
                Case tipoCalcoloLegnoLegno.codaDiRondine
                    '--------------
                    cod.angoloCoda = TxtToSng(scheda.txt_CR_beta.Text) * DEG_rad
                    ' The angle is converted back to degrees for the check and passed with the
                    ' bound 3, so the message and the limit read in degrees.
                    If Not controlla_input_continuo(scheda, controllo.maggioreDi, cod.angoloCoda * rad_DEG, "angolo coda di rondine", "°", 3) Then check = False
                    '--------------
                    cod.conicitaCoda = TxtToSng(scheda.txt_CR_alfa.Text) * DEG_rad
                    ' The taper may be 0, which gives offset 0 and head values equal to the
                    ' interface ones; the value checked is in radians.
                    If Not controlla_input_continuo(scheda, controllo.maggiorUgualeZero, cod.conicitaCoda, "angolo conicità coda di rondine", "mm") Then check = False
                ' A tenon has no dovetail angle and no taper, so offset becomes 0 below and every
                ' head value equals its interface value.
                Case tipoCalcoloLegnoLegno.Tenone
                    ' Both angles are forced to 0 whatever the dovetail boxes contain, so leftover
                    ' dovetail inputs cannot affect a tenon.
                    cod.angoloCoda = 0
                    cod.conicitaCoda = 0
            End Select


            '--------------
            cod.spostamentoZ = TxtToSng(scheda.txt_CR_z.Text)
            ' z may be 0, which makes the tail as tall as the secondary beam; the z ≥ offset rule
            ' below is checked separately.
            If Not controlla_input_continuo(scheda, controllo.maggiorUgualeZero, cod.spostamentoZ, "spostamento Z", "mm") Then check = False

            cod.spessoreCoda = TxtToSng(scheda.txt_CR_sp.Text)
            ' s must be positive, since it sets the bearing width and the thickness-to-height
            ' ratio rs.
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, cod.spessoreCoda, "spessore coda di rondine", "mm") Then check = False

            '----------------
            cod.offset = cod.spessoreCoda * Math.Tan(cod.conicitaCoda)

            '----------------
            cod.baseInferioreCodaTesta = cod.baseInferioreCoda + 2 * cod.offset / Math.Cos(cod.angoloCoda)


            ' The head height is hs − z + offset. It stays within hs only if z ≥ offset, which is
            ' why z is checked against offset here.
            If cod.spostamentoZ < cod.offset Then
                ' The message gives the minimum as offset + 1 rounded to a whole mm; for example,
                ' offset 5.24 shows "6".
                controlla_input_continuo(scheda, controllo.sempreFalse, cod.offset, "lo spostamento z deve essere almeno pari alla conicità ( min=" & Format(cod.offset + 1, "0") & ")", "mm")
                check = False
            End If
            '----------------
            cod.altezzaCoda = cod.Hsecondaria - cod.spostamentoZ
            ' For example, Hs = 200, z = 40, s = 40 and α = 5° give offset ≈ 3.5, h = 160 and head
            ' height ≈ 163.5.
            cod.altezzaCodaTesta = cod.altezzaCoda + cod.offset

            '----------------
            Select Case calcoloLegnoLegno
                ' Dovetail geometry: a circular bottom tangent to two straight flanks leaning β
                ' outwards.
                Case tipoCalcoloLegnoLegno.codaDiRondine
                    ' The arc is tangent to the flanks, which lean β from vertical, so its chord
                    ' at the tangent points is b' = 2R·cos β. For example, b' = 60 and β = 15°
                    ' give R ≈ 31.06.
                    cod.raggio = cod.baseInferioreCoda / 2 / Math.Cos(cod.angoloCoda)
                    ' The head radius grows by the full offset, the same amount as the head
                    ' height.
                    cod.raggioTesta = cod.raggio + cod.offset

                    '----------------
                    cod.h2 = cod.raggio - cod.baseInferioreCoda / 2 * Math.Tan(cod.angoloCoda)
                    ' h2 = R − (b'/2)·tan β equals R(1 − sin β). With R = 31.06 and β = 15° it is
                    ' about 23.0; the head adds offset to it.
                    cod.h2Testa = cod.h2 + cod.offset

                    '------------------------------
                    cod.h1 = cod.altezzaCoda - cod.h2
                    ' With h = 160 and h2 = 23.0 the straight part is h1 ≈ 137.0.
                    cod.h1Testa = cod.altezzaCodaTesta - cod.h2Testa


                    '----------------
                    cod.bmax = cod.baseInferioreCoda + 2 * cod.h1 * Math.Tan(cod.angoloCoda)
                    ' Continuing the example, bmax = 60 + 2·137·tan 15° ≈ 133.4; the head adds
                    ' 2·offset/cos β on top.
                    cod.bmaxTesta = cod.bmax + 2 * cod.offset / Math.Cos(cod.angoloCoda)

                    ' The widest part of the head must fit inside the secondary beam; the
                    ' interface width alone is not enough.
                    If cod.Bsecondaria < cod.bmaxTesta Then
                        controlla_input_continuo(scheda, controllo.sempreFalse, cod.Bsecondaria, "la coda supera la dimensione di base del travetto ridurre ancolo o base coda")
                        check = False
                    End If


                    '----------------
                    'area della curva
                    Dim thetaDell As Single = (Math.PI - cod.angoloCoda * 2)
                    ' Circular segment with central angle θ = π − 2β, area ½R²(θ − sin θ). For β =
                    ' 15°, θ = 150° ≈ 2.618 rad, and R = 31.06 gives about 1022 mm².
                    cod.AreaCircolare = 0.5 * cod.raggio ^ 2 * (thetaDell - Math.Sin(thetaDell))
                    'area della parte inclinata
                    cod.AreaInclinata = (cod.baseInferioreCoda + cod.bmax) / 2 * cod.h1

                    'areaTotale
                    cod.AreaTaglio = cod.AreaCircolare + cod.AreaInclinata

                ' Tenon geometry: β and α are already 0, so offset is 0 and head values equal the
                ' interface values.
                Case tipoCalcoloLegnoLegno.Tenone

                    ' The first checked option wins. If neither is checked, tipoTenone keeps its
                    ' default and all the geometry fields stay 0.
                    Select Case True
                        Case scheda.rdb_CR_tenCur.Checked
                            ' Curved tenon: a half-circle bottom of diameter b' under a rectangle
                            ' of width b'.
                            cod.tipoTenone = tipoGeometriaTenone.curvo


                            ' A curved tenon has β = 0, so its bottom is a half circle of radius
                            ' b/2 with area πR²/2. The head dimensions equal the interface
                            ' dimensions.
                            cod.raggio = cod.baseInferioreCoda / 2
                            cod.raggioTesta = cod.raggio

                            '----------------
                            cod.h2 = cod.raggio
                            cod.h2Testa = cod.h2

                            '------------------------------
                            cod.h1 = cod.altezzaCoda - cod.h2
                            ' For example, h = 160 and b' = 60 give R = 30, h2 = 30, h1 = 130 and
                            ' a shear area of about 1414 + 7800 = 9214 mm².
                            cod.h1Testa = cod.h1


                            '----------------
                            cod.bmax = cod.baseInferioreCoda
                            cod.bmaxTesta = cod.bmax

                            ' With no taper this compares Bsecondaria directly with b'.
                            If cod.Bsecondaria < cod.bmaxTesta Then
                                controlla_input_continuo(scheda, controllo.sempreFalse, cod.Bsecondaria, "la coda supera la dimensione di base del travetto ridurre ancolo o base coda")
                                check = False
                            End If

                            '----------------
                            'area della curva
                            cod.AreaCircolare = 0.5 * cod.raggio ^ 2 * Math.PI
                            'area della parte inclinata
                            cod.AreaInclinata = cod.bmax * cod.h1

                            'areaTotale
                            cod.AreaTaglio = cod.AreaCircolare + cod.AreaInclinata

                        ' Straight tenon: a plain rectangle b' × h, with no arc and no curved
                        ' part.
                        Case scheda.rdb_CR_tenRet.Checked

                            cod.tipoTenone = tipoGeometriaTenone.retto


                            ' A zero radius also makes every arc-based bearing area 0 in the
                            ' calculation, so the straight branches there use b' instead.
                            cod.raggio = 0
                            cod.raggioTesta = 0

                            '----------------
                            cod.h2 = 0
                            cod.h2Testa = 0

                            '------------------------------
                            cod.h1 = cod.altezzaCoda
                            ' The whole tail height is straight, so the flank height equals h at
                            ' interface and head.
                            cod.h1Testa = cod.altezzaCoda


                            '----------------
                            cod.bmax = cod.baseInferioreCoda
                            cod.bmaxTesta = cod.bmax

                            ' Same width rule as for the other shapes, here just b' against
                            ' Bsecondaria.
                            If cod.Bsecondaria < cod.bmaxTesta Then
                                controlla_input_continuo(scheda, controllo.sempreFalse, cod.Bsecondaria, "la coda supera la dimensione di base del travetto ridurre ancolo o base coda")
                                check = False
                            End If

                            '----------------
                            'area della curva
                            cod.AreaCircolare = 0
                            'area della parte inclinata
                            cod.AreaInclinata = cod.baseInferioreCoda * cod.h1

                            'areaTotale
                            cod.AreaTaglio = cod.AreaInclinata
                    End Select

                ' Reached only when calcoloLegnoLegno holds neither enum member; the Stop
                ' statement halts there when a debugger is attached.
                Case Else
                    Stop
            End Select

            '----------------
            Dim rh As Single = cod.altezzaCoda / cod.Hsecondaria
            ' rh must be at least 0.5. For example, Hs = 200 and z = 120 give h = 80 and rh = 0.4,
            ' so the check fails and the message suggests z below 100.
            If rh < 0.5 Then
                controlla_input_continuo(scheda, controllo.sempreFalse, rh, "Intaglio deve essere inferiore a 0.5 h, impostare spostamento Z<" & Format(0.5 * cod.Hsecondaria, "0"), "mm")
                check = False
            End If
            '----------------
            Dim rs As Single = cod.spessoreCoda / 2 / cod.altezzaCoda
            ' rs must not exceed 0.4. For example, h = 160 allows s up to 128. If h is 0, Single
            ' division gives infinity, and the rule fails instead of throwing.
            If rs > 0.4 Then
                controlla_input_continuo(scheda, controllo.sempreFalse, rs, "spessore coda troppo elevato rispetto all'altezza, impostare <" & Format(0.4 * cod.altezzaCoda * 2, "0"), "mm")
                check = False
            End If

            ' If neither option is checked the field keeps its zero default, and
            ' calcolaCODARONDINE then sets no tef and no hanging load.
            Select Case True
                Case scheda.rdb_CR_1lato.Checked
                    cod.latiScollamento = latiCoda.unLato
                Case scheda.rdb_CR_2lati.Checked
                    cod.latiScollamento = latiCoda.dueLati
            End Select


            ' Same first-checked-wins selection; with neither checked the field keeps its zero
            ' default.
            Select Case True
                Case scheda.rdb_CR_soloCur.Checked
                    cod.distribuzionePressioni = pressioniCoda.soloCurva
                Case scheda.rdb_CR_tutto.Checked
                    cod.distribuzionePressioni = pressioniCoda.tutto
            End Select

            ' These boxes are written while the re-entry flag is False.
            scheda.txt_CR_bminT.Text = Format(cod.baseInferioreCodaTesta, "0")
            ' The head sizes are shown rounded to whole mm, so they are informative only; the
            ' calculation uses the unrounded archived values.
            scheda.txt_CR_bmaxT.Text = Format(cod.bmaxTesta, "0")
            scheda.txt_CR_hcT.Text = Format(cod.altezzaCodaTesta, "0")

        Catch ex As Exception
            ' An exception, for example from an empty combo selection, makes the check fail; cod
            ' still holds whatever was set before the throw.
            attivaControlloPerCambioTesto = True
            check = False
        End Try

        ' The flag is restored on every path, including after the Catch.
        attivaControlloPerCambioTesto = True

        ' The archive is stored even when check is False. Only a True result lets
        ' calcolaCODARONDINE read it.
        ArchivioCodaRondine = cod

        ' The caller runs calcolaCODARONDINE only when this is True.
        Return check

    End Function

    ''' <summary>
    ''' Takes the archived joint and computes five checks: tail shear, bearing on the tail
    ''' (secondary timber), bearing on the pocket (main timber), shear under the pocket, and
    ''' splitting of the main beam's lower part. It writes detailed and summary rows and shows them
    ''' in the form's two grids. The caller must run controllaCODARONDINE successfully first, with
    ''' calcoloLegnoLegno unchanged.
    ''' </summary>
    Public Function calcolaCODARONDINE(scheda As FormJoint, testo As String) As Boolean

        ' compila receives 4 for a ratio below 1 and 5 otherwise, on both the detailed row and the
        ' summary row.
        Dim pass1 As Short = 4
        ' The same two codes are used for all five checks, so every ratio row is marked the same
        ' way.
        Dim pass2 As Short = 5
        Dim passaggi As Short

        '=====================================================codice
        Dim akM2 As coeffNorma
        ' cmp is shared by the secondary bearing loops, so after a loop it holds the value of the
        ' last angle step; the straight tenon output prints it directly.
        Dim cmp, cls, cnc As Single

        Dim input As InputGiuntoGinocchio
        input = New InputGiuntoGinocchio

        Try

            ' This marks the result as wood-to-wood before the calculation starts. The Catch
            ' resets it to none and makes the function return False.
            Dichiarazioni.calcoloEseguitoJoint = tipoCalcoloJoint.LegnoLegno
            '=====================================================OUTPUT
            Dim Uscita() As strutturaStringa = Nothing
            ModCalc.compila(Uscita)

            Dim UscitaSintesi() As strutturaStringa = Nothing
            ModCalc.compila(UscitaSintesi)

            '=====================================================codice
            Dim output As dati_codaRondine
            output = New dati_codaRondine
            ' ArchivioCodaRondine is a module field, not a property, so With works on it in place.
            ' The writes to .tipoCalcolo, .verificaTau, .verificapressioneSecondaria,
            ' .verificapressionePrincipale and .tef stay in the archive after this function
            ' returns.
            With ArchivioCodaRondine

                '----------------------------------------------------------
                .tipoCalcolo = calcoloLegnoLegno
                '-----------------------------------taglio
                Dim beta As Single = 0
                ' For example, Hs = 200, h = 160 and s = 40 give rs = 0.8 and r = 20, so kv ≈
                ' 14.14·(0.4 + 0.08·0.781) ≈ 6.54.
                Dim rs As Single = .altezzaCoda / .Hsecondaria
                Dim r As Single = .spessoreCoda / 2
                '-----------------------------------
                Dim kr As Single = 1
                ' beta is fixed at 0, so the bracket equals 1 and kn is taken straight from the
                ' secondary timber.
                Dim kn As Single = .legno_secondaria.kn * (1 + 1.1 * beta ^ (3 / 2) / Math.Sqrt(.Hsecondaria))
                '-----------------------------------
                Dim kv As Single = Math.Sqrt(.Hsecondaria) * (Math.Sqrt(rs * (1 - rs)) + 0.8 * (r / .Hsecondaria) * Math.Sqrt(1 / rs - rs ^ 2))
                '-----------------------------------
                Dim ke As Single = kn / kv
                ' kr = 1 caps the notch factor at 1. For example, a kn of 5 gives ke ≈ 0.57, and
                ' that value is used.
                Dim kt As Single = Math.Min(ke, kr)
                '-----------------------------------
                Dim kcr As Single = 0.67
                '-----------------------------------
                Dim fvk As Single = .legno_secondaria.fvk * .kmodSec / .yMlegnoMatSec
                ' The factor 1.5 converts the peak of the parabolic shear distribution into an
                ' average, and kcr cuts the shear area to 67%. The ratio T/TauD passes when it is
                ' below 1.
                Dim TauD As Single = kt * fvk * (kcr * .AreaTaglio) / 1.5
                ' For example, kt = 0.765, fvd = 1.93 and AreaTaglio = 14268 give TauD ≈
                ' 0.765·1.93·9560/1.5 ≈ 9410 N, so T = 12000 N gives a ratio of about 1.27.
                .verificaTau.valore = .Taglio / TauD

                '-----------------------------------compressione-------------------------------
                '----------------------------

                Dim kc90p As Single
                ' kc90 raises the perpendicular compressive strength by class group: 1.75, 1.5 or
                ' 1, chosen by the text of the timber id.
                Dim kc90s As Single
                ' The first match wins, so "GL" is tested before "C" and "D". An id that contains
                ' none of the three leaves kc90 at 0, and then the bearing strengths computed from
                ' it come out as zero.
                If .legno_principale.testo_id.Contains("GL") Then
                    kc90p = 1.75
                ElseIf .legno_principale.testo_id.Contains("C") Then
                    kc90p = 1.5
                ElseIf .legno_principale.testo_id.Contains("D") Then
                    kc90p = 1
                End If

                If .legno_secondaria.testo_id.Contains("GL") Then
                    kc90s = 1.75
                ElseIf .legno_secondaria.testo_id.Contains("C") Then
                    kc90s = 1.5
                ElseIf .legno_secondaria.testo_id.Contains("D") Then
                    kc90s = 1
                End If

                Dim binf As Single
                Dim binf2 As Single
                Dim RdSecond As Single
                Dim Rd As Single
                Dim fcd1Sec As Single
                Dim fcd2Sec As Single
                Dim fcd1 As Single
                Dim fcd2 As Single
                Dim cmpPrin As Single
                Dim contrApp As Single
                ' lr and contrApp are set only for a dovetail with pressure on the flanks;
                ' otherwise they stay 0, and every later "+ lr" adds nothing.
                Dim lr As Single
                Dim lf As Single

                Select Case calcoloLegnoLegno
                    ' Dovetail bearing: the arc is summed in 1° strips, and with tutto both flanks
                    ' are added, first for the secondary timber, then for the main timber.
                    Case tipoCalcoloLegnoLegno.codaDiRondine

                        '------incidenza pressione giunto secondaria
                        '----presso vincolo
                        Dim incliCodaRad As Single
                        Dim incliCodaDeg As Single
                        Dim wSUR As Single
                        Dim pend As Single


                        ' The slope angle is stored in radians and the loop variable runs in
                        ' degrees, so pend scales the slope to the loop's degree steps.
                        incliCodaRad = .pendSec
                        ' pendSec is in radians while i is in degrees. With pend = pendSec/90, the
                        ' load-to-grain angle wSUR falls linearly from π/2 − pendSec·β°/90 at the
                        ' first step to π/2 − pendSec at i = 90.
                        pend = incliCodaRad / 90
                        ' The effective bearing width is the thickness plus up to 30 mm. For
                        ' example, s = 40 gives 70 and s = 20 gives 40.
                        binf = .spessoreCoda + min_(.spessoreCoda, 30)
                        ' This is the bearing area of a 1° strip of arc: width times R times 1° in
                        ' radians. For example, binf = 70 and R = 31.06 give about 37.9 mm² per
                        ' step.
                        Dim areaRad As Single = binf * .raggio * 1 * DEG_rad

                        '------inclinato
                        incliCodaDeg = .angoloCoda * rad_DEG

                        ' i is inferred as Single and steps by 1° from β to 90°. Each step adds
                        ' one 1° strip of one half of the arc. The factor 2 below covers the
                        ' symmetric half, and cos(π/2 − i) equals sin(i), which keeps only the
                        ' vertical component of the strip force.
                        For i = incliCodaDeg To 90
                            'angolo
                            wSUR = Math.PI / 2 - pend * i
                            'kc90
                            cmp = .legno_secondaria.fc0k * (.legno_secondaria.fc90k * kc90s) / (.legno_secondaria.fc0k * Math.Sin(wSUR) ^ 2 + .legno_secondaria.fc90k * kc90s * Math.Cos(wSUR) ^ 2)
                            ' Strength at angle wSUR to the grain, fc0·fc90·kc90 / (fc0·sin² +
                            ' fc90·kc90·cos²). At wSUR = π/2 it is fc90·kc90; for example, 2.5 ×
                            ' 1.5 = 3.75, and with kmod 0.8 and γM 1.3 it becomes 2.31.
                            cmp = cmp * .kmodSec / .yMlegnoMatSec

                            ' Int(i) matches Int(β°) only on the first step, so fcd1Sec holds the
                            ' first strip value and fcd2Sec is overwritten until it holds the last
                            ' one.
                            Select Case Int(i)
                                Case Int(.angoloCoda * rad_DEG)
                                    fcd1Sec = cmp
                                Case Else
                                    fcd2Sec = cmp
                            End Select

                            Dim parz As Single = cmp * areaRad
                            ' Strips near the tangent points, with i close to β, add little
                            ' because sin(i) is small; the strip at the bottom, i = 90, adds its
                            ' full force.
                            RdSecond = RdSecond + 2 * parz * Math.Cos(Math.PI / 2 - i * DEG_rad)
                        Next
                        '------------

                        cls = (.h1 / Math.Cos(.angoloCoda))

                        ' The flank term uses a single pressure at the first-step angle over the
                        ' whole flank length cls = h1 / cos β.
                        If .distribuzionePressioni = pressioniCoda.tutto Then
                            '-----------------------------------PORZIONE incliato(1)
                            wSUR = Math.PI / 2 - pend * .angoloCoda * rad_DEG
                            cmp = .legno_secondaria.fc0k * (.legno_secondaria.fc90k * kc90s) / (.legno_secondaria.fc0k * Math.Sin(wSUR) ^ 2 + .legno_secondaria.fc90k * kc90s * Math.Cos(wSUR) ^ 2)
                            cmp = cmp * .kmodSec / .yMlegnoMatSec
                            '---
                            Dim areaP As Single = binf * cls
                            ' areaP is the flank contact area binf × cls in mm², and parz is the
                            ' force it carries.
                            Dim parz As Single = cmp * areaP
                            ' sin β, written as cos(π/2 − β), takes the vertical part of the force
                            ' on both flanks.
                            Dim RdSec As Single = 2 * parz * Math.Cos(Math.PI / 2 - .angoloCoda)
                            '--------------------
                            RdSecond = RdSecond + RdSec
                            '--------------
                            '--------------
                            contrApp = RdSec / RdSecond
                            ' lr turns the flank's share of RdSecond into an extra height. For
                            ' example, contrApp = 0.25 and h2 = 23 give lr ≈ 7.7 mm.
                            lr = .h2 * (contrApp / (1 - contrApp))
                        End If

                        ' With soloCurva the ratio uses the arc only, because RdSecond got no
                        ' flank term.
                        .verificapressioneSecondaria.valore = .Taglio / RdSecond


                        '------incidenza pressione giunto principale
                        '----presso vincolo
                        binf2 = .spessoreCoda + min_(.spessoreCoda, 30)
                        ' The main timber uses the same bearing width and strip area as the
                        ' secondary timber.
                        areaRad = binf2 * .raggio * 1 * DEG_rad
                        '------inclinato

                        For i = .angoloCoda * rad_DEG To 90
                            'angolo
                            Dim r3 As Single = i * DEG_rad
                            'kc90
                            cmpPrin = .legno_principale.fc0k * (.legno_principale.fc90k * kc90p) / (.legno_principale.fc0k * Math.Sin(r3) ^ 2 + .legno_principale.fc90k * kc90p * Math.Cos(r3) ^ 2)
                            ' For the main timber the angle to the grain is the strip angle
                            ' itself, with no slope term, so the bottom strip at i = 90 is loaded
                            ' fully perpendicular.
                            cmpPrin = cmpPrin * .kmodPrinc / .yMlegnoMatPrinc

                            Select Case Int(i)
                                Case Int(.angoloCoda * rad_DEG)
                                    fcd1 = cmpPrin
                                Case Else
                                    fcd2 = cmpPrin
                            End Select

                            Dim parz As Single = cmpPrin * areaRad
                            ' Each strip adds twice its vertical component, as in the secondary
                            ' loop, so Rd sums both halves of the arc.
                            Rd = Rd + 2 * parz * Math.Cos(Math.PI / 2 - i * DEG_rad)
                        Next
                        '------------
                        If .distribuzionePressioni = pressioniCoda.tutto Then

                            '------incidenza pressione giunto principale
                            '------definire l'angolo -porzione gunto secondaria
                            Dim r3 As Single = .angoloCoda

                            ' Here r3 = β, so the flanks of a steep-sided dovetail get a strength
                            ' close to fc0; at β = 0 the formula returns fc0 exactly.
                            cmpPrin = .legno_principale.fc0k * (.legno_principale.fc90k * kc90p) / (.legno_principale.fc0k * Math.Sin(r3) ^ 2 + .legno_principale.fc90k * kc90p * Math.Cos(r3) ^ 2)
                            cmpPrin = cmpPrin * .kmodPrinc / .yMlegnoMatPrinc
                            ' The flank bearing length is lr measured along the slope, times the
                            ' bearing width. Both are in mm, so clp is an area in mm².
                            Dim clp As Single = (binf2 * lr) / Math.Cos(.angoloCoda)

                            Dim areaP As Single = cmpPrin * clp
                            Dim RdPrin As Single = 2 * areaP * Math.Cos(Math.PI / 2 - .angoloCoda)
                            ' The flank contribution on the main timber uses lr, the height
                            ' derived from the secondary flank share, instead of the full flank
                            ' length.
                            Rd = Rd + (RdPrin)
                        End If


                        '----------------collasso compressione
                        .verificapressionePrincipale.valore = .Taglio / Rd

                        ' lf is only shown in the output; it does not enter any resistance.
                        Select Case .distribuzionePressioni
                            Case pressioniCoda.soloCurva
                                ' This is the arc length (π − 2β)·R. With pressure on the flanks,
                                ' both slope lengths are added.
                                lf = (Math.PI - 2 * .angoloCoda) * .raggio
                            Case pressioniCoda.tutto
                                lf = (Math.PI - 2 * .angoloCoda) * .raggio + cls * 2
                        End Select

                    Case tipoCalcoloLegnoLegno.Tenone

                        '------------------------------------------------------------------------

                        Select Case .tipoTenone
                            ' Curved tenon: the same strip sums as the dovetail with β = 0, so the
                            ' loops run from 0° to 90°, and the 0° strip adds nothing because sin
                            ' 0 = 0.
                            Case tipoGeometriaTenone.curvo

                                '---------------------------------LEGNO SECONDARIO
                                '-------------------------------
                                '------incidenza pressione giunto secondaria
                                '----presso vincolo
                                Dim incliCodaRad As Single
                                Dim incliCodaDeg As Single
                                Dim wSUR As Single
                                Dim pend As Single


                                incliCodaRad = .pendSec
                                ' The slope tilts the secondary bearing angle here as well; the
                                ' main timber loop below ignores it.
                                pend = incliCodaRad / 90
                                binf = .spessoreCoda + min_(.spessoreCoda, 30)
                                Dim areaRad As Single = binf * .raggio * 1 * DEG_rad

                                '------inclinato
                                incliCodaDeg = .angoloCoda * rad_DEG

                                For i = incliCodaDeg To 90
                                    'angolo
                                    wSUR = Math.PI / 2 - pend * i
                                    'kc90
                                    cmp = .legno_secondaria.fc0k * (.legno_secondaria.fc90k * kc90s) / (.legno_secondaria.fc0k * Math.Sin(wSUR) ^ 2 + .legno_secondaria.fc90k * kc90s * Math.Cos(wSUR) ^ 2)
                                    cmp = cmp * .kmodSec / .yMlegnoMatSec

                                    ' Only the 0° and 90° steps are recorded, so fcd1Sec is the
                                    ' value at the side of the half circle and fcd2Sec the value
                                    ' at its bottom.
                                    Select Case Int(i)
                                        Case Int(.angoloCoda * rad_DEG)
                                            fcd1Sec = cmp
                                        Case 90
                                            fcd2Sec = cmp
                                    End Select

                                    Dim parz As Single = cmp * areaRad
                                    RdSecond = RdSecond + 2 * parz * Math.Cos(Math.PI / 2 - i * DEG_rad)
                                Next

                                ' No flank term is added for a curved tenon, whatever the pressure
                                ' option says.
                                .verificapressioneSecondaria.valore = .Taglio / RdSecond

                                '-------------------------------
                                '-------------------------------
                                '----------------------------------------LEGNO PRINCIPALE
                                '------incidenza pressione giunto principale
                                '----presso vincolo
                                binf2 = .spessoreCoda + min_(.spessoreCoda, 30)
                                ' The radius is b'/2, so each 1° strip has area binf·b'/2·π/180.
                                areaRad = binf2 * .raggio * 1 * DEG_rad
                                '------inclinato
                                For i = .angoloCoda * rad_DEG To 90
                                    'angolo
                                    Dim r3 As Single = i * DEG_rad
                                    'kc90
                                    cmpPrin = .legno_principale.fc0k * (.legno_principale.fc90k * kc90p) / (.legno_principale.fc0k * Math.Sin(r3) ^ 2 + .legno_principale.fc90k * kc90p * Math.Cos(r3) ^ 2)
                                    cmpPrin = cmpPrin * .kmodPrinc / .yMlegnoMatPrinc

                                    Select Case Int(i)
                                        Case Int(.angoloCoda * rad_DEG)
                                            fcd1 = cmpPrin
                                        Case 90
                                            fcd2 = cmpPrin
                                    End Select

                                    Dim parz As Single = cmpPrin * areaRad
                                    Rd = Rd + 2 * parz * Math.Cos(Math.PI / 2 - i * DEG_rad)
                                Next

                                '----------------collasso compressione
                                .verificapressionePrincipale.valore = .Taglio / Rd

                                ' With β = 0 this is πR, the half-circle length.
                                lf = (Math.PI - 2 * .angoloCoda) * .raggio

                                '----------------------------------------LEGNO PRINCIPALE

                            Case tipoGeometriaTenone.retto

                                '---------------------------------LEGNO SECONDARIO
                                '-------------------------------
                                '------incidenza pressione giunto secondaria
                                '----presso vincolo
                                Dim wSUR As Single


                                binf = .spessoreCoda + min_(.spessoreCoda, 30)
                                ' The straight tenon bears on a flat bottom: the bearing width
                                ' times b', with no strips.
                                Dim areaRad As Single = binf * .baseInferioreCoda

                                '------inclinato
                                'angolo
                                wSUR = Math.PI / 2 - .pendSec
                                'kc90
                                cmp = .legno_secondaria.fc0k * (.legno_secondaria.fc90k * kc90s) / (.legno_secondaria.fc0k * Math.Sin(wSUR) ^ 2 + .legno_secondaria.fc90k * kc90s * Math.Cos(wSUR) ^ 2)
                                ' The angle to the grain is π/2 − slope, so a level beam gets the
                                ' full fc90·kc90 value.
                                cmp = cmp * .kmodSec / .yMlegnoMatSec

                                Dim areaP As Single = cmp * areaRad
                                ' Assigned rather than added, so the straight case does not depend
                                ' on RdSecond starting at 0.
                                RdSecond = areaP
                                '-----------collasso compressione
                                .verificapressioneSecondaria.valore = .Taglio / RdSecond

                                '-------------------------------
                                '-------------------------------
                                '----------------------------------------LEGNO PRINCIPALE
                                '------incidenza pressione giunto principale
                                '----presso vincolo
                                binf2 = .spessoreCoda + min_(.spessoreCoda, 30)
                                areaRad = binf2 * .baseInferioreCoda
                                '------inclinato
                                Dim wPRIN As Single = 1.570796326
                                'kc90
                                cmpPrin = .legno_principale.fc0k * (.legno_principale.fc90k * kc90p) / (.legno_principale.fc0k * Math.Sin(wPRIN) ^ 2 + .legno_principale.fc90k * kc90p * Math.Cos(wPRIN) ^ 2)
                                ' wPRIN is close to π/2, so cmpPrin is close to fc90·kc90·kmod/γM
                                ' for the main timber.
                                cmpPrin = cmpPrin * .kmodPrinc / .yMlegnoMatPrinc

                                '----------------collasso compressione
                                Rd = cmpPrin * areaRad
                                .verificapressionePrincipale.valore = .Taglio / Rd

                                ' For the straight tenon the loaded length shown is just b'.
                                lf = .baseInferioreCoda

                                '----------------------------------------LEGNO PRINCIPALE


                        End Select

                        '-----------------------------------

                    Case Else
                        Stop
                End Select
                '------------------------------------------------------------------------
                Dim hrsp As Single
                ' hrsp is the residual height beside the tail over its thickness, hrfp the one in
                ' front of it; ATres is the resulting shear area of the main beam under the
                ' pocket.
                Dim hrfp As Single
                Dim ATres As Single

                Select Case calcoloLegnoLegno
                    Case tipoCalcoloLegnoLegno.codaDiRondine
                        Select Case .distribuzionePressioni

                            Case pressioniCoda.soloCurva
                                ' For example, Hp = 300, h1Testa = 140 and offset = 3.5 give hrsp
                                ' ≈ 161.8 and hrfp = 160; with s = 40, b' = 60 and a 1022 mm² arc,
                                ' ATres ≈ 21500 mm².
                                hrsp = .Hprincipale - .h1Testa + (.offset / 2)
                                hrfp = .Hprincipale - .h1Testa

                                ' The shear area under the pocket is made of two side strips of
                                ' thickness s, plus a front strip of width b', minus the arc
                                ' segment. The side height gains half the taper offset.
                                ATres = 2 * .spessoreCoda * hrsp + .baseInferioreCoda * hrfp - .AreaCircolare

                            Case pressioniCoda.tutto

                                ' With pressure on the flanks, both residual heights grow by lr.
                                ' The tapered band of height lr is subtracted as a trapezoid.
                                hrsp = .Hprincipale - .h1Testa + (.offset / 2) + lr
                                hrfp = .Hprincipale - .h1Testa + lr

                                Dim bmaxr As Single = (.baseInferioreCodaTesta + 2 * lr * Math.Tan(.angoloCoda))
                                Dim AreaInclinataRed As Single = (.baseInferioreCodaTesta + bmaxr) / 2 * lr

                                ' The front strip uses the widened width bmaxr instead of b', and
                                ' the trapezoid of height lr between the head bottom and bmaxr is
                                ' taken off.
                                ATres = 2 * .spessoreCoda * hrsp + bmaxr * hrfp - .AreaCircolare - AreaInclinataRed
                        End Select
                    Case tipoCalcoloLegnoLegno.Tenone

                        Select Case .tipoTenone
                            Case tipoGeometriaTenone.curvo

                                ' For a curved tenon both residual heights are Hp − h1, and the
                                ' half-circle area is taken off.
                                hrsp = .Hprincipale - .h1Testa
                                hrfp = .Hprincipale - .h1Testa

                                ATres = 2 * .spessoreCoda * hrsp + .baseInferioreCoda * hrfp - .AreaCircolare

                            Case tipoGeometriaTenone.retto

                                ' A straight tenon has no arc, so only the two side strips and the
                                ' front strip remain.
                                hrsp = .Hprincipale - .altezzaCoda
                                hrfp = .Hprincipale - .altezzaCoda

                                ATres = 2 * .spessoreCoda * hrsp + .baseInferioreCoda * hrfp
                        End Select

                    Case Else
                        Stop
                End Select


                '----------------
                Dim fvdP As Single = .legno_principale.fvk * .kmodPrinc / .yMlegnoMatPrinc
                ' fvdP uses the main beam's kmod and γM, because this shear acts in the main beam.
                Dim VRD As Single = ATres * fvdP
                Dim verificaTaglioTasca As verifiche
                ' The ratio is kept locally and is not stored in the archive, unlike the three
                ' earlier checks.
                verificaTaglioTasca.valore = .Taglio / VRD
                '-----------------------------------TRAZIONE-------------------------------


                Dim altezTrazione As Single = .Hprincipale - .altezzaCodaTesta

                ' hrt90 is the height over which kv90 is averaged, ArrCl the height used for the
                ' splitting factor, and num the number of terms plus one.
                Dim hrt90 As Single
                Dim ArrCl As Single
                Dim num As Short

                Select Case calcoloLegnoLegno
                    Case tipoCalcoloLegnoLegno.codaDiRondine
                        Select Case .distribuzionePressioni
                            Case pressioniCoda.soloCurva
                                ' soloCurva averages over the curved head depth h2Testa, and ArrCl
                                ' = Hp − h1Testa.
                                hrt90 = .h2Testa
                                ArrCl = .Hprincipale - .h1Testa
                                num = 3
                            Case pressioniCoda.tutto
                                ' With flank pressure, both heights grow by lr and one more
                                ' averaging term is used.
                                hrt90 = .h2Testa + lr
                                ArrCl = .Hprincipale - .h1Testa + lr
                                num = 4
                        End Select
                    Case tipoCalcoloLegnoLegno.Tenone
                        Select Case .tipoTenone
                            Case tipoGeometriaTenone.curvo
                                hrt90 = .h2
                                ArrCl = .Hprincipale - .h1
                                num = 3
                            Case tipoGeometriaTenone.retto
                                ' hrt90 = 1 keeps alfa non-zero. With num = 2 there is one term,
                                ' which is close to 1 for heights in mm, so kv90 is about 2.
                                hrt90 = 1
                                ' Here ArrCl = Hp − h, so hrcl below equals the tail height.
                                ArrCl = .Hprincipale - .altezzaCoda
                                num = 2
                        End Select
                    Case Else
                        Stop
                End Select

                ' For a tenon this is b', since there is no taper offset.
                Dim bprin As Single = .baseInferioreCodaTesta
                ' kh uses the head bottom width, not the main beam width. For example, 67 on a 300
                ' mm beam gives 0.7 + 0.31 = 1.01, and kh is never below 1.
                Dim kh As Single = Math.Max(1, 0.7 + 1.4 * bprin / .Hprincipale)

                ' Since ArrCl is Hp minus a tail height, hrcl equals that tail height: h1Testa, h1
                ' or h.
                Dim hrcl As Single = .Hprincipale - ArrCl
                Dim alfa As Single = hrt90 / (num - 1)
                Dim somParziale As Single = 0
                For i = 1 To num - 1
                    ' alfa divides hrt90 into num − 1 steps, and kv90 = num divided by the sum.
                    ' For example, soloCurva with h2 = 26.5 and hrcl = 120 gives 0.811 + 0.671 =
                    ' 1.482, so kv90 ≈ 2.02.
                    Dim parm As Double = (hrcl / (hrcl + alfa * i)) ^ 2
                    somParziale = somParziale + parm
                Next

                ' kv90 is num divided by a sum of num − 1 terms that are each at most 1, so it is
                ' always above 1; with num = 3 the sum 1.482 gives about 2.02.
                Dim kv90 As Single = num / somParziale

                '-----------------
                Dim VrdScol As Single
                ' If neither side option was chosen, tef and VrdScol stay 0, and the ratio divides
                ' 0 by 0.
                Select Case .latiScollamento
                    Case latiCoda.unLato
                        ' The effective width is capped at 50 mm for one side and 100 mm for two
                        ' sides. With a secondary beam on each side, the hanging load is doubled.
                        .tef = Math.Min(.Bprincipale, 50)
                        ' Despite its name, VrdScol holds the hanging load, the numerator of the
                        ' splitting ratio.
                        VrdScol = .Taglio

                    Case latiCoda.dueLati
                        .tef = Math.Min(.Bprincipale, 100)
                        VrdScol = 2 * .Taglio
                End Select


                ' Design tensile strength perpendicular to the grain of the main beam, fed into
                ' r90d just below.
                Dim ft90d As Single = .legno_principale.ft90k * .kmodPrinc / .yMlegnoMatPrinc

                ' The splitting resistance grows with the ratio ArrCl/Hp squared. For example, a
                ' ratio of 0.6, tef = 50 and Hp = 300 give 12.98·15000^0.8 ≈ 28500, which is then
                ' multiplied by kv90, kh and ft90d.
                Dim r90d As Single = kv90 * kh * (6.5 + 18 * ArrCl ^ 2 / .Hprincipale ^ 2) * (.tef * .Hprincipale) ^ 0.8 * ft90d


                Dim verificaScollamento As verifiche
                ' The ratio is local like the pocket shear ratio; only the five rows below report
                ' it.
                verificaScollamento.valore = VrdScol / r90d

                '=====================================================OUTPUT            

                ModCalc.compila(Uscita)
                ' The detailed table starts with the input data rows, followed by the geometry and
                ' each check in turn.
                ModCalc.compila(Uscita, "DATI INGRESSO:", , , 2, 1)
                ' Classes are stored as combo indices and turned back into text for the report.
                ModCalc.compila(Uscita, "Classe di servizio", "cl", GestioneFormZenrotec.tornaClasseSer(.generali.classeServizio))
                ModCalc.compila(Uscita, "Durata carico dominante", "tq", GestioneFormZenrotec.tornaClasseCar(.generali.classeCarico))
                ModCalc.compila(Uscita, "coefficente kmod principale", "kmod,p", .kmodPrinc)
                ModCalc.compila(Uscita, "coefficente kmod secondaria", "kmod,s", .kmodSec)
                ' Forces are kept in N. Multiplying by 0.001 shows kN and multiplying by 0.1 shows
                ' daN.
                ModCalc.compila(Uscita, "Azione Taglio", "T", frmt(.Taglio * 0.001F, 0, 0), , , "KN")
                ModCalc.compila(Uscita, "Base trave principale", "bp", frmt(.Bprincipale, "0", 0), , , "mm")
                ModCalc.compila(Uscita, "Altezza trave principale", "hp", frmt(.Hprincipale, "0", 0), , , "mm")
                ModCalc.compila(Uscita, "Tipo legno principale ", , .legno_principale.testoSintetico)
                ModCalc.compila(Uscita, "Base trave secondaria", "bs", frmt(.Bsecondaria, "0", 0), , , "mm")
                ModCalc.compila(Uscita, "Altezza trave secondaria", "hs", frmt(.Hsecondaria, "0", 0), , , "mm")
                ModCalc.compila(Uscita, "Tipo legno secondaria ", , .legno_secondaria.testoSintetico)
                ' The slope is stored in radians and shown in degrees.
                ModCalc.compila(Uscita, "Pendenza secondaria", "p", Format(.pendSec * rad_DEG, "0.00"), , , "°")

                ' If neither option is checked the string stays Nothing, and the & operator then
                ' adds nothing.
                Dim stringaLatiScoll As String
                Select Case .latiScollamento
                    Case latiCoda.unLato
                        stringaLatiScoll = " (su un lato)"

                    Case latiCoda.dueLati
                        stringaLatiScoll = " (su due lati, poste simmetricamente)"
                End Select

                Select Case calcoloLegnoLegno
                    Case tipoCalcoloLegnoLegno.codaDiRondine
                        ' The dovetail block reports the inputs, then the interface geometry, then
                        ' the head geometry.
                        ModCalc.compila(Uscita, "GEOMETRIA CODA DI RONDINE:" & stringaLatiScoll, , , 2, 1)
                        ModCalc.compila(Uscita, "angolo verticale", "β", Format(.angoloCoda * rad_DEG, "0.00"), , , "°")
                        ModCalc.compila(Uscita, "spessore coda", "s", Format(.spessoreCoda, "0"), , , "mm")
                        ModCalc.compila(Uscita, "angolo conicità", "α", Format(.conicitaCoda * rad_DEG, "0.00"), , , "°")
                        ModCalc.compila(Uscita, "spostamento verticale", "z", Format(.spostamentoZ, "0"), , , "mm")

                        ' These rows show unrounded archive values, formatted to whole mm.
                        ModCalc.compila(Uscita, "su interfaccia trave:", , , 2, 1)
                        ModCalc.compila(Uscita, "altezza totale", "h", Format(.altezzaCoda, "0"), , , "mm")
                        ModCalc.compila(Uscita, "altezza tratto retto", "h1", Format(.h1, "0"), , , "mm")
                        ModCalc.compila(Uscita, "altezza tratto circolare", "h2", Format(.h2, "0"), , , "mm")
                        ModCalc.compila(Uscita, "Larghezza inferiore", "b'", Format(.baseInferioreCoda, "0"), , , "mm")
                        ModCalc.compila(Uscita, "Larghezza massima", "bmax", Format(.bmax, "0"), , , "mm")

                        ' The head values include the taper offset, so they differ from the
                        ' interface rows when α > 0.
                        ModCalc.compila(Uscita, "su testa travetto:", , , 2, 1)
                        ModCalc.compila(Uscita, "altezza totale", "h", Format(.altezzaCodaTesta, "0"), , , "mm")
                        ModCalc.compila(Uscita, "altezza tratto retto", "h1", Format(.h1Testa, "0"), , , "mm")
                        ModCalc.compila(Uscita, "altezza tratto circolare", "h2", Format(.h2Testa, "0"), , , "mm")
                        ModCalc.compila(Uscita, "Larghezza massima", "bmax", Format(.bmaxTesta, "0"), , , "mm")

                    Case tipoCalcoloLegnoLegno.Tenone
                        Select Case .tipoTenone
                            Case tipoGeometriaTenone.curvo

                                ' The curved tenon reports a single geometry block, because head
                                ' and interface coincide.
                                ModCalc.compila(Uscita, "GEOMETRIA TENONE:" & stringaLatiScoll, , , 2, 1)
                                ModCalc.compila(Uscita, "spessore coda", "s", Format(.spessoreCoda, "0"), , , "mm")
                                ModCalc.compila(Uscita, "spostamento verticale", "z", Format(.spostamentoZ, "0"), , , "mm")
                                ModCalc.compila(Uscita, "altezza totale", "h", Format(.altezzaCoda, "0"), , , "mm")
                                ModCalc.compila(Uscita, "altezza tratto retto", "h1", Format(.h1, "0"), , , "mm")
                                ModCalc.compila(Uscita, "altezza tratto circolare", "h2", Format(.h2, "0"), , , "mm")
                                ModCalc.compila(Uscita, "Larghezza", "b", Format(.baseInferioreCoda, "0"), , , "mm")
                            Case tipoGeometriaTenone.retto
                                ' The straight tenon has no curved part, so h1 and h2 are not
                                ' listed.
                                ModCalc.compila(Uscita, "GEOMETRIA TENONE:" & stringaLatiScoll, , , 2, 1)

                                ModCalc.compila(Uscita, "spessore coda", "s", Format(.spessoreCoda, "0"), , , "mm")
                                ModCalc.compila(Uscita, "spostamento verticale", "z", Format(.spostamentoZ, "0"), , , "mm")
                                ModCalc.compila(Uscita, "altezza totale", "h", Format(.altezzaCoda, "0"), , , "mm")
                                ModCalc.compila(Uscita, "Larghezza", "b", Format(.baseInferioreCoda, "0"), , , "mm")

                        End Select

                    Case Else
                        Stop
                End Select

                ' The labels say "curved portion only" for soloCurva and stay empty for tutto;
                ' they are appended to the bearing row titles.
                Dim stringa1 As String
                Dim stringa2 As String
                Select Case .distribuzionePressioni
                    Case pressioniCoda.soloCurva
                        stringa1 = " (solo porzione curva)"
                        stringa2 = " (su arco appoggio)"
                    Case pressioniCoda.tutto
                        stringa1 = ""
                        stringa2 = ""
                End Select
                '===============================================================================================================================================
                '===============================================================================================================================================
                '===============================================================================================================================================
                '======================pressione legno secondario
                Select Case calcoloLegnoLegno
                    Case tipoCalcoloLegnoLegno.codaDiRondine
                        ModCalc.compila(Uscita, "Verifica schiacciamento maschio (2):", , , 2, 1)
                        ModCalc.compila(Uscita, "Lunghezza tratto sollecitato" & stringa1, "Ls", Format(lf, "0"), , , "mm")
                        ModCalc.compila(Uscita, "Spessore efficace di appoggio", "seff", Format(binf, "0"), , , "mm")
                        ModCalc.compila(Uscita, "coeff. incremento pressione", "kc90", Format(kc90s, "0.00"))
                        ' fcd1Sec is the first strip strength, at the tangent point, and fcd2Sec
                        ' the last one, at the bottom of the arc.
                        ModCalc.compila(Uscita, "pressione massima iniziale di design" & stringa2, "fcd", Format(fcd1Sec, "0.00"), , , "N/mm²")
                        ModCalc.compila(Uscita, "pressione massima finale di design" & stringa2, "fcd", Format(fcd2Sec, "0.00"), , , "N/mm²")
                        ModCalc.compila(Uscita, "Resistenza di design", "Rd", Format(RdSecond * 0.1F, "0"), , , "daN")
                        If .distribuzionePressioni = pressioniCoda.tutto Then
                            ' contrApp is the flank share of RdSecond, shown as a percentage; for
                            ' example, 0.25 shows "25.0".
                            ModCalc.compila(Uscita, "contributo tratto rettilineo" & stringa2, , Format(contrApp * 100, "0.0"), , , "%")
                        End If
                    Case tipoCalcoloLegnoLegno.Tenone
                        Select Case .tipoTenone

                            Case tipoGeometriaTenone.curvo
                                ModCalc.compila(Uscita, "Verifica schiacciamento maschio (2):", , , 2, 1)
                                ModCalc.compila(Uscita, "Lunghezza tratto sollecitato" & stringa1, "Ls", Format(lf, "0"), , , "mm")
                                ModCalc.compila(Uscita, "Spessore efficace di appoggio", "seff", Format(binf, "0"), , , "mm")
                                ModCalc.compila(Uscita, "coeff. incremento pressione", "kc90", Format(kc90s, "0.00"))
                                ModCalc.compila(Uscita, "pressione massima iniziale di design" & stringa2, "fcd", Format(fcd1Sec, "0.00"), , , "N/mm²")
                                ModCalc.compila(Uscita, "pressione massima finale di design" & stringa2, "fcd", Format(fcd2Sec, "0.00"), , , "N/mm²")
                                ModCalc.compila(Uscita, "Resistenza di design", "Rd", Format(RdSecond * 0.1F, "0"), , , "daN")
                            Case tipoGeometriaTenone.retto
                                ModCalc.compila(Uscita, "Verifica schiacciamento maschio (2):", , , 2, 1)
                                ModCalc.compila(Uscita, "Lunghezza tratto sollecitato" & stringa1, "Ls", Format(lf, "0"), , , "mm")
                                ModCalc.compila(Uscita, "Spessore efficace di appoggio", "seff", Format(binf, "0"), , , "mm")
                                ModCalc.compila(Uscita, "coeff. incremento pressione", "kc90", Format(kc90s, "0.00"))

                                ' The straight tenon has one pressure value, so the last cmp is
                                ' shown instead of a start and end pair.
                                ModCalc.compila(Uscita, "pressione massima di design" & stringa2, "fcd", Format(cmp, "0.00"), , , "N/mm²")
                                ModCalc.compila(Uscita, "Resistenza di design", "Rd", Format(RdSecond * 0.1F, "0"), , , "daN")
                        End Select

                    Case Else
                        Stop
                End Select



                If .verificapressioneSecondaria.valore < 1 Then
                    ' The same threshold is used for each check below: a ratio under 1 gets pass1,
                    ' anything else pass2.
                    passaggi = pass1
                Else
                    passaggi = pass2
                End If
                ' Each ratio row goes to both tables with the same text and code, so the summary
                ' matches the detail.
                ModCalc.compila(Uscita, "Verifica compressione maschio", , Format(.verificapressioneSecondaria.valore, "0.00"), passaggi, 2, .verificapressioneSecondaria.strVerificato)
                ModCalc.compila(UscitaSintesi, "Verifica compressione maschio", , Format(.verificapressioneSecondaria.valore, "0.00"), passaggi, 2, .verificapressioneSecondaria.strVerificato)

                '=======================pressione legno principale
                Select Case calcoloLegnoLegno
                    Case tipoCalcoloLegnoLegno.codaDiRondine
                        ' The main-timber section mirrors the secondary one, using binf2, kc90p
                        ' and Rd.
                        ModCalc.compila(Uscita, "Verifica schiacciamento femmina (2):", , , 2, 1)
                        ModCalc.compila(Uscita, "Lunghezza tratto sollecitato" & stringa1, "Ls", Format(lf, "0"), , , "mm")
                        ModCalc.compila(Uscita, "Spessore efficace di appoggio", "seff", Format(binf2, "0"), , , "mm")
                        ModCalc.compila(Uscita, "coeff. incremento pressione", "kc90", Format(kc90p, "0.00"))
                        ModCalc.compila(Uscita, "pressione massima iniziale di design" & stringa1, "fcd", Format(fcd1, "0.00"), , , "N/mm²")
                        ModCalc.compila(Uscita, "pressione massima finale di design" & stringa1, "fcd", Format(fcd2, "0.00"), , , "N/mm²")
                        ModCalc.compila(Uscita, "Resistenza di design", "Rd", Format(Rd * 0.1F, "0"), , , "daN")
                    Case tipoCalcoloLegnoLegno.Tenone
                        Select Case .tipoTenone

                            Case tipoGeometriaTenone.curvo
                                ModCalc.compila(Uscita, "Verifica schiacciamento femmina (2):", , , 2, 1)
                                ModCalc.compila(Uscita, "Lunghezza tratto sollecitato" & stringa1, "Ls", Format(lf, "0"), , , "mm")
                                ModCalc.compila(Uscita, "Spessore efficace di appoggio", "seff", Format(binf2, "0"), , , "mm")
                                ModCalc.compila(Uscita, "coeff. incremento pressione", "kc90", Format(kc90p, "0.00"))
                                ModCalc.compila(Uscita, "pressione massima iniziale di design" & stringa1, "fcd", Format(fcd1, "0.00"), , , "N/mm²")
                                ModCalc.compila(Uscita, "pressione massima finale di design" & stringa1, "fcd", Format(fcd2, "0.00"), , , "N/mm²")
                                ModCalc.compila(Uscita, "Resistenza di design", "Rd", Format(Rd * 0.1F, "0"), , , "daN")
                            Case tipoGeometriaTenone.retto
                                ModCalc.compila(Uscita, "Verifica schiacciamento femmina (2):", , , 2, 1)
                                ModCalc.compila(Uscita, "Lunghezza tratto sollecitato" & stringa1, "Ls", Format(lf, "0"), , , "mm")
                                ModCalc.compila(Uscita, "Spessore efficace di appoggio", "seff", Format(binf2, "0"), , , "mm")
                                ModCalc.compila(Uscita, "coeff. incremento pressione", "kc90", Format(kc90p, "0.00"))

                                ' cmpPrin here holds the single value computed at wPRIN.
                                ModCalc.compila(Uscita, "pressione massima di design" & stringa1, "fcd", Format(cmpPrin, "0.00"), , , "N/mm²")
                                ModCalc.compila(Uscita, "Resistenza di design", "Rd", Format(Rd * 0.1F, "0"), , , "daN")
                        End Select

                    Case Else
                        Stop
                End Select

                If .verificapressionePrincipale.valore < 1 Then
                    passaggi = pass1
                Else
                    passaggi = pass2
                End If
                ModCalc.compila(Uscita, "Verifica compressione femmina", , Format(.verificapressionePrincipale.valore, "0.00"), passaggi, 2, .verificapressionePrincipale.strVerificato)
                ModCalc.compila(UscitaSintesi, "Verifica compressione femmina", , Format(.verificapressionePrincipale.valore, "0.00"), passaggi, 2, .verificapressionePrincipale.strVerificato)


                '===============================================================================================================================================
                '===============================================================================================================================================
                '===============================================================================================================================================
                ModCalc.compila(Uscita, "Verifica taglio (1):", , , 2, 1)
                ' kcr is fixed at 0.67 for every joint type.
                ModCalc.compila(Uscita, "coeff. riduzione base", "kcr", Format(kcr, "0.00"))
                ModCalc.compila(Uscita, "Area taglio sezione ridotta", "Ares", Format(.AreaTaglio, "0"), , , "mm²")
                ' The row labelled kv shows kt, the value capped at kr that TauD actually uses.
                ModCalc.compila(Uscita, "coeff. riduzione intaglio", "kv", Format(kt, "0.00"))
                ' fvk was already multiplied by kmod and divided by γM, so this shows the design
                ' value.
                ModCalc.compila(Uscita, "Resistenza di design a taglio", "fvd", Format(fvk, "0.00"), , , "N/mm²")
                ' TauD is converted from N to daN for display, like every resistance row.
                ModCalc.compila(Uscita, "Resistenza totale di design", "Rvds", Format(TauD * 0.1F, "0"), , , "daN")

                If .verificaTau.valore < 1 Then
                    passaggi = pass1
                Else
                    passaggi = pass2
                End If
                ModCalc.compila(Uscita, "Verifica taglio ", , Format(.verificaTau.valore, "0.00"), passaggi, 2, .verificaTau.strVerificato)
                ModCalc.compila(UscitaSintesi, "Verifica taglio ", , Format(.verificaTau.valore, "0.00"), passaggi, 2, .verificaTau.strVerificato)
                '-verifica taglio sotto tasca---------------------------------------------------------------------------------------
                ModCalc.compila(Uscita, "Verifica taglio sotto tasca (3):", , , 2, 1)
                ' For a dovetail with tutto, both heights include lr.
                ModCalc.compila(Uscita, "Altezza residua su spessore coda principale", "hrsp", Format(hrsp, "0"), , , "mm")
                ModCalc.compila(Uscita, "Altezza residua su fronte coda principale", "hrfp", Format(hrfp, "0"), , , "mm")

                ' ATres can be negative if the pocket removes more than the strips provide; the
                ' ratio then also turns negative, and the code does not guard against it.
                ModCalc.compila(Uscita, "Area taglio sezione residua", "ATres", Format(ATres, "0"), , , "mm²")
                ModCalc.compila(Uscita, "Resistenza di design a taglio", "fvd", Format(fvdP, "0.00"), , , "N/mm²")
                ModCalc.compila(Uscita, "Resistenza totale di design", "Rvdp", Format(VRD * 0.1F, "0"), , , "daN")

                ' The pocket shear uses the same pass1/pass2 rule as the archived checks.
                If verificaTaglioTasca.valore < 1 Then
                    passaggi = pass1
                Else
                    passaggi = pass2
                End If
                ModCalc.compila(Uscita, "Verifica taglio sotto tasca principale", , Format(verificaTaglioTasca.valore, "0.00"), passaggi, 2, verificaTaglioTasca.strVerificato)
                ModCalc.compila(UscitaSintesi, "Verifica taglio sotto tasca principale", , Format(verificaTaglioTasca.valore, "0.00"), passaggi, 2, verificaTaglioTasca.strVerificato)

                ModCalc.compila(Uscita, "Verifica scollamento porzione inferiore principale (4):", , , 2, 1)
                Select Case .latiScollamento
                    Case latiCoda.unLato
                        ' The hanging load shown here is the same value VrdScol used in the
                        ' splitting ratio.
                        ModCalc.compila(Uscita, "Carico appeso", "T", Format(.Taglio * 0.1F, "0"), , , "daN")

                    Case latiCoda.dueLati
                        ModCalc.compila(Uscita, "Carico appeso", "2*T", Format(.Taglio * 2 * 0.1F, "0"), , , "daN")
                End Select
                ' altezTrazione, Hp minus the head height, appears only here; the splitting
                ' resistance uses ArrCl instead.
                ModCalc.compila(Uscita, "Altezza residua su principale", "hrp", Format(altezTrazione, "0"), , , "mm")
                ModCalc.compila(Uscita, "Resistenza di design a trazione perp.", "ft90d", Format(ft90d, "0.00"), , , "N/mm²")

                ' r90d already includes kv90, kh and tef, which are not listed separately.
                ModCalc.compila(Uscita, "Resistenza totale di design", "R90d", Format(r90d * 0.1F, "0"), , , "daN")

                If verificaScollamento.valore < 1 Then
                    passaggi = pass1
                Else
                    passaggi = pass2
                End If
                ' The splitting ratio is the last row of both tables.
                ModCalc.compila(Uscita, "Verifica scollamento", , Format(verificaScollamento.valore, "0.00"), passaggi, 2, verificaScollamento.strVerificato)
                ModCalc.compila(UscitaSintesi, "Verifica scollamento", , Format(verificaScollamento.valore, "0.00"), passaggi, 2, verificaScollamento.strVerificato)

            End With
            '-------------------------------------------------
            scheda.lbl_allert.Visible = False

            ' The summary grid height is fixed at 130.
            scheda.dgw_RisSint.Height = 130

            ' The detailed grid has a description column and three untitled value columns.
            Dim intestazione As String() = {"Descrizione", "", "", ""}
            ' The summary grid below uses the same widths, so the columns line up.
            Dim larghezzaColonne As Short() = {300, 60, 60, 110}

            ' Printing is enabled only after all rows are built, since an exception above skips
            ' this line.
            ModCalc.abilitaStampa = True
            ' The detailed rows go to the results grid, and then both tab controls switch to page
            ' 2.
            Utilità.scriveSuDGWJoint(scheda.dgw_risultati, Uscita, intestazione, larghezzaColonne)
            scheda.Tab_ris.SelectedIndex = 2
            scheda.Tab_graph.SelectedIndex = 2
            ' UltimoOut and UltimoOutSint keep the last detailed and summary tables, outside the
            ' form grids.
            ModCalc.UltimoOut = Uscita

            intestazione = {"", "", "", ""}
            larghezzaColonne = {300, 60, 60, 110}


            ' The summary grid gets the five ratio rows under blank headers.
            Utilità.scriveSuDGWJoint(scheda.dgw_RisSint, UscitaSintesi, intestazione, larghezzaColonne)

            ModCalc.UltimoOutSint = UscitaSintesi
        Catch ex As Exception
            ' Any exception in the formulas or the grid writing ends up here; grid contents
            ' written before the throw are left as they are.
            Dichiarazioni.calcoloEseguitoJoint = tipoCalcoloJoint.none
            Return False
        End Try

        ' The function returns True when no exception occurs. After an exception it returns False
        ' and calcoloEseguitoJoint is reset.
        Return True

    End Function
#End Region

End Module
