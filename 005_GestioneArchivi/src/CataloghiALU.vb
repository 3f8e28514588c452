''' <summary>
''' Holds an ALU catalogue read from binary-serialized files and turns a chain of index selections
''' into one flattened DatiAluCorrente snapshot. The index file is read from the catalogue directory
''' first. Setting indexCatalogoCorrente then loads the company catalogue named in NomiFileCat and
''' copies its header, indexTipoALUCorrente and indexALUCorrente copy the chosen type and product,
''' and the fondello and ala setters copy the chosen fixing. Each setter reads ArchivioCatalogi
''' through the indexes stored by the earlier ones, so selections must go from catalogue down to
''' fixing. Choosing a new product or ala fixing sets the later indexes to -1 and clears their
''' fields in ALUCorrente.
''' </summary>
<Serializable()>
Public Class CataloghiALU
    'problema: questa struttura viene scritta e letta dall'EXE in OBJ/DEBUG ma anche da Modulo articolo, e anche da programmi esterni a quelli principali POSORE principalmente
    Public ArchivioCatalogi As ArcCat

    ''' <summary>
    ''' Read from the index file by caricaIndice; its NomiFileCat array is looked up by catalogue
    ''' position when indexCatalogoCorrente is set.
    ''' </summary>
    Public IndiceCataloghi As ArcIndiceCat

    ''' <summary>
    ''' Stored as Short while the property exposes Single, so the value passes through VB's
    ''' narrowing conversion, which rounds to a whole number (1.6 becomes 2).
    ''' </summary>
    Private indexCatalogoCorrente_ As Short
    Property indexCatalogoCorrente As Single
        Get
            Return indexCatalogoCorrente_
        End Get
        Set(value As Single)
            ' Kept so the selection can be restored if the catalogue file fails to load.
            Dim indicePrecedente = indexCatalogoCorrente_
            indexCatalogoCorrente_ = value
            'carica i cataloghi dal file dell'azienda selezionato
            Dim nomeFileCatalogo = IndiceCataloghi.NomiFileCat(indexCatalogoCorrente_)
            ' On failure caricaCataloghi shows a message and ArchivioCatalogi keeps its previous
            ' content, because the assignment only happens after a successful deserialization.
            caricaCataloghi(nomeFileCatalogo)
            If Not catalogoCaricato_ Then
                ' Restoring the old index keeps it matching the catalogue still held in
                ' ArchivioCatalogi, and ALUCorrente is left untouched.
                indexCatalogoCorrente_ = indicePrecedente
                Exit Property
            End If
            ' Only the header fields are copied here; type and product data come from the later
            ' setters.
            With ALUCorrente
                .azienda = ArchivioCatalogi.azienda
                .versione = ArchivioCatalogi.versione
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
            End With
        End Set
    End Property


    Private indexTipoALUCorrente_ As Short
    Property indexTipoALUCorrente As Short
        Get
            Return indexTipoALUCorrente_
        End Get
        Set(value As Short)
            indexTipoALUCorrente_ = value
            With ALUCorrente
                ' The position in the catalogo array doubles as the tipiALU value: index 2 gives
                ' MIDIconFori.
                .tipoALU = indexTipoALUCorrente_
                ' catalogo is indexed directly, so a catalogue must already be loaded and value
                ' must lie within its bounds.
                .denominazioneGenerale = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).DenominazioneALU
                .DenominazioneGeneraleLingua = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).DenominazioneALULingua
                .imgALUtipo = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).Imgscarpa
            End With
        End Set
    End Property

    Private indexALUCorrente_ As Short
    Property indexALUCorrente As Short
        Get
            Return indexALUCorrente_
        End Get
        Set(value As Short)
            indexALUCorrente_ = value
            With ALUCorrente
                ' ALU is taken from the type stored by indexTipoALUCorrente, so that setter has to
                ' run first with the matching type.
                .denominazioneALU = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).denominazione
                .DenominazioneALULingua = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).DenominazioneALULingua
                .codice = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).codice
                .altezzaFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).altezzaFondello
                .larghezzaFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).larghezzaFondello
                .spessoreFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).spessoreFondello
                .LunghezzaAla = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).LunghezzaAla
                .SpessoreAla = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).SpessoreAla

                .imgALU = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).img
                .noColonneForiFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).fondello.noColonne
                ' Min is the LINQ extension over the interassi array, so the smallest column
                ' spacing is kept; an empty array makes it throw.
                .interasseColonneFissanteFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).fondello.interassi.Min
                .XYforiPiccoli = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).fondello.XYforiPiccoli
                .XYforiPiccoliParziale = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).fondello.XYforiPiccoliParziale
                .img1ForiTotReportALU = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).img1reportALU
                .img2ForiParReportALU = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).img2reportALU

                .dxf2DALU = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).dxf2DALU
                .dxf3DALU = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(value).dxf3DALU
            End With
            ' Fixings belong to a single product, so earlier fondello and ala choices are dropped
            ' once the product changes.
            azzeraDopoSelezioneScarpa()
        End Set
    End Property


    Private indexTipoFissanteCorrenteFondello_ As Short
    Property indexFissanteCorrenteFondello As Short
        Get
            Return indexTipoFissanteCorrenteFondello_
        End Get
        Set(value As Short)
            indexTipoFissanteCorrenteFondello_ = value
            With ALUCorrente
                ' Reads fissanti of the product chosen through indexTipoALUCorrente and
                ' indexALUCorrente; the length is left for indexLFissanteCorrenteFondello.
                .tipoFissanteFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).fondello.fissanti(value).tipo
                .nomeFissanteFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).fondello.fissanti(value).nome
                .dFissanteFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).fondello.fissanti(value).d
            End With
        End Set
    End Property
    Private indexLFissanteCorrenteFondello_ As Short
    Property indexLFissanteCorrenteFondello As Single
        Get
            Return indexLFissanteCorrenteFondello_
        End Get
        Set(value As Single)
            indexLFissanteCorrenteFondello_ = value
            With ALUCorrente
                ' Uses the fixing index stored by indexFissanteCorrenteFondello, which is -1 after
                ' a product change, so that setter must run before a length is picked. Example: a
                ' fixing with L = {40, 60} and value 1 gives LfissanteFondello 60.
                .LfissanteFondello = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).fondello.fissanti(indexTipoFissanteCorrenteFondello_).L(value)
            End With
        End Set
    End Property

    Private indexCompostoFissanteCorrenteFondello_ As Short
    Property indexCompostoFissanteCorrenteFondello As Single
        Get
            Return indexCompostoFissanteCorrenteFondello_
        End Get
        Set(value As Single)
            ' Only the index is stored; nothing in ALUCorrente is derived from it here.
            indexCompostoFissanteCorrenteFondello_ = value
        End Set
    End Property

    Private indexInterasseFissanteCorrenteFondello_ As Short

    Private indexTipoFissanteCorrenteAla_ As tipoFerramenta
    Property indexFissanteCorrenteALA As Single
        Get
            Return indexTipoFissanteCorrenteAla_
        End Get
        Set(value As Single)

            ' Runs before the new fixing is copied so the count and length chosen for the previous
            ' fixing, and LfissanteAla, do not carry over.
            azzeraDopoSelezionePerni()
            indexTipoFissanteCorrenteAla_ = value
            With ALUCorrente
                .tipoFissantiAla = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).tipo
                .nomeFissanteAla = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).nome
                .noConsigliato = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).noConsigliato
                .iVariabile = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).iVariabile
                .DaETA = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).DaETA
                ' The catalogue's fixed spacing iFisso becomes the row spacing of the ala fixings.
                .interasseRigheFissanteAla = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).iFisso
                .daBordoLaterale = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).daBordoLaterale
                .daBordoFrontale = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).daBordoFrontale

                .dFissanteAla = ArchivioCatalogi.catalogo(indexTipoALUCorrente_).ALU(indexALUCorrente_).ala.fissanti(value).d
            End With
        End Set
    End Property

    Private indexNumfissantiCorrentiAla_ As Short
    Property indexNumFissantiCorrentiAla As Short
        Get
            Return indexNumfissantiCorrentiAla_
        End Get
        Set(value As Short)
            ' Only stored; numeroFissantiAla in ALUCorrente is not updated from it here.
            indexNumfissantiCorrentiAla_ = value
        End Set
    End Property

    Private indexLfissanteCorrenteAla_ As Short
    Property indexLFissanteCorrenteAla As Short
        Get
            Return indexLfissanteCorrenteAla_
        End Get
        Set(value As Short)
            ' Only the index is stored; LfissanteAla keeps the value left by the last reset.
            indexLfissanteCorrenteAla_ = value
        End Set
    End Property

    Private indexInterasseFissanteCorrenteAla_ As Short

    ''' <summary>
    ''' Flattened view of the current selection, filled step by step by the index setters; fields
    ''' none of them set keep their defaults.
    ''' </summary>
    Public ALUCorrente As DatiAluCorrente
    ''' <summary>
    ''' Clears the fixing choices below the product level: their indexes go to -1 as the
    ''' nothing-chosen mark and the fixing fields of ALUCorrente go back to empty or zero.
    ''' </summary>
    Sub azzeraDopoSelezioneScarpa()
        indexTipoFissanteCorrenteFondello_ = -1
        indexCompostoFissanteCorrenteFondello_ = -1
        indexTipoFissanteCorrenteAla_ = -1
        indexNumfissantiCorrentiAla_ = -1
        indexLfissanteCorrenteAla_ = -1

        With ALUCorrente
            ' tipoFerramenta has no zero member, so the two type fields are reset to defined
            ' members.
            .tipoFissanteFondello = tipoFerramenta.ChiodoAderenzaMigliorata
            .nomeFissanteFondello = ""
            .dFissanteFondello = 0
            .LfissanteFondello = 0

            .tipoFissantiAla = tipoFerramenta.PernoAcciaio
            .nomeFissanteAla = ""
            .noConsigliato = 0
            .iVariabile = 0
            .DaETA = 0
            .interasseRigheFissanteAla = 0
            .daBordoLaterale = 0
            .daBordoFrontale = 0
            .dFissanteAla = 0
            .LfissanteAla = 0
        End With
    End Sub
    ''' <summary>
    ''' Lighter reset used when only the ala fixing changes: the fondello fields and tipoFissantiAla
    ''' are kept, since the caller overwrites the type right after.
    ''' </summary>
    Sub azzeraDopoSelezionePerni()
        indexNumfissantiCorrentiAla_ = -1
        indexLfissanteCorrenteAla_ = -1
        With ALUCorrente
            .nomeFissanteAla = ""
            .noConsigliato = 0
            .iVariabile = 0
            .DaETA = 0
            .interasseRigheFissanteAla = 0
            .daBordoLaterale = 0
            .daBordoFrontale = 0
            .dFissanteAla = 0
            .LfissanteAla = 0
        End With

    End Sub


    ''' <summary>
    ''' Prefix joined to file names with no separator added, so it must end with one: with
    ''' Cataloghi\ the index is read from Cataloghi\IndiceALU.Viv.
    ''' </summary>
    Private DirCataloghi As String
    ''' <summary>
    ''' Not serialized, so a deserialized instance starts with False until caricaCataloghi succeeds
    ''' again.
    ''' </summary>
    <NonSerialized()> Private catalogoCaricato_ As Boolean
    Public nomeIndice As String = "IndiceALU.Viv"
    ''' <summary>
    ''' Loads only the index; ArchivioCatalogi holds no catalogue until indexCatalogoCorrente is
    ''' set.
    ''' </summary>
    Sub New(ByVal DirC As String)
        DirCataloghi = DirC

        caricaIndice()

    End Sub

    ''' <summary>
    ''' Loads one catalogue file directly without reading the index, so IndiceCataloghi keeps its
    ''' default value.
    ''' </summary>
    Sub New(ByVal DirC As String, ByVal fileCat As String)
        DirCataloghi = DirC
        caricaCataloghi(fileCat)

    End Sub

    Sub caricaIndice()

        Try
            ' FileMode.Open throws if the file is missing; that and any deserialization error land
            ' in the empty Catch, so IndiceCataloghi keeps its previous value and no message is
            ' shown.
            Using reader As New System.IO.FileStream(DirCataloghi & nomeIndice, System.IO.FileMode.Open)
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Me.IndiceCataloghi = DirectCast(formatter.Deserialize(reader), ArcIndiceCat)
            End Using
        Catch
        End Try

    End Sub
    Sub caricaCataloghi(ByVal nomeFileCatalogo As String)
        ' Cleared first so that indexCatalogoCorrente learns of a failed load through this flag.
        catalogoCaricato_ = False
        Try
            Using reader As New System.IO.FileStream(DirCataloghi & nomeFileCatalogo, System.IO.FileMode.Open)
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Me.ArchivioCatalogi = DirectCast(formatter.Deserialize(reader), ArcCat)
            End Using
            ' Set only after the cast succeeds, so a file holding another type also counts as a
            ' failure.
            catalogoCaricato_ = True
        Catch ex As Exception
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Values are totale = 0, parziale = 1 and automatica = 2; DatiAluCorrente uses them for the
    ''' fondello fixing distribution.
    ''' </summary>
    Enum fissaggioFondello
        totale
        parziale
        automatica
    End Enum
    ''' <summary>
    ''' Serializable so the snapshot can be written with BinaryFormatter like the catalogue files;
    ''' some fields, such as the row counts and XYforiGrandi, are not filled by this class.
    ''' </summary>
    <Serializable()> Structure DatiAluCorrente
        Dim versione As String
        Dim azienda As String
        Dim ImgAzienda As String

        Dim tipoALU As tipiALU
        Dim denominazioneGenerale As String
        Dim DenominazioneGeneraleLingua() As String

        Dim imgALUtipo As String

        Dim denominazioneALU As String
        Dim DenominazioneALULingua() As String
        Dim codice As String
        Dim altezzaFondello As Single
        Dim larghezzaFondello As Single
        Dim spessoreFondello As Single
        Dim LunghezzaAla As Single
        Dim SpessoreAla As Single
        Dim imgALU As String
        Dim dxf2DALU As String
        Dim dxf3DALU As String
        Dim img1ForiTotReportALU As String
        Dim img2ForiParReportALU As String
        Dim TipoDistribuzioneFissaggioCorrenteFondello As fissaggioFondello ' tipoFissaggio
        Dim noColonneForiFondello As Short
        Dim interasseColonneFissanteFondello As Single
        Dim noRigheForiFondello As Short
        Dim interassiRigheFissanteFondello As Single
        Dim numeroFissantiFondello As Short
        Dim XYforiPiccoli() As coordinate
        Dim XYforiPiccoliParziale() As coordinate
        Dim XYforiGrandi() As coordinate
        Dim codiceFissanteFondello As String
        Dim tipoFissanteFondello As tipoFerramenta
        Dim nomeFissanteFondello As String
        Dim dFissanteFondello As Single
        Dim LfissanteFondello As Single
        Dim imgFissanteFondello As String

        Dim DistribuzioneFissaggioAssunta As fissaggioFondello ' tipoFissaggio

        Dim codiceFissanteAla As String
        Dim tipoFissantiAla As tipoFerramenta
        Dim nomeFissanteAla As String
        Dim noConsigliato As Short
        Dim iVariabile As Boolean
        Dim DaETA As Boolean
        Dim numeroFissantiAla As Short
        Dim interasseRigheFissanteAla As Single
        Dim daBordoLaterale As Single
        Dim daBordoFrontale As Single
        Dim dFissanteAla As Single
        Dim LfissanteAla As Single
        Dim imgFissanteAla As String


        Dim XcentroRotazioneDaFondello As Single
        Dim caricamentoCompleto As Boolean

    End Structure

    ''' <summary>
    ''' Values run from MINI = 0 to MAXIconFori = 4 and match positions in ArcCat.catalogo when set
    ''' through indexTipoALUCorrente.
    ''' </summary>
    Public Enum tipiALU
        MINI
        MIDIsenzaFori
        MIDIconFori
        MAXIsenzaFori
        MAXIconFori
    End Enum
    ''' <summary>
    ''' Content of the index file; NomiFileCat is read by catalogue position to find the file that
    ''' caricaCataloghi loads.
    ''' </summary>
    <Serializable()> Public Structure ArcIndiceCat
        Dim nCat As Short
        Dim versione() As String
        Dim IndiceAziende() As String
        Dim NomiFileCat() As String
    End Structure
    ''' <summary>
    ''' Content of one catalogue file; its header fields are copied into ALUCorrente and catalogo is
    ''' indexed by indexTipoALUCorrente.
    ''' </summary>
    <Serializable()> Public Structure ArcCat
        Dim versione As String
        Dim azienda As String
        Dim ImgAzienda As String
        Dim nProdotti As Short

        Dim catalogo() As cataloghi
    End Structure
    ''' <summary>
    ''' One product type; ALU holds its products, indexed by indexALUCorrente.
    ''' </summary>
    <Serializable()> Public Structure cataloghi
        Dim Imgscarpa As String

        Dim DenominazioneALU As String
        Dim nlingue As Short
        Dim DenominazioneALULingua() As String
        Dim FileGraph As String
        Dim nALU As Short
        Dim possibileInclinata As Boolean
        Dim Lstecca As Single

        Dim ALU() As datiALU


    End Structure
    ''' <summary>
    ''' One product; most of its scalar fields are copied one to one into ALUCorrente when it is
    ''' selected.
    ''' </summary>
    <Serializable()> Public Structure datiALU
        Dim tipo As tipiALU
        Dim denominazione As String
        Dim DenominazioneALULingua() As String
        Dim codice As String
        Dim altezzaFondello As Single
        Dim larghezzaFondello As Single
        Dim spessoreFondello As Single
        Dim LunghezzaAla As Single
        Dim SpessoreAla As Single

        Dim fondello As datiForiFondello
        Dim ala As datiForiAla
        Dim img As String
        Dim dxf2DALU As String
        Dim dxf3DALU As String
        Dim img1reportALU As String
        Dim img2reportALU As String

    End Structure
    <Serializable()> Public Structure datiForiAla
        Dim noFissanti As Short
        Dim fissanti() As datiFissantiAla
    End Structure
    ''' <summary>
    ''' This class reads only noColonne, interassi, fissanti and the two small-hole coordinate
    ''' lists.
    ''' </summary>
    <Serializable()> Public Structure datiForiFondello
        Dim noColonne As Short
        Dim interassi() As Single
        Dim noForiPieno As Short
        Dim interasseForiPieno As Single
        Dim noForiParziale As Short
        Dim interasseForiParziale As Single

        Dim noFissanti As Short
        Dim fissanti() As datiFissantiFondello
        Dim XYforiPiccoli() As coordinate
        Dim XYforiPiccoliParziale() As coordinate
        Dim XYforiGrandi() As coordinate
    End Structure
    <Serializable()> Public Structure coordinate
        Dim x As Single
        Dim y As Single
    End Structure
    ''' <summary>
    ''' L lists the available lengths; indexLFissanteCorrenteFondello picks one by position.
    ''' </summary>
    <Serializable()> Public Structure datiFissantiFondello
        Dim tipo As tipoFerramenta
        Dim nome As String
        Dim d As Single
        Dim noLpossibili As Short
        Dim L() As Single
    End Structure

    ''' <summary>
    ''' Copied field by field when indexFissanteCorrenteALA is set; iMinDaETA, iMaxDaETA and img are
    ''' not copied.
    ''' </summary>
    <Serializable()> Public Structure datiFissantiAla
        Dim tipo As tipoFerramenta
        Dim nome As String
        Dim iVariabile As Boolean
        Dim DaETA As Boolean
        Dim iMinDaETA As Single
        Dim iMaxDaETA As Single
        Dim iFisso As Single
        Dim daBordoLaterale As Single
        Dim daBordoFrontale As Single
        Dim d As Single
        Dim noConsigliato As Short
        Dim img As String
    End Structure

    ''' <summary>
    ''' Numbering starts at 1, so a zero-initialized tipoFerramenta field matches no member.
    ''' </summary>
    <Serializable()> Public Enum tipoFerramenta
        ChiodoLiscio = 1
        ChiodoAderenzaMigliorata = 2
        PernoAcciaio = 3 'd10 4 ferri per lato Ala2
        Bullone = 4
        vite = 5
        Cambretta = 6
        BulloneCalibrato = 7
        Tassello = 8
        spinottoAutoforante = 9
    End Enum

End Class
