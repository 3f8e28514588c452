''' <summary>
''' Configures the controls of a FormJoint passed in by the caller. Each routine takes the form and
''' a selector (a string, an enum value or an index) and shows or hides controls, sets their
''' captions and positions, and loads pictures. Along the way several routines write module-level
''' state that other code reads, such as calcoloStandard, TmpCollegati, tipoGiunto, immagineGiunto
''' and immagineGiuntoSTA. The routines also read globals that must already be set:
''' SelezionaMatCollegati and caricaListaCollagati use TmpFerramenta, and SettaTipoGiunto uses
''' ferramentaGiunto. caricaListaCollagati and tornaIndiceCollegati both read the collPoss table, so
''' a list row and a combination code can be converted in either direction.
''' </summary>
Module GestioneFormPrincipale
	''' <summary>
	''' Shared record of the active tab and sub-tabs, with the layout given by schedeCalcolo below;
	''' this module declares it but never reads or writes it.
	''' </summary>
	Public schedeLavoro As schedeCalcolo

	''' <summary>
	''' The stringa value picks the standard-hardware sub-tab. "VitiTFcorr" loads the full-thread
	''' picture and hands control to the A41 routine with "ingresso". "Angolari" sets the shared
	''' calculation mode, reapplies the current angle-bracket choice and reads the verification
	''' radio buttons. Any other string only enables the load-class combo.
	''' </summary>
	Public Sub azioniTabFerramenta(ByVal scheda As FormJoint, ByVal stringa As String)
		' This runs before the Select, so the combo is enabled for every stringa, including
		' unrecognised ones.
		scheda.cmb_clsCarico1.Enabled = True

		Select Case stringa
			Case "VitiTFcorr"
				' immagineDaFile throws if the file is missing. The image is kept in immagineCGtuttofiletto so other code can
				' reuse the same instance.
				immagineCGtuttofiletto.immagine = immagineDaFile(dirImage & "\immagini\GCtuttofiletto 0.jpg")
				scheda.pbx_principale.Image = immagineCGtuttofiletto.immagine

				A41_Joint_vitiTuttoFiletto.AzioniControlloEcalcoloTUTTOFILETTOCorrente(scheda, "ingresso")


			Case "Angolari"
				' The shared mode is set before AzioniCambioSelezioneAngolari runs, so it is
				' already Angolari during that call.
				calcoloStandard = tipoCalcoloStandard.Angolari
				GestioneCalcoloStandard.AzioniCambioSelezioneAngolari(scheda, CStr(scheda.cmb_Angolari_Ang.SelectedItem))

				Dim tipoVerifica As Short
				' Select Case True takes the first radio button that is checked. If neither is
				' checked, tipoVerifica keeps its default of 0.
				Select Case True
					Case scheda.rdb_Angolari_NA1.Checked : tipoVerifica = 1
					Case scheda.rdb_Angolari_NA2.Checked : tipoVerifica = 2
				End Select

				Dim nAng As Short
				' Any exception thrown by indiceConfigurazione is caught here and nAng falls back
				' to 0, so the main picture below is still assigned.
				Try
					nAng = ritegnoVerificaSelezione.indiceConfigurazione(tipoVerifica)
				Catch ex As Exception
					nAng = 0
				End Try
				scheda.pbx_principale.Image = immagineDaFile(dirImage & "\immagini\Angolare 1.jpg")

			Case Else

		End Select

	End Sub

	''' <summary>
	''' Both detail panels get the same size and position before one is chosen. Because they overlap
	''' exactly, only the visible one is seen. A calcLL value other than the two handled cases
	''' changes size, position and the combo state, but leaves visibility as it was.
	''' </summary>
	Public Sub azioniTabLegnoLegno(ByVal scheda As FormJoint, ByVal calcLL As A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno)
		' Size is 274 x 82 and the top-left corner is (219, 179). These are the same for both
		' panels.
		scheda.pnl_CR_coda.Size = New Size(274, 82)
		scheda.pnl_CR_tenone.Size = New Size(274, 82)

		scheda.pnl_CR_coda.Location = New Point(219, 179)
		scheda.pnl_CR_tenone.Location = New Point(219, 179)

		scheda.cmb_clsCarico7.Enabled = True

		Select Case calcLL
			Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.codaDiRondine
				'impostazioni grafiche scehda
				scheda.pbx_principale.Image = immagineDaFile(dirImage & "\immagini\coda di rondine.jpg")
				scheda.pbx_CR.Image = immagineDaFile(dirImage & "\immagini\coda.png")

				' The dovetail case shows the beta and alfa rows; the tenon case hides all six of
				' these controls.
				scheda.lbl_CR_beta.Visible = True
				scheda.txt_CR_beta.Visible = True
				scheda.lbl_CR_betaUNI.Visible = True
				scheda.lbl_CR_alfa.Visible = True
				scheda.txt_CR_alfa.Visible = True
				scheda.lbl_CRalfaUNI.Visible = True

				scheda.pnl_CR_tenone.Visible = False
				scheda.pnl_CR_coda.Visible = True

			Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.Tenone
				'impostazioni grafiche scehda
				scheda.pbx_principale.Image = immagineDaFile(dirImage & "\immagini\Tenone.png")
				' The tenon detail picture follows the radio buttons. If neither is checked,
				' pbx_CR keeps whatever picture it showed before, for example the dovetail one.
				Select Case True
					Case scheda.rdb_CR_tenCur.Checked : scheda.pbx_CR.Image = immagineDaFile(dirImage & "\immagini\teno.png")
					Case scheda.rdb_CR_tenRet.Checked : scheda.pbx_CR.Image = immagineDaFile(dirImage & "\immagini\tenoR.png")
				End Select

				scheda.lbl_CR_beta.Visible = False
				scheda.txt_CR_beta.Visible = False
				scheda.lbl_CR_betaUNI.Visible = False
				scheda.lbl_CR_alfa.Visible = False
				scheda.txt_CR_alfa.Visible = False
				scheda.lbl_CRalfaUNI.Visible = False

				scheda.pnl_CR_tenone.Visible = True
				scheda.pnl_CR_coda.Visible = False
		End Select

	End Sub

	''' <summary>
	''' index is a combination code from 0 to 7, the same range as the collPoss columns scanned by
	''' caricaListaCollagati. It is not a row of the filtered list; tornaIndiceCollegati converts
	''' between the two. Each case stores TmpCollegati, sets the captions from str_FormJoint1 and
	''' shows or hides the thickness, angle, timber and panel fields. The shared ending then redraws
	''' the form and runs the connector check.
	''' </summary>
	Public Sub SelezionaMatCollegati(ByVal scheda As FormJoint, ByVal index As Short)
		' Every layout below is shifted down by this offset. For example, cmb_legno1 goes to 297 +
		' 30 = 327 and lbl_t1 to 301 + 30 = 331, so each caption sits 4 px lower than its input
		' box.
		Dim offset As Single = 30
		scheda.cmb_legno1.Top = 297 + offset
		scheda.lbl_t1.Top = 301 + offset
		scheda.txt_t1.Top = 295 + offset
		scheda.lbl_t1UNI.Top = 301 + offset
		scheda.lbl_ang1.Top = 318 + offset
		scheda.txt_ang_1.Top = 316 + offset
		scheda.lbl_ang1UNI.Top = 318 + offset

		Select Case index
			Case 0 '" legno legno"
				TmpCollegati = tipoCollegati.LegnoLegno

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				' The t1 caption uses str_FormJoint1(1) for the timber-first cases, (6) for
				' steel-timber-steel and (8) for panel-timber. The t2 caption uses (2), (7) or (9)
				' in the same way.
				scheda.lbl_t1.Text = str_FormJoint1(1)

				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(2)

				scheda.lbl_ang1.Visible = True
				scheda.txt_ang_1.Visible = True
				scheda.lbl_ang1UNI.Visible = True
				scheda.lbl_ang1.Text = str_FormJoint1(3)

				scheda.lbl_ang2.Visible = True
				scheda.txt_ang_2.Visible = True
				scheda.lbl_ang2UNI.Visible = True
				scheda.lbl_ang2UNI.Text = str_FormJoint1(4)
				scheda.lbl_ang2.Text = str_FormJoint1(5)

				scheda.cmb_legno1.Visible = True
				scheda.cmb_legno2.Visible = True

				scheda.lbl_MassaPannello.Visible = False
				scheda.lbl_massaPannUNI.Visible = False
				scheda.txt_MassaPannello.Visible = False
				scheda.cmb_tipoPannello.Visible = False

			Case 1 '" acciaio legno"

				TmpCollegati = tipoCollegati.AcciaioLegno

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				scheda.lbl_t1.Text = str_FormJoint1(1)

				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(7)


				scheda.lbl_ang1.Visible = True
				scheda.txt_ang_1.Visible = True
				scheda.lbl_ang1UNI.Visible = True
				scheda.lbl_ang1.Text = str_FormJoint1(3)

				' A hidden second angle also has its text cleared, so no earlier value stays in
				' txt_ang_2 while it cannot be seen.
				scheda.lbl_ang2.Visible = False
				scheda.txt_ang_2.Visible = False
				scheda.txt_ang_2.Text = ""
				scheda.lbl_ang2UNI.Visible = False
				scheda.lbl_ang2UNI.Text = str_FormJoint1(4)
				scheda.lbl_ang2.Text = ""

				scheda.cmb_legno1.Visible = True
				scheda.cmb_legno2.Visible = False

				scheda.lbl_MassaPannello.Visible = False
				scheda.lbl_massaPannUNI.Visible = False
				scheda.txt_MassaPannello.Visible = False
				scheda.cmb_tipoPannello.Visible = False

			Case 2 '" legno legno legno"

				TmpCollegati = tipoCollegati.LegnoLegnoLegno

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				scheda.lbl_t1.Text = str_FormJoint1(1)

				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(2)

				scheda.lbl_ang1.Visible = True
				scheda.txt_ang_1.Visible = True
				scheda.lbl_ang1UNI.Visible = True
				scheda.lbl_ang1.Text = str_FormJoint1(3)

				scheda.lbl_ang2.Visible = True
				scheda.txt_ang_2.Visible = True
				scheda.lbl_ang2UNI.Visible = True
				scheda.lbl_ang2UNI.Text = str_FormJoint1(4)
				scheda.lbl_ang2.Text = str_FormJoint1(5)

				scheda.cmb_legno1.Visible = True
				scheda.cmb_legno2.Visible = True
				scheda.lbl_MassaPannello.Visible = False
				scheda.lbl_massaPannUNI.Visible = False
				scheda.txt_MassaPannello.Visible = False
				scheda.cmb_tipoPannello.Visible = False

			Case 3 ' "acciaio legno acciaio"
				TmpCollegati = tipoCollegati.AcciaioLegnoAcciaio

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				scheda.lbl_t1.Text = str_FormJoint1(6)

				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(2)

				' Steel-timber-steel is the only case that hides the first angle and cmb_legno1
				' and keeps cmb_legno2.
				scheda.lbl_ang1.Visible = False
				scheda.txt_ang_1.Visible = False
				scheda.txt_ang_1.Text = ""
				scheda.lbl_ang1UNI.Visible = False
				scheda.lbl_ang1.Text = ""

				scheda.lbl_ang2.Visible = True
				scheda.txt_ang_2.Visible = True
				scheda.lbl_ang2UNI.Visible = True
				scheda.lbl_ang2UNI.Text = str_FormJoint1(4)
				scheda.lbl_ang2.Text = str_FormJoint1(5)

				scheda.cmb_legno1.Visible = False
				scheda.cmb_legno2.Visible = True

				scheda.lbl_MassaPannello.Visible = False
				scheda.lbl_massaPannUNI.Visible = False
				scheda.txt_MassaPannello.Visible = False
				scheda.cmb_tipoPannello.Visible = False

			Case 4 '" legno acciaio legno"

				TmpCollegati = tipoCollegati.LegnoAcciaioLegno

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				scheda.lbl_t1.Text = str_FormJoint1(1)

				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(7)

				scheda.lbl_ang1.Visible = True
				scheda.txt_ang_1.Visible = True
				scheda.lbl_ang1UNI.Visible = True
				scheda.lbl_ang1.Text = str_FormJoint1(3)

				scheda.lbl_ang2.Visible = False
				scheda.txt_ang_2.Visible = False
				scheda.txt_ang_2.Text = ""
				scheda.lbl_ang2UNI.Visible = False
				scheda.lbl_ang2UNI.Text = str_FormJoint1(4)
				scheda.lbl_ang2.Text = ""

				scheda.cmb_legno1.Visible = True
				scheda.cmb_legno2.Visible = False

				scheda.lbl_MassaPannello.Visible = False
				scheda.lbl_massaPannUNI.Visible = False
				scheda.txt_MassaPannello.Visible = False
				scheda.cmb_tipoPannello.Visible = False

			' Panel-timber puts the panel combo where cmb_legno1 was, at 297 + 30 = 327, and moves
			' cmb_legno1 down to 345 + 30 = 375. The mass row goes between them, at 346 for the
			' text box and 348 for the labels.
			Case 5 '" pannello legno"

				TmpCollegati = tipoCollegati.PannelloLegno

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				scheda.lbl_t1.Text = str_FormJoint1(8)
				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(2)

				scheda.lbl_ang1.Visible = False
				scheda.txt_ang_1.Visible = False
				scheda.txt_ang_1.Text = ""
				scheda.lbl_ang1UNI.Visible = False

				scheda.lbl_ang2.Visible = True
				scheda.txt_ang_2.Visible = True
				scheda.lbl_ang2UNI.Visible = True
				scheda.lbl_ang2UNI.Text = str_FormJoint1(4)
				scheda.lbl_ang2.Text = str_FormJoint1(5)

				scheda.cmb_legno1.Visible = True
				scheda.cmb_legno2.Visible = False

				scheda.cmb_legno1.Top = 345 + offset
				scheda.cmb_tipoPannello.Top = 297 + offset
				scheda.lbl_MassaPannello.Top = 318 + offset
				scheda.txt_MassaPannello.Top = 316 + offset
				scheda.lbl_massaPannUNI.Top = 318 + offset

				scheda.lbl_MassaPannello.Visible = True
				scheda.lbl_massaPannUNI.Visible = True
				scheda.txt_MassaPannello.Visible = True
				scheda.cmb_tipoPannello.Visible = True
			' Cases 6 and 7 keep cmb_legno1 at 327 and place the panel combo below it at 375. The
			' mass row goes at 394 for the text box and 396 for the labels.
			Case 6  '" pannello legno pannello"
				TmpCollegati = tipoCollegati.PannelloLegnoPannello

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				scheda.lbl_t1.Text = str_FormJoint1(1)
				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(9)

				scheda.lbl_ang1.Visible = True
				scheda.txt_ang_1.Visible = True
				scheda.txt_ang_1.Text = ""
				scheda.lbl_ang1UNI.Visible = True
				scheda.lbl_ang1.Text = str_FormJoint1(3)
				scheda.lbl_ang2.Visible = False

				scheda.txt_ang_2.Visible = False

				scheda.lbl_ang2UNI.Visible = False
				scheda.lbl_ang2UNI.Text = str_FormJoint1(4)
				scheda.lbl_ang2.Text = str_FormJoint1(5)

				scheda.cmb_legno1.Visible = True
				scheda.cmb_legno2.Visible = False

				scheda.cmb_tipoPannello.Top = 345 + offset
				scheda.lbl_MassaPannello.Top = 366 + offset
				scheda.txt_MassaPannello.Top = 364 + offset
				scheda.lbl_massaPannUNI.Top = 366 + offset

				scheda.lbl_MassaPannello.Visible = True
				scheda.lbl_massaPannUNI.Visible = True
				scheda.txt_MassaPannello.Visible = True
				scheda.cmb_tipoPannello.Visible = True

			Case 7 '" legno pannello legno"

				TmpCollegati = tipoCollegati.LegnoPannelloLegno

				scheda.lbl_t1.Visible = True
				scheda.txt_t1.Visible = True
				scheda.lbl_t1UNI.Visible = True
				scheda.lbl_t1.Text = str_FormJoint1(1)

				scheda.lbl_t2.Visible = True
				scheda.txt_t2.Visible = True
				scheda.lbl_t2UNI.Visible = True
				scheda.lbl_t2.Text = str_FormJoint1(9)

				scheda.lbl_ang1.Visible = True
				scheda.txt_ang_1.Visible = True
				scheda.lbl_ang1UNI.Visible = True
				scheda.lbl_ang1.Text = str_FormJoint1(3)

				scheda.lbl_ang2.Visible = False
				scheda.txt_ang_2.Visible = False
				scheda.txt_ang_2.Text = ""
				scheda.lbl_ang2UNI.Visible = False

				scheda.cmb_legno1.Visible = True
				scheda.cmb_legno2.Visible = False

				scheda.cmb_tipoPannello.Top = 345 + offset
				scheda.lbl_MassaPannello.Top = 366 + offset
				scheda.txt_MassaPannello.Top = 364 + offset
				scheda.lbl_massaPannUNI.Top = 366 + offset

				scheda.lbl_MassaPannello.Visible = True
				scheda.lbl_massaPannUNI.Visible = True
				scheda.txt_MassaPannello.Visible = True
				scheda.cmb_tipoPannello.Visible = True
		End Select

		' These calls run for every index. An index outside 0 to 7 leaves TmpCollegati unchanged,
		' but the shifted positions are still applied and the form is redrawn with the current
		' TmpFerramenta.
		GestioneForm(TmpFerramenta, TmpCollegati, scheda.pbx_principale, scheda.Tab1)
		A_disegna_connessioneGenerica(scheda.VPL_1, Nothing, True, False)

		' Any exception from the connector check is discarded, so the layout and drawing done
		' above stay in place even when the check fails.
		Try
			A1_Joint_connettori.AzioniControlloEcalcoloConnettoriJoint(scheda, "-")
		Catch

		End Try


	End Sub

	''' <summary>
	''' Stores tipo in the global tipoGiunto and sets the geometry captions for joint types 1 to 5.
	''' It then branches on ferramentaGiunto, which the caller must already have set, to lay out the
	''' pin or bolt fields and load two pictures. At the end it shows immagineGiunto, the main one.
	''' </summary>
	Public Sub SettaTipoGiunto(ByVal scheda As FormJoint, ByVal tipo As Short)
		tipoGiunto = tipo

		Select Case tipo
			Case 1
				scheda.ltit1.Visible = True
				scheda.ltit1.Text = "LAMA INTERNA:                                                                                                                                                      "
				scheda.lbl_G1.Text = "Trave: base (B) x altezza (H)"
				scheda.lbl_G1x.Text = "X"
				' For tipo 1, 2, 3 and 5 the inner-beam row (G2) is hidden. Tipo 4 is the only
				' type that shows it and hides the G3 and G4 rows instead.
				scheda.lbl_G2.Visible = False : scheda.txt_G2b.Visible = False : scheda.lbl_G2x.Visible = False : scheda.txt_G2h.Visible = False : scheda.lbl_g2m.Visible = False
				scheda.cmb_G2Slegno.Visible = False
				scheda.lbl_G3.Visible = True
				scheda.lbl_G3.Text = "Lama interna: spessore (s) x altezza (ha)"
				scheda.lbl_G3x.Visible = True : scheda.lbl_G3m.Visible = True : scheda.txt_G3sa.Visible = True : scheda.txt_G3ha.Visible = True
				scheda.cmb_G3anima.Visible = True
				scheda.lbl_G4.Visible = False : scheda.txt_G4ss.Visible = False : scheda.lbl_G4x.Visible = False : scheda.txt_G4sf.Visible = False : scheda.lbl_G4m.Visible = False
				immagineGiunto.scala = 1.0!
			Case 2
				scheda.ltit1.Visible = True
				scheda.ltit1.Text = "LAMA INTERNA:                                                                                                                                                      "
				scheda.lbl_G1.Text = "Travi esterne: base (B) x altezza (H)"
				scheda.lbl_G1x.Text = "X"
				scheda.lbl_G2.Visible = False : scheda.txt_G2b.Visible = False : scheda.lbl_G2x.Visible = False : scheda.txt_G2h.Visible = False : scheda.lbl_g2m.Visible = False
				scheda.cmb_G2Slegno.Visible = False
				scheda.lbl_G3.Visible = True
				scheda.lbl_G3.Text = "Lama interna: spessore (s) x altezza (ha)"
				scheda.lbl_G3x.Visible = True : scheda.lbl_G3m.Visible = True : scheda.txt_G3sa.Visible = True : scheda.txt_G3ha.Visible = True
				scheda.cmb_G3anima.Visible = True
				scheda.lbl_G4.Visible = False : scheda.txt_G4ss.Visible = False : scheda.lbl_G4x.Visible = False : scheda.txt_G4sf.Visible = False : scheda.lbl_G4m.Visible = False
				immagineGiunto.scala = 1.0!
			Case 3
				scheda.ltit1.Visible = True
				scheda.ltit1.Text = "TUBOLARE:                                                                                                                                                         "
				scheda.lbl_G1.Text = "Travi esterne: base (B) x altezza (H)"
				scheda.lbl_G1x.Text = "X"
				scheda.lbl_G2.Visible = False : scheda.txt_G2b.Visible = False : scheda.lbl_G2x.Visible = False : scheda.txt_G2h.Visible = False : scheda.lbl_g2m.Visible = False
				scheda.cmb_G2Slegno.Visible = False
				scheda.lbl_G3.Visible = True
				scheda.lbl_G3.Text = "Tubo: base (bt) x altezza (ht)"
				scheda.lbl_G3x.Visible = True : scheda.lbl_G3x.Text = "X"
				scheda.lbl_G3m.Visible = True : scheda.txt_G3sa.Visible = True : scheda.txt_G3ha.Visible = True
				scheda.cmb_G3anima.Visible = True
				' Tipo 3 is the only type that shows the fourth row, for the tube wall
				' thicknesses.
				scheda.lbl_G4.Visible = True
				scheda.lbl_G4.Text = "Tubo: spessore spalle (sa) x spessore lati (sb)"
				scheda.txt_G4ss.Visible = True : scheda.lbl_G4x.Visible = True : scheda.lbl_G4x.Text = "X" : scheda.txt_G4sf.Visible = True : scheda.lbl_G4m.Visible = True
				immagineGiunto.scala = 1.0!
			Case 4
				scheda.ltit1.Visible = False
				scheda.lbl_G1.Text = "Travi esterne: base (B) x altezza (H)"
				scheda.lbl_G1x.Text = "X"
				scheda.lbl_G2.Visible = True
				scheda.lbl_G2.Text = "Trave interna: base (b) x altezza (h)"
				scheda.txt_G2b.Visible = True : scheda.lbl_G2x.Visible = True : scheda.lbl_G2x.Text = "X" : scheda.txt_G2h.Visible = True : scheda.lbl_g2m.Visible = True
				scheda.cmb_G2Slegno.Visible = True
				scheda.lbl_G3.Visible = False : scheda.lbl_G3x.Visible = False : scheda.lbl_G3m.Visible = False : scheda.txt_G3sa.Visible = False : scheda.txt_G3ha.Visible = False
				scheda.cmb_G3anima.Visible = False
				scheda.lbl_G4.Visible = False : scheda.txt_G4ss.Visible = False : scheda.lbl_G4x.Visible = False : scheda.txt_G4sf.Visible = False : scheda.lbl_G4m.Visible = False
				immagineGiunto.scala = 1.0!
			Case 5
				' Tipo 5 first moves a pin selection over to bolts, before any caption is set.
				If scheda.rb_gperno.Checked = True Then scheda.rb_Gbulloni.Checked = True

				scheda.ltit1.Visible = True
				scheda.ltit1.Text = "LAME ESTERNE:                                                                                                                                                      "
				scheda.lbl_G1.Text = "Trave interna: base (B) x altezza (H)"
				scheda.lbl_G1x.Text = "X"
				scheda.lbl_G2.Visible = False : scheda.txt_G2b.Visible = False : scheda.lbl_G2x.Visible = False : scheda.txt_G2h.Visible = False : scheda.lbl_g2m.Visible = False
				scheda.cmb_G2Slegno.Visible = False
				scheda.lbl_G3.Visible = True
				scheda.lbl_G3.Text = "Lame esterne: spessore (s) x altezza (ha)"
				scheda.lbl_G3x.Visible = True : scheda.lbl_G3m.Visible = True : scheda.txt_G3sa.Visible = True : scheda.txt_G3ha.Visible = True
				scheda.cmb_G3anima.Visible = True
				scheda.lbl_G4.Visible = False : scheda.txt_G4ss.Visible = False : scheda.lbl_G4x.Visible = False : scheda.txt_G4sf.Visible = False : scheda.lbl_G4m.Visible = False
				immagineGiunto.scala = 1.0!
		End Select

		' Only PernoAcciaio gets the pin layout; every other hardware value gets the bolt layout.
		If ferramentaGiunto = tipoFerramenta.PernoAcciaio Then
			scheda.lbl_G5.Visible = True
			scheda.lbl_G5.Text = "Perni: diametro (d) - lunghezza (lp)"
			scheda.txt_G5d.Left = 245
			scheda.txt_G5d.Visible = True : scheda.lbl_G5x.Visible = True : scheda.lbl_G5x.Text = "-" : scheda.txt_G5l.Visible = True : scheda.lbl_G5m.Visible = True
			scheda.lbl_G6.Visible = False : scheda.txt_G6dr.Visible = False : scheda.lbl_G6m.Visible = False

			scheda.lg14.Text = "Numero colonne perni (nc)"
			scheda.lg15.Text = "Interasse colonne (dc)"
			scheda.lg16.Text = "Numero file perni (nf)"
			scheda.lg17.Text = "Interasse file (df)"
			scheda.lg21.Text = "Distanza primo perno dalla testa (dt)"
			scheda.lg22.Text = "Distanza primo perno dal bordo (db)"

			' Each type loads a pair of pictures: a .png drawing into immagineGiunto and a "(sta)"
			' .jpg into immagineGiuntoSTA. Only the first one is shown at the end of this routine.
			Select Case tipo
				Case 1
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto L+A+L P.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto L+A+L P(sta).jpg")
				Case 2
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LAL P.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LAL P(sta).jpg")
				Case 3
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LTL P.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LTL P(sta).jpg")
				Case 4
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LLL P.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LLL P(sta).jpg")
				Case 5
			End Select
		Else
			scheda.lbl_G5.Visible = True
			scheda.lbl_G5.Text = "Bulloni: diametro (d) - profondità incasso (pi)"
			' Reset to 245 on every bolt setup, because tipo 5 moves this box to 317. The pin
			' branch resets it too.
			scheda.txt_G5d.Left = 245
			scheda.txt_G5d.Visible = True : scheda.lbl_G5x.Visible = True : scheda.lbl_G5x.Text = "-" : scheda.txt_G5l.Visible = True : scheda.lbl_G5m.Visible = True
			scheda.lbl_G6.Visible = True
			scheda.lbl_G6.Text = "Diametro rondella"
			scheda.txt_G6dr.Visible = True : scheda.lbl_G6m.Visible = True

			scheda.lg14.Text = "Numero colonne bulloni (nc)"
			scheda.lg15.Text = "Interasse colonne (dc)"
			scheda.lg16.Text = "Numero file bulloni (nf)"
			scheda.lg17.Text = "Interasse file (df)"
			scheda.lg21.Text = "Distanza primo bullone dalla testa (dt)"
			scheda.lg22.Text = "Distanza primo bullone dal bordo (db)"

			Select Case tipo
				Case 1
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto L+A+L B.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto L+A+L B(sta).jpg")
				Case 2
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LAL B.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LAL B(sta).jpg")
				Case 3
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LTL B.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LTL B(sta).jpg")
				Case 4
					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LLL B.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto LLL B(sta).jpg")
				Case 5

					' Tipo 5 with bolts has a single diameter field, moved right to 317. This
					' hides the depth, separator and washer controls that the lines above had just
					' shown.
					scheda.txt_G5d.Left = 317
					scheda.lbl_G5.Text = "Bulloni: diametro (d)"
					scheda.lbl_G5x.Visible = False : scheda.txt_G5l.Visible = False
					scheda.lbl_G6.Visible = False : scheda.txt_G6dr.Visible = False : scheda.lbl_G6m.Visible = False


					immagineGiunto.immagine = immagineDaFile(dirImage & "\Immagini\Giunto ALA B.png")
					immagineGiuntoSTA.immagine = immagineDaFile(dirImage & "\Immagini\Giunto ALA B(sta).jpg")

			End Select
		End If

		' If tipo is not handled in the branch taken, immagineGiunto keeps its previous picture
		' and that picture is shown.
		scheda.pbx_principale.Image = immagineGiunto.immagine

	End Sub

	''' <summary>
	''' Of the hardware types listed, only screws show the third angle, the insertion angle. Nails,
	''' bolts, pins and staples hide it.
	''' </summary>
	Public Sub settaInput(ByVal scheda As FormJoint, ByVal TmpFerramenta As tipoFerramenta)
		Select Case TmpFerramenta
			Case tipoFerramenta.ChiodoLiscio, tipoFerramenta.ChiodoAderenzaMigliorata
				scheda.lbl_ang3.Visible = False
				scheda.txt_ang_3.Visible = False
				scheda.lbl_ang3UNI.Visible = False

			Case tipoFerramenta.Bullone, tipoFerramenta.BulloneCalibrato
				scheda.lbl_ang3.Visible = False
				scheda.txt_ang_3.Visible = False
				scheda.lbl_ang3UNI.Visible = False

			Case tipoFerramenta.PernoAcciaio
				scheda.lbl_ang3.Visible = False
				scheda.txt_ang_3.Visible = False
				scheda.lbl_ang3UNI.Visible = False

			Case tipoFerramenta.vite
				scheda.lbl_ang3.Visible = True
				scheda.txt_ang_3.Visible = True
				' The integer 90 is converted implicitly to the text "90". Each call with screws
				' resets the field to this value and overwrites anything typed before.
				scheda.txt_ang_3.Text = 90
				scheda.lbl_ang3UNI.Visible = True
				scheda.lbl_ang3UNI.Text = "°"
				scheda.lbl_ang3.Text = "angolo di infissione vite"

			Case tipoFerramenta.Cambretta
				scheda.lbl_ang3.Visible = False
				scheda.txt_ang_3.Visible = False
				scheda.lbl_ang3UNI.Visible = False

			Case Else
				Stop
		End Select
	End Sub

	''' <summary>
	''' Rebuilds both material lists with one empty row for each combination that collPoss allows
	''' for the global TmpFerramenta. Note that indice is the row to select, not the hardware type.
	''' Both lists keep the row-to-code map in their Tag.
	''' </summary>
	Public Sub caricaListaCollagati(ByVal scheda As FormJoint, ByVal indice As Short)
		' The hardware row comes from the global TmpFerramenta, converted to Short, and not from a
		' parameter.
		Dim index As Short = TmpFerramenta
		' If no combination is allowed, collegabile stays Nothing, both Tags become Nothing and ii
		' stays at -1.
		Dim collegabile() As Short = Nothing
		Dim ii As Short = -1

		scheda.lst_matCollegati.Items.Clear()
		scheda.lst_matCollegatiCLONE.Items.Clear()

		' Worked example: if only columns 0, 1 and 3 are true, collegabile becomes {0, 1, 3}, ii
		' ends at 2 and each list gets three rows.
		For n As Integer = 0 To 7
			If collPoss(index, n) = True Then
				ii += 1
				' The array grows by one element for each allowed code, to at most 8. Row k of the
				' lists therefore maps to combination code collegabile(k).
				ReDim Preserve collegabile(ii)
				collegabile(ii) = n
				scheda.lst_matCollegati.Items.Add("")
				scheda.lst_matCollegatiCLONE.Items.Add("")
			Else

			End If
		Next

		' The height is 48 px per row plus 4. For three rows that is 48 * 3 + 4 = 148; for an
		' empty list it is 4.
		scheda.lst_matCollegatiCLONE.Height = 48 * (ii + 1) + 4

		scheda.lst_matCollegati.Tag = collegabile
		scheda.lst_matCollegatiCLONE.Tag = collegabile

		' The selection is applied only when indice is a row of the list, up to Count - 1.
		' Otherwise the list keeps no selection, because Clear above removed it.
		If indice <= scheda.lst_matCollegati.Items.Count - 1 Then scheda.lst_matCollegati.SelectedIndex = indice
	End Sub


	''' <summary>
	''' Converts combination code indice into its row in the filtered list by counting the allowed
	''' codes from 0 up to and including indice, then subtracting one. With codes 0, 1 and 3
	''' allowed, indice 3 gives 2 and indice 2 gives 1, which is the row of code 1. A negative
	''' indice, or one below the first allowed code, returns -1.
	''' </summary>
	Public Function tornaIndiceCollegati(ByVal TmpFerr As tipoFerramenta, ByVal indice As Short) As Short
		Dim out As Short = -1

		For n As Integer = 0 To indice
			If collPoss(TmpFerr, n) = True Then
				out += 1
			End If
		Next

		Return out
	End Function


	''' <summary>
	''' Records which main tab is active, which sub-tab is active in the standard-hardware and
	''' timber-timber sections, and the active tab's name.
	''' </summary>
	Public Structure schedeCalcolo
		Dim schedaAttiva As Idschede
		Dim schedaFerramentaAttiva As IdSchedeStandard
		Dim schedaLegnoLegnoAttiva As IdSchedeLegnoLegno
		Dim nomeSchedaAttiva As String
	End Structure


	''' <summary>
	''' The value none is set to 40, apart from the 0 to 8 values that the following members take
	''' implicitly, starting from ConnessioniGeneriche = 0.
	''' </summary>
	Public Enum Idschede
		none = 40
		ConnessioniGeneriche = 0
		ScarpaInterna
		GiuntoGenerico
		FerramentaStandard
		GiuntoAcorona
		PiedePilastro
		GiuntoAginocchio
		CollegamentiLegnoLegno
		Parete
	End Enum

	''' <summary>
	''' Sub-tab ids for standard hardware. Note that azioniTabFerramenta selects its sub-tab by
	''' string, not by these values.
	''' </summary>
	Public Enum IdSchedeStandard
		CorrenteVitiTF = 0
		Angolare
	End Enum

	Public Enum IdSchedeLegnoLegno
		TenoneCodarondine = 0
		IncassoReticolare
	End Enum

	''' <summary>
	''' Svuota i valori consigliati della scheda connettori (interassi minimi, lunghezze minime,
	''' rondella massima) prima di caricare i dati di un file.
	''' </summary>
	Public Sub azzeraConsigli(ByVal scheda As FormJoint)
		' Only these five advice labels are cleared; the input boxes keep their text.
		For Each l As Label In {scheda.lbl_distParallMin, scheda.lbl_distPerpMin, scheda.lbl_LchiodoMin, scheda.lbl_LviteMin, scheda.lbl_drondMax}
			l.Text = ""
		Next
	End Sub
End Module
