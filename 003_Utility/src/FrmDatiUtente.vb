' Form that shows the company details from the options as labels and lets the user edit the
' general project data. Load fills the controls from the generali field, the confirm button writes
' the controls back into that field through caricaDatiUtente and hides the form, and datigenerali
' hands the field to callers afterwards.
Imports StruttureArchivi
Public Class FrmDatiUtente
    Private opzioni As struttureZenrotec.StrutturaOpzioni
    Private generali As struttureZenrotec.DatiGenerali


    ''' <summary>
    ''' Both values are stored before InitializeComponent because the Load handler reads them when
    ''' the form is first shown.
    ''' </summary>
    Public Sub New(ByVal opzioni_ As struttureZenrotec.StrutturaOpzioni, generali_ As struttureZenrotec.DatiGenerali)
        opzioni = opzioni_
        generali = generali_
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Private Sub DatiUtente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'carico opzioni
        lbl_utente.Text = opzioni.RagioneSociale
        lbl_indirizzoUtente.Text = opzioni.Indirizzo
        lbl_telutente.Text = opzioni.Telefono
        lbl_EMutente.Text = opzioni.IndirizzoEM
        'carico generali
        With generali
            ' If the stored date falls outside the picker's allowed range, setting Value throws;
            ' the empty Catch keeps the picker's default date so loading continues.
            Try
                DTP_data.Value = .data
            Catch
            End Try
            txt_NomeProgetto.Text = .progetto
            txt_committente.Text = .committente
            txt_indirizzoProgetto.Text = .indirizzo
            txt_operatore.Text = .operatore
            txt_elementoProgetto.Text = .elemento
            txt_note.Text = .note
        End With

    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Call caricaDatiUtente()
        ' Hiding rather than closing keeps the form instance, so callers can still read
        ' datigenerali.
        Me.Hide()
    End Sub
    Public Sub caricaDatiUtente()
        With generali
            .data = DTP_data.Value
            .progetto = txt_NomeProgetto.Text
            .committente = txt_committente.Text
            .indirizzo = txt_indirizzoProgetto.Text
            .operatore = txt_operatore.Text
            .elemento = txt_elementoProgetto.Text
            .note = txt_note.Text
        End With

    End Sub
    ''' <summary>
    ''' Typed as Object, so callers must cast it back to the data structure.
    ''' </summary>
    Public ReadOnly Property datigenerali As Object
        Get
            Return generali
        End Get
    End Property
End Class
