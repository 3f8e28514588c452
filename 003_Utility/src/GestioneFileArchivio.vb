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
            bf.Binder = New BinderArchivio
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
        bf.Binder = New BinderArchivio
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
''' <summary>
''' Lets BinaryFormatter create only the archive's own types: the root, the types its serialized
''' fields declare down the tree (into the framework's own classes only for mscorlib's, such as
''' List), and a class derived from an abstract one declared, such as the Bitmap in an Image field.
''' Without a root given, the first type of the file, the archive itself, is the root, and it may
''' not be a framework type.
''' </summary>
Public NotInheritable Class BinderArchivio
    Inherits System.Runtime.Serialization.SerializationBinder
    Private tipi As HashSet(Of Type)
    Public Sub New(Optional radice As Type = Nothing)
        If radice IsNot Nothing Then tipi = raccogliTipi(radice)
    End Sub
    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        Dim tipo As Type = Type.GetType(typeName & ", " & assemblyName)
        If tipi Is Nothing AndAlso tipo IsNot Nothing AndAlso Not diSistema(tipo) Then tipi = raccogliTipi(tipo)
        If tipo Is Nothing OrElse tipi Is Nothing OrElse Not (tipi.Contains(tipo) OrElse tipi.Any(Function(b) b.IsClass AndAlso b.IsAbstract AndAlso b.IsAssignableFrom(tipo))) Then
            Throw New System.Runtime.Serialization.SerializationException("Tipo non ammesso nell'archivio: " & typeName)
        End If
        Return tipo
    End Function
    Private Shared Function diSistema(t As Type) As Boolean
        Return t.Assembly Is GetType(Object).Assembly OrElse t.Assembly.GlobalAssemblyCache
    End Function
    Private Shared Function raccogliTipi(radice As Type) As HashSet(Of Type)
        Dim tipi As New HashSet(Of Type)
        Dim daVisitare As New Stack(Of Type)
        daVisitare.Push(radice)
        While daVisitare.Count > 0
            Dim t As Type = daVisitare.Pop()
            If t Is Nothing OrElse Not tipi.Add(t) Then Continue While
            If t.HasElementType Then daVisitare.Push(t.GetElementType())
            If t.IsGenericType Then
                For Each argomento As Type In t.GetGenericArguments()
                    daVisitare.Push(argomento)
                Next
            End If
            If diSistema(t) AndAlso t.Assembly IsNot GetType(Object).Assembly Then Continue While
            ' GetFields doesn't return a base class's private fields, so each level is read
            Dim livello As Type = t
            While livello IsNot Nothing
                For Each campo As Reflection.FieldInfo In livello.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
                    If Not campo.IsNotSerialized Then daVisitare.Push(campo.FieldType)
                Next
                livello = livello.BaseType
            End While
        End While
        Return tipi
    End Function
End Class
