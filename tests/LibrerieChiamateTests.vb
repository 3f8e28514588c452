Imports System.IO
Imports Xunit
Imports StaticLib
Imports Utility
Imports Gestione_Archivi

''' <summary>
''' Chiamate delle librerie che la 007 non fa: dati utente, archivio .myP, listoni e coibenti,
''' solaio misto legno-calcestruzzo, classi dei materiali.
''' </summary>
Public Class LibrerieChiamateTests

    ' I dialoghi dei file sono modali: un timer sullo stesso thread preme il loro pulsante Salva/Apri.
    Private Shared Function rispondi(Of T)(azione As Func(Of T)) As T
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                    ' Only modal forms that have an accept button are touched; the
                                    ' main form and other windows are left alone.
                                    If f.Modal AndAlso f.AcceptButton IsNot Nothing Then CType(f.AcceptButton, Button).PerformClick()
                                Next
                            End Sub
        tm.Start()
        Try
            ' Finally disposes the timer, so it stops pressing buttons once azione returns or
            ' throws.
            Return azione()
        Finally
            tm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Round-trips the user data form: values passed in must appear in its controls, and edits made
    ''' there must come back in datigenerali after the confirm button.
    ''' </summary>
    <Fact>
    Public Sub DatiUtenteModificati()
        Dim opz As New struttureZenrotec.StrutturaOpzioni With {.RagioneSociale = "Studio Rossi", .Telefono = "0461 000"}
        Dim gen As New struttureZenrotec.DatiGenerali With {.data = #3/15/2024#, .progetto = "Casa A", .committente = "Bianchi"}
        Dim frm As New FrmDatiUtente(opz, gen)
        frm.Show()
        ' Controls are looked up by name in the form's top-level collection, after Show.
        Assert.Equal("Studio Rossi", frm.Controls("lbl_utente").Text)
        Assert.Equal("Casa A", frm.Controls("txt_NomeProgetto").Text)
        frm.Controls("txt_NomeProgetto").Text = "Casa B"
        frm.Controls("txt_note").Text = "travi GL24h"
        CType(frm.Controls("DTP_data"), DateTimePicker).Value = #4/2/2024#
        ' After Button7 the form is hidden, not disposed, so datigenerali can still be read;
        ' Dispose is called at the end.
        CType(frm.Controls("Button7"), Button).PerformClick()
        Assert.False(frm.Visible)
        Dim letti = CType(frm.datigenerali, struttureZenrotec.DatiGenerali)
        Assert.Equal("Casa B", letti.progetto)
        ' A field that was not edited must survive the round trip unchanged.
        Assert.Equal("Bianchi", letti.committente)
        Assert.Equal("travi GL24h", letti.note)
        ' .Date compares the day alone, so any time part the picker keeps does not matter.
        Assert.Equal(#4/2/2024#, letti.data.Date)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ArchivioMyPSalvatoEAperto()
        Dim stringhe() As String = {"", "Progetto", "Progetto", "Estensione errata"}
        ' A random temporary name with the .myP extension avoids clashes between runs.
        Dim nome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & ".myP"
        Dim rec As New Ixvalio.Gestione_file.archivioJoint With {.typeCalc = Ixvalio.Dichiarazioni.tipoCalcoloJoint.ALU}
        rec.CodaRondine.Taglio = 12.5
        ' The constructor shows the save dialog; rispondi presses its accept button, and the
        ' record is written to the chosen name.
        Dim scritto = rispondi(Function() New GestioneFileArchivio(New SaveFileDialog With {.FileName = nome}, stringhe, rec))
        Assert.True(scritto.datiFile.esito)
        Assert.Equal(nome, scritto.datiFile.nomeFile)
        Assert.True(File.Exists(nome))
        ' Reading uses the same constructor with an open dialog and no record; the result reports
        ' extension, calculation type and the archive.
        Dim letto = rispondi(Function() New GestioneFileArchivio(New OpenFileDialog With {.FileName = nome}, stringhe))
        Assert.True(letto.datiFile.esito)
        Assert.Equal("myP", letto.datiFile.estensione)
        Assert.Equal(_share.tipoCalcoloZenrotec.ALU, letto.datiFile.tipoCalcolo)
        ' 12.5 is exact in Single, so the comparison needs no tolerance.
        Assert.Equal(12.5F, CType(letto.datiFile.archivio, Ixvalio.Gestione_file.archivioJoint).CodaRondine.Taglio)

        ' un .myP che non contiene un archivio: la lettura non riesce, senza eccezione
        Using fs As New FileStream(nome, FileMode.Create)
            ' A well-formed serialized stream that holds a Point, not an archive record.
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(fs, New Drawing.Point(1, 2))
        End Using
        ' esito false, with no exception reaching the test, is the expected outcome.
        Assert.False(rispondi(Function() New GestioneFileArchivio(New OpenFileDialog With {.FileName = nome}, stringhe)).datiFile.esito)
    End Sub

    <Fact>
    Public Sub ListoniECoibenti()
        ' The folder path ends with the separator, in the form the constructor is given it.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        Dim stringhe() As String = {"", "morbido", "rigido"}
        ' An empty folder has nothing to load, hence erroreCaricamento.
        Dim arch As New CaricaListoniCoibenti(dir, ParametriLingua.lingue.italiano, False, stringhe)
        Assert.True(arch.erroreCaricamento)
        arch.aggiungiListone(0, 60, 40, 4000)
        arch.aggiungiListone(1, 80, 50, 4500)
        ' R10 0,10 MPa ≥ 0,05: rigido; 0,03: morbido
        arch.aggiungiCoibente(0, "EPS 100", 0.1, 3)
        arch.aggiungiCoibente(1, "Fibra di legno", 0.03, 1)
        ' A fresh instance reads the folder again, so the counts below show the additions were
        ' written to disk.
        arch = New CaricaListoniCoibenti(dir, ParametriLingua.lingue.italiano, False, stringhe)
        Assert.False(arch.erroreCaricamento)
        Assert.Equal(2S, arch.numeroListoni)
        Assert.Equal(4500.0F, arch(1).LunghezzaStandard)
        Assert.Equal(2S, arch.numeroCoibenti)
        Assert.Equal("rigido", arch.Coibenti(0).deftipo.strTipo)
        Assert.Equal(CaricaListoniCoibenti.tipoCoibente.morbido, arch.Coibenti(1).deftipo.tipo)
        ' The deletion is checked through a third instance: only the second listone remains, shown
        ' in the combo as its two section sizes joined by x.
        arch.cancellaListone(0)
        Dim cb As New ComboBox
        Call New CaricaListoniCoibenti(dir, ParametriLingua.lingue.italiano, False, stringhe).PopolaListoni(cb)
        Assert.Equal({"80x50"}, cb.Items.Cast(Of String).ToArray)
    End Sub

    <Fact>
    Public Sub SolaioMistoLegnoCalcestruzzo()
        ' Soletta C25/30 600 × 50 (Ecm 31000), trave GL24h 120 × 200 (E0mean 11500, rk 385), L 5000,
        ' spinotti d 12 a passo 100..300 → s = 0,75·100 + 0,25·300 = 150 (EN 1995-1-1 B.1(4)).
        ' Kser = 2·rk^1,5·d/20 = 9065,1 N/mm (raddoppiato per il calcestruzzo), Ku = 2/3 Kser = 6043,4.
        ' Metodo γ (EN 1995-1-1 app. B): γ1 = 1/(1 + π²·E1·A1·s/(Ku·L²)) = 0,098884, γ2 = 1,
        ' a = 25 + 100 = 125, a2 = γ1·E1·A1·a/(γ1·E1·A1 + E2·A2) = 31,24, a1 = 93,76,
        ' EI,ef = E1·I1 + γ1·E1·A1·a1² + E2·I2 + E2·A2·a2² = 2,19155e12 N·mm².
        Dim cls As New Materiali.parametriCalcestruzzo_EC2
        ' parametri_classe loads the class values into each material object before the section
        ' calculation uses them.
        cls.parametri_classe(Materiali.parametriCalcestruzzo_EC2.classe.C25_30)
        Dim legno As New Materiali.ParametriLegno_EN14080_EN14081
        legno.parametri_classe(Materiali.ParametriLegno_EN14080_EN14081.classe.GL24h)
        Dim acciaio As New Materiali.ParametriAcciai_EC3
        acciaio.parametri_classe(Materiali.ParametriAcciai_EC3.classe.S235)
        Dim cs As New Caratteristiche_sezioni
        cs.calcola_sezione(Caratteristiche_sezioni.sezioni.mistaCALL, 600, 50, 120, 200, 0, Caratteristiche_sezioni.tipo_connettoreSolaio.Spinotti,
                           12, 0, 100, 300, 0, 1, 5000, acciaio, legno, cls)
        ' cs.y1 is checked against γ1 of the comment above, and EJyef, scaled down by 10¹²,
        ' against EI,ef.
        Assert.Equal(0.098884, cs.y1, 0.000005)
        Assert.Equal(2.19155, cs.EJyef / 1000000000000.0, 0.0005)
    End Sub

    <Fact>
    Public Sub ClassiMateriali()
        ' EN 14080 prosp. 5: GL24h fm,k 24, ft,0,k 19,2, E0,mean 11500, ρk 385
        Dim legno As New Materiali.ParametriLegno_EN14080_EN14081
        legno.parametri_classe(Materiali.ParametriLegno_EN14080_EN14081.classe.GL24h)
        ' The integer literals widen to Single, so both arrays are Single and compare element by
        ' element with the loaded properties.
        Assert.Equal({24.0F, 19.2F, 11500, 385}, {legno.fmk, legno.ft0k, legno.E0mean, legno.rk})
        ' EN 1993-1-1 prosp. 3.1: S355 fy 355, fu 510
        Dim acciaio As New Materiali.ParametriAcciai_EC3
        acciaio.parametri_classe(Materiali.ParametriAcciai_EC3.classe.S355)
        Assert.Equal({355.0F, 510}, {acciaio.fyk, acciaio.fuk})
    End Sub
End Class
