Imports ClosedXML.Excel

Namespace Global.StampaExcel
    ''' <summary>
    ''' Foglio xlsx di stampa (ClosedXML): colonne, celle unite con colore e carattere, immagine,
    ''' altezze di riga; lanciaStampa scrive il file.
    ''' </summary>
    Public Class Stampa
        Private libro As New XLWorkbook
        Private foglio As IXLWorksheet
        Private carattere As String

        Public Sub New(ByVal carattere_ As String, ByVal nomeFoglio As String)
            carattere = carattere_
            foglio = libro.Worksheets.Add(nomeFoglio)
        End Sub

        ''' <summary>
        ''' Larghezza in pixel della colonna (0 = A).
        ''' </summary>
        Public Sub dimensionaColonna(ByVal colonna As Integer, ByVal pixel As Integer)
            foglio.Column(colonna + 1).Width = pixel / 7
        End Sub

        ''' <summary>
        ''' Unisce le celle della riga da colonna1 a colonna2 (lettere) e vi scrive testo.
        ''' </summary>
        Public Sub editaCellaUnitaExcel(ByVal riga As Integer, ByVal colonna1 As String, ByVal colonna2 As String, ByVal sfondo As Color,
                                        ByVal grassetto As Boolean, ByVal dimensione As Single, ByVal testo As String)
            Dim zona As IXLRange = foglio.Range(colonna1 & riga & ":" & colonna2 & riga).Merge()
            zona.FirstCell.Value = testo
            zona.Style.Fill.BackgroundColor = XLColor.FromColor(sfondo)
            zona.Style.Font.FontName = carattere
            zona.Style.Font.Bold = grassetto
            zona.Style.Font.FontSize = dimensione
        End Sub

        ''' <summary>
        ''' Immagine dal file, stesa dalla cella (riga1, colonna1) fino a (riga2, colonna2) compresa;
        ''' colonne da 0.
        ''' </summary>
        Public Sub disegnaSuExcel(ByVal immagine As String, ByVal riga1 As Integer, ByVal colonna1 As Integer, ByVal riga2 As Integer, ByVal colonna2 As Integer)
            foglio.AddPicture(immagine).MoveTo(foglio.Cell(riga1, colonna1 + 1), foglio.Cell(riga2 + 1, colonna2 + 2))
        End Sub

        Public Sub dimensionaIntervalloRighe(ByVal riga1 As Integer, ByVal riga2 As Integer, ByVal altezza As Single)
            foglio.Rows(riga1, riga2).Height = altezza
        End Sub

        ''' <summary>
        ''' Scrive il file xlsx; un file già presente si sostituisce solo con sovrascrivi.
        ''' </summary>
        Public Sub lanciaStampa(ByVal percorso As String, ByVal sovrascrivi As Boolean)
            If sovrascrivi OrElse Not IO.File.Exists(percorso) Then libro.SaveAs(percorso)
        End Sub
    End Class
End Namespace
