''' <summary>
''' Dialog that lets the user choose a minimum and maximum connector count before a calculation
''' runs. The caller sets noConnettori, noMinDBConnettori, noMin and selCal before showing it, and
''' reads NuovoNoMin and NuovoNoMax afterwards. Load fills the labels and limits both spin boxes to
''' the range noMinDBConnettori to noConnettori. Each spin change recomputes noComb. Confirming asks
''' before a run of more than 1000 combinations, and the form closes with OK or Abort.
''' </summary>
Public Class Avvisi
    Public noConnettori As Short
    Public noMinDBConnettori As Short
    Public no, noMin As Short
    Public NuovoNoMin, NuovoNoMax As Short
    Enum tipoCalcoloLista
        verificaValoriStandard
        VerificaSelezione
        VerificaTutteEtrovaLaMigliore
    End Enum
    Public selCal As tipoCalcoloLista
    ''' <summary>
    ''' Shared by Load, the spin handler and the confirm check, so the check uses the latest range.
    ''' </summary>
    Dim noComb As Long

    Private Sub Avvisi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbl_noMinDB.Text = noMinDBConnettori.ToString
        lbl_noTotCon.Text = noConnettori.ToString
        noComb = Utilità.NoCombinazioni(noConnettori, noMin)
        lbl_noMaxCombin.Text = noComb.ToString
        nud_noMinConn.Value = noMinDBConnettori
        nud_noMinConn.Minimum = noMinDBConnettori
        nud_noMinConn.Maximum = noConnettori
        nud_noMaxConn.Value = noConnettori
        nud_noMaxConn.Minimum = noMinDBConnettori
        nud_noMaxConn.Maximum = noConnettori

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub nud_noMinConn_ValueChanged(sender As Object, e As EventArgs) Handles nud_noMaxConn.ValueChanged, nud_noMinConn.ValueChanged
        Dim NoMinimo As Short = CShort(Utilità.TxtToSng(CStr(nud_noMinConn.Value)))
        Dim NoMax As Short = CShort(Utilità.TxtToSng(CStr(nud_noMaxConn.Value)))
        ' Cross-limiting the two boxes keeps the minimum no greater than the maximum.
        nud_noMaxConn.Minimum = NoMinimo
        nud_noMinConn.Maximum = NoMax
        noComb = Utilità.NoCombinazioni(noConnettori, NoMinimo) - Utilità.NoCombinazioni(noConnettori, CShort(NoMax + 1))
        lbl_noComb.Text = noComb.ToString
        NuovoNoMin = NoMinimo
        NuovoNoMax = NoMax
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dr As DialogResult
        If noComb > 1000 Then
            Dim time As Short
            ' verificaValoriStandard leaves time at 0, so no estimate is shown. For example, 3000
            ' combinations with VerificaSelezione gives 3000 / 500 = 6 sec.
            If selCal = tipoCalcoloLista.VerificaSelezione Then time = 500
            If selCal = tipoCalcoloLista.VerificaTutteEtrovaLaMigliore Then time = 300
            dr = MessageBox.Show("No. combinazioni superiore a 1000, lelaborazione potrebbe richiedere alcuni minuti. " _
                                 & If(time > 0, "(stima : " & (noComb / time).ToString & " sec)", ""), Me.Text, MessageBoxButtons.YesNo)
            If dr = Windows.Forms.DialogResult.No Then
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
