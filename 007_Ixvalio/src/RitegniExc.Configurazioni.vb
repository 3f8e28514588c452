' Builds and evaluates candidate connector layouts on one side of a connection, keeping the
' results in the shared ritegnoSelezionato for that side. configurazioneMaxMT measures each hole's
' distances to the edges and to every other hole, then tries every subset of holes from a minimum
' size up to all of them. Each subset goes through PassaVariabiliConfiguazione,
' DefinisceCaratteristicheGeometria and an action step, and the result, its message and, if valid,
' its index are stored. D_CaricaForiSelezione and A_VerificaSelezione reload one stored subset by
' index and overwrite that entry, so configurazioneMaxMT must have filled configurazioni for the
' side first. DefinisceAzioniFori evaluates a subset given as a string, stores nothing, and adds
' per-connector resultant shear and withdrawal.
Imports StaticLib, System.Math
Imports Ixvalio.RitegniExc

Partial Public Class RitegniExc
    Implements ICloneable
#Region "variabili"
#End Region
#Region "Metodi"

#Region "Geometria dell'area di connessione"
    ''' <summary>
    ''' Scans every hole subset of one side and returns the shared selection state after filling its
    ''' configurazioni, messages and valid-index list.
    ''' </summary>
    Public Function configurazioneMaxMT(lato As lati, dati As PassaDatiCalcolo) As DatiritegnoSelezionato
        ' Empties the list control before the scan.
        listValid.items.clear()
        ' Both counters start at -1 so that the first increment in the loop gives index 0, and
        ' each counter stays equal to the last used index of its array.
        ritegnoSelezionato.Lato(lato).nc = -1
        ritegnoSelezionato.Lato(lato).ncv = -1

        ' Holes are read from the chosen ritegno (IndexScelto); the per-connector results go into
        ' the matching side of ritegnoSelezionato, which is resized to one entry per hole.
        With ritegno(IndexScelto).Lato(lato)
            'redim delle strutture a secoda del numero dei connettori di lato
            ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(.NoConnettoriLato - 1)

            For i As Integer = 0 To .NoConnettoriLato - 1
                ' With tipoBordo.bordo, the ordinate axis (Z on the xz plane, Y on the xy plane)
                ' gives the edge distances and X gives the head distances. With tipoBordo.testa
                ' the two roles swap. Example: on xz with ordinataGiu 0, ordinataSu 200 and a hole
                ' at Z 50, the distances are 50 below and 150 above.
                Select Case dati.TipoOrdinata
                    Case tipoBordo.bordo
                        Select Case .pianoLato
                            Case piani.xz
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezNegativa = Abs(.XYZforilato(i).Z - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(i).Z)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezNegativa = Abs(.XYZforilato(i).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(i).X)
                            Case piani.yz
                                Stop
                            Case piani.xy
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezNegativa = Abs(.XYZforilato(i).Y - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(i).Y)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezNegativa = Abs(.XYZforilato(i).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(i).X)
                        End Select
                    Case tipoBordo.testa
                        Select Case .pianoLato
                            Case piani.xz
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezNegativa = Abs(.XYZforilato(i).Z - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(i).Z)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezNegativa = Abs(.XYZforilato(i).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(i).X)
                            Case piani.yz
                                Stop
                            Case piani.xy
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezNegativa = Abs(.XYZforilato(i).Y - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaTestaDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(i).Y)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezNegativa = Abs(.XYZforilato(i).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(i).distanzaBordoDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(i).X)
                        End Select
                End Select
                ' Pairwise spacing is measured for every ordered pair of different holes. The
                ' entry for the hole with itself is never written and keeps its default value.
                For j As Integer = 0 To .NoConnettoriLato - 1
                    If i <> j Then
                        ' The three per-pair arrays are sized to the hole count inside the pair
                        ' test. With a single hole they are never sized at all.
                        ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(i).distanzaParallDa(.NoConnettoriLato - 1)
                        ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(i).distanzaPerpDa(.NoConnettoriLato - 1)
                        ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(i).flagSfalsato(.NoConnettoriLato - 1)
                        ' With fibres along x, the X difference is the spacing parallel to the
                        ' grain and the other in-plane axis is the perpendicular one. With fibres
                        ' along y, X becomes the perpendicular spacing.
                        Select Case dati.direzioneFibre
                            Case direzioniFibre.x
                                Select Case .pianoLato
                                    Case piani.xz
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaParallDa(j) = Abs(.XYZforilato(i).X - .XYZforilato(j).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaPerpDa(j) = Abs(.XYZforilato(i).Z - .XYZforilato(j).Z)
                                    Case piani.yz
                                        Stop
                                    Case piani.xy
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaParallDa(j) = Abs(.XYZforilato(i).X - .XYZforilato(j).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaPerpDa(j) = Abs(.XYZforilato(i).Y - .XYZforilato(j).Y)
                                End Select
                                ' CInt of a Boolean gives -1 for True and 0 for False. With a hole
                                ' diameter of 12, a perpendicular spacing of 11 or more marks the
                                ' pair -1 (staggered), and 10 gives 0.
                                ritegnoSelezionato.Lato(lato).Connettore(i).flagSfalsato(j) = CInt(ritegnoSelezionato.Lato(lato).Connettore(i).distanzaPerpDa(j) >= .DiametroForoConnettoriLato - 1)
                            Case direzioniFibre.y
                                Select Case .pianoLato
                                    Case piani.xz
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaPerpDa(j) = Abs(.XYZforilato(i).X - .XYZforilato(j).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaParallDa(j) = Abs(.XYZforilato(i).Z - .XYZforilato(j).Z)
                                    Case piani.yz
                                        Stop
                                    Case piani.xy
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaPerpDa(j) = Abs(.XYZforilato(i).X - .XYZforilato(j).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(i).distanzaParallDa(j) = Abs(.XYZforilato(i).Y - .XYZforilato(j).Y)
                                End Select
                                ritegnoSelezionato.Lato(lato).Connettore(i).flagSfalsato(j) = CInt(ritegnoSelezionato.Lato(lato).Connettore(i).distanzaPerpDa(j) >= .DiametroForoConnettoriLato - 1)
                            Case direzioniFibre.z
                                Stop
                        End Select
                    End If
                Next
            Next
        End With

        ' Seeded with a large value before the per-configuration calls below run.
        ritegnoSelezionato.Lato(lato).tmpTassoLavoroMin = 1000000.0!

        'caricamento dei risultati delle configurazioni valide sulla listbox
        Dim tmpNC As Int16
        Dim tmpStr() As String

        With ritegno(IndexScelto)

            tmpNC = .Lato(lato).NoConnettoriLato
            ReDim tmpStr(tmpNC - 1)
            ' Array.Copy needs vettoreFori to be no longer than NoConnettoriLato, otherwise it
            ' throws. tmpStr is the pool of hole labels passed to CombinazioniSemplici.
            Array.Copy(.Lato(lato).vettoreFori, 0, tmpStr, 0, .Lato(lato).vettoreFori.Length)

        End With

        ' The subset size starts at the larger of the side's own minimum and the imposed minimum.
        Dim ndl As Int16 = Max(ritegnoSelezionato.Lato(lato).NoMinConnettoriLato, NumeroMinimoSequenzaImposto)


        Dim tmp As List(Of String) = New List(Of String)
        ' Every subset size from the larger of the side's minimum and the imposed minimum up to
        ' all holes is tried: 4 holes with a
        ' minimum of 2 give 6 + 4 + 1 = 11 configurations. If the minimum exceeds the number of
        ' holes, the loop does not run.
        For k As Int16 = ndl To ritegno(IndexScelto).Lato(lato).NoConnettoriLato
            ' Each returned string is one subset of size k, and the parser below reads it as
            ' comma-terminated labels.
            tmp = CombinazioniSemplici(tmpStr, k)

            Dim caso As String, indiceCaso() As String
            Dim i, j As Int16
            'Mi definisco le strutture di formato stringa
            ReDim indiceCaso(k - 1)
            i = 0
            j = 0


            ' Each label is cut between commas, and the last label must also be followed by a
            ' comma. For "1,12,4," the cuts give "1", "12" and "4".
            For Each caso In tmp
                i = 0
                j = 0
                'assegno a dei vettori di stringhe le configurazioni
                For ii = 0 To k - 1
                    'Identifico la posizione della separazione delle 
                    ' combinazioni se due numeri di cifre maggiori di 1
                    j = CShort(caso.IndexOf(",", j + 1))
                    'Assegno la I-esima parte di combinazione al vettore parziale di combinazioni semplici
                    indiceCaso(ii) = caso.Substring(i, j - i)
                    i = CShort(j + 1)
                Next


                'carica quell'indice nella casella di testo e crea la configurazione corrente associandola alla  variabile
                'caricamento di configurazione della classe
                Dim _dc As New DaticonfigurazioniValide
                ' A fresh record starts out invalid and carries the subset string that the later
                ' messages show.
                With _dc
                    .valido = False
                    .stringaCombinazione = caso
                End With

                ' The record passes through variable loading, geometry and plane actions in that
                ' order. Each call returns the record that the next one takes, and the final one
                ' is what gets stored.
                _dc = PassaVariabiliConfiguazione(k, indiceCaso, lato, _dc, dati)

                _dc = DefinisceCaratteristicheGeometria(k, indiceCaso, lato, dati, _dc)
                '************************************************************************************************************
                'copia integrale a seguito di togliere il controllo sui fori con second moment minimo a favore del tasso
                _dc = azioniPiano(_dc, dati, lato)
                ' Every subset is stored whether valid or not, so configurazioni index nc and
                ' stringaConfigValide index nc describe the same subset.
                ritegnoSelezionato.Lato(lato).nc += 1
                ' The label shows a 1-based running count of subsets tried.
                labelCon(5).text = (ritegnoSelezionato.Lato(lato).nc + 1).ToString
                ReDim Preserve ritegnoSelezionato.Lato(lato).configurazioni(ritegnoSelezionato.Lato(lato).nc)
                ritegnoSelezionato.Lato(lato).configurazioni(ritegnoSelezionato.Lato(lato).nc) = _dc

                Dim msg As String
                msg = "config. fori " & _dc.stringaCombinazione
                If _dc.valido = False Then
                    msg &= " *** NON VALIDA"
                Else
                    ' IndiciConfigurazioniValide maps the n-th valid subset to its position in
                    ' configurazioni. Example: if subsets 0 and 2 are valid, it holds 0 and 2.
                    ritegnoSelezionato.Lato(lato).ncv += 1
                    ReDim Preserve ritegnoSelezionato.Lato(lato).IndiciConfigurazioniValide(ritegnoSelezionato.Lato(lato).ncv)
                    ritegnoSelezionato.Lato(lato).IndiciConfigurazioniValide(ritegnoSelezionato.Lato(lato).ncv) = ritegnoSelezionato.Lato(lato).nc
                End If
                'label della seconda scheda

                ReDim Preserve ritegnoSelezionato.Lato(lato).stringaConfigValide(ritegnoSelezionato.Lato(lato).nc)
                ' Invalid subsets get the " *** NON VALIDA" suffix, and valid ones keep the bare
                ' text.
                ritegnoSelezionato.Lato(lato).stringaConfigValide(ritegnoSelezionato.Lato(lato).nc) = msg
                'scorro tutte le combinazioni semplici

            Next

            tmp.Clear()
        Next
        tmp.Remove(0)
        ' Only timber sides get the whole-connection properties, using the index held in
        ' indiceConfigurazioneAzioneMinima, which this method does not set itself. Concrete sides
        ' skip this step.
        Select Case dati.materialiLato(lato)
            Case materiali.ca
            Case materiali.legno
                definisceCaratteristicheInsiemeConnessione(ritegnoSelezionato, lato, ritegnoSelezionato.Lato(lato).indiceConfigurazioneAzioneMinima)

        End Select

        Return ritegnoSelezionato
    End Function


    ''' <summary>
    ''' Reloads the stored subset at indiceConfigurazione and reruns only
    ''' PassaVariabiliConfiguazione with no calculation data. The stored entry is replaced, so its
    ''' earlier geometry and action results and its validity are lost.
    ''' </summary>
    Public Function D_CaricaForiSelezione(lato As lati, indiceConfigurazione As Int16, ncon As Int16) As DatiritegnoSelezionato
        Dim strFori As String
        With ritegnoSelezionato.Lato(lato)
            strFori = .configurazioni(indiceConfigurazione).stringaCombinazione
        End With

        Dim tmpNC As Int16
        Dim tmpStr() As String
        'Caricamento delle combinazioni di fori di appoggio
        'Carica tutti i fori in un vettore di stringhe
        With ritegno(IndexScelto).Lato(lato)

            tmpNC = .NoConnettoriLato
            ReDim tmpStr(tmpNC - 1)
            Array.Copy(.vettoreFori, 0, tmpStr, 0, .vettoreFori.Length)

        End With

        Dim i, j As Int16
        Dim numeroForo As Int16
        Dim nl As Int16
        'Determino la lunghezza della combinazione
        i = 0
        j = 0
        nl = 0


        ' Counts the comma-terminated labels. For "1,2,4," the loop ends when i reaches 6, giving
        ' nl = 3. An empty string gives nl = 0 and a zero-length indiceCaso.
        Do While i < strFori.Length
            j = CShort(strFori.IndexOf(",", j + 1))
            ' Converting each label to Int16 throws if a label is not numeric.
            numeroForo = CShort(strFori.Substring(i, j - i))
            nl += 1
            i = CShort(j + 1)
        Loop

        'Mi definisco le strutture di formato stringa
        Dim indiceCaso(nl - 1) As String


        'partendo dalla lunghezza della combinazione (o meglio dell'indice che rappresenta la combinaizone (cioè 123 è una stringa lunga 3,
        'e quindi la combinazione comprende solo combinaizoni semplici di ordine 3), prendo le combinazioni singole
        'IN NL HO IL NUMERO DI CHIODI CHE VOGLIO CONVALIDARE (es. per 1 2 4, nl=3)

        'Mi definisco le strutture parziali

        i = 0
        j = 0

        i = 0
        j = 0
      
        ' Same cutting rule as the scan: each label ends at the next comma.
        For ii As Int16 = 0 To nl - 1
            j = CShort(strFori.IndexOf(",", j + 1))
            'Assegno la I-esima parte di combinazione al vettore parziale di combinazioni semplici
            indiceCaso(ii) = strFori.Substring(i, j - i)
            i = CShort(j + 1)
        Next

        'Attribuisce i dati hagno() alla struttura dataconf di indice pari a 
        Dim datiConf As New DaticonfigurazioniValide
        With datiConf
            .valido = False
            .stringaCombinazione = strFori

        End With


        ' Nothing is passed for the calculation data, so this call receives no geometry or load
        ' input.
        datiConf = PassaVariabiliConfiguazione(nl, indiceCaso, lato, datiConf, Nothing)
        ' indiceConfigurazione must already exist in configurazioni.
        ritegnoSelezionato.Lato(lato).configurazioni(indiceConfigurazione) = datiConf

        Return ritegnoSelezionato
    End Function


    ''' <summary>
    ''' Evaluates one subset given as a string, without touching the stored configurations.
    ''' </summary>
    Public Function DefinisceAzioniFori(lato As lati, dati As PassaDatiCalcolo, stringaConfigurazione As String) As DaticonfigurazioniValide

        ' Split keeps empty entries, so "1,2,4" gives three labels and a trailing comma adds an
        ' empty fourth that is counted in _v.Length.
        Dim _v() As String = stringaConfigurazione.Split(CChar(","))
        'Mi definisco le strutture di formato stringa

        Dim _dc As New DaticonfigurazioniValide
        _dc.stringaCombinazione = stringaConfigurazione

        ' The same three-step chain as the scan, except that the plane-action step is
        ' A_AzioniPianoSelezione.
        _dc = PassaVariabiliConfiguazione(_v.Length, _v, lato, _dc, dati)

        _dc = DefinisceCaratteristicheGeometria(_v.Length, _v, lato, dati, _dc)
        '************************************************************************************************************
        'copia integrale a seguito di togliere il controllo sui fori con second moment minimo a favore del tasso
        _dc = A_AzioniPianoSelezione(_dc, dati, lato)

        ' nCon comes from the earlier calls, and every connector in it is processed.
        For j As Int32 = 0 To _dc.nCon - 1
            ' Shear from direct force and shear from moment, each with its own angle, are combined
            ' into one resultant and its angle to the grain.
            Dim cF As Utilità.composizioneForze = Utilità.composizione_forze(_dc.connettore(j).taglioDataglio, _dc.connettore(j).angoloTDT, _dc.connettore(j).taglioDaMomento, _dc.connettore(j).angoloTDM)
            _dc.connettore(j).taglioTotale = cF.Risultante
            _dc.connettore(j).angoloTtot = cF.angoloCONfibre
            ' Withdrawal is the plain sum of the three axis components, not a vector magnitude.
            ' For example, 2, -1 and 3 give 4.
            _dc.connettore(j).estrazione = _dc.connettore(j).estrazioneX + _dc.connettore(j).estrazioneY + _dc.connettore(j).estrazioneZ
        Next

        ' Returns only this record, so ritegnoSelezionato is not changed by the combination step.
        Return _dc

    End Function

    ''' <summary>
    ''' Re-evaluates the stored subset at indiceConfigurazione with the full chain plus the
    ''' plane-definition check, then overwrites that entry and its message.
    ''' </summary>
    Public Function A_VerificaSelezione(lato As lati, dati As PassaDatiCalcolo, indiceConfigurazione As Int16) As DatiritegnoSelezionato

        'carica tutti i valori solo se la cella contiene una riga valida

        Dim strFori As String
        With ritegnoSelezionato.Lato(lato)
            strFori = .configurazioni(indiceConfigurazione).stringaCombinazione
        End With

        Dim tmpNC As Int16
        Dim tmpStr() As String

        ' The connector distances are recomputed with the same rules as in configurazioneMaxMT, so
        ' the chain below sees the current hole coordinates and limits.
        With ritegno(IndexScelto).Lato(lato)
            'redim delle strutture a secoda del numero dei connettori di lato
            ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(.NoConnettoriLato - 1)

            For c As Integer = 0 To .NoConnettoriLato - 1
                Select Case dati.TipoOrdinata
                    Case tipoBordo.bordo
                        Select Case .pianoLato
                            Case piani.xz
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezNegativa = Abs(.XYZforilato(c).Z - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(c).Z)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezNegativa = Abs(.XYZforilato(c).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(c).X)
                            Case piani.yz
                                Stop
                            Case piani.xy
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezNegativa = Abs(.XYZforilato(c).Y - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(c).Y)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezNegativa = Abs(.XYZforilato(c).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(c).X)
                        End Select
                    Case tipoBordo.testa
                        Select Case .pianoLato
                            Case piani.xz
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezNegativa = Abs(.XYZforilato(c).Z - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(c).Z)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezNegativa = Abs(.XYZforilato(c).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(c).X)
                            Case piani.yz
                                Stop
                            Case piani.xy
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezNegativa = Abs(.XYZforilato(c).Y - dati.ordinataGiu)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaTestaDirezPositiva = Abs(dati.ordinataSu - .XYZforilato(c).Y)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezNegativa = Abs(.XYZforilato(c).X - dati.ascissaSx)
                                ritegnoSelezionato.Lato(lato).Connettore(c).distanzaBordoDirezPositiva = Abs(dati.ascissaDx - .XYZforilato(c).X)
                        End Select
                End Select
                For p As Integer = 0 To .NoConnettoriLato - 1
                    If c <> p Then
                        ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(c).distanzaParallDa(.NoConnettoriLato - 1)
                        ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(c).distanzaPerpDa(.NoConnettoriLato - 1)
                        ReDim Preserve ritegnoSelezionato.Lato(lato).Connettore(c).flagSfalsato(.NoConnettoriLato - 1)
                        Select Case dati.direzioneFibre
                            Case direzioniFibre.x
                                Select Case .pianoLato
                                    Case piani.xz
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaParallDa(p) = Abs(.XYZforilato(c).X - .XYZforilato(p).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaPerpDa(p) = Abs(.XYZforilato(c).Z - .XYZforilato(p).Z)
                                    Case piani.yz
                                        Stop
                                    Case piani.xy
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaParallDa(p) = Abs(.XYZforilato(c).X - .XYZforilato(p).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaPerpDa(p) = Abs(.XYZforilato(c).Y - .XYZforilato(p).Y)
                                End Select
                                ritegnoSelezionato.Lato(lato).Connettore(c).flagSfalsato(p) = CInt(ritegnoSelezionato.Lato(lato).Connettore(c).distanzaPerpDa(p) >= .DiametroForoConnettoriLato - 1)
                            Case direzioniFibre.y
                                Select Case .pianoLato
                                    Case piani.xz
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaPerpDa(p) = Abs(.XYZforilato(c).X - .XYZforilato(p).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaParallDa(p) = Abs(.XYZforilato(c).Z - .XYZforilato(p).Z)
                                    Case piani.yz
                                        Stop
                                    Case piani.xy
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaPerpDa(p) = Abs(.XYZforilato(c).X - .XYZforilato(p).X)
                                        ritegnoSelezionato.Lato(lato).Connettore(c).distanzaParallDa(p) = Abs(.XYZforilato(c).Y - .XYZforilato(p).Y)
                                End Select
                                ritegnoSelezionato.Lato(lato).Connettore(c).flagSfalsato(p) = CInt(ritegnoSelezionato.Lato(lato).Connettore(c).distanzaPerpDa(p) >= .DiametroForoConnettoriLato - 1)
                            Case direzioniFibre.z
                                Stop
                        End Select
                    End If
                Next
            Next
        End With

        ' Reset to the same starting value as in the full scan before this single evaluation.
        ritegnoSelezionato.Lato(lato).tmpTassoLavoroMin = 1000000.0!

        'Caricamento delle combinazioni di fori di appoggio
        'Carica tutti i fori in un vettore di stringhe
        With ritegno(IndexScelto)

            tmpNC = .Lato(lato).NoConnettoriLato
            ReDim tmpStr(tmpNC - 1)
            Array.Copy(.Lato(lato).vettoreFori, 0, tmpStr, 0, .Lato(lato).vettoreFori.Length)

        End With

        Dim i, j As Int16
        Dim numeroForo As Int16
        Dim nl As Int16
        'Determino la lunghezza della combinazione
        i = 0
        j = 0
        nl = 0

        ' nl is counted from the comma-terminated string in the same way as in
        ' D_CaricaForiSelezione.
        Do While i < strFori.Length
            j = CShort(strFori.IndexOf(",", j + 1))
            numeroForo = CShort(strFori.Substring(i, j - i))
            nl += 1
            i = CShort(j + 1)
        Loop

        'Mi definisco le strutture di formato stringa
        Dim indiceCaso() As String

        'partendo dalla lunghezza della combinazione (o meglio dell'indice che rappresenta la combinaizone (cioè 123 è una stringa lunga 3,
        'e quindi la combinazione comprende solo combinaizoni semplici di ordine 3), prendo le combinazioni singole
        'IN NL HO IL NUMERO DI CHIODI CHE VOGLIO CONVALIDARE (es. per 1 2 4, nl=3)

        indiceCaso = strFori.Split(CChar(","))

        'Attribuisce i dati hagno() alla struttura dataconf di indice pari a 
        Dim datiConf As New DaticonfigurazioniValide
        ' indiceCaso comes from Split while the count comes from the loop above. With a trailing
        ' comma, Split returns one more (empty) element than nl, and nl is what is passed on.
        With datiConf
            .valido = False
            .stringaCombinazione = strFori

        End With

        datiConf = PassaVariabiliConfiguazione(nl, indiceCaso, lato, datiConf, dati)

        'scatena tutta la geometria ed il carico agente
        datiConf = DefinisceCaratteristicheGeometria(nl, indiceCaso, lato, dati, datiConf)

        ' The plane-action step runs before A_definizionePianoSelezione, which receives its
        ' result.
        datiConf = A_AzioniPianoSelezione(datiConf, dati, lato)

        datiConf = A_definizionePianoSelezione(datiConf, dati, lato)

        ' Only the stored record and its message change. nc, ncv and IndiciConfigurazioniValide
        ' stay as the scan left them.
        ritegnoSelezionato.Lato(lato).configurazioni(indiceConfigurazione) = datiConf
        Dim msg As String
        msg = "config. fori " & datiConf.stringaCombinazione
        ' This message format ("(non valida)" / "(VALIDA)") differs from the scan's and replaces
        ' the scan's text at the same index.
        If datiConf.valido = False Then
            msg &= " (non valida)"
        Else
            msg &= " (VALIDA)"
        End If


        'label della seconda scheda
        ritegnoSelezionato.Lato(lato).stringaConfigValide(indiceConfigurazione) = msg

        ' For timber sides, the whole-connection properties use the index just re-evaluated rather
        ' than indiceConfigurazioneAzioneMinima.
        Select Case dati.materialiLato(lato)
            Case materiali.ca
            Case materiali.legno
                definisceCaratteristicheInsiemeConnessione(ritegnoSelezionato, lato, indiceConfigurazione)

        End Select

        Return ritegnoSelezionato

    End Function


#End Region

#End Region
End Class
