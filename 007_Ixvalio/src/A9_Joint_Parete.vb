Imports Gestione_Archivi

''' <summary>
''' Pareti di taglio e diaframmi (scheda 8): legge la scheda in VNCParete, controlla i dati,
''' calcola la parete a telaio (platform frame, EN 1995-1-1 §9.2.4.2 metodo A) o in pannelli
''' crosslam, le azioni su hold-down e ritegni a taglio nelle combinazioni sismica e vento e le
''' confronta con le resistenze dei ritegni scelti dal catalogo aziendale.
''' Unità interne: mm, N, N/mm (= kN/m), Nmm. Le azioni orizzontali si scrivono in kN, i carichi
''' verticali in kN/m, le aliquote in %.
''' </summary>
Module A9_Joint_Parete

    ''' <summary>
    ''' Come gli altri moduli: niente durante Carica o inizializza o con testo vuoto; controllo,
    ''' calcolo, poi allerte o risultati.
    ''' </summary>
    Public Sub AzioniControlloEcalcoloParete(ByVal scheda As FormJoint, ByVal testo As String)
        ' `Carica` is also raised by this module itself while it fills combos, so changes made in
        ' code to the controls do not start a new check-and-calculate cycle from their change
        ' events.
        If Carica = True Or inizializza = True Then Exit Sub
        If testo = "" Then Exit Sub
        ' Il catalogo dei ritegni si apre alla prima visita della scheda (o arriva dal file).
        If VNCParete.ancoraggiPareti Is Nothing Then inizializzaAncoraggiParete(scheda)
        ' `controllaParete` clears this flag while it reads the form and restores it at the end,
        ' so a change event fired during that reading stops here instead of nesting a second
        ' check.
        If attivaControlloPerCambioTesto = True Then
            ' A failed check and a failed calculation end the same way, with alert type
            ' `erroredaCalcolo`; only a full success reports `nessunErrore`.
            If controllaParete(scheda) Then
                If calcolaParete(scheda) Then
                    AzioniAllerteERisultatiSintesi(scheda, tipoAlerta.nessunErrore, tipoWshow.nessunaAzione)
                Else
                    AzioniAllerteERisultatiSintesi(scheda, tipoAlerta.erroredaCalcolo, tipoWshow.nessunaAzione)
                End If
            Else
                AzioniAllerteERisultatiSintesi(scheda, tipoAlerta.erroredaCalcolo, tipoWshow.nessunaAzione)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ancoraggiPareti(0) = ritegno 1 (hold-down), (1) = ritegno 2 (a taglio), entrambi sul
    ''' catalogo IndiceAngolariSchede.Viv. Senza catalogo la lista aziende resta vuota e la parete
    ''' si calcola con le sole azioni richieste.
    ''' </summary>
    Private Sub inizializzaAncoraggiParete(ByVal scheda As FormJoint)
        ' Two slots: index 0 for restraint 1, index 1 for restraint 2; every other routine here
        ' reads them by these indices.
        ReDim VNCParete.ancoraggiPareti(1)
        ' Two separate objects on the same support directory, so each restraint keeps its own
        ' product and anchor selection.
        VNCParete.ancoraggiPareti(0) = New CataloghiAngolariSchede(Dir_supporto)
        VNCParete.ancoraggiPareti(1) = New CataloghiAngolariSchede(Dir_supporto)
        ' The foundation concrete is a new EC2 object; its constructor loads the class with index
        ' 0, the first in the list.
        VNCParete.materialeFondazione = New cls_Materiali.parametriCalcestruzzo_EC2
        ' The previous `Carica` is saved and restored rather than reset to False, so a call made
        ' while loading (for example from file) leaves loading still active afterwards.
        Dim car As Boolean = Carica
        Carica = True
        VNCParete.materialeFondazione.carica_lista_classi(scheda.cmb_Parete_RIT1ancoranteL2CA, 0, cls_Materiali.parametriCalcestruzzo_EC2.tipoStringa.descrizione)
        ' With an empty catalog the firm combo stays empty, its index stays -1, and
        ' `azioniSettaggio_1` below leaves at once.
        If VNCParete.ancoraggiPareti(0).IndiceCataloghi.nCat > 0 Then VNCParete.ancoraggiPareti(0).caricaComboCataloghiAziende(scheda.cmb_pareti_aziende)
        Carica = car
        ' Called after `Carica` is restored, so that restraint combos are filled for the firm now
        ' shown.
        azioniSettaggio_1(scheda)
    End Sub

    ''' <summary>
    ''' Dopo la scelta dell'azienda: carica il suo catalogo nei ritegni (la selezione si azzera solo
    ''' se l'azienda cambia, così l'apertura da file la conserva) e riempie le combo della
    ''' distribuzione corrente.
    ''' </summary>
    Public Sub azioniSettaggio_1(ByVal scheda As FormJoint)
        With VNCParete
            ' The firm index is stored even when it is -1, and the exit on the next line then
            ' leaves the restraints untouched.
            .indiceAzienda = scheda.cmb_pareti_aziende.SelectedIndex
            If .indiceAzienda < 0 Or .ancoraggiPareti Is Nothing Then Exit Sub
            For Each anc As CataloghiAngolariSchede In .ancoraggiPareti
                ' Catalog numbers are the combo index plus one (combo item 0 is catalog 1). The
                ' selection is cleared only when the firm really changes, so reselecting the same
                ' firm keeps the chosen products.
                If anc.indexCatalogoCorrente <> .indiceAzienda + 1 Then anc.resetSelezione()
                anc.indexCatalogoCorrente = .indiceAzienda + 1
            Next
            ' Only the two distributions with angle brackets have combos to load;
            ' `HDang_TAGradice` loads nothing and is always rejected by `controllaParete`.
            Select Case .tipoDistribuzione
                Case tipiDistribuzione.HDang_TAGang
                    caricaRitegniDistribuzione1(scheda)
                Case tipiDistribuzione.HDTAG_ang
                    caricaRitegniDistribuzione2(scheda)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Distribuzione HDang_TAGang: ritegno 1 = hold-down (angolari a trazione) alle estremità,
    ''' ritegno 2 = angolari a taglio lungo la parete.
    ''' </summary>
    Public Sub caricaRitegniDistribuzione1(ByVal scheda As FormJoint)
        caricaRitegno(scheda, 0, CataloghiAngolariSchede.tipiRitegno.trazione)
        caricaRitegno(scheda, 1, CataloghiAngolariSchede.tipiRitegno.taglio)
    End Sub

    ''' <summary>
    ''' Distribuzione HDTAG_ang: ritegno 1 = elemento a trazione e taglio alle estremità, ritegno
    ''' 2 = angolari a taglio (anche nessuno).
    ''' </summary>
    Public Sub caricaRitegniDistribuzione2(ByVal scheda As FormJoint)
        caricaRitegno(scheda, 0, CataloghiAngolariSchede.tipiRitegno.trazioneEtaglio)
        caricaRitegno(scheda, 1, CataloghiAngolariSchede.tipiRitegno.taglio)
    End Sub

    ''' <summary>
    ''' Combo del ritegno i: prodotto (angolari del tipo richiesto), direzione fibre, ancoranti lato
    ''' legno (fori in altezza) e lato base (fori in base, su calcestruzzo al piano terra, su legno
    ''' ai piani superiori). Ripristina la selezione conservata nel ritegno.
    ''' </summary>
    Private Sub caricaRitegno(ByVal scheda As FormJoint, ByVal i As Int16, ByVal tipo As CataloghiAngolariSchede.tipiRitegno)
        Dim anc As CataloghiAngolariSchede = VNCParete.ancoraggiPareti(i)
        ' With no products in the current catalog, the combos are left as they were.
        If anc.ArchivioCatalogi.nProdotti = 0 Then Exit Sub
        Dim cmbProdotto As ComboBox = If(i = 0, scheda.cmb_preselezione1_0, scheda.cmb_preselezione2_0)
        Dim cmbDir As ComboBox = If(i = 0, scheda.cmb_Parete_RIT1ancoranteL1direz, scheda.cmb_Parete_RIT2ancoranteL1direz)
        Dim car As Boolean = Carica
        Carica = True
        ' Only products of the angle-bracket anchoring type are listed, filtered by the action the
        ' restraint must carry (tension, shear, or both).
        anc.caricaComboAngolariCatalogo(cmbProdotto, New List(Of CataloghiAngolariSchede.tipiAncoraggio) From {CataloghiAngolariSchede.tipiAncoraggio.angolare}, tipo)
        ' The direction combo is filled only the first time, from the names of `direzione`, so
        ' later calls do not add duplicate items.
        If cmbDir.Items.Count = 0 Then cmbDir.Items.AddRange([Enum].GetNames(GetType(CataloghiAngolariSchede.direzione)))
        ' The saved direction is restored as a combo index.
        cmbDir.SelectedIndex = If(i = 0, VNCParete.direzione_Ritegno_1, VNCParete.direzione_Ritegno_2)
        If anc.selezionatoAngolare Then
            ' The product combo's Tag is an array of Point parallel to its items (X = sub-catalog,
            ' Y = product); `IndexOf` finds the saved product, or gives -1 and so no selection if
            ' it is no longer listed.
            cmbProdotto.SelectedIndex = Array.IndexOf(CType(cmbProdotto.Tag, Point()), New Point(anc.indexSottocatalogoCorrente, anc.indexAngolareCorrente))
            ' Anchor combos are filled only once a product is known, since their lists depend on
            ' it.
            caricaAncoranti(scheda, i)
        End If
        Carica = car
    End Sub

    ''' <summary>
    ''' Riempie le combo degli ancoranti del prodotto scelto e ne ripristina la selezione.
    ''' </summary>
    Private Sub caricaAncoranti(ByVal scheda As FormJoint, ByVal i As Int16)
        Dim anc As CataloghiAngolariSchede = VNCParete.ancoraggiPareti(i)
        Dim cmbL1 As ComboBox = If(i = 0, scheda.cmb_Parete_RIT1ancoranteL1, scheda.cmb_Parete_RIT2ancoranteL1)
        Dim cmbL2 As ComboBox = If(i = 0, scheda.cmb_Parete_RIT1ancoranteL2, scheda.cmb_Parete_RIT2ancoranteL2)
        ' The height leg of the bracket always fixes into timber; the base leg's support depends
        ' on the storey.
        anc.caricaConnettoriAltezza(cmbL1, CataloghiAngolariSchede.tiposupporto.legno)
        anc.caricaConnettoriBase(cmbL2, supportoBase())
        ' The anchor combos carry, in their Tag, an array of Int16 anchor indices parallel to
        ' their items, which maps each saved anchor back to its position in the list.
        If anc.selezionatoConnL2 Then cmbL1.SelectedIndex = Array.IndexOf(CType(cmbL1.Tag, Int16()), anc.AngolareCorrente.indexAncoranteAltezza)
        If anc.selezionatoConnL1 Then cmbL2.SelectedIndex = Array.IndexOf(CType(cmbL2.Tag, Int16()), anc.AngolareCorrente.indexAncoranteBase)
    End Sub

    Private Function supportoBase() As CataloghiAngolariSchede.tiposupporto
        ' Upper storeys sit on timber, so the base anchors are for timber; the ground floor (any
        ' other value) uses anchors for concrete.
        If VNCParete.piano = piani.nonTerra Then Return CataloghiAngolariSchede.tiposupporto.legno
        Return CataloghiAngolariSchede.tiposupporto.ca
    End Function

    ''' <summary>
    ''' Legge la scheda in VNCParete (l'inverso di A9_apriPareteDaFile) e controlla i dati; ogni
    ''' errore va in lbx_allerta e il controllo prosegue.
    ''' </summary>
    Public Function controllaParete(ByVal scheda As FormJoint) As Boolean
        ' Cleared here and set back on both exits of the Try, so change events fired while the
        ' form is read do not restart the check.
        attivaControlloPerCambioTesto = False
        ' Starts True; each failed check only sets it False, so every error is listed in
        ' `lbx_allerta` before returning.
        controllaParete = True
        scheda.lbx_allerta.Items.Clear()
        Try
            With VNCParete
                If scheda.rdb_pareteCL.Checked Then .pareteTipo = tipiParete.Crosslam Else .pareteTipo = tipiParete.PlatformFrame
                .generali.classeServizio = scheda.cmb_classeServ8.SelectedIndex
                .Lparete = TxtToSng(scheda.txt_pareteL.Text)
                .Hparete = TxtToSng(scheda.txt_pareteH.Text)
                ' Horizontal forces are taken as absolute values: the sign of the input does not
                ' matter, as the wall is checked against overturning either way.
                .ForizzontaleSisma = Math.Abs(TxtToSng(scheda.txt_PareteFo1.Text))
                .ForizzontaleVento = Math.Abs(TxtToSng(scheda.txt_PareteFo2.Text))
                .QverticalePerm_SLV = TxtToSng(scheda.txt_PareteFv1_SLV.Text)
                .QverticaleAcc1_SLV = TxtToSng(scheda.txt_PareteFv2_SLV.Text)
                .Psi2Acc1_SLV = TxtToSng(scheda.txt_ParetePsiFv2_SLV.Text)
                ' `Math.Max(…, 0)` turns "nothing selected" (-1) into the first load type.
                .tipoCar1_SLV = Math.Max(scheda.cmb_pareteCAR2_SLV.SelectedIndex, 0)
                .QverticaleAcc2_SLV = TxtToSng(scheda.txt_PareteFv3_SLV.Text)
                .Psi2Acc2_SLV = TxtToSng(scheda.txt_ParetePsiFv3_SLV.Text)
                .tipoCar2_SLV = Math.Max(scheda.cmb_pareteCAR3_SLV.SelectedIndex, 0)
                .QverticalePerm_V = TxtToSng(scheda.txt_PareteFv1_V.Text)
                .QverticaleAcc1_V = TxtToSng(scheda.txt_PareteFv2_V.Text)
                .Psi0Acc1_V = TxtToSng(scheda.txt_ParetePsiFv2_V.Text)
                .tipoCar1_V = Math.Max(scheda.cmb_pareteCAR2_V.SelectedIndex, 0)
                .QverticaleAcc2_V = TxtToSng(scheda.txt_PareteFv3_V.Text)
                .Psi0Acc2_V = TxtToSng(scheda.txt_ParetePsiFv3_V.Text)
                .tipoCar2_V = Math.Max(scheda.cmb_pareteCAR3_V.SelectedIndex, 0)
                .aliquotaCombSLV = TxtToSng(scheda.txt_parete_aliqSLV.Text)
                .aliquotaCombSLU = TxtToSng(scheda.txt_parete_aliqSLU.Text)
                If scheda.rdb_aliqCombMAX.Checked Then .qualeComb = tipiComb.max Else .qualeComb = tipiComb.min
                If scheda.rdbPareti_piano.Checked Then .piano = piani.nonTerra Else .piano = piani.terra
                If scheda.cmb_Parete_duttilita.SelectedIndex = 1 Then .duttilita = tipiDuttilita.alta Else .duttilita = tipiDuttilita.bassa
                Select Case True
                    Case scheda.rdb_T2.Checked
                        .tipoDistribuzione = tipiDistribuzione.HDTAG_ang
                    Case scheda.rdb_T3.Checked
                        .tipoDistribuzione = tipiDistribuzione.HDang_TAGradice
                    Case Else
                        .tipoDistribuzione = tipiDistribuzione.HDang_TAGang
                End Select
                ' The timber class index is taken from the wood combo's Tag at the selected
                ' position, not from the index itself.
                .Legno.indice_Classe = scheda.cmb_PareteLegno.Tag(scheda.cmb_PareteLegno.SelectedIndex)

                If controlla_input_continuo(scheda, controllo.maggioreDiZero, .Lparete, "lunghezza parete", "mm") = False Then controllaParete = False
                If controlla_input_continuo(scheda, controllo.maggioreDiZero, .Hparete, "altezza parete", "mm") = False Then controllaParete = False
                ' Only both forces zero is an error; one of them may be zero, and its checks are
                ' then skipped in `calcolaParete`.
                If .ForizzontaleSisma = 0 And .ForizzontaleVento = 0 Then
                    If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "Azione orizzontale (sisma o vento)") = False Then controllaParete = False
                End If
                If controlla_input_continuo(scheda, controllo.maggiorUgualeZero, .generali.classeServizio, "classe di servizio") = False Then controllaParete = False
                If controlla_input_continuo(scheda, controllo.maggioreDiZero, .aliquotaCombSLV, "aliquota carichi combinazione sismica", "%") = False Then controllaParete = False
                If controlla_input_continuo(scheda, controllo.maggioreDiZero, .aliquotaCombSLU, "aliquota carichi combinazione vento", "%") = False Then controllaParete = False
                ' `controllo.sempreFalse` always records the message, so this distribution always
                ' fails the check.
                If .tipoDistribuzione = tipiDistribuzione.HDang_TAGradice Then
                    If controlla_input_continuo(scheda, controllo.sempreFalse, 0, "Distribuzione con radice non disponibile") = False Then controllaParete = False
                End If

                Select Case .pareteTipo
                    Case tipiParete.PlatformFrame
                        .pannelli.pannello.tipoPannello = scheda.cmb_ParetePannello.SelectedIndex
                        .pannelli.pannello.rk = TxtToSng(scheda.txt_ParetePannelloRK.Text)
                        If scheda.rdb_pareteDoppio.Checked Then .pannelli.noPannelli = 2 Else .pannelli.noPannelli = 1
                        .pannelli.Base = TxtToSng(scheda.txt_pareteBasePannello.Text)
                        .pannelli.Altezza = TxtToSng(scheda.txt_pareteHPannello.Text)
                        .pannelli.spessore = TxtToSng(scheda.txt_ParetePannelloSP.Text)
                        Select Case True
                            Case scheda.rdb_PareteGraffa.Checked
                                .pannelli.tipoConnessionePannello = tipiConnessionePannello.graffe
                            Case scheda.rdb_PareteGraffa30.Checked
                                .pannelli.tipoConnessionePannello = tipiConnessionePannello.graffe30
                            Case Else
                                .pannelli.tipoConnessionePannello = tipiConnessionePannello.chiodi
                        End Select
                        .pannelli.StrTipoConnessionePannello = .pannelli.tipoConnessionePannello.ToString
                        .pannelli.d_connessioni = TxtToSng(scheda.txt_pareteDconPann.Text)
                        .pannelli.i_connessioni = TxtToSng(scheda.txt_PareteIconnettori.Text)
                        .pannelli.L_connessioni = TxtToSng(scheda.txt_pareteLconPann.Text)
                        .pannelli.indiceAcciaioconnettore = scheda.cmb_ParetiAcciaioConn.SelectedIndex
                        .iMontantiTelaio = TxtToSng(scheda.txt_pareteImontanti.Text)
                        .spParete = TxtToSng(scheda.txt_pareteHmontanteTelaio.Text)
                        .bMontanteTelaio = TxtToSng(scheda.txt_pareteBmontanteTelaio.Text)
                        .hDormianteTelaio = TxtToSng(scheda.txt_pareteHdormienteTelaio.Text)
                        .hCordoloTelaio = TxtToSng(scheda.txt_pareteHcordoloTelaio.Text)

                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .pannelli.pannello.rk, "massa volumetrica pannello", "Kg/m³") = False Then controllaParete = False
                        ' EN 1995-1-1 §9.2.4.2(2): ogni pannello largo almeno h/4.
                        If controlla_input_continuo(scheda, controllo.maggioreUgualeDi, .pannelli.Base, "base pannello", "mm", .Hparete / 4) = False Then controllaParete = False
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .pannelli.Altezza, "altezza pannello", "mm") = False Then controllaParete = False
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .pannelli.spessore, "spessore pannello", "mm") = False Then controllaParete = False
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .pannelli.i_connessioni, "interasse connettori pannello", "mm") = False Then controllaParete = False
                        ' The connector must be longer than the panel it passes through, otherwise
                        ' it has no penetration into the frame.
                        If controlla_input_continuo(scheda, controllo.maggioreDi, .pannelli.L_connessioni, "lunghezza connettori pannello", "mm", .pannelli.spessore) = False Then controllaParete = False
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .bMontanteTelaio, "base montante", "mm") = False Then controllaParete = False
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .spParete, "altezza montante", "mm") = False Then controllaParete = False
                        ' Stud spacing must exceed the stud width, so that the clear span `bnet`
                        ' used for the buckling check is positive.
                        If controlla_input_continuo(scheda, controllo.maggioreDi, .iMontantiTelaio, "interasse montanti", "mm", .bMontanteTelaio) = False Then controllaParete = False
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .hDormianteTelaio, "altezza dormiente", "mm") = False Then controllaParete = False
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .hCordoloTelaio, "altezza cordolo", "mm") = False Then controllaParete = False
                        ' Nails and staples have separate diameter checks.
                        If .pannelli.tipoConnessionePannello = tipiConnessionePannello.chiodi Then
                            If controllaChiodo(.pannelli.d_connessioni, scheda) = False Then controllaParete = False
                        Else
                            If controllaGraffa(.pannelli.d_connessioni, scheda) = False Then controllaParete = False
                        End If

                    Case tipiParete.Crosslam
                        ' Strati: col2 spessore, col3 orientamento (0° = fibre verticali).
                        .Xlam.nstrati = TxtToSng(scheda.txt_ParetiCL_nstrati.Text)
                        ' Layers are read only if their number is positive and does not exceed the
                        ' grid rows; otherwise only the count check below records an error.
                        .Xlam.ok = .Xlam.nstrati > 0 And .Xlam.nstrati <= scheda.dtg_ParetiCL_strati.Rows.Count
                        If controlla_input_continuo(scheda, controllo.maggioreDiZero, .Xlam.nstrati, "numero strati") = False Then controllaParete = False
                        If .Xlam.ok Then
                            ' `Strati` gets one element per layer; `StratiF` (layers at 0°) starts
                            ' empty and grows by one for each such layer.
                            ReDim .Xlam.Strati(.Xlam.nstrati - 1)
                            .Xlam.StratiF = New Caratteristiche_sezioni.datiStrati() {}
                            .Xlam.spTot = 0
                            .Xlam.spTotF = 0
                            For i As Integer = 0 To .Xlam.nstrati - 1
                                .Xlam.Strati(i).spessore = TxtToSng(CStr(scheda.dtg_ParetiCL_strati.Rows(i).Cells(1).Value))
                                .Xlam.Strati(i).angolo = TxtToSng(CStr(scheda.dtg_ParetiCL_strati.Rows(i).Cells(2).Value))
                                If controlla_input_continuo(scheda, controllo.maggioreDiZero, .Xlam.Strati(i).spessore, "spessore strato " & (i + 1), "mm") = False Then controllaParete = False
                                .Xlam.spTot += .Xlam.Strati(i).spessore
                                ' Only an angle of exactly 0 counts as vertical grain; any other
                                ' angle goes into the cross share, `spTot` − `spTotF`.
                                If .Xlam.Strati(i).angolo = 0 Then
                                    .Xlam.spTotF += .Xlam.Strati(i).spessore
                                    ReDim Preserve .Xlam.StratiF(.Xlam.StratiF.Length)
                                    .Xlam.StratiF(.Xlam.StratiF.Length - 1) = .Xlam.Strati(i)
                                End If
                            Next
                            .Xlam.nstratiF = .Xlam.StratiF.Length
                            ' For crosslam the wall thickness is the sum of the layers, replacing
                            ' the frame value. For layers 40/20/40 at 0°/90°/0°: `spTot` = 100,
                            ' `spTotF` = 80, cross share 20, so the net shear thickness checked
                            ' next is 20.
                            .spParete = .Xlam.spTot
                            ' Taglio nel piano: servono strati in entrambe le direzioni.
                            If controlla_input_continuo(scheda, controllo.maggioreDiZero, Math.Min(.Xlam.spTotF, .Xlam.spTot - .Xlam.spTotF), "spessore netto strati 0°/90°", "mm") = False Then controllaParete = False
                        End If
                End Select

                ' Ritegni: numero (hold-down per estremità, angolari a taglio sull'intera parete),
                ' lati, direzione, calcestruzzo di fondazione.
                .no_Ritegno_1 = TxtToSng(scheda.txt_preselezione1no_0.Text)
                ' Sides: restraints on one face or on both faces of the wall; the count per end is
                ' multiplied by this in the calculation.
                If scheda.rdb_preselezione1lat2_0.Checked Then .lati_Ritegno_1 = 2 Else .lati_Ritegno_1 = 1
                .direzione_Ritegno_1 = Math.Max(scheda.cmb_Parete_RIT1ancoranteL1direz.SelectedIndex, 0)
                .no_Ritegno_2 = TxtToSng(scheda.txt_preselezione2no_0.Text)
                If scheda.rdb_preselezione2lat2_0.Checked Then .lati_Ritegno_2 = 2 Else .lati_Ritegno_2 = 1
                .direzione_Ritegno_2 = Math.Max(scheda.cmb_Parete_RIT2ancoranteL1direz.SelectedIndex, 0)
                ' The foundation object exists only after `inizializzaAncoraggiParete`; without it
                ' the concrete class is not read.
                If .materialeFondazione IsNot Nothing Then .materialeFondazione.indice_classe = Math.Max(scheda.cmb_Parete_RIT1ancoranteL2CA.SelectedIndex, 0)
                ' Tension restraints are always required. Shear restraints are required only for
                ' distribution 1, since in distribution 2 the end elements also carry shear.
                If controlla_input_continuo(scheda, controllo.maggioreDiZero, .no_Ritegno_1, "numero ritegni a trazione") = False Then controllaParete = False
                If .tipoDistribuzione = tipiDistribuzione.HDang_TAGang Then
                    If controlla_input_continuo(scheda, controllo.maggioreDiZero, .no_Ritegno_2, "numero ritegni a taglio") = False Then controllaParete = False
                End If
                ' Catalog choices are read only once the restraint objects exist, and after the
                ' distribution and concrete class above, which `leggiRitegno` uses.
                If .ancoraggiPareti IsNot Nothing Then
                    leggiRitegno(scheda, 0)
                    leggiRitegno(scheda, 1)
                End If
            End With
            ' On an exception the Catch only restores the flag; the function returns whatever
            ' `controllaParete` held when the exception was raised.
            attivaControlloPerCambioTesto = True
        Catch
            attivaControlloPerCambioTesto = True
        End Try
    End Function

    ''' <summary>
    ''' Porta nel ritegno i il prodotto e gli ancoranti scelti nelle combo; un prodotto nuovo
    ''' ricarica le combo degli ancoranti.
    ''' </summary>
    Private Sub leggiRitegno(ByVal scheda As FormJoint, ByVal i As Int16)
        Dim anc As CataloghiAngolariSchede = VNCParete.ancoraggiPareti(i)
        Dim cmbProdotto As ComboBox = If(i = 0, scheda.cmb_preselezione1_0, scheda.cmb_preselezione2_0)
        Dim cmbL1 As ComboBox = If(i = 0, scheda.cmb_Parete_RIT1ancoranteL1, scheda.cmb_Parete_RIT2ancoranteL1)
        Dim cmbL2 As ComboBox = If(i = 0, scheda.cmb_Parete_RIT1ancoranteL2, scheda.cmb_Parete_RIT2ancoranteL2)
        ' No product chosen: the restraint's whole selection is cleared and nothing else is read.
        If cmbProdotto.SelectedIndex < 0 Then
            anc.resetSelezione()
            Exit Sub
        End If
        Dim p As Point = CType(cmbProdotto.Tag, Point())(cmbProdotto.SelectedIndex)
        ' A different product (or none before) clears the anchor flags and reloads the anchor
        ' lists under `Carica`, so their change events stay quiet.
        If Not anc.selezionatoAngolare Or p.X <> anc.indexSottocatalogoCorrente Or p.Y <> anc.indexAngolareCorrente Then
            anc.indexSottocatalogoCorrente = p.X
            anc.indexAngolareCorrente = p.Y
            anc.selezionatoConnL1 = False
            anc.selezionatoConnL2 = False
            Dim car As Boolean = Carica
            Carica = True
            caricaAncoranti(scheda, i)
            Carica = car
        End If
        Dim dir As CataloghiAngolariSchede.direzione = If(i = 0, VNCParete.direzione_Ritegno_1, VNCParete.direzione_Ritegno_2)
        ' The height-side anchor is stored per grain direction, for combined tension and shear.
        If cmbL1.SelectedIndex >= 0 Then anc.indexFissanteAltezzaCorrente(dir, CataloghiAngolariSchede.tipiAzione.trazioneEtaglio) = CType(cmbL1.Tag, Int16())(cmbL1.SelectedIndex)
        ' The base-side anchor is stored per concrete class, action and support, so a change of
        ' class or storey keys a different entry.
        If cmbL2.SelectedIndex >= 0 Then anc.indexLFissanteBaseCorrente(VNCParete.materialeFondazione.indice_classe, CataloghiAngolariSchede.tipiAzione.trazioneEtaglio, supportoBase()) = CType(cmbL2.Tag, Int16())(cmbL2.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Resistenza di progetto di un ritegno (un elemento) a trazione o a taglio: la minore fra
    ''' acciaio (Rk/γM del catalogo), ancoranti lato legno (kmod·Rk/γM connessioni) e ancoranti lato
    ''' base (su calcestruzzo Rk/γM del catalogo, su legno kmod·Rk/γM connessioni). Le resistenze
    ''' del catalogo sono in kN. Restituisce False se il ritegno non è scelto per intero.
    ''' </summary>
    Private Function resistenzaRitegno(ByVal anc As CataloghiAngolariSchede, ByVal trazione As Boolean, ByVal kmod As Single, ByVal yMconn As Single,
                                       ByRef Rk As Single, ByRef YM As Single, ByRef Rd As Single, ByRef provenienza As String) As Boolean
        ' When it returns False here, the ByRef outputs are left as the caller passed them.
        If anc Is Nothing OrElse Not anc.selezionato Then Return False
        With anc.AngolareCorrente
            ' A catalog partial factor of zero or less is replaced by the code value from
            ' `parNorma`.
            Dim ymAcc As Single = If(.YMacciaio > 0, .YMacciaio, CSng(parNorma.yMacciaio))
            ' Catalog values are in kN; the ×1000 brings them to N like the actions.
            Rk = .Rkacciaio * 1000
            YM = ymAcc
            Rd = Rk / ymAcc
            provenienza = "acciaio"
            Dim rkLegno As Single = If(trazione, .RkL2_tr, .RkL2_ta) * 1000
            ' A side replaces the current minimum only if its Rk is positive: zero means the
            ' catalog gives no value for that side.
            If rkLegno > 0 And rkLegno * kmod / yMconn < Rd Then
                Rk = rkLegno : YM = yMconn : Rd = rkLegno * kmod / yMconn
                provenienza = "ancoranti lato legno"
            End If
            Dim rkBase As Single = If(trazione, .RkL1_tr, .RkL1_ta) * 1000
            Dim ymBase As Single = If(trazione, .YML1_tr, .YML1_ta)
            Dim rdBase As Single
            ' On concrete with a catalog γM the resistance is Rk/γM without kmod. On timber, or
            ' with no catalog γM, it is treated as a timber connection, kmod·Rk/γM.
            If .supportoL1 = CataloghiAngolariSchede.tiposupporto.ca And ymBase > 0 Then
                rdBase = rkBase / ymBase
            Else
                ymBase = yMconn
                rdBase = rkBase * kmod / yMconn
            End If
            ' Example: steel 20 kN, γM 1.25 → 16000 N; timber side 18 kN, kmod 1.1, γM 1.3 → 15231
            ' N, which governs; base side 30 kN on concrete, γM 1.5 → 20000 N, not lower. Result:
            ' Rd = 15231 N from "ancoranti lato legno".
            If rkBase > 0 And rdBase < Rd Then
                Rk = rkBase : YM = ymBase : Rd = rdBase
                provenienza = "ancoranti lato base"
            End If
        End With
        ' True only if some positive resistance was found.
        Return Rd > 0
    End Function

    ''' <summary>
    ''' Combinazione verticale SLU (EN 1990 eq. 6.10): q = γG·G + γQ·Q1 + γQ·ψ0·Q2 per la quota
    ''' aliq; il kmod è quello dell'azione più breve (EN 1995-1-1 §3.1.3(2)). kmodLegno e
    ''' kmodPannello sono indicizzati come classeCar (permanente = 0).
    ''' </summary>
    Private Sub combinazioneSLU(ByVal aliq As Single, ByVal Q1 As Single, ByVal car1 As classeCar, ByVal Q2 As Single, ByVal psi02 As Single, ByVal car2 As classeCar,
                                ByRef q As Single, ByRef kmod As Single, ByRef YM As Single)
        With VNCParete
            ' `aliq` is a fraction (for example 0.5 for 50 %). With γG = 1.3, γQ = 1.5, G = 10, Q1
            ' = 4, ψ0 = 0.7, Q2 = 2 and aliq = 1, q = 13 + 1.5·(4 + 1.4) = 21.1 kN/m.
            q = aliq * (parNorma.GammaG * .QverticalePerm_V + parNorma.GammaQ * (Q1 + psi02 * Q2))
            ' kmod starts from the permanent value and takes the largest among the active variable
            ' loads, so the load of shortest duration sets it.
            kmod = parNorma.kmodLegno(classeCar.permanente)
            If Q1 > 0 Then kmod = Math.Max(kmod, parNorma.kmodLegno(car1))
            If Q2 * psi02 > 0 Then kmod = Math.Max(kmod, parNorma.kmodLegno(car2))
            YM = .YMLegno
        End With
    End Sub

    ''' <summary>
    ''' Calcolo e verifiche della parete; scrive i risultati nelle griglie. False se il calcolo
    ''' degli elementi di connessione rifiuta i dati (messaggio in lbx_allerta).
    ''' </summary>
    Public Function calcolaParete(ByVal scheda As FormJoint) As Boolean
        ' Style codes passed to `compila`: 4 for a check met, 5 for a check not met.
        Const stampaOK As Short = 4
        Const sintetica As Short = 5
        Dim out() As ModCalc.strutturaStringa = Nothing
        Dim Sintesi() As ModCalc.strutturaStringa = Nothing
        compila(out, "", "", "", 1, False, "", True)
        compila(Sintesi, "", "", "", 1, False, "", True)
        scheda.dgw_risultati.Rows.Clear()
        scheda.dgw_RisSint.Rows.Clear()
        ' Marked as computed before the Try; the Catch sets it back to none.
        calcoloEseguitoJoint = tipoCalcoloJoint.Parete
        Try
            With VNCParete
                Dim PF As Boolean = .pareteTipo = tipiParete.PlatformFrame
                Dim L As Single = .Lparete
                Dim H As Single = .Hparete

                ' Coefficienti: azioni sismiche e vento istantanee; connessione pannello-telaio con
                ' kmod = √(kmod,legno·kmod,pannello) (EN 1995-1-1 eq. 2.6).
                parNorma.classeServizio = .generali.classeServizio
                ' Service class is set first and the panel type next, because the kmod lookups
                ' below depend on both.
                parNorma.pannello(.pannelli.pannello.tipo)
                Dim kmodL As Single = parNorma.kmodLegno(classeCar.istantaneo)
                ' Platform frame: kmod of the panel-to-frame joint is the geometric mean, for
                ' example √(1.1·1.0) ≈ 1.05. Crosslam uses the timber value only.
                If PF Then .kmod = Math.Sqrt(kmodL * parNorma.kmodPannello(classeCar.istantaneo)) Else .kmod = kmodL
                ' Earthquake and wind are both instantaneous, so they share kmod and, below, the
                ' same partial factors.
                .kmodSisma = .kmod
                .kmodVento = .kmod
                .YMLegno = parNorma.yMlegno(.Legno.indice_Classe)
                .yMlegnoColl = parNorma.yMcollegamentiLegno
                .yMacciaioColl = parNorma.yMcollegamentiAcciaio
                .YMsismaConnessione = .yMlegnoColl
                .YMVentoConnessione = .yMlegnoColl
                .YMsismaTelaio = .YMLegno
                .YMVentoTelaio = .YMLegno
                ' Sovraresistenza γRd degli elementi fragili (NTC 2018 Tab. 7.2.I: CD"A" 1,3, CD"B" 1,1).
                If .duttilita = tipiDuttilita.alta Then .sovraresistenza = 1.3 Else .sovraresistenza = 1.1
                scheda.lbl_Parete_kmodSisma.Text = Format(.kmodSisma, "0.00")
                scheda.lbl_Parete_kmodVento.Text = Format(.kmodVento, "0.00")
                scheda.lbl_Parete_YMsismaConn.Text = Format(.YMsismaConnessione, "0.00")
                scheda.lbl_Parete_YMVentoConn.Text = Format(.YMVentoConnessione, "0.00")
                scheda.lbl_Parete_YMsismaTelaio.Text = Format(.YMsismaTelaio, "0.00")
                scheda.lbl_Parete_YMVentoTelaio.Text = Format(.YMVentoTelaio, "0.00")
                scheda.lbl_Parete_sovraresistenza.Text = Format(.sovraresistenza, "0.0")

                ' Carichi verticali. Sisma (EN 1990 eq. 6.12b): G + Σψ2·Q. Vento: combinazioni a..e
                ' (eq. 6.10), la verificante è quella con q/kmod massimo; la stabilizzante è G con γG,inf = 1
                ' (min) o G + Σψ0·Q (max).
                Dim aSLV As Single = .aliquotaCombSLV / 100
                ' Percentages become fractions; the share applies to all vertical loads of that
                ' combination.
                Dim aSLU As Single = .aliquotaCombSLU / 100
                ' Example: G = 10, Q1 = 5 with ψ2 = 0.3, aSLV = 1 → qSLV = 11.5 kN/m. The same
                ' load also stabilises against overturning.
                .calcolo.qSLV = aSLV * (.QverticalePerm_SLV + .Psi2Acc1_SLV * .QverticaleAcc1_SLV + .Psi2Acc2_SLV * .QverticaleAcc2_SLV)
                .calcolo.qSLV_stabilizzante = .calcolo.qSLV
                .calcolo.kmodSLV = .kmodSisma
                .calcolo.YMSLV = .YMsismaTelaio
                .calcolo.qa_attivo = True
                ' Combination a has no variable load, so its kmod is the permanent one.
                combinazioneSLU(aSLU, 0, 0, 0, 0, 0, .calcolo.qSLU_a, .calcolo.kmod_a, .calcolo.YM_a)
                ' Combination b exists only with a first variable load; c, d and e exist only with
                ' a second one.
                .calcolo.qb_attivo = .QverticaleAcc1_V > 0
                If .calcolo.qb_attivo Then combinazioneSLU(aSLU, .QverticaleAcc1_V, .tipoCar1_V, 0, 0, 0, .calcolo.qSLU_b, .calcolo.kmod_b, .calcolo.YM_b)
                .calcolo.qcde_attivo = .QverticaleAcc2_V > 0
                If .calcolo.qcde_attivo Then
                    combinazioneSLU(aSLU, .QverticaleAcc2_V, .tipoCar2_V, 0, 0, 0, .calcolo.qSLU_c, .calcolo.kmod_c, .calcolo.YM_c)
                    combinazioneSLU(aSLU, .QverticaleAcc1_V, .tipoCar1_V, .QverticaleAcc2_V, .Psi0Acc2_V, .tipoCar2_V, .calcolo.qSLU_d, .calcolo.kmod_d, .calcolo.YM_d)
                    combinazioneSLU(aSLU, .QverticaleAcc2_V, .tipoCar2_V, .QverticaleAcc1_V, .Psi0Acc1_V, .tipoCar1_V, .calcolo.qSLU_e, .calcolo.kmod_e, .calcolo.YM_e)
                End If
                .calcolo.qSLU_verificante = .calcolo.qSLU_a : .calcolo.kmod_verificante = .calcolo.kmod_a : .calcolo.YM_verificante = .calcolo.YM_a
                Dim qs() As Single = {.calcolo.qSLU_b, .calcolo.qSLU_c, .calcolo.qSLU_d, .calcolo.qSLU_e}
                Dim ks() As Single = {.calcolo.kmod_b, .calcolo.kmod_c, .calcolo.kmod_d, .calcolo.kmod_e}
                For i As Integer = 0 To 3
                    ' The governing case maximises q/kmod, since resistance grows with kmod. a:
                    ' 13.5/0.6 = 22.5; b: 21/0.8 = 26.25 → b governs. `YM_verificante` stays that
                    ' of a, as every combination uses the same `YMLegno`.
                    If ks(i) > 0 AndAlso qs(i) / ks(i) > .calcolo.qSLU_verificante / .calcolo.kmod_verificante Then
                        .calcolo.qSLU_verificante = qs(i) : .calcolo.kmod_verificante = ks(i)
                    End If
                Next
                ' Option min keeps only G with γG = 1; option max adds ψ0 times each variable
                ' load.
                .calcolo.qSLU_stabilizzante = aSLU * .QverticalePerm_V
                If .qualeComb = tipiComb.max Then .calcolo.qSLU_stabilizzante += aSLU * (.Psi0Acc1_V * .QverticaleAcc1_V + .Psi0Acc2_V * .QverticaleAcc2_V)
                .calcolo.kmod_stabilizzante = parNorma.kmodLegno(classeCar.permanente)
                .calcolo.YM_stabilizzante = .YMLegno

                ' Azioni orizzontali di progetto: sisma come dato (combinazione sismica), vento ·γQ.
                Dim Vs As Single = .ForizzontaleSisma * 1000
                ' Both in N; the seismic force is already a design value, while the wind force is
                ' multiplied by γQ.
                Dim Vv As Single = .ForizzontaleVento * 1000 * parNorma.GammaQ

                compila(out, "DATI INGRESSO:", "", "", 2, True, "")
                compila(out, "Tipo parete", "", If(PF, "telaio (platform frame)", "crosslam"), 1, False, "")
                compila(out, "Classe di servizio", "cl", tornaClasseSer(.generali.classeServizio), 1, False, "")
                compila(out, "Lunghezza parete", "L", Format(L, "0"), 1, False, "mm")
                compila(out, "Altezza parete", "H", Format(H, "0"), 1, False, "mm")
                compila(out, "Legno", "", .Legno.materiale, 1, False, "")
                compila(out, "Azione sismica di progetto", "Fh,Ed", Format(Vs * 0.001, "0.00"), 1, False, "KN")
                compila(out, "Azione vento di progetto (γQ·Fw)", "Fw,Ed", Format(Vv * 0.001, "0.00"), 1, False, "KN")
                compila(out, "coefficente kmod", "kmod", Format(.kmod, "0.00"), 1, False, "")
                compila(out, "Coeff. sicurezza connessioni", "γM", Format(.yMlegnoColl, "0.00"), 1, False, "")
                compila(out, "Sovraresistenza elementi fragili", "γRd", Format(.sovraresistenza, "0.0"), 1, False, "")
                compila(out, "CARICHI VERTICALI:", "", "", 2, True, "")
                compila(out, "Carico combinazione sismica", "qSLV", Format(.calcolo.qSLV, "0.00"), 1, False, "KN/m")
                compila(out, "Carico SLU verificante", "qSLU", Format(.calcolo.qSLU_verificante, "0.00"), 1, False, "KN/m")
                compila(out, "kmod combinazione verificante", "kmod", Format(.calcolo.kmod_verificante, "0.00"), 1, False, "")
                compila(out, "Carico stabilizzante (vento)", "qstab", Format(.calcolo.qSLU_stabilizzante, "0.00"), 1, False, "KN/m")

                ' Resistenza della parete e rapporti di verifica del pannello (sisma, vento).
                Dim verParete(1) As Single
                ' Actions used for the restraints: for platform frame `Vsd` is raised by the
                ' overstrength, `Vvd` never.
                Dim Vsd As Single = Vs
                Dim Vvd As Single = Vv
                If PF Then
                    ' One connector, one shear plane: t1 is the panel thickness, t2 the frame
                    ' member thickness, with head diameter taken as 2d.
                    Dim c As New ModCalc.dati_connessione
                    c.collegati = ModCalc.tipoCollegati.PannelloLegno
                    c.Materiale_t1 = ModCalc.materiali.pannello
                    c.Materiale_t2 = ModCalc.materiali.legno
                    c.Legno_1 = .Legno
                    c.Legno_2 = .Legno
                    c.Pannello = .pannelli.pannello
                    c.MassaVolumetrica_t1 = .pannelli.pannello.rk
                    c.MassaVolumetrica_t2 = .Legno.rk
                    c.tIN1 = .pannelli.spessore
                    c.tIN2 = .spParete
                    c.t1 = c.tIN1
                    c.t2 = c.tIN2
                    c.spessore_pannello = c.t1
                    c.d = .pannelli.d_connessioni
                    c.lh = .pannelli.L_connessioni
                    c.dh = c.d * 2
                    c.nf = 1
                    c.nc = 1
                    c.nTagli = 1
                    Dim ret As ModCalc.ritornoCalcoloConnessione
                    compila(out, "CONNETTORI PANNELLO-TELAIO (" & .pannelli.StrTipoConnessionePannello & "):", "", "", 2, True, "")
                    If .pannelli.tipoConnessionePannello = tipiConnessionePannello.chiodi Then
                        c.ferramenta = ModCalc.tipoFerramenta.ChiodoLiscio
                        c.STRelemento = "chiodi"
                        ' The connector steel grade is taken from the text shown in the steel
                        ' combo.
                        c.Acciaio_chiodi = setta_classeAcciaio(scheda.cmb_ParetiAcciaioConn.Text)
                        ret = calcola_chiodo(out, c)
                    Else
                        c.ferramenta = ModCalc.tipoFerramenta.Cambretta
                        c.STRelemento = "graffe"
                        c.Acciaio_graffe = setta_classeAcciaio(scheda.cmb_ParetiAcciaioConn.Text)
                        c.flagAngGraf = .pannelli.tipoConnessionePannello = tipiConnessionePannello.graffe30
                        ret = calcola_graffa(scheda, out, c)
                    End If
                    ' A rejected connection records its message and stops; both result grids have
                    ' already been emptied.
                    If Not ret.ret Then
                        controlla_input(scheda, controllo.sempreFalse, 0, ret.stringaRitorno)
                        Return False
                    End If
                    ' Connector resistances are computed with the seismic kmod and γM, and results
                    ' are also written to the summary table.
                    c = Calcola_resistenze(ret.RitornoConnessione, out, Sintesi, .kmodSisma, .YMsismaConnessione, False)
                    ' Interasse minimo lungo il montante (EN 1995-1-1 §8.3.1.2, §8.3.1.3).
                    If Not controlla_input(scheda, controllo.maggioreUgualeDi, .pannelli.i_connessioni, "interasse connettori pannello", c.dis2.a1) Then Return False

                    ' EN 1995-1-1 §9.2.4.2, metodo A: Fi,v,Rd = Ff,Rd·bi·ci/s (9.21), ci = 1 per bi ≥ b0,
                    ' bi/b0 altrimenti, b0 = h/2 (9.22); pannelli più stretti di h/4 esclusi; due lati
                    ' uguali si sommano. Ff,Rd dei connettori di bordo aumentata di KampEC5.
                    .pannelli.FRk = c.FvarkMin
                    ' Rd of the edge connectors: the characteristic value times
                    ' `datiPannello.KampEC5`, then kmod/γM, computed separately for earthquake and
                    ' wind.
                    .pannelli.kser = c.Kser
                    .pannelli.FRDs = datiPannello.KampEC5 * .pannelli.FRk * .kmodSisma / .YMsismaConnessione
                    .pannelli.FRDv = datiPannello.KampEC5 * .pannelli.FRk * .kmodVento / .YMVentoConnessione
                    Dim b0 As Single = H / 2
                    ' Example: L = 3000, panel width 1250, H = 2700 → b0 = 1350, two whole panels
                    ' with c = 1250/1350 = 0.926, Σbi·ci = 2315. The 500 mm remainder is below H/4
                    ' = 675 and is dropped. The +0.001 keeps L = 2500 from giving one whole panel
                    ' through rounding.
                    Dim nInteri As Integer = Int(L / .pannelli.Base + 0.001)
                    Dim resto As Single = L - nInteri * .pannelli.Base
                    Dim sommaBc As Single = nInteri * .pannelli.Base * Math.Min(1, .pannelli.Base / b0)
                    If resto >= H / 4 Then sommaBc += resto * Math.Min(1, resto / b0)
                    ' Panels on both faces add their resistance, doubling Σbi·ci.
                    sommaBc *= .pannelli.noPannelli
                    ' Fv,Rd = Ff,Rd·Σbi·ci/s, the wall shear resistance in N.
                    Dim FvRds As Single = .pannelli.FRDs * sommaBc / .pannelli.i_connessioni
                    Dim FvRdv As Single = .pannelli.FRDv * sommaBc / .pannelli.i_connessioni
                    ' Force per connector = V·s/Σbi·ci, so the ratio on the next lines equals
                    ' V/Fv,Rd.
                    .pannelli.azioneSuConnettoriSisma = Vs * .pannelli.i_connessioni / sommaBc
                    .pannelli.azioneSuConnettoriVento = Vv * .pannelli.i_connessioni / sommaBc
                    .pannelli.verificaConnessionePannelliSisma.valore = .pannelli.azioneSuConnettoriSisma / .pannelli.FRDs
                    .pannelli.verificaConnessionePannelliVento.valore = .pannelli.azioneSuConnettoriVento / .pannelli.FRDv
                    verParete(0) = .pannelli.verificaConnessionePannelliSisma.valore
                    verParete(1) = .pannelli.verificaConnessionePannelliVento.valore
                    ' I ritegni (fragili) portano la sovraresistenza della chiodatura dissipativa.
                    Vsd = Vs * .sovraresistenza
                    ' Imbozzamento: nessuna instabilità se bnet/t ≤ 100 (§9.2.4.2).
                    Dim bnet As Single = .iMontantiTelaio - .bMontanteTelaio
                    ' `bnet`/(t·100) ≤ 1 is the same as bnet/t ≤ 100. Example: 625 − 60 = 565 mm
                    ' with a 12 mm panel → 0.47.
                    .pannelli.verificaImbozzamento.valore = bnet / .pannelli.spessore / 100

                    compila(out, "Resistenza caratteristica connettore", "Ff,Rk", Format(.pannelli.FRk * 0.001, "0.000"), 1, False, "KN")
                    compila(out, "Resistenza di progetto connettore di bordo sisma (1.2·kmod·Rk/γM)", "Ff,Rd", Format(.pannelli.FRDs * 0.001, "0.000"), 1, False, "KN")
                    compila(out, "Resistenza di progetto connettore di bordo vento", "Ff,Rd", Format(.pannelli.FRDv * 0.001, "0.000"), 1, False, "KN")
                    compila(out, "Modulo di scorrimento connettore", "Kser", Format(.pannelli.kser, "0"), 1, False, "N/mm")
                    compila(out, "RESISTENZA PARETE (EN 1995-1-1 9.2.4.2):", "", "", 2, True, "")
                    compila(out, "Pannelli interi / larghezza residua", "n / br", nInteri & " / " & Format(resto, "0"), 1, False, "mm")
                    compila(out, "Somma larghezze efficaci", "Σbi·ci", Format(sommaBc, "0"), 1, False, "mm")
                    compila(out, "Resistenza a taglio parete sisma", "Fv,Rd", Format(FvRds * 0.001, "0.00"), 3, True, "KN")
                    compila(out, "Resistenza a taglio parete vento", "Fv,Rd", Format(FvRdv * 0.001, "0.00"), 3, True, "KN")
                    compila(out, "Azione su connettore sisma", "Ff,Ed", Format(.pannelli.azioneSuConnettoriSisma * 0.001, "0.000"), 1, False, "KN")
                    compila(out, "Azione su connettore vento", "Ff,Ed", Format(.pannelli.azioneSuConnettoriVento * 0.001, "0.000"), 1, False, "KN")
                    compila(out, "Luce netta fra montanti", "bnet", Format(bnet, "0"), 1, False, "mm")
                    Dim voci() As String = {"Verifica connettori pannello sisma", "Verifica connettori pannello vento", "Verifica imbozzamento (bnet/t ≤ 100)"}
                    Dim ver3() As verifiche = {.pannelli.verificaConnessionePannelliSisma, .pannelli.verificaConnessionePannelliVento, .pannelli.verificaImbozzamento}
                    For i As Integer = 0 To 2
                        ' A check whose action is zero is left out of both tables; the buckling
                        ' check is always shown.
                        If (i = 0 And Vs = 0) Or (i = 1 And Vv = 0) Then Continue For
                        compila(out, voci(i), "", Format(ver3(i).valore, "0.00"), If(ver3(i).valore <= 1, stampaOK, sintetica), True, ver3(i).strVerificato)
                        compila(Sintesi, voci(i), "", Format(ver3(i).valore, "0.00"), If(ver3(i).valore <= 1, stampaOK, sintetica), True, ver3(i).strVerificato)
                    Next
                Else
                    ' Crosslam, taglio nel piano sulla sezione netta (strati 0° o 90°, il minore):
                    ' τ = V/(L·tnet) ≤ kmod·fv,k/γM; il pannello (fragile) porta la sovraresistenza.
                    Dim tnet As Single = Math.Min(.Xlam.spTotF, .Xlam.spTot - .Xlam.spTotF)
                    ' Overstrength applies to the seismic stress only, on the net section of the
                    ' weaker grain direction.
                    Dim tauS As Single = Vs * .sovraresistenza / (L * tnet)
                    Dim tauV As Single = Vv / (L * tnet)
                    ' fv,k of the wall timber; for crosslam the frame γM equals `YMLegno`.
                    Dim fvds As Single = .kmodSisma * .Legno.fvk / .YMsismaTelaio
                    Dim fvdv As Single = .kmodVento * .Legno.fvk / .YMVentoTelaio
                    verParete(0) = tauS / fvds
                    verParete(1) = tauV / fvdv
                    compila(out, "PANNELLO CROSSLAM:", "", "", 2, True, "")
                    compila(out, "Numero strati", "n", .Xlam.nstrati, 1, False, "")
                    compila(out, "Spessore totale", "t", Format(.Xlam.spTot, "0"), 1, False, "mm")
                    compila(out, "Spessore netto a taglio", "tnet", Format(tnet, "0"), 1, False, "mm")
                    compila(out, "Tensione tangenziale sisma (γRd·V/(L·tnet))", "τd", Format(tauS, "0.00"), 1, False, "N/mm²")
                    compila(out, "Tensione tangenziale vento", "τd", Format(tauV, "0.00"), 1, False, "N/mm²")
                    compila(out, "Resistenza a taglio di progetto", "fv,d", Format(fvds, "0.00"), 1, False, "N/mm²")
                    For i As Integer = 0 To 1
                        If (i = 0 And Vs = 0) Or (i = 1 And Vv = 0) Then Continue For
                        Dim ver As New verifiche With {.valore = verParete(i)}
                        Dim voce As String = If(i = 0, "Verifica taglio pannello sisma", "Verifica taglio pannello vento")
                        compila(out, voce, "", Format(ver.valore, "0.00"), If(ver.valore <= 1, stampaOK, sintetica), True, ver.strVerificato)
                        compila(Sintesi, voce, "", Format(ver.valore, "0.00"), If(ver.valore <= 1, stampaOK, sintetica), True, ver.strVerificato)
                    Next
                End If

                ' Ribaltamento: T = (V·H − q·L²/2)/braccio sul ritegno a trazione (eq. 9.23 sulla
                ' parete intera), ripartita fra i ritegni di un'estremità; taglio ripartito fra i
                ' ritegni a taglio (distribuzione 2: anche gli elementi di estremità).
                .calcolo.braccioTotaleParete = L
                ' For platform frame the tension restraint sits at mid-stud, so the lever arm is,
                ' for example, 3000 − 60/2 = 2970 mm; crosslam uses the full length.
                .calcolo.offsetRitegniTrazione = If(PF, .bMontanteTelaio / 2, 0)
                .calcolo.braccio_HD = L - .calcolo.offsetRitegniTrazione
                ' `nHD` is per wall end: number times sides.
                Dim nHD As Single = .no_Ritegno_1 * .lati_Ritegno_1
                Dim nTAG As Single = .no_Ritegno_2 * .lati_Ritegno_2
                ' In distribution 2 the end elements at both ends also take shear, so they are
                ' added to the shear count.
                If .tipoDistribuzione = tipiDistribuzione.HDTAG_ang Then nTAG += 2 * nHD
                ' Spacing is 0 when there are no shear angles.
                .calcolo.interasseRitegni = If(.no_Ritegno_2 > 0, L / .no_Ritegno_2, 0)
                .calcolo.taglioPareteSLV = Vsd
                ' Moments in Nmm, with q in kN/m = N/mm. Example: Vsd = 22000 N, H = 2700 →
                ' 59.4·10⁶; q = 5, L = 3000 → 22.5·10⁶ stabilising. Net 36.9·10⁶ / 2970 / nHD 1 →
                ' 12424 N tension.
                .calcolo.MomentoPareteSLV = Vsd * H
                .calcolo.MomentoStabilizzanteSLV = .calcolo.qSLV_stabilizzante * L ^ 2 / 2
                .calcolo.MomentoFinaleSLV = .calcolo.MomentoPareteSLV - .calcolo.MomentoStabilizzanteSLV
                .calcolo.taglioPareteSLU = Vvd
                .calcolo.MomentoPareteSLU = Vvd * H
                .calcolo.MomentoStabilizzanteSLU = .calcolo.qSLU_stabilizzante * L ^ 2 / 2
                .calcolo.MomentoFinaleSLU = .calcolo.MomentoPareteSLU - .calcolo.MomentoStabilizzanteSLU
                ' A net stabilising moment gives zero tension rather than a negative value.
                .verifiche.azione_HDsisma = Math.Max(0, .calcolo.MomentoFinaleSLV) / .calcolo.braccio_HD / nHD
                .verifiche.azione_HDvento = Math.Max(0, .calcolo.MomentoFinaleSLU) / .calcolo.braccio_HD / nHD
                ' Shear is shared equally among all shear-carrying restraints. For distribution 1,
                ' `controllaParete` requires a positive shear count.
                .verifiche.azione_TAGsisma = Vsd / nTAG
                .verifiche.azione_TAGvento = Vvd / nTAG

                ' Resistenze dei ritegni scelti (sisma e vento differiscono per kmod e γM).
                Dim tagHD As Boolean = .tipoDistribuzione = tipiDistribuzione.HDTAG_ang
                Dim rr As resistenzeFinaliRitegni
                Dim hdS, hdV, tagS, tagV As Boolean
                Dim anc0, anc1 As CataloghiAngolariSchede
                ' Without a catalog both stay Nothing, so `resistenzaRitegno` returns False and
                ' the restraint ratios below are 0.
                If .ancoraggiPareti IsNot Nothing Then anc0 = .ancoraggiPareti(0) : anc1 = .ancoraggiPareti(1)
                hdS = resistenzaRitegno(anc0, True, .kmodSisma, .YMsismaConnessione, rr.HD_Rk_sisma_finale, rr.HD_YM_sisma_finale, rr.HD_Rd_sisma_finale, rr.HD_provenienza_sisma)
                hdV = resistenzaRitegno(anc0, True, .kmodVento, .YMVentoConnessione, rr.HD_Rk_vento_finale, rr.HD_YM_vento_finale, rr.HD_Rd_vento_finale, rr.HD_provenienza_vento)
                ' Shear resistance comes from restraint 2, except in distribution 2 without shear
                ' angles (`nTAG` = 2·`nHD`), where only the end element carries shear.
                tagS = resistenzaRitegno(If(nTAG > 2 * nHD Or Not tagHD, anc1, anc0), False, .kmodSisma, .YMsismaConnessione, rr.TAG_Rk_sisma_finale, rr.TAG_YM_sisma_finale, rr.TAG_Rd_sisma_finale, rr.TAG_provenienza_sisma)
                tagV = resistenzaRitegno(If(nTAG > 2 * nHD Or Not tagHD, anc1, anc0), False, .kmodVento, .YMVentoConnessione, rr.TAG_Rk_vento_finale, rr.TAG_YM_vento_finale, rr.TAG_Rd_vento_finale, rr.TAG_provenienza_vento)
                .verifiche.resistenzeRitegni = rr
                ' A restraint not fully chosen gets ratio 0, so only the panel and the other
                ' restraints can govern.
                .verifiche.verificaHDsisma.valore = If(hdS, .verifiche.azione_HDsisma / rr.HD_Rd_sisma_finale, 0)
                .verifiche.verificaHDvento.valore = If(hdV, .verifiche.azione_HDvento / rr.HD_Rd_vento_finale, 0)
                .verifiche.verificaTAGsisma.valore = If(tagS, .verifiche.azione_TAGsisma / rr.TAG_Rd_sisma_finale, 0)
                .verifiche.verificaTAGvento.valore = If(tagV, .verifiche.azione_TAGvento / rr.TAG_Rd_vento_finale, 0)
                ' Distribuzione 2: l'elemento di estremità porta trazione e taglio (somma lineare).
                If tagHD And hdS Then
                    ' The end element's shear resistance goes to throwaway locals; the tension
                    ' ratio becomes T/Rd,t + V/Rd,v.
                    Dim rv As Single, y As Single, rk As Single, p As String = ""
                    If resistenzaRitegno(anc0, False, .kmodSisma, .YMsismaConnessione, rk, y, rv, p) Then .verifiche.verificaHDsisma.valore = .verifiche.verificaHDsisma.valore + .verifiche.azione_TAGsisma / rv
                    If resistenzaRitegno(anc0, False, .kmodVento, .YMVentoConnessione, rk, y, rv, p) Then .verifiche.verificaHDvento.valore = .verifiche.verificaHDvento.valore + .verifiche.azione_TAGvento / rv
                End If
                ' The final ratio for each load case is the largest of panel, tension restraint
                ' and shear restraint.
                .verifiche.verifica_sisma.valore = Math.Max(verParete(0), Math.Max(.verifiche.verificaHDsisma.valore, .verifiche.verificaTAGsisma.valore))
                .verifiche.verifica_vento.valore = Math.Max(verParete(1), Math.Max(.verifiche.verificaHDvento.valore, .verifiche.verificaTAGvento.valore))

                ' The upper bound −1 skips the loop when there is no catalog.
                For i As Integer = 0 To If(.ancoraggiPareti Is Nothing, -1, 1)
                    If Not .ancoraggiPareti(i).selezionato Then Continue For
                    With .ancoraggiPareti(i).AngolareCorrente
                        If i = 0 Then
                            scheda.lbl_Parete_RIT1ancoranteL1.Text = .nomeAncoranteAltezza
                            scheda.lbl_Parete_RIT1ancoranteL2.Text = .nomeAncoranteBase
                            scheda.lbl_Parete_RIT1ancoranteL1Rk.Text = Format(.RkL2_tr, "0.00")
                            ' The timber-side γM shown is the seismic connection factor, not a
                            ' catalog value.
                            scheda.lbl_Parete_RIT1ancoranteL1YM.Text = Format(VNCParete.YMsismaConnessione, "0.00")
                            scheda.lbl_Parete_RIT1ancoranteL2Rk.Text = Format(.RkL1_tr, "0.00")
                            scheda.lbl_Parete_RIT1ancoranteL2YM.Text = Format(.YML1_tr, "0.00")
                            scheda.lbl_Parete_RIT1accRk.Text = Format(.Rkacciaio, "0.00")
                            scheda.lbl_Parete_RIT1accYM.Text = Format(.YMacciaio, "0.00")
                        Else
                            scheda.lbl_Parete_RIT2ancoranteL1Rk.Text = Format(.RkL2_ta, "0.00")
                            scheda.lbl_Parete_RIT2ancoranteL1YM.Text = Format(VNCParete.YMsismaConnessione, "0.00")
                            scheda.lbl_Parete_RIT2ancoranteL2Rk.Text = Format(.RkL1_ta, "0.00")
                            scheda.lbl_Parete_RIT2ancoranteL2YM.Text = Format(.YML1_ta, "0.00")
                            scheda.lbl_Parete_RIT2accRk.Text = Format(.Rkacciaio, "0.00")
                            scheda.lbl_Parete_RIT2accYM.Text = Format(.YMacciaio, "0.00")
                        End If
                    End With
                Next

                compila(out, "RIBALTAMENTO E RITEGNI:", "", "", 2, True, "")
                compila(out, "Braccio ritegni a trazione", "z", Format(.calcolo.braccio_HD, "0"), 1, False, "mm")
                ' The ×0.000001 converts Nmm to kNm.
                compila(out, "Momento ribaltante sisma", "M", Format(.calcolo.MomentoPareteSLV * 0.000001, "0.00"), 1, False, "KNm")
                compila(out, "Momento stabilizzante sisma", "Mstab", Format(.calcolo.MomentoStabilizzanteSLV * 0.000001, "0.00"), 1, False, "KNm")
                compila(out, "Momento ribaltante vento", "M", Format(.calcolo.MomentoPareteSLU * 0.000001, "0.00"), 1, False, "KNm")
                compila(out, "Momento stabilizzante vento", "Mstab", Format(.calcolo.MomentoStabilizzanteSLU * 0.000001, "0.00"), 1, False, "KNm")
                compila(out, "Ritegni a trazione per estremità", "nHD", nHD, 1, False, "")
                compila(out, "Ritegni a taglio", "nTAG", nTAG, 1, False, "")
                compila(out, "Trazione su ritegno sisma", "Ft,Ed", Format(.verifiche.azione_HDsisma * 0.001, "0.00"), 3, True, "KN")
                compila(out, "Trazione su ritegno vento", "Ft,Ed", Format(.verifiche.azione_HDvento * 0.001, "0.00"), 3, True, "KN")
                compila(out, "Taglio su ritegno sisma", "Fv,Ed", Format(.verifiche.azione_TAGsisma * 0.001, "0.00"), 3, True, "KN")
                compila(out, "Taglio su ritegno vento", "Fv,Ed", Format(.verifiche.azione_TAGvento * 0.001, "0.00"), 3, True, "KN")
                Dim esiti() As Boolean = {hdS, hdV, tagS, tagV}
                Dim nomi() As String = {"trazione ritegno sisma", "trazione ritegno vento", "taglio ritegno sisma", "taglio ritegno vento"}
                Dim rd() As Single = {rr.HD_Rd_sisma_finale, rr.HD_Rd_vento_finale, rr.TAG_Rd_sisma_finale, rr.TAG_Rd_vento_finale}
                Dim da() As String = {rr.HD_provenienza_sisma, rr.HD_provenienza_vento, rr.TAG_provenienza_sisma, rr.TAG_provenienza_vento}
                Dim vr() As verifiche = {.verifiche.verificaHDsisma, .verifiche.verificaHDvento, .verifiche.verificaTAGsisma, .verifiche.verificaTAGvento}
                For i As Integer = 0 To 3
                    ' A restraint not chosen is reported with style 7, even when its action is
                    ' zero.
                    If Not esiti(i) Then
                        compila(out, "Resistenza " & nomi(i) & ": ritegno non selezionato (solo azione richiesta)", "", "", 7, False, "")
                        Continue For
                    End If
                    ' Even positions are earthquake, odd are wind; a zero action skips its
                    ' resistance and check lines.
                    If (i Mod 2 = 0 And Vs = 0) Or (i Mod 2 = 1 And Vv = 0) Then Continue For
                    compila(out, "Resistenza di progetto " & nomi(i) & " (" & da(i) & ")", "Rd", Format(rd(i) * 0.001, "0.00"), 1, False, "KN")
                    compila(out, "Verifica " & nomi(i), "", Format(vr(i).valore, "0.00"), If(vr(i).valore <= 1, stampaOK, sintetica), True, vr(i).strVerificato)
                    compila(Sintesi, "Verifica " & nomi(i), "", Format(vr(i).valore, "0.00"), If(vr(i).valore <= 1, stampaOK, sintetica), True, vr(i).strVerificato)
                Next
            End With

            ' La relazione delle pareti non è prevista: la stampa resta disattivata.
            abilitaStampa = False
            ' From here on, the result and summary grids are written only after every calculation
            ' above has succeeded.
            scheda.lbl_allert.Visible = False
            scheda.dgw_RisSint.Height = 130
            Dim intestaz() As String = {"Descrizione", "", "", ""}
            Dim dimensColonne() As Int16 = {300, 60, 60, 110}
            scriveSuDGWJoint(scheda.dgw_risultati, out, intestaz, dimensColonne)
            scheda.Tab_ris.SelectedIndex = 2
            scheda.Tab_graph.SelectedIndex = 0 'la parete non ha schema né vista 3D: dati generali
            ' The full output and the summary are kept in `UltimoOut` and `UltimoOutSint`.
            UltimoOut = out
            Dim intestaz_sintetica() As String = {"", "", "", ""}
            scriveSuDGWJoint(scheda.dgw_RisSint, Sintesi, intestaz_sintetica, dimensColonne)
            UltimoOutSint = Sintesi
        Catch
            ' Un dato che il calcolo non sa trattare lascia la scheda senza risultati.
            calcoloEseguitoJoint = tipoCalcoloJoint.none
            ' The grids stay empty, since they were cleared before the Try.
            Return False
        End Try
        Return True
    End Function

End Module
