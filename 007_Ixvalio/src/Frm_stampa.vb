''' <summary>
''' Collects report header data, then either prints, previews, saves or exports the results of
''' whichever work sheet is active, as chosen by the shared azioneStampaCorrente mode. Load shows
''' only the panel for that mode. Button4 and invioStampa call the report routine for the active
''' sheet (schedeLavoro.schedaAttiva), then preview the pages in DirOutputJoint through Frm_Out or
''' send them to PrintDocument1. PrintPage reads the page images back as Output1.jpg, Output2.jpg
''' and so on, up to temp_calcolo.pagine_output, which lanciaStampa sets when it lays out a report
''' with Scrivi_su_bmp. The checkboxes write straight into shared flags, and disposing the form
''' resets the mode to none.
''' </summary>
Public Class Frm_stampa
    Private Sub Frm_stampa_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Every exit path ends in Dispose, so this handler puts the shared mode back to none
        ' whichever button closed the form, and the next opening must set it again.
        azioneStampaCorrente = azioniStampa.none
    End Sub

    Private Sub Frm_stampa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'carica dati correnti e visualizza nel form
        lbl_utente.Text = opzioniJoint.RagioneSociale
        lbl_indirizzoUtente.Text = opzioniJoint.Indirizzo
        lbl_telutente.Text = opzioniJoint.Telefono
        lbl_EMutente.Text = opzioniJoint.IndirizzoEM

        ' The header text boxes and the date picker are passed here before the saved headers are
        ' loaded into the form by caricaIntestazioni.
        compilaDatiGeneraliJoint(DTP_data.Value, txt_NomeProgetto.Text, txt_committente.Text, txt_indirizzoProgetto.Text, txt_operatore.Text, txt_elementoProgetto.Text, txt_note.Text)

        caricaIntestazioni(Me)

        ' Both panels are hidden and placed at the same spot (4, 322), so only the one matching
        ' the mode appears in that area. In preview mode or none, neither panel shows.
        pnl_salva.Visible = False
        pnl_stampa.Visible = False
        Me.Height = 442
        pnl_salva.Location = New System.Drawing.Point(4, 322)
        pnl_stampa.Location = New System.Drawing.Point(4, 322)


        Select Case azioneStampaCorrente
            Case azioniStampa.stampa
                pnl_salva.Visible = False
                pnl_stampa.Visible = True
            Case azioniStampa.salvataggio
                pnl_salva.Visible = True
                pnl_stampa.Visible = False
        End Select

        ' Only true values are copied into the boxes, because they start unchecked. Setting
        ' Checked fires the CheckedChanged handlers below, which write the same value back into
        ' the flag.
        If escludeDatiProgetto = True Then
            CheckBox1.Checked = True
        End If
        If StampaImmagineProgetto = True Then
            CheckBox2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The confirm button for print and preview. Only print mode asks for a printer; Cancel or
    ''' Abort leaves the form open and produces nothing.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Select Case azioneStampaCorrente
            Case azioniStampa.stampa
                'gestione scelta stampante
                Dim risp As DialogResult = PrintDialog1.ShowDialog()
                If risp = System.Windows.Forms.DialogResult.Abort Or risp = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                ' The printer picked in the dialog is copied into PrintDocument1, which does the
                ' printing later in this method.
                PrintDocument1.PrinterSettings.PrinterName = PrintDialog1.PrinterSettings.PrinterName
        End Select

        'carica dati correnti e visualizza nel form
        caricaDatiGeneraliJoint(False, DTP_data.Value, txt_NomeProgetto.Text, txt_committente.Text, txt_indirizzoProgetto.Text, txt_operatore.Text, txt_elementoProgetto.Text, txt_note.Text)

        ' Runs the report routine for the active sheet. The preview and print steps below then
        ' work from the page images in DirOutputJoint.
        Select Case schedeLavoro.schedaAttiva

            Case Idschede.ConnessioniGeneriche
                StampaConnettoriJoint()
            Case Idschede.ScarpaInterna
                StampaScarpaInterna()
            Case Idschede.GiuntoGenerico
                StampaGiuntoGenerico()

            Case Idschede.FerramentaStandard
                ' Standard hardware has its own sub-sheet. A sub-sheet other than the two listed
                ' produces no report here.
                Select Case schedeLavoro.schedaFerramentaAttiva
                    Case IdSchedeStandard.CorrenteVitiTF
                        StampaTuttoFilettoCorrente()
                    Case IdSchedeStandard.Angolare
                        StampaAngolareAnalisi()
                End Select
            Case Idschede.GiuntoAcorona
                StampaGiuntoCorona()
            Case Idschede.PiedePilastro
                StampaPiedePilastro()
            Case Idschede.GiuntoAginocchio
                StampaGiuntoGinocchio()
            Case Idschede.CollegamentiLegnoLegno
                StampaCodaRondine()
            Case Else
                Stop
        End Select

        ' Preview opens Frm_Out as a modal window over the output folder. Print starts the
        ' PrintPage cycle below, once for each page.
        Select Case azioneStampaCorrente
            Case azioniStampa.anteprima
                Dim f_out As New Frm_Out
                f_out.DirectoryOutput = DirOutputJoint
                f_out.Panel1.BackColor = Color.DarkBlue
                f_out.BackColor = Color.DimGray
                f_out.ShowDialog()
            Case azioniStampa.stampa
                PrintDocument1.Print()
        End Select
        Dispose()
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' A Static local keeps its value between PrintPage calls, so it works as the page counter
        ' for the current print job. Example with pagine_output = 3: the calls draw Output1,
        ' Output2 and Output3.jpg, then the counter goes back to 1 so the next job starts again at
        ' page 1.
        Static i As Short = 1
        Dim totalHeight As Integer
        Dim totalWidth As Integer
        Dim marginLeft As Integer
        Dim marginTop As Integer
        With PrintDocument1.DefaultPageSettings
            totalHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            totalWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            marginLeft = .Margins.Left
            marginTop = .Margins.Top
        End With
        ' In landscape the printable width and height are swapped so they follow the page as
        ' printed.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim temp As Integer = totalHeight
            totalHeight = totalWidth
            totalWidth = temp
        End If
        Dim oImage As Bitmap
        ' Format(i, "0") adds no padding, so page 12 reads "Output12.jpg". The image is drawn at a
        ' fixed offset of 20, 20 without scaling.
        oImage = immagineDaFile(DirOutputJoint & "Output" & Format(i, "0") & ".jpg")
        e.Graphics.DrawImage(oImage, 20, 20)
        ' If pagine_output is 0 or 1, a single page is printed. It must be set (see lanciaStampa)
        ' before Print is called.
        If i < temp_calcolo.pagine_output Then
            i += 1
            e.HasMorePages = True
        Else
            i = 1
            e.HasMorePages = False
        End If
        ' The image is released here once it has been drawn.
        oImage.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the current work to a .vjt file. A cancelled dialog or an empty name leaves the form
    ''' open.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim nomefile As String
        With SaveFileDialog1
            .Filter = "Connessioni|*.vjt"
            .FilterIndex = 1
            .RestoreDirectory = True
        End With
        Dim risp As DialogResult = SaveFileDialog1.ShowDialog()
        If risp <> System.Windows.Forms.DialogResult.Cancel Then
        Else : Exit Sub
        End If
        If SaveFileDialog1.FileName <> "" Then
            nomefile = SaveFileDialog1.FileName
        Else : Exit Sub
        End If
        Dim p_mod As datiNomiFile
        ' The part after the last backslash is the bare name, e.g. "C:\dati\prova.vjt" gives nPt =
        ' 7 and "prova.vjt". With no backslash, LastIndexOf returns -1 and Substring(0) keeps the
        ' whole string.
        Dim nPt As Short = nomefile.LastIndexOf("\")
        p_mod.nomeFile = nomefile.Substring(nPt + 1)
        p_mod.nomeCompleto = SaveFileDialog1.FileName
        'attiva l'array motore per il salvataggio su file
        'salvataggio dati generali e progetto
        scriveDatiFile(p_mod)

        'salvataggio dati corrente
        caricaDatiGeneraliJoint(True, DTP_data.Value, txt_NomeProgetto.Text, txt_committente.Text, txt_indirizzoProgetto.Text, txt_operatore.Text, txt_elementoProgetto.Text, txt_note.Text)
        ' The general data are written by scriveDatiFile before the header is passed with True,
        ' and only then does salvaJoint write the joint data under the full path.
        ' caricaIntestazioni then refreshes the header list.
        salvaJoint(nomefile)
        caricaIntestazioni(Me)
        azioneStampaCorrente = azioniStampa.none
        Dispose()
    End Sub

    Private Sub cmb_intestazioni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_intestazioni.SelectedIndexChanged
        ' The combo index is used directly as the index into listaIntestazioni, so the items must
        ' stay in the same order as that list.
        Dim num As Short = cmb_intestazioni.SelectedIndex
        txt_NomeProgetto.Text = listaIntestazioni(num).progetto
        txt_committente.Text = listaIntestazioni(num).committente
        txt_indirizzoProgetto.Text = listaIntestazioni(num).indirizzo
        txt_operatore.Text = listaIntestazioni(num).operatore
        DTP_data.Value = listaIntestazioni(num).data
        txt_note.Text = listaIntestazioni(num).note
        txt_elementoProgetto.Text = listaIntestazioni(num).elemento
    End Sub

    ''' <summary>
    ''' Closes without any action. The Disposed handler still resets the mode.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dispose()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dispose()
    End Sub

    ''' <summary>
    ''' Exports the report pages as JPG copies. Cancel or an empty name leaves the form open. Any
    ''' exception is swallowed, and the form is then disposed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            With SaveFileDialog1
                .Filter = "file JPG|*.jpg"
            End With
            Dim risp As DialogResult = SaveFileDialog1.ShowDialog()
            If risp <> System.Windows.Forms.DialogResult.Cancel Then
            Else : Exit Sub
            End If
            If SaveFileDialog1.FileName <> "" Then
                ' invioStampa is called with True, so it builds the pages and returns their count
                ' but never sends them to the printer, even in print mode.
                Dim num As Short = CShort(invioStampa(True))
                If num > 0 Then
                    For i As Short = 1 To num
                        Dim sorg As String = DirOutputJoint & "Output" & Format(i, "0") & ".jpg"
                        ' The page suffix goes after the whole chosen name, extension included,
                        ' e.g. "rel.jpg" gives "rel.jpg(pagina1).jpg". Copy with True overwrites
                        ' existing files.
                        Dim dest As String = SaveFileDialog1.FileName & "(pagina" & Format(i, "0") & ").jpg"
                        IO.File.Copy(sorg, dest, True)
                    Next
                End If
            Else : Exit Sub
            End If
        Catch
        End Try
        Dispose()
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object, which callers convert with CShort. It
    ''' follows the same dispatch as Button4 but keeps the page count from each routine, and stays 0
    ''' when no routine runs.
    ''' </summary>
    Public Function invioStampa(ByVal jpg As Boolean)
        Dim valret As Boolean = True

        'carica dati correnti e visualizza nel form
        caricaDatiGeneraliJoint(False, DTP_data.Value, txt_NomeProgetto.Text, txt_committente.Text, txt_indirizzoProgetto.Text, txt_operatore.Text, txt_elementoProgetto.Text, txt_note.Text)
        Dim pagStampa As Short = 0
        Select Case schedeLavoro.schedaAttiva

            Case Idschede.ConnessioniGeneriche
                pagStampa = StampaConnettoriJoint()
            Case Idschede.ScarpaInterna
                pagStampa = StampaScarpaInterna()
            Case Idschede.GiuntoGenerico
                pagStampa = StampaGiuntoGenerico()

            Case Idschede.FerramentaStandard
                Select Case schedeLavoro.schedaFerramentaAttiva
                    Case IdSchedeStandard.CorrenteVitiTF
                        pagStampa = StampaTuttoFilettoCorrente()
                    Case IdSchedeStandard.Angolare
                        pagStampa = StampaAngolareAnalisi()
                End Select
            Case Idschede.GiuntoAcorona
                pagStampa = StampaGiuntoCorona()
            Case Idschede.PiedePilastro
                pagStampa = StampaPiedePilastro()
            Case Idschede.GiuntoAginocchio
                pagStampa = StampaGiuntoGinocchio()
            Case Idschede.CollegamentiLegnoLegno
                pagStampa = StampaCodaRondine()
            Case Else
                Stop
        End Select

        Select Case azioneStampaCorrente
            Case azioniStampa.anteprima
                Dim f_out As New Frm_Out
                f_out.DirectoryOutput = DirOutputJoint
                f_out.Panel1.BackColor = Color.DarkBlue
                f_out.BackColor = Color.DimGray
                f_out.ShowDialog()
            Case azioniStampa.stampa

                ' jpg = True (the export path) skips printing, so only the page files are
                ' produced.
                Select Case jpg
                    Case True
                    Case Else
                        PrintDocument1.Print()
                End Select

        End Select
        ' The form is disposed before returning. The count is a local value, so it can still be
        ' returned.
        Me.Dispose()
        Return pagStampa
    End Function

    ''' <summary>
    ''' Lays out the calculation report on pages through Scrivi_su_bmp and records the page count.
    ''' It returns False, with a warning, when abilitaStampa shows that no calculation has been run.
    ''' </summary>
    Public Function lanciaStampa() As Boolean
        lanciaStampa = False
        If abilitaStampa = False Then
            MessageBox.Show("Prima di stampare eseguire il calcolo!", "ATTENZIONE!", MessageBoxButtons.OK)
            Exit Function
        End If

        Dim NomeCarattere As String = "Arial"
        Dim MisuraNormale As Short = 12
        Dim MisuraTabella As Short = 10
        Dim misuraPiccola As Short = 8
        Dim misuraMiniPiccola As Short = 8
        Dim margineSup As Short = 20
        Dim margineInf As Short = 20
        Dim margineSin As Short = 20
        Dim margineDest As Short = 20

        Dim BMP_definitivo As Scrivi_su_bmp
        ' Arial at sizes 12, 10 and 8, with 20-unit margins on every side. The pages go to
        ' DirOutputJoint, where PrintPage and the JPG export read them.
        BMP_definitivo = New Scrivi_su_bmp(DirOutputJoint, NomeCarattere, "", MisuraNormale, MisuraTabella, misuraPiccola, misuraMiniPiccola, margineSup, margineSin, margineInf, margineDest, True, False, Nothing)

        'scrive titolo relazione con nome progetto
        Dim stringaTitolo As String = ""

        BMP_definitivo.scrive_stringa_bordata(stringaTitolo, Scrivi_su_bmp.stile.titolo, _
                                             Scrivi_su_bmp.colore.nero, 0, 0, 3000, Scrivi_su_bmp.colore.nero)

        BMP_definitivo.scrive_stringa(norma, Scrivi_su_bmp.stile.sottoparagrafo, _
                                      Scrivi_su_bmp.colore.nero, 2200)

        Dim pt_Y As Short

        Dim distY As Short
        Select Case schedeLavoro.schedaAttiva
            Case Idschede.ConnessioniGeneriche
                distY = 15
                Dim pt_X As Short = 100
                pt_Y = 100
                BMP_definitivo.disegna_immagine(ImmagineStampa1, pt_X, pt_Y, 0.5F)

                pt_X = 1200
                pt_Y = 120
                BMP_definitivo.disegna_immagine(immagine.immagine, pt_X, pt_Y, 2.8F)
            Case Idschede.ScarpaInterna
                distY = 20
                Dim pt_X As Short = 100
                pt_Y = 100
                BMP_definitivo.disegna_immagine(immagineBMF.immagine, pt_X, pt_Y, 0.6F)
                pt_X = 1400
                pt_Y = 120
                BMP_definitivo.disegna_immagine(ImmagineStampa1, pt_X, pt_Y, 2)
            Case Idschede.GiuntoGenerico
                distY = 17
                Dim pt_X As Short = 100
                pt_Y = 100
                BMP_definitivo.disegna_immagine(immagineGiuntoSTA.immagine, pt_X, pt_Y, 0.9F)
                pt_X = 1700
                pt_Y = 230
                BMP_definitivo.disegna_immagine(GIUNTOglobale.imgConn, pt_X, pt_Y, 4F)
                pt_X = 1900
                pt_Y = 200
                BMP_definitivo.scrive_stringa_PosAssoluta("disposizione reale connettori:", Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, pt_X, pt_Y)
            Case Idschede.GiuntoAcorona
                distY = 20
                Dim pt_X As Short = 600
                pt_Y = 150
                BMP_definitivo.disegna_immagine(immagineGiuntoCorona.immagine, pt_X, pt_Y, immagineGiuntoCorona.scala)
            Case Idschede.FerramentaStandard
                Select Case schedeLavoro.schedaFerramentaAttiva
                    Case IdSchedeStandard.CorrenteVitiTF
                        distY = 27
                        Dim pt_X As Short = 1000
                        pt_Y = 150
                        BMP_definitivo.disegna_immagine(immagineCGtuttofiletto.immagine, pt_X, pt_Y, 2.3F)
                        pt_X = 200
                        pt_Y = 200
                        BMP_definitivo.disegna_immagine(immagineViteTuttofiletto.immagine, pt_X, pt_Y, 2.5F, , , 50, 1000)
                    Case IdSchedeStandard.Angolare
                        distY = 20
                        Dim pt_X As Short = 300
                        pt_Y = 150
                        BMP_definitivo.disegna_immagine(immagineDaFile(dirImage & "\Immagini\Angolare pct.jpg"), pt_X, pt_Y, 2.3F)
                        pt_X = 1500
                        pt_Y = 120
                        BMP_definitivo.disegna_immagine(ferramentaStandardAngolare.imgLato1, pt_X, pt_Y, 1F, , , 700, 900)
                        pt_X = 2200
                        pt_Y = 120
                        BMP_definitivo.disegna_immagine(ferramentaStandardAngolare.imgLato2, pt_X, pt_Y, 0F, False, 1, 700, 900)
                End Select

            Case Else
                distY = 20
                Dim pt_X As Short = 600
                pt_Y = 150
                BMP_definitivo.disegna_immagine(immagine.immagine, pt_X, pt_Y, immagine.scala)
        End Select

        Select Case schedeLavoro.schedaAttiva
            Case Idschede.GiuntoGenerico
                If GIUNTOglobale.usaSollecitazioniEsterne = True Then
                End If
        End Select


        BMP_definitivo.scrive_stringa("", Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, 0, distY)

        ' The loop starts at index 1, so element 0 of UltimoOut is never printed. Bold rows get
        ' the subparagraph style; the others get the description style.
        For idx As Integer = 1 To UltimoOut.GetUpperBound(0)
            With UltimoOut(idx)
                Select Case .colore
                    Case 1
                    Case 2
                    Case 3

                End Select

                Dim stileIndex As Scrivi_su_bmp.stile
                If .bold = True Then
                    stileIndex = Scrivi_su_bmp.stile.sottoparagrafo
                Else
                    stileIndex = Scrivi_su_bmp.stile.descrizione
                End If

                ' pt_Y is used here as a running offset for the four fields of one row: 20, then
                ' 1920 for the symbol, 2170 for the value and 2520 for the unit, passed as the
                ' fourth argument of scrive_stringa.
                pt_Y = 20
                BMP_definitivo.scrive_stringa(.commento, stileIndex, Scrivi_su_bmp.colore.nero, , 1)
                pt_Y += 1900
                BMP_definitivo.scrive_stringa(.simbolo, stileIndex, Scrivi_su_bmp.colore.nero, pt_Y)
                pt_Y += 250
                BMP_definitivo.scrive_stringa(.dato, stileIndex, Scrivi_su_bmp.colore.nero, pt_Y)
                pt_Y += 350
                BMP_definitivo.scrive_stringa(.unita, stileIndex, Scrivi_su_bmp.colore.nero, pt_Y)
            End With
        Next

        ' PrintPage relies on this count to know when to stop. It is read before chiudi is called.
        temp_calcolo.pagine_output = BMP_definitivo.pagine

        BMP_definitivo.chiudi()
        lanciaStampa = True
    End Function


    ''' <summary>
    ''' Each checkbox handler copies its state into a shared flag, where the report routines and
    ''' Load can read it.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            escludeDatiProgetto = True
        Else
            escludeDatiProgetto = False
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            StampaImmagineProgetto = True
        Else
            StampaImmagineProgetto = False
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            escludiNotaControllo = True
        Else
            escludiNotaControllo = False
        End If
    End Sub
End Class
