' Builds the 3D preview of a column-base joint in an Eyeshot viewport. It wipes the viewport, then
' draws two uprights, a hollow box section, two cross pieces and six plates, all sized from the
' fields of connessione. When the joint has connectors, it lays out a grid of bolts, or a mix of
' bolts and PernoAcciaio pins, and hands them to creaAncoraggiGenerico along with the two
' uprights. In the mixed case, a table of '0'/'1' patterns for each column count decides which
' positions get bolts: tornaSequenza picks a pattern by its bolt count and tornaTipo reads one
' position from it.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Ixvalio.Joint_Grafica3D
Imports Ixvalio.A6_Joint_PiedePilastro

Partial Module Joint_Grafica3D

    ''' <summary>
    ''' Rebuilds the whole scene on every call, so it can be called again after any change to
    ''' connessione. When zoomExt3D is True, the view is also switched to trimetric and refitted at
    ''' the end.
    ''' </summary>
    Public Sub A_disegna_PiedePilastro(VP As ViewportLayout, connessione As A6_Joint_PiedePilastro.dati_PiedePilastro, Optional zoomExt3D As Boolean = False)

        Dim valido As Boolean = True
        '********************************************************************
        '*** inizializzazione
        '********************************************************************
        VP.CreateGraphics().Dispose()
        ' Everything from here to the layer clear empties the scene, so that entities, blocks and
        ' layers from an earlier drawing do not pile up or keep stale layer indices.
        VP.Clear() ' clear 3d

        VP.Entities.Clear()    ' svuota VP
        VP.Blocks.Clear()      ' svuota blocchi
        VP.Layers.Clear(Nothing)
        '1- imposta la visualizzazione
        VP.Shaded.ShadowMode = shadowType.None
        ' Shaded mode without shadows, so the semi-transparent gray parts stay readable.
        VP.DisplayMode = displayType.Shaded

        '2- disegna simbolo origine
        VP.OriginSymbol.Visible = False
        ' Origin symbol and grid are hidden because the parts are placed around the world origin
        ' and would otherwise overlap them.
        VP.Grid.Visible = False  ' toglie griglia

        '********************************************************************
        '3- disegna le parti 3D
        '********************************************************************
        '3.1- larghezza e alteza profilo minimo per fini grafici
        Dim b As Single = Math.Max(connessione.btrave, 60)
        ' For example, htrave = 100 draws as 120, while the offset passed below stays -50.
        Dim h As Single = Math.Max(connessione.htrave, 120)
        '3.2- lunghezza metà dell'asse
        Dim lunghTrave As Single = max_(connessione.Ltubo * 1.5, 1000)
        '3.3- larghezza base x per disegno colonne e piastra
        Dim x As Single = connessione.btrave * 2 + connessione.btubo

        'disegno i due montanti
        Dim montSX As solido
        Dim montDX As solido
        ' The two offsets are -btubo/2 - btrave and btubo/2. With btubo = 80 and btrave = 100 they
        ' are -140 and 40, so each upright starts btrave + btubo after the other, leaving btubo
        ' between them for the box section.
        montSX = creaTraveCentrata(b, h, lunghTrave, direzione.Z, -connessione.btubo / 2 - connessione.btrave, -connessione.htrave / 2, 0, 0, 0, Math.PI / 2, "mont1", Nothing, 150)
        montDX = creaTraveCentrata(b, h, lunghTrave, direzione.Z, connessione.btubo / 2, -connessione.htrave / 2, 0, 0, 0, Math.PI / 2, "mont2", Nothing, 150)
        ' Each upright gets its own layer, built from its lay value. The returned index is stored
        ' back in nlay because these solido values are copied into trave3 for the connectors
        ' later.
        montSX.nlay = VP.Layers.Add(montSX.lay)
        VP.Entities.Add(montSX.elementoSolido, montSX.nlay)
        montDX.nlay = VP.Layers.Add(montDX.lay)
        ' Both uprights must be complete before the connector block, since trave3 takes copies of
        ' montSX and montDX.
        VP.Entities.Add(montDX.elementoSolido, montDX.nlay)

        'creo la trave a doppio T
        'montanti e contro venti
        Dim trave_h As Single = 50
        ' Outer box: htubo along X, btubo along Y, and Ltubo + 50 tall, starting at z = 0.
        Dim solido_maschio As Solid = Solid.CreateBox(connessione.htubo, connessione.btubo, connessione.Ltubo + trave_h)
        ' Inner box: thinner by sf on each X side and by ss on each Y side, and 5 shorter. Both
        ' boxes start at z = 0, so the difference leaves the bottom open and a 5-thick cap on top.
        ' For htubo = 100 and sf = 5, the cavity is 90 wide, from 5 to 95.
        Dim solido_femmina As Solid = Solid.CreateBox(connessione.htubo - connessione.sf * 2, connessione.btubo - connessione.ss * 2, connessione.Ltubo + trave_h - 5)
        solido_femmina.Translate(connessione.sf, connessione.ss, 0)
        ' Difference returns an array of solids, or Nothing when the boolean fails. In that case
        ' the solid outer box is drawn in its place.
        Dim solidoCavoTrave() As Solid = Solid.Difference(solido_maschio, solido_femmina, False)
        If Not IsNothing(solidoCavoTrave) Then
            solido_maschio = solidoCavoTrave(0)
        End If
        ' Centers the section on the Z axis and drops it by 50, so it spans z from -50 up to
        ' Ltubo.
        solido_maschio.Translate(-connessione.htubo / 2, -connessione.btubo / 2, -trave_h)
        ' Alpha 128 makes the gray about half transparent, so the connectors inside stay visible.
        Dim coloreArcareccio As Color = Color.FromArgb(128, Color.Gray)
        ' A single layer, "tetto", holds the box section, both cross pieces and all six plates.
        Dim nlayTrave As Short = VP.Layers.Add("tetto", coloreArcareccio)
        VP.Entities.Add(solido_maschio, nlayTrave)

        '3.5- traversino base sotto tubi (a croce con altro traversino)
        Dim trave_b As Single = 10
        Dim traversino As Solid = Solid.CreateBox(connessione.htubo, connessione.btubo + 2 * connessione.btrave, trave_b)
        ' First cross piece: htubo along X, the full 2·btrave + btubo along Y, and z from -10 to
        ' 0, directly under the box's open bottom.
        traversino.Translate(-connessione.htubo / 2, -(connessione.btubo + 2 * connessione.btrave) / 2, -trave_b)
        VP.Entities.Add(traversino, nlayTrave)
        Dim traversino2 As Solid = Solid.CreateBox(connessione.htrave, connessione.btubo + 2 * connessione.btrave, trave_b)
        ' Second cross piece: htrave along X, the same Y span, and z from -60 to -50. It sits just
        ' under the box's bottom face at -50, crosswise to the first piece.
        traversino2.Translate(-connessione.htrave / 2, -(connessione.btubo + 2 * connessione.btrave) / 2, -trave_b - trave_h)
        VP.Entities.Add(traversino2, nlayTrave)

        '3.6- traversini universali
        Dim trav_thk As Single = 8
        Dim traversinoUniv As Solid = Solid.CreateBox(trav_thk, connessione.btrave, trave_h - trave_b)
        ' First plate: 8 × btrave × 40. It starts at the box's left X edge and the outer Y edge of
        ' the left upright zone, and spans z from -50 to -40. The other five plates are clones of
        ' it, moved by X and Y offsets only.
        traversinoUniv.Translate(-connessione.htubo / 2, -(connessione.btubo + 2 * connessione.btrave) / 2, -trave_h)
        VP.Entities.Add(traversinoUniv, nlayTrave)
        Dim traversinoUniv_2 As Solid = traversinoUniv.Clone
        ' Moving by htubo/2 - 4 puts the clone's 8-wide plate centered on x = 0, spanning -4 to 4.
        traversinoUniv_2.Translate(connessione.htubo / 2 - trav_thk / 2, 0, 0)
        VP.Entities.Add(traversinoUniv_2, nlayTrave)
        Dim traversinoUniv_3 As Solid = traversinoUniv.Clone
        ' Moving by htubo - 8 puts the clone's far face flush with the box's right edge at
        ' htubo/2.
        traversinoUniv_3.Translate(connessione.htubo - trav_thk, 0, 0)
        VP.Entities.Add(traversinoUniv_3, nlayTrave)
        Dim traversinoUniv_sup As Solid = traversinoUniv.Clone
        ' Moving by btrave + btubo in Y mirrors the first plate into the right upright zone, from
        ' btubo/2 to btubo/2 + btrave.
        traversinoUniv_sup.Translate(0, connessione.btrave + connessione.btubo, 0)
        VP.Entities.Add(traversinoUniv_sup, nlayTrave)
        Dim traversinoUniv_2_sup As Solid = traversinoUniv.Clone
        traversinoUniv_2_sup.Translate(connessione.htubo / 2 - trav_thk / 2, connessione.btrave + connessione.btubo, 0)
        VP.Entities.Add(traversinoUniv_2_sup, nlayTrave)
        Dim traversinoUniv_3_sup As Solid = traversinoUniv.Clone
        traversinoUniv_3_sup.Translate(connessione.htubo - trav_thk, connessione.btrave + connessione.btubo, 0)
        VP.Entities.Add(traversinoUniv_3_sup, nlayTrave)
        '********************************************************************
        '3.7- disegna eventuali connettori in punti standard
        '********************************************************************

        'disegna eventuali connettori
        If connessione.geometriaConnessioni.numero > 0 And connessione.Dperni > 0 And connessione.ret Then
            ' All connector points below are relative to this origin: X shifted back by half of
            ' larghColonne, Y at dtesta, and Z at the left upright's offset.
            Dim puntoOrigine As New Point3D(-connessione.geometriaConnessioni.larghColonne / 2, connessione.dtesta, -connessione.btubo / 2 - connessione.btrave)  ' connessione restituisce nel sistema di riferimento locale
            ' Declares three slots, and only the first two are filled. The esiste flags are set on
            ' these copies, not on montSX and montDX.
            Dim trave3(2) As solido
            trave3(0) = montSX
            trave3(0).esiste = True
            trave3(1) = montDX
            trave3(1).esiste = True
            With connessione
                Select Case .tipoConnettoriPilastro
                    Case tipoConnettoriPiede.Bulloni
                        ' The array has geometriaConnessioni.numero entries, but the loops write
                        ' ncol·nfil of them. numero must therefore be at least ncol·nfil, or the
                        ' index goes out of range.
                        Dim connettori(connessione.geometriaConnessioni.numero - 1) As ConnettoriDisegno
                        Dim conta As Short = -1
                        For col As Single = 0 To connessione.ncol - 1
                            For rig As Single = 0 To connessione.nfil - 1
                                ' The order is column-major: index = col·nfil + rig. For nfil = 3,
                                ' column 1 row 0 is entry 3.
                                conta += 1
                                connettori(conta).tipo = tipoFerramenta.Bullone
                                ' Grid point col·dcol along X and rig·dfil along Z, with Y = 0
                                ' relative to puntoOrigine.
                                connettori(conta).punto = New Point3D(col * connessione.dcol, 0, rig * connessione.dfil)
                                connettori(conta).lunghezza = connessione.Lbulloni
                                connettori(conta).diametro = connessione.Dperni
                            Next
                        Next
                        creaAncoraggiGenerico(VP, connettori, tipoCollegati.LegnoAcciaioLegno, puntoOrigine, x, 0, trave3)
                    Case tipoConnettoriPiede.BulloniEperni
                        If .nBulloni = 0 Then
                            ' Forces at least one bolt, because no pattern table has an entry for
                            ' zero bolts.
                            .nBulloni = 1
                        End If
                        ' For an even column count, every pattern below has an even number of
                        ' '1's. An odd bolt count is therefore raised by one: with ncol = 4, 3
                        ' bolts become 4 and pick "1111".
                        Dim dispari As Boolean = Edispari(CShort(.ncol))
                        If Not dispari Then
                            If Edispari(.nBulloni) Then
                                .nBulloni += 1
                            End If
                        ElseIf dispari Then
                            ' per ora non faccio nulla
                        End If
                        ' Each pattern string has ncol characters, where '1' is a bolt and '0' a
                        ' pin. Its elementiSequenza equals its number of '1's, and every pattern
                        ' reads the same in both directions. sequenza1riga is an all-pin row and
                        ' sequenza2riga an all-bolt row.
                        Dim sequenze As New structSequenze
                        Dim sequenza1riga As String = ""
                        Dim sequenza2riga As String = ""
                        Select Case .ncol
                            Case 1
                                sequenze.noSequenze = 1
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "1"
                                sequenze.elementiSequenza(0) = 1
                                sequenza1riga = "0"
                                sequenza2riga = "1"
                            Case 2
                                sequenze.noSequenze = 1
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "11"
                                sequenze.elementiSequenza(0) = 2
                                sequenza1riga = "00"
                                sequenza2riga = "11"
                            Case 3
                                sequenze.noSequenze = 3
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "010"
                                sequenze.elementiSequenza(0) = 1
                                sequenze.sequenze(1) = "101"
                                sequenze.elementiSequenza(1) = 2
                                sequenze.sequenze(2) = "111"
                                sequenze.elementiSequenza(2) = 3
                                sequenza1riga = "000"
                                sequenza2riga = "111"
                            Case 4
                                sequenze.noSequenze = 2
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "1001"
                                sequenze.elementiSequenza(0) = 2
                                sequenze.sequenze(1) = "1111"
                                sequenze.elementiSequenza(1) = 4
                                sequenza1riga = "0000"
                                sequenza2riga = "1111"
                            Case 5
                                sequenze.noSequenze = 5
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "00100"
                                sequenze.elementiSequenza(0) = 1
                                sequenze.sequenze(1) = "10001"
                                sequenze.elementiSequenza(1) = 2
                                sequenze.sequenze(2) = "10101"
                                sequenze.elementiSequenza(2) = 3
                                sequenze.sequenze(3) = "11011"
                                sequenze.elementiSequenza(3) = 4
                                sequenze.sequenze(4) = "11111"
                                sequenze.elementiSequenza(4) = 5
                                sequenza1riga = "00000"
                                sequenza2riga = "11111"
                            Case 6
                                sequenze.noSequenze = 3
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "100001"
                                sequenze.elementiSequenza(0) = 2
                                sequenze.sequenze(1) = "101101"
                                sequenze.elementiSequenza(1) = 4
                                sequenze.sequenze(2) = "111111"
                                sequenze.elementiSequenza(2) = 6
                                sequenza1riga = "000000"
                                sequenza2riga = "111111"
                            Case 7
                                sequenze.noSequenze = 7
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "0001000"
                                sequenze.elementiSequenza(0) = 1
                                sequenze.sequenze(1) = "1000001"
                                sequenze.elementiSequenza(1) = 2
                                sequenze.sequenze(2) = "1001001"
                                sequenze.elementiSequenza(2) = 3
                                sequenze.sequenze(3) = "1010101"
                                sequenze.elementiSequenza(3) = 4
                                sequenze.sequenze(4) = "1101011"
                                sequenze.elementiSequenza(4) = 5
                                sequenze.sequenze(5) = "1110111"
                                sequenze.elementiSequenza(5) = 6
                                sequenze.sequenze(6) = "1111111"
                                sequenze.elementiSequenza(6) = 7
                                sequenza1riga = "0000000"
                                sequenza2riga = "1111111"
                            Case 8
                                sequenze.noSequenze = 4
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "10000001"
                                sequenze.elementiSequenza(0) = 2
                                sequenze.sequenze(1) = "10011001"
                                sequenze.elementiSequenza(1) = 4
                                sequenze.sequenze(2) = "11011011"
                                sequenze.elementiSequenza(2) = 6
                                sequenze.sequenze(3) = "11111111"
                                sequenze.elementiSequenza(3) = 8
                                sequenza1riga = "00000000"
                                sequenza2riga = "11111111"
                            Case 9
                                sequenze.noSequenze = 9
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "000010000"
                                sequenze.elementiSequenza(0) = 1
                                sequenze.sequenze(1) = "010000010"
                                sequenze.elementiSequenza(1) = 2
                                sequenze.sequenze(2) = "010010010"
                                sequenze.elementiSequenza(2) = 3
                                sequenze.sequenze(3) = "010101010"
                                sequenze.elementiSequenza(3) = 4
                                sequenze.sequenze(4) = "101010101"
                                sequenze.elementiSequenza(4) = 5
                                sequenze.sequenze(5) = "110101011"
                                sequenze.elementiSequenza(5) = 6
                                sequenze.sequenze(6) = "110111011"
                                sequenze.elementiSequenza(6) = 7
                                sequenze.sequenze(7) = "111101111"
                                sequenze.elementiSequenza(7) = 8
                                sequenze.sequenze(8) = "111111111"
                                sequenze.elementiSequenza(8) = 9
                                sequenza1riga = "000000000"
                                sequenza2riga = "111111111"
                            Case 10
                                sequenze.noSequenze = 5
                                ReDim sequenze.sequenze(sequenze.noSequenze - 1)
                                ReDim sequenze.elementiSequenza(sequenze.noSequenze - 1)
                                sequenze.sequenze(0) = "1000000001"
                                sequenze.elementiSequenza(0) = 2
                                sequenze.sequenze(1) = "0100110010"
                                sequenze.elementiSequenza(1) = 4
                                sequenze.sequenze(2) = "1101001011"
                                sequenze.elementiSequenza(2) = 6
                                sequenze.sequenze(3) = "1110110111"
                                sequenze.elementiSequenza(3) = 8
                                sequenze.sequenze(4) = "1111111111"
                                sequenze.elementiSequenza(4) = 10
                                sequenza1riga = "0000000000"
                                sequenza2riga = "1111111111"
                            Case Else
                                ' For column counts outside 1–10, sequenze.sequenze stays Nothing,
                                ' so the next line skips the connectors entirely.
                                MessageBox.Show("numero colonne non supportato")
                        End Select
                        If sequenze.sequenze Is Nothing Then Exit Select
                        ' One pattern string per row, from 0 to nfil - 1.
                        Dim arraySequenze(CInt(.nfil - 1)) As String
                        Select Case .nBulloni
                            ' Bolts fit in one row. The first and last rows get the same pattern
                            ' and the middle rows are all pins, so the grid gets 2·nBulloni bolts
                            ' when nfil ≥ 2. Example: ncol = 5, nBulloni = 3, nfil = 4 gives rows
                            ' "10101", "00000", "00000", "10101".
                            Case Is <= .ncol
                                arraySequenze(0) = sequenze.sequenze(tornaSequenza(.nBulloni, sequenze))
                                ' With nfil = 1 this loop is empty, and both assignments write row
                                ' 0.
                                For rig As Single = 1 To .nfil - 2
                                    arraySequenze(rig) = sequenza1riga
                                Next
                                arraySequenze(.nfil - 1) = sequenze.sequenze(tornaSequenza(.nBulloni, sequenze))
                            Case Else
                                ' parteIntera counts the full bolt rows, and riga_inizDoppia
                                ' rounds up to count a partial row. For nBulloni = 7 and ncol = 3:
                                ' 7/3 = 2.33, so parteIntera = 2 and riga_inizDoppia = 3.
                                Dim parteIntera As Short = Int(.nBulloni / .ncol)
                                Dim riga_inizDoppia As Short = Int(.nBulloni / .ncol + 0.99)
                                For k As Integer = 0 To parteIntera - 1
                                    arraySequenze(k) = sequenza2riga
                                Next
                                If riga_inizDoppia > parteIntera Then
                                    ' The partial row takes the pattern for the remaining bolts.
                                    ' In the example, 7 - 2·3 = 1 picks "010".
                                    arraySequenze(parteIntera) = sequenze.sequenze(tornaSequenza(.nBulloni - parteIntera * .ncol, sequenze))
                                End If
                                Dim riga_sorgDoppiaPartenza As Short = .nfil - riga_inizDoppia
                                Dim k2 As Short = -1
                                ' Mirrors the top rows onto the bottom rows. With nfil = 8 in the
                                ' example, rows 7, 6 and 5 copy rows 0, 1 and 2.
                                For rigSorgente As Single = .nfil - 1 To riga_sorgDoppiaPartenza Step -1
                                    k2 += 1
                                    arraySequenze(rigSorgente) = arraySequenze(k2)
                                Next
                                ' Rows between the top block and its mirror become all pins. In
                                ' the example those are rows 3 and 4. The loop is empty when the
                                ' two blocks meet.
                                For k As Integer = riga_inizDoppia To riga_sorgDoppiaPartenza - 1
                                    arraySequenze(k) = sequenza1riga
                                Next
                        End Select
                        'pares array
                        Dim paresArray(CInt(.nfil - 1), CInt(.ncol - 1)) As Boolean
                        For rig As Single = 0 To .nfil - 1
                            For col As Single = 0 To .ncol - 1
                                paresArray(rig, col) = tornaTipo(arraySequenze(rig), CShort(col))
                            Next
                        Next
                        ' Uses the same column-major order and grid points as the bolt-only case,
                        ' so index col·nfil + rig matches paresArray(rig, col).
                        Dim connettori(connessione.geometriaConnessioni.numero - 1) As ConnettoriDisegno
                        Dim conta As Short = -1
                        For col As Single = 0 To connessione.ncol - 1
                            For rig As Single = 0 To connessione.nfil - 1
                                conta += 1
                                Select Case paresArray(rig, col)
                                    Case False
                                        ' A '0' in the pattern becomes a PernoAcciaio pin with
                                        ' length Lperni, and a '1' becomes a bolt with length
                                        ' Lbulloni. Both use diameter Dperni.
                                        connettori(conta).tipo = tipoFerramenta.PernoAcciaio
                                        connettori(conta).lunghezza = connessione.Lperni
                                    Case True
                                        connettori(conta).tipo = tipoFerramenta.Bullone
                                        connettori(conta).lunghezza = connessione.Lbulloni
                                End Select
                                connettori(conta).punto = New Point3D(col * connessione.dcol, 0, rig * connessione.dfil)
                                connettori(conta).diametro = connessione.Dperni
                            Next
                        Next
                        creaAncoraggiGenerico(VP, connettori, tipoCollegati.LegnoAcciaioLegno, puntoOrigine, x, 0, trave3)
                End Select
            End With
        End If
        '!!!!   ATTENZIONE    !!!!!!!!!!!!
        'il refresh distrugge l'immagine ??? 
        VP.Invalidate()
        ' Any exception from fitting or changing the view is swallowed, so drawing never fails at
        ' this last step.
        Try
            ' When rimaniSu3D is False, the camera is fitted to the new geometry. When it is True,
            ' the current view is kept unless zoomExt3D asks for a refit.
            If Not rimaniSu3D Then
                VP.ZoomFit()
            End If
            If zoomExt3D Then
                VP.SetView(viewType.Trimetric)
                VP.ZoomFit()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Linear scan over the table, with no early exit, so it returns the index of the last entry
    ''' whose bolt count equals n. Counts are unique in each table. If n is not found, the Short
    ''' default 0 is returned, which selects the first pattern.
    ''' </summary>
    Function tornaSequenza(n As Short, sequenze As Joint_Grafica3D.structSequenze) As Short
        For k As Integer = 0 To sequenze.noSequenze - 1
            If sequenze.elementiSequenza(k) = n Then
                tornaSequenza = k
            End If
        Next
    End Function
    ''' <summary>
    ''' Reads the character at the zero-based indice: '1' gives True and '0' gives False. Any other
    ''' character leaves the default False, and an index past the string's end throws.
    ''' </summary>
    Function tornaTipo(stringa As String, indice As Short) As Boolean
        Select Case stringa.ElementAt(indice)
            Case "0"c
                tornaTipo = False
            Case "1"c
                tornaTipo = True
        End Select
    End Function


End Module
