''' <summary>
''' Checks, computes and reports a bending-resistant timber joint made of steel blades slotted into
''' the beam and pinned by dowels, either as a straight splice or as a knee at an angle, and lays
''' out the matching input form. AzioniControlloEcalcoloGintoGINOCCHIO drives one pass.
''' controllaGINOCCHIO reads and validates the form, builds dowel coordinates and the plate outline
''' for the 3D view, and always stores its struct in ArchivioGiuntoGINOCCHIO. Only when that check
''' passes does calcolaGINOCCHIO start from the archive, reread loads and sizes, work out group
''' forces, net plate sections and dowel resistances through ResistenzaSpinotto, and write detailed
''' and summary rows to two grids. The archive is the shared state: calcolaGINOCCHIO takes the
''' timber data, the plate edge width and the drawn geometry from it, so the check must run first.
''' The flag attivaControlloPerCambioTesto is cleared while a check runs so that text-change events
''' cannot start a nested pass.
''' </summary>
Module A7_Joint_GiuntoAginocchio
    ''' <summary>
    ''' Titles of the two joint configurations, filled by inizializaGINOCCHIO; entries 0 and 1
    ''' follow the values of TipigiuntiGINOCCHIO, so both must keep the same order.
    ''' </summary>
    Public titoloGiuntiGINOCCHIO() As String

    ''' <summary>
    ''' Joint family chosen on the form. TL_GG1 gives the straight splice, with the knee angle
    ''' forced to 0. TL_GG2 gives the knee, whose angle is read from txt_WS_alfaN. GestioneGINOCCHIO
    ''' also uses this value to pick nomeFIleTipo(0) or (1) and the pair of plate icons.
    ''' </summary>
    Public Enum TipigiuntiGINOCCHIO
        GiuntoMomentoRetto = 0
        GiuntoMomentoGinocchio = 1
    End Enum

    ''' <summary>
    ''' Plate layout. The same two radio buttons map to different values depending on the family:
    ''' rdb_WSpiastraTP1 gives DrittaSciolta on a straight splice and ginocchioDistribuzioneH on a
    ''' knee, and rdb_WSpiastraTP2 gives DritaUnica or ginocchioDistribuzioneO. The first three
    ''' layouts have two flange dowel groups plus a web group. ginocchioDistribuzioneO has one
    ''' central group, and every Select on this value keeps that split.
    ''' </summary>
    Public Enum tipiPiastraGINOCCHIO
        DrittaSciolta = 0
        DritaUnica = 1
        ginocchioDistribuzioneH = 2
        ginocchioDistribuzioneO = 3
    End Enum

    ''' <summary>
    ''' How the axial force is shared between the flange groups, chosen in calcolaGINOCCHIO from the
    ''' sign of N and the contact check box. With NnegativoEcontrasto the upper flange force and
    ''' Ntot are set to zero. An N of exactly zero matches no case there, so the variable keeps its
    ''' default 0, which is Npositivo.
    ''' </summary>
    Public Enum tipoDistribuzioneSollecitazioni
        Npositivo = 0
        Nnegativo = 1
        NnegativoEcontrasto = 2
    End Enum
#Region "strutture"

    ''' <summary>
    ''' Picture file names of the two joint families, indexed like TipigiuntiGINOCCHIO. The
    ''' constructor takes the count as text and always writes indices 0 and 1, so it needs a count
    ''' of at least 2; the module builds it with "2".
    ''' </summary>
    Public Structure TipiCollegamentiGINOCCHIO
        Public noTipi As Short
        Public nomeFIleTipo() As String
        Public nomeFileTipoRel() As String
        Public Sub New(ByVal value As String)
            Me.noTipi = CType(value, Short)
            ReDim nomeFIleTipo(noTipi - 1)
            Me.nomeFIleTipo(0) = "CONFIGURAZIONI GG-01.jpg"
            Me.nomeFIleTipo(1) = "CONFIGURAZIONI GG-02.jpg"
            ReDim nomeFileTipoRel(noTipi - 1)
            Me.nomeFileTipoRel(0) = "CONFIGURAZIONI GG-01 (rel).jpg"
            Me.nomeFileTipoRel(1) = "CONFIGURAZIONI GG-02 (rel).jpg"
        End Sub
    End Structure

    ''' <summary>
    ''' Complete state of one joint: form inputs, derived geometry, intermediate forces, stresses
    ''' and check ratios. controllaGINOCCHIO fills a fresh copy and stores it in
    ''' ArchivioGiuntoGINOCCHIO, and calcolaGINOCCHIO copies that archive, completes it and stores
    ''' it back. Inside calcolaGINOCCHIO lengths are in mm, forces in N and moments in N·mm.
    ''' </summary>
    <Serializable()> Public Structure dati_giuntoGINOCCHIO
        'dati generali dello schema
        Public id As String 'nome identificativo dello schema
        Public tipoGiunto As TipigiuntiGINOCCHIO
        Public tipoConnettore As tipoFerramenta
        Public FEconnessioni As tipoAcciaio 'tipo di acciaio delle connessioni
        Public legno_principale As ParametriLegno_EN14080_EN14081 'legno trave principale
        Public legno_secondaria As ParametriLegno_EN14080_EN14081 'legno trave secondaria
        Public controllato As Boolean
        Public yMacciaioColl As Single
        Public yMlegnoColl As Single
        Public kmod As Single

        'dati peculiari dello schema
        Public FeLame As tipoAcciaio 'tipo di acciaio delle lame
        Public TipoPiastra As tipiPiastraGINOCCHIO
        Public dC As Single 'diametro connettore
        Public lc As Single 'lunghezza connettore
        ''' <summary>
        ''' Dowel counts are kept as Single, read with TxtToSng, and the loops over them use Single
        ''' counters from 0 to count − 1. Fields ending in m describe the flange groups and fields
        ''' ending in t the web group, as the report labels show.
        ''' </summary>
        Public na1m As Single 'numero connettori bordo direzione a1
        Public a1m As Single 'distanza connettori bordo direzione a1
        Public na2m As Single 'numero connettori bordo direzione a2
        Public a2m As Single 'distanza connettori bordo direzione a2
        Public a3m As Single 'distanza connettore bordo-testa
        Public a4m As Single 'distanza connettore bordo-bordo
        Public na1t As Single 'numero connettori testa direzione a1
        Public a1t As Single 'distanza connettori testa direzione a1
        Public na2t As Single 'numero connettori testa direzione a2
        Public a2t As Single 'distanza connettori testa direzione a2
        Public a3t As Single 'distanza connettore testa-testa
        Public a4t As Single 'distanza connettore testa-testa
        '--------------------------------------------------------------
        Public Piastra As caratteristicheGeometricheGINOCCHIO
        ''' <summary>
        ''' Dowel coordinates for the drawing, filled in controllaGINOCCHIO. XY is sized with
        ''' numeroConnettori as its upper bound, so it has one slot more than the dowels written
        ''' from index 0 on.
        ''' </summary>
        Public geometriaConnettoriDX As datiGeometriaConnettori
        Public connettoriAli As Dichiarazioni.GeomConnessioni
        Public connettoriAnima As Dichiarazioni.GeomConnessioni
        ''' <summary>
        ''' Minimum spacings a1 to a4 from torna_distanzeZenrotec for a steel dowel of diameter dC:
        ''' distminM at angle 0 for the flange groups and distminT at π/2 for the web group. The
        ''' check uses them as lower bounds for the entered spacings.
        ''' </summary>
        Public distminM As distanze.distanze_minime
        Public distminT As distanze.distanze_minime
        '
        Public Lcontatto As Single
        Public utilizzaContatto As Boolean
        '
        Public imgConn As Image
        '
        Public b1 As Single
        Public h1 As Single
        Public ang1 As Single
        Public ricoprimento As Single
        ''' <summary>
        ''' Timber thicknesses beside the blades, derived from the dowel length, blade thickness,
        ''' blade count and slot allowance; spLegnoCalcolo is the one passed to ResistenzaSpinotto
        ''' as t1.
        ''' </summary>
        Public spLegnoEsterno As Single
        Public spLegnoInterno As Single
        Public spLegnoCalcolo As Single
        Public KcritC As Single 'Kcr critico per trave principale
        Public KcritM As Single 'Kcr critico per trave principale
        Public KcritC1 As Single 'Kcr critico per trave secondaria
        Public KcritM1 As Single 'Kcr critico per trave secondaria
        Public spLame As Single 'spessore lame acciaio
        Public noLame As Single 'numero delle lame
        Public hLameM As Single
        Public hLameT As Single

        '
        Public Taglio As Single
        Public sforzoNormale As Single
        Public NperContrasto As Boolean
        Public Momento As Single
        Public generali As Dichiarazioni.DatiGenerali
        ''' <summary>
        ''' Shared slot allowance in mm, subtracted once per blade when the timber thickness beside
        ''' each blade is derived from the dowel length.
        ''' </summary>
        Public Shared tolleranzaTagliLame As Single = 2

        ''' <summary>
        ''' Lever arm between the centroids of the two flange groups. braccioT is the eccentricity
        ''' of the shear on the web group, and Mpt = Taglio × braccioT is the moment that this
        ''' eccentricity adds.
        ''' </summary>
        Public braccioM As Single
        Public braccioT As Single
        Public Mtot As Single
        Public Ntot As Single
        Public Mpt As Single
        Public FN, FM, FT, FMT As Single
        ''' <summary>
        ''' Forces on the upper and lower flange groups, built as ∓FM plus FN; FpiastraT is the web
        ''' shear. Their absolute values feed the plate and dowel checks.
        ''' </summary>
        Public FpiastraSup As Single
        Public FpiastraInf As Single
        Public FpiastraT As Single
        ''' <summary>
        ''' Plate edge width beyond the outer dowel rows. It is set to 2·dC only in
        ''' controllaGINOCCHIO; calcolaGINOCCHIO relies on the archived value.
        ''' </summary>
        Public bordiPiastra As Single

        Public connettoriM As dati_connessione
        Public connettoriT As dati_connessione

        ''' <summary>
        ''' Design resistance of one dowel in the flange and web groups, already multiplied by the
        ''' blade count r in calcolaGINOCCHIO.
        ''' </summary>
        Public RdM As Single
        Public RdT As Single

        Public sigmaPiaTot As Single
        Public tauPiaTot As Single
        Public tensioneIdPiaTot As Single

        Public sigmaAlaSup As Single
        Public sigmaAlaInf As Single
        Public sigmaAnima As Single
        Public tauAnima As Single
        Public tensioneIdAnima As Single


        ''' <summary>
        ''' Check ratios: valore is demand over resistance, and the report styles a row as passed
        ''' when it is at most 1.
        ''' </summary>
        Public verificaSpinottiAli As verifiche
        Public verificaSpinottiAnima As verifiche
        Public verificaPiastraAli As verifiche
        Public verificaPiastreAnima As verifiche
        Public verificaPiastreTot As verifiche
    End Structure

    ''' <summary>
    ''' Loads and geometry for the single-group knee plate: the dowel grid from
    ''' geometriaConnettoriGINOCCHIO, the three actions, and the index of the dowel with the highest
    ''' ratio, which the report prints.
    ''' </summary>
    <Serializable()> Public Structure InputGiuntoGinocchio
        Public tipoConnettore As tipoFerramenta
        Public geometriaConnessioni As GeomConnessioni
        Public sforzoNormale As Single
        Public taglio As Single
        Public momento As Single
        Public indiceConnettoreVerMax As Short
    End Structure

    ''' <summary>
    ''' Net plate section data. J, W and A are Long, so the values assigned by
    ''' calcolaModuliPiastra_C_DepurataDaFori are rounded to whole mm⁴, mm³ and mm²; the flange and
    ''' web parts stay Single.
    ''' </summary>
    <Serializable()> Public Structure caratteristicheGeometricheGINOCCHIO
        'caratteristiche geometriche
        Public diametroFori As Single
        Public sptot As Single
        Public Htot As Single
        Public Hali As Single
        Public Hanima As Single
        Public lungAnima As Single
        Public lungLame As Single
        Public lungTotale As Single


        Public J As Long
        Public W As Long
        Public A As Long

        '----------------------
        Public Jali As Single
        Public Wali As Single
        Public Aali As Single
        '----------------------
        Public Janima As Single
        Public Wanima As Single
        Public Aanima As Single
        '--------------------
        Public ret As Boolean
        Public stringaErrore As String
        '###########################
        Public PuntiPia() As devDept.Geometry.Point3D
        '###########################
    End Structure

    ''' <summary>
    ''' Same layout as caratteristicheGeometricheGINOCCHIO, but without the hole diameter and
    ''' without the inertias and moduli of the flange and web parts.
    ''' </summary>
    <Serializable()> Public Structure caratteristicheGeometrichePiastre
        'caratteristiche geometriche
        Public sptot As Single
        Public Htot As Single
        Public Hali As Single
        Public Hanima As Single
        Public lungAnima As Single
        Public lungLame As Single
        Public lungTotale As Single


        Public J As Long
        Public W As Long
        Public A As Long

        '----------------------

        Public Aali As Single
        '----------------------

        Public Aanima As Single
        '--------------------
        Public ret As Boolean
        Public stringaErrore As String
        '###########################
        Public PuntiPia() As devDept.Geometry.Point3D
        '###########################
    End Structure

    ''' <summary>
    ''' Drawing data of the dowels: fastener type, count, plane coordinates and, for the
    ''' single-group knee, the polar data from Utilità.Jp.
    ''' </summary>
    <Serializable()> Public Structure datiGeometriaConnettori
        Public tipo As tipoFerramenta
        Public numeroConnettori As Short
        Public XY() As devDept.Geometry.Point2D
        Public Jp As Utilità.Jp_data
    End Structure

    ''' <summary>
    ''' Per-family flags read by GestioneGINOCCHIO: while a flag is False, choosing that family sets
    ''' the view to the instructions.
    ''' </summary>
    Public Structure primaVisualizzazioneGINOCCHIO
        Public istruzioniWSretto As Boolean 'calcolo a taglio puro
        Public istruzioniWSginocchio As Boolean 'calcolo a taglio puro
        Public _3DWS As Object
    End Structure
#End Region

    ''' <summary>
    ''' Instance holding both picture names, built with the count "2" that the constructor needs.
    ''' </summary>
    Public ConnessioneGINOCCHIO As New TipiCollegamentiGINOCCHIO("2")
    ''' <summary>
    ''' Number of check passes since the last "Sel" text; AzioniControlloEcalcoloGintoGINOCCHIO uses
    ''' it to choose which view follows a check.
    ''' </summary>
    Public contaPassaggiGINOCCHIO As Short
    Public WshowTypeGINOCCHIO As Dichiarazioni.tipoWshow
    Public WshowGINOCCHIO As primaVisualizzazioneGINOCCHIO
    ''' <summary>
    ''' Written at the end of every check, whether or not it passes, and again at the end of a
    ''' successful computation.
    ''' </summary>
    Public ArchivioGiuntoGINOCCHIO As dati_giuntoGINOCCHIO
    ''' <summary>
    ''' Reallocates titoloGiuntiGINOCCHIO to two entries and fills them in enum order.
    ''' </summary>
    Public Sub inizializaGINOCCHIO()

        ReDim titoloGiuntiGINOCCHIO(1) 'imposta la "titolazione" delle possibili configurazioni
        titoloGiuntiGINOCCHIO(0) = "Giunto a momento su trave"
        titoloGiuntiGINOCCHIO(1) = "Giunto a momento a ginocchio"

    End Sub
    ''' <summary>
    ''' Runs one check-and-compute pass after a text change on the form. Empty text does nothing,
    ''' and the call is ignored while attivaControlloPerCambioTesto is False, which is the case
    ''' during a check. The computation runs only after a passing check. On success,
    ''' AzioniAllerteERisultatiSintesi gets 2 and the results view. Otherwise it gets 1 and the view
    ''' chosen from the pass counter.
    ''' </summary>
    Public Sub AzioniControlloEcalcoloGintoGINOCCHIO(ByVal scheda As FormJoint, ByVal testo As String)
        'in caso di errore sui controlli riporta i risultati precedenti, se prima esistenti
        Dim esitoOk As Boolean = False
        Dim calcoloOk As Boolean = False

        If testo = "" Then Exit Sub
        If attivaControlloPerCambioTesto Then

            esitoOk = controllaGINOCCHIO(scheda, testo)
            ' The text "Sel" restarts the counter, so after the increment below the first pass
            ' counts as 1.
            If testo = "Sel" Then contaPassaggiGINOCCHIO = 0

            contaPassaggiGINOCCHIO = contaPassaggiGINOCCHIO + 1
            ' Counter to view, traced case by case: 1 gives instructions; 2 gives no action, being
            ' neither below 2 nor equal to 3; 3 gives the 3D view; 4 and above give no action. A
            ' successful computation then overrides the choice with the 3D view.
            Select Case contaPassaggiGINOCCHIO
                Case Is < 2
                    WshowTypeGINOCCHIO = tipoWshow.istruzioni
                Case 3
                    WshowTypeGINOCCHIO = tipoWshow.view3D
                Case Else
                    WshowTypeGINOCCHIO = tipoWshow.nessunaAzione
            End Select
            ' A failed check skips calcolaGINOCCHIO entirely; after a passing check, the
            ' computation's own result decides between new results and the previous ones.
            If esitoOk Then
                calcoloOk = calcolaGINOCCHIO(scheda, testo)
                If calcoloOk Then
                    AzioniAllerteERisultatiSintesi(scheda, 2, tipoWshow.risultati)
                    WshowTypeGINOCCHIO = tipoWshow.view3D
                Else 'riporta i risultati precedenti se prima esistenti
                    AzioniAllerteERisultatiSintesi(scheda, 1, WshowTypeGINOCCHIO)
                End If
            Else 'riporta i risultati precedenti se prima esistenti
                AzioniAllerteERisultatiSintesi(scheda, 1, WshowTypeGINOCCHIO)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the form into a new dati_giuntoGINOCCHIO, checks each value, and derives the dowel
    ''' positions and the outer plate outline. A failing check only sets the result to False and the
    ''' remaining checks still run, so all messages of the pass are reported together. Whatever the
    ''' result, the struct is drawn and saved in the archive. The re-entry flag is cleared while the
    ''' function works and set back afterwards.
    ''' </summary>
    Public Function controllaGINOCCHIO(ByVal scheda As FormJoint, ByVal testo As String) As Boolean
        'geometria del giunto solito

        attivaControlloPerCambioTesto = False 'serve per evitare contemporanei controlli sulla stessa variabile attraverso riarichiamate
        Dim controlloOK As Boolean = True
        ' The alert list is emptied first, so it holds only the messages raised in this pass.
        scheda.lbx_allerta.Items.Clear()

        Dim ArchInputG As New dati_giuntoGINOCCHIO
        Try

            ' Select Case True takes the first checked button. If no family button or no plate
            ' button is checked, tipoGiunto and TipoPiastra keep their default 0, that is
            ' GiuntoMomentoRetto and DrittaSciolta.
            Select Case True
                Case scheda.TL_GG1.Checked
                    ArchInputG.tipoGiunto = TipigiuntiGINOCCHIO.GiuntoMomentoRetto
                    Select Case True
                        Case scheda.rdb_WSpiastraTP1.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.DrittaSciolta
                        Case scheda.rdb_WSpiastraTP2.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.DritaUnica
                    End Select
                    ' A zero angle makes angRad 0, so cos is 1 and sin is 0, and every coordinate
                    ' formula below reduces to a plain rectangular grid.
                    ArchInputG.ang1 = 0
                Case scheda.TL_GG2.Checked
                    ArchInputG.tipoGiunto = TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio
                    Select Case True
                        Case scheda.rdb_WSpiastraTP1.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                        Case scheda.rdb_WSpiastraTP2.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                    End Select
                    ' The knee angle is taken as a positive value; half of it, in radians, becomes
                    ' angRad below.
                    ArchInputG.ang1 = Math.Abs(TxtToSng(scheda.txt_WS_alfaN.Text))
            End Select
            ' N is converted but not tested, and unlike in calcolaGINOCCHIO this copy drops its
            ' sign. Moment and shear are only tested for being above zero, so the scale factor
            ' applied to them here does not change the outcome.
            ArchInputG.sforzoNormale = Math.Abs(TxtToSng(scheda.txt_WS_N.Text)) * 1000 'da kN a N
            ArchInputG.Momento = Math.Abs(TxtToSng(scheda.txt_WS_M.Text)) * 1000
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.Momento, "Momento") Then controlloOK = False
            ArchInputG.Taglio = Math.Abs(TxtToSng(scheda.txt_WS_T.Text)) * 1000 'da kN a N
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.Taglio, "Taglio") Then controlloOK = False
            ArchInputG.controllato = scheda.ckb_Connessioni_controllato.Checked
            ArchInputG.legno_principale = New ParametriLegno_EN14080_EN14081

            ' The timber class comes from the combo's Tag list at the selected position. The rk
            ' value read from this object just below also serves as the timber density in
            ' ResistenzaSpinotto.
            ArchInputG.legno_principale.indice_Classe = CType(scheda.cmb_WS_legno.Tag(scheda.cmb_WS_legno.SelectedIndex), ParametriLegno_EN14080_EN14081.classe)

            ArchInputG.dC = TxtToSng(scheda.txt_WS_dPerno.Text)
            ArchInputG.lc = TxtToSng(scheda.txt_WS_Lperni.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.dC, "diametro perni", "mm") Then controlloOK = False
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.lc, "lunghezza perni", "mm") Then controlloOK = False
            ' Minimum spacings are computed twice with the same diameter and timber; the only
            ' difference is the angle argument, 0 for the flange groups and π/2 for the web group.
            ArchInputG.distminM = torna_distanzeZenrotec(tipoFerramenta.PernoAcciaio, materiali.legno,
                                                                ArchInputG.legno_principale.rk,
                                                                materiali.acciaio, Nothing,
                                                                 ArchInputG.dC, 0, False)
            ArchInputG.distminT = torna_distanzeZenrotec(tipoFerramenta.PernoAcciaio, materiali.legno,
                                                            ArchInputG.legno_principale.rk,
                                                            materiali.acciaio, Nothing,
                                                             ArchInputG.dC, Math.PI / 2, False)

            ArchInputG.b1 = TxtToSng(scheda.txt_WS_base.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.b1, "base trave principale", "mm") Then controlloOK = False
            ArchInputG.h1 = TxtToSng(scheda.txt_WS_altezza.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.h1, "altezza trave principale", "mm") Then controlloOK = False

            ' Flange counts are tested for being above zero. Flange spacings are compared with
            ' distminM, and the web spacings further down with distminT.
            ArchInputG.na1m = TxtToSng(scheda.txt_WS_na1m.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.na1m, "numero connettori bordo direzione a1", "") Then controlloOK = False
            ArchInputG.a1m = TxtToSng(scheda.txt_WS_a1m.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.a1m, "interasse connettori bordi direzione a1 ", "mm", ArchInputG.distminM.a1) Then controlloOK = False
            ArchInputG.na2m = TxtToSng(scheda.txt_WS_na2m.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.na2m, "numero connettori bordo direzione a2", "") Then controlloOK = False
            ArchInputG.a2m = TxtToSng(scheda.txt_WS_a2m.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.a2m, "interasse connettori bordo direzione a2 ", "mm", ArchInputG.distminM.a2) Then controlloOK = False
            ArchInputG.a3m = TxtToSng(scheda.txt_WS_a3m.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.a3m, "distanza connettore bordo-testa a3 ", "mm", ArchInputG.distminM.a3) Then controlloOK = False
            ArchInputG.a4m = TxtToSng(scheda.txt_WS_a4m.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.a4m, "distanza connettore bordo-bordo a4 ", "mm", ArchInputG.distminM.a4) Then controlloOK = False
            ' The web group is read and checked only for the three layouts that have one; for
            ' ginocchioDistribuzioneO its fields stay zero in this struct.
            Select Case ArchInputG.TipoPiastra
                Case tipiPiastraGINOCCHIO.DrittaSciolta, tipiPiastraGINOCCHIO.DritaUnica, tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                    ArchInputG.na1t = TxtToSng(scheda.txt_WS_na1t.Text)
                    If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.na1t, "numero connettori testa direzione a1", "") Then controlloOK = False
                    ArchInputG.a1t = TxtToSng(scheda.txt_WS_a1t.Text)
                    If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.a1t, "interasse connettori testa direzione a1 ", "mm", ArchInputG.distminT.a1) Then controlloOK = False
                    ArchInputG.na2t = TxtToSng(scheda.txt_WS_na2t.Text)
                    If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.na2t, "numero connettori testa direzione a2", "") Then controlloOK = False
                    ArchInputG.a2t = TxtToSng(scheda.txt_WS_a2t.Text)
                    If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.a2t, "interasse connettori testa direzione a2 ", "mm", ArchInputG.distminT.a2) Then controlloOK = False
                    ArchInputG.a3t = TxtToSng(scheda.txt_WS_a3t.Text)
                    If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.a3t, "distanza connettore testa-testa a3 ", "mm", ArchInputG.distminT.a3) Then controlloOK = False
                    ' For loose plates, the product na2t × na1t is compared with a minimum of 2
                    ' web dowels. For example, 1 row by 1 column gives 1, while 1 by 2 gives 2.
                    If ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.DrittaSciolta Then
                        If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.na2t * ArchInputG.na1t, "numero minimo connettori a taglio ", "", 2) Then controlloOK = False
                    End If
                Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
            End Select

            ArchInputG.noLame = TxtToSng(scheda.cmb_WS_noLame.Text)
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.noLame, "numero lame") Then controlloOK = False
            ArchInputG.spLame = TxtToSng(scheda.txt_WS_spLame.Text)
            ' Blade thickness is checked first against zero and then against a minimum of 2 mm,
            ' each check reporting on its own.
            If Not controlla_input_continuo(scheda, controllo.maggioreDiZero, ArchInputG.spLame, "spessore lame", "mm") Then controlloOK = False
            If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.spLame, "spessore lame", "mm", 2) Then controlloOK = False

            ' Minimum beam height for layouts with two flange groups and a web group: two edge
            ' distances, the span of both flange groups, the web group span and one web spacing on
            ' each side. Example: distminM.a4 = 40, a2m = 50, na2m = 2, a2t = 60, na2t = 3 gives
            ' 80 + 100 + 120 + 120 = 420 mm.
            Select Case ArchInputG.TipoPiastra
                Case tipiPiastraGINOCCHIO.DrittaSciolta, tipiPiastraGINOCCHIO.DritaUnica, tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                    Dim altezzaMinima As Single
                    altezzaMinima = ArchInputG.distminM.a4 * 2 + ArchInputG.a2m * (ArchInputG.na2m - 1) * 2 + ArchInputG.a2t * 2 + ArchInputG.a2t * (ArchInputG.na2t - 1)
                    If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.h1, "altezza trave ", "", altezzaMinima) Then controlloOK = False
                ' One central group needs only two edge distances plus its own span. Example: a4 =
                ' 40, a2m = 50, na2m = 3 gives 80 + 100 = 180 mm.
                Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                    Dim altezzaMinima As Single
                    altezzaMinima = ArchInputG.distminM.a4 * 2 + ArchInputG.a2m * (ArchInputG.na2m - 1)
                    If Not controlla_input_continuo(scheda, controllo.maggioreUgualeDi, ArchInputG.h1, "altezza trave ", "", altezzaMinima) Then controlloOK = False
            End Select


            ' Timber thickness beside the blades. One blade: lc = 120, spLame = 10 gives (120 − 10
            ' − 2)/2 = 54 on each side. Two blades: lc = 160, spLame = 8 gives (160 − 16 − 4)/3 ≈
            ' 46.7 outside; with b1 = 160 the inner part is about 66.7, and the smaller value,
            ' 46.7, is used. Any other blade count fails the check and leaves the thicknesses at
            ' zero.
            Select Case ArchInputG.noLame
                Case 1
                    ArchInputG.spLegnoEsterno = (ArchInputG.lc - ArchInputG.spLame - dati_giuntoGINOCCHIO.tolleranzaTagliLame) / 2
                    ArchInputG.spLegnoInterno = 0
                    ArchInputG.spLegnoCalcolo = ArchInputG.spLegnoEsterno
                Case 2
                    ArchInputG.spLegnoEsterno = (ArchInputG.lc - ArchInputG.spLame * 2 - dati_giuntoGINOCCHIO.tolleranzaTagliLame * 2) / 3
                    ArchInputG.spLegnoInterno = ArchInputG.b1 - ArchInputG.spLegnoEsterno * 2
                    ArchInputG.spLegnoCalcolo = min_(ArchInputG.spLegnoEsterno, ArchInputG.spLegnoInterno)
                Case Else
                    controlloOK = False
            End Select

            ' angRad is half the knee angle in radians; the formulas below rotate and stretch the
            ' grid by it. Example: ang1 = 90 gives 45°, about 0.785 rad, with cos ≈ 0.707.
            Dim angRad As Single = ArchInputG.ang1 / 2 * CSng(Math.PI / 180)
            ' Edge width beyond the outer rows: dC = 12 gives 24 mm. This value is set only here
            ' and is later taken from the archive.
            ArchInputG.bordiPiastra = 2 * ArchInputG.dC
            Select Case ArchInputG.TipoPiastra
                Case tipiPiastraGINOCCHIO.DrittaSciolta, tipiPiastraGINOCCHIO.DritaUnica, tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                    ArchInputG.geometriaConnettoriDX.tipo = tipoFerramenta.spinottoAutoforante
                    ' Two flange groups plus the web group. Example: na1m = 3, na2m = 2, na1t = 2,
                    ' na2t = 3 gives 3·2·2 + 2·3 = 18 dowels, written at indices 0 to 17.
                    ArchInputG.geometriaConnettoriDX.numeroConnettori = ArchInputG.na1m * ArchInputG.na2m * 2 + ArchInputG.na1t * ArchInputG.na2t
                    ReDim ArchInputG.geometriaConnettoriDX.XY(ArchInputG.geometriaConnettoriDX.numeroConnettori)

                    ' Starting at −1 makes the first increment write index 0, so the three loops
                    ' fill the array in order and without gaps: lower flange group, upper flange
                    ' group, then web group.
                    Dim indiceC As Short = -1
                    ' Lower flange group, with rows rising from the edge distance a4m. Each point
                    ' is x = (a3m + p·a1m)·cos and y = (a4m + g·a2m)/cos − (a3m + p·a1m)·sin, so
                    ' the offset along the beam is rotated and the offset across it is stretched
                    ' by 1/cos. At angle 0 with a3m = 100, a1m = 60, a4m = 40 and a2m = 50, row 0
                    ' column 1 lands at (160, 40).
                    For g6 As Single = 0 To ArchInputG.na2m - 1
                        Dim yPunGlobTest As Single = g6 * ArchInputG.a2m / Math.Cos(angRad) - ArchInputG.a3m * Math.Sin(angRad)
                        For p6 As Single = 0 To ArchInputG.na1m - 1
                            indiceC += 1 'identifica indice connettore
                            Dim xPunTesta As Single = ArchInputG.a3m * Math.Cos(angRad) + ArchInputG.a1m * Math.Cos(angRad) * p6
                            Dim yPunLoc As Single = ArchInputG.a4m / Math.Cos(angRad) - ArchInputG.a1m * Math.Sin(angRad) * p6
                            Dim yPunGlob As Single = yPunGlobTest + yPunLoc
                            ArchInputG.geometriaConnettoriDX.XY(indiceC) = New devDept.Geometry.Point2D(xPunTesta, yPunGlob)
                        Next
                    Next
                    ' Upper flange group, mirrored: rows start at h1 − a4m and step down by a2m,
                    ' with the same rotation terms. At angle 0 with h1 = 500 and a4m = 40, the
                    ' first row lies at y = 460.
                    For g7 As Single = 0 To ArchInputG.na2m - 1
                        Dim yPunGlobTest As Single = -g7 * ArchInputG.a2m / Math.Cos(angRad) - ArchInputG.a3m * Math.Sin(angRad)
                        For p7 As Single = 0 To ArchInputG.na1m - 1
                            indiceC += 1 'identifica indice connettore
                            Dim xPunTesta As Single = ArchInputG.a3m * Math.Cos(angRad) + ArchInputG.a1m * Math.Cos(angRad) * p7
                            Dim yPunLoc As Single = (ArchInputG.h1 - ArchInputG.a4m) / Math.Cos(angRad) - ArchInputG.a1m * Math.Sin(angRad) * p7

                            Dim yPunGlob As Single = yPunGlobTest + yPunLoc
                            ArchInputG.geometriaConnettoriDX.XY(indiceC) = New devDept.Geometry.Point2D(xPunTesta, yPunGlob)
                        Next
                    Next
                    'connettori testa-testa
                    Dim baseTesta As Single = (ArchInputG.h1 / 2 - ArchInputG.a2t * (ArchInputG.na2t - 1) / 2) / Math.Cos(angRad)
                    ' Web group centred on mid-height, with baseTesta = (h1/2 − a2t·(na2t −
                    ' 1)/2)/cos and the a1t, a2t and a3t spacings. Example at angle 0: h1 = 500,
                    ' a2t = 60, na2t = 3 puts the rows at 190, 250 and 310.
                    For g8 As Single = 0 To ArchInputG.na2t - 1
                        Dim yPunGlobTest As Single = g8 * ArchInputG.a2t / Math.Cos(angRad) - ArchInputG.a3t * Math.Sin(angRad)
                        For p8 As Single = 0 To ArchInputG.na1t - 1
                            indiceC += 1 'identifica indice connettore
                            Dim xPunTesta As Single = ArchInputG.a3t * Math.Cos(angRad) + ArchInputG.a1t * Math.Cos(angRad) * p8
                            Dim yPunLoc As Single = baseTesta - ArchInputG.a1t * Math.Sin(angRad) * p8
                            Dim yPunGlob As Single = yPunGlobTest + yPunLoc
                            ArchInputG.geometriaConnettoriDX.XY(indiceC) = New devDept.Geometry.Point2D(xPunTesta, yPunGlob)
                        Next
                    Next


                    ' Heights of the flange and web plate bands: the dowel span plus one edge
                    ' width on each side. Example: na2m = 2, a2m = 50 and edge 24 give Hali = 98;
                    ' na2t = 3 and a2t = 60 give Hanima = 168.
                    ArchInputG.Piastra.Hali = (ArchInputG.na2m - 1) * ArchInputG.a2m + 2 * ArchInputG.bordiPiastra
                    ArchInputG.Piastra.Hanima = (ArchInputG.na2t - 1) * ArchInputG.a2t + 2 * ArchInputG.bordiPiastra
                    ' If the two edge distances, both flange bands and the web band together
                    ' exceed the beam height, the bands overlap. With the numbers above and a4m =
                    ' 40: 80 + 196 + 168 = 444, which fits a 500 mm beam.
                    Dim hTot As Single = ArchInputG.a4m * 2 + ArchInputG.Piastra.Hali * 2 + ArchInputG.Piastra.Hanima
                    If hTot > ArchInputG.h1 Then
                        ' The sempreFalse check is used here only to report the overlap message.
                        controlla_input_continuo(scheda, controllo.sempreFalse, 0, "- Le piastre si sovrappongono")
                        controlloOK = False
                    End If
                    ' Plate height runs from one edge width below the lowest flange row to one
                    ' edge width above the highest. Example: 500 − 80 + 48 = 468.
                    ArchInputG.Piastra.Htot = ArchInputG.h1 - ArchInputG.a4m * 2 + 2 * ArchInputG.bordiPiastra

                    '----------------geometria piastra esterna (DX)
                    ReDim ArchInputG.Piastra.PuntiPia(4)

                    ' Outline corners: 0 and 1 lie on the joint line x = 0 at bottom and top, 2
                    ' and 3 at the far end of the flange dowels plus an edge width, and 4 closes
                    ' on 0. Example at angle 0 with h1 = 500, a4m = 40, edge 24, a3m = 100, a1m =
                    ' 60, na1m = 3: y0 = 16, y1 = 484, x2 = 244, y2 = 484, y3 = 484 − 468 = 16, a
                    ' 244 × 468 rectangle.
                    Dim xp(4) As Single, yp(4) As Single, c0 As Single
                    xp(0) = 0
                    yp(0) = (ArchInputG.a4m - ArchInputG.bordiPiastra) / Math.Cos(angRad)
                    ArchInputG.Piastra.PuntiPia(0) = New devDept.Geometry.Point3D(xp(0), 0, yp(0))
                    xp(1) = 0
                    yp(1) = (ArchInputG.h1 - ArchInputG.a4m + ArchInputG.bordiPiastra) / Math.Cos(angRad)
                    ArchInputG.Piastra.PuntiPia(1) = New devDept.Geometry.Point3D(xp(1), 0, yp(1))
                    xp(2) = (ArchInputG.a3m + ArchInputG.a1m * (ArchInputG.na1m - 1) + ArchInputG.bordiPiastra) / Math.Cos(angRad)
                    ' c0 equals yp(2), the top far corner, which drops by tan(angRad) per unit of
                    ' x. yp(3) subtracts the plate height measured on the joint line, so the far
                    ' edge stays parallel to that line.
                    c0 = yp(1) - xp(2) * Math.Tan(angRad)
                    yp(2) = yp(1) - xp(2) * Math.Tan(angRad)
                    ArchInputG.Piastra.PuntiPia(2) = New devDept.Geometry.Point3D(xp(2), 0, yp(2))
                    xp(3) = xp(2)
                    yp(3) = c0 - (yp(1) - yp(0))
                    ArchInputG.Piastra.PuntiPia(3) = New devDept.Geometry.Point3D(xp(3), 0, yp(3))
                    xp(4) = xp(0)
                    yp(4) = yp(0)
                    ArchInputG.Piastra.PuntiPia(4) = New devDept.Geometry.Point3D(xp(4), 0, yp(4))

                ' A single group centred on mid-height. Only the flange (m) fields describe it;
                ' the web fields do not enter this layout.
                Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                    ArchInputG.geometriaConnettoriDX.tipo = tipoFerramenta.spinottoAutoforante
                    ArchInputG.geometriaConnettoriDX.numeroConnettori = ArchInputG.na1m * ArchInputG.na2m
                    ReDim ArchInputG.geometriaConnettoriDX.XY(ArchInputG.geometriaConnettoriDX.numeroConnettori)
                    Dim indiceC As Short = -1
                    Dim yPunGlobTest, xPunTesta, yPunLoc, yPunGlob As Single
                    For g6 As Single = 0 To ArchInputG.na2m - 1
                        yPunGlobTest = g6 * ArchInputG.a2m / Math.Cos(angRad) - ArchInputG.a3m * Math.Sin(angRad)
                        For p6 As Single = 0 To ArchInputG.na1m - 1
                            indiceC += 1 'identifica indice connettore
                            xPunTesta = ArchInputG.a3m * Math.Cos(angRad) + ArchInputG.a1m * Math.Cos(angRad) * p6
                            ' Rows are centred: before the rotation term, the first row sits at
                            ' (h1/2 − (na2m − 1)·a2m/2)/cos. Example at angle 0: h1 = 500, na2m =
                            ' 3, a2m = 50 puts the rows at 200, 250 and 300.
                            yPunLoc = (ArchInputG.h1 / 2 - (ArchInputG.na2m - 1) * ArchInputG.a2m / 2) / Math.Cos(angRad) - ArchInputG.a1m * Math.Sin(angRad) * p6
                            yPunGlob = yPunGlobTest + yPunLoc
                            ArchInputG.geometriaConnettoriDX.XY(indiceC) = New devDept.Geometry.Point2D(xPunTesta, yPunGlob)
                        Next
                    Next


                    '----------------geometria piastra esterna (DX)
                    Dim hTOT As Single = ((ArchInputG.na2m - 1) * ArchInputG.a2m + ArchInputG.bordiPiastra * 2) / Math.Cos(angRad)
                    ' Plate height is the group span plus two edge widths, stretched by 1/cos.
                    ' Example at angle 0 with na2m = 3, a2m = 50 and edge 24: 100 + 48 = 148.
                    ArchInputG.Piastra.Htot = hTOT
                    ReDim ArchInputG.Piastra.PuntiPia(4)

                    ' The outline is centred on mid-height, with corners 0 and 1 at h1/2/cos ∓
                    ' hTOT/2. That gives 176 and 324 for h1 = 500 and hTOT = 148; the far corners
                    ' follow as in the other layouts.
                    Dim xp(4) As Single, yp(4) As Single, baseRett As Single
                    xp(0) = 0
                    yp(0) = ArchInputG.h1 / 2 / Math.Cos(angRad) - hTOT / 2
                    ArchInputG.Piastra.PuntiPia(0) = New devDept.Geometry.Point3D(xp(0), 0, yp(0))
                    xp(1) = 0
                    yp(1) = ArchInputG.h1 / 2 / Math.Cos(angRad) + hTOT / 2
                    ArchInputG.Piastra.PuntiPia(1) = New devDept.Geometry.Point3D(xp(1), 0, yp(1))
                    xp(2) = (ArchInputG.a3m + ArchInputG.a1m * (ArchInputG.na1m - 1) + ArchInputG.bordiPiastra) / Math.Cos(angRad)
                    baseRett = yp(1) - xp(2) * Math.Tan(angRad)
                    yp(2) = yp(1) - xp(2) * Math.Tan(angRad)
                    ArchInputG.Piastra.PuntiPia(2) = New devDept.Geometry.Point3D(xp(2), 0, yp(2))
                    xp(3) = xp(2)
                    yp(3) = baseRett - (yp(1) - yp(0))
                    ArchInputG.Piastra.PuntiPia(3) = New devDept.Geometry.Point3D(xp(3), 0, yp(3))
                    xp(4) = xp(0)
                    yp(4) = yp(0)
                    ArchInputG.Piastra.PuntiPia(4) = New devDept.Geometry.Point3D(xp(4), 0, yp(4))


            End Select

        Catch
            ' Any exception leaves ArchInputG partly filled. Execution still continues to the
            ' drawing and the archive save, but controlloOK is set to False.
            controlloOK = False
            ' The flag is set back here and again after the Try, so a failure in the middle does
            ' not leave text-change checks switched off.
            attivaControlloPerCambioTesto = True
        End Try
        attivaControlloPerCambioTesto = True

        ' Drawing happens on every pass, so the 3D view follows the input even when a check
        ' failed.
        lanciaGrafica3D(scheda.VPL_1, scheda.VPprint, scheda.monitor3D.VP3D, ArchInputG, Dichiarazioni.tipoCalcoloJoint.GiuntoGinocchio)
        ' The archive holds the last checked input. calcolaGINOCCHIO starts from it, and
        ' settaImmagineGiuntoGinocchio reads its plate type.
        ArchivioGiuntoGINOCCHIO = ArchInputG ' salva i dati in memoria
        Return controlloOK
    End Function
    ''' <summary>
    ''' Computes the joint from the archived check data plus a fresh read of the form. It rebuilds
    ''' forces and net sections for the plate layout, gets dowel resistances through
    ''' ResistenzaSpinotto, sets each ratio, fills a detailed and a summary list with compila, shows
    ''' them with scriveSuDGWJoint, and stores the result back in the archive. It expects
    ''' controllaGINOCCHIO to have run first, because bordiPiastra, Piastra.Htot, the timber data
    ''' and the outline come only from there.
    ''' </summary>
    Public Function calcolaGINOCCHIO(ByVal scheda As FormJoint, ByVal testo As String) As Boolean
        ' r is the blade count used as a multiplier: every dowel resistance returned by
        ' ResistenzaSpinotto is multiplied by it.
        Dim r As Single
        Dim tipoSollecitazioneN_giunto As tipoDistribuzioneSollecitazioni
        Dim calcoloOK As Boolean = True
        Dim conta, cont2 As Short
        ' conta and cont2 are the row-style values passed to compila: the first for rows whose
        ' ratio is at most 1, the second for rows above 1.
        conta = 4
        cont2 = 5
        Dim r2 As Short
        Dim InputG As New InputGiuntoGinocchio
        Try

            calcoloEseguitoJoint = Dichiarazioni.tipoCalcoloJoint.GiuntoGinocchio

            Dim stringheOut As strutturaStringa() = Nothing
            ' Both output lists start as Nothing and get a first compila call with True as the
            ' last argument; every later row is added with False.
            Call compila(stringheOut, "", "", "", 1, False, "", True)
            Dim stringheOutsint As strutturaStringa() = Nothing
            Call compila(stringheOutsint, "", "", "", 1, False, "", True)
            '------------------------
            Dim ArchInputG As New dati_giuntoGINOCCHIO
            ' Starting from the archive keeps the fields that only the check derives:
            ' bordiPiastra, Piastra.Htot and its outline, geometriaConnettoriDX and
            ' legno_principale. The New value is replaced at once.
            ArchInputG = ArchivioGiuntoGINOCCHIO 'esegue il recupero dei dati controllati e salvati in archivio

            Select Case True
                Case scheda.TL_GG1.Checked
                    ArchInputG.tipoGiunto = TipigiuntiGINOCCHIO.GiuntoMomentoRetto
                    Select Case True
                        Case scheda.rdb_WSpiastraTP1.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.DrittaSciolta
                        Case scheda.rdb_WSpiastraTP2.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.DritaUnica
                    End Select
                    ArchInputG.ang1 = 0
                Case scheda.TL_GG2.Checked
                    ArchInputG.tipoGiunto = TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio
                    Select Case True
                        Case scheda.rdb_WSpiastraTP1.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                        Case scheda.rdb_WSpiastraTP2.Checked
                            ArchInputG.TipoPiastra = tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                    End Select
                    ArchInputG.ang1 = Math.Abs(TxtToSng(scheda.txt_WS_alfaN.Text))
            End Select

            ' The timber is taken from the archive, not reread from the combo, so the class stays
            ' the one the check used.
            ArchInputG.legno_principale = ArchivioGiuntoGINOCCHIO.legno_principale
            ' Steel grades for blades and dowels are looked up from the combo texts.
            ArchInputG.FeLame = setta_classeAcciaio(scheda.cmb_WS_acciaioLame.Text)
            ArchInputG.FEconnessioni = setta_classeAcciaio(scheda.cmb_WS_acciaioConnettori.Text)

            ArchInputG.generali.classeCarico = scheda.cmb_clsCarico6.SelectedIndex
            ArchInputG.generali.classeServizio = scheda.cmb_classeServ6.SelectedIndex
            ' kmod and the partial factors come from the service class, the load-duration class,
            ' the timber class CL and a fixed panel type. kmod is kept for the report, and the
            ' steel and timber-joint factors are stored on the struct.
            Dim ym As coeffNorma = definisce_yM_Kmod(scheda.cmb_classeServ6.SelectedIndex,
                                                     scheda.cmb_clsCarico6.SelectedIndex,
                                                ArchInputG.legno_principale.CL,
                                                ParametriPannelliEN636_300_312.tipo_pannello.CompensatoTipo1)
            Dim kmod As Single = ym.kmodLegno
            ArchInputG.yMacciaioColl = ym.yM2acciaio
            ArchInputG.yMlegnoColl = ym.yMlegnoColl
            ArchInputG.kmod = kmod

            ' N keeps its sign here, so a compressive value can select Nnegativo below. M goes
            ' from kNm to N·mm, so 50 kNm becomes 5·10⁷ N·mm.
            ArchInputG.sforzoNormale = TxtToSng(scheda.txt_WS_N.Text) * 1000 'da kN a N
            ArchInputG.NperContrasto = scheda.chk_WS_Ncontatto.Checked
            ArchInputG.Momento = Math.Abs(TxtToSng(scheda.txt_WS_M.Text)) * 1000000 'da kNm to N*mm
            ArchInputG.Taglio = Math.Abs(TxtToSng(scheda.txt_WS_T.Text)) * 1000 'da kN a N

            ArchInputG.dC = TxtToSng(scheda.txt_WS_dPerno.Text)
            ArchInputG.lc = TxtToSng(scheda.txt_WS_Lperni.Text)


            ArchInputG.distminM = torna_distanzeZenrotec(tipoFerramenta.PernoAcciaio, materiali.legno,
                                                    ArchInputG.legno_principale.rk,
                                                    materiali.acciaio, Nothing,
                                                     ArchInputG.dC, 0, False)
            ArchInputG.distminT = torna_distanzeZenrotec(tipoFerramenta.PernoAcciaio, materiali.legno,
                                                            ArchInputG.legno_principale.rk,
                                                            materiali.acciaio, Nothing,
                                                             ArchInputG.dC, Math.PI / 2, False)

            ArchInputG.b1 = TxtToSng(scheda.txt_WS_base.Text)
            ArchInputG.h1 = TxtToSng(scheda.txt_WS_altezza.Text)

            ' All web fields are reread, even for ginocchioDistribuzioneO, whose branch below does
            ' not use them.
            ArchInputG.na1m = TxtToSng(scheda.txt_WS_na1m.Text)
            ArchInputG.a1m = TxtToSng(scheda.txt_WS_a1m.Text)
            ArchInputG.na2m = TxtToSng(scheda.txt_WS_na2m.Text)
            ArchInputG.a2m = TxtToSng(scheda.txt_WS_a2m.Text)
            ArchInputG.a3m = TxtToSng(scheda.txt_WS_a3m.Text)
            ArchInputG.a4m = TxtToSng(scheda.txt_WS_a4m.Text)
            ArchInputG.na1t = TxtToSng(scheda.txt_WS_na1t.Text)
            ArchInputG.a1t = TxtToSng(scheda.txt_WS_a1t.Text)
            ArchInputG.na2t = TxtToSng(scheda.txt_WS_na2t.Text)
            ArchInputG.a2t = TxtToSng(scheda.txt_WS_a2t.Text)
            ArchInputG.a3t = TxtToSng(scheda.txt_WS_a3t.Text)


            ArchInputG.noLame = TxtToSng(scheda.cmb_WS_noLame.Text)
            ArchInputG.spLame = TxtToSng(scheda.txt_WS_spLame.Text)

            Dim controllo As Single
            controllo = ArchInputG.distminM.a4 * 2 + ArchInputG.a2m * (ArchInputG.na2m - 1) * 2 + ArchInputG.a2t * 2 + ArchInputG.a2t * (ArchInputG.na2t - 1)

            ' Blade counts other than 1 or 2 cannot reach this point through
            ' AzioniControlloEcalcoloGintoGINOCCHIO, because the check fails on them and the
            ' computation then does not run.
            Select Case ArchInputG.noLame
                Case 1
                    ArchInputG.spLegnoEsterno = (ArchInputG.lc - ArchInputG.spLame - dati_giuntoGINOCCHIO.tolleranzaTagliLame) / 2
                    ArchInputG.spLegnoInterno = 0
                    ArchInputG.spLegnoCalcolo = ArchInputG.spLegnoEsterno
                    r = 1
                Case 2
                    ArchInputG.spLegnoEsterno = (ArchInputG.lc - ArchInputG.spLame * 2 - dati_giuntoGINOCCHIO.tolleranzaTagliLame * 2) / 3
                    ArchInputG.spLegnoInterno = ArchInputG.b1 - ArchInputG.spLegnoEsterno * 2
                    ArchInputG.spLegnoCalcolo = min_(ArchInputG.spLegnoEsterno, ArchInputG.spLegnoInterno)
                    r = 2
                Case Else
                    Stop
            End Select
            ' Total steel thickness of the plate section: 2 blades of 8 mm give 16 mm.
            ArchInputG.Piastra.sptot = ArchInputG.spLame * ArchInputG.noLame

            ' Positive N gives Npositivo. Negative N gives NnegativoEcontrasto when the contact
            ' box is ticked and Nnegativo otherwise. Example: N = −20 kN with the box ticked
            ' selects NnegativoEcontrasto.
            Select Case ArchInputG.sforzoNormale
                Case Is > 0
                    tipoSollecitazioneN_giunto = tipoDistribuzioneSollecitazioni.Npositivo
                Case Is < 0
                    If ArchInputG.NperContrasto And ArchInputG.sforzoNormale < 0 Then
                        tipoSollecitazioneN_giunto = tipoDistribuzioneSollecitazioni.NnegativoEcontrasto
                    Else
                        tipoSollecitazioneN_giunto = tipoDistribuzioneSollecitazioni.Nnegativo
                    End If
            End Select


            Dim nc1 As Short

            ' Single plate with flanges and web: the shear eccentricity moment Mpt is added to the
            ' bending moment, and the flange groups take the total as a force couple.
            Select Case ArchInputG.TipoPiastra
                Case tipiPiastraGINOCCHIO.DritaUnica, tipiPiastraGINOCCHIO.ginocchioDistribuzioneH

                    ' braccioM is the distance between the flange group centroids; braccioT is
                    ' twice the distance of the web group centroid from the joint line. Example:
                    ' h1 = 500, a4m = 40, na2m = 2, a2m = 50 gives 500 − 2·65 = 370; a3t = 80, a1t
                    ' = 60, na1t = 2 gives 2·110 = 220.
                    ArchInputG.braccioM = ArchInputG.h1 - 2 * (ArchInputG.a4m + (ArchInputG.na2m - 1) * ArchInputG.a2m / 2)
                    ArchInputG.braccioT = 2 * (ArchInputG.a3t + (ArchInputG.na1t - 1) * ArchInputG.a1t / 2)
                    ArchInputG.Mpt = ArchInputG.Taglio * ArchInputG.braccioT
                    ArchInputG.Mtot = ArchInputG.Momento + ArchInputG.Mpt

                    ' Worked case: M = 5·10⁷ N·mm, T = 2·10⁴ N, N = 10⁴ N. Then Mpt = 4.4·10⁶,
                    ' Mtot = 5.44·10⁷, FM = 5.44·10⁷/370 ≈ 147 027 and FN = 5 000. The upper
                    ' flange gets about −142 027 and the lower about 152 027.
                    ArchInputG.FN = ArchInputG.sforzoNormale / 2
                    ArchInputG.FT = ArchInputG.Taglio
                    ArchInputG.FM = ArchInputG.Mtot / ArchInputG.braccioM
                    Select Case tipoSollecitazioneN_giunto
                        Case tipoDistribuzioneSollecitazioni.Npositivo, tipoDistribuzioneSollecitazioni.Nnegativo
                            ArchInputG.FpiastraSup = -ArchInputG.FM + ArchInputG.FN
                            ArchInputG.FpiastraInf = ArchInputG.FM + ArchInputG.FN
                            ArchInputG.Ntot = ArchInputG.sforzoNormale
                        ' With contact, the upper flange force and Ntot are taken as zero, so the
                        ' net-section stress below uses the moment only.
                        Case tipoDistribuzioneSollecitazioni.NnegativoEcontrasto
                            ArchInputG.FpiastraSup = 0
                            ArchInputG.FpiastraInf = ArchInputG.FM + ArchInputG.FN
                            ArchInputG.Ntot = 0
                    End Select
                    ArchInputG.FpiastraT = ArchInputG.FT

                    ' Hole diameter is the dowel diameter plus 1 mm.
                    ArchInputG.Piastra.diametroFori = ArchInputG.dC + 1

                    ArchInputG.Piastra.Hali = (ArchInputG.na2m - 1) * ArchInputG.a2m + 2 * ArchInputG.bordiPiastra
                    ArchInputG.Piastra.Hanima = (ArchInputG.na2t - 1) * ArchInputG.a2t + 2 * ArchInputG.bordiPiastra

                    ' Web plate length covers its dowel columns plus an edge width on both sides
                    ' of the joint line. Flange blade length covers one side and is doubled for
                    ' the total.
                    ArchInputG.Piastra.lungAnima = (ArchInputG.a3t + (ArchInputG.na1t - 1) * ArchInputG.a1t + ArchInputG.bordiPiastra) * 2
                    ArchInputG.Piastra.lungLame = (ArchInputG.a3m + (ArchInputG.na1m - 1) * ArchInputG.a1m + ArchInputG.bordiPiastra)
                    ArchInputG.Piastra.lungTotale = ArchInputG.Piastra.lungLame * 2

                    ' Net band areas subtract one hole per row. Example: Hali = 98, na2m = 2, hole
                    ' 13, sptot = 16 gives (98 − 26)·16 = 1 152 mm².
                    ArchInputG.Piastra.Aali = (ArchInputG.Piastra.Hali - ArchInputG.na2m * ArchInputG.Piastra.diametroFori) * ArchInputG.Piastra.sptot
                    ArchInputG.Piastra.Aanima = (ArchInputG.Piastra.Hanima - ArchInputG.na2t * ArchInputG.Piastra.diametroFori) * ArchInputG.Piastra.sptot

                    Dim cH As Short
                    Dim nH As Short
                    Dim interferenza As Boolean = False
                    ' Interference means that some web column lies within one hole diameter of a
                    ' flange column along the beam. Example: web columns at 80 and 140 with hole
                    ' 13 give windows 67–93 and 127–153; flange columns at 100, 160 and 220 fall
                    ' in neither, so there is no interference.
                    For d9 As Single = 0 To ArchInputG.na1t - 1
                        For f9 As Single = 0 To ArchInputG.na1m - 1
                            Dim ascissaTT_neginocchio As Single = ArchInputG.a3t + ArchInputG.a1t * d9 + 1 * ArchInputG.Piastra.diametroFori
                            Dim ascissaTT_posginocchio As Single = ArchInputG.a3t + ArchInputG.a1t * d9 - 1 * ArchInputG.Piastra.diametroFori
                            Dim ascissaGG_colMONTANTE As Single = ArchInputG.a3m + ArchInputG.a1m * f9
                            If (ascissaTT_neginocchio >= ascissaGG_colMONTANTE And ascissaTT_posginocchio <= ascissaGG_colMONTANTE) Then
                                interferenza = True
                            End If
                        Next
                    Next

                    Dim Ogm() As Single = Nothing, Ogi() As Single = Nothing, Ogt() As Single = Nothing
                    ' Without interference, only flange holes enter the total section. hPGM works
                    ' out to bordiPiastra, so the upper group repeats the lower positions. The
                    ' section routine uses Htot/2 − |y| as the arm, which treats a hole at a given
                    ' distance from either edge alike. Example: edge 24 and a2m = 50 give 24, 74,
                    ' 24, 74.
                    If Not interferenza Then
                        nH = CType((ArchInputG.na2m * 2), Short)
                        cH = CType(ArchInputG.na2m, Short)
                        nc1 = CType(ArchInputG.na2t, Short)
                        ReDim Ogm(nH), Ogi(cH), Ogt(nc1)
                        Dim hPGM As Single = ArchInputG.Piastra.Hali - (ArchInputG.bordiPiastra + ArchInputG.a2m * (ArchInputG.na2m - 1))
                        For pp1 As Single = 0 To ArchInputG.na2m - 1
                            Ogm(pp1) = ArchInputG.bordiPiastra + ArchInputG.a2m * pp1
                            Ogm(ArchInputG.na2m + pp1) = hPGM + ArchInputG.a2m * pp1
                            Ogi(pp1) = ArchInputG.bordiPiastra + ArchInputG.a2m * pp1
                        Next

                        For pp1 As Single = 0 To ArchInputG.na2t - 1
                            Ogt(pp1) = ArchInputG.bordiPiastra + ArchInputG.a2t * pp1
                        Next

                    Else
                        ' With interference, the web holes share the section with the flange
                        ' holes. nH counts both kinds. Ogm lists the lower flange rows, then the
                        ' web rows centred on Htot/2, then the upper flange rows starting at hPGM
                        ' = Htot − edge − span. Example: Htot = 468, a2t = 60, na2t = 3 gives web
                        ' rows at 174, 234 and 294; with a2m = 50 and na2m = 2 the upper rows are
                        ' at 394 and 444.
                        If interferenza = True Then
                            nH = CType((ArchInputG.na2m * 2 + ArchInputG.na2t), Short)
                            cH = CType(ArchInputG.na2m, Short)
                            nc1 = CType(ArchInputG.na2t, Short)
                            ReDim Ogm(nH - 1), Ogi(cH), Ogt(nc1)
                            Dim rr As Short
                            rr = -1
                            For ss1 As Single = 0 To ArchInputG.na2m - 1
                                rr = rr + 1
                                Ogm(rr) = ArchInputG.bordiPiastra + ArchInputG.a2m * ss1
                            Next
                            Dim bB As Single = (ArchInputG.Piastra.Htot / 2 - (ArchInputG.a2t * (ArchInputG.na2t - 1)) / 2)
                            For i1 As Single = 0 To ArchInputG.na2t - 1
                                rr = rr + 1
                                Ogm(rr) = bB + ArchInputG.a2t * i1
                                Ogt(i1) = ArchInputG.bordiPiastra + ArchInputG.a2t * i1
                            Next

                            Dim hPGM As Single
                            hPGM = ArchInputG.Piastra.Htot - (ArchInputG.bordiPiastra + ArchInputG.a2m * (ArchInputG.na2m - 1))

                            For qq1 As Single = 0 To ArchInputG.na2m - 1
                                rr = rr + 1
                                Ogm(rr) = hPGM + ArchInputG.a2m * qq1
                                Ogi(qq1) = ArchInputG.bordiPiastra + ArchInputG.a2m * qq1
                            Next
                        End If
                    End If


                    ' One call sets three net sections: the total with nH holes at Ogm, the
                    ' flanges with cH holes at Ogi, and the web with nc1 holes at Ogt. The hole
                    ' diameter goes into a Short parameter.
                    ArchInputG.Piastra = calcolaModuliPiastra_C_DepurataDaFori(ArchInputG.Piastra, nH, cH, nc1, ArchInputG.Piastra.diametroFori, Ogm, Ogi, Ogt)

                    ' Flange dowels are rated as a group loaded along the grain (angle 0) and web
                    ' dowels as a group loaded across it (angle π/2); each call gets its group's
                    ' counts and spacings.
                    Dim RitornoConnM As ritornoCalcoloConnessioneGinocchio = ResistenzaSpinotto(scheda, ArchInputG, ArchInputG.na1m, ArchInputG.na2m, ArchInputG.a1m, ArchInputG.a2m, 0, stringheOut, stringheOutsint, ym)
                    Dim RitornoConnT As ritornoCalcoloConnessioneGinocchio = ResistenzaSpinotto(scheda, ArchInputG, ArchInputG.na1t, ArchInputG.na2t, ArchInputG.a1t, ArchInputG.a2t, Math.PI / 2, stringheOut, stringheOutsint, ym)
                    ArchInputG.connettoriM = RitornoConnM.RitornoConnessione
                    ArchInputG.connettoriT = RitornoConnT.RitornoConnessione

                    ' Design resistance per dowel times the blade count.
                    ArchInputG.RdM = RitornoConnM.RitornoConnessione.FvrdtotConn * r
                    ArchInputG.RdT = RitornoConnT.RitornoConnessione.FvrdtotConn * r

                    '=========== Tensione da momento e forza assiale =================================================================================
                    ArchInputG.sigmaPiaTot = Math.Abs(ArchInputG.Mtot) / ArchInputG.Piastra.W + Math.Abs(ArchInputG.Ntot) / ArchInputG.Piastra.A

                    '=========== Tensione da taglio =================================================================================================
                    ArchInputG.tauPiaTot = ArchInputG.Taglio / ArchInputG.Piastra.A

                    '=========== Tensione ideale da taglio e momento/forza assiale =======
                    ArchInputG.tensioneIdPiaTot = Math.Sqrt(ArchInputG.sigmaPiaTot ^ 2 + 3 * ArchInputG.tauPiaTot ^ 2)

                    '=========== Tensione dovuta a momento su ali =================================================================================
                    ArchInputG.sigmaAlaSup = Math.Abs(ArchInputG.FpiastraSup / ArchInputG.Piastra.Aali)
                    ' Each flange stress is the flange force over the net flange area. The total
                    ' stress above combines |Mtot|/W with |Ntot|/A, and the ideal stress is √(σ² +
                    ' 3τ²) with τ = T/A. Example: σ = 100 and τ = 40 give √(10 000 + 4 800) ≈
                    ' 121.7 N/mm².
                    ArchInputG.sigmaAlaInf = Math.Abs(ArchInputG.FpiastraInf / ArchInputG.Piastra.Aali)
                    '=========== Tensione dovuta al taglio su anima ================================================================================
                    ArchInputG.tauAnima = ArchInputG.Taglio / ArchInputG.Piastra.Aanima

                    '=========== Verifica piastra a momento e forza assiale su sez. ali  =================================================================================
                    ArchInputG.verificaPiastraAli.valore = Math.Max(ArchInputG.sigmaAlaInf, ArchInputG.sigmaAlaSup) / ArchInputG.FeLame.fyk * ArchInputG.yMacciaioColl
                    '=========== Verifica piastra a taglio su sez. piastra =================================================================================
                    ArchInputG.verificaPiastreAnima.valore = ArchInputG.tauAnima / (ArchInputG.FeLame.fyk / Math.Sqrt(3)) * ArchInputG.yMacciaioColl

                    '=========== Verifica piastra a momento/forza assiale e taglio =================================================================================
                    ArchInputG.verificaPiastreTot.valore = ArchInputG.tensioneIdPiaTot / ArchInputG.FeLame.fyk * ArchInputG.yMacciaioColl

                    ' The plate ratios above are stress over fyk times γM. The flange dowel ratio
                    ' divides the larger flange force by one group's resistance. Example: 152 027
                    ' N against RdM = 30 000 for 6 dowels gives 152 027/180 000 ≈ 0.84.
                    ArchInputG.verificaSpinottiAli.valore = Math.Max(Math.Abs(ArchInputG.FpiastraInf), Math.Abs(ArchInputG.FpiastraSup)) / (ArchInputG.RdM * ArchInputG.na1m * ArchInputG.na2m)

                    ' The web dowel ratio divides the whole shear by the resistance of all web
                    ' dowels together.
                    ArchInputG.verificaSpinottiAnima.valore = Math.Abs(ArchInputG.FpiastraT) / (ArchInputG.RdT * ArchInputG.na1t * ArchInputG.na2t)


                ' Loose plates: the flange groups take M and N only, so Mtot equals M. The web
                ' group alone takes the shear and its eccentricity moment Mpt, with a single lever
                ' arm rather than a doubled one. Example: a3t = 80, a1t = 60, na1t = 2 gives
                ' braccioT = 110.
                Case tipiPiastraGINOCCHIO.DrittaSciolta

                    ArchInputG.braccioM = ArchInputG.h1 - 2 * (ArchInputG.a4m + (ArchInputG.na2m - 1) * ArchInputG.a2m / 2)
                    ArchInputG.braccioT = ArchInputG.a3t + (ArchInputG.na1t - 1) * ArchInputG.a1t / 2
                    ArchInputG.Mpt = ArchInputG.Taglio * ArchInputG.braccioT
                    ArchInputG.Mtot = ArchInputG.Momento

                    ArchInputG.FN = ArchInputG.sforzoNormale / 2
                    ArchInputG.FT = ArchInputG.Taglio
                    ArchInputG.FM = ArchInputG.Mtot / ArchInputG.braccioM
                    Select Case tipoSollecitazioneN_giunto
                        Case tipoDistribuzioneSollecitazioni.Npositivo, tipoDistribuzioneSollecitazioni.Nnegativo
                            ArchInputG.FpiastraSup = -ArchInputG.FM + ArchInputG.FN
                            ArchInputG.FpiastraInf = ArchInputG.FM + ArchInputG.FN
                        Case tipoDistribuzioneSollecitazioni.NnegativoEcontrasto
                            ArchInputG.FpiastraSup = 0
                            ArchInputG.FpiastraInf = ArchInputG.FM + ArchInputG.FN
                    End Select

                    ' The web group is modelled as a generic grid centred on mid-height. With h1 =
                    ' 500, a2t = 60 and na2t = 3, both edge distances are (500 − 120)/2 = 190, and
                    ' the head distance is a3t.
                    ArchInputG.connettoriAnima = geometriaConnettori_generico(tipoFerramenta.PernoAcciaio,
                                                                          ArchInputG.dC, ArchInputG.na2t,
                                                                          ArchInputG.a2t, ArchInputG.na1t,
                                                                          ArchInputG.a1t,
                                                                          (ArchInputG.h1 - (ArchInputG.na2t - 1) * ArchInputG.a2t) / 2,
                                                                          (ArchInputG.h1 - (ArchInputG.na2t - 1) * ArchInputG.a2t) / 2,
                                                                          ArchInputG.a3t)
                    ' Loads on the web group are Mpt and the shear, with no axial part.
                    ArchInputG.connettoriAnima = sollecitazioniSuConnettori_generico(ArchInputG.Mpt,
                                                                                 0, ArchInputG.Taglio,
                                                                                 ArchInputG.connettoriAnima)
                    Dim f3 As Single = 0
                    Dim f As Single = 0
                    ' Each web dowel is rated alone, as a 1 × 1 group, at the angle of its own
                    ' resultant. Its ratio is force over design resistance, and the index of the
                    ' highest ratio is kept in InputG.
                    For i As Short = 1 To ArchInputG.connettoriAnima.numero
                        Dim ritornoResPer As ritornoCalcoloConnessioneGinocchio = ResistenzaSpinotto(scheda, ArchInputG, 1, 1, 0, 0, ArchInputG.connettoriAnima.connettore(i).angRisultante, stringheOut, stringheOutsint, ym)
                        ArchInputG.connettoriAnima.connettore(i).ResistenzaKPerno = ritornoResPer.RitornoConnessione.Fvarkconn * r
                        ArchInputG.connettoriAnima.connettore(i).ResistenzaDPerno = ritornoResPer.RitornoConnessione.FvrdtotConn * r

                        ArchInputG.connettoriAnima.connettore(i).ver.valore = ArchInputG.connettoriAnima.connettore(i).ForzaRisultante / ArchInputG.connettoriAnima.connettore(i).ResistenzaDPerno
                        If f3 < ArchInputG.connettoriAnima.connettore(i).ver.valore Then
                            f3 = ArchInputG.connettoriAnima.connettore(i).ver.valore
                            InputG.indiceConnettoreVerMax = i
                        End If
                    Next

                    ' The rating is redone at the angle of the dowel with the highest ratio, so
                    ' the report rows taken from connettoriT describe that dowel.
                    Dim ritornoResPerT As ritornoCalcoloConnessioneGinocchio = ResistenzaSpinotto(scheda, ArchInputG, 1, 1, 0, 0, ArchInputG.connettoriAnima.connettore(InputG.indiceConnettoreVerMax).angRisultante, stringheOut, stringheOutsint, ym)

                    ArchInputG.connettoriT = ritornoResPerT.RitornoConnessione
                    ArchInputG.RdT = ritornoResPerT.RitornoConnessione.FvrdtotConn * r

                    ' The flange groups are rated as whole grids along the grain.
                    Dim RitornoConnN As ritornoCalcoloConnessioneGinocchio = ResistenzaSpinotto(scheda, ArchInputG, CType(ArchInputG.na1m, Short), CType(ArchInputG.na2m, Short), ArchInputG.a1m, ArchInputG.a2m, 0, stringheOut, stringheOutsint, ym)

                    ArchInputG.connettoriM = RitornoConnN.RitornoConnessione

                    ArchInputG.RdM = RitornoConnN.RitornoConnessione.FvrdtotConn * r



                    ArchInputG.FpiastraT = ArchInputG.FT

                    ArchInputG.Piastra.diametroFori = ArchInputG.dC + 1

                    ArchInputG.Piastra.Hali = (ArchInputG.na2m - 1) * ArchInputG.a2m + 2 * ArchInputG.bordiPiastra
                    ArchInputG.Piastra.Hanima = (ArchInputG.na2t - 1) * ArchInputG.a2t + 2 * ArchInputG.bordiPiastra

                    ArchInputG.Piastra.lungAnima = (ArchInputG.a3t + (ArchInputG.na1t - 1) * ArchInputG.a1t + ArchInputG.bordiPiastra) * 2
                    ArchInputG.Piastra.lungLame = (ArchInputG.a3m + (ArchInputG.na1m - 1) * ArchInputG.a1m + ArchInputG.bordiPiastra)
                    ArchInputG.Piastra.lungTotale = ArchInputG.Piastra.lungLame * 2

                    ArchInputG.Piastra.Aali = (ArchInputG.Piastra.Hali - ArchInputG.na2m * ArchInputG.Piastra.diametroFori) * ArchInputG.Piastra.sptot
                    ArchInputG.Piastra.Aanima = (ArchInputG.Piastra.Hanima - ArchInputG.na2t * ArchInputG.Piastra.diametroFori) * ArchInputG.Piastra.sptot

                    ' Only the flange and web sections get holes. Passing 0 holes for the total
                    ' section leaves its inertia equal to the gross rectangle on Htot.
                    Dim OGm() As Single = Nothing, OGt() As Single = Nothing
                    Dim nCol, nFil As Short
                    nCol = CType(ArchInputG.na2m, Short)
                    nFil = CType(ArchInputG.na2t, Short)
                    ' Arrays are sized with the count as upper bound; the loops fill indices 0 to
                    ' count − 1.
                    ReDim OGm(nCol), OGt(nFil)
                    For q6 As Single = 0 To ArchInputG.na2m - 1
                        OGm(q6) = ArchInputG.bordiPiastra + ArchInputG.a2m * q6
                    Next

                    For q7 As Single = 0 To ArchInputG.na2t - 1
                        OGt(q7) = ArchInputG.bordiPiastra + ArchInputG.a2t * q7
                    Next

                    ArchInputG.Piastra = calcolaModuliPiastra_C_DepurataDaFori(ArchInputG.Piastra, 0, nCol, nFil, ArchInputG.Piastra.diametroFori, Nothing, OGm, OGt)

                    ' The web plate takes the eccentricity moment and the shear, combined as √(σ²
                    ' + 3τ²); this ideal stress drives the web plate check.
                    ArchInputG.sigmaAnima = Math.Abs(ArchInputG.Mpt / ArchInputG.Piastra.Wanima)
                    ArchInputG.tauAnima = ArchInputG.Taglio / ArchInputG.Piastra.Aanima
                    ArchInputG.tensioneIdAnima = Math.Sqrt(ArchInputG.sigmaAnima ^ 2 + 3 * ArchInputG.tauAnima ^ 2)

                    '=========== Tensione dovuta a momento su ali =================================================================================
                    ArchInputG.sigmaAlaSup = Math.Abs(ArchInputG.FpiastraSup / ArchInputG.Piastra.Aali)
                    ArchInputG.sigmaAlaInf = Math.Abs(ArchInputG.FpiastraInf / ArchInputG.Piastra.Aali)
                    '=========== Verifica piastra a momento e forza assiale su sez. ali  =================================================================================

                    ArchInputG.verificaPiastraAli.valore = Math.Max(ArchInputG.sigmaAlaInf, ArchInputG.sigmaAlaSup) / ArchInputG.FeLame.fyk * ArchInputG.yMacciaioColl


                    ArchInputG.verificaPiastreAnima.valore = ArchInputG.tensioneIdAnima / ArchInputG.FeLame.fyk * ArchInputG.yMacciaioColl

                    ArchInputG.verificaSpinottiAli.valore = Math.Max(Math.Abs(ArchInputG.FpiastraInf), Math.Abs(ArchInputG.FpiastraSup)) / (ArchInputG.RdM * ArchInputG.na1m * ArchInputG.na2m)
                    ' The flange dowel ratio uses the group formula. The web dowel ratio divides
                    ' the largest resultant force from the distribution by the single-dowel design
                    ' resistance rated at the angle found above.
                    ArchInputG.verificaSpinottiAnima.valore = Math.Abs(ArchInputG.connettoriAnima.Max_F) / ArchInputG.RdT

                ' Single knee group: N, T and M act together on one grid and are shared
                ' elastically through the polar moment; the plate is checked on one net section.
                Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                    Select Case tipoSollecitazioneN_giunto
                        Case tipoDistribuzioneSollecitazioni.Npositivo, tipoDistribuzioneSollecitazioni.Nnegativo
                            ' Ntot is the size of N, or zero with contact.
                            ArchInputG.Ntot = Math.Abs(ArchInputG.sforzoNormale)
                        Case tipoDistribuzioneSollecitazioni.NnegativoEcontrasto
                            ArchInputG.Ntot = 0
                    End Select

                    ' Lever arm of the shear about the knee line, taken from the single group. The
                    ' checks below use InputG.momento, which is built with the same arm.
                    ArchInputG.braccioT = 2 * (ArchInputG.a3m + (ArchInputG.na1m - 1) * ArchInputG.a1m / 2)

                    ArchInputG.Mpt = ArchInputG.Taglio * ArchInputG.braccioT
                    ArchInputG.Mtot = ArchInputG.Momento + ArchInputG.Mpt

                    ArchInputG.Piastra.diametroFori = ArchInputG.dC + 1
                    'calcoli piastra esterna / interna


                    ArchInputG.Piastra.Hali = (ArchInputG.na2m - 1) * ArchInputG.a2m + 2 * ArchInputG.bordiPiastra
                    ArchInputG.Piastra.lungLame = (ArchInputG.a3m + (ArchInputG.na1m - 1) * ArchInputG.a1m + ArchInputG.bordiPiastra)
                    ArchInputG.Piastra.lungTotale = ArchInputG.Piastra.lungLame * 2

                    ArchInputG.Piastra.Aali = (ArchInputG.Piastra.Hali - ArchInputG.na2m * ArchInputG.dC) * ArchInputG.Piastra.sptot

                    With ArchInputG
                        ArchInputG.geometriaConnettoriDX.Jp = Utilità.Jp(.na2m, .na1m, .a2m, .a1m)
                    End With

                    Dim OGm() As Single = Nothing
                    ' Hole positions measured from one plate edge, one per row. Example: edge 24,
                    ' a2m = 50, na2m = 3 gives 24, 74 and 124.
                    ReDim OGm(ArchInputG.na2m - 1)
                    For q7 As Single = 0 To ArchInputG.na2m - 1
                        OGm(q7) = ArchInputG.bordiPiastra + ArchInputG.a2m * q7
                    Next

                    ' Only the total section has holes here. Hanima is zero for this layout
                    ' because the check never sets it, so the routine returns its web
                    ' placeholders.
                    ArchInputG.Piastra = calcolaModuliPiastra_C_DepurataDaFori(ArchInputG.Piastra, ArchInputG.na2m, 0, 0, ArchInputG.Piastra.diametroFori, OGm, Nothing, Nothing)

                    ' Edge distances for the grid, centred: h1 = 500, na2m = 3, a2m = 50 gives 200
                    ' on each side.
                    Dim baseTesta As Single = (ArchInputG.h1 - (ArchInputG.na2m - 1) * ArchInputG.a2m) / 2

                    ' Rows follow na2m and a2m, columns follow na1m and a1m, and the head distance
                    ' is a3m.
                    InputG = geometriaConnettoriGINOCCHIO(tipoFerramenta.PernoAcciaio, ArchInputG.dC, ArchInputG.na2m, ArchInputG.a2m, ArchInputG.na1m, ArchInputG.a1m, baseTesta, baseTesta, ArchInputG.a3m)

                    InputG.sforzoNormale = ArchInputG.Ntot
                    InputG.taglio = ArchInputG.Taglio
                    ' The moment on the dowel group is M plus the shear times this lever arm.
                    ' Example: a3m=100, a1m=60, na1m=3 gives (100+60)*2 = 320 mm.
                    Dim braccioNpoT As Single = (ArchInputG.a3m + ArchInputG.a1m * (ArchInputG.na1m - 1) / 2) * 2
                    InputG.momento = ArchInputG.Momento _
                                                        + InputG.taglio * braccioNpoT

                    ' Distributes N, T and M over the dowels and records the most loaded one.
                    InputG = sollecitazioniSuConnettoriGINOCCHIO(InputG)

                    Dim f3 As Single = 0
                    ' Each dowel is rated alone at its own resultant angle, as in the loose-plate
                    ' web group, and the index of the highest ratio is kept.
                    For i As Short = 1 To InputG.geometriaConnessioni.numero
                        Dim ritornoResPer As ritornoCalcoloConnessioneGinocchio = ResistenzaSpinotto(scheda, ArchInputG, 1, 1, 0, 0, InputG.geometriaConnessioni.connettore(i).angRisultante, stringheOut, stringheOutsint, ym)
                        InputG.geometriaConnessioni.connettore(i).ResistenzaKPerno = ritornoResPer.RitornoConnessione.Fvarkconn * r
                        InputG.geometriaConnessioni.connettore(i).ResistenzaDPerno = ritornoResPer.RitornoConnessione.FvrdtotConn * r

                        InputG.geometriaConnessioni.connettore(i).ver.valore = InputG.geometriaConnessioni.connettore(i).ForzaRisultante / InputG.geometriaConnessioni.connettore(i).ResistenzaDPerno
                        If f3 < InputG.geometriaConnessioni.connettore(i).ver.valore Then
                            f3 = InputG.geometriaConnessioni.connettore(i).ver.valore
                            InputG.indiceConnettoreVerMax = i
                        End If
                    Next

                    '=========== Tensione da momento e forza assiale =================================================================================
                    ArchInputG.sigmaPiaTot = Math.Abs(InputG.momento) / ArchInputG.Piastra.W + Math.Abs(ArchInputG.Ntot) / ArchInputG.Piastra.A

                    '=========== Tensione da taglio =================================================================================================
                    ArchInputG.tauPiaTot = ArchInputG.Taglio / ArchInputG.Piastra.A

                    '=========== Tensione ideale da taglio e momento/forza assiale =======
                    ArchInputG.tensioneIdPiaTot = Math.Sqrt(ArchInputG.sigmaPiaTot ^ 2 + 3 * ArchInputG.tauPiaTot ^ 2)

                    ' The plate stress uses the grid moment InputG.momento, which includes the
                    ' shear eccentricity, over the net W, plus Ntot over A. The ratio is ideal
                    ' stress over fyk times γM. The dowel check takes the ratio of the dowel found
                    ' above.
                    ArchInputG.verificaPiastreAnima.valore = ArchInputG.tensioneIdPiaTot / ArchInputG.FeLame.fyk * ArchInputG.yMacciaioColl
                    ArchInputG.verificaSpinottiAnima.valore = InputG.geometriaConnessioni.connettore(InputG.indiceConnettoreVerMax).ver.valore
            End Select


            '============ RISULTATI ================================================================================================================================================================ 
            Call compila(stringheOut, "DATI INGRESSO:", "", "", 2, True, "", False)
            ' Input rows of the detailed report. Forces and moments are converted back by 0.001
            ' and 0.000001 to kN and kNm.
            Call compila(stringheOut, "Classe di servizio", "cl", tornaClasseSer(ArchInputG.generali.classeServizio), 1, False, "", False)
            Call compila(stringheOut, "Durata carico dominante", "tq", tornaClasseCar(ArchInputG.generali.classeCarico), 1, False, "", False)
            Call compila(stringheOut, "coefficente kmod", "kmod", ArchInputG.kmod, 1, False, "", False)
            Call compila(stringheOut, "Azione Assiale ", "N", frmt(ArchInputG.sforzoNormale * 0.001F, "0.00", 0), 1, False, "KN", False)
            Call compila(stringheOut, "Azione tagliante ", "T", frmt(ArchInputG.Taglio * 0.001F, "0.00", 0), 1, False, "KN", False)
            Call compila(stringheOut, "Azione flessionale ", "M", frmt(ArchInputG.Momento * 0.000001F, "0.00", 0), 1, False, "KNm", False)
            Call compila(stringheOut, "Base trave ", "B", frmt(ArchInputG.b1, "0", 0), 1, False, "mm", False)
            Call compila(stringheOut, "Altezza trave ", "H", frmt(ArchInputG.h1, "0", 0), 1, False, "mm", False)
            Call compila(stringheOut, "Tipo legno principale ", "", ArchInputG.legno_principale.testoSintetico, 1, False, "", False)

            Call compila(stringheOut, "Numero lame", "nl", ArchInputG.noLame, 1, False, "", False)
            Call compila(stringheOut, "Spessore lame ", "sp", frmt(ArchInputG.spLame, "0", 0), 1, False, "mm", False)
            Call compila(stringheOut, "Resistenza snervamento acciaio", "fyk", ArchInputG.FeLame.fyk, 1, False, "N/mm²", False)
            Call compila(stringheOut, "", "", "", 1, True, "", False)
            ' Dowel label: diameter x length, each with one decimal.
            Dim stringaP As String = "Ø" & Format(ArchInputG.dC, "0.0") & "x" & Format(ArchInputG.lc, "0.0")
            Call compila(stringheOut, "Tipo perno: ", "", stringaP, 2, True, "", False)

            Call compila(stringheOut, "Diametro spinotto", "ds", Format(ArchInputG.dC, "0.0"), 1, False, "mm", False)
            Call compila(stringheOut, "Lunghezza spinotto", "ls", Format(ArchInputG.lc, "0.0"), 1, False, "mm", False)
            Call compila(stringheOut, "Resistenza ultima caratteristica acciaio", "fuk", ArchInputG.FEconnessioni.fuk, 1, False, "N/mm²", False)

            ' Layouts with flange and web groups report both groups. The single knee group reports
            ' its grid, its most loaded dowel and one plate check.
            Select Case ArchInputG.TipoPiastra
                Case tipiPiastraGINOCCHIO.DrittaSciolta, tipiPiastraGINOCCHIO.DritaUnica, tipiPiastraGINOCCHIO.ginocchioDistribuzioneH

                    Call compila(stringheOut, "Spinotti ala: ", "", "", 1, True, "", False)
                    Call compila(stringheOut, "Numero colonne spinotti ala", "na1m", Format(ArchInputG.na1m, "0"), 1, False, "", False)
                    Call compila(stringheOut, "interasse colonne spinotti ala", "a1m", Format(ArchInputG.a1m, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Numero file spinotti ala", "na2m", Format(ArchInputG.na2m, "0"), 1, False, "", False)
                    Call compila(stringheOut, "Interasse file spinotti ala", "a2m", Format(ArchInputG.a2m, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Distanza da testa spinotti ala", "a3m", Format(ArchInputG.a3m, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Distanza da bordo spinotti ala", "a4m", Format(ArchInputG.a4m, "0"), 1, False, "mm", False)

                    Call compila(stringheOut, "Spinotti anima: ", "", "", 1, True, "", False)
                    Call compila(stringheOut, "Numero colonne spinotti anima", "na1t", Format(ArchInputG.na1t, "0"), 1, False, "", False)
                    Call compila(stringheOut, "interasse colonne spinotti anima", "a1t", Format(ArchInputG.a1t, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Numero file spinotti anima", "na2t", Format(ArchInputG.na2t, "0"), 1, False, "", False)
                    Call compila(stringheOut, "Interasse file spinotti anima", "a2t", Format(ArchInputG.a2t, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Distanza da testa spinotti anima", "a3t", Format(ArchInputG.a3t, "0"), 1, False, "mm", False)

                    Call compila(stringheOut, "caratteristiche piastre: ", "", "", 1, True, "", False)
                    ' Plate size rows depend on the layout: loose plates list flange and web
                    ' sizes, the single plate lists its total size and flange height, and the knee
                    ' plate lists its total size only.
                    Select Case ArchInputG.TipoPiastra
                        Case tipiPiastraGINOCCHIO.DrittaSciolta
                            Call compila(stringheOut, "Altezza totale", "Htot", Format(ArchInputG.Piastra.Htot, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Altezza ali", "Hali", Format(ArchInputG.Piastra.Hali, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Lunghezza ali", "Lali", Format(ArchInputG.Piastra.lungTotale, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Altezza anima", "Hanima", Format(ArchInputG.Piastra.Hanima, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Larghezza anima", "Lanima", Format(ArchInputG.Piastra.lungAnima, "0"), 1, False, "mm", False)
                        Case tipiPiastraGINOCCHIO.DritaUnica
                            Call compila(stringheOut, "Altezza totale", "Htot", Format(ArchInputG.Piastra.Htot, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Lunghezza totale", "Ltot", Format(ArchInputG.Piastra.lungTotale, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Altezza ali", "Hali", Format(ArchInputG.Piastra.Hali, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Larghezza anima", "Lanima", Format(ArchInputG.Piastra.lungAnima, "0"), 1, False, "mm", False)
                        Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                            Call compila(stringheOut, "Altezza totale", "Htot", Format(ArchInputG.Piastra.Htot, "0"), 1, False, "mm", False)
                            Call compila(stringheOut, "Lunghezza totale", "Ltot", Format(ArchInputG.Piastra.lungTotale, "0"), 1, False, "mm", False)
                    End Select
                    Call compila(stringheOut, "VERIFICHE: ", "", "", 2, True, "", False)
                    Select Case ArchInputG.TipoPiastra
                        Case tipiPiastraGINOCCHIO.DrittaSciolta
                            Call compila(stringheOut, "(M e N su ali, Mp e T su anima)", "", "", 1, True, "", False)
                        Case tipiPiastraGINOCCHIO.DritaUnica
                            Call compila(stringheOut, "(M+Mp e N su ali,T su anima)", "", "", 1, True, "", False)
                        Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                            Call compila(stringheOut, "(M+Mp e N su ali,T su anima)", "", "", 1, True, "", False)
                    End Select
                    Call compila(stringheOut, "Braccio spinotti ali", "bsam", Format(ArchInputG.braccioM, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Braccio spinotti anima", "bsat", Format(ArchInputG.braccioT, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Momento parassita Taglio ", "Mpt", Format(ArchInputG.Mpt * 0.000001F, "0.00"), 1, False, "KNm", False)
                    Call compila(stringheOut, "Forza totale generata sull'ala superiore ", "Fas", Format(ArchInputG.FpiastraSup * 0.001F, "0.00"), 1, False, "KN", False)
                    Call compila(stringheOut, "Forza totale generata sull'ala inferiore ", "Fai", Format(ArchInputG.FpiastraInf * 0.001F, "0.00"), 1, False, "KN", False)
                    Select Case ArchInputG.TipoPiastra
                        Case tipiPiastraGINOCCHIO.DrittaSciolta
                            Call compila(stringheOut, "Tensione max su ali", "σali", Format(Math.Max(ArchInputG.sigmaAlaInf, ArchInputG.sigmaAlaSup), "0.00"), 1, False, "N/mm²", False)
                            Call compila(stringheOut, "Tensione su anima", "τanima", Format(ArchInputG.tauAnima, "0.00"), 1, False, "N/mm²", False)
                            ' Each ratio row picks its style from whether the ratio is at most 1
                            ' and is written to both the detailed and the summary list.
                            If ArchInputG.verificaPiastreAnima.valore <= 1 Then
                                r2 = conta
                            Else
                                r2 = cont2
                            End If
                            Call compila(stringheOut, "Verifica piastra centrale ", "", Format(ArchInputG.verificaPiastreAnima.valore, "0.00"), r2, True, ArchInputG.verificaPiastreAnima.strVerificato, False)
                            Call compila(stringheOutsint, "Verifica piastra centrale ", "", Format(ArchInputG.verificaPiastreAnima.valore, "0.00"), r2, True, ArchInputG.verificaPiastreAnima.strVerificato, False)

                            If ArchInputG.verificaPiastraAli.valore <= 1 Then
                                r2 = conta
                            Else
                                r2 = cont2
                            End If
                            Call compila(stringheOut, "Verifica piastra su sezione ali ", "", Format(ArchInputG.verificaPiastraAli.valore, "0.00"), r2, True, ArchInputG.verificaPiastraAli.strVerificato, False)
                            Call compila(stringheOutsint, "Verifica piastra su sezione ali ", "", Format(ArchInputG.verificaPiastraAli.valore, "0.00"), r2, True, ArchInputG.verificaPiastraAli.strVerificato, False)
                            ' For loose plates, the effective number is the sum of Keff over the
                            ' web dowels, as computed by sollecitazioniSuConnettori_generico.
                            Call compila(stringheOut, "Numero efficace connettori", "Neff", Format(ArchInputG.connettoriAnima.neffTotSistema, "0.0"), 1, False, "", False)

                        Case tipiPiastraGINOCCHIO.DritaUnica
                            Call compila(stringheOut, "Area totale piastra (depurata da fori)", "Atot", Format(ArchInputG.Piastra.A, "0"), 1, False, "mm²", False)
                            Call compila(stringheOut, "Momento resistente totale piastra (depurata da fori)", "Wtot", Format(ArchInputG.Piastra.W, "0"), 1, False, "mm³", False)
                            Call compila(stringheOut, "Area ali piastra (depurata da fori)", "Aa", Format(ArchInputG.Piastra.Aali, "0"), 1, False, "mm²", False)
                            Call compila(stringheOut, "Tensione ideale su sezione giunto", "σtot", Format(ArchInputG.tensioneIdPiaTot, "0.00"), 1, False, "N/mm²", False)
                            Call compila(stringheOut, "Tensione max su ali", "σtot", Format(Math.Max(ArchInputG.sigmaAlaInf, ArchInputG.sigmaAlaSup), "0.00"), 1, False, "N/mm²", False)
                            If ArchInputG.verificaPiastreTot.valore <= 1 Then
                                r2 = conta
                            Else
                                r2 = cont2
                            End If
                            Call compila(stringheOut, "Verifica piastra su sezione centrale (totale)", "", Format(ArchInputG.verificaPiastreTot.valore, "0.00"), r2, True, ArchInputG.verificaPiastreTot.strVerificato, False)
                            Call compila(stringheOutsint, "Verifica piastra su sezione centrale (totale)", "", Format(ArchInputG.verificaPiastreTot.valore, "0.00"), r2, True, ArchInputG.verificaPiastreTot.strVerificato, False)
                            If ArchInputG.verificaPiastraAli.valore <= 1 Then
                                r2 = conta
                            Else
                                r2 = cont2
                            End If
                            Call compila(stringheOut, "Verifica piastra su sezione ali ", "", Format(ArchInputG.verificaPiastraAli.valore, "0.00"), r2, True, ArchInputG.verificaPiastraAli.strVerificato, False)
                            Call compila(stringheOutsint, "Verifica piastra su sezione ali ", "", Format(ArchInputG.verificaPiastraAli.valore, "0.00"), r2, True, ArchInputG.verificaPiastraAli.strVerificato, False)

                            Call compila(stringheOut, "Spinotti anima (taglio): ", "", "", 1, True, "", False)
                            Call compila(stringheOut, "Numero efficace connettori", "Neff", Format(ArchInputG.connettoriT.resistenze.numeroEfficace, "0.0"), 1, False, "", False)

                        Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneH

                            Call compila(stringheOut, "Area totale piastra (depurata da fori)", "Atot", Format(ArchInputG.Piastra.A, "0"), 1, False, "mm²", False)
                            Call compila(stringheOut, "Momento resistente totale piastra (depurata da fori)", "Wtot", Format(ArchInputG.Piastra.W, "0"), 1, False, "mm³", False)
                            Call compila(stringheOut, "Tensione ideale su sezione giunto", "σtot", Format(ArchInputG.tensioneIdPiaTot, "0.00"), 1, False, "N/mm²", False)
                            If ArchInputG.verificaPiastreTot.valore <= 1 Then
                                r2 = conta
                            Else
                                r2 = cont2
                            End If
                            Call compila(stringheOut, "Verifica piastra su sezione centrale (totale)", "", Format(ArchInputG.verificaPiastreTot.valore, "0.00"), r2, True, ArchInputG.verificaPiastreTot.strVerificato, False)
                            Call compila(stringheOutsint, "Verifica piastra su sezione centrale (totale)", "", Format(ArchInputG.verificaPiastreTot.valore, "0.00"), r2, True, ArchInputG.verificaPiastreTot.strVerificato, False)
                            Call compila(stringheOut, "Spinotti anima (taglio): ", "", "", 1, True, "", False)
                            Call compila(stringheOut, "Numero efficace connettori", "Neff", Format(ArchInputG.connettoriT.resistenze.numeroEfficace, "0.0"), 1, False, "", False)

                    End Select
                    ' Web dowel resistance rows come from connettoriT: the group result for single
                    ' plates, and the single dowel at the governing angle for loose plates.
                    Call compila(stringheOut, "Resistenza caratteristica spinotto", "Rk", Format(ArchInputG.connettoriT.resistenze.resistenzaCaratteristicaConnettore * 0.001F, "0.00"), 1, True, "KN", False)
                    Call compila(stringheOut, "Resistenza totale design", "Rdtot", Format(ArchInputG.connettoriT.resistenze.resistenzaDesignTotaleConnettori * 0.001F, "0.00"), 1, True, "KN", False)

                    If ArchInputG.verificaSpinottiAnima.valore <= 1 Then
                        r2 = conta
                    Else
                        r2 = cont2
                    End If
                    Call compila(stringheOut, "Verifica spinotti anima ", "", Format(ArchInputG.verificaSpinottiAnima.valore, "0.00"), r2, True, ArchInputG.verificaSpinottiAnima.strVerificato, False)
                    Call compila(stringheOutsint, "Verifica spinotti anima ", "", Format(ArchInputG.verificaSpinottiAnima.valore, "0.00"), r2, True, ArchInputG.verificaSpinottiAnima.strVerificato, False)
                    Call compila(stringheOut, "Spinotti ali (momento e sforzo normale): ", "", "", 1, True, "", False)
                    Call compila(stringheOut, "Numero efficace connettori", "Neff", Format(ArchInputG.connettoriM.resistenze.numeroEfficace, "0.0"), 1, False, "", False)

                    Call compila(stringheOut, "Resistenza caratteristica spinotto", "Rk", Format(ArchInputG.connettoriM.resistenze.resistenzaCaratteristicaConnettore * 0.001F, "0.00"), 1, True, "KN", False)
                    Call compila(stringheOut, "Resistenza totale design", "Rdtot", Format(ArchInputG.connettoriM.resistenze.resistenzaDesignTotaleConnettori * 0.001F, "0.00"), 1, True, "KN", False)
                    If ArchInputG.verificaSpinottiAli.valore <= 1 Then
                        r2 = conta
                    Else
                        r2 = cont2
                    End If
                    Call compila(stringheOut, "Verifica spinotti ali ", "", Format(ArchInputG.verificaSpinottiAli.valore, "0.00"), r2, True, ArchInputG.verificaSpinottiAli.strVerificato, False)
                    Call compila(stringheOutsint, "Verifica spinotti ali ", "", Format(ArchInputG.verificaSpinottiAli.valore, "0.00"), r2, True, ArchInputG.verificaSpinottiAli.strVerificato, False)

                ' e is the dowel with the highest ratio, set in the rating loop; its load parts,
                ' resultant and angle are reported.
                Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneO

                    Call compila(stringheOut, "Distribuzione spinotti: ", "", "", 1, True, "", False)
                    Call compila(stringheOut, "Numero colonne spinotti", "na1m", Format(ArchInputG.na1m, "0"), 1, False, "", False)
                    Call compila(stringheOut, "interasse colonne spinotti", "a1m", Format(ArchInputG.a1m, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Numero file spinotti", "na2m", Format(ArchInputG.na2m, "0"), 1, False, "", False)
                    Call compila(stringheOut, "Interasse file spinotti", "a2m", Format(ArchInputG.a2m, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Distanza da testa spinotti", "a3m", Format(ArchInputG.a3m, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Distanza da bordo spinotti", "a4m", Format(ArchInputG.a4m, "0"), 1, False, "mm", False)

                    Call compila(stringheOut, "Momento polare spinotti", "Jp", Format(InputG.geometriaConnessioni.Jp.JP, "0"), 1, False, "mm²", False)

                    Call compila(stringheOut, "Spinotto più sollecitato: ", "", "", 1, True, "", False)
                    Dim e As Short
                    e = InputG.indiceConnettoreVerMax
                    Call compila(stringheOut, "Azione da sforzo normale su spinotto", "FN", Format(InputG.geometriaConnessioni.connettore(e).forzaDaN * 0.001F, "0.00"), 1, False, "KN", False)
                    Call compila(stringheOut, "Azione da taglio su spinotto", "FT", Format(InputG.geometriaConnessioni.connettore(e).ForzaDaT * 0.001F, "0.00"), 1, False, "KN", False)
                    Call compila(stringheOut, "Azione da momento su spinotto", "FM", Format(InputG.geometriaConnessioni.connettore(e).ForzaDaM * 0.001F, "0.00"), 1, False, "KN", False)

                    Call compila(stringheOut, "Azione totale su spinotto", "FTot", Format(InputG.geometriaConnessioni.connettore(e).ForzaRisultante * 0.001F, "0.00"), 1, False, "KN", False)
                    ' The resultant angle is stored in radians and shown in degrees.
                    Call compila(stringheOut, "Angolo azione totale", "α", Format(InputG.geometriaConnessioni.connettore(e).angRisultante * CSng(180 / Math.PI), "0.00"), 1, False, "°", False)
                    Call compila(stringheOut, "Resistenza caratteristica spinotto", "Rk", Format(InputG.geometriaConnessioni.connettore(e).ResistenzaKPerno * 0.001F, "0.00"), 1, False, "KN", False)
                    Call compila(stringheOut, "Resistenza design spinotto", "Rd", Format(InputG.geometriaConnessioni.connettore(e).ResistenzaDPerno * 0.001F, "0.00"), 1, False, "KN", False)
                    If InputG.geometriaConnessioni.connettore(e).ver.valore <= 1 Then
                        r2 = conta
                    Else
                        r2 = cont2
                    End If
                    Call compila(stringheOut, "Verifica spinotto ", "", Format(InputG.geometriaConnessioni.connettore(e).ver.valore, "0.00"), r2, True, InputG.geometriaConnessioni.connettore(e).ver.strVerificato, False)
                    Call compila(stringheOutsint, "Verifica spinotto ", "", Format(InputG.geometriaConnessioni.connettore(e).ver.valore, "0.00"), r2, True, InputG.geometriaConnessioni.connettore(e).ver.strVerificato, False)

                    Call compila(stringheOut, "caratteristiche piastre: ", "", "", 1, True, "", False)
                    Call compila(stringheOut, "Altezza totale", "Htot", Format(ArchInputG.Piastra.Htot, "0"), 1, False, "mm", False)
                    Call compila(stringheOut, "Lunghezza totale", "Ltot", Format(ArchInputG.Piastra.lungTotale, "0"), 1, False, "mm", False)

                    Call compila(stringheOut, "Tensione ideale su sezione giunto", "σtot", Format(ArchInputG.tensioneIdPiaTot, "0.00"), 1, False, "N/mm²", False)

                    If ArchInputG.verificaPiastreAnima.valore <= 1 Then
                        r2 = conta
                    Else
                        r2 = cont2
                    End If
                    Call compila(stringheOut, "Verifica piastra", "", Format(ArchInputG.verificaPiastreAnima.valore, "0.00"), r2, True, ArchInputG.verificaPiastreAnima.strVerificato, False)
                    Call compila(stringheOutsint, "Verifica piastra", "", Format(ArchInputG.verificaPiastreAnima.valore, "0.00"), r2, True, ArchInputG.verificaPiastreAnima.strVerificato, False)

            End Select

            ' The warning label stays hidden for loose plates. For the other layouts it appears
            ' when the beam is over 600 mm high, and the summary grid then shrinks from 130 to 110
            ' to make room.
            Select Case ArchInputG.TipoPiastra
                Case tipiPiastraGINOCCHIO.DrittaSciolta

                    scheda.lbl_allert.Visible = False
                    scheda.dgw_RisSint.Height = 130

                Case Else

                    scheda.lbl_allert.Visible = False
                    scheda.dgw_RisSint.Height = 130

                    If ArchInputG.h1 > 600 Then

                        scheda.lbl_allert.Visible = True
                        scheda.dgw_RisSint.Height = 110
                        scheda.lbl_allert.Text = "ATTENZIONE!! Valutare l'effetto dilatazioni differenziali per piastre molto grandi "
                    End If

            End Select

            ' The result is stored back only when execution reaches this point; a failure earlier
            ' leaves the archive as the check wrote it.
            ArchivioGiuntoGINOCCHIO = ArchInputG
            Dim IntestazioniColonne() As String = {"Descrizione", "", "", ""}
            ' Widths of the four grid columns, the same for the detailed and the summary grid.
            Dim formattazioneColonne() As Short = {340, 50, 70, 60}
            abilitaStampa = True
            ' After the detailed grid is written, the form switches to tab 2.
            Call scriveSuDGWJoint(scheda.dgw_risultati, stringheOut, IntestazioniColonne, formattazioneColonne)
            scheda.Tab_graph.SelectedIndex = 2

            ' The main picture, at scale 1, and the detailed rows are kept in shared variables;
            ' the summary rows follow below.
            immagineAngolareSTD.immagine = scheda.pbx_principale.Image
            immagineAngolareSTD.scala = 1
            UltimoOut = stringheOut

            Dim IntestazioniColonneSint() As String = {"", "", "", ""}
            Dim formattazioneColonneSint() As Short = {340, 50, 70, 60}
            Call scriveSuDGWJoint(scheda.dgw_RisSint, stringheOutsint, IntestazioniColonneSint, formattazioneColonneSint)
            UltimoOutSint = stringheOutsint
            ' DXF export is enabled only at the end of a computation that got this far.
            scheda.btn_esportaDXF_1.Enabled = True
        Catch
            ' A failure marks no computation as done and makes the function return False.
            calcoloEseguitoJoint = Dichiarazioni.tipoCalcoloJoint.none
            calcoloOK = False
        End Try
        ' Returns False when the Catch ran, and calcoloEseguitoJoint is then set to
        ' none.
        Return calcoloOK


    End Function
    ''' <summary>
    ''' Rates one steel dowel, or a grid of them, in a timber–steel–timber connection. It fills a
    ''' dati_connessione from the joint: both timber members are the main beam timber, t1 is the
    ''' calculation timber thickness and t2 the blade thickness, plus the dowel size, group counts,
    ''' spacings and load angle. calcola_perno then fills the record and Calcola_resistenze applies
    ''' kmod and γM. On failure the message goes to controlla_input, and the partly filled record
    ''' comes back with ret False.
    ''' </summary>
    Public Function ResistenzaSpinotto(ByVal scheda As FormJoint, ByVal archWS As dati_giuntoGINOCCHIO, ByVal nf As Short, ByVal nc As Short, ByVal df As Single, ByVal dc As Single, ByVal angolo As Single, ByVal stringheOut2() As strutturaStringa, ByVal stringheOutsint() As strutturaStringa, ByVal tmpNorma As coeffNorma) As ritornoCalcoloConnessioneGinocchio
        Dim Perno As New dati_connessione
        Dim connessione As New ritornoCalcoloConnessioneGinocchio
        ' Seven resistance slots, indices 0 to 6.
        Perno.Fvrk = New resistenza(6) {}
        ' compila dati geometria perno
        Perno.Legno_1 = archWS.legno_principale
        Perno.Legno_2 = New ParametriLegno_EN14080_EN14081
        Perno.Legno_2 = archWS.legno_principale
        Perno.Pannello = New ParametriPannelliEN636_300_312
        Perno.collegati = tipoCollegati.LegnoAcciaioLegno
        Perno.ferramenta = tipoFerramenta.PernoAcciaio
        Perno.STRelemento = "perno acciaio"
        Perno.Acciaio_perni.fuk = archWS.FEconnessioni.fuk

        ' Thicknesses pass through Integer, so they are rounded to whole mm: 46.7 becomes 47.
        Perno.tIN1 = CType(archWS.spLegnoCalcolo, Integer)
        Perno.tIN2 = CType(archWS.spLame, Integer)

        Perno.t1 = Perno.tIN1
        Perno.t2 = Perno.tIN2

        Perno.MassaVolumetrica_t1 = Perno.Legno_1.rk
        ' Steel density for the blade side.
        Perno.MassaVolumetrica_t2 = 7850
        Perno.Materiale_t1 = materiali.legno
        Perno.Materiale_t2 = materiali.acciaio

        ' Callers that rate a single dowel pass 1 row, 1 column and zero spacings.
        Perno.nf = nf
        Perno.df = df
        Perno.nc = nc
        Perno.dc = dc
        Perno.spessore_acciaio = CType(archWS.spLame, Integer)
        Perno.d = archWS.dC
        Perno.lh = CType(archWS.lc, Integer)
        Perno.dh = 0
        Perno.flagPreforo = False
        Perno.flagSfalsatura = False
        Perno.flagEstrazione = False
        Perno.estrazione = 0
        ' The angle arrives in radians, is stored in degrees and then converted back, with the
        ' same value in both angle fields. Example: π/2 gives 90.
        Perno.a1DEG = CType(angolo * 180 / Math.PI, Single)
        Perno.a2DEG = CType(angolo * 180 / Math.PI, Single)
        Perno.a1 = Perno.a1DEG * Math.PI / 180
        Perno.a2 = Perno.a2DEG * Math.PI / 180

        Dim ritorno As ritornoCalcoloConnessione = calcola_perno(stringheOut2, Perno)
        If Not ritorno.ret Then
            Call controlla_input(scheda, controllo.sempreFalse, 0, ritorno.stringaRitorno, 0, 0)
            connessione.ret = False
            connessione.RitornoConnessione = Perno

            Return connessione
        Else
            ' The record returned by calcola_perno replaces the local one before the resistances
            ' are added, so Calcola_resistenze starts from the filled record.
            Perno = ritorno.RitornoConnessione
            '===== Funzione che calcola l'entita' delle forze da applicare alle aste con relativo risultato =================================
            Perno = Calcola_resistenze(Perno, stringheOut2, stringheOutsint, tmpNorma.kmodLegno, tmpNorma.yMlegnoColl, False)
            connessione.ret = True
            connessione.RitornoConnessione = Perno
            Return connessione
        End If
    End Function

    ''' <summary>
    ''' Builds a dowel grid numbered from 1, row by row, with the first dowel at the origin: Y =
    ''' (row − 1)·intf and X = (column − 1)·intc. Example: nf = 3, nc = 3, intf = 50, intc = 60 puts
    ''' dowel 5 at (60, 50). The type spinottoAutoforante enables the effective-number adjustment in
    ''' sollecitazioniSuConnettoriGINOCCHIO. The grid is then characterised by
    ''' Calcoli_geometria_connessioni.definisceCaratteristicheInsiemeConnessione.
    ''' </summary>
    Public Function geometriaConnettoriGINOCCHIO(ByVal tipo As tipoFerramenta, ByVal d As Single, ByVal nf As Short, ByVal intf As Single, ByVal nc As Short, ByVal intc As Single, ByVal dbordoInf As Single, ByVal dbordoSup As Single, ByVal dtesta As Single) As InputGiuntoGinocchio
        Dim giunto As New InputGiuntoGinocchio
        ' INPUT: nf,nc numero file e colonne
        '        interfil,intecol interfili, intercolonne
        '        dbordoInf,dbordoSup : distanza dal bordo del piu in basso e piu in alto
        '        dtesta : distanza dalla testa
        giunto.tipoConnettore = tipoFerramenta.spinottoAutoforante
        Dim indice As Short = 0
        giunto.geometriaConnessioni.numero = nf * nc
        ' Sized with the count as upper bound; numbering starts at 1 and slot 0 is not written.
        ReDim giunto.geometriaConnessioni.connettore(giunto.geometriaConnessioni.numero)
        For ind1 As Integer = 1 To nf

            For ind2 As Integer = 1 To nc
                indice = indice + 1
                giunto.geometriaConnessioni.connettore(indice).numero = indice
                giunto.geometriaConnessioni.connettore(indice).xy.Y = intf * (ind1 - 1)
                giunto.geometriaConnessioni.connettore(indice).xy.X = intc * (ind2 - 1)
            Next
        Next
        ' Diameter, edge and head distances and spacings are recorded on the geometry before the
        ' characterisation step reads it.
        giunto.geometriaConnessioni.d = d
        giunto.geometriaConnessioni.tipo = giunto.tipoConnettore
        giunto.geometriaConnessioni.dBordoInf = dbordoInf
        giunto.geometriaConnessioni.dBordoSup = dbordoSup
        giunto.geometriaConnessioni.dTesta = dtesta
        giunto.geometriaConnessioni.iFile = intf
        giunto.geometriaConnessioni.iColonne = intc
        ' Beam height implied by the grid: the span plus both edge distances. Example: (3 − 1)·50
        ' + 200 + 200 = 500.
        Dim hTrave As Single = (nf - 1) * intf + dbordoInf + dbordoSup
        giunto.geometriaConnessioni = Calcoli_geometria_connessioni.definisceCaratteristicheInsiemeConnessione(giunto.geometriaConnessioni, hTrave)
        Return giunto
    End Function

    ''' <summary>
    ''' Same grid as geometriaConnettoriGINOCCHIO, returned as bare geometry with type PernoAcciaio.
    ''' sollecitazioniSuConnettori_generico, which loads it here, applies no effective-number
    ''' adjustment.
    ''' </summary>
    Public Function geometriaConnettori_generico(ByVal tipo As tipoFerramenta, ByVal d As Single, ByVal nf As Short, ByVal intf As Single, ByVal nc As Short, ByVal intc As Single, ByVal dbordoInf As Single, ByVal dbordoSup As Single, ByVal dtesta As Single) As Dichiarazioni.GeomConnessioni
        Dim geometria As GeomConnessioni
        ' INPUT: nf,nc numero file e colonne
        '        interfil,intecol interfili, intercolonne
        '        dbordoInf,dbordoSup : distanza dal bordo del piu in basso e piu in alto
        '        dtesta : distanza dalla testa
        geometria.tipo_ = tipoFerramenta.PernoAcciaio
        Dim indice As Short = 0
        geometria.numero = nf * nc
        ReDim geometria.connettore(geometria.numero)
        For ind1 As Integer = 1 To nf

            For ind2 As Integer = 1 To nc
                indice = indice + 1
                geometria.connettore(indice).numero = indice
                geometria.connettore(indice).xy.Y = intf * (ind1 - 1)
                geometria.connettore(indice).xy.X = intc * (ind2 - 1)
            Next
        Next
        geometria.d = d
        geometria.tipo = geometria.tipo_
        geometria.dBordoInf = dbordoInf
        geometria.dBordoSup = dbordoSup
        geometria.dTesta = dtesta
        geometria.iFile = intf
        geometria.iColonne = intc
        Dim hTrave As Single = (nf - 1) * intf + dbordoInf + dbordoSup
        geometria = Calcoli_geometria_connessioni.definisceCaratteristicheInsiemeConnessione(geometria, hTrave)
        Return geometria
    End Function

    ''' <summary>
    ''' Characterises a dowel grid. It finds the bounding box and distances to head and edges,
    ''' groups dowels into rows (equal Y) and columns (equal X), and measures nearest spacings. Each
    ''' row gets an effective number from Neff_parallelo, while each column counts as 1. It then
    ''' finds the centroid G, the polar moment, and each dowel's offset and angle from G.
    ''' </summary>
    Public Function definisceCaratteristicheInsiemeConnessioneGINOCCHIO(ByVal connettori As Dichiarazioni.GeomConnessioni, ByVal Htrave As Single) As Dichiarazioni.GeomConnessioni
        Dim temp1, temp2, temp3 As Short 'variabili temporanee di calcolo

        'inizializza le variabili che ricavo sottoforma di massimo (inizialmente uguali alla dimesione del pannello)
        Const a As Single = 10000
        Const b As Single = -10000
        ' A zero diameter shows a message and stops.
        If connettori.d = 0.0 Then MessageBox.Show("diametro non definito", "", MessageBoxButtons.OK, MessageBoxIcon.Hand) : Stop
        connettori.xmax = b
        connettori.ymax = b
        connettori.xmin = a
        connettori.ymin = a

        ' Index 0 holds the sentinel, so real rows and columns start at 1. Array.IndexOf matches
        ' them by exact Single equality, so two dowels join the same row or column only if their
        ' coordinates are identical.
        Dim yFile() As Single = {b}
        Dim nFile As Short = 0
        Dim contElFile() As Short
        ' The fixed tables allow indices up to 100 for rows or columns and for the dowels within
        ' one of them.
        Dim iElFile(100, 100) As Short

        Dim xColonna() As Single = {b}
        Dim nColone As Short = 0
        Dim contElColonna() As Short
        Dim iElColonna(100, 100) As Short
        'trova valori massimi e minimi di x e y della geometria dei connettori
        For i As Short = 1 To connettori.numero
            If connettori.connettore(i).xy.X > connettori.xmax Then connettori.xmax = connettori.connettore(i).xy.X
            If connettori.connettore(i).xy.X < connettori.xmin Then connettori.xmin = connettori.connettore(i).xy.X
            If connettori.connettore(i).xy.Y > connettori.ymax Then connettori.ymax = connettori.connettore(i).xy.Y
            If connettori.connettore(i).xy.Y < connettori.ymin Then connettori.ymin = connettori.connettore(i).xy.Y
            ' The head distance is −X, and the edge distances treat Y as measured from mid-height.
            ' Example: Htrave = 500 and Y = 50 give 300 below and 200 above.
            connettori.connettore(i).distanzaTesta = -connettori.connettore(i).xy.X
            connettori.connettore(i).distanzaBordoInf = Htrave / 2 + connettori.connettore(i).xy.Y
            connettori.connettore(i).distanzaBordoSup = Htrave / 2 - connettori.connettore(i).xy.Y

            'determina le coordinate delle file e le colonne della geometria dei connettori, la posizione in file e colonna di ogni connettore

            Dim yF As Single = connettori.connettore(i).xy.Y 'trova se esiste la file sull'array delle file
            ' A new Y opens a row with this dowel as its first element, while a known Y appends
            ' the dowel to that row; columns follow the same pattern on X.
            If Array.IndexOf(yFile, yF) = -1 Then 'il numero controllato non è contenuto nell'array yfile
                nFile = nFile + 1
                ReDim Preserve yFile(nFile), contElFile(nFile)
                yFile(nFile) = connettori.connettore(i).xy.Y 'aggiungi la file all'array delle file
                contElFile(nFile) = 1
                iElFile(nFile, contElFile(nFile)) = i 'salva anche la posizione sulla colonna= numero progressivo assegnato al connettore
            Else 'esiste gia in archivio la file
                temp1 = CType(Array.IndexOf(yFile, yF), Short)
                contElFile(temp1) += 1 'la inserisci nella file
                iElFile(temp1, contElFile(temp1)) = i 'salva la posizione sulla colonna= numero progressivo assegnato al connettore
            End If

            Dim xF As Single = connettori.connettore(i).xy.X 'trova se esiste la colonna sull'array delle colonne
            If Array.IndexOf(xColonna, xF) = -1 Then 'il numero controllato non è contenuto nell'array colonne
                nColone = nColone + 1
                ReDim Preserve xColonna(nColone), contElColonna(nColone)
                xColonna(nColone) = connettori.connettore(i).xy.X 'aggiungi la colonna all'array delle colonne
                contElColonna(nColone) = 1
                iElColonna(nColone, contElColonna(nColone)) = i 'salva anche la posizione sulla file= numero progressivo assegnato al connettore
            Else 'esiste gia in archivio la colonna
                temp2 = CType(Array.IndexOf(xColonna, xF), Short)
                contElColonna(temp2) += 1 'la inserisci nella colonna
                iElColonna(temp2, contElColonna(temp2)) = i 'salva la posizione sulla fila= numero progressivo assegnato al connettore
            End If

        Next

        'ordina le file e colonne e trova la distanza tra ogni connettore
        For r As Short = 1 To nFile
            ' The group step below compares consecutive elements of each row, so it depends on the
            ' order these calls leave.
            Call ordinaElementiFilaPerX(contElFile(r), r, iElFile, connettori)
        Next r
        For r As Short = 1 To nColone
            Call ordinaElementiColonnaPerY(contElColonna(r), r, iElColonna, connettori)
        Next r

        'ordina le file e colonne
        Call ordina(nFile, yFile, contElFile, iElFile)
        Call ordina(nColone, xColonna, contElColonna, iElColonna)

        'geometria file(torna numero colonne e numerazione in fila dei connettori)
        'caratterizzazione della geometria del FILA
        connettori.nFile = nFile
        ' Copies the row tables into connettori.Fila, keeping the 1-based positions.
        ReDim Preserve connettori.Fila(connettori.nFile)

        For co As Short = 1 To connettori.nFile
            connettori.Fila(co).numeroElementiFila = contElFile(co)
            connettori.Fila(co).Yfila = yFile(co)

            ReDim Preserve connettori.Fila(co).Elemento(connettori.Fila(co).numeroElementiFila)
            For cya As Short = 1 To connettori.Fila(co).numeroElementiFila
                connettori.Fila(co).Elemento(cya).numero = iElFile(co, cya)
            Next cya

        Next co

        'caratterizzazione della geometria della colonna
        connettori.nColonne = nColone
        ReDim Preserve connettori.Colonna(connettori.nColonne)
        For co As Short = 1 To connettori.nColonne
            connettori.Colonna(co).numeroElementiCol = contElColonna(co)
            connettori.Colonna(co).XCol = xColonna(co)
            ReDim Preserve connettori.Colonna(co).Elemento(connettori.Colonna(co).numeroElementiCol)
            For cya As Short = 1 To connettori.Colonna(co).numeroElementiCol
                connettori.Colonna(co).Elemento(cya).numero = iElColonna(co, cya)
            Next cya
        Next co

        'assegna ad ogni connettore del fila le distanze da quelli vicini	 

        Dim tempMin, tempMax, tempMin1, tempMax1 As Single 'variabili di lavoro

        '***** calcolo delle distanze in sens orizzontale ****************************************************************************************************************************************************************
        tempMin1 = a
        tempMax1 = b
        ' For each row: every dowel's gap to its nearest neighbour along X in that row, then the
        ' row's minimum and maximum of those gaps, and the overall ones. A row with one dowel
        ' keeps the sentinel 10 000.
        For q As Short = 1 To connettori.nFile 'ciclo delle file
            For zz As Short = 1 To connettori.Fila(q).numeroElementiFila 'cerca tra gli elementi di ogni file l'elemento più distante
                temp2 = connettori.Fila(q).Elemento(zz).numero
                tempMin = a
                For y2 As Short = 1 To connettori.Fila(q).numeroElementiFila
                    temp3 = connettori.Fila(q).Elemento(y2).numero
                    If y2 <> zz Then
                        Dim difX As Single = Math.Abs(connettori.connettore(temp2).xy.X - connettori.connettore(temp3).xy.X)
                        If tempMin > difX Then tempMin = difX
                    End If
                Next y2
                connettori.connettore(temp2).distXmin = tempMin
            Next zz

            tempMin = a
            tempMax = b
            For zz As Short = 1 To connettori.Fila(q).numeroElementiFila 'ciclo delle colonne per l'assegnazione di distXmin, Xmin, XMax
                temp3 = connettori.Fila(q).Elemento(zz).numero
                If tempMax < connettori.connettore(temp3).distXmin Then tempMax = connettori.connettore(temp3).distXmin
                If tempMin > connettori.connettore(temp3).distXmin Then tempMin = connettori.connettore(temp3).distXmin
            Next zz
            connettori.Fila(q).dxMin = tempMin
            connettori.Fila(q).dxMax = tempMax
            'attribuisce dminSufile e dmaxsufile
            If tempMin1 > tempMin Then tempMin1 = tempMin
            If tempMax1 < tempMax Then tempMax1 = tempMax
        Next q
        connettori.dminSuFile = tempMin1
        connettori.dmaxSuFile = tempMax1

        '****** calcolo per le file ********************************************************************************************************************************************************************************
        For q As Short = 1 To connettori.nFile 'calcola per ogni file la distanza minima da ogni altra file e si mette in connettori.Fila(q).dyMin
            Dim y1 As Single = connettori.Fila(q).Yfila
            tempMin = a
            For yq As Short = 1 To connettori.nFile
                If q <> yq Then
                    If tempMin > Math.Abs(connettori.Fila(yq).Yfila - y1) Then tempMin = Math.Abs(connettori.Fila(yq).Yfila - y1)
                End If
            Next yq
            connettori.Fila(q).dyMin = tempMin
        Next q

        '*******************gruppi
        Dim N() As Object
        Dim D(), Ngr(), Neff(), Nrid() As Single
        Dim NumGru() As Short

        ReDim N(connettori.nFile)

        ' Splits each row into runs of equal spacing. Example: X = 0, 60, 120, 200 gives gaps 60,
        ' 60, 80, hence groups (60, 3 dowels) and (80, 2). Their weights are 3/4 and (2 − 1)/4,
        ' counting the shared dowel once, and N = Σ weight × Neff_parallelo(spacing). A one-dowel
        ' row has no group and N = 1.
        For i As Short = 1 To connettori.nFile
            If connettori.Fila(i).numeroElementiFila = 1 Then N(i) = 1
            Dim ngg As Short = 0
            Dim Dx, Ddl As Single
            Dx = 0
            Ddl = 0
            For z As Short = 1 To connettori.Fila(i).numeroElementiFila - 1
                temp2 = connettori.Fila(i).Elemento(z).numero
                temp3 = connettori.Fila(i).Elemento(z + 1).numero
                Dx = Math.Abs(connettori.connettore(temp2).xy.X - connettori.connettore(temp3).xy.X)
                If Dx <> Ddl Then
                    ngg = ngg + 1
                    ReDim Preserve NumGru(ngg), D(ngg)
                    D(ngg) = Dx
                    NumGru(ngg) = 2
                Else
                    NumGru(ngg) = NumGru(ngg) + 1
                End If
                Ddl = Dx
            Next z

            ReDim Ngr(ngg), Neff(ngg), Nrid(ngg), connettori.Fila(i).gruppi.Nelem(ngg), connettori.Fila(i).gruppi.Delem(ngg)
            connettori.Fila(i).gruppi.Ngruppi = ngg
            For h As Short = 1 To ngg
                connettori.Fila(i).gruppi.Nelem(h) = NumGru(h)
                connettori.Fila(i).gruppi.Delem(h) = D(h)
                Dim NumGruGen As Short
                If h = 1 Then
                    NumGruGen = NumGru(h)
                Else
                    NumGruGen = NumGru(h) - 1
                End If


                Ngr(h) = NumGruGen / connettori.Fila(i).numeroElementiFila
                Neff(h) = Neff_parallelo(connettori.tipo, connettori.Fila(i).numeroElementiFila, D(h), connettori.d)
                Nrid(h) = Ngr(h) * Neff(h)
                N(i) = N(i) + Nrid(h)
            Next h
        Next i

        For t As Short = 1 To connettori.nFile
            ' Each dowel in a row gets Koriz = the row's effective number divided by its count,
            ' and neffOriz = the row's effective number. Example: 2.4 for 3 dowels gives 0.8.
            connettori.Fila(t).neff = N(t)

            For r As Short = 1 To connettori.Fila(t).numeroElementiFila
                Dim te As Short = connettori.Fila(t).Elemento(r).numero
                connettori.connettore(te).Koriz = connettori.Fila(t).neff / connettori.Fila(t).numeroElementiFila
                connettori.connettore(te).neffOriz = connettori.Fila(t).neff
            Next r
        Next t

        ' dxMin and dxMax are reset to the smallest and largest group spacing, replacing the
        ' nearest-gap values set above; a one-dowel row gets the sentinels.
        For t As Short = 1 To connettori.nFile
            tempMin = a
            tempMax = b
            For r As Short = 1 To connettori.Fila(t).gruppi.Ngruppi
                If tempMin > connettori.Fila(t).gruppi.Delem(r) Then tempMin = connettori.Fila(t).gruppi.Delem(r)
                If tempMax < connettori.Fila(t).gruppi.Delem(r) Then tempMax = connettori.Fila(t).gruppi.Delem(r)
            Next r

            connettori.Fila(t).dxMin = tempMin
            connettori.Fila(t).dxMax = tempMax
        Next t
        ' Total effective number over all rows.
        connettori.neffTot = 0
        For t As Short = 1 To connettori.nFile
            connettori.neffTot += connettori.Fila(t).neff
        Next t

        '*********************COLONNE******************************************************************************************************************************************************************
        tempMin1 = a
        tempMax1 = b
        ' For each column: every dowel's nearest gap along Y and, in columns of two or more,
        ' distYmax, the larger gap to its neighbours. Example: Y = 0, 50, 150 gives 50 for the
        ' first dowel, max(50, 100) = 100 for the middle one and 100 for the last.
        For q As Short = 1 To connettori.nColonne 'ciclo delle colonne
            For zz As Short = 1 To connettori.Colonna(q).numeroElementiCol 'cerca tra gli elementi di ogni colonna l'elemento più distante	 
                temp2 = connettori.Colonna(q).Elemento(zz).numero
                tempMin = a
                For y2 As Short = 1 To connettori.Colonna(q).numeroElementiCol
                    temp3 = connettori.Colonna(q).Elemento(y2).numero
                    If y2 <> zz Then
                        Dim difY As Single = Math.Abs(connettori.connettore(temp2).xy.Y - connettori.connettore(temp3).xy.Y)
                        If tempMin > difY Then tempMin = difY
                    End If
                Next y2
                connettori.connettore(temp2).distYmin = tempMin
            Next zz
            If connettori.Colonna(q).numeroElementiCol > 1 Then
                For zz As Short = 1 To connettori.Colonna(q).numeroElementiCol
                    Dim difYD, difYS As Single
                    difYD = 0
                    difYS = 0

                    Dim testaDX, testaSX, testaCOR As Short
                    testaDX = 0
                    testaSX = 0
                    testaCOR = 0
                    Select Case zz
                        Case 1
                            testaDX = connettori.Colonna(q).Elemento(zz).numero
                            testaSX = connettori.Colonna(q).Elemento(zz + 1).numero
                            difYD = Math.Abs(connettori.connettore(testaDX).xy.Y - connettori.connettore(testaSX).xy.Y)
                            connettori.connettore(testaDX).distYmax = difYD
                        Case connettori.Colonna(q).numeroElementiCol
                            testaDX = connettori.Colonna(q).Elemento(zz - 1).numero
                            testaSX = connettori.Colonna(q).Elemento(zz).numero
                            difYD = Math.Abs(connettori.connettore(testaDX).xy.Y - connettori.connettore(testaSX).xy.Y)
                            connettori.connettore(testaSX).distYmax = difYD
                        Case Else
                            testaDX = connettori.Colonna(q).Elemento(zz - 1).numero
                            testaSX = connettori.Colonna(q).Elemento(zz).numero
                            testaCOR = connettori.Colonna(q).Elemento(zz + 1).numero

                            difYD = Math.Abs(connettori.connettore(testaDX).xy.Y - connettori.connettore(testaSX).xy.Y)
                            difYS = Math.Abs(connettori.connettore(testaSX).xy.Y - connettori.connettore(testaCOR).xy.Y)
                            connettori.connettore(testaSX).distYmax = Math.Max(difYD, difYS)
                    End Select

                Next
            End If


            ' The column minimum comes from the nearest gaps and the maximum from distYmax; the
            ' overall values follow.
            tempMin = a
            tempMax = b
            For zz As Short = 1 To connettori.Colonna(q).numeroElementiCol 'ciclo delle colonne per l'assegnazione di dyMin, Ymin, YMax
                temp3 = connettori.Colonna(q).Elemento(zz).numero
                If tempMax < connettori.connettore(temp3).distYmax Then tempMax = connettori.connettore(temp3).distYmax
                If tempMin > connettori.connettore(temp3).distYmin Then tempMin = connettori.connettore(temp3).distYmin
            Next zz
            connettori.Colonna(q).dyMin = tempMin
            connettori.Colonna(q).dyMax = tempMax
            'attribuisce dminsucol e dmaxsucol
            If tempMin1 > tempMin Then tempMin1 = tempMin
            If tempMax1 < tempMax Then tempMax1 = tempMax
        Next q
        connettori.dminSuCol = tempMin1
        connettori.dmaxSuCol = tempMax1

        '****** calcolo per le colonne ********************************************************************************************************************************************************************************
        For q As Short = 1 To connettori.nColonne 'calcola per ogni colonna la distanza minima da ogni altra colonna e si mette in connettori.colonna(q).dxMin
            ' Distance from each column to the nearest other column.
            Dim x1 As Single = connettori.Colonna(q).XCol
            tempMin = a
            For xq As Short = 1 To connettori.nColonne
                If q <> xq Then
                    If tempMin > Math.Abs(connettori.Colonna(xq).XCol - x1) Then tempMin = Math.Abs(connettori.Colonna(xq).XCol - x1)
                End If
            Next xq
            connettori.Colonna(q).dxMin = tempMin
        Next q

        ' No reduction across the grain: each column's neff is 1 and each dowel's Kvert is 1.
        For t As Short = 1 To connettori.nColonne
            connettori.Colonna(t).neff = 1

            For r As Short = 1 To connettori.Colonna(t).numeroElementiCol
                Dim te As Short = connettori.Colonna(t).Elemento(r).numero
                connettori.connettore(te).Kvert = 1
            Next r
        Next t

        '*************************caratteristiche d'insieme
        connettori.G = calcolaG(connettori, 1, connettori.numero)
        connettori.Jp = calcolaJP(connettori, 1, connettori.numero)

        For i As Short = 1 To connettori.numero
            connettori.connettore(i).distDaG = distanzaFRA(connettori.G, connettori.connettore(i).xy)
            Dim dxg As Single = connettori.connettore(i).xy.X - connettori.G.X
            connettori.connettore(i).distDaG_X = dxg
            Dim dyg As Single = connettori.connettore(i).xy.Y - connettori.G.Y
            connettori.connettore(i).distDaG_Y = dyg
            connettori.connettore(i).angG = Math.Atan2(dyg, dxg)
        Next

        Return connettori
    End Function


    ''' <summary>
    ''' Shares the grid's actions elastically. N and T are split equally, N acting along the grain
    ''' (angle 0) and T across it (π/2). The moment force is M·distance/JP, directed at angG + π/2,
    ''' normal to the radius. composizione_forze combines the N–T sum with the moment force into a
    ''' resultant and its angle to the grain. For self-drilling dowels the row effective number is
    ''' then raised towards the full count as that angle grows. The most loaded dowel is recorded.
    ''' </summary>
    Public Function sollecitazioniSuConnettoriGINOCCHIO(ByVal giunto As InputGiuntoGinocchio) As InputGiuntoGinocchio
        Dim ConnessionePiuSollecitato, MFmax, TFmax, NFmax, Fmax, angmax, kUtilizzataMAX, distMax As Single

        For i = 1 To giunto.geometriaConnessioni.numero
            giunto.geometriaConnessioni.connettore(i).forzaDaN = giunto.sforzoNormale / giunto.geometriaConnessioni.numero
            giunto.geometriaConnessioni.connettore(i).angFibN = 0
            giunto.geometriaConnessioni.connettore(i).ForzaDaT = giunto.taglio / giunto.geometriaConnessioni.numero
            giunto.geometriaConnessioni.connettore(i).angFibT = Math.PI / 2
            giunto.geometriaConnessioni.connettore(i).ForzaDaM = giunto.momento * giunto.geometriaConnessioni.connettore(i).distDaG / giunto.geometriaConnessioni.Jp.JP
            giunto.geometriaConnessioni.connettore(i).angFibM = (Math.PI / 2 + giunto.geometriaConnessioni.connettore(i).angG)

            Dim forzaTot As Single = Math.Sqrt(giunto.geometriaConnessioni.connettore(i).ForzaDaT ^ 2 + giunto.geometriaConnessioni.connettore(i).forzaDaN ^ 2)
            Dim angrispetto As Single = Math.Atan2(giunto.geometriaConnessioni.connettore(i).ForzaDaT, giunto.geometriaConnessioni.connettore(i).forzaDaN)
            giunto.geometriaConnessioni.connettore(i).ForzaRisultante = composizione_forze(forzaTot, angrispetto, giunto.geometriaConnessioni.connettore(i).ForzaDaM, giunto.geometriaConnessioni.connettore(i).angFibM).Risultante
            giunto.geometriaConnessioni.connettore(i).angRisultante = composizione_forze(forzaTot, angrispetto, giunto.geometriaConnessioni.connettore(i).ForzaDaM, giunto.geometriaConnessioni.connettore(i).angFibM).angoloCONfibre

            Select Case giunto.tipoConnettore

                Case tipoFerramenta.spinottoAutoforante

                    Dim filadelConnettore As Short = tornaFilaConnettoreGINOCCHIO(i, giunto)
                    ' The row's shortfall, count minus neffOriz, is restored in proportion to the
                    ' angle folded into 0–90°. Example: 3 dowels, neffOriz 2.4, angle 30° gives
                    ' 2.4 + 0.6·30/90 = 2.6 and Koriz ≈ 0.867.
                    Dim temp As Single = giunto.geometriaConnessioni.Fila(filadelConnettore).numeroElementiFila - giunto.geometriaConnessioni.connettore(i).neffOriz
                    Dim Cca As Single = Math.Asin(Math.Abs(Math.Sin(giunto.geometriaConnessioni.connettore(i).angRisultante)))

                    giunto.geometriaConnessioni.connettore(i).neffOriz = giunto.geometriaConnessioni.connettore(i).neffOriz + temp / 90 * (Cca * 180 / Math.PI)
                    giunto.geometriaConnessioni.connettore(i).Koriz = giunto.geometriaConnessioni.connettore(i).neffOriz / giunto.geometriaConnessioni.Fila(filadelConnettore).numeroElementiFila

                    ' A Koriz above 1 after rounding only shows a message; the loop goes on.
                    If Math.Round(giunto.geometriaConnessioni.connettore(i).Koriz, 2) > 1 Then MessageBox.Show("Errore di riduzione Neff (salvare e contattare il distributore)", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select

            ' Keff = Koriz·cos² + sin²: the full row reduction along the grain and none across it.
            ' Example: Koriz 0.867 at 30° gives 0.867·0.75 + 0.25 = 0.9.
            giunto.geometriaConnessioni.connettore(i).Keff = giunto.geometriaConnessioni.connettore(i).Koriz * Math.Cos(giunto.geometriaConnessioni.connettore(i).angRisultante) ^ 2 + Math.Sin(giunto.geometriaConnessioni.connettore(i).angRisultante) ^ 2
            If fase_debug Then
                Debug.Print(i)
                Debug.Print(giunto.geometriaConnessioni.connettore(i).angFibM * 180 / Math.PI)
                Debug.Print(angrispetto * 180 / Math.PI)
                Debug.Print(giunto.geometriaConnessioni.connettore(i).angRisultante * 180 / Math.PI)
                Debug.Print(giunto.geometriaConnessioni.connettore(i).ForzaRisultante)
            End If
            '		
            If giunto.geometriaConnessioni.connettore(i).ForzaRisultante > Fmax Then
                ConnessionePiuSollecitato = i
                MFmax = giunto.geometriaConnessioni.connettore(i).ForzaDaM
                TFmax = giunto.geometriaConnessioni.connettore(i).ForzaDaT
                NFmax = giunto.geometriaConnessioni.connettore(i).forzaDaN
                Fmax = giunto.geometriaConnessioni.connettore(i).ForzaRisultante
                angmax = giunto.geometriaConnessioni.connettore(i).angRisultante
                kUtilizzataMAX = giunto.geometriaConnessioni.connettore(i).Keff
                distMax = giunto.geometriaConnessioni.connettore(i).distDaG
            End If
        Next
        ' The maxima are copied to the group, so callers read the most loaded dowel's parts
        ' without searching again.
        giunto.geometriaConnessioni.Max_M = MFmax
        giunto.geometriaConnessioni.Max_T = TFmax
        giunto.geometriaConnessioni.Max_N = NFmax
        giunto.geometriaConnessioni.Max_F = Fmax
        giunto.geometriaConnessioni.Max_ang = angmax
        giunto.geometriaConnessioni.Max_k = kUtilizzataMAX
        giunto.geometriaConnessioni.Max_el = ConnessionePiuSollecitato
        giunto.geometriaConnessioni.Max_dist = distMax
        Return giunto
    End Function
    ''' <summary>
    ''' Same elastic sharing with M, N and T passed in directly, but without the self-drilling
    ''' adjustment: Keff uses the Koriz from the geometry step. Keff is also summed into
    ''' neffTotSistema, which is reset first so that repeated calls do not accumulate.
    ''' </summary>
    Public Function sollecitazioniSuConnettori_generico(ByVal M As Single, ByVal N As Single, ByVal T As Single, ByVal geometriaConnessioni As GeomConnessioni) As GeomConnessioni
        geometriaConnessioni.neffTotSistema = 0
        Dim ConnessionePiuSollecitato, MFmax, TFmax, NFmax, Fmax, angmax, kUtilizzataMAX, distMax As Single
        For i = 1 To geometriaConnessioni.numero
            geometriaConnessioni.connettore(i).forzaDaN = N / geometriaConnessioni.numero
            geometriaConnessioni.connettore(i).angFibN = 0
            geometriaConnessioni.connettore(i).ForzaDaT = T / geometriaConnessioni.numero
            geometriaConnessioni.connettore(i).angFibT = Math.PI / 2
            geometriaConnessioni.connettore(i).ForzaDaM = M * geometriaConnessioni.connettore(i).distDaG / geometriaConnessioni.Jp.JP

            geometriaConnessioni.connettore(i).angFibM = (Math.PI / 2 + geometriaConnessioni.connettore(i).angG)

            Dim forzaTot As Single = Math.Sqrt(geometriaConnessioni.connettore(i).ForzaDaT ^ 2 + geometriaConnessioni.connettore(i).forzaDaN ^ 2)
            Dim angrispetto As Single = Math.Atan2(geometriaConnessioni.connettore(i).ForzaDaT, geometriaConnessioni.connettore(i).forzaDaN)
            geometriaConnessioni.connettore(i).ForzaRisultante = composizione_forze(forzaTot, angrispetto, geometriaConnessioni.connettore(i).ForzaDaM, geometriaConnessioni.connettore(i).angFibM).Risultante
            geometriaConnessioni.connettore(i).angRisultante = composizione_forze(forzaTot, angrispetto, geometriaConnessioni.connettore(i).ForzaDaM, geometriaConnessioni.connettore(i).angFibM).angoloCONfibre
            geometriaConnessioni.connettore(i).Keff = geometriaConnessioni.connettore(i).Koriz * Math.Cos(geometriaConnessioni.connettore(i).angRisultante) ^ 2 + Math.Sin(geometriaConnessioni.connettore(i).angRisultante) ^ 2
            geometriaConnessioni.neffTotSistema += geometriaConnessioni.connettore(i).Keff

            If fase_debug Then
                Debug.Print(i)
                Debug.Print(geometriaConnessioni.connettore(i).angFibM * 180 / Math.PI)
                Debug.Print(angrispetto * 180 / Math.PI)
                Debug.Print(geometriaConnessioni.connettore(i).angRisultante * 180 / Math.PI)
                Debug.Print(geometriaConnessioni.connettore(i).ForzaRisultante)
            End If
            '		
            If geometriaConnessioni.connettore(i).ForzaRisultante > Fmax Then
                ConnessionePiuSollecitato = i
                MFmax = geometriaConnessioni.connettore(i).ForzaDaM
                TFmax = geometriaConnessioni.connettore(i).ForzaDaT
                NFmax = geometriaConnessioni.connettore(i).forzaDaN
                Fmax = geometriaConnessioni.connettore(i).ForzaRisultante
                angmax = geometriaConnessioni.connettore(i).angRisultante
                kUtilizzataMAX = geometriaConnessioni.connettore(i).Keff
                distMax = geometriaConnessioni.connettore(i).distDaG
            End If
        Next
        geometriaConnessioni.Max_M = MFmax
        geometriaConnessioni.Max_T = TFmax
        geometriaConnessioni.Max_N = NFmax
        geometriaConnessioni.Max_F = Fmax
        geometriaConnessioni.Max_ang = angmax
        geometriaConnessioni.Max_k = kUtilizzataMAX
        geometriaConnessioni.Max_el = ConnessionePiuSollecitato
        geometriaConnessioni.Max_dist = distMax
        Return geometriaConnessioni
    End Function

    ''' <summary>
    ''' Finds the row holding a dowel by scanning each row's elements. Exit For leaves only the
    ''' inner loop, so later rows are still scanned, which changes nothing when each dowel belongs
    ''' to one row. The result is 0 when the dowel is in no row.
    ''' </summary>
    Public Function tornaFilaConnettoreGINOCCHIO(ByVal indiceConnettore As Short, ByVal giunto As InputGiuntoGinocchio)
        Dim filaConn As Short
        For c As Integer = 1 To giunto.geometriaConnessioni.nFile
            For e As Integer = 1 To giunto.geometriaConnessioni.Fila(c).numeroElementiFila
                If giunto.geometriaConnessioni.Fila(c).Elemento(e).numero = indiceConnettore Then
                    filaConn = c
                    Exit For
                End If
            Next
        Next
        Return filaConn
    End Function
    ''' <summary>
    ''' Net section properties of the plate. Each is the gross rectangle minus one rectangle per
    ''' hole, counting the hole's own inertia plus area times arm², with arm = H/2 − |y| and y
    ''' measured from a plate edge. There are three sections: total on Htot with nf holes at yf, web
    ''' on Hanima with nft at yft, flanges on Hali with nfm at yfm. Example: Htot = 148, sptot = 16,
    ''' hole 13 at 24, 74 and 124: gross 4 322 389, holes 1 048 788, J ≈ 3 273 601, W ≈ 44 238, A =
    ''' (148 − 39)·16 = 1 744.
    ''' </summary>
    Public Function calcolaModuliPiastra_C_DepurataDaFori(ByVal caratteristiche As caratteristicheGeometricheGINOCCHIO, ByVal nf As Short, ByVal nfm As Short, ByVal nft As Short, ByVal dc As Short, ByVal yf() As Single, ByVal yfm() As Single, ByVal yft() As Single) As caratteristicheGeometricheGINOCCHIO
        'legge in ingresso
        '- sptot,Htot,hfilaSup,hfilaInf,dc spessore totale, altezza trave, altezza di interesse ,diametro connettore
        '- 1 se piastra aderente in appoggio,2 se piastra sfalsata	
        With caratteristiche
            .ret = True
            .stringaErrore = ""
            Dim i As Short
            Dim Jt, Wt As Long
            Dim s, Sommatoria, y1 As Single
            '--------------modulo di resistenza superiore	----------------------------------------------------------------
            Sommatoria = 0
            y1 = .Htot / 2
            For i = 0 To nf - 1
                s = y1 - Math.Abs(yf(i))
                Sommatoria += .sptot * dc ^ 3 / 12 + .sptot * dc * s ^ 2
            Next i

            ' The Long conversion rounds J and W to whole numbers. A negative J, where the holes
            ' remove more than the gross section, is replaced by 1 for both J and W.
            Jt = CType(.sptot * .Htot ^ 3 / 12 - Sommatoria, Long)
            Wt = CType(Jt / (.Htot / 2), Long)


            caratteristiche.J = Jt
            caratteristiche.W = Wt
            If Jt < 0 Then caratteristiche.J = 1 : caratteristiche.W = 1

            .A = CType((.Htot - ((nf * dc))) * .sptot, Long)

            ' Without a web band, the web values are placeholders: 1, 1 and 0.
            If .Hanima > 0 Then
                '-----------modulo di resistenza interno	----------------------------------------------------------------
                Sommatoria = 0
                y1 = caratteristiche.Hanima / 2 'trovo l'asse baricentrica
                For i = 0 To nft - 1
                    s = y1 - Math.Abs(yft(i)) 'trovo il braccio
                    Sommatoria += .sptot * dc ^ 3 / 12 + .sptot * dc * (Math.Abs(s)) ^ 2
                Next i

                Jt = CType(.sptot * .Hanima ^ 3 / 12 - Sommatoria, Long)
                Wt = CType(Jt / (.Hanima / 2), Long)

                caratteristiche.Janima = Jt
                caratteristiche.Wanima = Wt
                caratteristiche.Aanima = (caratteristiche.Hanima - (nft * dc)) * .sptot

            Else
                caratteristiche.Janima = 1
                caratteristiche.Wanima = 1
                caratteristiche.Aanima = 0

            End If

            '-----------modulo di resistenza ali	----------------------------------------------------------------
            Sommatoria = 0
            y1 = caratteristiche.Hali / 2 'trovo l'asse baricentrica
            For i = 0 To nfm - 1
                s = y1 - Math.Abs(yfm(i)) 'trovo il braccio
                Sommatoria += .sptot * dc ^ 3 / 12 + .sptot * dc * (Math.Abs(s)) ^ 2
            Next i

            Jt = CType(.sptot * .Hali ^ 3 / 12 - Sommatoria, Long)
            Wt = CType(Jt / (.Hali / 2), Long)
            caratteristiche.Jali = Jt
            caratteristiche.Wali = Wt
            If Jt < 0 Then caratteristiche.Jali = 1 : caratteristiche.Wali = 1
            ' The flange area subtracts one hole per row; as for the total section, a negative
            ' inertia falls back to 1.
            caratteristiche.Aali = (caratteristiche.Hali - (nfm * dc)) * .sptot
            Return caratteristiche
        End With
    End Function
    ''' <summary>
    ''' Loads the picture of the chosen joint type and assigns the two plate-type icons to the radio
    ''' buttons, then lays out the input fields.
    ''' </summary>
    Public Sub GestioneGINOCCHIO(ByVal coll As TipigiuntiGINOCCHIO, ByVal scheda As FormJoint)
        Dim nomeFile As String = ""
        Select Case coll
            Case TipigiuntiGINOCCHIO.GiuntoMomentoRetto
                ' Until the instructions for a family are marked as shown, choosing that family
                ' sets the view to the instructions. The families use icon pairs 0–1 and 2–3 for
                ' the two plate buttons.
                If WshowGINOCCHIO.istruzioniWSretto = False Then WshowTypeGINOCCHIO = tipoWshow.istruzioni
                nomeFile = ConnessioneGINOCCHIO.nomeFIleTipo(0)
                scheda.rdb_WSpiastraTP1.ImageIndex = 0
                scheda.rdb_WSpiastraTP2.ImageIndex = 1
            Case TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio
                If WshowGINOCCHIO.istruzioniWSginocchio = False Then WshowTypeGINOCCHIO = tipoWshow.istruzioni
                nomeFile = ConnessioneGINOCCHIO.nomeFIleTipo(1)
                scheda.rdb_WSpiastraTP1.ImageIndex = 2
                scheda.rdb_WSpiastraTP2.ImageIndex = 3
        End Select
        scheda.pbx_principale.SizeMode = PictureBoxSizeMode.StretchImage
        ' The picture path is Dir_Immagini plus the family's file name from ConnessioneGINOCCHIO.
        scheda.pbx_principale.Image = immagineDaFile(Dir_Immagini & nomeFile)

        Call settaLayoutGINOCCHIO(scheda, coll)
    End Sub

    ''' <summary>
    ''' Hides every joint field, then shows and places those of the chosen family at fixed pixel
    ''' positions, with yN as a running vertical cursor. The knee adds the angle row and shows the
    ''' web dowel rows only for the first plate button; the straight splice always shows them. Only
    ''' the knee branch makes the contact box visible; the straight branch just moves it.
    ''' </summary>
    Public Sub settaLayoutGINOCCHIO(ByVal scheda As FormJoint, ByVal tipo As TipigiuntiGINOCCHIO)
        With scheda
            .lbl_WS_N.Visible = False
            .txt_WS_N.Visible = False
            .lbl_WS_NUNI.Visible = False
            .lbl_WS_alfaNUNI.Visible = False
            .lbl_WS_MUNI.Visible = False
            .txt_WS_M.Visible = False
            .lbl_WS_M.Visible = False
            .lbl_WS_TUNI.Visible = False
            .txt_WS_T.Visible = False
            .lbl_WS_T.Visible = False
            .lbl_WS_bxh.Visible = False
            .txt_WS_base.Visible = False
            .lbl_WS_bxhX.Visible = False
            .txt_WS_altezza.Visible = False
            .lbl_WS_bxhUNI.Visible = False
            .cmb_WS_legno.Visible = False
            .lbl_WS_tipo.Visible = False
            .lbl_WS_tipo.Visible = False
            .txt_WS_dPerno.Visible = False
            .lbl_WS_tipoX.Visible = False
            .txt_WS_Lperni.Visible = False
            .lbl_WS_tipoUNI.Visible = False
            .cmb_WS_acciaioConnettori.Visible = False
            .lbl_WSlembi.Visible = False
            .lbl_WS_a1m.Visible = False
            .txt_WS_na1m.Visible = False
            .lbl_WS_a1Xm.Visible = False
            .txt_WS_a1m.Visible = False
            .lbl_WS_a1UNIm.Visible = False
            .lbl_WS_a2m.Visible = False
            .txt_WS_na2m.Visible = False
            .lbl_WS_a2Xm.Visible = False
            .txt_WS_a2m.Visible = False
            .lbl_WS_a2UNIm.Visible = False
            .lbl_WS_a3a4UNIm.Visible = False
            .txt_WS_a4m.Visible = False
            .lbl_WS_a3.Visible = False
            .lbl_WS_a4.Visible = False
            .lbl_WSbordo.Visible = False
            .lbl_WS_a1t.Visible = False
            .txt_WS_na1t.Visible = False
            .lbl_WS_a1Xt.Visible = False
            .txt_WS_a1t.Visible = False
            .lbl_WS_a1UNIt.Visible = False
            .lbl_WS_a2t.Visible = False
            .txt_WS_na2t.Visible = False
            .lbl_WS_a2Xt.Visible = False
            .txt_WS_a2t.Visible = False
            .lbl_WS_a2UNIt.Visible = False
            .lbl_WS_a3a4UNIt.Visible = False
            .txt_WS_a3t.Visible = False
            .lbl_WS_a3a4t.Visible = False
            .lbl_WSlame.Visible = False
            .lbl_WS_noxsp.Visible = False
            .cmb_WS_noLame.Visible = False
            .lbl_WS_noxspX.Visible = False
            .txt_WS_spLame.Visible = False
            .lbl_WS_noxspUNI.Visible = False
            .cmb_WS_acciaioLame.Visible = False
            .lbl_WS_alfaN.Visible = False
            .txt_WS_alfaN.Visible = False

        End With

        ' Extra gap before the beam rows. Trace for the knee: N at 28, M at 58, T at 88, contact
        ' box at 133, beam row at 133 + 26 + 39 = 198, angle row at 230, dowel row at 262.
        Dim deltaposizione As Single = 39
        Select Case tipo
            Case TipigiuntiGINOCCHIO.GiuntoMomentoGinocchio

                Dim yN As Single = 28
                With scheda
                    .txt_WS_N.Visible = True
                    .txt_WS_N.Location = New Point(373, yN)
                    .lbl_WS_NUNI.Visible = True
                    .lbl_WS_NUNI.Location = New Point(432, yN + 4)

                    .lbl_WS_N.Visible = True
                    .lbl_WS_N.Location = New Point(146, yN)
                    yN += 30
                    .lbl_WS_MUNI.Visible = True
                    .lbl_WS_MUNI.Location = New Point(432, yN)
                    .txt_WS_M.Visible = True
                    .txt_WS_M.Location = New Point(373, yN - 4)
                    .lbl_WS_M.Visible = True
                    .lbl_WS_M.Location = New Point(146, yN)
                    yN += 30
                    .lbl_WS_TUNI.Visible = True
                    .lbl_WS_TUNI.Location = New Point(432, yN)
                    .txt_WS_T.Visible = True
                    .txt_WS_T.Location = New Point(373, yN - 4)
                    .lbl_WS_T.Visible = True
                    .lbl_WS_T.Location = New Point(146, yN)

                    yN += 45
                    .chk_WS_Ncontatto.Visible = True
                    .chk_WS_Ncontatto.Location = New Point(146, yN)

                    yN += 26 + deltaposizione

                    .lbl_WS_bxh.Visible = True
                    .lbl_WS_bxh.Location = New Point(9, yN)
                    .lbl_WS_bxh.Text = "Trave: base (B) x altezza (H)"
                    .txt_WS_base.Visible = True
                    .txt_WS_base.Location = New Point(236, yN - 4)
                    .lbl_WS_bxhX.Visible = True
                    .lbl_WS_bxhX.Location = New Point(285, yN)
                    .txt_WS_altezza.Visible = True
                    .txt_WS_altezza.Location = New Point(299, yN - 4)
                    .lbl_WS_bxhUNI.Visible = True
                    .lbl_WS_bxhUNI.Location = New Point(348, yN)
                    .cmb_WS_legno.Visible = True
                    .cmb_WS_legno.Location = New Point(378, yN - 4)

                    yN += 32
                    .lbl_WS_alfaN.Visible = True
                    .lbl_WS_alfaN.Location = New Point(13, yN)
                    .txt_WS_alfaN.Visible = True
                    .txt_WS_alfaN.Location = New Point(236, yN - 4)
                    .lbl_WS_alfaNUNI.Visible = True
                    .lbl_WS_alfaNUNI.Location = New Point(285, yN)

                    yN += 32
                    .lbl_WS_tipo.Visible = True
                    .lbl_WS_tipo.Location = New Point(13, yN)
                    .txt_WS_dPerno.Visible = True
                    .txt_WS_dPerno.Location = New Point(236, yN - 3)
                    .lbl_WS_tipoX.Visible = True
                    .lbl_WS_tipoX.Location = New Point(285, yN)
                    .txt_WS_Lperni.Visible = True
                    .txt_WS_Lperni.Location = New Point(299, yN - 3)
                    .lbl_WS_tipoUNI.Visible = True
                    .lbl_WS_tipoUNI.Location = New Point(348, yN)
                    .cmb_WS_acciaioConnettori.Visible = True
                    .cmb_WS_acciaioConnettori.Location = New Point(378, yN)

                    yN += 30
                    .lbl_WSlembi.Visible = True
                    .lbl_WSlembi.Location = New Point(9, yN)

                    yN += 28
                    .lbl_WS_a1m.Visible = True
                    .lbl_WS_a1m.Location = New Point(9, yN)
                    .txt_WS_na1m.Visible = True
                    .txt_WS_na1m.Location = New Point(236, yN - 6)
                    .lbl_WS_a1Xm.Visible = True
                    .lbl_WS_a1Xm.Location = New Point(323, yN)
                    .txt_WS_a1m.Visible = True
                    .txt_WS_a1m.Location = New Point(461, yN - 6)
                    .lbl_WS_a1UNIm.Visible = True
                    .lbl_WS_a1UNIm.Location = New Point(518, yN)

                    yN += 26
                    .lbl_WS_a2m.Visible = True
                    .lbl_WS_a2m.Location = New Point(9, yN)
                    .txt_WS_na2m.Visible = True
                    .txt_WS_na2m.Location = New Point(236, yN - 6)
                    .lbl_WS_a2Xm.Visible = True
                    .lbl_WS_a2Xm.Location = New Point(323, yN)
                    .txt_WS_a2m.Visible = True
                    .txt_WS_a2m.Location = New Point(461, yN - 6)
                    .lbl_WS_a2UNIm.Visible = True
                    .lbl_WS_a2UNIm.Location = New Point(518, yN)

                    yN += 26
                    .lbl_WS_a3a4UNIm.Visible = True
                    .lbl_WS_a3a4UNIm.Location = New Point(518, yN)
                    .txt_WS_a3m.Visible = True
                    .txt_WS_a3m.Location = New Point(236, yN - 6)
                    .txt_WS_a4m.Visible = True
                    .txt_WS_a4m.Location = New Point(461, yN - 6)
                    .lbl_WS_a3.Visible = True
                    .lbl_WS_a3.Location = New Point(9, yN)
                    .lbl_WS_a4.Visible = True
                    .lbl_WS_a4.Location = New Point(323, yN)

                    ' The web dowel rows are shown only for the knee plate with flange and web
                    ' groups (plate type 1). The choice follows the plate radio, so it holds
                    ' before any check.
                    Select Case True
                        Case .rdb_WSpiastraTP1.Checked

                            yN += 26
                            .lbl_WSbordo.Visible = True
                            .lbl_WSbordo.Location = New Point(9, yN)

                            .lbl_WS_a1t.Visible = True
                            yN += 26
                            .lbl_WS_a1t.Location = New Point(9, yN)
                            .txt_WS_na1t.Visible = True
                            .txt_WS_na1t.Location = New Point(236, yN - 6)
                            .lbl_WS_a1Xt.Visible = True
                            .lbl_WS_a1Xt.Location = New Point(323, yN)
                            .txt_WS_a1t.Visible = True
                            .txt_WS_a1t.Location = New Point(461, yN - 6)
                            .lbl_WS_a1UNIt.Visible = True
                            .lbl_WS_a1UNIt.Location = New Point(518, yN)
                            yN += 26
                            .lbl_WS_a2t.Visible = True
                            .lbl_WS_a2t.Location = New Point(9, yN)
                            .txt_WS_na2t.Visible = True
                            .txt_WS_na2t.Location = New Point(236, yN - 6)
                            .lbl_WS_a2Xt.Visible = True
                            .lbl_WS_a2Xt.Location = New Point(323, yN)
                            .txt_WS_a2t.Visible = True
                            .txt_WS_a2t.Location = New Point(461, yN - 6)
                            .lbl_WS_a2UNIt.Visible = True
                            .lbl_WS_a2UNIt.Location = New Point(518, yN)
                            yN += 26
                            .lbl_WS_a3a4t.Visible = True
                            .lbl_WS_a3a4t.Location = New Point(9, yN)
                            .txt_WS_a3t.Visible = True
                            .txt_WS_a3t.Location = New Point(236, yN - 6)
                            .lbl_WS_a3a4UNIt.Visible = True
                            .lbl_WS_a3a4UNIt.Location = New Point(288, yN)
                        Case .rdb_WSpiastraTP2.Checked
                    End Select

                    ' With the second plate button the web block is skipped, so the blade rows sit
                    ' 104 px higher, four steps of 26.
                    yN += 40
                    .lbl_WSlame.Visible = True
                    .lbl_WSlame.Location = New Point(9, yN)

                    yN += 26
                    .lbl_WS_noxsp.Visible = True
                    .lbl_WS_noxsp.Location = New Point(9, yN)
                    .cmb_WS_noLame.Visible = True
                    .cmb_WS_noLame.Location = New Point(236, yN - 6)
                    .lbl_WS_noxspX.Visible = True
                    .lbl_WS_noxspX.Location = New Point(323, yN)
                    .txt_WS_spLame.Visible = True
                    .txt_WS_spLame.Location = New Point(461, yN - 6)
                    .lbl_WS_noxspUNI.Visible = True
                    .lbl_WS_noxspUNI.Location = New Point(518, yN)
                    yN += 26
                    .cmb_WS_acciaioLame.Visible = True
                    .cmb_WS_acciaioLame.Location = New Point(367, yN)
                End With
            ' The straight splice starts 2 px higher than the knee, has no angle row, and always
            ' shows the web rows.
            Case TipigiuntiGINOCCHIO.GiuntoMomentoRetto

                Dim yN As Single = 26

                With scheda
                    .txt_WS_N.Visible = True
                    .txt_WS_N.Location = New Point(373, yN)
                    .lbl_WS_NUNI.Visible = True
                    .lbl_WS_NUNI.Location = New Point(432, yN - 4)

                    .lbl_WS_N.Visible = True
                    .lbl_WS_N.Location = New Point(146, yN)
                    yN += 30
                    .lbl_WS_MUNI.Visible = True
                    .lbl_WS_MUNI.Location = New Point(432, yN)
                    .txt_WS_M.Visible = True
                    .txt_WS_M.Location = New Point(373, yN - 2)
                    .lbl_WS_M.Visible = True
                    .lbl_WS_M.Location = New Point(146, yN)
                    yN += 30
                    .lbl_WS_TUNI.Visible = True
                    .lbl_WS_TUNI.Location = New Point(432, yN)
                    .txt_WS_T.Visible = True
                    .txt_WS_T.Location = New Point(373, yN - 4)
                    .lbl_WS_T.Visible = True
                    .lbl_WS_T.Location = New Point(146, yN)

                    yN += 45
                    ' Only the position changes here; visibility stays as set elsewhere.
                    .chk_WS_Ncontatto.Location = New Point(146, yN)

                    yN += 26 + deltaposizione

                    .lbl_WS_bxh.Visible = True
                    .lbl_WS_bxh.Location = New Point(9, yN)
                    .lbl_WS_bxh.Text = "Trave: base (B) x altezza (H)"
                    .txt_WS_base.Visible = True
                    .txt_WS_base.Location = New Point(236, yN - 3)
                    .lbl_WS_bxhX.Visible = True
                    .lbl_WS_bxhX.Location = New Point(285, yN)
                    .txt_WS_altezza.Visible = True
                    .txt_WS_altezza.Location = New Point(299, yN - 3)
                    .lbl_WS_bxhUNI.Visible = True
                    .lbl_WS_bxhUNI.Location = New Point(348, yN)
                    .cmb_WS_legno.Visible = True
                    .cmb_WS_legno.Location = New Point(378, yN)

                    yN += 32
                    .lbl_WS_tipo.Visible = True
                    .lbl_WS_tipo.Location = New Point(9, yN)
                    .txt_WS_dPerno.Visible = True
                    .txt_WS_dPerno.Location = New Point(236, yN - 3)
                    .lbl_WS_tipoX.Visible = True
                    .lbl_WS_tipoX.Location = New Point(285, yN)
                    .txt_WS_Lperni.Visible = True
                    .txt_WS_Lperni.Location = New Point(299, yN - 3)
                    .lbl_WS_tipoUNI.Visible = True
                    .lbl_WS_tipoUNI.Location = New Point(348, yN)
                    .cmb_WS_acciaioConnettori.Visible = True
                    .cmb_WS_acciaioConnettori.Location = New Point(378, yN)

                    yN += 30
                    .lbl_WSlembi.Visible = True
                    .lbl_WSlembi.Location = New Point(9, yN)

                    yN += 28
                    .lbl_WS_a1m.Visible = True
                    .lbl_WS_a1m.Location = New Point(9, yN)
                    .txt_WS_na1m.Visible = True
                    .txt_WS_na1m.Location = New Point(236, yN - 6)
                    .lbl_WS_a1Xm.Visible = True
                    .lbl_WS_a1Xm.Location = New Point(323, yN)
                    .txt_WS_a1m.Visible = True
                    .txt_WS_a1m.Location = New Point(461, yN - 6)
                    .lbl_WS_a1UNIm.Visible = True
                    .lbl_WS_a1UNIm.Location = New Point(518, yN)

                    yN += 26
                    .lbl_WS_a2m.Visible = True
                    .lbl_WS_a2m.Location = New Point(9, yN)
                    .txt_WS_na2m.Visible = True
                    .txt_WS_na2m.Location = New Point(236, yN - 6)
                    .lbl_WS_a2Xm.Visible = True
                    .lbl_WS_a2Xm.Location = New Point(323, yN)
                    .txt_WS_a2m.Visible = True
                    .txt_WS_a2m.Location = New Point(461, yN - 6)
                    .lbl_WS_a2UNIm.Visible = True
                    .lbl_WS_a2UNIm.Location = New Point(518, yN)

                    yN += 26
                    .lbl_WS_a3a4UNIm.Visible = True
                    .lbl_WS_a3a4UNIm.Location = New Point(518, yN)
                    .txt_WS_a3m.Visible = True
                    .txt_WS_a3m.Location = New Point(236, yN - 6)
                    .txt_WS_a4m.Visible = True
                    .txt_WS_a4m.Location = New Point(461, yN - 6)
                    .lbl_WS_a3.Visible = True
                    .lbl_WS_a3.Location = New Point(9, yN)
                    .lbl_WS_a4.Visible = True
                    .lbl_WS_a4.Location = New Point(323, yN)

                    yN += 26
                    .lbl_WSbordo.Visible = True
                    .lbl_WSbordo.Location = New Point(9, yN)

                    .lbl_WS_a1t.Visible = True
                    yN += 26
                    .lbl_WS_a1t.Location = New Point(9, yN)
                    .txt_WS_na1t.Visible = True
                    .txt_WS_na1t.Location = New Point(236, yN - 6)
                    .lbl_WS_a1Xt.Visible = True
                    .lbl_WS_a1Xt.Location = New Point(323, yN)
                    .txt_WS_a1t.Visible = True
                    .txt_WS_a1t.Location = New Point(461, yN - 6)
                    .lbl_WS_a1UNIt.Visible = True
                    .lbl_WS_a1UNIt.Location = New Point(518, yN)

                    yN += 26
                    .lbl_WS_a2t.Visible = True
                    .lbl_WS_a2t.Location = New Point(9, yN)
                    .txt_WS_na2t.Visible = True
                    .txt_WS_na2t.Location = New Point(236, yN - 6)
                    .lbl_WS_a2Xt.Visible = True
                    .lbl_WS_a2Xt.Location = New Point(323, yN)
                    .txt_WS_a2t.Visible = True
                    .txt_WS_a2t.Location = New Point(461, yN - 6)
                    .lbl_WS_a2UNIt.Visible = True
                    .lbl_WS_a2UNIt.Location = New Point(518, yN)

                    yN += 26
                    .lbl_WS_a3a4t.Visible = True
                    .lbl_WS_a3a4t.Location = New Point(9, yN)
                    .txt_WS_a3t.Visible = True
                    .txt_WS_a3t.Location = New Point(236, yN - 6)
                    .lbl_WS_a3a4UNIt.Visible = True
                    .lbl_WS_a3a4UNIt.Location = New Point(288, yN)

                    yN += 40
                    .lbl_WSlame.Visible = True
                    .lbl_WSlame.Location = New Point(9, yN)

                    yN += 26
                    .lbl_WS_noxsp.Visible = True
                    .lbl_WS_noxsp.Location = New Point(9, yN)
                    .cmb_WS_noLame.Visible = True
                    .cmb_WS_noLame.Location = New Point(236, yN - 6)
                    .lbl_WS_noxspX.Visible = True
                    .lbl_WS_noxspX.Location = New Point(323, yN)
                    .txt_WS_spLame.Visible = True
                    .txt_WS_spLame.Location = New Point(461, yN - 6)
                    .lbl_WS_noxspUNI.Visible = True
                    .lbl_WS_noxspUNI.Location = New Point(518, yN)

                    ' Here the steel combo sits 21 px below the blade row, against 26 px in the
                    ' knee layout.
                    yN += 21
                    .cmb_WS_acciaioLame.Visible = True
                    .cmb_WS_acciaioLame.Location = New Point(367, yN)

                End With

        End Select

    End Sub
    ''' <summary>
    ''' Shows the picture of the archived plate layout, so it follows the last check rather than the
    ''' radio buttons as they are now. The files do not follow enum order: DritaUnica maps to 01,
    ''' DrittaSciolta to 02, and the two knee layouts to 03 and 04. The image also stays in
    ''' immagineGiunto.
    ''' </summary>
    Public Sub settaImmagineGiuntoGinocchio(ByVal scheda As FormJoint)
        Select Case ArchivioGiuntoGINOCCHIO.TipoPiastra

            Case tipiPiastraGINOCCHIO.DritaUnica
                immagineGiunto.immagine = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-01.jpg")
            Case tipiPiastraGINOCCHIO.DrittaSciolta
                immagineGiunto.immagine = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-02.jpg")
            Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneH
                immagineGiunto.immagine = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-03.jpg")
            Case tipiPiastraGINOCCHIO.ginocchioDistribuzioneO
                immagineGiunto.immagine = immagineDaFile(Dir_Immagini & "CONFIGURAZIONI GG-04.jpg")
        End Select
        scheda.pbx_principale.Image = immagineGiunto.immagine
    End Sub
End Module
