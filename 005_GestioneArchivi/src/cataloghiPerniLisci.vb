Imports System.IO.Path
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports cls_Materiali

<Serializable()> _
Public Class cataloghiPerniLisci
    Public IndiceCataloghi As ArcIndiceCat
 
    ''' <summary>
    ''' Loaded catalog; after a failed load it keeps its previous content.
    ''' </summary>
    Public ArchivioCatalogi As ArcCat
    Private indexCatalogoCorrente_ As Short
    Private indexTipoPernoCorrente_ As Short
    Private indexPernoCorrente_ As Short
    ''' <summary>
    ''' Current selection. Every setter refreshes the catalog-level fields, but only
    ''' settaIndiceDaDescrizione sets Perno.
    ''' </summary>
    Public PernoLiscioCorrente As DatiPernoCorrente
    Private DirCataloghi As String
    ''' <summary>
    ''' Records whether the last caricaCataloghi call succeeded. It is excluded from serialization,
    ''' so a deserialized instance reads False.
    ''' </summary>
    <NonSerialized()> Private catalogoCaricato_ As Boolean
    ''' <summary>
    ''' Private, so the index file name cannot be changed from outside.
    ''' </summary>
    Private nomeIndice As String = "IndicePerniLisci.Viv"
 
    Sub New(DirC As String)
        DirCataloghi = DirC
        caricaIndice()
    End Sub
    ''' <summary>
    ''' Loads one catalog without reading the index, so IndiceCataloghi stays at its default.
    ''' </summary>
    Sub New(DirC As String, fileCat As String)
        DirCataloghi = DirC
        caricaCataloghi(fileCat)
    End Sub

    ''' <summary>
    ''' A missing index file is ignored silently; other errors show a message.
    ''' </summary>
    Sub caricaIndice()
        Try
            Using FsS As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim bf As New BinaryFormatter
                IndiceCataloghi = CType(bf.Deserialize(FsS), ArcIndiceCat)
            End Using
        Catch ex As FileNotFoundException
        Catch
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The flag is cleared first and set only after deserialization succeeds, so callers can tell a
    ''' failed load from a good one.
    ''' </summary>
    Sub caricaCataloghi(nomeFileCatalogo As String)
        catalogoCaricato_ = False
        Try
            Using FsS As New FileStream(DirCataloghi & nomeFileCatalogo, FileMode.Open)
                Dim bf As New BinaryFormatter
                ArchivioCatalogi = CType(bf.Deserialize(FsS), ArcCat)
            End Using
            catalogoCaricato_ = True
        Catch
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the previous position so that a failed load restores it, keeping the index in step
    ''' with the unchanged ArchivioCatalogi. On success it copies azienda, versione and ImgAzienda
    ''' of the new catalog into PernoLiscioCorrente.
    ''' </summary>
    Property indexCatalogoCorrente As Single
        Get
            indexCatalogoCorrente = indexCatalogoCorrente_
        End Get
        Set(value As Single)
            Dim indicePrecedente = indexCatalogoCorrente_
            indexCatalogoCorrente_ = value
            Dim nomefile As String
            nomefile = IndiceCataloghi.NomiFileCat(indexCatalogoCorrente_)
            caricaCataloghi(nomeFile)
            If Not catalogoCaricato_ Then
                indexCatalogoCorrente_ = indicePrecedente
                Exit Property
            End If
            With PernoLiscioCorrente
                .azienda = ArchivioCatalogi.azienda
                .versione = ArchivioCatalogi.versione
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
            End With
        End Set
    End Property
    ''' <summary>
    ''' Stores the product type index without a range check and refreshes only the catalog-level
    ''' fields; Perno is left unchanged.
    ''' </summary>
    Property indexTipoPernoCorrente As Short
        Get
            indexTipoPernoCorrente = indexTipoPernoCorrente_
        End Get
        Set(value As Short)
            indexTipoPernoCorrente_ = value
            With PernoLiscioCorrente
                .azienda = ArchivioCatalogi.azienda '  nome catalogo
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
                .versione = ArchivioCatalogi.versione
            End With
        End Set
    End Property

    ''' <summary>
    ''' Finds the perno of the current type whose denominazione equals desc, with the last match
    ''' winning. When none matches, nothing changes.
    ''' </summary>
    Sub settaIndiceDaDescrizione(desc As String)
        Dim indice As Short = -1
        Dim i As Integer
        With ArchivioCatalogi.catalogo(indexTipoPernoCorrente_)
            For i = 0 To .nPerniLisci - 1
                If desc = .PerniLisci(i).denominazione Then
                    indice = i
                End If
            Next
        End With
        If indice = -1 Then Exit Sub
        indexPernoCorrente_ = indice
        With PernoLiscioCorrente
            .azienda = ArchivioCatalogi.azienda '  nome catalogo
            .ImgAzienda = ArchivioCatalogi.ImgAzienda
            .versione = ArchivioCatalogi.versione
            .Perno = ArchivioCatalogi.catalogo(indexTipoPernoCorrente_).PerniLisci(indexPernoCorrente_)
        End With
    End Sub
    ''' <summary>
    ''' Selects the product type whose diametro equals d exactly, with the last match winning.
    ''' Example: types with diametro 12, 16, 20 and d 16 give index 1. With no match the stored
    ''' index is -1.
    ''' </summary>
    Sub settaCatalogoDaDiametro(d As Single)
        Dim cat As Short = -1
        Dim i As Integer
        With ArchivioCatalogi
            For i = 0 To .nProdotti - 1
                If d = .catalogo(i).diametro Then
                    cat = i
                End If
            Next
        End With
        indexTipoPernoCorrente_ = cat
        With PernoLiscioCorrente
            .azienda = ArchivioCatalogi.azienda '  nome catalogo
            .ImgAzienda = ArchivioCatalogi.ImgAzienda
            .versione = ArchivioCatalogi.versione
        End With

    End Sub
    
    ''' <summary>
    ''' Layout of a catalog file for BinaryFormatter; fields must stay as they are for existing
    ''' files to be read.
    ''' </summary>
    <Serializable()> _
    Structure ArcCat
        Public versione As String
        Public azienda As String
        Public ImgAzienda As String
        Public nProdotti As Short
        Public catalogo() As cataloghi
    End Structure

    <Serializable()> _
    Structure ArcIndiceCat
        Public nCat As Short
        Public versione() As String
        Public IndiceAziende() As String
        Public NomiFileCat() As String
    End Structure

    <Serializable()> _
    Structure DatiPernoCorrente
        Public versione As String
        Public azienda As String
        Public ImgAzienda As String
        Public Perno As datiPerniLisci
    End Structure

    ''' <summary>
    ''' One product type of a given diametro, holding nPerniLisci entries in PerniLisci that
    ''' settaIndiceDaDescrizione scans.
    ''' </summary>
    <Serializable()> _
    Structure cataloghi
        Public ImgPerno As String
        Public DenominazionePerni As String
        Public nlingue As Short
        Public DenominazionePerniLingua() As String
        Public DenominazioneCortaPerniLingua() As String
        Public FileGraph As String
        Public nPerniLisci As Short
        Public diametro As Single
        Public PerniLisci() As datiPerniLisci
    End Structure

    <Serializable()> _
    Structure datiPerniLisci
        Public denominazione As String
        Public codice As String
        Public diametro As Single
        Public lunghezza As Single
        Public indexTipoAcciaio As Short
        Public fuk As Single
        Public imgPerno As String
    End Structure

    <Serializable()> _
    Enum tipoFerramenta As Integer
        ChiodoLiscio = 1      '   fi=6-8-10
        ChiodoAderenzaMigliorata = 2   'rnd 3-4-5-6-7-8-9-10-12
        PernoAcciaio = 3
        Bullone = 4
        vite = 5
        Cambretta = 6
        BulloneCalibrato = 7
        Tassello = 8
        spinottoAutoforante = 9
    End Enum

End Class
