Module HBS_e_viti
    ''' <summary>
    ''' struttura coefficienti di normea
    ''' </summary>
    Public Structure coeffNorma
        Public kmodLegno As Single
        Public kmodPannello As Single
        Public yMlegnoColl As Single
        Public yMlegnoMat As Single
        Public yMacciaio As Single
        Public yM2acciaio As Single
        Public yMpannello As Single
        Public controlloKmodPannello As Boolean
    End Structure
    ''' <summary>
    ''' definisce i coefficienti di norma in base a classe di servizio, carico, legno e pannello
    ''' </summary>
    Public Function definisce_yM_Kmod(ByVal clSer As Short, ByVal clCar As Short, ByVal clL As ParametriLegno_EN14080_EN14081.classe, ByVal clP As ParametriPannelliEN636_300_312.tipo_pannello) As coeffNorma
        Dim dati As coeffNorma
        ' Writes the load class, service class and panel into shared ModCalc and parNorma state
        ' before any factor is read from parNorma; the values stay set after return.
        ModCalc.classeCarico = clCar
        ModCalc.classeServizio = clSer
        parNorma.classeServizio = clSer
        parNorma.pannello(clP)
        ' The Short is cast straight to the enum with no range check.
        dati.kmodLegno = parNorma.kmodLegno(CType(clCar, ParametriNormaZenrotec.classiCarico))
        dati.kmodPannello = parNorma.kmodPannello(CType(clCar, ParametriNormaZenrotec.classiCarico))
        dati.yMlegnoMat = parNorma.yMlegno(clL)
        dati.yMlegnoColl = parNorma.yMcollegamentiLegno
        dati.yMacciaio = parNorma.yMacciaio
        dati.yM2acciaio = parNorma.yMcollegamentiAcciaio
        Select Case clCar
            ' These load classes keep the partial factors read from parNorma.
            Case ModCalc.classeCar.permanente To ModCalc.classeCar.istantaneo
                'non fa nulla
            Case ModCalc.classeCar.sisma_sovraresistenza0
                ' Sets every partial factor to 1.0; kmod values are not overridden in any case.
                dati.yMlegnoMat = 1.0
                dati.yMlegnoColl = 1.0
                dati.yMacciaio = 1.0
                dati.yM2acciaio = 1.0
            ' Seismic overrides set material and steel factors to 1.0; only the timber connection
            ' factor differs: 1.1 here, 1.3 for sisma_sovraresistenza13, 1.6 for SISMAM_SLD.
            Case ModCalc.classeCar.sisma_sovraresistenza11
                dati.yMlegnoMat = 1.0
                dati.yMlegnoColl = 1.1
                dati.yMacciaio = 1.0
                dati.yM2acciaio = 1.0
            Case ModCalc.classeCar.sisma_sovraresistenza13
                dati.yMlegnoMat = 1.0
                dati.yMlegnoColl = 1.3
                dati.yMacciaio = 1.0
                dati.yM2acciaio = 1.0
            Case ModCalc.classeCar.SISMAM_SLD
                dati.yMlegnoMat = 1.0
                dati.yMlegnoColl = 1.6
                dati.yMacciaio = 1.0
                dati.yM2acciaio = 1.0
            Case Else
                Stop
        End Select
        ' Read last, after service class and panel are assigned.
        dati.controlloKmodPannello = parNorma.MaterialeAmmessoPerClasseCorrente
        Return dati
    End Function
    ''' <summary>
    ''' struttura dati di rotorno
    ''' </summary>
    Public Structure ritornoEcommento
        Dim ret As Boolean
        Dim stringaritorno As String
        Dim stringheRitorno As List(Of String)
    End Structure
#Region "calcoli_connessioni"
    ''' <summary>
    ''' struttura dati di ritorno da connessione a ginocchio
    ''' </summary>
    <Serializable()>
    Public Structure ritornoCalcoloConnessioneGinocchio
        ''' <summary>
        ''' dati geometria conessione
        ''' </summary>
        Dim RitornoConnessione As ModCalc.dati_connessione
        ''' <summary>
        ''' stringa di ritorno per calcoli
        ''' </summary>
        Dim stringaRitorno As String
        ''' <summary>
        ''' esito esecuzione funzione
        ''' </summary>
        Dim ret As Boolean
        Dim a3top As Single
        Dim a4top As Single
        Dim a3botton As Single
        Dim a4botton As Single
    End Structure
#End Region
End Module
