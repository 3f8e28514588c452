''' <summary>
''' Drives a joint between a post and a beam whose pins are set on one or two concentric rings on a
''' FormJoint screen: it reads the form's text boxes, lists suggested radii and pin counts,
''' validates the input into the shared GIUNTOANGOLAREglobale record, computes per-pin forces and
''' resistances and fills the result grids. azioniGiuntoCorona refreshes the suggestion list and the
''' per-ring count fields, then AzioniControlloEcalcoloGIUNTOCorona runs controllaGiuntoCorona and,
''' only if that passes, CalcolaGiuntiCorona. The check must come first because it builds the pin
''' positions and the Bullone/PernoAcciaio types of both connector groups, which the calculation
''' then loads with forces. settaNoCorone keeps the one-ring and two-ring radio buttons exclusive
''' and re-enters the same path.
''' </summary>
Module A5_Joint_giuntoAcorona
    ''' <summary>
    ''' Refreshes the suggestion list first so it reflects the current text, then lays out the
    ''' per-ring count fields, and finally passes testo to the check-and-calculate gate, which
    ''' ignores an empty testo.
    ''' </summary>
    Public Sub azioniGiuntoCorona(scheda As FormJoint, testo As String)
        compila_list_parametri(scheda)

        ' indice stays 0 when neither radio button is checked; then no Case below matches and the
        ' count fields keep their current layout and visibility.
        Dim indice As Short
        With scheda
            ' Select Case True takes the first checked button, so crn_1 wins if both are checked.
            Select Case True
                Case .crn_1.Checked
                    indice = 1
                Case .crn_2.Checked
                    indice = 2
            End Select
            ' Each shown count field gets a column 52 pixels after the previous one (264, 316,
            ' 368, 420), and fields beyond the ring count are hidden, so the visible txt_GRncN
            ' boxes line up with rings 1..N.
            Select Case indice
                Case 1
                    .lbl_GRnc1.Left = 264
                    .lbl_GRnc1.Visible = True
                    .lbl_GRnc2.Visible = False
                    .lbl_GRnc3.Visible = False
                    .lbl_GRnc4.Visible = False
                    .txt_GRnc1.Left = 264
                    .txt_GRnc1.Visible = True
                    .txt_GRnc2.Visible = False
                    .txt_GRnc3.Visible = False
                    .txt_GRnc4.Visible = False
                Case 2
                    .lbl_GRnc1.Left = 264
                    .lbl_GRnc2.Left = 316
                    .lbl_GRnc1.Visible = True
                    .lbl_GRnc2.Visible = True
                    .lbl_GRnc3.Visible = False
                    .lbl_GRnc4.Visible = False
                    .txt_GRnc1.Left = 264
                    .txt_GRnc2.Left = 316
                    .txt_GRnc1.Visible = True
                    .txt_GRnc2.Visible = True
                    .txt_GRnc3.Visible = False
                    .txt_GRnc4.Visible = False
                Case 3
                    .lbl_GRnc1.Left = 264
                    .lbl_GRnc2.Left = 316
                    .lbl_GRnc3.Left = 368
                    .lbl_GRnc1.Visible = True
                    .lbl_GRnc2.Visible = True
                    .lbl_GRnc3.Visible = True
                    .lbl_GRnc4.Visible = False
                    .txt_GRnc1.Left = 264
                    .txt_GRnc2.Left = 316
                    .txt_GRnc3.Left = 368
                    .txt_GRnc1.Visible = True
                    .txt_GRnc2.Visible = True
                    .txt_GRnc3.Visible = True
                    .txt_GRnc4.Visible = False
                Case 4
                    .lbl_GRnc1.Left = 264
                    .lbl_GRnc2.Left = 316
                    .lbl_GRnc3.Left = 368
                    .lbl_GRnc4.Left = 420
                    .lbl_GRnc1.Visible = True
                    .lbl_GRnc2.Visible = True
                    .lbl_GRnc3.Visible = True
                    .lbl_GRnc4.Visible = True
                    .txt_GRnc1.Left = 264
                    .txt_GRnc2.Left = 316
                    .txt_GRnc3.Left = 368
                    .txt_GRnc4.Left = 420
                    .txt_GRnc1.Visible = True
                    .txt_GRnc2.Visible = True
                    .txt_GRnc3.Visible = True
                    .txt_GRnc4.Visible = True
            End Select
        End With

        AzioniControlloEcalcoloGIUNTOCorona(scheda, testo)
    End Sub

    ''' <summary>
    ''' Fills ListBox1 with design hints: the total joint thickness and, when a ring count is
    ''' chosen, either the largest radius the member depths allow or, for each ring, its radius, the
    ''' most pins that fit on it and their spacing. The radius limit and the 5·d pin spacing are the
    ''' same rules controllaGiuntoCorona enforces, so the hints match what the check accepts.
    ''' </summary>
    Sub compila_list_parametri(scheda As FormJoint)
        Dim indice As Short
        With scheda

            Select Case True
                Case .crn_1.Checked
                    indice = 1
                Case .crn_2.Checked
                    indice = 2
            End Select

            ' Any exception is swallowed by the empty Catch below, so the list keeps only the
            ' lines added before the failure.
            Try
                With .ListBox1
                    .Items.Clear()
                    ' Thicknesses are Short, so fractional input is rounded on assignment; the
                    ' post width counts twice, as two side members around the beam, e.g. 80 and
                    ' 120 give "Spessore tot.= 280 mm".
                    Dim SPmontante, SPtrave As Short
                    SPmontante = TxtToSng(scheda.TXT_GRb1.Text)
                    SPtrave = TxtToSng(scheda.TXT_GRb2.Text)
                    .Items.Add("Spessore tot.= " & Format(SPmontante * 2 + SPtrave, "0") & " mm")
                    ' With no ring count chosen only the thickness line is listed.
                    If indice > 0 Then

                        Dim irmax, iric, indic As Short, radic, rimax, hmmax, hmtras As Single

                        ' irmax, iric and indic are Short, so radius, spacing and diameter are
                        ' rounded to whole millimetres here, while the depths hmmax and hmtras
                        ' stay Single.
                        irmax = TxtToSng(scheda.txt_GRrmax.Text)
                        iric = TxtToSng(scheda.txt_GRicor.Text)
                        indic = TxtToSng(scheda.txt_GRdC.Text)
                        hmmax = TxtToSng(scheda.TXT_GRh1.Text)
                        hmtras = TxtToSng(scheda.TXT_GRh2.Text)

                        ' The outer radius must leave 7·d inside half the shallower member: depths
                        ' 600 and 500 with d = 12 give min(300, 250) − 84 = 166. A larger or zero
                        ' radius only reports that limit, and Exit Sub then leaves the whole
                        ' procedure, so no per-ring lines are listed.
                        If irmax > Math.Min(hmmax / 2, hmtras / 2) - (indic * 7) Or irmax = 0 Then
                            irmax = Math.Min(hmmax / 2, hmtras / 2) - indic * 7
                            .Items.Add("Raggio massimo applicabile = " & Format(irmax, "0") & " mm")
                            Exit Sub
                        End If

                        ' Ring indice is the outermost and gets irmax; each inner ring is one
                        ' spacing smaller, e.g. irmax 150 and spacing 60 with two rings give radii
                        ' 90 and 150.
                        For i As Short = 1 To indice
                            Dim Rmaxcor As Short = irmax - (iric * (indice - i))
                            .Items.Add("Raggio " & Format(i, "") & " = " & Format(Rmaxcor, "0") & " mm")
                            ' The circumference is stored in a Short, so 2π·150 = 942.48 becomes
                            ' 942; allowing one pin every 5·d along it, d = 12 gives Int(942 / 60)
                            ' = 15 pins at Int(942 / 15) = 62 mm.
                            Dim Cmaxcor As Short = 2 * Math.PI * Rmaxcor
                            Dim nepermax As Short = Int(Cmaxcor / (indic * 5))
                            Dim dist As Short = Int(Cmaxcor / nepermax)
                            .Items.Add("Numero max connettori = " & Format(nepermax, "0"))
                            .Items.Add("Distanza connettori = " & Format(dist, "0") & " mm")
                        Next
                    End If
                End With
            Catch
            End Try
        End With
    End Sub


    ''' <summary>
    ''' Gate for recalculation: it does nothing while Carica or inizializza is set, when testo is
    ''' empty or when attivaControlloPerCambioTesto is off. Otherwise the summary is refreshed with
    ''' 2 only when both the check and the calculation succeed, and with 1 in every other case.
    ''' </summary>
    Sub AzioniControlloEcalcoloGIUNTOCorona(scheda As FormJoint, testo As String)
        If Carica Or inizializza Then Exit Sub

        Dim controllato, calcolato As Boolean
        controllato = False
        calcolato = False

        If testo = "" Then Exit Sub

        If attivaControlloPerCambioTesto = False Then Exit Sub

        controllato = controllaGiuntoCorona(scheda)

        If controllato Then

            ' The calculation is attempted only after a passing check, since it loads the
            ' connector geometry that controllaGiuntoCorona has just rebuilt in
            ' GIUNTOANGOLAREglobale.
            calcolato = CalcolaGiuntiCorona(scheda)

            If calcolato Then

                AzioniAllerteERisultatiSintesi(scheda, 2, Dichiarazioni.tipoWshow.nessunaAzione)

            Else

                AzioniAllerteERisultatiSintesi(scheda, 1, Dichiarazioni.tipoWshow.nessunaAzione)

            End If

        Else

            AzioniAllerteERisultatiSintesi(scheda, 1, Dichiarazioni.tipoWshow.nessunaAzione)

        End If

    End Sub

    ''' <summary>
    ''' Copies the form input into GIUNTOANGOLAREglobale, validates it and builds the pin layout of
    ''' both connector groups. Every failing check is reported through controlla_input_continuo
    ''' after lbx_allerta is cleared; continua only ever goes from True to False, so all later
    ''' checks still run and every problem is listed in one pass. Returns continua.
    ''' </summary>
    Public Function controllaGiuntoCorona(scheda As FormJoint) As Boolean

        Dim continua As Boolean = True
        Dim Ris As Boolean

        scheda.lbx_allerta.Items.Clear()
        With GIUNTOANGOLAREglobale

            ' Forces are entered in kN and stored in N, moments in kNm and stored in Nmm
            ' (×1000×1000), the same scaling CalcolaGiuntiCorona uses; the sign is kept, and only
            ' the magnitude must be non-zero.
            .GTaglioP = TxtToSng(scheda.TXT_GRTp.Text) * 1000
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, Math.Abs(.GTaglioP), "taglio pilastro", "", 0, 0)
            If Ris = False Then continua = False
            .GsforzoNormaleP = TxtToSng(scheda.TXT_GRNp.Text) * 1000
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, Math.Abs(.GsforzoNormaleP), "sforzo normale pilastro", "", 0, 0)
            If Ris = False Then continua = False
            .GMomentoP = TxtToSng(scheda.txt_GRMp.Text) * 1000 * 1000
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, Math.Abs(.GMomentoP), "momento pilastro", "", 0, 0)
            If Ris = False Then continua = False
            .GTaglioT = TxtToSng(scheda.TXT_GRTt.Text) * 1000
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, Math.Abs(.GTaglioT), "taglio trave", "", 0, 0)
            If Ris = False Then continua = False
            .GsforzoNormaleT = TxtToSng(scheda.TXT_GRNt.Text) * 1000
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, Math.Abs(.GsforzoNormaleT), "sforzo normale trave", "", 0, 0)
            If Ris = False Then continua = False
            .GMomentoT = TxtToSng(scheda.txt_GRMt.Text) * 1000 * 1000
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, Math.Abs(.GMomentoT), "momento trave", "", 0, 0)
            If Ris = False Then continua = False

            ' Widths and depths of post (Gb, Gh) and beam (Gb1, Gh1) come from the same boxes
            ' CalcolaGiuntiCorona reads as Ba/Ha and BT/HT; the angles Ga1 and Ga2 are stored
            ' without a check.
            .Gb = TxtToSng(scheda.TXT_GRb1.Text)
            .Gh = TxtToSng(scheda.TXT_GRh1.Text)
            .Ga1 = TxtToSng(scheda.TXT_GRa1.Text)
            .Gb1 = TxtToSng(scheda.TXT_GRb2.Text)
            .Gh1 = TxtToSng(scheda.TXT_GRh2.Text)
            .Ga2 = TxtToSng(scheda.TXT_GRa2.Text)
            .GKcritC1 = TxtToSng(scheda.TXT_GRkcritc1.Text)
            .GKcritM1 = TxtToSng(scheda.TXT_GRkcritm1.Text)
            .GKcritC2 = TxtToSng(scheda.TXT_GRkcritc2.Text)
            .GKcritM2 = TxtToSng(scheda.TXT_GRkcritm2.Text)

            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .Gb, "base montante", "", 0, 0)
            If Ris = False Then continua = False
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .Gh, "altezza montante", "", 0, 0)
            If Ris = False Then continua = False
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .Gb1, "Base trave", "", 0, 0)
            If Ris = False Then continua = False
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .Gh1, "altezza trave", "", 0, 0)
            If Ris = False Then continua = False
            ' The four buckling factors are checked as one product, so a zero in any of them fails
            ' the "k critico" check.
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .GKcritC1 * .GKcritM1 * .GKcritC2 * .GKcritM2, "k critico", "", 0, 0)
            If Ris = False Then continua = False

            '-----------------------------------------------
            ' Connessioni GIUNTO angolare

            .GFconnessioni = ModCalc.TmpGRconnettori
            ' The length check passes only when the pin length Glc exceeds the beam width Gb1.
            .GdC = TxtToSng(scheda.txt_GRdC.Text)
            .Glc = TxtToSng(scheda.txt_GRlc.Text)
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .GdC, "diametro perno", "", 0, 0)
            If Ris = False Then continua = False
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .Glc - .Gb1, "lunghezza perno", "", 0, 0)
            If Ris = False Then continua = False

            'controllo corone giunto angolare
            Dim cornmax As Short   'max corone 
            ' GRnCor keeps its previous value if neither radio button is checked; GRRaggio is
            ' sized 0..GRnCor with index 0 unused, so ring i is at index i.
            Select Case True
                Case scheda.crn_1.Checked
                    .GRnCor = 1
                Case scheda.crn_2.Checked
                    .GRnCor = 2
            End Select
            ReDim .GRRaggio(.GRnCor)

            ' The ring count must be above zero and, by the following check, at most 2.
            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .GRnCor, "numero corone", "", 0, 0)
            If Ris = False Then continua = False

            'controllo se nunero corone è maggiore di 2
            Ris = controlla_input_continuo(scheda, controllo.minoreUgualeDi, .GRnCor, "numero corone", "", 2, 0)
            If Ris = False Then continua = False
            '===============================================

            cornmax = TxtToSng(scheda.txt_GRrmax.Text)
            ' Radii are built from the outer ring inwards: GRRaggio(GRnCor) is the outer radius
            ' and each inner ring is GRintcor less, e.g. 150 and 60 give 150 and 90. cornmax is a
            ' Short, so the radius is rounded.
            .GRintcor = TxtToSng(scheda.txt_GRicor.Text)

            .GRRaggio(.GRnCor) = cornmax
            For i As Integer = 1 To .GRnCor - 1
                .GRRaggio(.GRnCor - i) = .GRRaggio(.GRnCor) - (.GRintcor * i)
            Next

            Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, cornmax, "Diametro massimo corone", "", 0, 0)
            If Ris = False Then continua = False
            ' Same limit as the suggestion list: the outer radius may not exceed half the
            ' shallower member depth less 7·d.
            If cornmax > Math.Min(.Gh / 2, .Gh1 / 2) - .GdC * 7 Then
                Ris = controlla_input_continuo(scheda, controllo.sempreFalse, 0, "Diametro corona esterna troppo grande", "", 0, 0)
                If Ris = False Then continua = False
            End If

            'se maggiore di 1 controlla interasse tra corone misurazione per giro ogni corona in base all intasse coroma
            If .GRnCor > 1 Then
                ' Ring spacing is checked only with more than one ring; it must then be positive
                ' and at least 5·d, e.g. 60 mm for d = 12.
                Ris = controlla_input_continuo(scheda, controllo.maggioreDiZero, .GRintcor, "interasse corone", "", 0, 0)
                If Ris = False Then continua = False
                Ris = controlla_input_continuo(scheda, controllo.maggioreUgualeDi, .GRintcor, "interasse corone", "mm", .GdC * 5, 0)
                If Ris = False Then continua = False
            End If
            ' The outer radius must exceed spacing × ring count: 150 against 60 × 2 = 120 passes,
            ' while an outer radius of 120 would fail.
            If cornmax <= .GRintcor * .GRnCor Then
                Ris = controlla_input_continuo(scheda, controllo.sempreFalse, 0, "numero/interasse corone", "", 0, 0)
                If Ris = False Then continua = False
            End If
            ' GRnconn is a fresh 0..4 array on each check; index 0 stays 0, which the layout loop
            ' below relies on when it adds GRnconn(j − 1) for the first ring.
            .GRnconn = New Short(4) {}
            .GRnconn(1) = TxtToSng(scheda.txt_GRnc1.Text)
            .GRnconn(2) = TxtToSng(scheda.txt_GRnc2.Text)
            .GRnconn(3) = TxtToSng(scheda.txt_GRnc3.Text)
            .GRnconn(4) = TxtToSng(scheda.txt_GRnc4.Text)

            ' Only the counts of the active rings are summed, and at least two pins in total are
            ' required.
            Dim totperni As Short = 0

            For i As Integer = 1 To .GRnCor
                totperni += .GRnconn(i)
            Next
            If totperni > 1 Then
            Else
                Ris = controlla_input_continuo(scheda, controllo.sempreFalse, 0, "numero perni", "", 0, 0)
                If Ris = False Then continua = False
            End If


            ' Any exception while building the geometry fails the whole check, without a message
            ' in lbx_allerta.
            Try  '— DEFINISCE LA GEOMETRIA delle connessioni

                ' The beam-side group is laid out first; the post group below copies it, so both
                ' groups share positions and fastener types.
                With .geometriaConnessioniTraveFalda
                    .tipo = tipoFerramenta.PernoAcciaio
                    .strElementi = "perni"
                    .tipoInsieme = tipoInsiemeConnettori.circolare
                    .numero = totperni
                    .numeroPerni = totperni
                    .d = TxtToSng(scheda.txt_GRdC.Text)
                    .Lconnettore = GIUNTOANGOLAREglobale.Glc
                    ' ReDim gives totperni + 1 entries (0..totperni); the loop fills 0..totperni −
                    ' 1.
                    ReDim .connettore(totperni)

                    Dim INIZIO, FINE As Short

                    ' Each ring j takes a consecutive block of slots INIZIO..FINE: with 8 and 12
                    ' pins, ring 1 uses 0..7 and ring 2 uses 8..19. INIZIO is not reset between
                    ' rings, so it accumulates the earlier rings' counts.
                    For j As Integer = 1 To GIUNTOANGOLAREglobale.GRnCor
                        INIZIO += GIUNTOANGOLAREglobale.GRnconn(j - 1)
                        FINE = INIZIO + GIUNTOANGOLAREglobale.GRnconn(j) - 1
                        Dim tipof As tipoFerramenta()
                        Dim offsetCorona As Boolean

                        Select Case j
                            Case 1
                                offsetCorona = False
                            Case 2
                                offsetCorona = True
                            Case Else
                                Stop
                        End Select

                        ' Ring 2 asks for the offset bolt pattern and ring 1 for the plain one;
                        ' see definisceBulloniDellaCorona.
                        tipof = definisceBulloniDellaCorona(GIUNTOANGOLAREglobale.GRnconn(j), offsetCorona)

                        For k As Short = INIZIO To FINE
                            Dim angolo As Single
                            ' The angle step is 2π over the ring's pin count, multiplied by the
                            ' slot index k; on ring 1 slot 0 lies at angle 0, on the +X axis at
                            ' (R, 0).
                            angolo = 2 * Math.PI / GIUNTOANGOLAREglobale.GRnconn(j) * k
                            ' Coordinates are rounded to whole units by CInt and measured from the
                            ' ring centre at the origin.
                            .connettore(k).xy.X = CInt(GIUNTOANGOLAREglobale.GRRaggio(j) * Math.Cos(angolo))
                            .connettore(k).xy.Y = CInt(GIUNTOANGOLAREglobale.GRRaggio(j) * Math.Sin(angolo))
                            ' tipof is indexed from 0 within the ring, hence k − INIZIO.
                            .connettore(k).tipo = tipof(k - INIZIO)
                        Next
                    Next
                End With


                'connettore MONTANTE
                With .geometriaConnessioniMontante
                    .tipo = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.tipo
                    .strElementi = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.strElementi
                    .tipoInsieme = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.tipoInsieme
                    .numero = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.numero
                    .numeroPerni = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.numeroPerni
                    .d = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.d
                    .Lconnettore = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.Lconnettore
                    ' Clone gives the post group a separate array holding the same elements as the
                    ' beam group's array.
                    .connettore = GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore.Clone
                End With

            Catch
                continua = False
            End Try
            'definizione geometria 
            Try
                ' Second pass: recomputes for each ring the most pins allowed at 5·d spacing,
                ' exactly as the suggestion list does, and fails any ring whose requested count
                ' exceeds it.
                Dim raggioMassimoCorona As Short = TxtToSng(scheda.txt_GRrmax.Text)   'max corone 
                Dim maxcorona As Short
                Select Case True
                    Case scheda.crn_1.Checked
                        maxcorona = 1
                    Case scheda.crn_2.Checked
                        maxcorona = 2
                End Select

                Dim interasseCorona As Short = TxtToSng(scheda.txt_GRicor.Text)


                For i As Integer = 1 To maxcorona
                    Dim raggio As Single
                    raggio = raggioMassimoCorona - (interasseCorona * (maxcorona - i))
                    Dim perimetro As Short
                    ' The circumference is a Short, e.g. 2π·90 = 565.5 rounds to 566; with d = 12
                    ' at most Int(566 / 60) = 9 pins fit, so 10 requested on that ring fails with
                    ' the ring number in the message.
                    perimetro = 2 * Math.PI * raggio
                    Dim nepermax As Short
                    nepermax = Int(perimetro / (.geometriaConnessioniTraveFalda.d * 5))
                    Dim distanza As Short
                    distanza = Int(perimetro / nepermax)

                    If nepermax < .GRnconn(i) Then
                        Ris = controlla_input_continuo(scheda, controllo.sempreFalse, 0, "numero perni corona " & i.ToString, "", 0, 0)
                        If Ris = False Then continua = False
                    End If
                Next

                ' The 3D preview is refreshed only when the loop finishes; an exception here is
                ' swallowed and leaves continua unchanged.
                lanciaGrafica3D(scheda.VPL_1, scheda.VPprint, scheda.monitor3D.VP3D, GIUNTOANGOLAREglobale, tipoCalcoloJoint.GiuntoCorona)

            Catch

            End Try
        End With   'FINE GIUNTO ANGOLARE

        Return continua

    End Function
    ''' <summary>
    ''' Assigns a fastener type to each of n positions on one ring, returned as a tipoFerramenta
    ''' array indexed 0..n − 1: Bullone wherever the running counter reaches zs and at position
    ''' coff, PernoAcciaio elsewhere. With n = 8 and no offset, zs = 2 and coff = 0, giving bolts at
    ''' 0, 2, 4, 6; with offset, coff = Round(1) = 1 and bolts fall at 1, 3, 5, 7. When zs is 0 (n =
    ''' 1 or 2) the counter never equals it, so only position coff is a bolt.
    ''' </summary>
    Public Function definisceBulloniDellaCorona(ByVal n, ByVal offset) As Array
        Dim c As Object = Math.Round(n * 0.25)
        ' n and offset are untyped, so n / 4 is evaluated late-bound; the Short assignment rounds
        ' halves to even, e.g. 6 / 4 = 1.5 gives 2 and 2 / 4 = 0.5 gives 0.
        Dim zs As Short = n / 4
        Dim cont, coff As Short
        cont = 0
        If offset Then
            coff = Math.Round(zs / 2)
        Else
            coff = 0
        End If
        Dim jj(n - 1) As tipoFerramenta
        For i = 0 To n - 1
            cont += 1
            ' cont is reset only when a bolt is placed, so bolts recur every zs positions counted
            ' from the last bolt, including the one at coff.
            If cont = zs Or i = coff Then
                'bullone
                jj(i) = tipoFerramenta.Bullone
                cont = 0
            Else
                jj(i) = tipoFerramenta.PernoAcciaio
            End If
        Next
        Return jj
    End Function
    ''' <summary>
    ''' Builds the connector forces, checks the post and rafter connectors and the two net sections,
    ''' and fills both result tables. It returns False through its early Exit Function paths.
    ''' Any exception inside the Try clears calcoloEseguitoJoint, and the function returns False.
    ''' </summary>
    Public Function CalcolaGiuntiCorona(scheda As FormJoint) As Boolean

        ' labelGood and labelBad are the row codes passed to compila for passing and failing
        ' verification rows.
        Dim labelGood As Short = 4
        Dim labelBad As Short = 5
        Try
            calcoloEseguitoJoint = tipoCalcoloJoint.GiuntoCorona
            Dim verifiedN As Short
            Dim giunto As dati_connessione
            ' giunto holds the post-side pin data and connettore2 the beam-side data; Fvrk is
            ' sized 0..6 for the resistance routines.
            ReDim giunto.Fvrk(6)

            Dim connettore2 As dati_connessione
            ReDim connettore2.Fvrk(6)

            Dim OUTlegnoLegnoDX() As strutturaStringa = Nothing
            ' Each output table is started by a call whose last argument is True, and later rows
            ' are appended with False. OUTlegnoLegnoDX collects the detailed report and
            ' OUTaccessoriLegnoLegnoDX the summary rows.
            compila(OUTlegnoLegnoDX, "", "", "", 1, False, "", True)
            Dim OUTaccessoriLegnoLegnoDX() As strutturaStringa = Nothing
            compila(OUTaccessoriLegnoLegnoDX, "", "", "", 1, False, "", True)

            Dim OUTlegnoLegnoSX() As strutturaStringa = Nothing
            compila(OUTlegnoLegnoSX, "", "", "", 1, False, "", True)
            Dim OUTaccessoriLegnoLegnoSX() As strutturaStringa = Nothing
            compila(OUTaccessoriLegnoLegnoSX, "", "", "", 1, False, "", True)

            Dim OUTlegnoLegnoMT() As strutturaStringa = Nothing
            compila(OUTlegnoLegnoMT, "", "", "", 1, False, "", True)
            Dim OUTaccessoriLegnoLegnoMT() As strutturaStringa = Nothing
            compila(OUTaccessoriLegnoLegnoMT, "", "", "", 1, False, "", True)

            Dim verFString As String

            'dati ferramenta
            Dim dP As Single = TxtToSng(scheda.txt_GRdC.Text)
            ' Geometry and loads are read again from the form rather than from
            ' GIUNTOANGOLAREglobale, and written back to it at the end.
            Dim LP As Single = TxtToSng(scheda.txt_GRlc.Text)

            Dim Ba As Single = TxtToSng(scheda.TXT_GRb1.Text)
            Dim Ha As Single = TxtToSng(scheda.TXT_GRh1.Text)
            Dim Aa As Single = TxtToSng(scheda.TXT_GRa1.Text)

            Dim BT As Single = TxtToSng(scheda.TXT_GRb2.Text)
            Dim HT As Single = TxtToSng(scheda.TXT_GRh2.Text)
            Dim AT As Single = TxtToSng(scheda.TXT_GRa2.Text)

            Dim kcc1 As Single = TxtToSng(scheda.TXT_GRkcritc1.Text)
            Dim kcm1 As Single = TxtToSng(scheda.TXT_GRkcritm1.Text)
            Dim kcc2 As Single = TxtToSng(scheda.TXT_GRkcritc2.Text)
            Dim kcm2 As Single = TxtToSng(scheda.TXT_GRkcritm2.Text)

            'dati ingresso
            Dim Tp As Single = TxtToSng(scheda.TXT_GRTp.Text) * 1000
            ' Same scaling as the check, kN to N and kNm to Nmm; the report multiplies by 0.001
            ' again for display.
            Dim Np As Single = TxtToSng(scheda.TXT_GRNp.Text) * 1000
            Dim Mp As Single = TxtToSng(scheda.txt_GRMp.Text) * 1000 * 1000

            Dim Tt As Single = TxtToSng(scheda.TXT_GRTt.Text) * 1000
            Dim Nt As Single = TxtToSng(scheda.TXT_GRNt.Text) * 1000
            Dim Mt As Single = TxtToSng(scheda.txt_GRMt.Text) * 1000 * 1000
            '----------------------------

            'connessioni su "CORONE"
            Dim Jp As Single 'momento polare
            Dim maxcorona As Short
            With scheda
                Select Case True
                    Case .crn_1.Checked
                        maxcorona = 1
                    Case .crn_2.Checked
                        maxcorona = 2
                End Select
            End With
            ' Rn(i) is the radius of ring i with the outer ring last, e.g. outer 150 and spacing
            ' 60 give Rn(1) = 90 and Rn(2) = 150; values are Short and rounded.
            Dim Rn(maxcorona) As Short
            Dim interasseCorona As Short = TxtToSng(scheda.txt_GRicor.Text)

            Rn(maxcorona) = Math.Round(TxtToSng(scheda.txt_GRrmax.Text))
            For i As Integer = 1 To maxcorona - 1
                Rn(maxcorona - i) = Rn(maxcorona) - interasseCorona * i
            Next

            ' nconn has indices 0..4 with index 0 unused; only rings 1..maxcorona count toward
            ' npTOT and Jp.
            Dim nconn(4) As Short 'connettori per corona 

            nconn(1) = Math.Round(TxtToSng(scheda.txt_GRnc1.Text))
            nconn(2) = Math.Round(TxtToSng(scheda.txt_GRnc2.Text))
            nconn(3) = Math.Round(TxtToSng(scheda.txt_GRnc3.Text))
            nconn(4) = Math.Round(TxtToSng(scheda.txt_GRnc4.Text))
            Dim npTOT As Short
            For i As Integer = 1 To maxcorona
                npTOT += nconn(i)
            Next
            ' Jp is the polar moment of the pin group about the centre, Σ Rᵢ²·nᵢ: 90²·8 + 150²·12
            ' = 64800 + 270000 = 334800 mm².
            For i As Integer = 1 To maxcorona
                Jp += Rn(i) ^ 2 * nconn(i)
            Next

            Dim Rmax As Single = Rn(maxcorona)
            Dim TasPerno As Single


            ' Post shear and normal force are split evenly over all pins (20000 N over 20 pins is
            ' 1000 N each), and the post moment's force on the outer ring is Mp·Rmax/Jp: 10 kNm
            ' gives 1e7·150 / 334800 ≈ 4480 N, rounded because tnsM is a Long.
            Dim tnspx As Single = Tp / npTOT
            Dim tnspy As Single = Np / npTOT
            Dim tnsM As Long = Mp * Rmax / Jp
            Dim TasPernoSx As Single = Math.Sqrt((tnspx ^ 2) + ((tnspy + tnsM) ^ 2))
            Dim alfa1 As Single = Math.Atan2(tnspx, tnspy + tnsM)
            Dim gamma1 As Single = Math.Abs((Aa * Math.PI / 180) + (AT * Math.PI / 180) - (Math.PI / 2 - alfa1))
            Dim TasPernoDx As Single = Math.Sqrt((tnspy ^ 2) + ((tnspx + tnsM) ^ 2))
            Dim alfa2 As Single = Math.Atan2((tnspx + tnsM), tnspy)
            Dim gamma2 As Single = Math.Abs((Aa * Math.PI / 180) + (AT * Math.PI / 180) - (Math.PI / 2 - alfa2))

            ' Same split for the beam loads Tt, Nt and Mt; tnsM2 is also a Long.
            Dim tnstx As Single = Tt / npTOT
            Dim tnsty As Single = Nt / npTOT
            Dim tnsM2 As Long = Mt * Rmax / Jp
            Dim tassPerno As Single = Math.Sqrt((tnstx ^ 2) + ((tnsty + tnsM2) ^ 2))
            Dim alfa11 As Single = Math.Atan2(tnstx, tnsty + tnsM2)
            Dim gamma11 As Single = Math.Abs((Aa * Math.PI / 180) + (AT * Math.PI / 180) - (Math.PI / 2 - alfa11))
            Dim tasspernoD1 As Single = Math.Sqrt((tnsty ^ 2) + ((tnstx + tnsM2) ^ 2))
            Dim alfa21 As Single = Math.Atan2((tnstx + tnsM2), tnsty)
            Dim gamma21 As Single = Math.Abs((Aa * Math.PI / 180) + (AT * Math.PI / 180) - (Math.PI / 2 - alfa21))

            Dim sommat As Double

            ' sommat is Σ Rᵢ·nᵢ, e.g. 90·8 + 150·12 = 2520, used with Jp to turn each moment into
            ' the global shear action printed as Fd,pil and Fd,tr.
            For i = 1 To maxcorona
                sommat += CSng(Rn(i)) * nconn(i)
            Next
            ' tnM1 = (Mp/π)·(sommat/Jp) − Tp/2; with the numbers above, 1e7/π·2520/334800 ≈ 23958
            ' less 10000 gives about 13958 N, which feeds the post net-section shear check.
            Dim tnM1 As Single = (Mp / Math.PI) * ((sommat) / Jp) - (Tp / 2)
            Dim tnM2 As Single = (Mt / Math.PI) * ((sommat) / Jp) - (Tt / 2)

            Dim legnoMontante As ParametriLegno_EN14080_EN14081
            Dim legnoFalda As ParametriLegno_EN14080_EN14081
            Dim cls As tipoAcciaio

            ' DEFINISCE LA GEOMETRIA delle connessioni
            '------------------------------------
            Dim angrelativo As Single
            Dim angCollegati As Single

            ' Loads every beam-side pin: T acts at 3π/2, N is negated at angle 0, and every pin
            ' gets the same moment force tnsM2 computed at the outer radius, directed at its polar
            ' angle about G less π/2, turned by the beam angle AT.
            For i = 0 To GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.numero - 1

                With GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(i)

                    .id = i
                    .ForzaDaT = tnstx
                    .angFibT = 3 * Math.PI / 2
                    .forzaDaN = -tnsty
                    .angFibN = 0
                    .ForzaDaM = tnsM2

                    'determinazione messa in fibra
                    angrelativo = .xy.X - GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.G.X
                    angCollegati = .xy.Y - GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.G.Y
                    .angFibM = angoloPositivo(angoloDi(angrelativo, angCollegati, direzioneAngolo0.piuX) - (Math.PI / 2) + AT * CSng(Math.PI / 180))
                    ' distDaG and its X/Y parts are stored on the pin; componeNMT then combines N,
                    ' M and T into one resultant and its angle to the grain.
                    .distDaG = distanzaFRA(.xy, GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.G)
                    .distDaG_X = Math.Abs(angrelativo)
                    .distDaG_Y = Math.Abs(angCollegati)

                    Dim risultante As Utilità.composizioneForze = Utilità.componeNMT(.forzaDaN, .ForzaDaM, .angFibM, .ForzaDaT)

                    .ForzaRisultante = risultante.Risultante
                    .angRisultante = risultante.angoloCONfibre
                End With

            Next
            '---------------------------------------------------
            Dim angrelativoM As Single
            Dim angCollegatiM As Single

            ' Post-side pins get the post loads; their moment direction is the polar angle turned
            ' back by the post angle Aa.
            For i = 0 To GIUNTOANGOLAREglobale.geometriaConnessioniMontante.numero - 1

                With GIUNTOANGOLAREglobale.geometriaConnessioniMontante.connettore(i)

                    .id = i
                    .ForzaDaT = tnspx
                    .angFibT = 3 * Math.PI / 2
                    .forzaDaN = -tnspy
                    .angFibN = 0
                    .ForzaDaM = tnsM

                    'determinazione messa in fibra
                    angrelativoM = .xy.X - GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.G.X
                    angCollegatiM = .xy.Y - GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.G.Y
                    .angFibM = angoloPositivo(angoloDi(angrelativoM, angCollegatiM, direzioneAngolo0.piuX) - Aa * CSng(Math.PI / 180))

                    .distDaG = distanzaFRA(.xy, GIUNTOANGOLAREglobale.geometriaConnessioniMontante.G)
                    .distDaG_X = Math.Abs(angrelativoM)
                    .distDaG_Y = Math.Abs(angCollegatiM)

                    Dim risultante As Utilità.composizioneForze = Utilità.componeNMT(.forzaDaN, .ForzaDaM, .angFibM, .ForzaDaT)

                    .ForzaRisultante = risultante.Risultante
                    .angRisultante = risultante.angoloCONfibre
                End With

            Next
            ' Timber classes come from the Tag of each wood combo, indexed by the selected item;
            ' the steel class is parsed from the connector combo text.
            legnoMontante = New ParametriLegno_EN14080_EN14081
            legnoFalda = New ParametriLegno_EN14080_EN14081
            GIUNTOANGOLAREglobale.controllato = scheda.ckb_Connessioni_controllato.Checked

            legnoMontante.indice_Classe = scheda.cmb_GRlegnoMont.Tag(scheda.cmb_GRlegnoMont.SelectedIndex)
            legnoFalda.indice_Classe = scheda.cmb_GRlegnoFald.Tag(scheda.cmb_GRlegnoFald.SelectedIndex)

            cls = setta_classeAcciaio(scheda.cmb_GRconnettori.Text)

            GIUNTOANGOLAREglobale.generali.classeCarico = scheda.cmb_clsCarico4.SelectedIndex
            GIUNTOANGOLAREglobale.generali.classeServizio = scheda.cmb_classeServ4.SelectedIndex
            ' kmod and the partial factors come from the service class, the load class and the
            ' post timber's CL.
            Dim tmpNorma As HBS_e_viti.coeffNorma = HBS_e_viti.definisce_yM_Kmod(scheda.cmb_classeServ4.SelectedIndex, scheda.cmb_clsCarico4.SelectedIndex, legnoMontante.CL, ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
            GIUNTOANGOLAREglobale.kmod = tmpNorma.kmodLegno
            GIUNTOANGOLAREglobale.yMacciaioColl = tmpNorma.yM2acciaio
            GIUNTOANGOLAREglobale.yMlegnoColl = tmpNorma.yMlegnoColl


            '------------
            giunto.Legno_1 = legnoMontante
            ' Three-member timber joint: the post timber is Legno_1 and the beam timber Legno_2.
            giunto.Legno_2 = legnoFalda
            giunto.collegati = tipoCollegati.LegnoLegnoLegno
            giunto.ferramenta = tipoFerramenta.PernoAcciaio
            giunto.STRelemento = "perni"
            giunto.STRupElemento = "PERNI"
            giunto.STRsingElemento = "perno"

            giunto.Acciaio_perni = cls
            giunto.tIN1 = Ba
            giunto.tIN2 = BT

            ' The side thickness t1 is the full post width only when the pin spans both posts and
            ' the beam; otherwise it is half of what is left after the beam, e.g. Ba 80 and BT 120
            ' need 280 mm, so a 260 mm pin gives t1 = (260 − 120) / 2 = 70.
            If LP >= Ba * 2 + BT Then
                giunto.t1 = Ba
                giunto.t2 = BT
            Else
                giunto.t1 = (LP - BT) / 2
                giunto.t2 = BT
            End If

            giunto.nf = 1
            giunto.df = 100.0!
            giunto.nc = 1
            giunto.dc = 100.0!
            giunto.spessore_acciaio = 0

            giunto.d = dP
            giunto.lh = LP
            giunto.dh = 0
            giunto.flagPreforo = False
            giunto.flagSfalsatura = False
            giunto.flagEstrazione = False
            giunto.estrazione = 0

            'verifiche diametro
            If giunto.d > 30 Or giunto.d < 6 Then
                ' Pin diameters outside 6–30 mm stop the calculation, and the function then
                ' returns False.
                If controlla_input(scheda, controllo.sempreFalse, 0, "DIAMETRO NON AMMESSO (ammessi 6-30)", 0, 0) = False Then
                    CalcolaGiuntiCorona = False
                    Exit Function
                End If
            End If

            ' veri and gama track the largest utilisation and its index; since veri starts at 0,
            ' index 0 is kept if no ratio is positive.
            Dim veri As Single = 0
            Dim gama As Short = 0

            For igV = 0 To GIUNTOANGOLAREglobale.geometriaConnessioniMontante.numero - 1
                With GIUNTOANGOLAREglobale.geometriaConnessioniMontante.connettore(igV)
                    ' Angles to grain in degrees for each member: element 1 is the post, derived
                    ' from the resultant shifted by π/2 − Aa − AT, and element 2 is the beam.
                    .angoloConFibreElemento1 = angoloPositivo(.angRisultante - (Math.PI / 2 - Aa * CSng(Math.PI / 180) - AT * CSng(Math.PI / 180))) * CSng(180 / Math.PI)
                    .angoloConFibreElemento2 = .angRisultante * CSng(180 / Math.PI)

                    giunto.a1DEG = .angoloConFibreElemento1
                    giunto.a2DEG = .angoloConFibreElemento2
                    giunto.a1 = giunto.a1DEG * CSng(Math.PI / 180)
                    giunto.a2 = giunto.a2DEG * CSng(Math.PI / 180)

                    ' giunto is replaced by each call's result and carries into the next pin; a
                    ' failed calcola_perno leaves the function with False.
                    Dim ritorno As ritornoCalcoloConnessione = calcola_perno(OUTlegnoLegnoSX, giunto)
                    If ritorno.ret = False Then
                        Exit Function
                    Else
                        giunto = ritorno.RitornoConnessione
                    End If

                    giunto = Calcola_resistenze(giunto, OUTlegnoLegnoSX, OUTaccessoriLegnoLegnoDX, GIUNTOANGOLAREglobale.kmod, GIUNTOANGOLAREglobale.yMlegnoColl, False)

                    .ResistenzaKPerno = giunto.FvarkMin
                    .ResistenzaDPerno = giunto.FconnRd

                    ' Utilisation is resultant force over design resistance; below 1 is later
                    ' reported as verified.
                    .ver.valore = .ForzaRisultante / giunto.FconnRd

                    If veri < .ver.valore Then
                        veri = .ver.valore
                        gama = igV
                    End If
                End With
            Next


            ' After the loop giunto holds the last pin's results, so the worst pin is recomputed
            ' to leave giunto with its resistance, which the report prints as Fc,Rd.
            GIUNTOANGOLAREglobale.geometriaConnessioniMontante.indicePiuSollecitato = gama
            With GIUNTOANGOLAREglobale.geometriaConnessioniMontante.connettore(GIUNTOANGOLAREglobale.geometriaConnessioniMontante.indicePiuSollecitato)
                giunto.a1DEG = .angoloConFibreElemento1
                giunto.a2DEG = .angoloConFibreElemento2

                giunto.a1 = giunto.a1DEG * CSng(Math.PI / 180)
                giunto.a2 = giunto.a2DEG * CSng(Math.PI / 180)

                Dim ritorno As ritornoCalcoloConnessione = calcola_perno(OUTlegnoLegnoSX, giunto)
                If ritorno.ret = False Then Exit Function
                giunto = ritorno.RitornoConnessione

                giunto = Calcola_resistenze(giunto, OUTlegnoLegnoSX, OUTaccessoriLegnoLegnoDX, GIUNTOANGOLAREglobale.kmod, GIUNTOANGOLAREglobale.yMlegnoColl, False)


                .ResistenzaKPerno = giunto.FvarkMin
                .ResistenzaDPerno = giunto.FconnRd

                .ver.valore = .ForzaRisultante / giunto.FconnRd
            End With

            ' The beam side starts from the post-side joint data, so materials, thicknesses and
            ' diameter carry over and only the angles change per pin.
            connettore2 = giunto


            Dim veri2 As Single = 0
            Dim gama2 As Short = 0

            For igv = 0 To GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.numero - 1
                With GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(igv)
                    ' Roles swap on the beam side: element 1 is now the beam and element 2 the
                    ' post, shifted the other way by π/2 − Aa − AT.
                    .angoloConFibreElemento1 = .angRisultante * CSng(180 / Math.PI)
                    .angoloConFibreElemento2 = angoloPositivo(.angRisultante + (Math.PI / 2 - Aa * CSng(Math.PI / 180) - AT * CSng(Math.PI / 180))) * CSng(180 / Math.PI)

                    connettore2.a1DEG = .angoloConFibreElemento1
                    connettore2.a2DEG = .angoloConFibreElemento2
                    connettore2.a1 = connettore2.a1DEG * CSng(Math.PI / 180)
                    connettore2.a2 = connettore2.a2DEG * CSng(Math.PI / 180)

                    Dim ritorno As ritornoCalcoloConnessione = calcola_perno(OUTlegnoLegnoSX, connettore2)
                    If ritorno.ret = False Then Exit Function

                    connettore2 = ritorno.RitornoConnessione

                    ' As on the post side, the worst pin is tracked and recomputed afterwards so
                    ' connettore2 ends with its resistance.
                    connettore2 = Calcola_resistenze(connettore2, OUTaccessoriLegnoLegnoSX, OUTaccessoriLegnoLegnoDX, GIUNTOANGOLAREglobale.kmod, GIUNTOANGOLAREglobale.yMlegnoColl, False)

                    .ResistenzaKPerno = connettore2.FvarkMin
                    .ResistenzaDPerno = connettore2.FconnRd

                    .ver.valore = .ForzaRisultante / connettore2.FconnRd

                    If veri2 < .ver.valore Then
                        veri2 = .ver.valore
                        gama2 = igv
                    End If


                End With
            Next
            GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.indicePiuSollecitato = gama2
            With GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.indicePiuSollecitato)


                connettore2.a1DEG = .angoloConFibreElemento1
                connettore2.a2DEG = .angoloConFibreElemento2

                connettore2.a1 = connettore2.a1DEG * CSng(Math.PI / 180)
                connettore2.a2 = connettore2.a2DEG * CSng(Math.PI / 180)


                Dim ritorno As ritornoCalcoloConnessione = calcola_perno(OUTlegnoLegnoSX, connettore2)
                If ritorno.ret = False Then Exit Function
                connettore2 = ritorno.RitornoConnessione

                connettore2 = Calcola_resistenze(connettore2, OUTaccessoriLegnoLegnoSX, OUTaccessoriLegnoLegnoDX, GIUNTOANGOLAREglobale.kmod, GIUNTOANGOLAREglobale.yMlegnoColl, False)

                .ResistenzaKPerno = connettore2.FvarkMin
                .ResistenzaDPerno = connettore2.FconnRd

                .ver.valore = .ForzaRisultante / connettore2.FconnRd
            End With

            scriveSuSpecialiGiuntoPortale(scheda, GIUNTOANGOLAREglobale)

            '—GENERA OUTPUT

            '—INPUT GIUNTO
            compila(OUTlegnoLegnoDX, "DATI INGRESSO:", "", "", 2, True, "", False)
            ' Report values are scaled back for display: N × 0.001 to kN and Nmm × 0.001 × 0.001
            ' to kNm.
            compila(OUTlegnoLegnoDX, "Classe di servizio", "cl", GestioneFormZenrotec.tornaClasseSer(GIUNTOANGOLAREglobale.generali.classeServizio), 1, False, "", False)
            compila(OUTlegnoLegnoDX, "Durata carico dominante", "tq", GestioneFormZenrotec.tornaClasseCar(GIUNTOANGOLAREglobale.generali.classeCarico), 1, False, "", False)
            compila(OUTlegnoLegnoDX, "coefficente kmod", "kmod", GIUNTOANGOLAREglobale.kmod, 1, False, "", False)

            compila(OUTlegnoLegnoDX, "Taglio sul montante", "T", Format(Tp * 0.001, "0.00"), 1, False, "KN", False)
            compila(OUTlegnoLegnoDX, "Momento sul montante", "M", Format(Mp * 0.001 * 0.001, "0.00"), 1, False, "KNm", False)
            compila(OUTlegnoLegnoDX, "Sforzo normale sul montante", "N", Format(Np * 0.001, "0.00"), 1, False, "KN", False)

            compila(OUTlegnoLegnoDX, "Taglio sulla trave di falda", "T", Format(Tt * 0.001, "0.00"), 1, False, "KN", False)
            compila(OUTlegnoLegnoDX, "Momento sulla trave di falda", "M", Format(Mt * 0.001 * 0.001, "0.00"), 1, False, "KNm", False)
            compila(OUTlegnoLegnoDX, "Sforzo normale sulla trave di falda", "N", Format(Nt * 0.001, "0.00"), 1, False, "KN", False)


            compila(OUTlegnoLegnoDX, giunto.STRupElemento & ":", "", "", 2, True, "", False)
            compila(OUTlegnoLegnoDX, "Tipo acciaio " & giunto.STRelemento, "", cls.strClasse, 1, False, "", False)
            compila(OUTlegnoLegnoDX, "Resistenza ultima caratteristica", "fuk", cls.fuk, 1, False, "N/mm2", False)
            compila(OUTlegnoLegnoDX, "Diametro " & giunto.STRelemento, "d", Format(dP, "0.0"), 1, False, "mm", False)
            compila(OUTlegnoLegnoDX, "Lunghezza " & giunto.STRelemento, "lh", Format(LP, "0"), 1, False, "mm", False)
            compila(OUTlegnoLegnoDX, "Lunghezza efficace laterale " & giunto.STRelemento, "t1", Format(giunto.t1, "0"), 1, False, "mm", False)
            compila(OUTlegnoLegnoDX, "Numero corone " & giunto.STRelemento, "nc", Format(maxcorona, "0"), 1, False, "", False)
            compila(OUTlegnoLegnoDX, "Interasse corone", "ic", Format(interasseCorona, "0"), 1, False, "mm", False)
            ' One radius row and one pin-count row per active ring, inner ring first.
            For i = 1 To maxcorona
                compila(OUTlegnoLegnoDX, "Raggio corona " & Format(i, "0"), "R" & Format(i, "0"), Format(Rn(i), "0"), 1, False, "mm", False)
                compila(OUTlegnoLegnoDX, "Numero connettori ", "", Format(nconn(i), "0"), 1, False, "", False)
            Next
            compila(OUTlegnoLegnoDX, "Momento polare " & giunto.STRelemento, "Jp", Format(Jp, "0"), 1, False, "mm2", False)
            compila(OUTlegnoLegnoDX, "Distanza " & giunto.STRsingElemento & " estremo", "dmax", Format(Rmax, "0"), 1, False, "mm", False)


            '—VERIFICHE CONNESSIONE
            compila(OUTlegnoLegnoDX, "MONTANTE:", "", "", 2, True, "", False)
            ' Only the most stressed pin of each group is reported.
            With GIUNTOANGOLAREglobale.geometriaConnessioniMontante.connettore(GIUNTOANGOLAREglobale.geometriaConnessioniMontante.indicePiuSollecitato)
                compila(OUTlegnoLegnoDX, "Forza generata dal taglio", "FT", Format(.ForzaDaT * 0.001, "0.00"), 1, False, "KN", False)
                compila(OUTlegnoLegnoDX, "Forza generata dallo sforzo normale", "FN", Format(.forzaDaN * 0.001, "0.00"), 1, False, "KN", False)
                compila(OUTlegnoLegnoDX, "Forza generata dal momento", "FM", Format(.ForzaDaM * 0.001, "0.00"), 1, False, "KN", False)
                compila(OUTlegnoLegnoDX, "Risultante per FM parallela alle fibre", "Ftot", Format(.ForzaRisultante * 0.001, "0.00"), 3, True, "KN", False)
                compila(OUTlegnoLegnoDX, "Angolo risultante rispetto alle fibre montante", "", Format(.angoloConFibreElemento1, "0.00"), 1, False, "°", False)
                compila(OUTlegnoLegnoDX, "Angolo risultante rispetto alle fibre trave", "", Format(.angoloConFibreElemento2, "0.00"), 1, False, "°", False)
                compila(OUTlegnoLegnoDX, "Resistenza di design perni montante" & giunto.STRsingElemento, "Fc,Rd", Format(giunto.FconnRd * 0.001, "0.00"), 1, True, "KN", False)

                ' The post verdict passes when the ratio is below 1; the beam block below also
                ' requires it to be non-negative.
                If .ver.valore < 1 Then
                    verFString = "VERIFICATO"
                    verifiedN = labelGood
                Else
                    verFString = "NON VERIFICATO"
                    verifiedN = labelBad
                End If
                compila(OUTlegnoLegnoDX, "Verifica connettore", "", Format((.ver.valore), "0.00"), verifiedN, True, verFString, False)

                ' The same verdict row is added to the summary table.
                compila(OUTaccessoriLegnoLegnoDX, "Verifica connettore MONTANTE", "", Format((.ver.valore), "0.00"), verifiedN, True, verFString, False)


            End With

            compila(OUTlegnoLegnoDX, "TRAVE FALDA:", "", "", 2, True, "", False)
            With GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.connettore(GIUNTOANGOLAREglobale.geometriaConnessioniTraveFalda.indicePiuSollecitato)
                compila(OUTlegnoLegnoDX, "Forza generata dal taglio", "FT", Format(.ForzaDaT * 0.001, "0.00"), 1, False, "KN", False)
                compila(OUTlegnoLegnoDX, "Forza generata dallo sforzo normale", "FN", Format(.forzaDaN * 0.001, "0.00"), 1, False, "KN", False)
                compila(OUTlegnoLegnoDX, "Forza generata dal momento", "FM", Format(.ForzaDaM * 0.001, "0.00"), 1, False, "KN", False)
                compila(OUTlegnoLegnoDX, "Risultante per FM parallela alle fibre", "Ftot", Format(.ForzaRisultante * 0.001, "0.00"), 3, True, "KN", False)
                compila(OUTlegnoLegnoDX, "Angolo risultante rispetto alle fibre trave", "", Format(.angoloConFibreElemento1, "0.00"), 1, False, "°", False)
                compila(OUTlegnoLegnoDX, "Angolo risultante rispetto alle fibre montante", "", Format(.angoloConFibreElemento2, "0.00"), 1, False, "°", False)
                compila(OUTlegnoLegnoDX, "Resistenza di design perni montante" & connettore2.STRsingElemento, "Fc,Rd", Format(connettore2.FconnRd * 0.001, "0.00"), 1, True, "KN", False)

                If (.ver.valore < 1) And (.ver.valore >= 0) Then
                    verFString = "VERIFICATO"
                    verifiedN = labelGood
                Else
                    verFString = "NON VERIFICATO"
                    verifiedN = labelBad
                End If
                compila(OUTlegnoLegnoDX, "Verifica connettore", "", Format((.ver.valore), "0.00"), verifiedN, True, verFString, False)

                compila(OUTaccessoriLegnoLegnoDX, "Verifica connettore TRAVE FALDA", "", Format((.ver.valore), "0.00"), verifiedN, True, verFString, False)
            End With
            '—VERIFICHE MONTANTE
            Dim Igiunto As New Processi_calcolo.InputGiunto

            ' Net section modulus of the post for the doubled width Ba·2, as the two side members
            ' act together; only its W is used.
            Dim ModuliDepuratO As Single = Calcolo_caratteristiche.calcolaModuliDepuratiDaFori(Igiunto, Ba * 2, Ha, 2, dP * maxcorona, Rn(maxcorona), 0).W
            ' The net area deducts two pin holes per ring from the depth, e.g. Ba 80, Ha 600, d 12
            ' and two rings give 160·(600 − 48) = 88320 mm².
            Dim ATM1 As Single = Ba * 2 * (Ha - maxcorona * 2 * dP)
            Dim tNsmp As Single = Mp / (ModuliDepuratO)
            Dim tTsmp As Single = 1.5 * Tp / (ATM1)
            ' Shear uses the factor 1.5 on the global shear action tnM1 over the net area: 13958 N
            ' on 88320 mm² gives about 0.237 N/mm².
            Dim tTsmp1 As Single = 1.5 * tnM1 / ATM1
            Dim tNspt As Single = Np / (ATM1)
            Dim ktm1 As Single = tTsmp / (legnoMontante.fvk * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl)
            ' Each ratio divides a stress by a design strength, characteristic value × kmod / γM;
            ' knp adds the compression and bending ratios, each also divided by its instability
            ' factor.
            Dim ktm11 As Single = tTsmp1 / (legnoMontante.fvk * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl)
            Dim knp As Single = tNspt / (kcc1 * (legnoMontante.fc0k * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl)) + tNsmp / (kcm1 * (legnoMontante.fmk * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl))

            compila(OUTlegnoLegnoDX, "MONTANTI LAMELLARE:", "", "", 2, True, "", False)
            compila(OUTlegnoLegnoDX, "Azione tagliante globale", "Fd,pil", tnM1 * 0.001, 1, False, "KN", False)
            compila(OUTlegnoLegnoDX, "Tipo legno", "", legnoMontante.materiale, 1, False, "", False)
            compila(OUTlegnoLegnoDX, "Massa volumetrica legno", "rk", legnoMontante.rk, 1, False, "Kg/m3", False)
            compila(OUTlegnoLegnoDX, "Base trave", "b", Ba, 1, False, "mm", False)
            compila(OUTlegnoLegnoDX, "Altezza trave", "h", Format(Ha, "0"), 1, False, "mm", False)
            compila(OUTlegnoLegnoDX, "Area depurata da fori", "Aef", Format(ATM1, "0"), 1, False, "mm2", False)
            compila(OUTlegnoLegnoDX, "Momento resistente depurato da fori", "Wef", Format(ModuliDepuratO, "0"), 1, False, "mm3", False)
            ' A ratio in [0, 1) is reported as verified.
            If ktm11 < 1 And ktm11 >= 0 Then
                verFString = "VERIFICATO"
                verifiedN = labelGood
            Else
                verFString = "NON VERIFICATO"
                verifiedN = labelBad
            End If
            compila(OUTlegnoLegnoDX, "Verifica taglio trave", "", Format((ktm11), "0.00"), verifiedN, True, verFString, False)
            compila(OUTaccessoriLegnoLegnoDX, "Verifica taglio montante", "", Format((ktm11), "0.00"), verifiedN, True, verFString, False)
            If knp < 1 And knp >= 0 Then
                verFString = "VERIFICATO"
                verifiedN = labelGood
            Else
                verFString = "NON VERIFICATO"
                verifiedN = labelBad
            End If
            compila(OUTlegnoLegnoDX, "Coeff. instab. di colonna", "Kcrit,c", Format(kcc1, "0"), 1, False, "", False)
            compila(OUTlegnoLegnoDX, "Coeff. instab. flessionale", "Kcrit,m", Format(kcm1, "0"), 1, False, "", False)

            compila(OUTlegnoLegnoDX, "Verifica pressoflessione trave", "", Format(knp, "0.00"), verifiedN, True, verFString, False)
            compila(OUTaccessoriLegnoLegnoDX, "Verifica pressoflessione montante", "", Format(knp, "0.00"), verifiedN, True, verFString, False)

            '—- VERIFICHE TRAVE DI FALDA

            Dim ModuliDepura As Single = Calcolo_caratteristiche.calcolaModuliDepuratiDaFori(Igiunto, BT, HT, 2, dP * maxcorona, Rn(maxcorona), 0).W
            ' The beam net section uses the single width BT with the same hole deduction, e.g. BT
            ' 120, HT 500, d 12 and two rings give 120·(500 − 48) = 54240 mm².
            Dim ATM11 As Single = BT * (HT - maxcorona * 2 * dP)
            Dim tNsmt As Single = Mt / (ModuliDepura)
            Dim tTsmt As Single = 1.5 * Tt / (ATM11)
            Dim tTsmt1 As Single = 1.5 * tnM2 / ATM11
            Dim tNspp As Single = Nt / (ATM11)
            Dim ktm1t As Single = tTsmt / (legnoFalda.fvk * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl)
            Dim ktm11t As Single = tTsmt1 / (legnoFalda.fvk * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl)
            ' Same ratios as for the post, using the beam timber and the factors kcc2 and kcm2.
            Dim knpT As Single = tNspp / (kcc2 * (legnoFalda.fc0k * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl)) + tNsmt / (kcm2 * (legnoFalda.fmk * GIUNTOANGOLAREglobale.kmod / GIUNTOANGOLAREglobale.yMlegnoColl))

            compila(OUTlegnoLegnoDX, "TRAVE FALDA LAMELLARE:", "", "", 2, True, "", False)
            compila(OUTlegnoLegnoDX, "Azione tagliante globale", "Fd,tr", tnM2 * 0.001, 1, False, "KN", False)
            compila(OUTlegnoLegnoDX, "Tipo legno", "", legnoFalda.materiale, 1, False, "", False)
            compila(OUTlegnoLegnoDX, "Massa volumetrica legno", "rk", legnoFalda.rk, 1, False, "Kg/m3", False)
            compila(OUTlegnoLegnoDX, "Base trave", "b", BT, 1, False, "mm", False)
            compila(OUTlegnoLegnoDX, "Altezza trave", "h", Format(HT, "0"), 1, False, "mm", False)
            compila(OUTlegnoLegnoDX, "Area depurata da fori", "Aef", Format(ATM11, "0"), 1, False, "mm2", False)
            compila(OUTlegnoLegnoDX, "Momento resistente depurato da fori", "Wef", Format(ModuliDepura, "0"), 1, False, "mm3", False)
            If ktm11t < 1 And ktm11t >= 0 Then
                verFString = "VERIFICATO"
                verifiedN = labelGood
            Else
                verFString = "NON VERIFICATO"
                verifiedN = labelBad
            End If
            compila(OUTlegnoLegnoDX, "Verifica taglio trave", "", Format((ktm11t), "0.00"), verifiedN, True, verFString, False)
            compila(OUTaccessoriLegnoLegnoDX, "Verifica taglio trave falda", "", Format((ktm11t), "0.00"), verifiedN, True, verFString, False)
            If knpT < 1 And knpT >= 0 Then
                verFString = "VERIFICATO"
                verifiedN = labelGood
            Else
                verFString = "NON VERIFICATO"
                verifiedN = labelBad
            End If
            compila(OUTlegnoLegnoDX, "Coeff. instab. di colonna", "Kcrit,c", Format(kcc2, "0"), 1, False, "", False)
            compila(OUTlegnoLegnoDX, "Coeff. instab. flessionale", "Kcrit,m", Format(kcm2, "0"), 1, False, "", False)

            compila(OUTlegnoLegnoDX, "Verifica pressoflessione trave", "", Format(knpT, "0.00"), verifiedN, True, verFString, False)
            compila(OUTaccessoriLegnoLegnoDX, "Verifica pressoflessione trave falda", "", Format(knpT, "0.00"), verifiedN, True, verFString, False)

            ' Writes the values this calculation used back into the shared record, overwriting
            ' what controllaGiuntoCorona stored; forces stay in N and moments in Nmm.
            With GIUNTOANGOLAREglobale

                .Ga1 = Aa
                .Ga2 = AT
                .Gb = Ba
                .Gb1 = BT
                .GdC = dP
                .GFconnessioni = cls
                .Gh = Ha
                .Gh1 = HT
                .GKcritC1 = kcc1
                .GKcritC2 = kcc2
                .GKcritM1 = kcm1
                .GKcritM2 = kcm2
                .Glc = LP
                .LegnoMont = legnoMontante
                .LegnoFald = legnoFalda
                .GMomentoP = Mp
                .GMomentoT = Mt
                .GRintcor = interasseCorona
                ' Arrays are reference types, so GRnconn and GRRaggio now refer to this call's
                ' nconn and Rn arrays.
                .GRnconn = nconn
                .GRnCor = maxcorona
                .GRRaggio = Rn
                .GsforzoNormaleP = Np
                .GsforzoNormaleT = Nt
                .GTaglioP = Tp
                .GTaglioT = Tt
            End With

            ' The summary grid is resized, and tab 2 is selected in both tab controls further
            ' down.
            scheda.lbl_allert.Visible = False
            scheda.dgw_RisSint.Height = 130

            Dim nomiColonne As String() = {"Descrizione", "", "", ""}
            Dim larghezzeColonne As Short() = {300, 60, 60, 110}
            abilitaStampa = True

            '*** scheda giunto 3d ****

            immagineGiuntoCorona.immagine = immagineDaFile(dirImage & "\Immagini\Giunti portale.png")
            immagineGiuntoCorona.scala = 1.5

            'scrive ris sintesi
            scriveSuDGWJoint(scheda.dgw_risultati, OUTlegnoLegnoDX, nomiColonne, larghezzeColonne)
            scheda.Tab_ris.SelectedIndex = 2
            scheda.Tab_graph.SelectedIndex = 2 'giunto 3d

            ' UltimoOut and UltimoOutSint keep the last report and summary tables once the grids
            ' are filled.
            UltimoOut = OUTlegnoLegnoDX

            Dim nomiColonneSint As String() = {"", "", "", ""}
            Dim larghezzeColonneSint As Short() = {300, 60, 60, 110}
            scriveSuDGWJoint(scheda.dgw_RisSint, OUTaccessoriLegnoLegnoDX, nomiColonneSint, larghezzeColonneSint)
            UltimoOutSint = OUTaccessoriLegnoLegnoDX
            ' DXF export is enabled only when the calculation reaches this point.
            scheda.btn_esportaDXF_1.Enabled = True

        Catch

            calcoloEseguitoJoint = tipoCalcoloJoint.none
            Return False

        End Try

        ' Reached only when no early exit and no exception occurred.
        Return True

    End Function

    ''' <summary>
    ''' Handles the two ring-count radio buttons: sel says which button changed (1 or 2) and ck its
    ''' new state. The other button is set to the opposite state, the ring-spacing box and its
    ''' labels are shown only for two rings, and azioniGiuntoCorona is called with "-" so the
    ''' non-empty text passes the recalculation gate.
    ''' </summary>
    Public Sub settaNoCorone(scheda As FormJoint, sel As Object, ByVal ck As Boolean)

        Dim continua As Boolean = True

        Select Case sel
            Case 1

                ' continua is always True here, so this Case acts as Case True.
                Select Case ck
                    Case False : scheda.crn_2.Checked = True
                    Case continua : scheda.crn_2.Checked = False
                End Select


                ' With one ring the spacing is not checked, so its field and labels are hidden.
                scheda.txt_GRicor.Visible = False
                scheda.lbl_GRicor.Visible = False
                scheda.lbl_GRicorUNI.Visible = False

            Case 2

                Select Case ck
                    Case False
                        scheda.crn_1.Checked = True
                    Case continua
                        scheda.crn_1.Checked = False
                End Select


                scheda.txt_GRicor.Visible = True
                scheda.lbl_GRicor.Visible = True
                scheda.lbl_GRicorUNI.Visible = True

        End Select
        azioniGiuntoCorona(scheda, "-")
    End Sub
End Module
