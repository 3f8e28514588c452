Imports Jointlib
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Loads a language-specific binary archive of battens (listoni) and insulation materials
''' (coibenti) into the shared structure archivi. The archive is exposed through indexed read-only
''' properties and can fill combo boxes. Add and delete methods edit archivi in memory and then
''' rewrite the whole file through aggiornaFileListoniCoibenti. The constructor must run first: it
''' sets the file path that every save reuses, and the label strings that SettaggioTipoCoibente
''' reads. If loading fails, erroreCaricamento is True and archivi keeps its default value, with
''' zero counts.
''' </summary>
<Serializable()> Public Class CaricaListoniCoibenti

    ''' <summary>
    ''' Minimum compression resistance at 10% for a rigid insulator: an R10 of 0.05 is classed
    ''' rigid, and 0.04 is classed soft.
    ''' </summary>
    Public Const RminCoibenteRigido As Double = 0.05 'Mpa

    Dim archivi As datiArchivi
    Dim nomeCatalogo As String
    Dim nomeFileCatalogo As String
    Public erroreCaricamento As Boolean
    ''' <summary>
    ''' Shared, so each new instance replaces the strings for all instances. Elements 1 and 2 become
    ''' the soft and rigid labels in SettaggioTipoCoibente.tipo.
    ''' </summary>
    Shared stringheLingua() As String

    ''' <summary>
    ''' The untyped index is converted to Integer. The setter is empty, so assignments are
    ''' discarded, and edits must go through aggiungiListone.
    ''' </summary>
    Default Public Property listoni(ByVal index) As datiListoni
        Get
            Return archivi.archivioListoni(CType(index, Integer))
        End Get
        Set(ByVal value As datiListoni)

        End Set
    End Property


    Public Property numeroListoni
        Get
            Return archivi.noListoni
        End Get
        Set(ByVal value)

        End Set
    End Property


    Public Property Coibenti(ByVal index) As datiCoibenti
        Get
            Return archivi.archivioCoibenti(index)
        End Get
        Set(ByVal value As datiCoibenti)

        End Set
    End Property

    Public Property numeroCoibenti()
        Get
            Return archivi.noCoibenti
        End Get
        Set(ByVal value)

        End Set
    End Property

    Public Sub New(ByVal dirCat As String, ByVal lingua As ParametriLingua.lingue, ByVal editaErrore As Boolean, ByVal stringheLingua_() As String)
        stringheLingua = stringheLingua_
        'carica o crea i listoni e coibenti , legge l'archivio;
        Try
            ' For example, a language value X gives "ListoniEcoibenti_X.vrb". dirCat is joined
            ' with no separator, so it must already end with one.
            nomeFileCatalogo = "ListoniEcoibenti_" & lingua.ToString & ".vrb"
            nomeCatalogo = dirCat & nomeFileCatalogo
            Using f As New FileStream(nomeCatalogo, FileMode.Open)
            Dim formatter As New BinaryFormatter
            archivi = CType(formatter.Deserialize(f), datiArchivi)
            End Using
            erroreCaricamento = False
        Catch
            erroreCaricamento = True
        End Try
    End Sub

    Public Sub aggiungiListone(ByVal indice As Short, ByVal b As Single, ByVal h As Single, ByVal l As Single)

        'se indice=archivi.noListoni , siamo al primo listone che definiamo e lo aggiungiamo ; altrimenti aggiorhnaimo solo un dato
        'che viene automaticamente aggiornato.


        If indice = archivi.noListoni Then
            archivi.noListoni = indice + 1
            ReDim Preserve archivi.archivioListoni(archivi.noListoni - 1)
        End If
        With archivi.archivioListoni(indice)
            .base = b
            .altezza = h
            .LunghezzaStandard = l
            ' Format "0" rounds to whole numbers, so base 60 and altezza 80.4 give "60x80".
            .descrizione = Format(.base, "0") & "x" & Format(.altezza, "0")
        End With
        ' Every add or edit persists at once by rewriting the whole archive file.
        Me.aggiornaFileListoniCoibenti()

    End Sub
    Public Sub aggiungiCoibente(ByVal indice As Short, ByVal desc As String, ByVal R10 As Single, ByVal E As Single)
        'se indice=archivi.noCoibenti , siamo al primo listone che definiamo e lo aggiungiamo ; altrimenti aggiorhnaimo solo un dato
        'che viene automaticamente aggiornato.

        If indice = archivi.noCoibenti Then
            archivi.noCoibenti = indice + 1
            ReDim Preserve archivi.archivioCoibenti(archivi.noCoibenti - 1)
        End If
        With archivi.archivioCoibenti(indice)
            .descrizione = desc
            .ResistenzaCompressione10 = R10
            .ModuloElastico = E
            ' The range covers R10 from RminCoibenteRigido up to 99999, and the assignment through
            ' tipo also fills strTipo.
            Select Case R10
                Case RminCoibenteRigido To 99999
                    .deftipo.tipo = tipoCoibente.rigido
                Case Else
                    .deftipo.tipo = tipoCoibente.morbido
            End Select

        End With
        Me.aggiornaFileListoniCoibenti()

    End Sub
    Private Sub aggiornaFileListoniCoibenti()
        'salva gli archivi
        Try
            ' FileMode.Create truncates any existing file. If an error occurs, only a message is
            ' shown, and the in-memory change stays.
            Dim f As New FileStream(nomeCatalogo, FileMode.Create)
            Dim formatter2 As New BinaryFormatter
            formatter2.Serialize(f, archivi)
            formatter2.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
            f.Close()
        Catch
            MessageBox.Show("Errore di scrittura file -listoni e coibenti-")
        End Try

    End Sub
    Public Sub PopolaListoni(ByVal cb As ComboBox)
        cb.Items.Clear()
        For i = 0 To archivi.noListoni - 1
            With archivi.archivioListoni(i)
                cb.Items.Add(.descrizione)
            End With
        Next
        ' Items are added in array order, so ComboBox.SelectedIndex also indexes the array stored
        ' in Tag.
        cb.Tag = archivi.archivioListoni
    End Sub
    Public Sub PopolaCoibenti(ByVal cb As ComboBox)
        cb.Items.Clear()
        For i = 0 To archivi.noCoibenti - 1
            With archivi.archivioCoibenti(i)
                cb.Items.Add(.descrizione)
            End With
        Next
        cb.Tag = archivi.archivioCoibenti
    End Sub

    Public Sub cancellaListone(ByVal index As Short)
        Select Case index
            ' Removing the last entry only shrinks the array. Otherwise later entries shift down
            ' one place: with 4 entries, deleting 1 moves entries 2 and 3 to 1 and 2, leaving a
            ' count of 3.
            Case archivi.noListoni - 1
                'se l'indice è l'ultimo
                archivi.noListoni -= 1
                ReDim Preserve archivi.archivioListoni(archivi.noListoni - 1)
            Case Else
                For i = index To archivi.noListoni - 2
                    archivi.archivioListoni(i) = archivi.archivioListoni(i + 1)
                Next i
                archivi.noListoni -= 1
                ReDim Preserve archivi.archivioListoni(archivi.noListoni - 1)
        End Select
        aggiornaFileListoniCoibenti()
    End Sub
    Public Sub cancellaCoibente(ByVal index As Short)
        Select Case index
            ' Same shift-and-shrink scheme as cancellaListone, applied to the insulation list.
            Case archivi.noCoibenti - 1
                'se l'indice è l'ultimo
                archivi.noCoibenti -= 1
                ReDim Preserve archivi.archivioCoibenti(archivi.noCoibenti - 1)
            Case Else
                For i = index To archivi.noCoibenti - 2
                    archivi.archivioCoibenti(i) = archivi.archivioCoibenti(i + 1)
                Next i
                archivi.noCoibenti -= 1
                ReDim Preserve archivi.archivioCoibenti(archivi.noCoibenti - 1)
        End Select
        aggiornaFileListoniCoibenti()
    End Sub

    <Serializable()> Public Enum tipoCoibente
        morbido = 0
        rigido = 1
    End Enum

    <Serializable()> Structure SettaggioTipoCoibente
        Private tipo_ As tipoCoibente
        Public strTipo As String

        ''' <summary>
        ''' The setter keeps strTipo in step with tipo, so stringheLingua must already be set by the
        ''' constructor before tipo is assigned.
        ''' </summary>
        Public Property tipo() As tipoCoibente
            Get
                tipo = tipo_
            End Get

            Set(ByVal value As tipoCoibente)
                tipo_ = value
                Select Case tipo_
                    Case tipoCoibente.morbido : strTipo = stringheLingua(1)
                    Case tipoCoibente.rigido : strTipo = stringheLingua(2)
                End Select


            End Set

        End Property
    End Structure


    ''' <summary>
    ''' This whole structure is the serialized file content. The add and delete methods keep
    ''' noListoni and noCoibenti equal to the lengths of their arrays.
    ''' </summary>
    <Serializable()> Public Structure datiArchivi
        Dim noListoni As Short
        Dim archivioListoni() As datiListoni
        Dim noCoibenti As Short
        Dim archivioCoibenti() As datiCoibenti
    End Structure

    <Serializable()> Public Structure datiListoni
        Dim descrizione As String
        Dim base As Single
        Dim altezza As Single
        Dim LunghezzaStandard As Single
        Dim legno As cls_GL
    End Structure
    <Serializable()> Public Structure datiCoibenti
        Dim descrizione As String
        Dim densità As Single
        Dim ResistenzaCompressione10 As Single
        Dim ModuloElastico As Single
        Dim deftipo As SettaggioTipoCoibente
    End Structure

End Class
