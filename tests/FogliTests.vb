Imports Xunit
Imports Ixvalio

''' <summary>
''' Schede 1, 4, 5 e 7: i dati nei controlli di FormJoint, poi il controllo e calcolo della scheda.
''' </summary>
<Collection("FormJoint")>
Public Class FogliTests

    ''' <summary>
    ''' FormJoint aperta sulla scheda N dal menu, norma EC, classe di servizio 1 e carico permanente
    ''' (kmod 0,6).
    ''' </summary>
    Friend Shared Function apriScheda(ByVal n As Integer) As FormJoint
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        parNorma = New ParametriNormaZenrotec(ParametriNormaZenrotec.norme.EC2009_EU)
        Carica = True
        CType(f.pnl_menu.Controls("rdb_menu" & n), RadioButton).Checked = True
        CType(f.Controls.Find("cmb_classeServ" & n, True)(0), ComboBox).SelectedIndex = 0
        CType(f.Controls.Find("cmb_clsCarico" & n, True)(0), ComboBox).SelectedIndex = 0
        Carica = False
        Return f
    End Function

    ''' <summary>
    ''' Scrive le coppie controllo, testo con Carica alzato, come il caricamento da file.
    ''' </summary>
    Friend Shared Sub scrivi(ByVal ParamArray dati() As Object)
        Carica = True
        For i As Integer = 0 To dati.Length - 1 Step 2
            CType(dati(i), Control).Text = dati(i + 1)
        Next
        Carica = False
    End Sub

    ''' <summary>
    ''' Scheda 1: perni 12/110 in 2 colonne × 2 file a 60, prima fila a 90 dalla testa, trave secondaria
    ''' 120 × 300, lama 10, fondello 5 con chiodi 4 × 60 in 2 colonne × 5 file a 30, taglio T (kN).
    ''' </summary>
    Friend Shared Function scarpa(ByVal taglio As String) As FormJoint
        Dim f As FormJoint = apriScheda(1)
        scrivi(f.txt_BMFdperni, "12", f.txt_BMFlperni, "110", f.txt_BMFd1f, "90", f.txt_BMFncPerni, "2", f.txt_BMFdcPerni, "60",
               f.txt_BMFnfPerni, "2", f.txt_BMFdfPerni, "60", f.txt_BMFb, "200", f.txt_BMFang, "90", f.txt_BMFbs, "120", f.txt_BMFhs, "300",
               f.txt_BMFsf, "5", f.txt_BMFsa, "10", f.txt_BMFdChiodi, "4", f.txt_BMFlChiodi, "60", f.txt_BMFncChiodi, "2", f.txt_BMFdcChiodi, "30",
               f.txt_BMFnfChiodi, "5", f.txt_BMFdfChiodi, "30", f.txt_BMFSN, "0", f.txt_BMFtaglio, taglio)
        AzioniControlloEcalcoloScarpaInterna(f, "-")
        Return f
    End Function

    <Fact>
    Public Sub ScarpaInternaMomentoPerni()
        Dim f = scarpa("10")
        Assert.Empty(f.lbx_allerta.Items)
        ' Jp = 4·(30² + 30²); il taglio agisce a e = 90 + 60/2 dal baricentro dei perni: FM = T·e·r/Jp, r = 30√2
        Assert.Equal(7200, ScarpaInternaGlobale.JpPerno, 1)
        Assert.Equal(10000 * 120 * 30 * Math.Sqrt(2) / 7200, ScarpaInternaGlobale.FMperPerno, 0)
        Assert.Equal(tipoCalcoloJoint.scarpaInterna, calcoloEseguitoJoint)
    End Sub

    ''' <summary>
    ''' Scheda 4, una corona di n perni 12 × 320 su R 166 fra montante 2 × 80 × 600 e trave 160 × 600;
    ''' taglio 10 kN, normale 20 kN e momento 50 kNm su entrambi.
    ''' </summary>
    Friend Shared Function corona(ByVal n As String) As FormJoint
        Dim f As FormJoint = apriScheda(4)
        f.crn_2.Checked = False
        f.crn_1.Checked = True
        scrivi(f.TXT_GRb1, "80", f.TXT_GRh1, "600", f.TXT_GRa1, "90", f.TXT_GRb2, "160", f.TXT_GRh2, "600", f.TXT_GRa2, "15",
               f.TXT_GRkcritc1, "1", f.TXT_GRkcritm1, "1", f.TXT_GRkcritc2, "1", f.TXT_GRkcritm2, "1", f.TXT_GRTp, "10", f.TXT_GRNp, "20",
               f.txt_GRMp, "50", f.TXT_GRTt, "10", f.TXT_GRNt, "20", f.txt_GRMt, "50", f.txt_GRdC, "12", f.txt_GRlc, "320",
               f.txt_GRrmax, "166", f.txt_GRicor, "60", f.txt_GRnc1, n)
        azioniGiuntoCorona(f, "-")
        Return f
    End Function

    <Fact>
    Public Sub GiuntoCoronaMomentoPerni()
        Dim f = corona("12")
        Assert.Empty(f.lbx_allerta.Items)
        ' Jp = n·R² = 12·166²; forza da momento sul perno M·R/Jp = 50e6·166/330672
        Assert.Contains(UltimoOut, Function(r) r.simbolo = "Jp" And r.dato = "330672")
        With GIUNTOANGOLAREglobale.geometriaConnessioniMontante
            Assert.Equal(50000000.0 * 166 / 330672, .connettore(.indicePiuSollecitato).ForzaDaM, 0)
        End With
    End Sub

    <Fact>
    Public Sub PiedePilastroMomentoBulloni()
        Dim f = apriScheda(5)
        f.rdb_P1_tipoConn0.Checked = True
        scrivi(f.txt_P1_N, "20", f.txt_P1_Tx, "5", f.txt_P1_Ty, "0", f.txt_P1_Mx, "0", f.txt_P1_My, "10", f.txt_P1_MxyPartecipazione, "0",
               f.txt_P1_bp, "100", f.txt_P1_hp, "300", f.txt_P1_Kcc, "1", f.txt_P1_Kcm, "1", f.txt_P1_bt, "80", f.txt_P1_ht, "200",
               f.txt_P1_ss, "8", f.txt_P1_sf, "8", f.txt_P1_db, "12", f.txt_P1_profIncasso, "20", f.txt_P1_Drond, "40", f.txt_P1_nBulloni, "6",
               f.txt_P1_dp, "12", f.txt_P1_lp, "280", f.txt_P1_ncolonne, "2", f.txt_P1_icolonne, "100", f.txt_P1_nfile, "3", f.txt_P1_ifile, "100",
               f.txt_P1_distTesta, "100")
        AzioniControlloEcalcoloPiedePilastro(f, "-")
        Assert.Empty(f.lbx_allerta.Items)
        ' bulloni 2 × 3 a 100: Jp = Σr² = 6·50² + 4·100², r max = √(50² + 100²); F = My·r/Jp
        With ArchivioPiedePilastro.geometriaConnessioni
            Assert.Equal(55000, .Jp.JP, 0)
            Assert.Equal(10000000.0 * Math.Sqrt(12500) / 55000, .connettore.Max(Function(c) c.ForzaDaM), 0)
        End With
        ' Tx sulla quota di Ap delle pareti in proporzione a bt: Ap·80/280·fyk/(√3·γM)
        With ArchivioPiedePilastro
            Assert.Equal(5000 * Math.Sqrt(3) * .yMacciaio * 280 / (.Ap * 80 * .FEstaffa.fyk), .verTstaffa.valore, 3)
        End With
    End Sub

    <Fact>
    Public Sub CodaDiRondineTaglio()
        Dim f = apriScheda(7)
        f.rdb_CRcoda.Checked = True
        f.rdb_CR_soloCur.Checked = True
        f.rdb_CR_1lato.Checked = True
        f.cmb_CR_legnoSec.SelectedIndex = Array.IndexOf(CType(f.cmb_CR_legnoSec.Tag, Int16()), CShort(ParametriLegno_EN14080_EN14081.classe.C24))
        scrivi(f.txt_CR_Taglio, "5", f.txt_CR_bp, "200", f.txt_CR_hp, "400", f.txt_CR_bs, "160", f.txt_CR_hs, "200", f.txt_CR_pend, "0",
               f.txt_CR_bc1, "60", f.txt_CR_beta, "10", f.txt_CR_alfa, "5", f.txt_CR_z, "20", f.txt_CR_sp, "40")
        AzioniControlloEcalcoloCODARONDINE(f, "-")
        Assert.Empty(f.lbx_allerta.Items)
        ' Coda b' 60, β 10°, alta hs − z = 180: arco di raggio R = 30/cos β e angolo π − 2β sotto la
        ' corda b', trapezio fino a bmax = b' + 2·h1·tan β su h1 = 180 − (R − 30·tan β).
        ' A = R²/2·(θ − sin θ) + (b' + bmax)/2·h1 = 1137,0 + 13516,4
        Assert.Equal(14653.4, ArchivioCodaRondine.AreaTaglio, 0)
        ' EN 1995-1-1 (6.62), x = s/2, α = 180/200, i = 0, kn 5 (C24): kv = min(1; 1,028) = 1;
        ' Rv,d = kv·kcr·A·fv,d/1,5 (6.60 con b_ef = kcr·b, 6.13a), fv,d = 0,6·4/1,3: 12083 N
        Assert.Equal("1208", UltimoOut.First(Function(r) r.simbolo = "Rvds").dato)
    End Sub

End Class
