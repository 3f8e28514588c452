' Checks the connectors of one side of the selected restraint against design resistances and
' writes the results into ritegnoSelezionato. VerificaStandard picks the concrete or timber check
' from the side's material. Both checks turn forces into work ratios using characteristic values ×
' Kmod / gammaM. The configuration methods run in order: fill a DaticonfigurazioniValide with
' connector indices and coordinates, compute its geometric properties, then let azioniPiano apply
' the forces and check edge and end distances and spacing. azioniPiano also keeps, on the side,
' the valid configuration whose most loaded connector has the lowest combined ratio.
Imports System.Windows.Forms
Imports Ixvalio.Dichiarazioni
Imports Ixvalio.RitegniExc
Imports Ixvalio.Utilità

Partial Public Class RitegniExc
#Region "Variabili e strutture"
#End Region
#Region "Funzioni"
    ''' <summary>
    ''' Returns ritegnoSelezionato together with the check's flag, so the caller gets the results
    ''' the check wrote into the side.
    ''' </summary>
    Public Function VerificaStandard(lato As lati, dati As RitegniExc.PassaDatiCalcolo) As ritornoRitegno
        Dim ret As Boolean
        ' The material is read from dati for the given side, so each side of one restraint can
        ' take a different check.
        Select Case dati.materialiLato(lato)
            Case RitegniExc.materiali.ca
                ret = VerificheStandardCA(lato, dati)
            Case RitegniExc.materiali.legno
                ret = VerificaStandardLL(lato, dati)
            Case Else
                ' Any other material reaches Stop, and if execution goes on, ret keeps its default
                ' False.
                Stop
        End Select
        ' ritegnoSelezionato is the class-level restraint that both checks write into, so
        ' rr.ritegno carries their VerificheMaxStandard values.
        Dim rr As ritornoRitegno
        rr.ret = ret
        rr.ritegno = ritegnoSelezionato
        Return rr
    End Function
    ' PER ORA IL CALCOLO è RELATIVO SOLTANTO A FIBRE PARALLELE ALL'ASSE DEL RITEGNO
    Public Function VerificaStandardLL(lato As lati, dati As RitegniExc.PassaDatiCalcolo) As Boolean


        ' calcolo tasso di lavoro a taglio pertanto:

        '     -T/Rktag,l + T/R9ktag,l <=1
        ' dove Rkl=resistenza standard longitud, d'ancoraggio levetti in senso longitudinale (fibre parallele all'asse del ritegno) 


        Dim Tx As Single
        ' Tx and Ty are the two in-plane shear components and N is the force normal to the side's
        ' plane.
        Dim Ty As Single
        Dim N As Single
        ' The plane picks the components. For xz, Tx = Fx, Ty = Fz and N = Fy, so a side in the xz
        ' plane takes Fy as withdrawal. A plane value outside these three leaves all three forces
        ' at 0.
        Select Case ritegnoSelezionato.Lato(lato).pianoLato
            Case RitegniExc.piani.xz
                Tx = dati.Fx
                Ty = dati.Fz
                N = dati.Fy
            Case RitegniExc.piani.yz
                Tx = dati.Fy
                Ty = dati.Fz
                N = dati.Fx
            Case RitegniExc.piani.xy
                Tx = dati.Fx
                Ty = dati.Fy
                N = dati.Fz
        End Select
        Dim TR, TL, N2, n1 As Single
        Dim T_O_Rkd, T_9O_Rkd, N_Rkd As Single
        ' Fibres along x take the _O test values and fibres along y take the _9O values;
        ' withdrawal uses Rkestraz in both cases. Any other direction leaves all three at 0, and
        ' the next check then returns False.
        Select Case dati.direzioneFibre
            Case RitegniExc.direzioniFibre.x
                ' Test values are scaled by 1000 before use, and the same scaling is applied again
                ' in VerificheStandardCA.
                T_O_Rkd = ritegno(IndexScelto).Lato(lato).valoriProve.RktagN_O * 1000
                T_9O_Rkd = ritegno(IndexScelto).Lato(lato).valoriProve.RktagT_O * 1000
                N_Rkd = ritegno(IndexScelto).Lato(lato).valoriProve.Rkestraz * 1000
            Case RitegniExc.direzioniFibre.y
                T_O_Rkd = ritegno(IndexScelto).Lato(lato).valoriProve.RktagN_9O * 1000
                T_9O_Rkd = ritegno(IndexScelto).Lato(lato).valoriProve.RktagT_9O * 1000
                N_Rkd = ritegno(IndexScelto).Lato(lato).valoriProve.Rkestraz * 1000
        End Select
        ' All three values are zero when the side has no test values for timber, which the message
        ' reports as valid only for concrete.
        If T_O_Rkd = 0 And T_9O_Rkd = 0 And N_Rkd = 0 Then
            MessageBox.Show("i valori standard calcolati sui connettori valgono solo per il c.a.")
            Return False
        End If

        'TR_d  =TR_k*Kmod/gamma_m

        n1 = T_9O_Rkd * dati.Kmod / gammaM
        TR = T_O_Rkd * dati.Kmod / gammaM

        N2 = N_Rkd * dati.Kmod / gammaM

        ' Ty is later divided by TR, which comes from T_O_Rkd, and Tx by n1, which comes from
        ' T_9O_Rkd. These guards stop a nonzero force from being divided by a zero resistance.
        If T_O_Rkd = 0 And Ty <> 0 Then MessageBox.Show("Valore standard assente per l'azione inserita") : Return False
        If T_9O_Rkd = 0 And Tx <> 0 Then MessageBox.Show("Valore standard assente per l'azione inserita") : Return False
        If N_Rkd = 0 And N <> 0 Then MessageBox.Show("Valore standard assente per l'azione inserita") : Return False
        Dim sx_cc1, sy_cc1, nPI, sx_cc2, ctot As Single
        ' Ratios are computed only for positive forces. A zero or negative component leaves its
        ' ratio at 0, so a reversed force adds nothing to the check.
        If Ty > 0 Then sy_cc1 = Ty / TR
        If Tx > 0 Then sx_cc1 = Tx / n1
        If N > 0 Then sx_cc2 = N / N2
        ' A smooth nail adds the shear ratios linearly, e.g. 0.3 + 0.4 = 0.7. Other fastener types
        ' fall through, and nPI stays 0.
        Select Case ritegnoSelezionato.Lato(lato).connettori.tipo
            Case RitegniExc.tipoFerramenta.ChiodoLiscio
                nPI = sx_cc1 + sy_cc1

            Case RitegniExc.tipoFerramenta.ChiodoAderenzaMigliorata
                ' With a single nonzero ratio, the improved-adherence nail keeps it unsquared.
                ' With two ratios it sums the squares, so 0.3 and 0.4 give 0.25, and with none it
                ' gives 0.
                If sx_cc1 > 0 And sy_cc1 = 0 Then
                    nPI = sx_cc1
                ElseIf sy_cc1 > 0 And sx_cc1 = 0 Then
                    nPI = sy_cc1
                Else
                    nPI = sx_cc1 ^ 2 + sy_cc1 ^ 2
                End If

        End Select

        ' The shear result is then combined with the withdrawal ratio by the same fastener rule.
        ' For the smooth nail, 0.7 + 0.5 gives 1.2.
        Select Case ritegnoSelezionato.Lato(lato).connettori.tipo
            Case RitegniExc.tipoFerramenta.ChiodoLiscio
                ctot = nPI + sx_cc2

            Case RitegniExc.tipoFerramenta.ChiodoAderenzaMigliorata
                If nPI > 0 And sx_cc2 = 0 Then
                    ctot = nPI
                ElseIf nPI = 0 And sx_cc2 > 0 Then
                    ctot = sx_cc2
                Else
                    ' The same rule is applied again between the shear result and withdrawal,
                    ' but an nPI already squared from two shear ratios is not squared again.
                    ' With nPI = 0.25 (from 0.3 and 0.4) and sx_cc2 = 0.5, this gives 0.25 + 0.25 = 0.5.
                    ' Fastener types other than the two nails leave nPI and ctot at 0.
                    If sx_cc1 > 0 And sy_cc1 > 0 Then ctot = nPI + sx_cc2 ^ 2 Else ctot = nPI ^ 2 + sx_cc2 ^ 2
                End If

        End Select

        ' Characteristic and design shear resistances and the three ratios are stored on the
        ' side's VerificheMaxStandard, where the caller of VerificaStandard reads them.
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaTaglioTrasv = T_9O_Rkd
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaTaglioLong = T_O_Rkd
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaDesignTaglioTrasv = n1
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaDesignTaglioLong = TR
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.TassoLavoroTaglio = nPI
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.TassoLavoroEstrazione = sx_cc2
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.TassoLavoroCongiunto = ctot
        ' True only means the values were computed and stored. No ratio is compared with 1 here.
        Return True
    End Function
    ''' <summary>
    ''' Concrete check. The in-plane resultant is taken as shear, and the signed out-of-plane
    ''' component as withdrawal.
    ''' </summary>
    Public Function VerificheStandardCA(lato As lati, dati As RitegniExc.PassaDatiCalcolo) As Boolean
        Dim Rt, Rn As Single
        Dim Tx As Single
        Dim Ty As Single
        ' Tx is the in-plane magnitude, e.g. Fx = 3000 and Fz = 4000 in xz give √(9e6 + 16e6) =
        ' 5000. Ty keeps its sign.
        Select Case ritegnoSelezionato.Lato(lato).pianoLato
            Case RitegniExc.piani.xz
                Tx = Math.Sqrt(dati.Fx ^ 2 + dati.Fz ^ 2)
                Ty = dati.Fy
            Case RitegniExc.piani.yz
                Tx = Math.Sqrt(dati.Fy ^ 2 + dati.Fz ^ 2)
                Ty = dati.Fx
            Case RitegniExc.piani.xy
                Tx = Math.Sqrt(dati.Fx ^ 2 + dati.Fy ^ 2)
                Ty = dati.Fz
        End Select


        'cacolo della resistenza a taglio e a estrazione allo stato limite ultimo e confronto con azioni

        'calcolo delle resistenze

        ' per resistenza a taglio parallelo:

        'Rktag =valore caratteristico della resistenza a taglio 
        ' Rkestraz = valore caratteristico della resistenza allìestrazoine


        'Rkdtag = Rk*kmod/gammam
        'Rkdestr = Rkest*kmod/gammam

        ' CONTROLLI ANCORAGGIO CONNETTORI

        Dim tassoTaglio, tassoEstrazione, tassoCongiunto As Single
        Dim T1, N, Tfib, Nfib, Rktag, Rkestraz, Rdtag, Rdestraz As Single
        ' With DaConnettori set, the per-hole ratios and resistances come from
        ' CalcoloRapidoConnettoriFerramenta rather than from the stored test values.
        If ritegno(IndexScelto).Lato(lato).valoriProve.DaConnettori Then
            Dim r As ModCalc.ritornoCalcoloConnessioneJointlib
            Dim nf0 As Short = ritegnoSelezionato.Lato(lato).nFori0pro
            ' Tx and Ty are split equally over nFori0pro holes, e.g. 6000 over 4 holes gives
            ' 1500 per call. This is a Single division, so a zero count yields infinity or NaN
            ' rather than an exception.
            r = Processi_calcolo.CalcoloRapidoConnettoriFerramenta(ritegnoSelezionato.Lato(lato), Tx / nf0, Ty / nf0, 0, dati.Kmod, dati.yMlegnoColl)
            ' The resistances and the three ratios are taken as returned, so both branches fill
            ' the same variables before they are stored.
            Rktag = r.RitornoConnessione.Rktag
            Rkestraz = r.RitornoConnessione.Rktraz
            Rdtag = r.RitornoConnessione.Rdtag
            Rdestraz = r.RitornoConnessione.Rdtraz
            tassoTaglio = r.tassoLavoroTaglio
            tassoEstrazione = r.tassoLavoroEstrazione
            tassoCongiunto = r.tassoLavoroCongiunto
        Else
            ' This branch always uses RktagT_O, whatever the fibre direction. It treats the
            ' in-plane resultant as shear and the out-of-plane force as withdrawal.
            Rktag = ritegno(IndexScelto).Lato(lato).valoriProve.RktagT_O * 1000
            Rkestraz = ritegno(IndexScelto).Lato(lato).valoriProve.Rkestraz * 1000
            Rdtag = Rktag * dati.Kmod / gammaM
            Rdestraz = Rkestraz * dati.Kmod / gammaM
            Dim Tr, Restr As Single
            Restr = Ty
            Tr = Tx
            ' The ratios are computed directly here, so a negative Ty gives a negative withdrawal
            ' ratio.
            tassoTaglio = Tr / Rdtag
            tassoEstrazione = Restr / Rdestraz
            ' A smooth nail sums the two ratios, while an improved-adherence nail sums their
            ' squares: 0.6 and 0.5 give 1.1 or 0.61. Other types leave tassoCongiunto at 0.
            Select Case ritegnoSelezionato.Lato(lato).connettori.tipo
                Case RitegniExc.tipoFerramenta.ChiodoLiscio
                    tassoCongiunto = Tr / Rdtag + Restr / Rdestraz
                Case RitegniExc.tipoFerramenta.ChiodoAderenzaMigliorata
                    tassoCongiunto = (Tr / Rdtag) ^ 2 + (Restr / Rdestraz) ^ 2
            End Select
        End If
        ' The resistances stored here have field names different from those used by the timber
        ' check, and the three ratio fields are shared.
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaTaglio = Rktag
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaEstrazione = Rkestraz
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaDesignTaglio = Rdtag
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.ResistenzaDesignEstrazione = Rdestraz
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.TassoLavoroTaglio = tassoTaglio
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.TassoLavoroEstrazione = tassoEstrazione
        ritegnoSelezionato.Lato(lato).VerificheMaxStandard.TassoLavoroCongiunto = tassoCongiunto
        ' As in the timber check, True means the results were stored, not that the ratios are
        ' within 1.
        Return True
    End Function
    ''' <summary>
    ''' Builds a configuration from n hole indices given as strings. Each string is parsed with Val
    ''' and used to index the side's Connettore array, so s needs at least n entries and each value
    ''' must be a valid hole index.
    ''' </summary>
    Public Function PassaVariabiliConfiguazione(n As Short, s() As String, lato As Short, cc As DaticonfigurazioniValide, Optional dati As PassaDatiCalcolo = Nothing) As DaticonfigurazioniValide
        ' numero dei connettori
        Dim pNum(0 To n - 1) As Short


        'diametro connettore intercambiabile, in tabella di lista i fori sono soltanto coppie sovrapponibili da x1,y1 spostando immagine vettoriale connettore damensile come distanze di 5 mm

        Dim m As Short
        m = 1

        ' punti 
        Dim i As Integer

        ' Val returns 0 for a string with no leading number, so such an entry selects hole 0.
        For i = 0 To n - 1
            pNum(i) = Val(s(i))
        Next

        ' Diameter and plane come from the side's connector data. The connector array is
        ' re-dimensioned to n, and each entry holds the hole index and its XYforilato coordinates.
        With ritegnoSelezionato
            cc.d = .Lato(lato).connettori.diametro
            cc.nCon = n
            cc.pianoLato = .Lato(lato).pianoLato
            ReDim cc.connettore(0 To n - 1)
            For j As Integer = 0 To n - 1
                cc.connettore(j).indiciCon = pNum(j)
                cc.connettore(j).coord.X = .Lato(lato).Connettore(pNum(j)).XYforilato.X
                cc.connettore(j).coord.Y = .Lato(lato).Connettore(pNum(j)).XYforilato.Y

            Next
        End With
        ' TipoOrdinata and TipoAscissa are copied only when dati is passed, and otherwise cc keeps
        ' the values it came with.
        If Not IsNothing(dati) Then
            cc.TipoOrdinata = dati.TipoOrdinata
            cc.TipoAscissa = dati.TipoAscissa
        End If
        Return cc
    End Function
    ''' <summary>
    ''' Same filling as PassaVariabiliConfiguazione, without the optional copy of TipoOrdinata and
    ''' TipoAscissa. The updated cc is returned, so callers must use the return value.
    ''' </summary>
    Public Function PassaVariabiliMinimeConfiguazione(n As Short, s() As String, lato As Short, cc As DaticonfigurazioniValide) As DaticonfigurazioniValide
        ' numero dei connettori
        Dim pNum(0 To n - 1) As Short


        'diametro connettore intercambiabile, in tabella di lista i fori sono soltanto coppie sovrapponibili da x1,y1 spostando immagine vettoriale connettore damensile come distanze di 5 mm

        Dim m As Short
        m = 1

        ' punti 
        Dim i As Integer

        For i = 0 To n - 1
            pNum(i) = Val(s(i))
        Next

        With ritegnoSelezionato
            cc.d = .Lato(lato).connettori.diametro
            cc.nCon = n
            cc.pianoLato = .Lato(lato).pianoLato
            ReDim cc.connettore(0 To n - 1)
            For j As Integer = 0 To n - 1
                cc.connettore(j).indiciCon = pNum(j)
                cc.connettore(j).coord.X = .Lato(lato).Connettore(pNum(j)).XYforilato.X
                cc.connettore(j).coord.Y = .Lato(lato).Connettore(pNum(j)).XYforilato.Y

            Next
        End With
        Return cc
    End Function
    ''' <summary>
    ''' Needs cc already filled by one of the two methods above, because it reads cc.pianoLato and
    ''' each connettore(i).indiciCon. n is expected to match cc.nCon.
    ''' </summary>
    Public Function DefinisceCaratteristicheGeometria(n As Short, s() As String, lato As Short, dati As PassaDatiCalcolo, cc As DaticonfigurazioniValide) As DaticonfigurazioniValide


        ' punti 

        Dim i As Integer
        ' Only the three listed planes compute geometry, and any other plane value returns cc
        ' unchanged.
        Select Case cc.pianoLato
            Case piani.xz, piani.xy, piani.yz
                ' Three passes over the same hole positions: full coordinates for rotation, then Y
                ' set to 0, then X set to 0. Each pass stores the calcolaG point and the calcolaJP
                ' value about it.
                Dim p(0 To n - 1) As Point
                For i = 0 To n - 1


                    p(i).X = ritegnoSelezionato.Lato(lato).Connettore(cc.connettore(i).indiciCon).XYforilato.X
                    p(i).Y = ritegnoSelezionato.Lato(lato).Connettore(cc.connettore(i).indiciCon).XYforilato.Y

                Next
                ' sequenza punti per geometria di calcoto
                Dim pG As Point
                ' The point from calcolaG is both stored in cc and passed back to calcolaJP as the
                ' reference for the polar term.
                pG = calcolaG(n, p)
                cc.Grot.X = pG.X
                cc.Grot.Y = pG.Y

                cc.Jprot = calcolaJP(n, p, New Point(cc.Grot.X, cc.Grot.Y))
                ' A JP of 0, e.g. from one connector or from holes that coincide with the
                ' reference point, is replaced by 1 so the stored value is never zero.
                If cc.Jprot.JP = 0 Then
                    cc.Jprot.JP = 1
                End If
                ' With Y set to 0, only the spread of the holes along X contributes, so holes
                ' aligned along Y give JptorsY = 0 and then 1.
                For i = 0 To n - 1


                    p(i).X = ritegnoSelezionato.Lato(lato).Connettore(cc.connettore(i).indiciCon).XYforilato.X
                    p(i).Y = 0

                Next
                ' sequenza punti per geometria di calcoto
                pG = calcolaG(n, p)
                cc.GtorsY.X = pG.X
                cc.GtorsY.Y = pG.Y

                cc.JptorsY = calcolaJP(n, p, New Point(cc.GtorsY.X, cc.GtorsY.Y))
                If cc.JptorsY.JP = 0 Then
                    cc.JptorsY.JP = 1
                End If
                ' With X set to 0, only the spread along Y contributes, and the results go to
                ' GtorsX and JptorsX.
                For i = 0 To n - 1


                    p(i).X = 0
                    p(i).Y = ritegnoSelezionato.Lato(lato).Connettore(cc.connettore(i).indiciCon).XYforilato.Y

                Next
                ' sequenza punti per geometria di calcoto
                pG = calcolaG(n, p)
                cc.GtorsX.X = pG.X
                cc.GtorsX.Y = pG.Y

                cc.JptorsX = calcolaJP(n, p, New Point(cc.GtorsX.X, cc.GtorsX.Y))
                If cc.JptorsX.JP = 0 Then
                    cc.JptorsX.JP = 1
                End If
        End Select


        ' The updated cc is returned, and callers must use it, as with the methods above.
        Return cc

    End Function
    ''' <summary>
    ''' Requires cc to carry the geometry from DefinisceCaratteristicheGeometria. It distributes the
    ''' forces to the connectors, checks distances and spacing, and, only when every check passes,
    ''' computes the work ratios and updates the side's best configuration.
    ''' </summary>
    Public Function azioniPiano(cc As DaticonfigurazioniValide, dati As PassaDatiCalcolo, lato As lati) As DaticonfigurazioniValide


        ' verifica ELU
        ' definizione dei tagli per connettore
        If dati.Fx <> 0 Then cc = calcolaEffettiFx(cc, dati, lato)
        If dati.Fy <> 0 Then cc = calcolaEffettiFy(cc, dati, lato)
        If dati.Fz <> 0 Then cc = calcolaEffettiFz(cc, dati, lato)
        Dim cf As Utilità.composizioneForze

        ' The calcolaEffetti calls run only for nonzero components, so each connector's X, Y and Z
        ' parts are then combined with composizione_forze into one direct-shear result and one
        ' moment-shear result, each with an angle. Withdrawal parts are summed as scalars.
        For i As Integer = 0 To cc.nCon - 1
            'composizione taglio da taglio retto + taglio da componente di taglio estensiomentrico trasversale
            cf = Utilità.composizione_forze(cc.connettore(i).taglioDataglioX, cc.connettore(i).angoloTDTX, cc.connettore(i).taglioDataglioY, cc.connettore(i).angoloTDTY)
            cf = Utilità.composizione_forze(cf.Risultante, cf.angoloCONfibre, cc.connettore(i).taglioDataglioZ, cc.connettore(i).angoloTDTZ)
            cc.connettore(i).taglioDataglio = cf.Risultante
            cc.connettore(i).angoloTDT = cf.angoloCONfibre

            'composizione taglio da momento + taglio residuo
            cf = Utilità.composizione_forze(cc.connettore(i).taglioDaMomentoX, cc.connettore(i).angoloTDMX, cc.connettore(i).taglioDaMomentoY, cc.connettore(i).angoloTDMY)
            cf = Utilità.composizione_forze(cf.Risultante, cf.angoloCONfibre, cc.connettore(i).taglioDaMomentoZ, cc.connettore(i).angoloTDMZ)
            cc.connettore(i).taglioDaMomento = cf.Risultante
            cc.connettore(i).angoloTDM = cf.angoloCONfibre

            'composizione trazione per connettore
            cc.connettore(i).estrazione = cc.connettore(i).estrazioneX + cc.connettore(i).estrazioneY + cc.connettore(i).estrazioneZ
        Next

        ' mdc sets timber as the first material and steel as the second for the minimum-distance
        ' lookup.
        Dim mdc As New ModCalc.dati_connessione
        mdc.Materiale_t1 = ModCalc.materiali.legno
        mdc.Materiale_t2 = ModCalc.materiali.acciaio
        Dim valido As Boolean = True
        Dim validoConn As Boolean = True
        Dim ss As String = "Combinazione fori " & cc.stringaCombinazione & ": " & vbNewLine
        Dim stringaErr As String = "Combinazione fori " & cc.stringaCombinazione & ": " & vbNewLine
        Dim rd As ritornoRitegno
        Dim di As distanze.distanze_minime
        ' valido gathers failures over all connectors, and validoConn only over the current one.
        ' stringaConnCheck collects the failed checks and stringaConnColl the passed ones.
        For i As Integer = 0 To cc.nCon - 1
            ' definizione del materiale legno
            validoConn = True
            Dim stringaConnCheck As String = ""
            Dim stringaConnColl As String = ""
            Dim indice1 As Short = cc.connettore(i).indiciCon
            ' The total shear per connector is the combination of direct and moment shear, and its
            ' angle drives both the distance lookup and the choice of loaded end and edge below.
            cf = Utilità.composizione_forze(cc.connettore(i).taglioDataglio, cc.connettore(i).angoloTDT, cc.connettore(i).taglioDaMomento, cc.connettore(i).angoloTDM)
            cc.connettore(i).taglioTotale = cf.Risultante
            cc.connettore(i).angoloTtot = cf.angoloCONfibre

            ' ricerca delle distanze minime in cm = d*10

            'INPUT DATI NECESSARI 

            di = distanze.tornaDistanzeNew(mdc, ritegnoSelezionato.Lato(lato).connettori.tipo, ModCalc.materiali.legno, dati.rkLegno, ritegnoSelezionato.Lato(lato).connettori.diametro, 0, cc.connettore(i).angoloTtot, cc.connettore(i).angoloTtot * 180 / Math.PI, False, False)
            ' VALORE DI DISTANZE MINIME DI TESTA E BORDO A SECONDA DELL'ANGOLO TTOT
            Dim distTestaMin_Dir_Tot, distBordotMin_Dir_Tot, distTestaMin_Dir_N, distBordoMin_Dir_N As Single
            ' Angles are in radians, and Select Case ranges include both ends. Between π/2 and
            ' 3π/2, or −π and −π/2 as atan2 gives them, the loaded end takes the positive-direction
            ' distance; any other angle takes the negative one.
            Select Case cc.connettore(i).angoloTtot
                Case Math.PI / 2 To 3 * Math.PI / 2, -Math.PI To -Math.PI / 2
                    distTestaMin_Dir_N = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaTestaDirezNegativa
                    distTestaMin_Dir_Tot = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaTestaDirezPositiva
                Case Else
                    distTestaMin_Dir_N = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaTestaDirezPositiva
                    distTestaMin_Dir_Tot = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaTestaDirezNegativa
            End Select
            ' From π to 2π, or below 0, the loaded edge takes the positive-direction distance;
            ' otherwise it takes the negative one.
            Select Case cc.connettore(i).angoloTtot
                Case Math.PI To 2 * Math.PI, Is < 0
                    distBordoMin_Dir_N = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaBordoDirezNegativa
                    distBordotMin_Dir_Tot = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaBordoDirezPositiva
                Case Else
                    distBordoMin_Dir_N = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaBordoDirezPositiva
                    distBordotMin_Dir_Tot = ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaBordoDirezNegativa
            End Select

            ' PRIMO MATERIALE LEGNO
            If distBordotMin_Dir_Tot < di.a4 Then
                valido = False
                validoConn = False
                ' Each failed distance check sets both flags and records value and minimum,
                ' formatted to whole numbers. The loaded edge is compared with a4.
                stringaConnCheck &= "distanza bordo sollecitato = " & Format(distBordotMin_Dir_Tot, "0") & " < " & Format(di.a4, "0") & vbCrLf
            Else
                stringaConnColl &= "distanza bordo sollecitato = " & Format(distBordotMin_Dir_Tot, "0") & " >= " & Format(di.a4, "0") & vbCrLf
            End If

            ' The unloaded edge is compared with a4c, the loaded end with a3 and the unloaded end
            ' with a3c.
            If distBordoMin_Dir_N < di.a4c Then
                valido = False
                validoConn = False
                stringaConnCheck &= "distanza bordo non sollecitato = " & Format(distBordoMin_Dir_N, "0") & " < " & Format(di.a4c, "0") & vbCrLf
            Else
                stringaConnColl &= "distanza bordo non sollecitato = " & Format(distBordoMin_Dir_N, "0") & " >= " & Format(di.a4c, "0") & vbCrLf
            End If
            If distTestaMin_Dir_Tot < di.a3 Then
                valido = False
                validoConn = False
                stringaConnCheck &= "distanza testa sollecitata = " & Format(distTestaMin_Dir_Tot, "0") & " < " & Format(di.a3, "0") & vbCrLf
            Else
                stringaConnColl &= "distanza testa sollecitata = " & Format(distTestaMin_Dir_Tot, "0") & " >= " & Format(di.a3, "0") & vbCrLf
            End If

            If distTestaMin_Dir_N < di.a3c Then
                valido = False
                validoConn = False
                stringaConnCheck &= "distanza testa non sollecitata = " & Format(distTestaMin_Dir_N, "0") & " < " & Format(di.a3c, "0") & vbCrLf
            Else
                stringaConnColl &= "distanza testa non sollecitata = " & Format(distTestaMin_Dir_N, "0") & " >= " & Format(di.a3c, "0") & vbCrLf
            End If

            ' CONNESSIONI TRA VARI CONNETTORI 

            'Distanza tra connettori e

            For j As Integer = 0 To cc.nCon - 1
                ' Each connector is compared with every other one, and entries with the same hole
                ' index are skipped.
                Dim ind2 As Short = cc.connettore(j).indiciCon
                If indice1 = ind2 Then
                Else
                    ' Spacing fails only when both gaps are short. Parallel 40 against a1 = 50
                    ' with perpendicular 60 against a2 = 30 passes, because one direction meets
                    ' its minimum.
                    If ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaParallDa(ind2) < di.a1 And ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaPerpDa(ind2) < di.a2 Then
                        valido = False
                        validoConn = False
                        stringaConnCheck &= "distanza foro " & Format(indice1, "0") & "(" & Format(cc.connettore(i).coord.X, "0") & "," & Format(cc.connettore(i).coord.Y, "0") & ") da foro " & Format(ind2, "0") & "(" & Format(cc.connettore(j).coord.X, "0") & "," & Format(cc.connettore(j).coord.Y, "0") & "): //= " & Format(ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaParallDa(ind2), "0") & " (min = " & Format(di.a1, "0") & ")  -  |_= " & Format(ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaPerpDa(ind2), "0") & " (min = " & Format(di.a2, "0") & ")" & vbCrLf
                    Else
                        stringaConnColl &= "distanza foro " & Format(indice1, "0") & "(" & Format(cc.connettore(i).coord.X, "0") & "," & Format(cc.connettore(i).coord.Y, "0") & ") da foro " & Format(ind2, "0") & "(" & Format(cc.connettore(j).coord.X, "0") & "," & Format(cc.connettore(j).coord.Y, "0") & "): //= " & Format(ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaParallDa(ind2), "0") & " (min = " & Format(di.a1, "0") & ")  -  |_= " & Format(ritegnoSelezionato.Lato(lato).Connettore(indice1).distanzaPerpDa(ind2), "0") & " (min = " & Format(di.a2, "0") & ")" & vbCrLf
                    End If
                End If
            Next
            ' ss gets a summary line for every connector, with OK or the failed checks. stringaErr
            ' gets the passed checks only for connectors that pass.
            If validoConn Then
                ss &= "Foro " & Format(indice1, "0") & ":T = " & Format(cc.connettore(i).taglioTotale, "0") & " N" & " - α = " & Format(cc.connettore(i).angoloTtot * 180 / Math.PI, "0.00") & "° - N = " & Format(cc.connettore(i).estrazione, "0") & " N" & " ---> OK" & vbCrLf
                stringaErr &= "Foro " & Format(indice1, "0") & ":T = " & Format(cc.connettore(i).taglioTotale, "0") & " N" & " - α = " & Format(cc.connettore(i).angoloTtot * 180 / Math.PI, "0.00") & "° - N = " & Format(cc.connettore(i).estrazione, "0") & " N" & vbCrLf & stringaConnColl
            Else
                ss &= "Foro " & Format(indice1, "0") & ":T = " & Format(cc.connettore(i).taglioTotale, "0") & " N" & " - α = " & Format(cc.connettore(i).angoloTtot * 180 / Math.PI, "0.00") & "° - N = " & Format(cc.connettore(i).estrazione, "0") & " N" & vbCrLf & stringaConnCheck
            End If

        Next


        ' The ratio calculation runs only when every connector passed every distance and spacing
        ' check.
        If valido Then
            Dim tmpTmax As Single = 0
            Dim tmpEmax As Single = 0
            Dim tmpTcongiuntoMax As Single = 0
            Dim TaglioMax As Single
            Dim TaglioDaTaglio As Single
            Dim angoloTD_T As Single
            Dim TaglioDaMomento As Single
            Dim angoloTD_M As Single
            Dim EstrazioneMax As Single
            Dim angoloT As Single
            Dim indiceConn As Short
            Dim cm As ModCalc.ritornoCalcoloConnessioneJointlib
            Dim cmMax As ModCalc.ritornoCalcoloConnessioneJointlib

            For i As Integer = 0 To cc.nCon - 1
                ' Each connector is computed with its own total shear, withdrawal and angle in
                ' degrees.
                cm = Processi_calcolo.CalcoloRapidoConnettoriFerramenta(ritegnoSelezionato.Lato(lato), cc.connettore(i).taglioTotale, cc.connettore(i).estrazione, cc.connettore(i).angoloTtot * 180 / Math.PI, dati.Kmod, dati.yMlegnoColl)
                cc.connettore(i).tassoLavoroTaglio = cm.tassoLavoroTaglio
                cc.connettore(i).tassoLavoroEstrazione = cm.tassoLavoroEstrazione
                cc.connettore(i).tassoLavoroCongiunto = cm.tassoLavoroCongiunto
                ' cmMax is seeded with the first connector, so it holds a result even when no
                ' combined ratio exceeds 0.
                If i = 0 Or cm.tassoLavoroCongiunto > tmpTcongiuntoMax Then cmMax = cm
                ' The comparison is strict from 0, so ties keep the first connector. If every
                ' combined ratio is 0 or less, the tracked values stay at their defaults with
                ' indiceConn 0.
                If cm.tassoLavoroCongiunto > tmpTcongiuntoMax Then
                    tmpTcongiuntoMax = cc.connettore(i).tassoLavoroCongiunto
                    tmpTmax = cc.connettore(i).tassoLavoroTaglio
                    tmpEmax = cc.connettore(i).tassoLavoroEstrazione
                    TaglioMax = cc.connettore(i).taglioTotale
                    TaglioDaTaglio = cc.connettore(i).taglioDataglio
                    angoloTD_T = cc.connettore(i).angoloTDT
                    TaglioDaMomento = cc.connettore(i).taglioDaMomento
                    angoloTD_M = cc.connettore(i).angoloTDM
                    EstrazioneMax = cc.connettore(i).estrazione
                    angoloT = cc.connettore(i).angoloTtot
                    indiceConn = i
                End If
            Next


            ' For a valid configuration, the stored message is the detailed log of passed checks,
            ' while an invalid one stores ss with the failures.
            cc.stringaErrore = stringaErr

            ' The side keeps the lowest of the per-configuration maxima. tmpTassoLavoroMin must
            ' start above any expected ratio before the configurations are tried, or no
            ' configuration is ever recorded.
            If ritegnoSelezionato.Lato(lato).tmpTassoLavoroMin > tmpTcongiuntoMax Then
                ritegnoSelezionato.Lato(lato).tmpTassoLavoroMin = tmpTcongiuntoMax
                ' The recorded index is nc + 1, and nc itself is not changed here.
                ritegnoSelezionato.Lato(lato).indiceConfigurazioneAzioneMinima = ritegnoSelezionato.Lato(lato).nc + 1

                ' The best configuration keeps the most loaded connector's forces, angles, ratios
                ' and the RitornoConnessione from cmMax.
                ritegnoSelezionato.Lato(lato).configurazioneMax.caricata = True
                ritegnoSelezionato.Lato(lato).configurazioneMax.Dati = cc
                ritegnoSelezionato.Lato(lato).configurazioneMax.TaglioDaTaglioConnettore = TaglioDaTaglio
                ritegnoSelezionato.Lato(lato).configurazioneMax.AngoloTaglioDaTaglioConnettore = angoloTD_T
                ritegnoSelezionato.Lato(lato).configurazioneMax.TaglioDaMomentoConnettore = TaglioDaMomento
                ritegnoSelezionato.Lato(lato).configurazioneMax.AngoloTaglioDaMomentoConnettore = angoloTD_M
                ritegnoSelezionato.Lato(lato).configurazioneMax.TaglioMaxConnettore = TaglioMax
                ritegnoSelezionato.Lato(lato).configurazioneMax.EstrazioneMaxConnettore = EstrazioneMax
                ritegnoSelezionato.Lato(lato).configurazioneMax.angoloTaglioConnettore = angoloT
                ritegnoSelezionato.Lato(lato).configurazioneMax.indiceConnettore = indiceConn
                ritegnoSelezionato.Lato(lato).configurazioneMax.connettore = cmMax.RitornoConnessione
                ritegnoSelezionato.Lato(lato).configurazioneMax.tassoLavoroTaglioConnettore = tmpTmax
                ritegnoSelezionato.Lato(lato).configurazioneMax.tassoLavoroEstrazioneConnettore = tmpEmax
                ritegnoSelezionato.Lato(lato).configurazioneMax.tassoLavoroCongiuntoConnettore = tmpTcongiuntoMax
            End If
        Else
            ' For an invalid configuration, ss holds every connector's forces, followed by the
            ' failed checks.
            cc.stringaErrore = ss

        End If

        ' cc.valido is set after the assignments above, and the returned cc carries it.
        cc.valido = valido
        Return cc
    End Function
#End Region
End Class
