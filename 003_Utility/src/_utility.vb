' Shared helpers for engineering calculations: text-to-Single parsing that accepts a comma decimal
' and a leading sign, a check object that turns a ratio into localized pass/fail strings, min/max
' and zero-substitution helpers, unit conversion factors, language and calculation-type enums, and
' a routine that opens a PDF. Both language enums number their languages 0 to 6 in the same order,
' and the PDF routine uses that number directly as an index into its message arrays. A Verifiche
' instance must be built with a language before valore is set, because the setter reads the string
' arrays filled by ritornoLingua.
Imports Microsoft.Win32
Imports System.Windows.Forms

<Serializable()>
Public Class gestStr
    Public Shared Function TxtToSng(ByVal NumTxt As String) As Single
        'utilizzando la funzione Val si effettua la vera conversione da stringa a single
        'le funzioni Cstr e CSng trasformano la virgola in punto (windows 98)
        'per evitare errori occorre creare una stringa intermedia.

        Dim r As Single
        Dim negativo As Boolean = False

        ' Empty text short-circuits to 0 before any substring work.
        If NumTxt = "" Then
            Return 0
        End If

        ' Everything up to and including the first minus sign is dropped and the sign is kept in
        ' negativo, so Val only ever sees an unsigned number.
        If NumTxt.IndexOf("-") >= 0 Then
            NumTxt = NumTxt.Substring(NumTxt.IndexOf("-") + 1, NumTxt.Length - (NumTxt.IndexOf("-") + 1))
            ' The leading "0" keeps any comma at index 1 or later, so the IndexOf > 0 test below
            ' also catches ",5", which becomes "0,5".
            NumTxt = "0" + NumTxt
            negativo = True
        ElseIf NumTxt.IndexOf("+") >= 0 Then
            NumTxt = NumTxt.Substring(NumTxt.IndexOf("+") + 1, NumTxt.Length - (NumTxt.IndexOf("+") + 1))
            NumTxt = "0" + NumTxt
        Else
            NumTxt = "0" + NumTxt
        End If


        ' Only the first comma is replaced. Trace: "-3,5" becomes "03,5", the comma at index 2
        ' becomes "." giving "03.5", Val returns 3.5, and the result is -3.5.
        If NumTxt.IndexOf(",") > 0 Then
            ' The Mid statement counts from 1, hence the +1 on the zero-based IndexOf.
            Mid(NumTxt, NumTxt.IndexOf(",") + 1, 1) = "."
        End If

        ' Val always reads "." as the decimal separator whatever the regional settings, and it
        ' stops at the first character it cannot parse.
        r = Val(NumTxt)
        If negativo Then r *= -1

        Return r

    End Function

End Class

<Serializable()>
Public Class Verifiche
    Public Enum lingue As Integer
        italiano = 0
        English = 1
        Deutsch = 2
        Francaise = 3
        Espanol = 4
        Portugues = 5
        Russian = 6
    End Enum

    ''' <summary>
    ''' The value last set through valore, with verificato and both strings recomputed on every set.
    ''' </summary>
    Private valore_ As Single
    Private verificato As Boolean
    Private strVerificato As String
    Private strVerificatoCorto As String

    Private ritorno() As String
    Private ritornoCorto() As String

    ''' <summary>
    ''' Fills both string arrays for the chosen language. Until this runs, setting valore would
    ''' index arrays that do not exist yet.
    ''' </summary>
    Public Sub New(ByVal lingua As lingue)
        ritorno = ritornoLingua(lingua)
    End Sub

    ''' <summary>
    ''' ReDim creates fresh two-slot arrays. Slot 0 holds the pass text and slot 1 the fail text, in
    ''' both long and short form. A language outside the enum leaves the slots Nothing. The returned
    ''' array is ritorno itself.
    ''' </summary>
    Public Function ritornoLingua(ByVal lingua As lingue) As Array
        ReDim ritorno(1)
        ReDim ritornoCorto(1)

        Select Case lingua
            Case Verifiche.lingue.italiano
                ritorno(0) = "VERIFICATO"
                ritorno(1) = "NON VERIFICATO"
                ritornoCorto(0) = "OK"
                ritornoCorto(1) = "NO"
            Case Verifiche.lingue.English
                ritorno(0) = "VERIFIED"
                ritorno(1) = "NOT VERIFIED"
                ritornoCorto(0) = "OK"
                ritornoCorto(1) = "NO"
            Case Verifiche.lingue.Deutsch
                ritorno(0) = "NACHGEWIESEN"
                ritorno(1) = "NICHT NACHGEWIESEN"
                ritornoCorto(0) = "OK"
                ritornoCorto(1) = "NO"
            Case Verifiche.lingue.Francaise
                ritorno(0) = "VÉRIFIÉ"
                ritorno(1) = "NON VÉRIFIÉ"
                ritornoCorto(0) = "OK"
                ritornoCorto(1) = "NO"
            Case Verifiche.lingue.Espanol
                ritorno(0) = "CUMPLE"
                ritorno(1) = "NO CUMPLE"
                ritornoCorto(0) = "OK"
                ritornoCorto(1) = "NO"
            Case Verifiche.lingue.Portugues
                ritorno(0) = "VERIFICADO"
                ritorno(1) = "NÃO VERIFICADO"
                ritornoCorto(0) = "OK"
                ritornoCorto(1) = "NO"
            Case Verifiche.lingue.Russian
                ritorno(0) = "ОБЕСПЕЧЕНО"
                ritorno(1) = "НЕ ОБЕСПЕЧЕНО"
                ritornoCorto(0) = "OK"
                ritornoCorto(1) = "NO"
        End Select

        Return ritorno
    End Function

    ''' <summary>
    ''' The value is stored as Single, so the getter gives back the converted number and not the
    ''' original object.
    ''' </summary>
    Property valore As Object
        Get
            Return valore_
        End Get
        Set(ByVal value As Object)
            valore_ = value
            ' The check passes when the value rounded to two decimals is at most 1. For example,
            ' 1.004 rounds to 1.00 and passes, while 1.006 rounds to 1.01 and fails.
            If Math.Round(value, 2) <= 1 Then
                verificato = True
                strVerificato = ritorno(0)
                strVerificatoCorto = ritornoCorto(0)
            Else
                verificato = False
                strVerificato = ritorno(1)
                strVerificatoCorto = ritornoCorto(1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until valore has been set at least once.
    ''' </summary>
    ReadOnly Property str_verifica As Object
        Get
            Return strVerificato
        End Get
    End Property

    ReadOnly Property str_verificaCorta As Object
        Get
            Return strVerificatoCorto
        End Get
    End Property
End Class

<Serializable()>
Public Class _share
    Public Enum lingue As Integer
        italiano = 0
        English = 1
        Deutsch = 2
        Francaise = 3
        Espanol = 4
        Portugues = 5
        Russian = 6
    End Enum
    ''' <summary>
    ''' Each _LOAD member equals its base member plus 30, for example connettore 1 and
    ''' connettore_LOAD 31, or Acustic 18 and Acustic_LOAD 48.
    ''' </summary>
    Public Enum tipoCalcoloZenrotec As Integer
        fine = 0
        connettore = 1
        risultati = 10
        GCtuttofiletto = 11
        ALU = 12
        DGZ = 14
        GCtuttofilettoRinforzo = 15
        GiuntiSpinottiWS = 16
        X_ONE = 17
        Acustic = 18
        Termal = 19
        Concrete = 20
        SolaioLc = 21
        SLOT = 22
        connettore_LOAD = 31
        GCtuttofiletto_LOAD = 41
        ALU_LOAD = 42
        DGZ_LOAD = 44
        GCtuttofilettoRinforzo_LOAD = 45
        GiuntiSpinottiWS_LOAD = 46
        X_ONE_LOAD = 47
        Acustic_LOAD = 48
        inizio = 60
    End Enum

End Class

<Serializable()>
Public Class varie
    ''' <summary>
    ''' Only an exact zero is replaced. A tiny nonzero value is returned unchanged.
    ''' </summary>
    Public Shared Function tornaNonZero(ByVal value As Single, ByVal zeroValue As Single) As Single
        If value = 0 Then
            Return zeroValue
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' On a tie b is returned, and the same holds in max_.
    ''' </summary>
    Public Shared Function min_(ByVal a As Single, ByVal b As Single) As Single
        If a < b Then
            Return a
        Else
            Return b
        End If
    End Function
    Public Shared Function max_(ByVal a As Single, ByVal b As Single) As Single
        If a > b Then
            Return a
        Else
            Return b
        End If
    End Function
    ''' <summary>
    ''' Scans val(ini) through val(fin) inclusive. If fin is less than ini the loop does not run and
    ''' val(ini) is returned.
    ''' </summary>
    Public Shared Function max_(ByVal val() As Single, ByVal ini As Short, ByVal fin As Short) As Single
        Dim i As Short
        Dim r As Single = val(ini)
        For i = ini + 1 To fin
            If r < val(i) Then r = val(i)
        Next
        Return r
    End Function

End Class

<Serializable()>
Public Class unità
    ''' <summary>
    ''' Multiplying a value in the first unit by a constant gives the second unit, for example 2.5 m
    ''' * m_mm = 2500 mm. The F suffix makes every constant a Single.
    ''' </summary>
    Public Const m_mm = 1000.0F
    Public Const m_cm = 100.0F
    Public Const daNm_Nmm = 0.01F
    Public Const Nmm_daNm = 0.0001F
    Public Const Nmm_kNm = 0.000001F
    Public Const cm_mm = 10.0F
    Public Const mm_cm = 0.1F
    Public Const mm_m = 0.001F
    Public Const mmc_mc = 0.000000001F
    Public Const cmc_mmc = 1000.0F
    Public Const cm_m = 0.01F
    Public Const daN_N = 10.0F
    Public Const N_daN = 0.1F
    Public Const daN_kN = 0.01F
    Public Const N_kN = 0.001F
    Public Const kN_daN = 100.0F

    ''' <summary>
    ''' 1 daNm is 10 N times 1000 mm, which is 10000 Nmm.
    ''' </summary>
    Public Const M_daNm_Nmm = 10000.0F
    ''' <summary>
    ''' 1 N/mm² is 100 N/cm², which is 10 daN/cm².
    ''' </summary>
    Public Const Nmmq_daNcmq = 10.0F

    ''' <summary>
    ''' 180/π and π/180 in Single precision.
    ''' </summary>
    Public Const rad_DEG = 57.29578F
    Public Const DEG_rad = 0.017453292F

End Class

<Serializable()>
Public Class Edita
    'apre il documento pdf passato come parametro usando il programma di lettura pdf installato nel sistema (adobe reader).

    Public Shared Function apriDocumentoPdfGenerico(ByVal PathDocumento As String, ByVal lingua As _share.lingue)

        Dim Regs As Microsoft.Win32.RegistryKey
        Dim Key As Microsoft.Win32.RegistryKey
        Dim SubReg As Microsoft.Win32.RegistryKey
        Dim Keys() As String

        Dim errAdobe() As String = {"adobe reader non è installato nel sistema!", "Adobe reader Is Not installed in the system!", _
                                    "Adobe Reader ist nicht auf Ihrem System installiert!", "Adobe Reader n'est pas installé sur votre système!", _
                                     "Adobe reader no es instalado en el sistema!", "Adobe reader não está instalado no sistema", "Adobe reader не установлен"}

        Dim errFile() As String = {"File non trovato", "File missing", _
                                    "Datei nicht gefunden", "Fichier non trouvé", _
                                     "Archivo no encontrado", "Ficheiro não encontrado", "Файл отсутствует "}

        Dim AdobeFolder As String
        Dim insAdobe As Boolean
        AdobeFolder = ""

        ' Reader detection looks only under HKEY_LOCAL_MACHINE\Software\Adobe\Acrobat Reader.
        SubReg = Registry.LocalMachine.OpenSubKey("Software")
        Regs = SubReg.OpenSubKey("Adobe")
        SubReg.Close()
        ' If the Adobe key is absent, insAdobe keeps its default False and no message is shown, so
        ' the file goes straight to the default program.
        If Not Regs Is Nothing Then
            Key = Regs.OpenSubKey("Acrobat Reader")
            If Not Key Is Nothing Then
                insAdobe = True
                Keys = Key.GetSubKeyNames
                ' Each version subkey overwrites AdobeFolder, so the folder from the last subkey
                ' enumerated is the one used.
                For Each Subkey1 As String In Keys
                    SubReg = Key.OpenSubKey(Subkey1 & "\InstallPath", False)
                    AdobeFolder = CStr(SubReg.GetValue("")) & "\"
                    SubReg.Close()
                Next
                Key.Close()
                Regs.Close()

            Else
                insAdobe = False
                Regs.Close()
                ' Shows the message when Adobe exists without Acrobat Reader, then still falls
                ' through to the default-program branch below.
                MessageBox.Show(errAdobe(lingua))
            End If
        End If

        If insAdobe Then
            Try
                Dim p As New Diagnostics.ProcessStartInfo
                p.WindowStyle = ProcessWindowStyle.Maximized
                ' The document path itself is started, so the shell opens it with whatever program
                ' is associated with the file type.
                p.FileName = PathDocumento

                Process.Start(p)
            Catch ex As Exception
                ' Used only when shell opening throws: AcroRd32.exe is started from the install
                ' folder found in the registry.
                Try
                    Dim ver As New Process
                    With ver.StartInfo
                        ' The quotes keep a path that contains spaces as a single argument.
                        .Arguments = """" & PathDocumento & """"
                        .UseShellExecute = True
                        .WindowStyle = ProcessWindowStyle.Maximized
                        .WorkingDirectory = AdobeFolder

                        .FileName = "AcroRd32.exe"

                    End With
                    ver.Start()
                    ' Close and Dispose release only this Process object, and the started viewer
                    ' keeps running.
                    ver.Close()
                    ver.Dispose()
                Catch
                    MessageBox.Show(errFile(lingua))
                End Try
            End Try

        Else
            'se Adobe non è installato nel sistema il pdf viene aperto dal programma di default


            Try
                ' Same shell launch as the first attempt but with no Adobe fallback, so any
                ' failure is reported as a missing file.
                Dim miappo As New Process
                With miappo.StartInfo
                    .Arguments = ""
                    .UseShellExecute = True
                    .WindowStyle = ProcessWindowStyle.Maximized
                    .WorkingDirectory = ""
                    .FileName = PathDocumento

                End With

                miappo.Start()
                miappo.Close()
                miappo.Dispose()
            Catch
                MessageBox.Show(errFile(lingua))
            End Try

        End If

    End Function

End Class
