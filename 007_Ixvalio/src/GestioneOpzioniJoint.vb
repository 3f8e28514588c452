Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports Dichiarazioni
Imports System.Runtime.Serialization.Formatters.Binary 'THIS IS FOR BINARY FORMATTER
Imports System.Math

Module GestioneOpzioniJoint

    ''' <summary>
    ''' This file lives in Dir_AppData beside the general settings file but separate from it, and it
    ''' holds the joint settings only.
    ''' </summary>
    Dim NomeFileOpzioniJoint As String = "JointSet.cfg"

    ''' <summary>
    ''' Struttura che contiene le opzioni che si possono modificare all'interno di zenrotec
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Structure StrutturaOpzioniJoint
        ''' <summary>
        ''' As a Const this value is not serialized; the value actually used at run time comes from
        ''' tolleranza through LeggiOpzioniJoint.
        ''' </summary>
        Public Const tolleranzaIntaglio As Integer = 2               ' (mm)

        Public norma As ParametriNormaZenrotec.norme               'indica la norma utilizzata per la progettazione e verifica delle strutture
        Public lingua As Gestione_Archivi.ParametriLingua.lingue      'lingua utilizzata, viene indicata come numero in accordo con l'archivio lingue

        Public RagioneSociale As String
        Public Indirizzo As String
        Public Telefono As String
        Public IndirizzoEM As String

        Public logo As Image

        'PARAMETRI PER CREAZIONE VIDEATA INIZIALE
        Public aboutNONvisibile As Boolean
        ''' <summary>
        ''' rev is filled with versioneSoftware when the settings are reinitialised after a read
        ''' failure.
        ''' </summary>
        Public rev As String

        ''' <summary>
        ''' OptionalField lets files saved before this field existed still deserialize; tolleranza
        ''' then reads as 0.
        ''' </summary>
        <Runtime.Serialization.OptionalField> Public tolleranza As Single   ' (mm) da Form_opzioniJoint; 0 nei file che non la hanno

    End Structure

    ''' <summary>
    ''' Shared by the read, save and reset code in this module and copied into opzioni by
    ''' passaOpzioniJoint.
    ''' </summary>
    Public opzioniJoint As StrutturaOpzioniJoint

    ''' <summary>
    ''' Salva le opzioni nel file JointSet.cfg
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub salvaOpzioniJoint()
        Dim FileStreamSalva As FileStream
        Dim formatter As BinaryFormatter

        Try
            ' FileMode.Create overwrites the earlier file. Failures are reported by a message box,
            ' not by an exception.
            FileStreamSalva = New FileStream(Dir_AppData & "\" & NomeFileOpzioniJoint, FileMode.Create)
            formatter = New BinaryFormatter
            formatter.Serialize(FileStreamSalva, opzioniJoint)

            formatter.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
            FileStreamSalva.Close()
        Catch
            MessageBox.Show("Errore di scrittura file -opzioni-")
        End Try
    End Sub

    ''' <summary>
    ''' Legge le opzioni dal file JointSet.cfg
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LeggiOpzioniJoint()
        Dim FileStreamLeggi As FileStream = Nothing
        Dim formatter As BinaryFormatter

        Try
            FileStreamLeggi = New FileStream(Dir_AppData & "\" & NomeFileOpzioniJoint, FileMode.Open)
            formatter = New BinaryFormatter

            Dim desOpzioniJoint As Object
            desOpzioniJoint = formatter.Deserialize(FileStreamLeggi)
            opzioniJoint = CType(desOpzioniJoint, StrutturaOpzioniJoint)
            ' Only a positive tolleranza replaces TolleranzaIntaglioBMF. A 0 from an older file,
            ' or a negative value, leaves the current tolerance in place.
            If opzioniJoint.tolleranza > 0 Then TolleranzaIntaglioBMF = opzioniJoint.tolleranza
            FileStreamLeggi.Close()
        Catch
            If FileStreamLeggi IsNot Nothing Then FileStreamLeggi.Close()
            Dim dialogo As DialogResult
            ' If reading fails, the user chooses. Yes overwrites the listed fields with defaults
            ' and saves at once, so the next start finds a readable file; tolleranza is not reset
            ' and TolleranzaIntaglioBMF is not touched. No leaves opzioniJoint as it was before
            ' the read.
            dialogo = MessageBox.Show("problemi di lettura opzioni, inizializzo?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Error)

            If dialogo = Windows.Forms.DialogResult.Yes Then
                With opzioniJoint
                    .aboutNONvisibile = False
                    .Indirizzo = ""
                    .IndirizzoEM = ""
                    .logo = Nothing
                    .RagioneSociale = ""
                    .Telefono = ""
                    .rev = versioneSoftware
                    .norma = ParametriNormaZenrotec.norme.NTC2008
                    .lingua = Gestione_Archivi.ParametriLingua.lingue.italiano
                    salvaOpzioniJoint()
                End With

            Else
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the header list from Gestione_file.NomeFileListaIntestazioni into
    ''' Gestione_file.listaIntestazioni. Failures are silent and leave the list unchanged, so
    ''' callers cannot tell whether a read happened.
    ''' </summary>
    Public Sub leggiFileIntestazioni()
        Dim FileStreamLeggi As FileStream = Nothing
        Dim formatter As BinaryFormatter

        Try

            FileStreamLeggi = New FileStream(Gestione_file.NomeFileListaIntestazioni, FileMode.Open)
            formatter = New BinaryFormatter
            Gestione_file.listaIntestazioni = CType(formatter.Deserialize(FileStreamLeggi), List(Of Gestione_file.strutturaListaIntestazioni))
            FileStreamLeggi.Close()

        Catch
            If FileStreamLeggi IsNot Nothing Then FileStreamLeggi.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the combo with one entry per header, showing project and client split by " - " and a
    ''' line break. Entries follow list order, so a combo index equals its listaIntestazioni index.
    ''' Exceptions are swallowed; with listaIntestazioni Nothing, Count throws after Clear and the
    ''' combo is left empty.
    ''' </summary>
    Public Sub caricaIntestazioni(ByVal scheda As Frm_stampa)
        Dim Elemento As String, temp As Gestione_file.strutturaListaIntestazioni
        Try
            ' Setta le scritte in combo Intestazioni
            scheda.cmb_intestazioni.Items.Clear()
            For ii As Integer = 0 To listaIntestazioni.Count - 1
                temp = listaIntestazioni.Item(ii)

                Elemento = temp.progetto & " - " & vbCrLf & temp.committente
                scheda.cmb_intestazioni.Items.Add(Elemento)

                temp = Nothing
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same logic as the Frm_stampa overload; the two differ only in the form type whose
    ''' cmb_intestazioni is filled.
    ''' </summary>
    Public Sub caricaIntestazioni(ByVal scheda As FormJoint)
        Dim Elemento As String, temp As Gestione_file.strutturaListaIntestazioni
        Try
            ' Setta le scritte in combo Intestazioni
            scheda.cmb_intestazioni.Items.Clear()
            For ii As Integer = 0 To listaIntestazioni.Count - 1
                temp = listaIntestazioni.Item(ii)

                Elemento = temp.progetto & " - " & vbCrLf & temp.committente
                scheda.cmb_intestazioni.Items.Add(Elemento)

                temp = Nothing
            Next
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Copies the joint settings into opzioni and forces aboutNONvisibile to True. Each of the nine
    ''' font entries gets "Arial" with h1 = 10, while h2 to h6 keep their earlier values. Nothing is
    ''' saved here, so the change lasts only until opzioni is reread or overwritten.
    ''' </summary>
    Public Sub passaOpzioniJoint()
        With opzioni
            .aboutNONvisibile = True                     ' presuppone di ritornare al forminiziale senza aprire l'about
            .norma = opzioniJoint.norma                  ' presuppone la norma italiana
            .lingua = opzioniJoint.lingua                ' presuppone la lingua italiana

            .fontAbout.nome = "Arial"
            .fontAbout.h1 = 10I

            .fontArchivi.nome = "Arial"
            .fontArchivi.h1 = 10I

            .fontGraphics.nome = "Arial"
            .fontGraphics.h1 = 10I

            .fontMenu.nome = "Arial"
            .fontMenu.h1 = 10I

            .fontOptions.nome = "Arial"
            .fontOptions.h1 = 10I

            .fontReport.nome = "Arial"
            .fontReport.h1 = 10I

            .fontResult.nome = "Arial"
            .fontResult.h1 = 10I

            .fontZenrotec.nome = "Arial"
            .fontZenrotec.h1 = 10I

            .fontWait.nome = "Arial"
            .fontWait.h1 = 10I

            .Indirizzo = opzioniJoint.Indirizzo
            .IndirizzoEM = opzioniJoint.IndirizzoEM
            .logo = opzioniJoint.logo
            .RagioneSociale = opzioniJoint.RagioneSociale
            .Telefono = opzioniJoint.Telefono

        End With
    End Sub

End Module
