''' <summary>
''' Checks form input and runs the strength verification of a joint in which two timber members
''' clamp a steel tube and are fastened through it by a grid of BulloneCalibrato and PernoAcciaio
''' connectors. All state lives in the shared structure ArchivioPiedePilastro.
''' controllaPiedePilastro fills and validates it from the form. CalcolaPilastroPiede then rebuilds
''' the connector layout, spreads N, TaglioX and MomentoY over the connectors and MomentoX over the
''' bolts, checks each connector, the washers, the timber and the tube, and writes the reports.
''' Functions that take the structure ByVal return an updated copy, which the caller must assign
''' back.
''' </summary>
Module A6_Joint_PiedePilastro
    <Serializable()> _
    Public Enum tipoCalcoloPiedePilastro
        pilastroTubolare
        pilastroCroce

    End Enum
    <Serializable()> _
    Public Enum tipoConnettoriPiede
        Bulloni
        BulloniEperni

    End Enum

    ''' <summary>
    ''' Single shared instance that every routine in this module reads and writes. Being a
    ''' Structure, it is copied when passed ByVal, so a callee's changes reach it only when the
    ''' returned copy is assigned back.
    ''' </summary>
    Public ArchivioPiedePilastro As A6_Joint_PiedePilastro.dati_PiedePilastro
    ''' <summary>
    ''' Passed to definisceCaratteristicheInsiemeConnessionePilastro. With direzioneY, X and Y of
    ''' each connector are swapped before grouping and centroid work and swapped back in the
    ''' returned geometry; direzioneX skips both swaps.
    ''' </summary>
    Public Enum direzioneFibre
        direzioneX
        direzioneY

    End Enum
    <Serializable()> _
    Public Structure dati_PiedePilastro
        Dim id As String
        Dim tipoGiunto As A6_Joint_PiedePilastro.tipoCalcoloPiedePilastro
        Dim tipoConnettoriPilastro As A6_Joint_PiedePilastro.tipoConnettoriPiede
        ''' <summary>
        ''' Set together with tipoConnettoriPilastro from the radio buttons. It decides which length
        ''' becomes Lconnettore and whether the angle-dependent neff correction is applied to the
        ''' connectors.
        ''' </summary>
        Dim tipoConnettorePrincipale As Ixvalio.ModCalc.tipoFerramenta
        Dim legno_1 As ParametriLegno_EN14080_EN14081
        Dim controllato As Boolean
        ''' <summary>
        ''' These four coefficients are copied from HBS_e_viti.definisce_yM_Kmod at the start of
        ''' each calculation. yMlegnoColl divides every timber, connector and washer resistance;
        ''' yMacciaio enters the tube checks.
        ''' </summary>
        Dim yMacciaioColl As Single
        Dim yMacciaio As Single
        Dim yMlegnoColl As Single
        Dim kmod As Single
        Dim FEbulloni As Ixvalio.ModCalc.tipoAcciaio
        Dim FEperni As Ixvalio.ModCalc.tipoAcciaio
        Dim FEstaffa As Ixvalio.ModCalc.tipoAcciaio
        ''' <summary>
        ''' Read as entered and made positive. They divide the compression and bending strengths in
        ''' the timber member check, so validation requires both to be greater than zero.
        ''' </summary>
        Dim GKcritC As Single
        Dim GKcritM As Single
        ''' <summary>
        ''' Set only for pilastroTubolare, as btrave * 2 + btubo. It feeds Lbulloni and the
        ''' full-length test for pins.
        ''' </summary>
        Dim spessoreTotale As Single
        Dim Dbulloni As Single
        Dim Dperni As Single
        Dim Lbulloni As Single
        Dim Lperni As Single
        Dim Drondella As Single
        Dim incassoBulloni As Single
        ''' <summary>
        ''' Timber thickness t1 that each bolt or pin acts on in one side member. Both values are
        ''' computed at the end of the pilastroTubolare checks and passed on as connessione.t1.
        ''' </summary>
        Dim SpessoreEfficaceBulloni As Single
        Dim SpessoreEfficacePerni As Single
        ''' <summary>
        ''' The grid has ncol columns spaced dcol across htrave, and nfil rows spaced dfil along the
        ''' member; the row nearest the end sits dtesta from it. dbordo is derived rather than read,
        ''' so that the grid is centred across htrave.
        ''' </summary>
        Dim ncol As Single
        Dim dcol As Single
        Dim nfil As Single
        Dim dfil As Single
        Dim dtesta As Single
        Dim dbordo As Single
        ''' <summary>
        ''' Bolt count requested in BulloniEperni mode. The layout can place a different number,
        ''' stored as geometriaConnessioni.numeroBulloni, and that stored count drives the later
        ''' loops.
        ''' </summary>
        Dim nBulloni As Single
        Dim AreaEffRondella As Single
        Dim kc90 As Single
        ''' <summary>
        ''' Washer bearing. Dxef and Dyef are the effective washer dimensions, capped by the
        ''' connector spacings. AreaEffRondella, RkRondella and RdRondella follow from them in
        ''' CalcolaPilastroPiede.
        ''' </summary>
        Dim Dxef As Single
        Dim Dyef As Single
        Dim RkRondella As Single
        Dim RdRondella As Single
        Dim LatiEfficaci As Short
        ''' <summary>
        ''' imgConnettore holds the layout thumbnail drawn by geometriaConnettoriPiedePilastro.
        ''' imgCalcolo and imgStampa are set per joint type by gestioneTipoPilastro.
        ''' </summary>
        Dim imgConnettore As Image
        Dim imgCalcolo As Image
        Dim imgStampa As Image
        Dim geometriaConnessioni As Dichiarazioni.GeomConnessioni
        ''' <summary>
        ''' Drawing entries, one per grid position, in the same column-major order as
        ''' geometriaConnessioni.connettore. CalcolaConnettoriPiedePilastro reads each connector's
        ''' type from here through that shared index.
        ''' </summary>
        Dim connettori As Ixvalio.Joint_Grafica3D.ConnettoriDisegno()
        ''' <summary>
        ''' Angle of the resultant on the most loaded connector. The resistance of every connector
        ''' is then computed with this single angle.
        ''' </summary>
        Dim angoloForzaTot As Single
        Dim verificaConnettori As Ixvalio.Processi_calcolo.verifiche
        Dim verificaSchiacciamentoRondella As Ixvalio.Processi_calcolo.verifiche
        ''' <summary>
        ''' Tube section properties net of holes, and the stresses derived from them. sigmacf is set
        ''' to 0, so the axial force does not enter the tube check.
        ''' </summary>
        Dim Wpy As Single
        Dim Wpx As Single
        Dim Ap As Single
        Dim sigmafx As Single
        Dim sigmafy As Single
        Dim taufx As Single
        Dim taufy As Single
        Dim tauf As Single
        Dim sigmacf As Single
        Dim verPFstaffa As Ixvalio.Processi_calcolo.verifiche
        Dim verTstaffa As Ixvalio.Processi_calcolo.verifiche
        ''' <summary>
        ''' Timber member section properties net of holes, and the stresses derived from them. taulx
        ''' and tauly carry the 1.5 factor for peak shear in a rectangular section.
        ''' </summary>
        Dim Wlx As Single
        Dim Wly As Single
        Dim Al As Single
        Dim sigmalx As Single
        Dim sigmaly As Single
        Dim taulx As Single
        Dim tauly As Single
        Dim sigmacl As Single
        Dim verTl As Ixvalio.Processi_calcolo.verifiche
        Dim verMNl As Ixvalio.Processi_calcolo.verifiche
        Dim W2 As Single
        Dim A2 As Single
        Dim sigma2 As Single
        Dim tau2 As Single
        Dim sigmac2 As Single
        Dim verT2 As Ixvalio.Processi_calcolo.verifiche
        Dim verMN2 As Ixvalio.Processi_calcolo.verifiche
        Dim btrave As Single
        Dim htrave As Single
        Dim btubo As Single
        Dim htubo As Single
        Dim Ltubo As Single
        Dim ss As Single
        Dim sf As Single
        ''' <summary>
        ''' Loads after scaling. Shears and moments are stored as absolute values, while
        ''' sforzoNormale keeps the sign that was typed in.
        ''' </summary>
        Dim TaglioX As Single
        Dim TaglioY As Single
        Dim sforzoNormale As Single
        Dim MomentoX As Single
        Dim MomentoY As Single
        ''' <summary>
        ''' A typed percentage between 0 and 100 becomes a fraction between 0 and 1, so 30 becomes
        ''' 0.3. It weights the secondary component in each combined check.
        ''' </summary>
        Dim aliquotaPartecipazioneMyMx As Single
        Dim SollecitazioniEsterne As EsportaDati.ClsEsporta.DatiCompletiNodo
        Dim usaSollecitazioniEsterne As Boolean
        Dim SollecitazioniEsterneDaVerificare As Passaggio_dati.DatiSelezionatiNodo
        Dim generali As DatiGenerali
        ''' <summary>
        ''' Error channel for calcolaElementiGiuntoPiedePilastro. ret goes False, with a message in
        ''' stringaErrore, when a section-property call fails.
        ''' </summary>
        Dim ret As Boolean
        Dim stringaErrore As String
    End Structure

    ''' <summary>
    ''' Stores the chosen joint type. It loads the matching picture from dirImage into the archive's
    ''' calculation and print images and into the form's main picture box. A value outside the two
    ''' cases changes nothing.
    ''' </summary>
    Public Sub gestioneTipoPilastro(ByVal scheda As FormJoint, ByVal tipo As A6_Joint_PiedePilastro.tipoCalcoloPiedePilastro)
        Select Case tipo
            Case Ixvalio.A6_Joint_PiedePilastro.tipoCalcoloPiedePilastro.pilastroTubolare
                ArchivioPiedePilastro.tipoGiunto = Ixvalio.A6_Joint_PiedePilastro.tipoCalcoloPiedePilastro.pilastroTubolare
                ArchivioPiedePilastro.imgCalcolo = immagineDaFile(dirImage & "\Immagini\Giunto pilastro 1.png")
                ArchivioPiedePilastro.imgStampa = immagineDaFile(dirImage & "\Immagini\Giunto pilastro 1.png")
                scheda.pbx_principale.Image = immagineDaFile(dirImage & "\Immagini\Giunto pilastro 1.png")

            Case Ixvalio.A6_Joint_PiedePilastro.tipoCalcoloPiedePilastro.pilastroCroce
                ArchivioPiedePilastro.tipoGiunto = Ixvalio.A6_Joint_PiedePilastro.tipoCalcoloPiedePilastro.pilastroCroce
                ArchivioPiedePilastro.imgCalcolo = immagineDaFile(dirImage & "\Immagini\Giunto pilastro 2.png")
                ArchivioPiedePilastro.imgStampa = immagineDaFile(dirImage & "\Immagini\Giunto pilastro 2.png")
                scheda.pbx_principale.Image = immagineDaFile(dirImage & "\Immagini\Giunto pilastro 2.png")
        End Select
    End Sub
    ''' <summary>
    ''' Handler run after a form text changes. It does nothing while Carica or inizializza is set,
    ''' when the text is empty, or while attivaControlloPerCambioTesto is False. Otherwise it
    ''' validates, calculates only if validation passed, and reports the outcome through
    ''' AzioniAllerteERisultatiSintesi.
    ''' </summary>
    Public Sub AzioniControlloEcalcoloPiedePilastro(ByVal scheda As FormJoint, ByVal testo As String)
        If Carica = True Or inizializza = True Then Exit Sub
        Dim controllo As Boolean = False
        Dim calcolo As Boolean = False
        If testo = "" Then Exit Sub
        ' controllaPiedePilastro turns this flag off while it runs and back on at each of its
        ' exits. A change event raised during that time therefore returns here without doing any
        ' work.
        If attivaControlloPerCambioTesto = True Then
            controllo = controllaPiedePilastro(scheda)
            If controllo = True Then
                ' CalcolaPilastroPiede returns False on its early exits and when an exception is
                ' caught inside it.
                calcolo = CalcolaPilastroPiede(scheda)
                If calcolo = True Then
                    AzioniAllerteERisultatiSintesi(scheda, tipoAlerta.nessunErrore, tipoWshow.nessunaAzione)
                Else
                    AzioniAllerteERisultatiSintesi(scheda, tipoAlerta.erroredaCalcolo, tipoWshow.nessunaAzione)
                End If
            Else
                ' A failed validation is reported with the same alert kind as a failed
                ' calculation.
                AzioniAllerteERisultatiSintesi(scheda, tipoAlerta.erroredaCalcolo, tipoWshow.nessunaAzione)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each failing check sets the result to False but checking goes on, so every message is
    ''' collected in lbx_allerta. An exception is swallowed, and False is returned.
    ''' </summary>
    Public Function controllaPiedePilastro(ByVal scheda As FormJoint) As Boolean
        ' The flag is cleared first and restored on every exit path below: the early return, the
        ' normal end and the Catch. That keeps the text-change handler quiet while this routine
        ' writes to the form.
        attivaControlloPerCambioTesto = False
        controllaPiedePilastro = True
        ' Messages from controlla_input_continuo accumulate during one pass, so the list starts
        ' empty each time.
        scheda.lbx_allerta.Items.Clear()
        Try
            With ArchivioPiedePilastro
                .ret = True
                ' The list index is stored as the enum value. If nothing is selected the index is
                ' -1, which matches no branch below, and spessoreTotale keeps its earlier value.
                .tipoGiunto = scheda.lst_piePil.SelectedIndex
                .generali.classeCarico = scheda.cmb_clsCarico5.SelectedIndex
                .generali.classeServizio = scheda.cmb_classeServ5.SelectedIndex
                .controllato = scheda.ckb_Connessioni_controllato.Checked
                .legno_1 = New Ixvalio.ParametriLegno_EN14080_EN14081
                ' The combo's Tag is indexed in parallel with its items to get the timber class.
                ' Any exception raised by this lookup is caught, and validation returns False.
                .legno_1.indice_Classe = scheda.cmb_P1_legno.Tag(scheda.cmb_P1_legno.SelectedIndex)
                .FEbulloni = setta_classeAcciaio(scheda.cmb_P1_acciaioBulloni.Text)
                .FEperni = setta_classeAcciaio(scheda.cmb_P1_acciaioPerni.Text)
                .FEstaffa = setta_classeAcciaio(scheda.cmb_P1_acciaioScarpa.Text)

                ' Converts kN to N: 12.5 typed becomes 12500. Math.Abs drops the sign of shears
                ' and moments.
                .TaglioY = Math.Abs(TxtToSng(scheda.txt_P1_Ty.Text)) * 1000
                .TaglioX = Math.Abs(TxtToSng(scheda.txt_P1_Tx.Text)) * 1000
                .sforzoNormale = TxtToSng(scheda.txt_P1_N.Text) * 1000
                ' Converts kN·m to N·mm through two factors of 1000: 12 becomes 12,000,000.
                .MomentoX = Math.Abs(TxtToSng(scheda.txt_P1_Mx.Text)) * 1000 * 1000
                .MomentoY = Math.Abs(TxtToSng(scheda.txt_P1_My.Text)) * 1000 * 1000
                .aliquotaPartecipazioneMyMx = Math.Abs(TxtToSng(scheda.txt_P1_MxyPartecipazione.Text)) / 100
                .GKcritC = Math.Abs(TxtToSng(scheda.txt_P1_Kcc.Text))
                .GKcritM = Math.Abs(TxtToSng(scheda.txt_P1_Kcm.Text))
                ' Sizes are read as typed, without Math.Abs, so a negative value reaches the
                ' positive-value checks below.
                .btrave = TxtToSng(scheda.txt_P1_bp.Text)
                .htrave = TxtToSng(scheda.txt_P1_hp.Text)
                .btubo = TxtToSng(scheda.txt_P1_bt.Text)
                .htubo = TxtToSng(scheda.txt_P1_ht.Text)
                .ss = TxtToSng(scheda.txt_P1_ss.Text)
                .sf = TxtToSng(scheda.txt_P1_sf.Text)


                Select Case .tipoGiunto
                    Case tipoCalcoloPiedePilastro.pilastroTubolare
                        ' Overall thickness of both side members plus the tube: btrave 120 and
                        ' btubo 100 give 340.
                        .spessoreTotale = .btrave * 2 + .btubo


                    Case tipoCalcoloPiedePilastro.pilastroCroce

                End Select

                Dim dbordoINF As Single = GIUNTOglobale.geometriaConnessioni.dBordoInf
                .Dbulloni = TxtToSng(scheda.txt_P1_db.Text)
                .incassoBulloni = TxtToSng(scheda.txt_P1_profIncasso.Text)
                ' The bolt length leaves out the recess depth on both faces: 340 - 2 * 20 = 300.
                .Lbulloni = .spessoreTotale - .incassoBulloni * 2
                .Drondella = TxtToSng(scheda.txt_P1_Drond.Text)


                ' The first checked radio button wins. With neither checked, the previous
                ' connector kinds stay in the archive.
                Select Case True
                    Case scheda.rdb_P1_tipoConn0.Checked
                        .tipoConnettoriPilastro = tipoConnettoriPiede.Bulloni
                        .tipoConnettorePrincipale = Ixvalio.ModCalc.tipoFerramenta.BulloneCalibrato
                    Case scheda.rdb_P1_tipoConn1.Checked
                        .tipoConnettoriPilastro = tipoConnettoriPiede.BulloniEperni
                        .tipoConnettorePrincipale = Ixvalio.ModCalc.tipoFerramenta.PernoAcciaio
                End Select

                ' Pins take the bolt diameter. There is no separate pin-diameter input, so the pin
                ' checks further down test the same number as the bolt checks.
                .Dperni = .Dbulloni
                .Lperni = TxtToSng(scheda.txt_P1_lp.Text)
                .ncol = TxtToSng(scheda.txt_P1_ncolonne.Text)
                .dcol = TxtToSng(scheda.txt_P1_icolonne.Text)
                .nfil = TxtToSng(scheda.txt_P1_nfile.Text)
                .dfil = TxtToSng(scheda.txt_P1_ifile.Text)
                .dtesta = TxtToSng(scheda.txt_P1_distTesta.Text)
                ' Edge distance that centres the columns across htrave: htrave 300, ncol 3 and
                ' dcol 80 give (300 - 160) / 2 = 70. It must be set before
                ' geometriaConnettoriPiedePilastro runs, because that routine places column c at
                ' dbordo + dcol * (c - 1).
                .dbordo = (.htrave - (.ncol - 1) * .dcol) / 2
                ' Tube length that reaches past the last row: dtesta 80, nfil 3, dfil 100 and
                ' Dperni 16 give 80 + 200 + 32 = 312.
                .Ltubo = .dtesta + (.nfil - 1) * .dfil + .Dperni * 2
                ' Spans of the grid from first to last row and from first to last column.
                ' larghColonne sets the minimum tube and member heights checked later.
                .geometriaConnessioni.larghFile = (.nfil - 1) * .dfil
                .geometriaConnessioni.larghColonne = (.ncol - 1) * .dcol
                ' Shows the derived edge distance on the form. This write happens while
                ' attivaControlloPerCambioTesto is False.
                scheda.txt_P1_distBordo.Text = Format(ArchivioPiedePilastro.dbordo, "0")
                .nBulloni = TxtToSng(scheda.txt_P1_nBulloni.Text)
                ' N, Tx and My must all be non-zero before anything else is checked. Otherwise one
                ' message is added, the flag is restored and the routine leaves without building
                ' the geometry or refreshing the 3D view. Tx and My are tested after Math.Abs, N
                ' with its sign.
                If .sforzoNormale = 0 Or .TaglioX = 0 Or .MomentoY = 0 Then
                    If controlla_input_continuo(scheda, Ixvalio.controllo.sempreFalse, 0, "Sollecitazioni minime N, Tx, My") = False Then controllaPiedePilastro = False
                    attivaControlloPerCambioTesto = True
                    Exit Function
                End If
                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .btrave, "base trave") = False Then controllaPiedePilastro = False
                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .htrave, "altezza trave") = False Then controllaPiedePilastro = False
                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .btubo, "base tubolare") = False Then controllaPiedePilastro = False
                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .htubo, "altezza tubolare") = False Then controllaPiedePilastro = False
                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .sf, "spessore h tubolare") = False Then controllaPiedePilastro = False
                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .ss, "spessore b tubolare") = False Then controllaPiedePilastro = False

                ' The layout is rebuilt only when every diameter, count and spacing tested here is
                ' positive; otherwise the previous layout stays. The rebuild runs whether or not
                ' the section checks above passed.
                If (.Dperni <= 0 Or .ncol <= 0 Or .nfil <= 0 Or .dfil <= 0 Or .dcol <= 0 Or .nBulloni <= 0) Then
                Else
                    geometriaConnettoriPiedePilastro()
                End If

                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .GKcritC, "KcritC (K critico compressione)") = False Then controllaPiedePilastro = False
                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .GKcritM, "KcritM (K critico flessione)") = False Then controllaPiedePilastro = False

                Select Case .tipoGiunto
                    Case tipoCalcoloPiedePilastro.pilastroTubolare
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .Dbulloni, "Diametro bulloni") = False Then controllaPiedePilastro = False
                        ' Allowed diameters run from 6 to 30 mm. The > 0 term stops a zero or
                        ' negative diameter, already reported above, from getting a second
                        ' message.
                        If (.Dbulloni > 30 Or .Dbulloni < 6) And .Dbulloni > 0 Then
                            If controlla_input_continuo(scheda, Ixvalio.controllo.sempreFalse, 0, "DIAMETRO NON AMMESSO (ammessi 6-30)") = False Then controllaPiedePilastro = False
                        End If
                        ' The recess must be shallower than the member, so that
                        ' SpessoreEfficaceBulloni = btrave - incassoBulloni stays positive.
                        If .incassoBulloni >= .btrave Then If controlla_input_continuo(scheda, Ixvalio.controllo.sempreFalse, 0, "incasso bulloni") = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .Drondella, "Diametro rondella") = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .Dperni, "Diametro perni") = False Then controllaPiedePilastro = False
                        If (.Dperni > 30 Or .Dperni < 6) And .Dperni > 0 Then
                            If controlla_input_continuo(scheda, Ixvalio.controllo.sempreFalse, 0, "DIAMETRO NON AMMESSO (ammessi 6-30)") = False Then controllaPiedePilastro = False
                        End If
                        ' A pin must be longer than the tube plus one member. With btubo 100 and
                        ' btrave 120 it must exceed 220 mm, which makes SpessoreEfficacePerni
                        ' larger than (220 - 100) / 2 = 60, half the member.
                        Dim larghezzaSupPiano = .btubo + .btrave
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .Lperni, "Lunghezza perni") = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDi, .Lperni, "Lunghezza perni", "mm", larghezzaSupPiano) = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .ncol, "numero colonne bulloni/perni") = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .dcol, "interasse colonne bulloni/perni") = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .nfil, "numero file bulloni/perni") = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .dfil, "interasse file bulloni/perni") = False Then controllaPiedePilastro = False
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreDiZero, .dtesta, "distanza connettori da testa") = False Then controllaPiedePilastro = False

                        Select Case .tipoConnettoriPilastro
                            Case tipoConnettoriPiede.Bulloni
                            Case tipoConnettoriPiede.BulloniEperni
                                ' Mixed mode needs at least one bolt. The layout also forces
                                ' nBulloni to 1 when it is 0.
                                If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreUgualeDi, .nBulloni, "numero bulloni", "", 1) = False Then controllaPiedePilastro = False
                        End Select

                        'aggiunta dei limiti dei connettori in relazione alla sezione trasversale
                        Dim distanze_perni As distanze.distanze_minime = distanze.tornaDistanzeNew(New ModCalc.dati_connessione With {.Pannello = New ParametriPannelliEN636_300_312},
                                                                                  Ixvalio.ModCalc.tipoFerramenta.PernoAcciaio, .btrave, .legno_1.rk, .Dperni)
                        ' The tube height must cover the column span plus 1.5 diameters on each
                        ' side: larghColonne 160 and diameter 16 give 160 + 2 * 24 = 208 mm.
                        Dim larghezzaMinimaPilastro As Single = .geometriaConnessioni.larghColonne + 2 * (1.5 * max_(.Dperni, .Dbulloni))
                        ' The member height must cover the column span plus a4f on each side.
                        Dim larghezzaMinimaMontante As Single = .geometriaConnessioni.larghColonne + 2 * distanze_perni.a4f
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreUgualeDi, .htubo, "altezza tubo", "mm", larghezzaMinimaPilastro) = False Then controllaPiedePilastro = False  'imposta la dimensione della staffa in verifica
                        If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreUgualeDi, .htrave, "altezza montante", "mm", larghezzaMinimaMontante) = False Then controllaPiedePilastro = False 'imposta la larghezza minima del montante laterale (NON verificata)
                        ' The spacing checks run only when no check so far in this pass has
                        ' failed.
                        If controllaPiedePilastro Then
                            If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreUgualeDi, .dcol, "interasse colonne bulloni/perni", "mm", distanze_perni.a2) = False Then controllaPiedePilastro = False
                            If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreUgualeDi, .dfil, "interasse file bulloni/perni", "mm", distanze_perni.a1) = False Then controllaPiedePilastro = False
                            If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreUgualeDi, .dtesta, "distanza connettori da testa", "mm", distanze_perni.a3) = False Then controllaPiedePilastro = False
                            If controlla_input_continuo(scheda, Ixvalio.controllo.maggioreUgualeDi, .dbordo, "distanza connettori da bordi", "mm", distanze_perni.a4c) = False Then controllaPiedePilastro = False
                        End If

                        ' A pin that spans the full thickness acts on the whole member width. A
                        ' shorter pin shares what remains after the tube equally between both
                        ' sides: Lperni 300 and btubo 100 give 100.
                        If .Lperni >= (.btrave * 2 + .btubo) Then
                            .SpessoreEfficacePerni = _
                                .btrave
                        Else
                            .SpessoreEfficacePerni = (.Lperni - .btubo) / 2
                        End If
                        ' A bolt acts on the member width less its recess: 120 - 20 = 100.
                        .SpessoreEfficaceBulloni = .btrave - .incassoBulloni

                        ' Shows the computed minimum spacings next to their inputs.
                        scheda.Label378.Text = Format(distanze_perni.a2, "0")
                        scheda.Label377.Text = Format(distanze_perni.a1, "0")
                        scheda.Label373.Text = Format(distanze_perni.a3, "0")
                        scheda.Label372.Text = Format(distanze_perni.a4c, "0")

                    Case tipoCalcoloPiedePilastro.pilastroCroce
                End Select

            End With
            ' Refreshes the 3D views from the archive whenever no exception occurred, including
            ' when some checks failed.
            lanciaGrafica3D(scheda.VPL_1, scheda.VPprint, scheda.monitor3D.VP3D, ArchivioPiedePilastro, tipoCalcoloJoint.PiedePilastro)
            attivaControlloPerCambioTesto = True
        Catch
            controllaPiedePilastro = False
            attivaControlloPerCambioTesto = True
        End Try
    End Function
    ''' <summary>
    ''' Runs the full calculation on the validated archive, fills the detail and summary grids, and
    ''' returns True. It returns False when a connector or section calculation reports failure or an
    ''' exception is caught. It expects controllaPiedePilastro to have passed, because it rebuilds
    ''' the layout without checking the counts again.
    ''' </summary>
    Public Function CalcolaPilastroPiede(ByVal scheda As FormJoint) As Boolean
        ' Row style codes for compila: 4 when a ratio is below 1, 5 otherwise.
        Dim stampaOK As Short = 4
        Dim sintetica As Short = 5
        Dim stampa As Short
        Dim Sintesi() As ModCalc.strutturaStringa = Nothing
        ' Sintesi and outG each receive this same first call before any rows are added, as out
        ' does before its report. outG gathers the per-connector text but is not shown in a grid
        ' here.
        compila(Sintesi, "", "", "", 1, False, "", True)

        Dim out() As ModCalc.strutturaStringa = Nothing
        Dim outG() As ModCalc.strutturaStringa = Nothing
        compila(outG, "", "", "", 1, False, "", True)
        ' The grids are cleared first, so an early return leaves them empty instead of showing an
        ' old result.
        scheda.dgw_risultati.Rows.Clear()
        scheda.dgw_RisSint.Rows.Clear()

        Try
            calcoloEseguitoJoint = tipoCalcoloJoint.PiedePilastro
            Dim connessione_1 As ModCalc.dati_connessione = New ModCalc.dati_connessione
            Dim connessione_2 As ModCalc.dati_connessione = New ModCalc.dati_connessione

            Dim coeffNorma As HBS_e_viti.coeffNorma

            With ArchivioPiedePilastro

                ' The layout must be rebuilt before each force distribution, because
                ' sollecitazioniSuConnettoriPiedePilastro adds to each connector's neffOriz in
                ' place. A second pass on an old layout would apply the angle correction twice.
                Call geometriaConnettoriPiedePilastro()

                ' The service class, load class and timber class select kmod and the partial
                ' factors. The panel type argument is a fixed value.
                coeffNorma = HBS_e_viti.definisce_yM_Kmod(.generali.classeServizio, .generali.classeCarico, .legno_1.CL, ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
                .kmod = coeffNorma.kmodLegno
                .yMacciaioColl = coeffNorma.yM2acciaio
                .yMlegnoColl = coeffNorma.yMlegnoColl
                .yMacciaio = coeffNorma.yMacciaio

                ' The structure comes back as a new copy, so it is assigned to the shared archive
                ' before the grid reads it.
                ArchivioPiedePilastro = sollecitazioniSuConnettoriPiedePilastro(ArchivioPiedePilastro)

                ' The per-connector grid is filled once forces and Keff exist, but before the
                ' resistances are computed.
                scriveSuSpecialiPiedePilastro(scheda, ArchivioPiedePilastro)

                ' Reset so that the first connector with a positive ratio becomes the governing
                ' one.
                .verificaConnettori.valore = 0
                Dim ritorno As ModCalc.ritornoCalcoloConnessioni

                TolleranzaIntaglioG = 2
                ' For each connector, the resistance comes from CalcolaConnettoriPiedePilastro,
                ' then Rdeff = Rd * Keff and ratio = ForzaRisultante / Rdeff. F 8000 N, Rd 10000 N
                ' and Keff 0.8 give Rdeff 8000 N and a ratio of 1.00, which is not below 1 and so
                ' fails.
                For i = 0 To .geometriaConnessioni.numero - 1
                    ritorno = CalcolaConnettoriPiedePilastro(ArchivioPiedePilastro, outG, Sintesi, i)
                    ' The first failing connector stops everything. Its message is added to the
                    ' alerts, and no later connector, washer or section result is computed.
                    If ritorno.ret = False Then
                        controlla_input(scheda, Ixvalio.controllo.sempreFalse, 0, ritorno.stringaRitorno)
                        Exit Function
                    End If

                    .geometriaConnessioni.connettore(i).Rk = ritorno.RitornoConnessione.Fvarkconn
                    .geometriaConnessioni.connettore(i).Rd = ritorno.RitornoConnessione.FconnRd
                    .geometriaConnessioni.connettore(i).Rdeff = .geometriaConnessioni.connettore(i).Rd * .geometriaConnessioni.connettore(i).Keff
                    .geometriaConnessioni.connettore(i).ver.valore = .geometriaConnessioni.connettore(i).ForzaRisultante / .geometriaConnessioni.connettore(i).Rdeff

                    ' Strict comparison: when two ratios tie, the earlier connector stays
                    ' governing.
                    If ArchivioPiedePilastro.verificaConnettori.valore < .geometriaConnessioni.connettore(i).ver.valore Then
                        .geometriaConnessioni.indicePiuSollecitato = i
                        .geometriaConnessioni.tipoPiuSollecitato = .geometriaConnessioni.connettore(i).tipo
                        .verificaConnettori.valore = .geometriaConnessioni.connettore(i).ver.valore

                        .geometriaConnessioni.Max_Frk = .geometriaConnessioni.connettore(i).Rk
                        .geometriaConnessioni.Max_Frd = .geometriaConnessioni.connettore(i).Rd
                        .geometriaConnessioni.Max_Frdeff = .geometriaConnessioni.connettore(i).Rdeff
                        ' tornaIndiceBullone returns 0 when connector i is not a bolt, and
                        ' Max_distC then shows the first bolt's distance.
                        Dim indebull As Short = tornaIndiceBullone(i)
                        .geometriaConnessioni.Max_distC = .geometriaConnessioni.bulloni(indebull).distDaG
                    End If

                Next
                ' The timber and tube checks use the archive's loads. The result is assigned back
                ' before ret is tested, so a failure still leaves the partial values in the
                ' archive.
                ArchivioPiedePilastro = calcolaElementiGiuntoPiedePilastro(ArchivioPiedePilastro, .sforzoNormale, .MomentoX, .MomentoY, .TaglioX, .TaglioY)
                If ArchivioPiedePilastro.ret = False Then
                    controlla_input(scheda, Ixvalio.controllo.sempreFalse, 0, ArchivioPiedePilastro.stringaErrore)
                    Exit Function
                End If
                ' Two faces bear per bolt, and kc90 is 1. Each effective washer dimension is
                ' Drondella + 60, capped by the spacing, and the area is an ellipse. Drondella 50,
                ' dcol 80 and dfil 100 give 80 and 100, so A = π * 40 * 50 ≈ 6283 mm². With fc90k
                ' 2.5, Rk ≈ 15708 N; with kmod 0.8 and γM 1.3, Rd ≈ 9666 N.
                .LatiEfficaci = 2
                .kc90 = 1
                .Dxef = min_(.Drondella + 60, .dcol)
                .Dyef = min_(.Drondella + 60, .dfil)
                .AreaEffRondella = Math.PI * .Dxef / 2 * .Dyef / 2
                .RkRondella = .AreaEffRondella * .legno_1.fc90k
                .RdRondella = .RkRondella * .kc90 * .kmod / .yMlegnoColl
                .verificaSchiacciamentoRondella.valore = 0


                ' This loop runs to the bolts actually laid out,
                ' geometriaConnessioni.numeroBulloni, not to the user's nBulloni.
                For i = 0 To .geometriaConnessioni.numeroBulloni - 1
                    ' The bolt's axial force is divided by the bearing of both faces: 25000 N /
                    ' (9666 * 2) ≈ 1.29, which fails.
                    .geometriaConnessioni.bulloni(i).verR.valore = .geometriaConnessioni.bulloni(i).ForzaNrisultante / (.RdRondella * .LatiEfficaci)

                    ' The ratio is also copied onto the grid connector that this bolt came from.
                    Dim indiceConn As Short = .geometriaConnessioni.bulloni(i).NumeroDaCuiDeriva
                    .geometriaConnessioni.connettore(indiceConn).verR.valore = .geometriaConnessioni.bulloni(i).verR.valore

                    ' Tracks the highest washer ratio. indiceRondellaPiuDollecitata indexes the
                    ' bulloni array, not connettore.
                    If .verificaSchiacciamentoRondella.valore < .geometriaConnessioni.bulloni(i).verR.valore Then
                        .geometriaConnessioni.indiceRondellaPiuDollecitata = i
                        .geometriaConnessioni.Max_Nbull = .geometriaConnessioni.bulloni(i).ForzaNrisultante
                        .verificaSchiacciamentoRondella.valore = .geometriaConnessioni.bulloni(i).verR.valore
                    End If
                Next


                ' Report rows. Forces were stored in N and N·mm, so * 0.001 gives kN and kN·m, and
                ' * 0.1 gives daN.
                compila(out, "", "", "", 1, False, "", True)

                compila(out, "DATI INGRESSO:", "", "", 2, True)
                compila(out, "Classe di servizio", "cl", GestioneFormZenrotec.tornaClasseSer(.generali.classeServizio))
                compila(out, "Durata carico dominante", "tq", GestioneFormZenrotec.tornaClasseCar(.generali.classeCarico))
                compila(out, "coefficente kmod", "kmod", .kmod)
                compila(out, "Sforzo normale", "N", frmt(.sforzoNormale * 0.001, 0, 0), 1, False, "KN")
                compila(out, "Taglio nel piano", "Ty", frmt(.TaglioY * 0.001, 0, 0), 1, False, "KN")
                compila(out, "Taglio fuori piano", "Tx", frmt(.TaglioX * 0.001, 0, 0), 1, False, "KN")
                compila(out, "Momento nel piano", "My", frmt(.MomentoY * 0.001 * 0.001, 0, 0), 1, False, "KNm")
                compila(out, "Momento fuori piano", "Mx", frmt(.MomentoX * 0.001 * 0.001, 0, 0), 1, False, "KNm")
                compila(out, "Aliquota partecipazione Mx-My", "", frmt(.aliquotaPartecipazioneMyMx * 100, 0, 0), 1, False, "%")
                compila(out, "Caratteristiche PERNI :", "", "", 2, True)
                compila(out, "Numero perni ", "np", .geometriaConnessioni.numeroPerni)
                compila(out, "Tipo acciaio ", "", .FEperni.strClasse)
                compila(out, "Resistenza ultima caratteristica", "fuk", .FEperni.fuk, 1, False, "N/mm²")
                compila(out, "Diametro ", "dp", Format(.Dperni, "0.0"), 1, False, "mm")
                compila(out, "Lunghezza ", "lp", Format(.Lperni, "0"), 1, False, "mm")
                compila(out, "Lunghezza efficace laterale perni", "t1", Format(.SpessoreEfficacePerni, "0"), 1, False, "mm")

                compila(out, "Caratteristiche BULLONI :", "", "", 2, True)
                compila(out, "Numero bulloni ", "nb", .geometriaConnessioni.numeroBulloni)
                compila(out, "Tipo acciaio ", "", .FEbulloni.strClasse)
                compila(out, "Resistenza ultima caratteristica", "fuk", .FEbulloni.fuk, 1, False, "N/mm²")
                compila(out, "Diametro ", "db", Format(.Dbulloni, "0.0"), 1, False, "mm")
                compila(out, "Lunghezza ", "lb", Format(.Lbulloni, "0"), 1, False, "mm")
                compila(out, "Incasso ", "", Format(.incassoBulloni, "0"), 1, False, "mm")
                compila(out, "Diametro rondella ", "", Format(.Drondella, "0"), 1, False, "mm")
                compila(out, "Lunghezza efficace laterale bulloni", "t1", Format(.SpessoreEfficaceBulloni, "0"), 1, False, "mm")

                compila(out, "Geometria connettori:", "", "", 2, True)
                Dim st As String = Format(.geometriaConnessioni.numero, "0")
                compila(out, "Numero totale ", "ntot", st)
                st = Format(.nfil, "0")
                compila(out, "Numero file ", "nf", st)
                st = Format(.dfil, "0")
                compila(out, "Interasse file ", "if", st, 1, False, "mm")
                st = Format(.ncol, "0")
                compila(out, "Numero colonne ", "nc", st)
                st = Format(.dcol, "0")
                compila(out, "Interasse colonne ", "ic", st, 1, False, "mm")
                st = Format(.geometriaConnessioni.dTesta, "0")
                compila(out, "Distanza da testa ", "a3", st)
                st = Format(.dbordo, "0")
                compila(out, "Distanza dal bordo", "a4", st)
                compila(out, "Momento polare connettori nel piano", "Jpy", Format(.geometriaConnessioni.Jp.JP, "0"), 1, False, "mm²")
                compila(out, "Momento polare connettori fuori piano", "Jpx", Format(.geometriaConnessioni.JpFuoriPiano.JP, "0"), 1, False, "mm²")

                compila(out, "Sollecitazioni nel piano (XZ):", "", "", 2, True)
                ' Index and type of the connector with the highest ratio found by the connector
                ' loop.
                compila(out, "ELEMENTO PIU' SOLLECITATO: (" & .geometriaConnessioni.indicePiuSollecitato.ToString & "= " & .geometriaConnessioni.tipoPiuSollecitato.ToString & ")")
                compila(out, "Distanza dal centro di rotazione", "dG", Format(.geometriaConnessioni.Max_dist, "0"), 1, False, "mm")
                compila(out, "Forza generata dal taglio nel piano ", "FTx", Format(.geometriaConnessioni.Max_T * 0.1, "0"), 1, False, "daN")
                compila(out, "Forza generata dallo sforzo normale ", "FN", Format(.geometriaConnessioni.Max_N * 0.1, "0"), 1, False, "daN")
                compila(out, "Forza generata dal momento nel piano ", "FMy", Format(.geometriaConnessioni.Max_M * 0.1, "0"), 1, False, "daN")
                compila(out, "Forza risultante nel piano ", "Ftot", Format(.geometriaConnessioni.Max_F * 0.1, "0"), 3, True, "daN")
                compila(out, "Angolo risultante rispetto alle fibre", "", Format(.geometriaConnessioni.Max_ang * 180 / Math.PI, "0.00"), 1, False, "°")

                ' The governing connector's type names the resistance rows and the check row.
                Dim nomeAzione As String = .geometriaConnessioni.tipoPiuSollecitato.ToString
                compila(out, "Resistenza caratteristica " & nomeAzione, "Fc,Rk", Format(.geometriaConnessioni.Max_Frk * 0.1, "0"), 1, True, "daN")
                compila(out, "Resistenza di design " & nomeAzione, "Fc,Rd", Format(.geometriaConnessioni.Max_Frd * 0.1, "0"), 1, True, "daN")
                compila(out, "Resistenza di design " & nomeAzione & " ridotto per nef", "Fc,Rd'", Format(.geometriaConnessioni.Max_Frdeff * 0.1, "0"), 3, True, "daN")
                compila(out, "Angolo risultante rispetto alle fibre", "", Format(.geometriaConnessioni.Max_ang * 180 / Math.PI, "0.00"), 1, False, "°")
                ' Each check row gets style 4 below 1 and style 5 from 1 upward, and goes to both
                ' the full report and the summary.
                If .verificaConnettori.valore < 1 Then
                    stampa = stampaOK
                Else
                    stampa = sintetica
                End If
                compila(out, "Verifica taglio " & nomeAzione, "", Format(.verificaConnettori.valore, "0.00"), stampa, True, .verificaConnettori.strVerificato)
                compila(Sintesi, "Verifica taglio " & nomeAzione, "", Format(.verificaConnettori.valore, "0.00"), stampa, True, .verificaConnettori.strVerificato)

                compila(out, "Sollecitazioni fuori piano (YZ):", "", "", 2, True)
                ' This index counts bolts in geometriaConnessioni.bulloni, not grid positions.
                compila(out, "ELEMENTO PIU' SOLLECITATO: (" & .geometriaConnessioni.indiceRondellaPiuDollecitata.ToString & ")")
                compila(out, "Distanza dal centro di rotazione", "dG", Format(.geometriaConnessioni.Max_distC, "0"), 1, False, "mm")
                compila(out, "Azione assiale nell'elemento", "Nbull", Format(.geometriaConnessioni.Max_Nbull * 0.1, "0"), 3, True, "daN")
                compila(out, "Area efficace rondella", "Aeff", Format(.AreaEffRondella, "0"), 1, True, "mm2")
                compila(out, "Resistenza caratteristica compressione rondella", "Fc,Rk", Format(.RkRondella * 0.1, "0"), 1, True, "daN")
                compila(out, "Resistenza di design compressione rondella", "Fc,Rd", Format(.RdRondella * 0.1, "0"), 1, True, "daN")
                If .verificaSchiacciamentoRondella.valore < 1 Then
                    stampa = stampaOK
                Else
                    stampa = sintetica
                End If
                compila(out, "Verifica compressione rondella", "", Format(.verificaSchiacciamentoRondella.valore, "0.00"), stampa, True, .verificaSchiacciamentoRondella.strVerificato)
                compila(Sintesi, "Verifica compressione rondella", "", Format(.verificaSchiacciamentoRondella.valore, "0.00"), stampa, True, .verificaSchiacciamentoRondella.strVerificato)

                ' Steel tube section. Areas and moduli are net of holes, and the shear influence ρ
                ' was set during the tube check.
                Select Case .tipoGiunto
                    Case tipoCalcoloPiedePilastro.pilastroTubolare

                        compila(out, "TUBOLARE INTERNO:", "", "", 2, True)
                        compila(out, "Tipo acciaio tubo", "", .FEstaffa.strClasse)
                        compila(out, "Resistenza snervamento", "fyk", .FEstaffa.fyk, 1, False, "N/mm²")
                        compila(out, "Base tubo", "bt", Format(.btubo, "0.0"), 1, False, "mm")
                        compila(out, "Altezza tubo", "ht", Format(.htubo, "0"), 1, False, "mm")
                        compila(out, "Spessore lame verticali", "sa", Format(.ss, "0"), 1, False, "mm")
                        compila(out, "Spessore lame orizzontali", "sf", Format(.sf, "0"), 1, False, "mm")
                        compila(out, "Area depurata da fori", "Aef", Format(.Ap, "0"), 1, False, "mm²")
                        compila(out, "Momento resistente nel piano depurato da fori", "Wyef", Format(.Wpy, "0"), 1, False, "mm³")
                        compila(out, "Momento resistente fuori piano depurato da fori", "Wxef", Format(.Wpx, "0"), 1, False, "mm³")
                        compila(out, "Coeff. sicurezza acciaio", "уM", Format(.yMacciaio, "0.00"))
                        compila(out, "Coeff. influenza Taglio", "ρ", Format(.FEstaffa.ro, "0.00"))
                        If .verTstaffa.valore < 1 Then
                            stampa = stampaOK
                        Else
                            stampa = sintetica
                        End If
                        compila(out, "Verifica taglio tubolare", "", Format(.verTstaffa.valore, "0.00"), stampa, True, .verTstaffa.strVerificato)
                        compila(Sintesi, "Verifica taglio tubolare", "", Format(.verTstaffa.valore, "0.00"), stampa, True, .verTstaffa.strVerificato)

                        If .verPFstaffa.valore < 1 Then
                            stampa = stampaOK
                        Else
                            stampa = sintetica
                        End If
                        compila(out, "Verifica pressoflessione tubolare", "", Format(.verPFstaffa.valore, "0.00"), stampa, True, .verPFstaffa.strVerificato)
                        compila(Sintesi, "Verifica pressoflessione tubolare", "", Format(.verPFstaffa.valore, "0.00"), stampa, True, .verPFstaffa.strVerificato)


                    Case tipoCalcoloPiedePilastro.pilastroCroce
                End Select


                compila(out, "", "", "", 2, True)

                ' Timber member section rows, followed by its shear check and its combined check.
                Select Case .tipoGiunto
                    Case tipoCalcoloPiedePilastro.pilastroTubolare
                        compila(out, "TRAVE LAMELLARE:", "", "", 2, True)
                        compila(out, "Tipo legno", "", .legno_1.materiale)
                        compila(out, "Massa volumetrica legno", "rk", .legno_1.rk, 1, False, "Kg/m³")
                        compila(out, "Base trave", "b", .btrave, 1, False, "mm")
                        compila(out, "Altezza trave", "h", Format(.htrave, "0"), 1, False, "mm")
                        compila(out, "Area depurata da fori", "Aef", Format(.Al, "0"), 1, False, "mm²")
                        compila(out, "Momento resistente nel piano depurato da fori", "Wef", Format(.Wly, "0"), 1, False, "mm³")
                        compila(out, "Momento resistente fuori piano depurato da fori", "Wef", Format(.Wlx, "0"), 1, False, "mm³")
                        If .verTl.valore < 1 Then
                            stampa = stampaOK
                        Else
                            stampa = sintetica
                        End If
                        compila(out, "Verifica taglio travi esterne", "", Format(.verTl.valore, "0.00"), stampa, True, .verTl.strVerificato)
                        compila(Sintesi, "Verifica taglio travi esterne", "", Format(.verTl.valore, "0.00"), stampa, True, .verTl.strVerificato)

                        compila(out, "Coeff. instab. di colonna", "Kcrit,c", Format(.GKcritC, "0"))
                        compila(out, "Coeff. instab. flessionale", "Kcrit,m", Format(.GKcritM, "0"))
                        If .verMNl.valore < 1 Then
                            stampa = stampaOK
                        Else
                            stampa = sintetica
                        End If
                        compila(out, "Verifica pressoflessione travi esterne", "", Format(.verMNl.valore, "0.00"), stampa, True, .verMNl.strVerificato)
                        compila(Sintesi, "Verifica pressoflessione travi esterne", "", Format(.verMNl.valore, "0.00"), stampa, True, .verMNl.strVerificato)

                    Case tipoCalcoloPiedePilastro.pilastroCroce
                End Select

                ' Hides the alert label, sizes the summary grid, writes both reports and switches
                ' both tab controls to their third page.
                scheda.lbl_allert.Visible = False
                scheda.dgw_RisSint.Height = 130
                Dim intestaz() As String = {"Descrizione", "", "", ""}

                Dim dimensColonne() As Int16 = {300, 60, 60, 110}
                abilitaStampa = True
                scriveSuDGWJoint(scheda.dgw_risultati, out, intestaz, dimensColonne)
                scheda.Tab_ris.SelectedIndex = 2
                scheda.Tab_graph.SelectedIndex = 2
                ' The last full report and summary are kept in UltimoOut and UltimoOutSint, and
                ' export is enabled after a completed run.
                UltimoOut = out

                Dim intestaz_sintetica() As String = {"", "", "", ""}
                Dim dimensColonne_sintetica() As Int16 = {300, 60, 60, 110}
                scriveSuDGWJoint(scheda.dgw_RisSint, Sintesi, intestaz_sintetica, dimensColonne_sintetica)
                UltimoOutSint = Sintesi
                scheda.btn_esportaDXF_1.Enabled = True

            End With
        Catch
            ' An exception still records which calculation ran, and the function returns False.
            calcoloEseguitoJoint = tipoCalcoloJoint.PiedePilastro
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the index of the last bolt derived from the given connector. With no match the
    ''' result is 0. The loop runs over the bolts laid out, geometriaConnessioni.numeroBulloni.
    ''' </summary>
    Public Function tornaIndiceBullone(ByVal indexElemento As Int16) As Int16
        ' Each bolt's NumeroDaCuiDeriva is a distinct grid index in both layouts, so at most one
        ' bolt matches.
        For i = 0 To ArchivioPiedePilastro.geometriaConnessioni.numeroBulloni - 1
            If ArchivioPiedePilastro.geometriaConnessioni.bulloni(i).NumeroDaCuiDeriva = indexElemento Then
                tornaIndiceBullone = i
            End If
        Next i
    End Function

    ''' <summary>
    ''' Spreads the loads over the connectors. Each connector takes N/n at angle 0, Tx/n at angle
    ''' PG_2, and My * distDaG / Jp.JP at an angle set from angG. N and T are combined first, then
    ''' composizione_forze adds the moment force. For bolt layouts the row neff rises toward the
    ''' full row count as the resultant angle moves from 0 toward 90°. Keff and the governing values
    ''' are stored, and MomentoX is spread over the bolts as axial forces.
    ''' </summary>
    Public Function sollecitazioniSuConnettoriPiedePilastro(ByVal giunto As Ixvalio.A6_Joint_PiedePilastro.dati_PiedePilastro) _
As Ixvalio.A6_Joint_PiedePilastro.dati_PiedePilastro

        Dim Fmax As Single
        Dim angMax As Single
        Dim distMax As Single
        Dim ElementoMaggioreFR As Single
        Dim MomentoMax As Single
        Dim ForzaTaglioMax As Single
        Dim ForzaNormMax As Single
        Dim kmax As Single

        'imposta azioni su connettori

        For i = 0 To giunto.geometriaConnessioni.numero - 1
            ' Equal shares: N 40000 N over 4 connectors gives 10000 N each. Only TaglioX is spread
            ' here; TaglioY enters only the section checks.
            giunto.geometriaConnessioni.connettore(i).forzaDaN = giunto.sforzoNormale / giunto.geometriaConnessioni.numero
            giunto.geometriaConnessioni.connettore(i).angFibN = 0
            giunto.geometriaConnessioni.connettore(i).ForzaDaT = giunto.TaglioX / giunto.geometriaConnessioni.numero
            giunto.geometriaConnessioni.connettore(i).angFibT = PG_2

            ' The moment share grows with distance from the group centroid G: My 12,000,000 N·mm,
            ' distDaG 100 mm and Jp.JP 40,000 mm² give 30,000 N.
            giunto.geometriaConnessioni.connettore(i).ForzaDaM = (giunto.MomentoY * giunto.geometriaConnessioni.connettore(i).distDaG) / giunto.geometriaConnessioni.Jp.JP
            giunto.geometriaConnessioni.connettore(i).angFibM = angoloPositivo(PG_2 + giunto.geometriaConnessioni.connettore(i).angG)

            ' The N and T shares are combined first: 10000 and 5000 give √(5000² + 10000²) ≈ 11180
            ' N at Atan2(5000, 10000) ≈ 26.6°.
            Dim forzaT As Single = Math.Sqrt((giunto.geometriaConnessioni.connettore(i).ForzaDaT ^ 2) + (giunto.geometriaConnessioni.connettore(i).forzaDaN ^ 2))
            Dim angT As Single = Math.Atan2(giunto.geometriaConnessioni.connettore(i).ForzaDaT, giunto.geometriaConnessioni.connettore(i).forzaDaN)

            ' composizione_forze is called twice with the same arguments, once for the magnitude
            ' and once for the angle.
            giunto.geometriaConnessioni.connettore(i).ForzaRisultante _
                        = composizione_forze(forzaT, angT, giunto.geometriaConnessioni.connettore(i).ForzaDaM, giunto.geometriaConnessioni.connettore(i).angFibM).Risultante

            giunto.geometriaConnessioni.connettore(i).angRisultante _
                        = angoloPositivo(composizione_forze(forzaT, angT, giunto.geometriaConnessioni.connettore(i).ForzaDaM, giunto.geometriaConnessioni.connettore(i).angFibM).angoloCONfibre)

            ' The choice follows tipoConnettorePrincipale of the whole joint. In Bulloni mode
            ' every connector gets the correction; in BulloniEperni mode none does.
            Select Case giunto.tipoConnettorePrincipale
                Case Ixvalio.ModCalc.tipoFerramenta.BulloneCalibrato, Ixvalio.ModCalc.tipoFerramenta.Bullone
                    Dim fila As Short = tornaFilaConnettore(i, giunto)
                    ' Gap between the row count and the row neff set by the geometry routine.
                    ' Asin(|Sin|) folds the angle into 0–90°. A row of 3 with neff 2.4 at 30°
                    ' gains 0.6 / 90 * 30 = 0.2, giving neffOriz 2.6 and Koriz ≈ 0.87. At 90°
                    ' neffOriz reaches 3 and Koriz 1.
                    Dim NeffOriz As Single = giunto.geometriaConnessioni.Fila(fila).numeroElementiFila - giunto.geometriaConnessioni.connettore(i).neffOriz
                    Dim angolo As Single = Math.Asin(Math.Abs(Math.Sin(giunto.geometriaConnessioni.connettore(i).angRisultante)))
                    giunto.geometriaConnessioni.connettore(i).neffOriz = giunto.geometriaConnessioni.connettore(i).neffOriz + (NeffOriz / 90) * (angolo * 180 / Math.PI)

                    giunto.geometriaConnessioni.connettore(i).Koriz = giunto.geometriaConnessioni.connettore(i).neffOriz / giunto.geometriaConnessioni.Fila(fila).numeroElementiFila
                    ' A Koriz above 1 after rounding to two places raises a warning box, and the
                    ' calculation continues.
                    If Math.Round(giunto.geometriaConnessioni.connettore(i).Koriz, 2) > 1 Then
                        MessageBox.Show("Errore di riduzione Neff (salvare e contattare il distributore)", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Case Ixvalio.ModCalc.tipoFerramenta.PernoAcciaio
            End Select

            ' Keff blends Koriz at 0° with 1 at 90°: Koriz 0.7 at 30° gives 0.7 * 0.75 + 0.25 =
            ' 0.775.
            giunto.geometriaConnessioni.connettore(i).Keff = (giunto.geometriaConnessioni.connettore(i).Koriz * Math.Cos(giunto.geometriaConnessioni.connettore(i).angRisultante) ^ 2 _
+ Math.Sin(giunto.geometriaConnessioni.connettore(i).angRisultante) ^ 2)

            ' Trace output appears only when ModCalc.fase_debug is set.
            If Ixvalio.ModCalc.fase_debug = True Then
                Debug.Print(CStr(i))
                Debug.Print(CStr(giunto.geometriaConnessioni.connettore(i).angFibM * 180 / Math.PI))
                Debug.Print(CStr(angT * 180 / Math.PI))
                Debug.Print(CStr(giunto.geometriaConnessioni.connettore(i).angRisultante * 180 / Math.PI))
                Debug.Print(CStr(giunto.geometriaConnessioni.connettore(i).ForzaRisultante))
            End If

            ' Fmax starts at 0 and only a strictly larger resultant replaces it, so ties keep the
            ' earlier connector.
            If Fmax < giunto.geometriaConnessioni.connettore(i).ForzaRisultante Then
                ElementoMaggioreFR = i
                MomentoMax = giunto.geometriaConnessioni.connettore(i).ForzaDaM
                ForzaTaglioMax = giunto.geometriaConnessioni.connettore(i).ForzaDaT
                ForzaNormMax = giunto.geometriaConnessioni.connettore(i).forzaDaN
                Fmax = giunto.geometriaConnessioni.connettore(i).ForzaRisultante
                angMax = giunto.geometriaConnessioni.connettore(i).angRisultante
                kmax = giunto.geometriaConnessioni.connettore(i).Keff
                distMax = giunto.geometriaConnessioni.connettore(i).distDaG
            End If

        Next

        giunto.geometriaConnessioni.Max_M = MomentoMax
        giunto.geometriaConnessioni.Max_T = ForzaTaglioMax
        giunto.geometriaConnessioni.Max_N = ForzaNormMax
        giunto.geometriaConnessioni.Max_F = Fmax
        giunto.geometriaConnessioni.Max_ang = angMax
        giunto.geometriaConnessioni.Max_k = kmax
        giunto.geometriaConnessioni.Max_el = ElementoMaggioreFR
        giunto.geometriaConnessioni.Max_dist = distMax

        ' The governing angle is stored for CalcolaConnettoriPiedePilastro, which uses it for
        ' every connector.
        giunto.angoloForzaTot = angMax


        ' The out-of-plane moment becomes an axial force on the bolts only, proportional to each
        ' bolt's distance from the bolts' centroid. Mx 5,000,000 N·mm, distDaG 100 and
        ' JpFuoriPiano.JP 20,000 give 25,000 N.
        For i = 0 To giunto.geometriaConnessioni.numeroBulloni - 1
            giunto.geometriaConnessioni.bulloni(i).ForzaNrisultante = (giunto.MomentoX * giunto.geometriaConnessioni.bulloni(i).distDaG) / giunto.geometriaConnessioni.JpFuoriPiano.JP
            Dim index As Int16 = giunto.geometriaConnessioni.bulloni(i).NumeroDaCuiDeriva
            ' The bolt's value is copied to its grid connector, where the detail grid shows it as
            ' Nbul.
            giunto.geometriaConnessioni.connettore(index).ForzaNrisultante = giunto.geometriaConnessioni.bulloni(i).ForzaNrisultante

        Next

        Return giunto

    End Function
    ''' <summary>
    ''' Computes the resistance of one connector, chosen by indice, as a timber–steel–timber joint
    ''' with a single connector. Both timbers are legno_1, the steel is btubo thick, and both angles
    ''' equal angoloForzaTot. Text goes into the two ByRef arrays. ret is True only when
    ''' Calcola_resistenze reports success; any other path returns False, which stops
    ''' CalcolaPilastroPiede.
    ''' </summary>
    Public Function CalcolaConnettoriPiedePilastro(ByVal giunto As Ixvalio.A6_Joint_PiedePilastro.dati_PiedePilastro, _
                                           ByRef stringheOut1() As ModCalc.strutturaStringa, ByRef stringheOutSinc() As ModCalc.strutturaStringa, _
                                           ByVal indice As Int16 _
                                          ) As ModCalc.ritornoCalcoloConnessioni
        Dim outTOT As New ModCalc.ritornoCalcoloConnessioni
        Dim retConnessione As New ModCalc.ritornoCalcoloConnessione
        Dim connessione As New ModCalc.dati_connessione
        ' Fvrk gets indices 0 to 6 before the structure is passed on.
        ReDim connessione.Fvrk(6)

        Select Case giunto.tipoGiunto
            Case tipoCalcoloPiedePilastro.pilastroCroce

            Case tipoCalcoloPiedePilastro.pilastroTubolare

                connessione.Legno_1 = giunto.legno_1
                connessione.Legno_2 = giunto.legno_1
                connessione.collegati = ModCalc.tipoCollegati.LegnoAcciaioLegno
                connessione.tIN1 = giunto.btrave
                connessione.tIN2 = giunto.btubo
                ' The angle goes to degrees and back, so a1 and a2 equal angoloForzaTot within
                ' rounding.
                connessione.a1DEG = (giunto.angoloForzaTot * 180 / Math.PI)
                connessione.a2DEG = (giunto.angoloForzaTot * 180 / Math.PI)
                connessione.a1 = (connessione.a1DEG * Math.PI / 180)
                connessione.a2 = (connessione.a2DEG * Math.PI / 180)
                ' One row and one column with no spacing, so each connector is checked on its own;
                ' group effects come in through Keff.
                connessione.nf = 1
                connessione.df = 0
                connessione.nc = 1
                connessione.dc = 0
                connessione.spessore_acciaio = giunto.btubo
                connessione.dh = 0
                connessione.flagPreforo = False
                connessione.flagSfalsatura = False
                connessione.flagEstrazione = False
                connessione.estrazione = 0

                ' The type comes from the drawing array, which shares its index order with
                ' geometriaConnessioni.connettore.
                Select Case giunto.connettori(indice).tipo
                    Case ModCalc.tipoFerramenta.PernoAcciaio
                        connessione.ferramenta = ModCalc.tipoFerramenta.PernoAcciaio
                        connessione.STRelemento = "perni"
                        connessione.STRupElemento = "PERNI"
                        connessione.STRsingElemento = "perno"
                        connessione.Acciaio_perni = giunto.FEperni
                        ' Pins use the pin effective thickness and Lperni. Bolts, in the next
                        ' branch, use their own thickness, Lbulloni and the washer.
                        connessione.t1 = giunto.SpessoreEfficacePerni
                        connessione.t2 = giunto.btubo
                        connessione.d = giunto.Dperni
                        connessione.lh = giunto.Lperni

                        retConnessione = ModCalc.calcola_perno(stringheOut1, connessione)
                        outTOT.RitornoConnessione = ModCalc.Calcola_resistenze(retConnessione.RitornoConnessione, stringheOut1, stringheOutSinc, giunto.kmod, giunto.yMlegnoColl, False)

                        If outTOT.RitornoConnessione.ret = True Then outTOT.ret = outTOT.RitornoConnessione.ret

                    ' A plain Bullone is handled as BulloneCalibrato.
                    Case ModCalc.tipoFerramenta.Bullone, ModCalc.tipoFerramenta.BulloneCalibrato
                        connessione.ferramenta = ModCalc.tipoFerramenta.BulloneCalibrato
                        connessione.STRelemento = "bulloni"
                        connessione.STRupElemento = "BULLONI"
                        connessione.STRsingElemento = "bullone"
                        connessione.Acciaio_bulloni = giunto.FEbulloni
                        connessione.t1 = giunto.SpessoreEfficaceBulloni
                        connessione.t2 = giunto.btubo
                        connessione.d = giunto.Dbulloni
                        connessione.lh = giunto.Lbulloni
                        connessione.contrasto = tipoContrasto.rondella
                        connessione.drond = giunto.Drondella
                        retConnessione = ModCalc.calcola_bullone(stringheOut1, connessione)
                        outTOT.RitornoConnessione = ModCalc.Calcola_resistenze(retConnessione.RitornoConnessione, stringheOut1, stringheOutSinc, giunto.kmod, giunto.yMlegnoColl, False)
                        If outTOT.RitornoConnessione.ret = True Then outTOT.ret = outTOT.RitornoConnessione.ret
                End Select
            Case Else
        End Select

        Return outTOT
    End Function

    ''' <summary>
    ''' Checks the timber members and the steel tube against N, Mx, My, Tx and Ty. Section
    ''' properties net of holes come from Calcolo_caratteristiche. If either call reports failure,
    ''' ret and stringaErrore are set and the remaining arithmetic still runs, but
    ''' CalcolaPilastroPiede stops on that flag before reporting any ratio.
    ''' </summary>
    Public Function calcolaElementiGiuntoPiedePilastro(ByVal giunto As Ixvalio.A6_Joint_PiedePilastro.dati_PiedePilastro, _
                                               ByVal N As Single, ByVal Mx As Single, ByVal My As Single, ByVal Tx As Single, ByVal Ty As Single _
                                              ) As Ixvalio.A6_Joint_PiedePilastro.dati_PiedePilastro

        giunto.ret = True
        giunto.stringaErrore = ""
        'scrive in nmm mN mN
        Dim risultatoLocale As Ixvalio.Calcolo_caratteristiche.Dati_caratteristicheGeometriche
        Select Case giunto.tipoGiunto
            Case tipoCalcoloPiedePilastro.pilastroTubolare


                risultatoLocale = Ixvalio.Calcolo_caratteristiche.calcolaModuliDepuratiDaForiGenerico(
                                           giunto.btrave, giunto.htrave, 2, giunto.ncol, giunto.dcol, giunto.Dperni, 0)

                If risultatoLocale.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = risultatoLocale.stringaErrore
                End If
                giunto.Wlx = risultatoLocale.Wx
                giunto.Wly = risultatoLocale.Wy
                giunto.Al = risultatoLocale.A

                ' Stresses: σ = M / W, τ = 1.5 * T / A and σc = N / A. With A in mm² and forces in
                ' N, the results are in N/mm².
                giunto.sigmalx = Mx / giunto.Wlx
                giunto.sigmaly = My / giunto.Wly
                giunto.taulx = 1.5 * Tx / giunto.Al
                giunto.tauly = 1.5 * Ty / giunto.Al
                giunto.sigmacl = N / giunto.Al
                ' The shear ratio is computed in two combinations, each with one component in full
                ' and the other scaled by aliquotaPartecipazioneMyMx, and the larger is kept. τx
                ' 0.6, τy 0.8 and share 0.3 give 0.646 and 0.820; against fvk 3.5 * 0.8 / 1.3 ≈
                ' 2.15 the ratios are 0.30 and 0.38.
                Dim appVerTl As Single = Math.Sqrt(giunto.taulx ^ 2 + (giunto.tauly * giunto.aliquotaPartecipazioneMyMx) ^ 2) _
                    / (giunto.legno_1.fvk * giunto.kmod / giunto.yMlegnoColl)
                Dim appVerTl2 As Single = Math.Sqrt((giunto.tauly) ^ 2 + (giunto.taulx * giunto.aliquotaPartecipazioneMyMx) ^ 2) _
                    / (giunto.legno_1.fvk * giunto.kmod / giunto.yMlegnoColl)
                giunto.verTl.valore = Ixvalio.Utilità.max_(appVerTl, appVerTl2)

                ' Combined axial and bending: the axial term over KcritC * fc0,d, plus both
                ' bending terms over KcritM * fm,d. The four variants put 0.7 on one bending
                ' direction and the share factor on one direction, covering each pairing, and the
                ' largest is kept.
                Dim appVerMxNy As Single = giunto.sigmacl / (giunto.GKcritC * (giunto.legno_1.fc0k * giunto.kmod / giunto.yMlegnoColl)) _
            + giunto.sigmaly / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl)) _
            + 0.7 * giunto.sigmalx / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl)) * giunto.aliquotaPartecipazioneMyMx


                Dim appVerMxNy2 As Single = giunto.sigmacl / (giunto.GKcritC * (giunto.legno_1.fc0k * giunto.kmod / giunto.yMlegnoColl)) _
                                            + giunto.sigmaly / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl)) * giunto.aliquotaPartecipazioneMyMx _
                                            + 0.7 * giunto.sigmalx / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl))

                Dim appVerMxNy3 As Single = giunto.sigmacl / (giunto.GKcritC * (giunto.legno_1.fc0k * giunto.kmod / giunto.yMlegnoColl)) _
                                            + 0.7 * giunto.sigmaly / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl)) _
                                            + giunto.sigmalx / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl)) * giunto.aliquotaPartecipazioneMyMx

                Dim appVerMxNy4 As Single = giunto.sigmacl / (giunto.GKcritC * (giunto.legno_1.fc0k * giunto.kmod / giunto.yMlegnoColl)) _
                                            + 0.7 * giunto.sigmaly / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl)) * giunto.aliquotaPartecipazioneMyMx _
                                            + giunto.sigmalx / (giunto.GKcritM * (giunto.legno_1.fmk * giunto.kmod / giunto.yMlegnoColl))

                giunto.verMNl.valore = Math.Max(Math.Max(appVerMxNy, appVerMxNy2), Math.Max(appVerMxNy3, appVerMxNy4))


                risultatoLocale = Ixvalio.Calcolo_caratteristiche.calcolaModuliDepuratiDaForiTuboGenerico(
                giunto.ss, giunto.htubo, giunto.sf, giunto.btubo, giunto.ncol, giunto.Dperni, giunto.dcol, 1)
                'scrive in mm
                If risultatoLocale.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = risultatoLocale.stringaErrore
                End If
                giunto.Wpy = risultatoLocale.Wy
                giunto.Wpx = risultatoLocale.Wx
                giunto.Ap = risultatoLocale.A

                ' Tube stresses: bending is M / W, shear is T / A without the 1.5 factor, and the
                ' two shears combine as √(τx² + τy²).
                giunto.sigmafx = Mx / giunto.Wpx
                giunto.sigmafy = My / giunto.Wpy
                giunto.taufx = Tx / giunto.Ap
                giunto.taufy = Ty / giunto.Ap
                giunto.tauf = Math.Sqrt(giunto.taufx ^ 2 + giunto.taufy ^ 2)
                giunto.sigmacf = 0

                ' The net area is split in proportion to the two sides: Ap 4000, htubo 200 and
                ' btubo 100 give 2667 mm² for Ty and 1333 mm² for Tx. Each shear capacity is area
                ' * fyk / (√3 * γM), so fyk 355 and γM 1.05 give about 521 kN and 260 kN. The two
                ' ratios are then added.
                Dim altezzaPianoL As Single = giunto.Ap * giunto.htubo / (giunto.htubo + giunto.btubo)
                Dim altezzaPianoH As Single = giunto.Ap * giunto.btubo / (giunto.htubo + giunto.btubo)

                Dim Tyeff As Single = altezzaPianoL * giunto.FEstaffa.fyk / (Math.Sqrt(3) * giunto.yMacciaio)
                Dim Txeff As Single = altezzaPianoH * giunto.FEstaffa.fyk / (Math.Sqrt(3) * giunto.yMacciaio)
                giunto.verTstaffa.valore = giunto.TaglioX / Txeff + giunto.TaglioY / Tyeff

                ' The shear reduction ρ applies once τ exceeds half of fyk / √3. A ratio of 0.7
                ' gives (2 * 0.7 - 1)² = 0.16, which lowers the yield strength by 16 % in the
                ' check below. ρ is stored into the archive's copy of FEstaffa and appears in the
                ' report.
                If giunto.tauf / (giunto.FEstaffa.fyk / Math.Sqrt(3)) > 0.5 Then
                    giunto.FEstaffa.ro = (2 * giunto.tauf / (giunto.FEstaffa.fyk / Math.Sqrt(3)) - 1) ^ 2
                Else
                    giunto.FEstaffa.ro = 0
                End If

                'verifica tubo PIEDE PILASTRO 
                Dim appVerPressoflessione As Single = Math.Sqrt((giunto.sigmafx + giunto.sigmafy * giunto.aliquotaPartecipazioneMyMx + giunto.sigmacf) ^ 2 + 3 * (giunto.tauf) ^ 2) _
                        * giunto.yMacciaio / ((1 - giunto.FEstaffa.ro) * giunto.FEstaffa.fyk)

                ' Equivalent stress √(σ² + 3τ²) times γM, over (1 - ρ) * fyk, in two variants
                ' where the share factor scales My and then Mx; the larger is kept. σ 100 and τ 40
                ' with ρ 0 give √(10000 + 4800) ≈ 121.7 N/mm², which over 355 / 1.05 ≈ 338 is
                ' 0.36.
                Dim appVerPressoflessione2 As Single = Math.Sqrt((giunto.sigmafx * giunto.aliquotaPartecipazioneMyMx + giunto.sigmafy + giunto.sigmacf) ^ 2 + 3 * (giunto.tauf) ^ 2) _
                        * giunto.yMacciaio / ((1 - giunto.FEstaffa.ro) * giunto.FEstaffa.fyk)
                giunto.verPFstaffa.valore = Ixvalio.Utilità.max_(appVerPressoflessione, appVerPressoflessione2)


        End Select
        Return giunto
    End Function

    ''' <summary>
    ''' Builds the connector grid from ArchivioPiedePilastro and writes it back there directly,
    ''' returning a copy that callers may ignore. It places the positions column by column, then
    ''' lets definisceCaratteristicheInsiemeConnessionePilastro add groups, neff, centroid and polar
    ''' moment. It then decides which positions are bolts, computes the bolts' out-of-plane centroid
    ''' and distances, and draws a 300 × 150 thumbnail.
    ''' </summary>
    Public Function geometriaConnettoriPiedePilastro() As Ixvalio.A6_Joint_PiedePilastro.dati_PiedePilastro
        Const pernoPresente As Boolean = False
        Dim bulloneoPresente As Boolean = True
        Dim outTOT As New A6_Joint_PiedePilastro.dati_PiedePilastro

        With ArchivioPiedePilastro
            Dim conta As Short = -1
            ' One connector per grid node: nfil 3 by ncol 3 gives 9.
            .geometriaConnessioni.numero = .nfil * .ncol
            ReDim .geometriaConnessioni.connettore(.geometriaConnessioni.numero)

            Dim dalTesta As Single = .dtesta + (.nfil - 1) * .dfil
            Dim dalBordoInf As Single = .dbordo

            ' Column-major order: index = (c - 1) * nfil + (f - 1), with an id of the form f,c.
            ' Rows count back from the farthest one: dtesta 80, nfil 3 and dfil 100 put rows at Y
            ' 280, 180 and 80, while dbordo 70 and dcol 80 put columns at X 70, 150 and 230.
            For c = 1 To .ncol
                For f = 1 To .nfil
                    conta += 1
                    .geometriaConnessioni.connettore(conta).numero = conta
                    .geometriaConnessioni.connettore(conta).id = Format(f, "0") & "," & Format(c, "0")
                    .geometriaConnessioni.connettore(conta).xy.Y = dalTesta - .dfil * (f - 1)
                    .geometriaConnessioni.connettore(conta).xy.X = dalBordoInf + .dcol * (c - 1)

                    .geometriaConnessioni.connettore(conta).distanzaBordoSx = .geometriaConnessioni.connettore(conta).xy.X
                    .geometriaConnessioni.connettore(conta).distanzaBordoDx = .htrave - .geometriaConnessioni.connettore(conta).xy.X
                    .geometriaConnessioni.connettore(conta).distanzaTesta = .geometriaConnessioni.connettore(conta).xy.Y
                Next
            Next

            ' The connector length follows the main type. The diameter is Dperni, which equals
            ' Dbulloni.
            .geometriaConnessioni.tipo_ = .tipoConnettorePrincipale
            Select Case .tipoConnettorePrincipale
                Case Ixvalio.ModCalc.tipoFerramenta.PernoAcciaio
                    .geometriaConnessioni.Lconnettore = .Lperni
                Case Ixvalio.ModCalc.tipoFerramenta.BulloneCalibrato, Ixvalio.ModCalc.tipoFerramenta.Bullone
                    .geometriaConnessioni.Lconnettore = .Lbulloni

            End Select
            .geometriaConnessioni.d = .Dperni
            .geometriaConnessioni.tipo = .tipoConnettorePrincipale

            .geometriaConnessioni.dBordoInf = 0
            .geometriaConnessioni.dBordoSup = 0

            ' Both edge distances equal dbordo because the columns are centred across htrave.
            .geometriaConnessioni.dBordoInf = .dbordo
            .geometriaConnessioni.dBordoSup = .dbordo

            .geometriaConnessioni.nFile = .nfil
            .geometriaConnessioni.nColonne = .ncol
            .geometriaConnessioni.dTesta = .dtesta
            .geometriaConnessioni.iFile = .dfil
            .geometriaConnessioni.iColonne = .dcol
            .geometriaConnessioni.direzioneBordo = distanze.uscenteBordo.angolo90
            .geometriaConnessioni.direzioneTesta = distanze.uscenteTesta.angolo0
            'identifica le file e le colonne dei connettori

            .geometriaConnessioni = definisceCaratteristicheInsiemeConnessionePilastro(.geometriaConnessioni,
                                   0, .htrave, 0, A6_Joint_PiedePilastro.direzioneFibre.direzioneY)
            Dim sequenze() As String
            Dim matSequenze(,) As Boolean
            Dim TrovaNelTrovaIniziale As Short
            Dim conta2 As Int16 = -1

            Select Case .tipoConnettoriPilastro
                Case A6_Joint_PiedePilastro.tipoConnettoriPiede.Bulloni

                    ' Bolt-only layout. Every position is a BulloneCalibrato and gets a bulloni
                    ' entry whose NumeroDaCuiDeriva is its grid index.
                    ReDim .connettori(.geometriaConnessioni.numero - 1)
                    conta = -1
                    For c = 0 To .ncol - 1
                        For f = 0 To .nfil - 1
                            conta = conta + 1
                            .connettori(conta).tipo = ModCalc.tipoFerramenta.BulloneCalibrato
                            .connettori(conta).punto = New devDept.Geometry.Point3D(c * .dcol, 0, f * .dfil)
                            .connettori(conta).lunghezza = .Lbulloni
                            .connettori(conta).diametro = .Dperni
                            .geometriaConnessioni.connettore(conta).tipo = ModCalc.tipoFerramenta.BulloneCalibrato
                        Next
                    Next

                    TrovaNelTrovaIniziale = -1
                    conta = -1
                    ' The second pass sets the drawing points again using 1-based c and f, so the
                    ' points from the first pass are replaced.
                    For c = 1 To .ncol
                        For f = 1 To .nfil
                            conta = conta + 1
                            .connettori(conta).tipo = ModCalc.tipoFerramenta.BulloneCalibrato
                            .connettori(conta).lunghezza = .Lbulloni
                            TrovaNelTrovaIniziale = TrovaNelTrovaIniziale + 1
                            ReDim Preserve .geometriaConnessioni.bulloni(TrovaNelTrovaIniziale)
                            .geometriaConnessioni.bulloni(TrovaNelTrovaIniziale).tipo = ModCalc.tipoFerramenta.BulloneCalibrato
                            .geometriaConnessioni.bulloni(TrovaNelTrovaIniziale).xy.X = .geometriaConnessioni.connettore(conta).xy.X
                            .geometriaConnessioni.bulloni(TrovaNelTrovaIniziale).xy.Y = .geometriaConnessioni.connettore(conta).xy.Y
                            .geometriaConnessioni.bulloni(TrovaNelTrovaIniziale).id = .geometriaConnessioni.connettore(conta).id
                            .geometriaConnessioni.bulloni(TrovaNelTrovaIniziale).numero = .geometriaConnessioni.connettore(conta).numero
                            .geometriaConnessioni.bulloni(TrovaNelTrovaIniziale).NumeroDaCuiDeriva = conta
                            .connettori(conta).punto = New devDept.Geometry.Point3D(c * .dcol, 0, f * .dfil)
                            .connettori(conta).diametro = .Dperni

                        Next
                    Next
                    ' Every position is a bolt, so numeroPerni is 0.
                    .geometriaConnessioni.numeroBulloni = TrovaNelTrovaIniziale + 1
                    .geometriaConnessioni.numeroPerni = .geometriaConnessioni.numero - .geometriaConnessioni.numeroBulloni

                Case A6_Joint_PiedePilastro.tipoConnettoriPiede.BulloniEperni
                    ' At least one bolt is placed even when none was entered.
                    If .nBulloni = 0 Then .nBulloni = 1

                    Dim sequenzePieno As Joint_Grafica3D.structSequenze
                    sequenzePieno = Nothing
                    Dim colonnaCentrale As String = ""
                    Dim colonnaCentraleOccupata As String = ""


                    ' Each pattern has one character per column, and elementiSequenza equals the
                    ' number of 1 characters in it. tornaSequenza picks one of these patterns for
                    ' a given count. Every pattern reads the same from both ends, so the placement
                    ' is symmetric across the member height. A column count outside 1 to 10 only
                    ' shows a message.
                    Select Case .ncol
                        Case 1

                            sequenzePieno.noSequenze = 1
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "1"
                            sequenzePieno.elementiSequenza(0) = 1
                            colonnaCentrale = "0"
                            colonnaCentraleOccupata = "1"

                        Case 2
                            sequenzePieno.noSequenze = 1
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "11"
                            sequenzePieno.elementiSequenza(0) = 2
                            colonnaCentrale = "00"
                            colonnaCentraleOccupata = "11"

                        Case 3
                            sequenzePieno.noSequenze = 3
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "010"
                            sequenzePieno.elementiSequenza(0) = 1
                            sequenzePieno.sequenze(1) = "101"
                            sequenzePieno.elementiSequenza(1) = 2
                            sequenzePieno.sequenze(2) = "111"
                            sequenzePieno.elementiSequenza(2) = 3
                            colonnaCentrale = "000"
                            colonnaCentraleOccupata = "111"

                        Case 4
                            sequenzePieno.noSequenze = 2
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "1001"
                            sequenzePieno.elementiSequenza(0) = 2
                            sequenzePieno.sequenze(1) = "1111"
                            sequenzePieno.elementiSequenza(1) = 4
                            colonnaCentrale = "0000"
                            colonnaCentraleOccupata = "1111"

                        Case 5
                            sequenzePieno.noSequenze = 5
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "00100"
                            sequenzePieno.elementiSequenza(0) = 1
                            sequenzePieno.sequenze(1) = "10001"
                            sequenzePieno.elementiSequenza(1) = 2
                            sequenzePieno.sequenze(2) = "10101"
                            sequenzePieno.elementiSequenza(2) = 3
                            sequenzePieno.sequenze(3) = "11011"
                            sequenzePieno.elementiSequenza(3) = 4
                            sequenzePieno.sequenze(4) = "11111"
                            sequenzePieno.elementiSequenza(4) = 5
                            colonnaCentrale = "00000"
                            colonnaCentraleOccupata = "11111"

                        Case 6
                            sequenzePieno.noSequenze = 3
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "100001"
                            sequenzePieno.elementiSequenza(0) = 2
                            sequenzePieno.sequenze(1) = "101101"
                            sequenzePieno.elementiSequenza(1) = 4
                            sequenzePieno.sequenze(2) = "111111"
                            sequenzePieno.elementiSequenza(2) = 6
                            colonnaCentrale = "000000"
                            colonnaCentraleOccupata = "111111"

                        Case 7
                            sequenzePieno.noSequenze = 7
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "0001000"
                            sequenzePieno.elementiSequenza(0) = 1
                            sequenzePieno.sequenze(1) = "1000001"
                            sequenzePieno.elementiSequenza(1) = 2
                            sequenzePieno.sequenze(2) = "1001001"
                            sequenzePieno.elementiSequenza(2) = 3
                            sequenzePieno.sequenze(3) = "1010101"
                            sequenzePieno.elementiSequenza(3) = 4
                            sequenzePieno.sequenze(4) = "1101011"
                            sequenzePieno.elementiSequenza(4) = 5
                            sequenzePieno.sequenze(5) = "1110111"
                            sequenzePieno.elementiSequenza(5) = 6
                            sequenzePieno.sequenze(6) = "1111111"
                            sequenzePieno.elementiSequenza(6) = 7
                            colonnaCentrale = "0000000"
                            colonnaCentraleOccupata = "1111111"

                        Case 8
                            sequenzePieno.noSequenze = 4
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "10000001"
                            sequenzePieno.elementiSequenza(0) = 2
                            sequenzePieno.sequenze(1) = "10011001"
                            sequenzePieno.elementiSequenza(1) = 4
                            sequenzePieno.sequenze(2) = "11011011"
                            sequenzePieno.elementiSequenza(2) = 6
                            sequenzePieno.sequenze(3) = "11111111"
                            sequenzePieno.elementiSequenza(3) = 8
                            colonnaCentrale = "00000000"
                            colonnaCentraleOccupata = "11111111"

                        Case 9
                            sequenzePieno.noSequenze = 9
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "000010000"
                            sequenzePieno.elementiSequenza(0) = 1
                            sequenzePieno.sequenze(1) = "010000010"
                            sequenzePieno.elementiSequenza(1) = 2
                            sequenzePieno.sequenze(2) = "010010010"
                            sequenzePieno.elementiSequenza(2) = 3
                            sequenzePieno.sequenze(3) = "010101010"
                            sequenzePieno.elementiSequenza(3) = 4
                            sequenzePieno.sequenze(4) = "101010101"
                            sequenzePieno.elementiSequenza(4) = 5
                            sequenzePieno.sequenze(5) = "110101011"
                            sequenzePieno.elementiSequenza(5) = 6
                            sequenzePieno.sequenze(6) = "110111011"
                            sequenzePieno.elementiSequenza(6) = 7
                            sequenzePieno.sequenze(7) = "111101111"
                            sequenzePieno.elementiSequenza(7) = 8
                            sequenzePieno.sequenze(8) = "111111111"
                            sequenzePieno.elementiSequenza(8) = 9
                            colonnaCentrale = "000000000"
                            colonnaCentraleOccupata = "111111111"

                        Case 10
                            sequenzePieno.noSequenze = 5
                            ReDim sequenzePieno.sequenze(sequenzePieno.noSequenze - 1)
                            ReDim sequenzePieno.elementiSequenza(sequenzePieno.noSequenze - 1)
                            sequenzePieno.sequenze(0) = "1000000001"
                            sequenzePieno.elementiSequenza(0) = 2
                            sequenzePieno.sequenze(1) = "0100110010"
                            sequenzePieno.elementiSequenza(1) = 4
                            sequenzePieno.sequenze(2) = "1101001011"
                            sequenzePieno.elementiSequenza(2) = 6
                            sequenzePieno.sequenze(3) = "1110110111"
                            sequenzePieno.elementiSequenza(3) = 8
                            sequenzePieno.sequenze(4) = "1111111111"
                            sequenzePieno.elementiSequenza(4) = 10
                            colonnaCentrale = "0000000000"
                            colonnaCentraleOccupata = "1111111111"

                        Case Else
                            MessageBox.Show("numero colonne non supportato")
                    End Select

                    ReDim sequenze(.nfil - 1)


                    ' At most one row's worth of bolts: the chosen pattern goes into the first and
                    ' last rows, and every row between them gets all zeros. nBulloni 2 with ncol 4
                    ' and nfil 3 gives 1001, 0000, 1001, so 4 bolts are placed, twice the count
                    ' requested.
                    If .nBulloni <= .ncol Then
                        sequenze(0) = sequenzePieno.sequenze(tornaSequenza(.nBulloni, sequenzePieno))
                        For index = 1 To .nfil - 2
                            sequenze(index) = colonnaCentrale
                        Next
                        sequenze(.nfil - 1) = sequenzePieno.sequenze(tornaSequenza(.nBulloni, sequenzePieno))
                    Else
                        ' More than one row's worth: full rows from the first row, then a partial
                        ' row, all mirrored upward from the last row, with zeros between. For
                        ' nBulloni 7, ncol 3 and nfil 8, 7 / 3 gives 2 full rows and 3 used rows.
                        ' Rows 0–2 become 111, 111 and the pattern for 1; rows 7–5 copy them; rows
                        ' 3–4 are 000.
                        Dim numeroFileOccupate As Short = CInt(Int(.nBulloni / .ncol))
                        ' Adding 0.99 rounds up except at exact multiples: 6 / 3 gives Int(2.99) =
                        ' 2, so there is no partial row.
                        Dim numeroFileOccupateARRotondate As Short = CInt(Int((.nBulloni / .ncol) + 0.99))

                        For i = 0 To numeroFileOccupate - 1
                            sequenze(i) = colonnaCentraleOccupata
                        Next
                        If numeroFileOccupateARRotondate > numeroFileOccupate Then
                            sequenze(numeroFileOccupate) = sequenzePieno.sequenze(tornaSequenza(.nBulloni - numeroFileOccupate * .ncol, sequenzePieno))
                        End If
                        Dim fileSuperiorePerno As Short = .nfil - numeroFileOccupateARRotondate
                        Dim contaPerni As Short = -1

                        For i = .nfil - 1 To fileSuperiorePerno Step -1
                            contaPerni += 1
                            sequenze(i) = sequenze(contaPerni)
                        Next
                        For i = numeroFileOccupateARRotondate To fileSuperiorePerno - 1
                            sequenze(i) = colonnaCentrale
                        Next
                    End If

                    ' Boolean matrix of the pattern, one cell per row and column, filled by
                    ' tornaTipo.
                    ReDim matSequenze(.nfil - 1, .ncol - 1)
                    For i = 0 To .nfil - 1
                        For j = 0 To .ncol - 1
                            matSequenze(i, j) = tornaTipo(sequenze(i), j)
                        Next j
                    Next i

                    ReDim .connettori(.geometriaConnessioni.numero - 1)

                    conta = -1
                    conta2 = -1
                    For c = 1 To .ncol
                        For f = 1 To .nfil
                            conta = conta + 1

                            ' A True cell becomes a BulloneCalibrato with a bulloni entry pointing
                            ' back to its grid index. A False cell becomes a PernoAcciaio.
                            Select Case matSequenze(f - 1, c - 1)
                                Case pernoPresente
                                    .connettori(conta).tipo = ModCalc.tipoFerramenta.PernoAcciaio
                                    .connettori(conta).lunghezza = .Lperni
                                    .geometriaConnessioni.connettore(conta).tipo = ModCalc.tipoFerramenta.PernoAcciaio
                                Case bulloneoPresente
                                    .connettori(conta).tipo = ModCalc.tipoFerramenta.BulloneCalibrato
                                    .connettori(conta).lunghezza = .Lbulloni
                                    .geometriaConnessioni.connettore(conta).tipo = ModCalc.tipoFerramenta.BulloneCalibrato
                                    conta2 = conta2 + 1
                                    ReDim Preserve .geometriaConnessioni.bulloni(conta2)
                                    .geometriaConnessioni.bulloni(conta2).tipo = ModCalc.tipoFerramenta.BulloneCalibrato
                                    .geometriaConnessioni.bulloni(conta2).xy.X = .geometriaConnessioni.connettore(conta).xy.X
                                    .geometriaConnessioni.bulloni(conta2).xy.Y = .geometriaConnessioni.connettore(conta).xy.Y
                                    .geometriaConnessioni.bulloni(conta2).id = .geometriaConnessioni.connettore(conta).id
                                    .geometriaConnessioni.bulloni(conta2).numero = .geometriaConnessioni.connettore(conta).numero
                                    .geometriaConnessioni.bulloni(conta2).NumeroDaCuiDeriva = conta
                            End Select
                            ' Drawing points use 1-based c and f, as in the bolt-only layout's
                            ' second pass.
                            .connettori(conta).punto = New devDept.Geometry.Point3D(c * .dcol, 0, f * .dfil)
                            .connettori(conta).diametro = .Dperni

                        Next
                    Next
                    ' Counts of what was actually placed; they can differ from nBulloni.
                    .geometriaConnessioni.numeroBulloni = conta2 + 1
                    .geometriaConnessioni.numeroPerni = .geometriaConnessioni.numero - .geometriaConnessioni.numeroBulloni

            End Select

            ' The out-of-plane centroid and polar moment use the bolts only, indices 0 to
            ' numeroBulloni - 1. Each bolt's lever arm is its Y offset from that centroid: rows at
            ' Y 280 and 80 with the centroid at 180 give 100 each.
            .geometriaConnessioni.GfuoriPiano = calcolaG_fuoriPiano(.geometriaConnessioni, 0, .geometriaConnessioni.numeroBulloni - 1)
            .geometriaConnessioni.JpFuoriPiano = calcolaJPfuoriPiano(.geometriaConnessioni, 0, .geometriaConnessioni.numeroBulloni - 1)

            For i = 0 To .geometriaConnessioni.numeroBulloni - 1
                .geometriaConnessioni.bulloni(i).distDaG = Math.Abs(.geometriaConnessioni.bulloni(i).xy.Y - .geometriaConnessioni.GfuoriPiano.Y)
            Next i

            Dim pbx As Image = New Bitmap(300, 150)
            Dim g As Graphics = Graphics.FromImage(pbx)

            ' Drawing scale is the smaller of 3000 / htrave and |4000 / xmin|, divided by 1.2:
            ' htrave 300 and xmin 80 give min(10, 50) / 1.2 ≈ 8.33.
            Dim rapComponibile As Single = Math.Min((3000 / .htrave), Math.Abs(4000 / .geometriaConnessioni.xmin)) / 1.2

            ' The shared buffer carries the offsets and the member height to
            ' graficaConnessioniGlobali.
            buffer.spostamentoAsseX = 2500
            buffer.spostamentoAsseY = -1500
            Dim swp As Single = (pbx.Width * rapComponibile) / Wdis
            Dim spostamentoX As Short = pbx.Width * 0.1
            buffer.Dx = -(.geometriaConnessioni.xmin - (spostamentoX / swp) + (2500 / rapComponibile)) * swp * rapComponibile
            buffer.Dy = 0
            buffer.Htrave = .htrave
            ' The Graphics returned by the drawing routine is disposed, while the bitmap is kept
            ' as imgConnettore.
            g = graficaConnessioniGlobali(g, pbx.Width, pbx.Height, rapComponibile, buffer, False, 0, 0, 0, 0, .geometriaConnessioni)
            g.Dispose()

            .imgConnettore = pbx

        End With

        Return ArchivioPiedePilastro
    End Function
    ''' <summary>
    ''' Fills DGW_speciali_1 with one row per grid connector. Each row shows the id with a type
    ''' letter, the coordinates, the N, T and moment shares with their angles in degrees, the
    ''' resultant and its angle, Keff, and the bolt axial force. Forces are shown in N, as stored.
    ''' </summary>
    Public Sub scriveSuSpecialiPiedePilastro(ByVal scheda As FormJoint, ByVal Archivio As Ixvalio.A6_Joint_PiedePilastro.dati_PiedePilastro)
        Dim coloreDiSfondoMeno As System.Drawing.Color = Color.DarkSlateGray
        Dim coloreFont As System.Drawing.Color = System.Drawing.Color.Black

        'prima riga
        Dim taglio As System.Drawing.Font = New System.Drawing.Font("Arial", 5)

        Dim table_styleIntest As New DataGridViewCellStyle()
        table_styleIntest.ForeColor = Color.White
        table_styleIntest.BackColor = Color.DarkSlateGray

        Dim table_style1 As New DataGridViewCellStyle()
        table_style1.ForeColor = Color.Black
        table_style1.BackColor = Color.LightSkyBlue

        Dim table_style2 As New DataGridViewCellStyle()
        table_style2.ForeColor = Color.Black
        table_style2.BackColor = Color.FromArgb(170, 192, 235)

        Dim table_style3 As New DataGridViewCellStyle()
        table_style3.ForeColor = coloreFont
        table_style3.BackColor = Color.FromArgb(135, 215, 170)

        Dim table_styleRosso As New DataGridViewCellStyle()
        table_styleRosso.ForeColor = Color.White
        table_styleRosso.BackColor = Color.DarkRed

        Dim table_styleTestoRosso As New DataGridViewCellStyle()
        table_styleTestoRosso.ForeColor = System.Drawing.Color.LightSkyBlue
        table_styleTestoRosso.BackColor = Color.FromArgb(50, 50, 50)

        Dim table_styleGrigioTrasparente As New DataGridViewCellStyle()
        table_styleGrigioTrasparente.ForeColor = Color.White
        table_styleGrigioTrasparente.BackColor = Color.Black


        '                          stile disegno
        Dim styNum As DataGridViewCellStyle = Nothing 'intestazione connettore
        Dim styCoord As DataGridViewCellStyle = Nothing 'coordinate
        Dim stySin As DataGridViewCellStyle = Nothing 'sinistra 3 valori
        Dim styRis As DataGridViewCellStyle = Nothing 'risultante



        With scheda.DGW_speciali_1
            ' The columns are rebuilt on each call, so the grid has these 12 columns in this
            ' order.
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("col0", "Connettore")
            .Columns(0).Width = 60
            .Columns.Add("col1", "x,y")
            .Columns(1).Width = 60
            .Columns(1).ReadOnly = True
            .Columns.Add("col2", "FN")
            .Columns(2).Width = 60
            .Columns(2).ReadOnly = True
            .Columns.Add("col3", "α1")
            .Columns(3).Width = 60
            .Columns(3).ReadOnly = True
            .Columns.Add("col4", "FT")
            .Columns(4).Width = 60
            .Columns(4).ReadOnly = True
            .Columns.Add("col5", "α2")
            .Columns(5).Width = 60
            .Columns(5).ReadOnly = True
            .Columns.Add("col6", "FM")
            .Columns(6).Width = 60
            .Columns(6).ReadOnly = True
            .Columns.Add("col7", "α3")
            .Columns(7).Width = 60
            .Columns(7).ReadOnly = True
            .Columns.Add("col8", "Ftot")
            .Columns(8).Width = 60
            .Columns(8).ReadOnly = True
            .Columns.Add("col9", "αtot")
            .Columns(9).Width = 60
            .Columns(9).ReadOnly = True
            .Columns.Add("col10", "neff/n")
            .Columns(10).Width = 60
            .Columns(10).ReadOnly = True

            .Columns.Add("col11", "Nbul")
            .Columns(11).Width = 60
            .Columns(11).ReadOnly = True

            Dim Stringa(11) As String

            ' Styles are cloned per row so that each row owns its style objects. Rows(i) is the
            ' row just added, because the grid was cleared first.
            For i = 0 To Archivio.geometriaConnessioni.numero - 1
                styNum = table_style1.Clone
                styCoord = table_styleIntest.Clone
                stySin = table_style2.Clone

                styNum.Font = New System.Drawing.Font(taglio.Name, taglio.Height, System.Drawing.FontStyle.Bold)
                styCoord.Font = New System.Drawing.Font(taglio.Name, taglio.Height, System.Drawing.FontStyle.Regular)
                stySin.Font = New System.Drawing.Font(taglio.Name, taglio.Height, System.Drawing.FontStyle.Regular)

                Dim tipoConnS As String = ""
                Select Case Archivio.geometriaConnessioni.connettore(i).tipo
                    Case ModCalc.tipoFerramenta.Bullone, ModCalc.tipoFerramenta.BulloneCalibrato
                        tipoConnS = "B"
                    Case ModCalc.tipoFerramenta.PernoAcciaio
                        tipoConnS = "P"
                End Select
                ' The type letter is B for either bolt kind and P for PernoAcciaio.
                Stringa(0) = Archivio.geometriaConnessioni.connettore(i).id & " (" & tipoConnS & ")"
                Stringa(1) = Format(Archivio.geometriaConnessioni.connettore(i).xy.X, "0") & "," & Format(Archivio.geometriaConnessioni.connettore(i).xy.Y, "0")
                Stringa(2) = Format(Archivio.geometriaConnessioni.connettore(i).forzaDaN, "0")
                Stringa(3) = Format(Archivio.geometriaConnessioni.connettore(i).angFibN * CSng(180 / Math.PI), "0.00")
                Stringa(4) = Format(Archivio.geometriaConnessioni.connettore(i).ForzaDaT, "0")
                Stringa(5) = Format(Archivio.geometriaConnessioni.connettore(i).angFibT * CSng(180 / Math.PI), "0.00")
                Stringa(6) = Format(Archivio.geometriaConnessioni.connettore(i).ForzaDaM, "0")
                Stringa(7) = Format(Archivio.geometriaConnessioni.connettore(i).angFibM * CSng(180 / Math.PI), "0.00")
                Stringa(8) = Format(Archivio.geometriaConnessioni.connettore(i).ForzaRisultante, "0")
                Stringa(9) = Format(Archivio.geometriaConnessioni.connettore(i).angRisultante * CSng(180 / Math.PI), "0.00")
                Stringa(10) = Format(Archivio.geometriaConnessioni.connettore(i).Keff, "0.00")
                Stringa(11) = Format(Archivio.geometriaConnessioni.connettore(i).ForzaNrisultante, "0.00")
                .Rows.Add(Stringa)
                .Rows(i).Cells(0).Style = styNum

                .Rows(i).Cells(1).Style = styCoord

                .Rows(i).Cells(2).Style = styCoord
                .Rows(i).Cells(3).Style = styCoord
                .Rows(i).Cells(4).Style = styCoord
                .Rows(i).Cells(5).Style = styCoord
                .Rows(i).Cells(6).Style = styCoord
                .Rows(i).Cells(7).Style = styCoord
                .Rows(i).Cells(8).Style = stySin
                .Rows(i).Cells(9).Style = stySin
                .Rows(i).Cells(10).Style = stySin
            Next
        End With
    End Sub
    ''' <summary>
    ''' Groups connectors into rows (Fila) and columns (Colonna) and measures spacings within and
    ''' between them. It computes each row's neff from its spacing groups and sets Koriz = neff / n
    ''' on the row's members. It then computes the centroid G, the polar moment Jp, and each
    ''' connector's offset and angle from G. With direzioneY all of this runs on swapped
    ''' coordinates, and only the connector coordinates are swapped back at the end.
    ''' </summary>
    Public Function definisceCaratteristicheInsiemeConnessionePilastro(ByVal connettoriOrig As Dichiarazioni.GeomConnessioni _
                           , ByVal XYbordoINFoSX As Single, ByVal XYbordoSUPoDX As Single, _
                           ByVal XYtesta As Single, ByVal direzioneFibre As direzioneFibre) As Dichiarazioni.GeomConnessioni

        Dim passoMassimo As Single
        Dim i, j, k As Short
        Dim xmax, xmin, ymax, ymin As Single

        ' The locals xmin, xmax, ymin and ymax keep these seeds throughout; only the result's
        ' fields of the same names track the real extents. The searches below therefore start
        ' minima at 10000 and maxima at -10000.
        xmin = 10000
        xmax = -10000
        ymin = 10000
        ymax = -10000

        ' A zero diameter shows an error box before the Stop statement.
        If connettoriOrig.d = 0 Then
            MessageBox.Show("diametro non definito", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Stop
        End If

        definisceCaratteristicheInsiemeConnessionePilastro = Nothing
        Select Case direzioneFibre
            Case direzioneFibre.direzioneX
                ' direzioneX works on an unchanged clone, while direzioneY swaps X and Y in the
                ' clone.
                definisceCaratteristicheInsiemeConnessionePilastro = clonaGeometriaConnessioni(connettoriOrig)
            Case direzioneFibre.direzioneY
                definisceCaratteristicheInsiemeConnessionePilastro = clonaGeometriaConnessioni(connettoriOrig)

                For i = 0 To connettoriOrig.numero - 1
                    definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X = connettoriOrig.connettore(i).xy.Y
                    definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y = connettoriOrig.connettore(i).xy.X
                Next i

        End Select

        '-------------------------------------------------------------------------------------------
        definisceCaratteristicheInsiemeConnessionePilastro.xmax = xmax
        definisceCaratteristicheInsiemeConnessionePilastro.ymax = ymax
        definisceCaratteristicheInsiemeConnessionePilastro.xmin = xmin
        definisceCaratteristicheInsiemeConnessionePilastro.ymin = ymin
        '------------ definizione delle file e delle colonne

        Dim yFile() As Single = {xmax}
        Dim nFile As Short = 0
        ' Fixed 101 × 101 tables hold up to 100 groups with up to 100 members each, with members
        ' stored from index 1.
        Dim iElFile(100, 100) As Short

        Dim xColonna() As Single = {xmax}
        Dim nColonne As Short = 0
        Dim iElColonna(100, 100) As Short

        Dim contElColonna() As Int16 = Nothing
        Dim contElFile() As Int16 = Nothing
        Dim temp As Single
        Dim pos_array As Short

        For i = 0 To definisceCaratteristicheInsiemeConnessionePilastro.numero - 1

            If definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X > definisceCaratteristicheInsiemeConnessionePilastro.xmax Then
                definisceCaratteristicheInsiemeConnessionePilastro.xmax = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X
            End If
            If definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X < definisceCaratteristicheInsiemeConnessionePilastro.xmin Then
                definisceCaratteristicheInsiemeConnessionePilastro.xmin = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X
            End If
            If definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y > definisceCaratteristicheInsiemeConnessionePilastro.ymax Then
                definisceCaratteristicheInsiemeConnessionePilastro.ymax = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y
            End If
            If definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y < definisceCaratteristicheInsiemeConnessionePilastro.ymin Then
                definisceCaratteristicheInsiemeConnessionePilastro.ymin = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y
            End If

            ' Distances to the end and the edges are measured in the working frame: the end from
            ' X, the edges from Y.
            definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).distanzaTesta = Math.Abs(XYtesta - definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X)

            definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).distanzaBordoInf = Math.Abs(XYbordoINFoSX - definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y)

            definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).distanzaBordoSup = Math.Abs(XYbordoSUPoDX - definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y)

            temp = (definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y)

            ' A new Y opens a new row with count 1, and a known Y adds the connector to that row.
            ' Columns work the same way with X.
            pos_array = Array.IndexOf(yFile, temp)

            If pos_array = -1 Then
                nFile = nFile + 1
                ReDim Preserve yFile(nFile)
                ReDim Preserve contElFile(nFile)
                yFile(nFile) = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y
                contElFile(nFile) = 1

                iElFile(nFile, contElFile(nFile)) = i
            Else
                contElFile(pos_array) += 1
                iElFile(pos_array, contElFile(pos_array)) = i
            End If

            temp = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X
            pos_array = Array.IndexOf(xColonna, temp)

            If pos_array = -1 Then
                nColonne = nColonne + 1
                ReDim Preserve xColonna(nColonne)
                ReDim Preserve contElColonna(nColonne)
                xColonna(nColonne) = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X
                contElColonna(nColonne) = 1
                iElColonna(nColonne, contElColonna(nColonne)) = i
            Else
                contElColonna(pos_array) += 1
                iElColonna(pos_array, contElColonna(pos_array)) = i
            End If

        Next

        'ordina gli elementi di ogni fila e di ogni colonna
        For i = 1 To nFile
            ' Sorting helpers order the members of each group, then the groups themselves.
            ordinaElementiFilaPerX(contElFile(i), i, iElFile, definisceCaratteristicheInsiemeConnessionePilastro)
        Next
        For i = 1 To nColonne
            ordinaElementiColonnaPerY(contElColonna(i), i, iElColonna, definisceCaratteristicheInsiemeConnessionePilastro)
        Next

        ordina(nFile, yFile, contElFile, iElFile)
        ordina(nColonne, xColonna, contElColonna, iElColonna)


        ' Fila and Colonna are filled from index 1, matching the group numbering above.
        definisceCaratteristicheInsiemeConnessionePilastro.nFile = nFile
        ReDim Preserve definisceCaratteristicheInsiemeConnessionePilastro.Fila(definisceCaratteristicheInsiemeConnessionePilastro.nFile)

        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila = contElFile(i)
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Yfila = yFile(i)
            ReDim Preserve definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila)
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila
                definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(j).numero = iElFile(i, j)
            Next
        Next

        definisceCaratteristicheInsiemeConnessionePilastro.nColonne = nColonne
        ReDim Preserve definisceCaratteristicheInsiemeConnessionePilastro.Colonna(definisceCaratteristicheInsiemeConnessionePilastro.nColonne)

        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nColonne
            definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol = contElColonna(i)
            definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).XCol = xColonna(i)
            ReDim Preserve definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol)
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol
                definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j).numero = iElColonna(i, j)
            Next
        Next


        'determina l'interasse massimo e minimo di ogni fila
        Dim passoMinimo As Single
        Dim passoMinimoTot As Single = xmin
        Dim passoMassimoTot As Single = xmax
        ' For each row member, finds the nearest other member along X; a single-member row leaves
        ' 10000.
        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila
                Dim pos As Short = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(j).numero
                Dim passo As Single = xmin
                'ricerca distanze minori
                For k = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila
                    Dim posSucc As Short = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(k).numero
                    If k <> j Then
                        Dim distanza As Single = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).xy.X - _
                                                     definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).xy.X)
                        If passo > distanza Then
                            passo = distanza
                        End If
                    End If
                Next
                definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).distXmin = passo
                definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).distXmax = passoMassimo
            Next
            passoMinimo = xmin
            passoMassimo = xmax
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila
                Dim posSucc As Short = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(j).numero
                'ricerca distanze maggiori
                If passoMassimo < definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distXmax Then
                    passoMassimo = definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distXmax
                End If
                'ricerca distanze minori
                If passoMinimo > definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distXmin Then
                    passoMinimo = definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distXmin
                End If
            Next
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).dxMin = passoMinimo
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).dxMax = passoMassimo

            'definisce interasse minimo e massimo
            If passoMinimoTot > passoMinimo Then passoMinimoTot = passoMinimo
            If passoMassimoTot < passoMassimo Then passoMassimoTot = passoMassimo
            'fine fila
        Next
        'definisce interasse minimo massimo
        definisceCaratteristicheInsiemeConnessionePilastro.dminSuFile = passoMinimoTot
        definisceCaratteristicheInsiemeConnessionePilastro.dmaxSuFile = passoMassimoTot
        'distanza minima tra le file
        Dim yActual As Single
        Dim pass As Single

        ' Nearest other row; with only one row the value stays 10000.
        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile
            yActual = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Yfila
            passoMinimo = xmin
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile
                If i <> j Then
                    pass = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.Fila(j).Yfila - yActual)
                    If passoMinimo > pass Then
                        passoMinimo = pass
                    End If
                End If
            Next
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).dyMin = passoMinimo
        Next
        'determina i gruppi di interasse di ogni fila
        Dim sequenzeFileTemp() As Short = Nothing
        Dim sequenzeFila() As Single = Nothing

        ' temp1 accumulates each row's neff. A single-member row gets 1 and has no spacing groups.
        Dim temp1(definisceCaratteristicheInsiemeConnessionePilastro.nFile) As Object
        Dim d As Short


        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile


            If definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila = 1 Then
                temp1(i) = 1

            End If
            d = 0
            Dim distAttuale As Single = 0
            Dim distPrec As Single = 0
            ' Consecutive spacings split a row into groups, and a new group opens whenever the
            ' spacing changes. Members at 0, 100, 200 and 250 give spacings 100, 100 and 50: one
            ' group of 3 members at 100, then one group of 2 at 50.
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila - 1

                Dim n1 As Short = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(j).numero
                Dim n2 As Short = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(j + 1).numero
                distAttuale = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.connettore(n1).xy.X - definisceCaratteristicheInsiemeConnessionePilastro.connettore(n2).xy.X)
                If distAttuale <> distPrec Then
                    d = d + 1
                    ReDim Preserve sequenzeFileTemp(d)
                    ReDim Preserve sequenzeFila(d)
                    sequenzeFila(d) = distAttuale
                    sequenzeFileTemp(d) = 2
                Else
                    sequenzeFileTemp(d) += 1
                End If
                distPrec = distAttuale
            Next
            Dim rapSup(d) As Single
            Dim neff_orizSup(d) As Single
            Dim koriz(d) As Single

            ReDim definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Nelem(d)
            ReDim definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Delem(d)
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Ngruppi = d

            For c = 1 To d
                Dim Nelem As Short

                definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Nelem(c) = sequenzeFileTemp(c)
                definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Delem(c) = sequenzeFila(c)
                ' Each later group shares its first member with the previous group, so it counts
                ' one member fewer. In the example the fractions 3/4 and 1/4 add to 1, which makes
                ' the row neff a weighted mean of Neff_parallelo for the full row count at each
                ' spacing.
                If c = 1 Then
                    Nelem = sequenzeFileTemp(c)
                Else
                    Nelem = sequenzeFileTemp(c) - 1
                End If

                rapSup(c) = Nelem / definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila
                neff_orizSup(c) = Neff_parallelo(definisceCaratteristicheInsiemeConnessionePilastro.tipo, definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila, sequenzeFila(c), definisceCaratteristicheInsiemeConnessionePilastro.d)
                koriz(c) = rapSup(c) * neff_orizSup(c)
                temp1(i) += koriz(c)
            Next

        Next

        Dim s As Short
        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile
            ' Each member gets Koriz = neff / n and neffOriz = neff, so a row of 3 with neff 2.4
            ' gives Koriz 0.8. sollecitazioniSuConnettoriPiedePilastro later raises neffOriz by
            ' angle for bolt layouts.
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).neff = temp1(i)
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila
                s = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).Elemento(j).numero
                definisceCaratteristicheInsiemeConnessionePilastro.connettore(s).Koriz = _
                    definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).neff / definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).numeroElementiFila
                definisceCaratteristicheInsiemeConnessionePilastro.connettore(s).neffOriz = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).neff
            Next
        Next

        ' Each row's dxMin and dxMax are replaced here by its smallest and largest group spacing.
        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile
            'determina l'interasse massimo e minimo di ogni sottofila
            passoMinimo = xmin
            passoMassimo = xmax
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Ngruppi
                If passoMinimo > definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Delem(j) Then
                    passoMinimo = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Delem(j)
                End If
                If passoMassimo < definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Delem(j) Then
                    passoMassimo = definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).gruppi.Delem(j)
                End If
            Next
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).dxMin = passoMinimo
            definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).dxMax = passoMassimo
        Next
        '-------------------------------------------------------------------------------------------
        definisceCaratteristicheInsiemeConnessionePilastro.neffTot = 0
        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nFile
            definisceCaratteristicheInsiemeConnessionePilastro.neffTot += _
                definisceCaratteristicheInsiemeConnessionePilastro.Fila(i).neff
        Next

        'determina l'interasse massimo e minimo di ogni colonna
        passoMinimoTot = xmin
        passoMassimoTot = xmax

        ' For each column, finds each member's nearest neighbour along Y. For columns of two or
        ' more members, it also finds the larger gap to the immediate neighbours in column order.
        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nColonne

            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol
                Dim posA As Short = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j).numero
                Dim passoMinimoCol As Single = xmin
                For k = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol
                    Dim posSucc As Short = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(k).numero
                    If k <> j Then
                        Dim distanza As Single = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.connettore(posA).xy.Y - _
                                                     definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).xy.Y)
                        If passoMinimoCol > distanza Then
                            passoMinimoCol = distanza
                        End If
                    End If
                Next
                definisceCaratteristicheInsiemeConnessionePilastro.connettore(posA).distYmin = passoMinimoCol
            Next

            If definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol > 1 Then
                For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol
                    Dim d1 As Single = 0
                    Dim d2 As Single = 0
                    Dim pos As Short = 0
                    Dim nodoPrec As Short = 0
                    Dim nodoSucc As Short = 0
                    Select Case j
                        Case 1
                            pos = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j).numero
                            nodoSucc = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j + 1).numero
                            d1 = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).xy.Y - _
                                         definisceCaratteristicheInsiemeConnessionePilastro.connettore(nodoSucc).xy.Y)
                            definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).distYmax = d1
                        Case definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol
                            nodoPrec = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j - 1).numero
                            pos = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j).numero
                            d1 = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.connettore(nodoPrec).xy.Y - _
                                         definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).xy.Y)
                            definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).distYmax = d1
                        Case Else
                            nodoPrec = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j - 1).numero
                            pos = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j).numero
                            nodoSucc = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j + 1).numero
                            d1 = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.connettore(nodoPrec).xy.Y - _
                                        definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).xy.Y)
                            d2 = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).xy.Y - _
                                        definisceCaratteristicheInsiemeConnessionePilastro.connettore(nodoSucc).xy.Y)
                            definisceCaratteristicheInsiemeConnessionePilastro.connettore(pos).distYmax = _
                                Math.Max(d1, d2)
                    End Select
                Next
            End If
            'ricerca distanze minori e maggiori
            passoMinimo = xmin
            passoMassimo = xmax
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol
                Dim posSucc As Short = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j).numero
                'ricerca distanze maggiori
                If passoMassimo < definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distYmax Then
                    passoMassimo = definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distYmax
                End If
                'ricerca distanze minori
                If passoMinimo > definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distYmin Then
                    passoMinimo = definisceCaratteristicheInsiemeConnessionePilastro.connettore(posSucc).distYmin
                End If
            Next
            definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).dyMin = passoMinimo
            definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).dyMax = passoMassimo
            'definisce interasse minimo e massimo
            If passoMinimoTot > passoMinimo Then passoMinimoTot = passoMinimo
            If passoMassimoTot < passoMassimo Then passoMassimoTot = passoMassimo

        Next
        'definisce interasse minimo massimo su tutte le colonne
        definisceCaratteristicheInsiemeConnessionePilastro.dminSuCol = passoMinimoTot
        definisceCaratteristicheInsiemeConnessionePilastro.dmaxSuCol = passoMassimoTot
        'distanza minima tra le colonne
        Dim XActual As Single
        Dim pass1 As Single

        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nColonne
            XActual = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).XCol
            passoMinimo = xmin
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nColonne
                If i <> j Then
                    pass1 = Math.Abs(definisceCaratteristicheInsiemeConnessionePilastro.Colonna(j).XCol - XActual)
                    'ricerca la distanza piu piccola
                    If passoMinimo > pass1 Then
                        passoMinimo = pass1
                    End If
                End If
            Next
            definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).dxMin = passoMinimo
        Next

        ' There is no reduction across columns: every column neff and every connector Kvert is 1.
        For i = 1 To definisceCaratteristicheInsiemeConnessionePilastro.nColonne
            definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).neff = 1
            For j = 1 To definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).numeroElementiCol
                s = definisceCaratteristicheInsiemeConnessionePilastro.Colonna(i).Elemento(j).numero
                definisceCaratteristicheInsiemeConnessionePilastro.connettore(s).Kvert = 1
            Next
        Next


        'calcolo baricentro elasto-geometrico

        definisceCaratteristicheInsiemeConnessionePilastro.G = _
            calcolaG(definisceCaratteristicheInsiemeConnessionePilastro, _
                                                   0, _
                                                   definisceCaratteristicheInsiemeConnessionePilastro.numero - 1)


        ' The centroid and the polar moment are computed over all connectors, indices 0 to numero
        ' - 1, in the working frame.
        definisceCaratteristicheInsiemeConnessionePilastro.Jp = _
          calcolaJP(definisceCaratteristicheInsiemeConnessionePilastro, _
                                                 0, _
                                                definisceCaratteristicheInsiemeConnessionePilastro.numero - 1)


        ' distDaG, its components and angG (measured from +X) are taken relative to G in the
        ' working frame. sollecitazioniSuConnettoriPiedePilastro orients each moment force from
        ' angG.
        For i = 0 To definisceCaratteristicheInsiemeConnessionePilastro.numero - 1

            definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).distDaG = distanzaFRA(definisceCaratteristicheInsiemeConnessionePilastro.G, definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy)

            Dim dgx As Single = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X - definisceCaratteristicheInsiemeConnessionePilastro.G.X
            Dim dgy As Single = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y - definisceCaratteristicheInsiemeConnessionePilastro.G.Y

            definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).distDaG_X = dgx
            definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).distDaG_Y = dgy

            definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).angG = angoloDi(dgx, dgy, direzioneAngolo0.piuX)

        Next

        ' The result is cloned, and for direzioneY only the connector coordinates are swapped
        ' back. The caller therefore sees its own X and Y, while G, angG and the offsets stay as
        ' computed in the swapped frame.
        connettoriOrig = clonaGeometriaConnessioni(definisceCaratteristicheInsiemeConnessionePilastro)

        Select Case direzioneFibre
            Case direzioneFibre.direzioneX

            Case direzioneFibre.direzioneY
                For i = 0 To connettoriOrig.numero - 1
                    connettoriOrig.connettore(i).xy.X = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.Y
                    connettoriOrig.connettore(i).xy.Y = definisceCaratteristicheInsiemeConnessionePilastro.connettore(i).xy.X
                Next i
        End Select

        Return connettoriOrig

    End Function
    ''' <summary>
    ''' Returns its argument unchanged, typed as Object.
    ''' </summary>
    Function clona(ByVal a) As Object

        Return a
    End Function
End Module
