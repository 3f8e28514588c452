' Holds module-wide shared state for the calculation code: text arrays, the load, service and
' hardware choices used to size a joint, image holders, and temporary values handed between
' routines. Every member is a public field, so any code in the program can read or overwrite it,
' and values persist until reassigned.
Imports StaticLib.Brivotra.Utility

Partial Module ModCalc

#Region "Formattazione testi"
    ''' <summary>
    ''' These arrays start as Nothing until some code assigns them, so check them before indexing.
    ''' </summary>
    Public classiAcciaio() As String
    Public classeImposta As Short
    Public contrasti() As String
    Public TipoPannello() As String
    Public temp_calcolo As parametri_temp_calcolo
    ''' <summary>
    ''' Equal parts is used unless other code sets a different distribution.
    ''' </summary>
    Public tipoDistribuzioneTaglio As tipoDistribuzioneT = tipoDistribuzioneT.partiUguali

#End Region

#Region "Variabili Utili per dimesionare il giunto"
    Public classeCarico As classeCar 'Valore legato alla durata standard di applicazione dei carichi

    Public contrasto As tipoContrasto
    Public classeServizio As ClasseServ

    'Tipo di ferramenta scelta per i giunti
    Public ferramentaGiunto As tipoFerramenta

#End Region

#Region "Immagini"

    ''' <summary>
    ''' Both names are arrays of the same structure, and each starts as Nothing.
    ''' </summary>
    Public UltimoOut() As strutturaStringa, UltimoOutSint() As strutturaStringa

    Public immagine As img
    Public immagineGiunto As img
    Public immagineGiuntoSTA As img
    Public immagineGiuntoCorona As img
    Public immagineBMF As img
    Public immagineAngolareSTD As img
    Public immagineParetiAngolareSTD As img
    Public immagineBMFSTD As img
    Public immagineScarpaBMFSTD As img
    Public immaginePareti As img
    Public immagineCGtuttofiletto As img
    Public immagineViteTuttofiletto As img
    ''' <summary>
    ''' Read once when the module is first initialized, so later changes to Dir_AppData are not
    ''' reflected here.
    ''' </summary>
    Public dirImage As String = Dichiarazioni.Dir_AppData
    Public fase_debug As Boolean = False
    Public abilitaStampa As Boolean
#End Region

#Region "Rigiro dati int tmp"
    Public fukImposto As Single
    Public TmpFerramenta As tipoFerramenta
    Public TmpCollegati As tipoCollegati

    Public TmpBMFChiodi As tipoAcciaio
    Public TmpBMFPerni As tipoAcciaio

    Public TmpGconnettori As tipoAcciaio
    Public TmpGRconnettori As tipoAcciaio
    Public TmpGanima As tipoAcciaio

    Public TmpFSconnettori As tipoAcciaio  'Corona

    Public TmpPannello As ParametriPannelliEN636_300_312

    Public IndexCollegati As Short
    Public tipoGiunto As GiuntiGenerici


    Public TolleranzaIntaglioG As Short
    ''' <summary>
    ''' The Short option value is copied at module initialization, so a later change must be
    ''' assigned here explicitly.
    ''' </summary>
    Public TolleranzaIntaglioBMF As Short = GestioneOpzioniJoint.StrutturaOpzioniJoint.tolleranzaIntaglio    ' (mm) modificabile da Form_opzioniJoint
    Public TolleranzaIntaglioALU As Short

#End Region

End Module
