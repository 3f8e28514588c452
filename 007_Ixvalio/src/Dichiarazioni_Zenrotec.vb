''' <summary>
''' Dichiarazioni comuni per viti, norma e lingua correnti.
''' </summary>
Module Dichiarazioni_Zenrotec
    ''' <summary>
    ''' Codici di PossibiliAccoppiamenti del catalogo viti: stessa numerazione di ModCalc.tipoCollegati, più XlamXlam.
    ''' </summary>
    Public Enum accoppiamentiPossibili
        LegnoLegno = 1
        AcciaioLegno = 2
        LegnoLegnoLegno = 3
        AcciaioLegnoAcciaio = 4
        LegnoAcciaioLegno = 5
        PannelloLegno = 6
        PannelloLegnoPannello = 7
        LegnoPannelloLegno = 8
        XlamXlam = 9
    End Enum

    Public Enum tipoCollegatiVitiZenrotec
        LegnoLegno = 1
        AcciaioLegno = 2
        LegnoLegnoLegno = 3
        PannelloLegno = 6
        LegnoPannelloLegno = 8
        XlamXlam = 9
    End Enum

    Public Enum latiZenrotec
        unLato
        dueLati
    End Enum

    Public Enum latiCoda
        unLato
        dueLati
    End Enum

    ''' <summary>
    ''' nomi dei file immagine dei tipi di collegamento a viti (indici 0..5, vedi GestioneFormZenrotec)
    ''' </summary>
    Public Structure TipiCollegamentiViti
        Public noTipi As Short
        Public nomeFIleTipo() As String
    End Structure

    Public parNorma As ParametriNormaZenrotec
    Public parametriNormaPARETEservizio As ParametriNormaZenrotec
    Public parLingua As Gestione_Archivi.ParametriLingua
    Public possibiliAccoppiamentiTUTTOFILETTO() As accoppiamentiPossibili
    Public vitiAmmesseTUTTOFILETTO() As Gestione_Archivi.CataloghiViti.tipi
    Public ConnessioneViti As TipiCollegamentiViti
    Public DirImmaginiZenrotec As String = Dir_AppData + "\Immagini\"
    Public DirDocumentiZenrotec As String = Dir_AppData + "\Documenti\"
End Module
