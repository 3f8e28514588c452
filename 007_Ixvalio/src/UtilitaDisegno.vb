''' <summary>
''' Layer del disegno 2D: elenco dei nomi, indice per nome e penne per layer.
''' </summary>
Module UtilitaDisegno

    Public Structure StrutturaLayers
        Dim numero As Short
        ''' <summary>
        ''' Nomi 1..numero.
        ''' </summary>
        Dim nomi() As String
    End Structure

    ''' <summary>
    ''' Indice del layer di nome nome; se non c'è lo aggiunge in fondo.
    ''' </summary>
    Public Function controllaLayer(ByVal nome As String, ByRef layers As StrutturaLayers) As Short
        For i As Short = 1 To layers.numero
            If String.Equals(layers.nomi(i), nome, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        layers.numero += 1S
        ReDim Preserve layers.nomi(layers.numero)
        layers.nomi(layers.numero) = nome
        Return layers.numero
    End Function

    ''' <summary>
    ''' Penna per ciascuno dei primi n layer: rossa per "selezionati", nera per gli altri.
    ''' </summary>
    Public Function CreaArrayLayer(ByVal n As Short, ByVal layers As StrutturaLayers) As Pen()
        Dim penne(n) As Pen
        For i As Integer = 1 To n
            penne(i) = If(String.Equals(layers.nomi(i), "selezionati", StringComparison.OrdinalIgnoreCase), Pens.Red, Pens.Black)
        Next
        Return penne
    End Function

    ''' <summary>
    ''' Carica le entità e nel disegno d e le restituisce disegnate a tutta immagine (zoom
    ''' estensione) con le penne dei layer; conTesti aggiunge le scritte.
    ''' </summary>
    Public Function LanciaDisegnoZoomExtension(ByVal penne() As Pen, ByVal d As Disegna, ByVal e As Disegna.entitàDisegno, Optional ByVal conTesti As Boolean = False) As Image
        d.caricaDatabase(e)
        Return d.disegnaEstensione(penne, conTesti)
    End Function

End Module
