' Builds two Eyeshot 3D scenes of timber joints, each first clearing what the viewport showed
' before. A_disegna_GIUNTOANGOLARE draws an angled joint of three members, two side members
' flanking a middle one. It trims each member against a large box built from the other member's
' geometry using Boolean differences, then adds the connectors when a count is set.
' A_disegnaGiuntoCorrente draws a main member with an inclined secondary beam, places screw block
' references according to the anchorage layout, and adds a chain of linear dimensions along X plus
' red force arrows. pariDispari classifies a dimension index so that neighbouring dimension texts
' are staggered, and both drawing routines end with Invalidate and a guarded ZoomFit.
Partial Module Joint_Grafica3D


    ''' <summary>
    ''' Resets the viewport fully, blocks and layers included, so repeated calls redraw from
    ''' scratch. Sizes come from connessione: Gb/Gh for the two side members, Gb1/Gh1 for the middle
    ''' one, and Ga1 and Ga2 are angles in degrees.
    ''' </summary>
    Public Sub A_disegna_GIUNTOANGOLARE(ByVal VP As devDept.Eyeshot.ViewportLayout, ByVal connessione As Dichiarazioni.dati_GIUNTOANGOLARE, Optional ByVal numeraConnettori As Boolean = False)
        Dim g As Graphics = VP.CreateGraphics()
        g.Dispose()
        VP.Clear()
        VP.Entities.Clear()
        VP.Blocks.Clear()
        VP.Layers.Clear()
        VP.Shaded.ShadowMode = devDept.Eyeshot.shadowType.None
        VP.DisplayMode = devDept.Eyeshot.displayType.Shaded
        VP.OriginSymbol.Visible = False
        VP.Grid.Visible = False
        'trava principale

        Dim bp As Single
        Dim hp As Single
        Dim hpForo As Single = 300
        Dim materialeTrave1 As tipoMaterialeDisegno
        Dim materialeTrave2 As tipoMaterialeDisegno

        bp = tornaNonZero(connessione.Gb, 20)
        hp = tornaNonZero(connessione.Gh, hpForo)
        Dim prof1Trave As Single = bp
        Dim altTrave1Effettiva As Single = hp
        Dim prof1aTrave As Single = bp
        Dim altTrave1aEffettiva As Single = hp
        ' Starting length is 1.5 times the height, e.g. 450 for hp = 300, before offsetTrave1 is
        ' added.
        Dim lunghezzaTrave1 As Single = hp * 1.5
        materialeTrave1 = tipoMaterialeDisegno.legno
        Dim bs As Single = tornaNonZero(connessione.Gb1, 20)
        Dim hs As Single = tornaNonZero(connessione.Gh1, hpForo)
        Dim prof2Trave As Single = bs
        Dim altTrave2Effettiva As Single = hs
        Dim lunghezzaTrave2 As Single = hs * 1.5
        materialeTrave2 = tipoMaterialeDisegno.legno
        trave1 = New solido
        trave1a = New solido
        trave2 = New solido

        Dim AngoloTrave1 As Single = connessione.Ga1
        'trave1
        Dim offsetTrave1 As Single = (hs / 2) / Math.Cos((connessione.Ga1 + connessione.Ga2) * (PIGRECO / 180)) + (hp / 2) * Math.Tan((connessione.Ga1 + connessione.Ga2) * (PIGRECO / 180))
        lunghezzaTrave1 = lunghezzaTrave1 + offsetTrave1
        'angolo normale:teoricamente questa posizione dovrebbe consentire di inserire le viti in modo ortogonale
        'al piano finale del giunto
        trave1 = creaTraveCentrata(prof1Trave, altTrave1Effettiva, lunghezzaTrave1, direzione.Xangolato, -offsetTrave1, -(prof1Trave / 2 + prof2Trave / 2), 0, 0, -90 + AngoloTrave1, 0, "trave_1")
        ' Cutting box with the same placement and rotation as trave1 but five times wider and
        ' raised by the member height; it is subtracted from trave2 further down.
        Dim foro As solido = creaTraveCentrata(bp * 5, altTrave1Effettiva, lunghezzaTrave1, direzione.Xangolato, -offsetTrave1, -(prof1Trave / 2 + prof2Trave / 2), altTrave1Effettiva, 0, -90 + AngoloTrave1, 0, "trave_1")
        ' Each member gets its own layer from its lay name, and nlay is reused when the final
        ' solid is added.
        trave1.nlay = VP.Layers.Add(trave1.lay)
        trave1.esiste = True
        trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
        'trave1a
        trave1a = creaTraveCentrata(prof1aTrave, altTrave1aEffettiva, lunghezzaTrave1, direzione.Xangolato, -offsetTrave1, prof1aTrave / 2 + prof2Trave - prof2Trave / 2, 0, 0, -90 + AngoloTrave1, 0, "trave_1a")
        trave1a.nlay = VP.Layers.Add(trave1a.lay)
        trave1a.esiste = True
        trave1a.nEntity = tornaIndexSolido(VP, trave1a.nlay)
        'trave2
        Dim offsetTrave2 As Single = (hs / 2) * Math.Tan((connessione.Ga1 + connessione.Ga2) * (PIGRECO / 180)) + (hp / 2) / Math.Cos((connessione.Ga1 + connessione.Ga2) * (PIGRECO / 180))
        lunghezzaTrave2 = lunghezzaTrave2 + offsetTrave2
        Dim AngoloTrave2 As Single = connessione.Ga2
        ' Runs the opposite way (menoXangolato) and rotates by -Ga2, so the two inclinations
        ' together make up the joint angle a.
        trave2 = creaTraveCentrata(prof2Trave, altTrave2Effettiva, lunghezzaTrave2, direzione.menoXangolato, -offsetTrave2, -prof2Trave, 0, 0, -AngoloTrave2, 0, "trave_2")
        trave2.nlay = VP.Layers.Add(trave2.lay)
        trave2.esiste = True
        ' foro2 and foro1 are identical boxes built from trave2's geometry, five times wider,
        ' shifted by -5·bs sideways and raised by the height. Each side member gets its own cutter
        ' in its Difference call.
        Dim foro2 As solido = creaTraveCentrata(prof2Trave * 5, altTrave2Effettiva, lunghezzaTrave2, direzione.menoXangolato, -offsetTrave2, -prof2Trave * 5, altTrave2Effettiva, 0, -AngoloTrave2, 0, "trave_2")


        Dim foro1 As solido = creaTraveCentrata(prof2Trave * 5, altTrave2Effettiva, lunghezzaTrave2, direzione.menoXangolato, -offsetTrave2, -prof2Trave * 5, altTrave2Effettiva, 0, -AngoloTrave2, 0, "trave_2")

        'devo scavare la trave principale
        Dim trovato() As devDept.Eyeshot.Entities.Solid = devDept.Eyeshot.Entities.Solid.Difference(trave1.elementoSolido, foro2.elementoSolido)
        If Not IsNothing(trovato) Then
            trave1.elementoSolido = trovato(0)
        Else
            VP.Entities.Add(foro2.elementoSolido, foro2.nlay)
        End If
        Dim trovato1a() As devDept.Eyeshot.Entities.Solid = devDept.Eyeshot.Entities.Solid.Difference(trave1a.elementoSolido, foro1.elementoSolido)
        If Not IsNothing(trovato1a) Then
            trave1a.elementoSolido = trovato1a(0)
        Else
            VP.Entities.Add(foro1.elementoSolido, foro1.nlay)
        End If
        ' trave2 is cut by the box derived from trave1, completing the mutual trimming.
        Dim trovato2() As devDept.Eyeshot.Entities.Solid = devDept.Eyeshot.Entities.Solid.Difference(trave2.elementoSolido, foro.elementoSolido)
        If Not IsNothing(trovato2) Then
            trave2.elementoSolido = trovato2(0)
        Else
            VP.Entities.Add(foro.elementoSolido, foro.nlay)
        End If
        trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
        ' Solids are added only after all cuts, so the viewport receives the trimmed versions.
        VP.Entities.Add(trave1.elementoSolido, trave1.nlay)
        VP.Entities.Add(trave1a.elementoSolido, trave1a.nlay)
        VP.Entities.Add(trave2.elementoSolido, trave2.nlay)
        'inseriamo i connettori scelti
        If connessione.GdC > 0 Then disegnaConnettoriGIUNTOANGOLARE(VP, Drawing.Color.DimGray, numeraConnettori)
        'ridisegna
        VP.Invalidate()
        'zoomXtents se non è ancora stato fatto
        Try
            ' ZoomFit runs only when rimaniSu3D is false, and any exception from it is swallowed
            ' so the drawing still stands.
            If Not A1_Joint_connettori.rimaniSu3D Then VP.ZoomFit()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Z is the height axis here: screws, dimensions and arrows all take hp as the level of the top
    ''' face. zoomExt3D forces a trimetric view at the end.
    ''' </summary>
    Public Sub A_disegnaGiuntoCorrente(ByVal SW As devDept.Eyeshot.ViewportLayout, ByVal tmpFerramenta As A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti, Optional ByVal zoomExt3D As Boolean = False)
        Dim g As Graphics = SW.CreateGraphics()
        g.Dispose()
        SW.Clear()
        SW.Layers.Clear()
        SW.Entities.Clear()

        SW.OriginSymbol.Visible = False
        SW.Grid.Visible = False
        'su asse z avanti con gli elementi trave
        Dim lunghezzaTrave As Single = 500


        ' Width goes through max_ with 100 and height through tornaNonZero with 200 before the
        ' main member is built.
        Dim bp As Single = max_(tmpFerramenta.bp, 100)
        Dim hp As Single = tornaNonZero(tmpFerramenta.hp, 200)
        'trava principale è un pilastro

        'pilastro tagliato
        Dim pilastrop As solido = creaTravePrincipale(bp, hp, lunghezzaTrave, -lunghezzaTrave / 2, 0, 0)
        pilastrop.nlay = SW.Layers.Add(pilastrop.lay)
        SW.Entities.Add(pilastrop.elementoSolido, pilastrop.nlay)
        'trave secondaria inclinata
        Dim bs As Single, hs As Single, lunghezzaSec As Single
        Dim spostamentoSecTrasv As Single = bp
        ' The secondary section is clamped to at least 80 each way, so a 60 wide input is drawn 80
        ' wide.
        bs = Math.Max(tmpFerramenta.bs, 80)
        hs = Math.Max(tmpFerramenta.hs, 80)
        lunghezzaSec = 300
        spostamentoSecTrasv = spostamentoSecTrasv + hs
        ' spostamentoSecLong equals the clamped hs and sets how far the force arrows sit beyond
        ' the member sides.
        Dim spostamentoSecLong = hs
        ' The secondary beam starts at height hp, with angoloSecondaria and lateral angle
        ' angoloLatSecondaria.
        Dim pilastros As solido = creaTraveIntestata(bs, hs, lunghezzaSec, direzione.Yangolato, 0, 0, hp, tmpFerramenta.angoloSecondaria, 0, tmpFerramenta.angoloLatSecondaria, "Trv_sec")
        ' Shifts the tilted secondary beam sideways by how much its half width grows under the
        ' lateral angle, using the unclamped tmpFerramenta.bs. For bs = 100 at 30°, 50/0.866 - 50
        ' = 7.74, so the shift is -7.74 along X; at 0° there is no shift.
        Dim offsetPilsec As Single = -((tmpFerramenta.bs / 2) / Math.Cos(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180)) - tmpFerramenta.bs / 2)
        pilastros.elementoSolido.Translate(offsetPilsec, 0, 0)
        pilastros.nlay = SW.Layers.Add(pilastros.lay)
        SW.Entities.Add(pilastros.elementoSolido, pilastros.nlay)
        'inserimento dei pieni e delle viti
        Dim diametroFilettoApplicato As Single = Math.Max(tmpFerramenta.vite.Dfiletto, 4)
        Dim lunghezzaFilettoApplicato As Single = Math.Max(tmpFerramenta.vite.Lvite, 100)
        'verifica: dovrei esser cmq sopra i 6 mm per passare con le viti
        If tmpFerramenta.Nelementi > 0 And tmpFerramenta.vite.Dfiletto > 0 Then
            Dim bloccoVite As devDept.Eyeshot.Block = Nothing
            ' VGZ gets a cylindrical head, while VGS and any other type get a countersunk head.
            ' The block is registered as "Viti", and every reference below points to that name.
            Select Case tmpFerramenta.viti.viteCorrente.SiglaTipo
                Case "VGZ"
                    bloccoVite = creaVite(tmpFerramenta.vite, 3, ModCalc.testa.cilindrica)
                Case "VGS"
                    bloccoVite = creaVite(tmpFerramenta.vite, 3, ModCalc.testa.svasata)
                Case Else
                    bloccoVite = creaVite(tmpFerramenta.vite, 3, ModCalc.testa.svasata)
            End Select
            SW.Blocks.Add("Viti", bloccoVite)
            Dim layViti As Short = SW.Layers.Add("layViti", Drawing.Color.Green)
            ' One slot per element. Layouts with two rows reuse the same slots, so afterwards the
            ' array holds only the last row, while every reference already added stays in the
            ' scene.
            Dim riferimentiViti(tmpFerramenta.Nelementi - 1) As devDept.Eyeshot.Entities.BlockReference
            Dim puntoVite As devDept.Geometry.Point3D
            Try
                Select Case tmpFerramenta.configViti
                    Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.incrociate
                        For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                            riferimentiViti(n) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Viti", 0)
                            ' Each reference follows a fixed chain. It is pushed along Z by
                            ' LincassoSx·cos(angloVite), with angloVite used as radians, then
                            ' tilted about X and moved to the row's Y and Z. Next it is turned
                            ' about Z by angoloLatSecondaria converted from degrees, and finally
                            ' moved by xp or xs along X. The Z turn happens at x = 0, so the X
                            ' coordinate applied afterwards stays as given.
                            riferimentiViti(n).Translate(0, 0, A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti.LincassoSx * Math.Cos(tmpFerramenta.angloVite))
                            puntoVite = New devDept.Geometry.Point3D(tmpFerramenta.xp(n), tmpFerramenta.mHT, hp)
                            ' 3π/4 is 135° about X for the main-side row; the second row uses 5π/4
                            ' (225°), so the two rows tilt symmetrically and cross.
                            riferimentiViti(n).Rotate(CSng(Math.PI * 3 / 4), devDept.Geometry.Vector3D.AxisX)
                            riferimentiViti(n).Translate(0, puntoVite.Y, puntoVite.Z)
                            riferimentiViti(n).Rotate(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180), devDept.Geometry.Vector3D.AxisZ)
                            riferimentiViti(n).Translate(puntoVite.X, 0, 0)
                            SW.Entities.Add(riferimentiViti(n))
                        Next
                        For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                            riferimentiViti(n) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Viti", 0)
                            riferimentiViti(n).Translate(0, 0, A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti.LincassoSx * Math.Cos(tmpFerramenta.angloVite))
                            ' The second row sits at Y = -mNTdx and is lowered by mNTdy from the
                            ' top face hp.
                            puntoVite = New devDept.Geometry.Point3D(tmpFerramenta.xs(n), -tmpFerramenta.mNTdx, hp - tmpFerramenta.mNTdy)
                            riferimentiViti(n).Rotate(CSng(Math.PI * 5 / 4), devDept.Geometry.Vector3D.AxisX)
                            riferimentiViti(n).Translate(0, puntoVite.Y, puntoVite.Z)
                            riferimentiViti(n).Rotate(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180), devDept.Geometry.Vector3D.AxisZ)
                            riferimentiViti(n).Translate(puntoVite.X, 0, 0)
                            SW.Entities.Add(riferimentiViti(n))
                        Next
                    ' Tension-only layout: just the main-side row at Y = mHT on the top face.
                    Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazione
                        For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                            riferimentiViti(n) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Viti", 0)
                            riferimentiViti(n).Translate(0, 0, A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti.LincassoSx * Math.Cos(tmpFerramenta.angloVite))
                            puntoVite = New devDept.Geometry.Point3D(tmpFerramenta.xp(n), tmpFerramenta.mHT, hp)
                            riferimentiViti(n).Rotate(CSng(Math.PI * 3 / 4), devDept.Geometry.Vector3D.AxisX)
                            riferimentiViti(n).Translate(0, puntoVite.Y, puntoVite.Z)
                            riferimentiViti(n).Rotate(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180), devDept.Geometry.Vector3D.AxisZ)
                            riferimentiViti(n).Translate(puntoVite.X, 0, 0)
                            SW.Entities.Add(riferimentiViti(n))
                        Next
                    ' Same single row, but placed by mHTXdis and lowered by mHTYdis.
                    Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazioneCentrate
                        For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                            riferimentiViti(n) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Viti", 0)
                            riferimentiViti(n).Translate(0, 0, A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti.LincassoSx * Math.Cos(tmpFerramenta.angloVite))
                            puntoVite = New devDept.Geometry.Point3D(tmpFerramenta.xp(n), tmpFerramenta.mHTXdis, hp - tmpFerramenta.mHTYdis)
                            riferimentiViti(n).Rotate(CSng(Math.PI * 3 / 4), devDept.Geometry.Vector3D.AxisX)
                            riferimentiViti(n).Translate(0, puntoVite.Y, puntoVite.Z)
                            riferimentiViti(n).Rotate(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180), devDept.Geometry.Vector3D.AxisZ)
                            riferimentiViti(n).Translate(puntoVite.X, 0, 0)
                            SW.Entities.Add(riferimentiViti(n))
                        Next
                    Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazioneMulti
                        ' The multi layout draws nothing unless LviteMin > 0. Each screw is then
                        ' cloned and moved down by zp, giving two screws per xp position.
                        If tmpFerramenta.LviteMin > 0 Then
                            For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                                riferimentiViti(n) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Viti", 0)
                                riferimentiViti(n).Translate(0, 0, A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti.LincassoSx * Math.Cos(tmpFerramenta.angloVite))
                                puntoVite = New devDept.Geometry.Point3D(tmpFerramenta.xp(n), tmpFerramenta.mHT, hp)
                                riferimentiViti(n).Rotate(CSng(Math.PI * 3 / 4), devDept.Geometry.Vector3D.AxisX)
                                riferimentiViti(n).Translate(0, puntoVite.Y, puntoVite.Z)
                                riferimentiViti(n).Rotate(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180), devDept.Geometry.Vector3D.AxisZ)
                                riferimentiViti(n).Translate(puntoVite.X, 0, 0)
                                SW.Entities.Add(riferimentiViti(n))
                                Dim copiaVite As devDept.Eyeshot.Entities.BlockReference = riferimentiViti(n).Clone
                                copiaVite.Translate(0, 0, -tmpFerramenta.zp)
                                SW.Entities.Add(copiaVite)
                            Next
                        End If
                    ' Crossed layout with both rows placed by the Xdis/Ydis distances instead of
                    ' mHT and mNTdx/mNTdy.
                    Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.incrociateCentrate
                        For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                            riferimentiViti(n) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Viti", 0)
                            riferimentiViti(n).Translate(0, 0, A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti.LincassoSx * Math.Cos(tmpFerramenta.angloVite))
                            puntoVite = New devDept.Geometry.Point3D(tmpFerramenta.xp(n), tmpFerramenta.mHTXdis, hp - tmpFerramenta.mHTYdis)
                            riferimentiViti(n).Rotate(CSng(Math.PI * 3 / 4), devDept.Geometry.Vector3D.AxisX)
                            riferimentiViti(n).Translate(0, puntoVite.Y, puntoVite.Z)
                            riferimentiViti(n).Rotate(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180), devDept.Geometry.Vector3D.AxisZ)
                            riferimentiViti(n).Translate(puntoVite.X, 0, 0)
                            SW.Entities.Add(riferimentiViti(n))
                        Next
                        For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                            riferimentiViti(n) = New devDept.Eyeshot.Entities.BlockReference(New devDept.Geometry.Point3D(0, 0, 0), "Viti", 0)
                            riferimentiViti(n).Translate(0, 0, A41_Joint_vitiTuttoFiletto.dati_GiuntiTUTTOFILETTOcorrenti.LincassoSx * Math.Cos(tmpFerramenta.angloVite))
                            puntoVite = New devDept.Geometry.Point3D(tmpFerramenta.xs(n), -tmpFerramenta.mNTXdis, hp - tmpFerramenta.mNTYdis)
                            riferimentiViti(n).Rotate(CSng(Math.PI * 5 / 4), devDept.Geometry.Vector3D.AxisX)
                            riferimentiViti(n).Translate(0, puntoVite.Y, puntoVite.Z)
                            riferimentiViti(n).Rotate(tmpFerramenta.angoloLatSecondaria * (PIGRECO / 180), devDept.Geometry.Vector3D.AxisZ)
                            riferimentiViti(n).Translate(puntoVite.X, 0, 0)
                            SW.Entities.Add(riferimentiViti(n))
                        Next
                End Select
            Catch ex As Exception
                ' Any exception shows this message, and references added before it remain in the
                ' viewport.
                MessageBox.Show("problema di creazione viti")
            End Try
        End If
        'segmento per eventuali quotature
        Dim pianoAppoggioSeg As devDept.Geometry.Plane = devDept.Geometry.Plane.XY
        'schema iniziale appoggi : spostamento elementi sec e chiusura profili
        Dim ascisse As Object() = New Object(1) {}
        Dim nQuote As Short = 0
        ascisse(nQuote) = -tmpFerramenta.bs / 2
        nQuote += 1
        ascisse(nQuote) = tmpFerramenta.bs / 2

        Select Case tmpFerramenta.configViti
            Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.incrociate
                ' Resized to 2·Nelementi + 2 slots: both edges, every xp and every xs. Layouts not
                ' listed here keep only the two edges, giving a single dimension over bs.
                ReDim Preserve ascisse(tmpFerramenta.Nelementi * 2 + 1)
                For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                    nQuote += 1
                    ascisse(nQuote) = tmpFerramenta.xp(n)
                Next
                For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                    nQuote += 1
                    ascisse(nQuote) = tmpFerramenta.xs(n)
                Next
            Case A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazione, A41_Joint_vitiTuttoFiletto.tipoAncoraggioTF.soloTrazioneCentrate
                'ridimenziona array vuoto
                ReDim Preserve ascisse(tmpFerramenta.Nelementi + 1)
                ' Nelementi + 2 slots hold the edges plus the xp positions, e.g. bs = 100 with xp
                ' = (-20, 20) gives -50, 50, -20, 20.
                For n As Integer = 0 To tmpFerramenta.Nelementi - 1
                    nQuote += 1
                    ascisse(nQuote) = tmpFerramenta.xp(n)
                Next
        End Select

        ' Sorting puts the positions in ascending order so that consecutive pairs form a chain;
        ' the example becomes -50, -20, 20, 50.
        Array.Sort(ascisse)

        Dim LayDim As Short = SW.Layers.Add("layDim")
        Dim j_ As Single
        Dim rot As Single = tmpFerramenta.hp
        ' One dimension per gap, from index 0 to nQuote - 1; the example has nQuote = 3 and gives
        ' dimensions of 30, 40 and 30.
        For n As Integer = 0 To nQuote - 1
            Dim primoPunto As New devDept.Geometry.Point3D(ascisse(n), 0, 0)
            Dim secondoPunto As New devDept.Geometry.Point3D(ascisse(n + 1), 0, 0)
            ' Even indexes put the dimension line at y = 50 and odd ones at 75, staggering
            ' neighbours so short spans do not overlap.
            Select Case pariDispari(n)
                Case tipoPar.pari
                    j_ = 0
                Case tipoPar.dispari
                    j_ = 25

            End Select

            Dim pointDIM As New devDept.Geometry.Point3D((ascisse(n) + ascisse(n + 1)) / 2, 50 + j_, 0)
            Dim RdimLin As New devDept.Eyeshot.Entities.LinearDim(pianoAppoggioSeg, primoPunto, secondoPunto, pointDIM, 12)
            ' The override text shows the span rounded to a whole number.
            Dim valQuotaInt As String = Format(ascisse(n + 1) - ascisse(n), "0")
            RdimLin.TextLocation = devDept.Eyeshot.Entities.dimElementPositionType.Span
            RdimLin.TextOverride = valQuotaInt
            ' Dimensions are built in the XY plane around the origin, then moved to y = bp and z =
            ' hp.
            RdimLin.Translate(0, bp, hp)
            SW.Entities.Add(RdimLin, LayDim)
        Next
        'inserimento forza di trazione
        Dim diam As Single = 8
        Dim lung As Single = 100
        Dim largFreccia As Single = 50
        Dim bastoncinoTraslato As devDept.Eyeshot.Entities.Solid
        ' Rod for the force arrow, diameter 8 and length 100, coloured red on the entity itself.
        ' The half turn about Y flips it, and the clone is taken after the flip, so both rods
        ' share that orientation.
        bastoncinoTraslato = devDept.Eyeshot.Entities.Solid.CreateCylinder(diam, lung, 16)
        bastoncinoTraslato.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
        bastoncinoTraslato.Color = Drawing.Color.Red
        bastoncinoTraslato.Rotate(CSng(Math.PI), devDept.Geometry.Vector3D.AxisY)
        Dim bastoncino As devDept.Eyeshot.Entities.Solid
        bastoncino = bastoncinoTraslato.Clone

        ' One rod sits at y = -hs/2 and the other at y = bp + hs/2, both at z = hp - hs, outside
        ' the two sides of the member.
        bastoncinoTraslato.Translate(0, -spostamentoSecLong / 2, hp - hs)
        bastoncino.Translate(0, bp + spostamentoSecLong / 2, hp - hs)
        'costruisco freccia
        Dim DiamFreccia As Single = diam * 2
        Dim altFreccia As Single = 1
        Dim cono As devDept.Eyeshot.Entities.Solid
        cono = devDept.Eyeshot.Entities.Solid.CreateCone(DiamFreccia, altFreccia, largFreccia, 16)
        cono.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
        cono.Color = Drawing.Color.Red
        'freccia su bastontraslato a rovescio
        Dim conoTraslato As devDept.Eyeshot.Entities.Solid
        ' The clone is taken before any move, so both heads start from the same shape at the
        ' origin.
        conoTraslato = cono.Clone
        'sposto la freccia sulla prima asta
        cono.Translate(0, -spostamentoSecLong / 2, lung - (hp - hs))
        cono.Rotate(CSng(Math.PI), devDept.Geometry.Vector3D.AxisY)
        'e nella seconda
        conoTraslato.Translate(0, bp + spostamentoSecLong / 2, lung - (hp - hs))
        conoTraslato.Rotate(CSng(Math.PI), devDept.Geometry.Vector3D.AxisY)
        Dim layForza As Short = SW.Layers.Add("Forza")
        'decido in base al collegamento
        Select Case tmpFerramenta.latiCollegamento
            Case Dichiarazioni_Zenrotec.latiZenrotec.unLato
                SW.Entities.Add(bastoncinoTraslato, layForza)
                SW.Entities.Add(cono, layForza)
            Case Dichiarazioni_Zenrotec.latiZenrotec.dueLati
                SW.Entities.Add(bastoncinoTraslato, layForza)
                SW.Entities.Add(cono, layForza)
                SW.Entities.Add(bastoncino, layForza)
                SW.Entities.Add(conoTraslato, layForza)
        End Select

        'ridisegna
        SW.Invalidate()
        'zoomXtents se non è ancora stato fatto
        Try
            ' Same guarded ZoomFit as the angled joint. zoomExt3D additionally switches to a
            ' trimetric view and fits again, even when rimaniSu3D is set.
            If Not A1_Joint_connettori.rimaniSu3D Then SW.ZoomFit()
            If zoomExt3D Then
                SW.SetView(devDept.Eyeshot.viewType.Trimetric)
                SW.ZoomFit()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns dispari when n/2 has a fractional part and pari otherwise: n = 3 gives 1.5 - 1 =
    ''' 0.5, odd, and n = 4 gives 0, even. Int rounds down, so n = -3 gives -1.5 + 2 = 0.5, still
    ''' odd.
    ''' </summary>
    Public Function pariDispari(ByVal n As Short) As tipoPar
        Dim resto As Double = n / 2 - Int(n / 2)
        If resto > 0 Then
            pariDispari = tipoPar.dispari
        ElseIf resto = 0 Then
            pariDispari = tipoPar.pari
        End If
    End Function

End Module
