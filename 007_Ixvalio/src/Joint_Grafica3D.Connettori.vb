' Builds Eyeshot solids for fasteners and places them in a ViewportLayout. The block builders
' assemble each fastener along its local Z axis from cylinders and cones, colour each part by
' entity, and return them as a Block. disegnaConnettori and disegnaConnettoriGIUNTOANGOLARE
' register such blocks by name and insert one BlockReference per connector position: a 90° turn
' about X, then a move to the 2D coordinate, where its X goes to world X and its Y to world Z.
' creafori and the angular-joint routine cut holes with Solid.Difference using the same placement.
' The angular-joint routine reads and rewrites module-wide state (GIUNTOANGOLAREglobale,
' GIUNTOglobale, trave1, trave1a), whose nEntity indices must be the beams' current positions in
' SW.Entities.
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry


Partial Module Joint_Grafica3D




    ''' <summary>
    ''' Stacks three parts along +Z so the overall length equals l: a wide disc of radius d below
    ''' z=0, the shank, and a tapered point. Example d=4, l=50: disc z -3..0, shank z 0..40, point z
    ''' 40..47, so it spans 50.
    ''' </summary>
    Public Function creaChiodo(ByVal d As Single, ByVal l As Single) As Block

        '********************************************
        '          d = diametro
        '          l = lunghezza
        '
        '
        Dim chiodo As New Block

        Dim colore As System.Drawing.Color = System.Drawing.Color.Black

        '*****************************************
        If d < 2 Then d = 2
        ' Clamping keeps Lform positive, because Lform = l - 3 - 7. Without it, l below 10 would
        ' give a negative shank length.
        If l < 30 Then l = 30

        Dim Chiodoform As Solid
        Dim ChiodoChiodohead1 As Solid
        Dim ChiodoChiodohead As Solid
        '**************************************************

        Dim Dtesta As Single = 7
        Dim Lpunta As Single = 3
        ' The fixed 7 is the length of the point cone and the 3 is the thickness of the disc.
        Dim Lform As Single = l - Lpunta - Dtesta

        '
        '   CREA ELEMENTI SOLIDI CHIODO
        '
        ChiodoChiodohead1 = Solid.CreateCylinder(d * 2 / 2, Lpunta, 8)
        ' The disc sits entirely below the origin, so the shank starts at z=0.
        ChiodoChiodohead1.Translate(0, 0, -Lpunta)


        ChiodoChiodohead = Solid.CreateCylinder(d / 2, Lform, 8)
        ChiodoChiodohead.Translate(0, 0, 0)
        ' The point tapers from the shank radius to a radius of 1 over the 7-unit length.
        Chiodoform = Solid.CreateCone(d / 2.0, 1, Dtesta, 8)
        Chiodoform.Translate(0, 0, Lform)

        '   ASSEGNA COLORI
        ChiodoChiodohead1.ColorMethod = colorMethodType.byEntity
        ChiodoChiodohead.ColorMethod = colorMethodType.byEntity
        Chiodoform.ColorMethod = colorMethodType.byEntity

        ChiodoChiodohead1.Color = colore
        ChiodoChiodohead.Color = colore
        Chiodoform.Color = colore

        '**************************************************

        chiodo.Entities.Add(ChiodoChiodohead1)
        chiodo.Entities.Add(ChiodoChiodohead)
        chiodo.Entities.Add(Chiodoform)

        '*******************************************************
        '*******************************************************

        Return chiodo

    End Function

    ''' <summary>
    ''' Builds a U shape. A horizontal bar of length 4d lies along X, two short links rise from its
    ''' ends at 45°, and two vertical legs rise from there. The whole shape is then turned about Z
    ''' by Ang. Its height from the bar axis to the leg tips equals l.
    ''' </summary>
    Public Function creaGraffa(ByVal d As Single, ByVal l As Single, ByVal flagAng As Boolean) As Block

        '********************************************
        '          d = diametro
        '          l = lunghezza
        '
        '
        Dim Graffa As New Block
        Dim colore As System.Drawing.Color = System.Drawing.Color.Black
        '***************************************

        '*****************************************
        If d < 2 Then d = 2
        If l < 30 Then l = 30
        '**********************
        Dim Ang As Single
        ' When flagAng is True the bar stays on X; otherwise every part is turned 30° in plan.
        If flagAng Then
            Ang = 0.0
        Else
            Ang = PI / 6
        End If
        '************
        Dim graffaform As devDept.Eyeshot.Entities.Solid
        Dim graffaChiodohead As devDept.Eyeshot.Entities.Solid
        Dim GraffaChiodohead1 As devDept.Eyeshot.Entities.Solid
        Dim graffaChiodohead2 As devDept.Eyeshot.Entities.Solid
        Dim graffaChiodohead3 As devDept.Eyeshot.Entities.Solid
        '**************************************************

        Dim Lpunta As Single = 3
        Dim Lform As Single = 4 * d
        ' The legs are shortened by the height gained along the 45° links, so the total height
        ' stays l. Example d=2, l=30: links rise 2.12 to z=1.12, legs are 27.88 long and end at
        ' z=29, and the bar axis is at z=-1, giving a height of 30.
        Dim Lpiega As Single = CSng(l - Lpunta * Math.Cos(PI / 4))
        '   CREA ELEMENTI SOLIDI GRAFFA
        '
        graffaform = devDept.Eyeshot.Entities.Solid.CreateCylinder(d / 2, Lform, 8)
        ' Centring the cylinder on the origin before turning it makes the bar run from -Lform/2 to
        ' +Lform/2 along X.
        graffaform.Translate(0, 0, -Lform / 2)

        graffaform.Rotate(PI / 2, Vector3D.AxisY)
        graffaform.Translate(0, 0, -d / 2)
        ' Each part gets the same Z rotation as its last step, about the same origin, so the parts
        ' stay joined.
        graffaform.Rotate(Ang, Vector3D.AxisZ)


        GraffaChiodohead1 = devDept.Eyeshot.Entities.Solid.CreateCylinder(d / 2, Lpunta, 8)

        ' A -45° turn about Y tilts the link outward toward -X as it rises. The mirror link below
        ' uses +45° toward +X.
        GraffaChiodohead1.Rotate(-PI / 4, Vector3D.AxisY)
        GraffaChiodohead1.Translate(-Lform / 2, 0, -d / 2)
        GraffaChiodohead1.Rotate(Ang, Vector3D.AxisZ)

        graffaChiodohead3 = devDept.Eyeshot.Entities.Solid.CreateCylinder(d / 2, Lpunta, 8)
        graffaChiodohead3.Rotate(PI / 4, Vector3D.AxisY)
        graffaChiodohead3.Translate(Lform / 2, 0, -d / 2)
        graffaChiodohead3.Rotate(Ang, Vector3D.AxisZ)

        graffaChiodohead = devDept.Eyeshot.Entities.Solid.CreateCylinder(d / 2, Lpiega, 8)
        ' Each leg starts where its link ends: 3·cos45 further out in X and 3·cos45 higher than
        ' the bar axis at z=-d/2.
        graffaChiodohead.Translate(-Lform / 2 - Lpunta * Math.Cos(PI / 4), 0, Lpunta * Math.Cos(PI / 4) - d / 2)
        graffaChiodohead.Rotate(Ang, Vector3D.AxisZ)

        graffaChiodohead2 = devDept.Eyeshot.Entities.Solid.CreateCylinder(d / 2, Lpiega, 8)
        graffaChiodohead2.Translate(Lform / 2 + Lpunta * Math.Cos(PI / 4), 0, Lpunta * Math.Cos(PI / 4) - d / 2)
        graffaChiodohead2.Rotate(Ang, Vector3D.AxisZ)
        '   ASSEGNA COLORI
        graffaform.ColorMethod = colorMethodType.byEntity
        graffaChiodohead.ColorMethod = colorMethodType.byEntity
        graffaChiodohead2.ColorMethod = colorMethodType.byEntity
        GraffaChiodohead1.ColorMethod = colorMethodType.byEntity
        graffaChiodohead3.ColorMethod = colorMethodType.byEntity

        graffaform.Color = colore
        graffaChiodohead.Color = colore
        graffaChiodohead2.Color = colore
        GraffaChiodohead1.Color = colore
        graffaChiodohead3.Color = colore

        '**************************************************
        Graffa.Entities.Add(graffaform)
        Graffa.Entities.Add(graffaChiodohead)
        Graffa.Entities.Add(graffaChiodohead2)
        Graffa.Entities.Add(GraffaChiodohead1)
        Graffa.Entities.Add(graffaChiodohead3)
        '*******************************************************
        '*******************************************************

        Return Graffa

    End Function


    ''' <summary>
    ''' Makes a plain cylinder of diameter d from z=0 to z=l. Any exception from the geometry calls
    ''' is swallowed, and the block is returned with whatever was added, possibly empty.
    ''' </summary>
    Public Function creaPerno(ByVal d As Single, ByVal l As Single, ByVal colore As Color) As Block


        '          d = diametro
        '          l = lunghezza
        '
        '
        Dim Perno As New Block

        Try

            Dim pernoForm As Solid

            pernoForm = Solid.CreateCylinder(d / 2.0, l, 8)
            pernoForm.Translate(0.0, 0, 0)
            pernoForm.ColorMethod = colorMethodType.byEntity

            pernoForm.Color = colore
            Perno.Entities.Add(pernoForm)

        Catch

        End Try

        Return Perno
    End Function



    ''' <summary>
    ''' Builds a screw from catalogue dimensions. The head lies below z=0, then come the shank, the
    ''' threaded part and a 7-unit point, so the shape spans Lvite from z=-ltesta. Example
    ''' Lvite=100, Lfiletto=40, ltesta=5: head -5..0, shank 0..55, thread 55..88, point 88..95.
    ''' </summary>
    Public Function creaVite(ByVal vite As Gestione_Archivi.CataloghiViti.viti, ByVal ltesta As Single, _
    ByVal tipoTesta As testa) As Block
        Dim color3 As System.Drawing.Color = System.Drawing.Color.DimGray
        Dim vitev As New Block
        Dim viteForm As Solid
        Dim vitehead As Solid
        Dim vitehead1 As Solid = Nothing
        Dim viteFilett As Solid
        '***************************************************************
        Dim Dtesta As Single = 7
        Dim Lform As Single
        Dim Lfiletto As Single


        '*************************************
        Lform = vite.Lvite - vite.Lfiletto - ltesta

        ' The point's length is taken out of the threaded length, so the point does not add to the
        ' total.
        Lfiletto = vite.Lfiletto - Dtesta


        ' tipoTesta must be one of the two handled values. The head solid is used below without a
        ' check for Nothing.
        Select Case tipoTesta


            Case testa.cilindrica

                vitehead1 = Solid.CreateCylinder(vite.Dtesta / 2, ltesta, 8)
                vitehead1.Translate(0, 0, -ltesta)


            Case testa.svasata

                ' A countersunk head narrows from the head diameter to the shank diameter, so it
                ' meets the shank without a step.
                vitehead1 = Solid.CreateCone(vite.Dtesta / 2, vite.Dgambo / 2, ltesta, 8)   ' tronco di cono
                vitehead1.Translate(0, 0, -ltesta)

        End Select
        '**************************************************************
        '  VITE CON DOPPIO FILETTO


        'vite gambo 
        viteForm = Solid.CreateCylinder(vite.Dgambo / 2, Lform, 8)
        viteForm.Translate(0.0, 0, 0)
        'vite filetto
        viteFilett = Solid.CreateCylinder(vite.Dfiletto / 2, Lfiletto, 8)
        viteFilett.Translate(0, 0, Lform)
        ' punta

        vitehead = Solid.CreateCone(vite.Dfiletto / 2, 1, Dtesta, 8)
        ' The point tapers from the thread radius to a radius of 1.
        vitehead.Translate(0.0, 0, Lform + Lfiletto)
        '   ASSEGNA COLORI
        vitehead1.ColorMethod = colorMethodType.byEntity
        viteForm.ColorMethod = colorMethodType.byEntity
        viteFilett.ColorMethod = colorMethodType.byEntity
        vitehead.ColorMethod = colorMethodType.byEntity

        vitehead1.Color = color3
        viteForm.Color = color3
        viteFilett.Color = color3
        vitehead.Color = color3


        '**************************************************

        vitev.Entities.Add(vitehead1)
        vitev.Entities.Add(viteForm)
        vitev.Entities.Add(viteFilett)
        vitev.Entities.Add(vitehead)


        Return vitev


    End Function


    ''' <summary>
    ''' Builds a bolt whose clamped length l runs from z=0 to z=l. A hexagonal head of radius d and
    ''' height 0.7d sits below, a hexagonal nut sits above, and optional washers of diameter dr and
    ''' thickness sp fill the gaps. The shank runs 7 units past the nut. If a washer flag is set but
    ''' sp is left at 0, the washer has no thickness.
    ''' </summary>
    Public Function creaBullone(ByVal d As Single, ByVal l As Single, ByVal colore As Color, _
       Optional ByVal conRondTesta As Boolean = False, _
       Optional ByVal conRondDado As Boolean = False, _
       Optional ByVal dr As Single = 0, _
       Optional ByVal sp As Single = 0) As Block


        '
        '   crea bullone
        '          d = diametro
        '          l = lunghezza
        '
        '   se presente rondella vertice 1.......
        '
        Dim bullone As New Block

        Dim dadoh As Single = 0.7 * d
        Dim DtestaEsaG As Single = 0.7 * d
        '******************ELEMENTI
        Dim bulloneForm As Solid
        Dim bulloneTesta As Solid
        Dim bulloneFilett As Solid

        '****************************************
        Dim dadoform As Solid
        '****************************
        Dim rondellaSx As Solid
        Dim rondellaDx As Solid
        '**************************************************
        Dim Dtesta As Single = 7

        '   CREA ELEMENTI SOLIDI bullone
        Dim Lht As Single
        ' Lht and Lhd move the head and nut outward by one washer thickness on each side that has
        ' a washer.
        If conRondTesta Then Lht = sp Else Lht = 0
        Dim Lhd As Single
        If conRondDado Then Lhd = sp Else Lhd = 0
        ' Example d=12, l=100, both washers with sp=4: 100+8.4+7+4+4 = 123.4. The shank then runs
        ' from z=-4 to 119.4, so it ends 7 past the nut top at 112.4.
        Dim Ltot As Single = l + dadoh + Dtesta + Lht + Lhd

        'crea dado
        'crea testa****************
        dadoform = Solid.CreateCylinder(d * 2 / 2, DtestaEsaG, 6)
        ' The head's top face is at z=-Lht, touching the head-side washer, which sits at z -sp..0.
        dadoform.Translate(0, 0, -DtestaEsaG - Lht)
        '
        'crea gambo

        bulloneForm = Solid.CreateCylinder(d / 2, Ltot, 16)
        bulloneForm.Translate(0.0, 0, -Lht)


        'crea filetto
        bulloneFilett = Solid.CreateCylinder(d * 2 / 2, dadoh, 6)
        bulloneFilett.Translate(0.0, 0, l + Lhd)
        '


        dadoform.ColorMethod = colorMethodType.byEntity
        bulloneForm.ColorMethod = colorMethodType.byEntity
        bulloneFilett.ColorMethod = colorMethodType.byEntity


        dadoform.Color = colore
        bulloneForm.Color = colore
        bulloneFilett.Color = colore
        '
        '
        bullone.Entities.Add(dadoform)
        bullone.Entities.Add(bulloneForm)
        bullone.Entities.Add(bulloneFilett)
        '*******************************************************

        If conRondTesta And conRondDado Then
            '     crea rondella***************
            rondellaSx = Solid.CreateCylinder(dr / 2, sp, 16)
            '
            'copia le rondelle
            rondellaDx = DirectCast(rondellaSx.Clone(), Solid)
            'trasla 
            rondellaSx.Translate(0.0, 0, -sp)
            rondellaSx.ColorMethod = colorMethodType.byEntity
            ' The nut-side washer occupies z l..l+sp, matching the nut offset Lhd=sp.
            rondellaDx.Translate(0.0, 0, l)
            rondellaDx.ColorMethod = colorMethodType.byEntity

            rondellaSx.Color = colore
            rondellaDx.Color = colore


            bullone.Entities.Add(rondellaSx)
            bullone.Entities.Add(rondellaDx)

        ElseIf conRondTesta And Not conRondDado Then
            '     crea rondella***************
            rondellaSx = Solid.CreateCylinder(dr / 2, sp, 16)
            rondellaSx.Translate(0.0, 0, -sp)
            rondellaSx.ColorMethod = colorMethodType.byEntity

            rondellaSx.Color = colore

            bullone.Entities.Add(rondellaSx)

        ElseIf Not conRondTesta And conRondDado Then
            '     crea rondella***************
            rondellaDx = Solid.CreateCylinder(dr / 2, sp, 16)
            rondellaDx.Translate(0.0, 0, l)
            rondellaDx.ColorMethod = colorMethodType.byEntity
            rondellaDx.Color = colore

            bullone.Entities.Add(rondellaDx)

        End If

        '*******************************************************
        '*******************************************************


        Return bullone
    End Function
    '************************************************************

    Public Function tornaNonZero(ByVal value As Single, ByVal zeroValue As Single) As Single
        If value = 0 Then
            Return zeroValue
        Else
            Return value
        End If
    End Function


    ''' <summary>
    ''' Scans every entity. Each match on the layer overwrites the result, so it describes the last
    ''' entity found on that layer. With no match, the fields are left unset. CShort raises
    ''' OverflowException if the index exceeds the Short range.
    ''' </summary>
    Public Function tornaSolido(ByVal SW As ViewportLayout, ByVal lay As Short) As solido

        Dim Element As Entity

        For n As Integer = 0 To SW.Entities.Count - 1
            Element = SW.Entities(n)

            If Element.LayerIndex = lay Then

                tornaSolido.elementoSolido = Element
                tornaSolido.nlay = lay
                tornaSolido.nEntity = CShort(n)

            End If

        Next

    End Function

    ''' <summary>
    ''' Like tornaSolido but returns only the index of the last entity on the layer. With no match
    ''' the result is 0, the same as a match at the first position.
    ''' </summary>
    Public Function tornaIndexSolido(ByVal SW As ViewportLayout, ByVal lay As Short) As Short

        Dim Element As Entity

        For n As Integer = 0 To SW.Entities.Count - 1
            Element = SW.Entities(n)

            If Element.LayerIndex = lay Then

                tornaIndexSolido = CShort(n)

            End If

        Next

    End Function


    ''' <summary>
    ''' Subtracts one cylinder per grid cell coord(column, row) from the solid and returns the
    ''' drilled result; the caller's variable is not changed.
    ''' </summary>
    Public Function creafori(ByVal solido As Solid, ByVal ncol As Short, ByVal nrig As Short, _
    ByVal coord(,) As Point2D, ByVal diametro As Single, ByVal lungh As Single, ByVal ang As Single) As Solid
        '   crea fori
        Dim solido3 As Solid = Solid.CreateCylinder(diametro / 2, lungh * 5, 16)
        Dim solidisottratti() As Solid
        Dim cilindro As Solid
        Dim ang1 = PI / 2

        For d = 0 To ncol - 1
            For i = 0 To nrig - 1
                cilindro = CType(solido3.Clone(), Solid)

                ' A 90° turn about X points the cylinder from z=0 toward -Y. Then (X, Y) of the
                ' grid cell moves it to world (X, 0, Y), and the last turn applies ang, in
                ' degrees, about the world Y axis through the origin.
                cilindro.Rotate(ang1, Vector3D.AxisX)
                cilindro.Translate(coord(d, i).X, 0, coord(d, i).Y)
                cilindro.Rotate(-ang * (PI / 180), Vector3D.AxisY)
                solidisottratti = Solid.Difference(solido, cilindro)

                ' When Difference returns Nothing the solid is kept unchanged for that hole. When
                ' it returns several pieces, only the first is kept.
                If Not IsNothing(solidisottratti) Then
                    solido = solidisottratti(0)
                End If
            Next
        Next

        Return solido

    End Function

    ''' <summary>
    ''' Inserts one reference of a single connector block per grid cell, with the same turn, move
    ''' and ang rotation as creafori, so each connector lines up with the hole cut at the same
    ''' coord.
    ''' </summary>
    Public Sub disegnaConnettori(ByVal SW As ViewportLayout, ByVal tipo As tipoFerramenta _
    , ByVal ncol As Short, ByVal nrig As Short, ByVal coord(,) As Point2D, ByVal diametro As Single _
    , ByVal lungh As Single, ByVal ang As Single)

        Dim bloccoConnettore As Block = Nothing

        Select Case tipo

            Case tipoFerramenta.ChiodoLiscio, tipoFerramenta.ChiodoAderenzaMigliorata
                bloccoConnettore = creaChiodo(diametro, lungh)

            Case tipoFerramenta.vite
                ' Screws, staples and dowels are not built here; execution breaks into an attached
                ' debugger and the block stays Nothing.
                Debugger.Break()
            Case tipoFerramenta.PernoAcciaio
                bloccoConnettore = creaPerno(diametro, lungh, Color.Gray)

            Case tipoFerramenta.Bullone
                ' Washers get diameter Int(4d) and thickness Int(0.4d). Int truncates, so d=12
                ' gives 48 and 4.
                bloccoConnettore = creaBullone(diametro, lungh, Color.Gray, True, True, Int(diametro * 4), Int(diametro * 0.4))

            Case tipoFerramenta.Cambretta
                Debugger.Break()

            Case tipoFerramenta.caviglia
                Debugger.Break()

        End Select


        'define the "connettore" block and add entities to it.


        SW.Blocks.Add("connettore", bloccoConnettore)

        'add additional copies of the connettore block
        Dim ang1 = PI / 2
        For d = 0 To ncol - 1
            For i = 0 To nrig - 1
                Dim blk1 As New BlockReference(New Point3D(0, 0, 0), "Connettore", 0)
                ' Every reference carries the same tag text, so the tag alone does not tell the
                ' copies apart.
                blk1.EntityData = "125"
                blk1.Rotate(ang1, Vector3D.AxisX)
                blk1.Translate(coord(d, i).X, 0, coord(d, i).Y)
                blk1.Rotate(-ang * (PI / 180), Vector3D.AxisY)

                SW.Entities.Add(blk1)
            Next
        Next

    End Sub


    ''' <summary>
    ''' Handles the angular joint's beam-to-rafter connectors in GIUNTOANGOLAREglobale. For steel
    ''' pins it builds a pin block and a bolt block, places one reference per connector, and drills
    ''' each pin position through trave1 and trave1a. It then swaps the drilled solids into
    ''' SW.Entities and can add numbered leaders.
    ''' </summary>
    Public Sub disegnaConnettoriGIUNTOANGOLARE(ByVal SW As ViewportLayout _
    , ByVal coloreConnettore As Color, Optional ByVal numera As Boolean = False)

        '
        ' traccia i connettori


        Dim coloreSfondoTesto As Color = Color.Blue
        Dim coloreTraveSelezionata As Color = Color.Red
        Dim bloccoConnettore As Block = Nothing
        Dim bloccoConnettore1 As Block = Nothing
        Dim flagSottraiSolido As Boolean = False
        Dim flagSottraiSolidoA As Boolean = False
        Dim solido10 As Solid = Nothing
        Dim solido10r As Solid = Nothing
        Dim connettori() As Solid = Nothing
        Dim connettoriS() As Solid = Nothing
        '**************************************
        Dim ctrave As Single
        Dim sottrai As Single
        Dim sottrai1 As Single
        Dim ctrave1 As Single
        Dim sottrai2 As Single


        With GIUNTOANGOLAREglobale


            '***************************

            Select Case .geometriaConnessioniTraveFalda.tipo
                Case tipoFerramenta.ChiodoAderenzaMigliorata, tipoFerramenta.ChiodoLiscio

                Case tipoFerramenta.vite


                Case tipoFerramenta.PernoAcciaio

                    ' Only the steel-pin case builds anything. With the other types both blocks
                    ' stay Nothing and no holes are cut.
                    bloccoConnettore = creaPerno(.geometriaConnessioniTraveFalda.d, .geometriaConnessioniTraveFalda.Lconnettore, coloreConnettore)
                    ' Half the connector length is used as the Y offset. After the 90° turn about
                    ' X the pin runs from y=0 to y=-L, so this centres it on y=0. Example L=120: y
                    ' from 60 to -60.
                    ctrave = .geometriaConnessioniTraveFalda.Lconnettore / 2
                    flagSottraiSolidoA = True


                    ' The 0.99 factors keep the cutter starts just inside the beam faces. Example
                    ' Gb=100: the trave1 cutter spans y -49.5 to -169.5.
                    sottrai = CSng(-(.Gb / 2 * 0.99))
                    sottrai1 = CSng(((.Gb + GIUNTOglobale.Gsa / 2) * 0.99))
                    ' The cutter is 1.2·Gb long and is turned like the connectors, so it runs
                    ' toward -Y from its start.
                    solido10 = Solid.CreateCylinder(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.d / 2.0, GIUNTOANGOLAREglobale.Gb * 1.2, 16)
                    solido10.Rotate(PI / 2, Vector3D.AxisX)

                    '*******************************************************************
                    bloccoConnettore1 = creaBullone(.geometriaConnessioniTraveFalda.d, .geometriaConnessioniTraveFalda.Lconnettore, coloreConnettore, True, True, Int(.geometriaConnessioniTraveFalda.d * 4), Int(.geometriaConnessioniTraveFalda.d * 0.4))
                    ctrave = .geometriaConnessioniTraveFalda.Lconnettore / 2
                    ' questa routine e` per colonna pilastro o su trave
                    ctrave1 = .Gb + .Gb1 / 2
                    sottrai2 = -.Gb1 / 2 - .Gb + .geometriaConnessioniTraveFalda.Lincasso


                Case tipoFerramenta.Bullone

                Case tipoFerramenta.Cambretta

                    '************************** CONNETTORI DI COMPRESSIONE ***********
                Case tipoFerramenta.caviglia

            End Select

        End With
        '***********************************
        'define the "connettore" block and add entities to it.


        SW.Blocks.Add("connettore", bloccoConnettore)
        SW.Blocks.Add("connettore1", bloccoConnettore1)
        '***********************


        'add additional copies of the connettore block over the top of the entities in the connettore block
        ' sotto le travi

        '*****************************************************************
        Dim ang1 = PI / 2

        ' The loop runs from 0 to numero inclusive, so connettore must have at least numero+1
        ' entries.
        For i As Object = 0 To GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.numero
            '************************************************
            Dim blk1 As BlockReference
            ' Pins use the pin block. Every other connector type uses the bolt block.
            If GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).tipo = tipoFerramenta.PernoAcciaio Then
                blk1 = New BlockReference(New Point3D(0, 0, 0), "Connettore", 0)
            Else
                blk1 = New BlockReference(New Point3D(0, 0, 0), "Connettore1", 0)
            End If
            ' The tag holds the connector's index in the list.
            blk1.EntityData = i
            blk1.Rotate(ang1, Vector3D.AxisX)
            blk1.Translate(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.X, ctrave, GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.Y)
            SW.Entities.Add(blk1)
            '************************************************

            ' se trave sottratta aggiorna il solido

            If flagSottraiSolidoA Then

                solido10r = CType(solido10.Clone(), Solid)
                solido10r.Translate(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.X, sottrai, GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.Y)
                ' Each pin cuts trave1 with a cutter starting at sottrai and trave1a with one
                ' starting at sottrai1. Only the first piece of each result is kept, and a Nothing
                ' result leaves the beam as it was.
                connettori = Solid.Difference(trave1.elementoSolido, solido10r)
                If Not IsNothing(connettori) Then trave1.elementoSolido = connettori(0)
                '**********************************
                solido10r = CType(solido10.Clone(), Solid)
                solido10r.Translate(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.X, sottrai1, GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.Y)
                connettoriS = Solid.Difference(trave1a.elementoSolido, solido10r)
                If Not IsNothing(connettoriS) Then trave1a.elementoSolido = connettoriS(0)

            End If
            '*************************************
            If numera Then
                Dim coordSfondoTesto As New Point3D(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.X, GIUNTOglobale.connessione.lh / 2.0, GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).xy.Y)
                ' The "0" format shows the connector number without decimals.
                Dim testoConn As String = Format(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i).numero, "0")

                ' The leader text is anchored at the connection's mid-height (lh/2) in Y, above
                ' the connector position.
                Dim Leader As New LeaderAndText(coordSfondoTesto, testoConn, New Font("Tahoma", 10), Color.Black, New Vector2D(10, 20))
                SW.Labels.Add(Leader)

            End If

        Next

        If flagSottraiSolido Or flagSottraiSolidoA Then

            If trave1.esiste Then
                ' The old beam entity is removed and the drilled solid is added at the end of the
                ' list on the same layer.
                SW.Entities.RemoveAt(trave1.nEntity)
                SW.Entities.Add(trave1.elementoSolido, trave1.nlay)

            End If
            If trave1a.esiste Then
                ' Removing trave1 first shifts every later entity down by one, so trave1a's stored
                ' index is corrected. Adding trave1 at the end does not move trave1a. The stored
                ' nEntity values are left as they were, while the new solids now sit at the end of
                ' the list.
                If trave1.esiste AndAlso trave1a.nEntity > trave1.nEntity Then
                    SW.Entities.RemoveAt(trave1a.nEntity - 1)
                Else
                    SW.Entities.RemoveAt(trave1a.nEntity)
                End If
                SW.Entities.Add(trave1a.elementoSolido, trave1a.nlay)

            End If
        End If

        SW.SelectionColor = coloreTraveSelezionata

    End Sub


End Module
