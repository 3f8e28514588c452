' Builds an Excel sheet for an angle joint through a Stampa object. It sets column widths, writes
' a two-cell header on row 1 and places an image from Dir_AppData. It then writes one row for each
' entry of the shared UltimoOut array, saves the workbook as prova.xlsx and opens it with the
' platform's viewer. The file must be written by lanciaStampa before the viewer is started on it.
Imports DTG
Imports StampaExcel
Module StampaSuExcel

    '***è una routine di test, in versione incompleta*******************
    Dim StileFont As String = "Calibri"

    Public Sub StampaAngolare(ByVal scheda As FormJoint)
        Dim s As New Stampa("Calibri", "Angolare")
        With s
            'settaggio intestazione colonne
            .dimensionaColonna(0, 120)
            .dimensionaColonna(1, 220)
            .dimensionaColonna(2, 40)
            .dimensionaColonna(3, 150)
            .dimensionaColonna(4, 50)

            Dim intestazione1 As String = ""
            Dim intestazione2 As String = "(DT206+NTC2008)"
            .editaCellaUnitaExcel(1, "A", "B", Color.Orange, True, 10, intestazione1)
            .editaCellaUnitaExcel(1, "C", "C", Color.Orange, False, 10, intestazione2)
            .disegnaSuExcel(Dir_AppData & "\Angolare.jpg", 2, 0, 9, 1)

            Dim grigiodark As Color
            Dim colore As Color
            'aggiunge nel file di excel le operazioni elaborate da strutturaStringa
            Dim numeroRigaElaborato As Short = 9
            ' Iteration starts at index 1, so element 0 is never written; each row is i + 10, so
            ' the first entry lands on row 11 and the rows run down from there.
            For i = 1 To UltimoOut.GetUpperBound(0)
                With UltimoOut(i)
                    ' Values other than 1, 2 or 3 leave colore unchanged, so the entry reuses the
                    ' previous entry's colour, or the default Color on the first pass.
                    Select Case .colore
                        Case 1
                            'giallo
                            colore = Color.Yellow
                        Case 2
                            'rosso
                            colore = Color.Red
                        Case 3
                            'verde
                            colore = Color.Green
                    End Select

                    If .bold Then
                        'background color
                        grigiodark = Color.Gold
                    Else
                        grigiodark = Color.White
                    End If
                    'colonna  comment
                    s.editaCellaUnitaExcel(i + numeroRigaElaborato + 1, "A", "B", grigiodark, .bold, 10, .commento)
                    s.editaCellaUnitaExcel(i + numeroRigaElaborato + 1, "C", "C", colore, .bold, 10, .simbolo)
                    s.editaCellaUnitaExcel(i + numeroRigaElaborato + 1, "D", "D", colore, .bold, 10, .dato)
                    s.editaCellaUnitaExcel(i + numeroRigaElaborato + 1, "E", "E", colore, .bold, 10, .unita)
                End With
            Next

            s.dimensionaIntervalloRighe(4, 40, 20)
            s.lanciaStampa(Dir_AppData & "\prova.xlsx", True)
            ' On Unix the path is wrapped in quotes so that xdg-open receives it as one argument
            ' even if Dir_AppData contains spaces.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & Dir_AppData & "/prova.xlsx""") Else Process.Start(Dir_AppData & "\prova.xlsx")
        End With
    End Sub

End Module
