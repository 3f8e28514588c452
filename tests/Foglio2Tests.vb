Imports Xunit
Imports Ixvalio
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Scheda 2, giunto a momento di tipo 1 (lama interna): trave 160 × 400 GL24h, lama 10 × 300 S355,
''' perni 12 × 150 su griglia 2 × 2 a 100 mm, 100 mm dalla testa; NTC 2008, classe di servizio 1,
''' breve durata, come la FormJoint si apre.
''' </summary>
<Collection("FormJoint")>
Public Class Foglio2Tests

    Private Function apriScheda() As FormJoint
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        parNorma = New ParametriNormaZenrotec(ParametriNormaZenrotec.norme.NTC2008)
        GIUNTOglobale.usaSollecitazioniEsterne = False
        GIUNTOglobale.geometriaCaricata = False
        Carica = True
        ' la scheda in vista: la lista dei tipi si disegna e fissa il tipo 1
        f.schede.SelectedIndex = 2
        f.TabPan.SelectedTab = f.Tbpnl2
        Application.DoEvents()
        f.cmb_G1Slegno.SelectedItem = "Lamellare GL24h"
        f.cmb_G3anima.SelectedItem = "S355"
        f.txt_G1b.Text = "160" : f.txt_G1h.Text = "400" : f.txt_G3sa.Text = "10" : f.txt_G3ha.Text = "300"
        f.txt_G5d.Text = "12" : f.txt_G5l.Text = "150"
        f.txt_Gnc.Text = "2" : f.txt_Gdc.Text = "100" : f.txt_Gnf.Text = "2" : f.txt_Gdf.Text = "100" : f.txt_Gdt.Text = "100"
        For Each t As TextBox In {f.txt_GKcritC, f.txt_GKcritM, f.txt_GKcritC1, f.txt_GKcritM1}
            t.Text = "1"
        Next
        f.txt_GSforzoNormale.Text = "0"
        Return f
    End Function

    Private Sub calcola(ByVal f As FormJoint, ByVal T As String, ByVal M As String, ByVal N As String)
        Carica = True
        f.txt_GTAGLIO.Text = T : f.txt_GMomento.Text = M : f.txt_GSforzoNormale.Text = N
        Carica = False
        A3_Joint_giunto.AzioniControlloEcalcoloGIUNTO(f, "-")
    End Sub

    ''' <summary>
    ''' Il timer risponde ai dialoghi modali come l'utente; azione riceve il form aperto.
    ''' </summary>
    Private Function rispondi(ByVal azione As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If Not TypeOf d Is FormJoint AndAlso d.Visible Then t.Stop() : azione(d) : t.Start()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub CarichiScritti()
        Dim f = apriScheda()
        calcola(f, "5", "10", "0")
        Assert.Empty(f.lbx_allerta.Items)
        ' quattro perni a (±50, ±50) dal baricentro: Jp = 4·(50² + 50²); FM = M·r/Jp = 10⁷·70,71/20000
        With GIUNTOglobale.geometriaConnessioni
            Assert.Equal(20000, .Jp.JP, 0)
            For j = 1 To 4
                Assert.Equal(35355, .connettore(j).ForzaDaM, 0)
            Next
        End With

        ' un perno solo: Jp nullo, il controllo non passa e il calcolo non parte
        f.txt_Gnc.Text = "1" : f.txt_Gnf.Text = "1"
        calcoloEseguitoJoint = tipoCalcoloJoint.none
        calcola(f, "5", "10", "0")
        Assert.Equal(tipoCalcoloJoint.none, calcoloEseguitoJoint)
    End Sub

    <Fact>
    Public Sub CarichiDalTelaio()
        Dim f = apriScheda()
        ' SLU1 scritta a mano
        calcola(f, "8", "6", "-10")
        Dim aMano As Single = GIUNTOglobale.verificaConnettori.valore
        Assert.Equal(2.31, aMano, 2)

        ' il file del telaio (come lo legge EsportaDati), in N e Nmm: SLU1 (governante) fra due SLU2,
        ' così né la prima né l'ultima combinazione governa; breve durata (4), l'ultima SLU2 lunga (2),
        ' classe di servizio 1 (0)
        Dim dati As New EsportaDati.ClsEsporta.DatiCompletiNodo With {.NomeElemento = "trave", .nodo = 1, .base = 160, .altezza = 400,
            .NumElementi = 1, .NumeroAste = 1, .classeServizio = 0, .NumeroCombinazioni = 3}
        ReDim dati.SollecitazioniCombinazioni(3)
        For Each c In {({1, 0, 5000, 3000000}), ({2, -10000, 8000, 6000000}), ({3, 0, 5000, 3000000})}
            With dati.SollecitazioniCombinazioni(c(0))
                .combinazione = c(0) : .caricoDominante = If(c(0) = 3, 2, 4) : .descrizioneCombinazione = If(c(0) = 2, "SLU1", "SLU2")
                .SollNodo.SfNormale = c(1) : .SollNodo.Taglio = c(2) : .SollNodo.Momento = c(3)
            End With
        Next
        ' una cartella sua: il dialogo di Mono si blocca creando le miniature delle immagini di /tmp
        Dim nomeFile As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName, "telaio.sol")
        Using s As New FileStream(nomeFile, FileMode.Create)
            Call New BinaryFormatter().Serialize(s, dati)
        End Using

        ' Button10 → scelta del file → FormSollecitazioni, tutte le combinazioni spuntate, "Assegna"
        f.OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(nomeFile)
        f.OpenFileDialog1.FileName = nomeFile
        Using rispondi(Sub(d)
                           If TypeOf d Is FormSollecitazioni Then
                               For Each r As ListViewItem In CType(d, FormSollecitazioni).ListView2.Items
                                   r.Checked = True
                               Next
                               CType(d, FormSollecitazioni).Button11.PerformClick()
                           Else
                               d.AcceptButton.PerformClick()
                           End If
                       End Sub)
            f.Button10.PerformClick()
        End Using
        Assert.True(GIUNTOglobale.usaSollecitazioniEsterne)
        Assert.Equal(2, GIUNTOglobale.SollecitazioniEsterneDaVerificare.combMaxLegno)
        Assert.Equal(aMano, GIUNTOglobale.verificaConnettori.valore, 3)
        ' kmod e classe di carico della combinazione che governa (breve), non dell'ultima (lunga, 0,7)
        Assert.Equal(0.9, GIUNTOglobale.kmod, 3)
        Assert.Equal(CInt(ModCalc.classeCar.breve), CInt(GIUNTOglobale.generali.classeCarico))
    End Sub

    <Fact>
    Public Sub DisposizioneModificata()
        Dim f = apriScheda()
        calcola(f, "5", "10", "0")

        ' "Disposizione grafica": il connettore 4 da x −200 a x −300, Invio, "Assegna"
        Dim evento = Sub(c As Control, nome As String, arg As EventArgs) GetType(Control).GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {arg})
        Using rispondi(Sub(d)
                           Dim g = CType(d, Grafica_collegamenti)
                           g.ListView1.Items(3).Selected = True
                           evento(g.ListView1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 50, 10, 0))
                           evento(g.ListView1, "OnDoubleClick", EventArgs.Empty)
                           For Each k As Char In ChrW(8) & ChrW(8) & ChrW(8) & ChrW(8) & "-300" & ChrW(13)
                               evento(g.ListView1, "OnKeyPress", New KeyPressEventArgs(k))
                           Next
                           g.Button2.PerformClick()
                       End Sub)
            f.Tab_connessioniG.SelectedIndex = 1
        End Using

        ' punti (−100, ±50), (−200, −50), (−300, 50): G in x = −175, Jp = 27500 + 10000;
        ' connettore 4 a r = √(125² + 50²) = 134,6: FM = 10⁷·134,6/37500
        Dim nef As Single = GIUNTOglobale.geometriaConnessioni.connettore(4).Keff
        For Each volta In {1, 2}
            With GIUNTOglobale.geometriaConnessioni
                Assert.Equal(tipoInsiemeConnettori.casuale, .tipoInsieme)
                Assert.Equal(37500, .Jp.JP, 0)
                Assert.Equal(35901, .connettore(4).ForzaDaM, 0)
                Assert.Equal(nef, .connettore(4).Keff)
            End With
            A3_Joint_giunto.AzioniControlloEcalcoloGIUNTO(f, "-")
        Next
    End Sub

End Class
