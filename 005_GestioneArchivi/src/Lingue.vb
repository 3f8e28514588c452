''' <summary>
''' Reads the language index IndiceCatLingue.lng at construction and falls back to a single Italian
''' entry if reading fails. settaLingua maps a language to its position in that index and
''' deserializes the matching string file into archivioLinguaCorrente. caricaCombo fills a ComboBox
''' with six language names and selects linguaCorrente. settaLingua should therefore run first, or
''' the Italian default at 0 is selected.
''' </summary>
Public Class ParametriLingua
    ''' <summary>
    ''' Values 0 to 5 also serve as ComboBox positions in caricaCombo.
    ''' </summary>
    Enum lingue
        italiano = 0
        English = 1
        Deutsch = 2
        Francaise = 3
        Espanol = 4
        Portugues = 5
    End Enum
    <Serializable> Public Structure StrutturaCatalogoLingua
        Dim noLingue As Short
        Dim Strlingue() As String
        Dim lingua() As lingue
        Dim fileLingua() As String
        Dim versione As String
    End Structure
    <Serializable> Public Structure StringheLingua
        Dim linguaCorrente As lingue
        Dim StrLingua As String
        Dim NoModuli As Short
        Dim stringheModuli() As StringhePerModuli
    End Structure
    <Serializable> Public Structure StringhePerModuli
        Dim id As Short
        Dim NomeModulo As String
        Dim noStringhe As Short
        Dim stringhe() As StrutturaStringhe
    End Structure
    <Serializable> Public Structure StrutturaStringhe
        Dim id As Short
        Dim stringa As String
    End Structure

    ''' <summary>
    ''' Shared, so each call to caricaCombo replaces the names for every instance.
    ''' </summary>
    Public Shared VociLingue() As String
    Public indiceLingue As StrutturaCatalogoLingua
    Public archivioLinguaCorrente As StringheLingua
    Dim comboLingua As ComboBox
    Dim linguaCorrente As lingue
    Dim indiceLinguaCorrente As Short
    Public Shared nomeFileIndice As String = "IndiceCatLingue.lng"
    Dim DirCataloghi As String
    Sub New(ByVal DirC As String)
        DirCataloghi = DirC
        caricaIndice()
    End Sub
    Public Sub caricaIndice()
        Try

            Using scambio As New System.IO.FileStream(DirCataloghi + nomeFileIndice, IO.FileMode.Open)
            Dim valoreFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Me.indiceLingue = valoreFormatter.Deserialize(scambio)
            End Using
        Catch
            ' Any failure, including a missing or corrupt file, resets the index to one Italian
            ' entry pointing at spcIt.lng. Assigning 0 to the String field versione stores "0".
            With Me.indiceLingue
                .noLingue = 1
                ReDim .fileLingua(0)
                .fileLingua(0) = "spcIt.lng"
                ReDim .lingua(0)
                .lingua(0) = lingue.italiano
                ReDim .Strlingue(0)
                .Strlingue(0) = "Italiano"
                .versione = 0
            End With
        End Try

    End Sub
    Public WriteOnly Property settaLingua() As lingue
        Set(ByVal value As lingue)
            linguaCorrente = value
            indiceLinguaCorrente = trovaIndice(linguaCorrente)
            ' When trovaIndice returns -1, which has already shown a message, the first index
            ' entry is used instead.
            If indiceLinguaCorrente = -1 Then indiceLinguaCorrente = 0 : linguaCorrente = indiceLingue.lingua(0)
            Dim nomeFileLingua As String = indiceLingue.fileLingua(indiceLinguaCorrente)

            ' Not inside a Try, so a missing or unreadable language file throws to the caller.
            Using scambio As New System.IO.FileStream(DirCataloghi + nomeFileLingua, IO.FileMode.Open)
            Dim valoreFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Me.archivioLinguaCorrente = valoreFormatter.Deserialize(scambio)
            End Using
        End Set
    End Property

    Public Function trovaIndice(ByVal lc As lingue) As Short
        Dim i As Short
        Dim indice As Short = -1
        With indiceLingue
            ' Without an early exit, the last matching entry's position is returned.
            For i = 0 To indiceLingue.noLingue - 1
                If .lingua(i) = lc Then indice = i
            Next
            If indice = -1 Then MessageBox.Show("Lingua inesistente")
            Return indice
        End With
    End Function
    Public Sub caricaCombo(ByVal cmb As ComboBox, ByVal paramLingua As String())
        comboLingua = cmb
        ' ReDim with upper bound 5 gives six slots.
        ReDim VociLingue(5)
        Try
            ' paramLingua(0) is skipped. If the array has fewer than seven items or is Nothing,
            ' the Catch overwrites all six slots with defaults; for example, four items fill slots
            ' 0 to 2 and then fail at paramLingua(4).
            VociLingue(0) = paramLingua(1)
            VociLingue(1) = paramLingua(2)
            VociLingue(2) = paramLingua(3)
            VociLingue(3) = paramLingua(4)
            VociLingue(4) = paramLingua(5)
            VociLingue(5) = paramLingua(6)
        Catch
            VociLingue(0) = "Italiano"
            VociLingue(1) = "Inglese"
            VociLingue(2) = "Tedesco"
            VociLingue(3) = "Francese"
            VociLingue(4) = "Spagnolo"
            VociLingue(5) = "Portoghese"

        End Try
        With comboLingua
            .Items.Clear()
            For i = 0 To VociLingue.Length - 1
                .Items.Add(VociLingue(i))
            Next
            ' The enum value is used directly as the list position, matching the six names added
            ' above.
            .SelectedIndex = linguaCorrente
        End With

    End Sub
End Class
