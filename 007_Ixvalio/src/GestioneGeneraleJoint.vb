''' <summary>
''' Moves the general project header fields (date, project, client, address, operator, element,
''' notes) between form values and the archive structure of the currently active worksheet. It also
''' keeps a list of recent headers. The active sheet is chosen from schedeLavoro.schedaAttiva, and
''' for some sheets from a second selector, so only one archive is read or written per call. When
''' saving, a per-archive ID is formed once and copied into Gestione_file.IDjoint.
''' aggiungiMembroLista then uses that ID to replace or append an entry in
''' Gestione_file.listaIntestazioni, which it caps at ten. The last two subs write header data
''' straight into the controls of a FormJoint.
''' </summary>
Module GestioneGeneraleJoint

    ''' <summary>
    ''' Copies the given header values into the .generali of the active sheet's archive and stamps
    ''' the current norm. When caricaIntestazioni is True, it also gives that archive an ID and
    ''' records the header in the recent list. Every branch does the same steps and differs only in
    ''' the archive and its ID slot in Gestione_file.
    ''' </summary>
    Public Sub caricaDatiGeneraliJoint(caricaIntestazioni As Boolean, DTP_data As DateTime, txt_NomeProgetto As String, txt_committente As String, _
                               txt_indirizzoProgetto As String, txt_operatore As String, txt_elementoProgetto As String, txt_note As String)

        ' Cleared first, so IDjoint holds an ID only after a handled sheet runs with
        ' caricaIntestazioni True. In every other case it stays "".
        Gestione_file.IDjoint = ""
        ' Exactly one archive is updated per call, chosen by the active sheet. A sheet that is not
        ' handled below writes nothing.
        Select Case schedeLavoro.schedaAttiva
            Case Idschede.ConnessioniGeneriche
                With Dichiarazioni.ConnessioneGenerale
                    .generali.data = DTP_data
                    .generali.progetto = txt_NomeProgetto
                    .generali.committente = txt_committente
                    .generali.indirizzo = txt_indirizzoProgetto
                    .generali.operatore = txt_operatore
                    .generali.elemento = txt_elementoProgetto
                    .generali.note = txt_note
                    ' The norm recorded is the one in force when this sub runs, not the one in
                    ' force when the data was first entered.
                    .generali.norma = parNorma.NormaCorrente


                    ' Builds the recent-list entry from the values just stored. The norm is not
                    ' copied into it.
                    If caricaIntestazioni Then
                        Dim progetto As Gestione_file.strutturaListaIntestazioni
                        progetto.data = .generali.data
                        progetto.progetto = .generali.progetto
                        progetto.committente = .generali.committente
                        progetto.indirizzo = .generali.indirizzo
                        progetto.operatore = .generali.operatore
                        progetto.elemento = .generali.elemento
                        progetto.note = .generali.note

                        ' The ID is made only while the slot is empty, by joining four fields with
                        ' no separator. For example, project "P1", client "C1", address "X" and
                        ' operator "Op" give "P1C1XOp". Later edits to those fields leave the ID
                        ' unchanged, so the entry keeps matching.
                        If Gestione_file.IDjoint_ConnessioneGenerale = "" Then Gestione_file.IDjoint_ConnessioneGenerale = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                        ' IDjoint must be set before aggiungiMembroLista, because that sub
                        ' searches the list by IDjoint, not by the id of the member it receives.
                        Gestione_file.IDjoint = Gestione_file.IDjoint_ConnessioneGenerale
                        .id = Gestione_file.IDjoint_ConnessioneGenerale
                        progetto.id = .id
                        aggiungiMembroLista(progetto)
                    End If

                End With

            Case Idschede.ScarpaInterna
                With Dichiarazioni.ScarpaInternaGlobale
                    .generali.data = DTP_data
                    .generali.progetto = txt_NomeProgetto
                    .generali.committente = txt_committente
                    .generali.indirizzo = txt_indirizzoProgetto
                    .generali.operatore = txt_operatore
                    .generali.elemento = txt_elementoProgetto
                    .generali.note = txt_note
                    .generali.norma = parNorma.NormaCorrente

                    If caricaIntestazioni Then
                        Dim progetto As Gestione_file.strutturaListaIntestazioni
                        progetto.data = .generali.data
                        progetto.progetto = .generali.progetto
                        progetto.committente = .generali.committente
                        progetto.indirizzo = .generali.indirizzo
                        progetto.operatore = .generali.operatore
                        progetto.elemento = .generali.elemento
                        progetto.note = .generali.note

                        If Gestione_file.IDjoint_ScarpaInternaGlobale = "" Then Gestione_file.IDjoint_ScarpaInternaGlobale = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                        Gestione_file.IDjoint = Gestione_file.IDjoint_ScarpaInternaGlobale
                        .id = Gestione_file.IDjoint_ScarpaInternaGlobale
                        progetto.id = .id
                        aggiungiMembroLista(progetto)
                    End If
                End With

            Case Idschede.GiuntoGenerico
                With Dichiarazioni.GIUNTOglobale
                    .generali.data = DTP_data
                    .generali.progetto = txt_NomeProgetto
                    .generali.committente = txt_committente
                    .generali.indirizzo = txt_indirizzoProgetto
                    .generali.operatore = txt_operatore
                    .generali.elemento = txt_elementoProgetto
                    .generali.note = txt_note
                    .generali.norma = parNorma.NormaCorrente

                    If caricaIntestazioni Then
                        Dim progetto As Gestione_file.strutturaListaIntestazioni
                        progetto.data = .generali.data
                        progetto.progetto = .generali.progetto
                        progetto.committente = .generali.committente
                        progetto.indirizzo = .generali.indirizzo
                        progetto.operatore = .generali.operatore
                        progetto.elemento = .generali.elemento
                        progetto.note = .generali.note

                        If Gestione_file.IDjoint_GIUNTOglobale = "" Then Gestione_file.IDjoint_GIUNTOglobale = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                        Gestione_file.IDjoint = Gestione_file.IDjoint_GIUNTOglobale
                        .id = Gestione_file.IDjoint_GIUNTOglobale
                        progetto.id = .id
                        aggiungiMembroLista(progetto)
                    End If
                End With

            Case Idschede.PiedePilastro
                With A6_Joint_PiedePilastro.ArchivioPiedePilastro
                    .generali.data = DTP_data
                    .generali.progetto = txt_NomeProgetto
                    .generali.committente = txt_committente
                    .generali.indirizzo = txt_indirizzoProgetto
                    .generali.operatore = txt_operatore
                    .generali.elemento = txt_elementoProgetto
                    .generali.note = txt_note
                    .generali.norma = parNorma.NormaCorrente

                    If caricaIntestazioni Then
                        Dim progetto As Gestione_file.strutturaListaIntestazioni
                        progetto.data = .generali.data
                        progetto.progetto = .generali.progetto
                        progetto.committente = .generali.committente
                        progetto.indirizzo = .generali.indirizzo
                        progetto.operatore = .generali.operatore
                        progetto.elemento = .generali.elemento
                        progetto.note = .generali.note

                        If Gestione_file.IDjoint_ArchivioPiedePilastro = "" Then Gestione_file.IDjoint_ArchivioPiedePilastro = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                        Gestione_file.IDjoint = Gestione_file.IDjoint_ArchivioPiedePilastro
                        .id = Gestione_file.IDjoint_ArchivioPiedePilastro
                        progetto.id = .id
                        aggiungiMembroLista(progetto)
                    End If
                End With

            Case Idschede.FerramentaStandard
                ' Only the full-thread screw sheet and the angle-bracket sheet are handled. With
                ' any other hardware sheet active, nothing is stored and IDjoint stays "".
                Select Case schedeLavoro.schedaFerramentaAttiva
                    Case IdSchedeStandard.CorrenteVitiTF
                        With A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti
                            .generali.data = DTP_data
                            .generali.progetto = txt_NomeProgetto
                            .generali.committente = txt_committente
                            .generali.indirizzo = txt_indirizzoProgetto
                            .generali.operatore = txt_operatore
                            .generali.elemento = txt_elementoProgetto
                            .generali.note = txt_note
                            .generali.norma = parNorma.NormaCorrente

                            If caricaIntestazioni Then
                                Dim progetto As Gestione_file.strutturaListaIntestazioni
                                progetto.data = .generali.data
                                progetto.progetto = .generali.progetto
                                progetto.committente = .generali.committente
                                progetto.indirizzo = .generali.indirizzo
                                progetto.operatore = .generali.operatore
                                progetto.elemento = .generali.elemento
                                progetto.note = .generali.note

                                If Gestione_file.IDjoint_ArchivioTUTTOFILETTOcorrenti = "" Then Gestione_file.IDjoint_ArchivioTUTTOFILETTOcorrenti = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                                Gestione_file.IDjoint = Gestione_file.IDjoint_ArchivioTUTTOFILETTOcorrenti
                                .id = Gestione_file.IDjoint_ArchivioTUTTOFILETTOcorrenti
                                progetto.id = .id
                                aggiungiMembroLista(progetto)
                            End If
                        End With

                    Case IdSchedeStandard.Angolare
                        With ferramentaStandardAngolare
                            .generali.data = DTP_data
                            .generali.progetto = txt_NomeProgetto
                            .generali.committente = txt_committente
                            .generali.indirizzo = txt_indirizzoProgetto
                            .generali.operatore = txt_operatore
                            .generali.elemento = txt_elementoProgetto
                            .generali.note = txt_note
                            .generali.norma = parNorma.NormaCorrente

                            If caricaIntestazioni Then
                                Dim progetto As Gestione_file.strutturaListaIntestazioni
                                progetto.data = .generali.data
                                progetto.progetto = .generali.progetto
                                progetto.committente = .generali.committente
                                progetto.indirizzo = .generali.indirizzo
                                progetto.operatore = .generali.operatore
                                progetto.elemento = .generali.elemento
                                progetto.note = .generali.note

                                If Gestione_file.IDjoint_ferramentaStandardAngolare = "" Then Gestione_file.IDjoint_ferramentaStandardAngolare = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                                Gestione_file.IDjoint = Gestione_file.IDjoint_ferramentaStandardAngolare
                                .id = Gestione_file.IDjoint_ferramentaStandardAngolare
                                progetto.id = .id
                                aggiungiMembroLista(progetto)
                            End If
                        End With
                End Select


            Case Idschede.GiuntoAcorona
                With Dichiarazioni.GIUNTOANGOLAREglobale
                    .generali.data = DTP_data
                    .generali.progetto = txt_NomeProgetto
                    .generali.committente = txt_committente
                    .generali.indirizzo = txt_indirizzoProgetto
                    .generali.operatore = txt_operatore
                    .generali.elemento = txt_elementoProgetto
                    .generali.note = txt_note
                    .generali.norma = parNorma.NormaCorrente

                    If caricaIntestazioni Then
                        Dim progetto As Gestione_file.strutturaListaIntestazioni
                        progetto.data = .generali.data
                        progetto.progetto = .generali.progetto
                        progetto.committente = .generali.committente
                        progetto.indirizzo = .generali.indirizzo
                        progetto.operatore = .generali.operatore
                        progetto.elemento = .generali.elemento
                        progetto.note = .generali.note

                        If Gestione_file.IDjoint_GIUNTOANGOLAREglobale = "" Then Gestione_file.IDjoint_GIUNTOANGOLAREglobale = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                        Gestione_file.IDjoint = Gestione_file.IDjoint_GIUNTOANGOLAREglobale
                        .id = Gestione_file.IDjoint_GIUNTOANGOLAREglobale
                        progetto.id = .id
                        aggiungiMembroLista(progetto)
                    End If
                End With

            Case Idschede.GiuntoAginocchio
                With A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO
                    .generali.data = DTP_data
                    .generali.progetto = txt_NomeProgetto
                    .generali.committente = txt_committente
                    .generali.indirizzo = txt_indirizzoProgetto
                    .generali.operatore = txt_operatore
                    .generali.elemento = txt_elementoProgetto
                    .generali.note = txt_note
                    .generali.norma = parNorma.NormaCorrente

                    If caricaIntestazioni Then
                        Dim progetto As Gestione_file.strutturaListaIntestazioni
                        progetto.data = .generali.data
                        progetto.progetto = .generali.progetto
                        progetto.committente = .generali.committente
                        progetto.indirizzo = .generali.indirizzo
                        progetto.operatore = .generali.operatore
                        progetto.elemento = .generali.elemento
                        progetto.note = .generali.note

                        If Gestione_file.IDjoint_ArchivioGiuntoGINOCCHIO = "" Then Gestione_file.IDjoint_ArchivioGiuntoGINOCCHIO = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                        Gestione_file.IDjoint = Gestione_file.IDjoint_ArchivioGiuntoGINOCCHIO
                        .id = Gestione_file.IDjoint_ArchivioGiuntoGINOCCHIO
                        progetto.id = .id
                        aggiungiMembroLista(progetto)
                    End If
                End With

            Case Idschede.CollegamentiLegnoLegno
                ' Only the dovetail calculation is handled. With any other wood-to-wood
                ' calculation selected, the header is not stored.
                Select Case calcoloLegnoLegno

                    Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.codaDiRondine
                        With A8_Joint_LegnoLegno.ArchivioCodaRondine
                            .generali.data = DTP_data
                            .generali.progetto = txt_NomeProgetto
                            .generali.committente = txt_committente
                            .generali.indirizzo = txt_indirizzoProgetto
                            .generali.operatore = txt_operatore
                            .generali.elemento = txt_elementoProgetto
                            .generali.note = txt_note
                            .generali.norma = parNorma.NormaCorrente

                            If caricaIntestazioni Then
                                Dim progetto As Gestione_file.strutturaListaIntestazioni
                                progetto.data = .generali.data
                                progetto.progetto = .generali.progetto
                                progetto.committente = .generali.committente
                                progetto.indirizzo = .generali.indirizzo
                                progetto.operatore = .generali.operatore
                                progetto.elemento = .generali.elemento
                                progetto.note = .generali.note

                                If Gestione_file.IDjoint_ArchivioCodaRondine = "" Then Gestione_file.IDjoint_ArchivioCodaRondine = .generali.progetto & .generali.committente & .generali.indirizzo & .generali.operatore

                                Gestione_file.IDjoint = Gestione_file.IDjoint_ArchivioCodaRondine
                                .id = Gestione_file.IDjoint_ArchivioCodaRondine
                                progetto.id = .id
                                aggiungiMembroLista(progetto)
                            End If
                        End With

                End Select
            ' The wall sheet is accepted on purpose but has no archive here, so nothing is stored
            ' and IDjoint stays "".
            Case Idschede.Parete

            ' With no known sheet active, Debugger.Break signals a breakpoint, and the sub stores
            ' no data.
            Case Else
                'caso eccezionale: non trovata scheda, stiamo lavorando con cls
                Debugger.Break()
        End Select
    End Sub

    ''' <summary>
    ''' Does the reverse of caricaDatiGeneraliJoint: it copies the active archive's header into the
    ''' ByRef arguments for display. On any path that is not handled, the caller's variables keep
    ''' their values. The norm and the ID are not returned.
    ''' </summary>
    Public Sub compilaDatiGeneraliJoint(ByRef DTP_data As DateTime, ByRef txt_NomeProgetto As String, ByRef txt_committente As String, _
                                        ByRef txt_indirizzoProgetto As String, ByRef txt_operatore As String, ByRef txt_elementoProgetto As String, ByRef txt_note As String)

        ' Clearing IDjoint means a later aggiungiMembroLista call, made without setting it again,
        ' matches only list entries whose id is "".
        Gestione_file.IDjoint = ""
        Select Case schedeLavoro.schedaAttiva
            Case Idschede.ConnessioniGeneriche
                With Dichiarazioni.ConnessioneGenerale
                    DTP_data = .generali.data
                    txt_NomeProgetto = .generali.progetto
                    txt_committente = .generali.committente
                    txt_indirizzoProgetto = .generali.indirizzo
                    txt_operatore = .generali.operatore
                    txt_elementoProgetto = .generali.elemento
                    txt_note = .generali.note
                End With

            Case Idschede.ScarpaInterna
                With Dichiarazioni.ScarpaInternaGlobale
                    DTP_data = .generali.data
                    txt_NomeProgetto = .generali.progetto
                    txt_committente = .generali.committente
                    txt_indirizzoProgetto = .generali.indirizzo
                    txt_operatore = .generali.operatore
                    txt_elementoProgetto = .generali.elemento
                    txt_note = .generali.note
                End With

            Case Idschede.GiuntoGenerico
                With Dichiarazioni.GIUNTOglobale
                    DTP_data = .generali.data
                    txt_NomeProgetto = .generali.progetto
                    txt_committente = .generali.committente
                    txt_indirizzoProgetto = .generali.indirizzo
                    txt_operatore = .generali.operatore
                    txt_elementoProgetto = .generali.elemento
                    txt_note = .generali.note
                End With

            Case Idschede.PiedePilastro
                With A6_Joint_PiedePilastro.ArchivioPiedePilastro
                    DTP_data = .generali.data
                    txt_NomeProgetto = .generali.progetto
                    txt_committente = .generali.committente
                    txt_indirizzoProgetto = .generali.indirizzo
                    txt_operatore = .generali.operatore
                    txt_elementoProgetto = .generali.elemento
                    txt_note = .generali.note
                End With

            Case Idschede.FerramentaStandard
                ' The same sub-selection as when saving. Hardware sheets that are not handled
                ' leave the arguments untouched.
                Select Case schedeLavoro.schedaFerramentaAttiva
                    Case IdSchedeStandard.CorrenteVitiTF
                        With A41_Joint_vitiTuttoFiletto.ArchivioTUTTOFILETTOcorrenti
                            DTP_data = .generali.data
                            txt_NomeProgetto = .generali.progetto
                            txt_committente = .generali.committente
                            txt_indirizzoProgetto = .generali.indirizzo
                            txt_operatore = .generali.operatore
                            txt_elementoProgetto = .generali.elemento
                            txt_note = .generali.note
                        End With

                    Case IdSchedeStandard.Angolare
                        With ferramentaStandardAngolare
                            DTP_data = .generali.data
                            txt_NomeProgetto = .generali.progetto
                            txt_committente = .generali.committente
                            txt_indirizzoProgetto = .generali.indirizzo
                            txt_operatore = .generali.operatore
                            txt_elementoProgetto = .generali.elemento
                            txt_note = .generali.note
                        End With
                End Select

            Case Idschede.GiuntoAcorona
                With Dichiarazioni.GIUNTOANGOLAREglobale
                    DTP_data = .generali.data
                    txt_NomeProgetto = .generali.progetto
                    txt_committente = .generali.committente
                    txt_indirizzoProgetto = .generali.indirizzo
                    txt_operatore = .generali.operatore
                    txt_elementoProgetto = .generali.elemento
                    txt_note = .generali.note
                End With

            Case Idschede.GiuntoAginocchio
                With A7_Joint_GiuntoAginocchio.ArchivioGiuntoGINOCCHIO
                    DTP_data = .generali.data
                    txt_NomeProgetto = .generali.progetto
                    txt_committente = .generali.committente
                    txt_indirizzoProgetto = .generali.indirizzo
                    txt_operatore = .generali.operatore
                    txt_elementoProgetto = .generali.elemento
                    txt_note = .generali.note

                End With

            Case Idschede.CollegamentiLegnoLegno
                ' Only the dovetail archive is read, which mirrors the save path.
                Select Case calcoloLegnoLegno

                    Case A8_Joint_LegnoLegno.tipoCalcoloLegnoLegno.codaDiRondine
                        With A8_Joint_LegnoLegno.ArchivioCodaRondine
                            DTP_data = .generali.data
                            txt_NomeProgetto = .generali.progetto
                            txt_committente = .generali.committente
                            txt_indirizzoProgetto = .generali.indirizzo
                            txt_operatore = .generali.operatore
                            txt_elementoProgetto = .generali.elemento
                            txt_note = .generali.note
                        End With

                End Select

            ' The wall sheet returns nothing and leaves the arguments as passed.
            Case Idschede.Parete

            ' An unknown sheet triggers Debugger.Break and returns no data.
            Case Else
                'caso eccezionale: non trovata scheda, stiamo lavorando con cls
                Debugger.Break()
        End Select
    End Sub

    ''' <summary>
    ''' Keeps Gestione_file.listaIntestazioni as a most-recent-last list. An entry whose id equals
    ''' IDjoint is moved to the end with the new data. Any other member is appended, and the list is
    ''' capped at ten.
    ''' </summary>
    Public Sub aggiungiMembroLista(ByVal membro As Gestione_file.strutturaListaIntestazioni)
        ' Any exception inside is swallowed silently. The list is left as it was at the failing
        ' step, and the caller is not told.
        Try

            ' -1 means no match. The loop does not stop early, so if several entries share the ID,
            ' the index of the last one is kept.
            Dim contatore As Int16 = -1
            For i = 0 To Gestione_file.listaIntestazioni.Count - 1
                ' The match is on the global IDjoint, so callers must set it to the member's id
                ' beforehand, as caricaDatiGeneraliJoint does.
                If Gestione_file.IDjoint = Gestione_file.listaIntestazioni(i).id Then
                    contatore = i
                End If
            Next
            ' Remove-then-append moves the entry to the newest position without changing the
            ' count, so no trimming is needed on this path.
            If contatore > -1 Then
                Gestione_file.listaIntestazioni.RemoveAt(contatore)
                Gestione_file.listaIntestazioni.Add(membro)
            Else
                Gestione_file.listaIntestazioni.Add(membro)
                ' Only new entries can grow the list. For example, adding an eleventh distinct
                ' header brings Count to 11, and index 0, the oldest, is removed to bring it back
                ' to 10.
                If Gestione_file.listaIntestazioni.Count > 10 Then
                    Gestione_file.listaIntestazioni.RemoveAt(0)
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Empties the header controls of the given form and sets the date to today. Archives, IDs and
    ''' the recent list are not changed.
    ''' </summary>
    Public Sub cancellaDatiGeneraliJoint(ByVal scheda As FormJoint)
        With scheda
            .DTP_data.Value = Today
            .txt_NomeProgetto.Text = ""
            .txt_committente.Text = ""
            .txt_indirizzoProgetto.Text = ""
            .txt_operatore.Text = ""
            .txt_elementoProgetto.Text = ""
            .txt_note.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Fills the header controls of the given form from a DatiGenerali value, falling back to
    ''' today's date when the stored date cannot be shown.
    ''' </summary>
    Public Sub caricaGeneraliJoint(ByVal scheda As FormJoint, ByVal dati As DatiGenerali)
        With scheda
            ' DateTimePicker throws when the value lies outside its MinDate–MaxDate range. An
            ' unset DateTime, in year 1, is below the default minimum. The catch then sets
            ' dati.data to Today and shows that date instead.
            Try
                .DTP_data.Value = dati.data
            Catch
                dati.data = Today
                .DTP_data.Value = dati.data
            End Try

            ' The text fields are assigned as stored, with no checks.
            .txt_NomeProgetto.Text = dati.progetto
            .txt_committente.Text = dati.committente
            .txt_indirizzoProgetto.Text = dati.indirizzo
            .txt_operatore.Text = dati.operatore
            .txt_elementoProgetto.Text = dati.elemento
            .txt_note.Text = dati.note
        End With
    End Sub

End Module
