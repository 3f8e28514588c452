' Stand-in for the DTG.Excel library (xlsx reading only, the part the program uses).
' The reading itself is handed on to the NuGet package ExcelDataReader: every sheet is
' loaded into memory at ReadXLSX. No licence code is needed or checked.
Imports System.IO
Imports ExcelDataReader

Namespace DTG.Excel

    Public Class ExcelWorkbook
        Private ReadOnly fogli As New List(Of ExcelWorksheet)

        ' Nothing to unlock: kept for the callers, does nothing.
        Public Shared Sub SetLicenseCode(ByVal code As String)
        End Sub

        Public Shared Function ReadXLSX(ByVal path As String) As ExcelWorkbook
            Dim wb As New ExcelWorkbook
            Using fs As FileStream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using rd As IExcelDataReader = ExcelReaderFactory.CreateOpenXmlReader(fs)
                    Do
                        Dim sh As New ExcelWorksheet(rd.Name)
                        While rd.Read()
                            Dim riga(rd.FieldCount - 1) As Object
                            For c As Integer = 0 To rd.FieldCount - 1
                                riga(c) = rd.GetValue(c)
                            Next
                            sh.righe.Add(riga)
                        End While
                        wb.fogli.Add(sh)
                    Loop While rd.NextResult()
                End Using
            End Using
            Return wb
        End Function

        Public ReadOnly Property Worksheets() As List(Of ExcelWorksheet)
            Get
                Return fogli
            End Get
        End Property
    End Class

    Public Class ExcelWorksheet
        Friend ReadOnly righe As New List(Of Object())
        Private ReadOnly nome As String

        Friend Sub New(ByVal nome_ As String)
            nome = nome_
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return nome
            End Get
        End Property

        ' Row and column 0-based, as in DTG.Excel.
        Public ReadOnly Property Cells(ByVal row As Integer, ByVal col As Integer) As ExcelCell
            Get
                Dim v As Object = Nothing
                If row < righe.Count AndAlso col < righe(row).Length Then v = righe(row)(col)
                Return New ExcelCell(v)
            End Get
        End Property
    End Class

    Public Class ExcelCell
        Public Property Value As Object

        Friend Sub New(ByVal v As Object)
            Value = v
        End Sub

        Public ReadOnly Property IsEmpty() As Boolean
            Get
                Return Value Is Nothing OrElse (TypeOf Value Is String AndAlso CStr(Value) = "")
            End Get
        End Property

        ' The text comes back plain (no formatting runs): Count is always 0.
        Public ReadOnly Property RichString() As ExcelRichString
            Get
                Return New ExcelRichString(If(Value Is Nothing, "", Value.ToString))
            End Get
        End Property
    End Class

    Public Class ExcelRichString
        Private ReadOnly testo As String

        Friend Sub New(ByVal t As String)
            testo = t
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return testo
        End Function
    End Class

End Namespace
