''' <summary>
''' Collects display rows of four texts, a comment, a symbol, a value and a unit, each with a color
''' scheme code and a bold flag, and writes them into a DataGridView. The constructor resets the
''' list through compila with cancella set, which leaves a blank entry at index 0, and each later
''' compila call appends after it. stampa passes the list to scriveSuDGW, which clears the grid and
''' rebuilds every column and row, so stampa can be called again after more entries are added. Fonts
''' come from the late-bound opzioni, which must expose fontResult.nome and fontResult.h1.
''' </summary>
<Serializable>  Public Class DGVstampa
    ''' <summary>
    ''' Read late-bound only when rows are written, so a missing fontResult member fails in stampa,
    ''' not in the constructor.
    ''' </summary>
    Public opzioni As Object
    ''' <summary>
    ''' Index 0 is the blank entry from the reset and is never shown, so entry i becomes grid row i
    ''' - 1.
    ''' </summary>
    Private stringheOut() As strutturaStringa = Nothing
    ReadOnly Property stringhe As Object
        Get
            Return stringheOut
        End Get
    End Property

    ''' <summary>
    ''' colore picks one of the schemes 1 to 7 in scriveSuDGW, and bold applies only to the commento
    ''' and dato cells.
    ''' </summary>
    <Serializable>  Public Structure strutturaStringa
        Dim commento As String
        Dim simbolo As String
        Dim dato As String
        Dim unita As String
        Dim colore As Int16
        Dim bold As Boolean
    End Structure

    Public Sub New(opz As Object)
        opzioni = opz
        ' Resets the list to one default entry; the texts passed are ignored because cancella
        ' skips the assignment branch.
        compila("", "", "", 1, False, "", True)
    End Sub
    ''' <summary>
    ''' strCol and wcol must each hold at least four items, the headers and widths of the four
    ''' read-only columns.
    ''' </summary>
    Private Sub scriveSuDGW(dgv As DataGridView, str As strutturaStringa(), strCol() As String, wcol() As Int16)
        Dim backGreyMorbido As Color = Color.LightGray
        Dim coloreMorbido As Color = Color.Black
        ' Every template sets the selection colors equal to the normal ones, so selecting a cell
        ' does not change how it looks.
        Dim stile1 As New DataGridViewCellStyle
        stile1.ForeColor = coloreMorbido
        stile1.BackColor = backGreyMorbido
        stile1.SelectionForeColor = coloreMorbido
        stile1.SelectionBackColor = backGreyMorbido
        Dim stile0 As New DataGridViewCellStyle
        stile0.ForeColor = Color.Black
        stile0.BackColor = Color.LightSkyBlue
        stile0.SelectionForeColor = Color.Black
        stile0.SelectionBackColor = Color.LightSkyBlue
        Dim stile10 As New DataGridViewCellStyle
        stile10.ForeColor = coloreMorbido
        stile10.BackColor = Color.FromArgb(170, 192, 235)
        stile10.SelectionForeColor = coloreMorbido
        stile10.SelectionBackColor = Color.FromArgb(170, 192, 235)
        Dim stile11 As New DataGridViewCellStyle
        stile11.ForeColor = coloreMorbido
        stile11.BackColor = Color.FromArgb(135, 215, 170)
        stile11.SelectionForeColor = coloreMorbido
        stile11.SelectionBackColor = Color.FromArgb(135, 215, 170)
        Dim stile12 As New DataGridViewCellStyle
        stile12.ForeColor = Color.White
        stile12.BackColor = Color.DarkRed
        stile12.SelectionForeColor = Color.White
        stile12.SelectionBackColor = Color.DarkRed
        Dim stile13 As New DataGridViewCellStyle
        stile13.ForeColor = Color.LightSkyBlue
        stile13.BackColor = Color.FromArgb(50, 50, 50)
        stile13.SelectionForeColor = Color.LightSkyBlue
        stile13.SelectionBackColor = Color.FromArgb(50, 50, 50)
        Dim stileIntestaz As New DataGridViewCellStyle
        stileIntestaz.ForeColor = Color.White
        stileIntestaz.BackColor = Color.Black
        stileIntestaz.SelectionForeColor = Color.White
        stileIntestaz.SelectionBackColor = Color.Black
        Dim stileCommento, stileSimbolo, stileDato, stileUnita As DataGridViewCellStyle
        stileCommento = Nothing
        stileSimbolo = Nothing
        stileDato = Nothing
        stileUnita = Nothing

        With dgv
            .Columns.Clear()
            .Columns.Add("col1", strCol(0))
            .Columns(0).Width = wcol(0)
            .Columns(0).ReadOnly = True
            .Columns.Add("col2", strCol(1))
            .Columns(1).Width = wcol(1)
            .Columns(1).ReadOnly = True
            .Columns.Add("col3", strCol(2))
            .Columns(2).Width = wcol(2)
            .Columns(2).ReadOnly = True
            .Columns.Add("col4", strCol(3))
            .Columns(3).Width = wcol(3)
            .Columns(3).ReadOnly = True
            .Rows.Clear()
            .ColumnHeadersDefaultCellStyle = stileIntestaz

            Dim valoriRiga(3) As String

            ' Starts at 1 to skip the blank entry; with only that entry the upper bound is 0 and
            ' the grid gets no rows.
            For i = 1 To str.GetUpperBound(0)
                With str(i)
                    ' Scheme 1 is all grey and 2 all light sky blue. Schemes 3 to 7 keep the
                    ' symbol grey and vary the rest: 4 has a green value and unit, 5 a dark red
                    ' value and unit with white text, 6 a dark comment with sky-blue text, and 7 a
                    ' comment styled like the headers. Clones give each cell its own style, so
                    ' setting its font leaves the templates unchanged.
                    Select Case .colore
                        Case 1 'grigio
                            stileCommento = stile1.Clone
                            stileSimbolo = stile1.Clone
                            stileDato = stile1.Clone
                            stileUnita = stile1.Clone
                        Case 2 'blu light
                            stileCommento = stile0.Clone
                            stileSimbolo = stile0.Clone
                            stileDato = stile0.Clone
                            stileUnita = stile0.Clone
                        Case 3 'celeste mare
                            stileCommento = stile10.Clone
                            stileSimbolo = stile1.Clone
                            stileDato = stile1.Clone
                            stileUnita = stile1.Clone
                        Case 4 'verde
                            stileCommento = stile10.Clone
                            stileSimbolo = stile1.Clone
                            stileDato = stile11.Clone
                            stileUnita = stile11.Clone
                        Case 5 'rosso intenso
                            stileCommento = stile10.Clone
                            stileSimbolo = stile1.Clone
                            stileDato = stile12.Clone
                            stileUnita = stile12.Clone
                        Case 6 'grigio intenso con scritta azzurra
                            stileCommento = stile13.Clone
                            stileSimbolo = stile1.Clone
                            stileDato = stile1.Clone
                            stileUnita = stile1.Clone
                        Case 7 'nero con scritta bianca
                            stileCommento = stileIntestaz.Clone
                            stileSimbolo = stile1.Clone
                            stileDato = stile1.Clone
                            stileUnita = stile1.Clone

                    End Select

                    ' A colore outside 1 to 7 matches no case, so the variables keep the previous
                    ' row's styles. On the first row they stay Nothing, and setting Font then
                    ' throws.
                    If .bold Then
                        stileCommento.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Bold)
                        stileSimbolo.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Regular)
                        stileDato.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Bold)
                        stileUnita.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Regular)

                    Else

                        stileCommento.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Regular)
                        stileSimbolo.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Regular)
                        stileDato.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Regular)
                        stileUnita.Font = New Drawing.Font(CStr(opzioni.fontResult.nome), CSng(opzioni.fontResult.h1), FontStyle.Regular)
                    End If

                    valoriRiga(0) = .commento
                    valoriRiga(1) = .simbolo
                    valoriRiga(2) = .dato
                    valoriRiga(3) = .unita

                    ' Rows.Add copies the array's values into the new cells, so valoriRiga can be
                    ' refilled for the next entry.
                    dgv.Rows.Add(valoriRiga)

                    ' Entry 0 is not shown, so entry 3, for example, lands in row 2.
                    dgv.Rows(i - 1).Cells(0).Style = stileCommento
                    dgv.Rows(i - 1).Cells(1).Style = stileSimbolo
                    dgv.Rows(i - 1).Cells(2).Style = stileDato
                    dgv.Rows(i - 1).Cells(3).Style = stileUnita

                End With
            Next
        End With

    End Sub

    ''' <summary>
    ''' compila le voci  e cancella
    ''' se si digita cancella=0 solo per canc this.stringhe()
    ''' </summary>
    ''' <param name="bold">grassetto</param>
    ''' <param name="col">colore: col=1 grigio, col=2 celeste, col=3 blu</param>
    Public Sub compila(str1 As String, str2 As String, str3 As String, col As Int16, bold As Boolean, str4 As String, Optional cancella As Boolean = False)
        ' Any exception below, such as an Int16 overflow past index 32767, is caught and ignored,
        ' and the entry is not added.
        Dim x As Int16
        If cancella Then
            ReDim Me.stringheOut(0)
        Else
            Try
                ' With only the blank slot, UBound is 0 and the first real entry goes to index 1.
                x = UBound(stringheOut) + 1
                ReDim Preserve stringheOut(x)
                With Me.stringheOut(x)
                    ' str4 is the unit although it follows col and bold in the parameter list.
                    .commento = str1
                    .simbolo = str2
                    .dato = str3
                    .unita = str4
                    .colore = col
                    .bold = bold
                End With
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' titoli are the four headers and dimensioni the four widths. The entries remain in the list,
    ''' so each call redraws all of them.
    ''' </summary>
    Public Sub stampa(dgv As DataGridView, titoli() As String, dimensioni() As Int16)
        scriveSuDGW(dgv, stringheOut, titoli, dimensioni)
    End Sub
End Class
