Imports System.IO.Path
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports cls_Materiali
<Serializable()> _
Public Class CataloghiViti
    ''' <summary>
    ''' Currently loaded catalog, replaced whole by caricaCataloghi and read by every selection
    ''' member below.
    ''' </summary>
    Public ArchivioCatalogi As ArcCat
    Public IndiceCataloghi As ArcIndiceCat
    ''' <summary>
    ''' Catalog position in the index; positions start at 1 here, matching the 1 To nCat searches.
    ''' </summary>
    Private IndexCatalogoCorrente_ As Short
    Private IndexTipoViteCorrente_ As Short
    Private IndexViteCorrente_ As Short
    Public indexSelezioneTipoVite As Short
    ''' <summary>
    ''' Copy of the selected type's display fields plus the chosen screw, filled by the
    ''' IndexViteCorrente setters and SettaIndexViteCorrenteDaCaratteristiche.
    ''' </summary>
    Public viteCorrente As datiViteCorrente
    ''' <summary>
    ''' Joined to file names by concatenation, so it must end with a path separator.
    ''' </summary>
    Private DirCataloghi As String
    Public nomeIndice As String = "IndiceViti.Viv"

    Sub New(DirC As String)
        DirCataloghi = DirC
        caricaIndice()
    End Sub
    Sub New(DirC As String, fileCat As String)
        DirCataloghi = DirC

        caricaCataloghi(fileCat)
    End Sub

    ''' <summary>
    ''' Any failure, including a missing file, is swallowed without a message, leaving
    ''' IndiceCataloghi at its default value.
    ''' </summary>
    Sub caricaIndice()
        Try
            Using FsS As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
                Dim bf As New BinaryFormatter
                IndiceCataloghi = CType(bf.Deserialize(FsS), ArcIndiceCat)
            End Using
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Converts the 1-based catalog position to a 0-based combo box position: catalog 3 maps to
    ''' item 2.
    ''' </summary>
    ReadOnly Property IndexSelezioneCatalogoCorrente As Single 'ritorna l'indice del catalogo corrente -1
        Get
            IndexSelezioneCatalogoCorrente = IndexCatalogoCorrente_ - 1
        End Get

    End Property

    ''' <summary>
    ''' Rounded to a whole Short when stored; the setter loads the file named by NomiFileCat at that
    ''' position right away.
    ''' </summary>
    Property IndexCatalogoCorrente As Single
        Get
            IndexCatalogoCorrente = IndexCatalogoCorrente_

        End Get
        Set(value As Single)
            IndexCatalogoCorrente_ = value
            Dim nomefile As String = IndiceCataloghi.NomiFileCat(IndexCatalogoCorrente_)
            caricaCataloghi(nomeFile)
        End Set
    End Property
    ''' <summary>
    ''' Searches positions 1 to nCat and keeps the last name match. On a hit it stores the position,
    ''' selects item ind - 1 in cmb and loads that catalog file. On a miss the position becomes 0
    ''' and False is returned.
    ''' </summary>
    Function SettaIndexCatalogoCorrenteDaNome(cmb As ComboBox, nome As String) As Boolean
        Dim i As Short
        Dim ind As Short = -1

        For i = 1 To IndiceCataloghi.nCat
            If IndiceCataloghi.IndiceAziende(i) = nome Then ind = i
        Next
        If ind > 0 Then
            IndexCatalogoCorrente_ = ind
            cmb.SelectedIndex = ind - 1
            Dim nomefile As String = IndiceCataloghi.NomiFileCat(IndexCatalogoCorrente_)
            caricaCataloghi(nomeFile)
            Return True
        Else
            IndexCatalogoCorrente_ = 0
            MessageBox.Show("Nell' archivio non esiste il catalogo cercato")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same search as above but without side effects; -1 means no catalog has that name.
    ''' </summary>
    Function TornaIndexCatalogoCorrenteDaNome(nome As String) As Short
        Dim i As Short
        Dim ind As Short = -1

        For i = 1 To IndiceCataloghi.nCat
            If IndiceCataloghi.IndiceAziende(i) = nome Then ind = i
        Next
        Return ind
    End Function

    ''' <summary>
    ''' Searches the screws of the current type by denominazione, 0-based; the last match wins and
    ''' -1 means none.
    ''' </summary>
    Function TornaIndexViteDaNome(nome As String) As Short
        Dim i As Short
        Dim ind As Short = -1

        For i = 0 To ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).nViti - 1
            If ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).vite(i).denominazione = nome Then ind = i
        Next
        Return ind
    End Function


    ''' <summary>
    ''' Plain index store with no lookup and no catalog access; a fractional value is rounded.
    ''' </summary>
    Property IndexTipoViteCorrente As Single
        Get
            IndexTipoViteCorrente = IndexTipoViteCorrente_
        End Get
        Set(value As Single)
            IndexTipoViteCorrente_ = value
        End Set
    End Property
    ''' <summary>
    ''' Selects a type by its SiglaTipo: the assigned string is compared with each catalogo entry
    ''' and the last match wins. The tipo argument is not read. On a miss the index resets to 0, the
    ''' first type, and a message is shown. The getter returns the index converted to a string.
    ''' </summary>
    Property IndexTipoViteCorrente(tipo As String) As String
        Get
            Return IndexTipoViteCorrente_
        End Get
        Set(ByVal value As String)
            Dim tmp As Short = -1
            Dim i As Short
            For i = 0 To ArchivioCatalogi.nProdotti - 1
                If ArchivioCatalogi.catalogo(i).SiglaTipo = value Then
                    tmp = i
                End If
            Next
            If tmp >= 0 Then
                IndexTipoViteCorrente_ = tmp
            Else
                IndexTipoViteCorrente_ = 0
                MessageBox.Show("Nel catalogo non esiste il tipo di vite cercata")

            End If
        End Set
    End Property
    ''' <summary>
    ''' Same lookup as the SiglaTipo property, but it also selects row tmp in cmb, so the combo box
    ''' rows must follow catalogo order. Returns whether the type was found.
    ''' </summary>
    Function SettaIndexTipoVitiCorrenteDaNome(cmb As ComboBox, tipo As String) As Boolean
        Dim i As Short
        Dim tmp As Short = -1

        For i = 0 To ArchivioCatalogi.nProdotti - 1
            If ArchivioCatalogi.catalogo(i).SiglaTipo = tipo Then
                tmp = i
            End If
        Next
        If tmp >= 0 Then
            IndexTipoViteCorrente_ = tmp
            cmb.SelectedIndex = tmp
            Return True
        Else
            IndexTipoViteCorrente_ = 0
            MessageBox.Show("Nel catalogo non esiste il tipo di vite cercata")
            Return False
        End If

    End Function
    ''' <summary>
    ''' Fills viteCorrente from the current type and its screw at position value;
    ''' IndexTipoViteCorrente must already point at the right type.
    ''' </summary>
    Property IndexViteCorrente As Single
        Get
            IndexViteCorrente = IndexViteCorrente_
        End Get
        Set(value As Single)
            IndexViteCorrente_ = value
            viteCorrente.SiglaTipo = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).SiglaTipo
            viteCorrente.ImgMarchio = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).ImgMarchio
            viteCorrente.DenominazioneViti = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).DenominazioneViti
            viteCorrente.DenominazioneVitiLingua = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).DenominazioneVitiLingua
            viteCorrente.FileGraph = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).FileGraph
            viteCorrente.vite = ArchivioCatalogi.catalogo(IndexTipoViteCorrente).vite(value)
        End Set
    End Property

    ''' <summary>
    ''' Assigning a length selects the screw of the current type whose Dfiletto equals diametro and
    ''' whose Lvite equals the assigned value. Both are compared exactly and the last match wins.
    ''' Example: diametro 8 and lunghezza 120 pick the entry with Dfiletto 8 and Lvite 120.
    ''' </summary>
    Property IndexViteCorrente(diametro As Single) As Single
        Set(ByVal lunghezza As Single)
            Dim i As Short
            IndexViteCorrente_ = -1
            For i = 0 To ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).nviti - 1
                With ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).vite(i)
                    If .Dfiletto = diametro And .Lvite = lunghezza Then IndexViteCorrente_ = i
                End With
            Next
            ' On a miss the screw index stays -1, the type index resets to 0 and viteCorrente
            ' keeps its previous content.
            If IndexViteCorrente_ = -1 Then
                IndexTipoViteCorrente_ = 0
                MessageBox.Show("Nel catalogo non esiste la vite cercata")
                Exit Property
            End If
            viteCorrente.SiglaTipo = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).SiglaTipo
            viteCorrente.ImgMarchio = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).ImgMarchio
            viteCorrente.DenominazioneViti = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).DenominazioneViti
            viteCorrente.DenominazioneVitiLingua = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).DenominazioneVitiLingua
            viteCorrente.FileGraph = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).FileGraph
            viteCorrente.vite = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).vite(IndexViteCorrente_)

        End Set
        Get
            Return IndexViteCorrente_
        End Get

    End Property

    ''' <summary>
    ''' Same lookup as the IndexViteCorrente(diametro) setter, but it also selects the matching row
    ''' in cmb, which must list the screws in array order. Returns -1 when a screw was found and 0
    ''' when none was, so callers treat -1 as success.
    ''' </summary>
    Function SettaIndexViteCorrenteDaCaratteristiche(cmb As ListBox, diametro As Single, lunghezza As Single) As Single
        Dim i As Short
        IndexViteCorrente_ = -1
        For i = 0 To ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).nviti - 1
            With ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).vite(i)
                If .Dfiletto = diametro And .Lvite = lunghezza Then IndexViteCorrente_ = i
            End With
        Next
        If IndexViteCorrente_ = -1 Then
            IndexTipoViteCorrente_ = 0
            MessageBox.Show("Nel catalogo non esiste la vite cercata")
            Return 0
        End If
        viteCorrente.SiglaTipo = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).SiglaTipo
        viteCorrente.ImgMarchio = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).ImgMarchio
        viteCorrente.DenominazioneViti = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).DenominazioneViti
        viteCorrente.DenominazioneVitiLingua = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).DenominazioneVitiLingua
        viteCorrente.FileGraph = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).FileGraph
        viteCorrente.vite = ArchivioCatalogi.catalogo(IndexTipoViteCorrente_).vite(IndexViteCorrente_)

        cmb.SelectedIndex = IndexViteCorrente_

        Return -1
    End Function

    ''' <summary>
    ''' On failure ArchivioCatalogi keeps its previous content because the assignment is not
    ''' reached.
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
    ''' Layout of a catalog file for BinaryFormatter; renaming or retyping fields stops existing
    ''' files from being read.
    ''' </summary>
    <Serializable()> _
    Structure ArcCat
        Public versione As String
        Public nProdotti As Short
        Public catalogo() As cataloghi
        Public azienda As String
        Public ImgAzienda As String
    End Structure

    <Serializable()> _
    Structure ArcIndiceCat
        Public nCat As Short
        Public versione() As String
        Public IndiceAziende() As String
        Public NomiFileCat() As String
    End Structure

    ''' <summary>
    ''' One product type: shared descriptive fields plus Nviti screws in Vite, which the selection
    ''' loops scan from 0 to Nviti - 1.
    ''' </summary>
    <Serializable()> _
    Structure cataloghi
        Public SiglaTipo As String
        Public ImgMarchio As String
        Public DenominazioneViti As String
        Public PossibiliAccoppiamenti As String
        Public nlingue As Short
        Public DenominazioneVitiLingua() As String
        Public FileGraph As String
        Public Nviti As Short
        Public Vite() As viti
        Public tipoViti As tipi
        Public possibiliConnessi As String
        Public D1CG As Boolean
        Public docD1CG As String
        Public moltD1CG As Single
        Public D2CG As Boolean
        Public docD2CG As String
        Public moltD2CG As Single

    End Structure

    <Serializable()> _
       Structure datiViteCorrente
        Public SiglaTipo As String
        Public ImgMarchio As String
        Public DenominazioneViti As String
        Public DenominazioneVitiLingua() As String
        Public FileGraph As String
        Public vite As viti
    End Structure

    ''' <summary>
    ''' Numbered from 1, so a cataloghi entry whose tipoViti was never assigned holds 0, which
    ''' matches no member.
    ''' </summary>
    <Serializable()> _
    Enum tipi As Integer
        tuttoFiletto = 1
        doppioFiletto = 2
        normali = 3
        tirafondi = 4
    End Enum


    <Serializable()> _
    Structure viti
        Public denominazione As String
        Public codice As String
        Public Dnominale As Single
        Public Lvite As Single
        Public Dgambo As Single
        Public Dnucleo As Single
        Public Dfiletto As Single
        Public Dtesta As Single
        Public Lfiletto As Single
        Public fuk As Single
        Public Drond As Single
        Public LfilettoLatoTesta As Single
        Public LfilettoLatoPunta As Single
    End Structure

End Class
