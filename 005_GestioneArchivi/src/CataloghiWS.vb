''' <summary>
''' Loads catalogs of self-drilling pins with BinaryFormatter from a directory and keeps the current
''' selection in WScorrente. The one-argument constructor reads the index file IndiceWS.Viv; the
''' two-argument one loads a single catalog file directly. Setting indexCatalogoCorrente takes a
''' file name from the index, loads that catalog and copies its company fields into WScorrente.
''' indexTipoWSCorrente then picks an entry of catalogo, and settaWSDaIndice or
''' settaIndiceDaDescrizione pick a pin inside it. Each step needs the previous one, because each
''' indexes into data the earlier step loaded.
''' </summary>
<Serializable> Public Class CataloghiWS
    ''' <summary>
    ''' Values after Cambretta are implicit and continue the count, so BulloneCalibrato is 7,
    ''' Tassello 8 and spinottoAutoforante 9.
    ''' </summary>
    <Serializable> Public Enum tipoFerramenta
        ChiodoLiscio = 1
        ChiodoAderenzaMigliorata = 2
        PernoAcciaio = 3
        Bullone = 4
        vite = 5
        Cambretta = 6
        BulloneCalibrato
        Tassello
        spinottoAutoforante
    End Enum
#Region "Strutture dati"
    ''' <summary>
    ''' Parallel arrays indexed by catalog position; NomiFileCat(i) is the file name that the
    ''' indexCatalogoCorrente setter appends to DirCataloghi.
    ''' </summary>
    <Serializable> Public Structure ArcIndiceCat
        Dim nCat As Short
        Dim versione() As String
        Dim IndiceAziende() As String
        Dim NomiFileCat() As String
    End Structure
    <Serializable> Public Structure cataloghi
        Dim Imgscarpa As String
        Dim DenominazionePerni As String
        Dim FileGraph As String
        Dim nPerniAutoforanti As Short
        ''' <summary>
        ''' nPerniAutoforanti, not the array length, bounds the search loop in
        ''' settaIndiceDaDescrizione.
        ''' </summary>
        Dim PerniAutoforanti() As datiPerniAutoforanti
    End Structure
    <Serializable> Public Structure ArcCat
        Dim versione As String
        Dim azienda As String
        Dim ImgAzienda As String
        Dim nProdotti As Short
        ''' <summary>
        ''' Indexed by indexTipoWSCorrente_ in every method that fills WScorrente.WS.
        ''' </summary>
        Dim catalogo() As cataloghi
    End Structure
    <Serializable> Public Structure DatiWSCorrente
        Dim versione As String
        Dim azienda As String
        Dim ImgAzienda As String
        Dim WS As datiPerniAutoforanti
    End Structure

    <Serializable> Public Structure datiPerniAutoforanti
        Dim denominazione As String
        Dim codice As String
        Dim diametro As Single
        Dim lunghezza As Single
        Dim lunghezzaCalcolo As Single
        Dim Myk As Single
        Dim fuk As Single
        Dim tipoMinAcciaioPenetrabile As Jointlib.cls_S
        Dim tipoMaxAcciaioPenetrabile As Jointlib.cls_S
        Dim noSpessoriPossibili As Short
        Dim lame() As datiLameForabili
        Dim imgPerno As String
        Dim baseSupportata As Single
    End Structure

    <Serializable> Public Structure datiLameForabili
        Dim spessore As Single
        Dim noMassimo As Short
    End Structure
#End Region
    Public IndiceCataloghi As ArcIndiceCat
    Public ArchivioCatalogi As ArcCat
    Private indexCatalogoCorrente_ As Short
    Private indexTipoWSCorrente_ As Short
    Private indexWSCorrente_ As Short
    Public WScorrente As DatiWSCorrente
    Private DirCataloghi As String
    ''' <summary>
    ''' Not serialized, so it is False on any instance restored by deserialization until
    ''' caricaCataloghi succeeds.
    ''' </summary>
    <NonSerialized()> Private catalogoCaricato_ As Boolean
    Private nomeIndice As String = "IndiceWS.Viv"
    Sub New(ByVal DirC As String)
        DirCataloghi = DirC
        caricaIndice()
    End Sub
    Sub New(ByVal DirC As String, ByVal fileCat As String)
        DirCataloghi = DirC
        caricaCataloghi(fileCat)
    End Sub
    Public Sub caricaIndice()
        Try
            ' Paths are plain concatenation, so DirCataloghi must end with a separator: "C:\Cat"
            ' would open "C:\CatIndiceWS.Viv".
            Using scambio As New System.IO.FileStream(DirCataloghi + nomeIndice, IO.FileMode.Open)
            Dim valoreFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Me.IndiceCataloghi = valoreFormatter.Deserialize(scambio)
            End Using
        Catch ex As IO.FileNotFoundException
        Catch
            ' A missing index file is swallowed silently by the first Catch and leaves
            ' IndiceCataloghi at its defaults. Only other failures show the message.
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub caricaCataloghi(ByVal nomeFileCatalogo As String)
        catalogoCaricato_ = False
        Try
            Using scambio As New System.IO.FileStream(DirCataloghi + nomeFileCatalogo, IO.FileMode.Open)
            Dim valoreFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Me.ArchivioCatalogi = valoreFormatter.Deserialize(scambio)
            End Using
            ' Reached only when deserialization succeeded; the indexCatalogoCorrente setter reads
            ' this flag to decide whether to keep the new index.
            catalogoCaricato_ = True
        Catch
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Exposed as Single over a Short field. CShort rounds to the nearest value with halves to
    ''' even, so 2.5 selects catalog 2 and 3.5 selects catalog 4.
    ''' </summary>
    Public Property indexCatalogoCorrente() As Single
        Get
            Return indexCatalogoCorrente_
        End Get
        Set(value As Single)
            Dim indicePrecedente = indexCatalogoCorrente_
            indexCatalogoCorrente_ = CShort(value)
            ' Requires the index to be loaded and the value to be within NomiFileCat.
            Dim nomeFileCat As String = IndiceCataloghi.NomiFileCat(indexCatalogoCorrente_)
            caricaCataloghi(nomeFileCat)
            If Not catalogoCaricato_ Then
                ' On a failed load, ArchivioCatalogi was never reassigned, so restoring the old
                ' index keeps the two consistent.
                indexCatalogoCorrente_ = indicePrecedente
                Exit Property
            End If
            ' Only company data is refreshed here; WS keeps the previously selected pin until a
            ' type or pin is chosen.
            With WScorrente
                .azienda = ArchivioCatalogi.azienda
                .versione = ArchivioCatalogi.versione
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
            End With
        End Set
    End Property
    Public Property indexTipoWSCorrente() As Short
        Get
            Return indexTipoWSCorrente_
        End Get
        Set(value As Short)
            indexTipoWSCorrente_ = value
            With WScorrente
                .azienda = ArchivioCatalogi.azienda
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
                .versione = ArchivioCatalogi.versione
                ' Reuses the current pin index, which may have been chosen under a different type,
                ' so it must also be valid in the new entry.
                .WS = ArchivioCatalogi.catalogo(indexTipoWSCorrente_).PerniAutoforanti(indexWSCorrente_)
            End With
        End Set
    End Property
    Public Sub settaIndiceDaDescrizione(ByVal desc As String)
        Dim indice As Short = -1
        With ArchivioCatalogi.catalogo(indexTipoWSCorrente_)
            For i = 0 To .nPerniAutoforanti - 1
                ' The loop does not stop on a match, so with duplicate names the last one wins.
                If desc = .PerniAutoforanti(i).denominazione Then indice = i
            Next
            ' If no name matches, the selection and WScorrente stay unchanged.
            If indice = -1 Then Exit Sub
            indexWSCorrente_ = indice
            With WScorrente
                .azienda = ArchivioCatalogi.azienda
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
                .versione = ArchivioCatalogi.versione
                .WS = ArchivioCatalogi.catalogo(indexTipoWSCorrente_).PerniAutoforanti(indexWSCorrente_)
            End With
        End With
    End Sub
    Public Sub settaWSDaIndice(ByVal id As Short)
        ' The index is stored before the array access, so an out-of-range id throws with
        ' indexWSCorrente_ already changed.
        indexWSCorrente_ = id
        With WScorrente
            .azienda = ArchivioCatalogi.azienda
            .ImgAzienda = ArchivioCatalogi.ImgAzienda
            .versione = ArchivioCatalogi.versione
            .WS = ArchivioCatalogi.catalogo(indexTipoWSCorrente_).PerniAutoforanti(indexWSCorrente_)
        End With
    End Sub
End Class
