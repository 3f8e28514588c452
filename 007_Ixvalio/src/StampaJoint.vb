' Composes the printed calculation reports for the joint types. Each public Stampa function builds
' its own Scrivi_su_bmp writer, draws the header through ScriveIntestazioneJoint and the footer
' from opzioniJoint, then fills the pages from one global record. The stages run in the same order
' each time: a title, a drawing with a summary column beside it, the DATI DI CALCOLO rows, an
' optional controlled-material line, scriveNote, a page break, then the rows of UltimoOut and
' UltimoOutSint. The writer's y property is the shared vertical cursor, which the code saves,
' rewinds and offsets. ScaleImageSizeToPrintRect and ridimensionaImmagine are proportional sizing
' helpers.
Imports Ixvalio.ModCalc
Module StampaJoint
    ''' <summary>
    ''' Each report prints this text after its summary column. No code in this module assigns it, so
    ''' it shows whatever was stored before the Stampa function ran.
    ''' </summary>
    Public stringaNorma As String
    Public norma As String
    ''' <summary>
    ''' Fixed blue note. Each report writes it after its calculation data only when two things hold:
    ''' the record's controllato flag is set and the current norm equals the NTC2018 member. Under
    ''' any other norm it is never printed, even for a controlled record.
    ''' </summary>
    Private stringaControllata As String = "[Coeff. parziali materiale secondo colonna B - NTC 2018 - 4.4.6 (materiale a controllo continuo)]"

    ''' <summary>
    ''' Builds the shear-connection report from Dichiarazioni.ConnessioneGenerale. The title joins
    ''' the element name with the connection kind. The drawing is ImmagineStampa1, with a right-hand
    ''' column that describes the fastener, its count and its own picture. The input data, the notes
    ''' and the result page follow. Returns the number of pages composed and leaves the same number
    ''' in temp_calcolo.pagine_output.
    ''' </summary>
    Public Function StampaConnettoriJoint() As Int16
        Dim strInput As String
        Dim fileBitmap As Image
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        ' A new writer is built for every report with the output folder DirOutputJoint, the font
        ' name, the page label "pag." and the sizes declared above, and bitmap is passed as
        ' Nothing. Every later drawing call in this function goes through this one object. Its y
        ' property is the vertical position that the code reads and moves to place each block.
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, Dichiarazioni.ConnessioneGenerale.generali)

        ' The header has already been drawn and this footer call also runs before the Try. A
        ' failure in either of them, such as a missing background image or a project date CDate
        ' cannot read, therefore goes to the caller of this function and not to the message box
        ' below. The footer receives the logo and the four company lines kept in opzioniJoint.
        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)

        ' The Catch takes every exception from here to End Try, including a missing drawing or
        ' a Nothing result array. The report stops where it failed, the error is shown to the
        ' user, and the pages already composed are still counted, closed and returned.
        Try

            With Dichiarazioni.ConnessioneGenerale
                ' offy holds the cursor value that the header returned, and it is added to the
                ' current y before 150 is taken off. Example: with the project data excluded, the
                ' header leaves y at 220. If the footer call does not move y, the title then
                ' starts at 220 + 220 - 150 = 290.
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 

                strInput = "Connessione a taglio con " + .STRelemento + " ("
                ' Becomes True only when a fastener picture loads in the Select below. It starts
                ' False, so either of two cases leaves the summary column without a picture: a
                ' ferramenta value with no matching Case, or a picture file that fails to load.
                Dim Figura As Boolean

                ' Each Case appends the pair of connected materials and whether the shear is
                ' single or double. Some different enum values share the same wording:
                ' AcciaioLegno and AcciaioLegnoAcciaio both read acciaio-legno and differ only in
                ' single or double shear.
                Select Case .collegati
                    Case tipoCollegati.LegnoLegno
                        strInput = strInput & "Connessione legno-legno / taglio singolo)"
                    Case tipoCollegati.LegnoLegnoLegno
                        strInput = strInput & "Connessione legno-legno / taglio doppio)"
                    Case tipoCollegati.AcciaioLegno
                        strInput = strInput & "Connessione acciaio-legno / taglio singolo)"
                    Case tipoCollegati.LegnoAcciaioLegno
                        strInput = strInput & "Connessione legno-acciaio / taglio doppio)"
                    Case tipoCollegati.AcciaioLegnoAcciaio
                        strInput = strInput & "Connessione acciaio-legno / taglio doppio)"
                    Case tipoCollegati.PannelloLegno
                        strInput = strInput & "Connessione pannello-legno / taglio singolo)"
                    Case tipoCollegati.LegnoPannelloLegno
                        strInput = strInput & "Connessione legno-pannello / taglio doppio)"
                    Case tipoCollegati.PannelloLegnoPannello
                        strInput = strInput & "Connessione pannello-legno / taglio doppio)"
                End Select

                ' fileBitmap first holds the main drawing and is later replaced by the fastener
                ' picture. The main drawing must therefore be drawn before the ferramenta Select
                ' runs. Loading this image is not guarded by an inner Try, so a failure here ends
                ' the report in the outer handler.
                fileBitmap = Dichiarazioni.ImmagineStampa1
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                Dim offimage As Single = 150
                ' startHeightImage1 keeps the cursor at the top of the drawing, and
                ' endHeightImage1 keeps the value read after the draw call. The summary column is
                ' written starting from the first value so it lines up with the picture. The data
                ' section later resumes from the second value.
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y

                ' These column values serve only the summary column and are overwritten before
                ' DATI DI CALCOLO. col_note = 1500 is the x position of the summary text, to the
                ' right of the drawing placed at x = 150.
                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                col_note = 1500

                ' Rewinding y to the top of the drawing makes the fastener text start level with
                ' the picture and not below it.
                cls_bmp.y = startHeightImage1
                ' Every fastener kind writes a heading line and a count line. The heading gives
                ' diameter x length, both to one decimal, and the steel class. The count line
                ' gives nc x nf and their product. Example: d = 4, lh = 100, nc = 3 and nf = 4
                ' give "Chiodo liscio 4.0x100.0 mm - acciaio ..." and "(numero chiodi:  3 x 4 = 12
                ' pezzi)".
                Select Case .ferramenta
                    Case tipoFerramenta.ChiodoLiscio
                        strInput = "Chiodo liscio " & Format(.d, "0.0") & "x" & Format(.lh, "0.0") & " mm - acciaio  " & .Acciaio_chiodi.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                        strInput = "(numero chiodi:  " & Format(.nc, "0") & " x " & Format(.nf, "0") & " = " & Format(.nc * .nf, "0") & " pezzi)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        'disegna immagine bmp
                        Try
                            ' immagineDaFile raises when the file cannot be loaded. This inner
                            ' Catch turns that failure into Figura = False, so the report carries
                            ' on without the picture and does not jump to the outer handler that
                            ' would end it.
                            fileBitmap = immagineDaFile(Dir_relazioneJoint & "C_Chiodo liscio.bmp")
                            Figura = True
                        Catch
                            Figura = False
                        End Try
                    ' Same layout as the smooth nail, with its own heading text and picture file.
                    ' The steel class again comes from Acciaio_chiodi.
                    Case tipoFerramenta.ChiodoAderenzaMigliorata
                        strInput = "Chiodo aderenza migliorata " & Format(.d, "0.0") & "x" & Format(.lh, "0.0") & " mm - acciaio  " & .Acciaio_chiodi.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                        strInput = "(numero chiodi:  " & Format(.nc, "0") & " x " & Format(.nf, "0") & " = " & Format(.nc * .nf, "0") & " pezzi)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        'disegna immagine bmp
                        Try
                            fileBitmap = immagineDaFile(Dir_relazioneJoint & "C_Chiodo AM.bmp")
                            Figura = True
                        Catch
                            Figura = False
                        End Try
                    ' Staples use the same diameter, length and count lines as nails, with the
                    ' word cambrette in the count and their own picture file.
                    Case tipoFerramenta.Cambretta
                        strInput = "Cambretta " & Format(.d, "0.0") & "x" & Format(.lh, "0.0") & " mm - acciaio  " & .Acciaio_chiodi.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                        strInput = "(numero cambrette:  " & Format(.nc, "0") & " x " & Format(.nf, "0") & " = " & Format(.nc * .nf, "0") & " pezzi)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        'disegna immagine bmp
                        Try
                            fileBitmap = immagineDaFile(Dir_relazioneJoint & "C_Graffa.bmp")
                            Figura = True
                        Catch
                            Figura = False
                        End Try
                    Case tipoFerramenta.vite
                        ' Without a screw catalogue object, a generic wood screw is described from
                        ' d, lh and the Acciaio_chiodi class, and a fixed picture is used.
                        ' Otherwise the name comes from viteCorrente in the language set in
                        ' GestioneOpzioni, followed by the screw denomination, and the picture
                        ' file also comes from that catalogue entry.
                        If IsNothing(.viti) Then
                            'vite generica
                            strInput = "Vite legno generica " & Format(.d, "0.0") & "x" & Format(.lh, "0.0") & " mm - acciaio  " & .Acciaio_chiodi.strClasse
                            cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                            strInput = "(numero viti:  " & Format(.nc, "0") & " x " & Format(.nf, "0") & " = " & Format(.nc * .nf, "0") & " pezzi)"
                            cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                            'disegna immagine bmp
                            Try
                                fileBitmap = immagineDaFile(Dir_relazioneJoint & "C_vite legno.bmp")
                                Figura = True
                            Catch
                                Figura = False
                            End Try
                        Else
                            'vite
                            strInput = "Vite tipo " & .viti.viteCorrente.DenominazioneVitiLingua(GestioneOpzioni.opzioni.lingua) & " " & .viti.viteCorrente.vite.denominazione & " mm "
                            cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                            ' The washer line is added only for a positive drond. A zero or
                            ' negative value prints nothing, and the count line follows directly.
                            If .drond > 0 Then
                                strInput = "(utilizzata rondella di diametro " & Format(.drond, "0.0") & " mm )"
                                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 1)
                            End If
                            strInput = "(numero viti:  " & Format(.nc, "0") & " x " & Format(.nf, "0") & " = " & Format(.nc * .nf, "0") & " pezzi)"
                            cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                            'disegna immagine bmp
                            Try
                                ' The path is the report folder followed by FileGraph of the
                                ' current screw, so each catalogue entry names its own picture. A
                                ' missing file only clears Figura.
                                fileBitmap = immagineDaFile(Dir_relazioneJoint & .viti.viteCorrente.FileGraph)
                                Figura = True
                            Catch
                                Figura = False
                            End Try
                        End If
                    ' Steel pins follow the nail layout, with the class from Acciaio_chiodi and
                    ' their own picture file.
                    Case tipoFerramenta.PernoAcciaio
                        strInput = "Perno acciaio " & Format(.d, "0.0") & "x" & Format(.lh, "0.0") & " mm - acciaio  " & .Acciaio_chiodi.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                        strInput = "(numero perni:  " & Format(.nc, "0") & " x " & Format(.nf, "0") & " = " & Format(.nc * .nf, "0") & " pezzi)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        'disegna immagine bmp
                        Try
                            fileBitmap = immagineDaFile(Dir_relazioneJoint & "C_perno.bmp")
                            Figura = True
                        Catch
                            Figura = False
                        End Try
                    ' Bullone and BulloneCalibrato produce the same text, prefixed with M. The
                    ' contrasto Select adds either a washer diameter or a plate thickness. Any
                    ' other contrasto value adds neither line, and the count line follows.
                    Case tipoFerramenta.Bullone, tipoFerramenta.BulloneCalibrato
                        strInput = "Bullone M" & Format(.d, "0.0") & "x" & Format(.lh, "0.0") & " mm - acciaio  " & .Acciaio_chiodi.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                        'verifica se rondella o piastra, tipo di contrasto
                        Select Case .contrasto
                            Case tipoContrasto.rondella
                                strInput = "Rondella diametro " & Format(.drond, "0.0") & " mm"
                                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 1)
                            Case tipoContrasto.piastra
                                strInput = "Spessore piastra contrasto " & Format(.spPia, "0.0") & " mm"
                                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 1)
                        End Select
                        strInput = "(numero bulloni:  " & Format(.nc, "0") & " x " & Format(.nf, "0") & " = " & Format(.nc * .nf, "0") & " pezzi)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        'disegna immagine bmp
                        Try
                            fileBitmap = immagineDaFile(Dir_relazioneJoint & "C_bullone.bmp")
                            Figura = True
                        Catch
                            Figura = False
                        End Try
                End Select
                offimage = 130
                ' The fastener picture is placed in the summary column, 130 below the current
                ' cursor. The last two arguments, 1050 and 200, sit where other calls in this
                ' module pass an image's width and height. It is drawn only when a picture has
                ' actually loaded.
                If Figura Then cls_bmp.disegna_immagine(fileBitmap, col_note, offimage + cls_bmp.y, 1.0, , , 1050, 200)
                ' The norm text follows in the same column, starting wherever the cursor stands
                ' after the fastener lines and the picture call.
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 4)
                cls_bmp.y = endHeightImage1
                ' y goes back to the value read after the main drawing, less 200, so DATI DI
                ' CALCOLO begins under the drawing. How long the summary column grew does not
                ' change this position.
                cls_bmp.y = cls_bmp.y - 200
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                colstr = 1500
                ' From here on, rows use the column values 1500, 250 and 100 and start at x = 0.
                ' Each row string has four fields joined by "|": the label, the symbol, "=", and
                ' the value with its unit.
                colsigl = 250
                colval = 100
                col_note = 0

                ' classeServizio and classeCarico are not members of the With record. They are
                ' printed through ToString, and every report prints them in its first rows the
                ' same way.
                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente sicurezza connessione" & "|" & "ϒM" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' Taglio is printed to two decimals with the KN label exactly as stored. No 0.001
                ' factor is applied here, unlike the forces in the other reports.
                strInput = "Forza di taglio di progetto da verificare" & "|" & "T" & "|" & "=" & "|" & Format(.Taglio, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 2)

                ' The second fastener Select lists each fastener's geometry. Nails show shank,
                ' head and length. Staples show shank and length. Screws show thread, shank, core
                ' and head diameters plus total and thread lengths. Pins and bolts show diameter
                ' and length. Lengths use the "0" format, so 99.6 prints as 100.
                Select Case .ferramenta
                    Case tipoFerramenta.ChiodoLiscio, tipoFerramenta.ChiodoAderenzaMigliorata
                        strInput = "Diametro nominale chiodo" & "|" & "Ø" & "|" & "=" & "|" & Format(.d, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Diametro testa" & "|" & "Øh" & "|" & "=" & "|" & Format(.dh, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Lunghezza gambo" & "|" & "Lg" & "|" & "=" & "|" & Format(.lh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Materiale chiodo" & "|" & "" & "|" & "=" & "|" & "acciaio " & .Acciaio_chiodi.strClasse
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case tipoFerramenta.Cambretta
                        strInput = "Diametro nominale Cambretta" & "|" & "Ø" & "|" & "=" & "|" & Format(.d, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Lunghezza gambo" & "|" & "Lg" & "|" & "=" & "|" & Format(.lh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Materiale cambretta" & "|" & "" & "|" & "=" & "|" & "acciaio " & .Acciaio_graffe.strClasse
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    ' Screw rows read dFiletto, dgambo and dNocciolo, which the summary column
                    ' does not use, and this Case prints no material row.
                    Case tipoFerramenta.vite
                        strInput = "Diametro nominale/filetto vite" & "|" & "Ø" & "|" & "=" & "|" & Format(.dFiletto, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Diametro gambo" & "|" & "Øg" & "|" & "=" & "|" & Format(.dgambo, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Diametro nucleo" & "|" & "Øn" & "|" & "=" & "|" & Format(.dNocciolo, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Diametro testa" & "|" & "Øh" & "|" & "=" & "|" & Format(.dh, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Lunghezza vite" & "|" & "Lv" & "|" & "=" & "|" & Format(.lh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Lunghezza filetto" & "|" & "Lf" & "|" & "=" & "|" & Format(.lFiletto, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case tipoFerramenta.PernoAcciaio
                        strInput = "Diametro perno" & "|" & "Ø" & "|" & "=" & "|" & Format(.d, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Lunghezza perno" & "|" & "Lp" & "|" & "=" & "|" & Format(.lh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Materiale perno" & "|" & "" & "|" & "=" & "|" & "acciaio " & .Acciaio_perni.strClasse
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case tipoFerramenta.Bullone, tipoFerramenta.BulloneCalibrato
                        strInput = "Diametro bullone" & "|" & "M" & "|" & "=" & "|" & Format(.d, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Lunghezza bullone" & "|" & "Lb" & "|" & "=" & "|" & Format(.lh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Materiale bullone" & "|" & "" & "|" & "=" & "|" & "acciaio " & .Acciaio_bulloni.strClasse
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        ' The bearing element is printed again as a data row, using the same
                        ' washer-or-plate choice made for the summary column.
                        Select Case .contrasto
                            Case tipoContrasto.rondella
                                strInput = "Diametro rondella" & "|" & "Ø" & "|" & "=" & "|" & Format(.drond, "0.0") & " mm"
                                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                            Case tipoContrasto.piastra
                                strInput = "Spessore piastra" & "|" & "sp" & "|" & "=" & "|" & Format(.spPia, "0.0") & " mm"
                                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        End Select
                End Select

                'condizioni particolari
                If .flagPreforo Then
                    ' Fixed sentences written only when their flags are set. They are plain lines
                    ' and not four-field rows, so they run from x = 0 across the page.
                    strInput = "Prevista realizzazione preforo pari a 0.7 volte il diametro del gambo"
                    cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 2)
                End If
                If .flagSfalsatura Then
                    strInput = "Prevista sfalsatura degli elementi di almeno un diametro In direzione della fibra"
                    cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 2)
                End If
                'spessori
                Select Case .collegati
                    ' The thickness rows depend on the materials. A wood element shows thickness,
                    ' grain angle in degrees to two decimals, and grade. A steel plate shows only
                    ' its thickness. A panel shows its type and density. AcciaioLegnoAcciaio and
                    ' PannelloLegnoPannello have no Case here, so those connections print no
                    ' thickness rows.
                    Case tipoCollegati.LegnoLegno
                        strInput = "Spessore legno elemento 1" & "|" & "t1" & "|" & "=" & "|" & Format(.t1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 1" & "|" & "α1" & "|" & "=" & "|" & Format(.a1DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 1" & "|" & "" & "|" & "=" & "|" & .Legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore legno elemento 2" & "|" & "t2" & "|" & "=" & "|" & Format(.t2, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 2" & "|" & "α2" & "|" & "=" & "|" & Format(.a2DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 2" & "|" & "" & "|" & "=" & "|" & .Legno_2.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case tipoCollegati.AcciaioLegno
                        strInput = "Spessore legno elemento 1" & "|" & "t1" & "|" & "=" & "|" & Format(.t1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 1" & "|" & "α1" & "|" & "=" & "|" & Format(.a1DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 1" & "|" & "" & "|" & "=" & "|" & .Legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore acciaio elemento 2" & "|" & "t2" & "|" & "=" & "|" & Format(.t2, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case tipoCollegati.LegnoLegnoLegno
                        strInput = "Spessore legno elemento 1" & "|" & "t1" & "|" & "=" & "|" & Format(.t1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 1" & "|" & "α1" & "|" & "=" & "|" & Format(.a1DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 1" & "|" & "" & "|" & "=" & "|" & .Legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore legno elemento 2" & "|" & "t2" & "|" & "=" & "|" & Format(.t2, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 2" & "|" & "α2" & "|" & "=" & "|" & Format(.a2DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 2" & "|" & "" & "|" & "=" & "|" & .Legno_2.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    ' For PannelloLegno, wood element 2 is listed before element 1. The panel rows
                    ' come from .Pannello, with rk printed as a whole number in Kg/mc.
                    Case tipoCollegati.PannelloLegno
                        strInput = "Spessore legno elemento 2" & "|" & "t2" & "|" & "=" & "|" & Format(.t2, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 2" & "|" & "α2" & "|" & "=" & "|" & Format(.a2DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 2" & "|" & "" & "|" & "=" & "|" & .Legno_2.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore legno elemento 1" & "|" & "t1" & "|" & "=" & "|" & Format(.t1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Tipo pannello" & "|" & "" & "|" & "=" & "|" & .Pannello.testo_id
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Massa volumetrica pannello" & "|" & "ρ" & "|" & "=" & "|" & Format(.Pannello.rk, "0") & " Kg/mc"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case tipoCollegati.LegnoPannelloLegno
                        strInput = "Spessore legno elemento 1" & "|" & "t1" & "|" & "=" & "|" & Format(.t1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 1" & "|" & "α1" & "|" & "=" & "|" & Format(.a1DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 1" & "|" & "" & "|" & "=" & "|" & .Legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore pannello elemento 2" & "|" & "t2" & "|" & "=" & "|" & Format(.t2, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Tipo pannello" & "|" & "" & "|" & "=" & "|" & .Pannello.testo_id
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Massa volumetrica pannello" & "|" & "ρ" & "|" & "=" & "|" & Format(.Pannello.rk, "0") & " Kg/mc"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case tipoCollegati.LegnoAcciaioLegno
                        strInput = "Spessore legno elemento 1" & "|" & "t1" & "|" & "=" & "|" & Format(.t1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo elemento 1" & "|" & "α1" & "|" & "=" & "|" & Format(.a1DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno elemento 1" & "|" & "" & "|" & "=" & "|" & .Legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore acciaio elemento 2" & "|" & "t2" & "|" & "=" & "|" & Format(.t2, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End Select
                ' These grid rows are printed for every connection kind. nf and nc are the counts
                ' along and across the grain, and df and dc are their spacings in mm. Their
                ' product nf x nc is the total already shown in the summary count line.
                strInput = "Numero elementi paralleli alle fibre" & "|" & "nf" & "|" & "=" & "|" & Format(.nf, "0")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza elementi paralleli alle fibre" & "|" & "df" & "|" & "=" & "|" & Format(.df, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Numero elementi perpendicolari alle fibre" & "|" & "nc" & "|" & "=" & "|" & Format(.nc, "0")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza elementi perpendicolari alle fibre" & "|" & "dc" & "|" & "=" & "|" & Format(.dc, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                ' And evaluates both sides. The blue line appears only when the record is marked
                ' controllato and the current norm equals the NTC2018 member.
                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If

                ' The closing notes go on the data page, after the input rows and before the page
                ' break. scriveNote returns at once when escludiNotaControllo is set.
                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                ' cambioPagina has just been called, so the results start on a new page. y is then
                ' moved a further 100 down below this title.
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 1800, compared with the 1500 used for the
                ' input data.
                colstr = 1800
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' Rows are read from index 1 up to the upper bound, so element 0 is never printed.
                ' An array whose only element is index 0 therefore prints no rows.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        ' colore acts as a layout code: 2 inserts a blank line before the row
                        ' through salta_righe. 1 and 3 add nothing in this loop.
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        ' Result rows use the same four fields as the input rows. dato and unita
                        ' are joined with two spaces inside the value field, for example "12.5
                        ' KN".
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                ' A gap of 50 separates the detailed rows from the summary rows of UltimoOutSint.
                ' The summary rows are written in the sottoparagrafo style, and their colore code
                ' changes nothing.
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' When this option is on, the project image is drawn at x = 1000, 150 below
                    ' the last result row, at four times its pixel width and height.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The count is stored in temp_calcolo.pagine_output before chiudi runs. A caller that
        ' reads that field therefore sees the same number that the function returns.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output

    End Function
    ''' <summary>
    ''' Builds the column-base report from ArchivioPiedePilastro. It shows a fixed drawing and a
    ''' summary for bolts, or for bolts and pins. The data rows give the loads N, Tx, Ty, Mx, My and
    ''' the X-Y share, then the member, tube and grid data, and the results follow. Its drawing has
    ''' no inner Try, so a file that fails to load ends the report in the outer handler, right after
    ''' the header.
    ''' </summary>
    Public Function StampaPiedePilastro() As Int16
        Dim strInput As String
        Dim fileBitmap As Image
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, A6_Joint_PiedePilastro.ArchivioPiedePilastro.generali)

        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)

        ' offimage plays several roles in turn: the x of the drawing, then the gap chosen before
        ' the norm text, then the 20-unit spacers between data groups.
        Dim offimage As Single

        Try

            With A6_Joint_PiedePilastro.ArchivioPiedePilastro
                ' As in the shear report, the header's returned cursor is added again and 150 is
                ' taken off before the title.
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 
                strInput = "Giunto piede pilastro "
                ' The drawing is loaded before the title is written. If the file cannot be read,
                ' the pages hold only the header and footer.
                fileBitmap = immagineDaFile(Dir_relazioneJoint & "Giunto pilastro 0.png")
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                offimage = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y

                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                col_note = 1500

                cls_bmp.y = startHeightImage1
                ' The summary column sits at x = 1500 beside the drawing. Bolts alone print the
                ' bolt line, the vertical and horizontal counts and the washer size, then move 500
                ' before the norm text. Bolts with pins add a pin line and move 400.
                Select Case .tipoConnettoriPilastro
                    Case A6_Joint_PiedePilastro.tipoConnettoriPiede.Bulloni
                        strInput = "Num. " & Format(.geometriaConnessioni.numeroBulloni, "0") & " bulloni calibrati " & Format(.Dbulloni, "0.0") & "x" & Format(.Lbulloni, "0") & " mm - acciaio  " & .FEbulloni.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                        strInput = "(numero  " & Format(.nfil, "0") & " elementi in verticale, numero " & Format(.ncol, "0") & " elementi in orizzontale)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        strInput = "(Rondelle Ø  " & Format(.Drondella, "0") & ")"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        offimage = 500
                    Case A6_Joint_PiedePilastro.tipoConnettoriPiede.BulloniEperni
                        strInput = "Num. " & Format(.geometriaConnessioni.numeroBulloni, "0") & " bulloni calibrati " & Format(.Dbulloni, "0.0") & "x" & Format(.Lbulloni, "0") & " mm - acciaio  " & .FEbulloni.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 4)
                        strInput = "(Rondelle Ø  " & Format(.Drondella, "0") & ")"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        ' The pin line takes its diameter from Dbulloni and its length from
                        ' Lperni, so pins and bolts are printed with one shared diameter.
                        strInput = "Num. " & Format(.geometriaConnessioni.numeroPerni, "0") & " perni Ø" & Format(.Dbulloni, "0.0") & "x" & Format(.Lperni, "0") & " mm - acciaio  " & .FEperni.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 2)
                        strInput = "(numero  " & Format(.nfil, "0") & " elementi in verticale, numero " & Format(.ncol, "0") & " elementi in orizzontale)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        offimage = 400
                End Select
                ' offimage now holds the gap chosen by the connector Case. A
                ' tipoConnettoriPilastro value with no matching Case leaves it at the 150 set for
                ' the drawing.
                cls_bmp.y = cls_bmp.y + offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                cls_bmp.y = endHeightImage1
                ' The data section starts 200 above the cursor value read after the drawing, the
                ' same layout used by the shear report.
                cls_bmp.y = cls_bmp.y - 200
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                colstr = 1800
                ' This report's data rows use a first column of 1800 instead of 1500.
                colsigl = 250
                colval = 100
                col_note = 0

                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' Three separate safety factors are listed, for the timber connection, the steel
                ' connection and the steel, each to two decimals.
                strInput = "Coefficente sicurezza connessione legno" & "|" & "ϒMl" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente sicurezza connessione acciaio" & "|" & "ϒMac" & "|" & "=" & "|" & Format(.yMacciaioColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente sicurezza acciaio" & "|" & "ϒMa" & "|" & "=" & "|" & Format(.yMacciaio, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' Forces are multiplied by 0.001 before the KN label and moments by 0.000001
                ' before KNm. A stored 25000 therefore prints as 25.00 KN, and 12500000 as 12.50
                ' KNm.
                strInput = "Sforzo normale di progetto da verificare" & "|" & "N" & "|" & "=" & "|" & Format(.sforzoNormale * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Forza di taglio X di progetto da verificare" & "|" & "Tx" & "|" & "=" & "|" & Format(.TaglioX * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Forza di taglio Y di progetto da verificare" & "|" & "Ty" & "|" & "=" & "|" & Format(.TaglioY * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Momento X di progetto da verificare" & "|" & "Mx" & "|" & "=" & "|" & Format(.MomentoX * 0.000001F, "0.00") & " KNm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Momento Y di progetto da verificare" & "|" & "My" & "|" & "=" & "|" & Format(.MomentoY * 0.000001F, "0.00") & " KNm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' The X-Y combination share is printed as stored, with a % sign and no scaling. A
                ' stored 0.3 would read 0.30 %.
                strInput = "Percentuale di combinazione X-Y" & "|" & "" & "|" & "=" & "|" & Format(.aliquotaPartecipazioneMyMx, "0.00") & " %"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' btrave and htrave appear as the base and height of the post, followed by the
                ' grade of legno_1.
                strInput = "Base montante" & "|" & "b" & "|" & "=" & "|" & Format(.btrave, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza montante" & "|" & "h" & "|" & "=" & "|" & Format(.htrave, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_1.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' The tube block lists base and height with their wall thicknesses sf and ss, all
                ' as whole millimetres, then the FEstaffa steel class.
                strInput = "Base tubo" & "|" & "bt" & "|" & "=" & "|" & Format(.btubo, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Spessore base tubo" & "|" & "sbt" & "|" & "=" & "|" & Format(.sf, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza tubo" & "|" & "ht" & "|" & "=" & "|" & Format(.htubo, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Spessore altezza tubo" & "|" & "sht" & "|" & "=" & "|" & Format(.ss, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Tipo acciaio1" & "|" & "" & "|" & "=" & "|" & .FEstaffa.strClasse
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' nfil and ncol are the counts the summary column printed as vertical and
                ' horizontal elements. dtesta and dbordo are printed as the minimum end and edge
                ' distances.
                strInput = "Numero elementi paralleli alle fibre" & "|" & "nf" & "|" & "=" & "|" & Format(.nfil, "0")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza elementi paralleli alle fibre" & "|" & "df" & "|" & "=" & "|" & Format(.dfil, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Numero elementi perpendicolari alle fibre" & "|" & "nc" & "|" & "=" & "|" & Format(.ncol, "0")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza elementi perpendicolari alle fibre" & "|" & "dc" & "|" & "=" & "|" & Format(.dcol, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza minima elementi da testa" & "|" & "dt" & "|" & "=" & "|" & Format(.dtesta, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza minima elementi da bordo" & "|" & "db" & "|" & "=" & "|" & Format(.dbordo, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' Only the bolts-and-pins layout adds a row for the number of bolts among the
                ' pins. The bolts-only Case adds nothing.
                Select Case .tipoConnettoriPilastro
                    Case A6_Joint_PiedePilastro.tipoConnettoriPiede.Bulloni
                    Case A6_Joint_PiedePilastro.tipoConnettoriPiede.BulloniEperni
                        strInput = "Numero bulloni sustituiti a perni " & "|" & "nb" & "|" & "=" & "|" & Format(.geometriaConnessioni.numeroBulloni, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End Select

                ' The controlled-material note follows the same rule as in the other reports, and
                ' scriveNote follows it on the data page.
                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If

                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                colstr = 2000
                ' The results of this report use a first column of 2000.
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The same two result loops as in the shear report: indexes start from 1, and
                ' colore 2 adds a blank line before a detailed row. After a gap of 50, the summary
                ' rows follow in the sottoparagrafo style.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' The project image is placed at x = 1000, 150 below the results, scaled four
                    ' times from its pixel size.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is taken before chiudi, stored in temp_calcolo and returned, even when
        ' the Catch has run.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output

    End Function

    ''' <summary>
    ''' Builds the internal hanger report from ScarpaInternaGlobale. It has the drawing and the
    ''' base-plate anchorage, given either as anchor nails or as a note that the base is not nailed,
    ''' with its loads and comment. The dowels are always listed. The data rows give N and T, both
    ''' beams, the plate thicknesses and the fastener grids, and the result page follows.
    ''' </summary>
    Public Function StampaScarpaInterna() As Int16
        Dim strInput As String
        Dim fileBitmap As Image
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, Dichiarazioni.ScarpaInternaGlobale.generali)

        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)


        Try

            With Dichiarazioni.ScarpaInternaGlobale
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 
                strInput = "Staffa interna generica"
                ' The drawing is loaded inside the Try, so a missing file ends the report in the
                ' outer handler and leaves only the header and footer.
                fileBitmap = immagineDaFile(Dir_relazioneJoint & "Scarpa interna.png")
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                Dim offimage As Single = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y

                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                col_note = 1500

                ' The summary column is written from the top of the drawing, at x = 1500.
                cls_bmp.y = startHeightImage1

                ' When the base is not nailed, the summary states the shear and normal force it
                ' must carry, each scaled by 0.001. A Taglio of 8000 reads "Taglio =8.00". The
                ' user comment is added only when commentoAncoraggioFondello is not empty, and it
                ' is indented 300 past the column.
                If .ConnessioniFondelloNONConChiodi Then
                    strInput = "Fondello non ancorato con chiodi. l'ancoraggio da"
                    cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                    strInput = "sarà sollecitato a:"
                    cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                    strInput = "Taglio =" & Format(.Taglio * 0.001F, "0.00") & "           Sforzo normale =" & Format(.sforzoNormale * 0.001F, "0.00") & " KN"
                    cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                    If .commentoAncoraggioFondello <> "" Then
                        strInput = "commento: "
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                        strInput = .commentoAncoraggioFondello
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note + 300, 0)
                    End If
                Else
                    ' With nails, the summary shows the total nail count, diameter to one decimal,
                    ' length, steel class, and the vertical and horizontal counts.
                    strInput = "Num. " & Format(.nChiodi, "0") & " chiodi anker Ø" & Format(.dC, "0.0") & "x" & Format(.lC, "0") & " mm - acciaio  " & .AcciaioChiodi.strClasse
                    cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                    strInput = "(numero  " & Format(.nfC, "0") & " chiodi in verticale, numero " & Format(.ncC, "0") & " chiodi in orizzontale)"
                    cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                End If

                ' The dowel lines are printed in both anchorage cases.
                strInput = "Num. " & Format(.nPerni, "0") & " perni Ø" & Format(.dP, "0.0") & "x" & Format(.lP, "0") & " mm - acciaio  " & .AcciaioPerni.strClasse
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 2)
                strInput = "(numero  " & Format(.nfP, "0") & " perni in verticale, numero " & Format(.ncP, "0") & " perni in orizzontale)"
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)

                ' The gap before the norm text is a fixed 450 whichever anchorage is shown.
                offimage = 450
                cls_bmp.y = cls_bmp.y + offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                cls_bmp.y = endHeightImage1
                cls_bmp.y = cls_bmp.y - 200

                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                colstr = 1200
                ' This report's data rows use a first column of 1200, the narrowest in the module.
                colsigl = 250
                colval = 100
                col_note = 0

                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)


                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente sicurezza connessione legno" & "|" & "ϒMl" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' N and the shear, labelled Tx here, are both scaled by 0.001 to kN.
                strInput = "Sforzo normale di progetto da verificare" & "|" & "N" & "|" & "=" & "|" & Format(.sforzoNormale * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Forza di taglio di progetto da verificare" & "|" & "Tx" & "|" & "=" & "|" & Format(.Taglio * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' The main beam shows only its base and grade. The secondary beam shows base,
                ' height and grade.
                strInput = "Base trave principale" & "|" & "b" & "|" & "=" & "|" & Format(.b, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .LegnoPrinc.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                strInput = "Base trave secondaria" & "|" & "bs" & "|" & "=" & "|" & Format(.bs, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza trave secondaria" & "|" & "h" & "|" & "=" & "|" & Format(.hs, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .LegnoSec.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                strInput = "Spessore fondello staffa" & "|" & "sf" & "|" & "=" & "|" & Format(.sf, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Spessore anima staffa" & "|" & "sa" & "|" & "=" & "|" & Format(.sa, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' The data section repeats the anchorage choice. A base that is not nailed prints
                ' one row with ":" as separator, containing the comment followed by "(verifica
                ' separata)". Otherwise the nail type and its grid rows are printed.
                If .ConnessioniFondelloNONConChiodi Then
                    strInput = "(Fondello non ancorato con chiodi)" & "|" & "" & "|" & ":" & "|" & .commentoAncoraggioFondello & " (verifica separata) "
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 2)
                Else
                    strInput = "Tipo chiodi" & "|" & "" & "|" & "=" & "|" & "Chiodi Anker Ø" & Format(.dC, "0.0") & "x" & Format(.lC, "0") & " mm"
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 2)
                    strInput = "Numero chiodi anker in verticale" & "|" & "nfc" & "|" & "=" & "|" & Format(.nfC, "0")
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    strInput = "Distanza chiodi in verticale" & "|" & "ifc" & "|" & "=" & "|" & Format(.dfC, "0") & " mm"
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    strInput = "Numero chiodi Anker in orizzontale" & "|" & "ncc" & "|" & "=" & "|" & Format(.ncC, "0")
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    strInput = "Distanza chiodi in orizzontale" & "|" & "icc" & "|" & "=" & "|" & Format(.dcC, "0") & " mm"
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End If
                ' Dowel rows are always written: the type with its size, then the vertical and
                ' horizontal counts with their spacings, and the distance of the first row from
                ' the end.
                strInput = "Tipo perni " & "|" & "" & "|" & "=" & "|" & "Perni trafilati in acciaio Ø" & Format(.dP, "0.0") & "x" & Format(.lP, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 2)
                strInput = "Numero perni in verticale" & "|" & "nfp" & "|" & "=" & "|" & Format(.nfP, "0")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza perni in verticale" & "|" & "ifp" & "|" & "=" & "|" & Format(.dfP, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Numero perni in orizzontale" & "|" & "ncp" & "|" & "=" & "|" & Format(.ncP, "0")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza perni in orizzontale" & "|" & "icp" & "|" & "=" & "|" & Format(.dcP, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Distanza prima fila perni da testa" & "|" & "dtp" & "|" & "=" & "|" & Format(.d1fP, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                ' The controlled-material note and the closing notes follow, as in the other
                ' reports.
                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If
                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 1600.
                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The result loops match those in the shear report: indexes from 1, blank lines
                ' for colore 2, and summary rows after a gap of 50.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' The optional project image, four times its pixel size, 150 below the
                    ' results.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is stored and returned whether or not the Catch ran.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output

    End Function


    ''' <summary>
    ''' Builds the generic rigid joint report from GIUNTOglobale. The joint kind picks the drawing
    ''' and the title suffix, and the connector kind picks the summary lines. The loads come either
    ''' from the record's own N, T and M or from a list of external combinations. Two member blocks
    ''' follow, one for the outer elements and one for the inner element, each chosen by the joint
    ''' kind.
    ''' </summary>
    Public Function StampaGiuntoGenerico() As Int16
        Dim strInput As String
        ' Initialised to Nothing. A tipoGiunto with no matching Case therefore passes Nothing to
        ' the drawing call.
        Dim fileBitmap As Image = Nothing
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, Dichiarazioni.GIUNTOglobale.generali)

        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)


        Try

            With Dichiarazioni.GIUNTOglobale
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 
                strInput = "Giunto rigido generico "
                ' Each joint kind loads its own drawing and appends its own wording to the title.
                Select Case .tipoGiunto
                    Case GiuntiGenerici.lameTrave
                        ' These drawings come from the Immagini subfolder of dirImage, with the
                        ' path separator written into the name. The other reports read from the
                        ' report folder.
                        fileBitmap = immagineDaFile(dirImage & "\Immagini\Giunto ALA B(sta).jpg")
                        strInput = strInput & "(Doppia lama con trave interna)"
                    Case GiuntiGenerici.TraveLama
                        fileBitmap = immagineDaFile(dirImage & "\Immagini\Giunto L+A+L B(sta).jpg")
                        strInput = strInput & "(Trave con lama interna)"
                    Case GiuntiGenerici.TraviLama
                        fileBitmap = immagineDaFile(dirImage & "\Immagini\Giunto LAL B(sta).jpg")
                        strInput = strInput & "(Doppia trave con lama interna)"
                    Case GiuntiGenerici.TraviTrave
                        fileBitmap = immagineDaFile(dirImage & "\Immagini\Giunto LLL B(sta).jpg")
                        strInput = strInput & "(Doppia trave con trave interna)"
                    Case GiuntiGenerici.TraviTubo
                        fileBitmap = immagineDaFile(dirImage & "\Immagini\Giunto LTL B(sta).jpg")
                        strInput = strInput & "(Doppia trave con tubolare interno)"
                End Select
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                Dim offimage As Single = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y

                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                col_note = 1500

                cls_bmp.y = startHeightImage1

                ' Bolt and pin lines both take the count from numeroBulloni, the size from
                ' geometriaConnessioni and the class from GFconnessioni. GnfC and GncC are printed
                ' as file and colonne. Any other connector kind prints no summary lines.
                Select Case .tipoConnettore
                    Case tipoFerramenta.Bullone, tipoFerramenta.BulloneCalibrato
                        strInput = "Num. " & Format(.geometriaConnessioni.numeroBulloni, "0") & " bulloni M" & Format(.geometriaConnessioni.d, "0.0") & "x" & Format(.geometriaConnessioni.Lconnettore, "0") & " mm - acciaio  " & .GFconnessioni.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                        strInput = "(numero  " & Format(.GnfC, "0") & " file, numero " & Format(.GncC, "0") & " colonne)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                    Case tipoFerramenta.PernoAcciaio
                        strInput = "Num. " & Format(.geometriaConnessioni.numeroBulloni, "0") & " perni Ø" & Format(.geometriaConnessioni.d, "0.0") & "x" & Format(.geometriaConnessioni.Lconnettore, "0") & " mm - acciaio  " & .GFconnessioni.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                        strInput = "(numero  " & Format(.GnfC, "0") & " file, numero " & Format(.GncC, "0") & " colonne)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note)
                End Select

                ' A fixed gap of 450 separates the summary from the norm text.
                offimage = 450
                cls_bmp.y = cls_bmp.y + offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                cls_bmp.y = endHeightImage1
                cls_bmp.y = cls_bmp.y - 200
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0

                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)

                ' The timber safety factor comes first. The load-duration class and kmod are
                ' printed later, and only in the branch that uses the record's own loads.
                strInput = "Coefficente sicurezza connessione legno" & "|" & "ϒMl" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)


                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage

                ' If usaSollecitazioniEsterne is False, a single load set is printed from
                ' GsforzoNormale, GTaglio and GMomento, scaled to kN and kNm. If it is True, the
                ' duration class and kmod get no rows of their own. Instead, each combination gets
                ' a description row carrying tq, followed by its own N, T and M.
                If Not (Dichiarazioni.GIUNTOglobale.usaSollecitazioniEsterne) Then
                    'test carico dominante
                    strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    strInput = "Sforzo normale di progetto da verificare" & "|" & "N" & "|" & "=" & "|" & Format(.GsforzoNormale * 0.001F, "0.00") & " KN"
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    strInput = "Forza di taglio di progetto da verificare" & "|" & "T" & "|" & "=" & "|" & Format(.GTaglio * 0.001F, "0.00") & " KN"
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    strInput = "Momento di progetto da verificare" & "|" & "M" & "|" & "=" & "|" & Format(.GMomento * 0.000001F, "0.00") & " KNm"
                    cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                Else
                    If Dichiarazioni.GIUNTOglobale.usaSollecitazioniEsterne = True Then
                        ' Combinations are indexed from 1 to NumeroCombinazioni. A count of zero
                        ' prints no load rows at all.
                        For i = 1 To Dichiarazioni.GIUNTOglobale.SollecitazioniEsterneDaVerificare.NumeroCombinazioni
                            strInput = "Descrizione combinazione:" & .SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(i).descrizioneCombinazione & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                            strInput = "Sforzo normale di progetto da verificare" & "|" & "N" & "|" & "=" & "|" & Format(.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(i).SollNodo.SfNormale * 0.001F, "0.00") & " KN"
                            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                            strInput = "Forza di taglio di progetto da verificare" & "|" & "T" & "|" & "=" & "|" & Format(.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(i).SollNodo.Taglio * 0.001F, "0.00") & " KN"
                            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                            strInput = "Momento di progetto da verificare" & "|" & "M" & "|" & "=" & "|" & Format(.SollecitazioniEsterneDaVerificare.SollecitazioniCombinazioni(i).SollNodo.Momento * 0.000001F, "0.00") & " KNm"
                            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        Next
                    End If
                End If

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage

                ' A regular grid prints the total, the row and column counts with their spacings,
                ' and the end and edge distances. Any other tipoInsieme prints the same values
                ' without the two spacing rows.
                Select Case Dichiarazioni.GIUNTOglobale.geometriaConnessioni.tipoInsieme
                    Case tipoInsiemeConnettori.grigliaRegolare
                        strInput = "Tipo distribuzione " & "|" & "" & "|" & "=" & "|" & "Griglia regolare"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        Dim numero As String = Format(.geometriaConnessioni.numero, "0")
                        strInput = "Numero totale " & "|" & "ntot" & "|" & "=" & "|" & numero
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero file " & "|" & "nf" & "|" & "=" & "|" & Format(.geometriaConnessioni.nFile, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse file " & "|" & "if" & "|" & "=" & "|" & Format(.geometriaConnessioni.iFile, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero colonne " & "|" & "nf" & "|" & "=" & "|" & Format(.geometriaConnessioni.nColonne, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse colonne " & "|" & "if" & "|" & "=" & "|" & Format(.geometriaConnessioni.iColonne, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima da testa" & "|" & "dt" & "|" & "=" & "|" & Format(.geometriaConnessioni.dTesta, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima bordo inferiore" & "|" & "dbi" & "|" & "=" & "|" & Format(.geometriaConnessioni.dBordoInf, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima bordo superiore" & "|" & "dbs" & "|" & "=" & "|" & Format(.geometriaConnessioni.dBordoSup, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    ' Case Else covers every distribution that is not a regular grid, so some
                    ' distribution block is always printed.
                    Case Else
                        strInput = "Tipo distribuzione " & "|" & "" & "|" & "=" & "|" & "Griglia non regolare"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        Dim numero As String = Format(.geometriaConnessioni.numero, "0")
                        strInput = "Numero totale " & "|" & "ntot" & "|" & "=" & "|" & numero
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero file " & "|" & "nf" & "|" & "=" & "|" & Format(.geometriaConnessioni.nFile, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero colonne " & "|" & "nf" & "|" & "=" & "|" & Format(.geometriaConnessioni.nColonne, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima da testa" & "|" & "dt" & "|" & "=" & "|" & Format(.geometriaConnessioni.dTesta, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima bordo inferiore" & "|" & "dbi" & "|" & "=" & "|" & Format(.geometriaConnessioni.dBordoInf, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima bordo superiore" & "|" & "dbs" & "|" & "=" & "|" & Format(.geometriaConnessioni.dBordoSup, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End Select
                ' A gap of 80, larger than the usual 20, separates the grid from the member
                ' blocks.
                offimage = 80
                cls_bmp.y = cls_bmp.y + offimage

                ' Outer members. TraveLama prints a single beam under TRAVE. TraviTrave, TraviLama
                ' and TraviTubo print the outer beams from Gb, Gh and legno_1. lameTrave prints
                ' the outer plates from GFanima, Gsa and Gha. A value with no matching Case prints
                ' nothing here.
                Select Case tipoGiunto
                    Case GiuntiGenerici.TraveLama
                        strInput = "TRAVE"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Base trave " & "|" & "b" & "|" & "=" & "|" & Format(.Gb, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza trave " & "|" & "h" & "|" & "=" & "|" & Format(.Gh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case GiuntiGenerici.TraviTrave
                        strInput = "TRAVI ESTERNE"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Base trave " & "|" & "be" & "|" & "=" & "|" & Format(.Gb, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza trave " & "|" & "he" & "|" & "=" & "|" & Format(.Gh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case GiuntiGenerici.TraviLama, GiuntiGenerici.TraviTubo
                        strInput = "TRAVI ESTERNE"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Base trave " & "|" & "be" & "|" & "=" & "|" & Format(.Gb, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza trave " & "|" & "he" & "|" & "=" & "|" & Format(.Gh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case GiuntiGenerici.lameTrave
                        strInput = "LAME ESTERNE"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Tipo acciaio lama" & "|" & "" & "|" & "=" & "|" & .GFanima.strClasse
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore lama" & "|" & "sa" & "|" & "=" & "|" & Format(.Gsa, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza lama" & "|" & "ha" & "|" & "=" & "|" & Format(.Gha, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End Select

                offimage = 80
                cls_bmp.y = cls_bmp.y + offimage
                ' Inner member. TraveLama and TraviLama print a plate from GFanima, Gsa and Gha.
                ' TraviTubo prints a tube whose base is read from Gsa, with Gss and Gsf as wall
                ' thicknesses. TraviTrave prints a beam from Gb1, Gh1 and legno_2. lameTrave
                ' prints a beam from Gb, Gh and legno_1.
                Select Case tipoGiunto
                    Case GiuntiGenerici.TraveLama, GiuntiGenerici.TraviLama
                        strInput = "LAMA INTERNA"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Tipo acciaio lama" & "|" & "" & "|" & "=" & "|" & .GFanima.strClasse
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore lama" & "|" & "sa" & "|" & "=" & "|" & Format(.Gsa, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza lama" & "|" & "ha" & "|" & "=" & "|" & Format(.Gha, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                    Case GiuntiGenerici.TraviTubo
                        strInput = "TUBOLARE INTERNO"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Tipo acciaio lama" & "|" & "" & "|" & "=" & "|" & .GFanima.strClasse
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Base tubolare" & "|" & "bt" & "|" & "=" & "|" & Format(.Gsa, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza tubolare" & "|" & "ha" & "|" & "=" & "|" & Format(.Gha, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore piatti laterali" & "|" & "sa" & "|" & "=" & "|" & Format(.Gss, "0.0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "spessore piatti sup. e inf." & "|" & "sf" & "|" & "=" & "|" & Format(.Gsf, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                    Case GiuntiGenerici.TraviTrave
                        strInput = "TRAVE INTERNA"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Base trave " & "|" & "bi" & "|" & "=" & "|" & Format(.Gb1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza trave " & "|" & "hi" & "|" & "=" & "|" & Format(.Gh1, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_2.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                    Case GiuntiGenerici.lameTrave
                        strInput = "TRAVE INTERNA"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                        strInput = "Base trave " & "|" & "bi" & "|" & "=" & "|" & Format(.Gb, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Altezza trave " & "|" & "hi" & "|" & "=" & "|" & Format(.Gh, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_1.materiale
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End Select

                ' The controlled-material note and scriveNote close the data page, as in the other
                ' reports.
                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If

                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 1600.
                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The same result loops as in the other reports: indexes from 1, colore 2 inserts
                ' a blank line, and the summary rows follow after 50.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' The optional project image is drawn four times its pixel size, 150 below the
                    ' results.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is taken before chiudi and also left in temp_calcolo.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output

    End Function

    ''' <summary>
    ''' Draws the page background and, unless escludeDatiProgetto is set, the project data rows. It
    ''' returns the writer's y so the caller can start its report from there. The function sets y
    ''' itself, to 200 or 220, so the starting point does not depend on where the writer stood
    ''' before the call. Every Stampa function calls it once, before the footer and before its Try.
    ''' </summary>
    Public Function ScriveIntestazioneJoint(ByVal cls_bmp As Scrivi_su_bmp, ByVal generali As Dichiarazioni.DatiGenerali) As Single

        Dim fileImage As Image
        ' immagineDaFile throws if the file is missing or is not a valid image. Nothing in this
        ' function catches it.
        fileImage = immagineDaFile(Dir_relazioneJoint & "Melmeno pagina.bmp")
        ' The image is disposed right after this call. Any change that makes
        ' disegna_immagineSfondo keep the Image for later drawing would need this Dispose moved.
        cls_bmp.disegna_immagineSfondo(fileImage)
        fileImage.Dispose()

        ' With the project data excluded, y is set to 220 and nothing is written, so the caller
        ' receives 220. Otherwise y starts at 200 and eight rows follow: date, project, client,
        ' site, author, element, notes and norm.
        If Dichiarazioni.escludeDatiProgetto Then
            cls_bmp.y = 220
        Else

            cls_bmp.y = 200

            ' Header rows use a first column of 500, narrower than the report bodies. They put ":"
            ' in the separator field and leave the symbol field empty.
            Dim colstr As Short = 500
            Dim colsigl As Short = 20
            Dim colval As Short = 50

            Dim strInput As String

            '01 data stampa
            Dim strValore1 As String
            Dim strUnita1 As String = ""
            Dim strSimboli1 As String = ""
            Dim strNote1 As String = ""
            ' CDate reads the stored date using the current culture, and "dd MMMM yyyy" writes the
            ' month name in that culture's language. A value CDate cannot convert raises here, and
            ' no Try encloses it.
            strValore1 = Format(CDate(generali.data), "dd MMMM yyyy")
            strInput = "Data" & "|" & "" & "|" & ":" & "|" & strValore1
            Dim col_note As Short = 0
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)

            '02 progetto
            strInput = "Progetto" & "|" & "" & "|" & ":" & "|" & generali.progetto
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

            '03 committente
            strInput = "Committente" & "|" & "" & "|" & ":" & "|" & generali.committente
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

            '04 indirizzo cantiere
            strInput = "Indirizzo cantiere" & "|" & "" & "|" & ":" & "|" & generali.indirizzo
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

            '05 redatto da
            strInput = "Redatto da" & "|" & "" & "|" & ":" & "|" & generali.operatore
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

            'elemento calcolato
            strInput = "Elemento calcolato" & "|" & "" & "|" & ":" & "|" & generali.elemento
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

            'note
            strInput = "Note" & "|" & "" & "|" & ":" & "|" & generali.note
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
            'norma di calcolo
            strInput = "Norma di calcolo" & "|" & "" & "|" & ":" & "|" & parNorma.NormaCorrenteString
            ' The norm name comes from parNorma.NormaCorrenteString and is the last header row.
            cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 2)

        End If

        ' The returned cursor becomes offy in the caller, which adds it to y a second time and
        ' takes off 150.
        Return cls_bmp.y
    End Function
    ''' <summary>
    ''' Returns a rectangle inside printRect that keeps the image's proportions. It first scales the
    ''' image to the full print width, which also enlarges small images. Only if the result is
    ''' taller than printRect does it scale to the height instead and shift X to centre
    ''' horizontally. Y keeps printRect's value. Example: printRect 800x600 and image 400x400 give
    ''' ratio 2 and 800x800, which is too tall. Ratio 1.5 then gives 600x600, and X moves by 100.
    ''' </summary>
    Public Function ScaleImageSizeToPrintRect(ByVal printRect As System.Drawing.RectangleF, ByVal imageSize As Size) As System.Drawing.RectangleF
        ' If the image size is smaller than the printable area of the 
        ' sheet we center the image on the sheet.
        ' If larger we shrink it to just fit.
        Dim newHt As Double
        Dim newWd As Double
        Dim destRect As RectangleF
        destRect = printRect
        'We always want to keep the aspect ratio so that the image is not distorted
        'Calculate how much we have to shrink or expand the length of the quote
        Dim adjustRatio As Double
        adjustRatio = printRect.Width / imageSize.Width
        newWd = imageSize.Width * adjustRatio
        newHt = imageSize.Height * adjustRatio
        destRect.Width = newWd
        destRect.Height = newHt
        ' This second pass applies only when fitting to the width made the image taller than the
        ' available height.
        If newHt > printRect.Height Then
            '  Image is taller and skinnier than the window                       
            adjustRatio = printRect.Height / imageSize.Height
            newWd = imageSize.Width * adjustRatio
            newHt = imageSize.Height * adjustRatio
            destRect.Width = newWd
            destRect.Height = newHt
            ' Only the horizontal offset changes: half the width left over after fitting to the
            ' height.
            destRect.X += (printRect.Width - newWd) / 2
        End If
        Return destRect
    End Function

    ''' <summary>
    ''' Builds the report for the fully threaded screw anchorage from ArchivioTUTTOFILETTOcorrenti.
    ''' It shows the drawing, the screw count with its catalogue data and picture, the shear load,
    ''' the main and secondary beams, and then the results. It follows the same stages and return
    ''' value as the other reports.
    ''' </summary>
    Public Function StampaTuttoFilettoCorrente() As Int16
        Dim strInput As String
        Dim fileBitmap As Image
        Dim fileBitmap2 As Image
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti.generali)

        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)


        Try

            With A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 
                strInput = "Ancoraggio correnti con viti tutto filetto"
                ' The drawing is loaded inside the Try, so a file that fails to load ends the
                ' report in the outer handler.
                fileBitmap = immagineDaFile(Dir_relazioneJoint & "GCtuttofiletto 0.jpg")

                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                Dim offimage As Single = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y

                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                col_note = 1500

                cls_bmp.y = startHeightImage1
                ' The screw text draws on several sources: the denomination and fuk come from
                ' .vite, and the catalogue's azienda field comes from .viti.ArchivioCatalogi. fuk
                ' prints as a whole number followed by N/mm2.
                strInput = "Num. " & Format(.Nelementi, "0") & " viti Ø" & .vite.denominazione & " mm - acciaio fuk  " & Format(.vite.fuk, "0") & " N/mm2"
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                strInput = "viti tipo" & .vite.codice & " produttore: " & .viti.ArchivioCatalogi.azienda
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 150
                ' The screw picture path uses FileGraph of viteCorrente. There is no inner Try, so
                ' a missing file stops the report here, after the title and summary lines.
                fileBitmap2 = immagineDaFile(Dir_relazioneJoint & .viti.viteCorrente.FileGraph)
                ' The screw picture goes in the summary column, 150 below the cursor, with 1250
                ' and 200 in the width and height positions.
                cls_bmp.disegna_immagine(fileBitmap2, col_note, offimage + cls_bmp.y, 1.0, , , 1250, 200)
                offimage = 250
                ' The norm text is written 250 below the cursor left by the picture call.
                cls_bmp.y = cls_bmp.y + offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)

                ' The data section starts 200 above the cursor read after the main drawing.
                cls_bmp.y = endHeightImage1
                cls_bmp.y = cls_bmp.y - 200
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                colstr = 1600
                ' The data rows of this report use a first column of 1600.
                colsigl = 250
                colval = 100
                col_note = 0

                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)


                strInput = "Coefficente sicurezza connessione legno" & "|" & "ϒMl" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)


                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' The shear load FTaglio is labelled Tx and scaled by 0.001 to kN. It is the only
                ' load printed in this report.
                strInput = "Forza di taglio di progetto da verificare" & "|" & "Tx" & "|" & "=" & "|" & Format(.FTaglio * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' Both beams show base, height and grade, the main beam from bp, hp and
                ' LegnoPrincipale and the secondary from bs, hs and LegnoSecondaria.
                strInput = "Base trave principale" & "|" & "b" & "|" & "=" & "|" & Format(.bp, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza trave principale" & "|" & "h" & "|" & "=" & "|" & Format(.hp, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .LegnoPrincipale.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Base trave secondaria" & "|" & "bs" & "|" & "=" & "|" & Format(.bs, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza trave secondaria" & "|" & "hs" & "|" & "=" & "|" & Format(.hs, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .LegnoSecondaria.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage

                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If

                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 1600.
                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The same result loops as the other reports: indexes from 1, blank lines for
                ' colore 2, and the summary rows after 50.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' The optional project image, four times its pixel size, 150 below the
                    ' results.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is stored and returned after the Try, whichever way it ended.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output
    End Function

    ''' <summary>
    ''' Builds the portal crown joint report from GIUNTOANGOLAREglobale. It shows the drawing and
    ''' one or two rings of dowels, each with count, radius and spacing. The data rows give separate
    ''' loads for the post and for the rafter, then both members, and the results follow.
    ''' </summary>
    Public Function StampaGiuntoCorona() As Int16
        Dim strInput As String
        Dim fileBitmap As Image
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, Dichiarazioni.GIUNTOANGOLAREglobale.generali)

        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)


        Try

            With Dichiarazioni.GIUNTOANGOLAREglobale
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 
                strInput = "Giunto a corona portale"
                ' The drawing is loaded inside the Try, so a missing file ends the report in the
                ' outer handler.
                fileBitmap = immagineDaFile(Dir_relazioneJoint & "Giunti portale.png")
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                Dim offimage As Single = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y

                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                col_note = 1500

                cls_bmp.y = startHeightImage1

                ' GRnCor is the ring count. GRnconn and GRRaggio are read from index 1, and also
                ' from index 2 when there are two rings. The spacing shown is the ring
                ' circumference divided by the dowel count. For a radius of 200 with 12 dowels, 2
                ' × 200 × π / 12 = 104.7, printed as 105.
                Select Case .GRnCor
                    Case 1
                        strInput = Format(.GRnCor, "0") & " corona di perni Ø" & Format(.GdC, "0") & "x" & Format(.Glc, "0") & " mm  ( " & .GFconnessioni.strClasse & " )"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                        strInput = "dati corona:"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 2)
                        strInput = Format(.GRnconn(1), "0") & " perni - raggio " & Format(.GRRaggio(1), "0") & " mm - interasse " & Format((2 * .GRRaggio(1) * Math.PI / .GRnconn(1)), "0") & " mm"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1.1)
                        ' The gap before the norm text is 450 for one ring and 300 for two, since
                        ' two rings print more lines.
                        offimage = 450
                    Case 2
                        strInput = Format(.GRnCor, "0") & " corone di perni Ø" & Format(.GdC, "0") & "x" & Format(.Glc, "0") & " mm  ( " & .GFconnessioni.strClasse & " )"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                        strInput = "Prima corona:"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 2)
                        strInput = Format(.GRnconn(1), "0") & " perni - raggio " & Format(.GRRaggio(1), "0") & " mm - (i= " & Format((2 * .GRRaggio(1) * Math.PI / .GRnconn(1)), "0") & " mm)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1.5)

                        strInput = "Seconda corona:"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 2)
                        strInput = Format(.GRnconn(2), "0") & " perni - raggio " & Format(.GRRaggio(2), "0") & " mm - (i= " & Format((2 * .GRRaggio(2) * Math.PI / .GRnconn(2)), "0") & " mm)"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1.5)

                        offimage = 300
                    Case Else
                        Stop
                End Select
                ' offimage holds the gap chosen by the ring Case and moves the cursor down before
                ' the norm text.
                cls_bmp.y = cls_bmp.y + offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                cls_bmp.y = endHeightImage1
                cls_bmp.y = cls_bmp.y - 200
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0

                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)


                strInput = "Coefficente sicurezza connessione legno" & "|" & "ϒMl" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)


                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' The post and rafter loads each print shear, normal force and moment. Forces are
                ' scaled by 0.001, and moments by 0.001 twice, the same 0.000001 factor the other
                ' reports use.
                strInput = "Forza di taglio di progetto Montante" & "|" & "Tm" & "|" & "=" & "|" & Format(.GTaglioP * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Sforzo normale di progetto Montante" & "|" & "Nm" & "|" & "=" & "|" & Format(.GsforzoNormaleP * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Momento di progetto Montante" & "|" & "Mm" & "|" & "=" & "|" & Format(.GMomentoP * 0.001F * 0.001F, "0.00") & " KNm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                strInput = "Forza di taglio di progetto trave falda" & "|" & "Tt" & "|" & "=" & "|" & Format(.GTaglioT * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Sforzo normale di progetto trave falda" & "|" & "Nt" & "|" & "=" & "|" & Format(.GsforzoNormaleT * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Momento di progetto trave falda" & "|" & "Mt" & "|" & "=" & "|" & Format(.GMomentoT * 0.001F * 0.001F, "0.00") & " KNm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)


                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' The double post is listed from Gb, Gh and LegnoMont, and the rafter from Gb1,
                ' Gh1 and LegnoFald.
                strInput = "Base montante doppio" & "|" & "bm" & "|" & "=" & "|" & Format(.Gb, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza montante doppio" & "|" & "hm" & "|" & "=" & "|" & Format(.Gh, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .LegnoMont.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Base trave faldaa" & "|" & "bf" & "|" & "=" & "|" & Format(.Gb1, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza trave falda" & "|" & "hf" & "|" & "=" & "|" & Format(.Gh1, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .LegnoFald.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage

                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If

                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 1600.
                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The same result loops as the other reports, with indexes from 1 and colore 2
                ' adding a blank line.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' The optional project image, four times its pixel size, 150 below the
                    ' results.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is taken before chiudi and also stored in temp_calcolo.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output
    End Function

    ''' <summary>
    ''' Builds the knee or continuity joint report from ArchivioGiuntoGINOCCHIO. TipoPiastra chooses
    ''' the drawing, the title and the connector layout. Three kinds use two outer bands, counted as
    ''' a pair, plus an inner shear band. The compact-matrix kind uses a single grid. The loads N, T
    ''' and M, the beam and the inner plates follow, then the results.
    ''' </summary>
    Public Function StampaGiuntoGinocchio() As Int16
        Dim strInput As String
        Dim commentoSTRPuntone As String = ""
        Dim numPuntoni As String
        ' The title and the drawing both start empty. A TipoPiastra with no matching Case gives an
        ' empty title and passes Nothing to the drawing call.
        Dim fileBitmap As Image = Nothing
        Dim colonne As String
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO.generali)

        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)


        Try

            With A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 

                Select Case .TipoPiastra
                    ' These drawings are read from Dir_Immagini, not from the report folder.
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DritaUnica
                        fileBitmap = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-01.jpg")
                        commentoSTRPuntone = "Giunto di continuità  con piastra sagomata "
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DrittaSciolta
                        fileBitmap = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-02.jpg")
                        commentoSTRPuntone = "Giunto di continuità  con piastre distinte "
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                        fileBitmap = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-03.jpg")
                        commentoSTRPuntone = "Giunto a ginocchio con disposizione a H "
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                        fileBitmap = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-04.jpg")
                        commentoSTRPuntone = "Giunto a ginocchio a matrice compatta "

                End Select
                ' The title is the wording chosen in the Select above, not a fixed string.
                cls_bmp.scrive_titoloParagrafo(commentoSTRPuntone, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                Dim offimage As Single = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y

                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                col_note = 1500

                cls_bmp.y = startHeightImage1

                ' Bolts print M with the diameter as a whole number and the length to one decimal.
                ' Pins use the same numbers in the plain descrizione style. Any other connector
                ' kind prints no connector line.
                Select Case .tipoConnettore
                    Case tipoFerramenta.Bullone, tipoFerramenta.BulloneCalibrato
                        strInput = "Tipo connettore: Bulloni M" & Format(.dC, "0") & "x" & Format(.lc, "0.0") & " mm - acciaio  " & .FEconnessioni.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                    Case tipoFerramenta.PernoAcciaio
                        strInput = "Tipo connettore: perni Ø" & Format(.dC, "0") & "x" & Format(.lc, "0.0") & " mm - acciaio  " & .FEconnessioni.strClasse
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                End Select


                ' Counts print as na1m x na2m at spacings a1m x a2m. The banded kinds follow the
                ' outer band with the inner band na1t x na2t at a1t x a2t and move 350 before the
                ' norm text. The compact kind moves 650.
                Select Case .TipoPiastra
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DritaUnica, A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DrittaSciolta, A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                        strInput = "Fasce esterne connettori (coppia):"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)

                        strInput = "Num. " & Format(.na1m, "0") & " x " & Format(.na2m, "0") & "connettori ad interasse " & Format(.a1m, "0") & " x " & Format(.a2m, "0") & "mm"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Fascia interna connettori (taglio):"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 2)
                        strInput = "Num. " & Format(.na1t, "0") & " x " & Format(.na2t, "0") & "connettori ad interasse " & Format(.a1t, "0") & " x " & Format(.a2t, "0") & "mm"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        offimage = 350
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                        strInput = "Num. " & Format(.na1m, "0") & " x " & Format(.na2m, "0") & "connettori ad interasse " & Format(.a1m, "0") & " x " & Format(.a2m, "0") & "mm"
                        cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                        offimage = 650
                End Select
                cls_bmp.y = cls_bmp.y + offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)
                ' The data section resumes at the cursor read after the drawing, without the 200
                ' the other reports take off. Its title also passes 0, not 2, as the last
                ' argument.
                cls_bmp.y = endHeightImage1
                cls_bmp.y = cls_bmp.y
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)
                'colstr, colsigl, colval, col_note

                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0

                ' The data rows use a first column of 1600.
                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                strInput = "Coefficente sicurezza connessione legno" & "|" & "ϒMl" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                ' N and T are scaled by 0.001 to kN, and M by 0.000001 to kNm.
                strInput = "Sforzo normale di progetto da verificare" & "|" & "N" & "|" & "=" & "|" & Format(.sforzoNormale * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Forza di taglio di progetto da verificare" & "|" & "T" & "|" & "=" & "|" & Format(.Taglio * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Momento di progetto da verificare" & "|" & "M" & "|" & "=" & "|" & Format(.Momento * 0.000001F, "0.00") & " KNm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage


                Select Case .TipoPiastra
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DritaUnica, A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.DrittaSciolta, A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                        strInput = "Tipo distribuzione " & "|" & "" & "|" & "=" & "|" & "discreta"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        ' The total counts both outer bands plus the inner one: na1m × na2m × 2 +
                        ' na1t × na2t. For 3 x 2 outer and 2 x 2 inner this gives 3 × 2 × 2 + 2 ×
                        ' 2 = 16.
                        strInput = "Numero totale " & "|" & "ntot" & "|" & "=" & "|" & Format((.na1m * .na2m * 2 + .na1t * .na2t), "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero file (coppia)" & "|" & "nfm" & "|" & "=" & "|" & Format(.na2m, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse file " & "|" & "ifm" & "|" & "=" & "|" & Format(.a2m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero colonne (coppia)" & "|" & "ncm" & "|" & "=" & "|" & Format(.na1m, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse colonne " & "|" & "icm" & "|" & "=" & "|" & Format(.a1m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima da testa" & "|" & "dtm" & "|" & "=" & "|" & Format(.a3m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima da bordo" & "|" & "dbm" & "|" & "=" & "|" & Format(.a4m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero file (taglio)" & "|" & "nft" & "|" & "=" & "|" & Format(.na2t, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse file " & "|" & "ift" & "|" & "=" & "|" & Format(.a2t, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero colonne (taglio)" & "|" & "nct" & "|" & "=" & "|" & Format(.na1t, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse colonne " & "|" & "ict" & "|" & "=" & "|" & Format(.a1t, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima da testa" & "|" & "dtt" & "|" & "=" & "|" & Format(.a3t, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                    Case A7_Joint_GiuntoAginocchio.tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                        strInput = "Tipo distribuzione " & "|" & "" & "|" & "=" & "|" & "Griglia regolare"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        ' The compact matrix counts a single grid, na1m × na2m, so 4 x 3 gives 12.
                        Dim numero As String = Format((.na1m * .na2m), "0")
                        strInput = "Numero totale " & "|" & "ntot" & "|" & "=" & "|" & numero
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero file " & "|" & "nf" & "|" & "=" & "|" & Format(.na2m, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse file " & "|" & "if" & "|" & "=" & "|" & Format(.a2m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Numero colonne " & "|" & "nc" & "|" & "=" & "|" & Format(.na1m, "0")
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Interasse colonne " & "|" & "ic" & "|" & "=" & "|" & Format(.a1m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima da testa" & "|" & "dt" & "|" & "=" & "|" & Format(.a3m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima bordo inferiore" & "|" & "dbi" & "|" & "=" & "|" & Format(.a4m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Distanza minima bordo superiore" & "|" & "dbs" & "|" & "=" & "|" & Format(.a4m, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End Select
                ' A gap of 80 separates the distribution from the beam rows.
                offimage = 80
                cls_bmp.y = cls_bmp.y + offimage
                strInput = "Base trave " & "|" & "b" & "|" & "=" & "|" & Format(.b1, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza trave " & "|" & "h" & "|" & "=" & "|" & Format(.h1, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_principale.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 80
                cls_bmp.y = cls_bmp.y + offimage
                ' The inner plates show their number, steel class and thickness to one decimal.
                strInput = "Numero lame interne" & "|" & "nl" & "|" & "=" & "|" & Format(.noLame, "0")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Tipo acciaio lama" & "|" & "" & "|" & "=" & "|" & .FeLame.strClasse
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Spessore lama" & "|" & "sa" & "|" & "=" & "|" & Format(.spLame, "0.0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                ' The controlled-material note and the closing notes follow, as in the other
                ' reports.
                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If

                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 1600.
                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The same result loops as the other reports: indexes from 1, colore 2 adds a
                ' blank line, and the summary rows follow after 50.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' The optional project image, four times its pixel size, 150 below the
                    ' results.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is stored and returned after the Try.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output
    End Function
    ''' <summary>
    ''' Builds the angle bracket report from ferramentaStandardAngolare, using the bracket selected
    ''' in AngolareStandard. It shows the bracket picture and description, and the fasteners on side
    ''' 1 and side 2, each with a small image. The data rows give N and T and the beam, and the
    ''' results follow. Here the project image, when enabled, is drawn on the data page before the
    ''' page break, 250 below the notes.
    ''' </summary>
    Public Function StampaAngolareAnalisi() As Int16
        Dim strInput As String
        Dim fileBitmap As Image
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, Dichiarazioni.ferramentaStandardAngolare.generali)
        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)

        Try
            With Dichiarazioni.ferramentaStandardAngolare
                cls_bmp.y = cls_bmp.y + offy - 150
                'prima pagina stampa 
                strInput = "Angolare (analisi da normativa)"
                ' The bracket picture path comes from Dir_supporto and the selected bracket's
                ' immagine field.
                fileBitmap = immagineDaFile(Dir_supporto & .AngolareStandard.ritegnoSelezionato.immagine)

                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                Dim offimage As Single = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                ' The bracket picture is drawn at an explicit 900 x 900.
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0, False, "", 900, 900)
                Dim endHeightImage1 As Single = cls_bmp.y

                Dim colstr As Short = 500
                Dim colsigl As Short = 20
                Dim colval As Short = 50
                ' The summary column starts at x = 1300, closer to the picture than the 1500 used
                ' elsewhere.
                col_note = 1300

                cls_bmp.y = startHeightImage1
                strInput = "Tipo ritegno utilizzato: " & .AngolareStandard.ritegnoSelezionato.Descrizione
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)

                strInput = "LATO 1:"
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 3)
                strInput = "Num. " & Format(.AngolareStandard.ritegnoSelezionato.Lato(1).NoConnettoriLato, "0") & " " &
                    .AngolareStandard.ritegnoSelezionato.Lato(1).connettori.descrizione
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' The side 1 image is fitted into a 300 x 300 box by ridimensionaImmagine and
                ' drawn at x = 2600. It sits 200 above the cursor, level with the LATO 1 lines
                ' just written.
                Dim rettangolo1 As Rectangle = ridimensionaImmagine(.imgLato1.Width, .imgLato1.Height, 300, 300)
                offimage = -200
                cls_bmp.disegna_immagine(.imgLato1, 2600, offimage + cls_bmp.y, 1.0, False, "", rettangolo1.Width, rettangolo1.Height)

                strInput = "LATO 2:"
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 2)
                strInput = "Num. " & Format(.AngolareStandard.ritegnoSelezionato.Lato(2).NoConnettoriLato, "0") & " " & .AngolareStandard.ritegnoSelezionato.Lato(2).connettori.descrizione
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.sottoparagrafo, Scrivi_su_bmp.colore.nero, col_note, 1)
                Dim rettangolo2 As Rectangle = ridimensionaImmagine(.imgLato2.Width, .imgLato2.Height, 300, 300)
                ' The side 2 image sits 100 above the cursor, beside its own lines, in the same
                ' 300 x 300 box.
                offimage = -100
                cls_bmp.disegna_immagine(.imgLato2, 2600, offimage + cls_bmp.y, 1.0, False, "", rettangolo2.Width, rettangolo2.Height)

                ' The norm text is written 100 below the side 2 lines.
                offimage = 100
                cls_bmp.y = cls_bmp.y + offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)

                ' The data section starts 200 above the cursor read after the bracket picture.
                cls_bmp.y = endHeightImage1
                cls_bmp.y = cls_bmp.y - 200
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                colstr = 1600
                ' The data rows use a first column of 1600.
                colsigl = 250
                colval = 100
                col_note = 0

                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                strInput = "Coefficente kmod" & "|" & "kmod" & "|" & "=" & "|" & Format(.kmod, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente sicurezza connessione legno" & "|" & "ϒMl" & "|" & "=" & "|" & Format(.yMlegnoColl, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)


                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' FsforzoNormale and FTaglio are scaled by 0.001 to kN, and the shear is labelled
                ' Tx.
                strInput = "Sforzo normale di progetto da verificare" & "|" & "N" & "|" & "=" & "|" & Format(.FsforzoNormale * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                strInput = "Forza di taglio di progetto da verificare" & "|" & "Tx" & "|" & "=" & "|" & Format(.FTaglio * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' The beam shows only its base and the grade of Legno_.
                strInput = "Base trave " & "|" & "b" & "|" & "=" & "|" & Format(.b, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .Legno_.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If

                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    col_note = 1000
                    ' The project image is placed 250 below the notes, on the data page, before
                    ' cambioPagina.
                    Dim hImmagine As Int16 = cls_bmp.y + 250
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If


                'stampa risultati
                cls_bmp.cambioPagina()
                ' The result page starts here, after the project image.
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 1600.
                colstr = 1600
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The same result loops as the other reports: indexes from 1, colore 2 adds a
                ' blank line, and the summary rows follow after 50.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                ' This report prints nothing after the summary rows, since its project image has
                ' already been drawn.
                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is stored and returned after the Try.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output
    End Function
    ''' <summary>
    ''' Builds the dovetail or tenon report from ArchivioCodaRondine. tipoCalcolo picks the main
    ''' drawing and the shape picture, and for a tenon tipoTenone picks the curved or the straight
    ''' shape. Three images are placed side by side and released after drawing. The data rows give
    ''' separate kmod and safety factors for the main and the secondary beam, the slope and the
    ''' shape geometry.
    ''' </summary>
    Public Function StampaCodaRondine() As Int16
        Dim strInput As String
        Dim fileBitmap As Image
        ' Both start as Nothing so the Dispose checks below can tell whether a picture was loaded.
        Dim fileBitmapCoda As Image = Nothing
        Dim fileBitmapTipoCoda As Image = Nothing
        'dichiarazione delle variabili di formattazione del testo
        Dim col_note As Short
        Dim font_W As String = "Arial"
        Dim hTitolo As Short = 12
        Dim hTitoloNote As Short = 11
        Dim h_col As Short = 9
        Dim h_col_sigle As Short = 9
        Dim h_col_simboli As Short = 15
        Dim col_simboli As Short = 100
        Dim col_unita As Short = 100
        Dim col_sigle As Short = 80
        Dim col_dati As Short = 150
        Dim bitmap As Image
        bitmap = Nothing
        Dim cls_bmp As Scrivi_su_bmp = New Scrivi_su_bmp(DirOutputJoint, font_W, "pag.", hTitolo, hTitoloNote, h_col, h_col_sigle, col_simboli, col_sigle, col_unita, col_dati, False, False, bitmap)

        'stampa i dati dell'intestazione
        Dim offy As Short = ScriveIntestazioneJoint(cls_bmp, A8_Joint_LegnoLegno.ArchivioCodaRondine.generali)

        cls_bmp.componePiePagina(GestioneOpzioniJoint.opzioniJoint.logo,
                GestioneOpzioniJoint.opzioniJoint.RagioneSociale,
                GestioneOpzioniJoint.opzioniJoint.Indirizzo,
                GestioneOpzioniJoint.opzioniJoint.Telefono,
                GestioneOpzioniJoint.opzioniJoint.IndirizzoEM)


        Try

            With A8_Joint_LegnoLegno.ArchivioCodaRondine
                cls_bmp.y = cls_bmp.y + offy - 150
                'seconda pagina stampa caratteristiche geometriche
                strInput = "Ancoraggio a coda di rondine "
                ' The title is written before any image loads. If a load fails, the pages hold the
                ' header and this title.
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                ' The dovetail uses fixed files. The tenon also chooses its shape picture from
                ' tipoTenone, and a tipoTenone with no matching Case leaves it Nothing.
                Select Case .tipoCalcolo
                    Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.codaDiRondine
                        fileBitmap = immagineDaFile(Dir_relazioneJoint & "Coda di rondine.png")
                        fileBitmapTipoCoda = immagineDaFile(Dir_relazioneJoint & "Coda.png")
                    Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.Tenone
                        fileBitmap = immagineDaFile(Dir_relazioneJoint & "Tenone.png")
                        Select Case .tipoTenone
                            Case A8_Joint_LegnoLegno.tipoGeometriaTenone.curvo
                                fileBitmapTipoCoda = immagineDaFile(Dir_relazioneJoint & "teno.png")
                            Case A8_Joint_LegnoLegno.tipoGeometriaTenone.retto
                                fileBitmapTipoCoda = immagineDaFile(Dir_relazioneJoint & "tenoR.png")
                        End Select
                End Select

                Dim offimage As Single = 150
                Dim startHeightImage1 As Single = cls_bmp.y
                cls_bmp.disegna_immagine(fileBitmap, offimage, offimage + cls_bmp.y, 1.0)
                Dim endHeightImage1 As Single = cls_bmp.y
                offimage = 150
                ' The shape picture goes at x = 1300, 150 below the top of the main drawing, with
                ' only a width of 500 given.
                cls_bmp.disegna_immagine(fileBitmapTipoCoda, 1300, offimage + startHeightImage1, 1.0, , , 500)
                Dim img As Image = immagineDaFile(Dir_relazioneJoint & "piani verifica.png")

                offimage = 150
                ' The picture of the verification planes goes at x = 2000 at 920 x 540, aligned
                ' with the other two images.
                cls_bmp.disegna_immagine(img, 2000, offimage + startHeightImage1, 1.0, , , 920, 540)
                ' Each image is released right after its draw call. The IsNot Nothing checks cover
                ' Case values that loaded nothing.
                img.Dispose()
                If fileBitmapTipoCoda IsNot Nothing Then fileBitmapTipoCoda.Dispose()
                If fileBitmap IsNot Nothing Then fileBitmap.Dispose()
                ' The norm text goes at x = 2000, under the image of the verification planes.
                col_note = 2000

                ' The norm text is written 150 below the cursor left by the last image call.
                cls_bmp.y += offimage
                cls_bmp.scrive_stringa(stringaNorma, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 0)

                ' The data section starts 200 above the cursor read after the main drawing.
                cls_bmp.y = endHeightImage1
                cls_bmp.y = cls_bmp.y - 200
                strInput = "DATI DI CALCOLO"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 2)
                'colstr, colsigl, colval, col_note

                Dim colstr As Short = 1800
                ' The data rows use a first column of 1800.
                Dim colsigl As Short = 250
                Dim colval As Short = 100
                col_note = 0

                strInput = "Classe di servizio" & "|" & "cl" & "|" & "=" & "|" & classeServizio.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 3)
                'test carico dominante
                strInput = "Durata carico dominante" & "|" & "tq" & "|" & "=" & "|" & classeCarico.ToString
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' kmod and the safety factor are printed separately for the main and the secondary
                ' beam, each to two decimals.
                strInput = "Coefficente kmod trave principale" & "|" & "kmod,p" & "|" & "=" & "|" & Format(.kmodPrinc, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente kmod trave secondaria" & "|" & "kmod,s" & "|" & "=" & "|" & Format(.kmodSec, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                strInput = "Coefficente sicurezza connessione legno principale" & "|" & "ϒMl,p" & "|" & "=" & "|" & Format(.yMlegnoMatPrinc, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Coefficente sicurezza connessione legno secondaria" & "|" & "ϒMl,s" & "|" & "=" & "|" & Format(.yMlegnoMatSec, "0.00")
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' Taglio is scaled by 0.001 to kN, and it is the only load printed here.
                strInput = "Forza di taglio di progetto da verificare" & "|" & "T" & "|" & "=" & "|" & Format(.Taglio * 0.001F, "0.00") & " KN"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                ' Both beams show base, height and grade as whole millimetres.
                strInput = "Base trave principale" & "|" & "bp" & "|" & "=" & "|" & Format(.Bprincipale, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza trave principale" & "|" & "hp" & "|" & "=" & "|" & Format(.Hprincipale, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_principale.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                strInput = "Base trave secondaria" & "|" & "bs" & "|" & "=" & "|" & Format(.Bsecondaria, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Altezza trave secondaria" & "|" & "hs" & "|" & "=" & "|" & Format(.Hsecondaria, "0") & " mm"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                strInput = "Qualità legno " & "|" & "" & "|" & "=" & "|" & .legno_secondaria.materiale
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                ' The slope is multiplied by rad_DEG and printed to two decimals with a degree
                ' sign. The cone and vertical angles below are shown the same way.
                strInput = "Pendenza trave secondaria" & "|" & "p" & "|" & "=" & "|" & Format(.pendSec * rad_DEG, "0.00") & "°"
                cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                offimage = 20
                cls_bmp.y = cls_bmp.y + offimage
                'nuove specifiche 

                Dim strLato As String
                ' latiScollamento chooses the suffix for one side or two sides. A value with no
                ' matching Case leaves strLato as Nothing, which & treats as an empty string.
                Select Case .latiScollamento
                    Case latiCoda.unLato
                        strLato = " (su un lato)"
                    Case latiCoda.dueLati
                        strLato = " (su due lati)"
                End Select

                ' The heading is a plain line at x = 0, and the geometry rows follow it.
                strInput = "GEOMETRIA CODA DI RONDINE" & strLato & " :"
                cls_bmp.scrive_stringa(strInput, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                ' A dovetail prints its base, vertical angle, thickness, taper angle and vertical
                ' offset z. A tenon prints only base, thickness and z, with the base read from the
                ' same baseInferioreCoda field.
                Select Case .tipoCalcolo
                    Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.codaDiRondine
                        strInput = "Base inferiore" & "|" & "b'" & "|" & "=" & "|" & Format(.baseInferioreCoda, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo verticale coda" & "|" & "β" & "|" & "=" & "|" & Format(.angoloCoda * rad_DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Spessore coda" & "|" & "s" & "|" & "=" & "|" & Format(.spessoreCoda, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                        strInput = "Angolo conicità coda" & "|" & "α" & "|" & "=" & "|" & Format(.conicitaCoda * rad_DEG, "0.00") & "°"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                        strInput = "Spostamento verticale da intradosso" & "|" & "z" & "|" & "=" & "|" & Format(.spostamentoZ, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                    Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.Tenone
                        strInput = "Base tenone" & "|" & "b'" & "|" & "=" & "|" & Format(.baseInferioreCoda, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                        strInput = "Spessore coda" & "|" & "s" & "|" & "=" & "|" & Format(.spessoreCoda, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)

                        strInput = "Spostamento verticale da intradosso" & "|" & "z" & "|" & "=" & "|" & Format(.spostamentoZ, "0") & " mm"
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, col_note, 1)
                End Select

                ' The controlled-material note and the closing notes end the data page.
                If .controllato And parNorma.NormaCorrente = ParametriNormaZenrotec.norme.NTC2018 Then
                    cls_bmp.scrive_stringa(stringaControllata, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.blu, col_note, 2)
                End If


                scriveNote(cls_bmp, font_W, hTitolo)


                'stampa risultati
                cls_bmp.cambioPagina()
                strInput = "RISULTATI CALCOLO:"
                cls_bmp.scrive_titoloParagrafo(strInput, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

                ' The results use a first column of 2000.
                colstr = 2000
                colsigl = 250
                colval = 100
                col_note = 0
                cls_bmp.y = cls_bmp.y + 100
                ' The same result loops as the other reports: indexes from 1, colore 2 adds a
                ' blank line, and the summary rows follow after 50.
                For i = 1 To UltimoOut.GetUpperBound(0)
                    With UltimoOut(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                                cls_bmp.salta_righe()
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        Else
                            stileSTR = Scrivi_su_bmp.stile.descrizione
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next
                cls_bmp.y = cls_bmp.y + 50

                For i = 1 To UltimoOutSint.GetUpperBound(0)
                    With UltimoOutSint(i)
                        Select Case .colore
                            Case 1 'nessun nota
                            Case 2 ' n aggiunto ad inizio
                            Case 3
                                'aggiungi commento a fine riga
                        End Select
                        Dim stileSTR As Scrivi_su_bmp.stile
                        If .bold = True Then
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        Else
                            stileSTR = Scrivi_su_bmp.stile.sottoparagrafo
                        End If
                        strInput = .commento & "|" & .simbolo & "|" & "=" & "|" & .dato & "  " & .unita
                        cls_bmp.scrive_stringaDistanziata(strInput, colstr, colsigl, colval, stileSTR, Scrivi_su_bmp.colore.nero, col_note, 1)
                    End With
                Next

                'stampa immagine progetto
                If Dichiarazioni.StampaImmagineProgetto Then
                    ' The optional project image, four times its pixel size, 150 below the
                    ' results.
                    col_note = 1000
                    Dim hImmagine As Int16 = cls_bmp.y + 150
                    cls_bmp.disegna_immagine(Dichiarazioni.fileImage, col_note, hImmagine, 1, True, "",
                                     Dichiarazioni.fileImage.Width * 4, Dichiarazioni.fileImage.Height * 4)
                End If

            End With

        Catch ex As Exception
            'errore come hai potuto insidiare le porte del calcolo?
            MsgBox("Errore nella composizione della relazione: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The page count is taken before chiudi and also stored in temp_calcolo.
        temp_calcolo.pagine_output = cls_bmp.pagine
        cls_bmp.chiudi()
        Return temp_calcolo.pagine_output

    End Function
    ''' <summary>
    ''' Fits a b x h image into a b1 x h1 box without changing its proportions. Both sides are
    ''' divided by the larger of b/b1 and h/h1, so the limiting side fills the box, and smaller
    ''' images are enlarged. 600x300 into 300x300 gives ratios 2 and 1, so 300x150. 150x100 gives
    ''' 0.5 and 0.33, so 300x200. X and Y stay 0.
    ''' </summary>
    Public Function ridimensionaImmagine(b As Single, h As Single, b1 As Single, h1 As Single) As Rectangle
        Dim attuale As Rectangle
        Dim raggio As Single = b / b1
        Dim raggio2 As Single = h / h1

        ' The larger ratio is chosen so that neither side exceeds its box limit.
        If raggio > raggio2 Then
            attuale.Width = b / raggio
            attuale.Height = h / raggio
        Else
            attuale.Width = b / raggio2
            attuale.Height = h / raggio2
        End If
        ' The Single results are stored in the Rectangle's Integer width and height.
        Return attuale
    End Function
    ''' <summary>
    ''' Appends the NOTE block: two skipped lines, a title, and a fixed two-line reminder at x = 0.
    ''' It writes nothing when escludiNotaControllo is set. Every Stampa function calls it once,
    ''' after its data section.
    ''' </summary>
    Public Sub scriveNote(cls_bmp As Scrivi_su_bmp, font_W As String, hTitolo As Int16)
        If escludiNotaControllo Then Exit Sub
        ' scrive le note finali
        cls_bmp.salta_righe(2)
        Dim strnote As String
        strnote = "NOTE"
        ' The title uses the caller's font name and size, so the notes heading matches the
        ' report's other headings.
        cls_bmp.scrive_titoloParagrafo(strnote, New Font(font_W, hTitolo), Brushes.Black, 0, 0)

        ' Both sentences are passed to a single scrive_stringa call joined by vbNewLine, and the
        ' writer lays out the line break.
        strnote = "Prima dell'esecuzione, tutti i calcoli devono essere verificati e approvati dal progettista responsabile." & vbNewLine &
                    "Le verifiche non esplicitamente esposte devono essere svolte a parte."
        Dim offstart As Single = 0
        cls_bmp.scrive_stringa(strnote, Scrivi_su_bmp.stile.descrizione, Scrivi_su_bmp.colore.nero, offstart, 3)

    End Sub

End Module
