' Loads a saved export of a node's internal forces and shows it: element name, node, coordinates,
' section, timber class, one ListView row per load combination (or per combination and bar when
' more than two bars meet at the node), and the N, M and T diagrams. The shared passaDati holds
' the loaded data and feeds every method. Button11 copies the checked rows into
' GIUNTOglobale.SollecitazioniEsterneDaVerificare. The row layout built in compilaSollecitazioni
' must match the index arithmetic in Button11_Click and ListView2_ItemCheck, since rows are
' located only by position.
Imports EsportaDati

Public Class FormSollecitazioni

    ''' <summary>
    ''' Path of the export file, read in the Load handler; it must be set before the form is shown.
    ''' </summary>
    Public nomeFile As String

    ''' <summary>
    ''' Fills the labels and the ListView from passaDati, so passaDati must already be loaded.
    ''' </summary>
    Sub compilaSollecitazioni()

        lbl_nome.Text = passaDati.NomeElemento
        lbl_puntoV.Text = passaDati.nodo
        ' Coordinates are rounded to whole numbers, e.g. 1234.6 and 80.2 show as "1235 , 80".
        lbl_coordV.Text = Format(passaDati.x, "0") & " , " & (Format(passaDati.y, "0"))
        ' Section types other than rect, piena and binata leave lbl_sezV unchanged.
        Select Case passaDati.tipoSezione
            Case ClsEsporta.sezioni.rett, ClsEsporta.sezioni.piena
                lbl_sezV.Text = Format(passaDati.base, "0.0") & "x" & Format(passaDati.altezza, "0.0")
            Case ClsEsporta.sezioni.binata
                ' A twin section shows the member count, base, height and spacing, e.g.
                ' "2x8.0x20.0 (dist.=4.0)".
                lbl_sezV.Text = "2x" & Format(passaDati.base, "0.0") & "x" & Format(passaDati.altezza, "0.0") & " (dist.=" & Format(passaDati.distanzaElementi, "0.0") & ")"
        End Select

        ' The timber class object is built from the stored index only so that its text can be
        ' shown.
        Dim cls As New Jointlib.cls_GL
        cls.parametri_classe(passaDati.IndiceClasseLegno)
        lbl_classV.Text = cls.ToString


        'necessario aggiungere il nome dell'asta

        Dim num As Short
        ' Two bars or fewer give one row per combination with the node forces; more bars give one
        ' row per bar and combination.
        If passaDati.NumeroAste <= 2 Then


            Dim vet(4) As String
            With ListView2
                ' Clear removes both columns and rows, so the columns below are not added twice on
                ' the same list.
                .Clear()
                .View = View.Details
                .GridLines = True
                .Columns.Add("combinazione", 500, HorizontalAlignment.Left)
                .Columns.Add("Nodo", 50, HorizontalAlignment.Left)
                .Columns.Add("N (daN)", 80, HorizontalAlignment.Left)
                .Columns.Add("M (daNm)", 80, HorizontalAlignment.Left)
                .Columns.Add("T (daN)", 80, HorizontalAlignment.Left)
            End With
            With passaDati
                For num = 1 To .NumeroCombinazioni
                    vet(0) = .SollecitazioniCombinazioni(num).descrizioneCombinazione
                    vet(1) = .nodo
                    ' Forces are multiplied by 0.1 and moments by 0.0001 for the daN and daNm
                    ' columns, then rounded with a trailing space, e.g. SfNormale 12347 gives
                    ' "1235 " and Momento 2500000 gives "250 ".
                    vet(2) = Format(.SollecitazioniCombinazioni(num).SollNodo.SfNormale * 0.1, "0 ")
                    vet(3) = Format(.SollecitazioniCombinazioni(num).SollNodo.Momento * 0.0001, "0 ")
                    vet(4) = Format(.SollecitazioniCombinazioni(num).SollNodo.Taglio * 0.1, "0 ")
                    scrive_item_multi(ListView2, vet, False)
                Next

            End With

        Else
            ' Rows are written combination by combination, and within each combination bar by bar,
            ' so row index = (combination - 1) * NumeroAste + (bar - 1).
            Dim vet(6) As String
            With ListView2
                .Items.Clear()
                .View = View.Details
                .GridLines = True
                .Columns.Add("combinazione", 500, HorizontalAlignment.Left)
                .Columns.Add("Asta", 60, HorizontalAlignment.Left)
                .Columns.Add("da nodo", 50, HorizontalAlignment.Left)
                .Columns.Add("a nodo", 50, HorizontalAlignment.Left)
                .Columns.Add("N (daN)", 80, HorizontalAlignment.Left)
                .Columns.Add("M (daNm)", 80, HorizontalAlignment.Left)
                .Columns.Add("T (daN)", 80, HorizontalAlignment.Left)
            End With
            With passaDati
                For num = 1 To .NumeroCombinazioni
                    vet(0) = .SollecitazioniCombinazioni(num).descrizioneCombinazione

                    Dim i As Short

                    For i = 1 To .NumeroAste
                        vet(1) = .SollecitazioniCombinazioni(num).SollAsta(i).Asta
                        vet(2) = .SollecitazioniCombinazioni(num).SollAsta(i).nodoIni
                        vet(3) = .SollecitazioniCombinazioni(num).SollAsta(i).nodoFin
                        vet(4) = Format(.SollecitazioniCombinazioni(num).SollAsta(i).SfNormale * 0.1, "0 ")
                        vet(5) = Format(.SollecitazioniCombinazioni(num).SollAsta(i).Momento * 0.0001, "0 ")
                        vet(6) = Format(.SollecitazioniCombinazioni(num).SollAsta(i).Taglio * 0.1, "0 ")
                        scrive_item_multi(ListView2, vet, False)
                        ' Only the first bar row of each combination carries the description; the
                        ' rest of the group leaves it blank.
                        vet(0) = ""
                    Next
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Reads the export named by nomeFile into passaDati before filling the form, because
    ''' compilaSollecitazioni and the picture boxes depend on it.
    ''' </summary>
    Private Sub FormSollecitazioni_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim appo As New EsportaDati.ClsEsporta(nomeFile)

        passaDati = appo.dati

        compilaSollecitazioni()

        Pbx_N.Image = passaDati.ImgN
        Pbx_M.Image = passaDati.ImgM
        Pbx_T.Image = passaDati.ImgT

        TabControl1.SelectedTab = soll

    End Sub

    ''' <summary>
    ''' Builds the set of combinations to verify from the checked rows; combinations are appended
    ''' one by one starting from index 1.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        If passaDati.NumeroAste <= 2 Then
            ' The whole loaded data set is also kept, while the set to verify starts with no
            ' combinations.
            GIUNTOglobale.SollecitazioniEsterne = passaDati
            With GIUNTOglobale.SollecitazioniEsterneDaVerificare
                .NomeElemento = passaDati.NomeElemento
                .nodo = passaDati.nodo
                .x = passaDati.x
                .y = passaDati.y
                .nodoVinc = passaDati.nodoVinc
                .NumeroAste = passaDati.NumeroAste
                .NumeroCombinazioni = 0
                .base = passaDati.base
                .NumElementi = passaDati.NumElementi
                .distanzaElementi = passaDati.distanzaElementi
                .altezza = passaDati.altezza
                .tipoSezione = passaDati.tipoSezione
                Dim cls As New Jointlib.cls_GL
                cls.parametri_classe(passaDati.IndiceClasseLegno)
                .classeLegno = cls
                .classeServizio = passaDati.classeServizio
                .ImgM = passaDati.ImgM
                .ImgN = passaDati.ImgN
                .ImgT = passaDati.ImgT
                Dim j As Short
                For i = 1 To passaDati.NumeroCombinazioni
                    j = i - 1
                    ' With two bars or fewer, row i - 1 is combination i.
                    If ListView2.Items(i - 1).Checked Then
                        GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni += 1
                        ' Each checked row grows the 1-based array by one slot, so index 0 stays
                        ' unused and the last index equals NumeroCombinazioni.
                        ReDim Preserve GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni)
                        With GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni) 'qui scrive le combinazioni ,  le asta 
                            .combinazione = passaDati.SollecitazioniCombinazioni(i).combinazione
                            .caricoDominante = passaDati.SollecitazioniCombinazioni(i).caricoDominante
                            .descrizioneCombinazione = passaDati.SollecitazioniCombinazioni(i).descrizioneCombinazione
                            .Rx = passaDati.SollecitazioniCombinazioni(i).Rx
                            .Ry = passaDati.SollecitazioniCombinazioni(i).Ry
                            .SollNodo.spX = passaDati.SollecitazioniCombinazioni(i).SollNodo.spX
                            .SollNodo.spY = passaDati.SollecitazioniCombinazioni(i).SollNodo.spY
                            .SollNodo.Momento = passaDati.SollecitazioniCombinazioni(i).SollNodo.Momento
                            .SollNodo.SfNormale = passaDati.SollecitazioniCombinazioni(i).SollNodo.SfNormale
                            .SollNodo.Taglio = passaDati.SollecitazioniCombinazioni(i).SollNodo.Taglio
                        End With
                    End If
                Next
            End With
        Else 'nel caso di più aste nel nodo devo passare un solo carico per combinazione
            GIUNTOglobale.SollecitazioniEsterne = passaDati
            With GIUNTOglobale.SollecitazioniEsterneDaVerificare
                .NomeElemento = passaDati.NomeElemento
                .nodo = passaDati.nodo
                .x = passaDati.x
                .y = passaDati.y
                .nodoVinc = passaDati.nodoVinc
                .NumeroAste = passaDati.NumeroAste
                .NumeroCombinazioni = 0
                .base = passaDati.base
                .NumElementi = passaDati.NumElementi
                .distanzaElementi = passaDati.distanzaElementi
                .altezza = passaDati.altezza
                .tipoSezione = passaDati.tipoSezione
                Dim cls As New Jointlib.cls_GL
                cls.parametri_classe(passaDati.IndiceClasseLegno)
                .classeLegno = cls
                .classeServizio = passaDati.classeServizio
                .ImgM = passaDati.ImgM
                .ImgN = passaDati.ImgN
                .ImgT = passaDati.ImgT
                Dim k As Short
                For i = 1 To passaDati.NumeroCombinazioni
                    ' k is the index of the first row of combination i, e.g. with 3 bars
                    ' combination 2 starts at row 3, and its bar 3 is row 5.
                    k = (i - 1) * passaDati.NumeroAste
                    For j = 0 To (passaDati.NumeroAste - 1)

                        If ListView2.Items(k + j).Checked Then
                            GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni += 1
                            ReDim Preserve GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni)
                            With GIUNTOglobale.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni) 'qui scrive le combinazioni ,  le asta 
                                .combinazione = passaDati.SollecitazioniCombinazioni(i).combinazione
                                .caricoDominante = passaDati.SollecitazioniCombinazioni(i).caricoDominante
                                .descrizioneCombinazione = passaDati.SollecitazioniCombinazioni(i).descrizioneCombinazione
                                .Rx = passaDati.SollecitazioniCombinazioni(i).Rx
                                .Ry = passaDati.SollecitazioniCombinazioni(i).Ry
                                .SollNodo.spX = passaDati.SollecitazioniCombinazioni(i).SollNodo.spX
                                .SollNodo.spY = passaDati.SollecitazioniCombinazioni(i).SollNodo.spY
                                ' The chosen bar's forces are stored as the node forces, so each
                                ' copied combination carries one bar's load.
                                .SollNodo.Momento = passaDati.SollecitazioniCombinazioni(i).SollAsta(j + 1).Momento
                                .SollNodo.SfNormale = passaDati.SollecitazioniCombinazioni(i).SollAsta(j + 1).SfNormale
                                .SollNodo.Taglio = passaDati.SollecitazioniCombinazioni(i).SollAsta(j + 1).Taglio

                            End With
                        End If
                    Next
                Next

            End With
        End If


        ' OK is returned, and external forces are switched on, only if at least one row was
        ' checked; otherwise Abort tells the caller that nothing was chosen.
        If GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni > 0 Then
            GIUNTOglobale.usaSollecitazioniEsterne = True
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Abort
        End If
    End Sub

    ''' <summary>
    ''' With more than two bars, keeps at most one checked row in each combination group by
    ''' unchecking the other checked rows of the group.
    ''' </summary>
    Private Sub ListView2_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView2.ItemCheck
        If passaDati.NumeroAste > 2 Then


            ' k is the 1-based group of the row being changed and j its first row, e.g. with 3
            ' bars, row 4 gives k = 2 and j = 3, so rows 3 to 5 are scanned.
            Dim k As Short = Int(e.Index / passaDati.NumeroAste) + 1
            Dim j As Short = (k - 1) * passaDati.NumeroAste
            Dim i As Integer
            For i = 0 To (passaDati.NumeroAste - 1)
                If ListView2.Items(j + i).Checked Then
                    If Not (e.Index = j + i) Then
                        ListView2.Items(j + i).Checked = False
                    End If
                End If
            Next
        End If
    End Sub

End Class
