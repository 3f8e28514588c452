''' <summary>
''' Sollecitazioni del nodo scelte in FormSollecitazioni (le sole combinazioni spuntate) per la verifica del giunto.
''' </summary>
Module Passaggio_dati

    <Serializable()> Public Structure DatiSelezionatiNodo
        Public NomeElemento As String
        Public nodo As Integer
        Public x As Single
        Public y As Single
        Public tipoSezione As EsportaDati.ClsEsporta.sezioni
        Public base As Single
        Public altezza As Single
        Public distanzaElementi As Single
        Public NumElementi As Short
        Public classeLegno As Jointlib.cls_GL
        Public classeServizio As Short
        Public NumeroAste As Short
        Public nodoVinc As Integer
        Public NumeroCombinazioni As Short
        Public combMaxLegno As Integer
        Public combMaxAcciaio As Integer
        Public ImgN As Image
        Public ImgM As Image
        Public ImgT As Image
        Public SollecitazioniCombinazioni() As EsportaDati.ClsEsporta.SollecitazioniCombinazione   'da 1 a NumeroCombinazioni
    End Structure

End Module
