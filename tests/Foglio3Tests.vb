Imports Xunit
Imports Ixvalio
Imports ClosedXML.Excel

''' <summary>
''' Scheda 3 (ferramenta standard): correnti con viti tutto filetto e angolari, dai controlli di
''' FormJoint come li usa l'utente; il calcolo parte dal cambio di testo.
''' </summary>
<Collection("FormJoint")>
Public Class Foglio3Tests

    Private Function apriScheda(ByVal pulsante As Func(Of FormJoint, ToolStripButton)) As FormJoint
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        parNorma = New ParametriNormaZenrotec(ParametriNormaZenrotec.norme.EC2009_EU)
        Carica = False
        f.rdb_menu3.Checked = True
        pulsante(f).PerformClick()
        f.cmb_classeServ3.SelectedIndex = 0
        f.cmb_clsCarico3.SelectedIndex = classeCar.breve
        Return f
    End Function

    ''' <summary>
    ''' Angolare 90x90x2.5 del catalogo (chiodi 4×60 su lato 1), un angolare, b 100, N 3 kN, T 5 kN.
    ''' </summary>
    Private Function calcolaAngolare() As FormJoint
        Dim f = apriScheda(Function(s) s.btn_2)
        f.cmb_Angolari_Ang.SelectedIndex = 0
        f.lst_Angolari_Anc1.SelectedIndex = 0
        f.rdb_Angolari_NA1.Checked = True
        f.txt_Angolari_BP.Text = "100"
        f.txt_Angolari_N.Text = "3"
        f.txt_Angolari_T.Text = "5"
        Return f
    End Function

    <Fact>
    Public Sub VitiTuttoFilettoInstabilitaViteCatalogo()
        Dim f = apriScheda(Function(s) s.btn_1)
        f.cmb_vitiTFazienda.SelectedIndex = 0
        f.cmb_vitiTFcorr.SelectedIndex = 0
        f.lsb_vitiTFcorr.SelectedIndex = 2
        f.txt_vitiTFcorrBasePrinc.Text = "160"
        f.txt_vitiTFcorrAltezzaPrinc.Text = "280"
        f.txt_vitiTFcorrBaseSec.Text = "160"
        f.txt_vitiTFcorrAltezzaSec.Text = "240"
        f.txt_vitiTFcorrAngoloSec1.Text = "0"
        f.txt_vitiTFcorrAngoloSec2.Text = "0"
        f.txt_vitiTFcorrNPerLato.Text = "2"
        f.txt_vitiTFcorrTaglio.Text = "10"
        Assert.Empty(f.lbx_allerta.Items)

        ' Vite 8x300 del catalogo Demo: nocciolo 5,3, filetto 8; GL24h ρk 385; fyk 1000, Ea 210000.
        ' Coppie incrociate a 45° sulle fibre: instabilità di una vite con la curva α = 0,49, per 2 coppie.
        Dim dn As Double = 5.3, df As Double = 8, rk As Double = 385
        Dim Fsn As Double = Math.PI * dn ^ 2 / 4 * 1000
        Dim k As Double = (0.19 + 0.012 * df) * rk * 0.75
        Dim Fcr As Double = Math.Sqrt(k * 210000 * Math.PI * dn ^ 4 / 64)
        Dim lam As Double = Math.Sqrt(Fsn / Fcr)
        Dim beta As Double = 0.5 * (1 + 0.49 * (lam - 0.2) + lam ^ 2)
        Dim Fki As Double = 2 * Fsn / (beta + Math.Sqrt(beta ^ 2 - lam ^ 2))
        Assert.InRange(CDbl(A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti.Fkirk), Fki * 0.995, Fki * 1.005)
    End Sub

    <Fact>
    Public Sub AngolareForzaPerForoEVerificaCertificata()
        Dim f = calcolaAngolare()
        Assert.Empty(f.lbx_allerta.Items)

        ' forza per foro √(5000² + 3000²)/4 = 1458 N a atan(3/5) = 31°
        With ferramentaStandardAngolare.Fori(1).CaratteristicheFori(0).forze
            Assert.Equal(1457.7, CDbl(.forzaTot), 0)
            Assert.Equal(31.0, .angoloForzaTot * 180 / Math.PI, 0)
        End With
        ' lato 1 con le Rk del catalogo (3,5 e 6 kN), kmod 0,9, γM 1,5: (3000/2100)² + (5000/3600)²
        Assert.Equal(3.97, CDbl(ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(1).VerificheMaxStandard.TassoLavoroTaglio), 2)
        Assert.NotNull(f.pbx_AngolariL1.Image)
    End Sub

    <Fact>
    Public Sub AngolareStampaSuExcel()
        Dim f = calcolaAngolare()
        Dim libro As String = IO.Path.Combine(Dir_AppData, "prova.xlsx")
        If IO.File.Exists(libro) Then IO.File.Delete(libro)
        Try
            f.Button11.PerformClick()
        Catch ex As ComponentModel.Win32Exception When IO.File.Exists(libro)
            ' l'apertura del file scritto (Process.Start) senza un programma associato
        End Try

        Using wb As New XLWorkbook(libro)
            Dim celle = wb.Worksheet(1).CellsUsed().ToList
            Dim riga As Integer = celle.First(Function(c) c.GetString() = "Taglio sul giunto").Address.RowNumber
            Assert.Equal("5", wb.Worksheet(1).Cell(riga, "D").GetString())
            Assert.Contains(celle, Function(c) c.GetString() = "Angolare 90x90x2.5 (esempio)")
        End Using
    End Sub

End Class
