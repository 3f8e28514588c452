' A Windows Forms dialog for editing the connector layout of a beam joint. The connectors are
' shown both in a ListView and in an Eyeshot viewport (VP). The form keeps its own copy in
' `connettori`, loaded from `GIUNTOglobale` on Load, and changes it through grid insertion, pick
' deletion and in-cell editing of X/Y values. After each change, `scriveListaConnettori` refreshes
' the lists and `A_DisegnaTraveGiuntoConfiguraConnessioni` redraws the beam. `Button2` writes the
' result back to `GIUNTOglobale` together with a raster snapshot, and sets the dialog result.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports Dichiarazioni
Imports Grafica_collegamenti__modulo_

Imports Bluebit.MatrixLibrary

<Serializable()> Partial Public Class Grafica_collegamenti

	''' <summary>
	''' Result of a hit test on the connectors: the matched point and its 0-based position, or -1
	''' when nothing matched.
	''' </summary>
	Structure elementoTrovato
		Dim punto As Point2D
		Dim indice As Int16
	End Structure

	Private puntoGrid As Point3D
	Private current As Point3D
	''' <summary>
	''' Cell-editing state: `casellaVariaz` is the column picked by mouse position,
	''' `variazioneAttiva` is true while a cell is being typed into, and `testo` holds the typed
	''' text.
	''' </summary>
	Private centrodown As Boolean
	Private x, y As Single
	Private DxOld, DyOld As Single
	Private connettori As GeomConnessioni
	Private puntoX, puntoY As Single
	Private casellaVariaz As Grafica_collegamenti__modulo_.casella
	Private variazioneAttiva As Boolean
	Private testo As String
	Private PrimoSelezionato As Short
	''' <summary>
	''' Stays True through construction and Load so that setting the numeric controls there does not
	''' trigger a redraw through `num_X_ValueChanged`.
	''' </summary>
	Private inizializzazione As Boolean = True

	Private Sub num_X_ValueChanged(sender As Object, e As System.EventArgs) Handles num_X.ValueChanged, num_y.ValueChanged, bord_X.ValueChanged, bord_Y.ValueChanged
		If Not (inizializzazione) Then
			' Redraws using the live control values, so grid spacing and borders follow the
			' spinners; the grid is shown only when `chk_griglia` is checked.
			A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, chk_griglia.Checked, num_X.Value, num_y.Value, bord_X.Value, bord_Y.Value, True, True)
		End If
	End Sub

	Private Sub ListView1_Click(sender As Object, e As System.EventArgs) Handles ListView1.Click
		' Clicking elsewhere in the list commits a pending cell edit, the same as pressing Enter.
		If (variazioneAttiva) Then
			controllaEaggiorna(Me, testo, casellaVariaz, connettori)
			variazioneAttiva = False
			testo = ""
		End If
	End Sub

	Private Sub ListView1_DoubleClick(sender As Object, e As System.EventArgs) Handles ListView1.DoubleClick

		' The row index is 0-based while `connettore` starts at 1, so row r edits connector r+1.
		casellaSel = ListView1.SelectedIndices(0)

		variazioneAttiva = True

		' The column comes from the last mouse position recorded by `ListView1_MouseMove`. The
		' trailing "_" marks the cell as being edited, and `testo` starts from the current rounded
		' value.
		Select Case casellaVariaz
			Case casella.casellaX
				ListView1.Items(casellaSel).SubItems(1).Text = Format(connettori.connettore(casellaSel + 1).xy.X, "0") + "_"
				testo = Format(connettori.connettore(casellaSel + 1).xy.X, "0")
			Case casella.casellaY
				ListView1.Items(casellaSel).SubItems(2).Text = Format(connettori.connettore(casellaSel + 1).xy.Y, "0") + "_"
				testo = Format(connettori.connettore(casellaSel + 1).xy.Y, "0")
		End Select
	End Sub


	Private Sub ListView1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress

		Debug.Print(e.KeyChar)

		Select Case e.KeyChar
			' Enter commits the text through `controllaEaggiorna`, then clears the edit state.
			Case ChrW(13)
				If (variazioneAttiva) Then controllaEaggiorna(Me, testo, casellaVariaz, connettori)
				variazioneAttiva = False
				testo = ""
				e.Handled = True
				Exit Sub

			' Digits, '.' and '-' are added to the buffer, Backspace removes its last character,
			' and every other key is marked handled so the list ignores it.
			Case ChrW(48) To ChrW(57), ".", "-"
				testo += e.KeyChar

			Case ChrW(8)
				If (Len(testo) > 0) Then
					testo = testo.Substring(0, testo.Length - 1)
				End If

			Case Else
				e.Handled = True
		End Select

		' After each accepted key the cell is redrawn with the buffer plus the "_" marker, so the
		' user sees the text while typing.
		If (variazioneAttiva) Then
			Select Case casellaVariaz
				Case casella.casellaX
					ListView1.Items(casellaSel).SubItems(1).Text = testo + "_"
				Case casella.casellaY
					ListView1.Items(casellaSel).SubItems(2).Text = testo + "_"
			End Select
		End If

	End Sub

	Private Sub ListView1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseMove

		Static aa As Single

		' While an edit is active the column is frozen, so moving the mouse cannot switch which
		' cell Enter commits. Otherwise x in 30–110 targets X, 111–200 targets Y, and anything
		' else targets neither.
		If Not (variazioneAttiva) Then

			aa = e.X

			Select Case aa
				Case 30 To 110
					casellaVariaz = casella.casellaX
				Case 111 To 200
					casellaVariaz = casella.casellaY
				Case Else
					casellaVariaz = casella.none
			End Select

		End If
	End Sub

	Private Sub Grafica_collegamenti_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

		inizializzazione = True

		connettori = GIUNTOglobale.geometriaConnessioni

		buffer.Htrave = GIUNTOglobale.Gh

		connettori = scriveListaConnettori(Me, connettori)

		' Each assignment is wrapped in its own `Try`, so a stored value outside a control's
		' allowed range leaves that control unchanged without stopping the rest of Load.
		Try
			num_X.Value = buffer.offsetX
		Catch
		End Try
		Try
			num_y.Value = buffer.offsetY
		Catch
		End Try
		Try
			bord_X.Value = buffer.bordoX
		Catch
		End Try
		Try
			bord_Y.Value = buffer.bordoY
		Catch
		End Try

		' The first drawing uses the spacing and borders stored in `connettori` with the grid off.
		' Only after that is `inizializzazione` cleared, so spinner changes redraw from then on.
		A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, False, connettori.iColonne, connettori.iFile, connettori.dTesta, connettori.dBordoInf, True, True)

		inizializzazione = False

	End Sub

	Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

		Dim imgconn As Image
		Dim grafic As Graphics
		Dim k1 As Single
		Dim k2 As Single

		imgconn = New Bitmap(300, 150)
		grafic = Graphics.FromImage(imgconn)

		' Scale factor chosen from beam height and leftmost connector. For example, Htrave=500 and
		' xmin=-1000 give min(6, 4)/1.2 ≈ 3.33. `W5` is a 10% margin of the 300-pixel width, which
		' is 30.
		k1 = Math.Min(3000 / buffer.Htrave, Math.Abs(4000 / Math.Abs(connettori.xmin))) / 1.2
		k2 = imgconn.Width * k1 / Wdis

		Dim W5 As Short
		W5 = imgconn.Width * 0.1
		buffer.Dx = -(connettori.xmin - W5 / k2 + 2500 / k1) * k2 * k1
		buffer.Dy = 0

		grafic = graficaConnessioni(Me, connettori, grafic, imgconn.Width, imgconn.Height, k1)
		grafic.Dispose()

		GIUNTOglobale.geometriaConnessioni = connettori
		GIUNTOglobale.imgConn = imgconn

		' Redraws without the grid before the viewport is resized and copied, so the snapshot
		' shows only the beam and connectors.
		A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, False, connettori.iColonne, connettori.iFile, connettori.dTesta, connettori.dBordoInf, True, False)

		VP.Size = New Size(354, 128)
		VP.ZoomFit()
		VP.CopyToClipboardRaster()

        Dim iData As IDataObject = Clipboard.GetDataObject()

        ' If the clipboard holds a bitmap, it replaces the image drawn by `graficaConnessioni`,
        ' which is then disposed.
        If iData IsNot Nothing AndAlso iData.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
            imgconn.Dispose()
            GIUNTOglobale.imgConn = iData.GetData(GetType(System.Drawing.Bitmap))
        End If

        ' Setting `DialogResult` closes the modal dialog; `identificaComposizione` decides between
        ' OK and Abort.
        If (identificaComposizione()) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End If
    End Sub

	Private Sub ListView2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListView2.SelectedIndexChanged
		Dim indice, indice1 As Short

		If ListView2.SelectedIndices.Count = 0 Then Exit Sub

		deselezionaTutti(connettori)

		With connettori

            ' Marks every connector listed in the chosen row as selected. Both the row and the
            ' element indices are 1-based, while ListView indices start at 0.
            For indice = 1 To .Fila(ListView2.SelectedIndices(0) + 1).numeroElementiFila

                indice1 = .Fila(ListView2.SelectedIndices(0) + 1).Elemento(indice).numero
                .connettore(indice1).selezionato = True

            Next

        End With

        connettori = scriveListaConnettori(Me, connettori)
        A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, False, connettori.iColonne, connettori.iFile, connettori.dTesta, connettori.dBordoInf, True, True)
    End Sub

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        VP.Unlock("YOUR-EYESHOT-LICENSE-KEY")
        inizializzazione = True
    End Sub

	Private Sub ListView3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListView3.SelectedIndexChanged
		Dim indice, indice1 As Short

		If ListView3.SelectedIndices.Count = 0 Then Exit Sub

		deselezionaTutti(connettori)

		With connettori
			' Same as the row case, but it selects every connector of the chosen column.
			For indice = 1 To .Colonna(ListView3.SelectedIndices(0) + 1).numeroElementiCol
				indice1 = .Colonna(ListView3.SelectedIndices(0) + 1).Elemento(indice).numero
				.connettore(indice1).selezionato = True
			Next
		End With

		connettori = scriveListaConnettori(Me, connettori)

		A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, False, connettori.iColonne, connettori.iFile, connettori.dTesta, connettori.dBordoInf, True, True)
	End Sub

	Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
		Me.DialogResult = Windows.Forms.DialogResult.Abort
	End Sub

	Private Sub VP_ContextMenuStripChanged(sender As Object, e As System.EventArgs) Handles VP.ContextMenuStripChanged
	End Sub


	Private Sub VP_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles VP.MouseClick

		Dim posX, posY As Single

		attivaAzione = True

		Select Case azioneGraph
			Case tipiAzioneGraph.inserisci
				If attivaAzione Then

					' When a grid point is snapped, its coordinates are used instead of the raw
					' cursor position. World X becomes the connector's x and world Z becomes its
					' y.
					If indexSnap > -1 Then
						posX = puntoGrid.X
						posY = puntoGrid.Z
					Else
						posX = current.X
						posY = current.Z
					End If

					' Only positions with x ≤ 0 and y within ±Htrave/2 are accepted. With
					' Htrave=400, y must lie in -200..200.
					If (posX > 0) Then
						MessageBox.Show("Posizione connettore non valida", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
						attivaAzione = False
						Exit Sub
					End If

					If (posY > buffer.Htrave / 2 Or posY < -buffer.Htrave / 2) Then
						MessageBox.Show("Posizione connettore non valida", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
						attivaAzione = False
						Exit Sub
					End If

					' Refuses to insert when the cursor is over an existing connector.
					If (tornaEventualeConnettore.indice > -1) Then
						MessageBox.Show("Esiste già un connettore in questo punto")
						Exit Sub
					End If

					With connettori

						' Appends the new connector at index `numero`, growing the 1-based array
						' by one, so its number matches its position.
						.numero += 1

						ReDim Preserve .connettore(connettori.numero)
						.connettore(.numero).xy.X = posX
						.connettore(.numero).xy.Y = posY
						.connettore(.numero).numero = .numero

					End With

					attivaAzione = False

					A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, chk_griglia.Checked, connettori.iColonne, connettori.iFile, connettori.dTesta, connettori.dBordoInf, False, True)

					connettori = scriveListaConnettori(Me, connettori)
				End If
		End Select

	End Sub

	Private Sub VP_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles VP.MouseMove

		Dim trovato As elementoTrovato 'è una structure che restituisce l'eventuale punto trovato

		Dim p1 As Plane

		p1 = Plane.ZX

		' Projects the cursor onto the ZX plane, so the beam drawing lies in X (length) and Z
		' (height).
		VP.ScreenToWorld(New System.Drawing.Point(e.X, e.Y), p1, current)

		current2D = New System.Drawing.Point(CInt(current.X), CInt(current.Z))

		If Not IsNothing(connettori.numero) Then

			trovato = tornaEventualeConnettore()
			If trovato.indice > -1 Then
				' `trovato.indice` is 0-based, while connectors and `EntityData` are 1-based,
				' hence the +1.
				connettori.connettore(trovato.indice + 1).evidenziato = True
				'the searched entity has been found
				For Each ent As Entities.Entity In VP.Entities
					If ent.EntityData = trovato.indice + 1 Then
						ent.Selected = True
						entitàSelezionata = ent
						Exit For
					End If
				Next
				VP.Invalidate()
			Else
				If Not IsNothing(entitàSelezionata) Then
					entitàSelezionata.Selected = False
					VP.Invalidate()
				End If
			End If

		End If

		Try
			If Not IsNothing(puntiGriglia) Then
				' `findIndex` picks the grid point near the cursor. The snap marker is drawn when
				' a point is found and `indexSnap` is -1, and erased when none is found.
				puntoGrid = findIndex(puntiGriglia, current2D, offsetPoint)

				If Not IsNothing(puntoGrid) Then

					If indexSnap = -1 Then DisplaySnappedVertex(VP, puntoGrid, tipiAzioneSnap.disegnaSnap)

				Else
					DisplaySnappedVertex(VP, puntoGrid, tipiAzioneSnap.cancellaSnap)
				End If
			End If
		Catch
		End Try

	End Sub

	''' <summary>
	''' Builds a 0-based array of connector positions and returns the first one that satisfies the
	''' `ProductGT10` predicate, along with its position. When no position matches, `Array.Find`
	''' returns the default value and the index found is -1.
	''' </summary>
	Public Function tornaEventualeConnettore() As elementoTrovato

		Dim point As Point2D
		Dim trovato As elementoTrovato

		Dim puntiConn(connettori.numero - 1) As Point2D

		For i = 0 To connettori.numero - 1
			puntiConn(i) = New Point2D(connettori.connettore(i + 1).xy.X, connettori.connettore(i + 1).xy.Y)
		Next

		point = Array.Find(puntiConn, AddressOf ProductGT10)

		trovato.punto = point
		trovato.indice = Array.IndexOf(puntiConn, point)

		Return trovato

	End Function

	Private Sub VP_SelectionChanged(sender As Object, e As System.EventArgs) Handles VP.SelectionChanged

		Dim e1() As Object, k As Short, selezionati As Integer

		selezionati = 0
		' Two passes: the first counts the selected entities to size `e1`, the second fills it.
		For Each ent In VP.Entities
			If ent.Selected = True Then
				selezionati = selezionati + 1
			End If
		Next

		ReDim e1(selezionati - 1)

		selezionati = 0
		For Each ent In VP.Entities
			If ent.Selected = True Then
				e1(selezionati) = ent
				selezionati = selezionati + 1
			End If
		Next

		Select Case azioneGraph
			Case tipiAzioneGraph.cancella
				If attivaAzione Then
					If selezionati > 0 Then
						' Deletes the connector whose number is held in the picked entity's
						' `EntityData`. Later entries shift down one place and are renumbered. For
						' example, with 4 connectors, deleting number 2 moves 3→2 and 4→3, then
						' the array shrinks to 3.
						k = e1(0).EntityData
						For i = k To connettori.numero - 1
							connettori.connettore(i) = connettori.connettore(i + 1)
							connettori.connettore(i).numero = i
						Next
						connettori.numero -= 1
						ReDim Preserve connettori.connettore(connettori.numero)
						connettori = scriveListaConnettori(Me, connettori)

						A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, chk_griglia.Checked, connettori.iColonne, connettori.iFile, connettori.dTesta, connettori.dBordoInf, False, True)
						attivaAzione = False
					End If
					connettori = scriveListaConnettori(Me, connettori)
				End If

			Case tipiAzioneGraph.inserisci

			Case tipiAzioneGraph.none

		End Select

	End Sub

	Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_cancella.CheckedChanged
		If rdb_cancella.Checked Then
			' Delete mode lets the viewport pick entities, which raises `VP_SelectionChanged`; the
			' grid is switched off and locked.
			VP.ActionMode = devDept.Eyeshot.actionType.SelectByPick
			azioneGraph = tipiAzioneGraph.cancella
			chk_griglia.Checked = False
			chk_griglia.Enabled = False
		End If
	End Sub

	Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdb_inserisci.CheckedChanged
		If rdb_inserisci.Checked Then
			' Insert mode turns off viewport picking so clicks reach `VP_MouseClick`, and forces
			' the snap grid on.
			VP.ActionMode = devDept.Eyeshot.actionType.None
			azioneGraph = tipiAzioneGraph.inserisci
			chk_griglia.Checked = True
			chk_griglia.Enabled = True
		End If
	End Sub

	Private Sub chk_griglia_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_griglia.CheckedChanged
		' Redraws with the current spinner values so the grid appears or disappears at once.
		A_DisegnaTraveGiuntoConfiguraConnessioni(VP, GIUNTOglobale, connettori, chk_griglia.Checked, num_X.Value, num_y.Value, bord_X.Value, bord_Y.Value, True, True)
	End Sub

	Private Sub RadioButton1_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles rdb_naviga.CheckedChanged
		If rdb_naviga.Checked Then
			' Navigate mode sets no action, so clicks and selections change nothing, and the grid
			' checkbox becomes usable again.
			VP.ActionMode = devDept.Eyeshot.actionType.None
			azioneGraph = tipiAzioneGraph.none
			chk_griglia.Enabled = True
		End If
	End Sub

	Private Sub Label11_Click(sender As System.Object, e As System.EventArgs)

	End Sub

	Private Sub VP_Click(sender As Object, e As System.EventArgs) Handles VP.Click

	End Sub
End Class
