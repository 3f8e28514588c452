''' <summary>
''' Builds the 3D viewport scene of a knee or straight moment joint: two beam solids, the pins and
''' the connecting plates. GraficaGiuntoGINOCCHIO clears the viewport and draws the beams. It then
''' copies the hardware sizes into a passaConnettori record. Only when every checked size is nonzero
''' does it call creaAncoraggiGINOCCHIO for the pins and graficaPiastra for the plate block, which
''' it places once or twice along Y. Connector positions come from the joint data's right-hand
''' layout and are mirrored across the plane x = 0 for the other beam. Plate heights are measured
''' upward in Z from the beam bottom, and plate thickness runs along Y.
''' </summary>
Module Joint_3D_graficaGinocchio

    ''' <summary>
    ''' Sizes handed from GraficaGiuntoGINOCCHIO to graficaPiastra. The Mom fields describe the
    ''' upper and lower bolt groups, and the Tag fields describe the group centred at mid-depth.
    ''' Each hMatrice value is the height of a group's first row above the beam bottom.
    ''' </summary>
    Public Structure passaConnettori
        Dim htrave As Single
        Dim angolo As Single
        Dim d As Single
        Dim sp As Single
        ''' <summary>
        ''' Plate margins beyond the outermost holes; GraficaGiuntoGINOCCHIO sets both to twice the
        ''' hole diameter.
        ''' </summary>
        Dim bordoX As Single
        Dim bordoY As Single
        Dim ncolMom As Short
        Dim dcolMom As Single
        Dim nrigMom As Short
        Dim drigMom As Short
        Dim dtestaMom As Single
        Dim dbordoMom As Single
        Dim hMatriceInf As Single
        Dim hMatriceSup As Single
        Dim ncolTag As Short
        Dim dcolTag As Single
        Dim nrigTag As Short
        Dim drigTag As Short
        Dim dtestaTag As Single
        Dim hMatriceTag As Single
        Dim tipoPiastra As A41_Joint_vitiTuttoFiletto.tipiPiastra
    End Structure

#Region "giuntoGinocchio"

    ''' <summary>
    ''' Rebuilds the whole viewport for one joint, so any earlier blocks, layers and entities are
    ''' discarded first. The pins and plates are added only if every size they depend on is nonzero.
    ''' </summary>
    Public Sub GraficaGiuntoGINOCCHIO(SW As devDept.Eyeshot.ViewportLayout, ByVal tmpFerramenta As A7_Joint_GiuntoAginocchio.dati_giuntoGINOCCHIO, Optional zoomExt3D As Boolean = False)

        Dim connettori2D As passaConnettori

        SW.Clear()
        SW.Blocks.Clear()
        SW.Layers.Clear()
        SW.Entities.Clear()
        SW.OriginSymbol.Visible = False
        SW.Grid.Visible = False

        Dim b1 As Single
        Dim h1 As Single
        Dim d1 As Single
        Dim h1Fin As Single
        Dim Trave_1 As New Joint_Grafica3D.solido
        Dim Trave_2 As New Joint_Grafica3D.solido

        ' Section sizes are floored at 80 so that tiny or missing sizes still draw. d1 is the
        ' drawn beam length. For example, h1 = 200 gives 300, while na1m = 3, a1m = 60, a3m = 80
        ' gives 180 + 80 + 280 = 540, so d1 = 540.
        b1 = Math.Max(tmpFerramenta.b1, 80)
        h1 = Math.Max(tmpFerramenta.h1, 80)
        d1 = Math.Max(tmpFerramenta.h1 * 1.5, tmpFerramenta.na1m * tmpFerramenta.a1m + tmpFerramenta.a3m + (tmpFerramenta.a1m + tmpFerramenta.a3m) * 2)


        ' Fallback length for when both candidates above come out as zero.
        If d1 = 0 Then d1 = 500

        ' The beam width is reused as the pin length, so each pin spans the full width.
        h1Fin = b1
        Select Case tmpFerramenta.tipoGiunto
            Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio

                ' For the knee joint, each beam is tilted by half the knee angle in opposite
                ' senses, starting from x = -d1 and x = 0 respectively.
                Trave_1 = Joint_3D_generali.creaTrave(b1, h1, d1, Joint_Grafica3D.direzione.Xangolato, -d1, 0, h1, 0, -tmpFerramenta.ang1 / 2, 0, "Trv_1")
                Trave_2 = Joint_3D_generali.creaTrave(b1, h1, d1, Joint_Grafica3D.direzione.Xangolato, 0, 0, h1, 0, tmpFerramenta.ang1 / 2, 0, "Trv_2")

                ' The cutting planes both pass through x = 0 but have opposite normals, so the two
                ' tilted beams are trimmed on opposite sides and meet along that vertical plane.
                Trave_1.elementoSolido.CutBy(New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0, 0, 0), devDept.Geometry.Vector3D.AxisX))
                Trave_2.elementoSolido.CutBy(New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0, 0, 0), New devDept.Geometry.Vector3D(New devDept.Geometry.Point3D(0, 0, 0), New devDept.Geometry.Point3D(-1, 0, 0))))

                ' Lifts both beams by h1/cos(a/2) - h1, with the angle converted from degrees. For
                ' example, ang1 = 60 and h1 = 200 give 200/0.866 - 200 ≈ 30.9.
                Trave_1.elementoSolido.Translate(0, 0, h1 / Math.Cos(tmpFerramenta.ang1 / 2 * CSng(Math.PI / 180)) - h1)
                Trave_2.elementoSolido.Translate(0, 0, h1 / Math.Cos(tmpFerramenta.ang1 / 2 * CSng(Math.PI / 180)) - h1)
            ' Straight joint: the same two beams without tilt or cut, butting at x = 0.
            Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoRetto
                Trave_1 = Joint_3D_generali.creaTrave(b1, h1, d1, Joint_Grafica3D.direzione.Xangolato, -d1, 0, h1, 0, 0, 0, "Trv_1")
                Trave_2 = Joint_3D_generali.creaTrave(b1, h1, d1, Joint_Grafica3D.direzione.Xangolato, 0, 0, h1, 0, 0, 0, "Trv_2")
        End Select

        ' Layers are registered first so that each solid can be added with its layer index.
        Trave_1.nlay = SW.Layers.Add(Trave_1.lay)
        Trave_2.nlay = SW.Layers.Add(Trave_2.lay)

        SW.Entities.Add(Trave_1.elementoSolido, Trave_1.nlay)
        SW.Entities.Add(Trave_2.elementoSolido, Trave_2.nlay)

        Dim mostraAncoraggi As Boolean = True

        ' Any zero size below turns mostraAncoraggi off, so incomplete data draws the beams only.
        connettori2D.htrave = tmpFerramenta.h1
        connettori2D.angolo = tmpFerramenta.ang1
        connettori2D.d = tmpFerramenta.dC
        If tmpFerramenta.dC = 0 Then mostraAncoraggi = False

        connettori2D.sp = tmpFerramenta.spLame
        If tmpFerramenta.spLame = 0 Then mostraAncoraggi = False

        connettori2D.ncolMom = tmpFerramenta.na1m
        If tmpFerramenta.na1m = 0 Then mostraAncoraggi = False
        ' Margins equal twice the hole diameter; for example, dC = 12 gives 24.
        connettori2D.bordoX = 2 * tmpFerramenta.dC
        connettori2D.bordoY = 2 * tmpFerramenta.dC
        connettori2D.dcolMom = tmpFerramenta.a1m
        If tmpFerramenta.a1m = 0 Then mostraAncoraggi = False
        connettori2D.nrigMom = tmpFerramenta.na2m
        If tmpFerramenta.na2m = 0 Then mostraAncoraggi = False

        connettori2D.drigMom = tmpFerramenta.a2m
        If tmpFerramenta.a2m = 0 Then mostraAncoraggi = False

        ' Only the straight and distributed-H plate types fill the middle group. For
        ' ginocchioDistribuzioneO, the Tag fields keep their default zero and are not checked.
        Select Case tmpFerramenta.TipoPiastra
            Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DrittaSciolta,
                   A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DritaUnica,
                   A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                connettori2D.ncolTag = tmpFerramenta.na1t
                If tmpFerramenta.na1t = 0 Then mostraAncoraggi = False
                connettori2D.dcolTag = tmpFerramenta.a1t
                If tmpFerramenta.a1t = 0 Then mostraAncoraggi = False
                connettori2D.nrigTag = tmpFerramenta.na2t
                If tmpFerramenta.na2t = 0 Then mostraAncoraggi = False
                connettori2D.drigTag = tmpFerramenta.a2t
                If tmpFerramenta.a2t = 0 Then mostraAncoraggi = False
                connettori2D.dtestaTag = tmpFerramenta.a3t
                If tmpFerramenta.a3t = 0 Then mostraAncoraggi = False
                ' Centres the middle group on mid-depth. For example, h1 = 300, na2t = 3, a2t = 50
                ' gives 150 - 50 = 100, so the rows sit at 100, 150 and 200.
                connettori2D.hMatriceTag = tmpFerramenta.h1 / 2 - (tmpFerramenta.na2t - 1) / 2 * tmpFerramenta.a2t
                If connettori2D.hMatriceTag = 0 Then mostraAncoraggi = False

            Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneO

        End Select

        connettori2D.dtestaMom = tmpFerramenta.a3m
        If tmpFerramenta.a3m = 0 Then mostraAncoraggi = False

        ' The lower group's first row sits a4m above the bottom. hMatriceSup places the upper
        ' group so that its last row is a4m below the top: h1 = 300, a4m = 40, a2m = 40, na2m = 2
        ' gives 220, with rows at 220 and 260.
        connettori2D.hMatriceInf = tmpFerramenta.a4m
        connettori2D.dbordoMom = tmpFerramenta.a4m
        If tmpFerramenta.a4m = 0 Then mostraAncoraggi = False
        connettori2D.hMatriceSup = tmpFerramenta.h1 - tmpFerramenta.a4m - tmpFerramenta.a2m * (tmpFerramenta.na2m - 1)
        If connettori2D.hMatriceSup = 0 Then mostraAncoraggi = False

        ' Stored into the passaConnettori enumeration field, which graficaPiastra compares against
        ' sciolta and unica.
        connettori2D.tipoPiastra = tmpFerramenta.TipoPiastra

        If mostraAncoraggi Then
            ' Pins use the joint's hole diameter dC and the beam width as their length.
            creaAncoraggiGINOCCHIO(SW, tmpFerramenta, tmpFerramenta.dC, h1Fin)
            ' Both joint types place the plate block in the same way; graficaPiastra picks the
            ' plate geometry from tipoGiunto.
            Select Case tmpFerramenta.tipoGiunto


                Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoRetto

                    Dim BlockAncoranti As devDept.Eyeshot.Block = graficaPiastra(tmpFerramenta, connettori2D, tmpFerramenta.tipoGiunto)
                    SW.Blocks.Add("piastra", BlockAncoranti)

                    Dim laySc As Short
                    laySc = SW.Layers.Add("layScarpa", Color.Ivory)
                    Dim br1, br2 As devDept.Eyeshot.Entities.BlockReference
                    ' A single plate sits at y = 0, while two plates sit spLegnoInterno / 2 either
                    ' side of it.
                    Select Case tmpFerramenta.noLame
                        Case 1
                            br1 = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Piastra", 0)
                            SW.Entities.Add(br1)
                        Case 2
                            br1 = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, -tmpFerramenta.spLegnoInterno / 2, 0), "Piastra", 0)
                            br2 = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, tmpFerramenta.spLegnoInterno / 2, 0), "Piastra", 0)

                            SW.Entities.Add(br1)
                            SW.Entities.Add(br2)

                        Case Else
                            Stop
                    End Select

                Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio

                    Dim BlockAncoranti As devDept.Eyeshot.Block = graficaPiastra(tmpFerramenta, connettori2D, tmpFerramenta.tipoGiunto)
                    SW.Blocks.Add("piastra", BlockAncoranti)
                    Dim laySc As Short
                    laySc = SW.Layers.Add("layScarpa", Color.Ivory)
                    Dim br1, br2 As devDept.Eyeshot.Entities.BlockReference
                    Select Case tmpFerramenta.noLame
                        Case 1
                            br1 = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Piastra", 0)
                            SW.Entities.Add(br1)
                        Case 2
                            br1 = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, -tmpFerramenta.spLegnoInterno / 2, 0), "Piastra", 0)
                            br2 = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, tmpFerramenta.spLegnoInterno / 2, 0), "Piastra", 0)

                            SW.Entities.Add(br1)
                            SW.Entities.Add(br2)

                        Case Else
                            Stop
                    End Select

            End Select
        End If

        ' Requests a redraw after all entities have been added.
        SW.Invalidate()

        Try
            If A1_Joint_connettori.rimaniSu3D = True Then
            Else
            End If

            ' When requested, switches to a preset view and fits every entity in the viewport. Any
            ' exception raised in this block is ignored.
            If zoomExt3D = True Then
                SW.SetView(CType(8, devDept.Eyeshot.viewType))
                SW.ZoomFit()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Defines the pin block once, then places two references for each connector in the right-hand
    ''' layout: one at the layout point and one mirrored to -X. With zero connectors, both arrays
    ''' are empty and the loop adds nothing.
    ''' </summary>
    Public Sub creaAncoraggiGINOCCHIO(SW As devDept.Eyeshot.ViewportLayout, ByVal connettori As A7_Joint_GiuntoAginocchio.dati_giuntoGINOCCHIO, ByVal diametro As Single, ByVal lungh As Single)

        Dim BlockAncoranti As devDept.Eyeshot.Block = Joint_Grafica3D.creaPerno(diametro, lungh, Color.DarkGray)

        SW.Blocks.Add("connettore", BlockAncoranti)

        Dim layP As Short
        layP = SW.Layers.Add("layConnettore", Color.Green)

        Dim br1DX(connettori.geometriaConnettoriDX.numeroConnettori - 1) As devDept.Eyeshot.Entities.BlockReference
        Dim br1SX(connettori.geometriaConnettoriDX.numeroConnettori - 1) As devDept.Eyeshot.Entities.BlockReference
        Dim xy As devDept.Geometry.Point3D


        For Ncon = 0 To connettori.geometriaConnettoriDX.numeroConnettori - 1
            br1DX(Ncon) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Connettore", 0)
            ' The rotation must come before the translation, because Rotate acts about the origin;
            ' translating first would swing the pin away from its position.
            br1DX(Ncon).Rotate(Math.PI * 3 / 2, devDept.Geometry.Vector3D.AxisX)
            ' The layout's 2D Y becomes the world elevation Z. The Y offset of -lungh/2 shifts the
            ' pin by half its length across the width.
            xy = New devDept.Geometry.Point3D(connettori.geometriaConnettoriDX.XY(Ncon).X, -lungh / 2, connettori.geometriaConnettoriDX.XY(Ncon).Y)
            br1DX(Ncon).Translate(xy.X, xy.Y, xy.Z)
            SW.Entities.Add(br1DX(Ncon))

            br1SX(Ncon) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Connettore", 0)
            br1SX(Ncon).Rotate(Math.PI * 3 / 2, devDept.Geometry.Vector3D.AxisX)
            ' Same pin with X negated, mirroring the layout for the beam on the other side of x =
            ' 0.
            xy = New devDept.Geometry.Point3D(-connettori.geometriaConnettoriDX.XY(Ncon).X, -lungh / 2, connettori.geometriaConnettoriDX.XY(Ncon).Y)
            br1SX(Ncon).Translate(xy.X, xy.Y, xy.Z)
            SW.Entities.Add(br1SX(Ncon))
        Next

    End Sub

    ''' <summary>
    ''' Builds the plate block for the given joint type. Any type other than the two handled ones
    ''' returns an empty block.
    ''' </summary>
    Public Function graficaPiastra(ByVal ArchivioGinocchio As A7_Joint_GiuntoAginocchio.dati_giuntoGINOCCHIO, connettori As passaConnettori, ByVal tipoGiunto As A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO) As devDept.Eyeshot.Block

        Dim Piastra3D As New devDept.Eyeshot.Block

        Dim hAncRamo As Single
        Dim largaAncRamo As Single
        Dim Punto As devDept.Geometry.Point2D

        Select Case tipoGiunto
            Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoRetto

                ' Strip height is the row spread plus a margin at top and bottom, and strip width
                ' is mirrored about x = 0. For example, ncolMom = 3, dcolMom = 60, dtestaMom = 80,
                ' bordoX = 24 gives (120 + 80 + 24) × 2 = 448.
                hAncRamo = (connettori.nrigMom - 1) * connettori.drigMom + connettori.bordoY * 2
                largaAncRamo = ((connettori.ncolMom - 1) * connettori.dcolMom + connettori.dtestaMom + connettori.bordoX) * 2


                Dim hAncMat As Single
                Dim widthMatrice As Single
                Dim hBordo As Single

                ' A loose plate is sized from its own bolt rows. A single plate instead fills the
                ' gap between the two moment strips.
                Select Case connettori.tipoPiastra
                    Case A41_Joint_vitiTuttoFiletto.tipiPiastra.sciolta
                        hAncMat = (connettori.nrigTag - 1) * connettori.drigTag + connettori.bordoY * 2
                        widthMatrice = ((connettori.ncolTag - 1) * connettori.dcolTag + connettori.dtestaTag + connettori.bordoX) * 2
                        hBordo = connettori.bordoY

                    Case A41_Joint_vitiTuttoFiletto.tipiPiastra.unica
                        Dim hAncTag As Single
                        hAncTag = (connettori.nrigTag - 1) * connettori.drigTag + connettori.bordoY * 2

                        ' The upper strip starts at hMatriceSup - bordoY and the lower strip ends
                        ' at hMatriceInf - bordoY + hAncRamo. Their difference is exactly
                        ' hMatriceSup - hMatriceInf - hAncRamo.
                        hAncMat = connettori.hMatriceSup - connettori.hMatriceInf - hAncRamo
                        widthMatrice = ((connettori.ncolTag - 1) * connettori.dcolTag + connettori.dtestaTag + connettori.bordoX) * 2
                        ' The spare height beyond the middle group is split evenly above and below
                        ' it, so the group stays centred in the plate.
                        hBordo = (hAncMat - hAncTag) / 2 + connettori.bordoY
                End Select

                Dim colorL As Color = Color.DarkGray

                Dim SolidoCerniera As devDept.Eyeshot.Entities.Solid

                ' CreateBox grows from the origin, so the shift centres the strip in X and in
                ' thickness, leaving its bottom at z = 0.
                SolidoCerniera = devDept.Eyeshot.Entities.Solid.CreateBox(largaAncRamo, connettori.sp, hAncRamo)
                SolidoCerniera.ColorMethod = CType(0, devDept.Eyeshot.Entities.colorMethodType)
                SolidoCerniera.Color = colorL
                SolidoCerniera.Translate(-largaAncRamo / 2, -connettori.sp / 2, 0)

                ' Holes are drilled in the strip's local frame, mirrored at ±(dtestaMom + column ×
                ' dcolMom), with the first row at z = bordoY.
                For Ncon = 0 To connettori.ncolMom - 1
                    For Nrig = 0 To connettori.nrigMom - 1
                    Punto = New devDept.Geometry.Point2D(connettori.dtestaMom + Ncon * connettori.dcolMom, connettori.bordoY + Nrig * connettori.drigMom)
                    SolidoCerniera = Joint_3D_generali.creaforo(SolidoCerniera, Punto, connettori.d, connettori.bordoY)

                    Punto = New devDept.Geometry.Point2D(-(connettori.dtestaMom + Ncon * connettori.dcolMom), connettori.bordoY + Nrig * connettori.drigMom)
                    SolidoCerniera = Joint_3D_generali.creaforo(SolidoCerniera, Punto, connettori.d, connettori.bordoY)
                    Next
                Next

                Dim SolidoCerniera2, solidoPiastraSX As devDept.Eyeshot.Entities.Solid

                ' Cloned after drilling, so both strips carry the same hole pattern.
                SolidoCerniera2 = SolidoCerniera.Clone

                solidoPiastraSX = devDept.Eyeshot.Entities.Solid.CreateBox(widthMatrice, connettori.sp, hAncMat)
                solidoPiastraSX.ColorMethod = CType(0, devDept.Eyeshot.Entities.colorMethodType)
                solidoPiastraSX.Color = colorL
                solidoPiastraSX.Translate(-widthMatrice / 2, -connettori.sp / 2, 0)

                ' Shifting by height - bordoY moves the first hole row to hMatriceSup, and for the
                ' clone to hMatriceInf.
                SolidoCerniera.Translate(0, 0, connettori.hMatriceSup - connettori.bordoY)
                SolidoCerniera2.Translate(0, 0, connettori.hMatriceInf - connettori.bordoY)
                solidoPiastraSX.Translate(0, 0, connettori.hMatriceTag - hBordo)

                Piastra3D.Entities.Add(SolidoCerniera)
                Piastra3D.Entities.Add(SolidoCerniera2)
                Piastra3D.Entities.Add(solidoPiastraSX)

                Return Piastra3D

            ' Knee plate: an outline taken from the joint's stored plate points, extruded 1 unit
            ' along Y. Any exception leaves the block with whatever was added before it.
            Case A7_Joint_GiuntoAginocchio.TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio
                Try


                    Dim puntiLimite(4) As devDept.Geometry.Point3D

                    puntiLimite(0) = ArchivioGinocchio.Piastra.PuntiPia(0)
                    puntiLimite(1) = ArchivioGinocchio.Piastra.PuntiPia(1)
                    puntiLimite(2) = ArchivioGinocchio.Piastra.PuntiPia(2)
                    puntiLimite(3) = ArchivioGinocchio.Piastra.PuntiPia(3)
                    puntiLimite(4) = ArchivioGinocchio.Piastra.PuntiPia(4)

                    ' Four lines close a quadrilateral through the first four points.
                    Dim p As New devDept.Eyeshot.Entities.CompositeCurve(New devDept.Eyeshot.Entities.ICurve() _
                                           {New devDept.Eyeshot.Entities.Line(puntiLimite(0), puntiLimite(1)),
                                            New devDept.Eyeshot.Entities.Line(puntiLimite(1), puntiLimite(2)),
                                            New devDept.Eyeshot.Entities.Line(puntiLimite(2), puntiLimite(3)),
                                            New devDept.Eyeshot.Entities.Line(puntiLimite(3), puntiLimite(0))})

                    Dim pDestra As devDept.Eyeshot.Entities.Solid

                    ' Extrude the planar curve creating a solid.
                    pDestra = devDept.Eyeshot.Entities.Solid.Extrude(p, 1, devDept.Geometry.Vector3D.AxisY, True)
                    pDestra.ColorMethod = CType(0, devDept.Eyeshot.Entities.colorMethodType)
                    pDestra.Color = Color.DimGray

                    Dim pSinistra As devDept.Eyeshot.Entities.Solid

                    ' Drills a hole of diameter dC at each right-hand connector position.
                    For Ncon = 0 To ArchivioGinocchio.geometriaConnettoriDX.numeroConnettori - 1
                        pDestra = Joint_3D_generali.creaforo(pDestra, ArchivioGinocchio.geometriaConnettoriDX.XY(Ncon), ArchivioGinocchio.dC, ArchivioGinocchio.b1)
                        pDestra = Joint_3D_generali.creaforo(pDestra, ArchivioGinocchio.geometriaConnettoriDX.XY(Ncon), ArchivioGinocchio.dC, ArchivioGinocchio.b1)

                    Next


                    ' A half turn about Z maps (x, y) to (-x, -y). The copy therefore lands
                    ' mirrored on the other side of x = 0, and its thickness spans y = -1 to 0.
                    pSinistra = pDestra.Clone
                    pSinistra.Rotate(Math.PI, devDept.Geometry.Vector3D.AxisZ)

                    Piastra3D.Entities.Add(pDestra)
                    Piastra3D.Entities.Add(pSinistra)

                Catch

                End Try

        End Select


        ' Reached by the knee case and by any unhandled joint type.
        Return Piastra3D

    End Function


#End Region

End Module
