''' <summary>
''' Holds the parameters of one wood-based or gypsum-fibre panel and fills selection lists with
''' every panel type. Choosing a type through tipoPannello or parametri_classe sets the type fields,
''' the display text, the material name and the general family together. The rk setter keeps
''' definito in step with whether a positive resistance value is stored. The two list loaders run
''' every type through parametri_classe to read its display text. The ListBox loader restores the
''' earlier selection afterwards, while the ComboBox loader finishes by applying the chosen index.
''' </summary>
<Serializable()> _
Public Class ParametriPannelliEN636_300_312

    <Serializable()> _
    Public Enum tipo_GenericoPannello
        ''' <summary>
        ''' Default of tipoGenerale until a type is chosen; parametri_classe never assigns it.
        ''' </summary>
        none = 0
        Compensato = 1
        OSB = 2
        particelle = 3
        fibraGesso = 4
    End Enum
    <Serializable()> _
    Public Enum tipo_pannello
        ''' <summary>
        ''' Values run from 0 to 9 without gaps, so the list loaders can loop from CompensatoTipo1
        ''' To fermacell and a list index equals the enum value. Keep the loops and this order in
        ''' step.
        ''' </summary>
        CompensatoTipo1 = 0
        CompensatoTipo2 = 1
        CompensatoTipo3 = 2
        OSB3 = 3
        OSB4 = 4
        particelleP4 = 5
        particelleP5 = 6
        particelleP6 = 7
        particelleP7 = 8
        fermacell = 9
    End Enum
    Public materiale As String
    Public tipo As tipo_pannello
    Public tipoGenerale As tipo_GenericoPannello
    Public testo_id As String
    Private fc90k As Single 'compressione trasversale alla direzione delle fibre
    Private fmk As Single ' resistenza a flessione
    Private fck As Single 'resistenza a compressione
    Private fvk As Single  'resistenza  allo scorrimento  a taglio
    Private rk_ As Single   'resistenza  a taglio (anche scorrimento)

#Region "tipo di pannello"
    Private Const no_cl As Short = 10
    Public indice_classe As tipo_pannello

    ''' <summary>
    ''' False after construction; only the rk setter changes it.
    ''' </summary>
    Public definito As Boolean

    Public Sub New()
        Me.definito = False
    End Sub

    Public Property tipoPannello() As tipo_pannello
        Get
            Return tipo
        End Get
        Set(ByVal value As tipo_pannello)
            ' parametri_classe sets tipo again and also sets indice_classe and the text fields, so
            ' all of them match the new value.
            tipo = value
            parametri_classe(value)
        End Set
    End Property

    Sub parametri_classe(ByVal id As tipo_pannello)
        indice_classe = id
        tipo = id
        ' There is no Case Else. For a value outside 0 to 9, only indice_classe and tipo change,
        ' and the text fields keep their previous values.
        Select Case id
            Case tipo_pannello.CompensatoTipo1
                ' Type value n reads strings 2n+1 and 2n+2. For example, OSB3 (3) uses entries 7
                ' and 8.
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(1)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(2)
                tipoGenerale = tipo_GenericoPannello.Compensato
                ' After each branch, materiale holds this fixed literal, not the string read two
                ' lines above.
                materiale = "compensato tipo 1"
            Case tipo_pannello.CompensatoTipo2
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(3)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(4)
                tipoGenerale = tipo_GenericoPannello.Compensato
                materiale = "compensato tipo 2"
            Case tipo_pannello.CompensatoTipo3
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(5)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(6)
                tipoGenerale = tipo_GenericoPannello.Compensato
                materiale = "compensato tipo 3"
            Case tipo_pannello.OSB3
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(7)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(8)
                tipoGenerale = tipo_GenericoPannello.OSB
                materiale = "OSB3"
            Case tipo_pannello.OSB4
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(9)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(10)
                tipoGenerale = tipo_GenericoPannello.OSB
                materiale = "OSB4"
            Case tipo_pannello.particelleP4
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(11)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(12)
                tipoGenerale = tipo_GenericoPannello.particelle
                materiale = "particellare tipo P4"
            Case tipo_pannello.particelleP5
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(13)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(14)
                tipoGenerale = tipo_GenericoPannello.particelle
                materiale = "particellare tipo P5"
            Case tipo_pannello.particelleP6
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(15)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(16)
                tipoGenerale = tipo_GenericoPannello.particelle
                materiale = "particellare tipo P6"
            Case tipo_pannello.particelleP7
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(17)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(18)
                tipoGenerale = tipo_GenericoPannello.particelle
                materiale = "particellare tipo P7"
            Case tipo_pannello.fermacell
                materiale = Gestione_lingua.str_ParametriPannelliEN636_300_312(19)
                testo_id = Gestione_lingua.str_ParametriPannelliEN636_300_312(20)
                tipoGenerale = tipo_GenericoPannello.fibraGesso
                materiale = "fermacell"
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Untyped, so the value is an Object and is compared with 0 at run time.
    ''' </summary>
    Public Property rk
        Get
            Return rk_
        End Get
        Set(ByVal value)
            rk_ = value
            ' A value of 0 or a negative value leaves definito False. For example, rk = 2.5 sets
            ' it True and a later rk = 0 sets it False again.
            If rk_ > 0 Then
                definito = True
            Else
                definito = False
            End If
        End Set
    End Property

    'inserimento dei dati 
    Public Sub carica_lista_classi(ByVal lb As ListBox)

        lb.Items.Clear()
        ' In OwnerDrawFixed mode, each row is drawn through the DrawItem event at the fixed height
        ' of 18.
        lb.DrawMode = DrawMode.OwnerDrawFixed
        lb.ItemHeight = 18
        With lb
            ' Each pass rewrites this object's fields; the earlier values are saved here
            ' and put back after the loop.
            Dim prec_materiale As String = materiale
            Dim prec_tipo As tipo_pannello = tipo
            Dim prec_tipoGenerale As tipo_GenericoPannello = tipoGenerale
            Dim prec_testo_id As String = testo_id
            Dim prec_indice As tipo_pannello = indice_classe
            ' Adds ten items, one per type, so item index n shows the text of type n.
            For sel As tipo_pannello = tipo_pannello.CompensatoTipo1 To tipo_pannello.fermacell
                parametri_classe(sel)
                .Items.Add(testo_id)
            Next
            ' Puts back the selection that was active before the loop, so filling the list leaves
            ' this object unchanged.
            materiale = prec_materiale
            tipo = prec_tipo
            tipoGenerale = prec_tipoGenerale
            testo_id = prec_testo_id
            indice_classe = prec_indice
        End With
    End Sub

    'assegnzione ad un combo
    Public Sub carica_lista_classi(ByVal cb As ComboBox, ByVal sel As Short)
        With cb
            .Items.Clear()
            .ItemHeight = 18
            For r As tipo_pannello = tipo_pannello.CompensatoTipo1 To tipo_pannello.fermacell
                parametri_classe(r)
                .Items.Add(testo_id)
            Next
            ' An index above 9 makes SelectedIndex throw. An index of -1 clears the selection, and
            ' tipoPannello then hits no Case, leaving the fermacell texts from the last pass of
            ' the loop.
            .SelectedIndex = sel
            tipoPannello = sel
        End With
    End Sub


End Class
