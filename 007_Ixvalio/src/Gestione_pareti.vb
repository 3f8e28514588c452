Imports cls_Materiali
Imports Jointlib
Imports StaticLib


''' <summary>
''' Enum members start at 0 unless given a value, so the first member of each enum below is the
''' default of an unassigned field.
''' </summary>
Module Gestione_pareti
    'tipi di calcolo
    <Serializable> Enum piani
        ''' <summary>
        ''' A new dati_Parete reads piano = none until it is assigned.
        ''' </summary>
        none
        terra
        nonTerra
    End Enum
    <Serializable> Enum tipiComb
        ''' <summary>
        ''' The values are fixed explicitly, so reordering the members does not change the numbers
        ''' held in qualeComb.
        ''' </summary>
        min = 0
        max = 1
    End Enum
    ''' <summary>
    ''' descrizione tipi di parete: platform frame, crosslam
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Public Enum tipiParete
        ''' <summary>
        ''' Value 0 is the default, so a dati_Parete that has never been filled in reports none, not
        ''' a real wall type.
        ''' </summary>
        none 'caso di errore
        PlatformFrame
        Crosslam
    End Enum
    ''' <summary>
    ''' duttilità: bassa(fattore riduzione intero) alta(2/3 fattore riduzione)
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Public Enum tipiDuttilita
        ''' <summary>
        ''' bassa is value 0, so an unassigned duttilita means low ductility.
        ''' </summary>
        bassa
        alta
    End Enum
    <Serializable> Public Enum tipiDistribuzione
        ''' <summary>
        ''' The first member is the default of tipoDistribuzione in a new dati_Parete.
        ''' </summary>
        HDang_TAGang
        HDTAG_ang
        HDang_TAGradice
    End Enum
    ''' <summary>
    ''' struttura di calcolo pannelli speciale per prodotto in legno
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Structure datiPannello
        ''' <summary>
        ''' datiPannello is a value type nested inside dati_Parete. Copying a wall copies its panel
        ''' data, and a change made through the copy does not reach the original.
        ''' </summary>
        Dim pannello As ParametriPannelliEN636_300_312
        Dim Base As Single 'lunghezza del pannello
        Dim Altezza As Single 'altezza del pannello
        Dim spessore As Single
        ''' <summary>
        ''' Int16, so at most 32767 panels.
        ''' </summary>
        Dim noPannelli As Int16
        ''' <summary>
        ''' tipologia pannello e connessioni pannello
        ''' </summary>
        ''' <remarks></remarks>
        Dim tipoConnessionePannello As tipiConnessionePannello
        Dim StrTipoConnessionePannello As String
        Dim d_connessioni As Single 'diametro connessioni (nail,screw..)
        Dim L_connessioni As Single 'lunghezza connessioni (nail,screw..)
        Dim i_connessioni As Single 'interasse connessioni (nail,screw..)
        Dim acciaioConnettore As cls_S
        Dim indiceAcciaioconnettore As Int16
        ''' <summary>
        ''' A Const in a structure is not a stored field. It is the same for every panel and is not
        ''' serialized with the panel data.
        ''' </summary>
        Public Const KampEC5 As Single = 1.2
        Dim verificaImbozzamento As verifiche
        Dim azioneSuConnettoriSisma As Single 'solo nel sisma
        Dim azioneSuConnettoriVento As Single 'solo nel vento
        Dim verificaConnessionePannelliSisma As verifiche
        Dim verificaConnessionePannelliVento As verifiche
        Dim kser As Single
        Dim FRk As Single
        Dim FRDv As Single
        Dim FRDs As Single
    End Structure

    ''' <summary>
    ''' dati parete, calcolo e verifiche
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Public Structure dati_Parete
        ''' <summary>
        ''' dati_Parete is a value type. Assigning it copies every scalar and nested structure. The
        ''' arrays (ancoraggiPareti, Xlam.Strati, Xlam.StratiF) and the two Image fields are
        ''' references, so a copy still shares them with the original.
        ''' </summary>
        Dim id As String
        Dim pareteTipo As tipiParete 'tipo di parete (platform frame, crosslam)
        Dim classi As classiServizio_carico 'classe servizio e classe carico
        Dim Legno As ParametriLegno_EN14080_EN14081
        Dim materialeFondazione As parametriCalcestruzzo_EC2
        ''' <summary>
        ''' coefficiente di sicurezza connessione medio
        ''' </summary>
        ''' <remarks></remarks>
        Dim yMacciaioColl As Single
        ''' <summary>
        ''' coefficiente di sicurezza legno medio
        ''' </summary>
        ''' <remarks></remarks>
        Dim yMlegnoColl As Single
        ''' <summary>
        ''' kmod medio connessione pannello
        ''' </summary>
        ''' <remarks></remarks>
        Dim kmod As Single
        ''' <summary>
        ''' Ym legno medio
        ''' </summary>
        ''' <remarks></remarks>
        Dim YMLegno As Single
        ''' <summary>
        ''' lunghezza parete
        ''' </summary>
        ''' <remarks></remarks>
        Dim Lparete As Single
        ''' <summary>
        ''' altezza parete
        ''' </summary>
        ''' <remarks></remarks>
        Dim Hparete As Single
        'azioni
        ''' <summary>
        ''' variabili per dichiarazione generali (es. dichiarazione termoigrometrica)
        ''' </summary>
        ''' <remarks></remarks>
        Dim generali As DatiGenerali
        'carichi orizzontali
        ''' <summary>
        ''' sforzo orizzontale determinato in base al sisma (es Fbh EC8)
        ''' </summary>
        ''' <remarks></remarks>
        Dim ForizzontaleSisma As Single 'sforzo orizzontale determinato in base al sisma (es Fbh EC8)
        ''' <summary>
        ''' sforzo orizzontale determinato in base al vento (es Fvw EC1)
        ''' </summary>
        ''' <remarks></remarks>
        Dim ForizzontaleVento As Single 'sforzo orizzontale determinato in base al vento
        'carichi verticali
        ''' <summary>
        ''' carichi gravitazionali calcolati per combinazione sismica
        ''' </summary>
        Dim QverticalePerm_SLV As Single 'carichi gravitazionali calcolati per combinazione sismica
        ''' <summary>
        ''' Each accidental action uses three fields: value, load class and combination coefficient.
        ''' Set all three together.
        ''' </summary>
        Dim QverticaleAcc1_SLV As Single
        Dim tipoCar1_SLV As classeCar
        Dim Psi2Acc1_SLV As Single 'coefficiente combinazione
        Dim QverticaleAcc2_SLV As Single
        Dim tipoCar2_SLV As classeCar
        Dim Psi2Acc2_SLV As Single
        'carichi gravitazionali calcolati per combinazione verticale
        Dim QverticalePerm_V As Single 'carichi gravitazionali calcolati per combinazione verticale
        Dim QverticaleAcc1_V As Single
        Dim tipoCar1_V As classeCar
        Dim Psi0Acc1_V As Single
        Dim QverticaleAcc2_V As Single
        Dim tipoCar2_V As classeCar
        Dim Psi0Acc2_V As Single
        ''' <summary>
        ''' di analisi carichi gravitazionali.una volta determinati i soli carichi sismici e tutti i carichi medi e presenti calcola
        ''' gli effettivi carichi in caso volessi attribuire a parete solo un certo numero di carichi medi. se ad esempio
        ''' la parete in questione condivide con altre pareti la canditata da piano superiore, indico quanto della ripartizione di quella canditata grava su parete per l'analisi carichi,
        ''' se invece sopra parete c'è in alto una cordolatura xlam di un piano superiore, i carichi che gravano sono esattamente quelli con cui viene analizzata
        ''' tutto il piano xlam e quindi non è necessario determinare aliquote di ripartizione.
        ''' caso carico sismico o verticale, la varibaile funge da aliquoto di sfruttamento del carico ed alla fine si ottiene pari a qulocorrente_SLU/qtotale_SLU
        ''' </summary>
        ''' <remarks></remarks>
        Dim aliquotaCombSLV As Single
        ''' <summary>
        ''' Ratio of the load on this wall to the total, as the summary above describes. For
        ''' example, 30 kN/m out of 120 kN/m gives 30 / 120 = 0.25.
        ''' </summary>
        Dim aliquotaCombSLU As Single
        ''' <summary>
        ''' Unset, this reads min (0).
        ''' </summary>
        Dim qualeComb As tipiComb
        'geometria parete
        ''' <summary>
        ''' spessore montante, larghezza montante, interasse montante, spessore parete
        ''' </summary>
        ''' <remarks></remarks>
        Dim bMontanteTelaio As Single
        Dim spParete As Single
        Dim iMontantiTelaio As Single 'interasse montanti
        Dim hDormianteTelaio As Single
        Dim hCordoloTelaio As Single
        Dim pannelli As datiPannello
        Dim indiceAzienda As Int16 'indice azienda pannello 0=xlam, 1=GKB
        'geometria e specifica ancoraggio 
        ''' <summary>
        ''' tipo di distribuzione pannello nella parete, tipo di ancoraggio in parete (tramite angolari, connettori ecc), 
        ''' numero ritegni
        ''' </summary>
        ''' <remarks></remarks>
        Dim tipoDistribuzione As tipiDistribuzione
        ''' <summary>
        ''' Restraint groups 1, 2 and 3 each keep their own count, sides and direction. The counts
        ''' are Int16.
        ''' </summary>
        Dim no_Ritegno_1 As Int16
        Dim lati_Ritegno_1 As Int16
        Dim direzione_Ritegno_1 As Gestione_Archivi.CataloghiAngolariSchede.direzione
        Dim no_Ritegno_2 As Int16
        Dim lati_Ritegno_2 As Int16
        Dim direzione_Ritegno_2 As Gestione_Archivi.CataloghiAngolariSchede.direzione
        Dim no_Ritegno_3 As Int16
        Dim lati_Ritegno_3 As Int16
        Dim direzione_Ritegno_3 As Gestione_Archivi.CataloghiAngolariSchede.direzione
        ''' <summary>
        ''' ancoraggi parete con o senza collegamento a fondazione
        ''' </summary>
        ''' <remarks></remarks>
        Dim ancoraggiPareti() As Gestione_Archivi.CataloghiAngolariSchede
        ''' <summary>
        ''' dati ancoraggio radice
        ''' </summary>
        ''' <remarks></remarks>
        Dim LegnoRadice As ParametriLegno_EN14080_EN14081
        Dim Hradice As Single
        Dim NoAngolari As Int16
        Dim Doppio As Boolean
        Dim Angolare As dati_ferramentaStandard
        Dim DistribuzioneTaglio As tipoDistribuzioneT
        Dim geometriaConnessioni As GeomConnessioni 'solo se pannello in legno
        Dim connessione As dati_connessione
        Dim imgConn As Image
        Dim imgPar As Image
        Dim verificaConnettori As verifiche
        Dim ForzaTot As Single
        Dim angoloForzaTot As Single
        Dim piano As piani
        Dim indiceCatalogoAzienda As Int16
        'dati coefficiente riduzione e sicurezza da applicare nei materiali alle varie verifiche. distinzione di coefficienti parziali visto che
        'a seconda delle verifiche questi possono cambiare. In particolare distinguiamo tra: verifiche collegamento pannelli, verifiche
        'telaio (legno massiccio o xlam), verifiche crosslam.
        Dim kmodVento As Single 'kmod da applicare nei calcolo verifiche vento
        ''' <summary>
        ''' Wind and seismic checks each read their own kmod and partial factors. An unassigned
        ''' factor is 0, so fill both sets before either check.
        ''' </summary>
        Dim kmodSisma As Single 'kmod da applicare nei calcolo verifiche sisma
        Dim YMVentoConnessione As Single 'coefficiente parziale connessioni verifica VENTO
        Dim YMVentoTelaio As Single 'coefficiente parziale telaio verifica VENTO
        Dim YMVentoPannello As Single 'coefficiente parziale pannello verifica VENTO
        Dim YMsismaConnessione As Single 'coefficiente parziale connessioni verifica SISMA
        Dim YMsismaTelaio As Single 'coefficiente parziale telaio verifica SISMA
        Dim YMsismaPannello As Single 'coefficiente parziale pannello verifica SISMA
        Dim duttilita As tipiDuttilita 'duttilità espressa come fattore di riduzione delle forze
        Dim sovraresistenza As Single
        'dati crosslam
        Dim Xlam As datiXlam
        'calcoli parete e verifiche
        Dim calcolo As calcoloPareti 'tutti i dati di calcolo parete
        Dim verifiche As verifichePareti 'tutti i parametri di verifica con esito parete
        ''' <summary>
        ''' struttura che se prova carico verticale può contenere momenti, tagli, ed azioni normali caso di carico max pannello, montante
        ''' o cordolo solo per verifica combinata. serve per verifica combinata máschio precedentemente eseguita dalla quale posso
        ''' verificare cordolo, pannello, montante separatamente. in questo modo mi restituisce la combinazione in cui avvengono mas max del parametro
        ''' che verrà valutato. questa struttra mai utilizzata in cordolatura ma solo in Xlam e solo per il pannello ed il traverso
        ''' </summary>
        ''' <remarks></remarks>
        Dim VerificheCarichiV As caricamento
    End Structure
    ''' <summary>
    ''' All fields start at zero, or Nothing for structures holding references, until the checks
    ''' fill them.
    ''' </summary>
    <Serializable> Structure verifichePareti
        Dim resistenzeRitegni As resistenzeFinaliRitegni
        ''' <summary>
        ''' azione agente sul ritegno in termini di resistenza. nel caso di connextorn è la resistenza caratteristica mentre nel caso di 
        ''' staffe sforzo o se senza specifica staffa solo azione richiesta
        ''' </summary>
        ''' <remarks></remarks>
        Dim azione_HDsisma As Single
        Dim azione_HDvento As Single
        Dim verificaHDsisma As verifiche
        Dim verificaTAGsisma As verifiche
        Dim azione_TAGsisma As Single
        Dim azione_TAGvento As Single
        Dim verificaHDvento As verifiche
        Dim verificaTAGvento As verifiche
        Dim verifica_sisma As verifiche
        Dim verifica_vento As verifiche
        Dim parametriNorma As Parametri_norma
    End Structure
    ''' <summary>
    ''' A module-level field, so there is one wall instance, shared by every part of the program
    ''' that refers to it.
    ''' </summary>
    Public VNCParete As dati_Parete
    ''' <summary>
    ''' Created when the module initialises. It starts empty and is never Nothing unless reassigned.
    ''' </summary>
    Public archivioXlam As New List(Of datiXlam)
    ''' <summary>
    ''' struttura per calcolo parete
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Structure calcoloPareti
        ''' <summary>
        ''' paramtri calcolo parete
        ''' </summary>
        ''' <remarks></remarks>
        Dim qSLV As Single
        Dim qSLV_stabilizzante As Single 'fattore che concorre a rendere stabile la parete
        Dim kmodSLV As Single
        Dim YMSLV As Single
        ''' <summary>
        ''' qariabile per gestire a fine calcolo trave/solaio come exfondazione
        ''' </summary>
        ''' <remarks></remarks>
        Dim qa_attivo As Boolean
        ''' <summary>
        ''' Each _attivo flag defaults to False until the calculation sets it.
        ''' </summary>
        Dim qSLU_a As Single
        Dim kmod_a As Single
        Dim YM_a As Single
        Dim qb_attivo As Boolean
        Dim qSLU_b As Single
        Dim kmod_b As Single
        Dim YM_b As Single
        ''' <summary>
        ''' One flag, qcde_attivo, covers the c, d and e groups together. There is no separate flag
        ''' for d or e.
        ''' </summary>
        Dim qcde_attivo As Boolean
        Dim qSLU_c As Single
        Dim kmod_c As Single
        Dim YM_c As Single
        Dim qSLU_d As Single
        Dim kmod_d As Single
        Dim YM_d As Single
        Dim qSLU_e As Single
        Dim kmod_e As Single
        Dim YM_e As Single
        Dim qSLU_stabilizzante As Single
        Dim kmod_stabilizzante As Single
        Dim YM_stabilizzante As Single
        Dim qSLU_verificante As Single
        Dim kmod_verificante As Single
        Dim YM_verificante As Single
        Dim taglioPareteSLV As Single
        Dim MomentoPareteSLV As Single
        Dim MomentoStabilizzanteSLV As Single
        Dim MomentoFinaleSLV As Single
        Dim taglioPareteSLU As Single
        Dim MomentoPareteSLU As Single
        Dim MomentoStabilizzanteSLU As Single
        Dim MomentoFinaleSLU As Single
        Dim offsetRitegniTrazione As Single
        Dim braccio_HD As Single
        Dim braccioTotaleParete As Single
        Dim interasseRitegni As Single
    End Structure
    <Serializable> Structure strutturaVerificheMax
        Dim verificaPF As verifiche
        Dim verificaT As verifiche
        Dim verificaInst As verifiche
        Dim freccia As Single
        ''' <summary>
        ''' Int32, so a Single ratio assigned here is rounded to a whole number, with halves going
        ''' to the even neighbour: 250.5 becomes 250.
        ''' </summary>
        Dim rapportoLF As Int32
    End Structure
    <Serializable> Structure dati_verifica
        Dim pressoflessione As dati_pressoflessione
        Dim taglio As dati_taglio
        Dim instabilità As dati_instabilità
    End Structure
    <Serializable> Structure caricamento
        Dim luceCordolo As Single
        Dim sezCordolo As Caratteristiche_sezioni
        Dim luceMontante As Single
        Dim sezMontante As Caratteristiche_sezioni
        ''' <summary>
        ''' informazione se siamo sul pannello in parete telaio o sul crosslam
        ''' </summary>
        ''' <remarks></remarks>
        Dim Parete As Int16
        Dim Sollecitazioni As StrutturaSollecitazioni
        Dim verificheCordolo As dati_verifica
        Dim verificheMontante As dati_verifica
        Dim comb_maxMontante As Int16
        Dim comb_maxCordolo As Int16
        Dim ver_maxMontante As strutturaVerificheMax
        Dim ver_maxCordolo As strutturaVerificheMax
        Dim design As CalcolaTravi.Valori_design
        Dim k_h As Single
        Dim ver_maxPannello As strutturaVerificheMax
        Dim comb_maxPannello As Int16
    End Structure
    <Serializable> Structure StrutturaSollecitazioni
        Dim M As Single
        Dim T As Single
        Dim N As Single
    End Structure
    ''' <summary>
    ''' struttura di calcolo e verifiche xlam
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Structure datiXlam
        ''' <summary>
        ''' ok is False in a new datiXlam, including entries added to archivioXlam without setting
        ''' it.
        ''' </summary>
        Dim ok As Boolean
        Dim spTot As Single 'spessore totale della parete
        ''' <summary>
        ''' nstrati is stored apart from Strati, and nothing here ties the two. Whoever fills Strati
        ''' must set nstrati to match.
        ''' </summary>
        Dim nstrati As Int16
        Dim Erot As Single
        'struttura strati
        Dim Strati() As Caratteristiche_sezioni.datiStrati 'struttura dati di caratteristiche
        'verifiche cordolo con schema di calcolo a trave continua pluricampata ad Inerzia non costante, oppure a calcolo a telaio (preferibile e più veritiero)
        Dim spTotF As Single 'spessore geometrico strato forte con influenza a fattore Youngs Modulus
        ''' <summary>
        ''' The same rule applies here: nstratiF must match the number of entries in StratiF.
        ''' </summary>
        Dim nstratiF As Int16
        Dim StratiF() As Caratteristiche_sezioni.datiStrati 'struttura dati di caratteristiche
    End Structure

    ''' <summary>
    ''' struttura per la gestione delle verifiche dei collegamenti delle pareti
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable> Structure resistenzeFinaliRitegni
        Dim HD_Rk_sisma_finale As Single ' resistenza finale vite agente a trazione combinata con taglio più restrittiva sisma
        Dim HD_Rk_vento_finale As Single ' resistenza finale vite agente a trazione combinata con taglio più restrittiva vento
        Dim HD_YM_sisma_finale As Single ' Ym relativo alla resistenza finale vite agente per sisma
        Dim HD_YM_vento_finale As Single ' Ym relativo alla resistenza finale vite agente per vento
        Dim HD_Rd_sisma_finale As Single ' resistenza finale vite agente a trazione combinata con taglio più restrittiva sisma
        Dim HD_Rd_vento_finale As Single ' resistenza finale vite agente a trazione combinata con taglio più restrittiva vento
        ''' <summary>
        ''' The provenienza strings stay Nothing until assigned.
        ''' </summary>
        Dim HD_provenienza_sisma As String ' determina se resistenza vite è determinata dalla connessione pannello o dall'ancoraggio
        Dim HD_provenienza_vento As String ' determina se resistenza vite è determinata dalla connessione pannello o dall'ancoraggio
        Dim TAG_Rk_sisma_finale As Single ' resistenza finale vite agente a taglio composta eventualmente con due viti per sisma
        Dim TAG_Rk_vento_finale As Single ' resistenza finale vite agente a taglio composta eventualmente con due viti per vento
        Dim TAG_YM_sisma_finale As Single ' Ym relativo alla resistenza finale ritegno agente a taglio per sisma
        Dim TAG_YM_vento_finale As Single ' Ym relativo alla resistenza finale ritegno agente a taglio per vento
        Dim TAG_Rd_sisma_finale As Single ' resistenza finale vite agente a taglio composta eventualmente con due viti per sisma
        Dim TAG_Rd_vento_finale As Single ' resistenza finale vite agente a taglio composta eventualmente con due viti per vento
        Dim TAG_provenienza_sisma As String  ' determina se resistenza vite è determinata dalla connessione pannello o dall'ancoraggio
        Dim TAG_provenienza_vento As String  ' determina se resistenza vite è determinata dalla connessione pannello o dall'ancoraggio
    End Structure
End Module
