''' <summary>
''' Fills Windows Forms combo boxes and list boxes from screw catalog archives, and copies the
''' chosen screw's dimensions into text boxes. The two type-loading routines store in the combo's
''' Tag an array that maps each combo position back to a catalog product index.
''' caricaComboVitiCatalogo takes such a product index to fill the screw list and the picture, and
''' records it as the current type on the archive it is given. caricaParametriVite then reads the
''' product from Dichiarazioni.viti.IndexTipoViteCorrente, so that index must be set first. The
''' shared Dichiarazioni.Carica flag makes both the index update and caricaParametriVite skip while
''' it is set.
''' </summary>
Module Gestione_form
    'Contiene tutte le varie funzioni accessorie alla gestione delle finestre e form in generale
    Public Enum azioneGruppi
        congela = 0
        scongela = 1
    End Enum
    Structure azioneScongela
        Dim gruppi As String
        Dim azione As azioneGruppi
    End Structure
    Public azioneCorrente As azioneScongela
    Structure doppioIndice
        Dim fissaggio As Short
        Dim lunghezza As Short
        Dim codice As String
    End Structure
    ''' <summary>
    ''' The loop runs from 1 to nCat inclusive, so IndiceAziende is read as 1-based. Any exception
    ''' shows warning 4 from str_FormJoint_avvisi and leaves the combo filled only up to the failing
    ''' item.
    ''' </summary>
    Sub caricaComboCataloghiViti_Aziende(ByVal vitiPass As Gestione_Archivi.CataloghiViti, ByVal combo As ComboBox)
        Dim indice As Integer
        Try
            combo.Items.Clear()
            For indice = 1 To vitiPass.IndiceCataloghi.nCat
                combo.Items.Add(vitiPass.IndiceCataloghi.IndiceAziende(indice))
            Next
        Catch
            MessageBox.Show(str_FormJoint_avvisi(4))
        End Try
    End Sub
    Sub caricaComboTipiViteCatalogo(ByVal cmb_TipoViti As System.Windows.Forms.ComboBox, ByVal lsb_catViti As System.Windows.Forms.ListBox, ByVal listaTipiCaricabili() As String, ByVal cancellaViti As Boolean, Optional ByVal tutte As Boolean = False)
        Dim indice As Short, conta As Short = -1, vettoreSelettore() As Short = Nothing
        Try
            With cmb_TipoViti
                .Items.Clear()   'pulisce la combobox in cui sono elencate le descrizioni
                .ResetText()
                If cancellaViti Then
                    lsb_catViti.Items.Clear() 'pulisce la lista in cui sono elencate le viti del catalogo
                End If
                For indice = 0 To Dichiarazioni.viti.ArchivioCatalogi.nProdotti - 1
                    ' A product is listed when its SiglaTipo is in listaTipiCaricabili, or always
                    ' when tutte is True.
                    If listaTipiCaricabili.Contains(Dichiarazioni.viti.ArchivioCatalogi.catalogo(indice).SiglaTipo) Or tutte Then
                        'inserisce gli elementi della Famiglia di viti selezionata nella combo box preposta
                        .Items.Add(Dichiarazioni.viti.ArchivioCatalogi.catalogo(indice).DenominazioneVitiLingua(GestioneOpzioni.opzioni.lingua))
                        ' conta starts at -1, so the first match lands at index 0, and each match
                        ' grows the array by one. If products 0, 2 and 5 match, Tag becomes
                        ' {0,2,5}, so combo item 1 stands for product 2. With no match, Tag stays
                        ' Nothing.
                        conta += 1
                        ReDim Preserve vettoreSelettore(conta)
                        vettoreSelettore(conta) = indice
                    End If
                Next indice
                .Tag = vettoreSelettore
                ' The prompt is set as text only, with no item selected, so SelectedIndex stays
                ' -1.
                .Text = "Selezionare tipo vite"
            End With
        Catch
            MessageBox.Show("Errore di caricamento archivio viti")
        End Try
    End Sub
    Sub caricaComboTipiViteCatalogo(ByVal vitiCorr As Gestione_Archivi.CataloghiViti, ByVal cmb_TipoViti As System.Windows.Forms.ComboBox, ByVal lsb_catViti As System.Windows.Forms.ListBox, ByVal listaTipiCaricabili() As Gestione_Archivi.CataloghiViti.tipi, ByVal listaPossibiliAccoppiamenti() As Dichiarazioni_Zenrotec.accoppiamentiPossibili, ByVal cancellaViti As Boolean, Optional ByVal tutte As Boolean = False)
        Dim indice As Short, conta As Short = -1, vettoreSelettore() As Short = Nothing
        Try
            With cmb_TipoViti
                .Items.Clear()   'pulisce la combobox in cui sono elencate le descrizioni
                .ResetText()
                If cancellaViti Then
                    lsb_catViti.Items.Clear() 'pulisce la lista in cui sono elencate le viti del catalogo
                End If
                For indice = 0 To vitiCorr.ArchivioCatalogi.nProdotti - 1
                    ' And binds tighter than Or, so this reads (type listed And coupling listed)
                    ' Or tutte. The coupling value is converted with CInt to the enum so that
                    ' Contains can compare it.
                    If listaTipiCaricabili.Contains(vitiCorr.ArchivioCatalogi.catalogo(indice).tipoViti) And listaPossibiliAccoppiamenti.Contains(CType(CInt(vitiCorr.ArchivioCatalogi.catalogo(indice).PossibiliAccoppiamenti), Dichiarazioni_Zenrotec.accoppiamentiPossibili)) Or tutte Then
                        'inserisce gli elementi della Famiglia di viti selezionata nella combo box preposta
                        .Items.Add(vitiCorr.ArchivioCatalogi.catalogo(indice).DenominazioneVitiLingua(GestioneOpzioni.opzioni.lingua))
                        conta += 1
                        ReDim Preserve vettoreSelettore(conta)
                        vettoreSelettore(conta) = indice
                    End If
                Next indice
                .Tag = vettoreSelettore
                .Text = "Selezionare tipo vite"
            End With
        Catch
            MessageBox.Show("Errore di caricamento archivio viti")
        End Try
    End Sub
    Sub caricaComboVitiCatalogo(ByVal viti_ As Gestione_Archivi.CataloghiViti, ByVal indice As Short, ByVal lsb_catViti As System.Windows.Forms.ListBox, ByVal pbx_imgVite As PictureBox, Optional ByVal indiceVite As Short = -1) 'lsb_catViti  COMBO ---> LIST
        ' While Carica is set, the stored type index is left unchanged, but the image and list are
        ' still reloaded.
        If Not Dichiarazioni.Carica Then
            viti_.IndexTipoViteCorrente = CSng(indice)
        End If
        Try
            ' The old image is detached before Dispose so the PictureBox never shows a disposed
            ' image. If loading the new file fails, the box is left empty.
            Dim vecchiaImmagine As Image = pbx_imgVite.Image
            pbx_imgVite.Image = Nothing
            If vecchiaImmagine IsNot Nothing Then vecchiaImmagine.Dispose()
            pbx_imgVite.Image = immagineDaFile(Dichiarazioni.Dir_supporto & viti_.ArchivioCatalogi.catalogo(indice).FileGraph)
        Catch
            pbx_imgVite.Image = Nothing
        End Try
        Try
            With lsb_catViti
                Dim indice1 As Short
                .Items.Clear()     'pulisce la lista in cui sono elencate le viti
                .ResetText()
                For indice1 = 0 To viti_.ArchivioCatalogi.catalogo(indice).Nviti - 1
                    .Items.Add(viti_.ArchivioCatalogi.catalogo(indice).Vite(indice1).denominazione)
                Next
                ' The default of -1 leaves the list without a selection. Any error while filling
                ' is swallowed, leaving the list partly filled.
                If indiceVite <> -1 Then
                    .SelectedIndex = indiceVite
                End If
            End With
        Catch
        End Try
    End Sub
    Sub caricaParametriVite(ByVal indice As Short, ByVal txt_dVite As TextBox, ByVal txt_dnoccioloVite As TextBox, ByVal txt_dfilettoVite As TextBox, ByVal txt_dTestaVite As TextBox, ByVal txt_lVite As TextBox, ByVal txt_lfilettoVite As TextBox, ByVal ckb_rondVite As CheckBox)
        ' Carica is set again at the next step while the fields are written, so a call made during
        ' that time returns at once.
        If Dichiarazioni.Carica Then Exit Sub
        Dichiarazioni.viti.IndexViteCorrente = CSng(indice)
        ' The product comes from the stored type index, not from a parameter, so it follows the
        ' last type loaded with Carica clear.
        With Dichiarazioni.viti.ArchivioCatalogi.catalogo(CInt(Dichiarazioni.viti.IndexTipoViteCorrente)).Vite(indice)
            Dichiarazioni.Carica = True
            txt_dVite.Text = CStr(.Dgambo)
            txt_dnoccioloVite.Text = CStr(.Dnucleo)
            txt_dfilettoVite.Text = CStr(.Dfiletto)
            txt_dTestaVite.Text = CStr(.Dtesta)
            txt_lVite.Text = CStr(.Lvite)
            txt_lfilettoVite.Text = CStr(.Lfiletto)
            ' The checkbox is unchecked in both branches; only whether the user may tick it
            ' depends on Drond being non-zero.
            If .Drond = 0 Then
                ckb_rondVite.Checked = False
                ckb_rondVite.Enabled = False
            Else
                ckb_rondVite.Checked = False
                ckb_rondVite.Enabled = True
            End If
            Dichiarazioni.Carica = False
            ' fuk is copied to ModCalc.fukImposto after the flag is cleared, on every call that
            ' gets past the guard.
            ModCalc.fukImposto = .fuk
        End With
    End Sub
End Module
