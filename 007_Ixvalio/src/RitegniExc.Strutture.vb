Partial Public Class RitegniExc
    Implements ICloneable

    ''' <summary>
    ''' Being a structure, assignment copies the scalar fields but leaves Lato and FileDxfLato
    ''' shared between the copies, so changing an element of one copy's Lato changes the other. Lato
    ''' is Nothing until dimensioned, and nothing here ties nLati to its length.
    ''' </summary>
    <Serializable()> Public Structure DatiritegnoSelezionato

        ''' <summary>
        ''' descrizione della versione
        ''' </summary>
        ''' <remarks></remarks>
        Public Descrizione As String
        ''' <summary>
        ''' Tipo Ancoraggio angolare(1), Scarpa interna(2)
        ''' </summary>
        ''' <remarks></remarks>
        Public Tipo As TipoAncoraggio
        ''' <summary>
        ''' Immagine tridimensioanle
        ''' </summary>
        ''' <remarks></remarks>
        Public immagine As String
        ''' <summary>
        ''' File dxf del Lato
        ''' </summary>
        ''' <remarks></remarks>
        Public FileDxfLato() As String
        ''' <summary>
        ''' File 3D associato
        ''' </summary>
        ''' <remarks></remarks>
        Public FileDwg3D As String
        ''' <summary>
        ''' Numero di lati dell'ancoraggio
        ''' </summary>
        ''' <remarks></remarks>
        Public nLati As Int16
        ''' <summary>
        ''' variabile indicante le caratteristiche del lato: (Da inserire in un database)
        ''' 1-materiale componente il lato
        ''' 2-piano a cui appartiene 
        ''' 3-H del lato
        ''' 4-B del lato
        ''' 5-Spessore del lato
        ''' 6-Coordinate dei centri foro, con numerazione da 0 a (n-1) (n numero dei fori)
        ''' 7-Effetti sul lato
        ''' </summary>
        ''' <remarks></remarks>
        Public Lato() As caratteristicheLatoSelezionato


        ''' <summary>
        ''' Azioni possibili su tutti i lati 
        ''' </summary>
        ''' <remarks></remarks>
        Public azioniPossibili As TipoAzioniPossibili

    End Structure 'struttura che definisce il ritegno selezionato

    '**************************************************
    '*   INIZIO VARIABILI ATTENTE CHANGE WITH DATABASE *
    '**************************************************

    <Serializable()> Public Enum TipoAzioniPossibili
        ''' <summary>
        ''' Values run 0 to 6 in sequence and are not bit flags: Fx Or Fy gives 1, which is Fy, not
        ''' Fxy (3). Compare against the combined member instead of combining with Or. Serialized or
        ''' stored values are these integers, so renumbering a member changes what saved data means.
        ''' </summary>
        Fx = 0
        Fy = 1
        Fz = 2
        Fxy = 3
        Fxz = 4
        Fyz = 5
        Fxyz = 6
    End Enum

    ''' <summary>
    ''' Zero is standard, so an unset value means the standard calculation.
    ''' </summary>
    <Serializable()> Public Enum tipoCalcolo
        standard = 0
        analisi = 1
    End Enum

    ''' <summary>
    ''' No member is 0, so the Tipo field of a new structure reads 0, which matches neither anchor
    ''' type until it is set.
    ''' </summary>
    <Serializable()> Public Enum TipoAncoraggio
        Angolare = 1
        ScarpaInterna = 2
    End Enum

    ''' <summary>
    ''' Zero is grigliaRegolare, so an unset layout reads as a regular grid.
    ''' </summary>
    <Serializable()> Public Enum tipoInsiemeConnettori
        grigliaRegolare = 0
        grigliaIrregolare = 1
        casuale = 2
    End Enum

    ''' <summary>
    ''' Unlike materialiAncoraggio this starts at 0, so an unset field reads as legno rather than as
    ''' no material.
    ''' </summary>
    <Serializable()> Public Enum tipoMaterialeLato
        legno = 0
        ca = 1
    End Enum

    <Serializable()> Public Enum carica
        none = 0
        combobox = 1
        listbox = 2
    End Enum

    ''' <summary>
    ''' Starts at 1, so 0 is not a valid side.
    ''' </summary>
    <Serializable()> Public Enum lati
        lato1 = 1
        lato2 = 2
    End Enum       ' TIPO ENUMERAVO PER INDICARE IL LATO

    ''' <summary>
    ''' Starts at 1; an unset pianoLato reads 0, which is none of the three planes.
    ''' </summary>
    <Serializable()> Public Enum piani
        xy = 1
        xz = 2
        yz = 3
    End Enum


    ''' <summary>
    ''' Members start at 1; an unset TipoConnettoriLato or tipo field reads 0, which is not a
    ''' fastener type.
    ''' </summary>
    <Serializable()> Public Enum tipoFerramenta
        ChiodoLiscio = 1
        ChiodoAderenzaMigliorata = 2
        PernoAcciaio = 3
        Bullone = 4
        vite = 5
        Cambretta = 6
        BulloneCalibrato = 7
        Tassello = 8
    End Enum


    <Serializable()> Public Structure punto

        ''' <summary>
        ''' Single keeps about seven significant digits, so a coordinate such as 1234.567 holds no
        ''' further decimal place.
        ''' </summary>
        Public X As Single
        Public Y As Single
        Public Z As Single

    End Structure


#Region "Strutture dati riguardante i connettori"

    ''' <summary>
    ''' The default 0 is nonCalcolato, so a new tipiConnettori is marked as using the entered test
    ''' resistance until calcolato is set.
    ''' </summary>
    <Serializable()> Public Enum MetodoResistenzaConnettori
        nonCalcolato = 0
        calcolato = 1
    End Enum

    <Serializable()> Public Structure tipiConnettori

        Public materiale As materialiAncoraggio 'materiale a cui è applicato la tabella
        Public tipo As tipoFerramenta           'tipo del connettore

        Public descrizione As String  'descrizione del ferramento
        Public diametro As Single    'diametro del connettore
        Public lunghezza As Single

        ' DATI RELATIVI AL CONNETTORE

        Public calcolato As MetodoResistenzaConnettori 'variabile che indica se la resistenza è di riferimento è quella calcolata (true) o quella inserita da prova sperimentale (false)

        Public RkTrazione As Single
        Public yMtrazione As Single
        Public RkTaglio As Single
        Public yMtaglio As Single

        Public fuk As Single
        Public imin As Single

        Public img As String


        Public RkTrazioneCalcolato As Single
        Public RkTaglioCalcolato As Single

    End Structure


    ''' <summary>
    ''' The same names carry other numbers in tipoMaterialeLato: cast by number, legno (1) here
    ''' becomes ca (1) there.
    ''' </summary>
    <Serializable()> Public Enum materialiAncoraggio   ' tipo enumerativo
        legno = 1
        ca = 2
    End Enum


#End Region

#Region "strutture dati per la geometria del singolo connettore in fase di calcolo"

    ''' <summary>
    ''' This enum adds acciaio and pannello and puts ca at 4, so a materialiAncoraggio value cast to
    ''' it by number turns ca (2) into acciaio (2); convert between the two by name.
    ''' </summary>
    <Serializable()> Public Enum materiali
        legno = 1
        acciaio = 2
        pannello = 3
        ca = 4
    End Enum

    ''' <summary>
    ''' Zero is x, so an unset direzioneFibre reads as fibres along x.
    ''' </summary>
    <Serializable()> Public Enum direzioniFibre
        x = 0
        y = 1
        z = 2
    End Enum

    ''' <summary>
    ''' Ordered from longest to shortest load duration: a higher value means a shorter class, so
    ''' breve (4) is shorter than lunga (2). An unset field reads 0, which is no class.
    ''' </summary>
    <Serializable()> Public Enum classeCar
        permanente = 1
        lunga = 2
        media = 3
        breve = 4
        istantaneo = 5
    End Enum

    ''' <summary>
    ''' Groups the inputs passed to one calculation; materialiLato is Nothing until dimensioned, and
    ''' the enums inside default to their 0 members (x fibre direction, testa edges) or to no class
    ''' for classeCarico.
    ''' </summary>
    <Serializable()> Public Structure PassaDatiCalcolo
        Public Fx As Single
        Public Fy As Single
        Public Fz As Single

        Public direzioneFibre As direzioniFibre

        Public ordinataGiu As Single
        Public ordinataSu As Single
        Public ascissaSx As Single
        Public ascissaDx As Object

        Public TipoOrdinata As tipoBordo
        Public TipoAscissa As tipoBordo

        Public materialiLato() As materiali
        Public rkLegno As Single
        Public Kmod As Single
        Public yMlegnoColl As Single

        Public ClasseServizio As ClasseServ
        Public classeCarico As classeCar
    End Structure

    '******************************************************************************************************
    'Nuove varibile contenente la metodologia con la quale si passano le informazioni alle funzioni con cui
    'si calcolano le geometrie e le resistenze
    '------------------------------------------------------------------------------------------------------------

    <Serializable()> Public Enum tipiEffetto
        ''' <summary>
        ''' Starts at 1; the 0 of an unset effetto is none of the four effects.
        ''' </summary>
        taglioDiretto = 1
        taglioDaRotazioneNelPiano = 2
        estrazioneDaRotazioneFuoriPiano = 3
        estrazioneDiretta = 4
    End Enum
    ''' <summary>
    ''' Zero is taglio, so an unset value reads as shear resistance.
    ''' </summary>
    <Serializable()> Public Enum tipologiaResistenza
        taglio = 0
        trazione = 1
        mista = 2
        mistiEtaglio = 3
        mistiEtrazione = 4
    End Enum

    ''' <summary>
    ''' Zero is dirTraversa, so an unset direction reads as the crosspiece direction.
    ''' </summary>
    <Serializable()> Public Enum direzioniPrincipali
        dirTraversa = 0
        dirMontante = 1
    End Enum

    ''' <summary>
    ''' pontoRotazione is a punto with Single coordinates, so the same precision limit applies to
    ''' rotation points.
    ''' </summary>
    <Serializable()> Public Structure Effetti
        Public effetto As tipiEffetto
        Public pontoRotazione As punto
        Public aliquotaDaAssorbire As Single

    End Structure
#End Region


    ''' <summary>
    ''' Zero is testa, so an unset TipoOrdinata or TipoAscissa reads as an end edge.
    ''' </summary>
    <Serializable()> Public Enum tipoBordo
        testa = 0
        bordo = 1
    End Enum


    <Serializable()> Public Structure GeometriaConnessioni
        Public d As Single
        Public numero
        Public G As Point   'baricentro delle disposizione: punto rispetto al quale devo centrare il compasso
        Public Jp As datiJP
        Public Kser As Single
        Public Max_el As Int16
        Public Max_F As Single
        Public Max_ang As Single
        Public Max_dist As Single
        Public Max_k As Single
        Public Max_M As Single
        Public Max_N As Single
        Public Max_T As Single
        Public Max_Frk As Single
        Public Max_Frd As Single
        Public Max_Frdeff As Single

        Public foro() As Point      'DAL 28/01/2006
        Public dminSuFile As Single
        Public dmaxSuFile As Single
        Public dminSuCol As Single
        Public dmaxSuCol As Single

        Public iFile As Single
        Public iColonne As Single
        Public dTesta As Single
        Public dBordoInf As Single
        Public dBordoSup As Single

    End Structure


    <Serializable()> Public Structure datiRitornoConnettori
        Public Rktag As Single
        Public Rktraz As Single
        Public yMtag As Single
        Public yMtraz As Single
        Public Rdtag As Single
        Public Rdtraz As Single
    End Structure


#Region "Struttura con geometria in fase di verifica "

    <Serializable()> Public Structure tmpCaratteristicaConnettore
        Public Coord As punto
        Public distanzaParallDa As Single
        Public distanzaPerpDa As Single
        Public distanzaBordo As Single
        Public distanzaTesta As Single
        Public flagSfalsato As Single
    End Structure


    <Serializable()> Public Structure tmpGeometriaConnettori
        Public d As Single
        Public pianoLato As piani
        Public nconn As Int16
        Public conn() As tmpCaratteristicaConnettore

        ''' <summary>
        ''' ncv is kept separately from configValide; the count and the array must be changed
        ''' together.
        ''' </summary>
        Public ncv As Int16                     'set di connettori proveniente da un array prefissato => gli stessi valori delle carratteristiche geometriche
        Public configValide() As DaticonfigurazioniValide   'sono messi una sola volta
        Public configValida As DaticonfigurazioniValide     '

    End Structure


#End Region


    <Serializable()> Public Structure caratteristicheLato
        Public materialeSuLato As materialiAncoraggio
        Public pianoLato As piani
        Public TipoConnettoriLato As tipoFerramenta
        Public DiametroForoConnettoriLato As Single
        Public NoConnettoriLato As Int16
        Public NoMinConnettoriLato As Int16

        Public HLato As Single    ' MODIFICHE PER ANCORAGGI A PIU' LATI
        Public BLato As Single    ' PER I LATI SONO GESTIBI I VALORI DA 1 A 6 SUI 8 ELEMENTI 
        Public SpLato As Single

        Public XYZforilato() As punto  'coordinate lato connettori

        Public NoEffettiXLato As Int16
        Public NoEffettiYLato As Int16
        Public NoEffettiZLato As Int16

        Public EffettiXLato() As Effetti
        Public EffettiYLato() As Effetti
        Public EffettiZLato() As Effetti

        'colonna aggiuntiva da porre nel file vvs.
        'EFFETTO DALL'alto verso il basso'
        '                             	One	Half	 	 	 
        'Descrizione	EFFETTO	Materiale	B	H	SP	x	y	z	ncolonne	nfile	inizio Riga	Coord. Connettori	Stringa
        Public valoriProve As datiProve 'dati relativi ad una prova o eventuali prove di cui sono in possesso
        Public vettoreFori() As String
        Public stringaFori As String
        Public indiceConnettori As Int16
        Public indiceListboxConnettori As Int16
        Public indiceStandard As Int16



        '********************* ELEMENTI INTRODOTTI PER 
        '   LA GESTIONE DEI FORI A 0° E 90° A DIAMETRI DIFFERENTI
        '----------------------------
        'NUMERO DI FORI ALLINEATI ORIZZONTALI
        Public nFori0pro As Int16
        'INDICI DEI CONNETTORI CONSECUTIVI DA UTILIZZARE PER I FORI ALLINEATI
        Public vettoreFori0pro() As Int16
        'NUMERO DI FORI ALLINEATI VERTICALI
        Public nFori90pro As Int16
        'INDICI DEI CONNETTORI CONSECUTIVI DA UTILIZZARE PER I FORI ALLINEATI
        Public vettoreFori90pro() As Int16

    End Structure


#Region "CARATTRISTICHE PER LA GESTIONE DEL RITEGNO SELEZIONATO"

    ''' <summary>
    ''' Assigning this structure copies the scalars but shares every array (Connettore,
    ''' configurazioni, the Effetti arrays and the index vectors); duplicate the arrays before
    ''' editing a copy on its own.
    ''' </summary>
    <Serializable()> Public Structure caratteristicheLatoSelezionato

        Public materialeSuLato As materialiAncoraggio
        Public pianoLato As piani

        Public diametroForoConnettoriLato As Single
        Public NoConnettoriLato As Int16
        Public NoMinConnettoriLato As Int16

        Public HLato As Single    ' MODIFICHE PER ANCORAGGI A PIU' LATI
        Public BLato As Single        ' PER I LATI SONO GESTIBI I VALORI DA 1 A 6 SUI 8 ELEMENTI
        Public SpLato As Single

        Public Connettore() As Daticonnettore 'disposizione del connettore sul lato

        Public NoEffettiXLato As Int16
        Public NoEffettiYLato As Int16
        Public NoEffettiZLato As Int16

        Public EffettiXLato() As Effetti
        Public EffettiYLato() As Effetti
        Public EffettiZLato() As Effetti

        'set di informazioni grezze relative alla geometria del singolo lato 
        '##################################################################

        Public vettoreFori() As String              'elenco dei fori su di un lato
        Public stringaFori As String                'stringa di fori in formato alternativo
        Public indiceConnettori As Int16            'indice del connettore
        Public indiceListboxConnettori As Int16     'indice per la listbox dei connettori

        Public connettori As tipiConnettori         'tipi di connettori utilizzati per il lato scelot => per il dimensionamento della piastra 

        Public ListaGenerata As Boolean         'flag per il cambio delle configurazioni di connettori validi

        ''' <summary>
        ''' nc and ncv are counts kept beside their arrays; nothing here keeps them equal to the
        ''' array lengths, so update count and array together. Int16 caps both at 32767.
        ''' </summary>
        Public nc As Int16                   ' numero di connettori
        Public ncv As Int16                  ' numero di configurazioni valide

        Public stringaConfigValide() As String      'Stringa per la listbox
        Public IndiciConfigurazioniValide() As Int16 'vettore dei relativi indici 

        Public configurazioni() As DaticonfigurazioniValide

        Public configurazioneMax As DaticonfigurazioneMax 'sotto sezione contenente i requsiti necessari 
        Public indiceConfigurazioneAzioneMinima As Int16 'indice della configurazione con azione minima 

        Public tmpTassoLavoroMin As Single 'tasso di largoro minimo del ritegno

        Public VerificheMaxStandard As DatiVerificheMaxStd

        '********************* ELEMENTI INTRODOTTI PER 
        '   LA GESTIONE DEI FORI A 0° E 90° A DIAMETRI DIFFERENTI
        '----------------------------
        'NUMERO DI FORI ALLINEATI ORIZZONTALI
        Public nFori0pro As Int16
        'INDICI DEI CONNETTORI CONSECUTIVI DA UTILIZZARE PER I FORI ALLINEATI
        Public vettoreFori0pro() As Int16
        'NUMERO DI FORI ALLINEATI VERTICALI
        Public nFori90pro As Int16
        'INDICI DEI CONNETTORI CONSECUTIVI DA UTILIZZARE PER I FORI ALLINEATI
        Public vettoreFori90pro() As Int16


        Public areaAcciaio As Single 'area acciaio necessaria in cso di ancoraggio 
        Public AreaNettaAcciaio As Single 'area utile
        Public resistenzaAcciaio As Single 'resistenza acciaio settata  

        Public VerificaAcciaioAngolare As Single 'tasso di lavoro dell'acciaio nel caso di ancoraggio angolare


    End Structure


    ''' <summary>
    ''' The tag values for 0 and 90 degrees are separate fields, each defaulting to 0 when no test
    ''' is available.
    ''' </summary>
    <Serializable()> Public Structure datiProve
        Public Azienda As String
        Public DaConnettori As Boolean


        Public RktagN_O As Single
        Public RktagT_O As Single

        Public RktagN_9O As Single
        Public RktagT_9O As Single

        Public Rkestraz As Single


    End Structure


    <Serializable()> Public Structure dati_colonna
        Public AscCol As Single
        Public numeroElementiCol As Int16
        Public numeroElemento() As Int16
        Public dAscMin As Single
        Public dAscMax As Single
        Public dOrdMin As Single
        Public dOrdMax As Single
        Public neff As Single
    End Structure


    <Serializable()> Public Structure dati_filaGruppi
        Public Ngruppi As Int16
        Public Nelem() As Int16
        Public Delem() As Single
    End Structure

    ''' <summary>
    ''' gruppi is a nested structure whose arrays are Nothing until dimensioned, even when the fila
    ''' itself has been filled.
    ''' </summary>
    <Serializable()> Public Structure dati_fila
        Public Ordfila As Single
        Public numeroElementiFila As Int16
        Public numeroElemento() As Int16
        Public dAscMin As Single
        Public dAscMax As Single
        Public dOrdMin As Single
        Public dOrdMax As Single
        Public neff As Single

        Public gruppi As dati_filaGruppi

    End Structure


#End Region


    ' strutture create ex novo 10 maggio 2007
    <Serializable()> Public Structure resistenze
        Public Rktraz As Single
        Public krtraz As Single

        Public Rktag As Single
        Public krtag As Single
    End Structure

    <Serializable()> Public Structure datiJP
        Public JP As Single
        Public distMax As Single
        Public angolo As Single
    End Structure

    ''' <summary>
    ''' ret travels beside ritegno; when ritegno was never filled its arrays are Nothing and Tipo is
    ''' 0.
    ''' </summary>
    <Serializable()> Public Structure ritornoRitegno
        Public ritegno As DatiritegnoSelezionato
        Public ret As Boolean

    End Structure

    <Serializable()> Public Structure Listaritegni

        Public NomeScheda As String

        ''' <summary>
        ''' descrizione della versione
        ''' </summary>
        ''' <remarks></remarks>
        Public Descrizione As String

        ''' <summary>
        ''' nome del produttore - venditore attraverso la quale compro l'ancoraggio
        ''' </summary>
        ''' <remarks></remarks>
        Public Azienda As String

        ''' <summary>
        ''' codice della ditta che denomina l'a.do.
        ''' </summary>
        ''' <remarks></remarks>
        Public Codice As String

        Public Tipo As TipoAncoraggio        'ancoraggio angolare(1), scarpa interna(2)

        Public immagine As String  'segnaposto per l'immagine tridimensionale
        Public FileDxfLato() As String   'nome del file dxf del lato
        Public FileDwg3D As String   'nome del file 3D associato

        Public nLati As Int16            ' numero di lati 

        Public Lato() As caratteristicheLato 'caratteristiche di connessione

        ''' <summary>
        ''' nTipoConnettori is kept separately from connettori(); keep it equal to the number of
        ''' entries actually filled.
        ''' </summary>
        Public nTipoConnettori As Int16      ' numero dei connettori utilizzabili sul lato
        Public connettori() As tipiConnettori     ' set contenente i possibili conntori utilizzabili sul lato 

        'insieme di azioni col relativo indice, utilizzata in una fase temporanea.
        Public tmpazioniPossibili() As TipoAzioniPossibili   'azioni possibili sui lati

        ' insieme unico di azione    
        Public azioniPossibili As TipoAzioniPossibili

    End Structure

End Class
