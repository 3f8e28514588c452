' Builds the connector geometry and a reference grid for the 3D joint drawing in an Eyeshot
' viewport. disegnaConnettori picks a connector block and hole or recess cylinders from the
' connector type and the joint type. It then places one block reference per connector and
' subtracts the cylinders from the module's trave1 and trave1a solids. Finally it swaps the cut
' solids back into the viewport's entity list. disegnaGriglia draws grid lines in the XZ plane and
' fills puntiGriglia with every intersection point. Connector plane coordinates map x to X and y
' to Z, with Y as the depth through the members.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Module Joint_Grafica3D

    ''' <summary>
    ''' Holds one connector's type, length, position and diameter; Serializable lets values of it go
    ''' through .NET serialization.
    ''' </summary>
    <Serializable()>
    Public Structure ConnettoriDisegno
        Public tipo As ModCalc.tipoFerramenta
        Public lunghezza As Single
        Public punto As Point3D
        Public diametro As Single
    End Structure

    Public Structure structSequenze
        Public noSequenze As Short
        Public sequenze() As String
        Public elementiSequenza() As Short ' numero di connettori (bool=1, con 1 per bullone, con zero per barra filettata)
    End Structure

    Public Enum tipoMaterialeDisegno
        legno
        pannello
        acciaio
    End Enum

    Public enum tipoPar
        pari
        dispari
    End Enum

    ''' <summary>
    ''' Pairs a member solid with its place in the viewport: disegnaConnettori uses nEntity to
    ''' remove the old entity, nlay as the layer for the re-added solid, and esiste to decide
    ''' whether to do either.
    ''' </summary>
    Public structure solido
        Public elementoSolido As Solid
        Public blocco As Block
        Public nlay As Short
        Public lay As Layer
        Public nEntity As Short
        Public esiste As Boolean
    end structure

    Public Enum direzione
        X
        Xangolato
        menoX
        menoXangolato
        Y
        Yangolato
        menoY
        menoYangolato
        Z
        Zangolato
        menoZangolato
    End Enum

#Region "Disegno Connettori"
    Sub disegnaConnettori(ByVal SW As ViewportLayout, ByVal connettori As Dichiarazioni.GeomConnessioni, ByVal coloreConnettore As Color, ByVal creafori As Boolean, Optional ByVal numera As Boolean = False)
        Dim colJ As Color = Color.Blue
        Dim colEvid As Color = Color.Red
        Dim bloccoConnettore As Block = Nothing
        Dim flagForoIncasso As Boolean = False
        Dim flagForoConnettore As Boolean = False

        Dim laminaLIBERAcincurva As Solid = Nothing
        Dim laminaLIBERAlinea As Solid = Nothing
        Dim laminaCONFORMEcincurva As Solid = Nothing
        Dim laminaCONFORMElinea As Solid = Nothing
        Dim trave2laminaCONFORMEcincurva As Solid = Nothing
        Dim trave2laminaCONFORMElinea As Solid = Nothing

        Dim yConnettore As Single
        Dim yIncasso As Single
        Dim yIncassoOpposto As Single
        Dim yForo As Single
        Dim yForoTrave1a As Single
        ' Nails and screws set nothing here, so no block, offset or hole is prepared for them;
        ' Stop in the other branches breaks into the debugger when a joint or connector type has
        ' no geometry here.
        Select Case connettori.tipo_
            Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata

            Case ModCalc.tipoFerramenta.vite

            Case ModCalc.tipoFerramenta.PernoAcciaio
                ' creaPerno builds the pin block from this connector's diameter and the global
                ' connector length.
                bloccoConnettore = creaPerno(connettori.d, Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore, coloreConnettore)
                Select Case ModCalc.tipoGiunto
                    Case ModCalc.GiuntiGenerici.TraveLama
                        ' Both branches give Lconnettore/2: with Gb=100 and Lconnettore=80 this is
                        ' 50-(100-80)/2=40.
                        yConnettore = Dichiarazioni.GIUNTOglobale.Gb / 2 - (Dichiarazioni.GIUNTOglobale.Gb - Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore) / 2
                    Case ModCalc.GiuntiGenerici.travePannello, ModCalc.GiuntiGenerici.traveCappuccio, ModCalc.GiuntiGenerici.traveGrecale, ModCalc.GiuntiGenerici.TraviTubo
                        yConnettore = Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore / 2
                    Case Else
                        Stop
                End Select
                flagForoConnettore = True

                ' π/2 radians; turning the cylinder about X lays its axis along Y, the depth
                ' direction through the members.
                Dim angoloForo As Single = 1.5707963267948966
                Select Case ModCalc.tipoGiunto
                    Case ModCalc.GiuntiGenerici.TraveLama
                        ' The cut is 5% longer than Gb so it passes fully through; with Gb=100 the
                        ' cylinder is 105 long and yForo is 52.5, half that length.
                        yForo = Dichiarazioni.GIUNTOglobale.Gb / 2 * 1.05
                        laminaCONFORMElinea = Solid.CreateCylinder(Dichiarazioni.GIUNTOglobale.geometriaConnessioni.d / 2, Dichiarazioni.GIUNTOglobale.Gb * 1.05, 16)
                    Case ModCalc.GiuntiGenerici.TraviTubo
                        ' For the other joints yForo places the cut in trave1 and yForoTrave1a the
                        ' cut in trave1a, on the negative side of Y=0.
                        yForo = Dichiarazioni.GIUNTOglobale.Gb + Dichiarazioni.GIUNTOglobale.Gsa
                        yForoTrave1a = -Dichiarazioni.GIUNTOglobale.Gsa / 2 * 0.99
                        laminaCONFORMElinea = Solid.CreateCylinder(Dichiarazioni.GIUNTOglobale.geometriaConnessioni.d / 2, Dichiarazioni.GIUNTOglobale.Gb * 1.2, 16)
                    Case Else
                        yForo = Dichiarazioni.GIUNTOglobale.Gb + Dichiarazioni.GIUNTOglobale.Gb1 / 2 * 0.99
                        yForoTrave1a = -Dichiarazioni.GIUNTOglobale.Gb1 / 2 * 0.99
                        laminaCONFORMElinea = Solid.CreateCylinder(Dichiarazioni.GIUNTOglobale.geometriaConnessioni.d / 2, Dichiarazioni.GIUNTOglobale.Gb * 1.2, 16)
                End Select
                laminaCONFORMElinea.Rotate(angoloForo, Vector3D.AxisX)

            Case ModCalc.tipoFerramenta.Bullone
                ' Int truncates the two derived sizes: d=12 gives 48 and 4 (from 4.8).
                bloccoConnettore = creaBullone(connettori.d, Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore, coloreConnettore, True, True, Int(connettori.d * 4), Int(connettori.d * 0.4))
                Select Case ModCalc.tipoGiunto
                    Case ModCalc.GiuntiGenerici.TraveLama
                        yConnettore = Dichiarazioni.GIUNTOglobale.Gb / 2 - (Dichiarazioni.GIUNTOglobale.Gb - Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore) / 2
                        ' yIncasso and yIncassoOpposto place the two recess cylinders; a bolt gets
                        ' no through hole because flagForoConnettore stays False.
                        yIncasso = -Dichiarazioni.GIUNTOglobale.Gb / 2 + Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lincasso
                        yIncassoOpposto = Dichiarazioni.GIUNTOglobale.Gb / 2 + Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lincasso * 0.05
                    Case ModCalc.GiuntiGenerici.TraviTrave
                        yConnettore = Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore / 2
                        yIncasso = Dichiarazioni.GIUNTOglobale.Gb + Dichiarazioni.GIUNTOglobale.Gb1 / 2
                        yIncassoOpposto = -Dichiarazioni.GIUNTOglobale.Gb1 / 2 - Dichiarazioni.GIUNTOglobale.Gb + Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lincasso
                    Case ModCalc.GiuntiGenerici.TraviTubo
                        yConnettore = Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore / 2
                        yIncasso = Dichiarazioni.GIUNTOglobale.Gb + Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lincasso
                        yIncassoOpposto = -Dichiarazioni.GIUNTOglobale.Gb
                    Case Else
                        yConnettore = Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lconnettore / 2
                        yIncasso = Dichiarazioni.GIUNTOglobale.Gsa + Dichiarazioni.GIUNTOglobale.Gb
                        yIncassoOpposto = -Dichiarazioni.GIUNTOglobale.Gb + Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lincasso
                End Select

                ' Recesses are cut only when Lincasso is positive; the recess cylinder has radius
                ' Drndella/2 and is 10% longer than Lincasso.
                If Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lincasso > 0 Then
                    flagForoIncasso = True
                    laminaLIBERAcincurva = Solid.CreateCylinder(Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Drndella / 2, Dichiarazioni.GIUNTOglobale.geometriaConnessioni.Lincasso * 1.1, 16)
                    Dim angoloIncasso As Single = 1.5707963267948966
                    laminaLIBERAcincurva.Rotate(angoloIncasso, Vector3D.AxisX)
                End If

            Case ModCalc.tipoFerramenta.Cambretta

                Stop
            Case ModCalc.tipoFerramenta.caviglia

                Stop

        End Select
        ' The same block definition is shared by every reference the loop below adds.
        SW.Blocks.Add("connettore", bloccoConnettore)

        Dim angrot As Single = 1.5707963267948966
        ' Connector indices are 1-based up to connettori.numero; EntityData keeps the index so a
        ' picked reference can be traced back to its connector.
        For nCnn As Object = 1 To connettori.numero
            Dim blockRefCon As New BlockReference(New Point3D(0, 0, 0), "Connettore", 0)
            blockRefCon.EntityData = nCnn
            ' The rotation happens before the translation so it turns about the origin; the
            ' connector's xy.X becomes X and its xy.Y becomes Z.
            blockRefCon.Rotate(angrot, Vector3D.AxisX)
            blockRefCon.Translate(connettori.connettore(nCnn).xy.X, yConnettore, connettori.connettore(nCnn).xy.Y)
            If connettori.connettore(nCnn).selezionato Then blockRefCon.Selected = True
            SW.Entities.Add(blockRefCon)

            If creafori Then
                ' Each connector cuts with a fresh clone of the template, so the template stays at
                ' the origin for the next connector.
                If flagForoConnettore Then
                    Select Case ModCalc.tipoGiunto
                        Case ModCalc.GiuntiGenerici.TraveLama
                            trave2laminaCONFORMEcincurva = laminaCONFORMElinea.Clone
                            trave2laminaCONFORMEcincurva.Translate(connettori.connettore(nCnn).xy.X, yForo, connettori.connettore(nCnn).xy.Y)
                            ' Solid.Difference returns an array; only its first solid is kept, and
                            ' a Nothing result leaves the member unchanged.
                            Dim forr() As Solid = Solid.Difference(trave1.elementoSolido, trave2laminaCONFORMEcincurva)
                            If Not IsNothing(forr) Then trave1.elementoSolido = forr(0)
                        ' Other joints cut the same template through both members, at yForo in
                        ' trave1 and at yForoTrave1a in trave1a.
                        Case Else
                            trave2laminaCONFORMEcincurva = laminaCONFORMElinea.Clone
                            trave2laminaCONFORMEcincurva.Translate(connettori.connettore(nCnn).xy.X, yForo, connettori.connettore(nCnn).xy.Y)
                            Dim forr() As Solid = Solid.Difference(trave1.elementoSolido, trave2laminaCONFORMEcincurva)
                            If Not IsNothing(forr) Then trave1.elementoSolido = forr(0)

                            trave2laminaCONFORMElinea = laminaCONFORMElinea.Clone
                            trave2laminaCONFORMElinea.Translate(connettori.connettore(nCnn).xy.X, yForoTrave1a, connettori.connettore(nCnn).xy.Y)
                            Dim forr1() As Solid = Solid.Difference(trave1a.elementoSolido, trave2laminaCONFORMElinea)
                            If Not IsNothing(forr1) Then trave1a.elementoSolido = forr1(0)


                    End Select

                End If
                If flagForoIncasso Then

                    laminaLIBERAlinea = laminaLIBERAcincurva.Clone
                    laminaLIBERAlinea.Translate(connettori.connettore(nCnn).xy.X, yIncasso, connettori.connettore(nCnn).xy.Y)
                    laminaCONFORMEcincurva = laminaLIBERAcincurva.Clone
                    laminaCONFORMEcincurva.Translate(connettori.connettore(nCnn).xy.X, yIncassoOpposto, connettori.connettore(nCnn).xy.Y)
                    ' TraveLama cuts both recesses into trave1; the listed joint types cut one
                    ' recess in each member.
                    Select Case ModCalc.tipoGiunto
                        Case ModCalc.GiuntiGenerici.TraveLama
                            Dim forr() As Solid = Solid.Difference(trave1.elementoSolido, laminaLIBERAlinea)
                            If Not IsNothing(forr) Then trave1.elementoSolido = forr(0)
                            forr = Solid.Difference(trave1.elementoSolido, laminaCONFORMEcincurva)
                            If Not IsNothing(forr) Then trave1.elementoSolido = forr(0)
                        Case ModCalc.GiuntiGenerici.traveCappuccio, ModCalc.GiuntiGenerici.traveGrecale, ModCalc.GiuntiGenerici.travePannello, ModCalc.GiuntiGenerici.TraviTrave, ModCalc.GiuntiGenerici.TraviTubo
                            Dim forr() As Solid = Solid.Difference(trave1.elementoSolido, laminaLIBERAlinea)
                            If Not IsNothing(forr) Then trave1.elementoSolido = forr(0)
                            Dim forr1() As Solid = Solid.Difference(trave1a.elementoSolido, laminaCONFORMEcincurva)
                            If Not IsNothing(forr1) Then trave1a.elementoSolido = forr1(0)

                        Case Else
                            Stop
                    End Select

                End If

            End If

            ' The label anchors at depth lh/2 at the connector's position and shows its numero
            ' with no decimals.
            If numera Then
                Dim punto1 As Point3D = New Point3D(connettori.connettore(nCnn).xy.X, Dichiarazioni.GIUNTOglobale.connessione.lh / 2, connettori.connettore(nCnn).xy.Y)
                Dim linea As String = Format(connettori.connettore(nCnn).numero, "0")
                Dim n1 As New Labels.LeaderAndText(punto1, linea, New Font("Tahoma", 10), Color.Black, New Vector2D(10, 20))
                SW.Labels.Add(n1)
            End If

        Next
        ' Each cut member is removed at its stored index and re-added at the end of the list on
        ' its own layer; any exception is swallowed, so the remaining replacement is skipped and
        ' drawing continues.
        Try
            If creafori Then
                If flagForoIncasso Or flagForoConnettore Then
                    If trave1.esiste Then
                        SW.Entities.RemoveAt(trave1.nEntity)
                        SW.Entities.Add(trave1.elementoSolido, trave1.nlay)

                    End If
                    If trave1a.esiste Then
                        ' Removing trave1 first shifts every later entity down by one, so with
                        ' trave1.nEntity=2 and trave1a.nEntity=5 the entity removed is index 4.
                        SW.Entities.RemoveAt(If(trave1.esiste AndAlso trave1.nEntity < trave1a.nEntity, trave1a.nEntity - 1, trave1a.nEntity))
                        SW.Entities.Add(trave1a.elementoSolido, trave1a.nlay)

                    End If
                End If
            End If
        Catch
        End Try

        ' The selection colour applies to the references marked Selected in the loop.
        SW.SelectionColor = colEvid
    End Sub


#End Region

#Region "Griglia"
    ''' <summary>
    ''' Draws grid lines at Y=0 covering X from -l to 0 and Z from -h/2 to h/2, starting spx and spz
    ''' in from the edges, and stores each intersection in puntiGriglia as Point2D(x, z).
    ''' </summary>
    Public Sub disegnaGriglia(ByVal SW As ViewportLayout, dx As Single, dz As Single, l As Single, h As Single, spx As Single, spz As Single)
        Dim mx() As Single = Nothing, mz() As Single = Nothing
        ' Rows start spz above the bottom edge -h/2 and stop at the top edge h/2: with h=200,
        ' spz=20 and dz=50 the rows are at -80, -30, 20 and 70, giving punteggriglia=3.
        Dim cY As Single = spz - h / 2
        Dim chZ As Single = h - h / 2

        Dim laygriglia As Short = SW.Layers.Add("griglia")
        ' The lines go on this second layer, which is named after the index of the griglia layer.
        Dim noGr As Short = SW.Layers.Add(CStr(laygriglia))
        Dim punteggriglia As Short = -1

        For cz As Single = cY To chZ Step dz
            punteggriglia += 1
            Dim m1 As Line = New Line(New Point3D(-l, 0, cz), New Point3D(0, 0, cz))
            m1.LayerIndex = noGr
            m1.ColorMethod = colorMethodType.byLayer
            m1.Color = Color.DarkGreen
            SW.Entities.Add(m1)
            ' ReDim Preserve grows the array by one slot per line and keeps the earlier values.
            ReDim Preserve mz(punteggriglia)
            mz(punteggriglia) = cz
        Next

        Dim nnspx As Short = -1

        ' Columns run leftward from -spx to -l: with spx=10, l=100 and dx=30 they are at -10, -40,
        ' -70 and -100, so nnspx=3.
        For cx As Single = -spx To -l Step -dx
            nnspx += 1
            Dim m1 As Line = New Line(New Point3D(cx, 0, -h / 2), New Point3D(cx, 0, h - h / 2))
            m1.LayerIndex = noGr
            m1.ColorMethod = colorMethodType.byLayer
            m1.Color = Color.DarkGreen
            SW.Entities.Add(m1)
            ReDim Preserve mx(nnspx)
            mx(nnspx) = cx
        Next
        ' The first index runs over columns from x=-spx leftward and the second over rows from the
        ' bottom up; if no column or row was drawn, its counter stays -1 and the fill loop body
        ' never runs.
        ReDim puntiGriglia(nnspx, punteggriglia)
        For cshx As Int32 = 0 To nnspx
            For cshy As Int32 = 0 To punteggriglia
                puntiGriglia(cshx, cshy) = New Point2D(mx(cshx), mz(cshy))
            Next
        Next

    End Sub


#End Region

End Module
