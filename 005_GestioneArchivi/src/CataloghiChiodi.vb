Imports System.IO.Path
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports cls_Materiali
<Serializable()>
Public Class CataloghiChiodi
    ''' <summary>
    ''' Archive of the currently loaded catalog file. caricaCataloghi replaces it as a whole, and
    ''' the selection properties below read from it.
    ''' </summary>
    Public ArchivioCatalogi As ArcCat

    ''' <summary>
    ''' Index of the available catalog files, read from nomeIndice in DirCataloghi. Its NomiFileCat
    ''' entries name the files that indexCatalogoCorrente loads.
    ''' </summary>
    Public IndiceCataloghi As ArcIndiceCat

    Private indexCatalogoCorrente_ As Short
    Private indexTipoChiodoCorrente_ As Short
    Private indexChiodoCorrente_ As Short

    ''' <summary>
    ''' Flattened copy of the selected product type and nail, filled in two steps by the
    ''' indexTipoChiodoCorrente and indexChiodoCorrente setters.
    ''' </summary>
    Public chiodoCorrente As datiChiodoSelezionato
    ''' <summary>
    ''' Prefix joined to file names by plain concatenation, so it must already end with a path
    ''' separator.
    ''' </summary>
    Public DirCataloghi As String
    Public nomeIndice As String = "IndiceChiodi.Viv"

    ''' <summary>
    ''' Reads only the index; no catalog is loaded until indexCatalogoCorrente is set.
    ''' </summary>
    Sub New(DirC As String)
        DirCataloghi = DirC
        caricaIndice()
    End Sub
    ''' <summary>
    ''' Loads one catalog file directly without reading the index, so IndiceCataloghi stays at its
    ''' default value.
    ''' </summary>
    Sub New(DirC As String, fileCat As String)
        DirCataloghi = DirC
        caricaCataloghi(fileCat)
    End Sub


    ''' <summary>
    ''' A missing index file is ignored silently and leaves IndiceCataloghi at its default; any
    ''' other read or deserialization error shows a message instead of propagating.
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
    ''' The value is stored in a Short field, so a fractional value is rounded to a whole index.
    ''' Setting it immediately loads the catalog file named at that position of NomiFileCat.
    ''' </summary>
    Property indexCatalogoCorrente As Single
        Get
            indexCatalogoCorrente = indexCatalogoCorrente_
        End Get
        Set(value As Single)
            indexCatalogoCorrente_ = value
            Dim nomefile As String
            nomefile = IndiceCataloghi.NomiFileCat(indexCatalogoCorrente_)
            caricaCataloghi(nomeFile)
        End Set
    End Property
    ''' <summary>
    ''' Copies the type-level fields of catalogo(index) into chiodoCorrente. It must be set after a
    ''' catalog is loaded and before indexChiodoCorrente, which reads the type index kept here.
    ''' Arrays such as DenominazioneChiodiLingua are assigned by reference, so they are shared with
    ''' the archive.
    ''' </summary>
    Property indexTipoChiodoCorrente As Single
        Get
            indexTipoChiodoCorrente = indexTipoChiodoCorrente_
        End Get
        Set(value As Single)
            indexTipoChiodoCorrente_ = value
            chiodoCorrente.azienda = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).azienda
            chiodoCorrente.ImgMarchio = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).ImgMarchio
            chiodoCorrente.DenominazioneChiodi = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).DenominazioneChiodi
            chiodoCorrente.nlingue = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).nlingue
            chiodoCorrente.DenominazioneChiodiLingua = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).DenominazioneChiodiLingua
            chiodoCorrente.DenominazioneCortaChiodiLingua = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).DenominazioneCortaChiodiLingua
            chiodoCorrente.FileGraph = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).FileGraph
        End Set
    End Property
    ''' <summary>
    ''' Copies the nail-level fields of chiodi(value) within the current type into chiodoCorrente,
    ''' leaving the type-level fields set earlier untouched.
    ''' </summary>
    Property indexChiodoCorrente() As Single
        Get
            indexChiodoCorrente = indexChiodoCorrente_
        End Get
        Set(value As Single)
            indexChiodoCorrente_ = value
            chiodoCorrente.denominazione = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).denominazione
            chiodoCorrente.codice = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).codice
            chiodoCorrente.Dchiodo = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).Dchiodo
            chiodoCorrente.Lchiodo = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).Lchiodo
            chiodoCorrente.LefficaceChiodo = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).LefficaceChiodo
            chiodoCorrente.Dtesta = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).Dtesta
            chiodoCorrente.indexAcciaio = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).indexAcciaio
            chiodoCorrente.fuk = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).fuk
            chiodoCorrente.img = ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_).chiodi(value).img

        End Set
    End Property


    ''' <summary>
    ''' On failure the message is shown and ArchivioCatalogi keeps its previous content, since the
    ''' assignment is never reached.
    ''' </summary>
    Sub caricaCataloghi(nomeFileCatalogo As String)
        Try
            Using FsS As New FileStream(DirCataloghi & nomeFileCatalogo, FileMode.Open)
                Dim bf As New BinaryFormatter
                ArchivioCatalogi = CType(bf.Deserialize(FsS), ArcCat)
            End Using
        Catch
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Picks the nail of the current type whose Lchiodo equals lung exactly. With several equal
    ''' lengths the last one wins, and with none the index falls back to 0. Example: lengths 60, 80,
    ''' 100 and lung 80 give index 1. Assigning through the property also refreshes chiodoCorrente.
    ''' </summary>
    Sub settaIndiceDaLunghezza(lung As Single)
        Dim i As Integer
        Dim ind As Short
        With ArchivioCatalogi.catalogo(indexTipoChiodoCorrente_)
            For i = 0 To .Nchiodi - 1
                If lung = .chiodi(i).Lchiodo Then
                    ind = i
                End If
            Next
        End With
        indexChiodoCorrente = ind
    End Sub

    ''' <summary>
    ''' Layout of a catalog file as written by BinaryFormatter; field names and types must stay
    ''' unchanged or existing files will no longer deserialize.
    ''' </summary>
    <Serializable()> _
    Structure ArcCat
        Public versione As String
        Public azienda As String
        Public ImgAzienda As String
        Public nProdotti As Short
        Public catalogo() As cataloghi
    End Structure

    ''' <summary>
    ''' Layout of the index file, also read through BinaryFormatter, so the same rule on unchanged
    ''' fields applies.
    ''' </summary>
    <Serializable()> _
    Structure ArcIndiceCat
        Public nCat As Short
        Public versione() As String
        Public IndiceAziende() As String
        Public NomiFileCat() As String
    End Structure

    <Serializable()> _
    Structure cataloghi
        Public azienda As String
        Public ImgMarchio As String
        Public DenominazioneChiodi As String
        Public nlingue As Short
        Public DenominazioneChiodiLingua() As String
        Public DenominazioneCortaChiodiLingua() As String
        Public FileGraph As String
        Public Nchiodi As Short
        Public chiodi() As datiChiodo
    End Structure

    <Serializable()> _
    Structure datiChiodo
        Public denominazione As String
        Public codice As String
        Public Dchiodo As Single    'diametro
        Public Lchiodo As Single     'lunghezza
        Public LefficaceChiodo As Single     'lunghezza efficace
        Public Dtesta As Single     'diametro testa
        Public indexAcciaio As Short
        Public fuk As Single
        Public img As String
    End Structure

    ''' <summary>
    ''' Combines one cataloghi entry's type fields with one datiChiodo, so callers read a single
    ''' record for the whole selection.
    ''' </summary>
    <Serializable()> _
    Structure datiChiodoSelezionato
        Public azienda As String
        Public ImgMarchio As String
        Public DenominazioneChiodi As String
        Public nlingue As Short
        Public DenominazioneChiodiLingua() As String
        Public DenominazioneCortaChiodiLingua() As String
        Public FileGraph As String
        Public denominazione As String
        Public codice As String
        Public Dchiodo As Single    'diametro
        Public Lchiodo As Single     'lunghezza
        Public LefficaceChiodo As Single     'lunghezza efficace
        Public Dtesta As Single     'diametro testa
        Public indexAcciaio As Short
        Public fuk As Single
        Public img As String
    End Structure

End Class
