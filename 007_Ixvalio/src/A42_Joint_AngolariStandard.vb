' Runs the strength check for a standard steel angle bracket that joins a timber member (side 1)
' to concrete (side 2), and writes the results to the joint form. The inputs are read from
' FormJoint into the shared ferramentaStandardAngolare record. calcolaAngolari then loads each
' side's hole coordinates, gets per-hole forces from the RitegniExc library, and marks holes
' active by edge and spacing distances. It keeps the largest set of mutually compatible holes,
' draws both sides from their DXF files, and fills the report grids. The call order is
' AzioniControlloEcalcoloAngolari, then controllaFerramentaAngolare, then calcolaAngolari.
' calcolaAngolari in turn calls caricaFori, AttribuisceSollecitazioni,
' determinaCaratteristicheAncoranti, GraficaAngolare and scriveSuSpecialiAngolareStandard, and
' each step reads what the one before it stored. The flags CalcoloInAzione and
' attivaControlloPerCambioTesto keep a calculation from starting while another one, or an input
' read, is still running.
Imports Ixvalio.Dichiarazioni
Imports Ixvalio.Controlli
Imports Jointlib
Imports Dxflib
Imports Ixvalio.AziendeLib
Imports Ixvalio.Utilità
Imports Ixvalio.HBS_e_viti
Imports Ixvalio.Joint_3D_generali

Module A42_Joint_AngolariStandard


   ''' <summary>
   ''' Relation of one hole to one other hole on the same side, filled by caricaFori. indiceForo is
   ''' the real index of the other hole, distanza is the straight-line distance, dx and dy are
   ''' absolute offsets, and angolo is the direction from this hole to the other. attivo is set by
   ''' determinaCaratteristicheAncoranti when the pair meets the minimum spacing.
   ''' </summary>
   <Serializable>
   Public Structure datiCaratteristicheAltriFori
       Dim indiceForo As Short
       Dim distanza As Single
       Dim dx, dy As Single
       Dim angolo As Single
       Dim angoloConFibre As Single
       Dim attivo As Boolean
   End Structure


   ''' <summary>
   ''' Per-hole record for one side. noAltriFori is always the hole count minus one, and DaAltriFori
   ''' has exactly that many packed entries. forze holds the loads and the minimum distances for
   ''' this hole. attivo and the two "NonAttivi" fields record whether the hole survived the edge
   ''' and spacing checks, and why it did not.
   ''' </summary>
   <Serializable>
   Public Structure datiCaratteristicheFori
       Dim xy As Point
       Dim distanzaYbordo As Single
       Dim noAltriFori As Short
       Dim forze As dati_sollecitazioni
       Dim angDaG As Single
       Dim DaAltriFori() As datiCaratteristicheAltriFori

       Dim noAltriAttivi As Short
       Dim attivo As Boolean
       Dim noValoriNonAttivi As Short
       Dim ValoriNonAttivi As String
   End Structure

   ''' <summary>
   ''' Polar data of a hole group about its centre G: JP is the sum of squared distances, distMax
   ''' the largest distance, and angolo the direction of the farthest hole.
   ''' </summary>
   <Serializable>
   Public Structure datiJP
       Dim JP As Single
       Dim distMax As Single
       Dim angolo As Single
   End Structure

   ''' <summary>
   ''' The whole hole set of one bracket side. VettoreIndiciAttivi and numeroIndiciAttivi hold the
   ''' chosen compatible holes as original indices. NumeroMaxForiTrasversale is the largest count of
   ''' holes sharing exactly the same Y, and it reduces the steel net section in calcolaAngolari.
   ''' </summary>
   <Serializable>
   Public Structure datiInsiemeFori
       Dim noFori As Short
       Dim d As Single
       Dim CaratteristicheFori() As datiCaratteristicheFori
       Dim G As Point
       Dim Jp As datiJP
       Dim VettoreIndiciAttivi() As Short
       Dim numeroIndiciAttivi As Short
       Dim NumeroMaxForiTrasversale As Short
   End Structure


   ''' <summary>
   ''' Holes to be drawn filled by GraficaAngolare. xy and indiceForo are parallel arrays of length
   ''' nFori, and each circle is drawn with radius Dfori / 2.
   ''' </summary>
   <Serializable>
   Public Structure datiGraficaFori
       Dim nFori As Short
       Dim xy() As Point
       Dim indiceForo() As Short
       Dim Dfori As Single
   End Structure

   ''' <summary>
   ''' Bracket orientation on the timber. calcolaAngolari maps montante to fibres along y and
   ''' traverso to fibres along x.
   ''' </summary>
   <Serializable>
   Public Enum direzioneLamelle
       traverso = 1
       montante = 2
   End Enum


#Region "TIPI DI DATI"

   <Serializable>
   Public Structure datiCaratteriscicheInsieme
       Dim neffTot As Single
       Dim nFile As Short
       Dim Fila() As dati_file
       Dim nColonne As Short
       Dim Colonna() As dati_colonne
       Dim dminSuFile As Single
       Dim dmaxSuFile As Single
       Dim dminSuCol As Single
       Dim dmaxSuCol As Single
       Dim iFile As Single
       Dim iColonne As Single
       Dim dTesta As Single
       Dim dBordoInf As Single
       Dim dBordoSup As Single
   End Structure

   <Serializable>
   Public Structure dati_colonne
       Dim AscCol As Single
       Dim numeroElementiCol As Short
       Dim numeroElemento() As Short
       Dim dAscMin As Single
       Dim dAscMax As Single
       Dim dOrdMin As Single
       Dim dOrdMax As Single
       Dim neff As Single
   End Structure

   <Serializable>
   Public Structure dati_file
       Dim Ordfila As Single
       Dim numeroElementiFila As Short
       Dim numeroElemento() As Short
       Dim dAscMin As Single
       Dim dAscMax As Single
       Dim dOrdMin As Single
       Dim dOrdMax As Single
       Dim neff As Single
       Dim gruppi As dati_filaGruppi
   End Structure

   ''' <summary>
   ''' Per-hole forces copied from the RitegniExc result by AttribuisceSollecitazioni. The three
   ''' dmin fields are filled afterwards by determinaCaratteristicheAncoranti from the required
   ''' minimum distances.
   ''' </summary>
   <Serializable>
   Public Structure dati_sollecitazioni
       Dim forzaT As Single
       Dim angoloForzaT As Single
       Dim forzaN As Single
       Dim angoloForzaN As Single
       Dim forzaM As Single
       Dim angoloForzaM As Single
       Dim forzaTot As Single
       Dim angoloForzaTot As Single
       ''' <summary>
       ''' dminBordoInf is compared with the hole's Y coordinate. dminForiX and dminForiY are
       ''' compared with the dx and dy offsets to the other holes.
       ''' </summary>
       Dim dminBordoInf As Single
       Dim dminForiX As Single
       Dim dminForiY As Single
   End Structure

   ''' <summary>
   ''' One candidate list of compatible hole indices together with its length, built in
   ''' determinaCaratteristicheAncoranti so that the longest list can be chosen.
   ''' </summary>
   Public Structure strutturaVettoriIndici
       Dim VettoreIndiciAttivi() As Short
       Dim numeroIndiciAttivi As Short
   End Structure

   ''' <summary>
   ''' Label mode for GraficaAngolare. none draws no labels. tutti labels every hole with its own
   ''' index. soloAttivi labels only the highlighted holes, using their original indices.
   ''' </summary>
   Public Enum tipoScritturaIdici
       none = 0
       tutti = 1
       soloAttivi = 2
   End Enum

#End Region

#Region "AZIONI SU COMBO E PARAMETRI SPESSORE DI CALCOLO"
   ''' <summary>
   ''' The company list is 1-based (1 to nCat). If anything throws, a warning is shown and the combo
   ''' keeps whatever items were added before the failure.
   ''' </summary>
   Sub caricaComboCataloghi_AziendeAngolari(combo As ComboBox)
       Try
           combo.Items.Clear()
           Dim maxC As Integer = AngolariStandard.IndiceCataloghi.nCat
           For i As Integer = 1 To maxC
               combo.Items.Add(AngolariStandard.IndiceCataloghi.IndiceAziende(i))
           Next
       Catch
           MessageBox.Show(str_FormJoint_avvisi(1))
       End Try
   End Sub

   ''' <summary>
   ''' Clears both the type combo and the bracket list box, then adds the product names in archive
   ''' order (0-based, unlike the company index). The prompt text is set only if every product was
   ''' added without an exception.
   ''' </summary>
   Sub caricaComboTipiAngolariCatalogo(cmb_TipoAng As ComboBox, lsb_Ang As ListBox)
       Dim conta As Short = -1
       Try
           Dim i As Short
           With cmb_TipoAng
               .Items.Clear()
               .ResetText()
               lsb_Ang.Items.Clear()
               For i = 0 To (AngolariStandard.ArchivioCatalogi.nProdotti - 1S)
                   .Items.Add(AngolariStandard.ArchivioCatalogi.catalogo(i).DenominazioneAngolare)
                   conta += 1S
               Next
               .Text = "Selezionare tipo angolare"
           End With
       Catch
           MessageBox.Show("Errore di caricamento archivio angolari")
       End Try
   End Sub

#End Region

#Region "AZIONI CONTROLLO INPUT E CALCOLO ONLINE SCHEDA"
   ''' <summary>
   ''' Copies the form inputs into ferramentaStandardAngolare and returns False if any required
   ''' value is invalid. attivaControlloPerCambioTesto is cleared for the duration, and
   ''' AzioniControlloEcalcoloAngolari skips its calculation while that flag is False. The function
   ''' returns the flag to True only on its normal exit path.
   ''' </summary>
   Function controllaFerramentaAngolare(scheda As FormJoint) As Boolean
       attivaControlloPerCambioTesto = False
       Dim risultato As Boolean = True
       scheda.lbx_allerta.Items.Clear()
       With ferramentaStandardAngolare
           ' Shear is entered in kN and stored in N, as an absolute value, so the sign of the
           ' input is dropped: "-12" becomes 12000. Normal force keeps its sign.
           .FTaglio = Math.Abs(TxtToSng(scheda.txt_Angolari_T.Text)) * 1000

           .FsforzoNormale = TxtToSng(scheda.txt_Angolari_N.Text) * 1000

           ' A joint with both loads at zero is reported through controlla_input_continuo on the
           ' "Sollecitazioni" field, and a False reply there fails the whole check.
           If .FsforzoNormale = 0S And .FTaglio = 0S Then
               If Not controlla_input_continuo(scheda, controllo.sempreFalse, 0, "Sollecitazioni") Then
                   risultato = False
               End If
           End If


           '' materiali dettagli
           .controllato = scheda.ckb_Connessioni_controllato.Checked       'ATTENZIONE va inzializzato!!!
           'tipo legno
           .Legno_ = ferramentaStandardAngolare.Legno_

           'tipi acciaio per fazzoletto
           ReDim .FEconnessioni(2)

           ' FEconnessioni is sized 0..2 and only indices 1 and 2 are used, one steel strength per
           ' bracket side, matching the Lato(1) and Lato(2) convention.
           .FEconnessioni(1).fuk = TxtToSng(scheda.lbl_fukAng1.Text)
           .FEconnessioni(2).fuk = TxtToSng(scheda.lbl_fukAng2.Text)


           'base pannello
           .b = TxtToSng(scheda.txt_Angolari_BP.Text)
           ' The base must be greater than zero. calcolaAngolari also refuses to run when the
           ' side-1 connector length exceeds this base.
           If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, .b, "Base trave/pannello") Then
               risultato = False
           End If
           'direzione fibre ritegno
           Select Case True
               Case scheda.rdb_Angolari_NA1.Checked
                   .noAngolari = 1S
               Case scheda.rdb_Angolari_NA2.Checked
                   .noAngolari = 2S
           End Select

           Select Case True
               Case scheda.rdb_Angolari_DF2.Checked
                   .AngolareA = direzioneLamelle.montante
               Case scheda.rdb_Angolari_DF1.Checked
                   .AngolareA = direzioneLamelle.traverso
           End Select


           ' The 3D preview is rebuilt from the freshly read data even when risultato is already
           ' False.
           lanciaGrafica3D(scheda.VPL_1, scheda.VPprint, scheda.monitor3D.VP3D, ferramentaStandardAngolare, tipoCalcoloJoint.angolareStandard)

       End With
       attivaControlloPerCambioTesto = True
       Return risultato
   End Function

   ''' <summary>
   ''' Copies the hole layout of one side of the selected bracket into fori and computes, for every
   ''' hole, its offsets to every other hole. Because fori is a structure passed by value, the
   ''' caller must assign the returned value back. Example: holes (0,0), (20,0), (0,30). Hole 0 gets
   ''' entries {index 1, dx 20, dy 0, distanza 20} and {index 2, dx 0, dy 30, distanza 30}. Two
   ''' holes share Y = 0, so NumeroMaxForiTrasversale becomes 2.
   ''' </summary>
   Function caricaFori(fori As datiInsiemeFori, dirAng As direzioneLamelle, lato As Short) As datiInsiemeFori
       Dim j As Short
       With ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(lato)
           ReDim fori.CaratteristicheFori(.NoConnettoriLato - 1)
           fori.noFori = .NoConnettoriLato
           fori.d = .diametroForoConnettoriLato

           For i As Integer = 0 To fori.noFori - 1
               fori.CaratteristicheFori(i).distanzaYbordo = .Connettore(i).XYforilato.Y
               fori.CaratteristicheFori(i).noAltriFori = .NoConnettoriLato - 1
               ' With a single hole noAltriFori is 0, so the array is created with upper bound -1,
               ' that is, empty.
               ReDim Preserve fori.CaratteristicheFori(i).DaAltriFori(fori.CaratteristicheFori(i).noAltriFori - 1)

               Dim fx!, fy!
               fx = .Connettore(i).XYforilato.X
               fy = .Connettore(i).XYforilato.Y

               fori.CaratteristicheFori(i).xy.X = fx
               fori.CaratteristicheFori(i).xy.Y = fy

               ' j counts only the other holes, so DaAltriFori is packed and its position does not
               ' equal the other hole's index. Later lookups therefore match on indiceForo, never
               ' on the position.
               j = -1S
               ' Starts at 1 to count the current hole itself in its own row of holes.
               Dim NumForiX_Addallineato = 1S
               For k As Integer = 0 To .NoConnettoriLato - 1S
                   If Not i = k Then
                       j = j + 1S
                       Dim fx_k!, fy_k!
                       fx_k = .Connettore(k).XYforilato.X
                       fy_k = .Connettore(k).XYforilato.Y
                       fori.CaratteristicheFori(i).DaAltriFori(j).indiceForo = k
                       fori.CaratteristicheFori(i).DaAltriFori(j).distanza = Math.Sqrt((fx - fx_k) ^ 2 + (fy - fy_k) ^ 2)
                       fori.CaratteristicheFori(i).DaAltriFori(j).dx = Math.Abs(fx - fx_k)
                       fori.CaratteristicheFori(i).DaAltriFori(j).dy = Math.Abs(fy - fy_k)
                       ' The angle is taken from this hole towards the other, using the offset
                       ' other minus this.
                       fori.CaratteristicheFori(i).DaAltriFori(j).angolo = angoloDiDOSA(fx_k - fx, fy_k - fy)

                       ' Exact Single equality is used, so holes count as aligned only when their
                       ' Y values are identical.
                       If fy = fy_k Then
                           NumForiX_Addallineato += 1S
                       End If
                   End If
               Next
               ' Keeps the largest row over all holes. The field is never reset here, so the
               ' caller passes a freshly allocated element, which starts at 0.
               If NumForiX_Addallineato > fori.NumeroMaxForiTrasversale Then fori.NumeroMaxForiTrasversale = NumForiX_Addallineato

           Next
       End With


       Return fori
   End Function

   ''' <summary>
   ''' Entry point on form input changes. It returns without doing anything while Carica or
   ''' inizializza is set. CalcoloInAzione blocks a second call during a running one, and every
   ''' later exit path clears it again. The return value is the result of the input check only.
   ''' Whether calcolaAngolari succeeded just selects mode 2 or mode 1 of
   ''' AzioniAllerteERisultatiSintesi.
   ''' </summary>
   Function AzioniControlloEcalcoloAngolari(scheda As FormJoint, testo As String, Optional lato As Short = 1S) As Boolean
       If Carica Or inizializza Then Exit Function
       If CalcoloInAzione Then
           Return False
       Else
           CalcoloInAzione = True
       End If

       scheda.pbx_mini.Visible = False

       Dim risutato As Boolean = False
       Dim calcoloOK As Boolean = False
       ' An empty text triggers no calculation and still releases the re-entry flag.
       If testo = "" Then
           CalcoloInAzione = False
           Return False
       End If

       ' While controllaFerramentaAngolare is reading the inputs, this flag is False, so a call
       ' arriving from a text change in that window computes nothing and returns False.
       If attivaControlloPerCambioTesto Then
           Dim tpC As tipoCalcoloLista = tipoCalcoloLista.VerificaSelezioneGrafica
           risutato = controllaFerramentaAngolare(scheda)
           If risutato Then

               calcoloOK = calcolaAngolari(scheda, tpC)

               Try
                   ' Any exception here is swallowed, and lbl_errore then keeps the text that
                   ' calcolaAngolari gave it.
                   scheda.lbl_errore.Text = ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(lato).configurazioni(0S).stringaReport
               Catch

               End Try
               If calcoloOK Then
                   AzioniAllerteERisultatiSintesi(scheda, 2, tipoWshow.nessunaAzione)
               Else
                   AzioniAllerteERisultatiSintesi(scheda, 1, tipoWshow.nessunaAzione)
               End If

           Else
               AzioniAllerteERisultatiSintesi(scheda, 1, tipoWshow.nessunaAzione)
           End If
       End If
       CalcoloInAzione = False
       Return risutato
   End Function

#End Region

   ''' <summary>
   ''' Runs the full bracket calculation. It derives per-bracket forces and material factors, and
   ''' checks the steel section of side 1. It builds per-hole forces and the active hole set for
   ''' side 1, and uses every hole for side 2. It draws both sides, runs the library verifications
   ''' per side, and writes the report rows. Any exception shows "Errore di calcolo", resets
   ''' calcoloEseguitoJoint and rigeneraDisegnoAngolare, and returns False.
   ''' </summary>
   Function calcolaAngolari(scheda As FormJoint, calcolo As tipoCalcoloLista, Optional indiceConfig As Short = 0S) As Boolean
       Dim Vmax As Boolean = True

       ' Status codes passed to compila with each verification row: 4 when the ratio is at most 1,
       ' 5 otherwise.
       Dim codVerificato As Short = 4S
       Dim codNonVerificato As Short = 5S
       Dim anMaxSTD As Short
       Dim Best1 As RitegniExc.DatiritegnoSelezionato = Nothing
       Dim datiCalcolo As New RitegniExc.PassaDatiCalcolo
       Dim avviso As String = ""
       Dim direzioneLamelleAng As direzioneLamelle
       'PROVA 
       If ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(1S).connettori.lunghezza > Utilità.TxtToSng(scheda.txt_Angolari_BP.Text) Then
           Return False
       End If

       Try

           ' Marks the result as a standard-bracket calculation up front. The Catch sets it back
           ' to none.
           calcoloEseguitoJoint = tipoCalcoloJoint.angolareStandard


           Dim tmpNorma As coeffNorma
           Dim ccP(), ccc(), ccS() As strutturaStringa
           ' ccP collects the full report rows and ccc the summary rows. Both are written to their
           ' grids at the end.
           compila(ccP, "", , , , , , True)
           compila(ccc, "", , , , , , True)
           compila(ccS, "", , , , , , True)

           With ferramentaStandardAngolare


               'scrive sul database effimero di ferramenta
               .Legno_.indice_Classe = CType(scheda.cmb_Angolari_Legno.Tag(scheda.cmb_Angolari_Legno.SelectedIndex), ParametriLegno_EN14080_EN14081.classe)
               ' This OSB4 panel object is only used to pass a panel type into definisce_yM_Kmod.
               Dim pptemp As New ParametriPannelliEN636_300_312
               pptemp.indice_classe = ParametriPannelliEN636_300_312.tipo_pannello.OSB4

               ' The selected combo positions are cast straight to the enums, so the item order in
               ' each combo must follow the enum values.
               .generali.classeCarico = CType(scheda.cmb_clsCarico3.SelectedIndex, classeCar)
               .generali.classeServizio = CType(scheda.cmb_classeServ3.SelectedIndex, ClasseServ)


               'definizione delle caratteristiche del legno
               tmpNorma = definisce_yM_Kmod(.generali.classeServizio, .generali.classeCarico, .Legno_.CL, pptemp.tipo)


               .kmod = tmpNorma.kmodLegno
               .yMacciaioColl = tmpNorma.yM2acciaio
               .yMlegnoColl = tmpNorma.yMlegnoColl


               ' Side 1 is always timber and side 2 always concrete, and the report branches on
               ' this per side.
               ReDim .MaterialeLato(2)
               .MaterialeLato(1) = materiali.legno
               .MaterialeLato(2) = materiali.ca

               '''''''''''''SOLLECITAZIONI 
               datiCalcolo.Kmod = .kmod
               datiCalcolo.yMlegnoColl = .yMlegnoColl
               datiCalcolo.ClasseServizio = .generali.classeServizio
               datiCalcolo.classeCarico = .generali.classeCarico

               ' Forces are shared equally among the brackets. Example: T = 12 kN is stored as
               ' 12000 N, and with two brackets Fx = 6000 N each. Fy is always 0, and Fz is the
               ' normal force per bracket.
               datiCalcolo.Fx = .FTaglio / .noAngolari
               datiCalcolo.Fy = 0 / .noAngolari
               datiCalcolo.Fz = .FsforzoNormale / .noAngolari

               datiCalcolo.rkLegno = ferramentaStandardAngolare.Legno_.rk

               ReDim datiCalcolo.materialiLato(2)
               datiCalcolo.materialiLato(1) = .MaterialeLato(1)
               datiCalcolo.materialiLato(2) = .MaterialeLato(2)

               'TIPI FORI
               Select Case .AngolareA
                   ' Montante puts the fibres along y with a testa-type lower edge at ordinate 0.
                   ' direzioneLamelleAng is used only by the final drawing call, and it switches
                   ' to traverso whenever the per-bracket shear Fx is not zero.
                   Case direzioneLamelle.montante
                       datiCalcolo.direzioneFibre = RitegniExc.direzioniFibre.y
                       datiCalcolo.TipoOrdinata = RitegniExc.tipoBordo.testa
                       datiCalcolo.ordinataGiu = 0
                       datiCalcolo.ordinataSu = 100000
                       datiCalcolo.TipoAscissa = RitegniExc.tipoBordo.bordo
                       datiCalcolo.ascissaSx = -100000
                       datiCalcolo.ascissaDx = 100000
                       If datiCalcolo.Fx = 0S Then
                           direzioneLamelleAng = direzioneLamelle.montante
                       Else
                           direzioneLamelleAng = direzioneLamelle.traverso
                       End If
                   Case direzioneLamelle.traverso
                       ' Traverso puts the fibres along x, makes the lower edge a bordo and the
                       ' side edges testa, and always draws as traverso.
                       datiCalcolo.direzioneFibre = RitegniExc.direzioniFibre.x
                       datiCalcolo.TipoOrdinata = RitegniExc.tipoBordo.bordo
                       datiCalcolo.ordinataGiu = 0
                       datiCalcolo.ordinataSu = 100000
                       datiCalcolo.TipoAscissa = RitegniExc.tipoBordo.testa
                       datiCalcolo.ascissaSx = -100000
                       datiCalcolo.ascissaDx = 100000

                       direzioneLamelleAng = direzioneLamelle.traverso

               End Select

               'dimensioni fori
               .ritegnoVerificaGrafica = New selezioniAngolariGrafica(2) {}
               .Fori = New datiInsiemeFori(2) {}
               .ForiAttivi = New datiGraficaFori(2) {}
               ''''''''''at 1
               Dim iLato As Short = 1S

               .Fori(iLato) = caricaFori(.Fori(iLato), .AngolareA, iLato)

               'ACCIAIO
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).areaAcciaio = ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(iLato).BLato * ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(iLato).SpLato

               ' Net area subtracts one hole diameter times the thickness for each hole in the
               ' most crowded row. Example: BLato 60, SpLato 3, d 5, two aligned holes: gross 180,
               ' holes 2·5·3 = 30, net 150.
               Dim fNetto As Single = .Fori(iLato).NumeroMaxForiTrasversale * _
               .Fori(iLato).d * ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(1).SpLato
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).AreaNettaAcciaio = ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(1).areaAcciaio - fNetto

               'verifica resistenza angolare
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).resistenzaAcciaio = _
                   min_(.AngolareStandard.ritegnoSelezionato.Lato(iLato).areaAcciaio * 355 / tmpNorma.yMacciaio, _
                       0.9 * .AngolareStandard.ritegnoSelezionato.Lato(iLato).AreaNettaAcciaio * 510 / tmpNorma.yM2acciaio)

               ' Work ratio of the angle in tension: per-bracket normal force over resistance. For
               ' example, 6000 / 55080 ≈ 0.11. The report prints it only when Fz > 0.
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).VerificaAcciaioAngolare = datiCalcolo.Fz / .AngolareStandard.ritegnoSelezionato.Lato(iLato).resistenzaAcciaio

               'LAMELLARE
               Dim fori$ = ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(iLato).stringaFori
               ' The library returns per-connector forces for side 1, which are copied hole by
               ' hole in the same index order. The connector list must therefore hold at least
               ' noFori entries.
               Dim aziF As RitegniExc.DaticonfigurazioniValide = ferramentaStandardAngolare.AngolareStandard.DefinisceAzioniFori(RitegniExc.lati.lato1, datiCalcolo, fori)
               .Fori(iLato) = AttribuisceSollecitazioni(.Fori(iLato), .FsforzoNormale, .FTaglio, aziF)

               Dim dCONN As Single = .AngolareStandard.ritegnoSelezionato.Lato(iLato).connettori.diametro

               'PER DETERMINAZIONE ANGOLARI MIGLIOR CONFIGURAZIONE
               .Fori(iLato) = determinaCaratteristicheAncoranti(ferramentaStandardAngolare, .Fori(iLato), dCONN)
               ' Copies the chosen holes into the drawing structure. VettoreIndiciAttivi maps each
               ' drawn hole back to its original index.
               .ForiAttivi(iLato).nFori = .Fori(iLato).numeroIndiciAttivi
               .ForiAttivi(iLato).Dfori = .Fori(iLato).d
               For i As Integer = 0 To .Fori(iLato).numeroIndiciAttivi - 1
                   ReDim Preserve .ForiAttivi(iLato).xy(i)
                   ReDim Preserve .ForiAttivi(iLato).indiceForo(i)
                   .ForiAttivi(iLato).xy(i).X = .Fori(iLato).CaratteristicheFori(.Fori(iLato).VettoreIndiciAttivi(i)).xy.X
                   .ForiAttivi(iLato).xy(i).Y = .Fori(iLato).CaratteristicheFori(.Fori(iLato).VettoreIndiciAttivi(i)).xy.Y
                   .ForiAttivi(iLato).indiceForo(i) = .Fori(iLato).VettoreIndiciAttivi(i)
               Next

               ' The active hole indices form the single configuration 0 of side 1. It is stored
               ' both as a combination string and as the text "config. fori ..." in the list of
               ' valid configurations.
               .ritegnoVerificaGrafica(iLato).sequenza = New Short(.ForiAttivi(iLato).nFori - 1) {}
               For i As Integer = 0 To .ForiAttivi(iLato).nFori - 1
                   .ritegnoVerificaGrafica(iLato).sequenza(i) = .ForiAttivi(iLato).indiceForo(i)
               Next

               ReDim .AngolareStandard.ritegnoSelezionato.Lato(iLato).configurazioni(0)
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).configurazioni(0).stringaCombinazione = creaStringa(.ritegnoVerificaGrafica(iLato).sequenza)


               ReDim Preserve .AngolareStandard.ritegnoSelezionato.Lato(iLato).stringaConfigValide(0)
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).stringaConfigValide(0) = "config. fori " & creaStringa(.ritegnoVerificaGrafica(iLato).sequenza)

               ReDim contaSequenza(iLato)
               ' Exactly one hole sequence is registered for this side before
               ' D_CaricaForiSelezione loads it.
               contaSequenza(iLato) = 1  'numero di sequenze

               'preLayout
               If contaSequenza(iLato) > 0S Then
                   .AngolareStandard.D_CaricaForiSelezione(CType(iLato, RitegniExc.lati), 0S, contaSequenza(iLato))
               End If


               ' The side-1 drawing fills the active holes and labels every hole with its index.
               ' The returned image is kept in imgLato1.
               .imgLato1 = GraficaAngolare(RitegniExc.lati.lato1, scheda.pbx_AngolariL1, .ForiAttivi(iLato), .Fori(iLato).CaratteristicheFori, True, tipoScritturaIdici.tutti)

               '''''''''''at 2
               iLato = 2S
               .Fori(iLato) = caricaFori(.Fori(iLato), .AngolareA, iLato)

               ReDim .ritegnoVerificaGrafica(iLato).sequenza(.Fori(iLato).noFori - 1)
               For i As Integer = 0 To .Fori(iLato).noFori - 1
                   .ritegnoVerificaGrafica(iLato).sequenza(i) = i
               Next

               .ForiAttivi(iLato).nFori = .Fori(iLato).noFori
               .ForiAttivi(iLato).Dfori = .Fori(iLato).d
               For i As Integer = 0 To .Fori(iLato).noFori - 1
                   ReDim Preserve .ForiAttivi(iLato).xy(i)
                   ReDim Preserve .ForiAttivi(iLato).indiceForo(i)
                   .ForiAttivi(iLato).xy(i).X = .Fori(iLato).CaratteristicheFori(i).xy.X
                   .ForiAttivi(iLato).xy(i).Y = .Fori(iLato).CaratteristicheFori(i).xy.Y
                   .ForiAttivi(iLato).indiceForo(i) = i
               Next

               ReDim .AngolareStandard.ritegnoSelezionato.Lato(iLato).configurazioni(0)
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).configurazioni(0).stringaCombinazione = creaStringa(.ritegnoVerificaGrafica(iLato).sequenza)
               'nuova gestione multiconfigurazione
               ReDim Preserve .AngolareStandard.ritegnoSelezionato.Lato(iLato).stringaConfigValide(0)
               .AngolareStandard.ritegnoSelezionato.Lato(iLato).stringaConfigValide(0) = "config. fori " & creaStringa(.ritegnoVerificaGrafica(iLato).sequenza)
               ReDim contaSequenza(iLato)
               contaSequenza(iLato) = 1  'numero di sequenze

               'preLayout
               If contaSequenza(iLato) > 0S Then
                   .AngolareStandard.D_CaricaForiSelezione(CType(iLato, RitegniExc.lati), 0S, contaSequenza(iLato))
               End If

               .imgLato2 = GraficaAngolare(RitegniExc.lati.lato2, scheda.pbx_AngolariL2, .ForiAttivi(iLato), .Fori(iLato).CaratteristicheFori, True, tipoScritturaIdici.tutti)

           End With 'ferramentaStandardAngolare

           'FINE PROVA
           ferramentaStandardAngolare.TipoCalcolo = calcolo

           'verifica delle resistenze(f&m)s

           'PER LE VERIFICHE DI RESISTENZA LATI STANDARD
           For iLato As Short = 1S To 2S
               ' For each side, A_VerificaSelezione returns the bracket data for configuration
               ' indiceConfig, and VerificaStandard fills the manufacturer-value checks. Best1 is
               ' overwritten on each pass, and the report after the loop reads both Lato entries
               ' from the last one.
               Best1 = ferramentaStandardAngolare.AngolareStandard.A_VerificaSelezione(CType(iLato, RitegniExc.lati), datiCalcolo, indiceConfig)
               'verifiche con i valori di certificazione del produttore (VerificheMaxStandard, stesse righe di Lato di Best1)
               ferramentaStandardAngolare.AngolareStandard.VerificaStandard(CType(iLato, RitegniExc.lati), datiCalcolo)
               'memorizza i risultati delle verifiche
               ritegnoVerificaSelezione.ritegno = Best1
               ' ReDim Preserve keeps the side-1 flag while the array is sized for side 2.
               ReDim Preserve ritegnoVerificaSelezione.fatto(2)
               ritegnoVerificaSelezione.fatto(iLato) = True
               ReDim Preserve ritegnoVerificaSelezione.indiceConfigurazione(2)
               ritegnoVerificaSelezione.indiceConfigurazione(iLato) = indiceConfig

               Dim validitaStandard As Boolean = False

               '***** INSERISCE L'AVVISO SUL LAYER STANDARD *****
               validitaStandard = Best1.Lato(iLato).configurazioni(indiceConfig).valido
               Select Case validitaStandard
                   Case False
                       avviso = "CONFIGURAZIONE FORI NON RISPONDENTE A NORMATIVA"
                   Case Vmax
                       avviso = "CONFIGURAZIONE FORI RISPONDENTE A NORMATIVA"
               End Select

               'COMPORTAMENTO A SECONDA DEI CHECK BOX
               scheda.pbx_mini.Visible = True
               scheda.pbx_mini.Image = Nothing
               ' The label shows the library report when the configuration is not valid or when
               ' the user asked for it. The second pass overwrites the first, so the final text
               ' belongs to side 2.
               If Not ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(iLato).configurazioni(indiceConfig).valido Or scheda.chk_reportDstG.Checked Then
                   scheda.lbl_errore.Visible = True
                   scheda.lbl_errore.Text = ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(iLato).configurazioni(indiceConfig).stringaReport
               Else
                   scheda.lbl_errore.Visible = False
                   scheda.lbl_errore.Text = ""
               End If
           Next


           ' Fills the per-hole detail grid from side 1's holes.
           scriveSuSpecialiAngolareStandard(scheda, ferramentaStandardAngolare)

           ' The graphic-selection check reports the manufacturer's certified values. The
           ' maximum-load modes report the most stressed connector taken from configurazioneMax.
           Select Case calcolo
               Case tipoCalcoloLista.VerificaSelezioneGrafica


                   compila(ccP, "DATI INGRESSO:", , , 2, True)
                   compila(ccP, "Classe di servizio", "cl", tornaClasseSer(ferramentaStandardAngolare.generali.classeServizio))
                   compila(ccP, "Durata carico dominante", "tq", tornaClasseCar(ferramentaStandardAngolare.generali.classeCarico))
                   compila(ccP, "coefficente kmod", "kmod", ferramentaStandardAngolare.kmod)

                   ' This branch prints forces in kN (N × 0.001), while the maximum branch prints
                   ' daN (N × 0.1). For example, 12000 N appears as 12 here and as 1200 there.
                   compila(ccP, "Taglio sul giunto", "T", frmt(ferramentaStandardAngolare.FTaglio * 0.001, 0, 0), , , "KN")
                   compila(ccP, "Sforzo normale sul giunto", "N", frmt(ferramentaStandardAngolare.FsforzoNormale * 0.001, 0, 0), , , "KN")
                   compila(ccP, "Tipo ancoraggio: ", "", Best1.Descrizione, 0, True)

                   Dim iGrupp As Short = 0
                   For iLato As Short = 1 To 2

                       With Best1.Lato(iLato)

                           compila(ccP, "", , , 1, True)
                           compila(ccP, "Lato " & iLato.ToString & ":", , , 2, True)
                           compila(ccP, "Elementi fissaggio: ", , .connettori.descrizione)
                           compila(ccP, "Resistenza ultima caratteristica", "fuk", .connettori.fuk, , , "N/mm²")
                           Dim nConnettori As String = "Numero di " & Best1.Lato(iLato).connettori.tipo.ToString & " della config. scelta"
                           compila(ccP, nConnettori, , .NoConnettoriLato)

                           compila(ccP, "VERIFICHE CON VALORI CERTIFICAZIONE PRODUTTORE: ", , , 2)

                           Select Case ferramentaStandardAngolare.MaterialeLato(iLato)
                               Case materiali.ca
                                   compila(ccP, "Materiale sul lato ", , "Calcestruzzo C25/30")


                                   ' Library resistances are in N, and × 0.1 prints them in daN,
                                   ' rounded to a whole number.
                                   compila(ccP, "Resistenza caratteristica taglio ", "Rkv", Format(.VerificheMaxStandard.ResistenzaTaglio * 0.1, "0"), , , "daN")
                                   compila(ccP, "Resistenza di design a taglio", "Rdv", Format(.VerificheMaxStandard.ResistenzaDesignTaglio * 0.1, "0"), , , "daN")

                                   If .VerificheMaxStandard.TassoLavoroTaglio > 0 Then
                                       ' codVerificato is chosen when the ratio is at most 1 and codNonVerificato
                                       ' otherwise. The value goes to compila with the row.
                                       If .VerificheMaxStandard.TassoLavoroTaglio <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                       compila(ccP, "Verifica unitaria a taglio ", "ver", Format(.VerificheMaxStandard.TassoLavoroTaglio, "0.00"), anMaxSTD)
                                       compila(ccc, "Verifica unitaria a taglio ", "ver", Format(.VerificheMaxStandard.TassoLavoroTaglio, "0.00"), anMaxSTD)
                                   End If
                                   ' Each ratio row is written only when that ratio is positive.
                                   If .VerificheMaxStandard.TassoLavoroEstrazione > 0 Then
                                       If .VerificheMaxStandard.TassoLavoroEstrazione <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                       compila(ccP, "Verifica unitaria a estrazione", "ver", Format(.VerificheMaxStandard.TassoLavoroEstrazione, "0.00"), anMaxSTD)
                                       compila(ccc, "Verifica unitaria a estrazione", "ver", Format(.VerificheMaxStandard.TassoLavoroEstrazione, "0.00"), anMaxSTD)
                                   End If
                                   ' "(a <= 0 Or b <= 0) = False" means both ratios are positive,
                                   ' so the combined row appears only when shear and withdrawal
                                   ' both act.
                                   If (.VerificheMaxStandard.TassoLavoroTaglio <= 0 Or .VerificheMaxStandard.TassoLavoroEstrazione <= 0) = False Then
                                       If .VerificheMaxStandard.TassoLavoroCongiunto <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                       compila(ccP, "Verifica unitaria congiunta", "ver", Format(.VerificheMaxStandard.TassoLavoroCongiunto, "0.00"), anMaxSTD)
                                       compila(ccc, "Verifica unitaria congiunta", "ver", Format(.VerificheMaxStandard.TassoLavoroCongiunto, "0.00"), anMaxSTD)

                                   End If

                               Case materiali.legno

                                   compila(ccP, "Materiale sul lato ", , ferramentaStandardAngolare.Legno_.materiale)

                                   Dim numAng$ = ""
                                   ' Any other bracket count leaves numAng empty.
                                   Select Case ferramentaStandardAngolare.noAngolari
                                       Case 1S
                                           numAng = "su un lato"
                                       Case 2S
                                           numAng = "su due lati"
                                   End Select
                                   Select Case ferramentaStandardAngolare.AngolareA
                                       Case direzioneLamelle.montante
                                           compila(ccP, "Ancoraggio su montante (fibre verticali) ", , numAng)
                                       Case direzioneLamelle.traverso
                                           compila(ccP, "Ancoraggio su traverso (fibre orizzontali) ", , numAng)
                                   End Select
                                   compila(ccP, "Resistenza caratteristica taglio trasversale ", "Rko", Format(.VerificheMaxStandard.ResistenzaTaglioTrasv * 0.1, "0"), , , "daN")
                                   compila(ccP, "Resistenza caratteristica taglio assiale ", "Rkv", Format(.VerificheMaxStandard.ResistenzaTaglioLong * 0.1, "0"), , , "daN")
                                   compila(ccP, "Resistenza di design a taglio trasversale ", "Rdo", Format(.VerificheMaxStandard.ResistenzaDesignTaglioTrasv * 0.1, "0"), , , "daN")
                                   compila(ccP, "Resistenza di design a taglio assiale ", "Rad", Format(.VerificheMaxStandard.ResistenzaDesignTaglioLong * 0.1, "0"), , , "daN")

                                   If .VerificheMaxStandard.TassoLavoroTaglio > 0 Then
                                       If .VerificheMaxStandard.TassoLavoroTaglio <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                       compila(ccP, "Verifica unitaria a taglio ", "ver", Format(.VerificheMaxStandard.TassoLavoroTaglio, "0.00"), anMaxSTD)
                                       compila(ccc, "Verifica unitaria a taglio ", "ver", Format(.VerificheMaxStandard.TassoLavoroTaglio, "0.00"), anMaxSTD)
                                   End If
                                   If .VerificheMaxStandard.TassoLavoroEstrazione > 0 Then
                                       If .VerificheMaxStandard.TassoLavoroEstrazione <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                       compila(ccP, "Verifica unitaria a estrazione", "ver", Format(.VerificheMaxStandard.TassoLavoroEstrazione, "0.00"), anMaxSTD)
                                       compila(ccc, "Verifica unitaria a estrazione", "ver", Format(.VerificheMaxStandard.TassoLavoroEstrazione, "0.00"), anMaxSTD)
                                   End If
                                   If (.VerificheMaxStandard.TassoLavoroTaglio <= 0 Or .VerificheMaxStandard.TassoLavoroEstrazione <= 0) = False Then
                                       If .VerificheMaxStandard.TassoLavoroCongiunto <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                       compila(ccP, "Verifica unitaria congiunta", "ver", Format(.VerificheMaxStandard.TassoLavoroCongiunto, "0.00"), anMaxSTD)
                                       compila(ccc, "Verifica unitaria congiunta", "ver", Format(.VerificheMaxStandard.TassoLavoroCongiunto, "0.00"), anMaxSTD)

                                   End If
                           End Select
                       End With
                   Next
                   'disegno 
                   scheda.pbx_mini.Visible = True
                   scheda.pbx_mini.Image = Nothing
                   GestioneCalcoloStandard.DisegnaAngolareStd(1S, direzioneLamelleAng, scheda, Best1)

               Case tipoCalcoloLista.CalcolaMassimo, tipoCalcoloLista.RiCalcolaMassimo, tipoCalcoloLista.VerificaMassimo


                   Dim indConfMax As Short = Best1.Lato(1).indiceConfigurazioneAzioneMinima

                   compila(ccP, "DATI INGRESSO:", , , 2, True)
                   compila(ccP, "Classe di servizio", "cl", tornaClasseSer(ferramentaStandardAngolare.generali.classeServizio))
                   compila(ccP, "Durata carico dominante", "tq", tornaClasseCar(ferramentaStandardAngolare.generali.classeCarico))
                   compila(ccP, "coefficente kmod", "kmod", datiCalcolo.Kmod)

                   compila(ccP, "Taglio sul giunto", "T", frmt(ferramentaStandardAngolare.FTaglio * 0.1, 0, 0), , , "daN")
                   compila(ccP, "Sforzo normale sul giunto", "N", frmt(ferramentaStandardAngolare.FsforzoNormale * 0.1, 0, 0), , , "daN")
                   compila(ccP, "Tipo ancoraggio: ", "", Best1.Descrizione, 2, True)

                   Dim iGrupp As Short = 0

                   For iLato As Short = 1 To 2
                       compila(ccc, "LATO: " & iLato.ToString, , , 1, True)
                       ' Sides whose maximum configuration was not loaded get no detail rows,
                       ' although the summary still gets their "LATO" heading.
                       If Best1.Lato(iLato).configurazioneMax.caricata Then
                           compila(ccP, "", , , 1, True)
                           With Best1.Lato(iLato)

                               'INTESTAZIONI
                               compila(ccP, "Lato " & iLato.ToString & ": (" & avviso & ")", , , 2, True)
                               compila(ccP, "Elementi fissaggio: ", , .connettori.descrizione)
                               compila(ccP, "Resistenza ultima caratteristica", "fuk", .connettori.fuk, , , "N/mm²")
                               Dim nConnettori As String = "Numero di " & Best1.Lato(iLato).connettori.tipo.ToString & " della config. scelta"
                               compila(ccP, nConnettori, , .configurazioneMax.Dati.nCon)

                               Select Case ferramentaStandardAngolare.MaterialeLato(iLato)
                                   Case materiali.legno


                                       compila(ccP, "Materiale sul lato ", , ferramentaStandardAngolare.Legno_.materiale)

                                       Dim numAng$ = ""
                                       Select Case ferramentaStandardAngolare.noAngolari
                                           Case 1S
                                               numAng = "su un lato"
                                           Case 2S
                                               numAng = "su due lati"
                                       End Select
                                       Select Case ferramentaStandardAngolare.AngolareA
                                           Case direzioneLamelle.montante
                                               compila(ccP, "Ancoraggio su montante (fibre verticali) ", , numAng)
                                           Case direzioneLamelle.traverso
                                               compila(ccP, "Ancoraggio su traverso (fibre orizzontali) ", , numAng)
                                       End Select
                                       'VALORI ANCORANTE DI MAGGIORE SOLLECITAZIONE
                                       compila(ccP, "ELEMENTO PIU' SOLLECITATO: (connettore no. " & .configurazioneMax.indiceConnettore.ToString & ")", , , , False)
                                       'FT TAGLIO PIU' SOLLECITATO
                                       compila(ccP, "Forza taglio da tagliante ", "FTT", Format(.configurazioneMax.TaglioDaTaglioConnettore * 0.1, "0"), , , "daN")
                                       ' Angles stored in radians are converted to degrees with
                                       ' 180/π. For example, 0.5236 rad prints as 30.00°.
                                       compila(ccP, "Angolo con le fibre ", "αFTT", Format(.configurazioneMax.AngoloTaglioDaTaglioConnettore * 180 / Math.PI, "0.00"), , , "°")
                                       'FT TAGLIO DA MOMENTO
                                       compila(ccP, "Forza taglio da momento ", "FTM", Format(.configurazioneMax.TaglioDaMomentoConnettore * 0.1, "0"), , , "daN")
                                       compila(ccP, "Angolo con le fibre ", "αFTM", Format(.configurazioneMax.AngoloTaglioDaMomentoConnettore * 180 / Math.PI, "0.00"), , , "°")
                                       'FT TOTALE SU CONNETTORE
                                       compila(ccP, "Forza totale taglio su elemento più sollecitato ", "FT", Format(.configurazioneMax.TaglioMaxConnettore * 0.1, "0"), , , "daN")
                                       compila(ccP, "Angolo con le fibre forza taglio ", "αFT", Format(.configurazioneMax.angoloTaglioConnettore, "0.00"), , , "°")
                                       'FE sFORZO DI ESTRAZIONE
                                       compila(ccP, "Forza estrazione su elemento più sollecitato ", "FE", Format(.configurazioneMax.EstrazioneMaxConnettore * 0.1, "0"), , , "daN")

                                       'VERIFICHE
                                       compila(ccP, "", "", "", 1, False)
                                       compila(ccP, "Resistenza di design a taglio ", "Rvd", Format(.configurazioneMax.connettore.Rdtag * 0.1, "0"), , , "daN")
                                       compila(ccP, "Resistenza di design a estrazione ", "Rad", Format(.configurazioneMax.connettore.Rdtraz * 0.1, "0"), , , "daN")


                                       If .configurazioneMax.tassoLavoroTaglioConnettore > 0 Then
                                           If .configurazioneMax.tassoLavoroTaglioConnettore <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                           compila(ccP, "Verifica unitaria a taglio", "ver", Format(.configurazioneMax.tassoLavoroTaglioConnettore, "0.00"), anMaxSTD)
                                           compila(ccc, "Verifica unitaria a taglio", "ver", Format(.configurazioneMax.tassoLavoroTaglioConnettore, "0.00"), anMaxSTD)
                                       End If
                                       If .configurazioneMax.tassoLavoroEstrazioneConnettore > 0 Then
                                           If .configurazioneMax.tassoLavoroEstrazioneConnettore <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                           compila(ccP, "Verifica unitaria a estrazione", "ver", Format(.configurazioneMax.tassoLavoroEstrazioneConnettore, "0.00"), anMaxSTD)
                                           compila(ccc, "Verifica unitaria a estrazione", "ver", Format(.configurazioneMax.tassoLavoroEstrazioneConnettore, "0.00"), anMaxSTD)
                                       End If

                                       ' Here the combined row is skipped when either ratio is
                                       ' exactly zero, so a negative ratio would still produce it.
                                       If (.configurazioneMax.tassoLavoroTaglioConnettore = 0 Or .configurazioneMax.tassoLavoroEstrazioneConnettore = 0) = False Then
                                           If .configurazioneMax.tassoLavoroCongiuntoConnettore <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                           compila(ccP, "Verifica unitaria congiunta", "ver", Format(.configurazioneMax.tassoLavoroCongiuntoConnettore, "0.00"), anMaxSTD)
                                           compila(ccc, "Verifica unitaria congiunta", "ver", Format(.configurazioneMax.tassoLavoroCongiuntoConnettore, "0.00"), anMaxSTD)

                                       End If


                                   Case materiali.ca
                                       compila(ccP, "Materiale sul lato ", , "Calcestruzzo C25/30")
                                       'VALORI ANCORANTE DI MAGGIORE SOLLECITAZIONE
                                       compila(ccP, "ELEMENTO PIU' SOLLECITATO: (connettore no. " & .configurazioneMax.indiceConnettore.ToString & ")", , , , False)
                                       'FT TAGLIO PIU' SOLLECITATO
                                       compila(ccP, "Forza taglio da tagliante ", "FTT", Format(.configurazioneMax.TaglioDaTaglioConnettore * 0.1, "0"), , , "daN")
                                       compila(ccP, "Angolo con le fibre ", "αFTT", Format(.configurazioneMax.AngoloTaglioDaTaglioConnettore * 180 / Math.PI, "0.00"), , , "°")
                                       'FT TAGLIO DA MOMENTO
                                       compila(ccP, "Forza taglio da momento ", "FTM", Format(.configurazioneMax.TaglioDaMomentoConnettore * 0.1, "0"), , , "daN")
                                       compila(ccP, "Angolo con le fibre ", "αFTM", Format(.configurazioneMax.AngoloTaglioDaMomentoConnettore * 180 / Math.PI, "0.00"), , , "°")
                                       'FT TOTALE SU CONNETTORE
                                       compila(ccP, "Forza totale taglio su elemento più sollecitato ", "FT", Format(.configurazioneMax.TaglioMaxConnettore * 0.1, "0"), , , "daN")
                                       compila(ccP, "Angolo con le fibre forza taglio ", "αFT", Format(.configurazioneMax.angoloTaglioConnettore, "0.00"), , , "°")
                                       compila(ccP, "Forza estrazione su elemento più sollecitato ", "FE", Format(.configurazioneMax.EstrazioneMaxConnettore * 0.1, "0"), , , "daN")

                                       compila(ccP, "", "", "", 2, False)
                                       'Verifiche
                                       compila(ccP, "Resistenza di design a taglio ", "Rvd", Format(.configurazioneMax.connettore.Rdtag * 0.1, "0"), , , "daN")
                                       compila(ccP, "Resistenza di design a estrazione ", "Rad", Format(.configurazioneMax.connettore.Rdtraz * 0.1, "0"), , , "daN")


                                       If .configurazioneMax.tassoLavoroTaglioConnettore > 0 Then
                                           If .configurazioneMax.tassoLavoroTaglioConnettore <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                           compila(ccP, "Verifica unitaria a taglio", "ver", Format(.configurazioneMax.tassoLavoroTaglioConnettore, "0.00"), anMaxSTD)
                                           compila(ccc, "Verifica unitaria a taglio", "ver", Format(.configurazioneMax.tassoLavoroTaglioConnettore, "0.00"), anMaxSTD)
                                       End If
                                       If .configurazioneMax.tassoLavoroEstrazioneConnettore > 0 Then
                                           If .configurazioneMax.tassoLavoroEstrazioneConnettore <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                           compila(ccP, "Verifica unitaria a estrazione", "ver", Format(.configurazioneMax.tassoLavoroEstrazioneConnettore, "0.00"), anMaxSTD)
                                           compila(ccc, "Verifica unitaria a estrazione", "ver", Format(.configurazioneMax.tassoLavoroEstrazioneConnettore, "0.00"), anMaxSTD)
                                       End If

                                       If (.configurazioneMax.tassoLavoroTaglioConnettore = 0 Or .configurazioneMax.tassoLavoroEstrazioneConnettore = 0) = False Then
                                           If .configurazioneMax.tassoLavoroCongiuntoConnettore <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                           compila(ccP, "Verifica unitaria congiunta", "ver", Format(.configurazioneMax.tassoLavoroCongiuntoConnettore, "0.00"), anMaxSTD)
                                           compila(ccc, "Verifica unitaria congiunta", "ver", Format(.configurazioneMax.tassoLavoroCongiuntoConnettore, "0.00"), anMaxSTD)

                                       End If

                               End Select
                           End With

                           'VERIFICHE DELLA ANGOLARE IN ACCIAIO
                           If iLato = 1 Then
                               If datiCalcolo.Fz > 0S Then
                                   compila(ccP, "Sezione trasversale angolare ", "Aa", Format(Best1.Lato(iLato).areaAcciaio, "0"), , , "mmq")
                                   compila(ccP, "Sezione trasversale netta angolare ", "Anet", Format(Best1.Lato(iLato).AreaNettaAcciaio, "0"), , , "mmq")
                                   'scrive e stampa a schermo le verifiche dell'angolare
                                   compila(ccP, "", , , 2)
                                   compila(ccP, "Resistenza di design a trazione ", "Rtd", Format(Best1.Lato(iLato).resistenzaAcciaio * 0.1, "0"), , , "daN")
                                   If Best1.Lato(iLato).VerificaAcciaioAngolare <= 1 Then anMaxSTD = codVerificato Else anMaxSTD = codNonVerificato
                                   compila(ccP, "Verifica acciaio angolare", "ver", Format(Best1.Lato(iLato).VerificaAcciaioAngolare, "0.00"), anMaxSTD)
                                   compila(ccc, "Verifica acciaio angolare", "ver", Format(Best1.Lato(iLato).VerificaAcciaioAngolare, "0.00"), anMaxSTD)

                               End If
                           End If
                       End If

                   Next
           End Select


           ' After the report rows: the full report goes to dgw_risultati and the summary to
           ' dgw_RisSint, the result and graphic tabs are selected, and the current main image is
           ' stored. DXF export is then enabled for this result.
           scheda.lbl_allert.Visible = False
           scheda.dgw_RisSint.Height = 130



           'scrive sulla tabella standard
           Dim datiST() As String = {"Descrizione", "", "", ""}
           ' Four column widths in pixels, matching the four header entries of datiST.
           Dim larghezzeColonneDGWST() As Short = {300, 60, 150, 110}
           abilitaStampa = True
           Utilità.scriveSuDGWJoint(scheda.dgw_risultati, ccP, datiST, larghezzeColonneDGWST)
           scheda.Tab_ris.SelectedIndex = 2
           'PER GRAFICO
           scheda.Tab_graph.SelectedIndex = 2
           immagineAngolareSTD.immagine = scheda.pbx_principale.Image
           immagineAngolareSTD.scala = 1
           'esporta dati
           UltimoOut = ccP

           Dim datiSub() As String = {"", "", "", ""}
           Dim larghezzeColonneDGWSub() As Short = {300, 60, 60, 110}
           Utilità.scriveSuDGWJoint(scheda.dgw_RisSint, ccc, datiSub, larghezzeColonneDGWSub)

           UltimoOutSint = ccc


           'esportazione DXF possibile
           scheda.btn_esportaDXF_1.Enabled = True
           rigeneraDisegnoAngolare = True

       Catch
           MessageBox.Show("Errore di calcolo")
           calcoloEseguitoJoint = tipoCalcoloJoint.none
           rigeneraDisegnoAngolare = False
           Return False
       End Try

       ' Not reached after the Catch, which returns False and also sets
       ' calcoloEseguitoJoint = none and rigeneraDisegnoAngolare = False.
       Return True
   End Function

   ''' <summary>
   ''' Rebuilds the 12-column hole detail grid with one row per side-1 hole. Each row shows the hole
   ''' index, its position, the total shear and its angle, whether it is active, and why it was
   ''' excluded. The data is read from ferramentaStandardAngolare.Fori(1), which calcolaAngolari has
   ''' just filled.
   ''' </summary>
   Sub scriveSuSpecialiAngolareStandard(scheda As FormJoint, Archivio As dati_ferramentaStandardAngolari)
       Dim ColoreINATTIVOSfondo As Color = Color.DarkSlateGray
       Dim ColoreSfondo As Color = Color.Black
       Dim fs As New Font("Arial", 5)
       Dim styleH0 As New DataGridViewCellStyle
       styleH0.ForeColor = Color.White
       styleH0.BackColor = Color.DarkSlateGray
       Dim styleH As New DataGridViewCellStyle
       styleH.ForeColor = Color.Black
       styleH.BackColor = Color.LightSkyBlue
       Dim sty0 As New DataGridViewCellStyle
       sty0.ForeColor = Color.Black
       sty0.BackColor = Color.FromArgb(170, 192, 235)
       Dim sty1 As New DataGridViewCellStyle
       sty1.ForeColor = ColoreSfondo
       sty1.BackColor = Color.FromArgb(135, 215, 170)
       Dim sty2 As New DataGridViewCellStyle
       sty2.ForeColor = Color.White
       sty2.BackColor = Color.DarkRed
       Dim styleH1 As New DataGridViewCellStyle
       styleH1.ForeColor = Color.LightSkyBlue
       styleH1.BackColor = Color.FromArgb(50, 50, 50)
       Dim styST As New DataGridViewCellStyle
       styST.ForeColor = Color.White
       styST.BackColor = Color.Black

       With scheda.DGW_speciali_1
           ' Clearing the columns also drops all rows, so each call starts from an empty grid.
           .Columns.Clear()            'definizione colonne
           .Columns.Add("col0", "Connettore")
           .Columns(0).Width = 60
           .Columns.Add("col1", "x,y")
           .Columns(1).Width = 60
           .Columns(1).ReadOnly = True
           .Columns.Add("col2", "Taglio")
           .Columns(2).Width = 60
           .Columns(2).ReadOnly = True
           .Columns.Add("col3", "α")
           .Columns(3).Width = 60
           .Columns(3).ReadOnly = True
           .Columns.Add("col4", "Estraz.")
           .Columns(4).Width = 60
           .Columns(4).ReadOnly = True
           .Columns.Add("col5", "attivo")
           .Columns(5).Width = 60
           .Columns(5).ReadOnly = True
           .Columns.Add("col6", "dettagli")
           .Columns(6).Width = 200
           .Columns(6).ReadOnly = True

           .Columns.Add("col7", "-")
           .Columns(7).Width = 60
           .Columns(7).ReadOnly = True

           .Columns.Add("col8", "-")
           .Columns(8).Width = 60
           .Columns(8).ReadOnly = True

           .Columns.Add("col9", "-")
           .Columns(9).Width = 60
           .Columns(9).ReadOnly = True

           .Columns.Add("col10", "-")
           .Columns(10).Width = 60
           .Columns(10).ReadOnly = True

           .Columns.Add("col11", "-")
           .Columns(11).Width = 60
           .Columns(11).ReadOnly = True

           ' Rows are cleared so that row i is always the row added for hole i in the loop below.
           .Rows.Clear()
           .ColumnHeadersDefaultCellStyle = styST
       End With


       Dim datiT(11) As String
       With ferramentaStandardAngolare.Fori(1)

           'COMPLETA LE INFORMAZIONI SUL DETTAGLIO DEI FORI
           For i As Integer = 0 To .noFori - 1

               Dim stH As DataGridViewCellStyle = styleH.Clone
               Dim st As DataGridViewCellStyle = styleH0.Clone
               Dim stL As DataGridViewCellStyle = sty0.Clone

               ' The cell fonts take fs.Height, the line spacing of the 5-point Arial font, as
               ' their size.
               stH.Font = New Font(fs.Name, fs.Height, FontStyle.Bold)
               st.Font = New Font(fs.Name, fs.Height, FontStyle.Regular)
               stL.Font = New Font(fs.Name, fs.Height, FontStyle.Regular)

               ' The index is padded to two digits, so hole 3 shows as "03". The angle is
               ' converted to degrees with rad_DEG, and the withdrawal column is left blank.
               datiT(0) = Format(i, "00")
               datiT(1) = Format(.CaratteristicheFori(i).xy.X, "0") & "," & _
                         Format(.CaratteristicheFori(i).xy.Y, "0")
               datiT(2) = Format(.CaratteristicheFori(i).forze.forzaTot, "0")
               datiT(3) = Format(.CaratteristicheFori(i).forze.angoloForzaTot * rad_DEG, "0.00")
               datiT(4) = ""
               datiT(5) = .CaratteristicheFori(i).attivo.ToString
               ' For excluded holes this shows the last recorded reason: the edge shortfall, a
               ' spacing shortfall, or the conflicting hole prefixed by creaListaForiAttivabili.
               datiT(6) = .CaratteristicheFori(i).ValoriNonAttivi

               datiT(7) = "-"
               datiT(8) = "-"
               datiT(9) = "-"
               datiT(10) = "-"
               datiT(11) = "-"

               scheda.DGW_speciali_1.Rows.Add(datiT)
               scheda.DGW_speciali_1.Rows(i).Cells(0).Style = stH
               scheda.DGW_speciali_1.Rows(i).Cells(1).Style = st
               scheda.DGW_speciali_1.Rows(i).Cells(2).Style = st
               scheda.DGW_speciali_1.Rows(i).Cells(3).Style = st
               scheda.DGW_speciali_1.Rows(i).Cells(4).Style = st
               scheda.DGW_speciali_1.Rows(i).Cells(5).Style = st
               scheda.DGW_speciali_1.Rows(i).Cells(6).Style = st
               scheda.DGW_speciali_1.Rows(i).Cells(7).Style = st

               ' Cells 8 to 10 get the lighter style, and cell 11 keeps the grid default.
               scheda.DGW_speciali_1.Rows(i).Cells(8).Style = stL
               scheda.DGW_speciali_1.Rows(i).Cells(9).Style = stL
               scheda.DGW_speciali_1.Rows(i).Cells(10).Style = stL

           Next
       End With 'fori lato 1

   End Sub

   'DETERMINA I PUNTI RITENUTI DI INCASTRO
   Function determinaCaratteristicheAncoranti(tmpF As dati_ferramentaStandardAngolari, fori As datiInsiemeFori, dConnettori As Single) As datiInsiemeFori
       ' Works out the minimum distances for each hole from the angle of its total force, then
       ' excludes holes too close to the lower edge. It records which pairs of holes are far
       ' enough apart and keeps the longest compatible set found by greedy passes. Montante and
       ' traverso swap the mapping of a1 to a4, but in both cases a1 goes to the spacing along the
       ' fibres, matching the fibre direction set in calcolaAngolari.
       For i As Integer = 0 To fori.noFori - 1
           Dim beta As Single
           Dim distanzeDaiForzacontrofibre As distanze.distanze_minime
           beta = fori.CaratteristicheFori(i).forze.angoloForzaTot

           distanzeDaiForzacontrofibre = distanze.tornaDistanze(tipoFerramenta.ChiodoAderenzaMigliorata, _
           materiali.legno, tmpF.Legno_.rk, materiali.acciaio, dConnettori, beta, distanze.uscenteBordo.angolo270, distanze.uscenteTesta.angolo0)


           Select Case tmpF.AngolareA
               Case direzioneLamelle.montante
                   fori.CaratteristicheFori(i).forze.dminBordoInf = distanzeDaiForzacontrofibre.a3
                   fori.CaratteristicheFori(i).forze.dminForiX = distanzeDaiForzacontrofibre.a2
                   fori.CaratteristicheFori(i).forze.dminForiY = distanzeDaiForzacontrofibre.a1
               Case direzioneLamelle.traverso
                   fori.CaratteristicheFori(i).forze.dminBordoInf = distanzeDaiForzacontrofibre.a4
                   fori.CaratteristicheFori(i).forze.dminForiX = distanzeDaiForzacontrofibre.a1
                   fori.CaratteristicheFori(i).forze.dminForiY = distanzeDaiForzacontrofibre.a2

           End Select
       Next

       ' Resets every hole to active with no reasons, so each run starts clean.
       For i As Integer = 0 To fori.noFori - 1
           fori.CaratteristicheFori(i).ValoriNonAttivi = ""
           fori.CaratteristicheFori(i).noValoriNonAttivi = 0S
           fori.CaratteristicheFori(i).attivo = True
       Next

       'controlla bordo giusto
       For i As Integer = 0 To fori.noFori - 1
           If Math.Round(fori.CaratteristicheFori(i).xy.Y, 1) < Math.Round(fori.CaratteristicheFori(i).forze.dminBordoInf, 1) Then
               fori.CaratteristicheFori(i).attivo = False
               fori.CaratteristicheFori(i).noValoriNonAttivi = 1
               fori.CaratteristicheFori(i).ValoriNonAttivi = "Bordo: " & Format(fori.CaratteristicheFori(i).xy.Y, "0") & "<" & Format(fori.CaratteristicheFori(i).forze.dminBordoInf, "0")
           End If
       Next

       'controlla distanza da altri fori
       For i As Integer = 0 To fori.noFori - 1
           fori.CaratteristicheFori(i).noAltriAttivi = 0S 'prevista

           ' Holes already excluded by the edge check keep noAltriAttivi at 0 and leave their pair
           ' flags at the default False.
           If fori.CaratteristicheFori(i).attivo Then
               For j As Integer = 0 To fori.CaratteristicheFori(i).noAltriFori - 1
                   Dim iAltroForo As Short = fori.CaratteristicheFori(i).DaAltriFori(j).indiceForo

                   If fori.CaratteristicheFori(i).DaAltriFori(j).dx >= fori.CaratteristicheFori(i).forze.dminForiX Or _
                                       fori.CaratteristicheFori(i).DaAltriFori(j).dy >= fori.CaratteristicheFori(i).forze.dminForiY Or _
                                       fori.CaratteristicheFori(i).DaAltriFori(j).distanza >= _
                                       Math.Sqrt(fori.CaratteristicheFori(i).forze.dminForiX ^ 2 + fori.CaratteristicheFori(i).forze.dminForiY ^ 2) Then
                       fori.CaratteristicheFori(i).noAltriAttivi += 1S
                       fori.CaratteristicheFori(i).DaAltriFori(j).attivo = True
                   Else
                       fori.CaratteristicheFori(i).DaAltriFori(j).attivo = False
                       fori.CaratteristicheFori(i).noValoriNonAttivi += 1S
                       ' The reason text is replaced, not appended, so only the last failing pair
                       ' is shown. The leading number is the packed position j, not the other
                       ' hole's index.
                       fori.CaratteristicheFori(i).ValoriNonAttivi = j.ToString & ":dx " & Format(fori.CaratteristicheFori(i).DaAltriFori(j).dx, "0") & "<" & Format(fori.CaratteristicheFori(i).forze.dminForiX, "0") & "dy " & Format(fori.CaratteristicheFori(i).DaAltriFori(j).dy, "0") & "<" & Format(fori.CaratteristicheFori(i).forze.dminForiY, "0") & " - "
                   End If
               Next
           End If
       Next

       'ATTIVA I FORI TRA QUELLI ATTIVABILI
       Dim indice() As Short = Nothing
       Dim iFori() As Short = Nothing
       ' Pairs each hole's count of compatible neighbours with its index so that the holes can be
       ' ordered by that count.
       ReDim iFori(fori.noFori - 1), indice(fori.noFori - 1)

       For i As Integer = 0 To fori.noFori - 1
           iFori(i) = fori.CaratteristicheFori(i).noAltriAttivi
           indice(i) = i
       Next
       ' Array.Sort orders the indices along with their counts, and the two reversals give
       ' descending order. Example: counts [2,3,1] give the index order [1,0,2]. Array.Sort does
       ' not guarantee the order of equal counts.
       Array.Sort(iFori, indice)
       Array.Reverse(iFori)
       Array.Reverse(indice)

       'lista indici foriattivabili
       Dim listaFori() As strutturaVettoriIndici = Nothing
       Dim conta As Short = -1
       Dim iSOLAAbile As Short = -1
       Dim maxForiAttivati As Short = -1

       ' Each active hole, in that order, serves in turn as the seed of a greedy list. The strict
       ' comparison keeps the first list that reaches the largest size. If no hole is active,
       ' listaFori stays Nothing and the access below throws, and calcolaAngolari's Catch handles
       ' it.
       For i As Integer = 0 To fori.noFori - 1
           Dim [iF] As Short = indice(i)
           If fori.CaratteristicheFori([iF]).attivo Then
               'inzializza numero di elementi della lista
               conta += 1S
               ReDim Preserve listaFori(conta)
               'costruisce lista maxFori
               listaFori(conta).VettoreIndiciAttivi = creaListaForiAttivabili_SOLOINDICI(fori, indice, i)
               'salva le dimensioni del vettore restituito
               listaFori(conta).numeroIndiciAttivi = listaFori(conta).VettoreIndiciAttivi.Length
               'CONTA TRA LE CONFIGURAZIONI PER ATTIVARE LA PIU' GRANDE
               If maxForiAttivati < listaFori(conta).numeroIndiciAttivi Then
                   maxForiAttivati = listaFori(conta).numeroIndiciAttivi
                   iSOLAAbile = conta
               End If
           End If
       Next

       'CREA LA LISTA DI FORI ATTIVABILI SU CUI TESTARE LE CONFIGURAZIONI
       creaListaForiAttivabili(fori, indice, CShort(Array.IndexOf(indice, listaFori(iSOLAAbile).VettoreIndiciAttivi(0))))
       'CARICA NELLA STRUTTURA LA LISTA DI FORI MAGGIORE
       fori.VettoreIndiciAttivi = listaFori(iSOLAAbile).VettoreIndiciAttivi
       fori.numeroIndiciAttivi = listaFori(iSOLAAbile).numeroIndiciAttivi

       Return fori

   End Function

   ''' <summary>
   ''' Greedy pass from one starting position. It walks the holes in the sorted order and accepts
   ''' each active hole whose pair flags toward all already accepted holes are True. A rejected hole
   ''' loses attivo, and its reason text is prefixed with "Foro n ||" for the conflicting hole.
   ''' indiceIniziale is a position in indiciValiditàFori, not a hole index.
   ''' </summary>
   Sub creaListaForiAttivabili(tmpFori As datiInsiemeFori, indiciValiditàFori() As Short, indiceIniziale As Short)

       ReDim tmpFori.VettoreIndiciAttivi(0)
       tmpFori.numeroIndiciAttivi = 1

       tmpFori.VettoreIndiciAttivi(0) = indiciValiditàFori(indiceIniziale)
       Dim indice As Short
       Dim iAltroForo As Short

       For i As Integer = 0 To tmpFori.noFori - 1
           If Not i = indiceIniziale Then
               indice = indiciValiditàFori(i)
               If tmpFori.CaratteristicheFori(indice).attivo Then
                   ' A candidate is checked only against the holes accepted so far. DaAltriFori is
                   ' searched by indiceForo because its entries are packed.
                   For j As Integer = 0 To tmpFori.numeroIndiciAttivi - 1
                       iAltroForo = tmpFori.VettoreIndiciAttivi(j)
                       For k As Integer = 0 To tmpFori.CaratteristicheFori(indice).noAltriFori - 1
                           If tmpFori.CaratteristicheFori(indice).DaAltriFori(k).indiceForo = iAltroForo Then
                               If Not tmpFori.CaratteristicheFori(indice).DaAltriFori(k).attivo Then
                                   tmpFori.CaratteristicheFori(indice).attivo = False
                                   tmpFori.CaratteristicheFori(indice).ValoriNonAttivi = _
                                       "Foro " & Format(iAltroForo, "0") & " || " & _
                                       tmpFori.CaratteristicheFori(indice).ValoriNonAttivi
                               End If
                           End If
                       Next
                   Next
               End If

               If tmpFori.CaratteristicheFori(indice).attivo Then
                   tmpFori.numeroIndiciAttivi += 1S
                   ReDim Preserve tmpFori.VettoreIndiciAttivi(tmpFori.numeroIndiciAttivi - 1)
                   tmpFori.VettoreIndiciAttivi(tmpFori.numeroIndiciAttivi - 1) = indice
               End If
           End If
       Next

   End Sub

   ''' <summary>
   ''' Same greedy selection as creaListaForiAttivabili, but it works on a local copy of the attivo
   ''' flags, so the holes themselves are not changed, and it returns just the accepted indices.
   ''' Example: order [1,0,2], starting position 0, hole 0 compatible with 1 and hole 2 not
   ''' compatible with 0: the result is [1,0].
   ''' </summary>
   Function creaListaForiAttivabili_SOLOINDICI(tmpFori As datiInsiemeFori, indici() As Short, indiceIniziale As Short)

       Dim attivi() As Boolean
       ReDim attivi(tmpFori.noFori - 1)
       For i As Integer = 0 To tmpFori.noFori - 1
           attivi(i) = tmpFori.CaratteristicheFori(i).attivo
       Next

       Dim out() As Short : ReDim out(0)
       Dim c As Short = 1S
       out(0) = indici(indiceIniziale)
       Dim indice As Short
       Dim iAltroForo As Short

       For i As Integer = 0 To tmpFori.noFori - 1
           If Not i = indiceIniziale Then
               indice = indici(i)
               If tmpFori.CaratteristicheFori(indice).attivo Then
                   ' Only the candidate's own pair flags are consulted, that is, its own minimum
                   ' spacing.
                   For j As Integer = 0 To c - 1
                       iAltroForo = out(j)
                       For k As Integer = 0 To tmpFori.CaratteristicheFori(indice).noAltriFori - 1
                           Dim noAltroF As Short = tmpFori.CaratteristicheFori(indice).DaAltriFori(k).indiceForo
                           If noAltroF = iAltroForo Then
                               If Not tmpFori.CaratteristicheFori(indice).DaAltriFori(k).attivo Then
                                   attivi(indice) = False
                               End If
                           End If
                       Next
                   Next
               End If

               If attivi(indice) Then
                   c += 1S
                   ReDim Preserve out(c - 1)
                   out(c - 1) = indice
               End If
           End If
       Next

       Return out
   End Function


   ''' <summary>
   ''' Copies the library's per-connector results into the hole records by position i, so connector
   ''' i must be hole i. The shear parts from the X and Y directions go into forzaT and forzaN, the
   ''' moment part into forzaM, and the total into forzaTot. The group centre and polar data are
   ''' copied as well.
   ''' </summary>
   Function AttribuisceSollecitazioni(fori As datiInsiemeFori, _
                             SforzoNormale As Single, _
                             Taglio As Single, _
                             cc As RitegniExc.DaticonfigurazioniValide) As datiInsiemeFori

       For i As Integer = 0 To fori.noFori - 1
           fori.CaratteristicheFori(i).forze.forzaT = cc.connettore(i).taglioDataglioX
           fori.CaratteristicheFori(i).forze.angoloForzaT = cc.connettore(i).angoloTDTX
           fori.CaratteristicheFori(i).forze.forzaN = cc.connettore(i).taglioDataglioY
           fori.CaratteristicheFori(i).forze.angoloForzaN = cc.connettore(i).angoloTDTY

           fori.CaratteristicheFori(i).forze.forzaM = cc.connettore(i).taglioDaMomentoY
           fori.CaratteristicheFori(i).forze.angoloForzaM = cc.connettore(i).angoloTDMY

           fori.CaratteristicheFori(i).angDaG = cc.connettore(i).angG

           fori.CaratteristicheFori(i).forze.forzaTot = cc.connettore(i).taglioTotale
           fori.CaratteristicheFori(i).forze.angoloForzaTot = cc.connettore(i).angoloTtot
       Next
       ' G and Jp are copied from the library's Grot and Jprot results rather than recomputed with
       ' calcolaGF and CalcolaJPF.
       fori.G.X = cc.Grot.X
       fori.G.Y = cc.Grot.Y
       fori.Jp.angolo = cc.Jprot.angolo
       fori.Jp.distMax = cc.Jprot.distMax
       fori.Jp.JP = cc.Jprot.JP

       Return fori
   End Function

   ''' <summary>
   ''' Centroid of the holes as the mean of their coordinates. Example: (0,0), (20,0), (0,30) give X
   ''' = 20/3 ≈ 6.67 and Y = 10. Any exception leaves (0,0).
   ''' </summary>
   Function calcolaGF(fori As datiInsiemeFori) As Point
       Dim gF As Point
       Try
           Dim j As Short
           Dim ag!, bg!
           For j = 0 To fori.noFori - 1
               ag = ag + fori.CaratteristicheFori(j).xy.X
               bg = bg + fori.CaratteristicheFori(j).xy.Y
           Next
           gF.X = ag / fori.noFori
           gF.Y = bg / fori.noFori

       Catch
           gF.X = 0S
           gF.Y = 0S
       End Try
       Return gF

   End Function

   ''' <summary>
   ''' fori.G must already hold the group centre. Each hole adds distance² to JP. Example: G (0,0)
   ''' and hole (3,4) give distance 5 and add 25. For the farthest hole, angolo = Atan2(dx, dy) in
   ''' radians, measured from the Y axis, and the absolute offsets keep it between 0 and π/2. For
   ''' (3,4) that is about 0.6435. A tie on the maximum distance keeps the first hole.
   ''' </summary>
   Function CalcolaJPF(fori As datiInsiemeFori) As datiJP

       Dim i As Short
       Dim JP!, distMax!, angolo!, distanza!
       JP = 0.0!
       distMax = 0.0!
       angolo = 0

       For i = 0 To fori.noFori - 1
           distanza = distanzaFRA(fori.G, fori.CaratteristicheFori(i).xy)
           If distMax < distanza Then
               distMax = distanza
               Dim dx!, dy!
               dx = Math.Abs(fori.CaratteristicheFori(i).xy.X - fori.G.X)
               dy = Math.Abs(fori.CaratteristicheFori(i).xy.Y - fori.G.Y)
               angolo = (Math.Atan2(dx, dy))
           End If
           JP = JP + distanza ^ 2
       Next

       Dim JPF As datiJP
       JPF.distMax = distMax
       JPF.JP = JP
       JPF.angolo = angolo

       Return JPF

   End Function

   ''' <summary>
   ''' Loads the DXF outline of one bracket side and copies its polylines, lines and circles into a
   ''' drawing database, with layers mapped through controllaLayer. It optionally labels the holes
   ''' and adds filled red circles for the selected holes. The drawing object and its database are
   ''' kept in disegnoAngolare and DBelementiAngolare, and the zoomed image is returned. If the file
   ''' cannot be opened, a message is shown and Nothing is returned.
   ''' </summary>
   Function GraficaAngolare(lato As RitegniExc.lati, _
                            pbx As PictureBox, _
                            foriChiodati As datiGraficaFori, _
                            fori() As datiCaratteristicheFori, _
                          Optional evidenziaAttivi As Boolean = True, _
                          Optional scriveIndici As tipoScritturaIdici = tipoScritturaIdici.none) As Image


       Dim a_ As String = Dir_supporto & ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.FileDxfLato(lato)
       Dim aa As dxfRead
       Try
           aa = New dxfRead(a_, False)
           If aa.apribile = False Then
               MessageBox.Show("File non accessibile! (forse aperto da altra applicazione)")
               Return Nothing
           End If
       Catch
           MessageBox.Show("File non accessibile! (forse aperto da altra applicazione)")
           Return Nothing
       End Try

       aa.Apri()
       Dim rend As Disegna.entitàDisegno
       With rend
           .npolilinee = aa.entità.npolilinee
           ' All entity arrays are 1-based: element 0 is allocated but not filled, and the loops
           ' run from 1 to the count.
           ReDim .Polilinee(.npolilinee)
           For k1 As Integer = 1 To .npolilinee
               With .Polilinee(k1)
                   .lati = aa.entità.Polilinee(k1).lati
                   .layer = UtilitaDisegno.controllaLayer(aa.entità.Polilinee(k1).layer, _
                                   GestioneCalcoloStandard.layerAngolare)
                   .z = aa.entità.Polilinee(k1).z
                   ReDim .ini(.lati)
                   ' Vertex 0 receives the source's last vertex ini(lati), so each copied polyline
                   ' starts from its closing point.
                   .ini(0).x = aa.entità.Polilinee(k1).ini(.lati).x
                   .ini(0).y = aa.entità.Polilinee(k1).ini(.lati).y
                   .ini(0).z = aa.entità.Polilinee(k1).ini(.lati).z
                   For k2 As Integer = 1 To .lati
                       .ini(k2).x = aa.entità.Polilinee(k1).ini(k2).x
                       .ini(k2).y = aa.entità.Polilinee(k1).ini(k2).y
                       .ini(k2).z = aa.entità.Polilinee(k1).ini(k2).z
                   Next

               End With
           Next

           .nlinee = aa.entità.nlinee
           ReDim .linee(.nlinee)
           For k1 As Integer = 1 To .nlinee
               With .linee(k1)
                   .ini.x = aa.entità.linee(k1).ini.x
                   .ini.y = aa.entità.linee(k1).ini.y
                   .ini.z = aa.entità.linee(k1).ini.z
                   .fin.x = aa.entità.linee(k1).fin.x
                   .fin.y = aa.entità.linee(k1).fin.y
                   .fin.z = aa.entità.linee(k1).fin.z
                   .layer = UtilitaDisegno.controllaLayer(aa.entità.linee(k1).layer, _
                               GestioneCalcoloStandard.layerAngolare)
               End With

           Next
           .ncerchi = aa.entità.ncerchi
           ReDim .Cerchi(.ncerchi)

           'copia database fori%
           With foriGrafica    'passaggio redditizio per passare al disegno i dati delle coordinate foro in DB effimero in Gestione calcolo standard
               .nFori = aa.entità.ncerchi
               ' foriGrafica is filled with one entry per DXF circle, using the same 1-based index
               ' as Cerchi. raggioFori ends up holding the radius of the last circle.
               ReDim .coordinateFinestraFori(.nFori)
               ReDim .selezionato(.nFori)
           End With


           For k1 As Integer = 1 To .ncerchi
               With .Cerchi(k1)
                   .Raggio = aa.entità.Cerchi(k1).Raggio
                   .layer = UtilitaDisegno.controllaLayer(aa.entità.Cerchi(k1).layer, _
                               GestioneCalcoloStandard.layerAngolare)

                   .cen.x = aa.entità.Cerchi(k1).cen.x
                   .cen.y = aa.entità.Cerchi(k1).cen.y
                   .cen.z = aa.entità.Cerchi(k1).cen.z

                   'passa informazioni disegno fori al database creato rispetto al singolo foro
                   With foriGrafica
                       .raggioFori = aa.entità.Cerchi(k1).Raggio
                       .coordinateFinestraFori(k1).X = aa.entità.Cerchi(k1).cen.x
                       .coordinateFinestraFori(k1).Y = aa.entità.Cerchi(k1).cen.y
                   End With
               End With

           Next


           ' In tutti mode, hole i is labelled at Stringhe(i + 1), 5 units to the right of its
           ' computed centre, using the hole coordinates from the calculation rather than the DXF
           ' circles.
           If scriveIndici = tipoScritturaIdici.tutti Then
               ReDim Preserve .Stringhe(fori.Length)           'OK
               For i As Integer = 0 To fori.Length - 1
                   .Stringhe(i + 1).valore = Format(i, "")
                   .Stringhe(i + 1).color = Brushes.Black
                   .Stringhe(i + 1).layer = UtilitaDisegno.controllaLayer("selezionati", _
                    GestioneCalcoloStandard.layerAngolare)
                   .Stringhe(i + 1).angolo = 0
                   .Stringhe(i + 1).carattere = New Font("Arial", 8)
                   .Stringhe(i + 1).ins.x = fori(i).xy.X + 5
                   .Stringhe(i + 1).ins.y = fori(i).xy.Y

               Next
               ' rend starts fresh, so nstringhe goes from 0 to the number of holes.
               .nstringhe += fori.Length                       ' OK
           End If


           Try
               If evidenziaAttivi Then

                   Dim no As Short
                   ' Highlight circles are appended after the DXF circles. Example: 10 DXF circles
                   ' and 3 active holes use slots 11, 12 and 13, and ncerchi becomes 13 only after
                   ' the loop. An exception in this block is swallowed, and the drawing goes ahead
                   ' without those circles being counted.
                   ReDim Preserve .Cerchi(.ncerchi + foriChiodati.nFori)
                   ' In soloAttivi mode the label array is resized to hold one label per
                   ' highlighted hole, and each label shows the hole's original index from
                   ' indiceForo.
                   If scriveIndici = tipoScritturaIdici.soloAttivi Then
                       ReDim Preserve .Stringhe(foriChiodati.nFori + 1)
                   End If

                   For j As Integer = 0 To foriChiodati.nFori - 1

                       no = .ncerchi + j + 1S
                       .Cerchi(no).Raggio = foriChiodati.Dfori / 2
                       .Cerchi(no).layer = UtilitaDisegno.controllaLayer("selezionati", GestioneCalcoloStandard.layerAngolare)
                       .Cerchi(no).cen.x = foriChiodati.xy(j).X
                       .Cerchi(no).cen.y = foriChiodati.xy(j).Y
                       .Cerchi(no).cen.z = 0

                       .Cerchi(no).fill = True
                       .Cerchi(no).fillcolor = Brushes.Red

                       If scriveIndici = tipoScritturaIdici.soloAttivi Then
                           .Stringhe(j + 1).valore = Format(foriChiodati.indiceForo(j), "")
                           .Stringhe(j + 1).color = Brushes.Black
                           .Stringhe(j + 1).layer = UtilitaDisegno.controllaLayer("selezionati", GestioneCalcoloStandard.layerAngolare)
                           .Stringhe(j + 1).angolo = 0
                           .Stringhe(j + 1).carattere = New Font("Arial", 8)
                           .Stringhe(j + 1).ins.x = foriChiodati.xy(j).X + 5
                           .Stringhe(j + 1).ins.y = foriChiodati.xy(j).Y
                       End If


                   Next
                   If scriveIndici = tipoScritturaIdici.soloAttivi Then
                       .nstringhe += foriChiodati.nFori              'OK  
                   End If
                   .ncerchi += foriChiodati.nFori

               End If
           Catch

           End Try


       End With
       'attenzione sto creando un database contenente coordinate fori nel file di disegno
       disegnoAngolare = New Disegna(pbx)
       ' The same entity database is loaded into the new Disegna bound to pbx and kept in
       ' DBelementiAngolare for later redraws.
       disegnoAngolare.caricaDatabase(rend)
       DBelementiAngolare = rend

       ' The image is rendered with zoom-to-extents across every layer of layerAngolare.
       Return LanciaDisegnoZoomExtension(CreaArrayLayer(GestioneCalcoloStandard.layerAngolare.numero, GestioneCalcoloStandard.layerAngolare), _
                                         disegnoAngolare, _
                                         DBelementiAngolare, _
                                         True)
   End Function


End Module
