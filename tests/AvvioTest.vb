Imports Xunit

' I form e i MessageBox dei test usano la grafica da un thread solo alla volta.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class AvvioTest
    ' Avvio come lo fa il programma: FormJoint mostrata, la sua Load apre AboutJoint, a cui
    ' si risponde OK come farebbe l'utente; le liste si riempiono dai dati installati.
    ''' <summary>
    ''' FormJoint mostrata sul thread del test; il timer risponde OK ad AboutJoint come l'utente.
    ''' </summary>
    Friend Shared Function apriFormJoint() As Ixvalio.FormJoint
        ' Le FormJoint dei test precedenti si chiudono senza chiedere conferma: lasciate aperte,
        ' rallentano i test seguenti e, a decine, fanno cadere Mono (libgdiplus, double free).
        For Each vecchia In Application.OpenForms.OfType(Of Ixvalio.FormJoint).ToList : vecchia.Dispose() : Next
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If TypeOf f Is Ixvalio.AboutJoint Then CType(f, Ixvalio.AboutJoint).btn_OK.PerformClick()
                               Next
                           End Sub
        t.Start()
        Dim scheda As New Ixvalio.FormJoint
        Try
            scheda.Show()
        Finally
            t.Dispose()
        End Try
        Return scheda
    End Function

    <Fact>
    Public Sub AvvioFormJoint()
        Dim scheda As Ixvalio.FormJoint = apriFormJoint()
        Assert.Equal("Melmeno joint " & Ixvalio.Dichiarazioni.versioneSoftware, scheda.Text)
        Assert.True(scheda.cmb_legno1.Items.Count > 0)
        Assert.True(scheda.cmb_norma_.Items.Count > 0)
        Assert.True(scheda.cmb_AziendaViti.Items.Count > 0)
        Assert.True(scheda.cmb_Angolari_Ang.Items.Count > 0)
    End Sub
End Class
