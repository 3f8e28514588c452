''' <summary>
''' Saves and restores joint calculations and refills the FormJoint controls from the loaded data.
''' salvaJoint packs the global structure that matches calcoloEseguitoJoint into one archivioJoint
''' and writes it with BinaryFormatter. apriJoint reads such a file back and sets
''' calcoloEseguitoJoint, the matching global and its IDjoint_ field. AA_apriJointDaFile must run
''' after a successful apriJoint: it dispatches to a per-type loader that fills the form, then runs
''' that type's check-and-calculate routine. Carica and saltaRoutine stay raised while controls are
''' filled, and fileCaricati records each tab's file for scriveDatiFile and SalvaFileDiretto.
''' </summary>
Module Gestione_file
#Region "costanti"
    Public IDjoint As String
    ''' <summary>
    ''' Each IDjoint_ field from here down receives, in apriJoint, the id of the structure loaded
    ''' for its calculation type. The id is copied right after the structure is assigned, so it
    ''' matches the file just read.
    ''' </summary>
    Public IDjoint_ConnessioneGenerale As String
    Public IDjoint_ScarpaInternaGlobale As String
    Public IDjoint_GIUNTOglobale As String
    Public IDjoint_GIUNTOANGOLAREglobale As String
    Public IDjoint_ferramentaStandardAngolare As String
    Public IDjoint_ArchivioTUTTOFILETTOcorrenti As String
    Public IDjoint_ArchivioPiedePilastro As String
    Public IDjoint_ArchivioGiuntoGINOCCHIO As String
    Public IDjoint_ArchivioCodaRondine As String
    Public IDjoint_ArchivioParete As String
#End Region
#Region "enumerazioni"
    ''' <summary>
    ''' Chooses which PDF apriDocumentoPdf opens: two fixed documents, the user guide picked by
    ''' interface language, or the index document.
    ''' </summary>
    Public Enum docDaAprire : EtaViti : EtaALU : FileHelp : FileLink : End Enum
    ''' <summary>
    ''' Outcome of comparing a loaded screw archive with the current catalogues in
    ''' A0_caricaDatiConnettoreDaFile. aggiornabile means a current catalogue carries the same
    ''' company name. nonAggiornabile means the name lookup returned -1.
    ''' </summary>
    Public Enum messaggiCataloghi : aggiornato : aggiornabile : nonAggiornabile : End Enum
#End Region
#Region "strutture"
    ''' <summary>
    ''' Single container that salvaJoint writes and apriJoint reads back whole. typeCalc names the
    ''' one slot that holds data. salvaJoint fills only that slot, so every other slot is stored
    ''' with its default value. BinaryFormatter needs the Serializable attribute here and on the
    ''' type of every slot, or Serialize throws.
    ''' </summary>
    <Serializable()> Public Structure archivioJoint
        Dim typeCalc As Dichiarazioni.tipoCalcoloJoint
        Dim GeneticJoint As ModCalc.dati_connessione
        Dim InnerShoeJoint As Dichiarazioni.dati_BMF
        Dim JointJoint As Dichiarazioni.dati_GIUNTO
        Dim AngularBeamJoint As Dichiarazioni.dati_GIUNTOANGOLARE
        Dim BMFStandardJoint As Dichiarazioni.dati_BMFStandard
        Dim StandardAngularJoint As Dichiarazioni.dati_ferramentaStandardAngolari
        Dim Corrente_traveTUTTOFILETTO As A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti
        Dim PiedePilastro As A6_Joint_PiedePilastro.dati_PiedePilastro
        Dim GiuntoGinocchio As A7_Joint_GiuntoAginocchio.dati_giuntoGINOCCHIO
        Dim CodaRondine As A8_Joint_LegnoLegno.dati_codaRondine
        Dim Parete As Gestione_pareti.dati_Parete
    End Structure
    ''' <summary>
    ''' Result of SalvaFileDiretto. ret False means the active tab has no stored file name;
    ''' otherwise nomefile holds the full path recorded for that tab.
    ''' </summary>
    Public Structure datiRitornoFile
        Dim ret As Boolean
        Dim nomefile As String
    End Structure

    ''' <summary>
    ''' Header entry kept in listaIntestazioni. The attribute is needed because salvaJoint
    ''' serializes the whole list with BinaryFormatter.
    ''' </summary>
    <Serializable()> Public Structure strutturaListaIntestazioni
        Dim id As String
        Dim progetto As String
        Dim committente As String
        Dim indirizzo As String
        Dim operatore As String
        Dim data As Date
        Dim note As String
        Dim elemento As String
    End Structure
#End Region
    ''' <summary>
    ''' salvaJoint rewrites this entire list into NomeFileListaIntestazioni on every save, before it
    ''' writes the joint file. The path is built once, from Dir_AppData, when the module is
    ''' initialized.
    ''' </summary>
    Public listaIntestazioni As New List(Of strutturaListaIntestazioni)
    Public NomeFileListaIntestazioni As String = Dir_AppData & "\Lista intestazioni.int"
#Region "funzioni principali"
    ''' <summary>
    ''' Older save entry point. It stores commento in the generali of the structure selected by
    ''' calcoloEseguitoJoint and calls the matching salva routine. risultati does nothing. Any other
    ''' type reaches Stop, which halts execution in the debugger when one is attached.
    ''' </summary>
    Public Sub SalvataggioSuFile(ByVal commento As String, ByVal nome_file As String)
        Select Case calcoloEseguitoJoint
            Case tipoCalcoloJoint.connettore
                ConnessioneGenerale.generali.commento = commento
                salvaConnessione(nome_file)
            Case tipoCalcoloJoint.scarpaInterna
                ScarpaInternaGlobale.generali.commento = commento
                salvaBMF(nome_file)
            Case tipoCalcoloJoint.giuntoMomento
                GIUNTOglobale.generali.commento = commento
                salvaGiunto(nome_file)
            Case tipoCalcoloJoint.GiuntoCorona
                GIUNTOANGOLAREglobale.generali.commento = commento
                salvaGiuntoAngolare(nome_file)
            Case tipoCalcoloJoint.angolareStandard
                ferramentaStandardAngolare.generali.commento = commento
            Case tipoCalcoloJoint.risultati
            Case Else
                Stop
        End Select
    End Sub
    ''' <summary>
    ''' Reads an XML-serialized datiSuModo into a local with XmlSerializer. FileMode.Open throws if
    ''' the file does not exist, before anything is read.
    ''' </summary>
    Public Sub caricaDatiNodo(ByVal nomeFile As String)

        Dim LevelInfo As New datiSuModo
        Dim writer2 As New System.Xml.Serialization.XmlSerializer(GetType(datiSuModo))
        Dim file2 As New System.IO.FileStream("c:\nodo.pas", IO.FileMode.Open)
        LevelInfo = writer2.Deserialize(file2)
        file2.Close()
    End Sub
    ''' <summary>
    ''' Writes ConnessioneGenerale as a single BinaryFormatter graph. FileMode.Create creates the
    ''' file or truncates an existing one, so the old content is gone as soon as the stream opens.
    ''' </summary>
    Public Sub salvaConnessione(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
        Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF.Serialize(fs, ConnessioneGenerale)
        bF.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub
    ''' <summary>
    ''' Same write pattern as salvaConnessione, applied to ScarpaInternaGlobale; apriBMF reads the
    ''' result back.
    ''' </summary>
    Public Sub salvaBMF(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
        Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF.Serialize(fs, ScarpaInternaGlobale)
        bF.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub
    ''' <summary>
    ''' Reads a file written by salvaBMF into ScarpaInternaGlobale. The stream opens outside the
    ''' Try, so a missing file throws straight to the caller with nothing to close. Once the stream
    ''' is open, Finally closes it whether or not deserialization succeeds. A Nothing result becomes
    ''' a fresh dati_BMF, while a graph of another type makes CType throw.
    ''' </summary>
    Public Sub apriBMF(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Open)
        Try
            Dim fo As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The expected type is passed to Utility.BinderArchivio, and the formatter consults
            ' that binder to resolve each type name it reads from the stream.
            fo.Binder = New Utility.BinderArchivio(GetType(dati_BMF))
            Dim o As Object = fo.Deserialize(fs)
            ScarpaInternaGlobale = If(o Is Nothing, New dati_BMF(), CType(o, dati_BMF))
        Finally
            fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same write pattern, for GIUNTOglobale; apriGiunto is its counterpart.
    ''' </summary>
    Public Sub salvaGiunto(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
        Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF.Serialize(fs, GIUNTOglobale)
        bF.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub
    ''' <summary>
    ''' Counterpart of salvaGiunto, with the same open, bind, cast and close sequence as apriBMF but
    ''' targeting GIUNTOglobale and dati_GIUNTO.
    ''' </summary>
    Public Sub apriGiunto(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Open)
        Try
            Dim fo As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            fo.Binder = New Utility.BinderArchivio(GetType(dati_GIUNTO))
            Dim o As Object = fo.Deserialize(fs)
            GIUNTOglobale = If(o Is Nothing, New dati_GIUNTO(), CType(o, dati_GIUNTO))
        Finally
            fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same write pattern, for GIUNTOANGOLAREglobale; apriGiuntoAngolare reads it back.
    ''' </summary>
    Public Sub salvaGiuntoAngolare(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
        Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF.Serialize(fs, GIUNTOANGOLAREglobale)
        bF.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub
    ''' <summary>
    ''' Serializes ferramentaStandard, not ferramentaStandardAngolare. apriFerramentaAngolare reads
    ''' it back into the same global.
    ''' </summary>
    Public Sub salvaFerramentaAngolare(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
        Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF.Serialize(fs, ferramentaStandard)
        bF.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub
    ''' <summary>
    ''' Serializes BMFStandard; apriFerramentaBMF is its counterpart.
    ''' </summary>
    Public Sub salvaFerramentaBMF(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
        Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF.Serialize(fs, BMFStandard)
        bF.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub
    ''' <summary>
    ''' Restores BMFStandard from a file written by salvaFerramentaBMF, substituting a new
    ''' dati_BMFStandard when the stream yields Nothing.
    ''' </summary>
    Public Sub apriFerramentaBMF(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Open)
        Try
            Dim fo As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            fo.Binder = New Utility.BinderArchivio(GetType(dati_BMFStandard))
            Dim o As Object = fo.Deserialize(fs)
            BMFStandard = If(o Is Nothing, New dati_BMFStandard(), CType(o, dati_BMFStandard))
        Finally
            fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Restores GIUNTOANGOLAREglobale from a file written by salvaGiuntoAngolare; the binder is
    ''' given dati_GIUNTOANGOLARE.
    ''' </summary>
    Public Sub apriGiuntoAngolare(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Open)
        Try
            Dim fo As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            fo.Binder = New Utility.BinderArchivio(GetType(dati_GIUNTOANGOLARE))
            Dim o As Object = fo.Deserialize(fs)
            GIUNTOANGOLAREglobale = If(o Is Nothing, New dati_GIUNTOANGOLARE(), CType(o, dati_GIUNTOANGOLARE))
        Finally
            fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Restores ferramentaStandard from a file written by salvaFerramentaAngolare; a Nothing graph
    ''' becomes a new dati_ferramentaStandard.
    ''' </summary>
    Public Sub apriFerramentaAngolare(ByVal nomeFile As String)
        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Open)
        Try
            Dim fo As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            fo.Binder = New Utility.BinderArchivio(GetType(dati_ferramentaStandard))
            Dim o As Object = fo.Deserialize(fs)
            ferramentaStandard = If(o Is Nothing, New dati_ferramentaStandard(), CType(o, dati_ferramentaStandard))
        Finally
            fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the generic-connector tab from ConnessioneGenerale, which must already be loaded.
    ''' saltaRoutine is held True for the whole fill and cleared at the end. The steps run in this
    ''' order: pick the connector entry, set the classes, let GestioneForm lay out the form, load
    ''' the general data and the connected-members list, set materials and connector-specific
    ''' fields, then common geometry, then the connector checks, then editaGenerali.
    ''' </summary>
    Public Sub A0_caricaDatiConnettoreDaFile(ByVal scheda As FormJoint)
        Dichiarazioni.saltaRoutine = True
        scheda.TabAttiva = (0)
        With Dichiarazioni.ConnessioneGenerale
            ' The six If blocks map the stored connector to its list row: ChiodoLiscio 0,
            ' ChiodoAderenzaMigliorata 1, vite 2, PernoAcciaio 3, Bullone 4, Cambretta 5.
            ' TmpFerramenta is set first because GestioneForm reads it. Any other type leaves both
            ' the list and TmpFerramenta unchanged.
            If .ferramenta = ModCalc.tipoFerramenta.ChiodoLiscio Then
                ModCalc.TmpFerramenta = ModCalc.tipoFerramenta.ChiodoLiscio
                scheda.lst_typeConnettori.SelectedIndex = 0
            End If
            If .ferramenta = ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata Then
                ModCalc.TmpFerramenta = ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                scheda.lst_typeConnettori.SelectedIndex = 1
            End If
            If .ferramenta = ModCalc.tipoFerramenta.vite Then
                ModCalc.TmpFerramenta = ModCalc.tipoFerramenta.vite
                scheda.lst_typeConnettori.SelectedIndex = 2
            End If
            If .ferramenta = ModCalc.tipoFerramenta.PernoAcciaio Then
                ModCalc.TmpFerramenta = ModCalc.tipoFerramenta.PernoAcciaio
                scheda.lst_typeConnettori.SelectedIndex = 3
            End If
            If .ferramenta = ModCalc.tipoFerramenta.Bullone Then
                ModCalc.TmpFerramenta = ModCalc.tipoFerramenta.Bullone
                scheda.lst_typeConnettori.SelectedIndex = 4
            End If
            If .ferramenta = ModCalc.tipoFerramenta.Cambretta Then
                ModCalc.TmpFerramenta = ModCalc.tipoFerramenta.Cambretta
                scheda.lst_typeConnettori.SelectedIndex = 5
            End If
            azzeraConsigli(scheda)
            settaClassi(scheda.cmb_classeServ0, scheda.cmb_clsCarico0, .generali.classeServizio, .generali.classeCarico)
            ModCalc.GestioneForm(ModCalc.TmpFerramenta, ModCalc.TmpCollegati, scheda.pbx_principale, scheda.Tab1)
            GestioneGeneraleJoint.caricaGeneraliJoint(scheda, ConnessioneGenerale.generali)
            ' After the layout call, the Tmp fields take the loaded connector, the
            ' connected-members count and the panel, replacing what GestioneForm was called with.
            ModCalc.TmpFerramenta = .ferramenta
            ModCalc.TmpCollegati = .collegati
            ModCalc.TmpPannello = .Pannello
            ' collegati is stored 1-based and is shifted down before tornaIndiceCollegati maps it
            ' for the current connector; collegati = 3 passes 2.
            Dim pos As Short = GestioneFormPrincipale.tornaIndiceCollegati(ModCalc.TmpFerramenta, (.collegati - 1))
            GestioneFormPrincipale.caricaListaCollagati(scheda, pos)
            scheda.cmb_legno1.SelectedIndex = (.Legno_1.indice_Classe)
            scheda.cmb_legno2.SelectedIndex = (.Legno_2.indice_Classe)
            scheda.cmb_tipoPannello.SelectedIndex = (.Pannello.indice_classe)
            scheda.txt_MassaPannello.Text = (.Pannello.rk)
            ' Each case sets STRelemento, the text naming the connector kind, and then fills only
            ' that kind's controls. For nails the list row is set again to the same value chosen
            ' above.
            Select Case .ferramenta

                Case ModCalc.tipoFerramenta.ChiodoLiscio
                    .STRelemento = "chiodi lisci"
                    scheda.cmb_Schiodo.SelectedIndex = (.Acciaio_chiodi.indice)
                    scheda.txt_dChiodo.Text = (.d)
                    scheda.txt_lChiodo.Text = (.lh)
                    scheda.txt_dTestachiodo.Text = (.dh)
                    scheda.cbx_preforoChiodo.Checked = (.flagPreforo)
                    scheda.Cbx_sfalsatoChiodo.Checked = (.flagSfalsatura)
                    scheda.cbx_estrchiodo.Checked = .flagEstrazione
                    scheda.txt_estrchiodo.Text = .estrazione
                    scheda.lst_typeConnettori.SelectedIndex = 0
                Case ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                    .STRelemento = "chiodi AM"
                    scheda.cmb_Schiodo.SelectedIndex = (.Acciaio_chiodi.indice)
                    scheda.txt_dChiodo.Text = (.d)
                    scheda.txt_lChiodo.Text = (.lh)
                    scheda.txt_dTestachiodo.Text = (.dh)
                    scheda.cbx_preforoChiodo.Checked = (.flagPreforo)
                    scheda.Cbx_sfalsatoChiodo.Checked = (.flagSfalsatura)
                    scheda.cbx_estrchiodo.Checked = .flagEstrazione
                    scheda.txt_estrchiodo.Text = .estrazione
                    scheda.lst_typeConnettori.SelectedIndex = 1
                Case ModCalc.tipoFerramenta.vite
                    .STRelemento = "viti"
                    'la gestione dei vecchi unificati con catalogo è elaborata in ModCalc.testConnessione
                    'qui gestisco solo i nuovi unificati
                    'qui mi occorre sapere se l'archivio è stato aggiornato
                    Dim trovato As Boolean
                    ' trovato becomes True only when the file's company exists among the current
                    ' catalogues but with a different version number, whether that number is older
                    ' or newer.
                    Dim result As DialogResult
                    Dim aggiornabilità As Gestione_file.messaggiCataloghi
                    Dim indice As Short
                    ' The lookup uses the company name stored in the loaded archive; -1 means no
                    ' current catalogue has that name.
                    indice = Dichiarazioni.viti.TornaIndexCatalogoCorrenteDaNome(.viti.ArchivioCatalogi.azienda)
                    If Not indice = -1 Then
                        aggiornabilità = Gestione_file.messaggiCataloghi.aggiornabile
                    Else
                        aggiornabilità = Gestione_file.messaggiCataloghi.nonAggiornabile
                    End If
                    'trovato=false: non risultano differenze di archivio viti utilizzato nella connessione caricata is quello corrente 
                    If aggiornabilità = Gestione_file.messaggiCataloghi.aggiornabile Then
                        ' The version comparison is made only when the company was found, because
                        ' indice is a valid position into IndiceCataloghi.versione only in that
                        ' case.
                        If Not Dichiarazioni.viti.IndiceCataloghi.versione(indice) = .viti.ArchivioCatalogi.versione Then
                            'si considera aggiornabile anche se la versione è più vecchia, occorrre comunque aggiornare
                            trovato = True
                        End If
                    End If
                    'imposto l'archivio viti caricato, senza controllare se è lo stesso o meno
                    Dichiarazioni.viti = .viti
                    'verifico che si sia selezionato acciaio imposto solo con la versione precedente
                    Select Case .Acciaio_viti.indice
                        ' Row 9 is the imposed-steel entry. The stored fuk goes into
                        ' ModCalc.fukImposto. The combo is moved to 0 and then to 9 because
                        ' WinForms raises SelectedIndexChanged only when the index actually
                        ' changes, so the handler runs even if 9 was already selected.
                        Case 9
                            'imposizione da file 1.0, devo leggere il valore e azzerare cmb+procedo lo stesso
                            ModCalc.fukImposto = .Acciaio_viti.fuk
                            scheda.cmb_sviti.SelectedIndex = 0
                            scheda.cmb_sviti.SelectedIndex = 9
                        Case Else
                            scheda.cmb_sviti.SelectedIndex = (.Acciaio_viti.indice)
                    End Select
                    'caricamento dati generali
                    scheda.txt_dVite.Text = (.viti.viteCorrente.vite.Dgambo)
                    ' From here the screw geometry and flags come from the loaded structure. The
                    ' head and thread texts are copied as stored, without any check against the
                    ' catalogue.
                    scheda.txt_dnoccioloVite.Text = (.dNocciolo)
                    scheda.txt_dfilettoVite.Text = (.dFiletto)
                    scheda.txt_lVite.Text = (.lh)
                    scheda.txt_lfilettoVite.Text = (.lFiletto)
                    scheda.txt_dTestavite.Text = (.dh)
                    scheda.cbx_preforoVite.Checked = (.flagPreforo)
                    scheda.cbx_sfalsatoVite.Checked = (.flagSfalsatura)
                    scheda.cbx_estrazioneVite.Checked = .flagEstrazione
                    scheda.txt_EstrazioneVite.Text = .estrazione
                    ' a3 is held in radians and shown in degrees with two decimals: 0.7854 gives
                    ' 45.00.
                    scheda.txt_ang_3.Text = Format((.a3 * 180 / Math.PI), "0.00")
                    If Not IsNothing(.viti) Then
                        scheda.lbl_tipoVite.Text = .viti.viteCorrente.DenominazioneVitiLingua(GestioneOpzioni.opzioni.lingua) & " " & .viti.viteCorrente.vite.denominazione
                        ' The three indices are applied in the order company, type, screw. Each is
                        ' set only after its list has been refilled, because SelectedIndex must
                        ' fall within the list's current item count.
                        Dim Nazienda As Short = .viti.IndexSelezioneCatalogoCorrente
                        Dim Nselect As Short = .viti.IndexTipoViteCorrente
                        Dim Nvite As Short = .viti.IndexViteCorrente
                        scheda.cmb_AziendaViti.SelectedIndex = (Nazienda)
                        ' The allowed-screw list is copied into A1_Joint_connettori first, because
                        ' the type combo is filled from vitiAmmesseJoint.
                        A1_Joint_connettori.vitiAmmesseJoint = .vitiAmmesse
                        Gestione_form.caricaComboTipiViteCatalogo(scheda.cmb_TipoViti, scheda.lsb_catViti, A1_Joint_connettori.vitiAmmesseJoint, True, True)
                        scheda.cmb_TipoViti.SelectedIndex = (Nselect)
                        Gestione_form.caricaComboVitiCatalogo(.viti, Nselect, scheda.lsb_catViti, scheda.Pbx_imgVite, -1)
                        scheda.lsb_catViti.SelectedIndex = (Nvite)
                    End If
                    ' Without a version mismatch, only nonAggiornabile shows a notice.
                    ' aggiornabile with an equal version, and aggiornato, show nothing.
                    If Not trovato Then
                        'modificata gestione avvisi caricamento archivio 2 aprile 2016
                        'non è oasto il controllo sulle versioni
                        Select Case aggiornabilità

                            ' aggiornato is listed so that it shows no message.
                            Case Gestione_file.messaggiCataloghi.aggiornato
                            Case Gestione_file.messaggiCataloghi.nonAggiornabile
                                result = MessageBox.Show("L'archivio viti caricato è diverso da quello corrente!" & vbCrLf & "Non è però disponibile in archivio un catalogo con cui aggiornatlo?", "Archivio viti", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                    Else
                        ' On a version mismatch the user chooses. Yes keeps the archive just taken
                        ' from the file, which is already in Dichiarazioni.viti. No rebuilds the
                        ' catalogues and reselects the file's screw among them.
                        result = MessageBox.Show("L'archivio viti caricato è diverso da quello corrente!" & vbCrLf & "mantengo l'originale (si) o carico il corrente (no)?", "Archivio viti", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                        If result = Windows.Forms.DialogResult.Yes Then
                           
                        Else
                            ' viti is rebuilt from the catalogues under Dir_supporto, the
                            ' dependent combos are emptied, and the company combo is refilled
                            ' before the three reselection calls, which depend on those lists.
                            Try
                                'do il comando disponivibl
                                viti = New Gestione_Archivi.CataloghiViti(Dir_supporto)
                                scheda.cmb_TipoViti.Items.Clear()
                                scheda.cmb_TipoViti.ResetText()
                                scheda.lsb_catViti.Items.Clear()
                                Gestione_form.caricaComboCataloghiViti_Aziende(viti, scheda.cmb_AziendaViti)
                                Dim flag As Boolean
                                'simulo la selezione grafica per caricare i vari archivi-cataloghi-viti a seconda del file aperto (e dell'archivio NON disponibile)
                                'settaindice corrente dovrebbe già aver fatto i controlli, qui lo faccio una seconda volta per segnalare l'errore, ma vado avanti lo stesso
                                flag = viti.SettaIndexCatalogoCorrenteDaNome(scheda.cmb_AziendaViti, .viti.ArchivioCatalogi.azienda)
                                flag = viti.SettaIndexTipoVitiCorrenteDaNome(scheda.cmb_TipoViti, .viti.viteCorrente.SiglaTipo)
                                ' The screw is matched by the thread diameter and length of the
                                ' file's screw, not by a stored index. The company and type before
                                ' it are matched by name and type code.
                                flag = viti.SettaIndexViteCorrenteDaCaratteristiche(scheda.lsb_catViti, .viti.viteCorrente.vite.Dfiletto, .viti.viteCorrente.vite.Lvite)
                            Catch
                                ' Any exception while rebuilding or reselecting ends here with one
                                ' generic message, and loading continues with the common fields.
                                MessageBox.Show("Errore di caricamento archivio viti")
                            End Try
                        End If
                    End If

                Case ModCalc.tipoFerramenta.PernoAcciaio
                    .STRelemento = "perni"
                    scheda.cmb_Sperni.SelectedIndex = .Acciaio_perni.indice
                    scheda.txt_dPerno.Text = .d
                    scheda.txt_lPerno.Text = .lh
                Case ModCalc.tipoFerramenta.Bullone
                    .STRelemento = "bulloni"
                    scheda.cmb_Sbulloni.SelectedIndex = .Acciaio_bulloni.indice
                    scheda.txt_dBull.Text = .d
                    scheda.txt_lBull.Text = .lh
                    scheda.txt_dRondBull.Text = .drond
                    scheda.txt_SPiaBull.Text = .spPia
                Case ModCalc.tipoFerramenta.Cambretta
                    .STRelemento = "graffe"
                    scheda.cmb_Sgraffe.SelectedIndex = .Acciaio_graffe.indice
                    scheda.cbx_angInfGraf.Checked = .flagAngGraf
                    scheda.txt_dGraff.Text = .d
                    scheda.txt_lGraff.Text = .lh
            End Select
            ' Common geometry for every connector: the two thicknesses, the angles in degrees, the
            ' numbers and spacings of rows and columns, and the shear formatted to two decimals.
            scheda.txt_t1.Text = .tIN1
            scheda.txt_t2.Text = .tIN2
            scheda.txt_ang_1.Text = .a1DEG
            scheda.txt_ang_2.Text = .a2DEG
            scheda.txt_NF.Text = .nf
            scheda.txt_DF.Text = .df
            scheda.txt_NC.Text = .nc
            scheda.txt_DC.Text = .dc
            scheda.txt_Taglio.Text = Format(.Taglio, "0.00")
            'attuazione automatica controlli
            Select Case .ferramenta
                ' Runs each connector's checks on the values now in the text boxes; TxtToSng
                ' parses the diameter text. BulloneCalibrato shares the bolt check.
                Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                    controlli.controllaChiodo(TxtToSng(scheda.txt_dChiodo.Text), scheda)
                Case ModCalc.tipoFerramenta.vite
                    controlli.controllavite(scheda)
                Case ModCalc.tipoFerramenta.Bullone, ModCalc.tipoFerramenta.BulloneCalibrato
                    controlli.controllaBullone(TxtToSng(scheda.txt_dBull.Text), scheda)
                Case ModCalc.tipoFerramenta.PernoAcciaio
                    controlli.controllaperno(TxtToSng(scheda.txt_dPerno.Text), scheda)
                Case ModCalc.tipoFerramenta.Cambretta
                    controlli.controllaGraffa(TxtToSng(scheda.txt_dGraff.Text), scheda)
            End Select
            editaGenerali(scheda, ConnessioneGenerale)
        End With
        Dichiarazioni.saltaRoutine = False
    End Sub
    ''' <summary>
    ''' Copies the header fields shared by all joint types into the form. strutturaDati is an Object
    ''' accessed late-bound. Any structure that exposes generali (data, progetto, committente,
    ''' indirizzo, operatore, elemento, note, norma) and controllato works. A member it lacks fails
    ''' at run time, not at compile time. generali.norma is used directly as the combo index.
    ''' </summary>
    Public Sub editaGenerali(ByVal scheda As FormJoint, ByVal strutturaDati As Object)
        With strutturaDati
            ' A DateTimePicker throws when its value is outside MinDate..MaxDate, as a Date never
            ' assigned is. The error is swallowed, so the picker keeps its previous value and the
            ' other fields still load.
            Try
                scheda.DTP_data.Value = .generali.data
            Catch
            End Try
            scheda.txt_NomeProgetto.Text = .generali.progetto
            scheda.txt_committente.Text = .generali.committente
            scheda.txt_indirizzoProgetto.Text = .generali.indirizzo
            scheda.txt_operatore.Text = .generali.operatore
            scheda.txt_elementoProgetto.Text = .generali.elemento
            scheda.txt_note.Text = .generali.note
            scheda.cmb_norma_.SelectedIndex = .generali.norma
            scheda.ckb_Connessioni_controllato.Checked = .controllato
        End With
    End Sub
#End Region
  

    ''' <summary>
    ''' Fills the inner-shoe tab from ScarpaInternaGlobale in this order: steels, woods and classes,
    ''' dowel data, then either the nail data or the anchoring comment, then section geometry and
    ''' loads.
    ''' </summary>
    Public Sub A1_caricaBMFdaFile(ByVal scheda As FormJoint)
        With ScarpaInternaGlobale
            scheda.TabAttiva = (1)
            scheda.cmb_BMFSperni.SelectedIndex = .AcciaioPerni.indice
            scheda.cmb_BMFSchiodo.SelectedIndex = .AcciaioChiodi.indice
            scheda.ckb_Connessioni_controllato.Checked = .controllato
            scheda.cmb_BMFlegnoPrinc.SelectedIndex = .LegnoPrinc.indice_Classe
            scheda.cmb_BMFlegnoSec.SelectedIndex = .LegnoSec.indice_Classe
            settaClassi(scheda.cmb_classeServ1, scheda.cmb_clsCarico1, .generali.classeServizio, .generali.classeCarico)
            scheda.txt_BMFdperni.Text = .dP
            scheda.txt_BMFlperni.Text = .lP
            scheda.txt_BMFd1f.Text = .d1fP
            scheda.txt_BMFncPerni.Text = .ncP
            scheda.txt_BMFdcPerni.Text = .dcP
            scheda.txt_BMFnfPerni.Text = .nfP
            scheda.txt_BMFdfPerni.Text = .dfP
            scheda.chk_BMFescludiFondello.Checked = .ConnessioniFondelloNONConChiodi
            ' When ConnessioniFondelloNONConChiodi is set, the nail text boxes keep whatever they
            ' held. Only the text describing the other anchoring is loaded.
            If Not .ConnessioniFondelloNONConChiodi Then
                scheda.txt_BMFlChiodi.Text = .lC
                scheda.txt_BMFdChiodi.Text = .dC
                scheda.txt_BMFncChiodi.Text = .ncC
                scheda.txt_BMFdcChiodi.Text = .dcC
                scheda.txt_BMFnfChiodi.Text = .nfC
                scheda.txt_BMFdfChiodi.Text = .dfC
                scheda.txt_BMFdccChiodi.Text = .dccC
                scheda.ckb_BMFprefChiodi.Checked = .flagPreforoC
                scheda.ckb_BMFsfalsChiodi.Checked = .flagSfalsaturaC
                scheda.chk_NaltroRitegno.Checked = .NconAltroRitegno
            Else
                scheda.Txt_BMFcommentoAncoraggioFondello.Text = .commentoAncoraggioFondello

            End If

            scheda.txt_BMFb.Text = .b
            ' ang is multiplied by rad_DEG for display with two decimals.
            scheda.txt_BMFang.Text = Format((.ang * rad_DEG), "0.00")
            scheda.txt_BMFbs.Text = .bs
            scheda.txt_BMFhs.Text = .hs
            scheda.txt_BMFsf.Text = .sf
            scheda.txt_BMFsa.Text = .sa
            ' Forces are shown divided by 1000: a Taglio of 12500 shows as 12.5.
            scheda.txt_BMFtaglio.Text = .Taglio * 0.001F
            scheda.txt_BMFSN.Text = .sforzoNormale * 0.001F

            editaGenerali(scheda, ScarpaInternaGlobale)
        End With
    End Sub
    ''' <summary>
    ''' Fills the moment-joint tab from GIUNTOglobale, including the connector-geometry summary and
    ''' either the external-action table or the single set of loads.
    ''' </summary>
    Public Sub A2_apriGiuntoDaFile(ByVal scheda As FormJoint)
        With GIUNTOglobale
            ' tipoGiunto is stored 1-based, so tipoGiunto 2 selects list row 1.
            scheda.lst_collegatiGiunto.SelectedIndex = .tipoGiunto - 1
            ' Only dowels and bolts have a radio button. Any other connector type leaves both
            ' radios as they were.
            Select Case .tipoConnettore
                Case tipoFerramenta.PernoAcciaio
                    scheda.rb_gperno.Checked = True
                Case tipoFerramenta.Bullone
                    scheda.rb_Gbulloni.Checked = True
            End Select
            scheda.ckb_Connessioni_controllato.Checked = .controllato
            scheda.cmb_G1Slegno.SelectedIndex = .legno_1.indice_Classe
            scheda.cmb_G2Slegno.SelectedIndex = .legno_2.indice_Classe
            scheda.cmb_G5connettori.SelectedIndex = .GFconnessioni.indice
            scheda.cmb_G3anima.SelectedIndex = .GFanima.indice
            scheda.txt_G5d.Text = .GdC
            scheda.txt_G5l.Text = .Glc
            scheda.txt_G6dr.Text = .Gdr
            scheda.txt_Gnc.Text = .GncC
            scheda.txt_Gdc.Text = .GdcC
            scheda.txt_Gnf.Text = .GnfC
            scheda.txt_Gdf.Text = .GdfC
            scheda.txt_Gdt.Text = .GdtC
            scheda.txt_Gdb.Text = .GdbC
            settaClassi(scheda.cmb_classeServ2, scheda.cmb_clsCarico2, .generali.classeServizio, .generali.classeCarico)
            scheda.txt_G1b.Text = .Gb
            scheda.txt_G1h.Text = .Gh
            scheda.txt_G2b.Text = .Gb1
            scheda.txt_G2h.Text = .Gh1
            scheda.txt_GKcritC.Text = .GKcritC
            scheda.txt_GKcritM.Text = .GKcritM
            scheda.txt_GKcritC1.Text = .GKcritC1
            scheda.txt_GKcritM1.Text = .GKcritM1

            scheda.txt_G3sa.Text = .Gsa
            scheda.txt_G3ha.Text = .Gha
            scheda.txt_G4ss.Text = .Gss
            scheda.txt_G4sf.Text = .Gsf
            ' When a geometry was built in the graphic editor, a text summary and the stored image
            ' go to the info panel and its tab is shown; otherwise the first tab is shown. For a
            ' regular grid the summary also lists the row and column spacings. Other arrangements
            ' list only counts and edge distances.
            If GIUNTOglobale.geometriaCaricata Then
                Dim test As String
                Select Case GIUNTOglobale.geometriaConnessioni.tipoInsieme
                    Case tipoInsiemeConnettori.grigliaRegolare
                        test = "Numero totale " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.numero).ToString & vbCrLf
                        test = test & "Numero file " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.nFile).ToString & vbCrLf
                        test = test & "Interasse file " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.iFile).ToString & vbCrLf
                        test = test & "Numero colonne " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.nColonne).ToString & vbCrLf
                        test = test & "Interasse colonne " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.iColonne).ToString & vbCrLf
                        test = test & "Distanza da testa = " & (GIUNTOglobale.geometriaConnessioni.dTesta).ToString & vbCrLf
                        test = test & "Distanza da bordo inferiore = " & (GIUNTOglobale.geometriaConnessioni.dBordoInf).ToString & vbCrLf
                        test = test & "Distanza da bordo superiore = " & (GIUNTOglobale.geometriaConnessioni.dBordoSup).ToString & vbCrLf
                    Case Else
                        test = "Numero totale " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.numero).ToString & vbCrLf
                        test = test & "Numero file " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.nFile).ToString & vbCrLf
                        test = test & "Numero colonne " & .geometriaConnessioni.strElementi & " = " & (GIUNTOglobale.geometriaConnessioni.nColonne).ToString & vbCrLf
                        test = test & "Distanza da testa = " & (GIUNTOglobale.geometriaConnessioni.dTesta).ToString & vbCrLf
                        test = test & "Distanza da bordo inferiore = " & (GIUNTOglobale.geometriaConnessioni.dBordoInf).ToString & vbCrLf
                        test = test & "Distanza da bordo superiore = " & (GIUNTOglobale.geometriaConnessioni.dBordoSup).ToString & vbCrLf
                End Select
                scheda.lbl_infoCollegamenti.Text = test
                scheda.pbx_Gico.Image = GIUNTOglobale.imgConn
                scheda.Tab_connessioniG.SelectedIndex = 1
            Else
                scheda.Tab_connessioniG.SelectedIndex = 0

            End If
          
            ' With external actions, Button10 shows txtDaTastiera and image 1, the second tab
            ' opens and compila_sollecitazioni fills it. Otherwise the single set of loads is
            ' shown in the text boxes.
            If .usaSollecitazioniEsterne Then
                scheda.Button10.Text = txtDaTastiera
                scheda.Button10.Image = scheda.ImgInDati.Images(1)
                scheda.TabSoll.SelectedIndex = 1
                scheda.compila_sollecitazioni()
            Else
                scheda.Button10.Text = txtDaStructure
                scheda.Button10.Image = scheda.ImgInDati.Images(0)
                scheda.TabSoll.SelectedIndex = 0
                ' Shear and axial force are divided by 1000. The moment is divided by 10^6: a
                ' GMomento of 4500000 shows as 4.50.
                scheda.txt_GTAGLIO.Text = Format((.GTaglio * 0.001F), "0.00")
                scheda.txt_GSforzoNormale.Text = Format((.GsforzoNormale * 0.001F), "0.00")
                scheda.txt_GMomento.Text = Format((.GMomento * 0.001F * 0.001F), "0.00")

            End If
            editaGenerali(scheda, GIUNTOglobale)
        End With
    End Sub


    ''' <summary>
    ''' Fills the column-foot tab from ArchivioPiedePilastro: connector kind, steels, loads, section
    ''' and tube sizes, bolt and dowel data, and the connector layout.
    ''' </summary>
    Public Sub A5_apriPiedePilastroDaFile(ByVal scheda As FormJoint)
        With ArchivioPiedePilastro
            ' tipoGiunto is used directly as the list index here, while A2_apriGiuntoDaFile
            ' subtracts 1.
            scheda.lst_piePil.SelectedIndex = (.tipoGiunto)
            Select Case .tipoConnettoriPilastro
                Case A6_Joint_PiedePilastro.tipoConnettoriPiede.Bulloni
                    scheda.rdb_P1_tipoConn0.Checked = True
                Case A6_Joint_PiedePilastro.tipoConnettoriPiede.BulloniEperni
                    scheda.rdb_P1_tipoConn1.Checked = True
            End Select
            scheda.ckb_Connessioni_controllato.Checked = .controllato
            scheda.cmb_P1_legno.SelectedIndex = (.legno_1.indice_Classe)
            scheda.cmb_P1_acciaioBulloni.SelectedIndex = (.FEbulloni.indice)
            scheda.cmb_P1_acciaioPerni.SelectedIndex = (.FEperni.indice)
            scheda.cmb_P1_acciaioScarpa.SelectedIndex = (.FEstaffa.indice)
            ' Forces are divided by 1000 and moments by 10^6, shown without fixed formatting: a
            ' MomentoX of 2000000 shows as 2.
            scheda.txt_P1_N.Text = (.sforzoNormale * 0.001F)
            scheda.txt_P1_Ty.Text = (.TaglioY * 0.001F)
            scheda.txt_P1_Tx.Text = (.TaglioX * 0.001F)
            scheda.txt_P1_Mx.Text = (.MomentoX * 0.000001F)
            scheda.txt_P1_My.Text = (.MomentoY * 0.000001F)
            ' The stored fraction is shown as a percentage: 0.25 shows as 25.
            scheda.txt_P1_MxyPartecipazione.Text = (.aliquotaPartecipazioneMyMx * 100)
            scheda.txt_P1_Kcc.Text = .GKcritC
            scheda.txt_P1_Kcm.Text = .GKcritM
            scheda.txt_P1_bp.Text = .btrave
            scheda.txt_P1_hp.Text = .htrave
            scheda.txt_P1_bt.Text = .btubo
            scheda.txt_P1_ht.Text = .htubo
            scheda.txt_P1_ss.Text = .ss
            scheda.txt_P1_sf.Text = .sf
            scheda.txt_P1_db.Text = .Dbulloni
            scheda.txt_P1_profIncasso.Text = .incassoBulloni
            scheda.txt_P1_Drond.Text = .Drondella

            scheda.txt_P1_dp.Text = .Dperni
            scheda.txt_P1_lp.Text = .Lperni
            scheda.txt_P1_ncolonne.Text = .ncol
            scheda.txt_P1_icolonne.Text = .dcol
            scheda.txt_P1_nfile.Text = .nfil
            scheda.txt_P1_ifile.Text = .dfil
            scheda.txt_P1_distTesta.Text = .dtesta
            scheda.txt_P1_distBordo.Text = .dbordo
            scheda.txt_P1_nBulloni.Text = .nBulloni
            settaClassi(scheda.cmb_classeServ5, scheda.cmb_clsCarico5, .generali.classeServizio, .generali.classeCarico)
            editaGenerali(scheda, ArchivioPiedePilastro)
        End With
    End Sub
    ''' <summary>
    ''' Fills the wall tab from VNCParete: wall type and size, horizontal and vertical loads with
    ''' their factors, sheathing panels and their fasteners, frame members, wood, distribution type,
    ''' ductility, anchor company and the restraints for that distribution.
    ''' </summary>
    Public Sub A9_apriPareteDaFile(ByVal scheda As FormJoint)

        With VNCParete
            ' Only Crosslam and PlatformFrame have radio buttons.
            Select Case .pareteTipo
                Case Gestione_pareti.tipiParete.Crosslam
                    scheda.rdb_pareteCL.Checked = True
                Case Gestione_pareti.tipiParete.PlatformFrame
                    scheda.rdb_paretePF.Checked = True
            End Select
            scheda.txt_pareteL.Text = Format(.Lparete, "0")
            scheda.txt_pareteH.Text = Format(.Hparete, "0")
            scheda.txt_PareteFo1.Text = .ForizzontaleSisma
            scheda.txt_PareteFo2.Text = .ForizzontaleVento
            scheda.txt_PareteFv1_SLV.Text = .QverticalePerm_SLV
            scheda.txt_PareteFv2_SLV.Text = .QverticaleAcc1_SLV
            ' An accidental vertical load shows its combination factor and load category only when
            ' it is positive. At zero or below, the factor box is blanked, the category combo goes
            ' to -1 and its text is reset so no category shows. The SLV loads use the Psi2
            ' factors, and the wind loads use Psi0.
            If .QverticaleAcc1_SLV > 0 Then
                scheda.txt_ParetePsiFv2_SLV.Text = (.Psi2Acc1_SLV)
                scheda.cmb_pareteCAR2_SLV.SelectedIndex = (.tipoCar1_SLV)
            Else
                scheda.txt_ParetePsiFv2_SLV.Text = ""
                scheda.cmb_pareteCAR2_SLV.SelectedIndex = -1
                scheda.cmb_pareteCAR2_SLV.ResetText()
            End If
            scheda.txt_PareteFv3_SLV.Text = .QverticaleAcc2_SLV
            If .QverticaleAcc2_SLV > 0 Then
                scheda.txt_ParetePsiFv3_SLV.Text = .Psi2Acc2_SLV
                scheda.cmb_pareteCAR3_SLV.SelectedIndex = .tipoCar2_SLV
            Else
                scheda.txt_ParetePsiFv3_SLV.Text = ""
                scheda.cmb_pareteCAR3_SLV.SelectedIndex = -1
                scheda.cmb_pareteCAR3_SLV.ResetText()
            End If
            scheda.txt_PareteFv1_V.Text = .QverticalePerm_V
            scheda.txt_PareteFv2_V.Text = .QverticaleAcc1_V
            If .QverticaleAcc1_V > 0 Then
                scheda.txt_ParetePsiFv2_V.Text = (.Psi0Acc1_V)
                scheda.cmb_pareteCAR2_V.SelectedIndex = (.tipoCar1_V)
            Else
                scheda.txt_ParetePsiFv2_V.Text = ""
                scheda.cmb_pareteCAR2_V.SelectedIndex = -1
                scheda.cmb_pareteCAR2_V.ResetText()
            End If
            scheda.txt_PareteFv3_V.Text = .QverticaleAcc2_V
            If .QverticaleAcc2_V > 0 Then
                scheda.txt_ParetePsiFv3_V.Text = .Psi0Acc2_V
                scheda.cmb_pareteCAR3_V.SelectedIndex = .tipoCar2_V
            Else
                scheda.txt_ParetePsiFv3_V.Text = ""
                scheda.cmb_pareteCAR3_V.SelectedIndex = -1
                scheda.cmb_pareteCAR3_V.ResetText()
            End If
            ' Both combination shares are shown with no decimals.
            scheda.txt_parete_aliqSLV.Text = Format(.aliquotaCombSLV, "0")
            scheda.txt_parete_aliqSLU.Text = Format(.aliquotaCombSLU, "0")
            scheda.cmb_ParetePannello.SelectedIndex = .pannelli.pannello.indice_classe
            scheda.txt_ParetePannelloRK.Text = .pannelli.pannello.rk
            ' noPannelli 1 or 2 selects single or double sheathing; any other count leaves both
            ' radios unchanged.
            Select Case .pannelli.noPannelli

                Case 1
                    scheda.rdb_pareteSingolo.Checked = True
                Case 2
                    scheda.rdb_pareteDoppio.Checked = True
            End Select
            scheda.txt_pareteBasePannello.Text = .pannelli.Base
            scheda.txt_pareteHPannello.Text = .pannelli.Altezza
            scheda.txt_ParetePannelloSP.Text = .pannelli.spessore
            ' The three fastener kinds map to three radios; another value leaves them as they
            ' were.
            Select Case .pannelli.tipoConnessionePannello

                Case Dichiarazioni.tipiConnessionePannello.chiodi
                    scheda.rdb_PareteChiodi.Checked = True
                Case Dichiarazioni.tipiConnessionePannello.graffe
                    scheda.rdb_PareteGraffa.Checked = True
                Case Dichiarazioni.tipiConnessionePannello.graffe30
                    scheda.rdb_PareteGraffa30.Checked = True
            End Select
            scheda.txt_pareteDconPann.Text = .pannelli.d_connessioni
            scheda.txt_PareteIconnettori.Text = .pannelli.i_connessioni
            scheda.txt_pareteLconPann.Text = .pannelli.L_connessioni
            scheda.cmb_ParetiAcciaioConn.SelectedIndex = .pannelli.indiceAcciaioconnettore
            scheda.txt_pareteImontanti.Text = .iMontantiTelaio
            scheda.txt_pareteHmontanteTelaio.Text = .spParete
            scheda.txt_pareteBmontanteTelaio.Text = .bMontanteTelaio
            scheda.txt_pareteHdormienteTelaio.Text = .hDormianteTelaio
            scheda.txt_pareteHcordoloTelaio.Text = .hCordoloTelaio
            scheda.cmb_PareteLegno.SelectedIndex = .Legno.indice_Classe
            ' Selects the radio for the restraint distribution; any other value reaches Stop.
            Select Case .tipoDistribuzione
                Case tipiDistribuzione.HDang_TAGang
                    scheda.rdb_T1.Checked = True
                Case tipiDistribuzione.HDTAG_ang
                    scheda.rdb_T2.Checked = True
                Case tipiDistribuzione.HDang_TAGradice
                    scheda.rdb_T3.Checked = True
                Case Else
                    Stop
            End Select
            Dim azienda As Gestione_Archivi.CataloghiAngolariSchede
            ' Only bassa ductility maps to a combo entry, index 0. Other values leave the combo
            ' unchanged.
            Select Case .duttilita
                Case tipiDuttilita.bassa
                    scheda.cmb_Parete_duttilita.SelectedIndex = (0)
            End Select
            scheda.lbl_Parete_sovraresistenza.Text = (.sovraresistenza)

            ' The company combo is filled from the catalogue object of the first anchor entry. The
            ' stored company index is selected next, then azioniSettaggio_1 runs with that
            ' selection in place.
            azienda = .ancoraggiPareti(0)
            azienda.caricaComboCataloghiAziende(scheda.cmb_pareti_aziende)
            scheda.cmb_pareti_aziende.SelectedIndex = .indiceAzienda
            azioniSettaggio_1(scheda)

            ' The concrete classes are loaded into the combo before the stored class is selected,
            ' since the index must exist in the list.
            VNCParete.materialeFondazione.carica_lista_classi(scheda.cmb_Parete_RIT1ancoranteL2CA, 0, cls_Materiali.parametriCalcestruzzo_EC2.tipoStringa.descrizione)
            scheda.cmb_Parete_RIT1ancoranteL2CA.SelectedIndex = .materialeFondazione.indice_classe
            ' The restraints are loaded by the routine for the stored distribution. An exception
            ' in either routine shows one message and loading continues. HDang_TAGradice and any
            ' unknown value reach Stop.
            Select Case .tipoDistribuzione
                Case tipiDistribuzione.HDang_TAGang
                    Try
                        caricaRitegniDistribuzione1(scheda)

                    Catch
                        MessageBox.Show("Errore di caricamento ancoraggi parete")
                    End Try

                Case tipiDistribuzione.HDTAG_ang
                    Try
                        caricaRitegniDistribuzione2(scheda)
                    Catch
                        MessageBox.Show("Errore di caricamento ancoraggi parete")

                    End Try


                Case tipiDistribuzione.HDang_TAGradice
                    Stop
                Case Else
                    Stop
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Fills the knee-joint tab from ArchivioGiuntoGINOCCHIO: joint and plate type, loads, section,
    ''' wood, axis angle, dowel data, the spacings along the two directions, and the plates.
    ''' </summary>
    Public Sub A6_apriGiuntoGinocchioDaFile(ByVal scheda As FormJoint)
        With ArchivioGiuntoGINOCCHIO
            ' The two joint-type checks are set explicitly in both directions, so neither stays
            ' checked from an earlier load.
            Select Case .tipoGiunto
                Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoRetto
                    scheda.TL_GG1.Checked = True
                    scheda.TL_GG2.Checked = False
                Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio
                    scheda.TL_GG1.Checked = False
                    scheda.TL_GG2.Checked = True

            End Select
            ' Four plate types share two radios. DrittaSciolta and ginocchioDistribuzioneH select
            ' the first; DritaUnica and ginocchioDistribuzioneO select the second.
            Select Case .TipoPiastra
                Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DrittaSciolta, A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                    scheda.rdb_WSpiastraTP1.Checked = True
                Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DritaUnica, A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                    scheda.rdb_WSpiastraTP2.Checked = True
            End Select
            ' GestioneGINOCCHIO is called with the stored type before the fields are filled. N and
            ' T are then shown divided by 1000 and M by 10^6, with two decimals.
            A7_Joint_GiuntoAginocchio.GestioneGINOCCHIO(.tipoGiunto, scheda)
            scheda.txt_WS_N.Text = Format((.sforzoNormale * 0.001F), "0.00")
            scheda.txt_WS_T.Text = Format((.Taglio * 0.001F), "0.00")
            scheda.txt_WS_M.Text = Format((.Momento * 0.000001F), "0.00")
            scheda.chk_WS_Ncontatto.Checked = .NperContrasto

            scheda.txt_WS_base.Text = .b1
            scheda.txt_WS_altezza.Text = .h1
            scheda.ckb_Connessioni_controllato.Checked = .controllato
            scheda.cmb_WS_legno.SelectedIndex = .legno_principale.indice_Classe
            ' A straight joint shows an axis angle of 0, and a knee joint shows ang1 with two
            ' decimals.
            Select Case .tipoGiunto
                Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoRetto
                    scheda.txt_WS_alfaN.Text = (0)
                Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio
                    scheda.txt_WS_alfaN.Text = Format(.ang1, "0.00")
            End Select

            scheda.txt_WS_dPerno.Text = .dC
            scheda.txt_WS_Lperni.Text = .lc
            scheda.cmb_WS_acciaioConnettori.SelectedIndex = .FEconnessioni.indice
            scheda.txt_WS_na1m.Text = .na1m
            scheda.txt_WS_a1m.Text = .a1m
            scheda.txt_WS_na2m.Text = .na2m
            scheda.txt_WS_a2m.Text = .a2m
            scheda.txt_WS_a3m.Text = .a3m
            scheda.txt_WS_a4m.Text = .a4m
            scheda.txt_WS_na1t.Text = .na1t
            scheda.txt_WS_a1t.Text = .a1t
            scheda.txt_WS_na2t.Text = .na2t
            scheda.txt_WS_a2t.Text = .a2t
            scheda.txt_WS_a3t.Text = .a3t
            ' noLame is written to the combo's Text, not its SelectedIndex.
            scheda.cmb_WS_noLame.Text = .noLame
            scheda.txt_WS_spLame.Text = .spLame
            settaClassi(scheda.cmb_classeServ6, scheda.cmb_clsCarico6, .generali.classeServizio, .generali.classeCarico)
            editaGenerali(scheda, ArchivioGiuntoGINOCCHIO)
        End With
    End Sub

    ''' <summary>
    ''' Fills the wood-to-wood tab from ArchivioCodaRondine. Shear is divided by 1000, sizes are
    ''' shown without decimals, and angles are multiplied by rad_DEG and shown with two decimals.
    ''' </summary>
    Public Sub A8_apriGiuntoCodaRondine(ByVal scheda As FormJoint)
        With ArchivioCodaRondine
            scheda.txt_CR_Taglio.Text = Format((.Taglio * 0.001F), "0.00")
            scheda.txt_CR_bp.Text = Format((.Bprincipale), "0")
            scheda.txt_CR_hp.Text = Format((.Hprincipale), "0")
            scheda.ckb_Connessioni_controllato.Checked = .controllato
            scheda.cmb_CR_legnoPrinc.SelectedIndex = (.legno_principale.indice_Classe)
            scheda.txt_CR_bs.Text = Format((.Bsecondaria), "0")
            scheda.txt_CR_hs.Text = Format((.Hsecondaria), "0")
            scheda.cmb_CR_legnoSec.SelectedIndex = (.legno_secondaria.indice_Classe)
            scheda.txt_CR_bc1.Text = Format((.baseInferioreCoda), "0")
            scheda.txt_CR_beta.Text = Format((.angoloCoda * rad_DEG), "0.00")
            scheda.txt_CR_z.Text = Format((.spostamentoZ), "0")
            scheda.txt_CR_sp.Text = Format((.spessoreCoda), "0")
            ' Dovetail shows taper, slope and pressure distribution. Tenon shows only whether it
            ' is curved or straight.
            Select Case .tipoCalcolo
                Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.codaDiRondine
                    scheda.txt_CR_alfa.Text = Format((.conicitaCoda * rad_DEG), "0.00")
                    scheda.txt_CR_pend.Text = Format((.pendSec * rad_DEG), "0.00")
                    Select Case .distribuzionePressioni
                        Case A8_Joint_LegnoLegno.pressioniCoda.soloCurva
                            scheda.rdb_CR_soloCur.Checked = True
                        Case A8_Joint_LegnoLegno.pressioniCoda.tutto
                            scheda.rdb_CR_tutto.Checked = True
                    End Select
                Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.Tenone
                    Select Case .tipoTenone
                        Case A8_Joint_LegnoLegno.tipoGeometriaTenone.curvo
                            scheda.rdb_CR_tenCur.Checked = True
                        Case A8_Joint_LegnoLegno.tipoGeometriaTenone.retto
                            scheda.rdb_CR_tenRet.Checked = True
                    End Select
            End Select
            ' The one-side or two-side choice is loaded for both calculation types.
            Select Case .latiScollamento
                Case Dichiarazioni_Zenrotec.latiCoda.unLato
                    scheda.rdb_CR_1lato.Checked = True
                Case Dichiarazioni_Zenrotec.latiCoda.dueLati
                    scheda.rdb_CR_2lati.Checked = True
            End Select
            settaClassi(scheda.cmb_classeServ7, scheda.cmb_clsCarico7, .generali.classeServizio, .generali.classeCarico)
            ' The calculation-type radio is set only after every field has been filled.
            Select Case .tipoCalcolo
                Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.codaDiRondine
                    scheda.rdb_CRcoda.Checked = True
                Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.Tenone
                    scheda.rdb_CRtenone.Checked = True
            End Select
            editaGenerali(scheda, ArchivioCodaRondine)
        End With
    End Sub
    ''' <summary>
    ''' Fills the crown-joint tab from GIUNTOANGOLAREglobale: crown count, woods, connectors, the
    ''' two members with their angles and buckling factors, the loads on both members, radius,
    ''' spacing and connectors per crown.
    ''' </summary>
    Public Sub A4_apriGiuntoAngolareDaFile(ByVal scheda As FormJoint)
        With GIUNTOANGOLAREglobale
            ' GRnCor 1 or 2 checks one crown radio and clears the other before azioniGiuntoCorona
            ' runs with "apertura". Another count sets neither radio.
            Select Case .GRnCor
                Case 1
                    scheda.crn_1.Checked = True
                    scheda.crn_2.Checked = False
                Case 2
                    scheda.crn_1.Checked = False
                    scheda.crn_2.Checked = True
            End Select

            A5_Joint_giuntoAcorona.azioniGiuntoCorona(scheda, "apertura")
            scheda.ckb_Connessioni_controllato.Checked = .controllato
            scheda.cmb_GRlegnoMont.SelectedIndex = (.LegnoMont.indice_Classe)
            scheda.cmb_GRlegnoFald.SelectedIndex = (.LegnoFald.indice_Classe)
            scheda.cmb_GRconnettori.SelectedIndex = (.GFconnessioni.indice)
            scheda.txt_GRdC.Text = (.GdC)
            scheda.txt_GRlc.Text = (.Glc)
            scheda.TXT_GRb1.Text = (.Gb)
            scheda.TXT_GRh1.Text = (.Gh)
            scheda.TXT_GRa1.Text = (.Ga1)
            scheda.TXT_GRb2.Text = (.Gb1)
            scheda.TXT_GRh2.Text = (.Gh1)
            scheda.TXT_GRa2.Text = (.Ga2)
            scheda.TXT_GRkcritc1.Text = (.GKcritC1)
            scheda.TXT_GRkcritm1.Text = (.GKcritM1)
            scheda.TXT_GRkcritc2.Text = (.GKcritC2)
            scheda.TXT_GRkcritm2.Text = (.GKcritM2)

            ' Shears and axial forces are divided by 1000 and moments by 10^6, each shown with two
            ' decimals.
            scheda.TXT_GRTp.Text = Format((.GTaglioP * 0.001F), "0.00")
            scheda.TXT_GRNp.Text = Format((.GsforzoNormaleP * 0.001F), "0.00")
            scheda.txt_GRMp.Text = Format((.GMomentoP * 0.001F * 0.001F), "0.00")
            scheda.TXT_GRTt.Text = Format((.GTaglioT * 0.001F), "0.00")
            scheda.TXT_GRNt.Text = Format((.GsforzoNormaleT * 0.001F), "0.00")
            scheda.txt_GRMt.Text = Format((.GMomentoT * 0.001F * 0.001F), "0.00")

            ' After the loads, the same crown radio is checked again, this time without clearing
            ' the other.
            Select Case .GRnCor
                Case 1
                    scheda.crn_1.Checked = True
                Case 2
                    scheda.crn_2.Checked = True
            End Select


            ' GRRaggio is indexed by the crown count: GRnCor = 2 shows GRRaggio(2).
            scheda.txt_GRrmax.Text = (.GRRaggio(.GRnCor))
            scheda.txt_GRicor.Text = (.GRintcor)
            Dim Dannulla() As Short = {0, 0, 0, 0, 0}

            ' GRnconn is read at positions 1 to 4, one text box each.
            scheda.txt_GRnc1.Text = (.GRnconn(1))
            scheda.txt_GRnc2.Text = (.GRnconn(2))
            scheda.txt_GRnc3.Text = (.GRnconn(3))
            scheda.txt_GRnc4.Text = (.GRnconn(4))

            settaClassi(scheda.cmb_classeServ4, scheda.cmb_clsCarico4, .generali.classeServizio, .generali.classeCarico)
            editaGenerali(scheda, GIUNTOANGOLAREglobale)
        End With
    End Sub
    ''' <summary>
    ''' Fills the standard-angle controls from ferramentaStandardAngolare. FTaglio and
    ''' FsforzoNormale are shown without the division by 1000 that A7_apriAngolareAnalisiDaFile
    ''' applies. IndexScelto selects both the angle combo and the ritegno whose side 1 and side 2
    ''' connector indices select the two lists.
    ''' </summary>
    Public Sub apriFerramentaAngolareStandardDaFile(ByVal scheda As FormJoint)
        With ferramentaStandardAngolare
            scheda.txt_Angolari_T.Text = (.FTaglio)
            scheda.txt_Angolari_N.Text = (.FsforzoNormale)
            scheda.txt_Angolari_BP.Text = (.b)
            Select Case .AngolareA
                Case A42_Joint_AngolariStandard.direzioneLamelle.traverso
                    scheda.rdb_Angolari_DF1.Checked = True
                Case A42_Joint_AngolariStandard.direzioneLamelle.montante
                    scheda.rdb_Angolari_DF2.Checked = True

            End Select


            Select Case .noAngolari
                Case 1
                    scheda.rdb_Angolari_NA1.Checked = True
                Case 2
                    scheda.rdb_Angolari_NA2.Checked = True

            End Select
            scheda.cmb_Angolari_Legno.SelectedIndex = (.Legno_.indice_Classe)

            Dim ind0 As Short
            ind0 = .AngolareStandard.IndexScelto
            scheda.cmb_Angolari_Ang.SelectedIndex = (ind0)
            With .AngolareStandard.ritegno(ind0)
                scheda.lst_Angolari_Anc1.SelectedIndex = .Lato(1).indiceConnettori
                scheda.lst_Angolari_Anc2.SelectedIndex = .Lato(2).indiceConnettori


            End With
        End With
    End Sub
#Region "da vecchio a nuovo"
    ''' <summary>
    ''' Maps the older glulam class enum to a combo row: GL24h 0, GL24c 1, GL28h 2, GL28c 3, GL32h
    ''' 4, GL32c 5. Any other class shows a notice and returns the initial -1.
    ''' </summary>
    Function ConvertiVecchieClassi(ByVal cls As ModCalc.classeTipo) As Short
        ConvertiVecchieClassi = -1
        Select Case cls
            Case ModCalc.classeTipo.GL24c
                ConvertiVecchieClassi = 1
            Case ModCalc.classeTipo.GL24h
                ConvertiVecchieClassi = 0
            Case ModCalc.classeTipo.GL28c
                ConvertiVecchieClassi = 3
            Case ModCalc.classeTipo.GL28h
                ConvertiVecchieClassi = 2
            Case ModCalc.classeTipo.GL32c
                ConvertiVecchieClassi = 5
            Case ModCalc.classeTipo.GL32h
                ConvertiVecchieClassi = 4
            Case Else
                MessageBox.Show("Classe legno importata non prevista in vecchie versioni JOINT", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Select
    End Function
#End Region
#Region "versione 2.00"
    ''' <summary>
    ''' Packs the current calculation into an archivioJoint and writes it. commento is read from
    ''' module-level state, not passed in. An empty id is first filled with Format(Now, "s"), the
    ''' sortable date-time pattern, and it is kept unchanged on later saves. The header list is
    ''' written before the joint file.
    ''' </summary>
    Public Sub salvaJoint(ByVal nomeFile As String)
        Dim listajoint As archivioJoint
        listajoint = New archivioJoint
        listajoint.typeCalc = calcoloEseguitoJoint
        Select Case calcoloEseguitoJoint

            Case tipoCalcoloJoint.connettore
                If ConnessioneGenerale.id = "" Then ConnessioneGenerale.id = Format(DateTime.Now, "s")
                ConnessioneGenerale.generali.commento = commento
                listajoint.GeneticJoint = ConnessioneGenerale
            Case tipoCalcoloJoint.scarpaInterna
                If ScarpaInternaGlobale.id = "" Then ScarpaInternaGlobale.id = Format(DateTime.Now, "s")
                ScarpaInternaGlobale.generali.commento = commento
                listajoint.InnerShoeJoint = ScarpaInternaGlobale
            Case tipoCalcoloJoint.giuntoMomento
                If GIUNTOglobale.id = "" Then GIUNTOglobale.id = Format(DateTime.Now, "s")
                GIUNTOglobale.generali.commento = commento
                listajoint.JointJoint = GIUNTOglobale
            Case tipoCalcoloJoint.GiuntoCorona

                If GIUNTOANGOLAREglobale.id = "" Then GIUNTOANGOLAREglobale.id = Format(DateTime.Now, "s")
                GIUNTOANGOLAREglobale.generali.commento = commento
                listajoint.AngularBeamJoint = GIUNTOANGOLAREglobale
            Case tipoCalcoloJoint.angolareStandard
                If ferramentaStandardAngolare.id = "" Then ferramentaStandardAngolare.id = Format(DateTime.Now, "s")
                ferramentaStandardAngolare.generali.commento = commento
                ' The copy gets a Clone() of AngolareStandard, and annullaControlli is applied to
                ' that clone. The AngolareStandard object the form keeps working with therefore
                ' keeps its controls, and the clone without them is what gets serialized.
                Dim copiaAngolare As dati_ferramentaStandardAngolari = ferramentaStandardAngolare
                copiaAngolare.AngolareStandard = ferramentaStandardAngolare.AngolareStandard.Clone()
                copiaAngolare.AngolareStandard.annullaControlli()
                listajoint.StandardAngularJoint = copiaAngolare
            Case tipoCalcoloJoint.AncoraggioTuttofiletto
                If A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti.id = "" Then A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti.id = Format(DateTime.Now, "s")
                A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti.generali.commento = commento
                listajoint.Corrente_traveTUTTOFILETTO = A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti
            Case tipoCalcoloJoint.PiedePilastro
                If A6_Joint_PiedePilastro.ArchivioPiedePilastro.id = "" Then A6_Joint_PiedePilastro.ArchivioPiedePilastro.id = Format(DateTime.Now, "s")
                A6_Joint_PiedePilastro.ArchivioPiedePilastro.generali.commento = commento
                listajoint.PiedePilastro = A6_Joint_PiedePilastro.ArchivioPiedePilastro
            Case tipoCalcoloJoint.GiuntoGinocchio
                If A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO.id = "" Then A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO.id = Format(DateTime.Now, "s")
                A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO.generali.commento = commento
                listajoint.GiuntoGinocchio = A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO

            Case tipoCalcoloJoint.LegnoLegno
                If A8_Joint_LegnoLegno.ArchivioCodaRondine.id = "" Then A8_Joint_LegnoLegno.ArchivioCodaRondine.id = Format(DateTime.Now, "s")
                A8_Joint_LegnoLegno.ArchivioCodaRondine.generali.commento = commento
                listajoint.CodaRondine = A8_Joint_LegnoLegno.ArchivioCodaRondine

            Case tipoCalcoloJoint.Parete
                If VNCParete.id = "" Then VNCParete.id = Format(DateTime.Now, "s")
                VNCParete.generali.commento = commento
                listajoint.Parete = VNCParete

            ' risultati leaves before any file is written, so neither the header list nor the
            ' joint file changes.
            Case tipoCalcoloJoint.risultati
                Exit Sub
        End Select
        ' FileMode.Create replaces the header list file every time.
        Dim fs2 As System.IO.FileStream
        fs2 = New System.IO.FileStream(NomeFileListaIntestazioni, IO.FileMode.Create)
        Dim bF2 As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF2.Serialize(fs2, listaIntestazioni)
        bF2.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs2.Close()

        Dim fs As System.IO.FileStream
        fs = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
        Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bF.Serialize(fs, listajoint)
        bF.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()
    End Sub

    ''' <summary>
    ''' Returns True after restoring the global that matches the file's typeCalc. If opening,
    ''' deserializing or casting throws, it shows "file non compatibile" and returns False. Only
    ''' that one global and its IDjoint_ field change; all the others keep their previous values.
    ''' </summary>
    Public Function apriJoint(ByVal nomeFile As String) As Boolean
        ' fs starts as Nothing so that the Catch can tell whether the open succeeded before
        ' closing the stream.
        Dim fs As System.IO.FileStream = Nothing

        Try
            Dim listajoint As New archivioJoint
            fs = New System.IO.FileStream(nomeFile, IO.FileMode.Open)
            Dim fo As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            fo.Binder = New Utility.BinderArchivio(GetType(archivioJoint))
            Dim o As Object = fo.Deserialize(fs)
            ' A Nothing graph becomes a default archivioJoint, whose typeCalc holds the enum's
            ' default value and drives the Select below.
            listajoint = If(o Is Nothing, New archivioJoint(), CType(o, archivioJoint))
            ' The stream is closed here on success and in the Catch on failure.
            fs.Close()
            With listajoint

                calcoloEseguitoJoint = .typeCalc
                Select Case calcoloEseguitoJoint
                    Case tipoCalcoloJoint.connettore
                        ConnessioneGenerale = .GeneticJoint
                        IDjoint_ConnessioneGenerale = ConnessioneGenerale.id
                    Case tipoCalcoloJoint.scarpaInterna
                        ScarpaInternaGlobale = .InnerShoeJoint
                        IDjoint_ScarpaInternaGlobale = ScarpaInternaGlobale.id
                    Case tipoCalcoloJoint.giuntoMomento
                        GIUNTOglobale = .JointJoint
                        IDjoint_GIUNTOglobale = GIUNTOglobale.id
                    Case tipoCalcoloJoint.GiuntoCorona
                        GIUNTOANGOLAREglobale = .AngularBeamJoint
                        IDjoint_GIUNTOANGOLAREglobale = GIUNTOANGOLAREglobale.id
                    Case tipoCalcoloJoint.angolareStandard
                        ferramentaStandardAngolare = .StandardAngularJoint
                        IDjoint_ferramentaStandardAngolare = ferramentaStandardAngolare.id
                    Case tipoCalcoloJoint.AncoraggioTuttofiletto
                        A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti = .Corrente_traveTUTTOFILETTO
                        IDjoint_ArchivioTUTTOFILETTOcorrenti = A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti.id
                    Case tipoCalcoloJoint.PiedePilastro
                        A6_Joint_PiedePilastro.ArchivioPiedePilastro = .PiedePilastro
                        IDjoint_ArchivioPiedePilastro = A6_Joint_PiedePilastro.ArchivioPiedePilastro.id
                    Case tipoCalcoloJoint.GiuntoGinocchio
                        A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO = .GiuntoGinocchio
                        IDjoint_ArchivioGiuntoGINOCCHIO = A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO.id

                    Case tipoCalcoloJoint.LegnoLegno
                        A8_Joint_LegnoLegno.ArchivioCodaRondine = .CodaRondine
                        IDjoint_ArchivioCodaRondine = A8_Joint_LegnoLegno.ArchivioCodaRondine.id

                    Case tipoCalcoloJoint.Parete
                        VNCParete = .Parete
                        IDjoint_ArchivioParete = VNCParete.id

                    ' risultati returns True without copying any structure.
                    Case tipoCalcoloJoint.risultati
                        Return True
                End Select
            End With
        Catch
            MessageBox.Show("file non compatibile")
            If fs IsNot Nothing Then fs.Close()
            Return False
        End Try
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Dispatches to the loader for calcoloEseguitoJoint, which apriJoint must already have set.
    ''' Most branches raise Carica, fill the tab, record Datifile in fileCaricati, clear Carica,
    ''' then run the type's check-and-calculate routine with "-". Tab indices: connettore 0, scarpa
    ''' 1, giunto 2, ferramenta 3, corona 4, piede 5, ginocchio 6, legno-legno 7, parete 8.
    ''' </summary>
    Public Sub AA_apriJointDaFile(ByVal scheda As FormJoint, ByVal Datifile As datiNomiFile)
        Select Case calcoloEseguitoJoint

            Case tipoCalcoloJoint.connettore
                Carica = True
                A0_caricaDatiConnettoreDaFile(scheda)
                scheda.schede.SelectedIndex = 0
                fileCaricati.ConnessioneGenerica = Datifile
                Carica = False
                A1_Joint_connettori.AzioniControlloEcalcoloConnettoriJoint(scheda, "-")
            Case tipoCalcoloJoint.scarpaInterna
                Carica = True
                A1_caricaBMFdaFile(scheda)
                scheda.schede.SelectedIndex = 1
                fileCaricati.ScarpaInterna = Datifile
                Carica = False
                A2_Joint_ScarpaInterna.AzioniControlloEcalcoloScarpaInterna(scheda, "-")
            Case tipoCalcoloJoint.giuntoMomento
                Carica = True
                ' A zero neffOriz on the first connector shows a notice asking the user to redo
                ' the geometry in the graphic editor, and loading then continues.
                If GIUNTOglobale.geometriaConnessioni.connettore(1).neffOriz = 0 Then MessageBox.Show("Attenzione! giunto calcolato con versione precedente alla 2.01, è necessario rielaborare la geometria rientrando nell'ambiente grafico e confermandola", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                scheda.schede.SelectedIndex = 2
                A2_apriGiuntoDaFile(scheda)
                fileCaricati.GiuntoMomento = Datifile
                Carica = False
                A3_Joint_giunto.AzioniControlloEcalcoloGIUNTO(scheda, "-")
            Case tipoCalcoloJoint.GiuntoCorona
                Carica = True
                scheda.schede.SelectedIndex = 4
                A4_apriGiuntoAngolareDaFile(scheda)
                fileCaricati.GiuntoAngolare = Datifile
                Carica = False
                A5_Joint_giuntoAcorona.AzioniControlloEcalcoloGIUNTOCorona(scheda, "-")
            ' Carica is raised after the tab switch. A7_apriAngolareAnalisiDaFile clears it at its
            ' end, not this branch. The calculation call here passes an extra argument, 1.
            Case tipoCalcoloJoint.angolareStandard
                scheda.schede.SelectedIndex = 3
                scheda.Tab_Ferramenta.SelectedIndex = 1
                fileCaricati.ferramentaStandardAngolare = Datifile
                Carica = True
                A7_apriAngolareAnalisiDaFile(scheda)
                A42_Joint_AngolariStandard.AzioniControlloEcalcoloAngolari(scheda, "-", 1)
            ' Carica is not touched in this branch. The loader raises and clears saltaRoutine
            ' itself, and the calculation is called with "load".
            Case tipoCalcoloJoint.AncoraggioTuttofiletto
                scheda.schede.SelectedIndex = 3
                scheda.Tab_Ferramenta.SelectedIndex = 0
                A3_apriTUTTOFILETTOcorrenti_DaFile(scheda)
                fileCaricati.ferramentaStandardCorrentiTuttoFiletto = Datifile
                A41_Joint_vitiTuttoFiletto.AzioniControlloEcalcoloTUTTOFILETTOCorrente(scheda, "load")
            Case tipoCalcoloJoint.PiedePilastro
                Carica = True
                scheda.schede.SelectedIndex = 5
                A5_apriPiedePilastroDaFile(scheda)
                fileCaricati.PiedePilastro = Datifile
                Carica = False
                A6_Joint_PiedePilastro.AzioniControlloEcalcoloPiedePilastro(scheda, "-")
            Case tipoCalcoloJoint.GiuntoGinocchio
                Carica = True
                scheda.schede.SelectedIndex = 6
                A6_apriGiuntoGinocchioDaFile(scheda)
                fileCaricati.GiuntoGinocchio = Datifile
                Carica = False
                A7_Joint_GiuntoAginocchio.AzioniControlloEcalcoloGintoGINOCCHIO(scheda, "-")
            Case tipoCalcoloJoint.LegnoLegno
                Carica = True
                scheda.schede.SelectedIndex = 7
                A8_apriGiuntoCodaRondine(scheda)
                fileCaricati.CodaRondine = Datifile
                Carica = False
                A8_Joint_LegnoLegno.AzioniControlloEcalcoloCODARONDINE(scheda, "-")
            Case tipoCalcoloJoint.Parete
                Carica = True
                scheda.schede.SelectedIndex = 8
                A9_apriPareteDaFile(scheda)
                fileCaricati.Parete = Datifile
                Carica = False
                A9_Joint_Parete.AzioniControlloEcalcoloParete(scheda, "-")
            ' Any other calculation type reaches Stop.
            Case Else
                Stop
        End Select


    End Sub

    ''' <summary>
    ''' Restores the standard-angle analysis. The stored indices and descriptions are read into
    ''' locals first. ricaricaControlli then rebuilds the lists, labels and images, and the chosen
    ''' angle is reselected. The saved radios, list rows and connector descriptions are reapplied
    ''' from those locals, not read again from the structure. The method ends by clearing Carica.
    ''' </summary>
    Public Sub A7_apriAngolareAnalisiDaFile(ByVal scheda As FormJoint)
        With ferramentaStandardAngolare
            Dim noang As Short = .noAngolari
            Dim DFang As A42_Joint_AngolariStandard.direzioneLamelle = .AngolareA
            Dim indice1 As Short = .AngolareStandard.ritegnoSelezionato.Lato(1).indiceListboxConnettori
            Dim indice2 As Short = .AngolareStandard.ritegnoSelezionato.Lato(2).indiceListboxConnettori
            Dim index0 As Short = .AngolareStandard.IndexScelto
            Dim DescrAngolo As String = .AngolareStandard.ritegnoSelezionato.Descrizione
            Dim DescrCon1 As String = .AngolareStandard.ritegnoSelezionato.Lato(1).connettori.descrizione
            Dim DescrCon2 As String = .AngolareStandard.ritegnoSelezionato.Lato(2).connettori.descrizione
            ' The two Nothing arguments leave those optional targets of ricaricaControlli unset.
            .AngolareStandard.ricaricaControlli(scheda.lst_Angolari_Anc1, scheda.lst_Angolari_Anc2, scheda.lbl_fukAng1, scheda.lbl_fukAng2, scheda.lbl_foriLato1, scheda.lbl_foriLato2, Nothing, scheda.pbx_col1, scheda.pbx_col2, Nothing)
            schedeLavoro.schedaFerramentaAttiva = GestioneFormPrincipale.IdSchedeStandard.Angolare
            scheda.cmb_Angolari_Ang.SelectedIndex = index0
            .AngolareStandard.azioni_selectCombo(index0)
            settaClassi(scheda.cmb_classeServ3, scheda.cmb_clsCarico3, .generali.classeServizio, .generali.classeCarico)
            Select Case DFang
                Case A42_Joint_AngolariStandard.direzioneLamelle.traverso
                    scheda.rdb_Angolari_DF1.Checked = True
                Case A42_Joint_AngolariStandard.direzioneLamelle.montante
                    scheda.rdb_Angolari_DF2.Checked = True
            End Select
            Select Case noang
                Case 1
                    scheda.rdb_Angolari_NA1.Checked = True
                Case 2
                    scheda.rdb_Angolari_NA2.Checked = True
            End Select
            ' Each list row is set, and SettaIndiceConnettore is then given the saved description
            ' and row for that side.
            scheda.lst_Angolari_Anc1.SelectedIndex = indice1
            .AngolareStandard.SettaIndiceConnettore(DescrCon1, RitegniExc.lati.lato1, indice1)
            scheda.lst_Angolari_Anc2.SelectedIndex = indice2
            .AngolareStandard.SettaIndiceConnettore(DescrCon2, RitegniExc.lati.lato2, indice2)
            scheda.ckb_Connessioni_controllato.Checked = .controllato
            scheda.cmb_Angolari_Legno.SelectedIndex = .Legno_.indice_Classe
            ' Forces are shown divided by 1000 here.
            scheda.txt_Angolari_T.Text = (.FTaglio * 0.001F)
            scheda.txt_Angolari_N.Text = (.FsforzoNormale * 0.001F)
            scheda.txt_Angolari_BP.Text = (.b)

            ' For graphic-selection checks, contaSequenza is resized to 0..2 with elements 1 and 2
            ' taking the counts from ritegnoVerificaGrafica. indiceForo is resized without
            ' Preserve, which clears its previous contents.
            Select Case .TipoCalcolo
                Case tipoCalcoloLista.VerificaSelezioneGrafica
                    Dim test As String
                    test = "carico grafica"
                    ReDim contaSequenza(2)
                    contaSequenza(1) = .ritegnoVerificaGrafica(1).conta
                    contaSequenza(2) = .ritegnoVerificaGrafica(2).conta
                    ReDim indiceForo(2)
            End Select
            Select Case .TipoCalcolo
                Case tipoCalcoloLista.VerificaSelezioneGrafica

                Case Else
            End Select

            editaGenerali(scheda, ferramentaStandardAngolare)

            ' Clears the Carica flag that AA_apriJointDaFile raised before calling this routine.
            Carica = False
        End With
    End Sub
    ''' <summary>
    ''' Opens one of the bundled PDFs. It first looks under LocalMachine\Software for a reader's
    ''' registry entry. If the vendor key is missing, ok stays False and the method ends without
    ''' opening anything. If the vendor key exists but the reader key does not, message 2 is shown
    ''' and the method exits.
    ''' </summary>
    Public Sub apriDocumentoPdf(ByVal tipo As docDaAprire)


        Dim pattern As String = ""
        Dim keyHome As Microsoft.Win32.RegistryKey
        Dim key As Microsoft.Win32.RegistryKey
        Dim main As Microsoft.Win32.RegistryKey
        Dim ok As Boolean
        main = Microsoft.Win32.Registry.LocalMachine
        key = main.OpenSubKey("Software")
        keyHome = key.OpenSubKey("Adobe")
        key.Close()
        ' key was closed above, but keyHome was opened on its own and stays usable after that.
        If Not keyHome Is Nothing Then
            main = keyHome.OpenSubKey("Acrobat Reader")
            If Not main Is Nothing Then
                ok = True
                Dim subkeys() As String
                subkeys = main.GetSubKeyNames()
                Dim itm As String
                ' Each version subkey that has an InstallPath overwrites pattern, so the last one
                ' enumerated wins. pattern ends with a backslash and is used only as the working
                ' directory in the fallback launch.
                For Each itm In subkeys
                    key = main.OpenSubKey(itm & "\InstallPath", False)
                    If key IsNot Nothing Then
                        pattern = key.GetValue("") & "\"
                        key.Close()
                    End If
                Next itm
                main.Close()
                keyHome.Close()
            Else
                ok = False
                keyHome.Close()
                MessageBox.Show(str_FormJoint_avvisi(2))
                Exit Sub
            End If

        End If
        If ok Then


            Dim DocToOpen As String = ""
            Select Case tipo

                Case docDaAprire.EtaViti

                    DocToOpen = DirDocumentiZenrotec & "ETAen_11_0030_2012_SCREWS.pdf"

                Case docDaAprire.EtaALU

                    DocToOpen = DirDocumentiZenrotec & "ETAen_09_0361 ALU.pdf"

                ' Language 0 gets the Italian guide and 1 to 5 the English one. Any other value
                ' leaves DocToOpen empty.
                Case docDaAprire.FileHelp
                    Select Case GestioneOpzioni.opzioni.lingua
                        Case 0
                            DocToOpen = DirDocumentiZenrotec & "MyProject_Guida all'utilizzo.pdf"
                        Case 1 To 5
                            DocToOpen = DirDocumentiZenrotec & "MyProject_Guida all'utilizzo_EN.pdf"
                    End Select

                Case docDaAprire.FileLink
                    DocToOpen = DirDocumentiZenrotec & "DOP_INDEX_rev02_myP.pdf"
            End Select

            ' Win32NT falls through to the shell launch below, as does any platform not listed.
            Select Case Environment.OSVersion.Platform

                Case PlatformID.Win32NT

                ' On Unix the backslashes in the path become slashes, the quoted path is passed to
                ' xdg-open, and the method returns without the Windows attempts.
                Case PlatformID.Unix
                    ' Mono non apre un documento con la shell: lo apre xdg-open
                    Process.Start("xdg-open", """" & DocToOpen.Replace("\", "/") & """")
                    Exit Sub
            End Select
            ' The first attempt opens the document itself through ProcessStartInfo. If that
            ' throws, the reader executable is started by name with the quoted path as its
            ' argument and pattern as the working directory. If that also fails, message 3 is
            ' shown.
            Try
                Dim startInfo As New ProcessStartInfo()
                startInfo.WindowStyle = ProcessWindowStyle.Maximized
                startInfo.FileName = DocToOpen
                System.Diagnostics.Process.Start(startInfo)
            Catch ex As Exception
                Try
                    Dim P1 As New System.Diagnostics.Process
                    With P1.StartInfo
                        .Arguments = """" & DocToOpen & """"
                        .UseShellExecute = True
                        .WindowStyle = ProcessWindowStyle.Maximized
                        .WorkingDirectory = pattern
                        .FileName = "AcroRd32.exe"
                    End With
                    P1.Start()
                    P1.Close()
                    P1.Dispose()
                    P1 = Nothing
                Catch
                    MessageBox.Show(str_FormJoint_avvisi(3))
                End Try
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fills the fully threaded screw tab from ArchivioTUTTOFILETTOcorrenti, with saltaRoutine
    ''' raised for the whole fill.
    ''' </summary>
    Public Sub A3_apriTUTTOFILETTOcorrenti_DaFile(ByVal scheda As FormJoint)
        Dichiarazioni.saltaRoutine = True
        With ArchivioTUTTOFILETTOcorrenti
            ' The screw archive and the allowed list are copied into their module variables first,
            ' because the type combo is filled from them.
            vitiTUTTOFILETTOCorr = .viti
            vitiAmmesseTUTTOFILETTO = .vitiAmmesse
            Try
                ' A failure of this first combo fill shows message 4, and loading continues.
                caricaComboTipiViteCatalogo(A41_Joint_vitiTuttoFiletto.vitiTUTTOFILETTOCorr, scheda.cmb_vitiTFcorr, scheda.lsb_vitiTFcorr, Dichiarazioni_Zenrotec.vitiAmmesseTUTTOFILETTO, Dichiarazioni_Zenrotec.possibiliAccoppiamentiTUTTOFILETTO, True, False)
            Catch
                MessageBox.Show(str_FormJoint_avvisi(4))
            End Try
            scheda.cmb_vitiTFcorr.SelectedIndex = (.viti.indexSelezioneTipoVite)

            ' incrociate and incrociateCentrate check the first box; the two soloTrazione variants
            ' check the second. The position combo is set to 0 for the plain variant and 1 for the
            ' centred one. soloTrazioneMulti checks the third box, disables the position combo and
            ' shows lbl_x2. The label reads beam height for crossed screws and secondary beam
            ' angle for the other kinds.
            Select Case .configViti
                Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.incrociate
                    scheda.chk_VGxconn_1.Checked = True
                    scheda.cmb_VTF_posViti.SelectedIndex = (0)
                    scheda.cmb_VTF_posViti.Enabled = True
                    scheda.lbl_vitiTFcorr8.Text = "altezza trave"
                    scheda.lbl_x2.Visible = False
                Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.incrociateCentrate
                    scheda.chk_VGxconn_1.Checked = True
                    scheda.cmb_VTF_posViti.SelectedIndex = (1)
                    scheda.cmb_VTF_posViti.Enabled = True
                    scheda.lbl_vitiTFcorr8.Text = "altezza trave"
                    scheda.lbl_x2.Visible = False
                Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazione
                    scheda.chk_VGxconn_2.Checked = True
                    scheda.cmb_VTF_posViti.SelectedIndex = (0)
                    scheda.cmb_VTF_posViti.Enabled = True
                    scheda.lbl_vitiTFcorr8.Text = "angolo trave secondaria"
                    scheda.lbl_x2.Visible = False
                Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazioneCentrate
                    scheda.chk_VGxconn_2.Checked = True
                    scheda.cmb_VTF_posViti.SelectedIndex = (1)
                    scheda.cmb_VTF_posViti.Enabled = True
                    scheda.lbl_vitiTFcorr8.Text = "angolo trave secondaria"
                    scheda.lbl_x2.Visible = False
                Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazioneMulti
                    scheda.chk_VGxconn_3.Checked = True
                    scheda.cmb_VTF_posViti.Enabled = False
                    scheda.lbl_vitiTFcorr8.Text = "angolo trave secondaria"
                    scheda.lbl_x2.Visible = True
            End Select
            ' Selects the radio for screws near to or far from the edge.
            Select Case .configLatViti
                Case A41_Joint_vitiTuttoFiletto.tipoLatAncoraggioTF.vicineAlBordo
                    scheda.chk_VGxconn_d1.Checked = True
                Case A41_Joint_vitiTuttoFiletto.tipoLatAncoraggioTF.LontaneDalBordo
                    scheda.chk_VGxconn_d2.Checked = True
            End Select
            settaClassi(scheda.cmb_classeServ3, scheda.cmb_clsCarico3, .generali.classeServizio, .generali.classeCarico)
            scheda.txt_vitiTFcorrBasePrinc.Text = (.bp)
            scheda.txt_vitiTFcorrAltezzaPrinc.Text = (.hp)
            scheda.txt_vitiTFcorrAltezzaSec.Text = (.hs)
            scheda.txt_vitiTFcorrBaseSec.Text = (.bs)
            scheda.txt_vitiTFcorrAngoloSec1.Text = (.angoloSecondaria)
            scheda.txt_vitiTFcorrAngoloSec2.Text = (.angoloLatSecondaria)
            ' Shear is shown divided by 1000.
            scheda.txt_vitiTFcorrTaglio.Text = (.FTaglio * 0.001F)
            scheda.ckb_Connessioni_controllato.Checked = .controllato

            scheda.cmb_vitiTFcorrLegnoPrinc.SelectedIndex = (.LegnoPrincipale.indice_Classe)
            scheda.cmb_vitiTFcorrLegnoSec.SelectedIndex = (.LegnoSecondaria.indice_Classe)
            scheda.txt_vitiTFcorrNPerLato.Text = (.Nelementi)
            ' The company combo is set by looking up the stored company name. The type combo is
            ' then refilled and set from IndexTipoViteCorrente, and the screw list is filled for
            ' the stored type.
            scheda.cmb_vitiTFazienda.SelectedIndex = A41_Joint_vitiTuttoFiletto.tornaIndiceAziendaDaNome(scheda.cmb_vitiTFazienda, .viti.ArchivioCatalogi.azienda)

            'qui dovrebbe caricare a chiamata catalogo quando sceglie azienda grafica
            caricaComboTipiViteCatalogo(A41_Joint_vitiTuttoFiletto.vitiTUTTOFILETTOCorr, scheda.cmb_vitiTFcorr, scheda.lsb_vitiTFcorr, Dichiarazioni_Zenrotec.vitiAmmesseTUTTOFILETTO, Dichiarazioni_Zenrotec.possibiliAccoppiamentiTUTTOFILETTO, True, False)
            ' The type index comes from vitiTUTTOFILETTOCorr, the copy made at the start, not from
            ' .viti directly.
            scheda.cmb_vitiTFcorr.SelectedIndex = (A41_Joint_vitiTuttoFiletto.vitiTUTTOFILETTOCorr.IndexTipoViteCorrente)
            caricaComboVitiCatalogo(.viti, .viti.indexSelezioneTipoVite, scheda.lsb_vitiTFcorr, scheda.pbx_vitiTFcorr, -1)
            scheda.txt_vitiTFcorrNocciolo.Text = (.vite.Dnucleo)
            scheda.txt_vitiTFcorrGambo.Text = (.vite.Dgambo)
            scheda.txt_vitiTFcorrFiletto.Text = (.vite.Dfiletto)
            scheda.txt_vitiTFcorrLunghezza.Text = (.vite.Lvite)
            scheda.txt_vitiTFcorrLfiletto.Text = (.vite.Lfiletto)
            scheda.txt_vitiTFcorrDtesta.Text = (.vite.Dtesta)
            scheda.chk_vitiTFcorrPreforo.Checked = (.preforo)
            scheda.lbl_vitiTFcorrDescrizioneVite.Text = .viti.viteCorrente.DenominazioneVitiLingua(GestioneOpzioni.opzioni.lingua) & " " & .viti.viteCorrente.vite.denominazione
            ' The screw row is found by its denomination. Any failure is ignored, and the list
            ' keeps its current selection.
            Try
                scheda.lsb_vitiTFcorr.SelectedIndex = A41_Joint_vitiTuttoFiletto.tornaIndiceTIPOVITEdaNome(scheda.lsb_vitiTFcorr, .viti.viteCorrente.vite.denominazione)
            Catch
            End Try
            editaGenerali(scheda, ArchivioTUTTOFILETTOcorrenti)
        End With

        Dichiarazioni.saltaRoutine = False
    End Sub
    ''' <summary>
    ''' Records datiFile in the fileCaricati slot for the active tab; for FerramentaStandard the
    ''' active sub-tab picks the slot. A tab or sub-tab without a case stores nothing.
    ''' </summary>
    Public Sub scriveDatiFile(ByVal datiFile As Dichiarazioni.datiNomiFile)
        Select Case schedeLavoro.schedaAttiva
            Case Idschede.ConnessioniGeneriche
                fileCaricati.ConnessioneGenerica = datiFile
            Case Idschede.ScarpaInterna
                fileCaricati.ScarpaInterna = datiFile
            Case Idschede.GiuntoGenerico
                fileCaricati.GiuntoMomento = datiFile
            Case Idschede.GiuntoAcorona
                fileCaricati.GiuntoAngolare = datiFile
            Case Idschede.FerramentaStandard
                Select Case schedeLavoro.schedaFerramentaAttiva

                    Case GestioneFormPrincipale.IdSchedeStandard.Angolare
                        fileCaricati.ferramentaStandardAngolare = datiFile
                    Case GestioneFormPrincipale.IdSchedeStandard.CorrenteVitiTF
                        fileCaricati.ferramentaStandardCorrentiTuttoFiletto = datiFile
                End Select

            Case Idschede.PiedePilastro
                fileCaricati.PiedePilastro = datiFile
            Case Idschede.GiuntoAginocchio
                fileCaricati.GiuntoGinocchio = datiFile
            Case Idschede.CollegamentiLegnoLegno
                fileCaricati.CodaRondine = datiFile
            Case Idschede.Parete
                fileCaricati.Parete = datiFile
        End Select

    End Sub
    ''' <summary>
    ''' Reports the file recorded for the active tab so it can be saved without asking for a name.
    ''' ret starts True and becomes False when the stored nomeFile is empty; otherwise nomefile
    ''' takes nomeCompleto. A tab without a case, or FerramentaStandard with another sub-tab,
    ''' returns ret True with nomefile never set.
    ''' </summary>
    Public Function SalvaFileDiretto() As datiRitornoFile
        With SalvaFileDiretto
            .ret = True
            Select Case schedeLavoro.schedaAttiva
                Case Idschede.ConnessioniGeneriche
                    ' The empty check is made on nomeFile, but the path returned is nomeCompleto.
                    ' The same pairing is used for every tab below.
                    If fileCaricati.ConnessioneGenerica.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.ConnessioneGenerica.nomeCompleto
                    End If

                Case Idschede.ScarpaInterna
                    If fileCaricati.ScarpaInterna.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.ScarpaInterna.nomeCompleto
                    End If
                Case Idschede.GiuntoGenerico
                    If fileCaricati.GiuntoMomento.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.GiuntoMomento.nomeCompleto
                    End If
                Case Idschede.GiuntoAcorona
                    If fileCaricati.GiuntoAngolare.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.GiuntoAngolare.nomeCompleto
                    End If
                Case Idschede.FerramentaStandard
                    Select Case schedeLavoro.schedaFerramentaAttiva
                        Case GestioneFormPrincipale.IdSchedeStandard.Angolare
                            If fileCaricati.ferramentaStandardAngolare.nomeFile = "" Then
                                .ret = False
                            Else
                                .nomefile = fileCaricati.ferramentaStandardAngolare.nomeCompleto
                            End If
                        Case GestioneFormPrincipale.IdSchedeStandard.CorrenteVitiTF
                            If fileCaricati.ferramentaStandardCorrentiTuttoFiletto.nomeFile = "" Then
                                .ret = False
                            Else
                                .nomefile = fileCaricati.ferramentaStandardCorrentiTuttoFiletto.nomeCompleto
                            End If
                    End Select
                Case Idschede.PiedePilastro
                    If fileCaricati.PiedePilastro.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.PiedePilastro.nomeCompleto
                    End If
                Case Idschede.GiuntoAginocchio
                    If fileCaricati.GiuntoGinocchio.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.GiuntoGinocchio.nomeCompleto
                    End If
                Case Idschede.CollegamentiLegnoLegno
                    If fileCaricati.CodaRondine.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.CodaRondine.nomeCompleto
                    End If
                Case Idschede.Parete
                    If fileCaricati.Parete.nomeFile = "" Then
                        .ret = False
                    Else
                        .nomefile = fileCaricati.Parete.nomeCompleto
                    End If
            End Select
        End With
    End Function


End Module
