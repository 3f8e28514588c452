' Sizes a joint where a secondary timber beam hangs from a main beam on fully threaded screws set
' at 45°. The process runs from form input through checks, geometry and resistances to a printed
' report. AzioniControlloEcalcoloTUTTOFILETTOCorrente is the entry point: it runs
' controllaTUTTOFILETTOCorrenteTrave and, only when that passes,
' calcolaGiuntoTUTTOFILETTO_correnteTrave. Both rebuild a dati_GiuntiTUTTOFILETTOcorrenti record
' from the form and pass it through calcolaGeometriePenetrazioni_TUTTOFILETTO_correnteTrave for
' penetrations, spacings and screw positions; the calculation then adds withdrawal and buckling
' resistances from CalcolaVitiTUTTOFILETTO. ArchivioTUTTOFILETTOcorrenti and
' attivaControlloPerCambioTesto are shared state: the check writes the timber classes into the
' record, and the calculation starts from that record and stores its result back.
Imports Ixvalio.ModCalc
Imports Ixvalio.FormJoint
Imports Ixvalio.GestioneGraficaSTD
Imports Ixvalio.HBS_e_viti
Imports Ixvalio.GestioneFormZenrotec


Module A41_Joint_vitiTuttoFiletto

    Public Enum tipiPiastra
        sciolta = 0
        unica = 1
    End Enum

    ''' <summary>
    ''' Only correnteTrave is assigned in this module. A failed CalcolaVitiTUTTOFILETTO returns
    ''' Nothing, which leaves tipoAncoraggio at 0 (rinforzoIntaglio); that is how the caller tells a
    ''' failed resistance run from a good one.
    ''' </summary>
    Public Enum TipiTuttoFiletto
        rinforzoIntaglio = 0
        rinforzoSchiacciamento = 1
        rinforzoScollamento = 2
        correnteTrave = 3
    End Enum

    ''' <summary>
    ''' Screw layout, picked from chk_VGxconn_1/2/3 and cmb_VTF_posViti. The Centrate members share
    ''' the length limits and force formulas of their plain twins but get their own head coordinates
    ''' and distDaIntard. soloTrazioneMulti has its own length search, its own distDaIntard and
    ''' halves the axial force.
    ''' </summary>
    Public Enum tipoAncoraggioTF
        incrociate = 0
        soloTrazione = 1
        soloTrazioneMulti = 2
        incrociateCentrate = 3
        soloTrazioneCentrate = 4
    End Enum

    ''' <summary>
    ''' LontaneDalBordo moves the lateral screw positions toward the axis of the secondary beam
    ''' through avvicinaAlCentro. vicineAlBordo leaves them at the edge distance a2CG.
    ''' </summary>
    Public Enum tipoLatAncoraggioTF
        vicineAlBordo = 0
        LontaneDalBordo = 1
    End Enum

    ''' <summary>
    ''' Full state of one joint: form inputs, geometry, resistances and check ratios. As a
    ''' Structure, assignment copies its value fields, while the arrays xp and xs stay shared
    ''' references. Each method therefore returns its updated copy, and the caller must store that
    ''' return value. Lengths are in mm, forces in N, screw angles in radians and beam angles in
    ''' degrees.
    ''' </summary>
    <Serializable()> _
    Public Structure dati_GiuntiTUTTOFILETTOcorrenti

        ''' <summary>
        ''' Upper bound in degrees for angoloSecondaria; the check also applies a lower bound of 0.
        ''' </summary>
        Shared AngoloMaxSecondaria As Single = 15
        ''' <summary>
        ''' LincassoDx is added to Lf1 and LincassoSx to Lf3, and both are subtracted again from the
        ''' anchored thicknesses. At 0 they change no result.
        ''' </summary>
        Shared LincassoDx As Single = 0 '(10)
        Shared LincassoSx As Single = 0 '(10)
        ''' <summary>
        ''' Margin in mm. It is subtracted from the beam sizes when LviteMax is found and added back
        ''' when the check derives the minimum bp and hs.
        ''' </summary>
        Shared riduzioneLvite As Single = 15
        ''' <summary>
        ''' Subtracted once from every threaded length Lfil1..Lfil4 and from each of the four
        ''' anchored thicknesses.
        ''' </summary>
        Shared riduzioneLfilettoCalcolo As Single = 5 'riduzione lunghezza filetto per entrambe le teste (5)
        ''' <summary>
        ''' Extra deduction applied only on the point side: with Lf2 = 150 the point-side threaded
        ''' length is 150 - 10 - 5 = 135 mm.
        ''' </summary>
        Shared riduzioneLfilettoInefficaciaPunta As Single = 10
        ''' <summary>
        ''' Steel strength and modulus in N/mm², passed to calcoloInstabilitàVitiTF for all four
        ''' buckling cases.
        ''' </summary>
        Shared fyk As Single = 1000
        Shared Ea As Single = 210000
        Dim id As String
        '***
        Dim controllo As Boolean
        Dim commentoControllo As String
        '***
        Dim ArticoloSTD As Dichiarazioni.dati_ferramentaSTD   '----------parametri collegamento STD
        Dim FEconnessioni As ModCalc.tipoAcciaio
        '***
        Dim vite As Gestione_Archivi.CataloghiViti.viti
        Dim tipovite As Gestione_Archivi.CataloghiViti.tipi
        ''' <summary>
        ''' Screw angle in radians; both callers set it to π/4, and every sin, cos and tan in the
        ''' geometry uses it.
        ''' </summary>
        Dim angloVite As Single
        ''' <summary>
        ''' The check copies the checkbox into this field only for Dgambo above 6. The calculation
        ''' copies it always and hands it to calcola_vite as flagPreforo.
        ''' </summary>
        Dim preforo As Boolean
        ''' <summary>
        ''' Partial factors copied from the coeffNorma that definisce_yM_Kmod returns. yMacciaioMat
        ''' divides Fkirk to give Rcd.
        ''' </summary>
        Dim yMacciaioColl As Single
        Dim yMacciaioMat As Single
        Dim yMlegnoColl As Single
        Dim kmod As Single
        ''' <summary>
        ''' When no layout checkbox is ticked, this keeps its default 0, which is incrociate.
        ''' </summary>
        Dim configViti As tipoAncoraggioTF
        Dim configLatViti As tipoLatAncoraggioTF
        ''' <summary>
        ''' Rows of screws (pairs in the crossed layout) per side. It sizes xp and xs and multiplies
        ''' the buckling resistance. It is parsed through CShort, which rounds half to even, so 2.5
        ''' becomes 2.
        ''' </summary>
        Dim Nelementi As Short
        ''' <summary>
        ''' Shear action in N: the form value in kN times 1000, with the sign dropped by Math.Abs.
        ''' </summary>
        Dim FTaglio As Single
        ''' <summary>
        ''' Sections in mm: bp and hp belong to the main beam, bs and hs to the secondary beam.
        ''' </summary>
        Dim bp As Single
        Dim hp As Single
        Dim bs As Single
        Dim hs As Single
        Dim LegnoPrincipale As ParametriLegno_EN14080_EN14081
        Dim LegnoSecondaria As ParametriLegno_EN14080_EN14081
        Dim controllato As Boolean
        ''' <summary>
        ''' Vertical angle of the secondary beam in degrees, range 0 to 15. It raises the
        ''' secondary-side screw-to-grain angle of the Dx screw and lowers that of the Sx screw by
        ''' this amount.
        ''' </summary>
        Dim angoloSecondaria As Single
        ''' <summary>
        ''' Horizontal angle in degrees. It is range-checked below 45 and printed in the report.
        ''' </summary>
        Dim angoloLatSecondaria As Single
        Dim Lappoggio As Single
        Dim dAppoggioIntaglio As Single
        Dim hIntahlio As Single
        ''' <summary>
        ''' Lateral screw coordinates across bs, measured from the beam axis, with xp on one side
        ''' and xs for the opposing crossed screws. Their length follows Nelementi.
        ''' </summary>
        Dim xp() As Single
        Dim xs() As Single
        ''' <summary>
        ''' Vertical offset between the two screw levels of soloTrazioneMulti, a1CG /
        ''' cos(angloVite). With Dfiletto 8 this is 80 / 0.7071 ≈ 113 mm.
        ''' </summary>
        Dim zp As Single
        Dim geometriaConnessioni As Dichiarazioni.GeomConnessioni
        Dim connessione As ModCalc.dati_connessione
        '***
        Dim generali As Dichiarazioni.DatiGenerali
        Dim imgConn As Image
        '***
        Dim verificaConnettori As Processi_calcolo.verifiche
        '***--------------
        Dim LsenzaFiletto As Single
        '------------parametri lato destro
        Dim Lf1 As Single
        Dim Lf2 As Single
        Dim gamma1 As Single
        Dim gamma2 As Single
        Dim mNT As Single
        Dim mNTdx As Single
        Dim mNTdy As Single
        Dim mNT1 As Single
        Dim hNT As Single
        Dim hNT1 As Single
        Dim Lfil1 As Single
        Dim Lfil2 As Single
        ''' <summary>
        ''' Part of hs left below the screws. The shear check treats the rest as restrained:
        ''' hvincolata = hs - distDaIntard.
        ''' </summary>
        Dim distDaIntard As Single
        ''' <summary>
        ''' Head coordinates set for each configViti and carried on the record.
        ''' </summary>
        Dim mNTXdis As Single
        Dim mNTYdis As Single
        '------------parametri lato sinistro
        Dim Lf3 As Single
        Dim Lf4 As Single
        Dim gamma3 As Single
        Dim gamma4 As Single
        Dim mHT As Single
        Dim mHT1 As Single
        Dim hHT As Single
        Dim hHT1 As Single
        Dim Lfil3 As Single
        Dim Lfil4 As Single
        Dim mHTXdis As Single
        Dim mHTYdis As Single
        '------------i seguenti esistono solo in caso di A%=3
        Dim ViteDx_spessoreAncorantoSecondaria As Single
        Dim ViteDx_spessoreAncorantoPrincipale As Single
        Dim ViteSx_spessoreAncorantoPrincipale As Single
        Dim ViteSx_spessoreAncorantoSecondaria As Single

        ''' <summary>
        ''' Screw-to-grain angles in radians for the four screw ends. The main-beam angles are fixed
        ''' at π/2; the secondary-beam angles are π/4 plus or minus the beam angle. Each is passed
        ''' as a3 to calcola_vite and as ang to calcoloInstabilitàVitiTF.
        ''' </summary>
        Dim ViteDx_angoloSecondaria As Single
        Dim ViteDx_angoloPrincipale As Single
        Dim ViteSx_angoloPrincipale As Single
        Dim ViteSx_angoloSecondaria As Single

        ''' <summary>
        ''' Characteristic (K) and design (D) withdrawal resistances of the four screw ends, taken
        ''' from Faktot and FadTot of four calcola_vite runs. The joint uses the smallest value of
        ''' each set.
        ''' </summary>
        Dim resistenzaKviteDxLatoTesta As Single
        Dim resistenzaDviteDxLatoTesta As Single
        Dim resistenzaKviteDxLatoPunta As Single
        Dim resistenzaDviteDxLatoPunta As Single
        Dim resistenzaKviteSxLatoTesta As Single
        Dim resistenzaDviteSxLatoTesta As Single
        Dim resistenzaKviteSxLatoPunta As Single
        Dim resistenzaDviteSxLatoPunta As Single
        ''' <summary>
        ''' Effective number nefe from the fourth calcola_vite run; it is only printed.
        ''' </summary>
        Dim neff As Single
        '--------------
        Dim chk As Single
        Dim Eacc As Single
        Dim Jnocc As Single
        Dim Ncrit As Single
        Dim Nplk As Single
        Dim Lamdak As Single
        Dim k As Single
        Dim kc As Single
        ''' <summary>
        ''' Fkirk is the weakest end's buckling resistance times Nelementi, and Rcd = Fkirk /
        ''' yMacciaioMat. Both cap Max_Fk and Max_Fd in the crossed layouts only.
        ''' </summary>
        Dim Fkirk As Single
        Dim Rcd As Single
        ''' <summary>
        ''' Governing resistances after the buckling cap; Max_Fd is the divisor of the utilisation
        ''' ratio.
        ''' </summary>
        Dim Max_Fk As Single
        Dim Max_Fd As Single
        '**********************************
        Dim kv As Single
        Dim tau As Single
        Dim fvd As Single
        Dim verificaTauSR As Processi_calcolo.verifiche
        Dim verificaTauSA As Processi_calcolo.verifiche
        '********************
        Dim latiCollegamento As Dichiarazioni_Zenrotec.latiZenrotec
        ''' <summary>
        ''' Allowed screw-length range from the geometry. The form shows it, and the check compares
        ''' vite.Lvite against LviteMax.
        ''' </summary>
        Dim LviteMin As Single
        Dim LviteMax As Single
        Dim doSxConsigliata As Single
        Dim doDxConsigliata As Single
        '----------------------
        Dim dbH As Single
        Dim d2GH As Single
        Dim d2GN As Single
        '*****************************************
        Dim a1 As Single
        Dim a2 As Single
        Dim a2rid As Single
        Dim a2i As Single
        Dim a1CG As Single
        Dim a2CG As Single
        Dim ProfMin As Single
        Dim spLegno As Single
        '-----------------------
        Dim ForzaGenarataDaTaglio As Single
        Dim ForzaGeneratadaN As Single
        Dim ForzaAssialeTot As Single
        '----------------
        Shared xa1 As Single = 5
        Shared xa2 As Single = 5
        Shared xa2_rid As Single = 5
        Shared xa2i As Single = 1.5
        Shared xa1CG As Single = 10
        Shared xa2CG As Single = 4
        Shared spMinLegno As Single = 12
        Shared profonditàMinimaInfissione As Single = 8
        '----- indicazioni su fori e perni------
        Dim D1CG As Boolean
        Dim docD1CG As String
        Dim moltD1CG As Single
        Dim D2CG As Boolean
        Dim docD2CG As String
        Dim moltD2CG As Single
        '--------
        Dim viti As Gestione_Archivi.CataloghiViti
        ''' <summary>
        ''' Filled from Dichiarazioni_Zenrotec.vitiAmmesseTUTTOFILETTO by the calculation.
        ''' </summary>
        Dim vitiAmmesse() As Gestione_Archivi.CataloghiViti.tipi
        Dim tipoAncoraggio As TipiTuttoFiletto
        '----------
        Shared dmin As Single = 6
        Shared dmax As Single = 12
        Shared rapportodmin As Single = 0.6
        Shared rapportodmax As Single = 0.75
    End Structure
    '*********************************************************
    Public ArchivioTUTTOFILETTOcorrenti As dati_GiuntiTUTTOFILETTOcorrenti
    '------------
    Public vitiTUTTOFILETTOCorr As Gestione_Archivi.CataloghiViti
    '******************************************
    Public Structure primaVisualizzazioneVGxC
        Dim IstruzioniCorrenti As Boolean
    End Structure
    Public WshowVGxC As primaVisualizzazioneVGxC
    ''' <summary>
    ''' View requested from AzioniAllerteERisultatiSintesi when the joint is not calculated. It is
    ''' chosen from the pass counter below.
    ''' </summary>
    Public WshowTypeVGxC As tipoWshow
    ''' <summary>
    ''' Counts calls that get past the flag test. It is only ever incremented here.
    ''' </summary>
    Public contaPassaggiTFxC As Short

    ''' <summary>
    ''' Entry point for a form text change. It checks the input, calculates only on a passed check,
    ''' and refreshes alerts and the result view through AzioniAllerteERisultatiSintesi.
    ''' </summary>
    Public Sub AzioniControlloEcalcoloTUTTOFILETTOCorrente(ByVal scheda As FormJoint, ByVal testo As String)
        Dim esitoA As Boolean = False
        Dim esitoB As Boolean = False
        '------------
        If testo = "" Then Exit Sub
        ' controllaTUTTOFILETTOCorrenteTrave clears this flag while it runs and sets it again at
        ' the end. A call that arrives in between, for example while it writes form labels, does
        ' nothing.
        If attivaControlloPerCambioTesto Then
            esitoA = controllaTUTTOFILETTOCorrenteTrave(scheda)
            ' The first pass (counter 1) asks for instructions and the third for the 3D view. Pass
            ' 2 and every pass from the fourth on ask for no action.
            contaPassaggiTFxC += 1
            Select Case contaPassaggiTFxC
                Case Is < 2
                    WshowTypeVGxC = tipoWshow.istruzioni
                Case Is = 3
                    WshowTypeVGxC = tipoWshow.view3D
                Case Else
                    WshowTypeVGxC = tipoWshow.nessunaAzione
            End Select
            ' On a passed check and a successful calculation the call gets level 2 and the results
            ' view. Every other outcome gets level 1 with the pass-dependent view.
            If esitoA Then
                esitoB = calcolaGiuntoTUTTOFILETTO_correnteTrave(scheda)
                If esitoB Then
                    AzioniAllerteERisultatiSintesi(scheda, 2, tipoWshow.risultati)
                Else
                    AzioniAllerteERisultatiSintesi(scheda, 1, WshowTypeVGxC)
                End If
            Else
                AzioniAllerteERisultatiSintesi(scheda, 1, WshowTypeVGxC)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the form input for the joint and returns True when every test passes. Messages
    ''' collect in lbx_allerta. It also draws the 3D preview and shows the allowed screw lengths.
    ''' </summary>
    Public Function controllaTUTTOFILETTOCorrenteTrave(ByVal scheda As FormJoint) As Boolean
        Dim tmp As dati_GiuntiTUTTOFILETTOcorrenti
        '-----------
        Dim continua As Boolean = True
        Dim esito As Boolean = True
        '-----------
        attivaControlloPerCambioTesto = False
        '------------
        scheda.lbx_allerta.Items.Clear()
        tmp = New dati_GiuntiTUTTOFILETTOcorrenti
        '--------------**** 
        Try
            ' Select Case True: the first ticked checkbox wins. Index 1 of cmb_VTF_posViti picks
            ' the centred variant; any other index picks the plain one.
            Select Case continua
                Case scheda.chk_VGxconn_1.Checked
                    Select Case scheda.cmb_VTF_posViti.SelectedIndex
                        Case Is = 1
                            tmp.configViti = tipoAncoraggioTF.incrociateCentrate
                        Case Else
                            tmp.configViti = tipoAncoraggioTF.incrociate
                    End Select
                Case scheda.chk_VGxconn_2.Checked
                    Select Case scheda.cmb_VTF_posViti.SelectedIndex
                        Case Is = 1
                            tmp.configViti = tipoAncoraggioTF.soloTrazioneCentrate
                        Case Else
                            tmp.configViti = tipoAncoraggioTF.soloTrazione
                    End Select
                Case scheda.chk_VGxconn_3.Checked
                    tmp.configViti = tipoAncoraggioTF.soloTrazioneMulti
            End Select
            '-----
            Select Case continua
                Case scheda.chk_VGxconn_d1.Checked
                    tmp.configLatViti = tipoLatAncoraggioTF.vicineAlBordo
                Case scheda.chk_VGxconn_d2.Checked
                    tmp.configLatViti = tipoLatAncoraggioTF.LontaneDalBordo
            End Select
            '-----
            tmp.FTaglio = Math.Abs(TxtToSng(scheda.txt_vitiTFcorrTaglio.Text)) * 1000
            If tmp.FTaglio = 0 Then If Not controlla_input_continuo(scheda, controllo.sempreFalse, 0, "- sollecitazioni", "", 0, 0) Then esito = False
            '--
            ArchivioTUTTOFILETTOcorrenti.controllato = scheda.ckb_Connessioni_controllato.Checked
            ArchivioTUTTOFILETTOcorrenti.LegnoSecondaria.indice_Classe = CType(scheda.cmb_vitiTFcorrLegnoSec.Tag(scheda.cmb_vitiTFcorrLegnoSec.SelectedIndex), ParametriLegno_EN14080_EN14081.classe)
            ArchivioTUTTOFILETTOcorrenti.LegnoPrincipale.indice_Classe = CType(scheda.cmb_vitiTFcorrLegnoPrinc.Tag(scheda.cmb_vitiTFcorrLegnoPrinc.SelectedIndex), ParametriLegno_EN14080_EN14081.classe)
            tmp.LegnoPrincipale = ArchivioTUTTOFILETTOcorrenti.LegnoPrincipale
            tmp.LegnoSecondaria = ArchivioTUTTOFILETTOcorrenti.LegnoSecondaria
            '------------
            tmp.bp = TxtToSng(scheda.txt_vitiTFcorrBasePrinc.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, tmp.bp, "base trave principale", "mm", 0, 0) Then esito = False
            tmp.hp = TxtToSng(scheda.txt_vitiTFcorrAltezzaPrinc.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, tmp.hp, "altezza trave principale", "mm", 0, 0) Then esito = False
            tmp.bs = TxtToSng(scheda.txt_vitiTFcorrBaseSec.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, tmp.bs, "base trave secondaria", "mm", 0, 0) Then esito = False
            tmp.hs = TxtToSng(scheda.txt_vitiTFcorrAltezzaSec.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, tmp.hs, "altezza trave secondaria", "mm", 0, 0) Then esito = False
            ' Two tests keep the vertical angle within 0 to AngoloMaxSecondaria (15) degrees, one
            ' for each bound.
            tmp.angoloSecondaria = TxtToSng(scheda.txt_vitiTFcorrAngoloSec1.Text)
            If Not controlla_input_continuo(scheda, controllo.minoreUgualeDi, tmp.angoloSecondaria, "angolo trave secondaria ", "°", dati_GiuntiTUTTOFILETTOcorrenti.AngoloMaxSecondaria, 0) Then esito = False
            If Not controlla_input_continuo(scheda, controllo.maggiorUgualeZero, tmp.angoloSecondaria, "angolo trave secondaria ", "°", 0, 0) Then esito = False
            ' The horizontal angle must be strictly below 45.
            tmp.angoloLatSecondaria = TxtToSng(scheda.txt_vitiTFcorrAngoloSec2.Text)
            If Not controlla_input_continuo(scheda, controllo.minoreDi, tmp.angoloLatSecondaria, "angolo trave-corrente ≥ 45°", "°", 45, 0) Then esito = False
            tmp.Nelementi = CShort(TxtToSng(scheda.txt_vitiTFcorrNPerLato.Text))
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, tmp.Nelementi, "numero elementi", "", 0, 0) Then esito = False
            '-------
            If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, tmp.hp, "altezza principale ≥ secondaria", "mm", tmp.hs, 0) Then esito = False
            '------------
            tmp.viti = vitiTUTTOFILETTOCorr
            ' An empty shank-diameter text box is taken to mean that no connector has been
            ' selected.
            tmp.vite = vitiTUTTOFILETTOCorr.viteCorrente.vite
            If scheda.txt_vitiTFcorrGambo.Text = "" Then If Not controlla_input_continuo(scheda, controllo.sempreFalse, 0, "- selezionare connettore", "", 0, 0) Then esito = False
            tmp.angloVite = Math.PI / 4
            '
            tmp = CType(calcolaGeometriePenetrazioni_TUTTOFILETTO_correnteTrave(tmp), dati_GiuntiTUTTOFILETTOcorrenti)
            If Not tmp.controllo Then If Not controlla_input_continuo(scheda, controllo.sempreFalse, 0, tmp.commentoControllo, "", 0, 0) Then esito = False
            '--------visualizzo le limitazioni
            If tmp.hs > 0 Then
                scheda.lbl_vitiTFcorrLunghMin.Text = Format(tmp.LviteMin, "0")
                scheda.lbl_vitiTFcorrLunghMax.Text = Format(tmp.LviteMax, "0")
            Else
                scheda.lbl_vitiTFcorrLunghMin.Text = ""
                scheda.lbl_vitiTFcorrLunghMax.Text = ""
            End If
            '----------------------
            If esito Then
                '---------------------------------------
                Dim bpmin As Single = arrotondaAsuperioreConObbiettivoN(tmp.mHT + dati_GiuntiTUTTOFILETTOcorrenti.riduzioneLvite, 1)
                If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, tmp.bp, "base minima trave principale (per la vite selezionata) ", "mm", bpmin, 0) Then esito = False
                '------
                Dim hsmin As Single = arrotondaAsuperioreConObbiettivoN(tmp.hNT + tmp.hNT1 + dati_GiuntiTUTTOFILETTOcorrenti.riduzioneLvite, 5)
                If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, tmp.hs, "altezza minima trave secondaria (per la vite selezionata) ", "mm", hsmin, 0) Then esito = False
                '------
                Dim minLf As Single = Math.Min(tmp.Lf2, tmp.Lf4)
                If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, minLf, "penetrazione lato punta ", "mm", tmp.vite.Dfiletto * dati_GiuntiTUTTOFILETTOcorrenti.profonditàMinimaInfissione, 0) Then esito = False
                '---------------------------------------
                If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, tmp.hs, "altezza trave secondaria ", "mm", tmp.vite.Dfiletto * dati_GiuntiTUTTOFILETTOcorrenti.spMinLegno, 0) Then esito = False
                '---------------------------------------
                If Not controlla_input_continuo(scheda, controllo.minoreUgualeDi, tmp.vite.Lvite, "lunghezza vite ", "mm", tmp.LviteMax, 0) Then esito = False
                '--------
                If (tmp.LegnoPrincipale.rk > 500 Or tmp.LegnoSecondaria.rk > 500) And Not scheda.chk_vitiTFcorrPreforo.Checked Then
                    If Not controlla_input_continuo(scheda, controllo.sempreFalse, 0, "- preforatura obbligatoria per massa volumetrica>500 Kg/mc", "", 0, 0) Then esito = False
                End If
                ' A shank above 6 mm also requires pre-drilling. tmp.preforo is copied only inside
                ' this branch, so it stays False for thinner screws.
                If tmp.vite.Dgambo > 6 Then
                    tmp.preforo = scheda.chk_vitiTFcorrPreforo.Checked
                    If Not tmp.preforo Then If Not controlla_input_continuo(scheda, controllo.sempreFalse, 0, "- preforatura obbligatoria per diametro vite>6 mm", "", 0, 0) Then esito = False
                End If
            End If
        Catch
            MessageBox.Show("Errore")
            esito = False
            attivaControlloPerCambioTesto = True
        End Try
        '********grafica************
        Call lanciaGrafica3D(scheda.VPL_1, scheda.VPprint, scheda.monitor3D.VP3D, tmp, tipoCalcoloJoint.AncoraggioTuttofiletto)
        '--------------
        attivaControlloPerCambioTesto = True
        Return esito
    End Function

    ''' <summary>
    ''' Works only on the copy it receives: it fills spacings, length limits, penetrations,
    ''' projections, anchored thicknesses and lateral positions, then returns it. controllo starts
    ''' True, and any failed height or spacing test clears it and leaves a message.
    ''' </summary>
    Public Function calcolaGeometriePenetrazioni_TUTTOFILETTO_correnteTrave(ByVal tmpFerramenta As dati_GiuntiTUTTOFILETTOcorrenti)
        tmpFerramenta.controllo = True
            '--------------
            tmpFerramenta.a1 = tmpFerramenta.vite.Dfiletto * tmpFerramenta.xa1
            tmpFerramenta.a2 = tmpFerramenta.vite.Dfiletto * tmpFerramenta.xa2
            tmpFerramenta.a2i = tmpFerramenta.vite.Dfiletto * tmpFerramenta.xa2i
            tmpFerramenta.a2rid = tmpFerramenta.vite.Dfiletto * tmpFerramenta.xa2_rid
            tmpFerramenta.a1CG = tmpFerramenta.vite.Dfiletto * tmpFerramenta.xa1CG
            tmpFerramenta.a2CG = tmpFerramenta.vite.Dfiletto * tmpFerramenta.xa2CG
            tmpFerramenta.spLegno = tmpFerramenta.vite.Dfiletto * tmpFerramenta.spMinLegno
            tmpFerramenta.ProfMin = tmpFerramenta.vite.Dfiletto * tmpFerramenta.profonditàMinimaInfissione
            '------------- 
            Select Case tmpFerramenta.configViti

                Case tipoAncoraggioTF.incrociate, _
                        tipoAncoraggioTF.soloTrazione, _
                            tipoAncoraggioTF.incrociateCentrate, _
                                tipoAncoraggioTF.soloTrazioneCentrate

                    tmpFerramenta.LviteMin = 100

                    ' Bound from hs along the 45° axis. With hs 240, Dtesta 14 and LincassoSx 0:
                    ' (240 - 15 - 7 × 0.7071) / 0.7071 ≈ 311, before rounding with step 10.
                    Dim LMax1 As Single = arrotondaAinferioreConObbiettivoN(((tmpFerramenta.hs - tmpFerramenta.riduzioneLvite - tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite) - tmpFerramenta.LincassoSx) / Math.Cos(tmpFerramenta.angloVite)), 10)
                    ' Bound from the main base, doubled. With bp 160: (160 - 15) × 2 / 0.7071 ≈
                    ' 410. In this example hs therefore governs LviteMax.
                    Dim LMax2 As Single = arrotondaAinferioreConObbiettivoN(((tmpFerramenta.bp - tmpFerramenta.riduzioneLvite) * 2 / Math.Cos(tmpFerramenta.angloVite)), 10)

                    tmpFerramenta.LviteMax = Math.Min(LMax1, LMax2)

                Case tipoAncoraggioTF.soloTrazioneMulti

                    '*******verifica su altezza trave secondaria: h(sec)>=n*h(meno)[n viti]

                    Dim Max_Lv As Single = 0
                    Dim Lv As Single = 100

                    ' Tries lengths from 100 to 600 in steps of 10 and keeps the last one whose
                    ' two stacked screws, the a1CG gap and the margin fit below hs. With Dfiletto
                    ' 8 and Dtesta 14, Lv 100 gives 38.9 + 113.1 + 35.4 + 10.6 ≈ 198. Lv 110 gives
                    ' ≈ 205, so hs 200 stops the loop with Max_Lv = 100.
                    For Lv = 100 To 600 Step 10
                        Dim hvite_1 As Single
                        Dim hvite_2 As Single
                        Dim hv_1 As Single
                        hvite_1 = (Lv / 2 + tmpFerramenta.LincassoDx + tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite) / Math.Tan(tmpFerramenta.angloVite)) * Math.Sin(tmpFerramenta.angloVite)
                        hvite_2 = Lv / 2 * Math.Sin(tmpFerramenta.angloVite)
                        hv_1 = hvite_1 + tmpFerramenta.a1CG / Math.Cos(tmpFerramenta.angloVite) + hvite_2 + tmpFerramenta.riduzioneLvite * Math.Cos(tmpFerramenta.angloVite)
                        If hv_1 < tmpFerramenta.hs Then
                            '***********asse vite
                            Max_Lv = Lv
                        Else
                            Exit For
                        End If
                    Next
                    ' If even 100 does not fit, Max_Lv stays 0, both limits become 0 and controllo
                    ' fails with a height message.
                    Select Case Max_Lv
                        Case Is >= 100
                            tmpFerramenta.LviteMin = 100
                            tmpFerramenta.LviteMax = arrotondaAinferioreConObbiettivoN(Max_Lv, 10)

                        Case Else
                            tmpFerramenta.LviteMin = 0
                            tmpFerramenta.LviteMax = 0
                            tmpFerramenta.controllo = False
                            tmpFerramenta.commentoControllo = "- altezza trave secondaria insufficiente per 2 connettori sovrapposti"
                    End Select
                    ' Vertical offset between the two levels, used to place the second level.
                    tmpFerramenta.zp = tmpFerramenta.xa1CG * tmpFerramenta.vite.Dfiletto / Math.Cos(tmpFerramenta.angloVite)
            End Select
            '----------
            tmpFerramenta.ViteDx_angoloSecondaria = tmpFerramenta.angloVite + tmpFerramenta.angoloSecondaria * DEG_rad
            ' π/2 as a Single, printed as 90° after conversion by rad_DEG.
            tmpFerramenta.ViteDx_angoloPrincipale = 1.5707964F
            tmpFerramenta.ViteSx_angoloPrincipale = 1.5707964F
            tmpFerramenta.ViteSx_angoloSecondaria = tmpFerramenta.angloVite - tmpFerramenta.angoloSecondaria * DEG_rad
            '------------------
            tmpFerramenta.LsenzaFiletto = tmpFerramenta.vite.Lvite - tmpFerramenta.vite.Lfiletto
            '--------------------------
            tmpFerramenta.Lf1 = tmpFerramenta.vite.Lvite / 2 + tmpFerramenta.LincassoDx + tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite) / Math.Tan(tmpFerramenta.angloVite)
            tmpFerramenta.Lf2 = tmpFerramenta.vite.Lvite / 2
            tmpFerramenta.Lf3 = tmpFerramenta.vite.Lvite / 2 + tmpFerramenta.LincassoSx + tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite) / Math.Tan(tmpFerramenta.angloVite)
            tmpFerramenta.Lf4 = tmpFerramenta.vite.Lvite / 2
            '-----
            tmpFerramenta.gamma1 = tmpFerramenta.angloVite + tmpFerramenta.angoloSecondaria * DEG_rad
            tmpFerramenta.gamma2 = tmpFerramenta.angloVite
            tmpFerramenta.gamma3 = tmpFerramenta.angloVite
            tmpFerramenta.gamma4 = tmpFerramenta.angloVite - tmpFerramenta.angoloSecondaria * DEG_rad
            '-----------lato destra
            tmpFerramenta.mNT = tmpFerramenta.Lf1 * Math.Cos(tmpFerramenta.angloVite) / Math.Cos(tmpFerramenta.angoloSecondaria * DEG_rad)
            tmpFerramenta.mNTdx = tmpFerramenta.mNT * Math.Cos(tmpFerramenta.angoloSecondaria * DEG_rad)  '------asse x globale
            tmpFerramenta.mNTdy = tmpFerramenta.mNT * Math.Sin(tmpFerramenta.angoloSecondaria * DEG_rad)  '------asse y globale
            tmpFerramenta.hNT = tmpFerramenta.Lf1 * Math.Sin(tmpFerramenta.angloVite)
            tmpFerramenta.mNT1 = tmpFerramenta.Lf2 * Math.Cos(tmpFerramenta.angloVite)
            tmpFerramenta.hNT1 = tmpFerramenta.Lf2 * Math.Sin(tmpFerramenta.angloVite)
            ' Point-side threaded length loses both reductions: 150 - 10 - 5 = 135. The head side
            ' takes the thread left over, so Lfiletto 290 gives 290 - 150 - 5 = 135.
            tmpFerramenta.Lfil2 = tmpFerramenta.Lf2 - tmpFerramenta.riduzioneLfilettoInefficaciaPunta - tmpFerramenta.riduzioneLfilettoCalcolo
            tmpFerramenta.Lfil1 = tmpFerramenta.vite.Lfiletto - tmpFerramenta.Lf2 - tmpFerramenta.riduzioneLfilettoCalcolo
            '-----------lato sinistra
            tmpFerramenta.mHT = tmpFerramenta.Lf3 * Math.Cos(tmpFerramenta.angloVite)
            tmpFerramenta.hHT = tmpFerramenta.Lf3 * Math.Sin(tmpFerramenta.angloVite)
            tmpFerramenta.mHT1 = tmpFerramenta.Lf4 * Math.Cos(tmpFerramenta.angloVite)
            tmpFerramenta.hHT1 = tmpFerramenta.Lf4 * Math.Sin(tmpFerramenta.angloVite)
            tmpFerramenta.Lfil4 = tmpFerramenta.Lf4 - tmpFerramenta.riduzioneLfilettoInefficaciaPunta - tmpFerramenta.riduzioneLfilettoCalcolo
            tmpFerramenta.Lfil3 = tmpFerramenta.vite.Lfiletto - tmpFerramenta.Lf4 - tmpFerramenta.riduzioneLfilettoCalcolo
            '------------
            Select Case tmpFerramenta.configViti
                Case tipoAncoraggioTF.incrociate, tipoAncoraggioTF.soloTrazione
                    '----
                    tmpFerramenta.mNTXdis = tmpFerramenta.mNTdx '------asse x globale
                    tmpFerramenta.mNTYdis = tmpFerramenta.mNTdy + tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite)
                    tmpFerramenta.mHTXdis = tmpFerramenta.mHT
                    tmpFerramenta.mHTYdis = tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite)
                    ' Height left below both projections: hs 300 with hNT 109.6 and hNT1 106.1
                    ' leaves about 84 mm.
                    tmpFerramenta.distDaIntard = tmpFerramenta.hs - (tmpFerramenta.hNT + tmpFerramenta.hNT1)
                Case tipoAncoraggioTF.incrociateCentrate, tipoAncoraggioTF.soloTrazioneCentrate
                    '-----
                    tmpFerramenta.mNTXdis = tmpFerramenta.vite.Lvite / 2 * Math.Cos(tmpFerramenta.angloVite)
                    tmpFerramenta.mNTYdis = tmpFerramenta.hs / 2 - tmpFerramenta.vite.Lvite / 2 * Math.Sin(tmpFerramenta.angloVite)
                    tmpFerramenta.mHTXdis = tmpFerramenta.vite.Lvite / 2 * Math.Cos(tmpFerramenta.angloVite)
                    tmpFerramenta.mHTYdis = tmpFerramenta.hs / 2 - tmpFerramenta.vite.Lvite / 2 * Math.Sin(tmpFerramenta.angloVite)
                    tmpFerramenta.distDaIntard = tmpFerramenta.hs / 2 - tmpFerramenta.hNT1
                Case tipoAncoraggioTF.soloTrazioneMulti
                    '----
                    tmpFerramenta.mNTXdis = tmpFerramenta.mNTdx '------asse x globale
                    tmpFerramenta.mNTYdis = tmpFerramenta.mNTdy + tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite)
                    tmpFerramenta.mHTXdis = tmpFerramenta.mHT
                    tmpFerramenta.mHTYdis = tmpFerramenta.vite.Dtesta / 2 * Math.Cos(tmpFerramenta.angloVite)
                    ' The two-level layout also subtracts the a1CG gap between the levels from the
                    ' free height.
                    tmpFerramenta.distDaIntard = tmpFerramenta.hs - (tmpFerramenta.hNT + tmpFerramenta.a1CG + tmpFerramenta.hNT1)
            End Select
            '-------------ancoraggio angolo sec
            tmpFerramenta.ViteDx_spessoreAncorantoSecondaria = tmpFerramenta.Lf1 - tmpFerramenta.LincassoDx - tmpFerramenta.riduzioneLfilettoCalcolo
            tmpFerramenta.ViteDx_spessoreAncorantoPrincipale = tmpFerramenta.Lf2 - tmpFerramenta.riduzioneLfilettoCalcolo - tmpFerramenta.riduzioneLfilettoInefficaciaPunta
            tmpFerramenta.ViteSx_spessoreAncorantoPrincipale = tmpFerramenta.Lf3 - tmpFerramenta.LincassoSx - tmpFerramenta.riduzioneLfilettoCalcolo
            tmpFerramenta.ViteSx_spessoreAncorantoSecondaria = tmpFerramenta.Lf4 - tmpFerramenta.riduzioneLfilettoCalcolo - tmpFerramenta.riduzioneLfilettoInefficaciaPunta
            tmpFerramenta.dbH = tmpFerramenta.bp - tmpFerramenta.mHT
            tmpFerramenta.d2GH = tmpFerramenta.ViteSx_spessoreAncorantoPrincipale / 2 * Math.Cos(tmpFerramenta.angloVite)
            tmpFerramenta.d2GN = tmpFerramenta.ViteDx_spessoreAncorantoSecondaria / 2 * Math.Cos(tmpFerramenta.angloVite)
            '*******************
            'array di xp xs
            '*******************
            Dim bs As Single = tmpFerramenta.bs - (tmpFerramenta.D2CG = True) * tmpFerramenta.vite.Dfiletto
            '*******
            Select Case tmpFerramenta.Nelementi
                Case Is = 0
                    '----------non fare nulla
                Case Is = 1
                    Select Case tmpFerramenta.configViti

                        ' One crossed pair sits at ±(bs/2 - a2CG). With bs 120 and Dfiletto 8 that
                        ' is ±28, and B1 = 120 - 64 = 56 passes the test against a2i = 12.
                        Case tipoAncoraggioTF.incrociate, tipoAncoraggioTF.incrociateCentrate

                            ReDim tmpFerramenta.xp(0)
                            ReDim tmpFerramenta.xs(0)
                            tmpFerramenta.xp(0) = -tmpFerramenta.bs / 2 + tmpFerramenta.a2CG
                            Dim B1 As Single = tmpFerramenta.bs - 2 * tmpFerramenta.a2CG
                            If B1 < tmpFerramenta.a2i Then
                                tmpFerramenta.controllo = False
                                tmpFerramenta.commentoControllo = "- base trave secondaria insufficiente per 1 fila di connettori, (min. = " & Format(2 * tmpFerramenta.a2CG + tmpFerramenta.a2i, "0") & " mm)"
                            End If
                            tmpFerramenta.xs(0) = tmpFerramenta.bs / 2 - tmpFerramenta.a2CG
                            ' dif is the spare width beyond a2i. Here dif = 56 - 12 = 44, so both
                            ' screws move 22 toward the axis to -6 and 6, exactly a2i apart. A
                            ' spare width of 2 mm or less leaves them at the edges.
                            If tmpFerramenta.configLatViti = tipoLatAncoraggioTF.LontaneDalBordo Then
                                Dim dif As Single = B1 - tmpFerramenta.a2i
                                If dif > 2 Then
                                    tmpFerramenta.xp(0) = avvicinaAlCentro(tmpFerramenta.xp(0), dif / 2)
                                    tmpFerramenta.xs(0) = avvicinaAlCentro(tmpFerramenta.xs(0), dif / 2)
                                End If
                            End If

                        ' A single tension row sits on the axis, xp(0) = 0, and needs bs of at
                        ' least 2 × a2CG, which is 64 mm for Dfiletto 8.
                        Case tipoAncoraggioTF.soloTrazione, tipoAncoraggioTF.soloTrazioneMulti, tipoAncoraggioTF.soloTrazioneCentrate

                            ReDim tmpFerramenta.xp(0)
                            tmpFerramenta.xp(0) = 0
                            If tmpFerramenta.bs < tmpFerramenta.a2CG * 2 Then
                                tmpFerramenta.controllo = False
                                tmpFerramenta.commentoControllo = "- base trave secondaria insufficiente per 1 fila di connettori, (min. = " & Format(2 * tmpFerramenta.a2CG, "0") & " mm)"
                            End If
                    End Select
                    '---------------------
                Case Is = 2
                    ReDim tmpFerramenta.xp(1)
                    ReDim tmpFerramenta.xs(1)
                    Select Case tmpFerramenta.configViti

                        Case tipoAncoraggioTF.incrociate, tipoAncoraggioTF.incrociateCentrate

                            ' Two crossed pairs: the outer screws sit at the edges and each inner
                            ' screw lies 1.5 × Dfiletto inside the opposite one. With bs 160 and
                            ' Dfiletto 8: xp = -48, 36 and xs = 48, -36.
                            tmpFerramenta.xp(0) = -tmpFerramenta.bs / 2 + tmpFerramenta.a2CG
                            tmpFerramenta.xs(0) = tmpFerramenta.bs / 2 - tmpFerramenta.a2CG

                            tmpFerramenta.xp(1) = tmpFerramenta.xs(0) - 1.5 * tmpFerramenta.vite.Dfiletto
                            tmpFerramenta.xs(1) = tmpFerramenta.xp(0) + 1.5 * tmpFerramenta.vite.Dfiletto

                            Dim B1 As Single = tmpFerramenta.bs - 2 * tmpFerramenta.a2CG
                            ' The free width between the edge distances must hold a2 + a2i. Here
                            ' B1 = 96 ≥ 52.
                            If B1 < tmpFerramenta.a2 + tmpFerramenta.a2i Then
                                tmpFerramenta.controllo = False
                                tmpFerramenta.commentoControllo = "- base trave secondaria insufficiente per 2 file di connettori, (min. = " & Format(2 * tmpFerramenta.a2CG + tmpFerramenta.a2 + tmpFerramenta.a2i, "0") & " mm)"
                            End If
                            ' In the example dif = |-36 - 36| - (40 - 12) = 44, so each screw
                            ' moves 22 inward, giving xp = -26, 14 and xs = 26, -14.
                            If tmpFerramenta.configLatViti = tipoLatAncoraggioTF.LontaneDalBordo Then
                                Dim dif As Single = Math.Abs(tmpFerramenta.xs(1) - tmpFerramenta.xp(1)) - (tmpFerramenta.a2 - tmpFerramenta.a2i)
                                If dif > 2 Then
                                    tmpFerramenta.xp(0) = avvicinaAlCentro(tmpFerramenta.xp(0), dif / 2)
                                    tmpFerramenta.xp(1) = avvicinaAlCentro(tmpFerramenta.xp(1), dif / 2)
                                    tmpFerramenta.xs(0) = avvicinaAlCentro(tmpFerramenta.xs(0), dif / 2)
                                    tmpFerramenta.xs(1) = avvicinaAlCentro(tmpFerramenta.xs(1), dif / 2)
                                End If
                            End If
                        Case tipoAncoraggioTF.soloTrazione, tipoAncoraggioTF.soloTrazioneMulti, tipoAncoraggioTF.soloTrazioneCentrate

                            ' Two tension rows sit at ±(bs/2 - a2CG), which is ±48 for bs 160.
                            tmpFerramenta.xp(0) = -tmpFerramenta.bs / 2 + tmpFerramenta.a2CG
                            tmpFerramenta.xp(1) = tmpFerramenta.bs / 2 - tmpFerramenta.a2CG

                            Dim B1 As Single = tmpFerramenta.bs - 2 * tmpFerramenta.a2CG
                            If B1 < tmpFerramenta.a2 + tmpFerramenta.a2i Then
                                tmpFerramenta.controllo = False
                                tmpFerramenta.commentoControllo = "- base trave secondaria insufficiente per 2 file di connettori, (min. = " & Format(2 * tmpFerramenta.a2CG + tmpFerramenta.a2, "0") & " mm)"
                            End If
                            If tmpFerramenta.configLatViti = tipoLatAncoraggioTF.LontaneDalBordo Then
                                ' Spare width beyond a2: 96 - 40 = 56, so each row moves 28 inward
                                ' to ±20. xs entries at 0 stay at 0, because avvicinaAlCentro
                                ' returns 0 for 0.
                                Dim dif As Single = Math.Abs(tmpFerramenta.xp(1) - tmpFerramenta.xp(0)) - tmpFerramenta.a2
                                If dif > 2 Then
                                    tmpFerramenta.xp(0) = avvicinaAlCentro(tmpFerramenta.xp(0), dif / 2)
                                    tmpFerramenta.xp(1) = avvicinaAlCentro(tmpFerramenta.xp(1), dif / 2)
                                    tmpFerramenta.xs(0) = avvicinaAlCentro(tmpFerramenta.xs(0), dif / 2)
                                    tmpFerramenta.xs(1) = avvicinaAlCentro(tmpFerramenta.xs(1), dif / 2)
                                End If
                            End If
                    End Select

                Case Else
                    '-------------
                    Dim Baux As Single
                    ' For three or more rows, LontaneDalBordo uses the narrowest width that fits
                    ' the rows, a2 × (N - 1) + a2i + 2 × a2CG, instead of bs. That is 156 mm for N
                    ' 3 and Dfiletto 8.
                    If tmpFerramenta.configLatViti = tipoLatAncoraggioTF.LontaneDalBordo Then
                        Baux = tmpFerramenta.a2 * (tmpFerramenta.Nelementi - 1) + tmpFerramenta.a2i + 2 * tmpFerramenta.a2CG
                    Else
                        Baux = tmpFerramenta.bs
                    End If
                    '--------------
                    ReDim tmpFerramenta.xp(tmpFerramenta.Nelementi - 1)
                    ReDim tmpFerramenta.xs(tmpFerramenta.Nelementi - 1)
                    '-----lato principale z positive e negative
                    Select Case tmpFerramenta.configViti

                        ' End screws are fixed first, and the inner ones are spaced evenly between
                        ' them. With bs 200, N 3, vicineAlBordo and Dfiletto 8: xp(0) = -68 and
                        ' xp(2) = 56, so the step is 124 / 2 = 62 and xp(1) = -6; xs mirrors this
                        ' as 68, 6, -56.
                        Case tipoAncoraggioTF.incrociate, tipoAncoraggioTF.incrociateCentrate

                            tmpFerramenta.xp(0) = -Baux / 2 + tmpFerramenta.a2CG
                            tmpFerramenta.xp(tmpFerramenta.Nelementi - 1) = Baux / 2 - tmpFerramenta.a2CG - tmpFerramenta.a2i
                            tmpFerramenta.xs(0) = Baux / 2 - tmpFerramenta.a2CG
                            tmpFerramenta.xs(tmpFerramenta.Nelementi - 1) = -Baux / 2 + tmpFerramenta.a2CG + tmpFerramenta.a2i

                            ' The spacing test always uses bs, even when Baux is smaller. bs 200
                            ' and N 3 give B1 = 124 and dist = 62 ≥ a2 = 40.
                            Dim B1 As Single = tmpFerramenta.bs - 2 * tmpFerramenta.a2CG - tmpFerramenta.a2i
                            Dim dist As Single = B1 / (tmpFerramenta.Nelementi - 2 + 1)
                            '*******interasse minimo
                            If dist < tmpFerramenta.a2 Then
                                tmpFerramenta.controllo = False
                                tmpFerramenta.commentoControllo = "- base trave secondaria insufficiente per " & tmpFerramenta.Nelementi.ToString & " file di connettori, (min. = " & Format(2 * tmpFerramenta.a2CG + tmpFerramenta.a2 * (tmpFerramenta.Nelementi - 1) + tmpFerramenta.a2i, "0") & " mm)"
                            End If

                            Dim deltaInterass As Single = Math.Abs(tmpFerramenta.xp(0) - tmpFerramenta.xp(tmpFerramenta.Nelementi - 1)) / (tmpFerramenta.Nelementi - 1)
                            For i = 1 To tmpFerramenta.Nelementi - 2
                                tmpFerramenta.xp(i) = tmpFerramenta.xp(i - 1) + deltaInterass
                            Next
                            For i = 1 To tmpFerramenta.Nelementi - 2
                                tmpFerramenta.xs(i) = tmpFerramenta.xs(i - 1) - deltaInterass
                            Next
                            '------

                        Case tipoAncoraggioTF.soloTrazione, tipoAncoraggioTF.soloTrazioneMulti, tipoAncoraggioTF.soloTrazioneCentrate

                            ' Tension rows are symmetric at ±(Baux/2 - a2CG). With bs 200, N 3 and
                            ' vicineAlBordo this gives xp = -68, 0, 68 with a step of 68.
                            tmpFerramenta.xp(0) = -Baux / 2 + tmpFerramenta.a2CG
                            tmpFerramenta.xp(tmpFerramenta.Nelementi - 1) = Baux / 2 - tmpFerramenta.a2CG
                            Dim B1 As Single = tmpFerramenta.bs - 2 * tmpFerramenta.a2CG - tmpFerramenta.a2i
                            Dim dist As Single = B1 / (tmpFerramenta.Nelementi - 2 + 1)
                            '*******interasse minimo
                            If dist < tmpFerramenta.a2 Then
                                tmpFerramenta.controllo = False
                                tmpFerramenta.commentoControllo = "- base trave secondaria insufficiente per " & tmpFerramenta.Nelementi.ToString & " file di connettori, (Bmin. = " & Format(2 * tmpFerramenta.a2CG + tmpFerramenta.a2 * (tmpFerramenta.Nelementi - 1) + tmpFerramenta.a2i, "0") & " mm)"
                            End If
                            '------
                            Dim deltaInterass As Single = Math.Abs(tmpFerramenta.xp(0) - tmpFerramenta.xp(tmpFerramenta.Nelementi - 1)) / (tmpFerramenta.Nelementi - 1)
                            For i = 1 To tmpFerramenta.Nelementi - 2
                                tmpFerramenta.xp(i) = tmpFerramenta.xp(i - 1) + deltaInterass
                            Next
                            For i = 1 To tmpFerramenta.Nelementi - 2
                                tmpFerramenta.xs(i) = tmpFerramenta.xs(i - 1) - deltaInterass
                            Next
                    End Select
            End Select
            Return tmpFerramenta
    End Function

    ''' <summary>
    ''' Moves a coordinate toward zero by |delta| without stopping at zero. (-28, 22) gives -6, but
    ''' (5, 22) crosses the axis to -17.
    ''' </summary>
    Public Function avvicinaAlCentro(ByVal valore As Single, ByVal delta As Single) As Single
        Dim tmp As Single
        Select Case valore
            Case Is > 0
                tmp = valore - Math.Abs(delta)
            Case Is < 0
                tmp = valore + Math.Abs(delta)
            Case Is = 0
                tmp = 0
            ' Reached only by a NaN, which then returns 0.
            Case Else
                '---niente
        End Select
        Return tmp
    End Function

    ''' <summary>
    ''' Rebuilds the full joint from the module record and the form. It then computes geometry, the
    ''' four withdrawal resistances, buckling, the axial force and the secondary shear check, writes
    ''' the report and summary grids, and stores the record. A failed run returns False and sets
    ''' calcoloEseguitoJoint = none.
    ''' </summary>
    Public Function calcolaGiuntoTUTTOFILETTO_correnteTrave(ByVal scheda As FormJoint) As Boolean
        '----------------------
        Dim continua As Boolean = True
        ' Report styles: 4 for a ratio of at most 1, 5 for a ratio above 1.
        Dim livelloAllerta As Short = 4
        Dim livelloErrore As Short = 5
        '---------------
        Try
            '----------------
            calcoloEseguitoJoint = tipoCalcoloJoint.AncoraggioTuttofiletto
            Dim sceltaStile As Short
            Dim tmpNorma As HBS_e_viti.coeffNorma
            Dim kmod As Single
            ' Each output list starts with a compila call whose last argument is True. Every later
            ' row passes False.
            Dim stringheOUT1() As ModCalc.strutturaStringa = Nothing
            compila(stringheOUT1, "", "", "", 1, False, "", True)
            Dim stringaRitornoRisSint() As ModCalc.strutturaStringa = Nothing
            compila(stringaRitornoRisSint, "", "", "", 1, False, "", True)
            Dim stringaRitornoVerSint() As ModCalc.strutturaStringa = Nothing
            compila(stringaRitornoVerSint, "", "", "", 1, False, "", True)
            ' Starts from the module record, which holds the timber classes written by the check.
            ' Every other input is re-read from the form, so the check has to run first.
            Dim tmpGiunto As dati_GiuntiTUTTOFILETTOcorrenti = ArchivioTUTTOFILETTOcorrenti
            ' The With target is a local structure variable, so the whole-record assignments to
            ' tmpGiunto inside it are seen by the later member reads and writes.
            With tmpGiunto
                .tipoAncoraggio = TipiTuttoFiletto.correnteTrave
                '---dati di input comuni
                .generali.classeCarico = CType(scheda.cmb_clsCarico3.SelectedIndex, classeCar)
                .generali.classeServizio = CType(scheda.cmb_classeServ3.SelectedIndex, ClasseServ)
                '---------------------------
                Dim Clegno As ParametriLegno_EN14080_EN14081.classe = ParametriLegno_EN14080_EN14081.minimo(CType(.LegnoPrincipale.CL, ParametriLegno_EN14080_EN14081.classe), CType(.LegnoSecondaria.CL, ParametriLegno_EN14080_EN14081.classe))
                tmpNorma = HBS_e_viti.definisce_yM_Kmod(.generali.classeServizio, .generali.classeCarico, Clegno, ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
                kmod = tmpNorma.kmodLegno
                .yMacciaioColl = tmpNorma.yM2acciaio
                .yMacciaioMat = tmpNorma.yMacciaio
                .yMlegnoColl = tmpNorma.yMlegnoColl
                .kmod = kmod
                '-----disposizione viti
                Select Case continua
                    Case scheda.chk_VGxconn_1.Checked
                        Select Case scheda.cmb_VTF_posViti.SelectedIndex
                            Case Is = 1
                                .configViti = tipoAncoraggioTF.incrociateCentrate
                            Case Else
                                .configViti = tipoAncoraggioTF.incrociate
                        End Select
                    Case scheda.chk_VGxconn_2.Checked
                        Select Case scheda.cmb_VTF_posViti.SelectedIndex
                            Case Is = 1
                                .configViti = tipoAncoraggioTF.soloTrazioneCentrate
                            Case Else
                                .configViti = tipoAncoraggioTF.soloTrazione
                        End Select
                    Case scheda.chk_VGxconn_3.Checked
                        .configViti = tipoAncoraggioTF.soloTrazioneMulti
                End Select
                '-----
                Select Case continua
                    Case scheda.chk_VGxconn_d1.Checked
                        .configLatViti = tipoLatAncoraggioTF.vicineAlBordo
                    Case scheda.chk_VGxconn_d2.Checked
                        .configLatViti = tipoLatAncoraggioTF.LontaneDalBordo
                End Select
                '-----
                .FTaglio = Math.Abs(TxtToSng(scheda.txt_vitiTFcorrTaglio.Text)) * 1000
                .bp = TxtToSng(scheda.txt_vitiTFcorrBasePrinc.Text)
                .hp = TxtToSng(scheda.txt_vitiTFcorrAltezzaPrinc.Text)
                .bs = TxtToSng(scheda.txt_vitiTFcorrBaseSec.Text)
                .hs = TxtToSng(scheda.txt_vitiTFcorrAltezzaSec.Text)
                .Nelementi = CShort(TxtToSng(scheda.txt_vitiTFcorrNPerLato.Text))
                .angoloSecondaria = TxtToSng(scheda.txt_vitiTFcorrAngoloSec1.Text)
                .angoloLatSecondaria = TxtToSng(scheda.txt_vitiTFcorrAngoloSec2.Text)
                .angloVite = Math.PI / 4
                .viti = vitiTUTTOFILETTOCorr
                .vitiAmmesse = Dichiarazioni_Zenrotec.vitiAmmesseTUTTOFILETTO
                .vite = vitiTUTTOFILETTOCorr.viteCorrente.vite
                .preforo = scheda.chk_vitiTFcorrPreforo.Checked
                '-------------------
                tmpGiunto = CType(calcolaGeometriePenetrazioni_TUTTOFILETTO_correnteTrave(tmpGiunto), dati_GiuntiTUTTOFILETTOcorrenti)
                '---------------------------
                Dim tmpViti As dati_GiuntiTUTTOFILETTOcorrenti = CalcolaVitiTUTTOFILETTO(scheda, tmpGiunto, tmpNorma, stringaRitornoVerSint, stringaRitornoRisSint)
                ' A failed resistance run comes back as an empty structure whose tipoAncoraggio is
                ' 0, not correnteTrave.
                If tmpViti.tipoAncoraggio <> TipiTuttoFiletto.correnteTrave Then
                    calcoloEseguitoJoint = tipoCalcoloJoint.none
                    Return False
                End If
                tmpGiunto = tmpViti
                Dim ruotato As Boolean = False
                ' Axial force from the shear. With FTaglio 20000 N: crossed layouts give 20000 ×
                ' 0.7071 ≈ 14142, tension layouts 20000 / 0.7071 ≈ 28284, and the two-level layout
                ' halves that to ≈ 14142. Only the crossed layouts set ruotato.
                Select Case .configViti
                    Case tipoAncoraggioTF.incrociate, tipoAncoraggioTF.incrociateCentrate
                        .ForzaGenarataDaTaglio = .FTaglio * Math.Cos(.angloVite)
                        .ForzaAssialeTot = .ForzaGenarataDaTaglio
                        ruotato = True
                    Case tipoAncoraggioTF.soloTrazione, tipoAncoraggioTF.soloTrazioneCentrate
                        .ForzaGenarataDaTaglio = .FTaglio / Math.Cos(.angloVite)
                        .ForzaAssialeTot = .ForzaGenarataDaTaglio
                    Case tipoAncoraggioTF.soloTrazioneMulti
                        .ForzaGenarataDaTaglio = .FTaglio / Math.Cos(.angloVite)
                        .ForzaAssialeTot = .ForzaGenarataDaTaglio / 2
                End Select
                '--------------------
                .geometriaConnessioni.Max_Fad = min_(min_(.resistenzaDviteDxLatoPunta, .resistenzaDviteDxLatoTesta), min_(.resistenzaDviteSxLatoPunta, .resistenzaDviteSxLatoTesta))
                .geometriaConnessioni.Max_Fak = min_(min_(.resistenzaKviteDxLatoPunta, .resistenzaKviteDxLatoTesta), min_(.resistenzaKviteSxLatoPunta, .resistenzaKviteSxLatoTesta))
                ' continua stays True, so for the crossed layouts the buckling values Fkirk and
                ' Rcd also cap the resistances.
                If Not ruotato Then
                    .Max_Fk = .geometriaConnessioni.Max_Fak
                    .Max_Fd = .geometriaConnessioni.Max_Fad
                Else
                    If ruotato = continua Then
                        .Max_Fk = min_(.geometriaConnessioni.Max_Fak, .Fkirk)
                        .Max_Fd = min_(.geometriaConnessioni.Max_Fad, .Rcd)
                    End If
                End If
                ' Utilisation ratio. With 14142 N against Max_Fd 15000 it is 0.94. A zero Max_Fd
                ' gives Infinity, since Single division does not throw.
                .verificaConnettori.valore = .ForzaAssialeTot / .Max_Fd
                '--------------------
                Dim RkTagliotot As Single
                Dim RdTagliotot As Single
                ' Shear resistance of the joint: crossed and two-level layouts count two screw
                ' directions. Max_Fd 15000 gives 2 × 15000 × 0.7071 ≈ 21213 N, and the
                ' single-direction layouts give half that.
                Select Case .configViti
                    '---------------
                    Case tipoAncoraggioTF.incrociate, tipoAncoraggioTF.incrociateCentrate
                        RkTagliotot = .Max_Fk * 2 * Math.Cos(.angloVite)
                        RdTagliotot = .Max_Fd * 2 * Math.Cos(.angloVite)
                    Case tipoAncoraggioTF.soloTrazione, tipoAncoraggioTF.soloTrazioneCentrate
                        RkTagliotot = .Max_Fk * Math.Cos(.angloVite)
                        RdTagliotot = .Max_Fd * Math.Cos(.angloVite)
                    Case tipoAncoraggioTF.soloTrazioneMulti
                        RkTagliotot = .Max_Fk * 2 * Math.Cos(.angloVite)
                        RdTagliotot = .Max_Fd * 2 * Math.Cos(.angloVite) 'tolto fattore 0.5 (08-10-2013)
                End Select
                '--------------------verifica trave secondaria:
                '---------pre verifiche
                Dim pendenzaIntaglio As Single = 0
                Dim hvincolata As Single = .hs - .distDaIntard
                Dim perX As Single = hvincolata / .hs
                Dim xd As Single = .mNT / 2
                Dim kv1 As Single = 1
                Dim kv2 As Single = .LegnoSecondaria.kn * (1 + (1.1 * pendenzaIntaglio ^ 1.5 / Math.Sqrt(.hs)))
                ' With hs 300, distDaIntard 84.3 and mNT 109.6: perX ≈ 0.719 and xd ≈ 54.8, so kv3
                ' ≈ 17.32 × (0.450 + 0.8 × 0.183 × 0.935) ≈ 10.15. A kn of 5 then gives kvar ≈
                ' 0.49.
                Dim kv3 As Single = Math.Sqrt(.hs) * (Math.Sqrt(perX * (1 - perX)) + 0.8 * (xd / .hs) * Math.Sqrt((1 / perX) - perX ^ 2))
                Dim kvar As Single = kv2 / kv3
                '---------
                .kv = Math.Min(kvar, kv1)
                ' Shear stress on the restrained height: 1.5 × 20000 / (120 × 215.7) ≈ 1.16 N/mm².
                .tau = 1.5 * .FTaglio / (.bs * hvincolata)
                ' For example, fvk 3.5 with kmod 0.8 and a factor of 1.45 gives fvd ≈ 1.93 N/mm²,
                ' so verificaTauSA ≈ 0.60.
                .fvd = .LegnoSecondaria.fvk * .kmod / tmpNorma.yMlegnoMat
                .verificaTauSR.valore = .tau / (.kv * .fvd)
                .verificaTauSA.valore = .tau / .fvd
                '#############################################
                '****DATI DI INGRESSO
                '#############################################
                compila(stringheOUT1, "DATI DI INGRESSO:", "", "", 2, True, "", False)
                compila(stringheOUT1, "Classe di servizio", "cl", tornaClasseSer(.generali.classeServizio), 1, False, "", False)
                compila(stringheOUT1, "Durata carico dominante", "tq", tornaClasseCar(.generali.classeCarico), 1, False, "", False)
                compila(stringheOUT1, "Coefficiente kmod", "kmod", .kmod, 1, False, "", False)
                compila(stringheOUT1, "Azione di taglio di progetto  ", "Fv,d", frmt(.FTaglio * 0.001F, "0.00", 0), 1, False, "KN", False)
                '---------------
                compila(stringheOUT1, "Base trave principale", "B", frmt(.bp, "0", 0), 1, False, "mm", False)
                compila(stringheOUT1, "Altezza trave principale", "H", frmt(.hp, "0", 0), 1, False, "mm", False)
                compila(stringheOUT1, "Tipo legno trave principale ", "", .LegnoPrincipale.testoSintetico, 1, False, "", False)
                '*********************
                compila(stringheOUT1, "Base trave secondaria", "b", frmt(.bs, "0", 0), 1, False, "mm", False)
                compila(stringheOUT1, "Altezza trave secondaria", "h", frmt(.hs, "0", 0), 1, False, "mm", False)
                compila(stringheOUT1, "Angolo vert. trave secondaria", "α", frmt(.angoloSecondaria, "0.00", 0), 1, False, "°", False)
                compila(stringheOUT1, "Angolo orizz. trave secondaria", "β", frmt(.angoloLatSecondaria, "0.00", 0), 1, False, "°", False)
                compila(stringheOUT1, "Tipo legno trave secondaria ", "", .LegnoSecondaria.testoSintetico, 1, False, "", False)
                '---------------
                compila(stringheOut1, "", "", "", 1, True, "", False)
                compila(stringheOut1, "TIPO CONNETTORE: ", "vite " & .viti.viteCorrente.SiglaTipo, .vite.denominazione, 2, True, "", False)
                compila(stringheOut1, "Diametro filetto (nominale) ", "df", Format(.vite.Dfiletto, "0.0"), 1, False, "mm", False)
                compila(stringheOut1, "Diametro gambo ", "dg", Format(.vite.Dgambo, "0.0"), 1, False, "mm", False)
                compila(stringheOut1, "Diametro nocciolo", "dn", Format(.vite.Dnucleo, "0.0"), 1, False, "mm", False)
                compila(stringheOut1, "Diametro testa", "dh", Format(.vite.Dtesta, "0.0"), 1, False, "mm", False)
                compila(stringheOut1, "Lunghezza vite", "lv", Format(.vite.Lvite, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Lunghezza filetto", "lf", Format(.vite.Lfiletto, "0"), 1, False, "mm", False)
                compila(stringheOut1, "GEOMETRIA CONNESSIONE:", "", "", 2, True, "", False)
                ' The count label depends on the layout. The two-level layout prints twice
                ' Nelementi, one screw for each level.
                Select Case .configViti
                    Case tipoAncoraggioTF.incrociate
                        compila(stringheOut1, "Numero di coppie di connettori ", "", .Nelementi, 1, False, "", False)
                    Case tipoAncoraggioTF.soloTrazione, tipoAncoraggioTF.incrociateCentrate, tipoAncoraggioTF.soloTrazioneCentrate
                        compila(stringheOut1, "Numero viti ", "", .Nelementi, 1, False, "", False)
                    Case tipoAncoraggioTF.soloTrazioneMulti
                        compila(stringheOut1, "Numero viti ", "", .Nelementi * 2, 1, False, "", False)
                End Select
                compila(stringheOut1, "Angolo di inserimento viti ", "", Format(.angloVite * 180 / Math.PI, "0.00"), 1, False, "°", False)
                ' Main-beam rows report the Sx screw values: mHT, Lf3, Lf4 and their threaded
                ' lengths, angles and withdrawal resistances.
                compila(stringheOut1, "Viti su trave principale:  ", "", "", 1, True, "", False)
                compila(stringheOut1, "Quota di montaggio su trave principale ", "mHT", Format(.mHT, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Lunghezza penetrazione lato testa ", "", Format(.Lf3, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Lunghezza filettata lato testa ", "tf1", Format(.Lfil3, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Lunghezza penetrazione lato punta ", "", Format(.Lf4, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Lunghezza filettata lato punta ", "tf2", Format(.Lfil4, "0"), 1, False, "mm", False)
                '**********************
                compila(stringheOut1, "Angolo vite/fibra lato testa - trave principale ", "γ2,p", Format(.ViteSx_angoloPrincipale * rad_DEG, "0.00"), 1, False, "°", False)
                compila(stringheOut1, "Angolo vite/fibra lato punta - trave secondaria ", "γ2,s", Format(.ViteSx_angoloSecondaria * rad_DEG, "0.00"), 1, False, "°", False)
                '*******************************
                compila(stringheOut1, "Resistenza caratteristica ad estrazione viti lato testa - trave principale ", "Fax,Rk,3", Format(.resistenzaKviteSxLatoTesta * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut1, "Resistenza caratteristica ad estrazione viti lato punta - trave secondaria ", "Fax,Rk,4", Format(.resistenzaKviteSxLatoPunta * 0.001F, "0.00"), 1, False, "KN", False)
                '**********************
                Select Case .configViti
                    Case tipoAncoraggioTF.incrociate, tipoAncoraggioTF.incrociateCentrate
                        compila(stringheOut1, "Viti su trave secondaria:  ", "", "", 1, True, "", False)
                        compila(stringheOut1, "Quota di montaggio su trave secondaria ", "mNT", Format(.mNT, "0"), 1, False, "mm", False)
                        compila(stringheOut1, "Lunghezza penetrazione lato testa ", "", Format(.Lf1, "0"), 1, False, "mm", False)
                        compila(stringheOut1, "Lunghezza filettata lato testa ", "tf1", Format(.Lfil1, "0"), 1, False, "mm", False)
                        compila(stringheOut1, "Lunghezza penetrazione lato punta ", "", Format(.Lf2, "0"), 1, False, "mm", False)
                        compila(stringheOut1, "Lunghezza filettata lato punta ", "tf2", Format(.Lfil2, "0"), 1, False, "mm", False)
                        compila(stringheOut1, "Angolo vite/fibra lato testa - trave secondaria ", "γ1,s", Format(.ViteDx_angoloSecondaria * rad_DEG, "0.00"), 1, False, "°", False)
                        compila(stringheOut1, "Angolo vite/fibra lato punta - trave principale ", "γ1,p", Format(.ViteDx_angoloPrincipale * rad_DEG, "0.00"), 1, False, "°", False)
                        '*******************************
                        compila(stringheOut1, "Resistenza caratteristica ad estrazione viti lato testa - trave secondaria ", "Fax,Rk,1", Format(.resistenzaKviteDxLatoTesta * 0.001F, "0.00"), 1, False, "KN", False)
                        compila(stringheOut1, "Resistenza caratteristica ad estrazione viti lato punta - trave principale ", "Fax,Rk,2", Format(.resistenzaKviteDxLatoPunta * 0.001F, "0.00"), 1, False, "KN", False)
                        '**********************
                End Select
                '*******************************
                compila(stringheOut1, "Distanza minima vite da bordo ", "a2G", Format(.a2CG, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Distanza minima fra teste viti ", "a2", Format(.a2, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Distanza minima fra viti contrapposte ", "a3", Format(1.5 * .vite.Dfiletto, "0"), 1, False, "mm", False)
                compila(stringheOut1, "ELEMENTO PIÙ SOLLECITATO:  ", "", "", 2, True, "", False)
                compila(stringheOut1, "Forza totale generata dal taglio lungo asse viti ", "Fax,d,tot", Format(.ForzaAssialeTot * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut1, "Numero efficace " & .connessione.STRsingElemento, "nef", Format(.neff, "0.0"), 1, False, "", False)
                compila(stringheOut1, "Resistenza caratteristica totale ad estrazione  ", "Fax,Rk", Format(.geometriaConnessioni.Max_Fak * 0.001F, "0.00"), 1, True, "KN", False)
                ' The buckling row is printed for incrociate, but not for incrociateCentrate.
                Select Case .configViti
                    Case tipoAncoraggioTF.incrociate
                        compila(stringheOut1, "Resistenza caratteristica totale ad instabilità viti nel legno ", "Fki,Rk", Format(.Fkirk * 0.001F, "0.00"), 1, True, "KN", False)
                End Select
                compila(stringheOut1, "Resistenza di design totale ad estrazione ", "Fax,Rd", Format(.geometriaConnessioni.Max_Fad * 0.001F, "0.00"), 1, True, "KN", False)
                compila(stringheOut1, "Resistenza caratteristica a taglio verticale ", "Fv,Rk", Format(RkTagliotot * 0.001F, "0.00"), 1, True, "KN", False)
                ' Headline results are written both to the full report and to the summary list.
                compila(stringaRitornoRisSint, "Resistenza caratteristica a taglio verticale dell'intero collegamento ", "Fv,Rk", Format(RkTagliotot * 0.001F, "0.00"), 1, True, "KN", False)
                compila(stringheOut1, "Resistenza di design a taglio verticale dell'intero collegamento ", "Fv,Rd", Format(RdTagliotot * 0.001F, "0.00"), 1, True, "KN", False)
                compila(stringaRitornoRisSint, "Resistenza di design a taglio verticale dell'intero collegamento ", "Fv,Rd", Format(RdTagliotot * 0.001F, "0.00"), 1, True, "KN", False)
                ' The style follows the ratio: livelloAllerta up to 1, livelloErrore above.
                Select Case .verificaConnettori.valore
                    Case Is <= 1
                        sceltaStile = livelloAllerta
                    Case Else
                        sceltaStile = livelloErrore
                End Select
                compila(stringheOut1, "Grado di sfruttamento della connessione ", "", Format(.verificaConnettori.valore, "0.00"), sceltaStile, True, .verificaConnettori.strVerificato, False)
                compila(stringaRitornoRisSint, "Grado di sfruttamento della connessione ", "", Format(.verificaConnettori.valore, "0.00"), sceltaStile, True, .verificaConnettori.strVerificato, False)
                '**********************verifica trave secondaria**************
                compila(stringheOut1, "VERIFICA A TAGLIO TRAVE SECONDARIA: ", "", "", 2, True, "", False)
                compila(stringheOut1, "Altezza efficace (vincolata) ", "hef", Format(hvincolata, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Altezza non vincolata (al di sotto delle viti) ", "hint", Format(.distDaIntard, "0"), 1, False, "mm", False)
                compila(stringheOut1, "Coefficiente di riduzione", "kv", Format(.kv, "0.00"), 1, False, "", False)
                compila(stringheOut1, "Tensione a taglio in hef", "τ", Format(.tau, "0.00"), 1, False, "N/mm²", False)
                compila(stringheOut1, "Resistenza di design a taglio del legno ", "fv,d", Format(.fvd, "0.00"), 1, False, "N/mm²", False)
                Select Case .verificaTauSR.valore
                    Case Is <= 1
                        sceltaStile = livelloAllerta
                    Case Else
                        sceltaStile = livelloErrore
                End Select
                compila(stringheOut1, "Verifica tensione a taglio trave secondaria ", "", Format(.verificaTauSR.valore, "0.00"), sceltaStile, True, .verificaTauSR.strVerificato, False)
                compila(stringaRitornoRisSint, "Verifica tensione a taglio trave secondaria ", "", Format(.verificaTauSR.valore, "0.00"), sceltaStile, True, .verificaTauSR.strVerificato, False)
                Select Case .verificaTauSA.valore
                    Case Is <= 1
                        sceltaStile = livelloAllerta
                    Case Else
                        sceltaStile = livelloErrore
                End Select
                compila(stringheOut1, "Verifica tensione a taglio solo hef ", "", Format(.verificaTauSA.valore, "0.00"), sceltaStile, True, .verificaTauSA.strVerificato, False)
                compila(stringaRitornoRisSint, "Verifica tensione a taglio solo hef ", "", Format(.verificaTauSA.valore, "0.00"), sceltaStile, True, .verificaTauSA.strVerificato, False)
                '********************
            End With
            ' The result is stored only on this path. An exception leaves the module record as it
            ' was.
            ArchivioTUTTOFILETTOcorrenti = tmpGiunto
            '---------------
            scheda.lbl_allert.Visible = False
            scheda.dgw_RisSint.Height = 130
            '-----------------
            Dim linkStringe() As String = New String() {"Descrizione", "", "", ""}
            Dim linkLarghezze() As Short = New Short() {340, 50, 70, 60}
            abilitaStampa = True
            scriveSuDGWJoint(scheda.dgw_risultati, stringheOut1, linkStringe, linkLarghezze)
            scheda.Tab_graph.SelectedIndex = 2
            ''''''**************************grafica giunto******************
            immagineAngolareSTD.immagine = scheda.pbx_principale.Image
            immagineAngolareSTD.scala = 1
            ModCalc.UltimoOut = stringheOut1
            Dim linkStringeSint() As String = New String() {"", "", "", ""}
            Dim linkLarghezzeSint() As Short = New Short() {340, 50, 70, 60}
            scriveSuDGWJoint(scheda.dgw_RisSint, stringaRitornoRisSint, linkStringeSint, linkLarghezzeSint)
            ModCalc.UltimoOutSint = stringaRitornoRisSint
            scheda.btn_esportaDXF_1.Enabled = True
        Catch
            calcoloEseguitoJoint = tipoCalcoloJoint.none
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs calcola_vite and Calcola_resistenze four times, once per screw end, then four buckling
    ''' cases. It returns the joint with the resistances filled in. Any failed run reports its
    ''' message through controlla_input and returns Nothing.
    ''' </summary>
    Function CalcolaVitiTUTTOFILETTO(ByVal scheda As FormJoint, ByVal GiuntoVGSVGZ As dati_GiuntiTUTTOFILETTOcorrenti, ByVal tmpNorma As HBS_e_viti.coeffNorma, ByRef stringheOut1() As ModCalc.strutturaStringa, ByRef stringheOutSint() As ModCalc.strutturaStringa) As dati_GiuntiTUTTOFILETTOcorrenti
        Dim datiConn As New ModCalc.dati_connessione
        '---------
        ReDim datiConn.Fvrk(6)
        datiConn.Materiale_t1 = ModCalc.materiali.legno
        datiConn.Legno_1 = New ParametriLegno_EN14080_EN14081
        ' The member not under test gets a new timber record with rk 100000; the member under test
        ' takes the real timber and its density.
        datiConn.Legno_1.rk = 100000
        datiConn.MassaVolumetrica_t1 = datiConn.Legno_1.rk
        datiConn.Materiale_t2 = ModCalc.materiali.legno
        datiConn.Legno_2 = GiuntoVGSVGZ.LegnoPrincipale
        datiConn.MassaVolumetrica_t2 = datiConn.Legno_2.rk
        '***********
        datiConn.collegati = ModCalc.tipoCollegati.LegnoLegno
        datiConn.ferramenta = ModCalc.tipoFerramenta.vite
        datiConn.STRelemento = "vite tutto filetto"
        datiConn.Acciaio_viti.fuk = GiuntoVGSVGZ.vite.fuk
        datiConn.tIN1 = 0
        datiConn.tIN2 = 0
        ' The same threaded lengths Lfil1 and Lfil2 serve all four runs, and their sum gives lh
        ' and lFiletto.
        datiConn.t1 = CInt(GiuntoVGSVGZ.Lfil1)
        datiConn.t2 = CInt(GiuntoVGSVGZ.Lfil2)
        datiConn.a1DEG = 0
        datiConn.a2DEG = 0
        datiConn.a1 = 0
        datiConn.a2 = 0
        ' The screw-to-grain angle in radians is passed through a3 and changes for each run.
        datiConn.a3 = GiuntoVGSVGZ.ViteDx_angoloPrincipale
        '****************************
        datiConn.nf = 1
        datiConn.df = 0
        datiConn.nc = GiuntoVGSVGZ.Nelementi
        datiConn.dc = 0
        '---------
        datiConn.spessore_acciaio = 0
        datiConn.spPia = 0
        '------------
        datiConn.d = GiuntoVGSVGZ.vite.Dgambo
        datiConn.dNocciolo = GiuntoVGSVGZ.vite.Dnucleo
        datiConn.dFiletto = GiuntoVGSVGZ.vite.Dfiletto
        datiConn.lh = CInt(GiuntoVGSVGZ.Lfil1 + GiuntoVGSVGZ.Lfil2)
        datiConn.lFiletto = datiConn.lh
        datiConn.dh = GiuntoVGSVGZ.vite.Dtesta
        datiConn.flagPreforo = GiuntoVGSVGZ.preforo
        datiConn.flagSfalsatura = False
        datiConn.flagEstrazione = False
        datiConn.estrazione = 0
        '*************************calcolo condizione 1
        Dim ritornoCalcolo As ModCalc.ritornoCalcoloConnessione = ModCalc.calcola_vite(stringheOut1, datiConn, True)
        If Not ritornoCalcolo.ret Then
            Call controlla_input(scheda, controllo.sempreFalse, 0, ritornoCalcolo.stringaRitorno, 0, 0)
            CalcolaVitiTUTTOFILETTO = Nothing
        Else
            Dim datiCamb As ModCalc.dati_connessione = ritornoCalcolo.RitornoConnessione
            datiCamb = Calcola_resistenze(datiCamb, stringheOut1, stringheOutSint, tmpNorma.kmodLegno, tmpNorma.yMlegnoColl, False)
            GiuntoVGSVGZ.resistenzaKviteDxLatoPunta = datiCamb.Faktot
            GiuntoVGSVGZ.resistenzaDviteDxLatoPunta = datiCamb.FadTot
            ' Run 2: secondary beam as the other member, with the Dx secondary angle, giving the
            ' Dx head-side resistances.
            datiConn.Legno_1 = GiuntoVGSVGZ.LegnoSecondaria
            datiConn.MassaVolumetrica_t1 = datiConn.Legno_1.rk
            datiConn.Legno_2 = New ParametriLegno_EN14080_EN14081
            datiConn.Legno_2.rk = 100000
            datiConn.MassaVolumetrica_t2 = datiConn.Legno_2.rk
            datiConn.a3 = GiuntoVGSVGZ.ViteDx_angoloSecondaria
            '*************************calcolo condizione 2
            ritornoCalcolo = ModCalc.calcola_vite(stringheOut1, datiConn, True)
            If Not ritornoCalcolo.ret Then
                Call controlla_input(scheda, controllo.sempreFalse, 0, ritornoCalcolo.stringaRitorno, 0, 0)
                CalcolaVitiTUTTOFILETTO = Nothing
            Else
                datiCamb = ritornoCalcolo.RitornoConnessione
                datiCamb = Calcola_resistenze(datiCamb, stringheOut1, stringheOutSint, tmpNorma.kmodLegno, tmpNorma.yMlegnoColl, False)
                GiuntoVGSVGZ.resistenzaKviteDxLatoTesta = datiCamb.Faktot
                GiuntoVGSVGZ.resistenzaDviteDxLatoTesta = datiCamb.FadTot
                ' Run 3: secondary beam with the Sx secondary angle, giving the Sx point-side
                ' resistances.
                datiConn.Legno_1 = New ParametriLegno_EN14080_EN14081
                datiConn.Legno_1.rk = 100000
                datiConn.MassaVolumetrica_t1 = datiConn.Legno_1.rk
                datiConn.Legno_2 = GiuntoVGSVGZ.LegnoSecondaria
                datiConn.MassaVolumetrica_t2 = datiConn.Legno_2.rk
                datiConn.a3 = GiuntoVGSVGZ.ViteSx_angoloSecondaria
                '*************************calcolo condizione 3
                ritornoCalcolo = ModCalc.calcola_vite(stringheOut1, datiConn, True)
                If Not ritornoCalcolo.ret Then
                    Call controlla_input(scheda, controllo.sempreFalse, 0, ritornoCalcolo.stringaRitorno, 0, 0)
                    CalcolaVitiTUTTOFILETTO = Nothing
                Else
                    datiCamb = ritornoCalcolo.RitornoConnessione
                    datiCamb = Calcola_resistenze(datiCamb, stringheOut1, stringheOutSint, tmpNorma.kmodLegno, tmpNorma.yMlegnoColl, False)
                    GiuntoVGSVGZ.resistenzaKviteSxLatoPunta = datiCamb.Faktot
                    GiuntoVGSVGZ.resistenzaDviteSxLatoPunta = datiCamb.FadTot
                    ' Run 4: main beam with the Sx main-beam angle, giving the Sx head-side
                    ' resistances. Its nefe becomes neff.
                    datiConn.Legno_1 = GiuntoVGSVGZ.LegnoPrincipale
                    datiConn.MassaVolumetrica_t1 = datiConn.Legno_1.rk
                    datiConn.Legno_2 = New ParametriLegno_EN14080_EN14081
                    datiConn.Legno_2.rk = 100000
                    datiConn.MassaVolumetrica_t2 = datiConn.Legno_2.rk
                    datiConn.a3 = GiuntoVGSVGZ.ViteSx_angoloPrincipale
                    '*************************calcolo condizione 4
                    ritornoCalcolo = ModCalc.calcola_vite(stringheOut1, datiConn, True)
                    If Not ritornoCalcolo.ret Then
                        Call controlla_input(scheda, controllo.sempreFalse, 0, ritornoCalcolo.stringaRitorno, 0, 0)
                        CalcolaVitiTUTTOFILETTO = Nothing
                    Else
                        datiCamb = ritornoCalcolo.RitornoConnessione
                        datiCamb = Calcola_resistenze(datiCamb, stringheOut1, stringheOutSint, tmpNorma.kmodLegno, tmpNorma.yMlegnoColl, False)
                        GiuntoVGSVGZ.resistenzaKviteSxLatoTesta = datiCamb.Faktot
                        GiuntoVGSVGZ.resistenzaDviteSxLatoTesta = datiCamb.FadTot
                        GiuntoVGSVGZ.neff = ritornoCalcolo.RitornoConnessione.nefe
                        '*****************************************
                        Dim F1kisR As Single = calcoloInstabilitàVitiTF(GiuntoVGSVGZ.vite.Dnucleo, GiuntoVGSVGZ.vite.Dfiletto, GiuntoVGSVGZ.LegnoSecondaria.rk, dati_GiuntiTUTTOFILETTOcorrenti.fyk, dati_GiuntiTUTTOFILETTOcorrenti.Ea, GiuntoVGSVGZ.ViteDx_angoloSecondaria)
                        Dim F2kis1R As Single = calcoloInstabilitàVitiTF(GiuntoVGSVGZ.vite.Dnucleo, GiuntoVGSVGZ.vite.Dfiletto, GiuntoVGSVGZ.LegnoPrincipale.rk, dati_GiuntiTUTTOFILETTOcorrenti.fyk, dati_GiuntiTUTTOFILETTOcorrenti.Ea, GiuntoVGSVGZ.ViteDx_angoloPrincipale)
                        Dim Fkis1R As Single = Math.Min(F1kisR, F2kis1R)
                        Dim F4kis As Single = calcoloInstabilitàVitiTF(GiuntoVGSVGZ.vite.Dnucleo, GiuntoVGSVGZ.vite.Dfiletto, GiuntoVGSVGZ.LegnoSecondaria.rk, dati_GiuntiTUTTOFILETTOcorrenti.fyk, dati_GiuntiTUTTOFILETTOcorrenti.Ea, GiuntoVGSVGZ.ViteSx_angoloSecondaria)
                        Dim F3kis As Single = calcoloInstabilitàVitiTF(GiuntoVGSVGZ.vite.Dnucleo, GiuntoVGSVGZ.vite.Dfiletto, GiuntoVGSVGZ.LegnoPrincipale.rk, dati_GiuntiTUTTOFILETTOcorrenti.fyk, dati_GiuntiTUTTOFILETTOcorrenti.Ea, GiuntoVGSVGZ.ViteSx_angoloPrincipale)
                        Dim Fkis34R As Single = Math.Min(F4kis, F3kis)
                        '---------------
                        GiuntoVGSVGZ.Fkirk = Math.Min(Fkis1R, Fkis34R) * GiuntoVGSVGZ.Nelementi
                        GiuntoVGSVGZ.Rcd = GiuntoVGSVGZ.Fkirk / GiuntoVGSVGZ.yMacciaioMat
                        '***********************************
                        CalcolaVitiTUTTOFILETTO = GiuntoVGSVGZ
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Buckling resistance of one screw in timber. The elastic critical load sqrt(k × Ea × J) and
    ''' the plastic load of the core section give a slenderness, which gives a reduction factor.
    ''' </summary>
    Public Function calcoloInstabilitàVitiTF(ByVal dnucleo As Single, ByVal dfiletto As Single, ByVal rk As Single, ByVal fyk As Single, ByVal Ea As Single, ByVal ang As Single) As Single
        '*************instabilità*******************
        Dim Fsnr As Single = Math.PI * dnucleo ^ 2 / 4 * fyk
        ' Bedding stiffness grows with thread diameter, density and angle: the angle term is 1 at
        ' π/2 and 0.75 at π/4. Dfiletto 8, rk 420 and π/2 give ≈ 120.1.
        Dim k As Single = (0.19 + 0.012 * dfiletto) * rk * (ang / Math.PI + 0.5)
        Dim J As Single = Math.PI * dnucleo ^ 4 / 64
        ' J ≈ 30.68 mm⁴ for dnucleo 5, so the critical load is sqrt(120.1 × 210000 × 30.68) ≈
        ' 27819 N and the slenderness sqrt(19635 / 27819) ≈ 0.84.
        Dim Fkis1R_e As Single = (k * Ea * J) ^ 0.5
        Dim l_barra_v As Single = Math.Sqrt(Fsnr / Fkis1R_e)
        ' beta = 0.5 × (1 + 0.49 × 0.64 + 0.706) ≈ 1.01, so kapa = 1 / (1.01 + 0.56) ≈ 0.637 and
        ' the result is ≈ 12508 N.
        Dim beta_v As Double = 0.5 * (1 + 0.49 * (l_barra_v - 0.2) + (l_barra_v ^ 2))
        Dim kapa_v As Single
        Select Case beta_v
            Case Is <= 0.2
                kapa_v = 1
            Case Else
                kapa_v = 1 / (beta_v + Math.Sqrt(beta_v ^ 2 - l_barra_v ^ 2))
        End Select
        Return kapa_v * Fsnr
    End Function

    ''' <summary>
    ''' Linear search returning the index of the first item equal to nome. With no match the
    ''' function returns its default 0, the same as a match on the first item.
    ''' </summary>
    Function tornaIndiceTIPOVITEdaNome(ByVal lsb As ListBox, ByVal nome As String) As Short
        Dim i As Short
        For i = 0 To lsb.Items.Count - 1
            If lsb.Items(i) = nome Then
                tornaIndiceTIPOVITEdaNome = i
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Same search over a ComboBox; an unmatched name also returns 0.
    ''' </summary>
    Function tornaIndiceAziendaDaNome(ByVal cmb As ComboBox, ByVal nome As String) As Short
        Dim i As Short
        For i = 0 To cmb.Items.Count - 1
            If cmb.Items(i) = nome Then
                tornaIndiceAziendaDaNome = i
                Exit For
            End If
        Next
    End Function

End Module
