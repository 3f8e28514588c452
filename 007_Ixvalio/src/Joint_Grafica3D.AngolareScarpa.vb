Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Ixvalio.GestioneUlterioriDati
Imports Ixvalio.DatiGrafici
Imports devDept.Eyeshot.Translators

Partial Module Joint_Grafica3D
    Public Sub caricaAngolare(ByVal vp As ViewportLayoutEx)
        Dim pathFileAutocad As String = Dir_supporto + ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.FileDwg3D 'importo automaticamente con pathasso il file da importare 
        Dim read As New ReadAutodesk(pathFileAutocad)
        vp.StartWork(read)
    End Sub

    Public Sub A_DisegnaAngolareStandard(ByVal VP As ViewportLayoutEx, ByVal connessione As Dichiarazioni.dati_ferramentaStandardAngolari, Optional ByVal zoomExt3D As Boolean = False)
        'viene importato dinamicamente il file .dwg
        'e automaticamente inquadrato nella smart bar

        'GESTIONE ERRORI 
        'questo errore si verifica quando la ferramenta standard viene 
        'eliminata quando cè unimmagine caricata e importata col file .dwg
        VP.CreateGraphics().Dispose()
        ' Entities, blocks and layers are emptied, so each call rebuilds the scene and layer
        ' indexes start fresh.
        VP.Clear()
        VP.Entities.Clear() 'questa qua disfa il file del'angolare tagliato in due parti che lui rivede 
        'come entità da sommare lanello .dxf che andrà a comporre la piastra o staffa
        VP.Blocks.Clear() 'ci sono dei file .dxf che sono blocchi interni allo stesso file .dwg
        VP.Layers.Clear()
        VP.Shaded.ShadowMode = shadowType.None
        VP.DisplayMode = displayType.Shaded
        VP.OriginSymbol.Visible = False
        VP.Grid.Visible = False
        caricaAngolare(VP)
        With VP
            For i As Integer = 0 To VP.Entities.Count - 1
                Debugger.Break()
            Next
            For i As Integer = 0 To VP.Blocks.Count - 1
                Debugger.Break()

            Next
        End With
        Dim larghezza_angolare As Single
        larghezza_angolare = tornaNonZero(connessione.b, 80)
        ' This keeps the last bracket width in a module field, where other code can read it.
        bPann = larghezza_angolare

        '----------trovo il valore della larghezza angolare -
        Dim larghSero, altezzaSero, spazioLibero, spessoreSero As Single
        larghSero = 500 ' lunghezza quella     
        altezzaSero = tornaNonZero(650, 280)
        spessoreSero = 0
        'ordinamento dei layer - creo per primo il layer trave principale così da avere compatibilità
        'con file più vecchi 

        Dim nlay_trvPrinc As Short = VP.Layers.Add("trv_princ")

        Dim sol1 As Solid = Solid.CreateBox(larghSero, larghezza_angolare, altezzaSero)
        ' This centres the box on X, so it spans -250..250 along X and 0..width along Y.
        sol1.Translate(-larghSero / 2, 0, 0)

        sol1.ColorMethod = colorMethodType.byEntity
        ' Alpha 150 makes the timber semi-transparent, so the lines drawn on its faces stay
        ' visible.
        sol1.Color = Drawing.Color.FromArgb(150, Drawing.Color.BurlyWood)

        VP.Entities.Add(sol1, nlay_trvPrinc)

        Select Case connessione.AngolareA
            Case A42_Joint_AngolariStandard.direzioneLamelle.traverso
                ' Assigning to Short rounds the quotient. With height 650 this gives 16 lines, 40
                ' apart from z = 0 upward.
                Dim numLamelle As Short = altezzaSero / 40 'è il numero dei segmenti del fitting di fondo
                For i As Integer = 0 To numLamelle - 1
                    Dim startingLine As New Point3D(-larghSero / 2, 0, 40 * i)
                    Dim middleLine As New Point3D(larghSero / 2, 0, 40 * i)
                    Dim line As New Entities.Line(startingLine, middleLine) 'angolo sinistro dell'angolare
                    line.ColorMethod = colorMethodType.byEntity
                    line.Color = Drawing.Color.FromArgb(150, Drawing.Color.BurlyWood)
                    ' The clone is offset by the bracket width, so every lamella line shows on
                    ' both faces, y = 0 and y = width.
                    Dim line1 As Entities.Line = line.Clone()
                    line1.Translate(0, larghezza_angolare, 0)
                    VP.Entities.Add(line, nlay_trvPrinc)
                    VP.Entities.Add(line1, nlay_trvPrinc)
                Next
            Case A42_Joint_AngolariStandard.direzioneLamelle.montante
                ' 500 / 40 = 12.5 rounds to even, which gives 12. The lines run from x = -250 to x
                ' = 190.
                Dim numLamelle As Short = larghSero / 40
                For i As Integer = 0 To numLamelle - 1
                    Dim startingLine As New Point3D(-larghSero / 2 + 40 * i, 0, 0)
                    Dim middleLine As New Point3D(-larghSero / 2 + 40 * i, 0, altezzaSero)
                    Dim line As New Entities.Line(startingLine, middleLine) 'angolo sinistro dell'angolare
                    line.ColorMethod = colorMethodType.byEntity
                    line.Color = Drawing.Color.FromArgb(150, Drawing.Color.BurlyWood)
                    Dim line1 As Entities.Line = line.Clone()
                    line1.Translate(0, larghezza_angolare, 0)
                    VP.Entities.Add(line, nlay_trvPrinc)
                    VP.Entities.Add(line1, nlay_trvPrinc)
                Next
        End Select

        'creo la piattaforma , il contenitore di tutto il cucuzzaro
        Dim larghPann, lungPann, spessPann As Single
        larghPann = larghSero  'lunghezza quella     
        lungPann = 600
        spessPann = 20
        Dim piano As Solid = Solid.CreateBox(larghPann, lungPann, spessPann)
        ' The plate is centred in X and Y and its top face sits at z = 0, directly under the
        ' timber.
        piano.Translate(-larghSero / 2, -lungPann / 2, -spessPann)
        piano.ColorMethod = colorMethodType.byEntity
        piano.Color = Drawing.Color.Gray
        Dim layPiano As Short = VP.Layers.Add("CA")
        VP.Entities.Add(piano, layPiano)

        'FINE  calcolo del numero di lamelle - creazione della tridimensionali 

        VP.Invalidate()

        ' Any exception from the camera calls stops here, and the entities already added stay in
        ' the viewport.
        Try
            'creo una condizione che mi permetta di rimanere su 3d solo se lo pongo io - altrimenti no zuum fit 
            If rimaniSu3D = False Then
                VP.ZoomFit() 'se sto su connettori devo vedere il giunto nella sua interezza
            End If
            ' The dimetric view is set before fitting, so the fit is computed for that projection.
            If zoomExt3D Then 'per fare il disegna estremità é necessario fare Zoomext forzato - altrimenti da vista 3D non mi riuniva ugualmente gli elementi
                VP.SetView(viewType.Dimetric)
                VP.ZoomFit()
            End If
        Catch ex As Exception

        End Try

    End Sub


    Public Sub A_DisegnaScarpaBMF(ByVal VP As ViewportLayout, ByVal connessione As Dichiarazioni.dati_BMF, Optional ByVal zoomExt3D As Boolean = False)

        VP.CreateGraphics().Dispose()
        VP.Clear()
        VP.Entities.Clear()
        VP.Blocks.Clear()
        VP.Layers.Clear()
        VP.Shaded.ShadowMode = shadowType.None
        VP.DisplayMode = displayType.Shaded
        VP.OriginSymbol.Visible = False
        VP.Grid.Visible = False
        Dim larghezza_colonna As Single

        larghezza_colonna = tornaNonZero(connessione.b, 80) 'lancia di default in caso non ci sia scelto nelle opzioni
        Dim largh As Single = tornaNonZero(connessione.hs * 1.3, 280)
        '----------trovo il valore della larghezza angolare -
        Dim larghSero, altezzaSero, spazioLibero, spessoreSero As Single
        larghSero = 500 ' lunghezza quella
        altezzaSero = connessione.ang
        Dim difX As Single
        ' 57.29578 turns the angle in radians into degrees. The beam is shifted back by its half
        ' length times (1 - degrees/90). For example, 0.7854 rad is 45°, which gives 250 -
        ' 45/90*250 = 125.
        difX = (larghSero / 2 - (connessione.ang * rad_DEG) / 90 * larghSero / 2)
        Dim difZ As Single
        ' Above 45° no vertical shift is applied. At or below it, the shift uses the same ratio on
        ' half of largh.
        If connessione.ang * rad_DEG > 45 Then
            difZ = 0
        Else
            difZ = largh / 2 - (connessione.ang * rad_DEG) / 90 * largh / 2
        End If

        ' The main beam is tilted by 90 minus the angle in degrees, so an angle of 90° leaves it
        ' unrotated.
        Dim solidoTrave As solido = creaTraveCentrata(larghezza_colonna, largh, larghSero, direzione.Xangolato, -larghSero / 2 + difX, larghezza_colonna / 2, largh / 2 - difZ, 0, 90 - connessione.ang * rad_DEG, 0, "trv_princ", , 150)
        solidoTrave.nlay = VP.Layers.Add(solidoTrave.lay)
        VP.Entities.Add(solidoTrave.elementoSolido, solidoTrave.nlay)

        'piastra del cencio
        '-0------------
        Dim larghPann As Single
        Dim spessPann As Single

        ' From here larghezza_colonna holds the secondary beam width bs. The main beam has already
        ' been built with b.
        larghezza_colonna = tornaNonZero(connessione.bs, 80) 'lancia di default in caso non ci sia scelto nelle opzioni

        larghPann = tornaNonZero(connessione.hs, 160)   'lunghezza quella     
        spessPann = 300
        Dim larghAngolare As Single
        larghAngolare = connessione.ang

        Dim solidoTrave2 As solido = creaTraveCentrata(larghezza_colonna, larghPann, spessPann, direzione.Yangolato, 0, 0, largh - larghPann / 2, 0, 0, 0, "Trv_sec", Drawing.Color.BurlyWood, 50)

        solidoTrave2.nlay = VP.Layers.Add(solidoTrave2.lay)
        VP.Entities.Add(solidoTrave2.elementoSolido, solidoTrave2.nlay)


        Dim blScarpa As Block = DisegnaScarpa(connessione) 'disegno il file DXF che è l'outline stampo

        ' Blocks were cleared at the start, so "scarpa" is registered again on every call before
        ' the reference below uses it.
        VP.Blocks.Add("scarpa", blScarpa)
        Dim bfScarpa As New BlockReference(New Point3D(0, 0, 0), "scarpa", 0)

        ' This lifts the shoe so it is centred on the secondary beam height. For example, largh
        ' 260, larghPann 200 and altezzaStaffa 160 give 60 + 20 = 80.
        bfScarpa.Translate(0, 0, largh - larghPann + (larghPann - geometriaStaffa.altezzaStaffa) / 2)
        VP.Entities.Add(bfScarpa)

        VP.Invalidate()

        Try
            'creo una condizione che mi permetta di rimanere su 3d solo se lo pongo io - altrimenti no zuum fit 
            If rimaniSu3D = False Then
                VP.ZoomFit() 'se sto su connettori devo vedere il giunto nella sua interezza
            End If
            If zoomExt3D Then 'per fare il disegna estremità é necessario fare Zoomext forzato - altrimenti da vista 3D non mi riuniva ugualmente gli elementi
                VP.SetView(viewType.Dimetric)
                VP.ZoomFit()
            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Sub A_DisegnaTraveGiuntoConfiguraConnessioni(VP As ViewportLayout, GIUNTO As Dichiarazioni.dati_GIUNTO, connettori As Dichiarazioni.GeomConnessioni, griglia As Boolean, dx As Single,
                                                        dz As Single, spx As Single, spz As Single, zoomma As Boolean, Optional numeraConnettori As Boolean = True)

        VP.CreateGraphics().Dispose()
        VP.Clear()
        VP.Entities.Clear()
        VP.Blocks.Clear()
        VP.Layers.Clear()
        VP.Shaded.ShadowMode = shadowType.None
        VP.OriginSymbol.Visible = False


        Dim lgTrav As Single, altTrav As Single, spessTrav As Single

        lgTrav = tornaNonZero(GIUNTO.Gb, 80)
        altTrav = tornaNonZero(GIUNTO.Gh, 280)
        ' For example, GdtC 40, GncC 3 and GdcC 60 give (40 + 2*60) * 2 = 320.
        spessTrav = (GIUNTO.GdtC + (GIUNTO.GncC - 1) * GIUNTO.GdcC) * 2

        Dim solidoTrave As solido = creaTraveCentrata(lgTrav, altTrav, spessTrav, direzione.Xangolato, -spessTrav, lgTrav / 2, 0, 0, 0, 0, "trv_princ", , 150)

        solidoTrave.nlay = VP.Layers.Add(solidoTrave.lay)
        VP.Entities.Add(solidoTrave.elementoSolido, solidoTrave.nlay)

        disegnaConnettori(VP, connettori, Drawing.Color.Black, False, numeraConnettori)


        If griglia Then
            disegnaGriglia(VP, dx, dz, spessTrav, altTrav, spx, spz)
        Else
            ' This drops the points from a previous grid, so nothing stale remains when the grid
            ' is off.
            puntiGriglia = Nothing
        End If

        Try
            VP.Invalidate()
            ' The left view is set before fitting, so the zoom frames the beam end from that side.
            VP.SetView(viewType.Left, True, VP.AnimateCamera)
            If rimaniSu3D = False And zoomma = True Then
                VP.ZoomFit()
            End If
        Catch ex As Exception

        End Try

    End Sub
End Module
