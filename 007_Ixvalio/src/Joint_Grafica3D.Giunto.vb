' Builds an Eyeshot 3D scene of a joint and a separate two-plate bracket block. A_disegna_Giunto
' empties the viewport, picks section sizes and a beam-or-plate kind for each member from the
' joint type, then places the solids through creaTraveCentrata and creaPiastraCentrata. Each solid
' gets its own layer and is added to the viewport. Solid.Difference cuts a slot into a central
' beam or hollows out a tube. The module-level trave1, trave1a and trave2 are reset on every call,
' so they only hold the solids of the latest drawing. DisegnaScarpa instead returns a Block of a
' drilled base strip and a drilled web plate.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports Ixvalio.Dichiarazioni

Partial Module Joint_Grafica3D
    '
    '-----DICHIARAZIONE VARIABILI globali

    Public Sub A_disegna_Giunto(ByVal VP As ViewportLayout,
                                ByVal connessione As dati_GIUNTO,
                                Optional ByVal numeraConnettori As Boolean = False)
    
        ' Cb, Ch and Lb are passed as the b, h and L arguments (width, height, length) of the
        ' first member or member pair; Cb2, Ch2 and Lb2 do the same for the second member. spess
        ' (50) is the second argument given to tornaNonZero for every height.
        Dim Ch As Single
        Dim Cb As Single
        Dim Lb As Single
        Dim spess As Single = 50
        Dim distB As Single
        Dim dxst As Single
    
        ' Each material value selects the builder for its member: legno goes to creaTraveCentrata,
        ' acciaio goes to creaPiastraCentrata, and pannello goes to creaTraveCentrata with a
        ' DarkGoldenrod colour.
        Dim tipo_materiale1 As tipoMaterialeDisegno
        Dim tipo_materiale2 As tipoMaterialeDisegno
    
        ' b1, h1 and L1 are given values only in the TraveLama/TraviLama case of the second Select
        ' below. They size the cutter that slots the single central beam.
        Dim b1 As Single
        Dim h1 As Single
        Dim L1 As Single
        Dim dx1 As Single
    
        Dim Cb2 As Single
        Dim Ch2 As Single
        Dim Lb2 As Single
        Dim distB2 As Single

        Dim b2 As Single
        Dim h2 As Single
        Dim L2 As Single
        Dim dx2 As Single
        '
        Dim e As System.Drawing.Color

        ' canc
        Dim g As Graphics
        g = VP.CreateGraphics
        g.Dispose()
        VP.Clear()
    
        '-
        VP.Entities.Clear()
        VP.Blocks.Clear()
        VP.Layers.Clear()
    
        VP.Shaded.ShadowMode = shadowType.None
        VP.DisplayMode = displayType.Shaded
    
        ' elimina riferimento/origine
        VP.OriginSymbol.Visible = False
    
        VP.Grid.Visible = False

        ' dimensioni dominio
        Dim dy As Double
        ' Hw is the x extent of the connector layout. It is added to every member length so that
        ' each member runs past all the connectors.
        Dim Lw As Single = connessione.geometriaConnessioni.ymax - connessione.geometriaConnessioni.ymin
        Dim Hw As Single = connessione.geometriaConnessioni.xmax - connessione.geometriaConnessioni.xmin
    
        'inserita gestione giunto per lame
        Select Case ModCalc.tipoGiunto
            ' Sizes are chosen on ModCalc.tipoGiunto, but the solids further down are chosen on
            ' connessione.tipoGiunto. If the two differ, the drawn members use sizes from another
            ' case.
            Case GiuntiGenerici.lameTrave
                ' In lameTrave the first pair is a pair of steel plates sized from Gsa/Gha, with 4
                ' as the width argument. Their length is max_(Gha, 300) plus the connector extent.
                Cb = tornaNonZero(connessione.Gsa, 4)
                Ch = tornaNonZero(connessione.Gha, spess)
                Lb = max_(connessione.Gha, 300) + Hw
                distB = connessione.GdC * 2
                dxst = dxst + Cb
            
                tipo_materiale1 = tipoMaterialeDisegno.acciaio
               
            Case GiuntiGenerici.TraveLama
    
                ' In TraveLama the first member is one wood beam sized from Gb/Gh. A plate is
                ' slotted into it later.
                Cb = tornaNonZero(connessione.Gb, 4)
                Ch = tornaNonZero(connessione.Gh, spess)
                Lb = max_(connessione.Gh, 300) + Hw
                distB = connessione.GdtC
                dxst = dxst + Cb
             
                tipo_materiale1 = tipoMaterialeDisegno.legno
            Case GiuntiGenerici.TraviLama
                ' TraviLama, TraviTubo and the Case Else branch all size the flanking wood pair
                ' from Gb/Gh. The only difference is that Case Else passes 20 instead of 4 as the
                ' width argument.
                Cb = tornaNonZero(connessione.Gb, 4)
                Ch = tornaNonZero(connessione.Gh, spess)
                dxst = Cb
                b2 = Cb
                Lb = max_(connessione.Gh, 300) + Hw
                distB = connessione.GdtC
            
                tipo_materiale1 = tipoMaterialeDisegno.legno
            Case GiuntiGenerici.TraviTubo
                Cb = tornaNonZero(connessione.Gb, 4)
                Ch = tornaNonZero(connessione.Gh, spess)
                dxst = Cb
                b2 = Cb
                Lb = max_(connessione.Gh, 300) + Hw
                distB = connessione.GdtC
            
                tipo_materiale1 = tipoMaterialeDisegno.legno
            Case Else
                ' Case Else covers TraviTrave and any other type not listed above.
                Cb = tornaNonZero(connessione.Gb, 20)
                Ch = tornaNonZero(connessione.Gh, spess)
                dxst = Cb
                b2 = Cb
                Lb = max_(connessione.Gh, 300) + Hw
                distB = connessione.GdtC
            
                tipo_materiale1 = tipoMaterialeDisegno.legno
        End Select
    
        ' This block sizes the second, central member. For TraveLama and TraviLama it is a steel
        ' plate; for TraviTubo it is a steel tube; for TraviTrave and lameTrave it is a wood beam.
        Select Case ModCalc.tipoGiunto

            Case GiuntiGenerici.TraveLama, GiuntiGenerici.TraviLama

                ' The plate reaches back twice GdC behind the first connector (distB2), which
                ' leaves room for the connectors near its end.
                Cb2 = tornaNonZero(connessione.Gsa, 4)
                Ch2 = tornaNonZero(connessione.Gha, spess)
                Lb2 = max_(connessione.Gha, 300) + Hw
                distB2 = connessione.GdC * 2
                dxst = dxst + Cb2
                b2 = -Cb2

                tipo_materiale2 = tipoMaterialeDisegno.acciaio

                ' The cutter is 4 wider than the plate and 20 taller than the beam, so it slices
                ' the beam fully. Worked example: Cb2 = 10 and Ch = 200 give a slot of 14 by 220
                ' along the plate length.
                b1 = Cb2 + 4
                h1 = Ch + 20
                L1 = Lb2

            Case GiuntiGenerici.TraviTubo

                ' These are the outer sizes of the tube. The wall thicknesses Gss and Gsf are
                ' removed later, when trave2 is drawn.
                Cb2 = tornaNonZero(connessione.Gsa, 4)
                Ch2 = tornaNonZero(connessione.Gha, spess)
                Lb2 = max_(connessione.Gha, 300) + Hw
                distB2 = connessione.GdC * 2
                dxst = dxst + Cb2
                b2 = -Cb2

                tipo_materiale2 = tipoMaterialeDisegno.acciaio

            Case GiuntiGenerici.TraviTrave


                ' For TraviTrave the central beam length is a fixed 300 plus Hw, not max_ of the
                ' height. Its width is taken from Gb1, with 20 as the argument.
                Cb2 = tornaNonZero(connessione.Gb1, 20)
                Ch2 = tornaNonZero(connessione.Gh1, spess)
                Lb2 = 300 + Hw
                distB2 = connessione.GdtC
                dxst = dxst + Cb2
                b2 = Cb + Cb2 / 2

                tipo_materiale2 = tipoMaterialeDisegno.legno

            Case GiuntiGenerici.lameTrave
                ' In lameTrave the central member is the wood beam sized from Gb/Gh, and the steel
                ' plates sized in the first Select flank it.
                Cb2 = tornaNonZero(connessione.Gb, 20)
                Ch2 = tornaNonZero(connessione.Gh, spess)
                Lb2 = 300 + Hw
                distB2 = connessione.GdtC
                dxst = dxst + Cb2
                b2 = Cb + Cb2 / 2

                tipo_materiale2 = tipoMaterialeDisegno.legno
        End Select
    
        '=====================================================================================
        '================ AZZERA COSE ========================================================
        '=====================================================================================
    
        trave1 = New solido
        ' Resetting all three members means a joint type that draws fewer members leaves the
        ' unused ones as fresh solido objects, not solids left over from a previous call.
        trave1a = New solido
        trave2 = New solido
        '-------------------------------------------------------------------------------------
    
        '================ TRAVE CENTRALE =====================================================
        Select Case connessione.tipoGiunto
      
            Case GiuntiGenerici.TraveLama
                Select Case tipo_materiale1
                    ' The wood builder translates before rotating 180° for menoXangolato, so the
                    ' beam's y centre ends at -(dy + b). With dy = -Cb this gives a centre of 0,
                    ' on the plate axis, and the beam runs along -x from the origin.
                    Case tipoMaterialeDisegno.legno
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, -Cb, 0, 0, 0, 0, "trave_1", , 150)
                    Case tipoMaterialeDisegno.acciaio
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaPiastraCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, 0, 0, "piastra_1")
                    Case tipoMaterialeDisegno.pannello
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, 0, 0, 0, 0, 0, "pannello_1", Color.DarkGoldenrod, 150)
                End Select
                ' The cutter starts 10 further back in x than the plate (-distB2 + xmin) and runs
                ' L1 = Lb2 forward, so the slot is open slightly beyond the plate's back end.
                Dim fresa As solido = creaTraveCentrata(b1, h1, L1, direzione.Xangolato, -distB2 + connessione.geometriaConnessioni.xmin - 10, 0, 0, 0, 0, 0, "fresa", , 150)
                ' Only the first body from Difference is kept. If Difference returns Nothing, the
                ' beam stays uncut.
                Dim lista_solidi() As Solid = Solid.Difference(trave1.elementoSolido, fresa.elementoSolido, False)
                If Not IsNothing(lista_solidi) Then trave1.elementoSolido = lista_solidi(0)
                ' Layers.Add returns the new layer's index. That index is stored in nlay and
                ' reused for both tornaIndexSolido and Entities.Add, so the layer must be added
                ' before the entity.
                trave1.nlay = VP.Layers.Add(trave1.lay)
                trave1.esiste = True
                trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
                VP.Entities.Add(trave1.elementoSolido, trave1.nlay)
            ' These joint types draw the central member (trave2, centred on y = 0 and width Cb2)
            ' with one copy of the first section on each side: trave1 on +y and trave1a on -y.
            Case GiuntiGenerici.TraviLama, GiuntiGenerici.TraviTrave, GiuntiGenerici.lameTrave
                Select Case tipo_materiale1
                    ' The extra -Cb cancels the wood builder's translate-then-rotate shift, which
                    ' moves the centre to -(dy + Cb). Worked example with Cb = 100 and Cb2 = 20:
                    ' dy = -160, so the centre is at 60 and the beam spans 10..110, flush with the
                    ' central face at +10.
                    Case tipoMaterialeDisegno.legno
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, -(Cb / 2 + Cb2 / 2) - Cb, 0, 0, 0, 0, "trave_1", , 150)
                    ' The plate builder rotates before translating, so its centre is dy itself.
                    ' Here that is -(Cb + Cb2)/2, which puts the plate flush against the -y face
                    ' of the central member.
                    Case tipoMaterialeDisegno.acciaio
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaPiastraCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, -(Cb / 2 + Cb2 / 2), 0, "piastra_1")
                    Case tipoMaterialeDisegno.pannello
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, -(Cb / 2 + Cb2 / 2), 0, 0, 0, 0, "pannello_1", Color.DarkGoldenrod, 150)
                End Select
                trave1.nlay = VP.Layers.Add(trave1.lay)
                trave1.esiste = True
                trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
                VP.Entities.Add(trave1.elementoSolido, trave1.nlay)

                Select Case tipo_materiale1
                    ' With Cb = 100 and Cb2 = 20 this gives dy = -40, so the wood centre is -(dy +
                    ' Cb) = -60 and the beam spans -110..-10, flush with the central member's -y
                    ' face.
                    Case tipoMaterialeDisegno.legno
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1a = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, Cb / 2 + Cb2 - Cb2 / 2 - Cb, 0, 0, 0, 0, "trave_1a", , 150)
                    ' For plates dy is used as the centre directly: +(Cb + Cb2)/2 lies on the +y
                    ' side of the central member.
                    Case tipoMaterialeDisegno.acciaio
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1a = creaPiastraCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, Cb / 2 + Cb2 - Cb2 / 2, 0, "piastra_1a")
                    Case tipoMaterialeDisegno.pannello
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1a = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, Cb / 2 + Cb2 - Cb2 / 2, 0, 0, 0, 0, "pannello_1a", Color.DarkGoldenrod, 150)
                End Select
                trave1a.nlay = VP.Layers.Add(trave1a.lay)
                trave1a.esiste = True
                trave1a.nEntity = tornaIndexSolido(VP, trave1a.nlay)
                VP.Entities.Add(trave1a.elementoSolido, trave1a.nlay)
            ' The flanking pair is placed exactly as in the previous case. Only the tube drawn
            ' afterwards differs.
            Case GiuntiGenerici.TraviTubo
                '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Select Case tipo_materiale1
                    Case tipoMaterialeDisegno.legno
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, -(Cb / 2 + Cb2 / 2) - Cb, 0, 0, 0, 0, "trave_1", , 150)
                    Case tipoMaterialeDisegno.acciaio
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaPiastraCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, -(Cb / 2 + Cb2 / 2), 0, "piastra_1")
                    Case tipoMaterialeDisegno.pannello
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1 = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, -(Cb / 2 + Cb2 / 2), 0, 0, 0, 0, "pannello_1", Color.DarkGoldenrod, 150)
                End Select
                trave1.nlay = VP.Layers.Add(trave1.lay)
                trave1.esiste = True
                trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
                VP.Entities.Add(trave1.elementoSolido, trave1.nlay)

                Select Case tipo_materiale1
                    Case tipoMaterialeDisegno.legno
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1a = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, Cb / 2 + Cb2 - Cb2 / 2 - Cb, 0, 0, 0, 0, "trave_1a", , 150)
                    Case tipoMaterialeDisegno.acciaio
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1a = creaPiastraCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, Cb / 2 + Cb2 - Cb2 / 2, 0, "piastra_1a")
                    Case tipoMaterialeDisegno.pannello
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave1a = creaTraveCentrata(Cb, Ch, Lb, direzione.menoXangolato, 0, Cb / 2 + Cb2 - Cb2 / 2, 0, 0, 0, 0, "pannello_1a", Color.DarkGoldenrod, 150)
                End Select
                trave1a.nlay = VP.Layers.Add(trave1a.lay)
                trave1a.esiste = True
                trave1a.nEntity = tornaIndexSolido(VP, trave1a.nlay)
                VP.Entities.Add(trave1a.elementoSolido, trave1a.nlay)
                '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
        End Select

        '=====================================================================================
        '================ TRAVE SECONDARIA ===================================================
        '=====================================================================================
        Select Case connessione.tipoGiunto
            Case GiuntiGenerici.TraveLama, GiuntiGenerici.TraviLama, GiuntiGenerici.TraviTrave, GiuntiGenerici.lameTrave
                Select Case tipo_materiale2
                    ' trave2 runs along +x from -distB2 + xmin, centred on y = 0 and z = 0. Worked
                    ' example: with xmin = -150 and GdC = 20, distB2 = 40, so trave2 starts at
                    ' -190 and overlaps the first members, which run along -x from the origin.
                    Case tipoMaterialeDisegno.legno
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave2 = creaTraveCentrata(Cb2, Ch2, Lb2, direzione.Xangolato, -distB2 + connessione.geometriaConnessioni.xmin, 0, 0, 0, 0, 0, "trave_2", , 150)
                    Case tipoMaterialeDisegno.acciaio
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave2 = creaPiastraCentrata(Cb2, Ch2, Lb2, direzione.Xangolato, -distB2 + connessione.geometriaConnessioni.xmin, 0, 0, "piastra_1")
                    Case tipoMaterialeDisegno.pannello
                        '='''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        trave2 = creaTraveCentrata(Cb2, Ch2, Lb2, direzione.Xangolato, -distB2 + connessione.geometriaConnessioni.xmin, 0, 0, 0, 0, 0, "pannello_2", Color.DarkGoldenrod, 150)
                End Select
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True
                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)
            ' The tube is built as a solid box, and an inner box is then subtracted from it. The
            ' layer is registered before the cut, and the entity is added only after the cut.
            Case GiuntiGenerici.TraviTubo
                trave2 = creaPiastraCentrata(Cb2, Ch2, Lb2, direzione.Xangolato, -distB2 + connessione.geometriaConnessioni.xmin, 0, 0, "piastra_1")
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True

                ' The inner box shares the outer box's axis and start point, so the walls are Gss
                ' thick at the sides and Gsf thick at top and bottom. Its 1.5 length carries it
                ' past the far end. Worked example: Cb2 = 100 and Gss = 5 give an inner width of
                ' 90.
                Dim sottr As solido = creaPiastraCentrata(Cb2 - connessione.Gss * 2, Ch2 - connessione.Gsf * 2, Lb2 * 1.5, direzione.Xangolato, -distB2 + connessione.geometriaConnessioni.xmin, 0, 0, "piastra_1")
                Dim listasolidi() As Solid = Solid.Difference(trave2.elementoSolido, sottr.elementoSolido, False)
                ' As with the slot, the first resulting body replaces the tube, and a Nothing
                ' result leaves the box solid.
                If Not IsNothing(listasolidi) Then trave2.elementoSolido = listasolidi(0)

                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)

        End Select

    
        '==============================================================
        '=================  DISEGNA connettori
        If connessione.GdC > 0 Then Call disegnaConnettori(VP, connessione.geometriaConnessioni, Color.DimGray, True, numeraConnettori)
        ' Connectors are drawn only when GdC is positive. The redraw is requested after all solids
        ' and connectors are in place.
        VP.Invalidate()

        '----
        Try
            ' When rimaniSu3D is set the camera is left as it is. Any exception from ZoomFit is
            ' caught and ignored, so the drawing still completes.
            If Not rimaniSu3D Then
                VP.ZoomFit()
            End If
        Catch ex As Exception

        End Try

    End Sub
    '
    '=====================================================================
    '========= DISEGNA scarpa ============================================
    '=====================================================================
    Public Function DisegnaScarpa(ByVal connessione As dati_BMF) As Block

        '======================================================
        '=========== DICHIARAZIONI =============================
        '======================================================
        Dim minX As Double
        Dim maxX As Double
        Dim minY As Double
        Dim maxY As Double
        Dim minZ As Double
        Dim maxZ As Double
    
        ' DisegnaScarpa builds a base strip (larghezzaFondello wide, sf thick, altezzaStaffa tall)
        ' and a web plate (larghezzaAnima wide, sa thick). It drills both and returns them grouped
        ' in a new Block. The Block is not added to any viewport here.
        Dim xc As Double
        Dim yc As Double
        Dim zc As Double
    
        '================================================
        '==== SOLIDO fascia ============================
        '================================================
        '=== creazione =======================================
        Dim scatola As Solid = Solid.CreateBox(geometriaStaffa.larghezzaFondello,
                                               connessione.sf, geometriaStaffa.altezzaStaffa)
    
        '=== trasla =========================================
        scatola.ColorMethod = colorMethodType.byLayer
        ' CreateBox grows from the origin. The translation that follows centres the strip on x = 0
        ' and puts its thickness on y from -sf to 0, with the height along z from 0.
        scatola.Color = System.Drawing.Color.Gray
    
        xc = -geometriaStaffa.larghezzaFondello / 2
        yc = -connessione.sf
        zc = 0
        scatola.Translate(xc, yc, zc)
    
        '=== cerchi ================================================
    
        '---- posizione xc da centro solido --------------------------------------
        'distanza da centro primino CENTRALE
        Dim xc_rispettoa_xc_SolidoScatola() As Single = New Single(connessione.ncC - 1) {}
        ' Hole columns of the strip form two equal halves, set symmetrically around a central gap
        ' of spazioIntermedio. This layout needs an even ncC.
        Dim xc_PrimoCerchioCentrale As Single
    
        '- calcola valore iniziale primo cerchio ------------------------
        '- valori -------------------------------------------------------
        xc_PrimoCerchioCentrale = -((connessione.ncC / 2 - 1) * connessione.dcC + geometriaStaffa.spazioIntermedio / 2)
        '--- primo cerchio sulla destra
        Dim k As Single = 0
        ' Worked example for the left half: ncC = 4, dcC = 50 and spazioIntermedio = 100. The
        ' start is -(1·50 + 50) = -100, and k = 0, 1 gives columns at -100 and -50.
        While k <= connessione.ncC / 2 - 1
            xc_rispettoa_xc_SolidoScatola(k) = xc_PrimoCerchioCentrale + connessione.dcC * (k)
            k += 1
        End While

        ' The right half starts at half the gap. With the same numbers, its columns fall at 50 and
        ' 100, mirroring the left half.
        xc_PrimoCerchioCentrale = geometriaStaffa.spazioIntermedio / 2
        '--- primo cerchio sulla sinistra
        k = 0
        While k <= connessione.ncC / 2 - 1
            ' The right-half columns fill the array slots from ncC/2 onward, after the left half.
            xc_rispettoa_xc_SolidoScatola(connessione.ncC / 2 + k) = xc_PrimoCerchioCentrale + connessione.dcC * (k)
            k += 1
        End While
        '----------------------------------------------------
    
        '--------------------------------------------------------------------------------------------------
        '------ dichiarazioni -----------------------------
        Dim flagSfalsaturaC(1) As Short
        ' When staggering is on, alternate rows shift by ±dC/2. The shifts are stored as Short, so
        ' fractional halves are rounded.
        If connessione.flagSfalsaturaC = True Then
            flagSfalsaturaC(0) = -connessione.dC / 2
            flagSfalsaturaC(1) = connessione.dC / 2
        Else
            flagSfalsaturaC(0) = 0
            flagSfalsaturaC(1) = 0
        End If
    
        ' Each Point2D pairs a column x with a row coordinate measured along the strip height, for
        ' creafori.
        Dim yc_rispettoa_yc_SolidoScatola(connessione.ncC - 1, connessione.nfC - 1) As Point2D
    
        '- calcola valore iniziale primo cerchio ------------------------
        Dim yc_PrimoCerchio As Single
        '- valori -------------------------------------------------------
        yc_PrimoCerchio = (geometriaStaffa.altezzaStaffa / 2) - (((connessione.nfC - 1) * connessione.dfC) / 2)
        '----------------------------------------------------
    
        Dim i As Single
        Dim l As Single
        Dim iRigaSpostamento As Short
        '-- ricerca x --
        For i = 0 To (connessione.ncC - 1) Step 1
            For l = 0 To connessione.nfC - 1 Step 1
                ' This expression yields 0 for even row numbers and 1 for odd ones. For example, l
                ' = 2 gives Int(0.5) = 0 and l = 3 gives Int(1.0) = 1. Even rows therefore take
                ' the -dC/2 shift and odd rows take +dC/2.
                iRigaSpostamento = CShort(Int(l / 2 - Int(l / 2) + 0.5))
                yc_rispettoa_yc_SolidoScatola(i, l) = (New devDept.Geometry.Point2D(xc_rispettoa_xc_SolidoScatola(i) + flagSfalsaturaC(iRigaSpostamento),
                                                                                      yc_PrimoCerchio + (connessione.dfC * l)))
            Next
        Next
        '------------------------------------------
    
        If connessione.dC <> 0 And connessione.nfC <> 0 And connessione.dfC <> 0 And connessione.ncC <> 0 And connessione.dcC <> 0 Then
            ' Holes are cut only when the diameter, both counts and both spacings are all
            ' non-zero. Otherwise the strip is returned undrilled.
            scatola = creafori(scatola,
                           connessione.ncC,
                           connessione.nfC,
                           yc_rispettoa_yc_SolidoScatola,
                           connessione.dC,
                           connessione.sf * 2,
                           0)
        End If
        '====================================================================================
    
        '================================================
        '==== SOLIDO Anima  ============================
        '================================================
        '=== creazione =======================================
        Dim scatola2 As Solid = Solid.CreateBox(geometriaStaffa.larghezzaAnima,
                                               connessione.sa,
                                               geometriaStaffa.altezzaStaffa)
        ' The web is first built lying like the strip, with its thickness on y from -sa to 0. It
        ' is drilled in this frame and rotated afterwards.
        scatola2.Translate(0, -connessione.sa, 0)
    
        scatola2.ColorMethod = colorMethodType.byLayer
        scatola2.Color = System.Drawing.Color.Gray
    
        'distanza da centro primino CENTRALE
        ReDim xc_rispettoa_xc_SolidoScatola(connessione.ncP - 1)
        Dim xc_PrimoCerchio2 As Single
        '- calcola valore iniziale primo cerchio ------------------------
        '- valori -------------------------------------------------------
        xc_PrimoCerchio2 = connessione.d1fP
        '-----------------------------------------------------------------
        For k = 0 To connessione.ncP - 1
            ' Web columns start at d1fP from the web's edge and step by dcP. There is no symmetric
            ' split and no staggering here.
            xc_rispettoa_xc_SolidoScatola(k) = xc_PrimoCerchio2 + connessione.dcP * (k)
        Next
    
        ' Rebuilding the point grid sizes it to the web's ncP × nfP pattern, which drops the
        ' strip's points.
        yc_rispettoa_yc_SolidoScatola = New devDept.Geometry.Point2D(connessione.ncP - 1, connessione.nfP - 1) {}
    
        '- calcola valore iniziale primo cerchio ------------------------
        yc_PrimoCerchio = geometriaStaffa.altezzaStaffa / 2 - (((connessione.nfP - 1) * connessione.dfP) / 2)
        '----------------------------------------------------
        For i = 0 To connessione.ncP - 1
            For l = 0 To connessione.nfP - 1
                yc_rispettoa_yc_SolidoScatola(i, l) = New devDept.Geometry.Point2D(xc_rispettoa_xc_SolidoScatola(i), yc_PrimoCerchio + (connessione.dfP * l))
            Next
        Next
    
        ' This guard does not test dcP, so with dcP = 0 every column lands at d1fP. After
        ' drilling, the web turns -90° about Z, mapping (x, y) to (y, -x), then shifts by (sa/2,
        ' -sf). It ends up centred on x = 0 and standing out from the strip's back face, y from
        ' -sf to -sf - larghezzaAnima.
        If connessione.dP <> 0 And connessione.nfP <> 0 And connessione.dfP <> 0 And connessione.ncP <> 0 Then
            scatola2 = creafori(scatola2,
                           connessione.ncP,
                           connessione.nfP,
                           yc_rispettoa_yc_SolidoScatola,
                           connessione.dP,
                           connessione.sa * 2,
                           0)
        End If
        '==============================================================
        '=====================================================================================
    
        '---- ruota ----------------------------------
        scatola2.Rotate(CSng(-Math.PI / 2), devDept.Geometry.Vector3D.AxisZ)
        '=== trasla =========================================
        scatola2.Translate(connessione.sa / 2, -connessione.sf, 0)
        '---------------------------------------------------
        '==============================================================
        '==============================================================

        '---- raggruppa
        Dim newBlock As New Block()
        ' The strip and the web keep their own coordinates inside the block, so the block origin
        ' is the centre of the strip's front face at its bottom edge.
        newBlock.Entities.Add(scatola)
        newBlock.Entities.Add(scatola2)
    
        Return newBlock

    End Function
    '
    '-------------------------------------------------------------------------------------------
    '---- crea trave in pianta centrata ---------------------------------
    '--- note se dir=3 la dimensione b e la dimensione h si scambiano
    Public Function creaTraveCentrata(b As Single,
                               h As Single,
                               L As Single,
                               ByVal dir As direzione,
                               ByVal dx As Single,
                               ByVal dy As Single,
                               ByVal dz As Single,
                               ByVal rx As Single,
                               ByVal ry As Single,
                               ByVal rz As Single,
                               ByVal lay As String,
                               Optional ByVal colore As Drawing.Color = Nothing,
                               Optional ByVal trasp As Byte = 150) As solido


        ' creaTraveCentrata builds a box of L × b × h for the chosen direction and colours it. It
        ' wraps the box in a new solido with a new layer named lay. The layer is not added to any
        ' viewport; the caller must add it.
        Dim trave As solido
        trave = New solido
        '-----
    
        Select Case dir
            '------------------------------------------------------
            Case direzione.X
                '====================================================
                '================== direzione X - = =================
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' The box spans x from dx to dx + L and is centred on dy and dz. The zero-angle
                ' rotation leaves it unchanged.
                trave.elementoSolido.Translate(dx,
                                            dy - b / 2,
                                            dz - h / 2)
                trave.elementoSolido.Rotate(0, devDept.Geometry.Vector3D.AxisZ)
        
                '------------------------------------------------------
            Case direzione.Xangolato
                '====================================================
                '================== direzione X - = =================
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                trave.elementoSolido.Translate(dx,
                                            dy - b / 2,
                                            dz - h / 2)
                ' The tilt is applied after the translation, about the global Y axis through the
                ' origin, so a non-zero ry also swings the offset dx around the origin.
                trave.elementoSolido.Rotate(-ry * DEG_rad, devDept.Geometry.Vector3D.AxisY)

                '------------------------------------------------------
            Case direzione.menoX
                '====================================================
                '================== direzione meno X - = ============
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' Rotating first puts the box in x from -L to 0 and y from -b to 0. Translating by
                ' dy + b/2 then centres it on dy. Worked example: dx = 0 gives an x span from -L
                ' to 0.
                trave.elementoSolido.Rotate(CSng(Math.PI), devDept.Geometry.Vector3D.AxisZ)
                trave.elementoSolido.Translate(dx,
                                            dy + b / 2,
                                            dz - h / 2)
        
                '------------------------------------------------------
            Case direzione.menoXangolato
                '====================================================
                '================== direzione X - = =================
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' Translating before the 180° turn mirrors the offsets too. The box spans x from
                ' -dx - L to -dx, with its y centre at -(dy + b). Worked example: dy = -Cb gives a
                ' centre of 0, which is why callers subtract Cb for this direction.
                trave.elementoSolido.Translate(dx,
                                            dy + b / 2,
                                            dz - h / 2)
                trave.elementoSolido.Rotate(CSng(Math.PI), devDept.Geometry.Vector3D.AxisZ)
                trave.elementoSolido.Rotate(-ry * DEG_rad, devDept.Geometry.Vector3D.AxisY)


                '------------------------------------------------------
            Case direzione.Y
                '====================================================
                '======================= direzione Y | ==============
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' The box is not centred here. The 270° turn about Z runs it along -y and moves
                ' the corner offset (dx, dy) to (dy, -dx).
                trave.elementoSolido.Translate(dx,
                                            dy,
                                            dz)
                trave.elementoSolido.Rotate(CSng(Math.PI * 3 / 2), devDept.Geometry.Vector3D.AxisZ)

                '------------------------------------------------------
            Case direzione.Yangolato
                '====================================================
                '======================= direzione Y | ==============
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' This case centres the box first and then turns it to run along -y, before the
                ' optional plan and tilt rotations.
                trave.elementoSolido.Translate(dx,
                                            dy - b / 2,
                                            dz - h / 2)
                trave.elementoSolido.Rotate(CSng(Math.PI * 3 / 2), devDept.Geometry.Vector3D.AxisZ)
                ' A negative rz pivots about (b/2, 0, dz) and a positive rz about (-b/2, 0, dz).
                ' An rz of exactly 0 skips the turn.
                Select Case rz
                    Case Is < 0
                        trave.elementoSolido.Rotate(rz * DEG_rad, devDept.Geometry.Vector3D.AxisZ,
                                                 New Point3D(b / 2, 0, dz))
                    Case Is > 0
                        trave.elementoSolido.Rotate(rz * DEG_rad, devDept.Geometry.Vector3D.AxisZ,
                                                 New Point3D(-b / 2, 0, dz))
                End Select
                ' The rx tilt pivots about the X axis at height dz, after any plan rotation.
                trave.elementoSolido.Rotate(rx * DEG_rad, devDept.Geometry.Vector3D.AxisX,
                                         New Point3D(0, 0, dz))

                '------------------------------------------------------
            Case direzione.Z
                '====================================================
                '======================= direzione Z .. =============
                '====================================================
                Dim b2 As Single
                Select Case False
                    Case Is = True
                        b2 = b
                    Case Else
                        b2 = b
                End Select
                '---
                trave.elementoSolido = Solid.CreateBox(b2, h, L)
                ' For Z the box is built upright: b along x, h along y and L along z, with its
                ' corner at (dx, dy, dz).
                trave.elementoSolido.Translate(dx,
                                            dy,
                                            dz)
                If rz > 0 Then trave.elementoSolido.Rotate(rz, devDept.Geometry.Vector3D.AxisZ)


        End Select
        '-------------------------------------------------------------------------------------------------
        '----
        trave.elementoSolido.ColorMethod = colorMethodType.byLayer
        ' Both the default Nothing colour and an explicit black have R = G = B = 0, so both fall
        ' back to BurlyWood. trasp sets the alpha out of 255, 150 by default.
        If colore.R = 0 And colore.G = 0 And colore.B = 0 Then
            trave.elementoSolido.Color = Drawing.Color.FromArgb(trasp, Drawing.Color.BurlyWood)
        Else
            trave.elementoSolido.Color = Drawing.Color.FromArgb(trasp, colore)
        End If
        '----
        trave.lay = New devDept.Eyeshot.Layer(lay)
        '----
        Return trave
    
    End Function
    '
    '-------------------------------------------------------------------------------------------
    '---- crea trave in pianta centrata ---------------------------------
    Public Function creaPiastraCentrata(b As Single,
                               h As Single,
                               L As Single,
                               ByVal dir As direzione,
                               ByVal dx As Single,
                               ByVal dy As Single,
                               ByVal dz As Single,
                               ByVal lay As String,
                               Optional angolo As Single = 0) As solido


        ' creaPiastraCentrata is the plate counterpart of creaTraveCentrata. It always uses grey
        ' at alpha 150 and takes a single tilt angle, angolo. It has no Yangolato case.
        Dim trave As solido
        trave = New solido
        '-----
    
        Select Case dir
            '------------------------------------------------------
            Case direzione.X
                '====================================================
                '================== direzione X - = =================
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' As in the beam builder, the box spans dx to dx + L and is centred on dy and dz.
                trave.elementoSolido.Translate(dx,
                                            dy - b / 2,
                                            dz - h / 2)
                trave.elementoSolido.Rotate(0, devDept.Geometry.Vector3D.AxisZ)
        
                '------------------------------------------------------
            Case direzione.Xangolato
                '====================================================
                '================== direzione X - = =================
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                trave.elementoSolido.Translate(dx,
                                            dy - b / 2,
                                            dz - h / 2)
                ' The angolo tilt turns the plate about the global Y axis through the origin,
                ' after it has been placed.
                trave.elementoSolido.Rotate(-angolo * DEG_rad, devDept.Geometry.Vector3D.AxisY)
            
                '------------------------------------------------------
            Case direzione.menoX
                '====================================================
                '================== direzione meno X - = ============
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                trave.elementoSolido.Rotate(CSng(Math.PI), devDept.Geometry.Vector3D.AxisZ)
                trave.elementoSolido.Translate(dx,
                                            dy + b / 2,
                                            dz - h / 2)
        
                '------------------------------------------------------
            Case direzione.menoXangolato
                '====================================================
                '================== direzione X - = =================
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' Unlike the beam builder, this rotates before translating, so the plate stays
                ' centred on dy exactly. Callers therefore pass the plain centre offset here, with
                ' no extra -Cb.
                trave.elementoSolido.Rotate(CSng(Math.PI), devDept.Geometry.Vector3D.AxisZ)
                trave.elementoSolido.Translate(dx,
                                            dy + b / 2,
                                            dz - h / 2)
                trave.elementoSolido.Rotate(-angolo * DEG_rad, devDept.Geometry.Vector3D.AxisY)


                '------------------------------------------------------
            Case direzione.Y
                '====================================================
                '======================= direzione Y | ==============
                '====================================================
                trave.elementoSolido = Solid.CreateBox(L, b, h)
                ' Rotating before translating keeps the corner at (dx, dy, dz). The plate runs
                ' from there along -y, with its width b along +x.
                trave.elementoSolido.Rotate(CSng(Math.PI * 3 / 2), devDept.Geometry.Vector3D.AxisZ)
                trave.elementoSolido.Translate(dx,
                                            dy,
                                            dz)

                '------------------------------------------------------
            Case direzione.Z
                '====================================================
                '======================= direzione Z .. =============
                '====================================================
                Dim b2 As Single
                Select Case False
                    Case Is = True
                        b2 = b
                    Case Else
                        b2 = b
                End Select
                '---
                trave.elementoSolido = Solid.CreateBox(b2, h, L)
                ' For Z the plate stands upright: b along x, h along y and L along z, starting at
                ' (dx, dy, dz).
                trave.elementoSolido.Translate(dx,
                                            dy,
                                            dz)

        End Select
        '-------------------------------------------------------------------------------------------------
        '----
        trave.elementoSolido.ColorMethod = colorMethodType.byLayer
        ' The plate colour is fixed, so callers cannot override it. Its ColorMethod is byLayer, as
        ' for beams.
        trave.elementoSolido.Color = Drawing.Color.FromArgb(150, Drawing.Color.Gray)
        '----
        trave.lay = New devDept.Eyeshot.Layer(lay)
        '----
        Return trave
    
    End Function

End Module
