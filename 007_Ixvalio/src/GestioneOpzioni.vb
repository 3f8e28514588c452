Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports Dichiarazioni
Imports System.Runtime.Serialization.Formatters.Binary 'THIS IS FOR BINARY FORMATTER
Imports System.Math

Module GestioneOpzioni
    ''' <summary>
    ''' The file name is joined to Dir_AppData in both salvaOpzioni and LeggiOpzioni, so both must
    ''' use the same value for settings to round-trip.
    ''' </summary>
    Dim NomeFileOpzioni As String = "zenrotecSet.cfg"

    ''' <summary>
    ''' Struttura che contiene le opzioni che si possono modificare all'interno di zenrotec
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Structure StrutturaOpzioni
        ''' <summary>
        ''' As a Const this value is not an instance field, so it is never written to or read from
        ''' the settings file.
        ''' </summary>
        Public Const tolleranzaIntaglio As Integer = 2               ' (mm)

        Public norma As ParametriNormaZenrotec.norme               'indica la norma utilizzata per la progettazione e verifica delle strutture
        Public lingua As Gestione_Archivi.ParametriLingua.lingue      'lingua utilizzata, viene indicata come numero in accordo con l'archivio lingue

        Public RagioneSociale As String
        Public Indirizzo As String
        Public Telefono As String
        Public IndirizzoEM As String

        ''' <summary>
        ''' The logo is serialized inside the same binary file as the text fields.
        ''' </summary>
        Public logo As Image

        Public fontResult As datiFont
        Public fontReport As datiFont
        Public fontAbout As datiFont
        Public fontZenrotec As datiFont
        Public fontOptions As datiFont
        Public fontGraphics As datiFont
        Public fontMenu As datiFont
        Public fontWait As datiFont
        Public fontArchivi As datiFont

        'PARAMETRI PER CREAZIONE VIDEATA INIZIALE
        Public aboutNONvisibile As Boolean

    End Structure


    ''' <summary>
    ''' datiFont is stored by value inside StrutturaOpzioni, so it must also carry Serializable for
    ''' BinaryFormatter to write the enclosing structure.
    ''' </summary>
    <Serializable()>
    Structure datiFont
        Public nome As String
        Public h1 As Single
        Public h2 As Single
        Public h3 As Single
        Public h4 As Single
        Public h5 As Single
        Public h6 As Single
    End Structure

    ''' <summary>
    ''' This is shared module state: salvaOpzioni writes it out, LeggiOpzioni replaces it whole, and
    ''' passaOpzioniJoint fills it from the joint settings.
    ''' </summary>
    Public opzioni As StrutturaOpzioni

    Public Sub salvaOpzioni()
        Dim FileStreamSalva As FileStream
        Dim formatter As BinaryFormatter

        Try
            ' FileMode.Create overwrites any earlier settings file. Any exception becomes a
            ' message box instead of reaching the caller.
            FileStreamSalva = New FileStream(Dir_AppData & "\" & NomeFileOpzioni, FileMode.Create)
            formatter = New BinaryFormatter
            formatter.Serialize(FileStreamSalva, opzioni)

            formatter.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
            FileStreamSalva.Close()
        Catch
            MessageBox.Show("Errore di scrittura file -listoni e coibenti-")
        End Try
    End Sub

    Public Sub LeggiOpzioni()
        Dim FileStreamLeggi As FileStream = Nothing
        Dim formatter As BinaryFormatter

        Try
            ' On any failure (a missing file, unreadable content or a failed cast) opzioni keeps
            ' its previous values. The stream is closed before the error is shown.
            FileStreamLeggi = New FileStream(Dir_AppData & "\" & NomeFileOpzioni, FileMode.Open)
            formatter = New BinaryFormatter
            Dim des_listoni As Object
            des_listoni = formatter.Deserialize(FileStreamLeggi)
            opzioni = CType(des_listoni, StrutturaOpzioni)
            FileStreamLeggi.Close()
        Catch
            If FileStreamLeggi IsNot Nothing Then FileStreamLeggi.Close()
            MessageBox.Show("problemi di lettura opzioni", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Module
