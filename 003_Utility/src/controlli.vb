''' <summary>
''' Validates input values against a chosen rule and, for each failure, appends a localized message
''' to a ListBox. The constructor takes the ListBox, clears it and loads the fourteen message
''' fragments of the chosen language. controlla_input_continuoZenrotec builds each message from
''' those fragments by fixed index, so every language array must keep the same order. Messages
''' accumulate across calls and are cleared only when a new instance is built, and each call returns
''' whether the value passed.
''' </summary>
<Serializable> Public Class controlli
    ''' <summary>
    ''' Fragments by index: 0 and 1 for the zero checks, 2 to 4 for at least, 5 and 6 for greater
    ''' than, 7 and 8 for less than, 9 and 10 for at most, and 11 to 13 for the range.
    ''' </summary>
    Dim commenti() As String
    Public Enum controllo
        maggioreDiZero
        maggiorUgualeZero
        maggioreDi
        maggioreUgualeDi
        minoreDi
        minoreUgualeDi
        compresoFra
        sempreFalse
    End Enum
    Dim list As ListBox

    ''' <summary>
    ''' A lingua that matches no case leaves commenti as Nothing, and the first failing check then
    ''' throws when it indexes the array.
    ''' </summary>
    Sub New(listB As ListBox, lingua As _share.lingue)
        list = listB
        list.Items.Clear()

        Select Case lingua

            Case _share.lingue.italiano
                commenti = {"- Valore", "non valido",
                            "- Valore", "non valido",
                            "impostare ≥",
                            "- Valore", "non valido, impostare >",
                            "- Valore", "non valido, impostare <",
                            "- Valore", "non valido, impostare ≤",
                            "- Valore", "non valido, impostare compreso fra", "e"}
            Case _share.lingue.English
                commenti = {"- Value", "invalid",
                            "- Value", "invalid",
                            "set ≥",
                            "- Value", "invalid, set >",
                            "- Value", "invalid, set <",
                            "- Value", "invalid, set ≤",
                            "- Value", "invalid, set in between of", "And"}
            Case _share.lingue.Deutsch
                commenti = {"- Wert", "ungültig",
                            "- Wert", "ungültig",
                            "eingeben ≥",
                            "- Wert", "ungültig, eingeben >",
                            "- Wert", "ungültig, eingeben <",
                            "- Wert", "ungültig, eingeben ≤",
                            "- Wert", "ungültig, eingeben zwischen", "und"}
            Case _share.lingue.Francaise
                commenti = {"- Valeur", "invalid",
                            "- Valeur", "invalid",
                            "insérer ≥",
                            "- Valeur", "invalid, insérer >",
                            "- Valeur", "invalid, insérer <",
                            "- Valeur", "invalid, insérer ≤",
                            "- Valeur", "invalid, insérer entre", "et"}
            Case _share.lingue.Espanol
                commenti = {"- Valor", "no válido", "- Valor", "no válido", "poner ≥", "- Valor", "no válido, poner >", "- Valor", "no válido, poner <", "- Valor", "no válido, poner ≤", "- Valor", "no válido, poner entre", "y"}
            Case _share.lingue.Portugues
                ' ChrW(&HA0) is a no-break space, which keeps the verb and the comparison sign
                ' together.
                commenti = {"- Valor", "não válido", "- Valor", "não válido", "impor" & ChrW(&HA0) & "≥", "- Valor", "não válido, impor" & ChrW(&HA0) & ">", "- Valor", "não válido, impor" & ChrW(&HA0) & "<", "- Valor", "não válido, impor" & ChrW(&HA0) & "≤", "- Valor", "não válido, impor compreendido entre", "e"}
            Case _share.lingue.Russian
                commenti = {"- Значение", "не указано",
                            "- Значение", "не указано",
                            "устанавливается ≥",
                            "- Значение", "не указано , комплект >",
                            "- Значение", "не указано , установить <",
                            "- Значение", "не указано , устанавливается ≤",
                            "- Значение", "не указано , установить между ними из", "и"}
        End Select
    End Sub

    ''' <summary>
    ''' gestiocne della lista degli errori durante i controlli
    ''' </summary>
    ''' <param name="tipoControllo">tipo controllo</param>
    ''' <param name="val">valore testato</param>
    ''' <param name="commento">commento sul valore</param>
    ''' <param name="pluscommento">commento aggiuntivo errore</param>
    ''' <param name="valmin">valore minimo</param>
    ''' <param name="valmax">valore massimo</param>
    ''' <param name="unitaSostitutive">unita, se casodiverso</param>
    ''' <param name="treD">se 3d usato negli smorzatori</param>
    ''' <returns>se false controllo negativo </returns>
    Public Function controlla_input_continuoZenrotec(tipoControllo As controllo, val As Object, commento As String, Optional valmin As Object = 0, Optional valmax As Object = 0,
                                                  Optional pluscommento As String = "", Optional unitaSostitutive As String = "", Optional treD As Boolean = False) As Boolean
        ' The unit suffix carries its own leading space. unitaSostitutive replaces it whole, so a
        ' custom unit needs its own space, for example " kg".
        Dim cmt As String = " mm"
        Dim esito As Boolean
        If unitaSostitutive <> "" Then cmt = unitaSostitutive
        Dim errtxt As String = ""

        ' val, valmin and valmax are Object, so the comparisons are late-bound. valmin defaults to
        ' 0, so maggioreDi without it tests the same as maggioreDiZero but gives a different
        ' message.
        Select Case tipoControllo
            Case controllo.maggioreDiZero
                If val <= 0 Then
                    errtxt = commenti(0) & " " & commento & " " & commenti(1)
                    esito = False
                Else
                    esito = True
                End If
            Case controllo.maggiorUgualeZero
                If val < 0 Then
                    errtxt = commenti(0) & " " & commento & " " & commenti(1)
                    esito = False
                Else
                    esito = True
                End If
            ' For example, in Italian, commento "spessore", valmin 3 and val 2 give "- Valore
            ' spessore non valido impostare ≥ 3 mm".
            Case controllo.maggioreUgualeDi
                If val < valmin Then
                    errtxt = commenti(2) & " " & commento & " " & commenti(3) & " " & commenti(4) & " " & valmin.ToString & cmt
                    esito = False
                Else
                    esito = True
                End If
            ' This case and the next two join the fragment and the limit with no space, which
            ' gives for example "non valido, impostare >5 mm".
            Case controllo.maggioreDi
                If val <= valmin Then
                    errtxt = commenti(5) & " " & commento & " " & commenti(6) & valmin.ToString & cmt
                    esito = False
                Else
                    esito = True
                End If
            ' minoreDi and minoreUgualeDi take their upper limit from valmin; valmax is read only
            ' by compresoFra.
            Case controllo.minoreDi
                If val >= valmin Then
                    errtxt = commenti(7) & " " & commento & " " & commenti(8) & valmin.ToString & cmt
                    esito = False
                Else
                    esito = True
                End If
            Case controllo.minoreUgualeDi
                If val > valmin Then
                    errtxt = commenti(9) & " " & commento & " " & commenti(10) & valmin.ToString & cmt
                    esito = False
                Else
                    esito = True
                End If
            Case controllo.compresoFra
                ' Both bounds are inclusive, so a val equal to valmin or valmax passes.
                If val < valmin Or val > valmax Then
                    errtxt = commenti(11) & " " & commento & " " & commenti(12) & " " & valmin.ToString & " " & commenti(13) & " " & valmax.ToString & cmt
                    esito = False
                Else
                    esito = True
                End If
            ' Fails unconditionally and uses commento as the whole message, with no fragments or
            ' unit.
            Case controllo.sempreFalse
                esito = False
                errtxt = commento
        End Select
        ' Only failures write to the list; a non-empty pluscommento adds a second line indented by
        ' two spaces.
        If esito = False Then
            list.Items.Add(errtxt)
            If pluscommento <> "" Then list.Items.Add("  " & pluscommento)
        Else
        End If
        Return esito
    End Function
End Class
