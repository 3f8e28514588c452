' Computes the shear resistances of a fastener connection, characteristic and design, and writes
' each result as a report row into stringheOut. The function first fills up to six candidate
' failure mechanisms in conn.Fvrk. conn.collegati chooses the set and, for steel plates, so does
' the plate thickness band; a description goes into meccanismoDiRottura and a member label into
' conn.origine for each slot. It then scales the mechanisms by the number of resisting sections
' and passes them through AssegnaNeff_Rk. Next it adds a capped tension share to the ductile
' slots, picks the governing mechanism, and derives per-plane, per-connector and whole-group
' design values with kmod_ and yM_. conn.piastraSpIntermedio is set while the mechanisms are
' filled, and it then decides which minimum selector runs at both selection points.
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Module ModCalc
#Region "Calcolo Resistenze"


    ''' <summary>
    ''' Returns conn with its shear and axial resistances filled in. Before the call, conn must
    ''' already hold fh1k, fh2k, t1, t2, d, Myk, a1, a2, Faxrk, the plate thickness and the group
    ''' counts. fh1k, nc and nf must be non-zero, because they are used as divisors. kmod_ and yM_
    ''' turn a characteristic value into a design value by multiplying by kmod_ and dividing by yM_,
    ''' so yM_ must be non-zero too.
    ''' </summary>
    Public Function Calcola_resistenze(ByVal conn As dati_connessione, _
                                       ByRef stringheOut() As strutturaStringa, _
                                       ByRef stringheOutSint() As strutturaStringa, _
                                       ByVal kmod_ As Single, _
                                       ByVal yM_ As Single, _
                                       Optional ByVal CaricaSint As Boolean = False _
                                       ) As dati_connessione

        ' Holds the mechanism chosen by the first minimum selection, which works on the values
        ' before any tension share is added. Only its bu is read, to build Fv.
        Dim minimo As resistenza
        ' Fv is a Long, so the Single product of bu and coeffR is rounded to a whole number when
        ' stored. Fv serves only to cap Fcontrasto.
        Dim Fv As Long
        Dim dummy As Boolean = True

        ' Reduction factor for the governing minimum. It stays 1 except for Cambretta with
        ' flagAngGraf set, where it becomes 0.7. It scales Fv and FvarkMin, never the individual
        ' mechanisms.
        Dim coeffR As Single = 1
        ' Only DA(1) is filled. It supplies the word placed in front of the t1/t2 suffix in every
        ' conn.origine label.
        Dim DA(10) As String
        Dim i As Integer
        ' Stored as a Long, so the capped value is rounded. It appears in the report as the
        ' Fax,Rk/4 row and is not added to any resistance.
        Dim Fcontrasto As Long 'resistenza a taglio in presenza di contributo della trazione
        ' Per-mechanism tension share, indexed 1 to 6 in step with conn.Fvrk. Index 0 is never
        ' written. Each value is the capped share rounded to a whole number by the Long element
        ' type.
        Dim Fcontributo() As Long = New Long(6) {}
        ' Slot of the governing mechanism after the second selection. It picks the description
        ' from meccanismoDiRottura and, when there is no intermediate plate, the design slot of
        ' FvrdtC used for FvrdtotConn.
        Dim index As Short

        DA(1) = "elemento"

        ' Section title for the resistance block. The rows of this function reach stringheOut
        ' through compila in the same order as the values are computed below.
        compila(stringheOut, "VALORI DI RESISTENZA:", "", "", 2, False, "", False)
        'STEP 4.3.5
        conn.piastraSpIntermedio = False 'flag utilizzato per spessori acciaio intermedi

        '**** rapporto fra le resistenze a rifollamento
        conn.beta = conn.fh2k / conn.fh1k

        ' ReDim without Preserve gives fresh arrays with slots 0 to 6 at their default values, so
        ' bu and angolo start at zero. Any mechanism a branch does not fill stays zero, and values
        ' left from an earlier call on the same conn are dropped. Slots 1 to 6 carry the
        ' mechanisms; FvrdtC(0) is used later to hold the intermediate-plate pick.
        ReDim conn.Fvrk(6)
        ReDim conn.FvrdtC(6)
        ReDim conn.origine(6)

        '----------------------------------------------------------------------------------
        'valuta fattore riduzione forza assiale 
        '**** fattore di riduzione per chiodi
        'VEDI TABELLA 5.2

        Select Case conn.ferramenta
            ' Staples count as two resisting sections, so every mechanism and Faxrk are doubled
            ' further down. The 0.7 factor applies only when flagAngGraf is set, and it acts on
            ' the governing minimum, not on each mechanism.
            Case tipoFerramenta.Cambretta
                'vale anche per le piastre
                If conn.flagAngGraf Then
                    compila(stringheOut, "Riduzione 30% per angolo con fibra<30°", "", "", 1, False, "", False)
                    coeffR = 0.7
                End If

                '*** le cambrette lavorano spesso su due sezioni al taglio
                conn.nSezioniResistenti = 2

            ' Every other fastener kind counts one resisting section, so the later multiplication
            ' leaves the values unchanged.
            Case Else
                conn.nSezioniResistenti = 1

        End Select

        '----------------------------------------------------------------------------------
        '***** VALUTAZIONE DELLE VARIE RESISTENZE A TAGLIO

        'ATTENZIONE
        'IL CALCOLO è GIA SCORPORATO PER NUMERO DI SEZIONI RESISTENTI.
        'IL MODELLO PREVISTO E’ CHE, NEL CASO DI PIANI MULTIPLI,
        'IL NUMERO DI BULLONI VENGA RACCHIUSO NEI DATI DI INSERIMENTO
        'QUINDI E’ PREVISTA UNA RIPARTIZIONE DI UNO PER FAVORE DI
        'SICUREZZA SUL NUMERO DI BULLONI IN QUALE SCARICA IL PIANO.

        Select Case conn.collegati
            ' Single-shear timber-to-timber case, panels included, where all six slots are filled.
            ' The formulas use beta = fh2k / fh1k computed above, so fh1k must be non-zero. The
            ' tension share is not part of these formulas; it is added after capping, and only to
            ' the slots named in the contribution step.
            Case tipoCollegati.LegnoLegno,
                tipoCollegati.PannelloLegno 'la resistenza per i pannelli è quella della maggioranza degli elementi verticali
                '--------------------------------------------
                '---  A -----------------------------------
                'Per a e b 8.4.1(1), 8.4.1 (2)
                conn.Fvrk(1).bu = conn.fh1k * conn.t1 * conn.d
                ' Slot 1 is the plain bearing of member 1. Example: fh1k = 20, t1 = 40 and d = 8
                ' give 20 × 40 × 8 = 6400. Values are kept in the unit that the report multiplies
                ' by 0.001 and prints as KN, so this shows as 6.40 KN.
                meccanismoDiRottura(1) = "collasso tipo (a), rifollamento rigido nell'elemento 1 in legno (rottura fragile)"
                '----------------------------------------------
                '---  B -----------------------------------
                conn.Fvrk(2).bu = conn.fh2k * conn.t2 * conn.d
                meccanismoDiRottura(2) = "collasso tipo (b), rifollamento rigido nell'elemento 2 in legno (rottura fragile)"
                '----------------------------------------------
                '---  C -----------------------------------
                conn.Fvrk(3).bu = (conn.fh1k * conn.t1 * conn.d) / _
                                  (1 + conn.beta) * _
                                  (Sqrt(conn.beta + 2 * conn.beta ^ 2 * (1 + conn.t2 / conn.t1 + (conn.t2 / conn.t1) ^ 2) + _
                                  conn.beta ^ 3 * (conn.t2 / conn.t1) ^ 2) - conn.beta * (1 + (conn.t2 / conn.t1))) 'rif formule tabella 8.2
                ' Slot 3 involves both members. With t2 = t1 and beta = 1, the root is √8 ≈ 2.828;
                ' subtracting 1 × (1 + 1) = 2 leaves 0.828, and dividing by 1 + 1 gives 0.414.
                ' With fh1k × t1 × d = 6400, the result is about 2651.
                meccanismoDiRottura(3) = "collasso tipo (c), rifollamento rigido negli elementi 1 e 2 in legno (rottura fragile)"

                '----------------------------------------------
                '---  D -----------------------------------
                conn.Fvrk(4).bu = 1.05 * conn.fh1k * conn.t1 * conn.d / ((2 + conn.beta)) * _
                                  (Sqrt(2 * conn.beta * (1 + conn.beta) + (4 * conn.beta * (2 + conn.beta) * conn.Myk) / (conn.fh1k * conn.d * conn.t1 ^ 2)) - conn.beta)
                ' Slot 4 adds the Myk bending term to the bearing of member 1. t1 is squared in
                ' the denominator of that term, so the Myk part shrinks as member 1 gets thicker.
                meccanismoDiRottura(4) = "collasso tipo (d), rifollamento rigido nell'elemento 1 e cerniera plastica nel 2 in legno (rottura duttile)"

                '----------------------------------------------
                '---  E -----------------------------------
                conn.Fvrk(5).bu = 1.05 * conn.fh1k * conn.t2 * conn.d / (1 + 2 * conn.beta) * _
                                  (Sqrt(2 * conn.beta ^ 2 * (1 + conn.beta) + (4 * conn.beta * (1 + 2 * conn.beta) * conn.Myk) / (conn.fh1k * conn.d * conn.t2 ^ 2)) - conn.beta)
                ' Slot 5 mirrors slot 4: t2 takes the place of t1 and 1 + 2 × beta takes the place
                ' of 2 + beta. The base strength is still fh1k.
                meccanismoDiRottura(5) = "collasso tipo (e), rifollamento rigido nell'elemento 2 e cerniera plastica nel 1 in legno (rottura duttile)"

                '----------------------------------------------
                '---  F -----------------------------------

                conn.Fvrk(6).bu = 1.15 * Sqrt(2 * conn.beta / (1 + conn.beta)) * Sqrt(2 * conn.Myk * conn.fh1k * conn.d)
                ' Slot 6 does not depend on t1 or t2. Example: beta = 1, Myk = 24000, fh1k = 20
                ' and d = 8 give 2 × 24000 × 20 × 8 = 7 680 000; its root is about 2771, and 1.15
                ' × 2771 ≈ 3187.
                meccanismoDiRottura(6) = "collasso tipo (f), cerniera plastica negli elementi 1 e 2 in legno (rottura duttile)"
                '----------------------------------------------

                ' per questi collegamenti  è importante indicare gli elementi coinvolti nella rottura
                'ed il relativo angolo di inclinazione della forza
                conn.Fvrk(1).elemento = elementiSollecitati.elemento_1
                ' elemento records which part governs each slot: member 1, member 2, both members,
                ' or the steel fastener. Mechanisms that involve both members or the fastener get
                ' the paired angle and label chosen from a1 and a2.
                conn.Fvrk(2).elemento = elementiSollecitati.elemento_2
                conn.Fvrk(3).elemento = elementiSollecitati.elementi_1e2
                conn.Fvrk(4).elemento = elementiSollecitati.elemento_1
                conn.Fvrk(5).elemento = elementiSollecitati.elemento_2
                conn.Fvrk(6).elemento = elementiSollecitati.connettore_acciaio

                ' angolo stores the force-to-grain angle for each slot. Where both members take
                ' part, min_ of a1 and a2 is used.
                conn.Fvrk(1).angolo = conn.a1
                conn.Fvrk(2).angolo = conn.a2
                conn.Fvrk(3).angolo = min_(conn.a1, conn.a2)
                conn.Fvrk(4).angolo = conn.a1
                conn.Fvrk(5).angolo = conn.a2
                conn.Fvrk(6).angolo = min_(conn.a1, conn.a2)

                ' The label is the DA(1) word plus the member suffix. For shared mechanisms,
                ' StrMin_ receives both angles with their t1/t2 suffixes, matching the min_ used
                ' for angolo on the same slot.
                conn.origine(1) = " (" & DA(1) & " t1)"
                conn.origine(2) = " (" & DA(1) & " t2)"
                conn.origine(3) = " (" & DA(1) & StrMin_(conn.a1, " t1)", conn.a2, " t2)")
                conn.origine(4) = " (" & DA(1) & " t1)"
                conn.origine(5) = " (" & DA(1) & " t2)"
                conn.origine(6) = " (" & DA(1) & StrMin_(conn.a1, " t1)", conn.a2, " t2)")

                ' One shear plane: the per-plane minimum found later is also the per-connector
                ' value.
                conn.nTagli = 1

            ' Double-shear cases with a middle member. Slot 2 halves the bearing of the middle
            ' member, and slots 3 and 4 reuse the single-shear formulas of slots 4 and 6 above.
            ' Slots 5 and 6 are set to zero, so only four mechanisms are printed, and only four
            ' can carry a non-zero value.
            Case tipoCollegati.LegnoLegnoLegno,
                tipoCollegati.PannelloLegnoPannello, _
                tipoCollegati.LegnoPannelloLegno
                '--------------------------------------------
                '---  G -----------------------------------

                conn.Fvrk(1).bu = conn.fh1k * conn.t1 * conn.d
                meccanismoDiRottura(1) = "collasso tipo (g), rifollamento rigido nell'elemento 1 in legno (rottura fragile)"

                '----------------------------------------------
                '---  H -----------------------------------

                conn.Fvrk(2).bu = 0.5 * conn.fh2k * conn.t2 * conn.d
                ' Half bearing of the middle member. Example: fh2k = 25, t2 = 60 and d = 8 give
                ' 0.5 × 25 × 60 × 8 = 6000.
                meccanismoDiRottura(2) = "collasso tipo (h), rifollamento rigido nell'elemento 2 in legno (rottura fragile)"

                '----------------------------------------------
                '---  I -----------------------------------

                conn.Fvrk(3).bu = 1.05 * conn.fh1k * conn.t1 * conn.d / (2 + conn.beta) * _
                         (Sqrt(2 * conn.beta * (1 + conn.beta) + (4 * conn.beta * (2 + conn.beta) * conn.Myk) / _
                         (conn.fh1k * conn.d * conn.t1 ^ 2)) - conn.beta)
                meccanismoDiRottura(3) = "collasso tipo (j), rifollamento rigido negli elementi 1 e cerniera plastica nel 2 in legno (rottura duttile)"

                '----------------------------------------------
                '---  J -----------------------------------

                conn.Fvrk(4).bu = 1.15 * Sqrt(2 * conn.beta / (1 + conn.beta)) * Sqrt(2 * conn.Myk * conn.fh1k * conn.d)
                meccanismoDiRottura(4) = "collasso tipo (k), cerniera plastica negli elemmenti 1 e 2 in legno (rottura duttile)"

                '----------------------------------------------
                '---  K -----------------------------------

                conn.Fvrk(5).bu = 0 'formule per 2 sezioni di taglio
                '                   cerniera plastica nel gambo del connettore

                conn.Fvrk(6).bu = 0 'idem
                '----------------------------------
                '---  M ---------------------------------------


                ' per questi collegamenti (di puntone=pannello) è  importante indicare gli elementi coinvolti nella rottura
                'ed il relativo angolo di inclinazione della forza
                conn.Fvrk(1).elemento = elementiSollecitati.elemento_1
                conn.Fvrk(2).elemento = elementiSollecitati.elemento_2
                conn.Fvrk(3).elemento = elementiSollecitati.elementi_1e2
                conn.Fvrk(4).elemento = elementiSollecitati.connettore_acciaio
                conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                conn.Fvrk(1).angolo = conn.a1
                conn.Fvrk(2).angolo = conn.a2
                conn.Fvrk(3).angolo = min_(conn.a1, conn.a2)
                conn.Fvrk(4).angolo = min_(conn.a1, conn.a2)
                conn.Fvrk(5).angolo = 0
                conn.Fvrk(6).angolo = 0

                'indica le resistenze in presenza di collegamento a due sezioni di taglio

                conn.origine(1) = " (" & DA(1) & " t1)"
                conn.origine(2) = " (" & DA(1) & " t2)"
                conn.origine(3) = " (" & DA(1) & StrMin_(conn.a1, " t1)", conn.a2, " t2)")
                conn.origine(4) = " (" & DA(1) & StrMin_(conn.a1, " t1)", conn.a2, " t2)")
                conn.origine(5) = ""
                conn.origine(6) = ""

                ' Two shear planes, so the per-plane minimum is doubled for the connector value
                ' and for every design total.
                conn.nTagli = 2

            ' Steel plate on a single timber member; only member 1 is timber in the thick band.
            ' The plate thickness chooses the formula set. The plate is thin if spAcc ≤ CInt(0.5 ×
            ' d), thick if spAcc ≥ CInt(d), and intermediate otherwise. Example with d = 8: thin
            ' up to 4, thick from 8, intermediate for 5, 6 and 7.
            Case tipoCollegati.AcciaioLegno

                conn.nTagli = 1

                ' Assigning the Single to an Integer rounds with VB's half-to-even rule, so 4.5
                ' becomes 4 and falls in the thin band when d = 8. The printing step repeats the
                ' same conversion and tests, so the rows stay in step with the formulas chosen
                ' here.
                Dim spAcc As Integer = conn.spessore_acciaio

                'controllo se spessore acciaio maggiore del diametro del gambo (se è una putrella fra le due travi va max)

                If spAcc <= CInt(0.5 * conn.d) Then  'piastra sottile

                    '' Fvk 1' = 1' *beta*t1*d                                        per a
                    conn.Fvrk(1).bu = 0.4 * conn.fh1k * conn.t1 * conn.d
                    ' Thin plate. Slot 1 is 0.4 × fh1k × t1 × d, so 20, 40 and 8 give 2560. Slot 2
                    ' is the fastener-yield formula without beta. Slots 3 to 6 are zero.
                    meccanismoDiRottura(1) = "collasso tipo (a), rifollamento rigido nell'elemento in legno (rottura fragile)"
                    ' Fvk 2' = 1.15*raiz(2*beta/(1+beta))*raiz(2*My*fh.0k*d         per b
                    conn.Fvrk(2).bu = 1.15 * Sqrt(2 * conn.Myk * conn.fh1k * conn.d)
                    meccanismoDiRottura(2) = "collasso tipo (b), cerniera plastica nel legno (rottura duttile)"
                    conn.Fvrk(3).bu = 0
                    conn.Fvrk(4).bu = 0
                    conn.Fvrk(5).bu = 0
                    conn.Fvrk(6).bu = 0

                    ' per questi collegamenti  è importante indicare gli elementi coinvolti nella rottura
                    'ed il relativo angolo di inclinazione della forza
                    conn.Fvrk(1).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(2).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(3).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(4).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                    conn.Fvrk(1).angolo = conn.a1
                    conn.Fvrk(2).angolo = min_(conn.a1, conn.a2)
                    conn.Fvrk(3).angolo = 0
                    conn.Fvrk(4).angolo = 0
                    conn.Fvrk(5).angolo = 0
                    conn.Fvrk(6).angolo = 0

                    conn.origine(1) = " (" & DA(1) & " t1)"
                    conn.origine(2) = " (" & DA(1) & StrMin_(conn.a1, " t1)", conn.a2, " t2)")
                    conn.origine(3) = " "
                    conn.origine(4) = ""
                    conn.origine(5) = ""
                    conn.origine(6) = ""

                ElseIf spAcc >= CInt(conn.d) Then

                    ' fase A
                    '' Fvk 3' = 1' *beta*t1*d                                        per a
                    conn.Fvrk(1).bu = conn.fh1k * conn.t1 * conn.d
                    ' Thick plate. Slot 1 is full bearing, slot 2 is the hinge-at-interface
                    ' formula and slot 3 is the 2.3 × √(Myk × fh1k × d) term. Each uses angle a1
                    ' and the t1 label.
                    meccanismoDiRottura(1) = "collasso tipo (c), rifollamento rigido nell'elemento in legno (rottura fragile)"

                    ' Fvk 4' = 1.15*raiz(2*beta/(1+beta))*raiz(2*My*fh.0k*d         per b
                    conn.Fvrk(2).bu = conn.t1 * conn.fh1k * conn.d * (Sqrt(2 + (4 * conn.Myk) / (conn.fh1k _
                                    * conn.d * conn.t1 ^ 2)) - 1)
                    ' Example with fh1k = 20, d = 8, t1 = 40 and Myk = 24000. 4 × 24000 / (20 × 8
                    ' × 1600) = 0.375, √2.375 ≈ 1.541, and 1.541 − 1 = 0.541. Multiplying by 6400
                    ' gives about 3463.
                    meccanismoDiRottura(2) = "collasso tipo (d), cerniera plastica all'interfaccia (rottura duttile)"

                    'controllo di conn.t1 rispetto a d
                    'fase B
                    conn.Fvrk(3).bu = 2.3 * Sqrt(conn.Myk * conn.fh1k * conn.d)
                    ' With the same inputs, √(24000 × 20 × 8) ≈ 1960, and 2.3 × 1960 ≈ 4507. Of
                    ' the three thick-plate slots (6400, 3463, 4507), slot 2 has the smallest
                    ' value.
                    meccanismoDiRottura(3) = "collasso tipo (e), cerniera plastica nel legno (rottura duttile)"

                    '        eventuale fase C 
                    ' Fvk 6'
                    conn.Fvrk(4).bu = 0
                    conn.Fvrk(5).bu = 0
                    conn.Fvrk(6).bu = 0

                    ' per questi collegamenti  è  importante indicare gli elementi coinvolti nella rottura
                    'ed il relativo angolo di inclinazione della forza
                    conn.Fvrk(1).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(2).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(3).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(4).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                    conn.Fvrk(1).angolo = conn.a1
                    conn.Fvrk(2).angolo = conn.a1
                    conn.Fvrk(3).angolo = conn.a1
                    conn.Fvrk(4).angolo = 0
                    conn.Fvrk(5).angolo = 0
                    conn.Fvrk(6).angolo = 0

                    conn.origine(1) = " (" & DA(1) & " t1)"
                    conn.origine(2) = " (" & DA(1) & " t1)"
                    conn.origine(3) = " (" & DA(1) & " t1)"
                    conn.origine(4) = ""
                    conn.origine(5) = ""
                    conn.origine(6) = ""


                Else 'piastre 0.5d<=spacc<d

                    'CASO NON PREVISTO DA EC3 MA RICHIEDIBILE,
                    'VALUTABILE CON CAUTELA PER FASI
                    'deve essere >=1-2 mm (verificata pag. 256)


                    conn.piastraSpIntermedio = True

                    ' - Fvk ' = 1' *beta*t1*d                                       per a_1
                    conn.Fvrk(1).bu = 0.4 * conn.fh1k * conn.t1 * conn.d
                    ' Intermediate plate. piastraSpIntermedio becomes True, and five slots are
                    ' filled: the two thin-plate formulas in slots 1 and 2, and the three
                    ' thick-plate formulas in slots 3 to 5. FminSpessoriAcciaioIntermediNew and
                    ' FminSpessoriAcciaioIntermedi, which also receive d and spessore_acciaio,
                    ' choose among them instead of the plain minimum.
                    meccanismoDiRottura(1) = "collasso tipo (a), rifollamento rigido nell'elemento in legno (rottura fragile)"

                    ' - Fvk ' = 1.15*raiz(2*beta/(1+beta))*raiz(2*My*fh.0k*d        per a_2
                    conn.Fvrk(2).bu = 1.15 * Sqrt(2 * conn.Myk * conn.fh1k * conn.d)
                    meccanismoDiRottura(2) = "collasso tipo (b), cerniera plastica nel legno (rottura duttile)"

                    'FASE A

                    ' - per spessore_acciaio =1'=t1 - Fvk ' = 1' *beta*t1*d                                       per b
                    conn.Fvrk(3).bu = conn.fh1k * conn.t1 * conn.d
                    meccanismoDiRottura(3) = "collasso tipo (c), rifollamento rigido nell'elemento in legno (rottura fragile)"

                    'FASE B
                    ' cerniera plastica sulla prima piastra 'tf0+1 con d
                    'per spess_acciaio =t+1 cerniera plastica per d<t*1
                    ' Fvk 4' = ...........d                                   per c
                    conn.Fvrk(4).bu = conn.t1 * conn.fh1k * conn.d * (Sqrt(2 + (4 * conn.Myk) / (conn.fh1k _
                                    * conn.d * conn.t1 ^ 2)) - 1)
                    meccanismoDiRottura(4) = "collasso tipo (d), cerniera plastica all'interfaccia (rottura duttile)"

                    ' Fvk 5' = 2.3*raiz(My*fh1k*d      
                    conn.Fvrk(5).bu = 2.3 * Sqrt(conn.Myk * conn.fh1k * conn.d)
                    meccanismoDiRottura(5) = "collasso tipo (e), cerniera plastica nel legno (rottura duttile)"

                    ' Slot 6 stays empty in this band. Its zero bu also keeps FvrdtC(6) at zero in
                    ' the contribution step, because of the > 0 guards.
                    conn.Fvrk(6).bu = 0


                    ' per questi collegamenti  è  importante indicare gli elementi coinvolti nella rottura
                    'ed il relativo angolo di inclinazione della forza
                    conn.Fvrk(1).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(2).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(3).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(4).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(5).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                    conn.Fvrk(1).angolo = conn.a1
                    conn.Fvrk(2).angolo = conn.a1
                    conn.Fvrk(3).angolo = conn.a1
                    conn.Fvrk(4).angolo = conn.a1
                    conn.Fvrk(5).angolo = conn.a1
                    conn.Fvrk(6).angolo = 0

                    conn.origine(1) = " (" & DA(1) & " t1)"
                    conn.origine(2) = " (" & DA(1) & " t1)"
                    conn.origine(3) = " (" & DA(1) & " t1)"
                    conn.origine(4) = " (" & DA(1) & " t1)"
                    conn.origine(5) = " (" & DA(1) & " t1)"
                    conn.origine(6) = ""

                End If

            ' Steel plate between two timber members. There is no thickness test, so the
            ' thick-plate formulas always apply to a timber side, using fh1k and t1. nTagli = 2
            ' doubles the per-plane result. Slots 4 to 6 are zero.
            Case tipoCollegati.LegnoAcciaioLegno

                conn.Fvrk(1).bu = conn.fh1k * conn.t1 * conn.d
                meccanismoDiRottura(1) = "collasso tipo (f), rifollamento rigido nell'elemento in legno (rottura fragile)"

                conn.Fvrk(2).bu = conn.fh1k * conn.t1 * conn.d * (Math.Sqrt(2 + (4 * conn.Myk) / (conn.fh1k * conn.d * conn.t1 ^ 2)) - 1)
                meccanismoDiRottura(2) = "collasso tipo (g), cerniera plastica all'interfaccia (rottura duttile)"

                conn.Fvrk(3).bu = 2.3 * Math.Sqrt(conn.Myk * conn.fh1k * conn.d)
                meccanismoDiRottura(3) = "collasso tipo (h), cerniera plastica nel legno (rottura duttile)"

                conn.Fvrk(4).bu = 0
                conn.Fvrk(5).bu = 0
                conn.Fvrk(6).bu = 0

                conn.Fvrk(1).elemento = elementiSollecitati.elemento_1
                conn.Fvrk(2).elemento = elementiSollecitati.elemento_1
                conn.Fvrk(3).elemento = elementiSollecitati.connettore_acciaio
                conn.Fvrk(4).elemento = elementiSollecitati.elemento_1
                conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                conn.Fvrk(1).angolo = conn.a1
                conn.Fvrk(2).angolo = conn.a1
                conn.Fvrk(3).angolo = conn.a1
                conn.Fvrk(4).angolo = 0
                conn.Fvrk(5).angolo = 0
                conn.Fvrk(6).angolo = 0

                conn.origine(1) = " (" & DA(1) & " t1)"
                conn.origine(2) = " (" & DA(1) & " t1)"
                conn.origine(3) = " (" & DA(1) & " t1)"
                conn.origine(4) = ""
                conn.origine(5) = ""
                conn.origine(6) = ""

                conn.nTagli = 2

            ' Timber member between two steel plates. Bearing uses the middle member with fh2k, t2
            ' and a 0.5 factor, and every filled slot takes angle a2 and the t2 label.
            Case tipoCollegati.AcciaioLegnoAcciaio
                conn.nTagli = 2

                ' These bands match AcciaioLegno, including the thin test. With d = 5,
                ' CInt(2.5) = 2, so spAcc = 2 still falls in the thin band here.
                Dim spAcc As Integer = conn.spessore_acciaio

                'caso speciale che è un piano medio con due piastre collegate da connettori
                If spAcc <= CInt(0.5 * conn.d) Then
                    'Fvk3' = 1''*beta*t2*d                                          per a
                    conn.Fvrk(1).bu = 0.5 * conn.fh2k * conn.t2 * conn.d
                    ' Thin plates. Slot 1 is 0.5 × fh2k × t2 × d and slot 2 is the fastener-yield
                    ' formula on fh2k. Slots 3 to 6 are zero.
                    meccanismoDiRottura(1) = "collasso tipo (j), rifollamento rigido nell'elemento in legno (rottura fragile)"
                    'Fvk4' = 1.15*raiz(2beta/(1+beta))*raiz(2*My*fhk*d             per b
                    conn.Fvrk(2).bu = 1.15 * Math.Sqrt(2 * conn.Myk * conn.fh2k * conn.d)
                    meccanismoDiRottura(2) = "collasso tipo (k), cerniera plastica nel legno (rottura duttile)"
                    conn.Fvrk(3).bu = 0
                    conn.Fvrk(4).bu = 0
                    conn.Fvrk(5).bu = 0
                    conn.Fvrk(6).bu = 0

                    ' per questi collegamenti  è importante indicare gli elementi coinvolti nella rottura
                    'ed il relativo angolo di inclinazione della forza
                    conn.Fvrk(1).elemento = elementiSollecitati.elemento_2
                    conn.Fvrk(2).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(3).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(4).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                    conn.Fvrk(1).angolo = conn.a2
                    conn.Fvrk(2).angolo = conn.a2
                    conn.Fvrk(3).angolo = 0
                    conn.Fvrk(4).angolo = 0
                    conn.Fvrk(5).angolo = 0
                    conn.Fvrk(6).angolo = 0

                    conn.origine(1) = " (" & DA(1) & " t2)"
                    conn.origine(2) = " (" & DA(1) & " t2)"
                    conn.origine(3) = ""
                    conn.origine(4) = ""
                    conn.origine(5) = ""
                    conn.origine(6) = ""

                ElseIf spAcc >= CInt(conn.d) Then
                    'Fvk1' = ...*beta*t2*d                                          per a
                    conn.Fvrk(1).bu = 0.5 * conn.fh2k * conn.t2 * conn.d
                    ' Thick plates keep the same halved bearing in slot 1: fh2k = 25, t2 = 60 and
                    ' d = 8 still give 6000. For the fastener, slot 2 switches to 2.3 × √(Myk ×
                    ' fh2k × d).
                    meccanismoDiRottura(1) = "collasso tipo (l), rifollamento rigido nell'elemento in legno (rottura fragile)"
                    'Fvk2' = .................*d                                     per b
                    conn.Fvrk(2).bu = 2.3 * Math.Sqrt(conn.Myk * conn.fh2k * conn.d)
                    meccanismoDiRottura(2) = "collasso tipo (m), cerniera plastica nel legno (rottura duttile)"
                    conn.Fvrk(3).bu = 0
                    conn.Fvrk(4).bu = 0
                    conn.Fvrk(5).bu = 0
                    conn.Fvrk(6).bu = 0

                    ' per questi collegamenti  è importante indicare gli elementi coinvolti nella rottura
                    'ed il relativo angolo di inclinazione della forza
                    conn.Fvrk(1).elemento = elementiSollecitati.elemento_2
                    conn.Fvrk(2).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(3).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(4).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                    conn.Fvrk(1).angolo = conn.a2
                    conn.Fvrk(2).angolo = conn.a2
                    conn.Fvrk(3).angolo = 0
                    conn.Fvrk(4).angolo = 0
                    conn.Fvrk(5).angolo = 0
                    conn.Fvrk(6).angolo = 0

                    conn.origine(1) = " (" & DA(1) & " t2)"
                    conn.origine(2) = " (" & DA(1) & " t2)"
                    conn.origine(3) = ""
                    conn.origine(4) = ""
                    conn.origine(5) = ""
                    conn.origine(6) = ""

                ElseIf spAcc >= CInt(0.5 * conn.d) AndAlso spAcc <= CInt(conn.d) Then
                    'CASO NON PREVISTO DA EC3 MA RICHIEDIBILE,
                    'VALUTABILE CON CAUTELA PER FASI

                    conn.piastraSpIntermedio = True

                    'Fvk1' = 0.5*fhk*t2*d                          per a, applicabile se t2>0,5*d
                    conn.Fvrk(1).bu = 0.5 * conn.fh2k * conn.t2 * conn.d
                    ' This band is reached whenever the first two tests fail, because by then
                    ' CInt(0.5 * d) < spAcc < CInt(d). piastraSpIntermedio is set True so later
                    ' steps use the intermediate-plate selectors. Slots 5 and 6 keep the zero bu
                    ' left by ReDim.
                    meccanismoDiRottura(1) = "collasso tipo (j), rifollamento rigido nell'elemento in legno (rottura fragile)"

                    'Fvk2' = 1.15*raiz(2*My*fhk*d              per b
                    conn.Fvrk(2).bu = 1.15 * Sqrt(2 * conn.Myk * conn.fh2k * conn.d)
                    meccanismoDiRottura(2) = "collasso tipo (k), cerniera plastica nel legno (rottura duttile)"

                    'FASE B
                    'rifollamento su parte intermedia
                    'Fvk3' = 0.5*fhk*t2*d                         per c
                    conn.Fvrk(3).bu = 0.5 * conn.fh2k * conn.t2 * conn.d
                    'questo non è previsto da EC3 va valutato con attenzione
                    meccanismoDiRottura(3) = "collasso tipo (l), rifollamento rigido nell'elemento in legno (rottura fragile)"

                    'Fvkr' = 2.3*raiz(My*fhk*d                   per d
                    conn.Fvrk(4).bu = 2.3 * Sqrt(conn.Myk * conn.fh2k * conn.d)
                    ' Slot 3 repeats the bearing value of slot 1, so the two are equal in this
                    ' band. The contribution step gives neither of them a tension share; only
                    ' slots 2 and 4 receive one.
                    meccanismoDiRottura(4) = "collasso tipo (m), cerniera plastica nel legno (rottura duttile)"

                    conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                    ' per questi collegamenti  è importante indicare gli elementi coinvolti nella rottura
                    'ed il relativo angolo di inclinazione della forza
                    conn.Fvrk(1).elemento = elementiSollecitati.elemento_2
                    conn.Fvrk(2).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(3).elemento = elementiSollecitati.elemento_2
                    conn.Fvrk(4).elemento = elementiSollecitati.connettore_acciaio
                    conn.Fvrk(5).elemento = elementiSollecitati.elemento_1
                    conn.Fvrk(6).elemento = elementiSollecitati.elemento_1

                    conn.origine(1) = " (" & DA(1) & " t2)"
                    conn.origine(2) = " (" & DA(1) & " t2)"
                    conn.origine(3) = " (" & DA(1) & " t2)"
                    conn.origine(4) = " (" & DA(1) & " t2)"
                    conn.origine(5) = ""
                    conn.origine(6) = ""

                End If

            Case Else
                Stop

        End Select

        '----------------------------------------------------------------------------------
        'DEFINISCE RESISTENZA FV CONSIDERANDO EFFETTO GRUPPO

        conn.Fvrk(1).bu *= conn.nSezioniResistenti
        ' The multiplication by nSezioniResistenti runs before AssegnaNeff_Rk and before the
        ' tension share. Faxrk therefore already carries the factor when contributo_trazione, Fad
        ' and Faktot are computed. Example for staples: 6400 becomes 12800 and Faxrk 4000 becomes
        ' 8000.
        conn.Fvrk(2).bu *= conn.nSezioniResistenti
        conn.Fvrk(3).bu *= conn.nSezioniResistenti
        conn.Fvrk(4).bu *= conn.nSezioniResistenti
        conn.Fvrk(5).bu *= conn.nSezioniResistenti
        conn.Fvrk(6).bu *= conn.nSezioniResistenti
        conn.Faxrk *= conn.nSezioniResistenti
        ' The report shows nTagli as set by the connection branch, not nSezioniResistenti.
        compila(stringheOut, "Numero sezioni di taglio", "nT", Format(conn.nTagli, "0"), 1, False, "", False)

        ' The returned array replaces conn.Fvrk. The later steps read its Reff field when building
        ' FvrdtC, and its neff field for numeroEfficace.
        conn.Fvrk = AssegnaNeff_Rk(conn.Fvrk, conn.nef, conn.nf, conn.nc) 'non valido per i chiodi

        'METTE IN ORDINE DI VALORE MINIMO LE 6 RESISTENZE
        If conn.piastraSpIntermedio = False Then
            ' With no intermediate plate, the governing mechanism comes from MinOverZeroRkConNeff.
            ' Fv is its bu times coeffR, rounded into a Long.
            minimo = MinOverZeroRkConNeff(conn.Fvrk)
            Fv = minimo.bu * coeffR '
        ElseIf conn.piastraSpIntermedio = True Then
            ' With an intermediate plate, the choice goes to FminSpessoriAcciaioIntermediNew,
            ' which receives d and the plate thickness along with the mechanisms.
            minimo = FminSpessoriAcciaioIntermediNew(conn.d, conn.Fvrk, conn.spessore_acciaio)
            Fv = minimo.bu * coeffR '
        End If
        '----------------------------------------------------------------------------------
        'definisce la parte di resistenza dovuta al contributo della trazione sulla singola vite
        'questo contributo è quello del rapporto 1/4 previsto da EC3
        conn.contributo_trazione = (conn.Faxrk / 4) * (conn.nefe / (conn.nc * conn.nf)) ' rapporto 1/4 previsto da EC3

        ' contributo_trazione is a quarter of Faxrk scaled by nefe / (nc × nf). For example, Faxrk
        ' = 4000, nefe = 6, nc = 2 and nf = 4 give 1000 × 0.75 = 750. Fcontrasto is the smaller of
        ' this and Fv × aliquota_contributo. With Fv = 3000 and aliquota 0.2, 600 < 750, so
        ' Fcontrasto = 600. On a tie, the Else branch gives the same number.
        If Fv * conn.aliquota_contributo > conn.contributo_trazione Then
            Fcontrasto = conn.contributo_trazione
        Else
            Fcontrasto = Fv * conn.aliquota_contributo
        End If

        '--contributi trazioni per ciascun meccanismo

        For i = 1 To 6
            ' Each slot gets its own cap: the smaller of bu × aliquota_contributo and
            ' contributo_trazione. A zero slot gives zero. With contributo 750 and aliquota 0.2,
            ' bu 3463 gives 692.6, stored as 693; bu 4507 gives 901.4, capped at 750.
            If conn.Fvrk(i).bu * conn.aliquota_contributo > conn.contributo_trazione Then
                Fcontributo(i) = conn.contributo_trazione
            Else
                Fcontributo(i) = conn.Fvrk(i).bu * conn.aliquota_contributo
            End If
        Next




        ' The row is labelled Fax,Rk/4, but its value is the capped Fcontrasto, which may be
        ' smaller than a quarter of Faxrk.
        compila(stringheOut, "Contributo a trazione pesato con Johansen", "Fax,Rk/4", Format(Fcontrasto * 0.001F, "0.00"), 1, False, "KN", False)


        ' For each slot, FvrdtC is built first from the unshared bu times Reff plus Fcontributo,
        ' and only then is Fcontributo added to Fvrk. Reversing that order would put the share
        ' into FvrdtC twice. Reff scales only the mechanism value, never the share. The > 0 guards
        ' keep empty slots at zero in both arrays.
        Select Case conn.collegati

            Case tipoCollegati.LegnoLegno, _
                 tipoCollegati.LegnoLegnoLegno, _
                 tipoCollegati.PannelloLegno, _
                 tipoCollegati.PannelloLegnoPannello, _
                 tipoCollegati.LegnoPannelloLegno

                ' Timber-to-timber: the pure-bearing slots 1 and 2 get no share, while slots 3 to
                ' 6 do. Example: bu 2651, Reff 0.9 and share 530 give FvrdtC = 2385.9 + 530 =
                ' 2915.9, and Fvrk becomes 3181.
                If conn.Fvrk(1).bu > 0 Then conn.FvrdtC(1).bu = conn.Fvrk(1).bu * conn.Fvrk(1).Reff
                If conn.Fvrk(2).bu > 0 Then conn.FvrdtC(2).bu = conn.Fvrk(2).bu * conn.Fvrk(2).Reff
                If conn.Fvrk(3).bu > 0 Then conn.FvrdtC(3).bu = conn.Fvrk(3).bu * conn.Fvrk(3).Reff + Fcontributo(3)
                If conn.Fvrk(4).bu > 0 Then conn.FvrdtC(4).bu = conn.Fvrk(4).bu * conn.Fvrk(4).Reff + Fcontributo(4)
                If conn.Fvrk(5).bu > 0 Then conn.FvrdtC(5).bu = conn.Fvrk(5).bu * conn.Fvrk(5).Reff + Fcontributo(5)
                If conn.Fvrk(6).bu > 0 Then conn.FvrdtC(6).bu = conn.Fvrk(6).bu * conn.Fvrk(6).Reff + Fcontributo(6)

                If conn.Fvrk(3).bu > 0 Then conn.Fvrk(3).bu += Fcontributo(3)
                If conn.Fvrk(4).bu > 0 Then conn.Fvrk(4).bu += Fcontributo(4)
                If conn.Fvrk(5).bu > 0 Then conn.Fvrk(5).bu += Fcontributo(5)
                If conn.Fvrk(6).bu > 0 Then conn.Fvrk(6).bu += Fcontributo(6)

            Case tipoCollegati.AcciaioLegno, _
                 tipoCollegati.AcciaioLegnoAcciaio

                'caso speciale che è un piano medio con due piastre collegate da connettori
                Select Case conn.piastraSpIntermedio
                    ' Thin or thick plate: slot 1, the bearing mechanism in all four plate
                    ' layouts, is the only slot without the share.
                    Case False

                        If conn.Fvrk(1).bu > 0 Then conn.FvrdtC(1).bu = conn.Fvrk(1).bu * conn.Fvrk(1).Reff 'PER a
                        If conn.Fvrk(2).bu > 0 Then conn.FvrdtC(2).bu = conn.Fvrk(2).bu * conn.Fvrk(2).Reff + Fcontributo(2)
                        If conn.Fvrk(3).bu > 0 Then conn.FvrdtC(3).bu = conn.Fvrk(3).bu * conn.Fvrk(3).Reff + Fcontributo(3)
                        If conn.Fvrk(4).bu > 0 Then conn.FvrdtC(4).bu = conn.Fvrk(4).bu * conn.Fvrk(4).Reff + Fcontributo(4)
                        If conn.Fvrk(5).bu > 0 Then conn.FvrdtC(5).bu = conn.Fvrk(5).bu * conn.Fvrk(5).Reff + Fcontributo(5)
                        If conn.Fvrk(6).bu > 0 Then conn.FvrdtC(6).bu = conn.Fvrk(6).bu * conn.Fvrk(6).Reff + Fcontributo(6)

                        If conn.Fvrk(2).bu > 0 Then conn.Fvrk(2).bu += Fcontributo(2)
                        If conn.Fvrk(3).bu > 0 Then conn.Fvrk(3).bu += Fcontributo(3)
                        If conn.Fvrk(4).bu > 0 Then conn.Fvrk(4).bu += Fcontributo(4)
                        If conn.Fvrk(5).bu > 0 Then conn.Fvrk(5).bu += Fcontributo(5)
                        If conn.Fvrk(6).bu > 0 Then conn.Fvrk(6).bu += Fcontributo(6)

                    ' Intermediate plate: slots 1 and 3 are the bearing mechanisms in both plate
                    ' layouts, so both stay without the share. FvrdtC(3) is still set to bu ×
                    ' Reff.
                    Case True
                        If conn.Fvrk(1).bu > 0 Then conn.FvrdtC(1).bu = conn.Fvrk(1).bu * conn.Fvrk(1).Reff 'PER b
                        If conn.Fvrk(2).bu > 0 Then conn.FvrdtC(2).bu = conn.Fvrk(2).bu * conn.Fvrk(2).Reff + Fcontributo(2)
                        If conn.Fvrk(3).bu > 0 Then conn.FvrdtC(3).bu = conn.Fvrk(3).bu * conn.Fvrk(3).Reff
                        If conn.Fvrk(4).bu > 0 Then conn.FvrdtC(4).bu = conn.Fvrk(4).bu * conn.Fvrk(4).Reff + Fcontributo(4)
                        If conn.Fvrk(5).bu > 0 Then conn.FvrdtC(5).bu = conn.Fvrk(5).bu * conn.Fvrk(5).Reff + Fcontributo(5)
                        If conn.Fvrk(6).bu > 0 Then conn.FvrdtC(6).bu = conn.Fvrk(6).bu * conn.Fvrk(6).Reff + Fcontributo(6)

                        If conn.Fvrk(2).bu > 0 Then conn.Fvrk(2).bu += Fcontributo(2)
                        If conn.Fvrk(4).bu > 0 Then conn.Fvrk(4).bu += Fcontributo(4)
                        If conn.Fvrk(5).bu > 0 Then conn.Fvrk(5).bu += Fcontributo(5)
                        If conn.Fvrk(6).bu > 0 Then conn.Fvrk(6).bu += Fcontributo(6)

                End Select

            ' Plate between timber members: only the bearing slot 1 stays without the share.
            Case tipoCollegati.LegnoAcciaioLegno

                If conn.Fvrk(1).bu > 0 Then conn.FvrdtC(1).bu = conn.Fvrk(1).bu * conn.Fvrk(1).Reff
                If conn.Fvrk(2).bu > 0 Then conn.FvrdtC(2).bu = conn.Fvrk(2).bu * conn.Fvrk(2).Reff + Fcontributo(2)
                If conn.Fvrk(3).bu > 0 Then conn.FvrdtC(3).bu = conn.Fvrk(3).bu * conn.Fvrk(3).Reff + Fcontributo(3)
                If conn.Fvrk(4).bu > 0 Then conn.FvrdtC(4).bu = conn.Fvrk(4).bu * conn.Fvrk(4).Reff + Fcontributo(4)
                If conn.Fvrk(5).bu > 0 Then conn.FvrdtC(5).bu = conn.Fvrk(5).bu * conn.Fvrk(5).Reff + Fcontributo(5)
                If conn.Fvrk(6).bu > 0 Then conn.FvrdtC(6).bu = conn.Fvrk(6).bu * conn.Fvrk(6).Reff + Fcontributo(6)

                If conn.Fvrk(2).bu > 0 Then conn.Fvrk(2).bu += Fcontributo(2)
                If conn.Fvrk(3).bu > 0 Then conn.Fvrk(3).bu += Fcontributo(3)
                If conn.Fvrk(4).bu > 0 Then conn.Fvrk(4).bu += Fcontributo(4)
                If conn.Fvrk(5).bu > 0 Then conn.Fvrk(5).bu += Fcontributo(5)
                If conn.Fvrk(6).bu > 0 Then conn.Fvrk(6).bu += Fcontributo(6)

        End Select

        'qui ora le resistenze contengono il contributo dato da eventuali trazioni
        '--------------------------------------

        Select Case conn.collegati
            ' These rows print the characteristic values, which now include the tension share. The
            ' letter follows the mechanism set of the branch, and the origine suffix names the
            ' member. Only slots the branch filled are printed.
            Case tipoCollegati.LegnoLegno,
                tipoCollegati.PannelloLegno 'la resistenza per i pannelli è quella della maggioranza degli elementi verticali
                compila(stringheOut, "Resistenza caratteristica a taglio tipo a" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo b" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo c" & conn.origine(3), "Fv,Rk", Format((conn.Fvrk(3).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo d" & conn.origine(4), "Fv,Rk", Format((conn.Fvrk(4).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo e" & conn.origine(5), "Fv,Rk", Format((conn.Fvrk(5).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo f" & conn.origine(6), "Fv,Rk", Format((conn.Fvrk(6).bu) * 0.001F, "0.00"), 1, False, "KN", False)


            Case tipoCollegati.LegnoLegnoLegno,
                tipoCollegati.PannelloLegnoPannello,
                tipoCollegati.LegnoPannelloLegno

                compila(stringheOut, "Resistenza caratteristica a taglio tipo g" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo h" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo i" & conn.origine(3), "Fv,Rk", Format((conn.Fvrk(3).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo k" & conn.origine(4), "Fv,Rk", Format((conn.Fvrk(4).bu) * 0.001F, "0.00"), 1, False, "KN", False)

            ' The thickness bands are tested again with the same expressions as in the
            ' calculation. If the thresholds change above, they must change here too, or the rows
            ' will not match the mechanisms.
            Case tipoCollegati.AcciaioLegno


                Dim spAcc As Integer = conn.spessore_acciaio

                If spAcc <= CInt(0.5 * conn.d) Then 'caso piastra sottile

                    compila(stringheOut, "Resistenza caratteristica a taglio tipo a" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo b" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)


                ElseIf spAcc >= CInt(conn.d) Then  'caso piastra spessa 
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo c" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo d" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo e" & conn.origine(3), "Fv,Rk", Format((conn.Fvrk(3).bu) * 0.001F, "0.00"), 1, False, "KN", False)

                Else 'caso con due piastre intermedie
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo a" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo b" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo c" & conn.origine(3), "Fv,Rk", Format((conn.Fvrk(3).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo d" & conn.origine(4), "Fv,Rk", Format((conn.Fvrk(4).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo e" & conn.origine(5), "Fv,Rk", Format((conn.Fvrk(5).bu) * 0.001F, "0.00"), 1, False, "KN", False)

                End If

            Case tipoCollegati.LegnoAcciaioLegno

                compila(stringheOut, "Resistenza caratteristica a taglio tipo f" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo g" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                compila(stringheOut, "Resistenza caratteristica a taglio tipo h" & conn.origine(3), "Fv,Rk", Format((conn.Fvrk(3).bu) * 0.001F, "0.00"), 1, False, "KN", False)

            ' Same three bands as in the calculation for two outer plates. Here the intermediate
            ' case is the final Else, matching the branch that set piastraSpIntermedio.
            Case tipoCollegati.AcciaioLegnoAcciaio
                Dim spAcc As Integer = conn.spessore_acciaio

                If spAcc <= CInt(0.5 * conn.d) Then 'caso piastra sottile

                    compila(stringheOut, "Resistenza caratteristica a taglio tipo j" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo k" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                ElseIf spAcc >= CInt(conn.d) Then  'caso piastra spessa 
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo l" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo m" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                Else 'caso con due piastre intermedie
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo j" & conn.origine(1), "Fv,Rk", Format((conn.Fvrk(1).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo k" & conn.origine(2), "Fv,Rk", Format((conn.Fvrk(2).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo l" & conn.origine(3), "Fv,Rk", Format((conn.Fvrk(3).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                    compila(stringheOut, "Resistenza caratteristica a taglio tipo m" & conn.origine(4), "Fv,Rk", Format((conn.Fvrk(4).bu) * 0.001F, "0.00"), 1, False, "KN", False)
                End If

        End Select
        '--------------------------------------

        '----------------------------------------------------------------------------------
        'DEFINISCE RESISTENZA FV
        index = 0

        ' Second selection, now on values that include the tension share. With no intermediate
        ' plate, MinOverZero gives both the value and its slot. With an intermediate plate,
        ' FminSpessoriAcciaioIntermedi is run on FvrdtC to fill FvrdtC(0), and on Fvrk for the
        ' value and for the elemento field that becomes index. coeffR is applied afterwards in
        ' both cases.
        Select Case conn.piastraSpIntermedio
            Case False
                '-----------------------------------------

                conn.FvarkMin = MinOverZero(conn.Fvrk).R.bu
                index = MinOverZero(conn.Fvrk).indice

                conn.FvarkMin *= coeffR
            Case True
                ' conn.origine apre la strada a tutte le possibilità
                conn.FvrdtC(0).bu = FminSpessoriAcciaioIntermedi(conn.d, conn.FvrdtC, conn.spessore_acciaio).bu

                conn.FvarkMin = FminSpessoriAcciaioIntermedi(conn.d, conn.Fvrk, conn.spessore_acciaio).bu
                index = FminSpessoriAcciaioIntermedi(conn.d, conn.Fvrk, conn.spessore_acciaio).elemento
                conn.FvarkMin *= coeffR 'spessori intermedi riduce il valore a taglio
        End Select

        ' FvarkMin is reported per shear plane. meccanismoDiRottura(index) then names the
        ' governing mechanism, so index must follow the same slot numbering as the descriptions
        ' filled above.
        compila(stringheOut, "Resistenza caratteristica " & conn.STRelemento & " per piano di taglio", "Fv,Rk", Format((conn.FvarkMin * 0.001F), "0.00"), 1, False, "KN", False)
        compila(stringheOut, "tipo collasso: " & meccanismoDiRottura(index), "", "", 7, False, "", False)

        '----------------------------------------------------------------------------------
        'resistenza caratteristica minimo elemento
        conn.Fvarkconn = conn.FvarkMin * conn.nTagli
        ' The connector characteristic value is the per-plane minimum times nTagli. For example,
        ' 3463 with nTagli = 2 gives 6926, printed as 6.93 KN.
        conn.resistenze.resistenzaCaratteristicaConnettore = conn.Fvarkconn
        compila(stringheOut, "Resistenza caratteristica " & conn.STRelemento, "Fc,Rk", Format((conn.Fvarkconn * 0.001F), "0.00"), 3, True, "KN", False)

        ' trasferisce numero efficace della sezione maggiormente sollecitata
        conn.resistenze.numeroEfficace = conn.Fvrk(1).neff

        'modifica del calcolo del minimo a taglio (07.02.2016)
        conn.Fvrd = conn.FvarkMin * kmod_ / yM_

        ' Fvrd is FvarkMin × kmod_ / yM_; with 3463, 0.8 and 1.5 it is about 1846.9, printed as
        ' 1.85 KN. numeroEfficace above is always copied from slot 1, whichever slot governs.
        compila(stringheOut, "Resistenza design " & conn.STRelemento & " per piano di taglio", "Fv,Rd", Format((conn.Fvrd * 0.001F), "0.00"), 1, False, "KN", False)
        '' ecco il valore a taglio per tutte le sezioni di taglio

        conn.FconnRd = conn.Fvrd * conn.nTagli

        ' FconnRd is Fvrd times nTagli, so 1846.9 on two planes gives about 3693.9.
        conn.resistenze.resistenzaDesignConnettore = conn.FconnRd

        compila(stringheOut, "Resistenza design " & conn.STRelemento, "Fc,Rd", Format((conn.FconnRd * 0.001F), "0.00"), 3, True, "KN", False)

        ' FvrdtotConn takes the design-side value: FvrdtC of the governing slot, or FvrdtC(0) for
        ' intermediate plates. That value holds bu × Reff plus the share, and is then multiplied
        ' by nTagli and kmod_ / yM_. Example: 3463 × 0.9 + 693 = 3809.7, × 2 × 0.8 / 1.5 ≈ 4063.7.
        Select Case conn.piastraSpIntermedio
            Case False
                conn.FvrdtotConn = conn.FvrdtC(index).bu * conn.nTagli * kmod_ / yM_
            Case True
                conn.FvrdtotConn = conn.FvrdtC(0).bu * conn.nTagli * kmod_ / yM_
        End Select
        'definisce comunque il valore totali dei connettori comprensivi contributo trazione
        '' ECCO FINALMENTE IL VALORE DEL CALCOLO DELL'UNITA' DISCRETA
        'COMPRENSIVO DI CONTRIBUTO DELLA TRAZIONE

        'trasferisce resistenza a taglio design totale
        conn.Fvrdtot = conn.FvrdtotConn * conn.nc * conn.nf
        ' The group total is FvrdtotConn × nc × nf, so 4063.7 × 2 × 4 ≈ 32509. The axial values
        ' that follow reuse Faxrk, which already carries the section factor: Fad = Faxrk × kmod_ /
        ' yM_, and Faktot and FadTot are the characteristic and design values times nefe.
        conn.resistenze.resistenzaDesignTotaleConnettori = conn.Fvrdtot


        '----------------------------------------------------------------------------------
        'DEFINISCE RESISTENZE STIMATE ASSIALE


        'resistenza design singolo connettore
        conn.Fad = conn.Faxrk * kmod_ / yM_ '(da rivedere la simbologia)

        '.................................................
        ''resistenza caratteristica totale (vedi 16_02_2001)
        conn.Faktot = conn.Faxrk * conn.nefe
        'trasferisce resistenza statica totale e design totale
        '' (Rivedere le denominazioni)

        conn.FadTot = conn.Fad * conn.nefe

        ' When the module-level fase_debug flag is True, inputs and results are dumped to the
        ' debug output. The block only reads conn and changes no value.
        If fase_debug = True Then
            System.Diagnostics.Debug.WriteLine("")
            System.Diagnostics.Debug.WriteLine("")
            System.Diagnostics.Debug.WriteLine("a1 = " & conn.a1.ToString)
            System.Diagnostics.Debug.WriteLine("a2 = " & conn.a2.ToString)
            System.Diagnostics.Debug.WriteLine("a3 = " & conn.a3.ToString)
            System.Diagnostics.Debug.WriteLine("fuk bull = " & conn.Acciaio_bulloni.fuk.ToString)
            System.Diagnostics.Debug.WriteLine("fuk chiodi = " & conn.Acciaio_chiodi.fuk.ToString)
            System.Diagnostics.Debug.WriteLine("fuk graffe = " & conn.Acciaio_graffe.fuk.ToString)
            System.Diagnostics.Debug.WriteLine("fuk perni = " & conn.Acciaio_perni.fuk.ToString)
            System.Diagnostics.Debug.WriteLine("fuk viti = " & conn.Acciaio_viti.fuk.ToString)
            System.Diagnostics.Debug.WriteLine("aliquota contributo = " & conn.aliquota_contributo.ToString)
            System.Diagnostics.Debug.WriteLine("beta = " & conn.beta.ToString)
            System.Diagnostics.Debug.WriteLine("collegati = " & conn.collegati.ToString)
            System.Diagnostics.Debug.WriteLine("contrasto = " & conn.contrasto.ToString)
            System.Diagnostics.Debug.WriteLine("contributo_trazione = " & conn.contributo_trazione.ToString)
            System.Diagnostics.Debug.WriteLine("d = " & conn.d.ToString)
            System.Diagnostics.Debug.WriteLine("dc = " & conn.dc.ToString)
            System.Diagnostics.Debug.WriteLine("df = " & conn.df.ToString)
            System.Diagnostics.Debug.WriteLine("dh = " & conn.dh.ToString)
            System.Diagnostics.Debug.WriteLine("drond = " & conn.drond.ToString)
            System.Diagnostics.Debug.WriteLine("estrazione = " & conn.estrazione.ToString)
            System.Diagnostics.Debug.WriteLine("Faxak = " & conn.Faxak.ToString)
            System.Diagnostics.Debug.WriteLine("Faxk = " & conn.Faxk.ToString)
            System.Diagnostics.Debug.WriteLine("Faxrk = " & conn.Faxrk.ToString)
            System.Diagnostics.Debug.WriteLine("FconnRd = " & conn.FconnRd.ToString)
            System.Diagnostics.Debug.WriteLine("ferramenta = " & conn.ferramenta.ToString)
            System.Diagnostics.Debug.WriteLine("fh0k = " & conn.fh0k.ToString)
            System.Diagnostics.Debug.WriteLine("fh1k = " & conn.fh1k.ToString)
            System.Diagnostics.Debug.WriteLine("fh2k = " & conn.fh2k.ToString)
            System.Diagnostics.Debug.WriteLine("Fheadk = " & conn.Fheadk.ToString)
            System.Diagnostics.Debug.WriteLine("flagEstrazione = " & conn.flagEstrazione.ToString)
            System.Diagnostics.Debug.WriteLine("flagPreforo = " & conn.flagPreforo.ToString)
            System.Diagnostics.Debug.WriteLine("flagSfalsatura = " & conn.flagSfalsatura.ToString)
            System.Diagnostics.Debug.WriteLine("FvarkMin = " & conn.FvarkMin.ToString)
            System.Diagnostics.Debug.WriteLine("fvrd = " & conn.Fvrd.ToString)
            System.Diagnostics.Debug.WriteLine("Fvrdtot = " & conn.Fvrdtot.ToString)
            System.Diagnostics.Debug.WriteLine("Fvrk 1 = " & conn.Fvrk(1).bu.ToString)
            System.Diagnostics.Debug.WriteLine("Fvrk 2 = " & conn.Fvrk(2).bu.ToString)
            System.Diagnostics.Debug.WriteLine("Fvrk 3 = " & conn.Fvrk(3).bu.ToString)
            System.Diagnostics.Debug.WriteLine("Fvrk 4 = " & conn.Fvrk(4).bu.ToString)
            System.Diagnostics.Debug.WriteLine("Fvrk 5 = " & conn.Fvrk(5).bu.ToString)
            System.Diagnostics.Debug.WriteLine("Fvrk 6 = " & conn.Fvrk(6).bu.ToString)
            System.Diagnostics.Debug.WriteLine("lef = " & conn.lef.ToString)
            System.Diagnostics.Debug.WriteLine("classe legno = " & conn.Legno_1.materiale)
            System.Diagnostics.Debug.WriteLine("lh = " & conn.lh.ToString)
            System.Diagnostics.Debug.WriteLine("Myk = " & conn.Myk.ToString)
            System.Diagnostics.Debug.WriteLine("nc = " & conn.nc.ToString)
            System.Diagnostics.Debug.WriteLine("nef = " & conn.nef.ToString)
            System.Diagnostics.Debug.WriteLine("nTagli = " & conn.nTagli.ToString)
            System.Diagnostics.Debug.WriteLine("ret = " & conn.ret.ToString)
            System.Diagnostics.Debug.WriteLine("spessore_acciaio = " & conn.spessore_acciaio.ToString)
            System.Diagnostics.Debug.WriteLine("spPia = " & conn.spPia.ToString)
            System.Diagnostics.Debug.WriteLine("STRelemento = " & conn.STRelemento)
            System.Diagnostics.Debug.WriteLine("t1 = " & conn.t1.ToString)
            System.Diagnostics.Debug.WriteLine("t2 = " & conn.t2.ToString)
            System.Diagnostics.Debug.WriteLine("tef = " & conn.tef.ToString)
            System.Diagnostics.Debug.WriteLine("testaVite = " & conn.testaVite.ToString)
            System.Diagnostics.Debug.WriteLine("tIN1 = " & conn.tIN1.ToString)
            System.Diagnostics.Debug.WriteLine("tIN2 = " & conn.tIN2.ToString)
            System.Diagnostics.Debug.WriteLine("Wplb = " & conn.Wplb.ToString)
        End If

        ' The updated conn is the function result. Callers should take the resistances from this
        ' return value rather than from the argument they passed ByVal.
        Calcola_resistenze = conn
    End Function

#End Region
End Module
