''' <summary>
''' Solves a plane frame by the stiffness method: callers set the counts through the properties,
''' fill the 1-based arrays of nodes, members, constrained nodes and loads, then call calcolo.
''' calcolo numbers the free directions into Vettore_libertà, builds the upper triangle of the
''' global stiffness member by member, mirrors it, builds the load vector and solves it with
''' Bluebit's Matrix.Solve. The displacements go to spostamento and to Calcolo_sollecitazioni, which
''' writes member end forces into aste and reactions into Nodi_vincolati. Soluzione_matrice and
''' risolve_matrice are separate Gaussian solvers on Decimal arrays that calcolo does not call.
''' </summary>
<Serializable()> _
Public Class Solutore

    'Dati dell'utente
    Private N_nodi As Int16
    ''' <summary>
    ''' Node coordinates by node number; ReDim to N_nodi gives slots 0..N_nodi, and node numbers
    ''' start at 1, as the 3*node-3 offsets in Vettore_libertà assume.
    ''' </summary>
    Public nodi() As coordinate
    Private N_aste As Int16
    Public aste() As caratteristiche_asta
    Private N_nodi_vincolati As Int16
    Public Nodi_vincolati() As caratteristice_nodi_vincolati
    Private N_carichi_nodi As Int16
    Public carichi_nodo() As caratteristiche_carichi_nodi
    Private N_carichi_rip As Int16
    Public carichi_asta() As caratteristiche_carichi_ripartiti
    'Dati del solutore
    Private Gradi_libertà As Int16
    ''' <summary>
    ''' Maps each node direction to an equation: slot 3*node-3+d (d=1 x, 2 y, 3 rotation) holds 0
    ''' when constrained, otherwise the 1-based number of its free unknown; built by
    ''' Calcola_Gradi_libertà.
    ''' </summary>
    Public Vettore_libertà() As Int16
    ''' <summary>
    ''' Equation numbers of the six end directions of the member being assembled, slots 1..6 (start
    ''' node x, y, rotation, then end node); slot 0 is unused.
    ''' </summary>
    Public Vettore_codici(6) As Decimal
    ''' <summary>
    ''' Member stiffness in global axes for the current member; only the upper triangle a&lt;=b of
    ''' rows 1..6 is written, which is all the assembly reads.
    ''' </summary>
    Public Matrice_rigidezza_elemento(6, 6) As Decimal
    ''' <summary>
    ''' Square matrix of size Gradi_libertà with 0-based rows, so equation number j sits at row j-1;
    ''' filled upper triangle first, then mirrored by completa_matrice.
    ''' </summary>
    Public Matrice_rigidezza_sistema As Bluebit.MatrixLibrary.Matrix
    ''' <summary>
    ''' Single-column right-hand side with the same 0-based row convention as the stiffness matrix.
    ''' </summary>
    Public Vettore_carichi As Bluebit.MatrixLibrary.Matrix
    ''' <summary>
    ''' Solved displacements per node (x, y, rotation), zero for constrained directions.
    ''' </summary>
    Public spostamento() As spostamento_nodi
    'proprieta

    Public Property N_nodi_() As Int16
        Get
            Return N_nodi
        End Get
        Set(ByVal value As Int16)
            N_nodi = value
            ' Reallocation without Preserve discards existing coordinates, the freedom map and
            ' displacements, so counts must be set before the arrays are filled.
            ReDim nodi(N_nodi)
            ' Upper bound 3*N_nodi leaves slots 1..3*N_nodi for the three directions of every
            ' node.
            ReDim Vettore_libertà(3 * N_nodi)
            ReDim spostamento(N_nodi)
        End Set
    End Property
    Public Property N_aste_() As Int16
        Get
            Return N_aste
        End Get
        Set(ByVal value As Int16)
            N_aste = value
            ' Discards any members already entered.
            ReDim aste(N_aste)
        End Set
    End Property
    Public Property N_nodi_vincolati_() As Int16
        Get
            Return N_nodi_vincolati
        End Get
        Set(ByVal value As Int16)
            N_nodi_vincolati = value
            ' Discards any constraints already entered.
            ReDim Nodi_vincolati(N_nodi_vincolati)
        End Set
    End Property
    Public Property N_carichi_rip_() As Int16
        Get
            Return N_carichi_rip
        End Get
        Set(ByVal value As Int16)
            N_carichi_rip = value
            ' Preserve keeps loads already entered, so the count can grow while loads are added;
            ' shrinking drops the trailing ones.
            ReDim Preserve carichi_asta(N_carichi_rip)
        End Set
    End Property
    Public Property N_carichi_nodi_() As Int16
        Get
            Return N_carichi_nodi
        End Get
        Set(ByVal value As Int16)
            N_carichi_nodi = value
            ' Kept with Preserve like carichi_asta, so entries survive a resize.
            ReDim Preserve carichi_nodo(N_carichi_nodi)
        End Set
    End Property

    ''' <summary>
    ''' The order of steps matters: stiffness and loads need the freedom map, and the load vector
    ''' and internal forces read the length, cosine and sine that Crea_matrice_rigidezza stores on
    ''' each member.
    ''' </summary>
    Sub calcolo()

        Calcola_Gradi_libertà()
        'ridimensiona la matrice di rigidezza del sistema
        Matrice_rigidezza_sistema = New Bluebit.MatrixLibrary.Matrix(Gradi_libertà, Gradi_libertà)
        Vettore_carichi = New Bluebit.MatrixLibrary.Matrix(Gradi_libertà, 1)
        Crea_matrice_rigidezza()
        completa_matrice()
        Forma_vettore_carichi()
        ' Calcola le incognite del problema
        Dim spost As Bluebit.MatrixLibrary.Matrix = Matrice_rigidezza_sistema.Solve(Vettore_carichi)
        For K As Int16 = 1 To N_nodi_
            For i As Int16 = 1 To 3
                ' Direction i of node K sits at slot 3K+i-3; node 2, direction 3 reads slot 6. A
                ' zero there means the direction is constrained and its displacement is zero.
                Dim j As Int16 = Vettore_libertà(3 * K + i - 3)
                Select Case i
                    Case 1
                        If j <> 0 Then
                            spostamento(K).sx = spost(j - 1, 0)
                        Else
                            spostamento(K).sx = 0
                        End If
                    Case 2
                        If j <> 0 Then
                            spostamento(K).sy = spost(j - 1, 0)
                        Else
                            spostamento(K).sy = 0
                        End If
                    Case 3
                        If j <> 0 Then
                            spostamento(K).rz = spost(j - 1, 0)
                        Else
                            spostamento(K).rz = 0
                        End If
                End Select


            Next
        Next
        Calcolo_sollecitazioni(spost)
    End Sub

    ''' <summary>
    ''' Two passes: first marks constrained slots with 1, then renumbers so marked slots become 0
    ''' and free slots get consecutive equation numbers.
    ''' </summary>
    Private Sub Calcola_Gradi_libertà()
        'determina i vettori dei gradi di libertà
        Dim Libertà As Int16
        Dim k As Int16
        ' Clearing first lets calcolo run again after the constraints change.
        Array.Clear(Vettore_libertà, 0, Vettore_libertà.Length)
        For j As Int16 = 1 To N_nodi_vincolati
            ' vincolo is read as decimal digits, each naming a constrained direction 1..3, taken
            ' from the last digit backwards.
            k = Nodi_vincolati(j).vincolo
            Do While k > 0
                ' For node 2 and vincolo 12 the loop marks slot 5 (digit 2), then k becomes
                ' Int(1.2)=1 and slot 4 is marked.
                Libertà = (3 * Nodi_vincolati(j).nodo) - 3 + (k Mod 10)
                Vettore_libertà(Libertà) = 1
                k = Int(k / 10)
            Loop
        Next
        Gradi_libertà = 0
        ' With two nodes and node 1 given vincolo 123, slots 1..3 end as 0 and slots 4, 5, 6
        ' become 1, 2, 3, so Gradi_libertà = 3.
        For j As Int16 = 1 To 3 * N_nodi
            If Vettore_libertà(j) = 1 Then
                Vettore_libertà(j) = 0
            Else
                Gradi_libertà += 1
                Vettore_libertà(j) = Gradi_libertà
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds each member's stiffness in global axes and adds it into the upper triangle of the
    ''' system matrix at the members' equation numbers.
    ''' </summary>
    Sub Crea_matrice_rigidezza()
        Dim a, b, c, d, n1, n2 As Int16
        Dim A1, J1, L, cos, sin As Double
        Dim Ks As Double
        Dim Fattori As fattori_rigidità
        'svuota la matrice di rigidezza
        Matrice_rigidezza_sistema.Clear()
        Vettore_carichi.Clear()
        'Inizio della routine
        For n As Int16 = 1 To N_aste
            n1 = aste(n).nodo_ini
            n2 = aste(n).nodo_fin
            'calcola i parametri della trave
            aste(n).L = Math.Sqrt((nodi(n2).x - nodi(n1).x) ^ 2 + (nodi(n2).y - nodi(n1).y) ^ 2)
            aste(n).coseno = (nodi(n2).x - nodi(n1).x) / aste(n).L
            aste(n).seno = (nodi(n2).y - nodi(n1).y) / aste(n).L
            A1 = aste(n).A
            J1 = aste(n).J
            ' L here holds the member's E, while Ks holds its length; the formulas below use them
            ' in that sense.
            L = aste(n).E
            Ks = aste(n).L
            cos = aste(n).coseno
            sin = aste(n).seno
            ' Factors depend on the member's vinc code and zero out the bending terms tied to a
            ' released end.
            Fattori = Fattore_rigidità(n)
            'creo la matrice di rigidezza dell'asta
            Matrice_rigidezza_elemento(1, 1) = L * A1 * cos * cos / Ks + Fattori.k1 * L * J1 * sin * sin / Ks ^ 3
            Matrice_rigidezza_elemento(1, 2) = L * A1 * sin * cos / Ks - Fattori.k1 * L * J1 * sin * cos / Ks ^ 3
            Matrice_rigidezza_elemento(1, 3) = -Fattori.k2 * L * J1 * sin / Ks ^ 2
            ' Rows 4 and 5 reuse rows 1 and 2, with sign changed where the two ends are coupled.
            Matrice_rigidezza_elemento(1, 4) = -Matrice_rigidezza_elemento(1, 1)
            Matrice_rigidezza_elemento(1, 5) = -Matrice_rigidezza_elemento(1, 2)
            Matrice_rigidezza_elemento(1, 6) = -Fattori.k3 * L * J1 * sin / Ks ^ 2
            Matrice_rigidezza_elemento(2, 2) = L * A1 * sin * sin / Ks + Fattori.k1 * L * J1 * cos * cos / Ks ^ 3
            Matrice_rigidezza_elemento(2, 3) = Fattori.k2 * L * J1 * cos / Ks ^ 2
            Matrice_rigidezza_elemento(2, 4) = -Matrice_rigidezza_elemento(1, 2)
            Matrice_rigidezza_elemento(2, 5) = -Matrice_rigidezza_elemento(2, 2)
            Matrice_rigidezza_elemento(2, 6) = Fattori.k3 * L * J1 * cos / Ks ^ 2
            Matrice_rigidezza_elemento(3, 3) = Fattori.k4 * L * J1 / Ks
            Matrice_rigidezza_elemento(3, 4) = -Fattori.k5 * L * J1 * sin / Ks ^ 2
            Matrice_rigidezza_elemento(3, 5) = Fattori.k5 * L * J1 * cos / Ks ^ 2
            Matrice_rigidezza_elemento(3, 6) = Fattori.k6 * L * J1 / Ks
            Matrice_rigidezza_elemento(4, 4) = Matrice_rigidezza_elemento(1, 1)
            Matrice_rigidezza_elemento(4, 5) = Matrice_rigidezza_elemento(1, 2)
            Matrice_rigidezza_elemento(4, 6) = -Fattori.k7 * L * J1 * sin / Ks ^ 2
            Matrice_rigidezza_elemento(5, 5) = Matrice_rigidezza_elemento(2, 2)
            Matrice_rigidezza_elemento(5, 6) = Fattori.k7 * L * J1 * cos / Ks ^ 2
            Matrice_rigidezza_elemento(6, 6) = Fattori.k8 * L * J1 / Ks

            'calcola i gradi di libertà dell'asta
            Vettore_codici(1) = Vettore_libertà(3 * n1 - 2)
            Vettore_codici(2) = Vettore_libertà(3 * n1 - 1)
            Vettore_codici(3) = Vettore_libertà(3 * n1)
            Vettore_codici(4) = Vettore_libertà(3 * n2 - 2)
            Vettore_codici(5) = Vettore_libertà(3 * n2 - 1)
            Vettore_codici(6) = Vettore_libertà(3 * n2)
            ' aggiorna la matrice di rigidezza
            For a = 1 To 6
                If Vettore_codici(a) = 0 Then
                Else
                    For b = a To 6
                        If Vettore_codici(b) = 0 Then
                        Else
                            ' Codes are 1-based equation numbers, system rows 0-based.
                            c = Vettore_codici(a) - 1
                            d = Vettore_codici(b) - 1
                            ' The smaller index goes first so every contribution lands in the
                            ' upper triangle, including pairs where the end node's equation
                            ' precedes the start node's.
                            If c <= d Then Matrice_rigidezza_sistema(c, d) += Matrice_rigidezza_elemento(a, b) Else Matrice_rigidezza_sistema(d, c) += Matrice_rigidezza_elemento(a, b)
                        End If
                    Next b
                End If
            Next a
        Next n
    End Sub

    ''' <summary>
    ''' Fills Vettore_carichi from nodal loads, then adds equivalent nodal forces of distributed
    ''' loads on members.
    ''' </summary>
    Sub Forma_vettore_carichi()
        Dim j, n1, n2, N_c As Int16
        Dim L, cos, sin As Double
        Dim s, D1, lj As Single
        'calcola il vettore dei carichi nodali
        For Z As Int16 = 1 To N_carichi_nodi
            ' direzione 1..3 selects x, y or rotation of the loaded node.
            j = 3 * carichi_nodo(Z).nodo - 3 + carichi_nodo(Z).direzione ' j=nodo caricato
            j = Vettore_libertà(j) 'j = grado di libertà
            ' Assigned rather than summed, so a later nodal load on the same node and direction
            ' replaces an earlier one; loads on constrained directions are left out here and enter
            ' only the reactions.
            If j <> 0 Then Vettore_carichi(j - 1, 0) = carichi_nodo(Z).entità
        Next

        'calcola il vettore affidabile solo per vincolo completo
        For Z As Int16 = 1 To N_carichi_rip
            n1 = carichi_asta(Z).nodo_ini
            n2 = carichi_asta(Z).nodo_fin
            'trovo l'asta soggetta al carico
            N_c = 0
            For cont As Int16 = 1 To N_aste
                If aste(cont).nodo_ini = n1 Then
                    If aste(cont).nodo_fin = n2 Then
                        N_c = cont
                    End If
                End If
            Next
            If N_c = 0 Then Continue For
            s = carichi_asta(Z).entità
            L = aste(N_c).L
            lj = L - D1
            cos = aste(N_c).coseno
            sin = aste(N_c).seno
            ' Fixed-end forces of a uniform load s over length L: for s=10, L=6, shear -30 at each
            ' end, moment -30 at the start and +30 at the end.
            carichi_asta(Z).taglio_sx = -s * L / 2
            carichi_asta(Z).Mom_sx = -s * L ^ 2 / 12
            carichi_asta(Z).taglio_dx = carichi_asta(Z).taglio_sx
            carichi_asta(Z).Mom_dx = -carichi_asta(Z).Mom_sx
            ' Case 1 and any code not listed keep the fixed-fixed values.
            Select Case aste(N_c).vinc

                'calcolo forze dovute al carico nel solo caso in cui l'asta abbia 2 incastri
                'nelle altre possibilità la risultante si sposta verso il vincolo semplice
                'invece che verso l'incastro
                Case 1

                Case 2
                    ' End rotation released: with s=10, L=6 the start shear becomes -37.5, start
                    ' moment -45, end shear -22.5 and end moment 0.
                    carichi_asta(Z).taglio_sx -= 1.5 * carichi_asta(Z).Mom_dx / L
                    carichi_asta(Z).Mom_sx -= carichi_asta(Z).Mom_dx / 2
                    carichi_asta(Z).taglio_dx += 1.5 * carichi_asta(Z).Mom_dx / L
                    carichi_asta(Z).Mom_dx = 0
                Case 3, 4
                    ' Start rotation released: with s=10, L=6 this gives start shear -22.5, end
                    ' shear -37.5, end moment 45 and start moment 0.
                    carichi_asta(Z).taglio_sx -= 1.5 * carichi_asta(Z).Mom_sx / L
                    carichi_asta(Z).taglio_dx += 1.5 * carichi_asta(Z).Mom_sx / L
                    carichi_asta(Z).Mom_dx -= carichi_asta(Z).Mom_sx / 2
                    carichi_asta(Z).Mom_sx = 0
                    'aggiusto anche l'asta appoggiata
                    If aste(N_c).vinc <> 3 Then
                        carichi_asta(Z).taglio_sx -= carichi_asta(Z).Mom_dx / L
                        carichi_asta(Z).taglio_dx += carichi_asta(Z).Mom_dx / L
                        carichi_asta(Z).Mom_dx = 0
                    End If
            End Select

            ' Local shear is turned into global x and y with sin and cos, and shears and moments
            ' enter with flipped sign as equivalent loads; for an Int16, comparing with Nothing is
            ' comparing with 0.
            j = Vettore_libertà(3 * n1 - 2)
            If j <> Nothing Then Vettore_carichi(j - 1, 0) += carichi_asta(Z).taglio_sx * sin
            j = Vettore_libertà(3 * n1 - 1)
            If j <> Nothing Then Vettore_carichi(j - 1, 0) -= carichi_asta(Z).taglio_sx * cos
            j = Vettore_libertà(3 * n1)
            If j <> Nothing Then Vettore_carichi(j - 1, 0) -= carichi_asta(Z).Mom_sx
            j = Vettore_libertà(3 * n2 - 2)
            If j <> Nothing Then Vettore_carichi(j - 1, 0) += carichi_asta(Z).taglio_dx * sin
            j = Vettore_libertà(3 * n2 - 1)
            If j <> Nothing Then Vettore_carichi(j - 1, 0) -= carichi_asta(Z).taglio_dx * cos
            j = Vettore_libertà(3 * n2)
            If j <> Nothing Then Vettore_carichi(j - 1, 0) -= carichi_asta(Z).Mom_dx
        Next

    End Sub

    ''' <summary>
    ''' Recovers each member's local end forces from the solved displacements sp, adds fixed-end
    ''' forces of its distributed loads, and accumulates support reactions on constrained nodes.
    ''' </summary>
    Sub Calcolo_sollecitazioni(ByVal sp As Bluebit.MatrixLibrary.Matrix)
        Dim a, b, j, k, c, n As Int16
        Dim D1(12) As Double
        Dim A1, J1, L, cos, sin, Ks As Double
        Dim Fattori As fattori_rigidità
        'azzero le forze sui nodi vincolati
        For a = 1 To N_nodi_vincolati
            Nodi_vincolati(a).Rx = 0
            Nodi_vincolati(a).Ry = 0
            Nodi_vincolati(a).Momento = 0
        Next
        'SCRIVO I CONTRIBUTI DEGLI SPOSTAMENTI TRA LE FORZE DEI NODI VINCOLATI
        For n = 1 To N_aste
            A1 = aste(n).A
            J1 = aste(n).J
            L = aste(n).E
            Ks = aste(n).L
            cos = aste(n).coseno
            sin = aste(n).seno
            ' a starts at the start node's base slot; at b=3 it is reset to 3*nodo_fin-6, so
            ' b=4..6 read the end node's slots 3*nodo_fin-2..3*nodo_fin.
            a = 3 * aste(n).nodo_ini - 3
            For b = 1 To 6
                j = Vettore_libertà(a + b)
                If j = 0 Then
                    D1(b) = 0
                Else
                    D1(b) = sp(j - 1, 0)
                End If
                If b = 3 Then
                    a = 3 * aste(n).nodo_fin - 6
                End If
            Next
            ' Calcolo delle forze agli estremi delle aste
            Fattori = Fattore_rigidità(n)
            ' D1(1..6) are global displacements, D1(7..9) axial force, shear and moment at the
            ' start in member axes, D1(10..12) the end values; L is E and Ks the length as in
            ' Crea_matrice_rigidezza.
            D1(7) = A1 * L * ((D1(1) - D1(4)) * cos + (D1(2) - D1(5)) * sin) / Ks
            D1(8) = Fattori.k1 * L * J1 * ((D1(4) - D1(1)) * sin + (D1(2) - D1(5)) * cos) / Ks ^ 3
            D1(8) += L * J1 * (Fattori.k2 * D1(3) + Fattori.k3 * D1(6)) / Ks ^ 2
            D1(9) = (-Fattori.k2 * D1(1) - Fattori.k5 * D1(4)) * sin + (Fattori.k2 * D1(2) + Fattori.k5 * D1(5)) * cos
            D1(9) = L * J1 * (D1(9) / Ks ^ 2 + (Fattori.k4 * D1(3) + Fattori.k6 * D1(6)) / Ks)
            D1(10) = -D1(7)
            D1(11) = -D1(8)
            ' End moment follows from moment equilibrium of the member: minus the start moment
            ' plus shear times length.
            D1(12) = -D1(9) + Ks * D1(8)
            'sommo gli effetti dei carichi ripartiti
            If N_carichi_rip > 0 Then
                ' Unlike Forma_vettore_carichi, every matching load is added here, not just the
                ' last.
                For c = 1 To N_carichi_rip
                    If aste(n).nodo_ini = carichi_asta(c).nodo_ini Then
                        If aste(n).nodo_fin = carichi_asta(c).nodo_fin Then
                            D1(8) += carichi_asta(c).taglio_sx
                            D1(9) += carichi_asta(c).Mom_sx
                            D1(11) += carichi_asta(c).taglio_dx
                            D1(12) += carichi_asta(c).Mom_dx
                        End If
                    End If
                Next
            End If
            'sostituisco il trasferimento delle reazioni vincolari
            For a = 1 To N_nodi_vincolati
                ' A member touching a constrained node adds its end forces there, rotated back to
                ' global x and y; with ElseIf, the start end is checked first and only one end
                ' counts per constraint entry.
                If aste(n).nodo_ini = Nodi_vincolati(a).nodo Then
                    b = 7
                    Nodi_vincolati(a).Rx += cos * D1(b) - sin * D1(b + 1)
                    Nodi_vincolati(a).Ry += sin * D1(b) + cos * D1(b + 1)
                    Nodi_vincolati(a).Momento += D1(b + 2)
                ElseIf aste(n).nodo_fin = Nodi_vincolati(a).nodo Then
                    b = 10
                    Nodi_vincolati(a).Rx += cos * D1(b) - sin * D1(b + 1)
                    Nodi_vincolati(a).Ry += sin * D1(b) + cos * D1(b + 1)
                    Nodi_vincolati(a).Momento += D1(b + 2)
                End If
            Next
            ' Stored end forces include the distributed-load effects.
            aste(n).N_nodo_ini = D1(7)
            aste(n).T_nodo_ini = D1(8)
            aste(n).M_nodo_ini = D1(9)
            aste(n).N_nodo_fin = D1(10)
            aste(n).T_nodo_fin = D1(11)
            aste(n).M_nodo_fin = D1(12)
        Next
        'aggiungo l'effetto dei carichi sulla struttura,carichi agenti sui nodi
        For j = 1 To N_nodi_vincolati
            For k = 1 To N_carichi_nodi
                If Nodi_vincolati(j).nodo = carichi_nodo(k).nodo Then
                    n = carichi_nodo(k).direzione
                    Select Case n
                        Case 1
                            Nodi_vincolati(j).Rx -= carichi_nodo(k).entità
                        Case 2
                            Nodi_vincolati(j).Ry -= carichi_nodo(k).entità
                        Case 3
                            Nodi_vincolati(j).Momento -= carichi_nodo(k).entità
                    End Select
                End If
            Next
        Next
    End Sub

  
    ''' <summary>
    ''' Returns integer factors for the bending terms by the member's vinc; k1..k8 scale
    ''' E*J/length^n both in assembly and in force recovery, so the two stay consistent only through
    ''' this function.
    ''' </summary>
    Function Fattore_rigidità(ByVal k As Int16) As fattori_rigidità
        Dim Fattori As fattori_rigidità
        'svuoto il rigdidezza
        Fattori.k1 = 0
        Fattori.k2 = 0
        Fattori.k3 = 0
        Fattori.k4 = 0
        Fattori.k5 = 0
        Fattori.k6 = 0
        Fattori.k7 = 0
        Fattori.k8 = 0
        Select Case aste(k).vinc 'inserisce nella matrice i parametri di rigidezza
            ' Both ends rigidly joined: the usual 12, 6, 4, 2 beam coefficients.
            Case 1
                Fattori.k1 = 12
                Fattori.k2 = 6
                Fattori.k3 = 6
                Fattori.k4 = 4
                Fattori.k5 = -6
                Fattori.k6 = 2
                Fattori.k7 = -6
                Fattori.k8 = 4
            Case 2
                ' Only the start rotation carries stiffness; k3, k6, k7 and k8 stay zero, so the
                ' end rotation row and column get no bending terms.
                Fattori.k1 = 3
                Fattori.k2 = 3
                Fattori.k4 = 3
                Fattori.k5 = -3
            Case 3
                ' Mirror of case 2: only the end rotation carries stiffness.
                Fattori.k1 = 3
                Fattori.k3 = 3
                Fattori.k7 = -3
                Fattori.k8 = 3
            ' Case 4 and any other code return all zeros, leaving only axial stiffness.
            Case 4
        End Select
        Return Fattori
    End Function

    ''' <summary>
    ''' Gauss-Jordan elimination with full pivoting on a Double copy of the system; base says
    ''' whether matrice and termini_noti start at index 0 or 1, and the result keeps that indexing.
    ''' </summary>
    Function Soluzione_matrice(ByVal matrice As Decimal(,), ByVal termini_noti() As Decimal, ByVal n As Integer, ByVal base As Int16) As soluzioni
        Dim i, j, c, r, k, p, q, s As Integer
        Dim massima, molt As Double
        ' Augmented matrix: columns 0..n-1 hold coefficients, column n the right-hand side.
        Dim matr(n - 1, n) As Double
        Dim lambda As Boolean, mu As Boolean
        Dim perno(), sol() As Integer
        'prendo il tempo
        Dim stt As String = ""
        If fase_debug Then stt = TimeString
        'ritorna un errore se base diverso da 1 o 0
        If base <> 0 And base <> 1 Then MessageBox.Show("attenzione base=0 o 1", "Ocio!!", MessageBoxButtons.OK) : Return Nothing
        'partendo da matrice decimal creo la corrispondente double

        If base = 0 Then
            'alla fine di questa base==riga
            For i = 0 To n - 1
                For j = 0 To n - 1
                    matr(i, j) = matrice(i, j)
                Next
                matr(i, n) = termini_noti(i)
            Next
        Else
            'alla fine di questa base==riga-1
            For i = 0 To n - 1
                For j = 0 To n - 1
                    matr(i, j) = matrice(i + 1, j + 1)
                Next
                matr(i, n) = termini_noti(i + 1)
            Next
        End If

        ReDim perno(n)
        ReDim sol(n)
        ' perno(r) and sol(r) record the row and column of the r-th pivot; the search skips rows
        ' and columns already used and takes the largest absolute value.
        For r = 0 To n - 1
            massima = 0
            For i = 0 To n - 1
                j = 0
                lambda = True
                Do Until j = r
                    If perno(j) = i Then
                        lambda = False
                        Exit Do
                    End If
                    j = j + 1
                Loop
                If lambda Then
                    For k = 0 To n - 1
                        j = 0
                        mu = True
                        Do Until j = r
                            If sol(j) = k Then
                                mu = False
                                Exit Do
                            End If
                            j = j + 1
                        Loop
                        If mu Then
                            If Math.Abs(matr(i, k)) > massima Then
                                massima = Math.Abs(matr(i, k))
                                perno(r) = i
                                sol(r) = k
                            End If
                        End If
                    Next
                End If
            Next
            ' For a Double, Nothing is 0, so this fires when every remaining candidate is zero.
            If massima = Nothing Then
                s = MsgBox("Soluzioni matrice infinite")
            End If
            p = perno(r)
            q = sol(r)
            ' The pivot column is skipped until the row is done, so the divisor is not changed
            ' mid-loop.
            For j = 0 To n
                If j <> q Then matr(p, j) = matr(p, j) / matr(p, q)
            Next
            matr(p, q) = 1
            ' Clears the pivot column in every other row, right-hand column n included.
            For i = 0 To n - 1
                If i <> p Then
                    molt = matr(i, q)
                    For j = 0 To n
                        matr(i, j) = matr(i, j) - matr(p, j) * molt
                    Next
                End If
            Next
        Next
        'riordina i risultati
        If base = 0 Then
            ReDim Soluzione_matrice.x(n - 1)
            For i = 0 To n - 1
                For j = 0 To n - 1
                    If matr(i, j) = 1 Then
                        Soluzione_matrice.x(j) = matr(i, n)
                        Exit For
                    End If
                Next
            Next
        Else
            ReDim Soluzione_matrice.x(n)
            For i = 0 To n - 1
                For j = 0 To n - 1
                    If matr(i, j) = 1 Then
                        Soluzione_matrice.x(j + 1) = matr(i, n)
                        Exit For
                    End If
                Next
            Next
        End If
        ' Only minutes and seconds are compared, so the reported time is computed within the hour.
        If fase_debug Then
            Dim fine As String = TimeString
            Dim scr As String
            scr = "tempo =" & ((Minute(fine) - Minute(stt)) * 60 + (Second(fine) - Second(stt))) & " secondi" & ", per " & n & " equazioni"
            Debug.WriteLine(scr)
        End If
    End Function

    ''' <summary>
    ''' Gaussian reduction on 1-based Decimal arrays, rows and columns 1..n; matrice and
    ''' termini_noti are changed in the caller's own arrays.
    ''' </summary>
    Function risolve_matrice(ByVal matrice(,) As Decimal, ByVal termini_noti() As Decimal, ByVal n As Integer) As soluzioni
        'questa routine ha iniziato a lavorare da 1 come richiesto anche da essl e seve per effettuare work arounds
        Dim righe As Int16 = n
        Dim colonne As Int16 = righe

        'basata sul metodo di gauss fino alla forma ridotta
        'viene creato un vettore di n+1 termini che fungera da variabile globale a priori
        Dim fz(), col, riga, riga_max As Int16
        Dim gauss(), lambda As Boolean
        Dim primo_eguale_uno As Decimal
        ' fz(k) is the row completed k-th; gauss marks completed rows.
        ReDim fz(righe)
        ReDim gauss(righe)
        Dim numero_riga_completata As Int16 = 0
        'se il numero di riga completata e uguale a n e finita la procedura quindi se n e pari
        'allorra vado avanti...
        For col = 1 To colonne
            'col e' il numero di colonna
            For riga = 1 To righe
                'riga e' il numero di riga
                primo_eguale_uno = matrice(riga, col)
                ' Each open row with a nonzero entry in this column is scaled so that entry
                ' becomes 1.
                If primo_eguale_uno <> Decimal.Zero And gauss(riga) = False Then
                    'se numero_riga_completata=n allora abbiamo esaurito tutte le riga possibile
                    'e la colonna non viene azzerata
                    For i As Int16 = 1 To colonne
                        matrice(riga, i) /= primo_eguale_uno
                    Next
                    termini_noti(riga) /= primo_eguale_uno
                End If
            Next
            'metto a no se il pivot ha completato il ciclo precedente
            For riga = 1 To righe
                ' The first such row becomes the pivot; subtracting it from the other open rows
                ' zeroes their 1 in this column, so later rows in this pass no longer qualify.
                If (matrice(riga, col) = Decimal.One) And (gauss(riga) = False) Then
                    gauss(riga) = True
                    numero_riga_completata += 1
                    'se numero_riga_completata =righe allora termina
                    'mette a zero tutti i termini nelle righe
                    'e nelle colonne prima della diagonale
                    fz(numero_riga_completata) = riga
                    For i As Int16 = 1 To righe
                        If gauss(i) = False Then toglie_riga_da_riga(matrice, termini_noti, i, riga, colonne)
                    Next
                End If
            Next
        Next
        'inizia la risoluzione facile delle equazioni
        'delle colonne
        'le variabili
        Dim variabile, ictot() As Decimal
        ReDim ictot(colonne)
        'per ora cosi fa si che se e' risolto qualcosa lo da...
        ReDim risolve_matrice.x(n)

        ' Back substitution takes the k-th completed row as holding its leading 1 in column k;
        ' each unknown uses those already found to its right.
        For i As Int16 = colonne To 1 Step -1
            'la variabile
            riga = fz(i)
            Dim compl As Decimal = 0
            For j As Int16 = i + 1 To colonne
                compl = compl + matrice(riga, j) * ictot(j)
            Next
            ictot(i) = termini_noti(riga) - compl
            risolve_matrice.x(i) = CDbl(ictot(i))
        Next
    End Function

    ''' <summary>
    ''' Subtracts row j from row i of mat over columns 0..m_c, and the same on the right-hand side.
    ''' </summary>
    Function toglie_riga_da_riga(ByRef mat As Decimal(,), ByRef tn() As Decimal, ByVal i As Int16, ByVal j As Int16, ByVal m_c As Int16) As Boolean
        For K As Int16 = 0 To m_c
            mat(i, K) -= mat(j, K)
        Next
        tn(i) -= tn(j)
    End Function

    ''' <summary>
    ''' Copies the upper triangle built by Crea_matrice_rigidezza into the lower one so Solve sees
    ''' the full symmetric matrix.
    ''' </summary>
    Sub completa_matrice()
        'METODO PER COMPLETARE LA MATRICE DI RIGIDITA
        For i As Int16 = 0 To Gradi_libertà - 1
            For j As Int16 = 0 To Gradi_libertà - 1
                If i < j Then Matrice_rigidezza_sistema(j, i) = Matrice_rigidezza_sistema(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Planar node position.
    ''' </summary>
    <Serializable()> _
    Structure coordinate
        Dim x As Single
        Dim y As Single
    End Structure

    ''' <summary>
    ''' Member data: end node numbers, A, J, E and the vinc code for Fattore_rigidità are inputs; L,
    ''' coseno and seno are written by Crea_matrice_rigidezza and the N, T, M end forces by
    ''' Calcolo_sollecitazioni.
    ''' </summary>
    <Serializable()> _
    Structure caratteristiche_asta
        Dim nodo_ini As Int16
        Dim nodo_fin As Int16
        Dim A As Single
        Dim J As Single
        Dim direzione As Single
        Dim vinc As Int16
        Dim E As Single
        Dim L As Double
        Dim coseno As Double
        Dim seno As Double
        Dim N_nodo_ini As Single
        Dim T_nodo_ini As Single
        Dim M_nodo_ini As Single
        Dim N_nodo_fin As Single
        Dim T_nodo_fin As Single
        Dim M_nodo_fin As Single
    End Structure

    ''' <summary>
    ''' Constraint entry: vincolo holds direction digits 1..3 read by Calcola_Gradi_libertà; Rx, Ry
    ''' and Momento are reactions written by Calcolo_sollecitazioni.
    ''' </summary>
    <Serializable()> _
    Structure caratteristice_nodi_vincolati
        Dim nodo As Int16
        Dim vincolo As Int16
        Dim Rx As Single
        Dim Ry As Single
        Dim Momento As Single
    End Structure

    ''' <summary>
    ''' Nodal load: direzione 1, 2, 3 for x, y, rotation, with entità its value.
    ''' </summary>
    <Serializable()> _
    Structure caratteristiche_carichi_nodi
        Dim nodo As Int16
        Dim direzione As Int16
        Dim entità As Single
    End Structure

    ''' <summary>
    ''' Distributed load on the member from nodo_ini to nodo_fin; entità is multiplied by member
    ''' length, and the shear and moment fields are equivalent end forces set by
    ''' Forma_vettore_carichi.
    ''' </summary>
    <Serializable()> _
    Structure caratteristiche_carichi_ripartiti
        Dim nodo_ini As Int16
        Dim nodo_fin As Int16
        Dim entità As Single
        Dim taglio_sx As Single
        Dim Mom_sx As Single
        Dim taglio_dx As Single
        Dim Mom_dx As Single
    End Structure

    ''' <summary>
    ''' Node displacement filled by calcolo.
    ''' </summary>
    <Serializable()> _
    Structure spostamento_nodi
        Dim sx As Single
        Dim sy As Single
        Dim rz As Single
    End Structure

    ''' <summary>
    ''' Factors returned by Fattore_rigidità.
    ''' </summary>
    <Serializable()> _
    Structure fattori_rigidità
        Dim k1 As Int16
        Dim k2 As Int16
        Dim k3 As Int16
        Dim k4 As Int16
        Dim k5 As Int16
        Dim k6 As Int16
        Dim k7 As Int16
        Dim k8 As Int16
    End Structure

    ''' <summary>
    ''' Result of the Decimal solvers; x follows the indexing base of the input.
    ''' </summary>
    <Serializable()> _
    Structure soluzioni
        Dim x() As Decimal
    End Structure

End Class
