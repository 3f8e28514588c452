' Builds a 3D picture of a generic fastened joint in an Eyeshot viewport from one
' ModCalc.dati_connessione record. The single routine first derives sizes from the fastener grid
' (column count and spacing, row count and spacing) and the two member angles, then sizes each
' member by joint kind, creates the solids through creaTraveCentrata or creaPiastraCentrata and
' registers them on their own layers. It then hands hole diameter, spread, depth and angle to
' creaAncoraggi to draw the fasteners, and can add a force arrow with two labels. The solids are
' stored in the shared fields trave1, trave1a, trave2 and trave2a, each carrying its layer index,
' entity index and existence flag.
Partial Module Joint_Grafica3D

    ''' <summary>
    ''' Rebuilds the whole scene in VP on every call: nothing drawn before survives. disegnaForza
    ''' adds the arrow and "Elemento" labels, and zoomExt3D switches to a trimetric view fitted to
    ''' the content once drawing ends.
    ''' </summary>
    Public Sub A_disegna_connessioneGenerica(ByVal VP As devDept.Eyeshot.ViewportLayout, ByVal connessione As ModCalc.dati_connessione, ByVal disegnaForza As Boolean, Optional ByVal zoomExt3D As Boolean = False)
        Dim Graphics As Graphics = VP.CreateGraphics()
        Graphics.Dispose()
        ' Entities, blocks and layers are emptied before anything is added, so every layer index
        ' returned by Layers.Add below refers to a layer made by this call.
        VP.Clear()
        VP.Entities.Clear()
        VP.Blocks.Clear()
        VP.Layers.Clear()

        ' Shaded display without shadows, origin symbol shown and grid hidden, set before any
        ' entity is added.
        VP.Shaded.ShadowMode = devDept.Eyeshot.shadowType.None
        VP.DisplayMode = devDept.Eyeshot.displayType.Shaded
        VP.OriginSymbol.Visible = True
        VP.Grid.Visible = False

        Dim h As Single
        Dim d As Single
        Dim dis1 As Single
        Dim spes1 As Single
        Dim spesBasso As Single
        Dim lung1 As Single
        Dim lung1a As Single
        Dim dis2 As Single
        Dim spes2 As Single
        Dim lung2 As Single
        Dim larg2 As Single
        Dim larg1 As Single
        Dim d2 As Single
        Dim dif2 As Single
        Dim distanza1 As Single
        Dim distanza2 As Single
        ' Fallback length handed to tornaNonZero for member lengths.
        Dim lungMin As Single = 50

        Dim diamFori As Single
        Dim distriFori As Single
        Dim spesFori As Single
        Dim lungFori As Single
        ' Stays 0 unless the joint is AcciaioLegno, where it is set from the stacked thickness
        ' minus connessione.lh.
        Dim distaFori As Single = 0
        Dim angFori As Single

        Dim dif As Single
        Dim sporgenzaPunta As Single
        Dim s As Single
        Dim s2 As Single
        Dim s3 As Single
        Dim s4 As Single
        Dim sp As Single
        Dim sp2 As Single
        Dim sp3 As Single
        Dim sp4 As Single

        ' Material drawn for element 1 and element 2; each value picks which creation call builds
        ' that member further down.
        Dim collegati As Joint_Grafica3D.tipoMaterialeDisegno
        Dim collegati2 As Joint_Grafica3D.tipoMaterialeDisegno

        ' Overall span of the fastener grid: with nc = 3 and dc = 40, spazio = 80; with nf = 2 and
        ' df = 60, distanziaM = 60. A single column or row gives a span of 0.
        Dim spazio As Single = (connessione.nc - 1) * connessione.dc
        Dim distanziaM As Single = (connessione.nf - 1) * connessione.df

        ' Half the diagonal of the fastener grid; for the 80 by 60 example it is sqrt(30² + 40²) =
        ' 50.
        Dim ipot As Single = Math.Sqrt((distanziaM / 2) ^ 2 + (spazio / 2) ^ 2)

        Dim angR As Single
        ' Angle of that half diagonal, tan(angR) = 40 / 30, about 0.927 rad in the example. With
        ' spazio = 0 it stays 0; with distanziaM = 0 and spazio > 0 the Single division gives
        ' infinity and Atan returns π/2.
        If spazio > 0 Then angR = Math.Atan(spazio / 2 / (distanziaM / 2))

        ' Simplifies to 180 + a1DEGorig - a2DEGorig; for a1 = 0 and a2 = 90 this is 90°, i.e. π/2
        ' rad.
        Dim angDEG As Single = (270 - connessione.a2DEGorig) - (90 - connessione.a1DEGorig)
        Dim angRAD As Double = angDEG * Math.PI / 180

        Dim ang1RAD As Single
        Dim ang2RAD As Single
        ' Each range shares its end with the next, and the earlier test wins, so π/2 falls in the
        ' first branch. Negative values and values above 3π/2 drop to the Else branch.
        If angRAD >= 0 AndAlso angRAD <= Math.PI / 2 Then
            ang1RAD = Math.PI / 2 + angR - connessione.a2DEGorig * DEG_rad + connessione.a1DEGorig * DEG_rad
            ang2RAD = Math.PI - angR - connessione.a2DEGorig * DEG_rad + connessione.a1DEGorig * DEG_rad
        ElseIf angRAD >= Math.PI / 2 AndAlso angRAD <= Math.PI Then
            ang1RAD = Math.PI / 2 - angR - connessione.a2DEGorig * DEG_rad + connessione.a1DEGorig * DEG_rad
            ang2RAD = angR - connessione.a2DEGorig * DEG_rad + connessione.a1DEGorig * DEG_rad
        ElseIf angRAD >= Math.PI AndAlso angRAD <= Math.PI * 3 / 2 Then
            ang1RAD = Math.PI / 2 + angR - connessione.a2DEGorig * DEG_rad + connessione.a1DEGorig * DEG_rad
            ang2RAD = Math.PI - angR - connessione.a2DEGorig * DEG_rad + connessione.a1DEGorig * DEG_rad
        Else
            ' Unlike the three branches above, this one adds a2 and subtracts a1, flipping the
            ' sign of the angle difference.
            ang1RAD = Math.PI / 2 + angR + connessione.a2DEGorig * DEG_rad - connessione.a1DEGorig * DEG_rad
            ang2RAD = Math.PI - angR + connessione.a2DEGorig * DEG_rad - connessione.a1DEGorig * DEG_rad
        End If

        ' First sizing pass: projects the half diagonal onto the two rotated directions and adds
        ' edge margins. connessione.d, which also gives the hole diameter below, supplies the 2·d
        ' margins.
        Select Case connessione.collegati
            Case ModCalc.tipoCollegati.LegnoLegno,
              ModCalc.tipoCollegati.AcciaioLegno,
              ModCalc.tipoCollegati.LegnoLegnoLegno,
              ModCalc.tipoCollegati.LegnoAcciaioLegno,
              ModCalc.tipoCollegati.PannelloLegnoPannello,
              ModCalc.tipoCollegati.LegnoPannelloLegno

                ' Projection of the half diagonal along ang1RAD. Abs keeps it non-negative
                ' whatever quadrant the angle falls in.
                Dim ip1 As Single = Math.Abs(ipot * Math.Cos(ang1RAD))

                ' Both sides of the grid get a margin: with ip1 = 30 and d = 4, spes1 = (30 + 8) ·
                ' 2 = 76.
                spes1 = (ip1 + connessione.d * 2) * 2
                dis1 = (ip1 + connessione.dis2.a4) * 2
                lung1 = spazio + connessione.dis1.a4 * 2
                ' Span of the columns plus a 2·d margin on each end: 80 + 16 = 96 in the example.
                lung1a = spazio + connessione.d * 2 * 2

                Dim ip2 As Single = Math.Abs(ipot * Math.Cos(ang2RAD))

                ' Half the row span plus one edge margin. These values later feed distanza1,
                ' distanza2 and the member lengths.
                dis2 = distanziaM / 2 + connessione.dis1.a3
                spes2 = distanziaM / 2 + connessione.d * 2
                larg2 = ip2 + connessione.dis1.a3
                larg1 = ip2 + connessione.d * 2
            ' These two kinds recompute the angles from a1 and a2 instead of the ...DEGorig
            ' values. They also swap roles: the lengths come from the projection, while dis1 and
            ' spes1 come from the column span.
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio, ModCalc.tipoCollegati.PannelloLegno
                ang1RAD = Math.PI / 2 - angR - connessione.a1 - connessione.a2
                ang2RAD = angR - connessione.a1 - connessione.a2
                lung1a = (ipot * Math.Cos(ang1RAD) + connessione.d * 2) * 2
                lung1 = (ipot * Math.Cos(ang1RAD) + connessione.dis1.a4) * 2
                dis1 = spazio + connessione.dis2.a4 * 2
                spes1 = spazio + connessione.d * 2 * 2
                larg2 = distanziaM / 2 + connessione.dis1.a3
                larg1 = distanziaM / 2 + connessione.d * 2
                dis2 = ipot * Math.Cos(ang2RAD) + connessione.dis1.a3
                spes2 = ipot * Math.Cos(ang2RAD) + connessione.d * 2
        End Select

        sporgenzaPunta = 0
        Dim sd As Double = Math.Sqrt(distanziaM ^ 2 + spazio ^ 2)
        If spazio > 0 Then sporgenzaPunta = Math.Atan(distanziaM / spazio)

        Dim dalfaDEG As Single = connessione.a1DEGorig - connessione.a2DEGorig

        If dalfaDEG >= 0 AndAlso dalfaDEG <= 90 Then
            sp = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad
        ElseIf dalfaDEG >= 90 AndAlso dalfaDEG <= 180 Then
            sp = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad - Math.PI
        ElseIf dalfaDEG >= -90 AndAlso dalfaDEG <= 0 Then
            sp = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad
        ElseIf dalfaDEG >= -180 AndAlso dalfaDEG <= -90 Then
            sp = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad - Math.PI
        End If

        Dim dalfa2DEG As Single = -connessione.a1DEGorig + connessione.a2DEGorig
        If dalfa2DEG >= 0 AndAlso dalfa2DEG <= 90 Then
            sp2 = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad
        ElseIf dalfa2DEG >= 90 AndAlso dalfa2DEG <= 180 Then
            sp2 = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad + Math.PI
        ElseIf dalfa2DEG >= -90 AndAlso dalfa2DEG <= 0 Then
            sp2 = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad
        ElseIf dalfa2DEG >= -180 AndAlso dalfa2DEG <= -90 Then
            sp2 = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad - Math.PI
        End If

        s = sd * Math.Abs(Math.Cos(sp))
        s2 = sd * Math.Abs(Math.Sin(sp2)) / 2
        ' Second pass: thickness d, length h, extent dif, offset distanza1 and material of element
        ' 1. spesBasso starts the running total of stacked thickness.
        Select Case connessione.collegati
            Case ModCalc.tipoCollegati.LegnoLegno,
              ModCalc.tipoCollegati.AcciaioLegno,
              ModCalc.tipoCollegati.LegnoLegnoLegno,
              ModCalc.tipoCollegati.LegnoAcciaioLegno,
              ModCalc.tipoCollegati.PannelloLegnoPannello,
              ModCalc.tipoCollegati.LegnoPannelloLegno

                ' Each thickness comes from t1, with a fallback passed to tornaNonZero: 20 for
                ' timber, 10 for panel, 4 for steel plate.
                d = tornaNonZero(connessione.t1, 20)
                h = tornaNonZero(lung1, lungMin)
                spesBasso = d
                ' Extent of the member: with distanziaM = 60 and dis2.a3 = 40 this is 400.
                dif = 300 + distanziaM + connessione.dis2.a3
                distanza1 = tornaNonZero(dis2, 50)
                collegati = tipoMaterialeDisegno.legno
                spesFori = d

            ' Element 1 is drawn as a panel, while element 2 of this kind is sized as timber in
            ' the third pass.
            Case ModCalc.tipoCollegati.PannelloLegno

                d = tornaNonZero(connessione.t1, 10)
                h = tornaNonZero(lung1, lungMin)
                spesBasso = d
                spesFori = d
                dif = 300 + distanziaM + connessione.dis2.a3
                distanza1 = tornaNonZero(dis2, 50)
                collegati = tipoMaterialeDisegno.pannello

            ' Steel plates on the outside: h uses lung1a and distanza1 uses spes2. spesFori is not
            ' set here; the third pass sets it to d + d2 / 2.
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio

                d = tornaNonZero(connessione.t1, 4)
                h = tornaNonZero(lung1a, lungMin)
                dif = 300 + distanziaM + connessione.d * 4
                distanza1 = tornaNonZero(spes2, 50)
                spesBasso += d
                collegati = tipoMaterialeDisegno.acciaio

        End Select

        Dim dalfa3DEG As Single = connessione.a1DEGorig - connessione.a2DEGorig

        If dalfa3DEG >= 0 AndAlso dalfa3DEG <= 90 Then
            sp3 = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad
        ElseIf dalfa3DEG >= 90 AndAlso dalfa3DEG <= 180 Then
            sp3 = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad - Math.PI
        ElseIf dalfa3DEG >= -90 AndAlso dalfa3DEG <= 0 Then
            sp3 = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad
        ElseIf dalfa3DEG >= -180 AndAlso dalfa3DEG <= -90 Then
            sp3 = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad - Math.PI
        End If

        Dim dalfa4DEG As Single = connessione.a1DEGorig - connessione.a2DEGorig

        If dalfa4DEG >= 0 AndAlso dalfa4DEG <= 90 Then
            sp4 = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad
        ElseIf dalfa4DEG >= 90 AndAlso dalfa4DEG <= 180 Then
            sp4 = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad + Math.PI
        ElseIf dalfa4DEG >= -90 AndAlso dalfa4DEG <= 0 Then
            sp4 = sporgenzaPunta - connessione.a1DEGorig * DEG_rad + connessione.a2DEGorig * DEG_rad
        ElseIf dalfa4DEG >= -180 AndAlso dalfa4DEG <= -90 Then
            sp4 = sporgenzaPunta + connessione.a1DEGorig * DEG_rad - connessione.a2DEGorig * DEG_rad - Math.PI
        End If

        s3 = sd * Math.Abs(Math.Cos(sp3))
        s4 = sd * Math.Abs(Math.Sin(sp4)) / 2
        ' Third pass: thickness d2, length lung2, extent dif2 and offset distanza2 of element 2.
        ' d2 is added to spesBasso so it holds the full stack depth used by creaAncoraggi.
        Select Case connessione.collegati
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.PannelloLegno
                d2 = tornaNonZero(connessione.t2, 20)
                lung2 = tornaNonZero(dis1, lungMin)
                dif2 = 300 + distanziaM + connessione.dis2.a3
                distanza2 = tornaNonZero(larg2, 50)
                ' With d = 40 and d2 = 60, spesBasso becomes 100.
                spesBasso += d2
                collegati2 = tipoMaterialeDisegno.legno
                ' Within this Case the joint is LegnoLegno or PannelloLegno, so the outcome here
                ' is spesFori = d.
                If connessione.collegati = ModCalc.tipoCollegati.PannelloLegnoPannello Then spesFori = d + d2 / 2 Else spesFori = d

            Case ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                d2 = tornaNonZero(connessione.t2, 20)
                lung2 = tornaNonZero(dis1, lungMin)
                dif2 = 300 + distanziaM + connessione.dis2.a3
                distanza2 = tornaNonZero(larg2, 50)
                spesBasso += d2
                ' Fastener depth reaches through the first member to the middle of the second: 40
                ' + 60 / 2 = 70 in the example.
                spesFori = d + d2 / 2
                collegati2 = tipoMaterialeDisegno.legno

            Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                d2 = tornaNonZero(connessione.t2, 20)
                lung2 = tornaNonZero(spes1, lungMin)
                dif2 = 300 + distanziaM + connessione.dis2.a3
                distanza2 = tornaNonZero(larg1, 50)
                spesBasso += d2
                spesFori = d + d2 / 2
                collegati2 = tipoMaterialeDisegno.acciaio

            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                d2 = tornaNonZero(connessione.t2, 20)
                lung2 = tornaNonZero(dis1, lungMin)
                dif2 = 300 + distanziaM + connessione.dis2.a3
                distanza2 = tornaNonZero(larg2, 50)
                spesBasso += d2
                spesFori = d + d2 / 2
                collegati2 = tipoMaterialeDisegno.pannello

            Case ModCalc.tipoCollegati.PannelloLegnoPannello
                d2 = tornaNonZero(connessione.t2, 20)
                lung2 = tornaNonZero(dis1, lungMin)
                ' This kind alone takes dis1.a3 rather than dis2.a3 for the extent of element 2.
                dif2 = 300 + distanziaM + connessione.dis1.a3
                distanza2 = tornaNonZero(larg2, 50)
                spesBasso += d2
                spesFori = d + d2 / 2
                collegati2 = tipoMaterialeDisegno.pannello

            ' Steel second member, with a default thickness of 8 and length from spes1. spesFori
            ' is set negative (-d2), and distaFori is measured from the stack total back by
            ' connessione.lh.
            Case ModCalc.tipoCollegati.AcciaioLegno
                d2 = tornaNonZero(connessione.t2, 8)
                lung2 = tornaNonZero(spes1, lungMin)
                dif2 = 300 + distanziaM + connessione.dis2.a3
                distanza2 = tornaNonZero(larg1, 50)
                spesBasso += d2
                spesFori = -d2
                distaFori = spesBasso - connessione.lh
                collegati2 = tipoMaterialeDisegno.acciaio
        End Select

        ' Fresh solids replace the shared fields before drawing, so members from a previous joint
        ' kind are not reused here.
        trave1 = New solido
        trave1a = New solido
        trave2 = New solido

        ' Element 1 is placed along Xangolato, rotated by a1DEGorig and offset by -distanza1. Its
        ' thickness offset depends on how many layers the joint has.
        Select Case connessione.collegati
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.AcciaioLegno
                Select Case collegati
                    Case tipoMaterialeDisegno.legno
                        ' Two-member joints put element 1 at -d/2 in the thickness direction.
                        trave1 = creaTraveCentrata(d, h, dif, direzione.Xangolato, -distanza1, -d / 2, 0, 0, connessione.a1DEGorig, 0, "trave_1")
                    Case tipoMaterialeDisegno.acciaio
                        Stop
                    Case tipoMaterialeDisegno.pannello
                        Stop
                End Select
                ' Each member gets its own layer first. tornaIndexSolido is queried with that
                ' layer before the solid is added, and only then is the solid placed on the layer.
                trave1.nlay = VP.Layers.Add(trave1.lay)
                trave1.esiste = True
                trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
                VP.Entities.Add(trave1.elementoSolido, trave1.nlay)
            ' Three-layer joints draw two outer members, lower at -(d/2 + d2/2) and upper at d/2 +
            ' d2/2. With d = 40 and d2 = 60 they sit at -50 and +50, leaving the band from -30 to
            ' +30 for the middle member.
            Case ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.AcciaioLegnoAcciaio,
                ModCalc.tipoCollegati.LegnoAcciaioLegno, ModCalc.tipoCollegati.LegnoPannelloLegno
                'inferiore
                Select Case collegati
                    Case tipoMaterialeDisegno.legno
                        trave1 = creaTraveCentrata(d, h, dif, direzione.Xangolato, -distanza1, -(d / 2 + d2 / 2), 0, 0, connessione.a1DEGorig, 0, "trave_1")
                    Case tipoMaterialeDisegno.acciaio
                        trave1 = creaPiastraCentrata(d, h, dif, direzione.Xangolato, -distanza1, -(d / 2 + d2 / 2), 0, "piastra_1", connessione.a1DEGorig)
                    Case tipoMaterialeDisegno.pannello
                        trave1 = creaTraveCentrata(d, h, dif, direzione.Xangolato, -distanza1, -(d / 2 + d2 / 2), 0, 0, connessione.a1DEGorig, 0, "pannello_1", Color.DarkGoldenrod)
                End Select
                trave1.nlay = VP.Layers.Add(trave1.lay)
                trave1.esiste = True
                trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
                VP.Entities.Add(trave1.elementoSolido, trave1.nlay)
                'superiore
                Select Case collegati
                    Case tipoMaterialeDisegno.legno
                        trave1a = creaTraveCentrata(d, h, dif, direzione.Xangolato, -distanza1, d / 2 + d2 - d2 / 2, 0, 0, connessione.a1DEGorig, 0, "trave_1a")
                    Case tipoMaterialeDisegno.acciaio
                        trave1a = creaPiastraCentrata(d, h, dif, direzione.Xangolato, -distanza1, d / 2 + d2 - d2 / 2, 0, "piastra_1a", connessione.a1DEGorig)
                    Case tipoMaterialeDisegno.pannello
                        trave1a = creaTraveCentrata(d, h, dif, direzione.Xangolato, -distanza1, d / 2 + d2 - d2 / 2, 0, 0, connessione.a1DEGorig, 0, "pannello_1a", Color.DarkGoldenrod)
                End Select
                trave1a.nlay = VP.Layers.Add(trave1a.lay)
                trave1a.esiste = True
                trave1a.nEntity = tornaIndexSolido(VP, trave1a.nlay)
                VP.Entities.Add(trave1a.elementoSolido, trave1a.nlay)
            ' Here element 1 runs along menoXangolato with a thickness offset of -d.
            Case ModCalc.tipoCollegati.PannelloLegnoPannello
                Select Case collegati
                    Case tipoMaterialeDisegno.legno
                        trave1 = creaTraveCentrata(d, h, dif, direzione.menoXangolato, -distanza1, -d / 2 - d / 2, 0, 0, connessione.a1DEGorig, 0, "trave_1")
                    Case tipoMaterialeDisegno.acciaio

                    Case tipoMaterialeDisegno.pannello

                End Select
                trave1.nlay = VP.Layers.Add(trave1.lay)
                trave1.esiste = True
                trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
                VP.Entities.Add(trave1.elementoSolido, trave1.nlay)
            Case ModCalc.tipoCollegati.PannelloLegno
                Select Case collegati
                    Case tipoMaterialeDisegno.legno
                        Stop
                    Case tipoMaterialeDisegno.acciaio
                        Stop
                    Case tipoMaterialeDisegno.pannello
                        trave1 = creaTraveCentrata(d, h, dif, direzione.Xangolato, -distanza1, -d / 2, 0, 0, connessione.a1DEGorig, 0, "trave_1", Color.DarkGoldenrod)
                End Select
                trave1.nlay = VP.Layers.Add(trave1.lay)
                trave1.esiste = True
                trave1.nEntity = tornaIndexSolido(VP, trave1.nlay)
                VP.Entities.Add(trave1.elementoSolido, trave1.nlay)
        End Select

        ' Element 2 runs along menoXangolato, rotated by a2DEGorig, except in
        ' PannelloLegnoPannello where the panels use Xangolato.
        Select Case connessione.collegati
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.PannelloLegno
                Select Case collegati2
                    Case tipoMaterialeDisegno.legno
                        ' Offset -d2 - d2/2: -90 for d2 = 60.
                        trave2 = creaTraveCentrata(d2, lung2, dif2, direzione.menoXangolato, -distanza2, -d2 - d2 / 2, 0, 0, connessione.a2DEGorig, 0, "trave_2")
                    Case tipoMaterialeDisegno.acciaio
                        Stop
                    Case tipoMaterialeDisegno.pannello
                        Stop
                End Select
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True
                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)
            Case ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                Select Case collegati2
                    Case tipoMaterialeDisegno.legno
                        ' Offset -d2: -60 for d2 = 60.
                        trave2 = creaTraveCentrata(d2, lung2, dif2, direzione.menoXangolato, -distanza2, -d2 / 2 - d2 / 2, 0, 0, connessione.a2DEGorig, 0, "trave_2")
                    Case tipoMaterialeDisegno.acciaio
                        Stop
                    Case tipoMaterialeDisegno.pannello
                        trave2 = creaTraveCentrata(d2, lung2, dif2, direzione.menoXangolato, distanza2, +d2 / 2 - d2 / 2, 0, 0, connessione.a2DEGorig, 0, "pannello_2", Color.DarkGoldenrod)
                End Select
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True
                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)

            Case ModCalc.tipoCollegati.PannelloLegnoPannello
                Select Case collegati2
                    Case tipoMaterialeDisegno.legno

                    Case tipoMaterialeDisegno.acciaio

                    Case tipoMaterialeDisegno.pannello
                        ' The two panels are placed at -(d/2 + d2/2) and +(d/2 + d2/2), mirroring
                        ' each other across the middle timber.
                        trave2 = creaTraveCentrata(d2, lung2, dif2, direzione.Xangolato, -distanza2, -d / 2 - d2 / 2, 0, 0, connessione.a2DEGorig, 0, "pannello_2", Color.DarkGoldenrod)

                End Select
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True
                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)
                Select Case collegati2
                    Case tipoMaterialeDisegno.legno

                    Case tipoMaterialeDisegno.acciaio

                    Case tipoMaterialeDisegno.pannello
                        trave2a = creaTraveCentrata(d2, lung2, dif2, direzione.Xangolato, -distanza2, +d / 2 + d2 - d2 / 2, 0, 0, connessione.a2DEGorig, 0, "pannello_2a", Color.DarkGoldenrod)

                End Select
                ' The second panel goes into trave2a and is registered the same way as the other
                ' members.
                trave2a.nlay = VP.Layers.Add(trave2a.lay)
                trave2a.esiste = True
                trave2a.nEntity = tornaIndexSolido(VP, trave2a.nlay)
                VP.Entities.Add(trave2a.elementoSolido, trave2a.nlay)

            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                Select Case collegati2
                    Case tipoMaterialeDisegno.legno
                        Stop
                    Case tipoMaterialeDisegno.acciaio
                        Stop
                    Case tipoMaterialeDisegno.pannello
                        trave2 = creaTraveCentrata(d2, lung2, dif2, direzione.menoXangolato, -distanza2, -d2 / 2 - d2 / 2, 0, 0, connessione.a2DEGorig, 0, "pannello_2", Color.DarkGoldenrod)
                End Select
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True
                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)
            Case ModCalc.tipoCollegati.AcciaioLegno
                Select Case collegati2
                    Case tipoMaterialeDisegno.legno
                        Stop
                    Case tipoMaterialeDisegno.acciaio

                        ' The single steel plate is drawn at +distanza2 with a thickness offset of
                        ' +d2/2.
                        trave2 = creaPiastraCentrata(d2, lung2, dif2, direzione.menoXangolato, distanza2, d2 / 2, 0, "piastra_2", connessione.a2DEGorig)
                    Case tipoMaterialeDisegno.pannello
                        Stop
                End Select
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True
                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)
            Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                Select Case collegati2
                    Case tipoMaterialeDisegno.legno
                        Stop
                    Case tipoMaterialeDisegno.acciaio
                        ' The middle plate sits at offset 0, between the outer timbers placed at
                        ' ±(d/2 + d2/2).
                        trave2 = creaPiastraCentrata(d2, lung2, dif2, direzione.menoXangolato, distanza2, d2 / 2 - d2 / 2, 0, "piastra_2", connessione.a2DEGorig)
                    Case tipoMaterialeDisegno.pannello
                        Stop
                End Select
                trave2.nlay = VP.Layers.Add(trave2.lay)
                trave2.esiste = True
                trave2.nEntity = tornaIndexSolido(VP, trave2.nlay)
                VP.Entities.Add(trave2.elementoSolido, trave2.nlay)
        End Select

        ' Hole diameter comes from connessione.d, with fallbacks of 4 for nails and screws, 12 for
        ' dowels and bolts, and 2 for staples.
        Select Case connessione.ferramenta
            Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                diamFori = tornaNonZero(connessione.d, 4)
            Case ModCalc.tipoFerramenta.vite
                diamFori = tornaNonZero(connessione.d, 4)
            Case ModCalc.tipoFerramenta.PernoAcciaio, ModCalc.tipoFerramenta.Bullone
                diamFori = tornaNonZero(connessione.d, 12)
            Case ModCalc.tipoFerramenta.Cambretta
                diamFori = tornaNonZero(connessione.d, 2)
        End Select

        ' Spread of the fasteners comes from connessione.lh, with a fallback of 0.8 × spesFori (56
        ' for spesFori = 70) or 50 for staples.
        Select Case connessione.ferramenta
            Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                distriFori = tornaNonZero(connessione.lh, spesFori * 0.8)
            Case ModCalc.tipoFerramenta.vite
                distriFori = tornaNonZero(connessione.lh, spesFori * 0.8)
            Case ModCalc.tipoFerramenta.PernoAcciaio, ModCalc.tipoFerramenta.Bullone
                distriFori = tornaNonZero(connessione.lh, spesFori * 0.8)
                ' For dowels and bolts the depth is cut by the part of t1 that trovaSpessori does
                ' not count in profT1. This runs after the spread fallback, so that fallback still
                ' uses the uncut depth.
                Dim pro As ModCalc.profondità = ModCalc.trovaSpessori(connessione)
                spesFori = spesFori - (connessione.t1 - pro.profT1)
            Case ModCalc.tipoFerramenta.Cambretta
                distriFori = tornaNonZero(connessione.lh, 50)
        End Select

        ' The angle matches the member the grid was projected on in the first pass: a2 for the two
        ' kinds with swapped roles, a1 for the rest.
        Select Case connessione.collegati
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.AcciaioLegno,
                    ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.LegnoAcciaioLegno, ModCalc.tipoCollegati.PannelloLegnoPannello, ModCalc.tipoCollegati.LegnoPannelloLegno

                angFori = connessione.a1DEGorig
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio, ModCalc.tipoCollegati.PannelloLegno

                angFori = connessione.a2DEGorig

        End Select

        ' Fasteners are drawn only when both counts are positive. VB's And evaluates both
        ' operands.
        If connessione.nf > 0 And connessione.nc > 0 Then


            Select Case connessione.ferramenta

                ' Screws also pass the selected screw from connessione.viti, staples pass
                ' flagAngGraf, and the other fasteners pass False.
                Case ModCalc.tipoFerramenta.vite
                    creaAncoraggi(VP,
                                                          connessione.collegati, connessione.ferramenta, lungFori, connessione.nc, connessione.dc, connessione.nf, connessione.df, diamFori, distriFori,
                                                          spesFori, distaFori, spesBasso, angFori, connessione.viti.viteCorrente.vite, False)
                Case ModCalc.tipoFerramenta.Cambretta
                    creaAncoraggi(VP, connessione.collegati, connessione.ferramenta, lungFori, connessione.nc, connessione.dc, connessione.nf, connessione.df, diamFori, distriFori,
                                spesFori, distaFori, spesBasso, angFori, , connessione.flagAngGraf)
                Case Else
                    creaAncoraggi(VP, connessione.collegati, connessione.ferramenta, lungFori, connessione.nc, connessione.dc, connessione.nf, connessione.df, diamFori, distriFori,
                                spesFori, distaFori, spesBasso, angFori, , False)
            End Select
        End If

        ' Force marker: a thin yellow shaft and a red cylinder with a cone, followed by two leader
        ' labels naming the members.
        If disegnaForza Then
            Dim raggioForza As Single = 8
            Dim altezzaForza As Single = 30
            Dim raggioPuntaForza As Single = 50
            Dim forza, forza2, forza3 As devDept.Eyeshot.Entities.Solid
            ' The shaft length tracks element 2: 400 when dif2 = 400 gives about 267.
            Dim lungFuoriForza As Single = dif2 * 2 / 3


            ' Any exception in this block skips the rest of the arrow and labels and does not
            ' reach the caller.
            Try
                forza2 = devDept.Eyeshot.Entities.Solid.CreateCylinder(1, lungFuoriForza)
                forza2.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
                forza2.Color = Color.Yellow
                ' The rotation about Y lays each solid, built along Z, onto the X axis.
                forza2.Rotate(CSng(Math.PI * 3 / 2), devDept.Geometry.Vector3D.AxisY)

                forza = devDept.Eyeshot.Entities.Solid.CreateCylinder(raggioForza, altezzaForza)
                forza.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
                forza.Color = Color.Red
                forza.Rotate(CSng(Math.PI * 3 / 2), devDept.Geometry.Vector3D.AxisY)

                forza3 = devDept.Eyeshot.Entities.Solid.CreateCone(raggioForza * 2, 1, raggioPuntaForza)
                forza3.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
                forza3.Color = Color.Red
                ' The cone is first lifted by the cylinder height along Z, so after the same
                ' rotation it starts where the red cylinder ends.
                forza3.Translate(0, 0, altezzaForza)
                forza3.Rotate(CSng(Math.PI * 3 / 2), devDept.Geometry.Vector3D.AxisY)

                ' Both red parts are shifted by the shaft length so they start at the far end of
                ' the yellow shaft.
                forza.Translate(-lungFuoriForza, 0, 0)
                forza3.Translate(-lungFuoriForza, 0, 0)

                ' All three arrow solids share one layer named "Forza".
                Dim nLayForza As Short = VP.Layers.Add("Forza")
                VP.Entities.Add(forza2, nLayForza)
                VP.Entities.Add(forza, nLayForza)
                VP.Entities.Add(forza3, nLayForza)

                ' Label anchors sit two thirds along element 1 (dif · 2/3, mid-height h/2) and
                ' half of dif2 back along element 2, at lung2 / 2.
                Dim disLeaderX As Single = dif * 2 / 3
                Dim disLeaderY As Single = -dif2 * 2 / 4

                Dim leaderPunta As New devDept.Geometry.Point3D(disLeaderX, 0, h / 2)
                Dim leaderCentro As New devDept.Geometry.Point3D(disLeaderY, 0, lung2 / 2)
                ' Rotates the anchor in the XZ plane by a1DEGorig. With a1 = 0 it is unchanged;
                ' with a2 = 90 in the next pair, (x, z) becomes (-z, x).
                Dim newX As Double = Math.Cos(connessione.a1DEGorig * DEG_rad) * leaderPunta.X - Math.Sin(connessione.a1DEGorig * DEG_rad) * leaderPunta.Z
                Dim newZ As Double = Math.Sin(connessione.a1DEGorig * DEG_rad) * leaderPunta.X + Math.Cos(connessione.a1DEGorig * DEG_rad) * leaderPunta.Z

                Dim newX2 As Double = Math.Cos(connessione.a2DEGorig * DEG_rad) * leaderCentro.X - Math.Sin(connessione.a2DEGorig * DEG_rad) * leaderCentro.Z
                Dim newZ2 As Double = Math.Sin(connessione.a2DEGorig * DEG_rad) * leaderCentro.X + Math.Cos(connessione.a2DEGorig * DEG_rad) * leaderCentro.Z
                Dim leaderPunta2 As New devDept.Geometry.Point3D(newX, 0, newZ)
                Dim leaderCentro2 As New devDept.Geometry.Point3D(newX2, 0, newZ2)

                Dim nLayLeader As Short = VP.Layers.Add("Leader")

                ' Labels go to VP.Labels with a fixed 8.25 pt Tahoma font and a 20-unit vertical
                ' leader offset.
                Dim leader1 As New devDept.Eyeshot.Labels.LeaderAndText(leaderPunta2, "Elemento 1", New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(0, 20))
                VP.Labels.Add(leader1)
                Dim leader2 As New devDept.Eyeshot.Labels.LeaderAndText(leaderCentro2, "Elemento 2", New Font("Tahoma", 8.25), Color.White, New devDept.Geometry.Vector2D(0, 20))
                VP.Labels.Add(leader2)

            Catch
            End Try

        End If
        ' Requests a repaint once all entities and labels are in place.
        VP.Invalidate()
        Try
            If Not A1_Joint_connettori.rimaniSu3D Then

            End If

            ' Trimetric view and zoom-to-fit are applied only when the caller asks, after all
            ' entities exist, so the fit covers the whole joint. Errors here are swallowed.
            If zoomExt3D Then
                VP.SetView(devDept.Eyeshot.viewType.Trimetric)
                VP.ZoomFit()
            End If
        Catch ex As Exception

        End Try


    End Sub

End Module
