Module Calcolo_caratteristiche

    ''' <summary>
    ''' J and W are whole numbers, so results are rounded when stored. ret False marks a failed
    ''' check, with stringaErrore holding the message.
    ''' </summary>
    Structure caratteristicheGeometriche
        Dim J As Long
        Dim W As Long
        Dim ret As Boolean
        Dim stringaErrore As String
    End Structure

    Structure Dati_caratteristicheGeometriche
        Dim A As Double
        Dim Jx As Double
        Dim Wx As Double
        Dim Jy As Double
        Dim Wy As Double
        Dim ret As Boolean
        Dim stringaErrore As String
    End Structure

    Function calcolaModuliDepuratiDaFori(ByVal giunto As Processi_calcolo.InputGiunto, ByVal sp As Short, ByVal hp As Short, ByVal nf As Short, ByVal dc As Short, ByVal inf As Short, ByVal tolleranzaForo As Single) As caratteristicheGeometriche
        calcolaModuliDepuratiDaFori.ret = True
        calcolaModuliDepuratiDaFori.stringaErrore = ""
        Dim i As Short, momento_calcolato As Long = 0, Iy As Long, momento_rispetto_asse_forato As Single = 0, momentoForo As Single
        Dim id As Short, dc_max As Short


        ' Assigning to a Short rounds to the nearest integer, ties to even. For example, dc 17
        ' with tolerance 0.5 gives 18, and dc 18 with 0.5 also gives 18.
        dc_max = dc + tolleranzaForo
        Dim GeomConn As Dichiarazioni.GeomConnessioni = giunto.geometriaConnessioni
        With GeomConn

            For i = 1 To .nColonne
                momentoForo = 0       'Total foro momento d'inerzia rispetto al proprio asse
                With .Colonna(i)

                    For momento_calcolato = 1 To .numeroElementiCol
                        id = .Elemento(momento_calcolato).numero

                        momentoForo += ((sp * (dc_max ^ 3)) / 12 + (sp * dc_max) * GeomConn.connettore(id).distDaG_Y ^ 2)
                        'momentoForo rappresenta il Jy(schema1) del foro
                    Next
                    ' Only the column with the largest hole moment is deducted, not the sum of all
                    ' columns. Extra columns change the result only if one of them is worse.
                    If momentoForo > momento_rispetto_asse_forato Then momento_rispetto_asse_forato = momentoForo

                End With
            Next
        End With

        ' This overwrites the value left in momento_calcolato by the inner loop, which used it as
        ' the element counter, so this line must stay after both loops.
        momento_calcolato = ((sp * hp ^ 3) / 12 - momento_rispetto_asse_forato)
        'momento_calcolato è il modulo d'inerzia calcolato dopo aver calcolato la somma 
        ' dei singoli fori lungo tutta la colonna e cioè momento_rispetto_asse_forato
        ' che è si trova in forma indeterminata

        Iy = momento_calcolato / (hp / 2)

        calcolaModuliDepuratiDaFori.J = momento_calcolato
        calcolaModuliDepuratiDaFori.W = Iy
        ' Only a negative net moment is flagged; zero passes with ret True. On failure J and W
        ' come back as 1 instead of the negative value.
        If momento_calcolato < 0 Then
            calcolaModuliDepuratiDaFori.J = 1
            calcolaModuliDepuratiDaFori.W = 1
            calcolaModuliDepuratiDaFori.ret = False
            calcolaModuliDepuratiDaFori.stringaErrore = "Errore di rapporto fra altezza e fori! controllare che l'altezza della piastra sia sufficente e il diametro dei fori corretto"

        End If


    End Function

    ''' <summary>
    ''' ret is never set to False here, so a negative hf or stacco is not reported.
    ''' </summary>
    Function calcolaModuliDepuratiDaForiTubo(ByVal sp As Short, ByVal hp As Short, ByVal sa As Short, ByVal ba As Short, ByVal nf As Short, ByVal dc As Short, ByVal inf As Short, ByVal tolleranzaForo As Single) As caratteristicheGeometriche
        Dim bs As Boolean = True, i As Short
        calcolaModuliDepuratiDaForiTubo = New caratteristicheGeometriche()
        calcolaModuliDepuratiDaForiTubo.ret = True
        Dim momento_calcolato As Long = 0, Iy As Long, momento_rispetto_asse_forato As Single = 0, momentoForo As Single
        Dim id As Short, dc_max As Short, hf As Short, stacco As Short, base As Short, distanza_asse_baricentro As Short
        Dim tratto As Long

        'momento_calcolato è il momento d'inerzia totale calcolato dopo aver calcolato la somma 
        ' dei singoli fori lungo tutta la colonna e cioè momento_rispetto_asse_forato
        ' che è si trova in forma indeterminata

        dc_max = dc + tolleranzaForo
        ' This is the material left between the outermost hole and the edge on each side, with the
        ' holes centred on the axis. For example, hp 200, inf 50, nf 3 and dc_max 18 give (200 -
        ' 100 - 18) / 2 = 41.
        hf = (hp - inf * (nf - 1) - dc_max) / 2 'altezza dal bordo superiore e la colonna dopo i fori della singola flangia
        ' This is the solid ligament between two adjacent holes. For example, inf 50 and dc_max 18
        ' give 32.
        stacco = inf - dc_max 'stacco fra i fori che viene preso in considerazione nel calcolo per ogni flangia
        ' With an even hole count the axis falls in the middle of a ligament, so each half starts
        ' with a strip stacco/2 high, centred at stacco/4.
        If Edispari(nf) = False Then
            Dim distFori(0 To nf / 2) As Single
            distFori(0) = stacco / 4
            Dim distColFori(0 To nf / 2) As Single
            distColFori(0) = stacco / 2
            For i = 1 To nf / 2 - 1
                distFori(i) = inf * i
                distColFori(i) = stacco
            Next
            distFori(nf / 2) = (hp / 2) - hf / 2
            distColFori(nf / 2) = hf
            For i = 0 To nf / 2
                tratto = ((sp * (distColFori(i) ^ 3)) / 12 + (sp * distColFori(i)) * distFori(i) ^ 2)
                momento_calcolato = momento_calcolato + tratto
            Next
            ' This doubles the half computed above to cover both sides of the axis.
            momento_calcolato = momento_calcolato * 2

        Else
            If Edispari(nf) = bs Then
                ' For nf 1 the upper bound is 0, so the first loop does not run and slot 0 is
                ' overwritten by the edge strip hf.
                Dim distFori(0 To (nf - 1) / 2) As Single
                distFori(0) = stacco / 2 + dc_max / 2
                Dim distColFori(0 To (nf - 1) / 2) As Single
                distColFori(0) = stacco
                For i = 1 To ((nf - 1) / 2) - 1
                    distFori(i) = distFori(i - 1) + inf
                    distColFori(i) = stacco
                Next
                distFori((nf - 1) / 2) = (hp / 2) - hf / 2
                distColFori((nf - 1) / 2) = hf
                For i = 0 To (nf - 1) / 2
                    tratto = ((sp * (distColFori(i) ^ 3)) / 12 + (sp * distColFori(i)) * distFori(i) ^ 2)
                    momento_calcolato = momento_calcolato + tratto
                Next
                momento_calcolato = momento_calcolato * 2

            End If
        End If
        ' The second doubling counts the two perforated walls of the tube.
        momento_calcolato = momento_calcolato * 2
        base = ba - sp * 2
        distanza_asse_baricentro = (hp / 2) - sa / 2
        ' This adds the two unperforated walls, each with its own moment plus the transfer term to
        ' the axis.
        momento_calcolato = momento_calcolato + (base * (sa ^ 3) / 12 + (base * sa) * ((distanza_asse_baricentro) ^ 2)) * 2
        Iy = momento_calcolato / (hp / 2)

        calcolaModuliDepuratiDaForiTubo.J = momento_calcolato
        calcolaModuliDepuratiDaForiTubo.W = Iy

    End Function

    Function calcolaModuliDepuratiDaForiTuboGenerico(ByVal sp As Single, ByVal hp As Single, ByVal sa As Single, ByVal ba As Single, ByVal nf As Single, ByVal dc As Single, ByVal inf As Single, ByVal tolleranzaForo As Single) As Dati_caratteristicheGeometriche
        Dim bs As Boolean = True, i As Short
        calcolaModuliDepuratiDaForiTuboGenerico = New Dati_caratteristicheGeometriche()
        calcolaModuliDepuratiDaForiTuboGenerico.ret = True
        Dim momento_calcolatoX As Long = 0, momento_calcolatoY As Long = 0, momento_rispetto_asse_forato As Single = 0, momentoForo As Single
        Dim id As Short, dc_max As Short, hf As Single, stacco As Single, base As Single, distanza_asse_baricentro As Single
        Dim tratto As Long, baseFlangia As Short, distanzaFlangia As Short

        'momento_calcolato è il momento d'inerzia totale calcolato dopo aver calcolato la somma 
        ' dei singoli fori lungo tutta la colonna e cioè momento_rispetto_asse_forato
        ' che è si trova in forma indeterminata

        dc_max = dc + tolleranzaForo
        hf = (hp - inf * (nf - 1) - dc_max) / 2 'altezza dal bordo superiore e la colonna dopo i fori della singola flangia
        stacco = inf - dc_max 'stacco fra i fori che viene preso in considerazione nel calcolo per ogni flangia
        base = hp - sp * 2
        ' Here this holds the inner width ba - 2·sa and is used only in the area below.
        distanza_asse_baricentro = ba - sa * 2
        ' The area is the outer rectangle, minus the hollow, minus the holes through both walls of
        ' thickness sa. For example, ba 100, hp 200, sa 5, sp 8, nf 3 and dc_max 18 give 20000 -
        ' 16560 - 540 = 2900.
        calcolaModuliDepuratiDaForiTuboGenerico.A = ba * hp - (distanza_asse_baricentro * base) - (nf * dc_max * sa * 2)

        If Edispari(nf) = False Then
            Dim distFori(0 To nf / 2) As Single
            distFori(0) = stacco / 4
            Dim distColFori(0 To nf / 2) As Single
            distColFori(0) = stacco / 2
            For i = 1 To nf / 2 - 1
                distFori(i) = inf * i
                distColFori(i) = stacco
            Next
            distFori(nf / 2) = (hp / 2) - hf / 2
            distColFori(nf / 2) = hf
            For i = 0 To nf / 2
                tratto = ((sa * (distColFori(i) ^ 3)) / 12 + (sa * distColFori(i)) * distFori(i) ^ 2)
                momento_calcolatoY = momento_calcolatoY + tratto
            Next
            momento_calcolatoY = momento_calcolatoY * 2

        Else
            If Edispari(nf) = bs Then
                Dim distFori(0 To (nf - 1) / 2) As Single
                ' With an odd count a hole sits on the axis, so the first ligament is centred at
                ' half a pitch. For example, stacco 32 and dc_max 18 give 16 + 9 = 25.
                distFori(0) = stacco / 2 + dc_max / 2
                Dim distColFori(0 To (nf - 1) / 2) As Single
                distColFori(0) = stacco
                For i = 1 To (nf - 1) / 2 - 1
                    distFori(i) = distFori(i - 1) + inf
                    distColFori(i) = stacco
                Next
                distFori((nf - 1) / 2) = (hp / 2) - hf / 2
                distColFori((nf - 1) / 2) = hf
                For i = 0 To (nf - 1) / 2
                    tratto = ((sa * (distColFori(i) ^ 3)) / 12 + (sa * distColFori(i)) * distFori(i) ^ 2)
                    momento_calcolatoY = momento_calcolatoY + tratto
                Next
                momento_calcolatoY = momento_calcolatoY * 2

            End If
        End If
        momento_calcolatoY = momento_calcolatoY * 2
        baseFlangia = ba - sa * 2
        distanzaFlangia = (hp / 2) - sp / 2
        momento_calcolatoY = momento_calcolatoY + (baseFlangia * (sp ^ 3) / 12 + (baseFlangia * sp) * ((distanzaFlangia) ^ 2)) * 2

        Dim Iy As Long = momento_calcolatoY / (hp / 2)
        calcolaModuliDepuratiDaForiTuboGenerico.Jy = momento_calcolatoY
        calcolaModuliDepuratiDaForiTuboGenerico.Wy = Iy

        ' This is the net wall height after all nf holes, used for the walls' moment about the
        ' other axis.
        base = hp - (nf * dc_max)
        Dim distanzaMeaPerTuboQuadrato As Single = (ba - sa) / 2
        Dim baseParte2 As Single = ba - sa * 2
        momento_calcolatoX = ((base * (sa ^ 3)) / 12 + base * sa * (distanzaMeaPerTuboQuadrato ^ 2) + sp * (baseParte2 ^ 3) / 12) * 2
        ' The section modulus is the moment divided by the distance to the outer fibre: ba/2 for
        ' this axis and hp/2 for the other.
        Dim Ix As Long = momento_calcolatoX / (ba / 2)

        calcolaModuliDepuratiDaForiTuboGenerico.Jx = momento_calcolatoX
        calcolaModuliDepuratiDaForiTuboGenerico.Wx = Ix
        Return calcolaModuliDepuratiDaForiTuboGenerico
    End Function

    Function calcolaModuliDepuratiDaForiGenerico(ByVal sp As Short, ByVal hp As Short, ByVal elementi As Short, ByVal nf As Short, ByVal inf As Short, ByVal dc As Short, ByVal tolleranzaForo As Single) As Dati_caratteristicheGeometriche
        Dim bs As Boolean = True
        calcolaModuliDepuratiDaForiGenerico.ret = True
        calcolaModuliDepuratiDaForiGenerico.stringaErrore = ""
        Dim momento_calcolato As Long = 0
        Dim Iy As Long, momento_rispetto_asse_forato As Single = 0, momentoForo As Single
        'in momento rispetto all asse forato è il totale dei momenti d'inerzia rispetto agl'assi forati, momentoForo e il momento rispetto
        'all'asse forato di un foro generico. N.B. (momento_rispetto_asse_forato usato senza proprietà dimensionali)

        Dim i As Short, D As Short, hf As Short, Ag As Single, dc_max As Short, In_Id As Double, dist_fori_da_asse10 As Single
        dc_max = dc + tolleranzaForo
        ' CSng makes the product a Single. sp * elementi as two Shorts would be computed in Short
        ' and could overflow past 32767.
        calcolaModuliDepuratiDaForiGenerico.A = CSng(sp) * elementi * (hp - nf * dc_max)
        '////ruotaggio

        With GIUNTOglobale.geometriaConnessioni

            ' Holes are deducted over the full plate thickness, so only the net width hp -
            ' nf·dc_max counts, summed over elementi identical plates.
            calcolaModuliDepuratiDaForiGenerico.Jx = (hp - nf * dc_max) * sp ^ 3 / 12 * elementi
            momentoForo = 0 'QUESTA VARIABILE SOSTITUISCE IL MOMENTO IN prova;
            'momento_in_prova_rispetto_lasse_y_piastraForata E IL MOMENTO DI UNFORO CHE
            'è IN GRADO DI RAPPRESENTARE IL Jy(10X) DEL FORO SAPENDO CHE LA GEOMETRIA DI
            'TUTTI I FORI SONO UGUALI

            If Utilità.Edispari(nf) = False Then
                'se è pari
                dist_fori_da_asse10 = inf / 2
                'In_Id è associato a molti valori
                momentoForo = sp * dc_max ^ 3 / 12 + sp * dc_max * dist_fori_da_asse10 ^ 2
                For In_Id = 1 To (nf - 2) / 2 'calcolo con la forma dei fori e momenti da aggiungere(a meno del primo) in modo da parzializare
                    'il dato generale dell'asse ID

                    Dim dist_foro_successivo As Single = dist_fori_da_asse10 + inf * In_Id
                    momentoForo += sp * dc_max ^ 3 / 12 + sp * dc_max * dist_foro_successivo ^ 2
                Next
                momentoForo *= 2
            Else
                If (Utilità.Edispari(nf) = bs) Then
                    ' In_Id is a Double, so for odd nf the bound nf/2 is fractional. For example,
                    ' nf 5 runs In_Id 1 and 2, placing hole pairs at inf and 2·inf.
                    For In_Id = 1 To nf / 2
                        'calcolo con la forma dei fori e momenti da aggiungere(tutti) in modo da parzializare
                        'il dato generale dell'asse ID
                        dist_fori_da_asse10 = inf * In_Id
                        momentoForo += sp * dc_max ^ 3 / 12 + sp * dc_max * dist_fori_da_asse10 ^ 2
                    Next
                    ' This mirrors the pairs to the other side of the axis.
                    momentoForo *= 2
                    ' The hole on the axis adds only its own moment.
                    momentoForo += sp * dc_max ^ 3 / 12
                End If
            End If
            If momentoForo > momento_rispetto_asse_forato Then
                momento_rispetto_asse_forato = momentoForo
            End If

            momento_calcolato = sp * hp ^ 3 / 12 - momento_rispetto_asse_forato
            'momento_calcolato è il modulo d'inerzia calcolato dopo aver calcolato la somma 
            ' dei singoli fori lungo tutta la colonna e cioè momento_rispetto_asse_forato
            ' che è si trova in forma indeterminata
            calcolaModuliDepuratiDaForiGenerico.Jy = momento_calcolato * elementi

            ' This is the rectangle modulus b·t²/6 on the net width, equal to the Jx above divided
            ' by sp/2.
            calcolaModuliDepuratiDaForiGenerico.Wx = (hp - nf * dc_max) * sp ^ 2 / 6 * elementi
            Iy = momento_calcolato / (hp / 2)
            calcolaModuliDepuratiDaForiGenerico.Wy = Iy * elementi

            If calcolaModuliDepuratiDaForiGenerico.Jx < 0 Then
                calcolaModuliDepuratiDaForiGenerico.ret = False
                calcolaModuliDepuratiDaForiGenerico.stringaErrore = "Errore di rapporto fra altezza e fori! controllare che l'altezza della piastra sia sufficente e il diametro dei fori corretto"
                calcolaModuliDepuratiDaForiGenerico.Jx = 1
                calcolaModuliDepuratiDaForiGenerico.Wx = 1
            End If

            ' A net moment below zero means the holes remove more than the plate holds, so Jy and
            ' Wy are set to 1 and ret to False.
            If momento_calcolato < 0 Then
                calcolaModuliDepuratiDaForiGenerico.ret = False
                calcolaModuliDepuratiDaForiGenerico.stringaErrore = "Errore di rapporto fra altezza e fori! controllare che l'altezza della piastra sia sufficente e il diametro dei fori corretto"
                calcolaModuliDepuratiDaForiGenerico.Jy = 1
                calcolaModuliDepuratiDaForiGenerico.Wy = 1

            End If
        End With
    End Function


End Module
