Imports VLlcr.Clslic
Imports Gestione_Archivi
Imports ModCalc
Imports EsportaDati
Imports Bluebit.MatrixLibrary
Imports devDept.Eyeshot.Entities
Imports System.Math
Imports DTG.Excel

''' <summary>
''' Module fields are shared across the program for the life of the process. Their initialisers run
''' in declaration order when the module is first used.
''' </summary>
Module Dichiarazioni
    Public tracciaJointLog As Traccia_log
    Public tracciaLog As Boolean
    Public EstensioneVersione As String = "RC"
    Public saltaRoutine As Boolean = False
    Public softwareRev As String
    Public datiLicenza As dati_licenzaH
    Public VERSIONElicenza As versioniLicenza
    Public VersioneEsecuzione As versioneRun
    Public azioneStampaCorrente As azioniStampa
    Public fileImage As System.Drawing.Bitmap
    Public escludeDatiProgetto As Boolean
    Public StampaImmagineProgetto As Boolean
    Public escludiNotaControllo As Boolean
    Public calcoloAttivo As selezioneAttiva
    Public lvVisibile As Boolean = True
    ''' <summary>
    ''' Root for every data folder below. CommonApplicationData is the machine-wide folder shared by
    ''' all users, not a per-user one.
    ''' </summary>
    Public Dir_AppData As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Melmeno Joint")
    ''' <summary>
    ''' Each derived folder ends in a backslash, so a file name can be appended directly, e.g.
    ''' Dir_dati &amp; "file". These read Dir_AppData while initialising, which works only because
    ''' it is declared above them. A field declared above its source would see Nothing and build a
    ''' path with no root, starting at "\Risorse\".
    ''' </summary>
    Public Dir_risorse As String = Dir_AppData + "\Risorse\"
    Public Dir_supporto As String = Dir_AppData + "\supporto\"
    Public DirLingueJoint As String = Dir_AppData & "\supporto\Lingue\"
    Public DirOutputJoint As String = Dir_AppData + "\supporto\Output\"
    ''' <summary>
    ''' A bare file name; no folder is attached to it here.
    ''' </summary>
    Public nomeFileViti As String = "ArchivioViti.VJv"
    Public Dir_dati As String = Dir_AppData + "\dati\"
    ''' <summary>
    ''' Licence and request file names have no extension. They are built from the same parts as
    ''' Dir_licenza, not from Dir_licenza itself.
    ''' </summary>
    Public nome_file_licenza As String = Dir_AppData + "\Licenza\" + "Licenza"
    Public nome_file_request As String = Dir_AppData + "\Licenza\" + "Request"
    Public Dir_licenza As String = Dir_AppData + "\Licenza\"
    Public Dir_Immagini As String = Dir_AppData + "\Immagini\"
    ''' <summary>
    ''' Built from Dir_supporto, so Dir_supporto must stay declared above this line.
    ''' </summary>
    Public Dir_relazioneJoint As String = Dir_supporto + "Relazione\"
    Public fileCaricati As StructFileCaricati
    Public versioneSoftware As String
    Public inizializza As Boolean
    Public Carica As Boolean
    Public CalcoloInAzione As Boolean
    ''' <summary>
    ''' The trailing spaces belong to the value; trimming it changes its length.
    ''' </summary>
    Public txtDaStructure As String = "leggi   da                                                                "
    Public txtDaTastiera As String = "Scrivi  con                                                                "
    Public volume As String
    Public immaginePbx As Image
    Public immaginePbx1 As Image
    Public calcoloEseguitoJoint As tipoCalcoloJoint
    Public paginaAttivaJoint As tipoCalcoloJoint
    Public commento As String
    ''' <summary>
    ''' Declared without As, so this module field is Object holding a boxed Double 1.5 (Option Infer
    ''' applies only to locals). Arithmetic on it is late-bound, and assigning a non-numeric value
    ''' is not caught at compile time.
    ''' </summary>
    Public gammaM = 1.5
    Public ImmagineStampa1 As System.Drawing.Image
    Public ImmagineStampa2 As System.Drawing.Image
    Public lic As String
    Public passaDati As ClsEsporta.DatiCompletiNodo
    ''' <summary>
    ''' Created when the module initialises, unlike tracciaJointLog, which stays Nothing until
    ''' assigned.
    ''' </summary>
    Public traccia As Traccia_log = New Traccia_log
    Public viti As CataloghiViti
    Public vitiVGSVGZ As CataloghiViti
    Public vitiAlu As CataloghiViti
    Public SC_ALU As CataloghiALU
    Public PerniWS As CataloghiWS
    Public PerniLisci As CataloghiPerniLisci
    Public ChiodiAnker As CataloghiChiodi
    Public vitiTuttoFilGC As CataloghiViti
    Public AngolariStandard As CataloghiAngolari
    Public ConnessioneGenerale As dati_connessione
    Public ScarpaInternaGlobale As dati_BMF
    Public GIUNTOglobale As dati_GIUNTO
    Public GIUNTOANGOLAREglobale As dati_GIUNTOANGOLARE
    Public tmp_connessione As dati_connessione
    ''' <summary>
    ''' Upper bound 6 means seven entries, indices 0 to 6.
    ''' </summary>
    Public meccanismoDiRottura(6) As String
    Public rigeneraDisegnoAngolare As Boolean = False
    ''' <summary>
    ''' Index 0 is an empty string; the four labels are at indices 1 to 4.
    ''' </summary>
    Public strTipiVite() As String = {"", "Tutto filetto", "Doppio filetto", "Filetto parziale", "Tirafondo"}

    '   fattori di conversione unità di misura
    Public Const m_mm As Single = 1000.0F
    ''' <summary>
    ''' Multiply a length in m by m_cm to get cm: 2.5 m gives 250 cm. These factors are Single, so
    ''' results keep about seven significant digits.
    ''' </summary>
    Public Const m_cm As Single = 100.0F
    Public Const daNm_Nmm As Single = 0.01F
    ''' <summary>
    ''' 1 daNm = 10 N × 1000 mm = 10000 Nmm, so 10000 Nmm times this gives 1 daNm.
    ''' </summary>
    Public Const Nmm_daNm As Single = 0.0001F
    ''' <summary>
    ''' 1 kNm = 1000 N × 1000 mm = 1 000 000 Nmm.
    ''' </summary>
    Public Const Nmm_KNm As Single = 0.000001F
    Public Const cm_mm As Single = 10.0F
    Public Const mm_cm As Single = 0.1F
    ''' <summary>
    ''' 100 mm² = 1 cm², so 250 mm² gives 2.5 cm².
    ''' </summary>
    Public Const mmq_cmq As Single = 0.01F
    Public Const mm_m As Single = 0.001F
    ''' <summary>
    ''' 1 m³ = 10^9 mm³, so a 100 × 200 × 3000 mm block of 6·10^7 mm³ gives 0.06 m³.
    ''' </summary>
    Public Const mmc_mc As Single = 0.000000001F
    Public Const cmc_mmc As Single = 1000.0F
    Public Const cm_m As Single = 0.01F
    Public Const daN_N As Single = 10.0F
    Public Const daN_KN As Single = 0.01F
    Public Const N_daN As Single = 0.1F
    ''' <summary>
    ''' 1 daNm = 10000 Nmm, the inverse of Nmm_daNm.
    ''' </summary>
    Public Const M_daNm_Nmm As Single = 10000.0F
    ''' <summary>
    ''' 1 N becomes 0.1 daN and 1 mm² becomes 0.01 cm², so 1 N/mm² = 10 daN/cm².
    ''' </summary>
    Public Const Nmmq_daNcmq As Single = 10.0F
    ''' <summary>
    ''' 180/π and π/180 rounded to Single; their product is 1 only to Single precision.
    ''' </summary>
    Public Const rad_DEG As Single = 57.29578F
    Public Const DEG_rad As Single = 0.017453292F
    Public Const KN_N As Single = 1000.0F
    Public Const N_KN As Single = 0.001F
    Public Const KNm_Nmm As Single = 1000000.0F

    ''' <summary>
    ''' Instance through which the stringhe_unità constants can be reached; a is its only instance
    ''' field.
    ''' </summary>
    Public unità As stringhe_unità

    ''' <summary>
    ''' The constant is read through the type, as DatiEC5.MoltiplicatoreNocciloVite; the structure
    ''' carries no instance data.
    ''' </summary>
    <Serializable()> Public Structure DatiEC5
        Public Const MoltiplicatoreNocciloVite As Double = 1.1
    End Structure
    ''' <summary>
    ''' Like the other structures marked Serializable, the field names and types here are part of
    ''' what the .NET formatters write. Renaming or retyping a field affects reading data stored
    ''' before the change.
    ''' </summary>
    <Serializable()>
    Structure dati_licenzaH
        Public stringa_criptica As String           'stringa di attivazione
        Public cliente As String                    'nome cliente
        Public referente As String                    'nome referente
        Public altro As String                      'riservato (al momento n°telefono)   
        ''' <summary>
        ''' Dim inside a Structure declares a Public member, so this field is as reachable as the
        ''' Public ones around it.
        ''' </summary>
        Dim data_attivazione As Date          'data di attivazione da utilizzare per controllo licenze a scadenza.
        Public NumeroLicenza As String
        Public data_scadenzaSupport As Date
        Public revStruMax As String
        Public revJointMax As String
    End Structure
    <Serializable()> Structure valoriListelli
        Public str As String
        Public b As Single
        Public h As Single
    End Structure
    ''' <summary>
    ''' Numbering starts at 1, so the 0 held by a fresh archivioSettaggi.risoluzione is not one of
    ''' these members.
    ''' </summary>
    Public Enum risol
        R1280 = 1
        R1400
        R1600
        r1900
    End Enum
    <Serializable()> Structure archivioSettaggi

        Public risoluzione As risol
        Public wform As Short
        Public wlist As Short


    End Structure

    Public Enum azioniStampa
        none = 0
        anteprima = 1
        stampa = 2
        salvataggio = 3
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so the 0 held by a fresh dati_ferramentaSTD.Articolo names no
    ''' article.
    ''' </summary>
    <Serializable()> Public Enum TipiAncorStandard
        angolareKR95 = 1
        angolareKR135 = 2
        angolareKR285 = 3
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so the 0 held by a fresh dati_BMFstd.Articolo names no article.
    ''' </summary>
    <Serializable()> Public Enum TipiBMFStd
        BMF80ALU = 1
        BMF120 = 2
        BMF120ALU = 3
        BMF160 = 4
        BMF160ALU = 5
        BMF200 = 6
        BMF200ALU = 7
        BMF240 = 8
        BMF240ALU = 9
        AluMIDI120 = 10
        AluMIDI160 = 11
        AluMIDI200 = 12
        AluMIDI240 = 13
        AluMIDI280 = 14
        AluMIDI320 = 15
        AluMIDI360 = 16
    End Enum

    <Serializable()> Public Enum tipiConnessionePannello
        chiodi = 1
        graffe = 2
        graffe30 = 3
    End Enum

    ''' <summary>
    ''' Values are explicit and not in declaration order: risultati = 10 sits between 11 and 12,
    ''' FerramentaStandard = 8, and 5 to 7, 9 and 13 are unused. Changing a number changes which
    ''' member an existing integer maps to. none = 0 is what calcoloEseguitoJoint and
    ''' paginaAttivaJoint hold until assigned.
    ''' </summary>
    Public Enum tipoCalcoloJoint
        none = 0
        connettore = 1
        scarpaInterna = 2
        giuntoMomento = 3
        angolareStandard = 4
        AncoraggioTuttofiletto = 11
        risultati = 10
        ALU = 12
        DGZ = 14
        GCtuttofilettoRinforzo = 15
        PiedePilastro = 16
        GiuntoCorona = 17
        GiuntoGinocchio = 18
        FerramentaStandard = 8
        LegnoLegno = 25
        Parete = 26
    End Enum

    <Serializable()> Public Enum tipoCalcoloLista
        verificaValoriStandard = 0
        VerificaSelezione = 1
        VerificaTutteEtrovaLaMigliore = 2
        VerificaSelezioneGrafica = 3
        CalcolaMassimo = 4
        RiCalcolaMassimo = 5
        VerificaMassimo = 6
    End Enum

    ''' <summary>
    ''' Cosa mostrare dopo un controllo: istruzioni (1° passo), vista 3D (3° passo), risultati (dopo un calcolo riuscito) o nulla.
    ''' </summary>
    Public Enum tipoWshow
        nessunaAzione
        istruzioni
        risultati
        view3D
    End Enum

    ''' <summary>
    ''' Numbering starts at 1; calcoloStandard has no initialiser, so it holds 0, none of these
    ''' members, until set.
    ''' </summary>
    Public Enum tipoCalcoloStandard
        AngolariKR = 1
        BMF = 2
        Parete = 3
        Angolari = 4
        CGtuttofiletto = 5
    End Enum

    Public Enum tipoInsiemeConnettori
        grigliaRegolare = 0
        grigliaIrregolare = 1
        casuale = 2
        circolare = 3
    End Enum

    Structure datiNomiFile
        Public nomeFile As String               'nome del file
        Public nomeCompleto As String               'percorso completo
    End Structure
    Structure StructFileCaricati
        Public ConnessioneGenerica As datiNomiFile
        Public ScarpaInterna As datiNomiFile
        Public GiuntoMomento As datiNomiFile
        Public GiuntoAngolare As datiNomiFile
        Public ferramentaStandardAngolare As datiNomiFile
        Public ferramentaStandardCorrentiTuttoFiletto As datiNomiFile
        Public PiedePilastro As datiNomiFile
        Public GiuntoGinocchio As datiNomiFile
        Public CodaRondine As datiNomiFile
        Public Parete As datiNomiFile
    End Structure
    <Serializable()> Structure dati_BMF
        Public id As String
        Public yMacciaioColl As Single                'dato inserito in fase di calcolo arrotondato (immediatamente dopo)
        Public yMlegnoColl As Single                  'dato inserito in fase di calcolo arrotondato (immediatamente dopo)
        Public kmod As Single
        Public LegnoPrinc As ParametriLegno_EN14080_EN14081
        Public LegnoSec As ParametriLegno_EN14080_EN14081
        Public controllato As Boolean
        Public ConnessioniFondelloNONConChiodi As Boolean
        Public commentoAncoraggioFondello As String
        '   caratteristiche acciaio
        Public AcciaioChiodi As tipoAcciaio
        Public AcciaioPerni As tipoAcciaio
        '       perni 
        Public dP, lP, d1fP As Single           ' diam..Interasse min. penetrazione nel legno. 1°f conº
        Public ncP, dcP As Single                ' 1°f cono: n°, diametro
        Public nfP, dfP As Single                ' f cil.(filetto): n°, diametro
        '       contro perno
        Public lC, dC As Single
        Public ncC, dcC, dccC As Single
        Public nfC, dfC As Single
        '       chiodi
        Public nChiodi As Short
        Public flagPreforoC As Boolean                  ' usato per chiodi su controperno
        Public flagSfalsaturaC As Boolean               ' usato per chiodi su controperno
        Public b, ang As Single
        Public bs, hs As Single                   'lati dell'angolare
        Public sf, sa As Single
        '   sollecitazioni
        Public Taglio As Single
        Public sforzoNormale As Single
        Public NconAltroRitegno As Boolean  'flag sforzo normale con altro ritegno
        Public braccioTaglio As Single
        Public Momento As Single
        '   sollecitazioni sui connettori prevalenti
        Public FTchiodi As Single, FNchiodi As Single          'sia in presenza di perni che di sll solo chiodi ?
        Public nPerni As Short
        Public FTperPerno As Single, FNperPerno As Single   'ripartite, trazione, azione perno
        Public JpPerno As Single            '               modulo polare di inerzia  dei perni
        Public dmaxPerno As Single          '               distanza da G.
        Public angFMPerno As Single         'angolo distanza tra perno e baricentro
        Public FMperPerno As Single         'ripartite, momento, azione perno
        Public ForzaTot As Single               '               L'azione risultante totale e coordinate del punto di applicazione
        Public angoloForzaTot As Single     '               C.D.G. per perni e chiodi (calcolo previsto solo per BMF80)
        Public RisultanteFTFN As Single         '               connettori prevalenti (se esistono).
        Public angoloFTFN As Single         '               Relativa inclinazione sulla trave e relativo vettore percorso.

        Public generali As DatiGenerali
    End Structure
    <Serializable()> Structure dati_BMFStandard
        Public id As String
        Public ArticoloSTD As dati_BMFstd
        Public LegnoPrinc As ParametriLegno_EN14080_EN14081
        Public LegnoSec As ParametriLegno_EN14080_EN14081
        Public gammaAcciaio As Single
        Public gammaLegno As Single
        Public angoloPrincipale As Single
        Public angoloSecondaria As Single
        Public FTaglio As Single                'sollecitazioni in entrata
        Public FsforzoNormale As Single
        Public geometriaConnessioni As GeomConnessioni
        Public bp As Single
        Public bs As Single
        Public hs As Single
        Public connessione As dati_connessione
        Public generali As DatiGenerali
        Public imgConn As System.Drawing.Image
        Public verificaConnettori As verifiche
        Public ForzaTot As Single
        Public angoloForzaTot As Single
    End Structure
    <Serializable()> Structure dati_BMFstd
        Public Articolo As TipiBMFStd

        Public indiceLSB As Short               'indice allegato formato LSB
        Public strArticolo As String            'dichiarazione dell'articolo

        Public PerniAutof As perniAutoforanti
        'dimensione grafica BMF
        Public spessoreFondello As Single       'viene tolto in joint per riferimento angolare della trave e relativi calcoli vari. 
        Public spessoreAnima As Single          'larghezza del profilo
        Public distanzaPerniTesta As Single

        '       chiodi su staffa.
        Public Chiodi_tipoConnettore As tipoFerramenta
        Public Chiodi_strConnettore As String
        Public Chiodi_nf As Short
        Public Chiodi_df As Single
        Public Chiodi_nc As Short
        Public Chiodi_dc As Single
        Public Chiodi_d As Single
        Public Chiodi_l As Single
        Public Chiodi_FE As tipoAcciaio

        Public NosetPossibili As Short          'numero di vari set di perni possibili suddivisi per inclinazioni
        Public setPerniScelto As Short          'set di perni (inclinazione) prescelto nella lista fornita dal catalogo
        Public perni() As perniPossibili        'usato dal catalogo (ricerca del miglior set)
    End Structure
    <Serializable()> Structure perniPossibili 'selezione di perni possibili
        Public descrizioneSet As String         'descrizione sintetica del set (Il 30° è diventato 45°)
        '       perni 
        Public Perni_tipoConnettore As tipoFerramenta           'tipo perno
        Public Perni_strConnettore As String                    'descrizione
        Public Perni_nf As Short
        Public Perni_df As Single
        Public Perni_nc As Short
        Public Perni_dc As Single
        Public Perni_d As Single
        Public Perni_l As Single
        Public Perni_FE As tipoAcciaio
    End Structure


    <Serializable()> Structure dati_ferramentaSTD                           ' dati concernenti il codice dell'ancoraggio scelto tra quelli riportati nelle note di calcolo
        Public Articolo As TipiAncorStandard
        Public indiceLSB As Short               'indice allegato formato LSB
        Public strArticolo As String            'dichiarazione dell'articolo

        Public tipoConnettore As tipoFerramenta    'articolo con inghippo, anche come chiodo o graffa, verificar i valori inseriti
        Public strConnettore As String             'descrizione tipo connettore
        'scelto
        Public dchiodi As Single
        Public lchiodi As Single
        Public spAcciaio As Single
    End Structure
    <Serializable()> Structure dati_ferramentaStandard                      'in entrata si danno dati relativi a: materiali e rel carico (in seguito forse andrà inserito il dato selezionato in subroutine input generale)
        '  e ferramenta particolare nelle sottosroutine dedicate. Al variare dei dati di input si lanciano subroutine di calcolo coerenti con un flag di cui sopra
        '  mentre in entrata i dati scelti del paragrafo "dati ancoraggio con graffe e chiodi" (se pres.). In ogni caso in uscita si ricevono dati dei connettori utili al progetto
        '  non tanto scelti ma ricavati e verificati.
        Public yMacciaioColl As Single          'variato 7.6.2016
        Public yMlegnoColl As Single            'variato 7.6.2016
        Public kmod As Single
        Public ArticoloSTD As dati_ferramentaSTD
        Public Legno As classeLegno
        Public Legno_1 As ParametriLegno_EN14080_EN14081
        Public Legno_2 As ParametriLegno_EN14080_EN14081
        Public FEconnessioni As tipoAcciaio
        Public gammaAcciaio As Single
        Public gammaLegno As Single
        Public AngolareA As A42_Joint_AngolariStandard.direzioneLamelle
        Public NresistentiT As Short                'numero dei ritegni, solo taglio sulla fibratura della trave
        Public NresistentiN As Short                'numero dei ritegni, solo trazione ortogonale alla fibratura della trave
        Public HasseRotaz As Short
        Public Jpchiodi As Single
        Public noAngolari As Short

        Public FTaglio As Single                'sollecitazioni in entrata
        Public FsforzoNormale As Single

        Public angolo As Single
        Public geometriaConnessioni As GeomConnessioni

        Public b As Single
        Public connessione As dati_connessione
        Public generali As DatiGenerali
        Public imgConn As System.Drawing.Image
        Public verificaConnettori As verifiche
        Public ForzaTot As Single                      '               L'azione risultante totale e coordinate del punto di applicazione
        Public angoloForzaTot As Single                '               C.D.G. per perni e chiodi (calcolo previsto solo per BMF80)


    End Structure

    <Serializable()> Structure dati_ferramentaStandardAngolari  'il concetto di dati concernenti il codice dell'ancoraggio scelto tra quelli riportati nelle note di calcolo
        '   ora cade perchè il codice che comanda tutto è un altro.
        '  In entrata si danno invece dati relativi a: materiali e rel carico (in seguito forse andrà inserito il dato selezionato in subroutine input generale)
        '  e ferramenta particolare nelle sottosroutine dedicate. Al variare dei dati di input si lanciano subroutine di calcolo coerenti con un flag di cui sopra
        '  mentre in entrata i dati scelti del paragrafo "dati ancoraggio con graffe e chiodi" (se pres.). In ogni caso in uscita si ricevono dati dei connettori utili al progetto
        '  non tanto scelti ma ricavati e verificati.
        Public id As String
        Public generali As DatiGenerali
        Public TipoCalcolo As tipoCalcoloLista
        Public yMacciaioColl As Single
        Public yMlegnoColl As Single
        Public kmod As Single
        Public AngolareStandard As RitegniExc
        Public Legno_ As ParametriLegno_EN14080_EN14081
        Public controllato As Boolean
        ''' <summary>
        ''' Array fields in these structures start as Nothing and need ReDim before use. Assigning
        ''' the structure copies only the array reference, so both copies then share the same array.
        ''' </summary>
        Public FEconnessioni() As tipoAcciaio
        Public MaterialeLato() As materiali
        Public AngolareA As A42_Joint_AngolariStandard.direzioneLamelle
        Public noAngolari As Short
        Public FTaglio As Single                'sollecitazioni in entrata
        Public FsforzoNormale As Single
        Public b As Single              'visto che è unico per la stessa funzione in tante routine lo uso identico, "Lato della trave" nel secondo tipo
        ' ed "interasse tra gli elementi" nel terzo.
        Public imgConn As System.Drawing.Image
        Public imgLato1 As System.Drawing.Image
        Public imgLato2 As System.Drawing.Image
        Public Fori() As A42_Joint_AngolariStandard.datiInsiemeFori
        Public ForiAttivi() As A42_Joint_AngolariStandard.datiGraficaFori
        Public ritegnoVerificaGrafica() As selezioniAngolariGrafica

    End Structure
    <Serializable()> Structure selezioniAngolariGrafica
        Public conta As Short                       'varia in base alla scelta dell'isolato
        Public indiceSel As Short                   'varia in base allo scorrimento all'interno dei selezionati
        Public sequenza() As Short                  'variabile al numero dei fori provenienti da scelta di più angoli.

    End Structure
    <Serializable()> Structure dati_GIUNTO
        Public id As String

        Public tipoGiunto As GiuntiGenerici
        Public tipoConnettore As tipoFerramenta         'serve per il nome dell'immagine di pre-inserimento dati giunto

        'dati base 
        Public legno_1 As ParametriLegno_EN14080_EN14081            'non solo taglio
        Public legno_2 As ParametriLegno_EN14080_EN14081
        Public controllato As Boolean
        Public yMacciaioColl As Single                'dato inserito in fase di calcolo arrotondato (immediatamente dopo)
        Public yMlegnoColl As Single                  'dato inserito in fase di calcolo arrotondato (immediatamente dopo)
        Public kmod As Single                       'dato inserito in fase di calcolo arrotondato (immediatamente dopo), viene inserito un valore fisso da manuale EC5.
        'contilibilità piastra d'acciao

        Public GFconnessioni As tipoAcciaio
        Public GFanima As tipoAcciaio
        Public GgammaAcciaio As Single
        ''' <summary>
        ''' Declared As Object, unlike GgammaAcciaio, so reads and arithmetic on it are late-bound.
        ''' </summary>
        Public GgammaLegno As Object
        'diagrammi dimensionali Giunto (non comando ma Verbale ordinario)
        Public GdC As Single              'aiutino per disegno diagramma
        Public Glc As Single              'aiutino per disegno diagramma
        '       contro perno GC

        Public Gdr As Single              'aiutino per disegno diagramma
        Public GncC As Single              'aiutino per disegno diagramma
        Public GdcC As Single              'aiutino per disegno diagramma
        Public GnfC As Single              'aiutino per disegno diagramma
        Public GdfC As Single              'aiutino per disegno diagramma
        Public GdtC As Single              'aiutino per disegno diagramma altezza tappo filettato
        Public GdbC As Single              'aiutino per disegno diagramma n° bulloni su 2 file
        Public geometriaCaricata As Boolean

        Public imgConn As System.Drawing.Image
        Public usaGeometriaGrafica As Boolean
        Public geometriaConnessioni As GeomConnessioni
        Public connessione As dati_connessione
        Public verificaConnettori As verifiche
        '   tensioni laterali alla trave
        Public Wp As Single
        Public Ap As Single
        Public sigmaf As Single
        Public tauf As Single
        Public sigmacf As Single
        Public ver As verifiche
        '   tensioni elemento lamellare centrale carente
        Public Wl As Single
        Public Al As Single
        Public sigmal As Single
        Public taul As Single
        Public sigmacl As Single
        Public verTl As verifiche
        Public verMNl As verifiche
        '   tensioni connessioni al elemento adiacente
        Public W2 As Single
        Public A2 As Single
        Public sigma2 As Single
        Public tau2 As Single
        Public sigmac2 As Single
        Public verT2 As verifiche
        Public verMN2 As verifiche
        Public Gb As Single
        Public Gh As Single
        Public Gb1 As Single
        Public Gh1 As Single

        Public GKcritC As Single
        Public GKcritM As Single
        Public GKcritC1 As Single
        Public GKcritM1 As Single
        '   dati angolari a base triangolare
        Public Gsa As Single
        Public Gha As Single
        Public Gss As Single
        Public Gsf As Single
        'sollecitazioni di verifica
        Public GTaglio As Single
        Public GsforzoNormale As Single
        Public GMomento As Single
        Public SollecitazioniEsterne As ClsEsporta.DatiCompletiNodo
        Public usaSollecitazioniEsterne As Boolean
        Public SollecitazioniEsterneDaVerificare As DatiSelezionatiNodo
        Public generali As DatiGenerali
    End Structure
    <Serializable()> Structure dati_GIUNTOANGOLARE
        Public id As String

        'dati base 
        Public yMacciaioColl As Single                'dato inserito in fase di calcolo arrotondato (immediatamente dopo)
        Public yMlegnoColl As Single                  'dato inserito in fase di calcolo arrotondato (immediatamente dopo)
        Public kmod As Single                       'dato inserito in fase di calcolo arrotondato (immediatamente dopo), viene inserito un valore fisso da manuale EC5.
        Public GLegno As classeLegno                'dato non necessario, ma che specializza l'articolo da quí in avanti.
        Public LegnoMont As ParametriLegno_EN14080_EN14081
        Public LegnoFald As ParametriLegno_EN14080_EN14081
        Public controllato As Boolean

        'diagrammi dimensionali Giunto (non comando ma Verbale ordinario)
        Public GFconnessioni As tipoAcciaio
        Public GdC As Single              'aiutino per disegno diagramma
        Public Glc As Single              'aiutino per disegno diagramma
        Public geometriaConnessioniTraveFalda As GeomConnessioni
        Public geometriaConnessioniMontante As GeomConnessioni
        Public connettori() As Joint_Grafica3D.ConnettoriDisegno
        Public Gb As Single
        Public Gh As Single
        Public Ga1 As Single
        Public Gb1 As Single
        Public Gh1 As Single
        Public Ga2 As Single
        Public GKcritC1 As Single
        Public GKcritM1 As Single
        Public GKcritC2 As Single
        Public GKcritM2 As Single
        'sollecitazioni di verifica
        Public GTaglioP As Single
        Public GsforzoNormaleP As Single
        Public GMomentoP As Single
        Public GTaglioT As Single
        Public GsforzoNormaleT As Single
        Public GMomentoT As Single
        'ritegni
        Public GRnCor As Short          'numero di corone di ritegni per controllo foro gioco lastra
        Public GRRaggio() As Short      'raggio corone dall'asse      
        Public GRintcor As Short        'interasse tra corone
        Public GRnconn() As Short       'numero connettori per corona
        Public generali As DatiGenerali
    End Structure
    <Serializable()> Structure dati_licenza
        Public stringa_criptica As String           'stringa di attivazione
        Public cliente As String                    'nome cliente
        Public altro As String                      'riservato (al momento n°telefono)   
        Public data_attivazione As Date                'data di attivazione da utilizzare per controllo licenze a scadenza.

    End Structure

    <Serializable()> Public Enum sezioni
        rettangolare
        doppia
        rettangolare_con_selle
    End Enum

    <Serializable()> Structure dati_filaGruppi
        '  dati gruppi di elementi in una fila
        Public Ngruppi As Short
        Public Nelem() As Short
        Public Delem() As Single
    End Structure
    <Serializable()> Structure DatiElemento
        Public numero As Short
        Public numeroElementiVicini As Short
        Public numeroElementoVicino() As Short
        Public distanzaElementoVicino() As Single
        Public numeroElementoPIUvicino As Short
        Public distanzaElementoPiuVicino As Single
        Public controlloDistanza As Boolean
    End Structure
    <Serializable()> Structure dati_fila
        '    dati geometrici fila
        Public Yfila As Single
        Public numeroElementiFila As Short
        Public Elemento() As DatiElemento
        Public dxMin, dxMax As Single
        Public dyMin, dyMax As Single
        Public neff As Single
        Public gruppi As dati_filaGruppi
    End Structure
    <Serializable()> Structure dati_colonna
        '    dati geometrici colonna
        Public XCol As Single
        Public numeroElementiCol As Short
        Public Elemento() As DatiElemento

        Public dxMin, dxMax As Single
        Public dyMin, dyMax As Single
        Public neff As Single
    End Structure
    <Serializable()> Structure dati_GeomConnettore
        Public tipo As tipoFerramenta                   'tipo di variabile bool x chiodi.graffe.ecc relativo F
        ' come numero doveva essere il più piccolo non affollare
        Public numero As Short      'numero ordine tra i presenti o selezionabili con mouse
        Public id As String      'sigla x inserimento-stampa su disegno connettore
        Public xy As Point          'punto posizione connettore rispetto riferimento carpenteria
        Public Koriz As Single                          'si intende per connessione con una sella
        Public neffOriz As Single           'variabile ad efficacia orizz.
        Public Kvert As Single                          'si intende per connessione con una sella
        Public Keff As Single                           'Keff per distanza dai bordi (stringer)
        Public Rk As Single
        Public Rd As Single
        Public Rdeff As Single
        Public distDaG As Single                        'serve x la flessione/distanza dal centro di rotazione GC
        '   forse è accoppiato al momento locale intorno all'asse dell'elemento
        ' e passato poi al CdR
        Public distDaG_X As Single
        Public distDaG_Y As Single
        Public angG As Single                           'idem

        Public selezionato As Boolean
        Public evidenziato As Boolean

        '   dati geometrici connettore per verificare distanze da estremità dell'elemento
        Public distanzaTesta As Single              ' Center anch'e' variabile ad efficacia orizz.  
        Public distanzaBordoSup As Single
        Public distanzaBordoInf As Single
        Public distanzaBordoSx As Single
        Public distanzaBordoDx As Single
        Public distXmin As Single                       'si intendono i Bordi estremi rispetto ad un punto G baricentrico del giunto
        Public distXmax As Single
        Public distYmin As Single
        Public distYmax As Single
        Public distMin As Single
        '   sollecitazioni sui connettori  si calcolano sperando bene
        Public forzaDaN As Single
        Public angFibN As Single
        Public ForzaDaT As Single
        Public angFibT As Single
        Public ForzaDaM As Single
        Public angFibM As Single
        Public ForzaRisultante As Single             'ancora non sommati I vettori
        Public ForzaNrisultante As Single
        Public angRisultante As Single
        Public angoloConFibreElemento1 As Single
        Public angoloConFibreElemento2 As Single  'nel caso di nodi mista

        '   dati per quale elemento o giunto ho le socllecitazioni da caricare

        Public SollecitazioniDaCaricare As String                   'rch,rcf,rch,rct,sa,ss,gj,ve,ti,
        ' alu,bmf,scf,acl,vge,tagli
        Public NumeroDaCuiDeriva As Short                           'per tagli il numero della trave corrispondente

        '   dati progetto
        Public SigRondella As Single

        Public ver As verifiche
        Public verR As verifiche

        Public ResistenzaKPerno As Single 'valore di calcolo Fvrk
        Public ResistenzaDPerno As Single 'valore di calcolo Fvrd

    End Structure
    ''' <summary>
    ''' No explicit values, so calcoloCONNETTORI is 0, which is also what calcoloAttivo holds before
    ''' any assignment.
    ''' </summary>
    Public Enum selezioneAttiva
        calcoloCONNETTORI
        calcoloSTAFFAINTERNA
        calcoloGIUNTOMOMENTO
        calcoloANGOLARI
        calcoloTUTTOFILETTOCORRENTI
        calcoloPressioneGIUNTOPORTALE
        calcoloScollamentoPIEDEPILASTRO
        calcoloGIUNTOGINOCCHIO
    End Enum
    ''' <summary>
    ''' trial = 0 is what VersioneEsecuzione holds until assigned.
    ''' </summary>
    Public Enum versioneRun
        trial = 0
        attiva = 1
    End Enum
    ''' <summary>
    ''' Numbering starts at 1; VERSIONElicenza holds 0, matching neither member, until assigned.
    ''' </summary>
    Public Enum versioniLicenza
        Professional = 1
        Light = 2
    End Enum
    Public indiceForo() As System.Int16
    Public indexAngolarePrecedente As Short
    Public indexAngolarePrecedenteParete As Short
    Public contaSequenza() As System.Int16
    Public NomeAngolare As String
    ''' <summary>
    ''' Pair each *_frt format with its *_str unit. Each format ends with a space and each unit
    ''' begins with one, so joining them gives two spaces: 1.234 formatted with N_mmq_frt and
    ''' followed by N_mmq_str reads "1.23  N/mm²". The "0 " formats round to whole units.
    ''' </summary>
    <Serializable()> Structure stringhe_unità
        Public a As Short
        Public Const m_str = " m"
        Public Const m_frt = "0.00 "
        Public Const mc_str = " m³"
        Public Const mc_frt = "0.00 "
        Public Const daN_cmq_str = " daN/cm²"
        Public Const daN_cmq_frt = "0.00 "
        Public Const daN_mc_str = " daN/m³"
        Public Const daN_mc_frt = "0 "
        Public Const daN_mq_str = " daN/m²"
        Public Const daN_mq_frt = "0.00 "
        Public Const N_mmq_str = " N/mm²"
        Public Const N_mmq_frt = "0.00 "
        Public Const cm_str = " cm"
        Public Const cm_frt = "0.0 "
        Public Const mm_str = " mm"
        Public Const mm_frt = "0 "
        Public Const daN_str = " daN"
        Public Const daN_frt = "0 "
        Public Const daNm_str = " daNm"
        Public Const daNm_frt = "0 "
        Public Const rad_str = " rad."
        Public Const rad_frt = "0.0000 "
        Public Const perc_str = " %"
        Public Const perc_frt = "0.00 "
        Public Const grad_str = " °"
        Public Const grad_frt = "0.00 "
    End Structure
    <Serializable()> Public Structure GeomConnessioni
        Public Lconnettore As Single
        Public Lincasso As Single
        Public Drndella As Single                   'dimensione della rondella
        Public d As Single                          'perno o bullone
        Public tipo_ As tipoFerramenta '       tipo connettore selezionato
        Public strElementi As String  'serve per la comparsa del nome nella tabella in fase di immissione connessioni
        ''' <summary>
        ''' numero and numeroBulloni are Object, so values put in them are not type-checked at
        ''' compile time, and arithmetic on them is late-bound.
        ''' </summary>
        Public numero As Object       'imposta il numero totale dei perni o bulloni o chiodi da inserire
        Public G As Point             'imposta il signolo connettore con coordinate
        Public GfuoriPiano As Point
        Public Jp As A42_Joint_AngolariStandard.datiJP
        Public JpFuoriPiano As A42_Joint_AngolariStandard.datiJP
        '       dati della fila con più elementi
        Public Kser As Single
        Public Max_el As Short      'numero dell'elemento piu sollecitato
        Public Max_F As Single        'valore massimo della somma (sx, dx, inf, sup)
        Public Max_ang As Single      'angolo con l'asse dell'elemento della sollecitazione massima sui connettori
        Public Max_dist As Single     'Coordinata della distanza del connettore più sollecitato dal baricentro del giunto
        Public Max_k As Single        'Fattore per calcolo distanze
        Public Max_M As Single        'momento massimo ritorta con distanze per connettore più sollecitato
        Public Max_N As Single        'forza per sforzo normale relativa a connettore più sollecitato
        Public Max_T As Single        'forza per sforzo n°&relativa a connettore più sollecitato
        Public indicePiuSollecitato As Short
        Public tipoPiuSollecitato As tipoFerramenta            'tipo di variabile bool x chiodi.graffe.ecc relativo F
        '       dati della fila singola nel calcolo tipo angolare
        Public Max_Frk As Single        'valore massimo della azione necessario tra caratt.terratura e chiodo per calcolo rschiodi da ritorta
        Public Max_Frd As Single        'valore massimo della somma di calcolo caratt.terratura e chiodo per calcolo rschiodi da ritorta
        Public Max_Frdeff As Single        'valore massimo della somma di calcolo caratt.terratura e chiodo per calcolo rschiodi da ritorta
        Public Max_Fak As Single        'valore caratteristici azione sui chiodi per rondella
        Public Max_Fad As Single        'valore Calcolo accidentale azione sui chiodi per rondella
        Public indiceRondellaPiuDollecitata As Short
        Public verificaRondella As verifiche        'verifiche rondella
        Public Max_Nbull As Single      'Massimo numero di bulloni
        Public Max_distC As Single      'Massimo interasse tra ottimizzazioni connesssioni su controperno
        Public xmax As Single           'limiti maggiori e minori della estensione delle connessioni eseluse quelle soggette a crisi (ad oggi chiodi o perni)
        Public xmin As Single
        Public ymax As Single
        Public ymin As Single
        Public connettore() As dati_GeomConnettore
        Public numeroPerni As Short
        Public numeroBulloni As Object              'ripetitivo
        Public bulloni() As dati_GeomConnettore
        Public tipoInsieme As tipoInsiemeConnettori
        Public neffTot As Single
        Public neffTotSistema As Single

        Public nFile As Short
        Public Fila() As dati_fila
        Public larghFile As Single
        Public nColonne As Short
        Public Colonna() As dati_colonna
        Public larghColonne As Single
        Public dminSuFile As Single
        Public dmaxSuFile As Single
        Public dminSuCol As Single
        Public dmaxSuCol As Single
        Public iFile As Single
        Public iColonne As Single
        'Per ogni caso la distanza dal bordo e testa dell'elemento su cui sono inseriti i connettori.
        Public dTesta As Single             'distanza testa più piccola
        Public dBordoInf As Single          'distanza bordo inferiore più piccola
        Public dBordoSup As Single          'distanza bordo superiore più piccola
        Public dBordosx As Single          'distanza bordo sinistro più piccola
        Public dBordodx As Single          'distanza bordo destro più piccola
        Public direzioneBordo As distanze.uscenteBordo 'determina la direzione del bordo utile nel caso di distanze ,elemento inclinato o mistilineo
        Public direzioneTesta As distanze.uscenteTesta 'determina la direzione della testa utile nel caso di distanze ,elemento inclinato o mistilineo
        ''' <summary>
        ''' Object-typed wrapper over tipo_ that also keeps strElementi in step with the type.
        ''' Writing tipo_ directly skips this, so strElementi must then be set alongside it.
        ''' </summary>
        Public Property tipo As Object
            Get
                Return tipo_
            End Get
            Set(ByVal value As Object)
                ' The Object value is converted to tipoFerramenta on assignment; a value that
                ' cannot be converted throws here, before strElementi is touched.
                tipo_ = value
                ' Only these four types set a label. Any other type leaves strElementi unchanged,
                ' so the label from a previous type remains.
                Select Case tipo_
                    Case tipoFerramenta.PernoAcciaio
                        strElementi = "Perni"
                    Case tipoFerramenta.Bullone, tipoFerramenta.BulloneCalibrato
                        strElementi = "Bulloni"
                    Case tipoFerramenta.ChiodoAderenzaMigliorata
                        strElementi = "Chiodi AM"
                End Select
            End Set
        End Property

    End Structure
    <Serializable()> Public Structure DatiGenerali
        Public commento As String                   'note del calcolo
        Public data As Date                         'data di esecuzione calcolo
        Public progetto As String                   'descrizione progetto
        Public committente As String                'committente
        Public indirizzo As String                  'descrizione lavoro
        Public operatore As String                  'operatore
        Public note As String                       'note                    
        Public elemento As String                   'descrizone giunto
        Public classeServizio As ClasseServ         'classe di servizio
        Public classeCarico As classeCar            'classe di carico
        Public norma As ParametriNormaZenrotec.norme   'norma adottata
    End Structure

    Public ferramentaStandard As dati_ferramentaStandard
    Public ferramentaStandardAngolare As dati_ferramentaStandardAngolari
    Public calcoloStandard As tipoCalcoloStandard
    Public BMFstdpertniTmp As tipoAcciaio
    Public BMFStandard As dati_BMFStandard
    Public strFerramentaStd() As String
    Public strBMFStd() As String

    ''' <summary>
    ''' Returns a copy of conn with its own outer connettore, Fila and Colonna arrays, so resizing
    ''' the copy's arrays or replacing one of their elements leaves conn unchanged. Only the fields
    ''' assigned below are carried over. GfuoriPiano, JpFuoriPiano, indicePiuSollecitato,
    ''' tipoPiuSollecitato, indiceRondellaPiuDollecitata, verificaRondella, Max_Nbull, Max_distC,
    ''' numeroPerni, numeroBulloni, bulloni and neffTotSistema keep their default values in the
    ''' result. A field added to GeomConnessioni is not copied unless it is added here.
    ''' </summary>
    Public Function clonaGeometriaConnessioni(ByVal conn As GeomConnessioni) As GeomConnessioni
        Dim copia As GeomConnessioni
        ' New on a structure sets every field to 0, Nothing or False, and that is what any field
        ' not assigned below keeps.
        copia = New GeomConnessioni
        copia.Lconnettore = conn.Lconnettore
        copia.Lincasso = conn.Lincasso
        copia.Drndella = conn.Drndella
        copia.d = conn.d
        ' This writes the backing field, not the tipo property, so strElementi is not recomputed;
        ' the next line copies the label across instead.
        copia.tipo_ = conn.tipo_
        copia.strElementi = conn.strElementi
        copia.numero = conn.numero
        copia.G = conn.G
        copia.Jp = conn.Jp
        copia.Kser = conn.Kser
        copia.Max_el = conn.Max_el
        copia.Max_F = conn.Max_F
        copia.Max_ang = conn.Max_ang
        copia.Max_dist = conn.Max_dist
        copia.Max_k = conn.Max_k
        copia.Max_M = conn.Max_M
        copia.Max_N = conn.Max_N
        copia.Max_T = conn.Max_T
        copia.Max_Frk = conn.Max_Frk
        copia.Max_Frd = conn.Max_Frd
        copia.Max_Frdeff = conn.Max_Frdeff
        copia.Max_Fak = conn.Max_Fak
        copia.Max_Fad = conn.Max_Fad
        copia.xmax = conn.xmax
        copia.xmin = conn.xmin
        copia.ymax = conn.ymax
        copia.ymin = conn.ymin
        Try
            ' If conn.connettore is Nothing, reading Length throws, the empty Catch swallows it,
            ' and copia.connettore stays Nothing. A zero-length source gives ReDim (-1), which is
            ' an empty array. Each element is a dati_GeomConnettore structure, so each assignment
            ' copies that element's fields.
            ReDim copia.connettore(conn.connettore.Length - 1)
            For i As Integer = 0 To conn.connettore.Length - 1
                copia.connettore(i) = conn.connettore(i)
            Next
        Catch ex As Exception
        End Try
        copia.tipoInsieme = conn.tipoInsieme
        copia.neffTot = conn.neffTot
        copia.nFile = conn.nFile
        Try
            ' Each dati_fila is copied by value, but its Elemento array and the arrays inside
            ' gruppi are references. The copy's rows still share them with conn, so writing
            ' Fila(i).Elemento(j) through the copy also changes conn. A Nothing Fila leaves the
            ' copy's Fila as Nothing, as above.
            ReDim copia.Fila(conn.Fila.Length - 1)
            For i As Integer = 0 To conn.Fila.Length - 1
                copia.Fila(i) = conn.Fila(i)
            Next
        Catch ex As Exception
        End Try
        copia.larghFile = conn.larghFile
        copia.nColonne = conn.nColonne
        Try
            ' As with Fila: the Colonna entries are new, but each Colonna(i).Elemento array is
            ' still shared with conn.
            ReDim copia.Colonna(conn.Colonna.Length - 1)
            For i As Integer = 0 To conn.Colonna.Length - 1
                copia.Colonna(i) = conn.Colonna(i)
            Next
        Catch ex As Exception
        End Try
        copia.larghColonne = conn.larghColonne
        copia.dminSuFile = conn.dminSuFile
        copia.dmaxSuFile = conn.dmaxSuFile
        copia.dminSuCol = conn.dminSuCol
        copia.dmaxSuCol = conn.dmaxSuCol
        copia.iFile = conn.iFile
        copia.iColonne = conn.iColonne
        copia.dTesta = conn.dTesta
        copia.dBordoInf = conn.dBordoInf
        copia.dBordoSup = conn.dBordoSup
        copia.dBordosx = conn.dBordosx
        copia.dBordodx = conn.dBordodx
        copia.direzioneBordo = conn.direzioneBordo
        copia.direzioneTesta = conn.direzioneTesta
        Return copia
    End Function

End Module
