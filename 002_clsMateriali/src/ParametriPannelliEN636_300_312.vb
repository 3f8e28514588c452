''' <summary>
''' Strutture per pannelli semplici (ordinate in relazione alla normativa)
''' </summary>
<Serializable()>
Public Class ParametriPannelliEN636_300_312
    ''' <summary>
    ''' Tipi di pannelli lastra derivati dal legno (trattato di EC5+EN*)
    ''' </summary>
    <Serializable()>
    Public Enum tipo_pannello
        ''' <summary>
        ''' Members take the values 0 to 9 in the order declared, and both list loaders iterate from
        ''' CompensatoTipo1 To fermacell, so a list row index equals the enum value; a new member
        ''' placed outside that range is never listed.
        ''' </summary>
        CompensatoTipo1
        CompensatoTipo2
        CompensatoTipo3
        OSB3
        OSB4
        particelleP4
        particelleP5
        particelleP6
        particelleP7
        fermacell
    End Enum
    ''' <summary>
    ''' Tipi di pannelli lastra derivati dal legno (trattato di EC5+EN*)
    ''' </summary>
    <Serializable()>
    Public Enum tipo_GenericoPannello
        ''' <summary>
        ''' none is value 0, so tipoGenerale holds it until parametri_classe assigns a family.
        ''' </summary>
        none
        Compensato
        OSB
        particelle
        fibraGesso
    End Enum


    ''' <summary>
    ''' materiale, testo_id and tipoGenerale are written only by parametri_classe, from the panel
    ''' type.
    ''' </summary>
    Public materiale As String
    Public tipo As tipo_pannello
    Public tipoGenerale As tipo_GenericoPannello

    ''' <summary>
    ''' dati per visualizzazione a video
    ''' </summary>
    Public testo_id As String   ' testo da visualizzare a video

    Private fc90k As Single
    Private fmk As Single
    Private fck As Single
    Private fvk As Single
    Private rk_ As Single
    Private Const no_cl As Short = 10
    ''' <summary>
    ''' indice_classe is set to the same value as tipo each time parametri_classe runs.
    ''' </summary>
    Public indice_classe As tipo_pannello
    ''' <summary>
    ''' definito is driven by the rk setter.
    ''' </summary>
    Public definito As Boolean = False

    ''' <summary>
    ''' Proprietà di definizione dei pannelli vari
    ''' </summary>
    Public Property tipoPannello() As tipo_pannello
        Get
            Return tipo
        End Get
        Set(ByVal value As tipo_pannello)
            tipo = value
            ' Assigning the property also refreshes the material name, display text and general
            ' family from the new type.
            parametri_classe(value)
        End Set
    End Property

    Public Sub parametri_classe(ByVal id As tipo_pannello)
        indice_classe = id
        tipo = id
        ' A value outside the ten members matches no case, so tipo and indice_classe change while
        ' materiale, testo_id and tipoGenerale keep their previous values.
        Select Case id
            Case tipo_pannello.CompensatoTipo1
                materiale = "Compensato EN636-1"
                testo_id = "Compensato EN636-1"
                tipoGenerale = tipo_GenericoPannello.Compensato
            Case tipo_pannello.CompensatoTipo2
                materiale = "Compensato EN636-2"
                testo_id = "Compensato EN636-2"
                tipoGenerale = tipo_GenericoPannello.Compensato
            Case tipo_pannello.CompensatoTipo3
                materiale = "Compensato EN636-3"
                testo_id = "Compensato EN636-3"
                tipoGenerale = tipo_GenericoPannello.Compensato
            Case tipo_pannello.OSB3
                materiale = "Pannello OSB/3"
                testo_id = "Pannello OSB/3"
                tipoGenerale = tipo_GenericoPannello.OSB
            Case tipo_pannello.OSB4
                materiale = "Pannello OSB/4"
                testo_id = "Pannello OSB/4"
                tipoGenerale = tipo_GenericoPannello.OSB
            Case tipo_pannello.particelleP4
                materiale = "Pannello particelle P4"
                testo_id = "Pannello particelle P4"
                tipoGenerale = tipo_GenericoPannello.particelle
            Case tipo_pannello.particelleP5
                materiale = "Pannello particelle P5"
                testo_id = "Pannello particelle P5"
                tipoGenerale = tipo_GenericoPannello.particelle
            Case tipo_pannello.particelleP6
                materiale = "Pannello particelle P6"
                testo_id = "Pannello particelle P6"
                tipoGenerale = tipo_GenericoPannello.particelle
            Case tipo_pannello.particelleP7
                materiale = "Pannello particelle P7"
                testo_id = "Pannello particelle P7"
                tipoGenerale = tipo_GenericoPannello.particelle
            Case tipo_pannello.fermacell
                materiale = "Fibra di gesso"
                testo_id = "Fibra di gesso"
                tipoGenerale = tipo_GenericoPannello.fibraGesso
        End Select
    End Sub


    ''' <summary>
    ''' The setter converts the incoming Object to Single, then marks the panel defined only when it
    ''' is positive; setting 0 or a negative value leaves definito False.
    ''' </summary>
    Public Property rk() As Object
        Get
            Return rk_
        End Get
        Set(ByVal value As Object)
            rk_ = value
            If rk_ > 0 Then definito = True Else definito = False
        End Set
    End Property

    ''' <summary>
    ''' costruisce una lista per ListBox
    ''' </summary>
    Public Sub carica_lista_classi(ByVal lb As ListBox)
        With lb
            .Items.Clear()
            ' With OwnerDrawFixed the ListBox paints nothing itself; each item is drawn by its
            ' DrawItem handler in a fixed 18-pixel row.
            .DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
            .ItemHeight = 18
            ' These five fields are snapshotted because parametri_classe overwrites all of them on
            ' each pass.
            Dim tipoPrec As tipo_pannello = tipo
            Dim indicePrec As tipo_pannello = indice_classe
            Dim materialePrec As String = materiale
            Dim testoPrec As String = testo_id
            Dim generalePrec As tipo_GenericoPannello = tipoGenerale
            For indice As tipo_pannello = tipo_pannello.CompensatoTipo1 To tipo_pannello.fermacell
                ' Each pass overwrites this object's fields; the values set before are
                ' restored after the loop.
                parametri_classe(indice)
                .Items.Add(testo_id)
            Next
            tipo = tipoPrec
            indice_classe = indicePrec
            materiale = materialePrec
            testo_id = testoPrec
            tipoGenerale = generalePrec
        End With
    End Sub

    ''' <summary>
    ''' Unlike the ListBox overload, this one saves nothing; the loop leaves the fields on
    ''' fermacell, and the final assignment resets them to the selected type.
    ''' </summary>
    Public Sub carica_lista_classi(ByVal cb As ComboBox, ByVal sel As Short)
        With cb
            .Items.Clear()
            .ItemHeight = 18
            For indice As tipo_pannello = tipo_pannello.CompensatoTipo1 To tipo_pannello.fermacell
                parametri_classe(indice)
                .Items.Add(testo_id)
            Next
            ' sel is used both as row index and as enum value, which line up because rows were
            ' added in enum order; for example, sel = 3 selects "Pannello OSB/3" and sets tipo to
            ' OSB3.
            .SelectedIndex = sel
            ' Going through the property rather than the field runs parametri_classe, so
            ' materiale, testo_id and tipoGenerale match the selection.
            tipoPannello = sel
        End With
    End Sub


End Class
