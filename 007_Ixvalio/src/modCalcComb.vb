' Counts and lists combinations, arrangements without repetition and tuples with repetition of the
' integers 1..N taken K at a time. The counting functions Cnk, Dnk, Vnk and Wnk are built on
' Prodotto. The listing functions call them first to size a table whose row 0 and column 0 stay
' unused. CombinazioniS_RR and PermutazioniR_RR instead return one item per call and keep the run
' total in the module fields r and t, so each run must start with NR = 0 and two runs of the same
' kind must not be interleaved. Most counting and listing functions trap errors, show them in a
' message box and return False or 0.
Option Explicit On
Module modCalcComb

    ''' <summary>
    ''' VB error number for arithmetic overflow; the counting functions add an explanation to their
    ''' message when they trap it.
    ''' </summary>
    Private Const Overflow As Long = 6
    ''' <summary>
    ''' Total of combinations for the current CombinazioniS_RR run, set on its first call and
    ''' compared with NR to detect the last one.
    ''' </summary>
    Private r As Long
    ''' <summary>
    ''' Total of tuples for the current PermutazioniR_RR run; local variables named R or T elsewhere
    ''' shadow these fields rather than change them.
    ''' </summary>
    Private t As Long

    Public Function CombinazioniS_RR(ByVal N As Long, ByVal K As Long, _
                ByRef CombiS() As Long, ByRef NR As Long, ByRef Ultima As Boolean) As Boolean
        ' Esegue il calcolo delle combinazioni di n oggetti di classe k
        ' N oggetti
        ' K classe
        ' NR numero combinazione richiesto
        ' CombiS Array che contiene la combinazione trovata
        '        a partire dall'indice 1
        ' ATTENZIONE !!!  Prima di richiamare tale funzioni
        ' inizializza NR = 0
        'Modificata il 28/09/1994

        Dim j, Ic As Long
        ' The error label is also reached on the normal path, so the result is True whenever no
        ' error occurred.
        On Error GoTo RiprendiCS_RR

        If NR = 0 Then
            'Prima volta
            NR = 1
            ' Cnk returns 0 on error and also when K exceeds N (N not negative), since its product
            ' then contains a zero; NR is then reset and the function returns False without
            ' touching CombiS or Ultima.
            r = Cnk(N, K)
            If r = 0 Then
                NR = 0
                Exit Function
            End If
            ' Indices run 0..K and only 1..K hold values; the first combination is 1, 2, ..., K.
            ReDim CombiS(K)
            'Inizializza il primo elemento di CombiS
            For j = 1 To K
                CombiS(j) = j
            Next j
        Else
            ' Once NR has reached r, further calls leave CombiS unchanged and Ultima stays True.
            If NR < r Then
                NR = NR + 1
                j = K
                ' Finds the rightmost position that can still grow, since position j may hold at
                ' most N - K + j. Example N=5, K=3 from {1,4,5}: positions 3 and 2 sit at their
                ' maxima 5 and 4, position 1 does not, so it becomes 2 and the tail is refilled as
                ' 3, 4, giving {2,3,4}.
                Do While CombiS(j) >= N - K + j
                    j = j - 1
                Loop
                CombiS(j) = CombiS(j) + 1
                ' Refilling the following positions with consecutive values yields the next
                ' combination in lexicographic order.
                For Ic = j + 1 To K
                    CombiS(Ic) = CombiS(Ic - 1) + 1
                Next Ic
            End If
        End If
        Ultima = (NR = r)

RiprendiCS_RR:
        CombinazioniS_RR = (Err.Number = 0)
        If Err.Number Then
            Dim Messaggio As String
            Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
            MsgBox(Messaggio, MsgBoxStyle.Critical, " Function CombinazioniS_RR")
        End If
    End Function

    ''' <summary>
    ''' Counts combinations with repetition as N(N+1)...(N+K-1) divided by K!; for N=3, K=2 that is
    ''' 3*4/2 = 6.
    ''' </summary>
    Public Function Wnk(ByVal N As Long, ByVal K As Long) As Long
        '---------------------------------------------------------------------------------------
        ' Procedure : Wnk
        ' DateTime  : 18/03/2010 06:52
        ' Purpose   : Calcola il numero delle combinazioni con ripetizioni
        '             Assunzione; N>0 e K>0 (interi)
        '---------------------------------------------------------------------------------------

        On Error GoTo RiprendiWnk

        Wnk = Prodotto(N + K - 1, N) / Prodotto(K, 2)
        Exit Function

RiprendiWnk:

        Wnk = 0
        Dim Messaggio As String
        Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
        ' The result is 0 in every error case; error 6 also gets a line saying the count is too
        ' large.
        If Err.Number = Overflow Then
            Messaggio = Messaggio & "Il numero di combinazioni con ripetizione" & vbCrLf
            Messaggio = Messaggio & "e' troppo grande." & vbCrLf
        End If
        MsgBox(Messaggio, MsgBoxStyle.Critical, " Function Wnk")

    End Function


    ''' <summary>
    ''' Counts combinations without repetition as (N-K+1)...N divided by K!, both products computed
    ''' in Double; for N=5, K=3 that is 60/6 = 10. For K=1 the divisor is Prodotto(1, 2), an empty
    ''' product equal to 1.
    ''' </summary>
    Public Function Cnk(ByVal N As Long, ByVal K As Long) As Long
        ' Calcola il numero delle combinazioni senza ripetizione
        ' Assunzione; N>0 e K>0 (interi)

        On Error GoTo RiprendiCnk
        Dim Messaggio As String

        ' The Double quotient is converted to Long on assignment, and a value outside the Long
        ' range raises the overflow trapped below.
        Cnk = Prodotto(N, N - K + 1) / Prodotto(K, 2)

        Exit Function

RiprendiCnk:

        Cnk = 0
        Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
        If Err.Number = Overflow Then
            Messaggio = Messaggio & "Il numero di combinazioni e' troppo grande." & vbCrLf
        End If
        MsgBox(Messaggio, MsgBoxStyle.Critical, " Function Cnk")


    End Function
    ''' <summary>
    ''' Fills M with every combination of 1..N taken K at a time, one per row from 1 to Cnk(N, K),
    ''' using the successor rule of CombinazioniS_RR. Each row copies the prefix of the previous
    ''' one, increments the rightmost position R whose value is below N - K + R and refills the
    ''' later positions consecutively. M is redimensioned here, so its previous content is lost.
    ''' </summary>
    Public Function CombinazioniS(ByVal N As Long, ByVal K As Long, ByRef M(,) As Object) As Boolean
        On Error GoTo RiprendiCS
        Dim MemoN, R, P, NumComb As Long
        NumComb = Cnk(N, K)
        ReDim M(NumComb, K)
        For P = 1 To K
            M(1, P) = P
        Next P
        For MemoN = 2 To NumComb
            R = K
            ' With N=4, K=2, after row {1,4} the scan stops at R=1 and the next row is {2,3}.
            Do Until M(MemoN - 1, R) < N - K + R : R = R - 1 : Loop
            For P = 1 To R - 1
                M(MemoN, P) = M(MemoN - 1, P)
            Next P
            M(MemoN, R) = M(MemoN - 1, R) + 1
            For P = R + 1 To K
                M(MemoN, P) = M(MemoN, P - 1) + 1
            Next P
        Next MemoN

RiprendiCS:
        CombinazioniS = (Err.Number = 0)
        If Err.Number Then
            Dim Messaggio As String
            Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
            MsgBox(Messaggio, MsgBoxStyle.Critical, " Function CombinazioniS")
        End If
    End Function
    ''' <summary>
    ''' Multiplies the integers N1..N2 in a Double, so large results lose precision instead of
    ''' overflowing; when N1 exceeds N2 the loop does not run and the result is 1. Prodotto(5, 3) =
    ''' 3*4*5 = 60.
    ''' </summary>
    Public Function Prodotto(ByVal N2 As Long, Optional ByVal N1 As Long = 2) As Double
        ' calcola il prodotto della successione N1..N2
        Dim I As Long
        Prodotto = 1
        For I = N1 To N2
            Prodotto = Prodotto * I
        Next

    End Function
    ''' <summary>
    ''' Fills M with all arrangements without repetition, Dnk(N, K) rows of distinct values from
    ''' 1..N, one column at a time. Each column is cut into equal blocks, one per distinct prefix of
    ''' the earlier columns. Within a block each still free value is written into ColFinali
    ''' consecutive rows.
    ''' </summary>
    Public Function DisposizioniS_V(ByVal N As Long, ByVal K As Long, ByRef M(,) As Object) As Boolean
        ' Variazioni semplici di n classe r
        Dim R, MemoN, P, T, S, Colonne, Righe, ColFinali, RK, NumDisp, Scelte As Long

        On Error GoTo RiprendiDisS_V
        NumDisp = Dnk(N, K)
        ReDim M(NumDisp, K)
        S = 1
        T = 1
        Righe = N
        ' Column 1 repeats each value 1..N NumDisp / N times; for N=3, K=2 that is 1,1,2,2,3,3.
        ColFinali = NumDisp / Righe
        For MemoN = 1 To Righe
            For R = 1 To ColFinali
                M(S, 1) = T
                S = S + 1
            Next R
            T = T + 1
        Next MemoN
        For RK = 2 To K
            S = 1
            ' Colonne counts the prefixes built so far, and ColFinali shrinks by Scelte = N - RK +
            ' 1, the values still free in this column. For N=3, K=2, column 2 has 3 blocks of 2
            ' rows, one row per value.
            Colonne = NumDisp / ColFinali
            Righe = ColFinali
            Scelte = N - RK + 1
            ColFinali = Righe / Scelte
            ' le righe finali
            For P = 1 To Colonne
                ' Each block starts one above the previous column's value in its first row,
                ' wrapping past N to 1. The example rows come out as
                ' (1,2),(1,3),(2,3),(2,1),(3,1),(3,2).
                T = M(S, RK - 1) + 1
                For MemoN = 1 To Scelte
Riprova:
                    If T > N Then
                        T = 1
                    End If

                    'inizio se la combinazione esiste
                    For R = 1 To (RK - 1)
                        If T = M(S, R) Then
                            T = T + 1
                            Exit For
                        End If
                    Next R
                    ' R stays below RK only when Exit For found T already used in this row; the
                    ' incremented candidate is then checked again from the wrap test.
                    If R < RK Then GoTo Riprova
                    'fine
                    For R = 1 To ColFinali
                        M(S, RK) = T
                        S = S + 1
                    Next R
                    T = T + 1
                Next MemoN
            Next P
        Next RK

RiprendiDisS_V:
        DisposizioniS_V = (Err.Number = 0)
        If Err.Number Then
            Dim Messaggio As String
            Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
            MsgBox(Messaggio, MsgBoxStyle.Critical, " Function DisposizioniS_V")
        End If
    End Function

    ''' <summary>
    ''' Builds the same table as DisposizioniS_V but in lexicographic order. Column 1 goes through
    ''' the same loop, starting with ColFinali = NumDisp, and each block starts from 1 and asks
    ''' CercaP for the smallest value not yet used in its row. For N=3, K=2 the rows are
    ''' (1,2),(1,3),(2,1),(2,3),(3,1),(3,2).
    ''' </summary>
    Public Function DisposizioniS(ByVal N As Long, ByVal K As Long, ByRef M(,) As Object) As Boolean
        'Calcolo le disposizioni senza ripetizioni E trovando un algoritmo elegante
        Dim MemoN, RK, S, T, TempN, Colonne, Righe, ColFinali, R, NumDisp, Scelte As Long

        On Error GoTo RiprendiDisS
        NumDisp = Dnk(N, K)
        ReDim M(NumDisp, K)
        ColFinali = NumDisp

        For RK = 1 To K
            S = 1
            Colonne = NumDisp / ColFinali
            Righe = ColFinali
            Scelte = N - RK + 1
            ColFinali = Righe / Scelte
            For TempN = 1 To Colonne
                T = 1
                For MemoN = 1 To Scelte
                    ' S is the first row of a run of ColFinali rows that share the prefix checked
                    ' by CercaP.
                    T = CercaP(T, N, RK, S, M)
                    For R = 1 To ColFinali
                        M(S, RK) = T
                        S = S + 1
                    Next R
                    T = T + 1
                Next MemoN
            Next TempN
        Next RK

RiprendiDisS:
        DisposizioniS = (Err.Number = 0)
        If Err.Number Then
            Dim Messaggio As String
            Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
            MsgBox(Messaggio, MsgBoxStyle.Critical, " Function DisposizioniS")
        End If
    End Function
    ''' <summary>
    ''' Returns the first value from P upward, wrapping past N to 1, that is absent from columns
    ''' 1..C-1 of row R. On a clash it recurses with the next candidate, which rescans every column,
    ''' so the result is free in that row. With C not above N only C-1 values are fixed, so such a
    ''' value exists. Parameters are Object, so comparisons and sums are late bound.
    ''' </summary>
    Public Function CercaP(ByVal P As Object, ByVal N As Object, ByVal C As Object, ByVal R As Object, ByVal DispoS(,) As Object) As Object
        Dim I
        If P > N Then P = 1
        For I = 1 To C - 1
            If P = DispoS(R, I) Then
                P = P + 1
                P = CercaP(P, N, C, R, DispoS)
            End If
        Next I
        CercaP = P
    End Function
    ''' <summary>
    ''' Returns one tuple with repetition per call, counting like an odometer whose first position
    ''' turns fastest. For N=2, K=2 the calls give (1,1), (2,1), (1,2), (2,2), and Ultima becomes
    ''' True on the fourth.
    ''' </summary>
    Public Function PermutazioniR_RR(ByVal N As Long, ByVal K As Long, _
        ByRef PermuR() As Long, ByRef NR As Long, ByRef Ultima As Boolean) As Boolean
        'Esegue il calcolo delle permutazioni RIPETUTE
        '
        'INGRESSO              USCITA
        'N = N° oggetti
        'K = N° Classi
        'NR numero permutazioni richiesto
        'PermuR Array che conterra' le permutazioni richieste
        'ALLA PRIMA CHIAMATA INIZIALIZZARE: NR=0
        'PermuR è un Array con dimensione Max di K
        'PermuR a ogni chiamata assume come valore della permutazione NRIma
        Dim J As Long
        On Error GoTo RiprendiPerR_RR
        If NR = 0 Then
            'prima volta che chiamo la funzione
            NR = 1
            t = Vnk(N, K)
            ' Vnk returns 0 on overflow; NR is then reset and the function returns False with
            ' PermuR untouched.
            If t = 0 Then
                NR = 0
                Exit Function
            End If
            'Inizializza il primo elemento di PermuR
            ReDim PermuR(K)
            For J = 1 To K
                PermuR(J) = 1
            Next J
        Else
            'sono dopo la prima volta
            If NR < t Then
                NR = NR + 1
                For J = 1 To K
                    PermuR(J) = PermuR(J) + 1
                    ' A position that passes N goes back to 1 and carries into the next; the first
                    ' position that does not pass N ends the carry.
                    If PermuR(J) > N Then PermuR(J) = 1 Else Exit For
                Next J
            End If
        End If

        '
        'ultima permutazione
        Ultima = (NR = t)

RiprendiPerR_RR:
        PermutazioniR_RR = (Err.Number = 0)
        If Err.Number Then
            Dim Messaggio As String
            Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
            MsgBox(Messaggio, MsgBoxStyle.Critical, " Function PermutazioniR_RR")
        End If
    End Function
    ''' <summary>
    ''' Walks through increasing 6-element sets of 1..b, with the last position as an inner For loop
    ''' and cascading carries into positions 5 down to 1. Each carry resets the following positions
    ''' to consecutive values. Each set is formatted into strOutput, which the next pass overwrites.
    ''' The Do ends when position 1 reaches b - 4, and End then stops the whole application.
    ''' </summary>
    Private Sub combina()
        Dim ConjuntoResultados() As Object
        Dim a, b As Integer
        Dim strOutput As String
        ReDim ConjuntoResultados(6)
        For a = 1 To 6
            ConjuntoResultados(a) = a
        Next a
        b = 40
        Do
            For a = ConjuntoResultados(6) To b
                ConjuntoResultados(6) = a
                strOutput = Format(ConjuntoResultados(1), " 00") &
                            Format(ConjuntoResultados(2), " 00") &
                            Format(ConjuntoResultados(3), " 00") &
                            Format(ConjuntoResultados(4), " 00") &
                            Format(ConjuntoResultados(5), " 00") &
                            Format(ConjuntoResultados(6), " 00")
            Next a
            ConjuntoResultados(5) = ConjuntoResultados(5) + 1
            ConjuntoResultados(6) = ConjuntoResultados(5) + 1
            If ConjuntoResultados(5) = b Then
                ConjuntoResultados(4) = ConjuntoResultados(4) + 1
                ConjuntoResultados(5) = ConjuntoResultados(4) + 1
                ConjuntoResultados(6) = ConjuntoResultados(5) + 1
                If ConjuntoResultados(4) = b - 1 Then
                    ConjuntoResultados(3) = ConjuntoResultados(3) + 1
                    ConjuntoResultados(4) = ConjuntoResultados(3) + 1
                    ConjuntoResultados(5) = ConjuntoResultados(4) + 1
                    ConjuntoResultados(6) = ConjuntoResultados(5) + 1
                    If ConjuntoResultados(3) = b - 2 Then
                        ConjuntoResultados(2) = ConjuntoResultados(2) + 1
                        ConjuntoResultados(3) = ConjuntoResultados(2) + 1
                        ConjuntoResultados(4) = ConjuntoResultados(3) + 1
                        ConjuntoResultados(5) = ConjuntoResultados(4) + 1
                        ConjuntoResultados(6) = ConjuntoResultados(5) + 1
                        If ConjuntoResultados(2) = b - 3 Then
                            ConjuntoResultados(1) = ConjuntoResultados(1) + 1
                            ConjuntoResultados(2) = ConjuntoResultados(1) + 1
                            ConjuntoResultados(3) = ConjuntoResultados(2) + 1
                            ConjuntoResultados(4) = ConjuntoResultados(3) + 1
                            ConjuntoResultados(5) = ConjuntoResultados(4) + 1
                            ConjuntoResultados(6) = ConjuntoResultados(5) + 1
                            If ConjuntoResultados(1) = b - 4 Then Exit Do
                        End If
                    End If
                End If
            End If
        Loop
        End
    End Sub
    ''' <summary>
    ''' Fills M with all N^K tuples of 1..N, one per row, in the odometer order of PermutazioniR_RR.
    ''' Row 1 is all ones, and each later row copies the previous one and adds one with carry from
    ''' column 1.
    ''' </summary>
    Public Function PermutazioniR(ByVal N As Long, ByVal K As Long, ByRef M(,) As Object) As Boolean
        ' Calcola le disposizioni ripetute -permutazioni ripetute
        ' ATTENZIONE !!!
        ' Esegue anche il REDIM

        Dim MemoN, S, MemoK, NP As Long
        On Error GoTo RiprendiPerR
        'L'output dell'array M è orientato verticalmente
        NP = Vnk(N, K)
        ReDim M(NP, K)
        For MemoK = 1 To K
            M(1, MemoK) = 1
        Next MemoK
        For S = 2 To NP
            For MemoK = 1 To K
                M(S, MemoK) = M(S - 1, MemoK)
            Next MemoK
            For MemoK = 1 To K
                M(S, MemoK) = M(S, MemoK) + 1
                If M(S, MemoK) > N Then M(S, MemoK) = 1 Else Exit For
            Next MemoK
        Next S

RiprendiPerR:
        PermutazioniR = (Err.Number = 0)
        If Err.Number Then
            Dim messaggio As String
            messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf
            MsgBox(messaggio, MsgBoxStyle.Critical, " Function PermutazioniR")
        End If
    End Function

    ''' <summary>
    ''' The ^ operator yields a Double that is converted to Long; for N=3, K=2 the result is 9, and
    ''' a value beyond the Long range is trapped as an overflow and gives 0.
    ''' </summary>
    Public Function Vnk(ByVal N As Long, ByVal K As Long) As Long
        ' Calcola il numero delle disposizioni ripetute  - en delle permutazioni ripetute.
        ' Assunzione; N>0 e K>0 (interi)

        On Error GoTo RiprendiVnk

        Vnk = N ^ K

        Exit Function

RiprendiVnk:

        Vnk = 0
        Dim Messaggio As String
        Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf

        If Err.Number = Overflow Then
            Messaggio = Messaggio & "Il numero di permutazioni con ripetizione" & vbCrLf
            Messaggio = Messaggio & "e' troppo grande." & vbCrLf
        End If
        MsgBox(Messaggio, MsgBoxStyle.Critical, " Function Vnk")


    End Function

    ''' <summary>
    ''' Counts arrangements without repetition as the product (N-K+1)...N; for N=4, K=2 that is 3*4
    ''' = 12, and for K above N (N not negative) the product includes 0.
    ''' </summary>
    Public Function Dnk(ByVal N As Long, ByVal K As Long) As Long
        ' Calcola il numero delle disposizioni senza ripetizione - permutazioni
        ' Assunzione; N>0 e K>0 (interi)

        On Error GoTo RiprendiDnk

        Dnk = Prodotto(N, N - K + 1)
        Exit Function

RiprendiDnk:

        Dnk = 0
        Dim Messaggio As String
        Messaggio = "Err. N° " & CStr(Err.Number) & "  " & Err.Description & vbCrLf

        If Err.Number = Overflow Then
            Messaggio = Messaggio & "Il numero di disposizioni e' troppo grande." & vbCrLf
        End If
        MsgBox(Messaggio, MsgBoxStyle.Critical, " Function Dnk")
    End Function

    ''' <summary>
    ''' Prints each ordering of the characters of b, prefixed by a, through Debug.Print; a string is
    ''' printed when b is empty, since only then does Len(a) equal lunghezza. Each call moves one
    ''' character of b to the end of a, so comb("", "abc") prints abc, acb, bac, bca, cab, cba.
    ''' </summary>
    Public Sub comb(ByVal a, ByVal b)
        Dim lunghezza As Short = Len(a) + Len(b)
        If Len(a) = lunghezza Then
            Debug.Print(a)
        End If
        For i As Integer = 1 To Len(b)
            comb(a & Mid(b, i, 1), Left(b, i - 1) & Mid(b, i + 1))
        Next i
    End Sub
    'esempio
    Sub prova()
        Dim Elementi() As String
        Dim i As Byte

        ' Split with no separator splits on spaces, giving ten strings at indices 0..9, so UBound
        ' is 9 and sizes 1..9 pass the checks in Combinazioni.
        Elementi = Split("1 2 3 4 5 6 7 8 9 10")

        For i = 1 To 9
            'richiamo la funzione passandogli il vettore senza replacement
            Dim clcCollection As Collection
            clcCollection = Combinazioni(Elementi, i)
        Next i

        Stop
    End Sub

    ''' <summary>
    ''' Returns a Collection of strings, one per combination of dimensioneGruppo elements taken in
    ''' index order, each element followed by a comma. gruppo holds the current indices, starting at
    ''' 0, 1, ..., and advances with UBound(arrayElementi) as the largest index.
    ''' </summary>
    Public Function Combinazioni(ByVal arrayElementi As Object, ByVal dimensioneGruppo As Byte) As Collection
        Dim combinazioniRisultati As New Collection
        Dim gruppo() As Integer
        Dim i As Integer
        Dim j As Integer
        Dim indexGiro As Integer
        Dim stringaSalvataggio As String

        'controllo di aver passato un vettore e non una variabile
        If UBound(arrayElementi) = 0 Then
            Combinazioni = combinazioniRisultati
            Exit Function
        End If
        'controllo dimensione minore del set di valori e controllo che non sia uguale a 0
        If dimensioneGruppo = 0 Or dimensioneGruppo > UBound(arrayElementi) Then
            Combinazioni = combinazioniRisultati
            Exit Function
        End If
        'rendo flessibile il vettore contenente gli indici dei numeri delle combinazioni
        ReDim gruppo(0 To dimensioneGruppo - 1)

        'metto un indice corrispondente al posizionamendo del numero all'interno del gruppo
        For i = LBound(gruppo) To UBound(gruppo)
            gruppo(i) = i
        Next i

        Do
            'azzero la stringaSalvataggio con il risultato relativo ad un gruppo
            stringaSalvataggio = ""
            'la stringaSalvataggio diventa la stringaSalvataggio precedente aggiungendo gli elementi relativi
            'agli indici presenti adesso in gruppo o in pratica aggiungo gli elementi corrispondenti all'indice in gruppo
            For i = LBound(gruppo) To UBound(gruppo)
                ' With string elements the + joins text, so elements "1" and "3" give "1,3,".
                stringaSalvataggio = stringaSalvataggio & (arrayElementi(gruppo(i)) + ",")
            Next i
            'aggiungo l'elemento al gruppo che salvera' tutte le combinazioni
            combinazioniRisultati.Add(stringaSalvataggio)
            indexGiro = 0
            For i = UBound(gruppo) To 0 Step -1
                ' indexGiro counts trailing positions already at their maximum,
                ' UBound(arrayElementi) less their distance from the end. With four elements and
                ' groups of 2, after (1,3) position 1 is at its maximum, position 0 rises to 2 and
                ' position 1 is refilled with 3. After (2,3) every position is at its maximum and
                ' the loop ends.
                If gruppo(i) = (UBound(arrayElementi) - indexGiro) Then
                    indexGiro = indexGiro + 1
                    If indexGiro = (UBound(gruppo) + 1) Then
                        Exit Do
                    End If
                Else
                    gruppo(i) = gruppo(i) + 1
                    ' Only positions after i are refilled, each one above its predecessor.
                    For j = 0 To UBound(gruppo)
                        If i < j Then
                            gruppo(j) = gruppo(i) + (j - i)
                        End If
                    Next j
                    Exit For
                End If
            Next i
        Loop

        Combinazioni = combinazioniRisultati
    End Function
End Module
