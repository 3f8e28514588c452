Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.Windows.Forms.ComboBox

''' <summary>
''' Holds one angle-bracket catalogue loaded from a binary file and a flattened copy of the current
''' selection in AngolareCorrente. Selections cascade in this order: catalogue, angle type, angle,
''' then the fasteners. Each setter reads the archive using the indices already stored, so a later
''' level can only be set after the earlier ones.
''' </summary>
Public Class CataloghiAngolari

    ''' <summary>
    ''' Pairs a fastener position with one of its length positions, so a flat combo-box row can be
    ''' traced back to the nested catalogue arrays it came from.
    ''' </summary>
    Public Structure doppioIndice
        Dim fissaggio As Short
        Dim lunghezza As Short
        Dim codice As String
    End Structure

    <Serializable>
    Public Structure ArcCat
        Dim versione As String
        Dim azienda As String
        Dim ImgAzienda As String
        Dim nProdotti As Short
        Dim catalogo() As cataloghi
    End Structure

    <Serializable>
    Public Structure cataloghi
        Dim DenominazioneAngolare As String
        Public nlingue As Short
        Public DenominazioneAngolariLingua() As String
        Dim FileGraph As String ' nome del datafile della grafica
        Dim nAngolari As Short ' numero di angolari del catalogo in gestione
        Dim possibileInclinata As Boolean
        Dim Lstecca As Single
        Dim Angolare() As datiAngolare
    End Structure

    <Serializable>
    Public Structure datiAngolare
        Dim tipo As tipiAngolari
        Dim denominazioneAngolare As String
        Public DenominazioneAngolareLingua() As String
        Dim codice As String
        Dim altezza As Single
        Dim base As Single
        Dim Larghezza As Single         ' larghezza che interessa ai fini bulloni
        Dim spessoreAltezza As Single
        Dim spessoreBase As Single
        Dim ForiAltezza As datiForiAltezza
        Dim ForiBase As datiForibase
        Dim RotazioneBloccata As Boolean
        Dim img As String
        Dim dxf2DAngolare As String
        Dim dxf3DAngolare As String
        Dim dwg3DAngolare As String
        Dim img1reportAngolare As String
        Dim img2reportAngolare As String
    End Structure

    <Serializable>
    Public Structure datiForiAltezza
        Dim noForiPieno As Short
        Dim noForiParziale As Short
        Dim noFissanti As Short
        Dim fissanti() As datiFissanti
        Dim XYforiPiccoli() As coordinate
        Dim XYforiPiccoliParziale() As coordinate
        Dim XYforiGrandi() As coordinate
        Dim LavoraEstrazione() As Boolean
    End Structure

    <Serializable>
    Public Structure datiForibase
        Dim noForiPieno As Short
        Dim noForiParziale As Short
        Dim noFissanti As Short
        Dim fissanti() As datiFissanti
        Dim XYforiPiccoli() As coordinate
        Dim XYforiPiccoliParziale() As coordinate
        Dim XYforiGrandi() As coordinate
    End Structure

    <Serializable>
    Public Structure datiFissanti
        Dim tipo As tipoFerramenta
        Dim nome As String
        Dim d As Single
        Dim noLpossibili As Short
        Dim L() As Single
        Dim Rkassegnato() As Boolean
        Dim RkTraz() As Single
        Dim yMTraz() As Single
        Dim RkTag() As Single
        Dim yMTag() As Single
    End Structure

    <Serializable>
    Public Structure coordinate
        Dim x As Single
        Dim y As Single
    End Structure

    <Serializable>
    Public Enum tipoFerramenta
        ChiodoLiscio = 1
        ChiodoAderenzaMigliorata
        PernoAcciaio
        Bullone
        vite
        Cambretta
        BulloneCalibrato
        Tassello
        spinottoAutoforante
    End Enum

    Public Enum tipiAngolari
        KR
    End Enum

    <Serializable>
    Public Structure ArcIndiceCat
        Dim nCat As Short
        Dim versione() As String
        Dim IndiceAziende() As String
        Dim NomiFileCat() As String
    End Structure

    ''' <summary>
    ''' The currently loaded catalogue. It is replaced only when a deserialisation succeeds, so a
    ''' failed load leaves the previous archive in place.
    ''' </summary>
    Public ArchivioCatalogi As ArcCat
    ''' <summary>
    ''' Filled by caricaIndice. If that read fails, it keeps its default value, and its arrays are
    ''' Nothing.
    ''' </summary>
    Public IndiceCataloghi As ArcIndiceCat

    ' indici relativi alla catalogura dalla quale seleziona i dati per la realizzazione del catalogo
    Private indexCatalogoCorrente_ As Short
    Private indexTipoAngolareCorrente_ As Short
    Private indexAngolareCorrente_ As Short
    Private indexTipoFissanteCorrenteAltezza_ As Short
    Private indexLFissanteCorrenteAltezza_ As Short
    Private indexCompostoFissanteCorrenteAltezza_ As Short
    Private indexInterasseFissanteCorrenteAltezza_ As Short
    ''' <summary>
    ''' Despite its declared type, this holds a fastener position within ForiBase.fissanti, stored
    ''' through the indexFissanteCorrenteALA setter.
    ''' </summary>
    Private indexTipoFissanteCorrenteBase_ As tipoFerramenta  ' TIPO FISSANTE CORRENTE SELEZIONATO DALLE RESPECTIVE TOOLBAR (serve per settare i parametri degli fissanti correnti) 
    Private indexNumfissantiCorrentiBase_ As Short     ' NUMERO DI FISSANTI IN SENSO PERPENDICOLARE

    Private indexLfissanteCorrenteBase_ As Short       ' INDICE LUNGHEZZA DEL FISSANTE CORRENTE ALLA BASE
    Private indexInterasseFissanteCorrenteBase_ As Short             ' NUMERO DI RIGHE DI FISSANTI IN SENSO LONGITUDINALE

    <Serializable>
    Public Structure DatiAngolareCorrente
        ' indici selezione catalogo
        Dim versione As String
        Dim azienda As String
        Dim ImgAzienda As String
        ' indici selezione catalogo
        Dim tipoAngolare As tipiAngolari            ' tipo di angolare da selezionare
        Dim denominazioneGenerale As String
        Public DenominazioneGeneraleLingua() As String
        Dim imgAngolareTpo As String
        Dim denominazioneAngolare As String
        Public DenominazioneAngolareLingua() As String
        Dim codice As String
        Dim altezza As Single
        Dim larghezza As Single
        Dim spessoreAltezza As Single
        Dim base As Single
        Dim SpessoreBase As Single
        Dim imgAngolare As String
        Dim dxf2DALU As String           ' NON SERVIREBBE IN QUANTO IL CLIENTE FA IL 3D ARTIFICIALE E NON PUO GENERARE IL 2D
        Dim dxf3DALU As String
        Dim img1ForiTotReportAngolare As String
        Dim img2ForiParReportAngolare As String

        Dim numeroFissantiAltezza As Short
        ''' <summary>
        ''' Assigned from the archive by reference, since arrays are reference types. Changing an
        ''' element here also changes the loaded catalogue.
        ''' </summary>
        Dim XYforiPiccoli() As coordinate
        Dim XYforiPiccoliParziale() As coordinate
        Dim XYforiGrandi() As coordinate

        Dim codiceFissanteAltezza As String         ' codice univoco del fissante note le zone direttrici
        Dim tipoFissanteAltezza As tipoFerramenta    ' TIPO DI FERRAMENTA DELL' FISSANTE LIMITATAMENTE AL CATALOGO DEL PRODUTTORE SELEZIONATO
        Dim nomeFissanteAltezza As String           ' nome breve da esporre e stampare
        Dim dFissanteAltezza As Single               ' diametro del gambo dell'FISSANTE IN USO
        Dim LfissanteAltezza As Single               ' LUNGHEZZA DELL'FISSANTE CORRENTE
        Dim imgFissanteAltezza As String

        Dim codiceFissanteBase As String
        Dim tipoFissantiBase As tipoFerramenta         ' TIPO DI ferramenta ATTUALE 
        Dim nomeFissanteBase As String                ' Denominazione dell'fissante corrente 
        Dim noConsigliato As Short
        Dim iVariabile As Boolean
        Dim DaETA As Boolean
        Dim numeroFissantiBase As Short ' numero di file di fissanti
        Dim interasseRigheFissanteBase As Single
        Dim daBordoLaterale As Single
        Dim daBordoFrontale As Single
        Dim dFissanteBase As Single               ' diametro del gambo dell'FISSANTE IN USO
        Dim LfissanteBase As Single               ' LUNGHEZZA DELL'FISSANTE CORRENTE
        Dim imgFissanteBase As String

        Dim XcentroRotazioneDaAltezza As Single

        Dim caricamentoCompleto As Boolean
    End Structure

    Public AngolareCorrente As DatiAngolareCorrente

    Private DirCataloghi As String
    Private catalogoCaricato_ As Boolean
    ''' <summary>
    ''' Appended directly to DirCataloghi when the index is opened, so DirCataloghi needs a trailing
    ''' path separator. Changing this field affects later caricaIndice calls.
    ''' </summary>
    Public nomeIndice As String = "IndiceAngolari.Viv"

    ''' <summary>
    ''' Index-driven construction: only the catalogue list is read here. No catalogue is loaded
    ''' until indexCatalogoCorrente is set.
    ''' </summary>
    Public Sub New(DirC As String)

        DirCataloghi = DirC
        caricaIndice()

    End Sub

    ''' <summary>
    ''' Direct construction: loads the named catalogue file without reading the index, so
    ''' IndiceCataloghi stays empty and indexCatalogoCorrente cannot be used.
    ''' </summary>
    Public Sub New(DirC As String, fileCat As String)

        DirCataloghi = DirC
        caricaCataloghi(fileCat)

    End Sub

    Public Sub caricaIndice()
        ' Any exception, such as a missing file or unreadable content, is swallowed silently,
        ' unlike caricaCataloghi, which shows a message.
        Try
            Using fs As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim formatter As New BinaryFormatter
                IndiceCataloghi = formatter.Deserialize(fs)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The Single value is narrowed to Short by VB conversion, so 1.6 selects catalogue 2.
    ''' </summary>
    Public Property indexCatalogoCorrente As Single
        Get
            Return indexCatalogoCorrente_
        End Get
        Set(ByVal value As Single)
            ' The previous index is kept so that it can be restored when the new file fails to
            ' load, keeping the index in step with the archive that is still in memory.
            Dim indicePrecedente = indexCatalogoCorrente_
            indexCatalogoCorrente_ = value

            ' Looks up the file name by position in the index. With NomiFileCat holding three
            ' names, a value of 1 loads the second file.
            Dim nomeFileCatalogo As String = IndiceCataloghi.NomiFileCat(indexCatalogoCorrente_)
            caricaCataloghi(nomeFileCatalogo)
            ' caricaCataloghi reports failure only through catalogoCaricato_, which it clears
            ' first. On failure the company data in AngolareCorrente is left untouched.
            If Not catalogoCaricato_ Then
                indexCatalogoCorrente_ = indicePrecedente
                Exit Property
            End If
            ' carica i dati dei riferimenti debole ad alcune informazioni
            With AngolareCorrente
                .azienda = ArchivioCatalogi.azienda
                .versione = ArchivioCatalogi.versione
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
            End With

        End Set
    End Property

    Public Sub caricaCataloghi(ByVal nomeFileCatalogo As String)
        ' Cleared before the attempt so that callers see False after any failure, not a value left
        ' over from an earlier successful load.
        catalogoCaricato_ = False
        Try
            Using fs As New FileStream(DirCataloghi & nomeFileCatalogo, FileMode.Open, FileAccess.Read)
                Dim formatter As New BinaryFormatter
                ArchivioCatalogi = formatter.Deserialize(fs)
            End Using
            catalogoCaricato_ = True

        Catch
            ' Every exception, whether from opening or from deserialising, produces this same
            ' message box, and the method then returns normally.
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Property indexTipoAngolareCorrente As Short
        Get
            Return indexTipoAngolareCorrente_

        End Get
        Set(ByVal value As Short)
            ' The position is stored both as the index and as the tipiAngolari value. Only KR (0)
            ' is named, so other positions give unnamed enum values. indexAngolareCorrente_ is not
            ' cleared here.
            indexTipoAngolareCorrente_ = value
            With AngolareCorrente
                .tipoAngolare = value
                ' Indexes catalogo with the new position, so this needs a loaded catalogue with at
                ' least value + 1 families.
                .denominazioneGenerale = ArchivioCatalogi.catalogo(value).DenominazioneAngolare
            End With
        End Set
    End Property

    Public Property indexAngolareCorrente As Short
        Get
            Return indexAngolareCorrente_
        End Get
        Set(ByVal value As Short)

            ' Uses the angle-type index already stored, so indexTipoAngolareCorrente must be set
            ' before this property.
            indexAngolareCorrente_ = value
            ' carica i dati AL_QUALI AVER_ACCESSO in maniera "debole"
            With AngolareCorrente

                ' Copies geometry, images, hole coordinates and drawing files from the chosen
                ' angle into the flat snapshot. XYforiGrandi and the fastener data are not copied
                ' here.
                .denominazioneAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).denominazioneAngolare
                .codice = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).codice
                .altezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).altezza
                .larghezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).Larghezza
                .spessoreAltezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).spessoreAltezza

                .base = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).base
                .SpessoreBase = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).spessoreBase
                .imgAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).img
                .XYforiPiccoli = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).ForiAltezza.XYforiPiccoli
                .XYforiPiccoliParziale = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).ForiAltezza.XYforiPiccoliParziale
                .img1ForiTotReportAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).img1reportAngolare
                .img2ForiParReportAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).img2reportAngolare
                .dxf2DALU = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).dxf2DAngolare
                .dxf3DALU = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).dxf3DAngolare
                ' azzerare eventuali dati inerenti la scarpa in lavorazione
                azzeraDopoSelezioneScarpa()
            End With

        End Set
    End Property

    Public Sub azzeraDopoSelezioneScarpa()
        ' Sets the selection indices to -1. indexLFissanteCorrenteAltezza_ and both interasse
        ' indices keep their current values.
        indexTipoFissanteCorrenteAltezza_ = -1
        indexCompostoFissanteCorrenteAltezza_ = -1
        indexTipoFissanteCorrenteBase_ = -1
        indexNumfissantiCorrentiBase_ = -1
        indexLfissanteCorrenteBase_ = -1
        ' azzera i dati inerenti la scarpa in lavorazione
        With AngolareCorrente
            ' Default fastener types after a reset: ChiodoAderenzaMigliorata (2) for the vertical
            ' leg and PernoAcciaio (3) for the base. The names, diameters and lengths are zeroed
            ' or emptied.
            .tipoFissanteAltezza = tipoFerramenta.ChiodoAderenzaMigliorata
            .nomeFissanteAltezza = ""
            .dFissanteAltezza = 0
            .LfissanteAltezza = 0

            .tipoFissantiBase = tipoFerramenta.PernoAcciaio
            .nomeFissanteBase = ""
            .noConsigliato = 0
            .iVariabile = False
            .DaETA = False
            .interasseRigheFissanteBase = 0
            .daBordoLaterale = 0
            .daBordoFrontale = 0
            .dFissanteBase = 0
            .LfissanteBase = 0
        End With
    End Sub

    Public Sub azzeraDopoSelezionePerni()
        ' Clears only the base-fastener layout and dimensions. tipoFissantiBase,
        ' indexTipoFissanteCorrenteBase_ and all vertical-leg data are kept.
        indexNumfissantiCorrentiBase_ = -1
        indexLfissanteCorrenteBase_ = -1
        ' azzera i dati inerenti la scarpa in lavorazione
        With AngolareCorrente
            .nomeFissanteBase = ""
            .noConsigliato = 0
            .iVariabile = False
            .DaETA = False
            .interasseRigheFissanteBase = 0
            .daBordoLaterale = 0
            .daBordoFrontale = 0
            .dFissanteBase = 0
            .LfissanteBase = 0
        End With
    End Sub

    Public Property indexFissanteCorrenteAltezza As Short
        Get
            Return indexTipoFissanteCorrenteAltezza_
        End Get
        Set(ByVal value As Short)
            ' Loads the type, name and diameter of fastener value for the current angle's vertical
            ' leg. The length is set separately through indexLFissanteCorrenteAltezza.
            indexTipoFissanteCorrenteAltezza_ = value

            With AngolareCorrente
                .tipoFissanteAltezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiAltezza.fissanti(value).tipo
                .nomeFissanteAltezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiAltezza.fissanti(value).nome
                .dFissanteAltezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiAltezza.fissanti(value).d
            End With
        End Set
    End Property

    Public Property indexLFissanteCorrenteAltezza As Single
        Get
            Return indexLFissanteCorrenteAltezza_
        End Get
        Set(ByVal value As Single)
            ' Uses indexTipoFissanteCorrenteAltezza_ to pick the fastener. Once a reset has set it
            ' to -1, indexFissanteCorrenteAltezza must be set again before this property.
            indexLFissanteCorrenteAltezza_ = value

            With AngolareCorrente
                ' The Single value is converted to an integer position in L. For example, if L
                ' holds 40, 50 and 60, a value of 2 gives a LfissanteAltezza of 60.
                .LfissanteAltezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiAltezza.fissanti(indexTipoFissanteCorrenteAltezza_).L(value)
            End With
        End Set
    End Property

    Public Property indexCompostoFissanteCorrenteAltezza As Single
        Get
            Return indexCompostoFissanteCorrenteAltezza_
        End Get
        Set(ByVal value As Single)
            ' Only stores the value; nothing in AngolareCorrente is derived from it here.
            indexCompostoFissanteCorrenteAltezza_ = value
        End Set
    End Property

    Public Property indexFissanteCorrenteALA As Single
        Get
            Return indexTipoFissanteCorrenteBase_
        End Get
        Set(ByVal value As Single)
            ' azzera i dati corrispondenti al fissante di base in quanto trattasi di un nuovo fissante base
            azzeraDopoSelezionePerni()
            indexTipoFissanteCorrenteBase_ = value
            With AngolareCorrente
                ' carica dati del fissante il tipo con i dati in testa al catalogo (non ha ancora senso disaminare la possibilita di disporre gli elementi di fissaggio)
                .tipoFissantiBase = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiBase.fissanti(value).tipo
                .nomeFissanteBase = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiBase.fissanti(value).nome
                .dFissanteBase = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiBase.fissanti(value).d
            End With
        End Set
    End Property

    Public Property indexNumFissantiCorrentiBase As Short
        Get
            Return indexNumfissantiCorrentiBase_
        End Get
        Set(ByVal value As Short)
            ' Only stores the index; AngolareCorrente is not updated from it here.
            indexNumfissantiCorrentiBase_ = value
        End Set
    End Property

    Public Property indexLFissanteCorrenteBase As Short
        Get
            Return indexLfissanteCorrenteBase_
        End Get
        Set(ByVal value As Short)
            ' Only stores the index. Unlike the vertical-leg counterpart, it does not load a
            ' length into AngolareCorrente.
            indexLfissanteCorrenteBase_ = value
        End Set
    End Property

    Public Sub caricaConnettoriAltezza(cmb_ALUTipoAncorFond As ComboBox)
        ' Builds one combo entry for every combination of vertical-leg fastener and length, so the
        ' user picks the fastener and its length in a single choice.
        With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_)
            Dim denominazione As String
            Dim denominazioneDue As String
            Dim indexComb() As doppioIndice
            ' Starts at -1 so that the first ReDim creates element 0, keeping array positions
            ' aligned with the combo item positions.
            Dim index As Short = -1

            cmb_ALUTipoAncorFond.Items.Clear()
            For i As Integer = 0 To .ForiAltezza.noFissanti - 1
                ' aggiunge il nome del fissante corrente
                denominazione = .ForiAltezza.fissanti(i).nome & " " & Microsoft.VisualBasic.Strings.Format(.ForiAltezza.fissanti(i).d, "0.0") & "x"
                ' aggiunge la lunghezza dell'fissante
                For j As Integer = 0 To .ForiAltezza.fissanti(i).noLpossibili - 1
                    ' Item text is the name, the diameter with one decimal followed by "x", the
                    ' whole length, then the type name in brackets. For example, d 4 and L 60 give
                    ' "… 4.0x 60 (Bullone)". The decimal separator follows the current culture.
                    denominazioneDue = denominazione & " " & Microsoft.VisualBasic.Strings.Format(.ForiAltezza.fissanti(i).L(j), "0") & " (" & .ForiAltezza.fissanti(i).tipo.ToString & ")"
                    cmb_ALUTipoAncorFond.Items.Add(denominazioneDue)
                    index = index + 1
                    ' Grows the array by one for each item. Two fasteners with 3 and 2 lengths
                    ' give 5 entries, and item 3 maps to fissaggio 1, lunghezza 0.
                    ReDim Preserve indexComb(index)
                    indexComb(index).fissaggio = i
                    indexComb(index).lunghezza = j
                Next
            Next

            ' The pair array is kept on the control. Entry k holds the fastener and length
            ' positions for item k, the values that indexFissanteCorrenteAltezza and
            ' indexLFissanteCorrenteAltezza take. With no fasteners it is Nothing.
            cmb_ALUTipoAncorFond.Tag = indexComb
            ' Sets placeholder text after the items are filled; no item is selected by this
            ' method.
            cmb_ALUTipoAncorFond.Text = "selezione ancorante"

        End With

    End Sub
End Class
