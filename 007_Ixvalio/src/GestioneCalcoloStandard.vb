' Builds bracket drawings for picture boxes. Each drawing routine opens the DXF file for one side
' of the currently selected bracket and copies its polylines, lines and circles into a
' Disegna.entitàDisegno. It then appends red filled circles for the connector holes in use and
' renders the result through LanciaDisegnoZoomExtension. Module-level fields carry state between
' calls: both drawing routines replace disegnoAngolare, while GraficaRitegno also rebuilds
' foriGrafica and DBelementiAngolare and works on layerAngolare. The DXF path comes from
' ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato, which
' AzioniCambioSelezioneAngolari reads right after SettaIndiceRitegno.
Imports Ixvalio.A42_Joint_AngolariStandard
Imports System.Drawing.Drawing2D

Module GestioneCalcoloStandard
    Public ritegnoVerificaSelezione As StrutturaverificaSelezione
    Structure StrutturaverificaSelezione
        Dim sequenza() As String
        Dim verificato() As Boolean
        Dim configurazione() As RitegniExc.DaticonfigurazioniValide
        Dim ritegno As RitegniExc.DatiritegnoSelezionato
        Dim fatto() As Boolean
        Dim indiceConfigurazione() As Short
    End Structure

    <Serializable>
    Structure combinazioniFori
        Dim combinazioni() As String
        Dim stringaCombinazione As String
    End Structure

    Public foriGrafica As DBgraficaForiLato
    Structure DBgraficaForiLato                                                                                                         'tutti i cerchi del lato
        Dim nFori As Short
        Dim coordinateFinestraFori() As Point                                                                                           'coordinate pixel dei fori
        Dim selezionato() As Boolean
        Dim raggioFori As Short
    End Structure
    ''' <summary>
    ''' GraficaRitegno stores its entity set in DBelementiAngolare and registers layers in
    ''' layerAngolare; DisegnaAngolareStd uses a local layer set instead.
    ''' </summary>
    Public disegnoAngolare As Disegna
    Public layerAngolare As UtilitaDisegno.StrutturaLayers
    Public DBelementiAngolare As Disegna.entitàDisegno

    ''' <summary>
    ''' Draws side Lato into scheda.pbx_mini and stores the image in immaginePbx. The outline comes
    ''' from the selected bracket's DXF file, while the holes come from the ritegno argument, not
    ''' from the selected bracket.
    ''' </summary>
    Public Sub DisegnaAngolareStd(ByVal Lato As Short, ByVal config As direzioneLamelle, ByVal scheda As FormJoint, ByVal ritegno As RitegniExc.DatiritegnoSelezionato)

        Dim percorso As String = Dir_supporto & Dichiarazioni.ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.FileDxfLato(Lato)
        Dim leggidxf As Dxflib.dxfRead

        ' A constructor failure and a file reported as not openable both get the same message box
        ' and end the call with nothing drawn.
        Try
            leggidxf = New Dxflib.dxfRead(percorso)
            If Not leggidxf.apribile Then
                MessageBox.Show("File non accessibile! (forse aperto da altra applicazione)")
                Exit Sub
            End If
        Catch
            MessageBox.Show("File non accessibile! (forse aperto da altra applicazione)")
            Exit Sub
        End Try

        leggidxf.Apri()

        Dim elementi As New Disegna.entitàDisegno, elementi_generali As Disegna.entitàDisegno, layer_generali As New UtilitaDisegno.StrutturaLayers

        '   - carica polilinee

        elementi.npolilinee = leggidxf.entità.npolilinee
        ' Entity arrays are 1-based: ReDim to the count leaves slot 0 empty and the loops run
        ' 1..n, so a count of 0 copies nothing.
        ReDim elementi.Polilinee(elementi.npolilinee)
        Dim i As Short
        For i = 1 To elementi.npolilinee
            With elementi.Polilinee(i)
                .lati = leggidxf.entità.Polilinee(i).lati
                ' Layer names go through controllaLayer with the local layer_generali, which later
                ' builds the layer array handed to the renderer.
                .layer = UtilitaDisegno.controllaLayer(leggidxf.entità.Polilinee(i).layer, layer_generali)
                .z = leggidxf.entità.Polilinee(i).z
                ' Slot 0 of ini receives a copy of the last vertex, so the list starts and ends at
                ' the same point; with lati=3, ini(0)=ini(3) and ini(1..3) hold the vertices read.
                ReDim .ini(.lati)
                .ini(0).x = leggidxf.entità.Polilinee(i).ini(.lati).x
                .ini(0).y = leggidxf.entità.Polilinee(i).ini(.lati).y
                .ini(0).z = leggidxf.entità.Polilinee(i).ini(.lati).z
                Dim j As Integer
                For j = 1 To .lati
                    .ini(j).x = leggidxf.entità.Polilinee(i).ini(j).x
                    .ini(j).y = leggidxf.entità.Polilinee(i).ini(j).y
                    .ini(j).z = leggidxf.entità.Polilinee(i).ini(j).z
                Next
            End With
        Next

        '   - carica linee

        elementi.nlinee = leggidxf.entità.nlinee
        ReDim elementi.linee(elementi.nlinee)
        For i = 1 To elementi.nlinee
            With elementi.linee(i)
                .ini.x = leggidxf.entità.linee(i).ini.x
                .ini.y = leggidxf.entità.linee(i).ini.y
                .ini.z = leggidxf.entità.linee(i).ini.z
                .fin.x = leggidxf.entità.linee(i).fin.x
                .fin.y = leggidxf.entità.linee(i).fin.y
                .fin.z = leggidxf.entità.linee(i).fin.z
                .layer = UtilitaDisegno.controllaLayer(leggidxf.entità.linee(i).layer, layer_generali)
            End With
        Next

        '   - carica cerchi

        elementi.ncerchi = leggidxf.entità.ncerchi
        ReDim elementi.Cerchi(elementi.ncerchi)
        For i = 1 To elementi.ncerchi
            With elementi.Cerchi(i)
                .Raggio = leggidxf.entità.Cerchi(i).Raggio
                .layer = UtilitaDisegno.controllaLayer(leggidxf.entità.Cerchi(i).layer, layer_generali)
                .cen.x = leggidxf.entità.Cerchi(i).cen.x
                .cen.y = leggidxf.entità.Cerchi(i).cen.y
                .cen.z = leggidxf.entità.Cerchi(i).cen.z
            End With
        Next

        With ritegno.Lato(Lato)
            Dim n_fori_confparziale As Short, vettore0pro As Short(), vettore90pro As Short()
            Dim n_fori_confTotale As Short
            ' traverso uses the 0pro hole count and index list and montante the 90pro ones; either
            ' way the list ends up in vettore0pro.
            Select Case config
                Case direzioneLamelle.traverso
                    n_fori_confparziale = .nFori0pro
                    vettore0pro = .vettoreFori0pro
                Case direzioneLamelle.montante
                    n_fori_confparziale = .nFori90pro
                    vettore0pro = .vettoreFori90pro
            End Select
            ' Room for the extra holes is added after the DXF circles; ncerchi is raised only
            ' after the loop.
            ReDim Preserve elementi.Cerchi(elementi.ncerchi + n_fori_confparziale)
            Dim ii As Short = 0, iii As Short
            Dim raggio As Single = .diametroForoConnettoriLato / 2
            ' Each connector whose index appears in the list is written to the next free circle
            ' slot, in connector order. Example: with 4 DXF circles, list {0,2,5} and six
            ' connectors, circles 5, 6 and 7 get connectors 0, 2 and 5, and ncerchi becomes 7.
            For iii = 0 To ritegno.Lato(Lato).NoConnettoriLato - 1
                If Array.IndexOf(vettore0pro, iii) >= 0 Then
                    ii += 1
                    n_fori_confTotale = elementi.ncerchi + ii
                    elementi.Cerchi(n_fori_confTotale).Raggio = raggio
                    ' Added holes go on the "selezionati" layer with a red fill, which keeps them
                    ' apart from the DXF geometry.
                    elementi.Cerchi(n_fori_confTotale).layer = UtilitaDisegno.controllaLayer("selezionati", layer_generali)
                    elementi.Cerchi(n_fori_confTotale).cen.x = .Connettore(iii).XYforilato.X
                    elementi.Cerchi(n_fori_confTotale).cen.y = .Connettore(iii).XYforilato.Y
                    elementi.Cerchi(n_fori_confTotale).cen.z = 0
                    elementi.Cerchi(n_fori_confTotale).fill = True
                    elementi.Cerchi(n_fori_confTotale).fillcolor = Brushes.Red
                End If
            Next
            elementi.ncerchi += n_fori_confparziale

            ' The Disegna object is recreated on each call, bound to the form's pbx_mini picture
            ' box, before the entities are loaded and rendered.
            disegnoAngolare = New Disegna(scheda.pbx_mini)
            disegnoAngolare.caricaDatabase(elementi)
            elementi_generali = elementi
            immaginePbx = LanciaDisegnoZoomExtension(UtilitaDisegno.CreaArrayLayer(layer_generali.numero, layer_generali), disegnoAngolare, elementi_generali)
        End With

    End Sub

    ''' <summary>
    ''' Returns the image of side lato for configuration indiceConfigurazione, or Nothing when the
    ''' DXF file can't be opened. Unlike DisegnaAngolareStd, it takes hole data from the selected
    ''' bracket itself, and the hole overlay can be skipped with disegnaConnettori=False.
    ''' </summary>
    Public Function GraficaRitegno(ByVal indiceConfigurazione As Short, ByVal lato As RitegniExc.lati, ByVal pbx As PictureBox, Optional ByVal disegnaConnettori As Boolean = True) As Image

        Dim percorso As String = Dir_supporto & Dichiarazioni.ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.FileDxfLato(lato)
        Dim leggidxf As Dxflib.dxfRead

        Try
            leggidxf = New Dxflib.dxfRead(percorso)
            If Not leggidxf.apribile Then
                MessageBox.Show("File non accessibile! (forse aperto da altra applicazione)")
                Return Nothing
            End If
        Catch
            MessageBox.Show("File non accessibile! (forse aperto da altra applicazione)")
            Return Nothing
        End Try

        leggidxf.Apri()

        Dim elementi As New Disegna.entitàDisegno


        '   - carica polilinee

        elementi.npolilinee = leggidxf.entità.npolilinee
        ReDim elementi.Polilinee(elementi.npolilinee)
        Dim i As Integer
        For i = 1 To elementi.npolilinee
            With elementi.Polilinee(i)
                .lati = leggidxf.entità.Polilinee(i).lati
                ' Layers are registered in the module-level layerAngolare rather than in a local
                ' set.
                .layer = UtilitaDisegno.controllaLayer(leggidxf.entità.Polilinee(i).layer, layerAngolare)
                .z = leggidxf.entità.Polilinee(i).z
                ReDim .ini(.lati)
                .ini(0).x = leggidxf.entità.Polilinee(i).ini(.lati).x
                .ini(0).y = leggidxf.entità.Polilinee(i).ini(.lati).y
                .ini(0).z = leggidxf.entità.Polilinee(i).ini(.lati).z
                Dim j As Integer
                For j = 1 To .lati
                    .ini(j).x = leggidxf.entità.Polilinee(i).ini(j).x
                    .ini(j).y = leggidxf.entità.Polilinee(i).ini(j).y
                    .ini(j).z = leggidxf.entità.Polilinee(i).ini(j).z
                Next
            End With
        Next

        '   - carica linee

        elementi.nlinee = leggidxf.entità.nlinee
        ReDim elementi.linee(elementi.nlinee)
        For i = 1 To elementi.nlinee
            With elementi.linee(i)
                .ini.x = leggidxf.entità.linee(i).ini.x
                .ini.y = leggidxf.entità.linee(i).ini.y
                .ini.z = leggidxf.entità.linee(i).ini.z
                .fin.x = leggidxf.entità.linee(i).fin.x
                .fin.y = leggidxf.entità.linee(i).fin.y
                .fin.z = leggidxf.entità.linee(i).fin.z
                .layer = UtilitaDisegno.controllaLayer(leggidxf.entità.linee(i).layer, layerAngolare)
            End With
        Next

        '   - carica cerchi

        elementi.ncerchi = leggidxf.entità.ncerchi
        ReDim elementi.Cerchi(elementi.ncerchi)
        ' foriGrafica is rebuilt to mirror the DXF circles: ReDim without Preserve clears earlier
        ' entries, leaves every selezionato False and leaves slot 0 unused.
        foriGrafica.nFori = elementi.ncerchi
        ReDim foriGrafica.coordinateFinestraFori(foriGrafica.nFori)
        ReDim foriGrafica.selezionato(foriGrafica.nFori)
        For i = 1 To elementi.ncerchi
            With elementi.Cerchi(i)
                .Raggio = leggidxf.entità.Cerchi(i).Raggio
                .layer = UtilitaDisegno.controllaLayer(leggidxf.entità.Cerchi(i).layer, layerAngolare)
                .cen.x = leggidxf.entità.Cerchi(i).cen.x
                .cen.y = leggidxf.entità.Cerchi(i).cen.y
                .cen.z = leggidxf.entità.Cerchi(i).cen.z
                With foriGrafica
                    ' Centres are stored as read from the DXF, converted to the integer Point
                    ' fields but not transformed to window pixels. raggioFori ends up holding the
                    ' radius of the last circle read.
                    .raggioFori = leggidxf.entità.Cerchi(i).Raggio
                    .coordinateFinestraFori(i).X = leggidxf.entità.Cerchi(i).cen.x
                    .coordinateFinestraFori(i).Y = leggidxf.entità.Cerchi(i).cen.y
                End With
            End With
        Next

        ' Any exception while adding connector holes is swallowed and drawing goes on. Because
        ' ncerchi grows only after the loop, a failure part-way leaves the count covering the DXF
        ' circles alone.
        Try
            If disegnaConnettori Then
                Dim CFori As Short
                With ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.Lato(lato)
                    With .configurazioni(indiceConfigurazione)

                        ' Each of the nCon connectors of the chosen configuration becomes a circle
                        ' of radius d/2, placed right after the DXF circles at indices ncerchi+1
                        ' to ncerchi+nCon.
                        ReDim Preserve elementi.Cerchi(elementi.ncerchi + .nCon)
                        Dim iii As Integer
                        For iii = 0 To .nCon - 1
                            CFori = elementi.ncerchi + iii + 1
                            elementi.Cerchi(CFori).Raggio = .d / 2
                            elementi.Cerchi(CFori).layer = UtilitaDisegno.controllaLayer("selezionati", layerAngolare)
                            elementi.Cerchi(CFori).cen.x = .connettore(iii).coord.X
                            elementi.Cerchi(CFori).cen.y = .connettore(iii).coord.Y
                            elementi.Cerchi(CFori).cen.z = 0
                            elementi.Cerchi(CFori).fill = True
                            elementi.Cerchi(CFori).fillcolor = Brushes.Red
                        Next
                        elementi.ncerchi += .nCon
                    End With
                End With
            End If
        Catch
        End Try

        ' The finished entity set is kept in DBelementiAngolare and rendered with the layer array
        ' built from layerAngolare.
        disegnoAngolare = New Disegna(pbx)
        disegnoAngolare.caricaDatabase(elementi)
        DBelementiAngolare = elementi
        Return LanciaDisegnoZoomExtension(UtilitaDisegno.CreaArrayLayer(layerAngolare.numero, layerAngolare), disegnoAngolare, DBelementiAngolare)

    End Function
    ''' <summary>
    ''' Selects the bracket named NomeAngolare in analysis mode, then enables the T and N inputs its
    ''' azioniPossibili allows and clears the ones it doesn't. Carica is True throughout and reset
    ''' at the end.
    ''' </summary>
    Public Sub AzioniCambioSelezioneAngolari(ByVal scheda As FormJoint, ByVal NomeAngolare As String)

        Carica = True
        '   - impostazione parte grafica
        Dim analisiVerifica As RitegniExc.tipoCalcolo = RitegniExc.tipoCalcolo.analisi
        ferramentaStandardAngolare.AngolareStandard.SettaIndiceRitegno(NomeAngolare, analisiVerifica)
        ' The first Select governs txt_Angolari_T alone: it is enabled for Fx, Fxy, Fxz and Fxyz,
        ' and cleared and disabled otherwise.
        Select Case ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.azioniPossibili
            Case RitegniExc.TipoAzioniPossibili.Fx, RitegniExc.TipoAzioniPossibili.Fxy, RitegniExc.TipoAzioniPossibili.Fxz, RitegniExc.TipoAzioniPossibili.Fxyz
                scheda.txt_Angolari_T.Enabled = True
            Case Else
                scheda.txt_Angolari_T.Text = ""
                scheda.txt_Angolari_T.Enabled = False
        End Select
        ' The second Select governs txt_Angolari_N: it is enabled for Fxz and Fxyz, cleared and
        ' disabled for Fx and Fxy, and left as it was for other values. Example: Fxy leaves T
        ' enabled and N empty and disabled, while Fyz leaves T empty and disabled and N enabled.
        Select Case ferramentaStandardAngolare.AngolareStandard.ritegnoSelezionato.azioniPossibili
            Case RitegniExc.TipoAzioniPossibili.Fxz, RitegniExc.TipoAzioniPossibili.Fxyz
                scheda.txt_Angolari_N.Enabled = True
                scheda.txt_Angolari_T.Enabled = True
            Case RitegniExc.TipoAzioniPossibili.Fx, RitegniExc.TipoAzioniPossibili.Fxy
                scheda.txt_Angolari_T.Enabled = True
                scheda.txt_Angolari_N.Text = ""
                scheda.txt_Angolari_N.Enabled = False
            Case RitegniExc.TipoAzioniPossibili.Fz, RitegniExc.TipoAzioniPossibili.Fyz
                scheda.txt_Angolari_N.Enabled = True
                scheda.txt_Angolari_T.Text = ""
                scheda.txt_Angolari_T.Enabled = False
        End Select
        Carica = False

    End Sub
End Module
