Imports System.IO
Imports Xunit
Imports Ixvalio

''' <summary>
''' I comandi di FormJoint sul lavoro calcolato: salva e apri, anteprima della relazione, DXF, finestra
''' 3D staccata, opzioni. I dialoghi si chiudono come li chiude l'utente.
''' </summary>
<Collection("FormJoint")>
Public Class FileTests

    ''' <summary>
    ''' Al primo dialogo modale di tipo T che si apre l'utente esegue l'azione.
    ''' </summary>
    Private Function rispondi(Of T As Form)(ByVal azione As Action(Of T)) As Timer
        Dim tm As New Timer With {.Interval = 300}
        AddHandler tm.Tick, Sub()
                                Dim d As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                If d Is Nothing Then Exit Sub
                                tm.Stop()
                                azione(d)
                            End Sub
        tm.Start()
        Return tm
    End Function

    ''' <summary>
    ''' Nel dialogo di file l'utente scrive il nome e preme Apri o Salva, il pulsante predefinito.
    ''' </summary>
    Private Function scriveNome(ByVal nome As String) As Timer
        Return rispondi(Of Form)(Sub(d)
                                     caselle(d).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = nome
                                     d.AcceptButton.PerformClick()
                                 End Sub)
    End Function

    Friend Shared Function caselle(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(caselle(x)))
    End Function

    ''' <summary>
    ''' Un file di dati che leggono anche le altre prove torna com'era dopo l'azione.
    ''' </summary>
    Private Sub conservando(ByVal nome As String, ByVal azione As Action)
        Dim prima As Byte() = If(File.Exists(nome), File.ReadAllBytes(nome), Nothing)
        Try
            azione()
        Finally
            If prima Is Nothing Then File.Delete(nome) Else File.WriteAllBytes(nome, prima)
        End Try
    End Sub

    ''' <summary>
    ''' Scheda 0, chiodi lisci 4 × 60 con preforo, legno-legno (t1 20, t2 60) in 2 file a 60 e nc
    ''' colonne a 30.
    ''' </summary>
    Private Function chiodi(ByVal nc As String) As FormJoint
        TmpFerramenta = ModCalc.tipoFerramenta.ChiodoLiscio
        TmpCollegati = ModCalc.tipoCollegati.LegnoLegno
        Dim f As FormJoint = FogliTests.apriScheda(0)
        f.cbx_preforoChiodo.Checked = True
        FogliTests.scrivi(f.txt_t1, "20", f.txt_t2, "60", f.txt_ang_1, "0", f.txt_ang_2, "0", f.txt_NF, "2", f.txt_DF, "60", f.txt_NC, nc,
                          f.txt_DC, "30", f.txt_dChiodo, "4", f.txt_lChiodo, "60", f.txt_dTestaChiodo, "8", f.txt_Taglio, "3")
        A1_Joint_connettori.AzioniControlloEcalcoloConnettoriJoint(f, "-")
        Assert.Empty(f.lbx_allerta.Items)
        Return f
    End Function

    <Fact>
    Public Sub SalvaEApri()
        Dim nome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".vjt")
        conservando(NomeFileListaIntestazioni,
            Sub()
                Dim f = FogliTests.scarpa("10")
                f.btn_salvaCome.PerformClick()
                Using scriveNome(nome)
                    Application.OpenForms.OfType(Of Frm_stampa).Last.Button9.PerformClick()
                End Using
                FogliTests.scrivi(f.txt_BMFtaglio, "12")
                AzioniControlloEcalcoloScarpaInterna(f, "-")
                Assert.Equal(10000 * 1.2 * 120 * 30 * Math.Sqrt(2) / 7200, ScarpaInternaGlobale.FMperPerno, 0)
                Using scriveNome(nome)
                    f.btn_apri_0.PerformClick()
                End Using
                ' tornano il taglio di 10 kN e la forza da momento del perno (vedi FogliTests)
                Assert.Equal("10", f.txt_BMFtaglio.Text)
                Assert.Equal(10000 * 120 * 30 * Math.Sqrt(2) / 7200, ScarpaInternaGlobale.FMperPerno, 0)
                Assert.Equal(nome, fileCaricati.ScarpaInterna.nomeCompleto)
            End Sub)
        File.Delete(nome)
    End Sub

    <Fact>
    Public Sub AnteprimaRelazione()
        ' le pagine che Frm_Out mostra, lette da supporto\Output
        Dim pagine = Function(taglio As String) As Byte()()
                         Dim f = FogliTests.scarpa(taglio)
                         Dim mostrate As Integer
                         Using rispondi(Of Frm_Out)(Sub(d)
                                                        mostrate = d.Controls.OfType(Of PictureBox).Count(Function(p) p.Image IsNot Nothing)
                                                        d.Close()
                                                    End Sub)
                             f.btn_anteprima_0.PerformClick()
                         End Using
                         Assert.True(mostrate >= 2)
                         Assert.Equal(CInt(temp_calcolo.pagine_output), mostrate)
                         Return Enumerable.Range(1, mostrate).Select(Function(i) File.ReadAllBytes(DirOutputJoint & "Output" & i & ".jpg")).ToArray
                     End Function
        Dim dieci = pagine("10")
        Assert.Equal(dieci, pagine("10"))
        Dim dodici = pagine("12")
        ' il taglio cambia i dati e i risultati scritti: cambiano la prima pagina e quella dei risultati
        Assert.NotEqual(dieci(0), dodici(0))
        Assert.NotEqual(dieci(1), dodici(1))
    End Sub

    <Fact>
    Public Sub EsportaDXF()
        Dim linee = Function(nc As String) As Integer
                        Dim f = chiodi(nc)
                        Dim nome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".dxf")
                        Using scriveNome(nome)
                            f.btn_esportaDXF_1.PerformClick()
                        End Using
                        Dim r As New Dxflib.dxfRead(nome)
                        r.Apri()
                        File.Delete(nome)
                        Return r.entità.nlinee
                    End Function
        Dim due As Integer = linee("2")
        Assert.True(linee("4") > due, "4 colonne non più linee di " & due)
    End Sub

    <Fact>
    Public Sub Finestra3D()
        ' la finestra staccata mostra le entità del giunto della vista principale
        Dim entità = Function(n As String) As Integer
                         Dim f = FogliTests.corona(n)
                         f.btn_3D.PerformClick()
                         Try
                             Assert.True(f.monitor3D.Visible)
                             Assert.Equal(f.VPL_1.Entities.Count, f.monitor3D.VP3D.Entities.Count)
                             Return f.monitor3D.VP3D.Entities.Count
                         Finally
                             f.monitor3D.Hide()
                         End Try
                     End Function
        Dim otto As Integer = entità("8")
        Assert.True(entità("12") > otto, "12 perni non più entità di " & otto)
    End Sub

    <Fact>
    Public Sub OpzioniTolleranza()
        conservando(Dir_AppData & "\JointSet.cfg",
            Sub()
                Dim f = FogliTests.scarpa("10")
                ' lunghezza minima dei perni: lama 10 + tolleranza dell'intaglio 2 + 2
                Assert.Equal("14", f.txt_BMFlperni_min.Text)
                Using rispondi(Of Form_opzioniJoint)(Sub(d)
                                                         d.txt_tolleranza.Text = "5"
                                                         d.btn_OK.PerformClick()
                                                     End Sub)
                    f.btn_opzioni_0.PerformClick()
                End Using
                ' la tolleranza torna da JointSet.cfg come all'avvio
                TolleranzaIntaglioBMF = 2
                LeggiOpzioniJoint()
                AzioniControlloEcalcoloScarpaInterna(f, "-")
                Assert.Equal("17", f.txt_BMFlperni_min.Text)
            End Sub)
        TolleranzaIntaglioBMF = 2
        LeggiOpzioniJoint()
    End Sub

End Class
