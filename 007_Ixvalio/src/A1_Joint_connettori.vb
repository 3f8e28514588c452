Imports Ixvalio.Dichiarazioni_Zenrotec

Module A1_Joint_connettori
    ''' <summary>
    ''' String array that CalcolaConnettore stores as vitiAmmesse in the connection data, once for
    ''' every fastener type at the start and again in the screw branch when a screw name is
    ''' selected, so its contents at calculation time are what the fastener calculation receives.
    ''' </summary>
    Public vitiAmmesseJoint() As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until some code assigns it or ReDims it.
    ''' </summary>
    Public possibiliAccoppiamentiJoint() As accoppiamentiPossibili
    ''' <summary>
    ''' The upper bounds are 6 and 7 with indexes from 0, so this holds 7 × 8 = 56 Boolean values,
    ''' all False until something sets them.
    ''' </summary>
    Public collPoss(6, 7) As Boolean
    ''' <summary>
    ''' Module-level Boolean; like any Boolean field it starts False.
    ''' </summary>
    Public rimaniSu3D As Boolean

    ''' <summary>
    ''' This runs on a text change. It validates every input without stopping, then runs the
    ''' fastener-specific check. The calculation is launched only when both pass. On failure the
    ''' messages are appended to lbx_allerta.
    ''' </summary>
    Public Sub AzioniControlloEcalcoloConnettoriJoint(ByVal scheda As FormJoint, ByVal testo As String)
        ' While Dichiarazioni.Carica is True the handler returns before doing anything. No alert
        ' is cleared, no check runs and no result is recalculated.
        If Dichiarazioni.Carica Then Exit Sub

        ' controlloInput is read only inside the block below, where it is always assigned first.
        ' It never matters while it still holds its default False.
        Dim controlloInput As Boolean
        ' This starts False, so a fastener type that matches none of the cases below leaves it
        ' False and the calculation is never launched.
        Dim controlloCalcolaAbil As Boolean = False

        ' An emptied text box returns here without revalidating. The alerts and results from the
        ' previous round stay on the form unchanged.
        If testo = "" Then Exit Sub
        ' controllaInputConnettori clears this flag while it runs and sets it again afterwards, so
        ' events raised in that time do nothing here.
        If Controlli.attivaControlloPerCambioTesto = True Then
            ' The general check runs before the fastener-specific one. It clears lbx_allerta
            ' first, so alerts from earlier rounds are gone before any new message is added in
            ' this round.
            controlloInput = controllaInputConnettori(scheda)

            ' TmpFerramenta is the module-level fastener choice, the same value
            ' controllaInputConnettori copies into the connection data. Each case passes the
            ' diameter read from that fastener's own text box, except screws, whose check gets
            ' only the form.
            Select Case TmpFerramenta
                Case ModCalc.tipoFerramenta.Bullone
                    controlloCalcolaAbil = Controlli.controllaBullone(Utilità.TxtToSng(scheda.txt_dBull.Text), scheda)
                Case ModCalc.tipoFerramenta.ChiodoLiscio
                    controlloCalcolaAbil = Controlli.controllaChiodo(Utilità.TxtToSng(scheda.txt_dChiodo.Text), scheda)
                Case ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                    ' Smooth nails and improved-adherence nails share one check and read the same
                    ' diameter box, txt_dChiodo.
                    controlloCalcolaAbil = Controlli.controllaChiodo(Utilità.TxtToSng(scheda.txt_dChiodo.Text), scheda)
                Case ModCalc.tipoFerramenta.PernoAcciaio
                    controlloCalcolaAbil = Controlli.controllaperno(Utilità.TxtToSng(scheda.txt_dPerno.Text), scheda)
                Case ModCalc.tipoFerramenta.vite
                    controlloCalcolaAbil = Controlli.controllavite(scheda)
                Case ModCalc.tipoFerramenta.Cambretta
                    controlloCalcolaAbil = Controlli.controllaGraffa(Utilità.TxtToSng(scheda.txt_dGraff.Text), scheda)
            End Select

            ' Both flags are computed before this line whatever their values, so And and AndAlso
            ' would give the same result here. The calculation needs the general input check and
            ' the fastener check to pass together.
            If controlloCalcolaAbil = True And controlloInput = True Then
                'l'input è stato controllato e quindi è possibile lanciare il calcolo.
                Dim NomeConnettore = CalcolaConnettore(scheda)
                If NomeConnettore.ret Then
                    ' The success path passes 2 as the second argument, while both failure paths
                    ' below pass 1. The third argument is nessunaAzione in every call from this
                    ' method.
                    Controlli.AzioniAllerteERisultatiSintesi(scheda, 2, Dichiarazioni.tipoWshow.nessunaAzione)
                Else
                    ' A single stringaritorno is set by most failures. The list in stringheRitorno
                    ' is used only when the single string is Nothing.
                    If IsNothing(NomeConnettore.stringaritorno) Then
                        For Each elemento In NomeConnettore.stringheRitorno
                            scheda.lbx_allerta.Items.Add(elemento)
                        Next
                    Else
                        ' The single message is added after whatever controllaInputConnettori and
                        ' the fastener check already put in the list during this round.
                        scheda.lbx_allerta.Items.Add(NomeConnettore.stringaritorno)
                    End If
                    Controlli.AzioniAllerteERisultatiSintesi(scheda, 1, Dichiarazioni.tipoWshow.nessunaAzione)
                End If
            Else
                ' Here no calculation ran. Any messages come from the two checks above, and this
                ' call only passes the failure code 1.
                Controlli.AzioniAllerteERisultatiSintesi(scheda, 1, Dichiarazioni.tipoWshow.nessunaAzione)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This builds the connection data from ConnessioneGenerale and the form. It validates each
    ''' value, returning at the first failure with the field name as the message, and runs the
    ''' fastener calculation. It then lays out the fastener grid, computes the group resistance and
    ''' writes the detail table (stringaElaborato00) and the summary table (stringaElaborato1).
    ''' ConnessioneGenerale is assigned the finished data only at the end of the successful path.
    ''' </summary>
    Public Function CalcolaConnettore(ByVal scheda As FormJoint) As ritornoEcommento
        ' After the fastener branch, this local holds the diameter used for spacings: dFiletto for
        ' screws and d for every other fastener. It stays 0 if no fastener case matches, and it is
        ' passed to the grid as the second diameter.
        Dim d As Single
        ' tmpTipoAcciaio ends up holding the steel class of whichever fastener is selected. It is
        ' used only for the two steel rows of the report. If no case matches, it keeps its New
        ' value.
        Dim tmpTipoAcciaio As New tipoAcciaio
        ' The calculation is marked as done here. Among the failure returns, only the bolt
        ' thickness failure sets it back to none.
        calcoloEseguitoJoint = tipoCalcoloJoint.connettore
        Dim retCalcoloConnessione As New ModCalc.ritornoCalcoloConnessione
        Dim ritorno As New ritornoEcommento
        ' ret starts True. Each early exit below sets it to False together with a message before
        ' returning, so a True result means the end of the method was reached.
        ritorno.ret = True

        Dim Connessione_out As New dati_connessione
        ' ReDim with upper bound 6 gives Fvrk seven elements, indexed 0 to 6.
        ReDim Connessione_out.Fvrk(6)
        Dim stringaElaborato00() As strutturaStringa
        ' Each report table gets a first call with empty texts and a final True argument before
        ' any row is added. Every later call in this method leaves that eighth argument out.
        Call compila(stringaElaborato00, "", "", "", 1, False, "", True)
        Dim stringaElaborato1() As strutturaStringa
        Call compila(stringaElaborato1, "", "", "", 1, False, "", True)

        ' controllaInputConnettori has just stored the wood classes, panel type, fastener and
        ' connection type in ConnessioneGenerale. This starts from those.
        Connessione_out = ConnessioneGenerale
        ' vitiAmmesseJoint is copied here for every fastener type, not only screws. The screw
        ' branch may copy it again after copying viti.
        Connessione_out.vitiAmmesse = vitiAmmesseJoint
        ' These are the raw SelectedIndex values of the two combo boxes, and they feed
        ' definisce_yM_Kmod on the next lines. Further down they are replaced by the module-level
        ' classeCarico and classeServizio before calcola_resistenze runs.
        Connessione_out.generali.classeCarico = scheda.cmb_clsCarico0.SelectedIndex
        Connessione_out.generali.classeServizio = scheda.cmb_classeServ0.SelectedIndex

        'leggo il grado di portanza minimo tra i due legni 
        Dim cls As ParametriLegno_EN14080_EN14081.classe = ParametriLegno_EN14080_EN14081.minimo(Connessione_out.Legno_1.CL, Connessione_out.Legno_2.CL)
        ' The coefficients are chosen once, from the service class, the load class, the lower of
        ' the two wood classes and the panel type. kmodLegno, yM2acciaio and yMlegnoColl are
        ' copied below, and yMlegnoColl is passed again to calcola_resistenze.
        Dim coeffNormaCorrente = definisce_yM_Kmod(Connessione_out.generali.classeServizio, Connessione_out.generali.classeCarico, cls, Connessione_out.Pannello.tipo)

        Select Case Connessione_out.collegati
            ' Wood, steel and mixed wood–steel connections take the three coefficients with no
            ' further condition. Only the panel types depend on controlloKmodPannello.
            Case ModCalc.tipoCollegati.AcciaioLegno, ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.LegnoAcciaioLegno, ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                Connessione_out.kmod = coeffNormaCorrente.kmodLegno
                Connessione_out.yMacciaioColl = coeffNormaCorrente.yM2acciaio
                Connessione_out.yMlegnoColl = coeffNormaCorrente.yMlegnoColl
            Case ModCalc.tipoCollegati.LegnoPannelloLegno, ModCalc.tipoCollegati.PannelloLegno, ModCalc.tipoCollegati.PannelloLegnoPannello
                ' A panel not admitted for the chosen classes stops the calculation before any
                ' report row is written.
                If coeffNormaCorrente.controlloKmodPannello Then
                    Connessione_out.kmod = coeffNormaCorrente.kmodLegno
                    Connessione_out.yMacciaioColl = coeffNormaCorrente.yM2acciaio
                    Connessione_out.yMlegnoColl = coeffNormaCorrente.yMlegnoColl
                Else
                    ritorno.ret = False
                    ritorno.stringaritorno = "Pannello non ammesso per la classe corrente"
                    Return ritorno
                End If
            Case Else
                Stop
        End Select

        ' This is set again from TmpCollegati after the coefficient choice above, which read the
        ' value carried over from ConnessioneGenerale.
        Connessione_out.collegati = TmpCollegati

        ' contrasto is a module-level value copied unchanged. controllaInputConnettori copies the
        ' same value into its own local data.
        Connessione_out.contrasto = contrasto

        ' Each case sets STRelemento, which is appended to several report labels such as "Numero
        ' file ", and reads the steel class from that fastener's own combo box text.
        Select Case Connessione_out.ferramenta
            Case ModCalc.tipoFerramenta.ChiodoLiscio
                Connessione_out.STRelemento = "chiodi lisci"
                Connessione_out.Acciaio_chiodi = setta_classeAcciaio(scheda.cmb_Schiodo.Text)
                tmpTipoAcciaio = Connessione_out.Acciaio_chiodi
            Case ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                Connessione_out.STRelemento = "chiodi AM"
                Connessione_out.Acciaio_chiodi = setta_classeAcciaio(scheda.cmb_Schiodo.Text)
                tmpTipoAcciaio = Connessione_out.Acciaio_chiodi
            Case ModCalc.tipoFerramenta.vite
                Connessione_out.STRelemento = "viti"
                Connessione_out.Acciaio_viti = setta_classeAcciaio(scheda.cmb_Sviti.Text)
                tmpTipoAcciaio = Connessione_out.Acciaio_viti
                ' For screws, the steel factor is fixed at 1.25 and does not take yM2acciaio from
                ' the coefficients above.
                Connessione_out.gammaMacciaioVite = 1.25

                ' The screw catalogue data is copied only when a screw name is selected. Otherwise
                ' viti keeps what came from ConnessioneGenerale.
                If Not IsNothing(viti.viteCorrente.DenominazioneViti) Then
                    Connessione_out.viti = viti
                    Connessione_out.vitiAmmesse = vitiAmmesseJoint
                End If
            Case ModCalc.tipoFerramenta.PernoAcciaio
                Connessione_out.STRelemento = "perni"
                Connessione_out.Acciaio_perni = setta_classeAcciaio(scheda.cmb_Sperni.Text)
                tmpTipoAcciaio = Connessione_out.Acciaio_perni
            Case ModCalc.tipoFerramenta.Bullone
                Connessione_out.STRelemento = "bulloni"
                Connessione_out.Acciaio_bulloni = setta_classeAcciaio(scheda.cmb_Sbulloni.Text)
                tmpTipoAcciaio = Connessione_out.Acciaio_bulloni
            Case ModCalc.tipoFerramenta.Cambretta
                Connessione_out.STRelemento = "cambretta"
                Connessione_out.Acciaio_graffe = setta_classeAcciaio(scheda.cmb_Sgraffe.Text)
                tmpTipoAcciaio = Connessione_out.Acciaio_graffe
        End Select


        ' The header row uses 2 and True in the fourth and fifth positions. The later section
        ' headers, "Dati connettore:" and "RISULTATI:", are written the same way.
        compila(stringaElaborato00, "DATI INGRESSO:", "", "", 2, True)
        compila(stringaElaborato00, "Classe di servizio", "cl", tornaClasseSer(Connessione_out.generali.classeServizio))
        compila(stringaElaborato00, "Durata carico dominante", "tq", tornaClasseCar(Connessione_out.generali.classeCarico))
        compila(stringaElaborato00, "coefficente kmod", "kmod", Format(Connessione_out.kmod, "0.00"))
        compila(stringaElaborato00, "coeff. sicurezza connessioni legno", "γM", Format(Connessione_out.yMlegnoColl, "0.00"), , , "N/mm²")

        ' Only wood and panel members get type and density rows. A steel member has no density
        ' row, and its class appears only in the steel rows below.
        Select Case Connessione_out.collegati
            Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno
                compila(stringaElaborato00, "Tipo legno elementi t1", , Connessione_out.Legno_1.testoSintetico)
                compila(stringaElaborato00, "Massa volumetrica legno", "rk", Connessione_out.Legno_1.rk, , , "Kg/m³")
                compila(stringaElaborato00, "Tipo legno elementi t2", , Connessione_out.Legno_2.testoSintetico)
                compila(stringaElaborato00, "Massa volumetrica legno", "rk", Connessione_out.Legno_2.rk, , , "Kg/m³")

            Case ModCalc.tipoCollegati.AcciaioLegno
                compila(stringaElaborato00, "Tipo legno elemento t1", , Connessione_out.Legno_1.testoSintetico)
                compila(stringaElaborato00, "Massa volumetrica legno", "rk", Connessione_out.Legno_1.rk, , , "Kg/m³")
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                compila(stringaElaborato00, "Tipo legno elemento t2", , Connessione_out.Legno_2.testoSintetico)
                compila(stringaElaborato00, "Massa volumetrica legno", "rk", Connessione_out.Legno_2.rk, , , "Kg/m³")

            Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                compila(stringaElaborato00, "Tipo legno elemento t1", , Connessione_out.Legno_1.testoSintetico)
                compila(stringaElaborato00, "Massa volumetrica legno", "rk", Connessione_out.Legno_1.rk, , , "Kg/m³")

            Case ModCalc.tipoCollegati.PannelloLegno, ModCalc.tipoCollegati.PannelloLegnoPannello
                ' The panel density is read from txt_MassaPannello here, before it is reported.
                ' The material table below reads it again as MassaVolumetrica_t1 for the panel
                ' types.
                Connessione_out.Pannello.rk = Utilità.TxtToSng(scheda.txt_MassaPannello.Text)
                compila(stringaElaborato00, "Tipo pannello elemento t1", , Connessione_out.Pannello.testo_id)
                compila(stringaElaborato00, "Massa volumetrica pannello", "rk", Connessione_out.Pannello.rk, , , "Kg/m³")
                compila(stringaElaborato00, "Tipo legno elemento t2", , Connessione_out.Legno_2.testoSintetico)
                compila(stringaElaborato00, "Massa volumetrica legno", "rk", Connessione_out.Legno_2.rk, , , "Kg/m³")

            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                Connessione_out.Pannello.rk = Utilità.TxtToSng(scheda.txt_MassaPannello.Text)
                compila(stringaElaborato00, "Tipo legno elemento t1", , Connessione_out.Legno_1.testoSintetico)
                compila(stringaElaborato00, "Massa volumetrica legno", "rk", Connessione_out.Legno_1.rk, , , "Kg/m³")
                compila(stringaElaborato00, "Tipo pannello elemento t2", , Connessione_out.Pannello.testo_id)
                compila(stringaElaborato00, "Massa volumetrica pannello", "rk", Connessione_out.Pannello.rk, , , "Kg/m³")
        End Select

        ' These two rows come from tmpTipoAcciaio, so they always describe the fastener's steel
        ' and never a steel plate.
        compila(stringaElaborato00, "Tipo acciaio", , tmpTipoAcciaio.strClasse)
        compila(stringaElaborato00, "Resistenza ultima caratteristica", "fuk", tmpTipoAcciaio.fuk, , , "N/mm²")

        ' The γMa row appears only for screws, because only the screw branch above sets
        ' gammaMacciaioVite.
        Select Case Connessione_out.ferramenta
            Case ModCalc.tipoFerramenta.vite
                compila(stringaElaborato00, "coeff. sicurezza acciaio", "γMa", Connessione_out.gammaMacciaioVite, , , "N/mm²")
        End Select

        ' t1 is read and checked only after the input rows are already written. A failure here
        ' discards them, because both report tables are local to this method.
        Connessione_out.tIN1 = Utilità.TxtToSng(scheda.txt_t1.Text)

        ' Unlike controlla_input_continuo in controllaInputConnettori, each controlla_input
        ' failure here leads to an immediate return, so only the first invalid field is named.
        If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.tIN1, "t1") Then
            ritorno.ret = False
            ritorno.stringaritorno = "Spessore t1"
            Return ritorno
        End If
        Connessione_out.tIN2 = Utilità.TxtToSng(scheda.txt_t2.Text)
        If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.tIN2, "t2") Then
            ritorno.ret = False
            ritorno.stringaritorno = "Spessore t2"
            Return ritorno
        End If
        compila(stringaElaborato00, "Spessore elemento 1", "t1", Format(Connessione_out.tIN1, "0"), , , "mm")
        compila(stringaElaborato00, "Spessore elemento 2", "t2", Format(Connessione_out.tIN2, "0"), , , "mm")

        ' Eleven slots are declared, indexes 0 to 10, but only 1 and 2 are filled and used.
        Dim DescrizioneAngolo1(10) As String
        DescrizioneAngolo1(1) = "Angolo elemento 1"
        DescrizioneAngolo1(2) = "Angolo elemento 2"

        ' The Deg value is normalised, the orig value keeps its sign, and the radian value is
        ' derived from the Deg one. For example, 90° gives about 1.5708 rad.
        ' controllaInputConnettori passes the signed value to tornaDistanzeNew.
        Connessione_out.a1DEG = Controlli.normalizzaAngolo(Utilità.TxtToSng(scheda.txt_ang_1.Text))
        Connessione_out.a1DEGorig = Controlli.normalizzaAngoloConSegno(Utilità.TxtToSng(scheda.txt_ang_1.Text))
        Connessione_out.a1 = Connessione_out.a1DEG * Math.PI / 180 : '.con a1 si intende l'angolo t1 con la fibratura
        Connessione_out.a2DEG = Controlli.normalizzaAngolo(Utilità.TxtToSng(scheda.txt_ang_2.Text))
        Connessione_out.a2DEGorig = Controlli.normalizzaAngoloConSegno(Utilità.TxtToSng(scheda.txt_ang_2.Text))
        Connessione_out.a2 = Connessione_out.a2DEG * Math.PI / 180 : 'con a2 si intende l'angolo t2 con la fibratura

        ' A steel or panel member has its angle set to 0 and not reported. For
        ' PannelloLegnoPannello, the angle of element 1, signed value included, is reused for
        ' element 2.
        Select Case Connessione_out.collegati
            ' For two or three wood members, both angles are kept and both are reported.
            Case ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.LegnoLegno
                compila(stringaElaborato00, DescrizioneAngolo1(1), "α1", Format(Connessione_out.a1DEG, "0.00"), , , "°")
                compila(stringaElaborato00, DescrizioneAngolo1(2), "α2", Format(Connessione_out.a2DEG, "0.00"), , , "°")
            ' Member 2 is the steel or panel one here, so only α1 is reported and a2 and a2DEG are
            ' set to 0. a2DEGorig keeps the signed input.
            Case ModCalc.tipoCollegati.LegnoPannelloLegno, ModCalc.tipoCollegati.AcciaioLegno
                compila(stringaElaborato00, DescrizioneAngolo1(1), "α1", Format(Connessione_out.a1DEG, "0.00"), , , "°")
                Connessione_out.a2 = 0
                Connessione_out.a2DEG = 0
            ' Member 1 is the panel, so only α2 is reported and member 1's angle is set to 0.
            Case ModCalc.tipoCollegati.PannelloLegno
                compila(stringaElaborato00, DescrizioneAngolo1(2), "α2", Format(Connessione_out.a2DEG, "0.00"), , , "°")
                Connessione_out.a1 = 0
                Connessione_out.a1DEG = 0
            Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                compila(stringaElaborato00, DescrizioneAngolo1(1), "α1", Format(Connessione_out.a1DEG, "0.00"), , , "°")
                Connessione_out.a2 = 0
                Connessione_out.a2DEG = 0
            ' With steel on the outside, member 1 is steel, so only the wood angle α2 is reported.
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                compila(stringaElaborato00, DescrizioneAngolo1(2), "α2", Format(Connessione_out.a2DEG, "0.00"), , , "°")
                Connessione_out.a1 = 0
                Connessione_out.a1DEG = 0
            Case ModCalc.tipoCollegati.PannelloLegnoPannello
                compila(stringaElaborato00, DescrizioneAngolo1(1), "α2", Format(Connessione_out.a1DEG, "0.00"), , , "°")
                Connessione_out.a2 = Connessione_out.a1
                Connessione_out.a2DEG = Connessione_out.a1DEG
                Connessione_out.a2DEGorig = Connessione_out.a1DEGorig
            Case Else
                Stop
        End Select

        ' nf and nc come from TxtToSng and reach the grid as Short. The narrowing rounds to the
        ' nearest whole number, halves to even, so 2.5 becomes 2.
        Connessione_out.nf = Utilità.TxtToSng(scheda.txt_NF.Text)
        ' nf must be above zero. The early return stops the calculation before df, nc and dc are
        ' read.
        If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.nf, "numero elementi paralleli alle fibre") Then
            ritorno.ret = False
            ritorno.stringaritorno = "numero elementi paralleli alle fibre"
            Return ritorno
        End If
        ' df is read whatever nf is, but it is validated only when there is more than one row.
        Connessione_out.df = Utilità.TxtToSng(scheda.txt_DF.Text)

        ' The row spacing is required only with more than one row. With nf = 1 a spacing of 0 is
        ' accepted and the rows span 0 mm.
        If Connessione_out.nf > 1 Then
            If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.df, "distanza elementi paralleli alle fibre") Then
                ritorno.ret = False
                ritorno.stringaritorno = "distanza elementi paralleli alle fibre"
                Return ritorno
            End If
        End If
        Connessione_out.nc = Utilità.TxtToSng(scheda.txt_NC.Text)
        If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.nc, "numero elementi perpendicolari alle fibre") Then
            ritorno.ret = False
            ritorno.stringaritorno = "numero elementi perpendicolari alle fibre"
            Return ritorno
        End If
        ' dc is read whatever nc is, and the check below applies only with more than one column.
        Connessione_out.dc = Utilità.TxtToSng(scheda.txt_DC.Text)

        ' The column spacing follows the same rule: it is required only when nc > 1.
        If Connessione_out.nc > 1 Then
            If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.dc, "distanza elementi perpendicolari alle fibre") Then
                ritorno.ret = False
                ritorno.stringaritorno = "distanza elementi perpendicolari alle fibre"
                Return ritorno
            End If
        End If

        ' These four rows are written only after all four grid values have passed their checks.
        ' For one row or one column, they show the spacing that was entered, possibly 0.
        compila(stringaElaborato00, "Numero file " + Connessione_out.STRelemento, "nf", Format(Connessione_out.nf, "0"))
        compila(stringaElaborato00, "Distanza file ", "df", Format(Connessione_out.df, "0"), , , "mm")
        compila(stringaElaborato00, "Numero colonne " + Connessione_out.STRelemento, "nc", Format(Connessione_out.nc, "0"))
        compila(stringaElaborato00, "Distanza colonne ", "df", Format(Connessione_out.dc, "0"), , , "mm")

        ' t1 and t2 start as the input thicknesses. For dowels and bolts they are replaced below
        ' by the depths from trovaSpessori, while the report keeps tIN1 and tIN2.
        Connessione_out.t1 = Connessione_out.tIN1
        Connessione_out.t2 = Connessione_out.tIN2

        ' Material, density and the steel or panel thickness are fixed per connection type before
        ' the fastener calculation uses them.
        Select Case Connessione_out.collegati
            ' For wood to wood, each side takes its own wood density, and no steel or panel
            ' thickness is set.
            Case ModCalc.tipoCollegati.LegnoLegno
                Connessione_out.Materiale_t1 = materiali.legno
                Connessione_out.Materiale_t2 = materiali.legno
                Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                Connessione_out.spessore_acciaio = 0
                Connessione_out.spessore_pannello = 0

            ' Here member 2 is the steel one, so its input thickness becomes spessore_acciaio and
            ' its density is 0.
            Case ModCalc.tipoCollegati.AcciaioLegno
                Connessione_out.Materiale_t1 = materiali.legno
                Connessione_out.Materiale_t2 = materiali.acciaio
                Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                Connessione_out.MassaVolumetrica_t2 = 0
                Connessione_out.spessore_acciaio = Connessione_out.t2
                Connessione_out.spessore_pannello = 0

            Case ModCalc.tipoCollegati.LegnoLegnoLegno
                Connessione_out.Materiale_t1 = materiali.legno
                Connessione_out.Materiale_t2 = materiali.legno
                Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                Connessione_out.spessore_acciaio = 0
                Connessione_out.spessore_pannello = 0

            ' With steel on the outside, member 1 is the steel plate, so spessore_acciaio takes
            ' t1.
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                Connessione_out.Materiale_t1 = materiali.acciaio
                Connessione_out.Materiale_t2 = materiali.legno
                Connessione_out.MassaVolumetrica_t1 = 0
                Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                Connessione_out.spessore_acciaio = Connessione_out.t1
                Connessione_out.spessore_pannello = 0

            ' Member 2 is the steel plate between the two wood members, so spessore_acciaio takes
            ' t2.
            Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                Connessione_out.Materiale_t1 = materiali.legno
                Connessione_out.Materiale_t2 = materiali.acciaio
                Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                Connessione_out.MassaVolumetrica_t2 = 0
                Connessione_out.spessore_acciaio = Connessione_out.t2
                Connessione_out.spessore_pannello = 0

            ' For panel to wood, member 1 is the panel, so spessore_pannello takes t1 and the
            ' first density is the panel density read above.
            Case ModCalc.tipoCollegati.PannelloLegno
                Connessione_out.Materiale_t1 = materiali.pannello
                Connessione_out.Materiale_t2 = materiali.legno
                Connessione_out.MassaVolumetrica_t1 = Connessione_out.Pannello.rk
                Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_1.rk
                Connessione_out.spessore_acciaio = 0
                Connessione_out.spessore_pannello = Connessione_out.t1

            Case ModCalc.tipoCollegati.PannelloLegnoPannello
                Connessione_out.Materiale_t1 = materiali.pannello
                Connessione_out.Materiale_t2 = materiali.legno
                Connessione_out.MassaVolumetrica_t1 = Connessione_out.Pannello.rk
                Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_1.rk
                Connessione_out.spessore_acciaio = 0
                Connessione_out.spessore_pannello = Connessione_out.t1

            ' Here the panel is the middle member 2, so spessore_pannello takes t2 and the second
            ' density is the panel density.
            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                Connessione_out.Materiale_t1 = materiali.legno
                Connessione_out.Materiale_t2 = materiali.pannello
                Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                Connessione_out.MassaVolumetrica_t2 = Connessione_out.Pannello.rk
                Connessione_out.spessore_acciaio = 0
                Connessione_out.spessore_pannello = Connessione_out.t2
        End Select

        compila(stringaElaborato00, "Dati connettore:", "", , 2, True)

        Select Case Connessione_out.ferramenta
            Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata

                ' Nails always take a3 = π/2, that is 90°. Screws take their angle β from
                ' txt_ang_3.
                Connessione_out.a3 = Math.PI / 2

                ' The nail diameter is checked to be above zero first. The 2 to 8 mm range is
                ' checked further down, after the head and the flags are read.
                Connessione_out.d = Utilità.TxtToSng(scheda.txt_dChiodo.Text)
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d, "diametro chiodo") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro chiodo"
                    Return ritorno
                End If

                ' The nail length is read but not validated on this path. controllaInputConnettori
                ' checks it against a minimum that depends on the connection type.
                Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lChiodo.Text)
                Connessione_out.dh = Utilità.TxtToSng(scheda.txt_dTestaChiodo.Text)
                ' The head diameter must be larger than the shank diameter d.
                If Not controlla_input(scheda, Controlli.controllo.maggioreDi, Connessione_out.dh, "diametro testa", Connessione_out.d) Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro testa"
                    Return ritorno
                End If

                ' The three flags come straight from the nail checkboxes, are stored in the
                ' connection data for calcola_nodo's use, and also pick the report rows below.
                Connessione_out.flagPreforo = scheda.cbx_preforoChiodo.Checked
                Connessione_out.flagSfalsatura = scheda.Cbx_sfalsatoChiodo.Checked
                Connessione_out.flagEstrazione = scheda.cbx_estrChiodo.Checked
                ' The imposed withdrawal value is read whether or not its checkbox is ticked. It
                ' is reported only when flagEstrazione is set.
                Connessione_out.estrazione = Utilità.TxtToSng(scheda.txt_estrChiodo.Text)
                ' Nail diameters outside 2 to 8 mm are reported through controlla_input with the
                ' sempreFalse check.
                If Connessione_out.d > 8.0 Or Connessione_out.d < 2.0 Then
                    ' The calculation stops here only if controlla_input returns False. The
                    ' message sent with it is the range text.
                    If Not controlla_input(scheda, Controlli.controllo.sempreFalse, , "DIAMETRO NON AMMESSO (ammessi 2-8)") Then
                        ritorno.ret = False
                        ritorno.stringaritorno = "Diametro non ammesso (2-8)"
                        Return ritorno
                    End If
                End If

                ' The report shows the diameter with one decimal and the length and head diameter
                ' rounded to whole millimetres.
                compila(stringaElaborato00, "Diametro chiodo", "d", Format(Connessione_out.d, "0.0"), , , "mm")
                compila(stringaElaborato00, "Lunghezza chiodo", "lh", Format(Connessione_out.lh, "0"), , , "mm")
                compila(stringaElaborato00, "Diametro testa chiodo", "dh", Format(Connessione_out.dh, "0"), , , "mm")
                If Connessione_out.flagPreforo Then
                    compila(stringaElaborato00, "Prevista preforatura 0.8*d")
                Else
                    compila(stringaElaborato00, "Senza preforatura")
                End If


                If Connessione_out.flagSfalsatura Then
                    compila(stringaElaborato00, "Previsto sfalsamento 1.0*d")
                Else
                    compila(stringaElaborato00, "Senza sfalsamento")
                End If

                If Connessione_out.flagEstrazione Then
                    compila(stringaElaborato00, "Estrazione caratteristica imposta", , Format(Connessione_out.estrazione, "0"), , , "N")
                End If

                ' calcola_chiodo receives the same table, so this header goes in first to sit
                ' above whatever it adds.
                compila(stringaElaborato00, "RISULTATI:", "", , 2, True)

                ' The third argument is False here and in the screw call below. The bolt and dowel
                ' calls take no such argument.
                retCalcoloConnessione = calcola_chiodo(stringaElaborato00, Connessione_out, False)
                If Not retCalcoloConnessione.ret Then
                    ritorno.ret = False
                    ritorno.stringaritorno = retCalcoloConnessione.stringaRitorno
                    Return ritorno
                End If
                ' The connection data returned by the fastener calculation replaces the local
                ' copy, so later steps see any values it changed.
                Connessione_out = retCalcoloConnessione.RitornoConnessione
                ' Once the calculation returns, the spacing diameter is the nail's own d, as it
                ' stands after calcola_chiodo.
                d = Connessione_out.d

            Case ModCalc.tipoFerramenta.vite

                ' β is entered in degrees and converted to radians. For example, 90° gives π/2 ≈
                ' 1.5708, the value nails always take.
                Connessione_out.a3 = Utilità.TxtToSng(scheda.txt_ang_3.Text) * Math.PI / 180
                ' For screws, the calculation diameter is 1.1 times the core diameter. For
                ' example, a 6 mm core gives 6.6 mm.
                Connessione_out.d = Utilità.TxtToSng(scheda.txt_dnoccioloVite.Text) * 1.1
                ' Because d is 1.1 times the core, this check fails exactly when the core is not
                ' positive. It runs first, so a zero core is reported as "diametro vite".
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d, "diametro vite") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro vite"
                    Return ritorno
                End If
                ' dNocciolo keeps the unscaled core diameter. Only d carries the 1.1 factor.
                Connessione_out.dNocciolo = Utilità.TxtToSng(scheda.txt_dnoccioloVite.Text)
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.dNocciolo, "diametro nocciolo vite") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro nocciolo vite"
                    Return ritorno
                End If
                Connessione_out.dFiletto = Utilità.TxtToSng(scheda.txt_dfilettoVite.Text)
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.dFiletto, "diametro filetto vite") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro filetto vite"
                    Return ritorno
                End If
                ' The thread diameter must exceed the core diameter.
                If Not controlla_input(scheda, Controlli.controllo.maggioreDi, Connessione_out.dFiletto, "diametro filetto vite/nocciolo", Connessione_out.dNocciolo) Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro filetto vite/nocciolo"
                    Return ritorno
                End If

                ' The screw length lh is read but not validated on this path. Only the threaded
                ' length must be above zero.
                Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lVite.Text)
                Connessione_out.lFiletto = Utilità.TxtToSng(scheda.txt_lfilettoVite.Text)
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.lFiletto, "lunghezza filetto vite") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "lunghezza filetto vite"
                    Return ritorno
                End If

                Connessione_out.flagPreforo = scheda.cbx_preforoVite.Checked
                Connessione_out.flagSfalsatura = scheda.cbx_sfalsatoVite.Checked
                Connessione_out.flagEstrazione = scheda.cbx_estrazioneVite.Checked
                ' With an imposed withdrawal value, the head is treated as countersunk and dh is
                ' neither read nor checked.
                If Connessione_out.flagEstrazione Then
                    Connessione_out.estrazione = Utilità.TxtToSng(scheda.txt_EstrazioneVite.Text)
                    Connessione_out.testaVite = ModCalc.testa.svasata
                Else
                    Connessione_out.testaVite = ModCalc.testa.piana
                    Connessione_out.dh = Utilità.TxtToSng(scheda.txt_dTestaVite.Text)
                    ' The head is compared with d, which is 1.1 × core, not with the thread
                    ' diameter.
                    If Not controlla_input(scheda, Controlli.controllo.maggioreDi, Connessione_out.dh, "diametro testa", Connessione_out.d) Then
                        ritorno.ret = False
                        ritorno.stringaritorno = "diamtero testa vite"
                        Return ritorno
                    End If
                End If
                ' The "gambo" row shows the computed d, 1.1 times the core, not a value typed into
                ' the form.
                compila(stringaElaborato00, "Diametro gambo vite", "d", Format(Connessione_out.d, "0.0"), , , "mm")
                compila(stringaElaborato00, "Diametro filetto vite", "df", Format(Connessione_out.dFiletto, "0.0"), , , "mm")
                compila(stringaElaborato00, "Diametro nocciolo vite", "dn", Format(Connessione_out.dNocciolo, "0.0"), , , "mm")
                compila(stringaElaborato00, "Lunghezza vite", "lh", Format(Connessione_out.lh, "0"), , , "mm")
                compila(stringaElaborato00, "Lunghezza filettata vite", "lf", Format(Connessione_out.lFiletto, "0.0"), , , "mm")
                ' β is read again from the text box and shown in degrees as entered, not the
                ' radian value stored in a3.
                compila(stringaElaborato00, "Angolo di infissione", "β", Format(Utilità.TxtToSng(scheda.txt_ang_3.Text), "0.00"), , , "°")
                If Connessione_out.flagPreforo Then
                    compila(stringaElaborato00, "Prevista preforatura 0.8*d")
                Else
                    compila(stringaElaborato00, "Senza preforatura")
                End If


                If Connessione_out.flagSfalsatura Then
                    compila(stringaElaborato00, "Previsto sfalsamento 1.0*d")
                Else
                    compila(stringaElaborato00, "Senza sfalsamento")
                End If
                If Connessione_out.flagEstrazione Then
                    compila(stringaElaborato00, "Estrazione caratteristica imposta", , Format(Connessione_out.estrazione, "0"), , , "N")
                Else

                    ' The washer checkbox only changes this label. The head diameter reported is
                    ' the same dh either way.
                    Dim testotesta As String = "Diametro testa vite"
                    If scheda.ckb_rondVite.Checked Then testotesta = (testotesta + " (ottenuta mediante rondella)")
                    compila(stringaElaborato00, testotesta, "dh", Format(Connessione_out.dh, "0.0"), , , "mm")
                End If

                compila(stringaElaborato00, "RISULTATI:", "", , 2, True)

                ' calcola_vite receives the table after "RISULTATI:", so whatever it adds appears
                ' under that header.
                retCalcoloConnessione = calcola_vite(stringaElaborato00, Connessione_out, False)
                If Not retCalcoloConnessione.ret Then
                    ritorno.ret = False
                    ritorno.stringaritorno = retCalcoloConnessione.stringaRitorno
                    Return ritorno
                End If
                Connessione_out = retCalcoloConnessione.RitornoConnessione
                ' For screws, spacings and the grid use the thread diameter. Every other fastener
                ' uses d.
                d = Connessione_out.dFiletto

            Case ModCalc.tipoFerramenta.PernoAcciaio

                ' The dowel diameter must first be above zero. Only then is the 6 to 30 mm range
                ' checked, with a direct return rather than through controlla_input.
                Connessione_out.d = Utilità.TxtToSng(scheda.txt_dPerno.Text)
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d, "diametro perno") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro perno"
                    Return ritorno
                End If
                ' The dowel length is read and reported but not checked here.
                ' controllaInputConnettori requires it to be above zero.
                Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lPerno.Text)
                ' Dowel diameters must lie between 6 and 30 mm. This is checked only after the > 0
                ' check.
                If Connessione_out.d > 30.0 Or Connessione_out.d < 6.0 Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro non ammesso (6-30)"
                    Return ritorno
                End If
                compila(stringaElaborato00, "Diametro perno", "d", Format(Connessione_out.d, "0.0"), , , "mm")
                compila(stringaElaborato00, "Lunghezza perno", "lh", Format(Connessione_out.lh, "0"), , , "mm")

                ' For dowels, the thicknesses passed to calcola_perno are the depths from
                ' trovaSpessori.
                Dim spessori As profondità = trovaSpessori(Connessione_out)
                Connessione_out.t1 = spessori.profT1
                Connessione_out.t2 = spessori.profT2

                compila(stringaElaborato00, "RISULTATI:", "", , 2, True)

                ' calcola_perno receives the depths in t1 and t2, while the report above already
                ' shows the input thicknesses.
                retCalcoloConnessione = calcola_perno(stringaElaborato00, Connessione_out)
                If Not retCalcoloConnessione.ret Then
                    ritorno.ret = False
                    ritorno.stringaritorno = retCalcoloConnessione.stringaRitorno
                    Return ritorno
                End If
                Connessione_out = retCalcoloConnessione.RitornoConnessione
                d = Connessione_out.d

            Case ModCalc.tipoFerramenta.Bullone

                ' For bolts the diameter is checked above zero first. trovaSpessori then runs, and
                ' the 6 to 30 mm range is checked only after it succeeds.
                Connessione_out.d = Utilità.TxtToSng(scheda.txt_dBull.Text)
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d, "diametro bullone") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro bullone"
                    Return ritorno
                End If
                Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lBull.Text)
                Dim spessori As profondità = trovaSpessori(Connessione_out)
                ' A bolt whose depths cannot be found stops here with the message from
                ' trovaSpessori, and no calculation is marked as done.
                If spessori.ret Then
                    Connessione_out.t1 = spessori.profT1
                    Connessione_out.t2 = spessori.profT2
                Else
                    calcoloEseguitoJoint = tipoCalcoloJoint.none
                    ritorno.ret = False
                    ritorno.stringaritorno = spessori.strRet
                    Return ritorno
                End If
                ' The washer diameter and plate thickness are read without any check here and
                ' appear only as report rows and as connection data.
                Connessione_out.drond = Utilità.TxtToSng(scheda.txt_dRondBull.Text)
                Connessione_out.spPia = Utilità.TxtToSng(scheda.txt_SPiaBull.Text)

                ' Bolt diameters must lie between 6 and 30 mm. This is checked after the depths
                ' are found.
                If Connessione_out.d > 30.0 Or Connessione_out.d < 6.0 Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "DIAMETRO NON AMMESSO (ammessi 6-30)"
                    Return ritorno
                End If
                compila(stringaElaborato00, "Diametro bullone", "d", Format(Connessione_out.d, "0.0"), , , "mm")
                compila(stringaElaborato00, "Lunghezza bullone", "lh", Format(Connessione_out.lh, "0"), , , "mm")
                compila(stringaElaborato00, "Diametro Rondella", "dr", Format(Connessione_out.drond, "0"), , , "mm")
                compila(stringaElaborato00, "Spessore piastra", "sp", Format(Connessione_out.spPia, "0"), , , "mm")


                compila(stringaElaborato00, "RISULTATI:", "", , 2, True)

                ' calcola_bullone receives the depths from trovaSpessori in t1 and t2.
                retCalcoloConnessione = calcola_bullone(stringaElaborato00, Connessione_out)
                If Not retCalcoloConnessione.ret Then
                    ritorno.ret = False
                    ritorno.stringaritorno = retCalcoloConnessione.stringaRitorno
                    Return ritorno
                End If
                Connessione_out = retCalcoloConnessione.RitornoConnessione
                d = Connessione_out.d

            Case ModCalc.tipoFerramenta.Cambretta

                ' The staple diameter must be above zero. No range check applies to staples on
                ' this path or in controllaInputConnettori.
                Connessione_out.d = Utilità.TxtToSng(scheda.txt_dGraff.Text)
                If Not controlla_input(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d, "diametro graffa") Then
                    ritorno.ret = False
                    ritorno.stringaritorno = "diametro graffa"
                    Return ritorno
                End If
                Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lGraff.Text)

                ' The checkbox state goes into flagAngGraf. controllaInputConnettori passes the
                ' same flag to tornaDistanzeNew.
                Connessione_out.flagAngGraf = scheda.cbx_angInfGraf.Checked
                compila(stringaElaborato00, "Diametro graffa", "d", Format(Connessione_out.d, "0.0"), , , "mm")
                compila(stringaElaborato00, "Lunghezza graffa", "lh", Format(Connessione_out.lh, "0"), , , "mm")

                compila(stringaElaborato00, "RISULTATI:", "", , 2, True)

                ' The staple calculation also receives the form itself.
                retCalcoloConnessione = calcola_graffa(scheda, stringaElaborato00, Connessione_out)
                If Not retCalcoloConnessione.ret Then
                    ritorno.ret = False
                    ritorno.stringaritorno = retCalcoloConnessione.stringaRitorno
                    Return ritorno
                End If
                Connessione_out = retCalcoloConnessione.RitornoConnessione
                d = Connessione_out.d

        End Select

        ' The grid is built after the fastener calculation because that calculation may have
        ' changed d. The first diameter is the fastener's own and the second is the one used for
        ' spacings.
        Connessione_out.distribuzioneElemento2 = InizializzaStrutturaConnettori(Connessione_out.d, d,
                                                                                   Connessione_out.nf, Connessione_out.df,
                                                                                   Connessione_out.nc, Connessione_out.dc, Connessione_out.ferramenta)

        ' The group-level type and label are set here. The shown grid builder sets the type only
        ' on each single fastener.
        Connessione_out.distribuzioneElemento2.tipo_ = Connessione_out.ferramenta
        Connessione_out.distribuzioneElemento2.strElementi = Connessione_out.STRelemento

        ' This stays an empty string except for the two wood-to-wood types, which set it below.
        Dim diametroEquivalenteStr As String = ""
        ' This becomes True for six listed connection types. Only LegnoLegno, LegnoLegnoLegno and
        ' any unlisted type keep it False and go on to the group geometry check.
        Dim bloccaTrovaGeomEQ As Boolean = False
        Dim a1, a2 As Single
        Dim materiale1, materiale2 As ModCalc.materiali

        ' The group geometry check runs only for wood to wood connections. For every other type,
        ' a1, a2, the materials and the density stay at their defaults and are not used.
        Dim scantonamento As ParametriPannelliEN636_300_312.tipo_GenericoPannello
        ' For wood to wood, the density passed to the group geometry is member 2's wood density.
        Dim massaVolumetrica As Single
        Select Case Connessione_out.collegati
            ' The call below passes materiale2 before materiale1. Both are wood in every case that
            ' reaches that call, so the order gives the same values.
            Case ModCalc.tipoCollegati.LegnoLegno
                a1 = Connessione_out.a1
                a2 = Connessione_out.a2
                materiale2 = materiali.legno
                materiale1 = materiali.legno
                scantonamento = ParametriPannelliEN636_300_312.tipo_GenericoPannello.none
                massaVolumetrica = Connessione_out.Legno_2.rk
                ' The Integer 2 is assigned to a String variable, so it is passed on as the text
                ' "2".
                diametroEquivalenteStr = 2
            Case ModCalc.tipoCollegati.AcciaioLegno
                bloccaTrovaGeomEQ = True
            Case ModCalc.tipoCollegati.LegnoLegnoLegno
                a1 = Connessione_out.a1
                a2 = Connessione_out.a2
                materiale2 = materiali.legno
                materiale1 = materiali.legno
                scantonamento = ParametriPannelliEN636_300_312.tipo_GenericoPannello.none
                massaVolumetrica = Connessione_out.Legno_2.rk
                diametroEquivalenteStr = 2
            Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                bloccaTrovaGeomEQ = True
            Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                bloccaTrovaGeomEQ = True
            Case ModCalc.tipoCollegati.PannelloLegno
                bloccaTrovaGeomEQ = True
            Case ModCalc.tipoCollegati.PannelloLegnoPannello
                bloccaTrovaGeomEQ = True
            Case ModCalc.tipoCollegati.LegnoPannelloLegno
                bloccaTrovaGeomEQ = True

        End Select
        ' ret is the flag in the connection data returned by the fastener calculation.
        If Not Connessione_out.ret Then
            ' Connessione_out.ret comes from the connection data the fastener calculation
            ' returned. Checking it here stops the grid result from being used when that flag is
            ' False.
            ritorno.ret = False
            ritorno.stringaritorno = "Errore calcolo connessione"
            Return ritorno
        Else
            '5) definizione dei connettori per il 2° elemento


            If bloccaTrovaGeomEQ = False Then
                ' The result replaces the grid built above. Its controllo is checked just below,
                ' and its neffTot later scales the element 2 resistance.
                Connessione_out.distribuzioneElemento2 = definisceCaratteristicheGeneraliInsiemeConnettori(Connessione_out.distribuzioneElemento2, a1, a2, materiale2, materiale1, Connessione_out.flagPreforo, Connessione_out.flagSfalsatura, scantonamento, massaVolumetrica, diametroEquivalenteStr)

                ' The group data is written to the form before its check result is read, so the
                ' form shows it even when the geometry fails.
                Call Caratteristiche_generali_connessioni.scriveSuSpecialiConnessioneGenerale(scheda, Connessione_out.distribuzioneElemento2)
                ' A failed geometry check returns a list in stringheRitorno and leaves
                ' stringaritorno as Nothing. The caller relies on that to add each line to the
                ' alert list.
                If Not Connessione_out.distribuzioneElemento2.controllo.ret Then
                    ritorno.ret = False
                    ritorno.stringheRitorno = Connessione_out.distribuzioneElemento2.controllo.commento
                    Return ritorno
                End If
            End If

            ' These module level classes replace the form indexes read at the start, just before
            ' calcola_resistenze. kmod and γM were already chosen from the form values.
            Connessione_out.generali.classeCarico = classeCarico
            Connessione_out.generali.classeServizio = classeServizio

            ' calcola_resistenze receives the report tables too, so it may add rows. That is why
            ' the totals below are written after it.
            Connessione_out = calcola_resistenze(Connessione_out, stringaElaborato00, stringaElaborato1, Connessione_out.kmod, coeffNormaCorrente.yMlegnoColl, True)

            ' Fvrdtot is in N and is shown in kN. For example, 12500 N is shown as 12.50.
            scheda.lbl_Rdv.Text = Format(Connessione_out.Fvrdtot * 0.001F, "0.00")
            ' The element 1 total is the group resistance as calcola_resistenze left it in
            ' Fvrdtot, in N.
            Connessione_out.resistenzaTotaleElemento1 = Connessione_out.Fvrdtot

            ' This is the load per fastener from element 1, scaled to element 2's effective count.
            ' With Fvrdtot 24000 N, nef 3.2 and nc 2 it is 3750 N; with neffTot 5.6 the total for
            ' element 2 is 21000 N. nc is checked > 0 above, but nef comes from calcola_resistenze
            ' and is not checked here.
            Dim resistenzaTmp As Single = Connessione_out.resistenzaTotaleElemento1 / (Connessione_out.nef * Connessione_out.nc)
            ' The element 2 total is computed in every case, but only the branch below where the
            ' geometry was checked uses it.
            Connessione_out.resistenzaTotaleElemento2 = resistenzaTmp * Connessione_out.distribuzioneElemento2.neffTot

            ' If the element 2 geometry was skipped, element 2 is not considered and the total is
            ' element 1 alone.
            If bloccaTrovaGeomEQ = True Then
                ' Without the element 2 geometry, the whole-connection total is just the element 1
                ' total, and the summary table gets a single total row.
                Connessione_out.resistenzaTotale = Connessione_out.resistenzaTotaleElemento1
                compila(stringaElaborato00, "Numero efficace a taglio " + Connessione_out.STRelemento, "neff", Format(Connessione_out.resistenze.numeroEfficace, "0.00"))
                compila(stringaElaborato00, "Resistenza design del singolo " + Connessione_out.STRelemento + " con numero efficace e contributo a trazione", "Ftot,Rd,ef", Format(Connessione_out.FvrdtotConn * 0.001F, "0.00"), , True, "KN")
                compila(stringaElaborato00, "Resistenza design totale dell'intero collegamento", "Fctot,ef", Format(Connessione_out.resistenzaTotale * 0.001F, "0.00"), 3, True, "KN")
                compila(stringaElaborato1, "Resistenza design totale dell'intero collegamento", "Fctot,ef", Format(Connessione_out.resistenzaTotale * 0.001F, "0.00"), 4, True, "KN")
            Else
                ' When the geometry of element 2 was checked, the weaker of the two members
                ' governs the whole connection.
                Connessione_out.resistenzaTotale = Utilità.min_(Connessione_out.resistenzaTotaleElemento1, Connessione_out.resistenzaTotaleElemento2)
                ' Using the numbers above, element 1 at 24000 N and element 2 at 21000 N give a
                ' total of 21000 N, shown as 21.00 kN on the last row.
                compila(stringaElaborato00, "Elemento 1: ", , , 2, True)
                compila(stringaElaborato00, "Numero efficace a taglio " + Connessione_out.STRelemento, "neff", Format(Connessione_out.resistenze.numeroEfficace, "0.00"))
                compila(stringaElaborato00, "Resistenza design del singolo " + Connessione_out.STRelemento + " con numero efficace e contributo a trazione", "Ftot1,Rd,ef", Format(Connessione_out.FvrdtotConn * 0.001F, "0.00"), , True, "KN")
                compila(stringaElaborato00, "Resistenza design tot ale dell'intero collegamento", "Fctot1,ef", Format(Connessione_out.resistenzaTotaleElemento1 * 0.001F, "0.00"), 3, True, "KN")

                ' The summary table gets only the element headers and totals. The effective number
                ' and single-fastener rows go into the detail table alone.
                compila(stringaElaborato1, "Elemento 1: ", , , 1, True)
                compila(stringaElaborato1, "Resistenza design totale dell'intero collegamento", "Fctot1,ef", Format(Connessione_out.resistenzaTotaleElemento1 * 0.001F, "0.00"), 4, True, "KN")

                compila(stringaElaborato00, "Elemento 2: ", , , 2, True)
                compila(stringaElaborato00, "Numero efficace a taglio " + Connessione_out.STRelemento, "neff", Format(Connessione_out.resistenze.numeroEfficace, "0.00"))
                compila(stringaElaborato00, "Resistenza design totale dell'intero collegamento", "Fctot2,ef", Format(Connessione_out.resistenzaTotaleElemento2 * 0.001F, "0.00"), 3, True, "KN")
                compila(stringaElaborato00, "Resistenza design totale dell'intero collegamento", "Fctot,ef", Format(Connessione_out.resistenzaTotale * 0.001F, "0.00"), 0, True, "KN")


                compila(stringaElaborato1, "Elemento 2: ", , , 1, True)
                compila(stringaElaborato1, "Resistenza design totale dell'intero collegamento", "Fctot2,ef", Format(Connessione_out.resistenzaTotaleElemento2 * 0.001F, "0.00"), 4, True, "KN")
                compila(stringaElaborato1, "Resistenza design totale dell'intero collegamento", "Fctot,ef", Format(Connessione_out.resistenzaTotale * 0.001F, "0.00"), 0, True, "KN")

            End If

            ' The withdrawal section is written for every connection type. nefe, Faxrk, Faktot and
            ' FadTot are read from the connection data as last returned.
            compila(stringaElaborato00, "Estrazione: ", , , 2, True)
            compila(stringaElaborato00, "Numero efficace a estrazione", "nef(e)", Format(Connessione_out.nefe, "0.00"), , True)
            compila(stringaElaborato00, "Resistenza caratteristica a estrazione del singolo connettore", "Faxk,ef", Format(Connessione_out.Faxrk * 0.001F, "0.00"), , True, "KN")
            compila(stringaElaborato00, "Resistenza caratteristica a estrazione dell'intero collegamento", "Faxktot,ef", Format(Connessione_out.Faktot * 0.001F, "0.00"), 3, True, "KN")
            compila(stringaElaborato00, "Resistenza design a estrazione dell'intero collegamento", "Faxdtot,ef", Format(Connessione_out.FadTot * 0.001F, "0.00"), 0, True, "KN")

            ' Of the withdrawal values, only the design total for the whole connection goes into
            ' the summary table.
            compila(stringaElaborato1, "Resistenza design a estrazione dell'intero collegamento", "Faxdtot,ef", Format(Connessione_out.FadTot * 0.001F, "0.00"), 0, True, "KN")

            ' Kser is scaled by 0.001 to kN/mm. For example, 1500 N/mm is shown as 1.50. The same
            ' row goes into both tables.
            compila(stringaElaborato00, "Scorrimento connettore per piano di taglio", "Kser", Format(Connessione_out.Kser * 0.001F, "0.00"), 0, True, "KN/mm")
            compila(stringaElaborato1, "Scorrimento connettore per piano di taglio", "Kser", Format(Connessione_out.Kser * 0.001F, "0.00"), 0, True, "KN/mm")


            ' Taglio is read in kN from txt_Taglio and stored in the connection data even when it
            ' is not positive.
            Connessione_out.Taglio = Utilità.TxtToSng(scheda.txt_Taglio.Text)
            ' The check rows appear only for a positive shear. An empty box or 0 adds no
            ' verification.
            If Connessione_out.Taglio > 0 Then
                ' The shear row shows the kN value as entered, with two decimals.
                compila(stringaElaborato00, "Azione di taglio da verificare", "Fv,d", Format(Connessione_out.Taglio, "0.00"), , , "KN")
                ' cont1 and cont2 are the two possible row styles for the check row, passing and
                ' failing.
                Dim cont1 As Short = 4
                Dim cont2 As Short = 5

                ' Taglio is entered in kN and the resistance is in N, so it is scaled by 1000
                ' first. For example, 15 kN against 20000 N gives 0.75, which passes. A zero
                ' resistance gives Infinity rather than an exception, and that falls in the
                ' failing style.
                Connessione_out.verifica.valore = Connessione_out.Taglio * 1000 / Connessione_out.resistenzaTotale
                ' Row style 4 is used when the ratio is at most 1; style 5 is used otherwise.
                Dim contVerifica As Short = If(Connessione_out.verifica.valore <= 1, cont1, cont2)
                ' Both tables get the same check row, with the ratio to two decimals and the style
                ' chosen above.
                compila(stringaElaborato00, "Verifica Taglio di progetto", , Format(Connessione_out.verifica.valore, "0.00"),
                        contVerifica, , Connessione_out.verifica.strVerificato)
                compila(stringaElaborato1, "Verifica Taglio di progetto", , Format(Connessione_out.verifica.valore, "0.00"),
                        contVerifica, , Connessione_out.verifica.strVerificato)
            End If

            ' These layout changes happen only on the successful path. The alert label is hidden
            ' and the summary grid is fixed at 130 pixels.
            scheda.lbl_allert.Visible = False
            scheda.dgw_RisSint.Height = 130

            ' The detail grid gets four columns, 340, 70, 70 and 60 wide, 540 in total. Only the
            ' first column has a header.
            Dim stringaintestaz_sintesi() As String = {"Descrizione", "", "", ""}
            Dim stringaprofili_sintesi() As Int16 = {340, 70, 70, 60}
            ' abilitaStampa is set only here, at the end of a successful calculation. No failure
            ' path in this method sets it.
            abilitaStampa = True

            ' The layout image is loaded from the Immagini folder under dirImage, and its scale is
            ' set to 4.
            immagine.immagine = immagineDaFile(dirImage & "\Immagini\Disposizione.bmp")
            immagine.scala = 4


            ' The detail table and the summary table are also kept in UltimoOut and UltimoOutSint
            ' after being shown.
            Call scriveSuDGWJoint(scheda.dgw_risultati, stringaElaborato00, stringaintestaz_sintesi, stringaprofili_sintesi)
            ' UltimoOut is assigned after the grid is written, so it holds the same detail table
            ' that is on screen.
            UltimoOut = stringaElaborato00

            ' The summary grid has blank headers and the same four widths. Short and Int16 are the
            ' same type.
            Dim str1_() As String = {"", "", "", ""}
            Dim id1_() As Short = {340, 70, 70, 60}
            Call scriveSuDGWJoint(scheda.dgw_RisSint, stringaElaborato1, str1_, id1_)
            UltimoOutSint = stringaElaborato1

            ' ConnessioneGenerale takes the finished data only here. On every early return, it
            ' keeps what controllaInputConnettori stored.
            ConnessioneGenerale = Connessione_out
            calcoloEseguitoJoint = tipoCalcoloJoint.connettore
            ' The DXF export button is enabled only on success. No failure path in this method
            ' disables it.
            scheda.btn_esportaDXF_1.Enabled = True
            Return ritorno
        End If
    End Function

    ''' <summary>
    ''' This validates all inputs with controlla_input_continuo, which records each failure and
    ''' carries on. It returns False if any check failed. It also stores the selected classes, panel
    ''' type, fastener and connection type in ConnessioneGenerale, computes each member's edge
    ''' distances and redraws the 3D view. It returns False without checking while inizializza is
    ''' set.
    ''' </summary>
    Public Function controllaInputConnettori(ByVal scheda As FormJoint) As Boolean
        ' Exit Function leaves the result at its default False, and attivaControlloPerCambioTesto
        ' is left as it was.
        If Dichiarazioni.inizializza = True Then Exit Function

        ' The flag stays off while the inputs are read, so AzioniControlloEcalcoloConnettoriJoint
        ' ignores changes raised in the meantime.
        Controlli.attivaControlloPerCambioTesto = False

        ' ritorno starts True. Each failing check sets it to False and nothing sets it back, so
        ' one failure is enough for the whole round to fail.
        Dim ritorno As Boolean = True

        ' The alert list is cleared once, at the start. Every message added by
        ' controlla_input_continuo in this round then builds up in it.
        scheda.lbx_allerta.Items.Clear()

        ' Any exception inside the Try goes to the Catch, which turns the flag back on and returns
        ' ritorno as it stood, without the distances or the 3D drawing.
        Try
            ConnessioneGenerale.controllato = scheda.ckb_Connessioni_controllato.Checked

            ' Each wood class index is read from the combo box's Tag at the selected position, not
            ' from SelectedIndex itself.
            ConnessioneGenerale.Legno_1.indice_Classe = scheda.cmb_legno1.Tag(scheda.cmb_legno1.SelectedIndex)
            ConnessioneGenerale.Legno_2.indice_Classe = scheda.cmb_legno2.Tag(scheda.cmb_legno2.SelectedIndex)
            ' The panel type is stored as the raw SelectedIndex of its combo box.
            ConnessioneGenerale.Pannello.tipoPannello = scheda.cmb_tipoPannello.SelectedIndex

            ' The fastener and connection type are written to ConnessioneGenerale before any
            ' check. Even a failing round updates them, and CalcolaConnettore starts from them.
            ConnessioneGenerale.ferramenta = TmpFerramenta
            ConnessioneGenerale.collegati = TmpCollegati

            ' This local copy is never written back to ConnessioneGenerale. It serves the checks,
            ' the distances and the 3D drawing.
            Dim Connessione_out As New dati_connessione
            Connessione_out.ferramenta = TmpFerramenta
            Connessione_out.collegati = TmpCollegati
            Connessione_out.Legno_1 = ConnessioneGenerale.Legno_1
            Connessione_out.Legno_2 = ConnessioneGenerale.Legno_2
            Connessione_out.contrasto = contrasto
            Connessione_out.Pannello = ConnessioneGenerale.Pannello
            Select Case Connessione_out.collegati
                ' For the panel types, the panel density and tipoGenerale must both be above zero.
                ' The two panel cases run the same checks.
                Case ModCalc.tipoCollegati.PannelloLegnoPannello, ModCalc.tipoCollegati.PannelloLegno
                    Connessione_out.Pannello.rk = Utilità.TxtToSng(scheda.txt_MassaPannello.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.Pannello.rk,
                                                     "Massa volumetrica pannello") Then ritorno = False
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero,
                                                     Connessione_out.Pannello.tipoGenerale, "Tipo pannello") Then ritorno = False

                Case ModCalc.tipoCollegati.LegnoPannelloLegno
                    Connessione_out.Pannello.rk = Utilità.TxtToSng(scheda.txt_MassaPannello.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.Pannello.rk,
                                                     "Massa volumetrica pannello") Then ritorno = False
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero,
                                                     Connessione_out.Pannello.tipoGenerale, "Tipo pannello") Then ritorno = False

            End Select

            ' These are the same thickness checks as in CalcolaConnettore, but each failure is
            ' recorded and checking goes on.
            Connessione_out.tIN1 = Utilità.TxtToSng(scheda.txt_t1.Text)
            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.tIN1, "t1") Then ritorno = False
            Connessione_out.tIN2 = Utilità.TxtToSng(scheda.txt_t2.Text)
            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.tIN2, "t2") Then ritorno = False

            ' Each angle is kept three ways, as in CalcolaConnettore: normalised degrees, radians
            ' from those degrees, and the signed degrees.
            Connessione_out.a1DEG = Controlli.normalizzaAngolo(Utilità.TxtToSng(scheda.txt_ang_1.Text))
            Connessione_out.a1 = Connessione_out.a1DEG * Math.PI / 180
            Connessione_out.a1DEGorig = Controlli.normalizzaAngoloConSegno(Utilità.TxtToSng(scheda.txt_ang_1.Text))
            Connessione_out.a2DEG = Controlli.normalizzaAngolo(Utilità.TxtToSng(scheda.txt_ang_2.Text))
            Connessione_out.a2 = Connessione_out.a2DEG * Math.PI / 180
            Connessione_out.a2DEGorig = Controlli.normalizzaAngoloConSegno(Utilità.TxtToSng(scheda.txt_ang_2.Text))

            ' This sets angles to 0 like CalcolaConnettore. For PannelloLegnoPannello, however,
            ' the angle of element 2 is set to 0 here, including the signed value, instead of
            ' being copied from element 1.
            Select Case Connessione_out.collegati
                ' For two or three wood members, both angles are left as entered.
                Case ModCalc.tipoCollegati.LegnoLegno, ModCalc.tipoCollegati.LegnoLegnoLegno
                Case ModCalc.tipoCollegati.AcciaioLegno, ModCalc.tipoCollegati.LegnoPannelloLegno
                    Connessione_out.a2 = 0
                    Connessione_out.a2DEG = 0
                Case ModCalc.tipoCollegati.PannelloLegno
                    Connessione_out.a1 = 0
                    Connessione_out.a1DEG = 0
                Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                    Connessione_out.a2 = 0
                    Connessione_out.a2DEG = 0
                Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                    Connessione_out.a1 = 0
                    Connessione_out.a1DEG = 0
                Case ModCalc.tipoCollegati.PannelloLegnoPannello
                    Connessione_out.a2 = 0
                    Connessione_out.a2DEG = 0
                    Connessione_out.a2DEGorig = 0
                Case Else
                    Stop
            End Select

            ' The grid counts and spacings follow the same rules as in CalcolaConnettore: counts
            ' above zero, and spacings checked only when their count exceeds 1.
            Connessione_out.nf = Utilità.TxtToSng(scheda.txt_NF.Text)
            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.nf,
                                             "numero elementi paralleli alle fibre") Then ritorno = False
            Connessione_out.df = Utilità.TxtToSng(scheda.txt_DF.Text)
            If Connessione_out.nf > 1 Then
                If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.df,
                                                 "distanza elementi paralleli alle fibre") Then ritorno = False
            End If
            Connessione_out.nc = Utilità.TxtToSng(scheda.txt_NC.Text)
            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.nc,
                                             "numero elementi perpendicolari alle fibre") Then ritorno = False
            Connessione_out.dc = Utilità.TxtToSng(scheda.txt_DC.Text)
            If Connessione_out.nc > 1 Then
                If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.dc,
                                                 "distanza elementi perpendicolari alle fibre") Then ritorno = False
            End If

            ' The input thicknesses are used as they are. No depths from trovaSpessori are
            ' involved in this check.
            Connessione_out.t1 = Connessione_out.tIN1
            Connessione_out.t2 = Connessione_out.tIN2

            Select Case Connessione_out.collegati
                Case ModCalc.tipoCollegati.LegnoLegno
                    Connessione_out.Materiale_t1 = materiali.legno
                    Connessione_out.Materiale_t2 = materiali.legno
                    Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                    Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                    Connessione_out.spessore_acciaio = 0
                    Connessione_out.spessore_pannello = 0

                Case ModCalc.tipoCollegati.AcciaioLegno
                    Connessione_out.Materiale_t1 = materiali.legno
                    Connessione_out.Materiale_t2 = materiali.acciaio
                    Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                    Connessione_out.MassaVolumetrica_t2 = 0
                    Connessione_out.spessore_acciaio = Connessione_out.t2
                    Connessione_out.spessore_pannello = 0

                Case ModCalc.tipoCollegati.LegnoLegnoLegno
                    Connessione_out.Materiale_t1 = materiali.legno
                    Connessione_out.Materiale_t2 = materiali.legno
                    Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                    Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                    Connessione_out.spessore_acciaio = 0
                    Connessione_out.spessore_pannello = 0

                Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                    Connessione_out.Materiale_t1 = materiali.acciaio
                    Connessione_out.Materiale_t2 = materiali.legno
                    Connessione_out.MassaVolumetrica_t1 = 0
                    Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                    Connessione_out.spessore_acciaio = Connessione_out.t1
                    Connessione_out.spessore_pannello = 0

                Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                    Connessione_out.Materiale_t1 = materiali.legno
                    Connessione_out.Materiale_t2 = materiali.acciaio
                    Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                    Connessione_out.MassaVolumetrica_t2 = 0
                    Connessione_out.spessore_acciaio = Connessione_out.t2
                    Connessione_out.spessore_pannello = 0

                Case ModCalc.tipoCollegati.PannelloLegno
                    Connessione_out.Materiale_t1 = materiali.pannello
                    Connessione_out.Materiale_t2 = materiali.legno
                    Connessione_out.MassaVolumetrica_t1 = Connessione_out.Pannello.rk
                    Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                    Connessione_out.spessore_acciaio = 0
                    Connessione_out.spessore_pannello = Connessione_out.t1

                Case ModCalc.tipoCollegati.PannelloLegnoPannello
                    Connessione_out.Materiale_t1 = materiali.pannello
                    Connessione_out.Materiale_t2 = materiali.legno
                    Connessione_out.MassaVolumetrica_t1 = Connessione_out.Pannello.rk
                    Connessione_out.MassaVolumetrica_t2 = Connessione_out.Legno_2.rk
                    Connessione_out.spessore_acciaio = 0
                    Connessione_out.spessore_pannello = Connessione_out.t1

                Case ModCalc.tipoCollegati.LegnoPannelloLegno
                    Connessione_out.Materiale_t1 = materiali.legno
                    Connessione_out.Materiale_t2 = materiali.pannello
                    Connessione_out.MassaVolumetrica_t1 = Connessione_out.Legno_1.rk
                    Connessione_out.MassaVolumetrica_t2 = Connessione_out.Pannello.rk
                    Connessione_out.spessore_acciaio = 0
                    Connessione_out.spessore_pannello = Connessione_out.t2
            End Select

            ' d is the spacing diameter, dFiletto for screws and d otherwise. It is used only as
            ' the second diameter of the grid built at the end.
            Dim d As Single
            Dim tmpLunghMed As Single
            Select Case Connessione_out.ferramenta
                Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                    ' tmpLunghMed is the length the nail must exceed. Connection types with no
                    ' value leave it at 0, so only a positive length is required.
                    Select Case Connessione_out.collegati
                        Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                        Case ModCalc.tipoCollegati.AcciaioLegno
                            tmpLunghMed = Connessione_out.t2
                        Case ModCalc.tipoCollegati.LegnoLegnoLegno
                            tmpLunghMed = Connessione_out.t1
                        Case ModCalc.tipoCollegati.LegnoLegno
                            tmpLunghMed = Connessione_out.t1
                        Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                        Case ModCalc.tipoCollegati.PannelloLegnoPannello
                        Case ModCalc.tipoCollegati.PannelloLegno
                            tmpLunghMed = Connessione_out.t1
                        Case ModCalc.tipoCollegati.LegnoPannelloLegno
                            tmpLunghMed = Connessione_out.t1
                    End Select

                    Connessione_out.d = Utilità.TxtToSng(scheda.txt_dChiodo.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d,
                                                      "diametro chiodo") Then ritorno = False
                    Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lChiodo.Text)
                    ' The unit text "mm" and the bound tmpLunghMed are passed after the field
                    ' name.
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.lh,
                                                     "lunghezza chiodo", "mm", tmpLunghMed) Then ritorno = False
                    Connessione_out.dh = Utilità.TxtToSng(scheda.txt_dTestaChiodo.Text)
                    ' The head diameter must exceed the nail diameter d read just above.
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.dh, "diametro testa",
                                                     "mm", Connessione_out.d) Then ritorno = False

                    ' Nail diameters outside 2 to 8 mm add an alert, and checking goes on.
                    If Connessione_out.d > 8.0 Or Connessione_out.d < 2.0 Then
                        ' Out-of-range nail diameters add their alert with the other messages,
                        ' instead of stopping as in CalcolaConnettore.
                        If Not controlla_input_continuo(scheda, Controlli.controllo.sempreFalse, , "DIAMETRO NON AMMESSO (ammessi 2-8)") Then ritorno = False
                    End If
                    d = Connessione_out.d

                Case ModCalc.tipoFerramenta.vite
                    ' viti is copied here whether or not a screw name is selected, while
                    ' CalcolaConnettore copies it only when DenominazioneViti is set.
                    Connessione_out.viti = viti
                    ' Screws use the same minimum length per connection type as nails.
                    Select Case Connessione_out.collegati
                        Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                        Case ModCalc.tipoCollegati.AcciaioLegno
                            tmpLunghMed = Connessione_out.t2
                        Case ModCalc.tipoCollegati.LegnoLegnoLegno
                            tmpLunghMed = Connessione_out.t1
                        Case ModCalc.tipoCollegati.LegnoLegno
                            tmpLunghMed = Connessione_out.t1
                        Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                        Case ModCalc.tipoCollegati.PannelloLegnoPannello
                        Case ModCalc.tipoCollegati.PannelloLegno
                            tmpLunghMed = Connessione_out.t1
                        Case ModCalc.tipoCollegati.LegnoPannelloLegno
                            tmpLunghMed = Connessione_out.t1
                    End Select
                    ' The calculation diameter is 1.1 times the core, as in CalcolaConnettore. For
                    ' example, a 5 mm core gives 5.5 mm.
                    Connessione_out.d = Utilità.TxtToSng(scheda.txt_dnoccioloVite.Text) * 1.1
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d,
                                                      "diametro vite") Then ritorno = False
                    Connessione_out.dNocciolo = Utilità.TxtToSng(scheda.txt_dnoccioloVite.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.dNocciolo,
                                              "diametro nocciolo vite") Then ritorno = False
                    Connessione_out.dFiletto = Utilità.TxtToSng(scheda.txt_dfilettoVite.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.dFiletto,
                                                      "diametro filetto vite") Then ritorno = False
                    ' The thread diameter must exceed the core diameter, and dh must exceed 1.1 ×
                    ' core.
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.dFiletto,
                                                      "diametro filetto vite", "mm", Connessione_out.dNocciolo) Then ritorno = False
                    ' With AcciaioLegno and t2 = 6 mm, for example, the screw must be longer than
                    ' 6 mm.
                    Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lVite.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.lh,
                                                     "lunghezza vite", "mm", tmpLunghMed) Then ritorno = False
                    Connessione_out.lFiletto = Utilità.TxtToSng(scheda.txt_lfilettoVite.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.lFiletto,
                                                      "lunghezza filetto vite") Then ritorno = False
                    ' Here dh is checked whatever the withdrawal checkbox says. CalcolaConnettore
                    ' skips dh when an imposed withdrawal is set.
                    Connessione_out.dh = Utilità.TxtToSng(scheda.txt_dTestaVite.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.dh, "diametro testa",
                                                      "mm", Connessione_out.d) Then ritorno = False
                    ' Screws take the thread diameter for spacings, matching the choice made after
                    ' calcola_vite.
                    d = Connessione_out.dFiletto
                Case ModCalc.tipoFerramenta.PernoAcciaio

                    Connessione_out.d = Utilità.TxtToSng(scheda.txt_dPerno.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d,
                                                      "diametro perno") Then ritorno = False
                    ' The dowel length must be above zero on this path.
                    Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lPerno.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.lh,
                                                      "lunghezza perno") Then ritorno = False

                    ' Dowel diameters outside 6 to 30 mm add an alert, and checking continues.
                    If Connessione_out.d > 30.0 Or Connessione_out.d < 6.0 Then
                        If Not controlla_input_continuo(scheda, Controlli.controllo.sempreFalse, , "DIAMETRO NON AMMESSO (ammessi 6-30)") Then ritorno = False
                    End If
                    d = Connessione_out.d

                Case ModCalc.tipoFerramenta.Bullone
                    Connessione_out.d = Utilità.TxtToSng(scheda.txt_dBull.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d,
                                                      "diametro bullone") Then ritorno = False
                    Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lBull.Text)
                    ' The bolt length must exceed a bound that depends on the connection type. For
                    ' steel–wood–steel it must equal 2·t1 + t2 exactly: with t1 = 10 and t2 = 80
                    ' that is 100. For panel–wood–panel it must equal 2·t2 + t1.
                    Select Case Connessione_out.collegati
                        Case ModCalc.tipoCollegati.AcciaioLegno
                            ' For AcciaioLegno the bolt must exceed t2 + 10. With t2 = 8 mm, that
                            ' means more than 18 mm.
                            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.lh,
                                               "lunghezza perno", , Connessione_out.t2 + 10) Then ritorno = False
                        Case ModCalc.tipoCollegati.AcciaioLegnoAcciaio
                            ' Single values are compared exactly. With t1 = 10 and t2 = 80, a
                            ' length of 100.5 fails and the message shows the required 100.
                            If Not (Connessione_out.tIN1 * 2 + Connessione_out.tIN2) = Connessione_out.lh Then
                                If Not controlla_input_continuo(scheda, Controlli.controllo.sempreFalse,
                                                               , "Il bullone deve essere lungo quanto la somma degli spessori (" +
                                                                 (Connessione_out.tIN1 * 2 + Connessione_out.tIN2).ToString() + ")") Then ritorno = False
                            End If
                        Case ModCalc.tipoCollegati.LegnoAcciaioLegno
                            ' When steel is in the middle, the bound is t2 + 20. With t2 = 10, the
                            ' bolt must exceed 30 mm.
                            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.lh,
                                                            "lunghezza perno", , Connessione_out.t2 + 20) Then ritorno = False

                        Case ModCalc.tipoCollegati.LegnoLegno
                            ' For two wood members the bound is the fixed value 20, whatever the
                            ' thicknesses are.
                            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.lh,
                                           "lunghezza perno", , 20) Then ritorno = False

                        Case ModCalc.tipoCollegati.LegnoLegnoLegno, ModCalc.tipoCollegati.LegnoPannelloLegno
                            ' With three wood members or wood–panel–wood, the bound is t2 + 20.
                            ' With t2 = 60, the bolt must exceed 80 mm.
                            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.lh,
                                            "lunghezza perno", , Connessione_out.t2 + 20) Then ritorno = False

                        Case ModCalc.tipoCollegati.PannelloLegno
                            If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDi, Connessione_out.lh,
                                           "lunghezza perno", , 20) Then ritorno = False
                        Case ModCalc.tipoCollegati.PannelloLegnoPannello
                            ' For panel–wood–panel the two panel thicknesses are counted twice.
                            ' With t1 = 60 and t2 = 15, the bolt must be exactly 90 mm.
                            If Not (Connessione_out.tIN2 * 2 + Connessione_out.tIN1) = Connessione_out.lh Then
                                If Not controlla_input_continuo(scheda, Controlli.controllo.sempreFalse, , "Il bullone deve essere lungo quanto la somma degli spessori (" + (Connessione_out.tIN2 * 2 + Connessione_out.tIN1).ToString() + ")") Then ritorno = False
                            End If
                    End Select
                    ' The washer diameter and plate thickness are read but not checked.
                    Connessione_out.drond = Utilità.TxtToSng(scheda.txt_dRondBull.Text)
                    Connessione_out.spPia = Utilità.TxtToSng(scheda.txt_SPiaBull.Text)

                    ' Bolt diameters outside 6 to 30 mm add an alert after the length check, and
                    ' checking goes on.
                    If Connessione_out.d > 30.0 Or Connessione_out.d < 6.0 Then
                        If Not controlla_input_continuo(scheda, Controlli.controllo.sempreFalse, , "DIAMETRO NON AMMESSO (ammessi 6-30)") Then ritorno = False
                    End If
                    d = Connessione_out.d

                Case ModCalc.tipoFerramenta.Cambretta
                    Connessione_out.d = Utilità.TxtToSng(scheda.txt_dGraff.Text)
                    If Not controlla_input_continuo(scheda, Controlli.controllo.maggioreDiZero, Connessione_out.d,
                                                      "diametro graffa") Then ritorno = False
                    ' The staple length is read but not checked on this path.
                    Connessione_out.lh = Utilità.TxtToSng(scheda.txt_lGraff.Text)

                    Connessione_out.flagAngGraf = scheda.cbx_angInfGraf.Checked
                    d = Connessione_out.d


            End Select

            ' The flag is turned back on before the distances and the 3D drawing, not after them.
            Controlli.attivaControlloPerCambioTesto = True


            ' testata is empty apart from the panel data, so tornaDistanzeNew gets the panel type
            ' and nothing else from it.
            Dim testata As New dati_connessione
            testata.Pannello = Connessione_out.Pannello
            ' Each member's distances use that member's material, its angle in radians and its
            ' signed angle.
            Connessione_out.dis1 = distanze.tornaDistanzeNew(testata, Connessione_out.ferramenta, Connessione_out.Materiale_t1, Connessione_out.Legno_1.rk, Connessione_out.d, Connessione_out.dFiletto, Connessione_out.a1, Connessione_out.a1DEGorig, False, Connessione_out.flagAngGraf)
            ' dis2 is computed the same way from member 2's material, its radian angle a2 and its
            ' signed angle a2DEGorig. For PannelloLegnoPannello these were all set to 0 above.
            Connessione_out.dis2 = distanze.tornaDistanzeNew(testata, Connessione_out.ferramenta, Connessione_out.Materiale_t2, Connessione_out.Legno_2.rk, Connessione_out.d, Connessione_out.dFiletto, Connessione_out.a2, Connessione_out.a2DEGorig, False, Connessione_out.flagAngGraf)

            Dim DistrIni As Caratteristiche_generali_connessioni.GeometriaGeneraleConnessioni = InizializzaStrutturaConnettori(Connessione_out.d, d,
                                                                                    Connessione_out.nf, Connessione_out.df, Connessione_out.nc, Connessione_out.dc, Connessione_out.ferramenta)
            ' The 3D view is redrawn on every check, even when some input failed.
            Call lanciaGrafica3D(scheda.VPL_1, scheda.VPprint, scheda.monitor3D.VP3D, Connessione_out, tipoCalcoloJoint.connettore)
        Catch
            ' Turning the flag back on here means a failure partway through does not leave
            ' AzioniControlloEcalcoloConnettoriJoint ignoring every later text change. ritorno may
            ' still be True if the exception came before any failing check.
            Controlli.attivaControlloPerCambioTesto = True
        End Try

        ' The result is True only if every check above passed in this round.
        Return ritorno
    End Function


    ''' <summary>
    ''' This builds an nf × nc grid of fasteners, listed row by row. id is "column,row". X grows
    ''' from 0 by dfile per row, and Y runs from (nc − 1)·dcol down to 0. For example, nf 2, nc 3,
    ''' dfile 40 and dcol 30 give "1,1" at (0,60), "3,1" at (0,0) and "1,2" at (40,60). With nf or
    ''' nc at 0 the array is empty and no fastener is placed.
    ''' </summary>
    Public Function InizializzaStrutturaConnettori(ByVal d As Single, ByVal dpd As Single, ByVal nf As Short, ByVal dfile As Single, ByVal nc As Short, ByVal dcol As Single, ByVal ferramenta As ModCalc.tipoFerramenta, Optional ByVal X0 As Single = 0, Optional ByVal Y0 As Single = 0) As Caratteristiche_generali_connessioni.GeometriaGeneraleConnessioni
        Dim ritorno As New Caratteristiche_generali_connessioni.GeometriaGeneraleConnessioni
        ' d is stored as it was passed in. CalcolaConnettore passes the fastener's own diameter
        ' here, after the fastener calculation.
        ritorno.d = d
        ' d is the fastener's own diameter. dPERdistanze is the diameter used for spacings, which
        ' is the thread diameter for screws.
        ritorno.dPERdistanze = dpd

        ' ind starts at -1, so the first increment in the loop gives index 0.
        Dim ind As Short = -1
        ' nf and nc are Short, so their product is computed as Short. A product above 32767, such
        ' as 200 × 200, raises an OverflowException when overflow checking is on, which is the
        ' Visual Basic default.
        ritorno.numero = (nf) * (nc)
        ' ReDim with upper bound numero − 1 gives exactly numero slots. With a count of 0, this is
        ' ReDim(-1), which gives an empty array.
        ReDim ritorno.connettore(ritorno.numero - 1)


        Dim Lmax_file As Single = (nf - 1) * dfile
        ' Lmax_col is the Y of the first column. With nc = 3 and dcol = 30, it is 60, so the
        ' columns sit at 60, 30 and 0.
        Dim Lmax_col As Single = (nc - 1) * dcol
        Dim x_start As Single = 0

        ' Rows form the outer loop and columns the inner one, so the index is (i − 1)·nc + (j −
        ' 1). With nc = 3, row 2 column 1 has index 3.
        For i = 1 To nf
            For j = 1 To nc
                ind = ind + 1
                ' Each fastener's numero equals its zero-based index in the array.
                ritorno.connettore(ind).numero = ind
                ' The id lists the column first and the row second, so row 2 column 3 is "3,2".
                ritorno.connettore(ind).id = Format(j, "0") + "," + Format(i, "0")
                ' Column 1 sits at the top, so Y falls as j grows.
                ritorno.connettore(ind).xy.Y = (Lmax_col - (dcol * (j - 1)))
                ' X grows with the row number. With dfile = 40, row 1 is at 0 and row 2 at 40.
                ritorno.connettore(ind).xy.X = (x_start + (dfile * (i - 1)))
                ' Every fastener in the grid gets the same type, the one passed in.
                ritorno.connettore(ind).tipo = ferramenta
            Next
        Next

        Return ritorno
    End Function

End Module
