''' <summary>
''' Classi di calcestruzzo secondo EN 1992-1-1 (EC2), prospetto 3.1. Moduli in N/mm².
''' </summary>
<Serializable()> _
Public Class parametriCalcestruzzo_EC2

    ''' <summary>
    ''' Classi di resistenza; il valore coincide con la posizione nella lista di carica_lista_classi.
    ''' </summary>
    <Serializable()> _
    Public Enum classe
        C20_25
        C25_30
        C30_37
        C35_45
        C40_50
        C50_60
    End Enum

    ''' <summary>
    ''' Testo da mostrare in lista: sigla (C25/30) o descrizione (Calcestruzzo C25/30).
    ''' </summary>
    Public Enum tipoStringa
        sigla
        descrizione
    End Enum

    ' Ecm del prospetto 3.1 EC2, nell'ordine di classe
    Private Shared ReadOnly EcmClassi() As Single = {30000, 31000, 33000, 34000, 35000, 37000}

    Public indice_classe As classe
    Public Ecm As Single
    ''' <summary>
    ''' modulo in caso d'incendio: la soletta sta sul lato non esposto e resta a temperatura ambiente
    ''' </summary>
    Public Ecm_fi As Single
    ''' <summary>
    ''' modulo a tempo infinito, scritto dal calcolo della sezione mista
    ''' </summary>
    Public Ecm_inf As Single

    Public Sub New()
        parametri_classe(indice_classe)
    End Sub

    Public Sub parametri_classe(ByVal id As classe)
        indice_classe = id
        Ecm = EcmClassi(id)
        Ecm_fi = Ecm
    End Sub

    Private Shared Function testo(ByVal id As classe, ByVal tipo As tipoStringa) As String
        testo = id.ToString.Replace("_", "/")
        If tipo = tipoStringa.descrizione Then testo = "Calcestruzzo " & testo
    End Function

    ''' <summary>
    ''' Carica le classi nella lista e seleziona sel; la classe caricata (indice_classe) non cambia.
    ''' </summary>
    Public Sub carica_lista_classi(ByVal cb As ComboBox, ByVal sel As Short, ByVal tipo As tipoStringa)
        With cb
            .Items.Clear()
            For indice As classe = classe.C20_25 To classe.C50_60
                .Items.Add(testo(indice, tipo))
            Next
            .SelectedIndex = sel
        End With
    End Sub

End Class
