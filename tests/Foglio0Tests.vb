Imports Xunit
Imports Ixvalio

''' <summary>
''' Scheda 0 (connessioni generiche): i dati vanno nei controlli di FormJoint, poi il calcolo del programma.
''' </summary>
<Collection("FormJoint")>
Public Class Foglio0Tests

    ''' <summary>
    ''' FormJoint come la apre il programma, connettore della riga "tipo" della lista (0 chiodi, 4 bulloni),
    ''' legno-legno C24, classe di servizio 1, carico di breve durata, V 3 kN, 2 file × 2 colonne.
    ''' </summary>
    Private Shared Function scheda0(ByVal tipo As Short) As FormJoint
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        Carica = False
        ' come fa il DrawItem della lista alla riga scelta
        f.lst_typeConnettori.SelectedIndex = tipo
        f.selezioneTypeConnettori(tipo)
        caricaListaCollagati(f, 0)
        f.cmb_legno1.SelectedIndex = Array.IndexOf(CType(f.cmb_legno1.Tag, Int16()), CShort(ParametriLegno_EN14080_EN14081.classe.C24))
        f.cmb_legno2.SelectedIndex = f.cmb_legno1.SelectedIndex
        f.cmb_classeServ0.SelectedIndex = 0
        f.cmb_clsCarico0.SelectedIndex = ModCalc.classeCar.breve
        f.txt_NF.Text = "2"
        f.txt_DF.Text = "60"
        f.txt_NC.Text = "2"
        f.txt_DC.Text = "100"
        f.txt_Taglio.Text = "3"
        Return f
    End Function

    ''' <summary>Chiodo liscio (o della riga tipo) d 4 × 60, testa 8, t1 20, t2 60, con preforo.</summary>
    Friend Shared Function chiodatura(Optional ByVal tipo As Short = 0) As FormJoint
        Dim f = scheda0(tipo)
        f.txt_dChiodo.Text = "4"
        f.txt_lChiodo.Text = "60"
        f.txt_dTestaChiodo.Text = "8"
        f.txt_t1.Text = "20"
        f.txt_t2.Text = "60"
        f.cbx_preforoChiodo.Checked = True
        Return f
    End Function

    Friend Shared Sub calcola(ByVal f As FormJoint)
        Controlli.attivaControlloPerCambioTesto = True
        AzioniControlloEcalcoloConnettoriJoint(f, "-")
    End Sub

    ''' <summary>
    ''' Rd,v dei 4 chiodi in kN, EN 1995-1-1 §8.2-8.3, acciaio 8.8 (fuk 800), C24 (ρk 350), β = 1.
    ''' </summary>
    Private Function RdChiodi(ByVal kmod As Double, ByVal gM As Double) As Double
        Dim d As Double = 4, rk As Double = 350, t1 As Double = 20, t2 As Double = 60 - 20
        Dim fh As Double = 0.082 * (1 - 0.01 * d) * rk             ' (8.16) con preforo
        Dim Myk As Double = 0.3 * 800 * d ^ 2.6                     ' (8.14)
        ' governa il modo (d) di (8.6) con β = 1
        Dim Fd As Double = 1.05 * fh * t1 * d / 3 * (Math.Sqrt(4 + 12 * Myk / (fh * d * t1 ^ 2)) - 1)
        ' (8.25) chiodo liscio, tpen = 10d: fax ridotta di (tpen/4d − 2); effetto fune Fax/4 ≤ 15 %
        Dim Fax As Double = 0.00002 * rk ^ 2 * d * t2 * (t2 / (4 * d) - 2)
        Dim FvRk As Double = Fd + Math.Min(Fax / 4, 0.15 * Fd)
        ' a1 = 60 = 15d ≥ 14d: kef 1, nef = n = 4
        Return 4 * kmod * FvRk / gM / 1000
    End Function

    <Fact>
    Public Sub ChiodiEBulloni()
        Dim f = chiodatura()
        Dim n0 As Integer = f.cmb_norma_.SelectedIndex
        Try
            ' l'avvio lascia l'acciaio dei chiodi sull'8.8
            Assert.Equal(7, f.cmb_Schiodo.SelectedIndex)
            f.cmb_norma_.SelectedIndex = ParametriNormaZenrotec.norme.NTC2008
            calcola(f)
            Assert.Empty(f.lbx_allerta.Items)
            Assert.Equal(RdChiodi(0.9, 1.5), CDbl(f.lbl_Rdv.Text), 2)

            ' colonne a 10 mm < a2: avviso del programma, nessuna eccezione
            f.txt_DC.Text = "10"
            calcola(f)
            Assert.Contains(f.lbx_allerta.Items.Cast(Of Object), Function(r) r.ToString.Contains("distanze minime non conformi"))
        Finally
            f.cmb_norma_.SelectedIndex = n0
        End Try

        ' chiodo ad aderenza migliorata, stessa chiodatura: (8.23) Fax,Rk = min(fax,k·d·tpen; fhead,k·dh²)
        ' = min(20e-6·350²·4·40; 70e-6·350²·8²) = min(392; 548,8)
        Dim m = chiodatura(1)
        calcola(m)
        Assert.Equal(392, ConnessioneGenerale.Faxrk, 0)

        Dim b = scheda0(4)
        b.cmb_norma_.SelectedIndex = n0
        b.txt_dBull.Text = "12"
        b.txt_lBull.Text = "130"
        b.txt_dRondBull.Text = "36"
        b.txt_t1.Text = "60"
        b.txt_t2.Text = "60"
        calcola(b)
        Assert.Empty(b.lbx_allerta.Items)
        Assert.NotEqual("", b.lbl_Rdv.Text)
        ' Bullone d 12 8.8 in C24 a 0°: fh = 0,082·(1 − 0,12)·350, governa il modo (c):
        ' fh·t1·d/2·(√8 − 2) + min(Fax/4; 25 %), Fax = 3·fc,90,k·π/4·(36² − 12²), fc,90,k 2,5.
        Dim fhB As Double = 0.082 * 0.88 * 350
        Dim Fc As Double = fhB * 60 * 12 / 2 * (Math.Sqrt(8) - 2)
        Dim FvRdB As Double = 0.9 * (Fc + Math.Min(3 * 2.5 * Math.PI / 4 * (36 ^ 2 - 12 ^ 2) / 4, 0.25 * Fc)) / gammaNorma(n0)
        Assert.InRange(CDbl(ConnessioneGenerale.Fvrd), FvRdB * 0.995, FvRdB * 1.005)

        b.txt_dBull.Text = "40"
        calcola(b)
        Assert.Contains(b.lbx_allerta.Items.Cast(Of Object), Function(r) r.ToString = "DIAMETRO NON AMMESSO (ammessi 6-30)")

        ' bulloni a 40 mm, a2 = 4d = 48
        b.txt_dBull.Text = "12"
        b.txt_DC.Text = "40"
        calcola(b)
        Assert.Contains(b.lbx_allerta.Items.Cast(Of Object), Function(r) r.ToString.Contains("(d=40| dmin=48)"))
    End Sub

    ''' <summary>
    ''' Lista dei materiali collegati: l'ultima riga si seleziona; dopo acciaio-legno-acciaio (solo il
    ''' legno 2) pannello-legno e pannello-legno-pannello rimostrano il legno 1, e il secondo l'angolo 1.
    ''' </summary>
    <Fact>
    Public Sub CombinazioniCollegati()
        Dim c = scheda0(0)
        ' chiodi: cinque righe, l'ultima è legno-pannello-legno
        caricaListaCollagati(c, 4)
        Assert.Equal(4, c.lst_matCollegati.SelectedIndex)
        Assert.Equal(ModCalc.tipoCollegati.LegnoPannelloLegno, TmpCollegati)

        ' bulloni: tutte le otto combinazioni, riga = combinazione
        Dim b = scheda0(4)
        For Each riga As Integer In {5, 6}
            b.lst_matCollegati.SelectedIndex = 3
            b.lst_matCollegati.SelectedIndex = riga
            Assert.True(b.cmb_legno1.Visible)
        Next
        Assert.Equal(str_FormJoint1(3), b.lbl_ang1.Text)
    End Sub

    Private Function gammaNorma(ByVal n As Integer) As Double
        Return If(n = ParametriNormaZenrotec.norme.EC2009_EU, 1.3, 1.5)
    End Function

    <Fact>
    Public Sub NormaClasseEControllate()
        Dim f = chiodatura()
        Dim n0 As Integer = f.cmb_norma_.SelectedIndex
        Try
            f.cmb_norma_.SelectedIndex = ParametriNormaZenrotec.norme.NTC2008
            calcola(f)
            ' i cambi che seguono ricalcolano dai loro gestori
            f.cmb_norma_.SelectedIndex = ParametriNormaZenrotec.norme.EC2009_EU
            Assert.Equal(RdChiodi(0.9, 1.3), CDbl(f.lbl_Rdv.Text), 2)
            f.cmb_norma_.SelectedIndex = ParametriNormaZenrotec.norme.NTC2018
            Assert.Equal(RdChiodi(0.9, 1.5), CDbl(f.lbl_Rdv.Text), 2)
            ' connessioni controllate: γM 1,4 con la NTC 2018
            f.ckb_Connessioni_controllato.Checked = True
            Assert.Equal("1.4", f.lbl_gammaMl.Text.Replace(",", "."))
            Assert.Equal(RdChiodi(0.9, 1.4), CDbl(f.lbl_Rdv.Text), 2)
            ' "sisma YM=1.1": kmod 1, γM connessioni 1,1
            f.cmb_clsCarico0.SelectedIndex = ModCalc.classeCar.sisma_sovraresistenza11
            Assert.Equal(RdChiodi(1.0, 1.1), CDbl(f.lbl_Rdv.Text), 2)
        Finally
            f.cmb_norma_.SelectedIndex = n0
        End Try
    End Sub

End Class
