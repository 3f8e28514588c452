''' <summary>
''' Controlli dei dati in ingresso delle schede: i messaggi vanno in scheda.lbx_allerta.
''' </summary>
Module Controlli

    ''' <summary>
    ''' Stesso ordine di Utility.controlli.controllo, così si passa con un cast.
    ''' </summary>
    Public Enum controllo
        maggioreDiZero
        maggiorUgualeZero
        maggioreDi
        maggioreUgualeDi
        minoreDi
        minoreUgualeDi
        compresoFra
        sempreFalse
    End Enum

    Public Enum tipoAlerta
        erroredaCalcolo = 1
        nessunErrore = 2
    End Enum

    ''' <summary>
    ''' Falso mentre una routine di controllo scrive nelle caselle, così i loro eventi non
    ''' rilanciano il controllo.
    ''' </summary>
    Public attivaControlloPerCambioTesto As Boolean = True

    ''' <summary>
    ''' Controlla val (valmin/valmax per i confronti) e, se non va, aggiunge il messaggio alla lista
    ''' allerte senza cancellare quelli già presenti. Senza unita il messaggio porta " mm".
    ''' </summary>
    Public Function controlla_input_continuo(ByVal scheda As FormJoint, ByVal tipo As controllo, Optional ByVal val As Object = 0, Optional ByVal commento As String = "",
                                             Optional ByVal unita As String = Nothing, Optional ByVal valmin As Object = 0, Optional ByVal valmax As Object = 0) As Boolean
        ' Utility.controlli svuota la lista che riceve, per questo scrive in una lista di appoggio
        Dim appoggio As New ListBox
        Dim c As New Utility.controlli(appoggio, CType(opzioniJoint.lingua, Utility._share.lingue))
        controlla_input_continuo = c.controlla_input_continuoZenrotec(CType(tipo, Utility.controlli.controllo), val, commento, valmin, valmax, "",
                                                                       If(unita Is Nothing, "", " " & unita))
        For Each riga As Object In appoggio.Items
            scheda.lbx_allerta.Items.Add(riga)
        Next
    End Function

    ''' <summary>
    ''' Come controlla_input_continuo, senza unità: il chiamante si ferma al primo errore.
    ''' </summary>
    Public Function controlla_input(ByVal scheda As FormJoint, ByVal tipo As controllo, Optional ByVal val As Object = 0, Optional ByVal commento As String = "",
                                    Optional ByVal valmin As Object = 0, Optional ByVal valmax As Object = 0) As Boolean
        Return controlla_input_continuo(scheda, tipo, val, commento, , valmin, valmax)
    End Function

    ''' <summary>
    ''' esito 1 (errore): mostra la lista allerte e nasconde la sintesi; 2: mostra la sintesi.
    ''' Poi porta in vista istruzioni, 3D o risultati secondo azione.
    ''' </summary>
    Public Sub AzioniAllerteERisultatiSintesi(ByVal scheda As FormJoint, ByVal esito As tipoAlerta, ByVal azione As tipoWshow)
        scheda.dgw_RisSint.Visible = (esito = tipoAlerta.nessunErrore)
        If esito = tipoAlerta.erroredaCalcolo Then scheda.Tab_ris.SelectedIndex = 0
        Select Case azione
            Case tipoWshow.istruzioni
                scheda.Tab_graph.SelectedIndex = 1
            Case tipoWshow.view3D
                scheda.Tab_graph.SelectedIndex = 2
            Case tipoWshow.risultati
                scheda.Tab_ris.SelectedIndex = 1
        End Select
    End Sub

    ''' <summary>
    ''' Angolo con la fibratura riportato fra 0 e 90°: 120 → 60, -30 → 30, 270 → 90.
    ''' </summary>
    Public Function normalizzaAngolo(ByVal gradi As Single) As Single
        gradi = Math.Abs(normalizzaAngoloConSegno(gradi))
        Return If(gradi > 90, 180 - gradi, gradi)
    End Function
    ''' <summary>
    ''' Angolo riportato fra -180 e 180°, col suo segno: 270 → -90.
    ''' </summary>
    Public Function normalizzaAngoloConSegno(ByVal gradi As Single) As Single
        gradi = gradi Mod 360
        If gradi > 180 Then gradi -= 360
        If gradi < -180 Then gradi += 360
        Return gradi
    End Function

    ''' <summary>
    ''' Diametri ammessi per tipo di connettore; fuori campo aggiunge l'allerta.
    ''' </summary>
    Private Function controllaDiametro(ByVal d As Single, ByVal scheda As FormJoint, ByVal dmin As Single, ByVal dmax As Single) As Boolean
        If d >= dmin And d <= dmax Then Return True
        Return controlla_input_continuo(scheda, controllo.sempreFalse, , "DIAMETRO NON AMMESSO (ammessi " & dmin & "-" & dmax & ")")
    End Function
    Public Function controllaChiodo(ByVal d As Single, ByVal scheda As FormJoint) As Boolean
        Return controllaDiametro(d, scheda, 2, 8)
    End Function
    Public Function controllaperno(ByVal d As Single, ByVal scheda As FormJoint) As Boolean
        Return controllaDiametro(d, scheda, 6, 30)
    End Function
    Public Function controllaBullone(ByVal d As Single, ByVal scheda As FormJoint) As Boolean
        Return controllaDiametro(d, scheda, 6, 30)
    End Function
    Public Function controllaGraffa(ByVal d As Single, ByVal scheda As FormJoint) As Boolean
        Return controlla_input_continuo(scheda, controllo.maggioreDiZero, d, "diametro graffa")
    End Function
    ''' <summary>
    ''' Per la vite il diametro di calcolo viene dal nocciolo (1,1 volte), che deve esserci.
    ''' </summary>
    Public Function controllavite(ByVal scheda As FormJoint) As Boolean
        Return controlla_input_continuo(scheda, controllo.maggioreDiZero, TxtToSng(scheda.txt_dnoccioloVite.Text), "diametro nocciolo vite")
    End Function

End Module
