' Builds and shows 3D Eyeshot geometry for the timber joint calculations. creaforo drills a
' cylindrical hole through a solid, and creaTrave makes a beam box placed by a direction and by
' rotation angles in degrees. lanciaGrafica3D sends the connection object to the drawing routine
' for its calculation type, drawing it first in the VP_F viewport and then in VP_P. It then saves
' VP_P's picture to fileImage through memorizzaImmagine, and redraws the connection in VP_S while
' FlagStacco3D is set. The connection object must be the data type that matches tipo, because each
' branch casts it directly.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Module Joint_3D_generali

    ''' <summary>
    ''' True mentre la finestra 3D staccata (Stacco3D) è visibile.
    ''' </summary>
    Public FlagStacco3D As Boolean

    ''' <summary>
    ''' Returns solido with a hole of diameter diametro at coord, where coord.X maps to world X and
    ''' coord.Y maps to world Z. The hole runs along Y and is turned by ang degrees about the Y
    ''' axis. If Solid.Difference returns Nothing, the input solid is returned unchanged.
    ''' </summary>
    Function creaforo(ByVal solido As Solid, ByVal coord As Point2D, ByVal diametro As Single, ByVal lungh As Single, Optional ByVal ang As Single = 0) As Solid
        Dim foro As Solid
        Dim solForo As Solid

        ' The cylinder is five times lungh tall so it passes fully through the part. It is built
        ' with 16 slices.
        foro = Solid.CreateCylinder(diametro / 2, lungh * 5, 16)

        Dim ang1 As Single

        ang1 = Math.PI / 2

        solForo = foro.Clone

        ' Rotating a quarter turn about X moves the cylinder's axis from Z onto the Y direction.
        solForo.Rotate(ang1, Vector3D.AxisX)

        solForo.Translate(coord.X, 0, coord.Y)

        ' The tilt turns about the world Y axis through the origin, after the translation. For ang
        ' = 90 the hole turns by -π/2 about Y.
        solForo.Rotate(-ang * CSng(Math.PI / 180), Vector3D.AxisY)

        Dim differenza As Solid() = Solid.Difference(solido, solForo, False)

        ' Only the first resulting solid is kept.
        If Not IsNothing(differenza) Then solido = differenza(0)

        Return solido
    End Function

    ''' <summary>
    ''' Makes a b×h×L box with its length on X. The corner is put at (dx, dy-b/2, dz-h), so the beam
    ''' is centred on dy and its top face lies at z = dz. Angles are in degrees. For example, rz =
    ''' 30 becomes about 0.524 rad.
    ''' </summary>
    Function creaTrave(ByVal b As Single, ByVal h As Single, ByVal L As Single, ByVal dir As direzione, ByVal dx As Single, ByVal dy As Single, ByVal dz As Single,
                  ByVal rx As Single, ByVal ry As Single, ByVal rz As Single, ByVal lay As String) As solido

        Dim t As New solido

        Select Case dir
            Case direzione.Xangolato
                t.elementoSolido = Solid.CreateBox(L, b, h)
                t.elementoSolido.Translate(dx, dy, dz)
                t.elementoSolido.Translate(0, -b / 2, -h)
                ' Zero means no Z rotation. The pivot point moves to the other side depending on
                ' the sign, so +rz and -rz turn about different points.
                Select Case rz
                    Case Is = 0
                    Case Is > 0
                        t.elementoSolido.Rotate(rz * CSng(Math.PI / 180), Vector3D.AxisZ, New Point3D(-b / 2, 0, dz))
                    Case Is < 0
                        t.elementoSolido.Rotate(rz * CSng(Math.PI / 180), Vector3D.AxisZ, New Point3D(b / 2, 0, dz))
                End Select
                t.elementoSolido.Rotate(ry * CSng(Math.PI / 180), Vector3D.AxisY, New Point3D(0, 0, dz))
            Case direzione.Yangolato
                t.elementoSolido = Solid.CreateBox(L, b, h)
                t.elementoSolido.Translate(dx, dy - b / 2, dz - h)
                ' Turning 270° about Z maps the length axis from +X onto -Y before the angled
                ' rotations are applied.
                t.elementoSolido.Rotate(CSng(Math.PI * 1.5), Vector3D.AxisZ)
                Select Case rz
                    Case Is = 0
                    Case Is > 0
                        t.elementoSolido.Rotate(rz * CSng(Math.PI / 180), Vector3D.AxisZ, New Point3D(-b / 2, 0, dz))
                    Case Is < 0
                        t.elementoSolido.Rotate(rz * CSng(Math.PI / 180), Vector3D.AxisZ, New Point3D(b / 2, 0, dz))
                End Select
                t.elementoSolido.Rotate(rx * CSng(Math.PI / 180), Vector3D.AxisX, New Point3D(0, 0, dz))
            Case direzione.Z

        End Select
        ' The 50 in FromArgb is the alpha channel, which makes the beam colour partly transparent.
        t.elementoSolido.ColorMethod = colorMethodType.byLayer
        t.elementoSolido.Color = Color.FromArgb(50, Color.BurlyWood)
        ' The layer is a new Layer object built only from the name passed in lay.
        t.lay = New devDept.Eyeshot.Layer(lay)
        Return t
    End Function

    ''' <summary>
    ''' Copies the viewport's raster through the clipboard and stores a copy in fileImage. If the
    ''' clipboard holds no bitmap, fileImage keeps its previous value.
    ''' </summary>
    Sub memorizzaImmagine(VP As ViewportLayout)
        Dim NuovaImmagine As Bitmap = Nothing
        ' source
        Dim source As New RectangleF(0, 0, 1096, 768)
        VP.CopyToClipboardRaster() 'VP.CopyToBitmap() restituisce Nothing

        Dim data As IDataObject = Clipboard.GetDataObject()

        If data IsNot Nothing AndAlso data.GetDataPresent(GetType(Bitmap)) Then
            NuovaImmagine = CType(data.GetData(GetType(Bitmap)), Bitmap)
        End If

        Dim rec As RectangleF
        rec.X = 0
        rec.Y = 0
        rec.Width = 1096
        rec.Height = 768

        If NuovaImmagine IsNot Nothing Then
            ' The clone is stored before the clipboard bitmap is disposed, so fileImage does not
            ' point at a disposed image.
            fileImage = NuovaImmagine.Clone
            NuovaImmagine.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' For each type, the second Boolean argument is True on VP_P (marked for the image) and False
    ''' on VP_F. Connettore takes an extra True before it.
    ''' </summary>
    Sub lanciaGrafica3D(ByVal VP_F As ViewportLayout, ByVal VP_P As ViewportLayout, VP_S As ViewportLayout, ByVal connessione As Object, ByVal tipo As tipoCalcoloJoint)
        Select Case tipo
            Case tipoCalcoloJoint.connettore
                A_disegna_connessioneGenerica(VP_F, CType(connessione, dati_connessione), True, False)
                A_disegna_connessioneGenerica(VP_P, CType(connessione, dati_connessione), True, True) ' True per immagine
            Case tipoCalcoloJoint.scarpaInterna
                A_DisegnaScarpaBMF(VP_F, CType(connessione, dati_BMF), False)
                A_DisegnaScarpaBMF(VP_P, CType(connessione, dati_BMF), True) ' True per immagine
            Case tipoCalcoloJoint.giuntoMomento
                A_disegna_Giunto(VP_F, CType(connessione, dati_GIUNTO), False)
                A_disegna_Giunto(VP_P, CType(connessione, dati_GIUNTO), True) ' True per immagine
            Case tipoCalcoloJoint.AncoraggioTuttofiletto
                A_disegnaGiuntoCorrente(VP_F, CType(connessione, dati_GiuntiTUTTOFILETTOcorrenti), False)
                A_disegnaGiuntoCorrente(VP_P, CType(connessione, dati_GiuntiTUTTOFILETTOcorrenti), True) ' True per immagine
            Case tipoCalcoloJoint.angolareStandard
                A_DisegnaAngolareStandard(VP_F, CType(connessione, dati_ferramentaStandardAngolari), False)
                A_DisegnaAngolareStandard(VP_P, CType(connessione, dati_ferramentaStandardAngolari), True) ' True per immagine
            Case tipoCalcoloJoint.GiuntoCorona
                A_disegna_GIUNTOANGOLARE(VP_F, CType(connessione, dati_GIUNTOANGOLARE), False)
                ' Unlike the other types, GiuntoCorona is drawn on VP_P with False.
                A_disegna_GIUNTOANGOLARE(VP_P, CType(connessione, dati_GIUNTOANGOLARE), False)
            Case tipoCalcoloJoint.PiedePilastro
                A_disegna_PiedePilastro(VP_F, CType(connessione, dati_PiedePilastro), False)
                A_disegna_PiedePilastro(VP_P, CType(connessione, dati_PiedePilastro), True) ' True per immagine
            Case tipoCalcoloJoint.GiuntoGinocchio
                GraficaGiuntoGINOCCHIO(VP_F, CType(connessione, dati_giuntoGINOCCHIO), False)
                GraficaGiuntoGINOCCHIO(VP_P, CType(connessione, dati_giuntoGINOCCHIO), True) ' True per immagine
            Case Else
                Stop
        End Select

        ' The capture runs after VP_P has been drawn, so the saved image shows this connection.
        memorizzaImmagine(VP_P)
        ' The detached window's viewport is redrawn only while it is visible, always with False as
        ' the final argument.
        If FlagStacco3D Then
            Select Case tipo
                Case tipoCalcoloJoint.connettore
                    A_disegna_connessioneGenerica(VP_S, CType(connessione, dati_connessione), True, False)
                Case tipoCalcoloJoint.scarpaInterna
                    A_DisegnaScarpaBMF(VP_S, CType(connessione, dati_BMF), False)
                Case tipoCalcoloJoint.giuntoMomento
                    A_disegna_Giunto(VP_S, CType(connessione, dati_GIUNTO), False)
                Case tipoCalcoloJoint.AncoraggioTuttofiletto
                    A_disegnaGiuntoCorrente(VP_S, CType(connessione, dati_GiuntiTUTTOFILETTOcorrenti), False)
                Case tipoCalcoloJoint.angolareStandard
                    A_DisegnaAngolareStandard(VP_S, CType(connessione, dati_ferramentaStandardAngolari), False)
                Case tipoCalcoloJoint.GiuntoCorona
                    A_disegna_GIUNTOANGOLARE(VP_S, CType(connessione, dati_GIUNTOANGOLARE), False)
                Case tipoCalcoloJoint.PiedePilastro
                    A_disegna_PiedePilastro(VP_S, CType(connessione, dati_PiedePilastro), False)
                Case tipoCalcoloJoint.GiuntoGinocchio
                    GraficaGiuntoGINOCCHIO(VP_S, CType(connessione, dati_giuntoGINOCCHIO), False)
                Case Else
                    Stop
            End Select
        End If

    End Sub
End Module
