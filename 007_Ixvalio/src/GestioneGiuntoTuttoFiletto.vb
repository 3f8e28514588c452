Imports System.IO.Directory
Imports System.IO.Path
Imports Dichiarazioni
Imports ModCalc
Imports System.Math
Imports Gestione_Archivi.CataloghiViti
Imports Gestione_Archivi

Module GestioneGiuntoTuttoFiletto

    Public ferramentaGCtuttofiletto As GestioneGiuntoTuttoFiletto.dati_GCtuttofiletto

    ''' <summary>
    ''' Struttura per la gestione dei giunti  con viti tuttofiletto a piu connettori
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Structure dati_GCtuttofiletto
        ' CONTIENE I DATI COMUNI DELLA FERRAMENTA
        Public ArticoloSTD As dati_ferramentaSTD
        Public Legno As ModCalc.classeLegno
        Public Legno_princ As ParametriLegno_EN14080_EN14081
        Public Legno_sec As ParametriLegno_EN14080_EN14081
        Public FEconnessioni As tipoAcciaio
        Public vite As viti
        Public tipovite As tipi
        Public angloVite As Single
        Public preforo As Boolean
        Public gammaAcciaio As Single
        Public gammaLegno As Single
        Public Nelementi As Short
        Public Bilato As Boolean
        Public FTaglio As Single
        Public FsforzoNormale As Single
        Public geometriaConnessioni As GeomConnessioni
        Public bp As Single
        Public hp As Single
        Public bs As Single
        Public hs As Single
        Public angoloSecondaria As Single
        Public connessione As dati_connessione
        Public generali As DatiGenerali
        Public imgConn As Image
        Public verificaConnettori As Processi_calcolo.verifiche

        Public Shared LincassoDx As Single = 14.1
        Public Shared LincassoSx As Single = 14.1


        ' I DATI SPECIFICI DEL GIUNTO TTF SONO:
        Public ViteSxSopra_spessoreAncorantePrincipale As Single
        Public ViteSxSopra_spessoreAncoranteSecondaria As Single
        Public ViteSxSopra_hInfissionePrincipale As Single     ' Altezza di infissione della vite nella ramo colonna
        Public ViteSxSopra_hInfissioneSecondaria As Single     ' Altezza di infissione della vite nella ramo trave
        Public ViteSxSopra_bInfissionePrincipale As Single     ' Spostamento orizzontale delle due viti di ancoraggio
        Public ViteSxSopra_bInfissioneSecondaria As Single      ' Spostamento orizzontale delle due viti di ancoraggio

        Public ViteDxSopra_spessoreAncoranteSecondaria As Single
        Public ViteDxSopra_hInfissioneSecondaria As Single     ' Altezza di infissione della vite nella ramo trave
        Public ViteDxSopra_hInfissionePrincipale As Single     ' Altezza di infissione della vite nella ramo colonna
        Public ViteDxSopra_bInfissioneSecondaria As Single      ' Spostamento orizzontale delle due viti di ancoraggio
        Public ViteDxSopra_bInfissionePrincipale As Single     ' Spostamento orizzontale delle due viti di ancoraggio
        Public ViteDxSopra_spessoreAncorantePrincipale As Single

        Public LviteConsigliata As Single
        Public doSxConsigliata As Single
        Public doDxConsigliata As Single
        Public doSxCalcolata As Single
        Public doDxCalcolata As Single

        Public Shared xa1 As Single = 7.0
        Public Shared xa2 As Single = 5.0
        Public Shared xa3 As Single = 2.5
        Public Shared xa1CG As Single = 10.0
        Public Shared xa2CG As Single = 4.0
        Public Shared xspLegno As Single = 12.0

        Public a1 As Single
        Public a2 As Single
        Public a3 As Single
        Public a1CG As Single
        Public a2CG As Single
        Public spLegno As Single
        Public dbordoSx As Single

        'distanza minima ammessa dai connettori dal bordo del legno della trave
        Public Shared dmin As Single = 6.0
        'distanza massima della prima fila di connettori rispetto al bordo del legno della trave
        Public Shared dmax As Single = 12.0

        Public Shared rapportodmin As Single = 0.6
        Public Shared rapportodmax As Single = 0.75

        ' LE RISULTANTI DELLE FORZE AGENTI SUL GRUPPO DI VITI
        Public FdaTaglio As Single
        Public FdaN As Single
        Public ForzaTot As Single

        Public catalogo As Gestione_Archivi.CataloghiViti

        Public D1CG As Boolean
        Public docD1CG As String
        Public moltD1CG As Single

        Public D2CG As Boolean
        Public docD2CG As String
        Public moltD2CG As Single

    End Structure


    Public Function CalcolaConnettoriGCtuttofiletto(ByVal scheda As FormJoint, ByVal FerramSTD As dati_GCtuttofiletto, ByRef stringheOut1() As ModCalc.strutturaStringa, ByRef stringheOutSint() As ModCalc.strutturaStringa) As ModCalc.dati_connessione
        Debugger.Break()

    End Function

    Public Function calcolaGeometriePenetrazioni(ByVal tmpFerramenta As dati_GCtuttofiletto)
        tmpFerramenta.a1 = tmpFerramenta.vite.Dfiletto * dati_GCtuttofiletto.xa1
        tmpFerramenta.a2 = tmpFerramenta.vite.Dfiletto * dati_GCtuttofiletto.xa2
        tmpFerramenta.a3 = tmpFerramenta.vite.Dfiletto * dati_GCtuttofiletto.xa3
        tmpFerramenta.a1CG = tmpFerramenta.vite.Dfiletto * dati_GCtuttofiletto.xa1CG
        tmpFerramenta.a2CG = tmpFerramenta.vite.Dfiletto * dati_GCtuttofiletto.xa2CG
        tmpFerramenta.spLegno = tmpFerramenta.vite.Dfiletto * dati_GCtuttofiletto.xspLegno

        tmpFerramenta.angloVite = PI / 4
        tmpFerramenta.LviteConsigliata = (tmpFerramenta.hs - 25) / Cos(tmpFerramenta.angloVite)

        ' GEOMETRIA DI POSIZIONAMENTO DEI CONNETTORI DESTRI SOPRA IL CAPO TRAVE E SINISTI SOPRA IL PILASTRO
        tmpFerramenta.ViteSxSopra_spessoreAncorantePrincipale = tmpFerramenta.vite.Lvite / 2
        tmpFerramenta.ViteDxSopra_spessoreAncoranteSecondaria = tmpFerramenta.vite.Lvite / 2
        tmpFerramenta.ViteDxSopra_bInfissioneSecondaria = (tmpFerramenta.ViteDxSopra_spessoreAncoranteSecondaria + dati_GCtuttofiletto.LincassoDx) * Cos(tmpFerramenta.angloVite)
        tmpFerramenta.ViteDxSopra_hInfissioneSecondaria = (tmpFerramenta.ViteDxSopra_spessoreAncoranteSecondaria + dati_GCtuttofiletto.LincassoDx) * Sin(tmpFerramenta.angloVite)
        tmpFerramenta.ViteSxSopra_hInfissioneSecondaria = tmpFerramenta.ViteDxSopra_hInfissioneSecondaria + tmpFerramenta.ViteDxSopra_bInfissioneSecondaria * Tan(tmpFerramenta.angoloSecondaria)
        Dim B As Single
        B = tmpFerramenta.ViteSxSopra_hInfissioneSecondaria / Sin(tmpFerramenta.angloVite)

        dati_GCtuttofiletto.LincassoSx = B - tmpFerramenta.ViteSxSopra_spessoreAncorantePrincipale
        tmpFerramenta.ViteSxSopra_bInfissionePrincipale = tmpFerramenta.ViteSxSopra_hInfissioneSecondaria / Tan(tmpFerramenta.angloVite)
        tmpFerramenta.ViteSxSopra_spessoreAncoranteSecondaria = tmpFerramenta.vite.Lvite / 2
        tmpFerramenta.ViteSxSopra_bInfissioneSecondaria = tmpFerramenta.ViteSxSopra_spessoreAncoranteSecondaria * Cos(tmpFerramenta.angloVite)
        tmpFerramenta.ViteSxSopra_hInfissioneSecondaria = tmpFerramenta.ViteSxSopra_spessoreAncoranteSecondaria * Sin(tmpFerramenta.angloVite)
        tmpFerramenta.ViteDxSopra_spessoreAncorantePrincipale = tmpFerramenta.vite.Lvite / 2
        tmpFerramenta.ViteDxSopra_bInfissionePrincipale = tmpFerramenta.ViteDxSopra_spessoreAncoranteSecondaria * Cos(tmpFerramenta.angloVite)
        tmpFerramenta.ViteDxSopra_hInfissionePrincipale = tmpFerramenta.ViteDxSopra_spessoreAncoranteSecondaria * Sin(tmpFerramenta.angloVite)

        tmpFerramenta.doSxCalcolata = tmpFerramenta.ViteSxSopra_bInfissionePrincipale
        tmpFerramenta.doDxCalcolata = tmpFerramenta.ViteDxSopra_bInfissioneSecondaria / Cos(tmpFerramenta.angoloSecondaria)

        tmpFerramenta.dbordoSx = tmpFerramenta.bp - tmpFerramenta.ViteSxSopra_spessoreAncorantePrincipale / 2 * Cos(tmpFerramenta.angloVite)
        Return tmpFerramenta

    End Function


End Module
