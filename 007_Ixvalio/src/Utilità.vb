''' <summary>
''' Funzioni di servizio usate dai moduli di calcolo: conversioni, composizione forze, momento
''' polare, angoli, arrotondamenti e combinazioni di fori.
''' </summary>
Module Utilità

    Public Const PIGRECO As Single = Math.PI
    Public Const PG_2 As Single = Math.PI / 2

    ''' <summary>
    ''' Risultante di due forze e suo angolo (radianti) rispetto alla fibratura.
    ''' </summary>
    <Serializable()> Public Structure composizioneForze
        Dim Risultante As Single
        Dim angoloCONfibre As Single
    End Structure

    ''' <summary>
    ''' Momento polare di una griglia di connettori, distanza massima dal baricentro e angolo
    ''' della forza da momento sul connettore più lontano.
    ''' </summary>
    <Serializable()> Public Structure Jp_data
        Dim Jp As Single
        Dim d_max As Single
        Dim ang As Single
    End Structure

    ''' <summary>
    ''' Direzione da cui si misura l'angolo 0, un quarto di giro per voce.
    ''' </summary>
    Public Enum direzioneAngolo0
        piuX = 0
        piuY = 1
        menoX = 2
        menoY = 3
    End Enum

    Public Function TxtToSng(ByVal s As String) As Single
        Return Utility.gestStr.TxtToSng(s)
    End Function
    Public Function min_(ByVal a As Single, ByVal b As Single) As Single
        Return Utility.varie.min_(a, b)
    End Function
    Public Function max_(ByVal a As Single, ByVal b As Single) As Single
        Return Utility.varie.max_(a, b)
    End Function
    Public Function max_(ByVal v() As Single, ByVal ini As Short, ByVal fin As Short) As Single
        Return Utility.varie.max_(v, ini, fin)
    End Function

    ''' <summary>
    ''' Scrive le righe (dalla 1) nella griglia con le intestazioni e le larghezze date, con gli
    ''' stili di Utility.DGVstampa e il font risultati delle opzioni.
    ''' </summary>
    Public Sub scriveSuDGWJoint(ByVal dgv As DataGridView, ByVal str() As ModCalc.strutturaStringa, ByVal titoli() As String, ByVal larghezze() As Short)
        Dim stampa As New Utility.DGVstampa(opzioni)
        For i As Integer = 1 To str.GetUpperBound(0)
            With str(i)
                stampa.compila(.commento, .simbolo, .dato, .colore, .bold, .unita)
            End With
        Next
        stampa.stampa(dgv, titoli, larghezze)
    End Sub

    ''' <summary>
    ''' Somma vettoriale di due forze date con modulo e angolo (radianti, 0 = fibratura).
    ''' </summary>
    Public Function composizione_forze(ByVal F1 As Single, ByVal ang1 As Single, ByVal F2 As Single, ByVal ang2 As Single) As composizioneForze
        Dim x As Double = F1 * Math.Cos(ang1) + F2 * Math.Cos(ang2)
        Dim y As Double = F1 * Math.Sin(ang1) + F2 * Math.Sin(ang2)
        composizione_forze.Risultante = Math.Sqrt(x ^ 2 + y ^ 2)
        composizione_forze.angoloCONfibre = Math.Atan2(y, x)
    End Function

    ''' <summary>
    ''' Compone sul connettore la forza normale (a 0), quella da momento (ad angM) e il taglio
    ''' (a 3π/2).
    ''' </summary>
    Public Function componeNMT(ByVal N As Single, ByVal M As Single, ByVal angM As Single, ByVal T As Single) As composizioneForze
        Dim nt As composizioneForze = composizione_forze(N, 0, T, 3 * PG_2)
        Return composizione_forze(nt.Risultante, nt.angoloCONfibre, M, angM)
    End Function

    ''' <summary>
    ''' La resistenza con bu minimo fra quelle con bu > 0, dall'indice 1; indice 0 se nessuna.
    ''' </summary>
    Public Function MinOverZero(ByVal r() As ModCalc.resistenza) As ModCalc.ritornoResistenzaMin
        For i As Short = 1 To UBound(r)
            If r(i).bu > 0 And (MinOverZero.indice = 0 OrElse r(i).bu < MinOverZero.R.bu) Then
                MinOverZero.R = r(i)
                MinOverZero.indice = i
            End If
        Next
    End Function

    ''' <summary>
    ''' Numero di combinazioni di n fori prese a gruppi di almeno k (somma dei binomiali da k a n).
    ''' </summary>
    Public Function NoCombinazioni(ByVal n As Short, ByVal k As Short) As Long
        Dim c As Long = 1
        For j As Integer = 1 To n
            c = c * (n - j + 1) \ j
            If j >= k Then NoCombinazioni += c
        Next
        If k <= 0 Then NoCombinazioni += 1
    End Function

    Public Function Edispari(ByVal n As Short) As Boolean
        Return n Mod 2 <> 0
    End Function

    ''' <summary>
    ''' Griglia di nf file (interasse df, perpendicolare alla fibra) per nc colonne (interasse dc,
    ''' parallelo alla fibra), centrata nel baricentro.
    ''' </summary>
    Public Function Jp(ByVal nf As Single, ByVal nc As Single, ByVal df As Single, ByVal dc As Single) As Jp_data
        For i As Integer = 0 To nf - 1
            For j As Integer = 0 To nc - 1
                Jp.Jp += ((j - (nc - 1) / 2) * dc) ^ 2 + ((i - (nf - 1) / 2) * df) ^ 2
            Next
        Next
        Dim dx As Single = (nc - 1) / 2 * dc, dy As Single = (nf - 1) / 2 * df
        Jp.d_max = Math.Sqrt(dx ^ 2 + dy ^ 2)
        ' come calcolaJP: misurato dalla verticale, fra 0 e π/2
        Jp.ang = Math.Atan2(dx, dy)
    End Function

    Public Function frmt(ByVal v As Single, ByVal formato As String, ByVal n As Short) As String
        Return Format(v, formato).PadLeft(n)
    End Function

    ''' <summary>
    ''' L'etichetta del minore fra a e b (a parità, quella di b).
    ''' </summary>
    Public Function StrMin_(ByVal a As Single, ByVal sa As String, ByVal b As Single, ByVal sb As String) As String
        Return If(a < b, sa, sb)
    End Function

    ''' <summary>
    ''' Angolo del vettore (x, y) misurato dalla direzione rif, fra 0 e 2π.
    ''' </summary>
    Public Function angoloDi(ByVal x As Single, ByVal y As Single, ByVal rif As direzioneAngolo0) As Single
        Return angoloPositivo(Math.Atan2(y, x) - rif * PG_2)
    End Function
    Public Function angoloDiDOSA(ByVal dx As Single, ByVal dy As Single) As Single
        Return angoloDi(dx, dy, direzioneAngolo0.piuX)
    End Function
    Public Function angoloPositivo(ByVal a As Single) As Single
        a = a Mod (2 * PIGRECO)
        Return If(a < 0, a + 2 * PIGRECO, a)
    End Function
    ''' <summary>
    ''' Angolo fra la direzione e la fibratura, riportato fra 0 e π/2.
    ''' </summary>
    Public Function angoloRiportatoApigrecoMezzi(ByVal a As Single) As Single
        a = angoloPositivo(a) Mod PIGRECO
        Return If(a > PG_2, PIGRECO - a, a)
    End Function

    Public Function arrotondaAsuperioreConObbiettivoN(ByVal v As Single, ByVal passo As Single) As Single
        Return Math.Ceiling(v / passo) * passo
    End Function
    Public Function arrotondaAinferioreConObbiettivoN(ByVal v As Single, ByVal passo As Single) As Single
        Return Math.Floor(v / passo) * passo
    End Function

    ''' <summary>
    ''' Indici dei fori separati da virgola, con la virgola anche dopo l'ultimo: "1,2,4,".
    ''' </summary>
    Public Function creaStringa(ByVal seq() As Short) As String
        creaStringa = ""
        For Each s As Short In seq
            creaStringa &= s.ToString & ","
        Next
    End Function

    ''' <summary>
    ''' Tutti i sottoinsiemi di k elementi, nell'ordine dato, nel formato di creaStringa.
    ''' </summary>
    Public Function CombinazioniSemplici(ByVal el() As String, ByVal k As Short, Optional ByVal da As Integer = 0) As List(Of String)
        Dim lista As New List(Of String)
        If k = 0 Then
            lista.Add("")
            Return lista
        End If
        For i As Integer = da To el.Length - k
            For Each resto As String In CombinazioniSemplici(el, k - 1, i + 1)
                lista.Add(el(i) & "," & resto)
            Next
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Legge un'immagine attraverso il file system del runtime, che sotto Mono (MONO_IOMAP) riconosce
    ''' i separatori "\" dei percorsi; Image.FromFile passa il percorso alla libreria grafica così
    ''' com'è. Il file non resta aperto.
    ''' </summary>
    Public Function immagineDaFile(ByVal percorso As String) As Image
        Return Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(percorso)))
    End Function

    ''' <summary>
    ''' Salva un'immagine jpg attraverso il file system del runtime, come immagineDaFile la legge.
    ''' </summary>
    Public Sub salvaImmagine(ByVal img As Image, ByVal percorso As String)
        Using fs As New IO.FileStream(percorso, IO.FileMode.Create)
            img.Save(fs, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

End Module
