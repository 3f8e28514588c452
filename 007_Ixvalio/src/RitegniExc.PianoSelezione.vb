' Computes and checks the per-connector forces for one hole combination on one side of the
' selected timber-to-steel retainer. A_AzioniPianoSelezione applies the nonzero Fx, Fy and Fz
' effects to the combination. It then reduces each connector's X, Y and Z shear parts to one
' shear-from-shear and one shear-from-moment value, each with an angle.
' A_definizionePianoSelezione reads those values, so it must run after the first method for the
' same combination. It checks edge, end and hole spacings, builds the report, rates each connector
' and, when this combination's worst connector is less loaded than the best recorded so far,
' stores it on the shared ritegnoSelezionato side; calcolaG and calcolaJP give a point set's
' centroid and its polar sum of squared distances.
Imports System.Math

Partial Public Class RitegniExc
    Implements ICloneable

    Function A_AzioniPianoSelezione(ByVal cc As DaticonfigurazioniValide, ByVal dati As PassaDatiCalcolo, ByVal lato As lati) As DaticonfigurazioniValide
        ' con reazioni di piano si deve valutare la reazione sulla spina o il solo taglio su spina
        'la direzione trasversale prevede che le forze che sollecitano il ritegno siano:

        If dati.Fx <> 0 Then cc = calcolaEffettiFx(cc, dati, lato)
        If dati.Fy <> 0 Then cc = calcolaEffettiFy(cc, dati, lato)
        If dati.Fz <> 0 Then cc = calcolaEffettiFz(cc, dati, lato)

        'nuovo codice per calcolo su connesioni
        '---------------------------------------
        Dim compo As Utilità.composizioneForze
        ' With nCon = 0 the loop does not run and the combination comes back with only the
        ' Fx/Fy/Fz effects applied.
        For i = 0 To cc.nCon - 1
            ' The X and Y parts, each a magnitude with its own angle, are composed first. The
            ' resulting magnitude and angle are then composed with the Z part, so three directions
            ' reduce to one value and one angle per connector.
            compo = Utilità.composizione_forze(cc.connettore(i).taglioDataglioX, cc.connettore(i).angoloTDTX, cc.connettore(i).taglioDataglioY, cc.connettore(i).angoloTDTY)
            compo = Utilità.composizione_forze(compo.Risultante, compo.angoloCONfibre, cc.connettore(i).taglioDataglioZ, cc.connettore(i).angoloTDTZ)
            cc.connettore(i).taglioDataglio = compo.Risultante
            cc.connettore(i).angoloTDT = compo.angoloCONfibre
            ' The shear caused by moment goes through the same two-step composition as the direct
            ' shear, kept separate so the later method can combine the two.
            compo = Utilità.composizione_forze(cc.connettore(i).taglioDaMomentoX, cc.connettore(i).angoloTDMX, cc.connettore(i).taglioDaMomentoY, cc.connettore(i).angoloTDMY)
            compo = Utilità.composizione_forze(compo.Risultante, compo.angoloCONfibre, cc.connettore(i).taglioDaMomentoZ, cc.connettore(i).angoloTDMZ)
            cc.connettore(i).taglioDaMomento = compo.Risultante
            cc.connettore(i).angoloTDM = compo.angoloCONfibre
        Next i

        Return (cc)

    End Function

    ''' <summary>
    ''' Reads taglioDataglio/angoloTDT and taglioDaMomento/angoloTDM, which A_AzioniPianoSelezione
    ''' writes, and marks each connector and the whole combination valid or not. cc.valido depends
    ''' only on the distance checks; the utilisation rates computed later never change it.
    ''' </summary>
    Function A_definizionePianoSelezione(ByVal cc As DaticonfigurazioniValide, ByVal dati As PassaDatiCalcolo, ByVal lato As lati) As DaticonfigurazioniValide
        Dim DistOK As Boolean = True
        Dim distMinime As distanze.distanze_minime
        Dim dati_conness As ModCalc.dati_connessione
        dati_conness = New ModCalc.dati_connessione
        dati_conness.Materiale_t1 = ModCalc.materiali.legno
        dati_conness.Materiale_t2 = ModCalc.materiali.acciaio ' quindi t2 slitta 
        Dim combinazioneTmpValida As Boolean = True
        Dim connessioneValida As Boolean = True
        Dim tmp_StringaErr As String = ""      'entrata in cc.stringaerrore
        Dim strReport As String = ""        'entrata in RitegniExc.Lato         e poi in tab F12
        Dim tmp_StringhePerConnessione As String
        Dim strErrTMP As String
        Dim resCalcolo_IN_SDPC As Short, resCalcolo_INsdpc As Short
        Dim jointlibTassoLavoroTaglioMax As Single, jointlibTassoLavoroEstrazione As Single, jointlibtassoLavoroCongiuntoMax As Single
        Dim TaglioMax As Single
        Dim TaglioDaTaglioConnettore As Single
        Dim angoloTaglioDaTaglio As Single
        Dim TaglioDaMomentoConnettore As Single
        Dim angoloTaglioDaMomento As Single
        Dim EstrazioneMaxConnettore As Single
        Dim angoloTtot As Single
        Dim indiceConnettore As Short
        Dim ritornoJointlib As ModCalc.ritornoCalcoloConnessioneJointlib
        Dim ritornoJointlibMax As ModCalc.ritornoCalcoloConnessioneJointlib

        For i = 0 To cc.nCon - 1
            connessioneValida = True
            tmp_StringhePerConnessione = ""
            strErrTMP = ""
            resCalcolo_IN_SDPC = cc.connettore(i).indiciCon

            Dim compo As Utilità.composizioneForze 'dichiarazione facciata in modo da usarla sempre per ventaglio di forze
            ' The direct shear and the moment shear are composed into the total shear and angle
            ' that every check below uses.
            compo = Utilità.composizione_forze(cc.connettore(i).taglioDataglio, cc.connettore(i).angoloTDT, cc.connettore(i).taglioDaMomento, cc.connettore(i).angoloTDM)
            cc.connettore(i).taglioTotale = compo.Risultante
            cc.connettore(i).angoloTtot = compo.angoloCONfibre
            ' Extraction is summed algebraically, not composed like the shears. For example, X =
            ' 100 and Z = -40 give 60.
            cc.connettore(i).estrazione = cc.connettore(i).estrazioneX + cc.connettore(i).estrazioneY + cc.connettore(i).estrazioneZ


            ' For tassello fasteners all distance checks and report lines are skipped. Such
            ' connectors stay valid and add nothing to strReport.
            If Not ritegnoSelezionato.Lato(lato).connettori.tipo = tipoFerramenta.Tassello Then

                ' The same total-shear angle goes in twice, once in radians and once in degrees.
                ' For example, 0.5 rad is also passed as about 28.65.
                distMinime = distanze.tornaDistanzeNew(dati_conness, ritegnoSelezionato.Lato(lato).connettori.tipo, ModCalc.materiali.legno, dati.rkLegno, ritegnoSelezionato.Lato(lato).connettori.diametro, 0, (cc.connettore(i).angoloTtot), (cc.connettore(i).angoloTtot * 180 / PI), False, False)

                Dim dtd_n, dtd As Single
                Dim dbs_n, dbs As Single

                ' Case ranges are inclusive and the angle is in radians. Only angles from π/2 to
                ' 3π/2, or −π to −π/2 as atan2 gives them, take the positive-direction head distance
                ' as the loaded one; every other angle takes the negative one.
                Select Case cc.connettore(i).angoloTtot
                    Case PI / 2 To 3 * PI / 2, -PI To -PI / 2
                        dtd_n = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaTestaDirezNegativa
                        dtd = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaTestaDirezPositiva
                    Case Else
                        dtd_n = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaTestaDirezPositiva
                        dtd = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaTestaDirezNegativa
                End Select

                ' From π to 2π, or below 0, the positive-direction edge is the loaded one; from 0
                ' to π it is the negative one.
                Select Case cc.connettore(i).angoloTtot
                    ' An angle of exactly π takes the first branch; exactly 0 takes Case Else.
                    Case PI To 2 * PI, Is < 0
                        dbs_n = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaBordoDirezNegativa
                        dbs = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaBordoDirezPositiva
                    Case Else
                        dbs_n = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaBordoDirezPositiva
                        dbs = ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaBordoDirezNegativa
                End Select

                ' The loaded edge is held to a4 and the unloaded edge to a4c; further down the
                ' loaded end is held to a3 and the unloaded end to a3c. Every failure clears both
                ' the connector flag and the combination flag, so one short distance voids the
                ' whole combination.
                If dbs < distMinime.a4 Then 'alfa = angolo tasche
                    combinazioneTmpValida = False
                    connessioneValida = False
                    ' Failed checks go to tmp_StringhePerConnessione and passed ones to strErrTMP.
                    ' Only one of the two texts reaches the report for this connector.
                    tmp_StringhePerConnessione += "distanza bordo sollecitato = " & Format(dbs, "0") & " < " & Format(distMinime.a4, "0") & vbNewLine
                Else
                    strErrTMP += "distanza bordo sollecitato = " & Format(dbs, "0") & " >= " & Format(distMinime.a4, "0") & vbNewLine
                End If
                If dbs_n < distMinime.a4c Then 'alfa = angolo tasche
                    combinazioneTmpValida = False
                    connessioneValida = False
                    tmp_StringhePerConnessione += "distanza bordo non sollecitato = " & Format(dbs_n, "0") & " < " & Format(distMinime.a4c, "0") & vbNewLine
                Else
                    strErrTMP += "distanza bordo non sollecitato = " & Format(dbs_n, "0") & " >= " & Format(distMinime.a4c, "0") & vbNewLine
                End If
                If dtd < distMinime.a3 Then 'alfa = angolo tasche
                    combinazioneTmpValida = False
                    connessioneValida = False
                    tmp_StringhePerConnessione += "distanza testa sollecitata = " & Format(dtd, "0") & " < " & Format(distMinime.a3, "0") & vbNewLine
                Else
                    strErrTMP += "distanza testa sollecitata = " & Format(dtd, "0") & " >= " & Format(distMinime.a3, "0") & vbNewLine
                End If
                If dtd_n < distMinime.a3c Then 'alfa = angolo tasche
                    combinazioneTmpValida = False
                    connessioneValida = False
                    tmp_StringhePerConnessione += "distanza testa non sollecitata = " & Format(dtd_n, "0") & " < " & Format(distMinime.a3c, "0") & vbNewLine
                Else
                    strErrTMP += "distanza testa non sollecitata = " & Format(dtd_n, "0") & " >= " & Format(distMinime.a3c, "0") & vbNewLine
                End If

                ' Holes are compared by their index in the side's hole table, so the connector
                ' itself and any entry with the same index are skipped. Each pair is tested from
                ' both holes, so a spacing failure marks both connectors invalid and appears twice
                ' in the report.
                For k = 0 To cc.nCon - 1
                    resCalcolo_INsdpc = cc.connettore(k).indiciCon
                    If Not resCalcolo_IN_SDPC = resCalcolo_INsdpc Then
                        ' A pair fails only when it is closer than a1 along and also closer than
                        ' a2 across. Being short in just one direction passes.
                        If (ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaParallDa(resCalcolo_INsdpc) < distMinime.a1) And (ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaPerpDa(resCalcolo_INsdpc) < distMinime.a2) Then
                            combinazioneTmpValida = False
                            connessioneValida = False
                            tmp_StringhePerConnessione += "distanza foro " & Format(resCalcolo_IN_SDPC, "0") & "(" & Format(cc.connettore(i).coord.X, "0") & "," & Format(cc.connettore(i).coord.Y, "0") & ") da foro " & Format(resCalcolo_INsdpc, "0") & "(" & Format(cc.connettore(k).coord.X, "0") & "," & Format(cc.connettore(k).coord.Y, "0") & "): //= " & Format(ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaParallDa(resCalcolo_INsdpc), "0") & " (min = " & Format(distMinime.a1, "0") & ")  -  |_= " & Format(ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaPerpDa(resCalcolo_INsdpc), "0") & " (min = " & Format(distMinime.a2, "0") & ")" & vbNewLine
                        Else
                            strErrTMP += "distanza foro " & Format(resCalcolo_IN_SDPC, "0") & "(" & Format(cc.connettore(i).coord.X, "0") & "," & Format(cc.connettore(i).coord.Y, "0") & ") da foro " & Format(resCalcolo_INsdpc, "0") & "(" & Format(cc.connettore(k).coord.X, "0") & "," & Format(cc.connettore(k).coord.Y, "0") & "): //= " & Format(ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaParallDa(resCalcolo_INsdpc), "0") & " (min = " & Format(distMinime.a1, "0") & ")  -  |_= " & Format(ritegnoSelezionato.Lato(lato).Connettore(resCalcolo_IN_SDPC).distanzaPerpDa(resCalcolo_INsdpc), "0") & " (min = " & Format(distMinime.a2, "0") & ")" & vbNewLine
                        End If
                    End If
                Next k

                ' A valid connector's block lists all its passed checks; an invalid one lists only
                ' its failed checks.
                If connessioneValida Then
                    strReport += "Foro " & Format(resCalcolo_IN_SDPC, "0") & ":T = " & Format(cc.connettore(i).taglioTotale, "0") & " N - α = " & Format(cc.connettore(i).angoloTtot * 180 / PI, "0.00") & "° - N = " & Format(cc.connettore(i).estrazione, "0") & " N" & vbNewLine & strErrTMP
                Else
                    strReport += "Foro " & Format(resCalcolo_IN_SDPC, "0") & ":T = " & Format(cc.connettore(i).taglioTotale, "0") & " N - α = " & Format(cc.connettore(i).angoloTtot * 180 / PI, "0.00") & "° - N = " & Format(cc.connettore(i).estrazione, "0") & " N" & vbNewLine & tmp_StringhePerConnessione
                End If
            End If

            cc.connettore(i).valido = connessioneValida
            ' strReport is not cleared per connector, so this holds the text for connectors 0 to
            ' i, not just connector i.
            cc.connettore(i).stringaValidità = strReport

        Next i

        ' DistOK is True throughout, so the ElseIf branch runs exactly when the combination
        ' passed. The error string and the report get the same heading.
        If Not combinazioneTmpValida Then
            tmp_StringaErr = "Combinazione fori " & cc.stringaCombinazione & " ---- (NON VALIDA) ---- : " & vbNewLine & strReport
            strReport = "Combinazione fori " & cc.stringaCombinazione & " ---- (NON VALIDA) ---- : " & vbNewLine & strReport
        ElseIf combinazioneTmpValida = DistOK Then
            tmp_StringaErr = "Combinazione fori " & cc.stringaCombinazione & " ---- (VALIDA) ---- : " & vbNewLine & strReport
            strReport = "Combinazione fori " & cc.stringaCombinazione & " ---- (VALIDA) ---- : " & vbNewLine & strReport
        End If

        ' Starting the maxima at 0 with a strict comparison means a connector whose combined rate
        ' is 0 or less never becomes the worst one. In that case the indices and forces keep their
        ' default zeros.
        jointlibTassoLavoroTaglioMax = 0
        jointlibTassoLavoroEstrazione = 0
        jointlibtassoLavoroCongiuntoMax = 0

        For i = 0 To cc.nCon - 1
            ' Each connector is rated with its total shear, extraction and angle in degrees, plus
            ' the load-duration factor and the material safety factor from dati.
            ritornoJointlib = Processi_calcolo.CalcoloRapidoConnettoriFerramenta(ritegnoSelezionato.Lato(lato), cc.connettore(i).taglioTotale, cc.connettore(i).estrazione, cc.connettore(i).angoloTtot * 180 / PI, dati.Kmod, dati.yMlegnoColl)
            ' Seeding with the first connector's result gives configurazioneMax.connettore a value
            ' even if no connector's combined rate exceeds 0.
            If i = 0 Then ritornoJointlibMax = ritornoJointlib

            cc.connettore(i).tassoLavoroTaglio = ritornoJointlib.tassoLavoroTaglio
            cc.connettore(i).tassoLavoroEstrazione = ritornoJointlib.tassoLavoroEstrazione
            cc.connettore(i).tassoLavoroCongiunto = ritornoJointlib.tassoLavoroCongiunto

            ' Ties keep the earlier connector. For example, combined rates 0.4, 0.7 and 0.7 select
            ' connector 1.
            If ritornoJointlib.tassoLavoroCongiunto > jointlibtassoLavoroCongiuntoMax Then
                jointlibtassoLavoroCongiuntoMax = cc.connettore(i).tassoLavoroCongiunto
                jointlibTassoLavoroTaglioMax = cc.connettore(i).tassoLavoroTaglio
                jointlibTassoLavoroEstrazione = cc.connettore(i).tassoLavoroEstrazione
                TaglioMax = cc.connettore(i).taglioTotale
                TaglioDaTaglioConnettore = cc.connettore(i).taglioDataglio
                angoloTaglioDaTaglio = cc.connettore(i).angoloTDT
                TaglioDaMomentoConnettore = cc.connettore(i).taglioDaMomento
                angoloTaglioDaMomento = cc.connettore(i).angoloTDM
                EstrazioneMaxConnettore = cc.connettore(i).estrazione
                angoloTtot = cc.connettore(i).angoloTtot
                indiceConnettore = i
                ritornoJointlibMax = ritornoJointlib
            End If

        Next i

        cc.stringaErrore = tmp_StringaErr
        cc.stringaReport = strReport

        ' tmpTassoLavoroMin tracks the smallest worst-connector rate seen so far on this side. A
        ' combination replaces the stored one only if its worst connector is strictly less loaded.
        ' This happens whether or not the distance checks passed, and the recorded index is nc +
        ' 1.
        If ritegnoSelezionato.Lato(lato).tmpTassoLavoroMin > jointlibtassoLavoroCongiuntoMax Then
            ritegnoSelezionato.Lato(lato).tmpTassoLavoroMin = jointlibtassoLavoroCongiuntoMax
            ritegnoSelezionato.Lato(lato).indiceConfigurazioneAzioneMinima = ritegnoSelezionato.Lato(lato).nc + 1
            ritegnoSelezionato.Lato(lato).configurazioneMax.caricata = True
            ritegnoSelezionato.Lato(lato).configurazioneMax.Dati = cc
            ritegnoSelezionato.Lato(lato).configurazioneMax.TaglioDaTaglioConnettore = TaglioDaTaglioConnettore
            ritegnoSelezionato.Lato(lato).configurazioneMax.AngoloTaglioDaTaglioConnettore = angoloTaglioDaTaglio
            ritegnoSelezionato.Lato(lato).configurazioneMax.TaglioDaMomentoConnettore = TaglioDaMomentoConnettore
            ritegnoSelezionato.Lato(lato).configurazioneMax.AngoloTaglioDaMomentoConnettore = angoloTaglioDaMomento
            ritegnoSelezionato.Lato(lato).configurazioneMax.TaglioMaxConnettore = TaglioMax
            ritegnoSelezionato.Lato(lato).configurazioneMax.EstrazioneMaxConnettore = EstrazioneMaxConnettore
            ritegnoSelezionato.Lato(lato).configurazioneMax.angoloTaglioConnettore = angoloTtot
            ritegnoSelezionato.Lato(lato).configurazioneMax.indiceConnettore = indiceConnettore
            ritegnoSelezionato.Lato(lato).configurazioneMax.connettore = ritornoJointlibMax.RitornoConnessione
            ritegnoSelezionato.Lato(lato).configurazioneMax.tassoLavoroTaglioConnettore = jointlibTassoLavoroTaglioMax
            ritegnoSelezionato.Lato(lato).configurazioneMax.tassoLavoroEstrazioneConnettore = jointlibTassoLavoroEstrazione
            ritegnoSelezionato.Lato(lato).configurazioneMax.tassoLavoroCongiuntoConnettore = jointlibtassoLavoroCongiuntoMax
        End If

        ' Validity reflects only the distance checks made above.
        cc.valido = combinazioneTmpValida
        Return cc
    End Function
    ''' <summary>
    ''' Returns the centroid of the first n points as the rounded mean of X and Y. For example,
    ''' (0,0), (10,0) and (10,5) give (6.67, 1.67), rounded to (7, 2); CInt rounds halves to even.
    ''' With n = 0 the 0/0 gives NaN, CInt throws, and the Catch returns (0, 0), which is also the
    ''' result of any other failure.
    ''' </summary>
    Function calcolaG(ByVal n As Short, ByVal coordinate As Point()) As Point
        Dim G As Point
        Dim i As Short
        Dim kx, ky As Single
        Try
            For i = 0 To n - 1
                kx += coordinate(i).X
                ky += coordinate(i).Y
            Next
            G.X = CInt(kx / n)
            G.Y = CInt(ky / n)
        Catch
            G.X = 0
            G.Y = 0
        End Try
        Return G
    End Function
    ''' <summary>
    ''' Returns a datiJP holding the sum of squared distances from G (JP), the largest distance
    ''' (distMax) and an angle for the farthest point. The function declares no return type, so
    ''' callers receive it as Object.
    ''' </summary>
    Function calcolaJP(ByVal n As Short, ByVal coordinate As Point(), ByVal G As Point)
        Dim i As Short
        Dim Jpolare As Single = 0
        Dim JmaxDist As Single = 0
        Dim Junghezza As Single = 0
        Dim LunghezzaTmp As Single
        Dim k As datiJP
        For i = 0 To n - 1
            LunghezzaTmp = Calcoli_geometria_connessioni.distanzaFRA(G, coordinate(i))
            ' The strict comparison keeps the first of several equally far points. A point lying
            ' on G never updates the maximum.
            If JmaxDist < LunghezzaTmp Then
                JmaxDist = LunghezzaTmp
                Dim dx As Single = Abs(coordinate(i).X - G.X)
                Dim dy As Single = Abs(coordinate(i).Y - G.Y)
                ' The arguments are absolute differences with dx first, so the angle is measured
                ' from the Y axis and lies between 0 and π/2. For example, dx = 3 and dy = 4 give
                ' about 0.6435 rad.
                Junghezza = Atan2(dx, dy)
            End If
            ' Every point adds its squared distance, including the farthest one, so JP is the
            ' plain sum over all n points.
            Jpolare += LunghezzaTmp ^ 2
        Next
        k.distMax = JmaxDist
        k.JP = Jpolare
        k.angolo = Junghezza
        Return k
    End Function
End Class
