Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' Gestori dei comandi di FormJoint: il menu delle schede, i file di progetto, la stampa, l'aiuto,
''' la finestra 3D e il DXF, e le scelte di tipo che cambiano la disposizione delle schede.
''' </summary>
Partial Public Class FormJoint

    ''' <summary>
    ''' Il calcolo di ciascuna scheda del menu, nell'ordine di rdb_menu0..8 e di schede.
    ''' </summary>
    Private Shared ReadOnly pagineMenu() As tipoCalcoloJoint = {tipoCalcoloJoint.connettore, tipoCalcoloJoint.scarpaInterna, _
        tipoCalcoloJoint.giuntoMomento, tipoCalcoloJoint.FerramentaStandard, tipoCalcoloJoint.GiuntoCorona, tipoCalcoloJoint.PiedePilastro, _
        tipoCalcoloJoint.GiuntoGinocchio, tipoCalcoloJoint.LegnoLegno, tipoCalcoloJoint.Parete}

    ''' <summary>
    ''' La voce N del menu porta davanti la scheda N (pannelli di input e classi, linguetta,
    ''' didascalia), ne fa la scheda attiva per stampa e file, e ne rilancia la preparazione e il
    ''' calcolo.
    ''' </summary>
    Private Sub rdb_menu_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        rdb_menu0.CheckedChanged, rdb_menu1.CheckedChanged, rdb_menu2.CheckedChanged, rdb_menu3.CheckedChanged, rdb_menu4.CheckedChanged, _
        rdb_menu5.CheckedChanged, rdb_menu6.CheckedChanged, rdb_menu7.CheckedChanged, rdb_menu8.CheckedChanged
        If inizializza Or Not sender.Checked Then Exit Sub
        Dim n As Short = Val(Mid(sender.Name, Len("rdb_menu") + 1))
        Controls("pnl_scheda" & n).BringToFront()
        Controls("pnl_class" & n).BringToFront()
        schede.SelectedIndex = n
        lbl_menu_Text.Text = stringheScheda(n)
        lbl_menu_img.Image = Iml_menuPrincipale.Images(n)
        pnl_menu.Visible = False
        Size = frmSize.open
        schedeLavoro.schedaAttiva = n
        paginaAttivaJoint = pagineMenu(n)
        If Carica Then Exit Sub
        Select Case n
            Case 0 : SelezionaMatCollegati(Me, TmpCollegati - 1)
            Case 1 : AzioniControlloEcalcoloScarpaInterna(Me, "Sel")
            Case 2
                SettaTipoGiunto(Me, lst_collegatiGiunto.SelectedIndex + 1)
                AzioniControlloEcalcoloGIUNTO(Me, "Sel")
            Case 3 : azioniTabFerramenta(Me, Tab_Ferramenta.SelectedTab.Name)
            Case 4 : azioniGiuntoCorona(Me, "Sel")
            Case 5
                gestioneTipoPilastro(Me, lst_piePil.SelectedIndex)
                AzioniControlloEcalcoloPiedePilastro(Me, "Sel")
            Case 6
                GestioneGINOCCHIO(If(TL_GG2.Checked, TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio, TipigiuntiGINOCCHIO.GiuntoMomentoRetto), Me)
                AzioniControlloEcalcoloGintoGINOCCHIO(Me, "Sel")
            Case 7
                azioniTabLegnoLegno(Me, calcoloLegnoLegno)
                AzioniControlloEcalcoloCODARONDINE(Me, "Sel")
            Case 8 : AzioniControlloEcalcoloParete(Me, "Sel")
        End Select
    End Sub

    ''' <summary>
    ''' Mostra o nasconde il menu; con il menu aperto il form si riduce alla sua misura.
    ''' </summary>
    Private Sub lbl_menu_V_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_menu_V.Click
        pnl_menu.Visible = Not pnl_menu.Visible
        pnl_menu.BringToFront()
        Size = If(pnl_menu.Visible, frmSize.close, frmSize.open)
    End Sub

    ''' <summary>
    ''' Apre un progetto salvato (*.vjt, l'estensione di Frm_stampa), lo carica nella sua scheda e
    ''' porta il menu su quella scheda senza ricalcolare una seconda volta.
    ''' </summary>
    Private Sub btn_apri_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_apri_0.Click
        OpenFileDialog1.Filter = "Connessioni|*.vjt"
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        If Not apriJoint(OpenFileDialog1.FileName) Then Exit Sub
        AA_apriJointDaFile(Me, New datiNomiFile With {.nomeFile = IO.Path.GetFileName(OpenFileDialog1.FileName), .nomeCompleto = OpenFileDialog1.FileName})
        Carica = True
        CType(pnl_menu.Controls("rdb_menu" & schede.SelectedIndex), RadioButton).Checked = True
        Carica = False
    End Sub

    ''' <summary>
    ''' Salva sul file da cui la scheda è stata aperta o salvata; senza file fa "salva come".
    ''' </summary>
    Private Sub btn_salva_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_salva_0.Click
        Dim r As datiRitornoFile = SalvaFileDiretto()
        If Not r.ret Then
            btn_salvaCome_Click(btn_salvaCome, e)
            Exit Sub
        End If
        registraDatiGenerali(True)
        salvaJoint(r.nomefile)
    End Sub

    ''' <summary>
    ''' Frm_stampa in modo salvataggio (il suo pannello di salvataggio) o in anteprima (le pagine
    ''' della scheda attiva in Frm_Out). Frm_stampa parte dai dati generali dell'archivio della
    ''' scheda, che qui ricevono quelli del form.
    ''' </summary>
    Private Sub btn_salvaCome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_salvaCome.Click, btn_anteprima_0.Click
        registraDatiGenerali(False)
        Dim f As New Frm_stampa
        If sender Is btn_anteprima_0 Then
            azioneStampaCorrente = azioniStampa.anteprima
            f.Show()
            f.invioStampa(False)
        Else
            azioneStampaCorrente = azioniStampa.salvataggio
            f.Show()
        End If
    End Sub

    Private Sub btn_cancella_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancella_0.Click
        cancellaDatiGeneraliJoint(Me)
    End Sub

    ''' <summary>
    ''' I documenti: la guida, l'ETA delle viti (Button1) e la documentazione dei prodotti (Button8).
    ''' </summary>
    Private Sub btn_help_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_help_0.Click, btn_helpDist.Click, Button1.Click, Button8.Click
        apriDocumentoPdf(If(sender Is Button1, docDaAprire.EtaViti, If(sender Is Button8, docDaAprire.FileLink, docDaAprire.FileHelp)))
    End Sub

    Private Sub Button19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button19.Click
        VPL_1.ZoomFit()
    End Sub

    ''' <summary>
    ''' Le viste del giunto 3D usate dal disegno: di lato, dimetrica e trimetrica.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button20.Click, Button21.Click, Button22.Click
        VPL_1.SetView(If(sender Is Button20, viewType.Left, If(sender Is Button21, viewType.Dimetric, viewType.Trimetric)), True, VPL_1.AnimateCamera)
    End Sub

    ''' <summary>
    ''' Apre la finestra 3D staccata (che alza FlagStacco3D mentre è visibile) e ricalcola la scheda
    ''' attiva perché lanciaGrafica3D disegni anche lì.
    ''' </summary>
    Private Sub btn_3D_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_3D.Click
        monitor3D.Show()
        cm_classeServ1_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Scrive in DXF il modello 3D dell'ultimo calcolo (VPL_1): gli spigoli dei solidi, le linee e i
    ''' contorni, e i cerchi di base e di cima dei solidi tondi con l'asse lungo Z.
    ''' </summary>
    Private Sub btn_esportaDXF_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_esportaDXF_1.Click
        SaveFileDialog1.Filter = "DXF|*.dxf"
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Salva aggiunge da sé l'estensione.
        Dim dxf As New Dxflib.DxfWrite(IO.Path.ChangeExtension(SaveFileDialog1.FileName, Nothing))
        For Each ent As Entity In VPL_1.Entities
            scriviDXF(dxf, ent, Function(p) p)
        Next
        dxf.Salva()
    End Sub

    ''' <summary>
    ''' Un'entità nel DXF; posiziona porta i suoi punti nel mondo (i blocchi sono scritti dove li
    ''' mette il loro riferimento).
    ''' </summary>
    Private Sub scriviDXF(ByVal dxf As Dxflib.DxfWrite, ByVal ent As Entity, ByVal posiziona As Func(Of Point3D, Point3D))
        If TypeOf ent Is BlockReference Then
            Dim rif As BlockReference = ent
            Dim blocco As Block = Nothing
            ' disegnaConnettori registra il blocco "connettore" vuoto (Nothing) per viti e graffe
            If VPL_1.Blocks.TryGetValue(rif.BlockName, blocco) AndAlso blocco IsNot Nothing Then
                For Each parte As Entity In blocco.Entities
                    scriviDXF(dxf, parte, Function(p) posiziona(rif.Posiziona(p)))
                Next
            End If
            Exit Sub
        End If
        Dim v() As Point3D = Array.ConvertAll(ent.Vertices, Function(p) posiziona(p))
        Dim spigoli As New List(Of Integer())
        If TypeOf ent Is Solid Then
            spigoli = CType(ent, Solid).Edges
            With CType(ent, Solid)
                If .AxisStart IsNot Nothing Then
                    Dim a As Point3D = posiziona(.AxisStart), b As Point3D = posiziona(.AxisEnd)
                    If Math.Abs(a.X - b.X) < 0.001 And Math.Abs(a.Y - b.Y) < 0.001 Then
                        dxf.DXF_Circle("0", a.X, a.Y, a.Z, .Radius)
                        dxf.DXF_Circle("0", b.X, b.Y, b.Z, .TopRadius)
                    End If
                End If
            End With
        ElseIf TypeOf ent Is Line Or TypeOf ent Is LinearDim Then
            spigoli.Add({0, 1})
        Else
            ' quadrilateri e contorni: il profilo chiuso dei vertici
            For i = 0 To v.Length - 1
                spigoli.Add({i, (i + 1) Mod v.Length})
            Next
        End If
        For Each s In spigoli
            dxf.DXF_Line("0", v(s(0)).X, v(s(0)).Y, v(s(0)).Z, v(s(1)).X, v(s(1)).Y, v(s(1)).Z)
        Next
    End Sub

    ''' <summary>
    ''' Carichi del giunto a momento: scritti a mano o presi dal programma del telaio
    ''' (FormSollecitazioni); il pulsante passa dall'uno all'altro modo come lo scrive il file.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.Click
        If GIUNTOglobale.usaSollecitazioniEsterne Then
            GIUNTOglobale.usaSollecitazioniEsterne = False
        Else
            OpenFileDialog1.Filter = ""
            If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            ' Con OK il form ha già alzato usaSollecitazioniEsterne.
            Dim f As New FormSollecitazioni With {.nomeFile = OpenFileDialog1.FileName}
            f.ShowDialog()
        End If
        Dim esterne As Boolean = GIUNTOglobale.usaSollecitazioniEsterne
        Button10.Text = If(esterne, txtDaTastiera, txtDaStructure)
        Button10.Image = ImgInDati.Images(If(esterne, 1, 0))
        TabSoll.SelectedIndex = If(esterne, 1, 0)
        If esterne Then compila_sollecitazioni()
        ricalcola(sender, AddressOf AzioniControlloEcalcoloGIUNTO)
    End Sub

    ''' <summary>
    ''' Connettori del giunto a momento a griglia (pagina 0) o disegnati nell'editor grafico
    ''' (pagina 1, Grafica_collegamenti); annullando l'editor si torna alla griglia.
    ''' </summary>
    Private Sub Tab_connessioniG_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab_connessioniG.SelectedIndexChanged
        If inCarica() Then Exit Sub
        ' Prima del dialogo: sotto Mono la chiusura ridisegna la lista dei tipi, che ricalcola.
        GIUNTOglobale.geometriaCaricata = Tab_connessioniG.SelectedIndex = 1
        If Tab_connessioniG.SelectedIndex = 1 Then
            If New Grafica_collegamenti().ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Tab_connessioniG.SelectedIndex = 0
                Exit Sub
            End If
            pbx_Gico.Image = GIUNTOglobale.imgConn
            With GIUNTOglobale.geometriaConnessioni
                Dim interassi As Boolean = .tipoInsieme = tipoInsiemeConnettori.grigliaRegolare
                lbl_infoCollegamenti.Text = "Numero totale " & .strElementi & " = " & .numero & vbCrLf & _
                    "Numero file " & .strElementi & " = " & .nFile & vbCrLf & _
                    If(interassi, "Interasse file " & .strElementi & " = " & .iFile & vbCrLf, "") & _
                    "Numero colonne " & .strElementi & " = " & .nColonne & vbCrLf & _
                    If(interassi, "Interasse colonne " & .strElementi & " = " & .iColonne & vbCrLf, "") & _
                    "Distanza da testa = " & .dTesta & vbCrLf & "Distanza da bordo inferiore = " & .dBordoInf & vbCrLf & _
                    "Distanza da bordo superiore = " & .dBordoSup & vbCrLf
            End With
        End If
        AzioniControlloEcalcoloGIUNTO(Me, "-")
    End Sub

    ''' <summary>
    ''' Ferramenta standard: btn_1 correnti con viti tutto filetto, btn_2 angolari. La pagina scelta
    ''' esegue azioniTabFerramenta (Tab_standard_Selected).
    ''' </summary>
    Private Sub btn_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_1.Click, btn_2.Click
        btn_1.Checked = sender Is btn_1
        btn_2.Checked = sender Is btn_2
        schedeLavoro.schedaFerramentaAttiva = If(btn_1.Checked, IdSchedeStandard.CorrenteVitiTF, IdSchedeStandard.Angolare)
        Tab_Ferramenta.SelectedIndex = schedeLavoro.schedaFerramentaAttiva
    End Sub

    ''' <summary>
    ''' Una o due corone (i pulsanti si spuntano da sé al clic): settaNoCorone tiene l'altro opposto
    ''' e ricalcola.
    ''' </summary>
    Private Sub crn_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles crn_1.Click, crn_2.Click
        settaNoCorone(Me, If(sender Is crn_1, 1, 2), sender.Checked)
    End Sub

    ''' <summary>
    ''' Giunto a momento retto (TL_GG1) o a ginocchio (TL_GG2), come li imposta il caricamento da file.
    ''' </summary>
    Private Sub TL_GG1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TL_GG1.Click, TL_GG2.Click
        TL_GG1.Checked = sender Is TL_GG1
        TL_GG2.Checked = sender Is TL_GG2
        GestioneGINOCCHIO(If(TL_GG1.Checked, TipigiuntiGINOCCHIO.GiuntoMomentoRetto, TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio), Me)
        If Not inCarica() Then AzioniControlloEcalcoloGintoGINOCCHIO(Me, "Sel")
    End Sub

    ''' <summary>
    ''' La materia collegata (il Tag porta la riga al codice della combinazione 0..7). lst_typeConnettori
    ''' ricostruisce questa lista a ogni disegno, perciò si agisce solo quando la combinazione o il
    ''' connettore cambiano davvero.
    ''' </summary>
    Private Sub lst_matCollegati_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_matCollegati.SelectedIndexChanged
        If lst_matCollegati.SelectedIndex < 0 Or lst_matCollegati.Tag Is Nothing Then Exit Sub
        Dim scelta As String = lst_matCollegati.Tag(lst_matCollegati.SelectedIndex) & "/" & TmpFerramenta
        If scelta = collegatiApplicati Then Exit Sub
        collegatiApplicati = scelta
        SelezionaMatCollegati(Me, lst_matCollegati.Tag(lst_matCollegati.SelectedIndex))
    End Sub
    Private collegatiApplicati As String

    ''' <summary>
    ''' Apre e chiude l'elenco a comparsa dei piedi pilastro, come Button18 per i giunti.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button15.Click
        lst_piePilCLONE.BringToFront()
        If Not lst_piePilCLONE.Visible Then
            lst_piePilCLONE.Left = 171
            lst_piePilCLONE.Top = 33
            lst_piePilCLONE.Height = 48 * lst_piePilCLONE.Items.Count + 4
        End If
        lst_piePilCLONE.Visible = Not lst_piePilCLONE.Visible
    End Sub

    Private Sub lst_piePilCLONE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_piePilCLONE.Click
        lst_piePil.SelectedIndex = lst_piePilCLONE.SelectedIndex
        lst_piePilCLONE.Visible = False
    End Sub

    ''' <summary>
    ''' Righe dei piedi pilastro con la loro immagine. Come per i giunti (ListBox3_DrawItem1), il
    ''' disegno della lista principale imposta il tipo scelto e ricalcola.
    ''' </summary>
    Private Sub lst_piePil_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lst_piePil.DrawItem, lst_piePilCLONE.DrawItem
        e.Graphics.DrawImage(Img_PiedePil.Images(e.Index), e.Bounds.X, e.Bounds.Y)
        e.Graphics.DrawString(sender.Items(e.Index), e.Font, Brushes.Black, e.Bounds.X + 20, e.Bounds.Y + 2)
        If sender Is lst_piePilCLONE Or inizializza Then Exit Sub
        gestioneTipoPilastro(Me, lst_piePil.SelectedIndex)
        If Not Carica Then AzioniControlloEcalcoloPiedePilastro(Me, "-")
    End Sub

    ''' <summary>
    ''' Le viste degli angolari ricevono le immagini dei lati disegnate dal calcolo, come pbx_mini.
    ''' </summary>
    Private Sub pbx_AngolariL1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbx_AngolariL1.Paint, pbx_AngolariL2.Paint
        If Carica Or sender.Image IsNot Nothing Then Exit Sub
        sender.Image = If(sender Is pbx_AngolariL1, ferramentaStandardAngolare.imgLato1, ferramentaStandardAngolare.imgLato2)
    End Sub

End Class
