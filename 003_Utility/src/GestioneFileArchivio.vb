<Serializable>  Public Class GestioneFileArchivio
    Public Enum TipoAzione
        apri
        salva
    End Enum
    ''' <summary>
    ''' Struttura con i dati di ritorno
    ''' </summary>
    Public Structure datiLetturaFile
        Public esito As Boolean 'salvataggio/apertura andata bene o no
        Public nomeFile As String 'dove è salvato
        Public estensione As String 'con che estensione
        Public archivio As Object 'copia dell'archivio
        Public tipoCalcolo As _share.tipoCalcoloZenrotec 'con che calcolo è stato salvato
    End Structure
    Dim estensioneFileZenrotec As String = ".myP"
    ''' <summary>
    ''' readonly
    ''' </summary>
    ReadOnly Property filtroRead() As String
        Get
            Return str_GestioneFile(2) & "|*" & estensioneFileZenrotec
        End Get
    End Property
    ''' <summary>
    ''' readonly
    ''' </summary>
    ReadOnly Property filtroWrite() As String
        Get
            Select Case datiFile.tipoCalcolo
                Case _share.tipoCalcoloZenrotec.Acustic
                    Return str_GestioneFile(str_GestioneFile.Length - 1) & "|*" & estensioneFileZenrotec
                Case Else
                    Return str_GestioneFile(1) & "|*" & estensioneFileZenrotec
            End Select
        End Get
    End Property
    Private sfd As SaveFileDialog
    Private ofd As OpenFileDialog
    Public datiFile As datiLetturaFile
    Private str_GestioneFile() As String
    ''' <summary>
    ''' Gestione della scrittura e lettura dei file
    ''' </summary>
    Public Sub New(sfd_ As SaveFileDialog, stringheGestione() As String, archivio As Object)
        sfd = sfd_
        str_GestioneFile = stringheGestione
        datiFile.archivio = archivio
        datiFile.tipoCalcolo = CType(archivio.typeCalc, _share.tipoCalcoloZenrotec)
        scegliFileScrittura(datiFile.archivio)
    End Sub
    ''' <summary>
    ''' Gestione della scrittura e lettura dei file
    ''' </summary>
    Public Sub New(ofd_ As OpenFileDialog, stringheGestione() As String)
        ofd = ofd_
        str_GestioneFile = stringheGestione
        scegliFileLettura()
    End Sub
    ''' <summary>
    ''' the file and initialize the dialog for saving
    ''' </summary>
    Friend Sub scegliFileScrittura(archivio As Object)
        With sfd
            .Filter = filtroWrite
            .FilterIndex = 1
            .RestoreDirectory = True
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                datiFile.esito = False
                Exit Sub
            End If
            If .FileName <> "" Then
                datiFile.esito = True
                datiFile.nomeFile = .FileName
                datiFile.estensione = estensioneFileZenrotec
            Else
                datiFile.esito = False
            End If
        End With
        If datiFile.esito Then datiFile.esito = scriveArchivio(datiFile.nomeFile, archivio)
    End Sub
    ''' <summary>
    ''' the file and initialize the dialog for loading
    ''' </summary>
    Friend Sub scegliFileLettura()
        With ofd
            .Filter = filtroRead
            .RestoreDirectory = True
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                datiFile.esito = False
                Exit Sub
            End If
            If .FileName <> "" Then
                datiFile.nomeFile = .FileName
                datiFile.esito = True
            Else
                datiFile.esito = False
                Exit Sub
            End If
            Dim id As Int16 = .SafeFileName.LastIndexOf(".")
            datiFile.estensione = .SafeFileName.Substring(id + 1, .SafeFileName.Length - 1 - id)
        End With

        If datiFile.esito Then
            If controlloEstensione(datiFile.estensione) Then
                apriArchivio(datiFile.nomeFile)
            Else
                datiFile.esito = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' scrittura da file
    ''' </summary>
    Friend Function scriveArchivio(nomeFile As String, archivio As Object) As Boolean
        Dim str_ As System.IO.FileStream = Nothing
        Dim bf_ As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            str_ = New System.IO.FileStream(nomeFile, IO.FileMode.Create)
            bf_ = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            bf_.Serialize(str_, archivio)
            bf_.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
            str_.Close()
        Catch ex As Exception
            Stop
            Return False
        Finally
            If str_ IsNot Nothing Then str_.Close()
        End Try

        Return True
    End Function

    Friend Sub apriArchivio(nomeFile As String)
        Dim str As System.IO.FileStream = Nothing
        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim dato1 As Object
        Dim dato As Object
        Dim tipoCalc As Object
        Try
            'lettura del tipo di calcolo
            str = New System.IO.FileStream(nomeFile, IO.FileMode.Open, IO.FileAccess.Read)
            bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            dato1 = bf.Deserialize(str)
            str.Close()
        Catch
            If str IsNot Nothing Then str.Close()
            datiFile.esito = False
            datiFile.archivio = Nothing
            datiFile.tipoCalcolo = _share.tipoCalcoloZenrotec.fine
            Exit Sub
        End Try
        tipoCalc = dato1.typeCalc
        str = New System.IO.FileStream(nomeFile, IO.FileMode.Open, IO.FileAccess.Read)
        bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        dato = bf.Deserialize(str)
        str.Close()
        datiFile.esito = True
        datiFile.archivio = dato
        datiFile.tipoCalcolo = CType(tipoCalc, _share.tipoCalcoloZenrotec)
    End Sub
    ''' <summary>
    ''' checks for the correct file extention
    ''' </summary>
    Friend Function controlloEstensione(estensione As String) As Boolean
        Dim est As String
        est = "." & estensione
        If est = estensioneFileZenrotec Then
            Return True
        Else
            System.Windows.Forms.MessageBox.Show(str_GestioneFile(3), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
    End Function
End Class
