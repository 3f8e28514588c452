' Reads an Excel workbook of translated strings and writes per-language string catalogs, plus an
' index of the languages, as binary-serialized files in a directory. The first sheet gives the
' language count, the module count, one catalog file name per language and a table of modules with
' their sheet name and row range. The three-argument constructor builds a new index and new
' catalogs and overwrites the files. The two-argument constructor loads the existing index, checks
' that the language count matches, and appends the modules it reads to each existing language
' file. Every cell read goes through the cella property on whichever sheet settaScheda last
' selected, so the sheet must be chosen before the reads.
Imports DTG.Excel
Imports Gestione_Archivi.ParametriLingua
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Windows.Forms
Public Class CaricaCataloghiLingua
    Dim Wb As ExcelWorkbook
    Dim sheet As ExcelWorksheet
    ''' <summary>
    ''' One StringheLingua per language, indexed like the enum lingue and filled by
    ''' caricaCataloghiLingua.
    ''' </summary>
    Dim archivio() As StringheLingua
    Dim indice As StrutturaCatalogoLingua
    Dim ArchivioLingua As StringheLingua
    Dim TmpArchivioLingua As StringheLingua
    Dim NModuli As Int16
    Dim Nlingue As Int16
    Dim NomeModulo() As String
    ''' <summary>
    ''' rigaIni/rigaFin hold each module's inclusive, 1-based range of string rows on that module's
    ''' sheet.
    ''' </summary>
    Dim rigaIni() As Int16
    Dim rigaFin() As Int16
    Dim NomeShell() As String
    Dim DirCataloghi As String
    Dim indiceLingue As StrutturaCatalogoLingua
    ''' <summary>
    ''' Set when a module's sheet is not found; both constructors then stop before writing any file.
    ''' </summary>
    Dim schedaMancante As Boolean
    Public Sub New(ByVal DirC As String, ByVal volume As String, ByVal nomeFile As String)
        'Crea catalogo
        DirCataloghi = DirC
        ' All coordinates are 1-based; cella subtracts one. The module count is at row 1, column
        ' 2, the language count at row 2, column 2, and the file names are on row 4 from column 2.
        Dim riga_Indice_ini As Int16 = 1
        Dim col_Indice_ini As Int16 = 2
        Dim rigaLinguaTitoli As Int16 = 2
        Dim colLinguaTitoli As Int16 = 2
        Dim rigaLinguaIniFile As Int16 = 4
        Dim coloffsetLinguaTitoli As Int16 = 2
        ExcelWorkbook.SetLicenseCode("YOUR-DTG-EXCEL-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)
        settaScheda(0S)
        Nlingue = Me(rigaLinguaTitoli, colLinguaTitoli) 'leggo il numero delle lingue
        NModuli = Me(riga_Indice_ini, col_Indice_ini)  'leggo  il numrro dei moduli

        'inizializzo l'indice-------------------------------------------------------------------
        With indice
            .noLingue = Nlingue
            For i As Int16 = 0 To Nlingue - 1
                ' The arrays grow by one slot per language. Language i is tied to enum value i, so
                ' the spreadsheet's column order must follow the enum order.
                ReDim Preserve .Strlingue(i)
                ReDim Preserve .lingua(i)
                ReDim Preserve .fileLingua(i)
                .lingua(i) = i
                .Strlingue(i) = CType(i, lingue).ToString
                ' The file name for language i is in column 2+i. For example, three languages read
                ' columns 2, 3 and 4.
                .fileLingua(i) = Me(rigaLinguaIniFile, coloffsetLinguaTitoli + i)
            Next
        End With 'indice -----------------------------------------------------------

        ReDim NomeModulo(NModuli - 1)
        ReDim rigaIni(NModuli - 1)
        ReDim rigaFin(NModuli - 1)
        ReDim NomeShell(NModuli - 1)

        'riempo l'indice------------------------------------------------------
        Dim iniRigaIndice As Int16 = 7
        Dim colNomeModulo As Int16 = 1
        Dim colrigaini As Int16 = 2
        Dim colrigafin As Int16 = 3
        Dim colNomeShell As Int16 = 4
        ' The module table starts at row 7, so module k is on row 7+k: name in column 1, first row
        ' in column 2, last row in column 3, sheet name in column 4.
        For il As Integer = 0 To NModuli - 1
            NomeModulo(il) = Me.cella(iniRigaIndice + il, colNomeModulo)
            rigaIni(il) = Me(iniRigaIndice + il, colrigaini)
            rigaFin(il) = Me(iniRigaIndice + il, colrigafin)
            NomeShell(il) = Me(iniRigaIndice + il, colNomeShell)
        Next

        ReDim archivio(Nlingue - 1)
        'carico le stringhe nell'archivio delle stringhe per lingua----------------------
        Call caricaCataloghiLingua() 'carico in archivio tutte le stringhe
        ' Returning here leaves the existing index and catalog files untouched.
        If schedaMancante Then Exit Sub
        ' The version is the current date and time of day joined as one string.
        indice.versione = Today & TimeOfDay
        Call salvaCataloghi(indice.versione)
    End Sub
    Public Sub New(ByVal DirC As String, ByVal nomeFile As String)
        ' If the index cannot be read, the object is left with no workbook loaded.
        If caricaIndice(DirC) = False Then Return

        Dim riga_Indice_ini As Int16 = 1
        Dim col_Indice_ini As Int16 = 2
        Dim rigaLinguaTitoli As Int16 = 2
        Dim colLinguaTitoli As Int16 = 2
        Dim rigaLinguaIniFile As Int16 = 4
        Dim coloffsetLinguaTitoli As Int16 = 2
        ExcelWorkbook.SetLicenseCode("YOUR-DTG-EXCEL-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)
        settaScheda(0S)
        Nlingue = Me(rigaLinguaTitoli, colLinguaTitoli) 'leggo il numero delle lingue
        ' Appending extends each existing language file, so the workbook must have the same number
        ' of languages as the stored index.
        If Nlingue <> indiceLingue.noLingue Then
            MessageBox.Show("No. lingue non corrispondenti")
            Exit Sub
        End If
        NModuli = Me(riga_Indice_ini, col_Indice_ini)  'leggo  il numrro dei moduli
        ' The loaded index is reused, so output file names come from the stored catalogs, not from
        ' row 4 of the workbook.
        indice = indiceLingue
        ReDim NomeModulo(NModuli - 1)
        ReDim rigaIni(NModuli - 1)
        ReDim rigaFin(NModuli - 1)
        ReDim NomeShell(NModuli - 1)

        'riempo l'indice------------------------------------------------------
        Dim iniRigaIndice As Int16 = 7
        Dim colNomeModulo As Int16 = 1
        Dim colrigaini As Int16 = 2
        Dim colrigafin As Int16 = 3
        Dim colNomeShell As Int16 = 4
        For il As Integer = 0 To NModuli - 1
            NomeModulo(il) = Me.cella(iniRigaIndice + il, colNomeModulo)
            rigaIni(il) = Me(iniRigaIndice + il, colrigaini)
            rigaFin(il) = Me(iniRigaIndice + il, colrigafin)
            NomeShell(il) = Me(iniRigaIndice + il, colNomeShell)
        Next

        ReDim archivio(Nlingue - 1)
        'carico le stringhe nell'archivio delle stringhe per lingua----------------------
        caricaCataloghiLingua()
        If schedaMancante Then Exit Sub
        SommaCataloghi()
    End Sub
    Public Function caricaIndice(ByVal DirC As String) As Boolean
        'carica il catalogo indice  -----
        DirCataloghi = DirC
        Try
            'carico l'indice---------
            Using inStr As New FileStream(DirCataloghi & nomeFileIndice, FileMode.Open)
            Dim formatter = New BinaryFormatter

            Me.indiceLingue = CType(formatter.Deserialize(inStr), StrutturaCatalogoLingua)
            End Using
            Return True
        Catch
            MessageBox.Show("L'indice non esiste")
            Return False
        End Try
        'carica tutte le stringhe di ogni lingua
    End Function
    Public Sub caricaCataloghiLingua()
        Dim colIniStringhe As Int16 = 3
        schedaMancante = False
        For ilib As Integer = 0 To NModuli - 1
            Dim moduloX As String = ""

            ' settaScheda(String) keeps the previous sheet when the name is absent, so comparing
            ' the current sheet name detects a missing sheet.
            Me.settaScheda(NomeShell(ilib))
            If CStr(NomeScheda) <> NomeShell(ilib) Then
                schedaMancante = True
                Exit Sub
            End If
            For il As Integer = 0 To Nlingue - 1
                ' Each language's module array is grown to include module ilib before that module
                ' is filled.
                ReDim Preserve archivio(il).stringheModuli(ilib)
                With archivio(il)
                    .NoModuli = NModuli
                    .linguaCorrente = CType(il, lingue)
                    .StrLingua = CType(il, lingue).ToString
                    .stringheModuli(ilib).id = ilib
                    .stringheModuli(ilib).NomeModulo = NomeModulo(ilib)
                    Dim inum As Int16 = 0

                    ' Strings are stored from index 1, and index 0 keeps its default value. For
                    ' example, rows 10 to 12 fill stringhe(1..3), and noStringhe becomes 3.
                    For ir As Int16 = rigaIni(ilib) To rigaFin(ilib)
                        inum += 1
                        ReDim Preserve .stringheModuli(ilib).stringhe(inum)
                        ' Column 1 holds the string id. Language il's text is in column 3+il.
                        .stringheModuli(ilib).stringhe(inum).id = Me(ir, 1)

                        Try
                            ' The String argument moduloX makes the three-argument cella return
                            ' numeric cells as text.
                            .stringheModuli(ilib).stringhe(inum).stringa = controllaStringa(Me(ir, colIniStringhe + il, moduloX))
                        Catch
                            ' The error is only reported; the loop goes on and that entry's text
                            ' stays unset.
                            MessageBox.Show("blocco in " + NomeShell(ilib) + " - riga " + ir.ToString + " colonna " + (colIniStringhe + il).ToString + " stringa = " + Me(ir, colIniStringhe + il))
                        End Try
                    Next
                    .stringheModuli(ilib).noStringhe = inum
                End With
            Next
        Next
    End Sub
    ''' <summary>
    ''' Replaces the first "|" with CRLF and drops the one character right after it. For example,
    ''' "Ciao|_mondo" becomes "Ciao", a line break, then "mondo". A bar in position 0 is left as it
    ''' is.
    ''' </summary>
    Public Function controllaStringa(ByVal stringa As String)
        Dim ir As Int16
        'cerca la stringa "|"
        ir = stringa.IndexOf("|")
        If ir > 0 Then
            'substring(numcarattere ini, numcaratteri da ini..)
            Dim testa As String = stringa.Substring(0, ir)
            ' When the bar is the last character, ir+2 exceeds the length and the tail is empty.
            ' For example, "ab|" gives "ab" followed by CRLF.
            Dim coda As String = If(ir + 2 <= stringa.Length, stringa.Substring(ir + 2, stringa.Length - ir - 2), "")
            Return testa + vbCrLf + coda
        Else
            Return stringa
        End If
    End Function
    ''' <summary>
    ''' Writes the index first, then one catalog per language to the file name listed in the index.
    ''' </summary>
    Public Sub salvaCataloghi(ByVal versione As String)
        'serealizza l'indice ed il catalago-----------------------------
        Dim StreamF As New FileStream(DirCataloghi & nomeFileIndice, FileMode.Create)
        Dim serializer As New BinaryFormatter
        serializer.Serialize(StreamF, indice)
        serializer.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        StreamF.Close()

        For il As Integer = 0 To indice.noLingue - 1
            ArchivioLingua = archivio(il)
            Dim fileLingua As String = indice.fileLingua(il)
            Dim StreamS As New FileStream(DirCataloghi & fileLingua, FileMode.Create)
            Dim serializeS As New BinaryFormatter
            serializeS.Serialize(StreamS, ArchivioLingua)
            serializeS.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
            StreamS.Close()
        Next
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")
    End Sub
    ''' <summary>
    ''' For each language, the stored catalog is loaded into TmpArchivioLingua and the new modules
    ''' are placed after the existing ones with renumbered ids. For example, 4 stored modules plus 2
    ''' new ones put the new ones at indices 4 and 5, and NoModuli becomes 6.
    ''' </summary>
    Public Sub SommaCataloghi()
        Dim nomeFile As String
        For il As Integer = 0 To indice.noLingue - 1
            Call caricaArchivioLingua(il)

            ArchivioLingua.NoModuli = TmpArchivioLingua.NoModuli + archivio(il).NoModuli
            ArchivioLingua.linguaCorrente = TmpArchivioLingua.linguaCorrente
            ArchivioLingua.StrLingua = TmpArchivioLingua.StrLingua
            ArchivioLingua.stringheModuli = TmpArchivioLingua.stringheModuli
            For ilib As Integer = 1 To archivio(il).NoModuli
                ' The target index is the stored module count plus ilib-1, so the first new module
                ' goes right after the last stored one.
                ReDim Preserve ArchivioLingua.stringheModuli(TmpArchivioLingua.NoModuli - 1 + ilib)
                archivio(il).stringheModuli(ilib - 1).id = (TmpArchivioLingua.NoModuli - 1 + ilib)
                ArchivioLingua.stringheModuli(TmpArchivioLingua.NoModuli - 1 + ilib) = archivio(il).stringheModuli(ilib - 1)
            Next
            'scrive sul file il nuovocatalogo------------------------------------------------------------------------------
            nomeFile = indice.fileLingua(il)
            Dim StreamS As New FileStream(DirCataloghi & nomeFile, FileMode.Create)
            Dim serializeS As New BinaryFormatter
            serializeS.Serialize(StreamS, ArchivioLingua)
            serializeS.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
            StreamS.Close()
        Next
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")
    End Sub
    Public Sub caricaArchivioLingua(ByVal indiceLinguaCorrente As Int16)
        ' File names are taken from indiceLingue, so caricaIndice must have succeeded first.
        Using StreamF As New FileStream(DirCataloghi & indiceLingue.fileLingua(indiceLinguaCorrente), FileMode.Open)
        Dim formatter = New BinaryFormatter
        Me.TmpArchivioLingua = CType(formatter.Deserialize(StreamF), StringheLingua)
        End Using
    End Sub

#Region "Impostazioni"

#Region "Celle"
    ''' <summary>
    ''' The default property maps 1-based row and column to the library's 0-based cells. Its setter
    ''' does nothing.
    ''' </summary>
    Default Public Property cella(ByVal row As Int16, ByVal col As Int16) As Object
        Get
            Return sheet.Cells(row - 1, col - 1).Value
        End Get
        Set(ByVal Value As Object)

        End Set
    End Property

    ''' <summary>
    ''' Reads rich text when the cell has any, and returns "" for empty cells. The type of variabile
    ''' decides the coercion: a numeric hint turns non-numeric text into a number with TxtToSng, and
    ''' any other hint turns numeric values into strings with Format.
    ''' </summary>
    Default Public Property cella(ByVal row As Int16, ByVal col As Int16, ByVal variabile As Object) As Object
        Get
            Dim celladisheet As ExcelCell = sheet.Cells(row - 1, col - 1)
            Dim valore As Object
            If celladisheet.RichString.Count = 0 Then
                valore = celladisheet.Value
            Else
                valore = celladisheet.RichString.ToString
            End If
            If celladisheet.IsEmpty Then valore = ""
            If IsNumeric(variabile) Then
                If IsNumeric(valore) Then
                Else
                    valore = TxtToSng(valore)
                End If
            Else
                If IsNumeric(valore) Then
                    valore = Format(valore)
                Else
                End If
            End If
            Return valore
        End Get
        Set(ByVal Value As Object)

        End Set
    End Property
    Public Property NomeScheda() As Object
        Get
            Return sheet.Name
        End Get
        Set(ByVal Value As Object)

        End Set
    End Property
    ''' <summary>
    ''' Selects a sheet by 0-based position; 0 is the first sheet, which holds the module table.
    ''' </summary>
    Public Sub settaScheda(ByVal no As Int16)
        sheet = Wb.Worksheets(no)
    End Sub

    ''' <summary>
    ''' Keeps the last sheet whose name matches. If none matches, it shows a message and leaves the
    ''' current sheet selected.
    ''' </summary>
    Public Sub settaScheda(ByVal nome As String)
        Dim z, iz As Int16
        iz = -1
        For z = 0 To Wb.Worksheets.Count - 1
            If Wb.Worksheets(z).Name = nome Then
                iz = z
            End If
        Next
        If iz = -1 Then  'sheet selezionata non trovata 
            MessageBox.Show("scheda non trovata")
            Exit Sub
        End If
        Call settaScheda(iz)
    End Sub
    Public Property Nschede() As Object
        Get
            Return Wb.Worksheets.Count
        End Get
        Set(ByVal Value As Object)

        End Set
    End Property
#End Region

#End Region
End Class
