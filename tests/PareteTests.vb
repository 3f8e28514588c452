Imports Xunit
Imports Ixvalio

''' <summary>
''' Scheda 8 (parete): i dati vanno nei controlli di FormJoint, poi il calcolo del programma.
''' </summary>
<Collection("FormJoint")>
Public Class PareteTests

    ''' <summary>
    ''' FormJoint caricata (Load riempie le combo), norma EC, dati comuni delle prove: parete 2500 ×
    ''' 2500, C24, classe di servizio 1, carico permanente 5 kN/m, quote 100 %. Ogni prova ha la sua
    ''' FormJoint, creata sul proprio thread: i controlli si usano dal thread che li ha creati.
    ''' </summary>
    Private Function apriScheda() As FormJoint
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        ' il catalogo dei ritegni si apre alla prima visita della scheda della nuova FormJoint
        VNCParete.ancoraggiPareti = Nothing
        parNorma = New ParametriNormaZenrotec(ParametriNormaZenrotec.norme.EC2009_EU)
        Carica = True
        f.cmb_classeServ8.SelectedIndex = 0
        f.cmb_PareteLegno.SelectedIndex = Array.IndexOf(CType(f.cmb_PareteLegno.Tag, Int16()), CShort(ParametriLegno_EN14080_EN14081.classe.C24))
        For Each t As TextBox In {f.txt_PareteFv2_SLV, f.txt_PareteFv3_SLV, f.txt_PareteFv1_V, f.txt_PareteFv2_V, f.txt_PareteFv3_V, f.txt_PareteFo2}
            t.Text = "0"
        Next
        f.txt_pareteL.Text = "2500"
        f.txt_pareteH.Text = "2500"
        f.txt_PareteFv1_SLV.Text = "5"
        f.txt_parete_aliqSLV.Text = "100"
        f.txt_parete_aliqSLU.Text = "100"
        f.rdb_T1.Checked = True
        f.txt_preselezione1no_0.Text = "1"
        f.txt_preselezione2no_0.Text = "4"
        Return f
    End Function

    Private Sub telaio(ByVal f As FormJoint)
        ' Mono non spegne l'altro pulsante del gruppo quando il pannello non è visibile.
        f.rdb_pareteCL.Checked = False
        f.rdb_paretePF.Checked = True
        f.cmb_ParetePannello.SelectedIndex = ParametriPannelliEN636_300_312.tipo_pannello.OSB3
        f.txt_ParetePannelloRK.Text = "550"
        f.rdb_pareteSingolo.Checked = True
        f.txt_pareteBasePannello.Text = "1250"
        f.txt_pareteHPannello.Text = "2500"
        f.txt_ParetePannelloSP.Text = "12"
        f.rdb_PareteChiodi.Checked = True
        f.txt_pareteDconPann.Text = "2,8"
        f.txt_pareteLconPann.Text = "60"
        f.txt_PareteIconnettori.Text = "75"
        f.txt_pareteImontanti.Text = "625"
        f.txt_pareteBmontanteTelaio.Text = "60"
        f.txt_pareteHmontanteTelaio.Text = "120"
        f.txt_pareteHdormienteTelaio.Text = "120"
        f.txt_pareteHcordoloTelaio.Text = "120"
        f.txt_PareteFo1.Text = "10"
    End Sub

    Private Sub calcola(ByVal f As FormJoint)
        Carica = False
        A9_Joint_Parete.AzioniControlloEcalcoloParete(f, "-")
    End Sub

    <Fact>
    Public Sub TelaioResistenzaMetodoA()
        Dim f = apriScheda()
        telaio(f)
        calcola(f)
        Assert.Empty(f.lbx_allerta.Items)

        ' Chiodo liscio d 2,8 × 60 in OSB 12 mm su C24 (ρk 350), EN 1995-1-1 §8.
        Dim d As Double = 2.8, t As Double = 12, rk As Double = 350, tpen As Double = 60 - t
        Dim fuk As Double = setta_classeAcciaio(f.cmb_ParetiAcciaioConn.Text).fuk
        Dim fh1 As Double = 30 * d ^ -0.3 * t ^ 0.6           ' (8.22) OSB
        Dim fh2 As Double = 0.082 * rk * d ^ -0.3              ' (8.15)
        Dim beta As Double = fh2 / fh1
        Dim Myk As Double = 0.3 * fuk * d ^ 2.6                ' (8.14)
        ' Governa il modo (f) di (8.6); effetto fune ≤ 15 % e ≤ Fax,Rk/4, Fax = fax·d·tpen (tpen ≥ 12d).
        Dim Ff As Double = 1.15 * Math.Sqrt(2 * beta / (1 + beta)) * Math.Sqrt(2 * Myk * fh1 * d)
        Dim Fax As Double = 0.00002 * rk ^ 2 * d * tpen
        Dim FvRk As Double = Ff + Math.Min(Fax / 4, 0.15 * Ff)
        ' Ff,Rd = 1,2·kmod·Fv,Rk/γM con kmod = √(1,1·1,1), γM 1,3; (9.21) con due pannelli da 1250 ≥ b0 = 1250.
        Dim FvRd As Double = 1.2 * 1.1 * FvRk / 1.3 * 2500 / 75
        Assert.InRange(10000 / CDbl(VNCParete.pannelli.verificaConnessionePannelliSisma.valore), FvRd * 0.995, FvRd * 1.005)
        ' bnet/t = (625 − 60)/12 sul limite 100
        Assert.Equal(565 / 12 / 100, CDbl(VNCParete.pannelli.verificaImbozzamento.valore), 3)
        ' hold-down: (γRd·F·H − q·L²/2)/(L − b/2) = (1,1·10000·2500 − 5·2500²/2)/2470
        Assert.Equal(4807.7, CDbl(VNCParete.verifiche.azione_HDsisma), 0)
        Assert.NotEqual(0, f.dgw_RisSint.Rows.Count)
    End Sub

    <Fact>
    Public Sub CrosslamTaglioEHoldDown()
        Dim f = apriScheda()
        f.rdb_paretePF.Checked = False
        f.rdb_pareteCL.Checked = True
        f.txt_pareteL.Text = "2000"
        f.txt_PareteFo1.Text = "50"
        f.txt_ParetiCL_nstrati.Text = "3"
        f.dtg_ParetiCL_strati.Rows.Clear()
        f.dtg_ParetiCL_strati.Rows.Add("1", "40", "0")
        f.dtg_ParetiCL_strati.Rows.Add("2", "40", "90")
        f.dtg_ParetiCL_strati.Rows.Add("3", "40", "0")
        calcola(f)
        Assert.Empty(f.lbx_allerta.Items)

        ' sezione netta 40 mm (strato a 90°): τ = γRd·V/(L·tnet) = 1,1·50000/(2000·40), fv,d = 1,1·4,0/1,3 (C24)
        Assert.Equal(0.6875 / (1.1 * 4.0 / 1.3), CDbl(VNCParete.verifiche.verifica_sisma.valore), 3)
        ' hold-down: (50000·2500 − 5·2000²/2)/2000
        Assert.Equal(57500, CDbl(VNCParete.verifiche.azione_HDsisma), 0)
        Assert.Equal(12500, CDbl(VNCParete.verifiche.azione_TAGsisma), 0)
    End Sub

    <Fact>
    Public Sub LunghezzaNullaInAllerta()
        Dim f = apriScheda()
        telaio(f)
        f.txt_pareteL.Text = "0"
        calcola(f)
        Assert.Contains(f.lbx_allerta.Items.Cast(Of Object), Function(r) r.ToString.Contains("lunghezza parete"))
        Assert.False(f.dgw_RisSint.Visible)
    End Sub

End Class
