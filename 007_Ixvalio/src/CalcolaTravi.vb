' Models a straight horizontal beam with optional end cantilevers and equal inner spans, solves it
' under a uniform load with Solutore, and finds the extreme forces and displacements; other
' functions derive timber design strengths and check a section for axial force with bending,
' column buckling and shear. definiscePunti builds spans, a node grid and bars, then calls
' Lancia_solutore, which feeds the solver and copies its results into a dati_combinazioni that
' CercaMaxCondizione scans, using SpostamentoRelativo for deflections. Arrays are used from index
' 1, and node positions are matched as lengths times 1000 rounded to whole units.
Imports Bluebit.MatrixLibrary
Friend Module CalcolaTravi
    ''' <summary>
    ''' Span and support description built by definiscePunti: luce has one entry per span, while
    ''' tipo, vincolato and Lprog have one per span end, all used from index 1.
    ''' </summary>
    <Serializable> Public Structure DatiNodiVincolo
        ''' <summary>
        ''' Number of span ends; definiscePunti sets it to Ncampate plus one.
        ''' </summary>
        Dim Nnodi As Short
        Dim Ncampate As Short
        Dim tipo() As tipoNodo
        Dim luce() As Single
        ''' <summary>
        ''' Abscissa of each span end from the left end of the beam; Lprog(1) is 0 and the last
        ''' entry is the sum of all spans.
        ''' </summary>
        Dim Lprog() As Single

        ''' <summary>
        ''' Set from the number of spans between supports plus one, so cantilever tips are not
        ''' counted.
        ''' </summary>
        Dim NnodiVincolati As Short
        Dim vincolato() As Boolean

        Dim valido As Boolean
    End Structure

    ''' <summary>
    ''' Complete beam model: spans, mesh nodes and bars from definiscePunti, support data, and the
    ''' analysis results stored in combinazioni.
    ''' </summary>
    Public Structure datiTrave
        Dim Ltot As Single
        Dim N_campate As Short
        Dim campata() As dati_campata_trave
        Dim N_nodi As Short
        Dim nodi() As dati_nodi
        Dim N_nodi_vincolati As Short
        Dim Nodi_vincolati() As caratteristice_nodi_vincolati
        Dim N_aste As Short
        Dim asta() As caratteristiche_asta
        Dim campateNodi As DatiNodiVincolo
        ''' <summary>
        ''' One section per mesh node; bar n takes its area and inertia from the section of its
        ''' start node n.
        ''' </summary>
        Dim sezione_punto() As Caratteristiche_sezioni
        Dim combinazioni As dati_combinazioni
    End Structure

    ''' <summary>
    ''' One span of the beam; PuntoIni and PuntoFin index nodi, AstaIni and AstaFin index asta, so
    ''' consecutive spans share their boundary node but not a bar.
    ''' </summary>
    <Serializable> Public Structure dati_campata_trave
        Dim L As Single
        Dim Lsviluppo As Single
        Dim pendenza As Single
        Dim PuntoIni As Short
        Dim PuntoFin As Short
        Dim AstaIni As Short
        Dim AstaFin As Short
        Dim tipoSezione As Dichiarazioni.sezioni
        Dim idNome As String

        Dim base As Single
        Dim altezza As Single
        Dim kh As Single

        Dim dislivello As Single
        Dim raggio As Single

        Dim design() As Valori_design
    End Structure

    ''' <summary>
    ''' Support type of a span end: libero ends are left out of the solver constraints, carrello and
    ''' cerniera are sent with the codes 2 and 12.
    ''' </summary>
    Public Enum tipoNodo
        libero = 1
        carrello = 2
        cerniera = 3
    End Enum

    ''' <summary>
    ''' Design strengths of the material; CalcolaValoriDesign fills only the seven fields from fmyd
    ''' to fvd, and the others keep their default zero in its result.
    ''' </summary>
    <Serializable> Public Structure Valori_design
        Dim fmyd As Single
        Dim fmzd As Single
        Dim ft0d As Single
        Dim ft90d As Single
        Dim fc0d As Single
        Dim fc90d As Single
        Dim fvd As Single

        Dim fmyd_fi As Single
        Dim fmzd_fi As Single
        Dim ft0d_fi As Single
        Dim ft90d_fi As Single
        Dim fc0d_fi As Single
        Dim fc90d_fi As Single
        Dim fvd_fi As Single

        Dim E005_fi As Single
        Dim E0meanInf As Single
        Dim fcd As Single
        Dim fctd As Single
        Dim EcInf As Single

        Dim fcd_fi As Single
        Dim fctd_fi As Single
    End Structure

    <Serializable> Public Structure Valori_designAcciaio
        Dim fyd As Single
        Dim fvd As Single
    End Structure

    ''' <summary>
    ''' One support as sent to and read back from the solver: nodo is the mesh node number, vincolo
    ''' the constraint code (2 or 12 from Lancia_solutore), Rx, Ry and Momento the reactions.
    ''' </summary>
    <Serializable> Public Structure caratteristice_nodi_vincolati
        Dim nodo As Short
        Dim combinazione As String
        Dim vincolo As Short
        Dim Rx As Single
        Dim Ry As Single
        Dim Momento As Single
    End Structure

    ''' <summary>
    ''' One bar between two consecutive mesh nodes; section data and E are input, while L, coseno,
    ''' seno and the six end actions are copied back from the solver by Lancia_solutore.
    ''' </summary>
    <Serializable> Public Structure caratteristiche_asta
        Dim nodo_ini As Short
        Dim nodo_fin As Short
        ''' <summary>
        ''' Sign from tornaDirezione: -1 for a bar with positive slope, otherwise 1.
        ''' </summary>
        Dim direzione As Single
        Dim A As Single
        Dim W As Single
        Dim J As Single
        Dim sez As Caratteristiche_sezioni
        Dim vinc As Short
        Dim E As Single

        Dim L As Double
        Dim coseno As Double
        Dim seno As Double

        ''' <summary>
        ''' End actions after the sign changes made in Lancia_solutore; CercaMaxCondizione compares
        ''' these values directly.
        ''' </summary>
        Dim N_nodo_ini As Single
        Dim T_nodo_ini As Single
        Dim M_nodo_ini As Single
        Dim N_nodo_fin As Single
        Dim T_nodo_fin As Single
        Dim M_nodo_fin As Single
        ''' <summary>
        ''' Span number assigned in definiscePunti while walking the bars from left to right.
        ''' </summary>
        Dim campata As Short
    End Structure

    <Serializable> Public Structure coordinate
        Dim x As Single
        Dim y As Single
    End Structure


    ''' <summary>
    ''' Builds the model with lengths scaled by 1000 for node positions: spans are listed as left
    ''' cantilever, NcampateFraAppoggi spans of Lcampate, right cantilever; a grid of about 100
    ''' units spacing covers Ltrave, extra nodes are added at span ends, bars join neighbouring
    ''' nodes, every node gets a b by h rectangular section, and the solver is run with qz. Ltrave
    ''' is not checked against the spans, so grid and span ends describe the same beam only when
    ''' Ltrave equals the sum of the spans.
    ''' </summary>
    Public Function definiscePunti(ByVal Ltrave As Single, ByVal LsbalzoSx As Single, ByVal LsbalzoDx As Single, ByVal NcampateFraAppoggi As Short, ByVal Lcampate As Single, ByVal qz As Single, ByVal b As Single, ByVal h As Single, ByVal E As Single) As datiTrave


        ' Nothing leaves every field at its default, so all arrays start as Nothing and are
        ' created by the ReDim statements below.
        Dim valori As datiTrave = Nothing

        ' Span lengths from index 1; index 0 is never read.
        Dim campate() As Single
        Dim Ncampatura As Short = 0
        Dim cont As Integer

        '1--definisco i parametri delle campate

        '1.1--definisco i campatura di lunghezza differente dalle campate (ovvero gli sbalzi)
        If LsbalzoSx > 0 Then
            ' A left cantilever becomes span 1, so the first inner span is then span 2; a zero or
            ' negative length adds no span.
            Ncampatura += 1
            ReDim Preserve campate(Ncampatura)
            campate(Ncampatura) = LsbalzoSx
        End If

        '1.2 definisco le camate normali
        For cont = 1 To NcampateFraAppoggi
            ' Example: LsbalzoSx 1.5, two spans of 4 and LsbalzoDx 0 give campate(1..3) = 1.5, 4,
            ' 4.
            Ncampatura += 1
            ReDim Preserve campate(Ncampatura)
            campate(Ncampatura) = Lcampate
        Next

        '1.3--definisco i campatura di lunghezza differente dalle campate (ovvero gli sbalzi)
        If LsbalzoDx > 0 Then
            ' A right cantilever is always the last span.
            Ncampatura += 1
            ReDim Preserve campate(Ncampatura)
            campate(Ncampatura) = LsbalzoDx
        End If

        '0--lunghezza della trave
        valori.Ltot = Ltrave

        '2--assegno le proprietà alle campate
        valori.N_campate = Ncampatura
        ' Copies each span length into valori.campata, growing it by one entry per span.
        For cont = 1 To valori.N_campate
            ReDim Preserve valori.campata(cont)
            valori.campata(cont).L = campate(cont)
        Next


        '3--valuto le caratteristiche dei nodi vincolati
        Dim Ltot As Single
        With valori.campateNodi
            ' Nnodi counts span ends, not mesh nodes; the mesh node count is valori.N_nodi below.
            .Ncampate = Ncampatura
            .Nnodi = Ncampatura + 1
            .NnodiVincolati = NcampateFraAppoggi + 1
            '1--costruisco la matrice delle proprietà dei nodi
            ReDim Preserve .Lprog(.NnodiVincolati)
            ' Lprog is cumulative: with spans 1.5, 4, 4 it holds 0, 1.5, 5.5, 9.5, and luce
            ' repeats the span lengths.
            .Lprog(1) = 0
            For cont = 1 To Ncampatura
                Ltot = Ltot + campate(cont)
                ReDim Preserve .Lprog(cont + 1)
                .Lprog(cont + 1) = Ltot
                ReDim Preserve .luce(cont)
                .luce(cont) = campate(cont)
            Next

            '2--setto le condizioni di vincolo
            ReDim .vincolato(.Nnodi)
            ReDim .tipo(.Nnodi)
            ' An end is free only at a cantilever tip; every other span end, inner or outer,
            ' becomes a hinge, so the root of a cantilever is supported. Case 1 is tested before
            ' Case .Nnodi, and Case Else covers every inner span end.
            For cont = 1 To .Nnodi
                Select Case cont
                    Case 1
                        If LsbalzoSx > 0 Then
                            .tipo(cont) = tipoNodo.libero
                            .vincolato(cont) = False
                        Else
                            .tipo(cont) = tipoNodo.cerniera
                            .vincolato(cont) = True
                        End If
                    Case .Nnodi
                        If LsbalzoDx > 0 Then
                            .tipo(cont) = tipoNodo.libero
                            .vincolato(cont) = False
                        Else
                            .tipo(cont) = tipoNodo.cerniera
                            .vincolato(cont) = True
                        End If
                    Case Else
                        .tipo(cont) = tipoNodo.cerniera
                        .vincolato(cont) = True
                End Select
            Next
        End With




        '2--scrivo i dati della trave

        '2.1--definisco il passo dei nodi
        Dim dx As Single = 100
        ' The target step of 100 units gives the number of grid intervals; assigning to Short
        ' rounds the quotient, so dxTrovato is the step that fits Ltrave exactly. Example: Ltrave
        ' 5.25 gives 52.5, which rounds to 52 intervals of about 100.96.
        Dim Nincrementi As Short = (Ltrave * 1000) / dx
        Dim dxTrovato As Single = (Ltrave * 1000) / (Nincrementi)
        '2.2--definisco il vettore delle x,y
        Dim Nn As Short = Nincrementi + 1
        ' x and y have a spare slot at index 0 and are filled from 1.
        Dim x(Nn) As Double
        ' -1 at index 0 never equals a rounded abscissa, so Array.IndexOf returns the 1-based node
        ' number or -1; after Array.Sort it stays at index 0 as the smallest value.
        x(0) = -1
        Dim y(Nn) As Double

        Dim y0 As Single = 0
        Dim m As Single = 0

        Dim c As Integer
        For c = 1 To Nn
            ' Abscissae are rounded to whole units so that exact comparisons with rounded span-end
            ' positions can match; with y0 and m zero every y is 0, so the beam lies horizontal.
            x(c) = Math.Round(dxTrovato * (c - 1), 0)
            y(c) = Math.Round(y0 + x(c) * m, 3)
        Next

        'se nodi non coincidono con le campate introduco i nodi forzatamente
        If Array.IndexOf(x, Math.Round(Ltrave * 1000, 0)) = -1 Then
            ' If the rounded multiples of dxTrovato miss the far end, the end node is appended
            ' here; order is restored by the sort below.
            Nn += 1
            ReDim Preserve x(Nn)
            ReDim Preserve y(Nn)
            x(Nn) = Math.Round(Ltrave * 1000, 0)
            y(Nn) = Math.Round(y0 + x(Nn) * m, 3)
        End If

        'se l'appoggio non cade su un nodo
        Dim UltimoNodoInserito As Single = 0

        For c = 1 To valori.N_campate - 1
            UltimoNodoInserito += campate(c)
            ' Each inner span end not already on the grid is appended; the running sum covers the
            ' first N_campate-1 spans because the beam end was handled above. Example: a 1.05
            ' cantilever on a 100 unit grid adds a node at 1050.
            If Array.IndexOf(x, Math.Round(UltimoNodoInserito * 1000, 0)) = -1 Then
                Nn += 1
                ReDim Preserve x(Nn)
                ReDim Preserve y(Nn)
                x(Nn) = Math.Round(UltimoNodoInserito * 1000, 0)
                y(Nn) = Math.Round(y0 + x(Nn) * m, 3)
            End If
        Next
        '2.3--ordino i vettori x e y
        Array.Sort(x, y)

        'aggiorno la lista dei nodi validi
        valori.N_nodi = Nn
        ' After the sort, with x as keys and y moved along, appended nodes sit in order; bars join
        ' neighbouring nodes, so there is one bar fewer than nodes.
        valori.N_aste = Nn - 1

        '2.4--definisco il vettore dei nodi
        ReDim valori.nodi(valori.N_nodi)
        Dim n As Integer
        ' Node n takes the n-th sorted abscissa, so an index found in x is also a node number.
        For n = 1 To valori.N_nodi
            valori.nodi(n).x = x(n)
            valori.nodi(n).y = y(n)
        Next

        '2.5--definisco la matrice delle aste
        'individuo le aste alle estremità delle campate

        Dim ID_aste(valori.N_campate) As Short
        ' ID_aste(c) will hold the last bar of span c; the last span is set to end at the last bar
        ' before the walk.
        Dim indice_campata As Short = 1
        ID_aste(valori.N_campate) = valori.N_aste
        ' S is the running abscissa of the current span end, scaled like the grid.
        Dim S As Double = Math.Round(valori.campata(indice_campata).L * 1000, 3)
        ReDim valori.asta(valori.N_aste)
        For n = 1 To valori.N_aste
            valori.asta(n).nodo_ini = n
            valori.asta(n).nodo_fin = n + 1
            ' The bar is assigned to the current span before the test, so the bar that reaches a
            ' span end belongs to that span and the next bar starts the next span.
            valori.asta(n).campata = indice_campata
            Dim X1 As Double = Math.Round(valori.nodi(valori.asta(n).nodo_fin).x, 0)
            Dim X2 As Double = Math.Round(S, 0)
            Dim differenza As Double = Math.Abs(X1 - X2)
            ' A tolerance of 1 unit absorbs the difference between the grid rounding and the
            ' rounding of S; on the last span indice_campata stops advancing and S stays at the
            ' beam length.
            If differenza <= 1 Then
                ID_aste(indice_campata) = n
                If valori.N_campate > indice_campata Then
                    indice_campata += 1
                    S += Math.Round(valori.campata(indice_campata).L * 1000, 3)
                End If
            End If
        Next

        '2.6--definisco il vettore delle campate
        Select Case valori.N_campate
            ' A single span covers all nodes and bars.
            Case 1
                valori.campata(1).PuntoIni = 1
                valori.campata(1).AstaIni = 1
                valori.campata(1).PuntoFin = Nn
                valori.campata(1).AstaFin = valori.N_aste
                valori.campata(1).idNome = "Trave"
            ' Two spans split at the node whose abscissa equals the first span length; the second
            ' span starts on that same node and on the bar after ID_aste(1).
            Case 2
                valori.campata(1).PuntoIni = 1
                valori.campata(1).AstaIni = 1
                Dim x_FineCampata As Double = Math.Round(valori.campata(1).L * 1000, 0)
                valori.campata(1).PuntoFin = Array.IndexOf(x, x_FineCampata)
                valori.campata(1).AstaFin = ID_aste(1)
                valori.campata(1).idNome = "Campata 1"

                valori.campata(2).PuntoIni = valori.campata(1).PuntoFin
                valori.campata(2).AstaIni = ID_aste(1) + 1
                valori.campata(2).PuntoFin = Nn
                valori.campata(2).AstaFin = valori.N_aste
                valori.campata(2).idNome = "Campata 2"
            ' Three or more spans: each span starts on the end node and the following bar of the
            ' previous one, and its end node is looked up from the cumulative length, e.g. spans
            ' 1.5, 4, 4 end at 1500, 5500 and 9500.
            Case Else
                Dim Lparziale As Single = 0
                Dim indicePuntoIni As Short = 1
                Dim indiceAstaIni As Short = 1
                Dim x_campata As Double
                For cont = 1 To valori.N_campate
                    Lparziale += valori.campata(cont).L * 1000

                    valori.campata(cont).PuntoIni = indicePuntoIni
                    valori.campata(cont).AstaIni = indiceAstaIni

                    x_campata = Math.Round(Lparziale, 0)
                    ' Array.IndexOf on x gives the node number directly because index 0 holds the
                    ' sentinel; the lookup relies on the span-end nodes inserted above.
                    valori.campata(cont).PuntoFin = Array.IndexOf(x, x_campata)
                    valori.campata(cont).AstaFin = ID_aste(cont)
                    valori.campata(cont).idNome = "Campata " + cont.ToString
                    indicePuntoIni = valori.campata(cont).PuntoFin
                    indiceAstaIni = ID_aste(cont) + 1
                Next
        End Select


        'aggiungo le proprietà alle aste
        ReDim valori.sezione_punto(valori.N_nodi)
        For n = 1 To valori.N_nodi
            ' Every node gets the same rectangular b by h section; the four zero arguments are
            ' passed to calcola_sezione as they are.
            valori.sezione_punto(n) = New Caratteristiche_sezioni
            valori.sezione_punto(n).calcola_sezione(Caratteristiche_sezioni.sezioni.rettangolare, b, h, 0, 0, 0, 0)
        Next

        For n = 1 To valori.N_aste
            ' Bar n reads the section of node n, so with equal sections all bars have the same A,
            ' W and J.
            valori.asta(n).A = valori.sezione_punto(n).Area
            valori.asta(n).W = valori.sezione_punto(n).Wy
            valori.asta(n).J = valori.sezione_punto(n).Jy
            valori.asta(n).vinc = 1
            valori.asta(n).E = E
        Next

        'risolvo
        Dim ris As dati_combinazioni = Lancia_solutore(qz, valori)

        'valuto i massimi nelle combinazioni
        valori.combinazioni = ris

        ' valori.combinazioni now holds the solver results with the maxima already filled by
        ' CercaMaxCondizione.
        Return valori
    End Function
    
    ''' <summary>
    ''' Copies the beam into a new Solutore, adds supports at the mesh nodes of each span end that
    ''' is not libero and a uniform load on every bar, runs calcolo, and packs reactions, bar
    ''' actions and displacements into a dati_combinazioni completed by CercaMaxCondizione. trave is
    ''' a copy of the structure, but its arrays are shared with the caller.
    ''' </summary>
    Public Function Lancia_solutore(ByVal q As Single, ByVal trave As datiTrave)

        Dim n As Short

        Dim sol As New Solutore

        With sol
            ' Counts are set first, then nodes and bars are written from index 1.
            .N_nodi_ = trave.N_nodi

            .N_aste_ = trave.N_aste


            'scrivo i dati per l'algoritmo

            'imposto numero e id dei nodi
            For n = 1 To .N_nodi_
                .nodi(n).x = trave.nodi(n).x
                .nodi(n).y = trave.nodi(n).y
            Next

            'imposto id, nodi iniziali e finali, area, momento d'inerzia, di resistenza e condizione di vincolo dell'asta
            For n = 1 To .N_aste_
                .aste(n).nodo_ini = trave.asta(n).nodo_ini
                .aste(n).nodo_fin = trave.asta(n).nodo_fin

                .aste(n).A = trave.asta(n).A
                .aste(n).J = trave.asta(n).J
                ' Direction sign comes from the node coordinates through tornaDirezione.
                .aste(n).direzione = tornaDirezione(trave.asta(n).nodo_ini, trave.asta(n).nodo_fin, trave)
                .aste(n).vinc = trave.asta(n).vinc
                .aste(n).E = trave.asta(n).E
            Next

            'per determinare le condizioni di vincolo dei nodi li posizione in relazione alle ascisse
            'dei nodi dell'asta
            Dim x(trave.N_nodi) As Double
            ' Same sentinel as in definiscePunti, so IndexOf returns node numbers.
            x(0) = -1
            For n = 1 To trave.N_nodi
                x(n) = trave.nodi(n).x
            Next

            'carico i vincoli e le condizioni di carico nodali

            'vincoli
            For n = 1 To trave.campateNodi.Nnodi
                ' First pass counts every span end that is not libero into N_nodi_vincolati_,
                ' before the list itself is filled.
                Select Case trave.campateNodi.tipo(n)
                    Case tipoNodo.libero
                    Case Else
                        .N_nodi_vincolati_ += 1
                End Select
            Next

            Dim Nn As Short = 0

            ' Second pass numbers the same supports 1..Nn in the same order, locating each node by
            ' its Lprog position times 1000 rounded, the same rounding used when span-end nodes
            ' were inserted.
            For n = 1 To trave.campateNodi.Nnodi
                Select Case trave.campateNodi.tipo(n)
                    Case tipoNodo.libero
                    Case Else
                        Nn += 1
                        Select Case trave.campateNodi.tipo(n)
                            Case tipoNodo.libero
                            Case tipoNodo.carrello
                                .Nodi_vincolati(Nn).nodo = Array.IndexOf(x, Math.Round(trave.campateNodi.Lprog(n) * 1000, 0))
                                ' carrello is sent with code 2 and cerniera with code 12;
                                ' definiscePunti produces only cerniera and libero.
                                .Nodi_vincolati(Nn).vincolo = 2
                            Case tipoNodo.cerniera
                                .Nodi_vincolati(Nn).nodo = Array.IndexOf(x, Math.Round(trave.campateNodi.Lprog(n) * 1000, 0))
                                .Nodi_vincolati(Nn).vincolo = 12
                        End Select
                End Select
            Next

            'condizioni di carico ripartiti nelle aste
            For n = 1 To .N_aste_
                ' One distributed load per bar spanning its own two nodes; the value is negated,
                ' so a positive qz is sent as a negative entità.
                .N_carichi_rip_ += 1
                .carichi_asta(.N_carichi_rip_).nodo_ini = .aste(n).nodo_ini
                .carichi_asta(.N_carichi_rip_).nodo_fin = .aste(n).nodo_fin
                .carichi_asta(.N_carichi_rip_).entità = q * (-1)
            Next
        End With

        'calcolo
        sol.calcolo()

        'scrivo in un oggeco di tipo dati_combinazioni
        Dim cond As New dati_combinazioni

        With cond
            .N_aste = trave.N_aste
            ' cond.asta is the same array as trave.asta and the caller's bar array, so the results
            ' written below into cond.asta also appear there.
            .asta = trave.asta

            .N_nodi = trave.N_nodi
            ' cond.nodi points at the mesh nodes here but is replaced by a fresh array before the
            ' displacements are copied, so coordinates are not carried into it.
            .nodi = trave.nodi

            .N_campate = trave.N_campate

            .N_nodi_vincolati = trave.N_nodi_vincolati

            .qz = q
        End With

        'connetto i nodi
        With sol
            'connetto i risultati relativi ai nodi vincolati

            trave.N_nodi_vincolati = .N_nodi_vincolati_
            ' The support list is rebuilt from the solver on both trave and cond, but only cond
            ' receives the reactions Rx, Ry and Momento.
            cond.N_nodi_vincolati = .N_nodi_vincolati_

            ReDim trave.Nodi_vincolati(.N_nodi_vincolati_)
            ReDim cond.Nodi_vincolati(.N_nodi_vincolati_)

            For n = 1 To .N_nodi_vincolati_
                trave.Nodi_vincolati(n).nodo = .Nodi_vincolati(n).nodo
                trave.Nodi_vincolati(n).vincolo = .Nodi_vincolati(n).vincolo

                cond.Nodi_vincolati(n).nodo = .Nodi_vincolati(n).nodo
                cond.Nodi_vincolati(n).vincolo = .Nodi_vincolati(n).vincolo

                cond.Nodi_vincolati(n).Rx = .Nodi_vincolati(n).Rx
                cond.Nodi_vincolati(n).Ry = .Nodi_vincolati(n).Ry
                cond.Nodi_vincolati(n).Momento = .Nodi_vincolati(n).Momento
            Next

            For n = 1 To cond.N_aste
                cond.asta(n).coseno = sol.aste(n).coseno
                cond.asta(n).seno = sol.aste(n).seno
                cond.asta(n).L = sol.aste(n).L

                ' N and M are negated at the start node and T at the end node; CercaMaxCondizione
                ' and later readers see only these signed values.
                cond.asta(n).N_nodo_ini = -sol.aste(n).N_nodo_ini
                cond.asta(n).T_nodo_ini = sol.aste(n).T_nodo_ini
                cond.asta(n).M_nodo_ini = -sol.aste(n).M_nodo_ini
                cond.asta(n).N_nodo_fin = sol.aste(n).N_nodo_fin
                cond.asta(n).T_nodo_fin = -sol.aste(n).T_nodo_fin
                cond.asta(n).M_nodo_fin = sol.aste(n).M_nodo_fin
            Next


            'connetto i risultati relativi allo spostamento dei nodi
            ReDim cond.nodi(cond.N_nodi)
            ' The loop starts at 0, so slot 0 is copied too; nodes 1..N_nodi match trave.nodi.
            For n = 0 To cond.N_nodi
                cond.nodi(n).sy = sol.spostamento(n).sy
                cond.nodi(n).sx = sol.spostamento(n).sx
                cond.nodi(n).rz = sol.spostamento(n).rz
            Next

        End With


        'ricerco i massimi
        cond = CercaMaxCondizione(cond, trave)

        ' cond holds its own copies of the solver values, so the solver reference can be dropped.
        sol = Nothing

        Return cond
    End Function

    ''' <summary>
    ''' Scans every bar end for the largest and smallest M, T and N, then every node for the largest
    ''' and smallest relative deflection, sx, sy and rz, recording node, bar and span; the value of
    ''' larger magnitude becomes max_assoluto. Strict comparisons keep the first of equal values,
    ''' and a tie in magnitude selects the negative extreme. Spans are tracked by walking bars and
    ''' nodes in order against trave.campata, so numbering must run left to right as in
    ''' definiscePunti.
    ''' </summary>
    Public Function CercaMaxCondizione(ByVal PassaCondizione As dati_combinazioni, ByVal trave As datiTrave) As dati_combinazioni

        'inizializzo i parametri di massimizzazione
        PassaCondizione.ValoriMax.Mmax.max_positivo = -1 * 10 ^ 20
        ' Starting at minus and plus 1e20 makes the first compared value replace both extremes;
        ' with no bars they keep these values.
        PassaCondizione.ValoriMax.Mmax.max_negativo = 1 * 10 ^ 20
        PassaCondizione.ValoriMax.Tmax.max_positivo = -1 * 10 ^ 20
        PassaCondizione.ValoriMax.Tmax.max_negativo = 1 * 10 ^ 20
        PassaCondizione.ValoriMax.Nmax.max_positivo = -1 * 10 ^ 20
        PassaCondizione.ValoriMax.Nmax.max_negativo = 1 * 10 ^ 20

        Dim i As Short
        Dim C As Short = 1

        For i = 1 To PassaCondizione.N_aste
            ' C moves to the next span once the bar index passes the current span's AstaFin,
            ' advancing at most one span per bar.
            If i > trave.campata(C).AstaFin Then
                C += 1
            End If
            ' Both ends of every bar are tested; a node shared by two bars is visited twice, each
            ' time with that bar's own end value.
            If PassaCondizione.asta(i).M_nodo_ini > PassaCondizione.ValoriMax.Mmax.max_positivo Then
                With PassaCondizione.ValoriMax.Mmax
                    .max_positivo = PassaCondizione.asta(i).M_nodo_ini
                    .Punto_positivo = PassaCondizione.asta(i).nodo_ini
                    .asta_positivo = i
                    .campata_positivo = C
                End With
            End If
            If PassaCondizione.asta(i).M_nodo_fin > PassaCondizione.ValoriMax.Mmax.max_positivo Then
                With PassaCondizione.ValoriMax.Mmax
                    .max_positivo = PassaCondizione.asta(i).M_nodo_fin
                    .Punto_positivo = PassaCondizione.asta(i).nodo_fin
                    .asta_positivo = i
                    .campata_positivo = C
                End With
            End If

            If PassaCondizione.asta(i).M_nodo_ini < PassaCondizione.ValoriMax.Mmax.max_negativo Then
                With PassaCondizione.ValoriMax.Mmax
                    .max_negativo = PassaCondizione.asta(i).M_nodo_ini
                    .Punto_negativo = PassaCondizione.asta(i).nodo_ini
                    .asta_negativo = i
                    .campata_negativo = C
                End With
            End If
            If PassaCondizione.asta(i).M_nodo_fin < PassaCondizione.ValoriMax.Mmax.max_negativo Then
                With PassaCondizione.ValoriMax.Mmax
                    .max_negativo = PassaCondizione.asta(i).M_nodo_fin
                    .Punto_negativo = PassaCondizione.asta(i).nodo_fin
                    .asta_negativo = i
                    .campata_negativo = C
                End With
            End If


            If PassaCondizione.asta(i).T_nodo_ini > PassaCondizione.ValoriMax.Tmax.max_positivo Then
                With PassaCondizione.ValoriMax.Tmax
                    .max_positivo = PassaCondizione.asta(i).T_nodo_ini
                    .Punto_positivo = PassaCondizione.asta(i).nodo_ini
                    .asta_positivo = i
                    .campata_positivo = C
                End With
            End If
            If PassaCondizione.asta(i).T_nodo_fin > PassaCondizione.ValoriMax.Tmax.max_positivo Then
                With PassaCondizione.ValoriMax.Tmax
                    .max_positivo = PassaCondizione.asta(i).T_nodo_fin
                    .Punto_positivo = PassaCondizione.asta(i).nodo_fin
                    .asta_positivo = i
                    .campata_positivo = C
                End With
            End If
            If PassaCondizione.asta(i).T_nodo_ini < PassaCondizione.ValoriMax.Tmax.max_negativo Then
                With PassaCondizione.ValoriMax.Tmax
                    .max_negativo = PassaCondizione.asta(i).T_nodo_ini
                    .Punto_negativo = PassaCondizione.asta(i).nodo_ini
                    .asta_negativo = i
                    .campata_negativo = C
                End With
            End If
            If PassaCondizione.asta(i).T_nodo_fin < PassaCondizione.ValoriMax.Tmax.max_negativo Then
                With PassaCondizione.ValoriMax.Tmax
                    .max_negativo = PassaCondizione.asta(i).T_nodo_fin
                    .Punto_negativo = PassaCondizione.asta(i).nodo_fin
                    .asta_negativo = i
                    .campata_negativo = C
                End With
            End If


            If PassaCondizione.asta(i).N_nodo_ini > PassaCondizione.ValoriMax.Nmax.max_positivo Then
                With PassaCondizione.ValoriMax.Nmax
                    .max_positivo = PassaCondizione.asta(i).N_nodo_ini
                    .Punto_positivo = PassaCondizione.asta(i).nodo_ini
                    .asta_positivo = i
                    .campata_positivo = C
                End With
            End If
            If PassaCondizione.asta(i).N_nodo_fin > PassaCondizione.ValoriMax.Nmax.max_positivo Then
                With PassaCondizione.ValoriMax.Nmax
                    .max_positivo = PassaCondizione.asta(i).N_nodo_fin
                    .Punto_positivo = PassaCondizione.asta(i).nodo_fin
                    .asta_positivo = i
                    .campata_positivo = C
                End With
            End If
            If PassaCondizione.asta(i).N_nodo_ini < PassaCondizione.ValoriMax.Nmax.max_negativo Then
                With PassaCondizione.ValoriMax.Nmax
                    .max_negativo = PassaCondizione.asta(i).N_nodo_ini
                    .Punto_negativo = PassaCondizione.asta(i).nodo_ini
                    .asta_negativo = i
                    .campata_negativo = C
                End With
            End If
            If PassaCondizione.asta(i).N_nodo_fin < PassaCondizione.ValoriMax.Nmax.max_negativo Then
                With PassaCondizione.ValoriMax.Nmax
                    .max_negativo = PassaCondizione.asta(i).N_nodo_fin
                    .Punto_negativo = PassaCondizione.asta(i).nodo_fin
                    .asta_negativo = i
                    .campata_negativo = C
                End With
            End If
        Next


        'cerco i valori assoluti massimi
        If Math.Abs(PassaCondizione.ValoriMax.Mmax.max_positivo) > Math.Abs(PassaCondizione.ValoriMax.Mmax.max_negativo) Then
            ' The positive extreme wins only if its magnitude is strictly larger. Example:
            ' max_positivo 12 and max_negativo -12 give max_assoluto -12 at the negative point.
            PassaCondizione.ValoriMax.Mmax.max_assoluto = PassaCondizione.ValoriMax.Mmax.max_positivo
            PassaCondizione.ValoriMax.Mmax.Punto_assoluto = PassaCondizione.ValoriMax.Mmax.Punto_positivo
            PassaCondizione.ValoriMax.Mmax.asta_assoluto = PassaCondizione.ValoriMax.Mmax.asta_positivo
            PassaCondizione.ValoriMax.Mmax.campata_assoluto = PassaCondizione.ValoriMax.Mmax.campata_positivo
        Else
            PassaCondizione.ValoriMax.Mmax.max_assoluto = PassaCondizione.ValoriMax.Mmax.max_negativo
            PassaCondizione.ValoriMax.Mmax.Punto_assoluto = PassaCondizione.ValoriMax.Mmax.Punto_negativo
            PassaCondizione.ValoriMax.Mmax.asta_assoluto = PassaCondizione.ValoriMax.Mmax.asta_negativo
            PassaCondizione.ValoriMax.Mmax.campata_assoluto = PassaCondizione.ValoriMax.Mmax.campata_negativo
        End If


        If Math.Abs(PassaCondizione.ValoriMax.Tmax.max_positivo) > Math.Abs(PassaCondizione.ValoriMax.Tmax.max_negativo) Then
            PassaCondizione.ValoriMax.Tmax.max_assoluto = PassaCondizione.ValoriMax.Tmax.max_positivo
            PassaCondizione.ValoriMax.Tmax.Punto_assoluto = PassaCondizione.ValoriMax.Tmax.Punto_positivo
            PassaCondizione.ValoriMax.Tmax.asta_assoluto = PassaCondizione.ValoriMax.Tmax.asta_positivo
            PassaCondizione.ValoriMax.Tmax.campata_assoluto = PassaCondizione.ValoriMax.Tmax.campata_positivo
        Else
            PassaCondizione.ValoriMax.Tmax.max_assoluto = PassaCondizione.ValoriMax.Tmax.max_negativo
            PassaCondizione.ValoriMax.Tmax.Punto_assoluto = PassaCondizione.ValoriMax.Tmax.Punto_negativo
            PassaCondizione.ValoriMax.Tmax.asta_assoluto = PassaCondizione.ValoriMax.Tmax.asta_negativo
            PassaCondizione.ValoriMax.Tmax.campata_assoluto = PassaCondizione.ValoriMax.Tmax.campata_negativo
        End If


        If Math.Abs(PassaCondizione.ValoriMax.Nmax.max_positivo) > Math.Abs(PassaCondizione.ValoriMax.Nmax.max_negativo) Then
            PassaCondizione.ValoriMax.Nmax.max_assoluto = PassaCondizione.ValoriMax.Nmax.max_positivo
            PassaCondizione.ValoriMax.Nmax.Punto_assoluto = PassaCondizione.ValoriMax.Nmax.Punto_positivo
            PassaCondizione.ValoriMax.Nmax.asta_assoluto = PassaCondizione.ValoriMax.Nmax.asta_positivo
            PassaCondizione.ValoriMax.Nmax.campata_assoluto = PassaCondizione.ValoriMax.Nmax.campata_positivo
        Else
            PassaCondizione.ValoriMax.Nmax.max_assoluto = PassaCondizione.ValoriMax.Nmax.max_negativo
            PassaCondizione.ValoriMax.Nmax.Punto_assoluto = PassaCondizione.ValoriMax.Nmax.Punto_negativo
            PassaCondizione.ValoriMax.Nmax.asta_assoluto = PassaCondizione.ValoriMax.Nmax.asta_negativo
            PassaCondizione.ValoriMax.Nmax.campata_assoluto = PassaCondizione.ValoriMax.Nmax.campata_negativo
        End If

        'ricerco i massimi degli spostamenti
        'inizializzo i parametri di massimizzazione
        PassaCondizione.ValoriMax.fmax.max_positivo = -1 * 10 ^ 20
        ' Displacement extremes restart from the same sentinels as the forces.
        PassaCondizione.ValoriMax.fmax.max_negativo = 1 * 10 ^ 20
        PassaCondizione.ValoriMax.sx_max.max_positivo = -1 * 10 ^ 20
        PassaCondizione.ValoriMax.sx_max.max_negativo = 1 * 10 ^ 20
        PassaCondizione.ValoriMax.sy_max.max_positivo = -1 * 10 ^ 20
        PassaCondizione.ValoriMax.sy_max.max_negativo = 1 * 10 ^ 20
        PassaCondizione.ValoriMax.rmax.max_positivo = -1 * 10 ^ 20
        PassaCondizione.ValoriMax.rmax.max_negativo = 1 * 10 ^ 20

        Dim PuntoIni As Short
        Dim PuntoFin As Short
        Dim fmo As Single
        ' Span counter restarts for the walk over nodes.
        C = 1
        For i = 1 To PassaCondizione.N_nodi
            ' A node past the current span's PuntoFin moves C on, so a node shared by two spans is
            ' counted in the span to its left.
            If i > trave.campata(C).PuntoFin Then
                C += 1
            End If

            PuntoIni = trave.campata(C).PuntoIni
            PuntoFin = trave.campata(C).PuntoFin
            ' fmo is the deflection of node i relative to the chord of its span's displaced end
            ' nodes.
            fmo = SpostamentoRelativo(PassaCondizione, i, PuntoIni, PuntoFin, trave)

            With PassaCondizione

                ' Displacement extremes record node and span only; their asta fields keep the
                ' default.
                If fmo > .ValoriMax.fmax.max_positivo Then
                    .ValoriMax.fmax.max_positivo = fmo
                    .ValoriMax.fmax.Punto_positivo = i
                    .ValoriMax.fmax.campata_positivo = C
                End If
                If fmo < .ValoriMax.fmax.max_negativo Then
                    .ValoriMax.fmax.max_negativo = fmo
                    .ValoriMax.fmax.Punto_negativo = i
                    .ValoriMax.fmax.campata_negativo = C
                End If


                If .nodi(i).sx > .ValoriMax.sx_max.max_positivo Then
                    .ValoriMax.sx_max.max_positivo = .nodi(i).sx
                    .ValoriMax.sx_max.Punto_positivo = i
                    .ValoriMax.sx_max.campata_positivo = C
                End If
                If .nodi(i).sx < .ValoriMax.sx_max.max_negativo Then
                    .ValoriMax.sx_max.max_negativo = .nodi(i).sx
                    .ValoriMax.sx_max.Punto_negativo = i
                    .ValoriMax.sx_max.campata_negativo = C
                End If

                If .nodi(i).sy > .ValoriMax.sy_max.max_positivo Then
                    .ValoriMax.sy_max.max_positivo = .nodi(i).sy
                    .ValoriMax.sy_max.Punto_positivo = i
                    .ValoriMax.sy_max.campata_positivo = C
                End If
                If .nodi(i).sy < .ValoriMax.sy_max.max_negativo Then
                    .ValoriMax.sy_max.max_negativo = .nodi(i).sy
                    .ValoriMax.sy_max.Punto_negativo = i
                    .ValoriMax.sy_max.campata_negativo = C
                End If

                If .nodi(i).rz > .ValoriMax.rmax.max_positivo Then
                    .ValoriMax.rmax.max_positivo = .nodi(i).rz
                    .ValoriMax.rmax.Punto_positivo = i
                    .ValoriMax.rmax.campata_positivo = C
                End If
                If .nodi(i).rz < .ValoriMax.rmax.max_negativo Then
                    .ValoriMax.rmax.max_negativo = .nodi(i).rz
                    .ValoriMax.rmax.Punto_negativo = i
                    .ValoriMax.rmax.campata_negativo = C
                End If

            End With

        Next

        ' Same magnitude rule as for the forces, applied to the four displacement quantities.
        With PassaCondizione
            'cerco i valori assoluti massimi
            If Math.Abs(.ValoriMax.fmax.max_positivo) > Math.Abs(.ValoriMax.fmax.max_negativo) Then

                .ValoriMax.fmax.max_assoluto = .ValoriMax.fmax.max_positivo
                .ValoriMax.fmax.Punto_assoluto = .ValoriMax.fmax.Punto_positivo
                .ValoriMax.fmax.campata_assoluto = .ValoriMax.fmax.campata_positivo
            Else
                .ValoriMax.fmax.max_assoluto = .ValoriMax.fmax.max_negativo
                .ValoriMax.fmax.Punto_assoluto = .ValoriMax.fmax.Punto_negativo
                .ValoriMax.fmax.campata_assoluto = .ValoriMax.fmax.campata_negativo

            End If

            If Math.Abs(.ValoriMax.sx_max.max_positivo) > Math.Abs(.ValoriMax.sx_max.max_negativo) Then

                .ValoriMax.sx_max.max_assoluto = .ValoriMax.sx_max.max_positivo
                .ValoriMax.sx_max.Punto_assoluto = .ValoriMax.sx_max.Punto_positivo
                .ValoriMax.sx_max.campata_assoluto = .ValoriMax.sx_max.campata_positivo
            Else
                .ValoriMax.sx_max.max_assoluto = .ValoriMax.sx_max.max_negativo
                .ValoriMax.sx_max.Punto_assoluto = .ValoriMax.sx_max.Punto_negativo
                .ValoriMax.sx_max.campata_assoluto = .ValoriMax.sx_max.campata_negativo
            End If

            If Math.Abs(.ValoriMax.sy_max.max_positivo) > Math.Abs(.ValoriMax.sy_max.max_negativo) Then

                .ValoriMax.sy_max.max_assoluto = .ValoriMax.sy_max.max_positivo
                .ValoriMax.sy_max.Punto_assoluto = .ValoriMax.sy_max.Punto_positivo
                .ValoriMax.sy_max.campata_assoluto = .ValoriMax.sy_max.campata_positivo
            Else
                .ValoriMax.sy_max.max_assoluto = .ValoriMax.sy_max.max_negativo
                .ValoriMax.sy_max.Punto_assoluto = .ValoriMax.sy_max.Punto_negativo
                .ValoriMax.sy_max.campata_assoluto = .ValoriMax.sy_max.campata_negativo
            End If

            If Math.Abs(.ValoriMax.rmax.max_positivo) > Math.Abs(.ValoriMax.rmax.max_negativo) Then

                .ValoriMax.rmax.max_assoluto = .ValoriMax.rmax.max_positivo
                .ValoriMax.rmax.Punto_assoluto = .ValoriMax.rmax.Punto_positivo
                .ValoriMax.rmax.campata_assoluto = .ValoriMax.rmax.campata_positivo
            Else
                .ValoriMax.rmax.max_assoluto = .ValoriMax.rmax.max_negativo
                .ValoriMax.rmax.Punto_assoluto = .ValoriMax.rmax.Punto_negativo
                .ValoriMax.rmax.campata_assoluto = .ValoriMax.rmax.campata_negativo
            End If


        End With

        ' The updated structure is returned as a copy; the caller must assign it to keep the
        ' maxima.
        Return PassaCondizione

    End Function

    ''' <summary>
    ''' Returns the deflection of node nodo from the straight line joining the displaced end nodes
    ''' nodoIni and nodoFin of its span: the node's line of movement, through its original and
    ''' displaced position, is intersected with that chord, and the distance from the displaced node
    ''' to the intersection is signed with the node's sy. Coordinates come from trave.nodi and
    ''' displacements from cond.nodi, so both must share the node numbering.
    ''' </summary>
    Public Function SpostamentoRelativo(ByVal cond As dati_combinazioni, ByVal nodo As Short, ByVal nodoIni As Short, ByVal nodoFin As Short, ByVal trave As datiTrave) As Single

        'definisco il punto di partenza della retta sulla quale eseguo le proiezioni
        Dim i As coordinate
        i.x = trave.nodi(nodoIni).x + cond.nodi(nodoIni).sx
        i.y = trave.nodi(nodoIni).y + cond.nodi(nodoIni).sy

        'definisco il punto di arrivo della retta sulla quale eseguo le proiezioni
        Dim f As coordinate
        f.x = trave.nodi(nodoFin).x + cond.nodi(nodoFin).sx
        f.y = trave.nodi(nodoFin).y + cond.nodi(nodoFin).sy

        ' A vertical chord has no slope, so the node's sx is returned instead.
        If f.x - i.x = 0 Then
            Return cond.nodi(nodo).sx
        End If

        'definisco i parametri della retta lungo la quale eseguo le proiezioni
        Dim m As Single = (f.y - i.y) / (f.x - i.x)
        ' Chord written as y = m·x + q through the two displaced ends.
        Dim q As Single = i.y - m * i.x

        'definisco il punto del quale stabilire lo spostamento lungo la direzione x
        Dim p As coordinate
        p.x = trave.nodi(nodo).x
        p.y = trave.nodi(nodo).y

        'definisco il punto dopo aver attuato lo spostamento
        Dim fp As coordinate
        fp.x = trave.nodi(nodo).x + cond.nodi(nodo).sx
        fp.y = trave.nodi(nodo).y + cond.nodi(nodo).sy

        If fp.x - p.x = 0 Then
            ' A node with no horizontal movement has a vertical line of movement that the slope
            ' form cannot express, so its raw sy is returned.
            Return cond.nodi(nodo).sy
        End If


        'definisco i parametri della retta ortogonale passante per il nodo e il suo spostamento
        Dim mp As Single = (fp.y - p.y) / (fp.x - p.x)
        ' Line of movement through the original and displaced node positions.
        Dim qp As Single = p.y - mp * p.x

        'sistema lineare------------------
        Dim A As New Matrix(2, 2)
        Dim b As New Matrix(2, 1)
        'inserisco gli elementi della matrice A
        A(0, 0) = m
        A(0, 1) = 1
        A(1, 0) = mp
        A(1, 1) = 1

        'inserisco gli elementi della matrice b
        b(0, 0) = q
        b(1, 0) = qp

        Dim x As Single
        Dim y As Single

        Dim s As Single


        ' Equal slopes mean parallel lines with no single intersection, and 0 is returned.
        If m - mp <> 0 Then
            'scelgo la prima incognita ( x)
            x = (qp - q) / (m - mp)
            ' x solves m·x + q = mp·x + qp. Example: chord m 0, q -2; node at (500, 0) moving by
            ' sx 1, sy -10 gives mp -10, qp 5000, x 500.2, y -2, distance √(0.8² + 8²) ≈ 8.04, so
            ' s ≈ -8.04.
            y = m * x + q
            ' Math.Sign of sy gives the sign, so a node with sy 0 yields 0 even if it moved along
            ' x.
            s = Math.Sign(cond.nodi(nodo).sy) * Math.Sqrt((fp.x - x) ^ 2 + (fp.y - y) ^ 2)
        Else
            s = 0
        End If

        '-----------------------------------

        Return s

    End Function

    ''' <summary>
    ''' Returns -1 when both coordinates change in the same sense from start to end node (positive
    ''' slope) and 1 otherwise, including horizontal and vertical bars; for the horizontal beams of
    ''' definiscePunti every bar gets 1.
    ''' </summary>
    Public Function tornaDirezione(ByVal nini As Short, ByVal nfin As Short, ByVal trave As datiTrave) As Single

        Dim d As Single = trave.nodi(nfin).x - trave.nodi(nini).x

        If d < 0 Then
            d = trave.nodi(nfin).y - trave.nodi(nini).y
            If d < 0 Then
                Return -1
            ElseIf d > 0 Then
                Return 1
            End If

        ElseIf d > 0 Then
            d = trave.nodi(nfin).y - trave.nodi(nini).y
            If d < 0 Then
                Return 1
            ElseIf d > 0 Then
                Return -1
            End If
        End If

        ' Reached when either coordinate difference is zero.
        Return 1

    End Function

    ''' <summary>
    ''' Design strengths as characteristic strength times kmod divided by yM, with kh also applied
    ''' to fmyd, fmzd and ft0d. Example: fmk 24, kh 1, kmod 0.8, yM 1.45 give fmyd ≈ 13.24; fmzd
    ''' equals fmyd.
    ''' </summary>
    Public Function CalcolaValoriDesign(ByVal legno As ParametriLegno_EN14080_EN14081, ByVal kh As Single, ByVal kmod As Single, ByVal yM As Single) As Valori_design
        Dim rd As Valori_design

        rd.fmyd = legno.fmk * kh * kmod / yM
        rd.fmzd = legno.fmk * kh * kmod / yM
        rd.fc0d = legno.fc0k * kmod / yM
        rd.fc90d = legno.fc90k * kmod / yM
        rd.ft0d = legno.ft0k * kh * kmod / yM
        rd.ft90d = legno.ft90k * kmod / yM
        rd.fvd = legno.fvk * kmod / yM

        Return rd
    End Function

    ''' <summary>
    ''' Internal forces and geometry of one check point, read by calcola_pressoflessione,
    ''' InstabilitàDiColonna and calcola_taglio.
    ''' </summary>
    <Serializable> Public Structure dati_per_verifica
        Dim punto As Short
        Dim x As Single

        ''' <summary>
        ''' The sign of N_SL selects the branch in calcola_pressoflessione: negative is compression,
        ''' zero bending only, positive tension.
        ''' </summary>
        Dim N_SL As Single
        Dim M_SL As Single
        Dim Mz As Single
        Dim My As Single
        Dim T_SL As Single
        Dim Tz As Single
        Dim Ty As Single
        Dim Mt_SL As Single
        ''' <summary>
        ''' interasse_puntoni and luce_libera_inflessione are the lengths InstabilitàDiColonna
        ''' divides by sez.ro_z and sez.ro_y.
        ''' </summary>
        Dim interasse_puntoni As Single
        Dim luce_libera_inflessione As Single
        Dim sez As Caratteristiche_sezioni
        Dim pendenza As Single
    End Structure

    ''' <summary>
    ''' Results of calcola_pressoflessione and InstabilitàDiColonna for one point.
    ''' </summary>
    <Serializable> Public Structure dati_pressoflessione
        Dim punto As Short
        Dim asta As Short

        Dim lamda_y As Single
        Dim lamda_z As Single
        Dim Lamda_rel_y As Single
        Dim Lamda_rel_z As Single
        Dim Lamda_rel As Single

        Dim Sigma_c_crit_y As Single
        Dim Sigma_c_crit_z As Single

        Dim k_cy As Single
        Dim k_cz As Single
        Dim k_c As Single
        Dim k_y As Single
        Dim k_z As Single

        Dim Sigma_c0d As Single
        Dim Sigma_myd As Single
        Dim Sigma_mzd As Single
        Dim Sigma_t0d As Single

        ''' <summary>
        ''' Utilisation values at indices 1 to 4; index 0 is not written.
        ''' </summary>
        Dim verifica_pf() As Processi_calcolo.verifiche


        Dim sezione As Caratteristiche_sezioni
    End Structure

    <Serializable> Public Structure dati_instabilità
        Dim punto As Short
        Dim asta As Short
        Dim Sigma_Inc As Single
        Dim La_y As Single
        Dim La_z As Single
        Dim Lamda_rel_m As Single
        Dim My_crit As Single
        Dim Leff As Single
        Dim Kcrit As Single
        Dim Sigma_Mcrit As Single
        Dim verifica_stab_fl() As Processi_calcolo.verifiche
        Dim fuoco_R As Short
        Dim fuoco_b As Single
        Dim fuoco_h As Single
        Dim fuoco_diam As Single
        Dim fuoco_smussoSU As Single
        Dim fuoco_smussoDU As Single
        Dim fuoco_smussoSD As Single
        Dim fuoco_smussoDD As Single
    End Structure

    ''' <summary>
    ''' Builds utilisation ratios for axial force with bending at one point, branching on the sign
    ''' of N_SL. Stresses are absolute forces over area and section moduli, and each ratio adds the
    ''' axial term to two bending terms, with parNorma.km on the z term in check 1 and on the y term
    ''' in check 2. Only compression fills checks 3 and 4 and the buckling data; in the other
    ''' branches those entries keep their default.
    ''' </summary>
    Public Function calcola_pressoflessione(ByVal dati_ As dati_per_verifica, ByVal ResDesign As Valori_design, ByVal legno As ParametriLegno_EN14080_EN14081) As dati_pressoflessione
        Dim mf As New dati_pressoflessione
        ReDim mf.verifica_pf(4)

        ' Compression runs the buckling calculation first because checks 1 and 2 divide by its
        ' k_c.
        If dati_.N_SL < 0 Then 'se c'è compressione
            'carico la condizione di verifica
            mf = InstabilitàDiColonna(mf, dati_, legno)

            mf.punto = dati_.punto

            mf.Sigma_c0d = Math.Abs(dati_.N_SL) / dati_.sez.Area
            mf.Sigma_mzd = Math.Abs(dati_.Mz) / dati_.sez.Wz
            mf.Sigma_myd = Math.Abs(dati_.My) / dati_.sez.Wy

            ' Example: Sigma_c0d 5, k_c 0.768, fc0d 16, Sigma_myd 6, fmyd 15 and Sigma_mzd 0 give
            ' 5 / 12.29 + 0.4 ≈ 0.807.
            mf.verifica_pf(1).valore = Math.Abs(mf.Sigma_c0d / (mf.k_c * ResDesign.fc0d)) + Math.Abs(mf.Sigma_myd / ResDesign.fmyd) + Math.Abs(parNorma.km * (mf.Sigma_mzd / ResDesign.fmzd))
            mf.verifica_pf(2).valore = Math.Abs(mf.Sigma_c0d / (mf.k_c * ResDesign.fc0d)) + Math.Abs(parNorma.km * (mf.Sigma_myd / ResDesign.fmyd)) + Math.Abs(mf.Sigma_mzd / ResDesign.fmzd)

            ' Checks 4 and 3 use the squared compression ratio without k_c; check 4 places km like
            ' check 1 and check 3 like check 2.
            mf.verifica_pf(4).valore = Math.Abs((mf.Sigma_c0d / ResDesign.fc0d) ^ 2) + Math.Abs(mf.Sigma_myd / ResDesign.fmyd) + Math.Abs(parNorma.km * (mf.Sigma_mzd / ResDesign.fmzd))
            mf.verifica_pf(3).valore = Math.Abs((mf.Sigma_c0d / ResDesign.fc0d) ^ 2) + Math.Abs(parNorma.km * (mf.Sigma_myd / ResDesign.fmyd)) + Math.Abs(mf.Sigma_mzd / ResDesign.fmzd)

        ElseIf dati_.N_SL = 0 Then

            ' Pure bending fills only checks 1 and 2, without an axial term; Sigma_c0d and
            ' Sigma_t0d stay zero.
            mf.punto = dati_.punto
            mf.Sigma_mzd = Math.Abs(dati_.Mz) / dati_.sez.Wz
            mf.Sigma_myd = Math.Abs(dati_.My) / dati_.sez.Wy

            mf.verifica_pf(1).valore = Math.Abs(mf.Sigma_myd / ResDesign.fmyd) + Math.Abs(parNorma.km * (mf.Sigma_mzd / ResDesign.fmzd))
            mf.verifica_pf(2).valore = Math.Abs(parNorma.km * (mf.Sigma_myd / ResDesign.fmyd)) + Math.Abs(mf.Sigma_mzd / ResDesign.fmzd)
        Else
            mf.punto = dati_.punto
            ' Tension uses ft0d and no buckling reduction.
            mf.Sigma_t0d = Math.Abs(dati_.N_SL) / dati_.sez.Area
            mf.Sigma_mzd = Math.Abs(dati_.Mz) / dati_.sez.Wz
            mf.Sigma_myd = Math.Abs(dati_.My) / dati_.sez.Wy

            mf.verifica_pf(1).valore = Math.Abs(mf.Sigma_t0d / ResDesign.ft0d) + Math.Abs(mf.Sigma_myd / ResDesign.fmyd) + Math.Abs(parNorma.km * (mf.Sigma_mzd / ResDesign.fmzd))
            mf.verifica_pf(2).valore = Math.Abs(mf.Sigma_t0d / ResDesign.ft0d) + Math.Abs(parNorma.km * (mf.Sigma_myd / ResDesign.fmyd)) + Math.Abs(mf.Sigma_mzd / ResDesign.fmzd)
       
        End If

        Return mf

    End Function


    ''' <summary>
    ''' Column buckling factor for both principal planes: slenderness as length over sez.ro, Euler
    ''' stress π²·E005/λ², relative slenderness √(fc0k/σcrit), then k and k_c from legno.beta_c; the
    ''' smaller k_c governs. Example for the y plane: λ² 1200, E005 9600, fc0k 24 give σcrit ≈ 78.96
    ''' and Lamda_rel_y ≈ 0.551.
    ''' </summary>
    Public Function InstabilitàDiColonna(ByVal verifica_ As dati_pressoflessione, ByVal dati_ As dati_per_verifica, ByVal legno As ParametriLegno_EN14080_EN14081) As dati_pressoflessione
        'calcolo i parametri di verifica
        'valuto la snellezza relativa nei piani principali
        verifica_.lamda_y = dati_.luce_libera_inflessione / dati_.sez.ro_y
        ' The z plane uses interasse_puntoni as its length, the y plane luce_libera_inflessione.
        verifica_.lamda_z = dati_.interasse_puntoni / dati_.sez.ro_z

        'valuto la tensione critica nei piani principali
        verifica_.Sigma_c_crit_y = Math.PI ^ 2 * legno.E005 / verifica_.lamda_y ^ 2
        ' Computed in Double through Math.PI and stored as Single.
        verifica_.Lamda_rel_y = Math.Sqrt(legno.fc0k / verifica_.Sigma_c_crit_y)

        verifica_.Sigma_c_crit_z = Math.PI ^ 2 * legno.E005 / verifica_.lamda_z ^ 2
        verifica_.Lamda_rel_z = Math.Sqrt(legno.fc0k / verifica_.Sigma_c_crit_z)

        'determinoi parametri per la sezione costante
        'calcolo la variabile normalizzante
        'parametro impresso
        verifica_.k_y = 0.5 * (1 + legno.beta_c * (verifica_.Lamda_rel_y - 0.3) + verifica_.Lamda_rel_y ^ 2)
        ' Example: Lamda_rel = 1.0 and beta_c = 0.1 give k = 1.035, sqrt(1.071225 - 1) ≈ 0.267,
        ' k_c = 1 / 1.302 ≈ 0.768.
        verifica_.k_cy = 1 / (verifica_.k_y + Math.Sqrt(verifica_.k_y ^ 2 - verifica_.Lamda_rel_y ^ 2))

        ' Same two steps as for the y plane, with the z relative slenderness.
        verifica_.k_z = 0.5 * (1 + legno.beta_c * (verifica_.Lamda_rel_z - 0.3) + verifica_.Lamda_rel_z ^ 2)
        verifica_.k_cz = 1 / (verifica_.k_z + Math.Sqrt(verifica_.k_z ^ 2 - verifica_.Lamda_rel_z ^ 2))

        ' The smaller factor is the one used against fc0d in calcola_pressoflessione.
        verifica_.k_c = Math.Min(verifica_.k_cy, verifica_.k_cz)

        Return verifica_

    End Function

    ''' <summary>
    ''' Shear result of one point, filled by calcola_taglio.
    ''' </summary>
    <Serializable> Public Structure dati_taglio

        Dim punto As Short
        Dim asta As Short

        Dim verifica_tau As Processi_calcolo.verifiche
        Dim Tau As Single
        Dim sezione As Caratteristiche_sezioni
    End Structure

    ''' <summary>
    ''' Each shear component becomes 1.5·|T|/A, the peak value for a rectangular section, and the
    ''' two are added as vectors before dividing by fvd. Example: Tz 10000, Ty 0, A 20000 give Tau
    ''' 0.75; with fvd 2.5 the ratio is 0.3.
    ''' </summary>
    Public Function calcola_taglio(ByVal dati_ As dati_per_verifica, ByVal ResDesign As Valori_design) As dati_taglio
        Dim tg As New dati_taglio

        tg.punto = dati_.punto

        Dim TauN As Single = (3 / 2) * Math.Abs(dati_.Tz) / dati_.sez.Area
        Dim TauT As Single = (3 / 2) * Math.Abs(dati_.Ty) / dati_.sez.Area

        tg.Tau = Math.Sqrt(TauN ^ 2 + TauT ^ 2)

        tg.verifica_tau.valore = Math.Abs(tg.Tau / ResDesign.fvd)


        Return tg

    End Function


    ''' <summary>
    ''' Extremes of one analysis: forces taken from bar ends, displacements from nodes, each as a
    ''' dati_max.
    ''' </summary>
    <Serializable> Public Structure dati_valori_max
        Dim Mmax As dati_max
        Dim Tmax As dati_max
        Dim Nmax As dati_max

        ''' <summary>
        ''' fmax is the chord-relative deflection from SpostamentoRelativo; sx_max, sy_max and rmax
        ''' are the raw node displacements.
        ''' </summary>
        Dim fmax As dati_max
        Dim sx_max As dati_max
        Dim sy_max As dati_max
        Dim rmax As dati_max
    End Structure

    ''' <summary>
    ''' Largest and smallest value of one quantity with the node, bar and span where it occurs, plus
    ''' the one of larger magnitude as assoluto; CercaMaxCondizione fills the asta fields only for
    ''' forces.
    ''' </summary>
    <Serializable> Public Structure dati_max
        Dim Punto_assoluto As Short
        Dim Punto_negativo As Short
        Dim Punto_positivo As Short

        Dim asta_assoluto As Short
        Dim asta_negativo As Short
        Dim asta_positivo As Short

        Dim max_assoluto As Single
        Dim max_positivo As Single
        Dim max_negativo As Single

        Dim campata_positivo As Short
        Dim campata_negativo As Short
        Dim campata_assoluto As Short
    End Structure

    ''' <summary>
    ''' Mesh node: x and y in the scaled lengths of definiscePunti, sx, sy and rz the solver
    ''' displacements copied by Lancia_solutore.
    ''' </summary>
    <Serializable> Public Structure dati_nodi
        Dim x As Single
        Dim y As Single
        Dim sx As Single
        Dim sy As Single
        Dim rz As Single
        Dim campata As Short
        Dim asta() As Short
        Dim nAste As Short
        Dim controfreccia As Short
    End Structure

    ''' <summary>
    ''' Results of one load case as produced by Lancia_solutore and completed by CercaMaxCondizione.
    ''' </summary>
    <Serializable> Public Structure dati_combinazioni
        Dim FlagCondizioniNoNull As Boolean
        Dim qx As Single
        Dim qz As Single

        '4--calcolo i nodi
        Dim N_nodi As Short
        ''' <summary>
        ''' Filled with displacements only; coordinates are read from datiTrave.nodi with the same
        ''' indices.
        ''' </summary>
        Dim nodi() As dati_nodi

        '5--aste
        Dim N_aste As Short
        Dim asta() As caratteristiche_asta

        'condiizoni per effettuare le verifiche (sll inviluppo)
        Dim N_campate As Short
        Dim ValoriMax As dati_valori_max
        Dim ValoriMaxCampata() As dati_valori_max

        '6--nodi vincolati per ogni combinazione
        Dim N_nodi_vincolati As Short
        ''' <summary>
        ''' Supports with reactions, numbered as sent to the solver.
        ''' </summary>
        Dim Nodi_vincolati() As caratteristice_nodi_vincolati
    End Structure

End Module
