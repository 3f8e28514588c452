' Builds the Eyeshot 3D model of a timber joint: box solids for the main beam and for the
' secondary or end beams, then fastener block references placed on those solids, with holes cut
' into the solids where the fasteners pass. The beam functions only return a solido holding a
' Solid and a Layer, so the caller adds them to the viewport. The two anchoring routines do more.
' They register fastener blocks and the connector layer on the ViewportLayout and add one block
' reference per fastener. For pins and bolts they subtract cylinders from the beam solids, then
' swap each changed solid into the viewport's entity list at its stored index and layer. Those
' solids must already be in the viewport, with esiste, nEntity and nlay set before either
' anchoring routine runs.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry
Imports devDept.Graphics
Imports Microsoft.VisualBasic.ApplicationServices
Imports Ixvalio.GestioneFileVB6

Partial Module Joint_Grafica3D

    ''' <summary>
    ''' Builds an end beam as an L×b×h box, placed at (dx,dy,dz) and turned by rz (degrees, about Z)
    ''' and rx (degrees, about X). It is made semi-transparent, trimmed by the plane through the
    ''' origin with normal Y, and put on a new layer named lay.
    ''' </summary>
    Public Function creaTraveIntestata(ByVal b As Single, ByVal h As Single, ByVal L As Single, ByVal dir As Joint_Grafica3D.direzione _
                                       , dx As Single, dy As Single, dz As Single, rx As Single, ry As Single, rz As Single, lay As String) As Joint_Grafica3D.solido

        Dim res As New solido

        ' Only Xangolato and Yangolato assign elementoSolido; the Z case is empty and leaves it
        ' unset for the steps after the Select.
        Select Case dir
            Case direzione.Xangolato
                res.elementoSolido = Solid.CreateBox(CDbl(L), CDbl(b), CDbl(h))
                res.elementoSolido.Translate(dx, dy, dz)
                ' CreateBox puts a corner at the origin, so shifting by -b/2 in Y and -h in Z
                ' centres the width on dy and brings the top face down to dz.
                res.elementoSolido.Translate(0, -b / 2, -h)
                ' The pivot depends on the sign of rz: positive angles turn about x=-b/2 and
                ' negative ones about x=+b/2, both at height dz. Zero skips the turn. Degrees
                ' become radians, e.g. rz=30 gives 30·π/180 ≈ 0.5236.
                Select Case rz 'faccio un giro da asse "x" in giu di rz
                    Case 0
                    Case Is > 0
                        res.elementoSolido.Rotate(CDbl(rz * (PI / 180)), Vector3D.AxisZ, New Point3D(-b / 2, 0, dz))
                    Case Is < 0
                        res.elementoSolido.Rotate(CDbl(rz * (PI / 180)), Vector3D.AxisZ, New Point3D(b / 2, 0, dz))
                End Select
                ' The rx tilt comes after the Z turn and pivots on an X-parallel axis through
                ' height dz, so the top edge at dz stays put while the beam swings.
                res.elementoSolido.Rotate(CDbl(rx * (PI / 180)), Vector3D.AxisX, New Point3D(0, 0, dz))
            Case direzione.Yangolato
                res.elementoSolido = Solid.CreateBox(CDbl(L), CDbl(b), CDbl(h))
                ' Same centring as the X case, done in one translation, before the fixed turn
                ' about the Z axis through the origin (no centre is given) points the length along
                ' Y.
                res.elementoSolido.Translate(dx, dy - (b / 2), dz - h)
                res.elementoSolido.Rotate(4.71238899230957, Vector3D.AxisZ)
                Select Case rz 'faccio un giro da asse "x" in giu di rz
                    Case 0
                    Case Is > 0
                        res.elementoSolido.Rotate(CDbl(rz * (PI / 180)), Vector3D.AxisZ, New Point3D(-b / 2, 0, dz))
                    Case Is < 0
                        res.elementoSolido.Rotate(CDbl(rz * (PI / 180)), Vector3D.AxisZ, New Point3D(b / 2, 0, dz))
                End Select
                res.elementoSolido.Rotate(CDbl(rx * (PI / 180)), Vector3D.AxisX, New Point3D(0, 0, dz))
            Case direzione.Z

        End Select

        ' Colour is taken from the entity, not the layer. Alpha 50 makes end and secondary beams
        ' more see-through than the main beam, which uses 100.
        res.elementoSolido.ColorMethod = colorMethodType.byEntity
        res.elementoSolido.Color = Color.FromArgb(50, Color.BurlyWood)
        ' Cuts the solid with the plane y=0 through the world origin.
        res.elementoSolido.CutBy(New Plane(New Point3D(0, 0, 0), Vector3D.AxisY))

        res.lay = New Layer(lay)

        Return res
    End Function

    ''' <summary>
    ''' Main beam: an L×b×h box whose origin corner is moved to (dx,dy,dz), with no rotation, on the
    ''' fixed layer "Trv_princ".
    ''' </summary>
    Public Function creaTravePrincipale(ByVal b As Single, ByVal h As Single, ByVal L As Single, ByVal dx As Single, ByVal dy As Single, ByVal dz As Single) As Joint_Grafica3D.solido

        Dim res As New solido

        res.elementoSolido = Solid.CreateBox(L, b, h)
        res.elementoSolido.ColorMethod = colorMethodType.byEntity
        res.elementoSolido.Color = Color.FromArgb(100, Color.BurlyWood)
        res.elementoSolido.Translate(dx, dy, dz)
        res.lay = New Layer("Trv_princ")

        Return res
    End Function

    ''' <summary>
    ''' Secondary beam: a box lengthened by bordosup, oriented by dir, and placed against (dx,dy,dz)
    ''' on layer lay. bordolat widens it only in the Z case. A dir other than Y, menoY or Z leaves
    ''' elementoSolido unset.
    ''' </summary>
    Public Function creaTraveSecondaria(ByVal b As Single, ByVal h As Single, ByVal L As Single, ByVal dir As Joint_Grafica3D.direzione _
                                        , bordosup As Single, bordolat As Single, dx As Single, dy As Single, dz As Single, lay As String) As Joint_Grafica3D.solido
        Dim res As New solido

        ' L now includes bordosup, so every later use of L (box size and Z placement) already has
        ' the extra length.
        L += bordosup

        Select Case dir
            Case direzione.Y
                res.elementoSolido = Solid.CreateBox(CDbl(L), CDbl(b), CDbl(h))
                res.elementoSolido.Translate(dx, dy - (b / 2), dz - h)
                ' The Y and menoY cases place the box the same way and differ only in the fixed
                ' angle of the turn about the origin's Z axis, which sends the length to opposite
                ' sides.
                res.elementoSolido.Rotate(4.71238899230957, Vector3D.AxisZ)
            Case direzione.menoY
                res.elementoSolido = Solid.CreateBox(CDbl(L), CDbl(b), CDbl(h))
                res.elementoSolido.Translate(dx, dy - (b / 2), dz - h)
                res.elementoSolido.Rotate(1.5707963705062866, Vector3D.AxisZ)
            Case direzione.Z
                ' The vertical case widens the cross-section in X by bordolat, and the box's third
                ' dimension (the lengthened L) runs along Z.
                Dim bx As Single = b + bordolat
                res.elementoSolido = Solid.CreateBox(CDbl(bx), CDbl(h), CDbl(L))
                ' Centres the width on dx and puts the top at dz+bordosup. Example: original
                ' L=500, bordosup=20 gives L=520, so Z spans dz-500 to dz+20: the beam reaches 500
                ' below dz and 20 above it.
                res.elementoSolido.Translate(dx - (bx / 2), dy, dz - L + bordosup)
        End Select

        res.elementoSolido.ColorMethod = colorMethodType.byEntity
        res.elementoSolido.Color = Color.FromArgb(50, Color.BurlyWood)
        res.lay = New Layer(lay)

        Return res
    End Function


    ''' <summary>
    ''' Places pins and bolts at the explicit points in connettori, offset by P0, and drills them
    ''' through solidi(0) to solidi(2). Sizes come from ArchivioPiedePilastro. connettori must have
    ''' at least one element because index 0 is written first, and solidi must have at least three
    ''' entries.
    ''' </summary>
    Public Sub creaAncoraggiGenerico(ByVal SW As ViewportLayout, ByVal connettori As ConnettoriDisegno() _
                             , ByVal tipoColl As ModCalc.tipoCollegati, ByVal P0 As Point3D, ByVal spessoreTotale As Single _
                             , ByVal ang As Single, ByVal solidi As solido())

        Dim res As Boolean = True
        Dim rotzLoc As Single = Nothing
        ' The joint type sets the fastener axis angle used by every reference and hole below.
        ' AcciaioLegno gets its own angle. A type not listed leaves rotzLoc at 0.
        Select Case tipoColl '0 - Legno-Legno; 1 - Legno-Legno-Legno; 2 - Acc-Leg-Ass; 3 - Acc-Leg; 4 - Pan-Leg; 5 - Pan-Leg-Pan; 6 - Leg-Pan-Leg
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.AcciaioLegnoAcciaio _
                , ModCalc.tipoCollegati.LegnoAcciaioLegno, ModCalc.tipoCollegati.PannelloLegno, ModCalc.tipoCollegati.PannelloLegnoPannello _
                , ModCalc.tipoCollegati.LegnoPannelloLegno
                rotzLoc = 4.712389
            Case ModCalc.tipoCollegati.AcciaioLegno
                rotzLoc = 1.5707964
        End Select

        Dim connettoreLay As Short = SW.Layers.Add("layConnettore", Color.Green)

        Dim riferimentiBlocco(0 To connettori.Length - 1) As BlockReference

        riferimentiBlocco(0) = New BlockReference(New Point3D(0, 0, 0), "Connettore", 0)
        riferimentiBlocco(0).Rotate(4.71238898038469, Vector3D.AxisX)

        'creo il blocco del perno e del bullone
        Dim x As Single = P0.Y
        ' P0's components are used crosswise: the connector's X offset adds P0.X (z), its Y offset
        ' adds P0.Z (y), and its Z offset adds P0.Y (x).
        Dim y As Single = P0.Z
        Dim z As Single = P0.X

        Dim PernoV As Block = creaPerno(ArchivioPiedePilastro.Dperni, ArchivioPiedePilastro.Lperni, Color.Gray)
        ' Pin hole cutter: a 16-sided cylinder of the pin diameter, five pin lengths long, so it
        ' runs past the pin at both ends.
        Dim PernoVsolido As Solid = Solid.CreateCylinder(ArchivioPiedePilastro.Dperni / 2, ArchivioPiedePilastro.Lperni * 5, 16)
        Dim BulloneA As Block = creaBullone(ArchivioPiedePilastro.Dbulloni, ArchivioPiedePilastro.Lbulloni, Color.Gray, True _
                                                    , True, Int(ArchivioPiedePilastro.Dbulloni * 4) _
                                                    , Int(ArchivioPiedePilastro.Dbulloni * 0.4))
        Dim spessoreResto As Single = spessoreTotale
        ' Bolt recess cutter: its radius is 2×Dbulloni, matching the Dbulloni*4 width passed to
        ' creaBullone, and its height is the full thickness.
        Dim BulloneAcciaioSolid As Solid = Solid.CreateCylinder(ArchivioPiedePilastro.Dbulloni * 4 / 2, spessoreResto, 16)
        SW.Blocks.Add("perno", PernoV)
        SW.Blocks.Add("bullone", BulloneA)

        ' For each connector, the reference is first rotated onto the joint axis, then moved to
        ' its point, then turned by -ang degrees about Y. The matching hole cutter goes through
        ' the same steps, so hole and fastener line up.
        For nConnettore As Integer = 0 To connettori.Length - 1

            Select Case connettori(nConnettore).tipo
                Case ModCalc.tipoFerramenta.PernoAcciaio
                    riferimentiBlocco(nConnettore) = New BlockReference(New Point3D(0, 0, 0), "perno", 0)
                    riferimentiBlocco(nConnettore).Rotate(rotzLoc, Vector3D.AxisX)
                    ' The extra Y term centres the pin in the total thickness. Example:
                    ' spessoreTotale=120, Lperni=100 gives an offset of 10.
                    riferimentiBlocco(nConnettore).Translate(connettori(nConnettore).punto.X + z _
                                       , connettori(nConnettore).punto.Y + y + ((spessoreTotale - ArchivioPiedePilastro.Lperni) / 2) _
                                       , connettori(nConnettore).punto.Z + x)

                Case ModCalc.tipoFerramenta.Bullone, ModCalc.tipoFerramenta.BulloneCalibrato
                    riferimentiBlocco(nConnettore) = New BlockReference(New Point3D(0, 0, 0), "bullone", 0)
                    riferimentiBlocco(nConnettore).Rotate(rotzLoc, Vector3D.AxisX)
                    riferimentiBlocco(nConnettore).Translate(connettori(nConnettore).punto.X + z _
                                                                      , connettori(nConnettore).punto.Y + y + ArchivioPiedePilastro.incassoBulloni _
                                                                      , connettori(nConnettore).punto.Z + x)

            End Select
            ' Connector types other than pin or bolt create no reference in this loop, so this
            ' check stops an empty slot from being added.
            If Not IsNothing(riferimentiBlocco(nConnettore)) Then
                riferimentiBlocco(nConnettore).Rotate(-ang * (PI / 180), Vector3D.AxisY)
                SW.Entities.Add(riferimentiBlocco(nConnettore))
            End If

            'cerco le pareti
            If res Then
                ' Each Solid.Difference result replaces the solid only when it is not Nothing.
                ' Only its first piece is kept, and a failed subtraction leaves the solid as it
                ' was.
                Select Case connettori(nConnettore).tipo
                    Case ModCalc.tipoFerramenta.PernoAcciaio
                        Dim scavo As Solid = PernoVsolido.Clone
                        ' Moving the cylinder back by twice the connector length before rotating
                        ' makes it start behind the pin. Example: lunghezza=100 with Lperni=100
                        ' gives a cylinder from -200 to +300 along its axis.
                        scavo.Translate(0, 0, -2 * connettori(nConnettore).lunghezza)
                        scavo.Rotate(rotzLoc, Vector3D.AxisX)
                        scavo.Translate(connettori(nConnettore).punto.X + z, connettori(nConnettore).punto.Y + y, connettori(nConnettore).punto.Z + x)
                        scavo.Rotate(-ang * (PI / 180), Vector3D.AxisY)

                        If solidi(0).esiste Then
                            Dim sol() As Solid = Solid.Difference(solidi(0).elementoSolido, scavo)
                            If Not IsNothing(sol) Then
                                solidi(0).elementoSolido = sol(0)
                            End If
                        End If
                        If solidi(1).esiste Then
                            Dim sol() As Solid = Solid.Difference(solidi(1).elementoSolido, scavo)
                            If Not IsNothing(sol) Then
                                solidi(1).elementoSolido = sol(0)
                            End If
                        End If
                        If solidi(2).esiste Then
                            Dim sol() As Solid = Solid.Difference(solidi(2).elementoSolido, scavo)
                            If Not IsNothing(sol) Then
                                solidi(2).elementoSolido = sol(0)
                            End If
                        End If

                    Case ModCalc.tipoFerramenta.Bullone, ModCalc.tipoFerramenta.BulloneCalibrato
                        Dim scavo As Solid = BulloneAcciaioSolid.Clone
                        scavo.Rotate(rotzLoc, Vector3D.AxisX)
                        ' The recess is lowered by the full thickness and raised by
                        ' incassoBulloni, the same recess depth used to place the bolt block.
                        scavo.Translate(connettori(nConnettore).punto.X + z _
                                                , connettori(nConnettore).punto.Y + y - spessoreResto + ArchivioPiedePilastro.incassoBulloni, connettori(nConnettore).punto.Z + x)
                        scavo.Rotate(-ang * (PI / 180), Vector3D.AxisY)
                        ' A second copy, shifted along Y by the thickness plus the connector
                        ' length, cuts the recess at the other end of the bolt. Both copies are
                        ' subtracted from each existing solid.
                        Dim bulloneCentratoGiu As Solid = scavo.Clone
                        bulloneCentratoGiu.Translate(0, spessoreResto + connettori(nConnettore).lunghezza, 0)
                        If solidi(0).esiste Then
                            Dim sol() As Solid = Solid.Difference(solidi(0).elementoSolido, scavo)
                            If Not IsNothing(sol) Then
                                solidi(0).elementoSolido = sol(0)
                            End If
                            sol = Solid.Difference(solidi(0).elementoSolido, bulloneCentratoGiu)
                            If Not IsNothing(sol) Then
                                solidi(0).elementoSolido = sol(0)
                            End If
                        End If
                        If solidi(1).esiste Then
                            Dim sol() As Solid = Solid.Difference(solidi(1).elementoSolido, scavo)
                            If Not IsNothing(sol) Then
                                solidi(1).elementoSolido = sol(0)
                            End If
                            sol = Solid.Difference(solidi(1).elementoSolido, bulloneCentratoGiu)
                            If Not IsNothing(sol) Then
                                solidi(1).elementoSolido = sol(0)
                            End If
                        End If
                        If solidi(2).esiste Then
                            Dim sol() As Solid = Solid.Difference(solidi(2).elementoSolido, scavo)
                            If Not IsNothing(sol) Then
                                solidi(2).elementoSolido = sol(0)
                            End If
                            sol = Solid.Difference(solidi(2).elementoSolido, bulloneCentratoGiu)
                            If Not IsNothing(sol) Then
                                solidi(2).elementoSolido = sol(0)
                            End If
                        End If
                End Select
            End If
        Next

        ' The drilled solids replace the originals in the viewport: the old entity at nEntity is
        ' removed and the new solid is appended on layer nlay. The caller's nEntity values must
        ' point at those entities.
        If res Then
            If solidi(0).esiste Then
                SW.Entities.RemoveAt(solidi(0).nEntity)
                SW.Entities.Add(solidi(0).elementoSolido, solidi(0).nlay)
            End If
            If solidi(1).esiste Then
                SW.Entities.RemoveAt(solidi(1).nEntity)
                SW.Entities.Add(solidi(1).elementoSolido, solidi(1).nlay)
            End If
            If solidi(2).esiste Then
                SW.Entities.RemoveAt(solidi(2).nEntity)
                SW.Entities.Add(solidi(2).elementoSolido, solidi(2).nlay)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Places a grid of nrig×ncol identical fasteners of one type, centred on hsup in Z and turned
    ''' by ang degrees about Y. It adds a numbered label at each one and, for pins and bolts, drills
    ''' trave1, trave1a and trave2.
    ''' </summary>
    Public Sub creaAncoraggi(ByVal SW As ViewportLayout, ByVal tipoColl As ModCalc.tipoCollegati, ByVal tipo As ModCalc.tipoFerramenta _
                             , ByVal hsup As Single, ByVal ncol As Short, ByVal dcol As Single _
                             , ByVal nrig As Short, ByVal drig As Single, ByVal diametro As Single _
                             , ByVal lungh As Single, ByVal spessoreAncoratoDaYnullo As Single, ByVal spessorePerConnettore As Single _
                             , ByVal spessoreTotale As Single, ByVal ang As Single _
                             , Optional vite As Gestione_Archivi.CataloghiViti.viti = Nothing, Optional flagAngGraf As Boolean = False)

        Dim trave As Solid = Nothing
        Dim resTrave As Boolean = False
        ' A count of 0 is treated as 1, so the grid always has at least one row and one column and
        ' the offset formulas below stay valid.
        If ncol = 0 Then ncol = 1
        If nrig = 0 Then nrig = 1

        Dim tipoBlocco As Block = Nothing
        Dim spessoreBlocco As Single
        Dim rotzLoc As Single = Nothing
        ' Chooses the block geometry by fastener type. Only pins and bolts also set trave (the
        ' hole cutter) and resTrave, so nails, screws and staples are drawn without holes.
        Select Case tipo
            Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                tipoBlocco = creaChiodo(diametro, lungh)
            Case ModCalc.tipoFerramenta.vite
                tipoBlocco = creaVite(vite, 3, ModCalc.testa.svasata)
            Case ModCalc.tipoFerramenta.PernoAcciaio
                tipoBlocco = creaPerno(diametro, lungh, Color.Gray)
                ' The pin cutter is five pin lengths long, as in creaAncoraggiGenerico.
                trave = Solid.CreateCylinder(diametro / 2, lungh * 5, 16)
                resTrave = True

            Case ModCalc.tipoFerramenta.Bullone, ModCalc.tipoFerramenta.BulloneCalibrato
                Select Case tipoColl '0 - Legno-Legno; 1 - Legno-Legno-Legno; 2 - Acc-Leg-Ass; 3 - Acc-Leg; 4 - Pan-Leg; 5 - Pan-Leg-Pan; 6 - Leg-Pan-Leg
                    Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.LegnoAcciaioLegno _
                        , ModCalc.tipoCollegati.PannelloLegno, ModCalc.tipoCollegati.LegnoPannelloLegno
                        tipoBlocco = creaBullone(diametro, lungh, Color.Gray, True _
                                                    , True, Int(diametro * 4) _
                                                    , Int(diametro * 0.4))
                        spessoreBlocco = spessoreTotale
                        Dim spessoreResto As Single = spessoreTotale
                        ' Bolt recess cutter with radius 2×diametro and height spessoreTotale.
                        ' spessoreBlocco keeps that height for placing the cutters later.
                        trave = Solid.CreateCylinder(diametro * 4 / 2, spessoreResto, 16)
                        resTrave = True

                    Case ModCalc.tipoCollegati.AcciaioLegno '3 - Acc-Leg
                        ' Steel-timber joints use a bolt block built with False as its first flag,
                        ' while the other timber and panel cases pass True.
                        tipoBlocco = creaBullone(diametro, lungh, Color.Gray, False, True, Int(diametro * 4), Int(diametro * 0.4))
                        spessoreBlocco = spessoreTotale
                        Dim spessoreResto As Single = spessoreTotale
                        trave = Solid.CreateCylinder(diametro * 4 / 2, spessoreResto, 16)
                        resTrave = True

                    Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                        tipoBlocco = creaBullone(diametro, lungh, Color.Gray, False, False, 0, 0)
                        spessoreBlocco = spessoreTotale
                        Dim spessoreResto As Single = spessoreTotale
                        trave = Solid.CreateCylinder(diametro * 4 / 2, spessoreResto, 16)
                        resTrave = True
                    Case ModCalc.tipoCollegati.PannelloLegnoPannello
                        tipoBlocco = creaBullone(diametro, lungh, Color.Gray, True _
                                                    , True, Int(diametro * 4) _
                                                    , Int(diametro * 0.4))
                        spessoreBlocco = spessoreTotale
                        Dim spessoreResto As Single = spessoreTotale
                        trave = Solid.CreateCylinder(diametro * 4 / 2, spessoreResto, 16)
                        resTrave = True
                    Case Else
                        Stop

                End Select
            Case ModCalc.tipoFerramenta.Cambretta
                tipoBlocco = creaGraffa(diametro, lungh, flagAngGraf)
            Case ModCalc.tipoFerramenta.caviglia
                Stop
        End Select


        ' Same axis angle choice as in creaAncoraggiGenerico. It must be set before the loop
        ' because each reference and each cutter is rotated by it.
        Select Case tipoColl '0 - Legno-Legno; 1 - Legno-Legno-Legno; 2 - Acc-Leg-Ass; 3 - Acc-Leg; 4 - Pan-Leg; 5 - Pan-Leg-Pan; 6 - Leg-Pan-Leg
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.AcciaioLegnoAcciaio _
                , ModCalc.tipoCollegati.LegnoAcciaioLegno, ModCalc.tipoCollegati.PannelloLegno, ModCalc.tipoCollegati.PannelloLegnoPannello _
                , ModCalc.tipoCollegati.LegnoPannelloLegno
                rotzLoc = 4.712389
            Case ModCalc.tipoCollegati.AcciaioLegno
                rotzLoc = 1.5707964
        End Select
        SW.Blocks.Add("connettore", tipoBlocco)
        'chiodi
        Dim connettoreLay As Short = SW.Layers.Add("layConnettore", Color.Green)

        Dim riferimentiBlocco(0 To nrig, 0 To ncol) As BlockReference

        riferimentiBlocco(0, 0) = New BlockReference(New Point3D(0, 0, 0), "Connettore", 0)
        riferimentiBlocco(0, 0).Rotate(4.71238898038469, Vector3D.AxisX)


        ' The offsets centre the grid. Example: ncol=3, dcol=20 gives offc=20, so tz is hsup+20,
        ' hsup, hsup-20. nrig=2, drig=30 gives offr=-15, so tx is -15 and +15.
        Dim offc As Single = dcol * (ncol - 1) / 2
        Dim offr As Single = -drig * (nrig - 1) / 2
        Dim NFiglY As Short = -1
        Dim flagEt As Boolean = True
        ' Rows are the outer loop and columns the inner one, so NFiglY numbers the fasteners 0, 1,
        ' 2… row by row, and that number becomes the label text.
        For xi As Integer = 0 To nrig - 1
            For xj As Integer = 0 To ncol - 1
                NFiglY += 1
                riferimentiBlocco(xi, xj) = New BlockReference(New Point3D(0, 0, 0), "Connettore", 0)
                riferimentiBlocco(xi, xj).Rotate(rotzLoc, Vector3D.AxisX)

                ' Every fastener sits at the same depth ty, set by the anchored thickness plus the
                ' connector's own thickness. Only tx and tz change across the grid.
                Dim tx As Single = xi * drig + offr
                Dim ty As Single = -spessoreAncoratoDaYnullo - spessorePerConnettore
                Dim tz As Single = -xj * dcol + hsup + offc
                riferimentiBlocco(xi, xj).Translate(tx, ty, tz)
                ' The -ang turn about the world Y axis comes after the translation, so the whole
                ' grid turns with the member around the origin.
                riferimentiBlocco(xi, xj).Rotate(-ang * (PI / 180), Vector3D.AxisY)

                SW.Entities.Add(riferimentiBlocco(xi, xj))

                If flagEt Then


                    'creo l'etichetta
                    Dim txRuotato As Double = Math.Cos(ang * (PI / 180)) * tx - Math.Sin(ang * (PI / 180)) * tz
                    ' The label point is found by hand rather than by transforming the reference.
                    ' It applies the same Y rotation to (tx, tz), e.g. ang=90 gives x=-tz, z=tx,
                    ' so the leader tip falls on the fastener.
                    Dim tzRuotato As Double = Math.Sin(ang * (PI / 180)) * tx + Math.Cos(ang * (PI / 180)) * tz
                    Dim P0 As New Point3D(txRuotato, ty, tzRuotato)
                    ' Format with "0" writes the index as a whole number with no padding.
                    Dim tt As String = Format(NFiglY, "0")
                    Dim etic As New LeaderAndText(P0, tt, New Font("Tahoma", 10), Color.Black, New Vector2D(10, 20))
                    SW.Labels.Add(etic)

                End If

                'cerco le pareti
                If resTrave Then
                    ' The cutters use the same row/column position as the block but without
                    ' spessorePerConnettore in Y, so the hole starts at the anchored face.
                    Select Case tipo
                        Case ModCalc.tipoFerramenta.PernoAcciaio
                            Dim scavo As Solid = trave.Clone
                            ' The pin cutter is moved back by 2×lungh along its axis so that,
                            ' being 5×lungh long, it spans from -2L to +3L around the pin.
                            scavo.Translate(0, 0, -2 * lungh)
                            scavo.Rotate(rotzLoc, Vector3D.AxisX)
                            scavo.Translate(xi * drig + offr, -spessoreAncoratoDaYnullo, -xj * dcol + hsup + offc)
                            scavo.Rotate(-ang * (PI / 180), Vector3D.AxisY)

                            If trave1.esiste Then
                                Dim sol() As Solid = Solid.Difference(trave1.elementoSolido, scavo)
                                If Not IsNothing(sol) Then
                                    trave1.elementoSolido = sol(0)
                                End If
                            End If
                            If trave1a.esiste Then
                                Dim sol() As Solid = Solid.Difference(trave1a.elementoSolido, scavo)
                                If Not IsNothing(sol) Then
                                    trave1a.elementoSolido = sol(0)
                                End If
                            End If
                            If trave2.esiste Then
                                Dim sol() As Solid = Solid.Difference(trave2.elementoSolido, scavo)
                                If Not IsNothing(sol) Then
                                    trave2.elementoSolido = sol(0)
                                End If
                            End If

                        Case ModCalc.tipoFerramenta.Bullone, ModCalc.tipoFerramenta.BulloneCalibrato
                            ' Bolt recess: the cutter sits spessoreBlocco below the anchored face.
                            ' Its copy, shifted by spessoreBlocco+lungh, makes the second recess
                            ' at the far end of the bolt.
                            Dim scavo As Solid = trave.Clone
                            scavo.Rotate(rotzLoc, Vector3D.AxisX)
                            scavo.Translate(xi * drig + offr, -spessoreAncoratoDaYnullo - spessoreBlocco, -xj * dcol + hsup + offc)
                            scavo.Rotate(-ang * (PI / 180), Vector3D.AxisY)
                            Dim bulloneCentratoGiu As Solid = scavo.Clone
                            bulloneCentratoGiu.Translate(0, spessoreBlocco + lungh, 0)
                            ' Each of the three solids is cut only if its esiste flag is set. A
                            ' Nothing result keeps the solid unchanged, and only the first piece
                            ' of a split result is kept.
                            If trave1.esiste Then
                                Dim sol() As Solid = Solid.Difference(trave1.elementoSolido, scavo)
                                If Not IsNothing(sol) Then
                                    trave1.elementoSolido = sol(0)
                                End If
                                sol = Solid.Difference(trave1.elementoSolido, bulloneCentratoGiu)
                                If Not IsNothing(sol) Then
                                    trave1.elementoSolido = sol(0)
                                End If
                            End If
                            If trave1a.esiste Then
                                Dim sol() As Solid = Solid.Difference(trave1a.elementoSolido, scavo)
                                If Not IsNothing(sol) Then
                                    trave1a.elementoSolido = sol(0)
                                End If
                                sol = Solid.Difference(trave1a.elementoSolido, bulloneCentratoGiu)
                                If Not IsNothing(sol) Then
                                    trave1a.elementoSolido = sol(0)
                                End If
                            End If
                            If trave2.esiste Then
                                Dim sol() As Solid = Solid.Difference(trave2.elementoSolido, scavo)
                                If Not IsNothing(sol) Then
                                    trave2.elementoSolido = sol(0)
                                End If
                                sol = Solid.Difference(trave2.elementoSolido, bulloneCentratoGiu)
                                If Not IsNothing(sol) Then
                                    trave2.elementoSolido = sol(0)
                                End If
                            End If
                    End Select
                End If
            Next
        Next

        ' With resTrave set, each existing solid is removed at its nEntity index and its drilled
        ' version is appended on its nlay layer, so the viewport shows the holes.
        If resTrave Then
            If trave1.esiste Then
                SW.Entities.RemoveAt(trave1.nEntity)
                SW.Entities.Add(trave1.elementoSolido, trave1.nlay)
            End If
            If trave1a.esiste Then
                SW.Entities.RemoveAt(trave1a.nEntity)
                SW.Entities.Add(trave1a.elementoSolido, trave1a.nlay)
            End If
            If trave2.esiste Then
                SW.Entities.RemoveAt(trave2.nEntity)
                SW.Entities.Add(trave2.elementoSolido, trave2.nlay)
            End If
        End If


    End Sub

End Module
