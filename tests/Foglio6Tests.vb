Imports Xunit
Imports Ixvalio

''' <summary>
''' Scheda 6 (giunto a ginocchio) e apertura di un file che non è un progetto, attraverso FormJoint.
''' </summary>
<Collection("FormJoint")>
Public Class Foglio6Tests

    ''' <summary>
    ''' Drives the knee joint sheet as a user would: plate type switches, every field filled, the
    ''' calculation run, then one flange force and its stress ratio checked against hand figures.
    ''' </summary>
    <Fact>
    Public Sub GinocchioCampiAnimaERisultato()
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        ' Sets the shared norm object directly, so the result does not hang on the norm an earlier
        ' test left behind.
        parNorma = New ParametriNormaZenrotec(ParametriNormaZenrotec.norme.EC2009_EU)
        Carica = False
        f.rdb_menu6.Checked = True
        f.TL_GG2.PerformClick()
        ' piastra tipo 1: i perni d'anima servono e si vedono subito; tipo 2: spariscono
        Assert.True(f.txt_WS_na1t.Visible)
        f.rdb_WSpiastraTP2.Checked = True
        Assert.False(f.txt_WS_a3t.Visible)
        ' Plate type 1 is selected last, so the calculation runs with the web pin spacings written
        ' below.
        f.rdb_WSpiastraTP1.Checked = True
        Assert.True(f.txt_WS_a3t.Visible)

        ' Carica is raised while the fields are written and lowered before the explicit
        ' calculation call, the same pairing the sheet 2 helper uses around its load fields.
        Carica = True
        f.txt_WS_N.Text = "50" : f.txt_WS_T.Text = "30" : f.txt_WS_M.Text = "60" : f.txt_WS_alfaN.Text = "90"
        f.txt_WS_base.Text = "200" : f.txt_WS_altezza.Text = "600"
        f.txt_WS_dPerno.Text = "12" : f.txt_WS_Lperni.Text = "200"
        ' Steels are chosen by their text, so the test does not depend on the order of the combo
        ' items.
        f.cmb_WS_acciaioConnettori.SelectedIndex = f.cmb_WS_acciaioConnettori.Items.IndexOf("S235")
        f.cmb_WS_acciaioLame.SelectedIndex = f.cmb_WS_acciaioLame.Items.IndexOf("S235")
        f.txt_WS_na1m.Text = "3" : f.txt_WS_a1m.Text = "90" : f.txt_WS_na2m.Text = "2" : f.txt_WS_a2m.Text = "60"
        f.txt_WS_a3m.Text = "100" : f.txt_WS_a4m.Text = "60"
        f.txt_WS_na1t.Text = "2" : f.txt_WS_a1t.Text = "60" : f.txt_WS_na2t.Text = "2" : f.txt_WS_a2t.Text = "60" : f.txt_WS_a3t.Text = "100"
        f.cmb_WS_noLame.SelectedIndex = 0
        f.txt_WS_spLame.Text = "10"
        Carica = False
        A7_Joint_GiuntoAginocchio.AzioniControlloEcalcoloGintoGINOCCHIO(f, "-")
        Assert.Empty(f.lbx_allerta.Items)
        ' The recorded calculation type shows the calculation ran to its end and was not stopped
        ' by the input check.
        Assert.Equal(tipoCalcoloJoint.GiuntoGinocchio, calcoloEseguitoJoint)

        ' braccio ali 600 − 2·(60 + 60/2) = 420; braccio taglio 2·(100 + 60/2) = 260;
        ' F ala inferiore = (60e6 + 30000·260)/420 + 50000/2 = 186428,6 N
        With A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO
            Assert.Equal(186428.6, CDbl(.FpiastraInf), 0)
            ' ala netta (60 + 2·24 − 2·13)·10 = 820 mm²; σ/(fyk/γM2) con S235, γM2 1,25
            Assert.Equal(186428.6 / 820 / (235 / 1.25), CDbl(.verificaPiastraAli.valore), 2)
        End With
        Assert.NotEqual(0, f.dgw_RisSint.Rows.Count)
    End Sub

    <Fact>
    Public Sub FileNonCompatibileNonDiventaIlFileDellaScheda()
        Dim f As FormJoint = AvvioTest.apriFormJoint()
        ' A folder of its own holds a text file with the project extension, so the dialog lists it
        ' but its content is not a project.
        Dim cartella As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(cartella)
        Dim nome As String = IO.Path.Combine(cartella, "testo.vjt")
        IO.File.WriteAllText(nome, "non è un progetto")
        Carica = True
        f.rdb_menu6.Checked = True
        Carica = False
        ' la scheda 6 è l'ultimo calcolo, senza file
        calcoloEseguitoJoint = tipoCalcoloJoint.GiuntoGinocchio
        ' An empty name record gives the final checks their meaning: the failed open must leave
        ' the name empty.
        fileCaricati.GiuntoGinocchio = New datiNomiFile

        ' Il dialogo di Mono riceve il nome e Apri; al messaggio si risponde OK come l'utente.
        Dim messaggi As Integer = 0
        ' The timer runs on the UI thread, so its ticks fire while the open dialog and the message
        ' box run their modal loops.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If d Is f Then Continue For
                                   Dim tutti = FileTests.caselle(d)
                                   ' The Open button is found by its caption with the mnemonic
                                   ' ampersand removed; the editable combo in the same dialog
                                   ' takes the file name.
                                   Dim apri As Button = tutti.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Open")
                                   If apri IsNot Nothing Then
                                       tutti.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = nome
                                       apri.PerformClick()
                                   ElseIf d.GetType.Name = "MessageBoxForm" Then
                                       ' Each message box is counted and closed, as OK would; the
                                       ' test expects exactly one.
                                       messaggi += 1
                                       d.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            f.btn_apri_0.PerformClick()
        Finally
            ' Disposed in Finally so the timer stops even if the click throws, and the folder is
            ' deleted with its file.
            t.Dispose()
            IO.Directory.Delete(cartella, True)
        End Try

        Assert.Equal(1, messaggi)
        Assert.True(String.IsNullOrEmpty(fileCaricati.GiuntoGinocchio.nomeCompleto))
        ' Salva chiede ancora il nome
        Assert.False(SalvaFileDiretto().ret)
    End Sub

End Class
