''' <summary>
''' Gestori degli input delle schede di calcolo. Ogni casella, scelta o combo di una scheda rilancia
''' il controllo e calcolo della sua scheda, come fanno i gestori di FormJoint.Gestori.vb, dopo aver
''' aggiornato le variabili che solo queste scelte impostano (acciai, contrasto, tipo di giunto
''' legno-legno).
''' </summary>
Partial Public Class FormJoint

    ''' <summary>
    ''' Vero mentre il form si costruisce (inizializza) o si carica un file (Carica, saltaRoutine):
    ''' in quei momenti le scelte non rilanciano il calcolo.
    ''' </summary>
    Private Function inCarica() As Boolean
        Return Carica Or inizializza Or saltaRoutine
    End Function

    ''' <summary>
    ''' Rilancia il controllo e calcolo della scheda. Una casella passa il suo testo (vuota: nessun
    ''' calcolo, come nei gestori esistenti) e riprende il fuoco; una scelta a pulsante passa "Sel",
    ''' che riporta le istruzioni della scheda; combo e caselle di spunta passano "-".
    ''' </summary>
    Private Sub ricalcola(ByVal sender As Object, ByVal azioni As Action(Of FormJoint, String))
        If inCarica() Then Exit Sub
        If TypeOf sender Is TextBox Then
            azioni(Me, sender.Text)
            sender.Focus()
        Else
            azioni(Me, If(TypeOf sender Is RadioButton, "Sel", "-"))
        End If
    End Sub

    ''' <summary>
    ''' Nelle caselle numeriche passano solo cifre, separatori decimali, segno e tasti di controllo
    ''' (Backspace), come nella lista dei connettori di Grafica_collegamenti.
    ''' </summary>
    Private Sub NumericoKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TXT_GRNp.KeyPress, TXT_GRNt.KeyPress, TXT_GRTp.KeyPress, TXT_GRTt.KeyPress, TXT_GRa1.KeyPress, _
        TXT_GRa2.KeyPress, TXT_GRb1.KeyPress, TXT_GRb2.KeyPress, TXT_GRh1.KeyPress, TXT_GRh2.KeyPress, _
        TXT_GRkcritc1.KeyPress, TXT_GRkcritc2.KeyPress, TXT_GRkcritm1.KeyPress, txt_BMFang.KeyPress, txt_BMFb.KeyPress, _
        txt_BMFbs.KeyPress, txt_BMFd1f.KeyPress, txt_BMFdChiodi.KeyPress, txt_BMFdcChiodi.KeyPress, txt_BMFdcPerni.KeyPress, _
        txt_BMFdfChiodi.KeyPress, txt_BMFdfPerni.KeyPress, txt_BMFdperni.KeyPress, txt_BMFhs.KeyPress, txt_BMFlChiodi.KeyPress, _
        txt_BMFlperni.KeyPress, txt_BMFncChiodi.KeyPress, txt_BMFncPerni.KeyPress, txt_BMFnfChiodi.KeyPress, txt_BMFnfPerni.KeyPress, _
        txt_BMFsa.KeyPress, txt_BMFsf.KeyPress, txt_DC.KeyPress, txt_DF.KeyPress, txt_EstrazioneVite.KeyPress, _
        txt_G1b.KeyPress, txt_G1h.KeyPress, txt_G2b.KeyPress, txt_G2h.KeyPress, txt_G3ha.KeyPress, _
        txt_G3sa.KeyPress, txt_G4sf.KeyPress, txt_G4ss.KeyPress, txt_G5d.KeyPress, txt_G5l.KeyPress, _
        txt_G6dr.KeyPress, txt_GMomento.KeyPress, txt_GRMp.KeyPress, txt_GRMt.KeyPress, txt_GRdC.KeyPress, _
        txt_GRicor.KeyPress, txt_GRlc.KeyPress, txt_GRnc1.KeyPress, txt_GRnc2.KeyPress, txt_GRnc3.KeyPress, _
        txt_GRnc4.KeyPress, txt_GRrmax.KeyPress, txt_GSforzoNormale.KeyPress, txt_GTAGLIO.KeyPress, txt_Gdc.KeyPress, _
        txt_Gdf.KeyPress, txt_Gnc.KeyPress, txt_Gnf.KeyPress, txt_NC.KeyPress, txt_NF.KeyPress, _
        txt_SPiaBull.KeyPress, txt_ang_1.KeyPress, txt_ang_2.KeyPress, txt_dBull.KeyPress, txt_dChiodo.KeyPress, _
        txt_dGraff.KeyPress, txt_dPerno.KeyPress, txt_dRondBull.KeyPress, txt_dTestaChiodo.KeyPress, txt_dTestaVite.KeyPress, _
        txt_dVite.KeyPress, txt_dfilettoVite.KeyPress, txt_dnoccioloVite.KeyPress, txt_estrChiodo.KeyPress, txt_lBull.KeyPress, _
        txt_lChiodo.KeyPress, txt_lGraff.KeyPress, txt_lPerno.KeyPress, txt_lVite.KeyPress, txt_lfilettoVite.KeyPress, _
        txt_t1.KeyPress, txt_t2.KeyPress
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or ".,-".Contains(e.KeyChar)) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Scheda 0, connessioni generiche. cmb_legno1 è il gemello di cmb_legno1_SelectedIndexChanged,
    ''' che serve cmb_legno2: la classe del legno 1 segue la combo anche durante il caricamento.
    ''' </summary>
    Private Sub InputConnettori_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_DC.TextChanged, txt_DF.TextChanged, txt_EstrazioneVite.TextChanged, txt_MassaPannello.TextChanged, _
        txt_NC.TextChanged, txt_NF.TextChanged, txt_SPiaBull.TextChanged, txt_Taglio.TextChanged, _
        txt_ang_1.TextChanged, txt_ang_2.TextChanged, txt_ang_3.TextChanged, txt_dBull.TextChanged, _
        txt_dChiodo.TextChanged, txt_dGraff.TextChanged, txt_dPerno.TextChanged, txt_dRondBull.TextChanged, _
        txt_dTestaChiodo.TextChanged, txt_dTestaVite.TextChanged, txt_dVite.TextChanged, txt_dfilettoVite.TextChanged, _
        txt_dnoccioloVite.TextChanged, txt_estrChiodo.TextChanged, txt_lBull.TextChanged, txt_lChiodo.TextChanged, _
        txt_lGraff.TextChanged, txt_lPerno.TextChanged, txt_lVite.TextChanged, txt_lfilettoVite.TextChanged, _
        txt_t1.TextChanged, txt_t2.TextChanged, _
        Cbx_sfalsatoChiodo.CheckedChanged, cbx_preforoChiodo.CheckedChanged, cbx_estrChiodo.CheckedChanged, cbx_preforoVite.CheckedChanged, _
        cbx_sfalsatoVite.CheckedChanged, ckb_rondVite.CheckedChanged, cbx_angInfGraf.CheckedChanged, _
        cmb_Schiodo.SelectedIndexChanged, cmb_Sviti.SelectedIndexChanged, cmb_Sperni.SelectedIndexChanged, cmb_Sbulloni.SelectedIndexChanged, _
        cmb_Sgraffe.SelectedIndexChanged, cmb_tipoPannello.SelectedIndexChanged, cmb_contrastoBull.SelectedIndexChanged, cmb_legno1.SelectedIndexChanged
        If sender Is cmb_legno1 Then ConnessioneGenerale.Legno_1.parametri_classe(cmb_legno1.SelectedIndex)
        ' Le voci sono 0 = rondella e 1 = piastra, i valori 1 e 2 di tipoContrasto.
        If sender Is cmb_contrastoBull Then contrasto = cmb_contrastoBull.SelectedIndex + 1
        ricalcola(sender, AddressOf AzioniControlloEcalcoloConnettoriJoint)
    End Sub

    ''' <summary>
    ''' Scheda 1, scarpa interna. Gli acciai di chiodi e perni si fissano qui, anche all'avvio.
    ''' </summary>
    Private Sub InputScarpaInterna_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_BMFSN.TextChanged, txt_BMFang.TextChanged, txt_BMFb.TextChanged, txt_BMFbs.TextChanged, _
        txt_BMFd1f.TextChanged, txt_BMFdChiodi.TextChanged, txt_BMFdcChiodi.TextChanged, txt_BMFdcPerni.TextChanged, _
        txt_BMFdccChiodi.TextChanged, txt_BMFdfChiodi.TextChanged, txt_BMFdfPerni.TextChanged, txt_BMFdperni.TextChanged, _
        txt_BMFhs.TextChanged, txt_BMFlChiodi.TextChanged, txt_BMFlperni.TextChanged, txt_BMFncChiodi.TextChanged, _
        txt_BMFncPerni.TextChanged, txt_BMFnfChiodi.TextChanged, txt_BMFnfPerni.TextChanged, txt_BMFsa.TextChanged, _
        txt_BMFsf.TextChanged, txt_BMFtaglio.TextChanged, _
        ckb_BMFprefChiodi.CheckedChanged, ckb_BMFsfalsChiodi.CheckedChanged, chk_NaltroRitegno.CheckedChanged, _
        cmb_BMFlegnoPrinc.SelectedIndexChanged, cmb_BMFlegnoSec.SelectedIndexChanged, cmb_BMFSchiodo.SelectedIndexChanged, cmb_BMFSperni.SelectedIndexChanged
        If sender Is cmb_BMFSchiodo Then TmpBMFChiodi = setta_classeAcciaio(cmb_BMFSchiodo.Text)
        If sender Is cmb_BMFSperni Then TmpBMFPerni = setta_classeAcciaio(cmb_BMFSperni.Text)
        ricalcola(sender, AddressOf AzioniControlloEcalcoloScarpaInterna)
    End Sub

    ''' <summary>
    ''' Scheda 2, giunto a momento: legni, acciai di connettori e anima, coefficienti kcrit (le
    ''' altre caselle hanno già il loro gestore in FormJoint.Gestori.vb).
    ''' </summary>
    Private Sub InputGiunto_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_GKcritC.TextChanged, txt_GKcritM.TextChanged, txt_GKcritC1.TextChanged, txt_GKcritM1.TextChanged, cmb_G2Slegno.SelectedIndexChanged, _
        cmb_G1Slegno.SelectedIndexChanged, cmb_G3anima.SelectedIndexChanged, cmb_G5connettori.SelectedIndexChanged
        If sender Is cmb_G5connettori Then TmpGconnettori = setta_classeAcciaio(cmb_G5connettori.Text)
        If sender Is cmb_G3anima Then TmpGanima = setta_classeAcciaio(cmb_G3anima.Text)
        ricalcola(sender, AddressOf AzioniControlloEcalcoloGIUNTO)
    End Sub

    ''' <summary>
    ''' Perni o bulloni del giunto a momento: etichette e immagine seguono il connettore scelto.
    ''' </summary>
    Private Sub rb_gperno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_gperno.CheckedChanged, rb_Gbulloni.CheckedChanged
        If Not sender.Checked Then Exit Sub
        ferramentaGiunto = If(rb_gperno.Checked, ModCalc.tipoFerramenta.PernoAcciaio, ModCalc.tipoFerramenta.Bullone)
        If inizializza Then Exit Sub
        SettaTipoGiunto(Me, lst_collegatiGiunto.SelectedIndex + 1)
        ricalcola(sender, AddressOf AzioniControlloEcalcoloGIUNTO)
    End Sub

    ''' <summary>
    ''' Scheda 4, giunto a corona: azioniGiuntoCorona aggiorna i suggerimenti e le corone, poi calcola.
    ''' </summary>
    Private Sub InputGiuntoCorona_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TXT_GRNp.TextChanged, TXT_GRNt.TextChanged, TXT_GRTp.TextChanged, TXT_GRTt.TextChanged, _
        TXT_GRa1.TextChanged, TXT_GRa2.TextChanged, TXT_GRb1.TextChanged, TXT_GRb2.TextChanged, _
        TXT_GRh1.TextChanged, TXT_GRh2.TextChanged, txt_GRMp.TextChanged, txt_GRMt.TextChanged, _
        txt_GRdC.TextChanged, txt_GRicor.TextChanged, txt_GRlc.TextChanged, txt_GRnc1.TextChanged, _
        txt_GRnc2.TextChanged, txt_GRnc3.TextChanged, txt_GRnc4.TextChanged, txt_GRrmax.TextChanged, _
        cmb_GRlegnoMont.SelectedIndexChanged, cmb_GRlegnoFald.SelectedIndexChanged, cmb_GRconnettori.SelectedIndexChanged
        If sender Is cmb_GRconnettori Then TmpGRconnettori = setta_classeAcciaio(cmb_GRconnettori.Text)
        ricalcola(sender, AddressOf azioniGiuntoCorona)
    End Sub

    ''' <summary>
    ''' Scheda 5, piede pilastro.
    ''' </summary>
    Private Sub InputPiedePilastro_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_P1_Drond.TextChanged, txt_P1_Kcc.TextChanged, txt_P1_Kcm.TextChanged, txt_P1_Mx.TextChanged, _
        txt_P1_MxyPartecipazione.TextChanged, txt_P1_My.TextChanged, txt_P1_N.TextChanged, txt_P1_Tx.TextChanged, _
        txt_P1_Ty.TextChanged, txt_P1_bp.TextChanged, txt_P1_bt.TextChanged, txt_P1_db.TextChanged, _
        txt_P1_distBordo.TextChanged, txt_P1_distTesta.TextChanged, txt_P1_dp.TextChanged, txt_P1_hp.TextChanged, _
        txt_P1_ht.TextChanged, txt_P1_icolonne.TextChanged, txt_P1_ifile.TextChanged, txt_P1_lp.TextChanged, _
        txt_P1_nBulloni.TextChanged, txt_P1_ncolonne.TextChanged, txt_P1_nfile.TextChanged, txt_P1_profIncasso.TextChanged, _
        txt_P1_sf.TextChanged, txt_P1_ss.TextChanged, _
        rdb_P1_tipoConn0.CheckedChanged, rdb_P1_tipoConn1.CheckedChanged, cmb_P1_legno.SelectedIndexChanged, _
        cmb_P1_acciaioBulloni.SelectedIndexChanged, cmb_P1_acciaioPerni.SelectedIndexChanged, cmb_P1_acciaioScarpa.SelectedIndexChanged
        ricalcola(sender, AddressOf AzioniControlloEcalcoloPiedePilastro)
    End Sub

    ''' <summary>
    ''' Scheda 6, giunto di continuità e a ginocchio. Il tipo di piastra cambia anche l'immagine del
    ''' giunto e i campi mostrati.
    ''' </summary>
    Private Sub InputGinocchio_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_WS_Lperni.TextChanged, txt_WS_M.TextChanged, txt_WS_N.TextChanged, txt_WS_T.TextChanged, _
        txt_WS_a1m.TextChanged, txt_WS_a1t.TextChanged, txt_WS_a2m.TextChanged, txt_WS_a2t.TextChanged, _
        txt_WS_a3m.TextChanged, txt_WS_a3t.TextChanged, txt_WS_a4m.TextChanged, txt_WS_alfaN.TextChanged, _
        txt_WS_altezza.TextChanged, txt_WS_base.TextChanged, txt_WS_dPerno.TextChanged, txt_WS_na1m.TextChanged, _
        txt_WS_na1t.TextChanged, txt_WS_na2m.TextChanged, txt_WS_na2t.TextChanged, txt_WS_spLame.TextChanged, _
        chk_WS_Ncontatto.CheckedChanged, rdb_WSpiastraTP1.CheckedChanged, rdb_WSpiastraTP2.CheckedChanged, cmb_WS_legno.SelectedIndexChanged, _
        cmb_WS_acciaioLame.SelectedIndexChanged, cmb_WS_acciaioConnettori.SelectedIndexChanged, cmb_WS_noLame.SelectedIndexChanged
        ricalcola(sender, AddressOf AzioniControlloEcalcoloGintoGINOCCHIO)
        If (sender Is rdb_WSpiastraTP1 Or sender Is rdb_WSpiastraTP2) And Not inizializza Then
            settaImmagineGiuntoGinocchio(Me)
            settaLayoutGINOCCHIO(Me, If(TL_GG2.Checked, TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio, TipigiuntiGINOCCHIO.GiuntoMomentoRetto))
        End If
    End Sub

    ''' <summary>
    ''' Scheda 7, coda di rondine e tenone. Solo questa scelta fissa calcoloLegnoLegno, e
    ''' azioniTabLegnoLegno mostra i dati e le immagini del tipo (tenone curvo o retto compreso).
    ''' </summary>
    Private Sub InputCodaRondine_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_CR_Taglio.TextChanged, txt_CR_alfa.TextChanged, txt_CR_bc1.TextChanged, txt_CR_beta.TextChanged, _
        txt_CR_bp.TextChanged, txt_CR_bs.TextChanged, txt_CR_hp.TextChanged, txt_CR_hs.TextChanged, _
        txt_CR_pend.TextChanged, txt_CR_sp.TextChanged, txt_CR_z.TextChanged, _
        rdb_CR_1lato.CheckedChanged, rdb_CR_2lati.CheckedChanged, rdb_CR_soloCur.CheckedChanged, rdb_CR_tutto.CheckedChanged, _
        rdb_CR_tenCur.CheckedChanged, rdb_CRcoda.CheckedChanged, rdb_CRtenone.CheckedChanged, _
        cmb_CR_legnoPrinc.SelectedIndexChanged, cmb_CR_legnoSec.SelectedIndexChanged
        If sender Is rdb_CRcoda Or sender Is rdb_CRtenone Or sender Is rdb_CR_tenCur Then
            calcoloLegnoLegno = If(rdb_CRtenone.Checked, tipoCalcoloLegnoLegno.Tenone, tipoCalcoloLegnoLegno.codaDiRondine)
            If Not inizializza Then azioniTabLegnoLegno(Me, calcoloLegnoLegno)
        End If
        ricalcola(sender, AddressOf AzioniControlloEcalcoloCODARONDINE)
    End Sub

    ''' <summary>
    ''' Scheda 3, ancoraggio con viti tutto filetto. La disposizione delle viti sistema la scheda come
    ''' il caricamento da file (A3_apriTUTTOFILETTOcorrenti_DaFile).
    ''' </summary>
    Private Sub InputTuttoFiletto_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_vitiTFcorrAltezzaPrinc.TextChanged, txt_vitiTFcorrAltezzaSec.TextChanged, txt_vitiTFcorrAngoloSec1.TextChanged, txt_vitiTFcorrAngoloSec2.TextChanged, _
        txt_vitiTFcorrBasePrinc.TextChanged, txt_vitiTFcorrBaseSec.TextChanged, txt_vitiTFcorrNPerLato.TextChanged, txt_vitiTFcorrTaglio.TextChanged, _
        chk_VGxconn_1.CheckedChanged, chk_VGxconn_2.CheckedChanged, chk_VGxconn_3.CheckedChanged, chk_VGxconn_d1.CheckedChanged, _
        chk_VGxconn_d2.CheckedChanged, chk_vitiTFcorrPreforo.CheckedChanged, cmb_vitiTFcorrLegnoPrinc.SelectedIndexChanged, _
        cmb_vitiTFcorrLegnoSec.SelectedIndexChanged, cmb_VTF_posViti.SelectedIndexChanged
        If sender Is chk_VGxconn_1 Or sender Is chk_VGxconn_2 Or sender Is chk_VGxconn_3 Then
            cmb_VTF_posViti.Enabled = Not chk_VGxconn_3.Checked
            lbl_vitiTFcorr8.Text = If(chk_VGxconn_1.Checked, "altezza trave", "angolo trave secondaria")
            lbl_x2.Visible = chk_VGxconn_3.Checked
        End If
        ricalcola(sender, AddressOf AzioniControlloEcalcoloTUTTOFILETTOCorrente)
    End Sub

    ''' <summary>
    ''' Azienda delle viti tutto filetto: come cmb_AziendaViti, carica i tipi ammessi del suo catalogo.
    ''' </summary>
    Private Sub cmb_vitiTFazienda_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_vitiTFazienda.SelectedIndexChanged
        vitiTUTTOFILETTOCorr.IndexCatalogoCorrente = cmb_vitiTFazienda.SelectedIndex + 1
        caricaComboTipiViteCatalogo(vitiTUTTOFILETTOCorr, cmb_vitiTFcorr, lsb_vitiTFcorr, vitiAmmesseTUTTOFILETTO, possibiliAccoppiamentiTUTTOFILETTO, True, False)
    End Sub

    ''' <summary>
    ''' Tipo di vite tutto filetto: la combo è filtrata, e il Tag riporta la posizione al catalogo.
    ''' </summary>
    Private Sub cmb_vitiTFcorr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_vitiTFcorr.SelectedIndexChanged
        If saltaRoutine Or cmb_vitiTFcorr.SelectedIndex < 0 Then Exit Sub
        caricaComboVitiCatalogo(vitiTUTTOFILETTOCorr, cmb_vitiTFcorr.Tag(cmb_vitiTFcorr.SelectedIndex), lsb_vitiTFcorr, pbx_vitiTFcorr, -1)
    End Sub

    ''' <summary>
    ''' Vite tutto filetto scelta dal catalogo: come lsb_catViti, le sue misure vanno nelle caselle e
    ''' la descrizione come al caricamento da file, poi si ricalcola.
    ''' </summary>
    Private Sub lsb_vitiTFcorr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsb_vitiTFcorr.SelectedIndexChanged
        If inCarica() Or lsb_vitiTFcorr.SelectedIndex < 0 Then Exit Sub
        vitiTUTTOFILETTOCorr.IndexViteCorrente = lsb_vitiTFcorr.SelectedIndex
        With vitiTUTTOFILETTOCorr.ArchivioCatalogi.catalogo(vitiTUTTOFILETTOCorr.IndexTipoViteCorrente).Vite(lsb_vitiTFcorr.SelectedIndex)
            txt_vitiTFcorrGambo.Text = .Dgambo
            txt_vitiTFcorrNocciolo.Text = .Dnucleo
            txt_vitiTFcorrFiletto.Text = .Dfiletto
            txt_vitiTFcorrLunghezza.Text = .Lvite
            txt_vitiTFcorrLfiletto.Text = .Lfiletto
            txt_vitiTFcorrDtesta.Text = .Dtesta
        End With
        lbl_vitiTFcorrDescrizioneVite.Text = vitiTUTTOFILETTOCorr.viteCorrente.DenominazioneVitiLingua(GestioneOpzioni.opzioni.lingua) & " " & vitiTUTTOFILETTOCorr.viteCorrente.vite.denominazione
        ricalcola(sender, AddressOf AzioniControlloEcalcoloTUTTOFILETTOCorrente)
    End Sub

    ''' <summary>
    ''' Scheda 8, parete e diaframma. AzioniControlloEcalcoloParete legge la scheda in VNCParete;
    ''' qui le scelte mostrano il pannello (telaio o crosslam) e le pagine dei ritegni che le
    ''' riguardano, e l'azienda scelta carica i suoi ritegni.
    ''' </summary>
    Private Sub InputParete_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TextBox31.TextChanged, txt_PareteFo1.TextChanged, txt_PareteFo2.TextChanged, txt_PareteFv1_SLV.TextChanged, _
        txt_PareteFv1_V.TextChanged, txt_PareteFv2_SLV.TextChanged, txt_PareteFv2_V.TextChanged, txt_PareteFv3_SLV.TextChanged, _
        txt_PareteFv3_V.TextChanged, txt_PareteIconnettori.TextChanged, txt_ParetePannelloRK.TextChanged, txt_ParetePannelloSP.TextChanged, _
        txt_ParetePsiFv2_SLV.TextChanged, txt_ParetePsiFv2_V.TextChanged, txt_ParetePsiFv3_SLV.TextChanged, txt_ParetePsiFv3_V.TextChanged, _
        txt_ParetiCL_nstrati.TextChanged, txt_pareteBasePannello.TextChanged, txt_pareteBmontanteTelaio.TextChanged, txt_pareteDconPann.TextChanged, _
        txt_pareteH.TextChanged, txt_pareteHPannello.TextChanged, txt_pareteHcordoloTelaio.TextChanged, txt_pareteHdormienteTelaio.TextChanged, _
        txt_pareteHmontanteTelaio.TextChanged, txt_pareteImontanti.TextChanged, txt_pareteL.TextChanged, txt_pareteLconPann.TextChanged, _
        txt_parete_aliqSLU.TextChanged, txt_parete_aliqSLV.TextChanged, txt_preselezione1no_0.TextChanged, txt_preselezione2no_0.TextChanged, _
        rdb_pareteCL.CheckedChanged, rdb_paretePF.CheckedChanged, rdb_pareteSingolo.CheckedChanged, rdb_pareteDoppio.CheckedChanged, _
        rdb_PareteChiodi.CheckedChanged, rdb_PareteGraffa.CheckedChanged, rdb_PareteGraffa30.CheckedChanged, _
        rdb_T1.CheckedChanged, rdb_T2.CheckedChanged, rdb_T3.CheckedChanged, rdb_T1_1.CheckedChanged, rdb_T2_1.CheckedChanged, _
        rdbPareti_terra.CheckedChanged, rdbPareti_piano.CheckedChanged, rdb_aliqCombMIN.CheckedChanged, rdb_aliqCombMAX.CheckedChanged, _
        rdb_preselezione1lat1_0.CheckedChanged, rdb_preselezione1lat2_0.CheckedChanged, rdb_preselezione2lat1_0.CheckedChanged, rdb_preselezione2lat2_0.CheckedChanged, _
        cmb_PareteLegno.SelectedIndexChanged, cmb_PareteLegnoRadice.SelectedIndexChanged, cmb_ParetePannello.SelectedIndexChanged, _
        cmb_ParetiAcciaioConn.SelectedIndexChanged, cmb_pareteCAR2_SLV.SelectedIndexChanged, cmb_pareteCAR3_SLV.SelectedIndexChanged, _
        cmb_pareteCAR2_V.SelectedIndexChanged, cmb_pareteCAR3_V.SelectedIndexChanged, cmb_Parete_duttilita.SelectedIndexChanged, _
        cmb_Pareti_hradice.SelectedIndexChanged, cmb_pareti_aziende.SelectedIndexChanged, _
        cmb_Parete_RIT1ancoranteL1.SelectedIndexChanged, cmb_Parete_RIT1ancoranteL1direz.SelectedIndexChanged, cmb_Parete_RIT1ancoranteL2.SelectedIndexChanged, _
        cmb_Parete_RIT1ancoranteL2CA.SelectedIndexChanged, cmb_Parete_RIT2ancoranteL1.SelectedIndexChanged, cmb_Parete_RIT2ancoranteL1direz.SelectedIndexChanged, _
        cmb_Parete_RIT2ancoranteL2.SelectedIndexChanged, cmb_preselezione1_0.SelectedIndexChanged, cmb_preselezione2_0.SelectedIndexChanged, _
        cmb_preselezione3_0.SelectedIndexChanged, Button5.Click
        If TypeOf sender Is RadioButton Then
            pnl_paretiXL.Visible = rdb_pareteCL.Checked
            pnl_paretiPF.Visible = Not rdb_pareteCL.Checked
            Tab_pareteTerra.SelectedIndex = If(rdb_T2.Checked, 1, If(rdb_T3.Checked, 2, 0))
            Tab_paretePiano.SelectedIndex = If(rdb_T2_1.Checked, 1, 0)
            TabPareti_ancorPiano.SelectedIndex = If(rdbPareti_piano.Checked, 1, 0)
        End If
        If sender Is cmb_pareti_aziende And Not inCarica() Then azioniSettaggio_1(Me)
        ricalcola(sender, AddressOf AzioniControlloEcalcoloParete)
    End Sub

    ''' <summary>
    ''' Dati generali del progetto: vanno nell'archivio della scheda attiva, dove li legge la stampa.
    ''' </summary>
    Private Sub DatiGenerali_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txt_NomeProgetto.TextChanged, txt_committente.TextChanged, txt_elementoProgetto.TextChanged, txt_indirizzoProgetto.TextChanged, _
        txt_note.TextChanged, txt_operatore.TextChanged, DTP_data.ValueChanged
        If Not inCarica() Then registraDatiGenerali(False)
    End Sub

    ''' <summary>
    ''' Porta i dati generali del form nell'archivio della scheda attiva; con intestazioni anche
    ''' nell'elenco delle intestazioni recenti (al salvataggio).
    ''' </summary>
    Private Sub registraDatiGenerali(ByVal intestazioni As Boolean)
        caricaDatiGeneraliJoint(intestazioni, DTP_data.Value, txt_NomeProgetto.Text, txt_committente.Text, txt_indirizzoProgetto.Text, txt_operatore.Text, txt_elementoProgetto.Text, txt_note.Text)
    End Sub

    ''' <summary>
    ''' Un'intestazione recente riempie i dati generali, come in Frm_stampa.
    ''' </summary>
    Private Sub cmb_intestazioni_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_intestazioni.SelectedIndexChanged
        Dim i As Gestione_file.strutturaListaIntestazioni = listaIntestazioni(cmb_intestazioni.SelectedIndex)
        caricaGeneraliJoint(Me, New Dichiarazioni.DatiGenerali With {.data = i.data, .progetto = i.progetto, .committente = i.committente, _
            .indirizzo = i.indirizzo, .operatore = i.operatore, .elemento = i.elemento, .note = i.note})
    End Sub

End Class
