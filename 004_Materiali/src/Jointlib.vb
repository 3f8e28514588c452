Imports System.Math

Namespace Global.Jointlib

    ''' <summary>
    ''' Acciaio di un connettore: classe numerata come nel programma (vedi ParametriAcciai_EC3).
    ''' </summary>
    <Serializable()> _
    Public Class cls_S
        Inherits Global.Materiali.ParametriAcciai_EC3
    End Class

    ''' <summary>
    ''' Classe di legno (EN 14080/14081); ToString restituisce la sigla della classe caricata.
    ''' </summary>
    <Serializable()> _
    Public Class cls_GL
        Inherits Global.Materiali.ParametriLegno_EN14080_EN14081

        Public Overrides Function ToString() As String
            Return testoSintetico
        End Function
    End Class

    ''' <summary>
    ''' Collegamento a chiodi a singola sezione resistente secondo EN 1995-1-1 (8.2, 8.3): legno-legno,
    ''' acciaio-legno o pannello-legno. Forze in N, lunghezze in mm, angoli forza-fibra in radianti.
    ''' Per acciaio-legno t1 è il legno e t2 la piastra; negli altri casi t1 è l'elemento lato testa.
    ''' </summary>
    Public Class cls_chiodi

        ''' <summary>
        ''' resistenza caratteristica a taglio del singolo chiodo (minimo dei modi di rottura)
        ''' </summary>
        Public FvarkMin As Single
        ''' <summary>
        ''' resistenza di calcolo a taglio del singolo chiodo
        ''' </summary>
        Public Fvrd As Single
        ''' <summary>
        ''' resistenza di calcolo a taglio del collegamento (nef chiodi per fila x nc file)
        ''' </summary>
        Public FvrdtotConn As Single
        ''' <summary>
        ''' resistenza caratteristica e di calcolo a estrazione del collegamento
        ''' </summary>
        Public Fatot, Fadtot As Single
        Public gammaMlegno As Single

        ' collegati come numerati nel programma
        Private Const LegnoLegno As Short = 1, AcciaioLegno As Short = 2, PannelloLegno As Short = 6

        Public Sub New(ByVal d As Single, ByVal lh As Single, ByVal dh As Single, ByVal collegati As Short,
                       ByVal t1 As Single, ByVal t2 As Single, ByVal nf As Short, ByVal nc As Short,
                       ByVal df As Single, ByVal dc As Single, ByVal classeLegno As Short, ByVal indiceAcciaio As Short,
                       ByVal classePannello As Short, ByVal rkPannello As Single, ByVal preforo As Boolean,
                       ByVal sfalsati As Boolean, ByVal estrazioneImposta As Boolean, ByVal estrazione As Single,
                       ByVal kmod As Single, ByVal a1 As Single, ByVal a2 As Single, ByVal gammaM As Single)

            Dim legno As New Global.Materiali.ParametriLegno_EN14080_EN14081
            legno.parametri_classe(classeLegno)
            Dim acciaio As New cls_S
            ' indice del programma a base 0 (0 = S235)
            acciaio.parametri_classe(indiceAcciaio + 1)

            ' penetrazione lato punta, al più lo spessore dell'elemento
            Dim tef As Single
            If collegati = AcciaioLegno Then
                tef = Min(lh - t2, t1)
            Else
                tef = Min(lh - t1, t2)
            End If

            ' rifollamento (8.3.1.1, 8.3.1.3)
            Dim fhLegno1 As Single = rifollamentoLegno(legno.rk, d, preforo, a1)
            Dim fhLegno2 As Single = rifollamentoLegno(legno.rk, d, preforo, a2)
            Dim fh1 As Single = fhLegno1
            Dim rkTesta As Single = legno.rk
            If collegati = PannelloLegno Then
                rkTesta = rkPannello
                Select Case classePannello
                    Case 0 To 2 ' compensato
                        fh1 = 0.11 * rkPannello * d ^ -0.3
                    Case 3 To 8 ' OSB e pannelli di particelle
                        fh1 = 65 * d ^ -0.7 * t1 ^ 0.1
                    Case Else ' fibrogesso
                        fh1 = 7 * d ^ -0.7 * t1 ^ 0.9
                End Select
            End If

            ' estrazione (8.3.2), chiodi lisci: riduzione fra 8d e 12d di penetrazione
            Dim Faxrk As Single
            If estrazioneImposta Then
                Faxrk = estrazione
            Else
                Dim faxk As Single = 0.00002 * legno.rk ^ 2
                Dim lef As Single = Min(1, Max(0, tef / (4 * d) - 2))
                Faxrk = faxk * d * tef * lef
                If collegati <> AcciaioLegno Then
                    Faxrk = Min(Faxrk, Max(0.00007 * rkTesta ^ 2 * dh ^ 2, faxk * d * (lh - tef)))
                End If
            End If

            ' momento di snervamento chiodi a gambo tondo (8.3.1.1)
            Dim Myk As Single = 0.3 * acciaio.fuk * d ^ 2.6
            ' contributo dell'effetto fune: quota forfettaria del taglio, maggiore con preforo
            Dim quota As Single = If(preforo, 0.5, 0.15)

            If collegati = AcciaioLegno Then
                ' piastra sottile (t <= 0.5d) e spessa (t >= d), interpolazione lineare fra le due (8.2.3)
                Dim sottile As Single = Min(0.4 * fhLegno1 * tef * d, fune(1.15 * Sqrt(2 * Myk * fhLegno1 * d), Faxrk, quota))
                Dim spessa As Single = Min(fhLegno1 * tef * d,
                                       Min(fune(fhLegno1 * tef * d * (Sqrt(2 + 4 * Myk / (fhLegno1 * d * tef ^ 2)) - 1), Faxrk, quota),
                                           fune(2.3 * Sqrt(Myk * fhLegno1 * d), Faxrk, quota)))
                Dim r As Single = Min(1, Max(0, (t2 - 0.5 * d) / (0.5 * d)))
                FvarkMin = sottile + (spessa - sottile) * r
            Else
                ' legno-legno o pannello-legno a singola sezione (8.2.2), t2 = penetrazione lato punta
                Dim b As Single = fhLegno2 / fh1
                Dim u As Single = tef / t1
                Dim base As Single = fh1 * t1 * d
                FvarkMin = Min(base, fhLegno2 * tef * d)
                FvarkMin = Min(FvarkMin, fune(base / (1 + b) * (Sqrt(b + 2 * b ^ 2 * (1 + u + u ^ 2) + b ^ 3 * u ^ 2) - b * (1 + u)), Faxrk, quota))
                FvarkMin = Min(FvarkMin, fune(1.05 * base / (2 + b) * (Sqrt(2 * b * (1 + b) + 4 * b * (2 + b) * Myk / (fh1 * d * t1 ^ 2)) - b), Faxrk, quota))
                FvarkMin = Min(FvarkMin, fune(1.05 * fh1 * tef * d / (1 + 2 * b) * (Sqrt(2 * b ^ 2 * (1 + b) + 4 * b * (1 + 2 * b) * Myk / (fh1 * d * tef ^ 2)) - b), Faxrk, quota))
                FvarkMin = Min(FvarkMin, fune(1.15 * Sqrt(2 * b / (1 + b)) * Sqrt(2 * Myk * fh1 * d), Faxrk, quota))
            End If

            ' numero efficace di chiodi in una fila parallela alla fibra (8.3.1.1(8), prospetto 8.1)
            Dim nef As Single = nf
            If Not sfalsati Then nef = nf ^ kef(df / d)

            gammaMlegno = gammaM
            Fvrd = kmod * FvarkMin / gammaM
            FvrdtotConn = Fvrd * nef * nc
            Fatot = Faxrk * nf * nc
            Fadtot = kmod * Fatot / gammaM
        End Sub

        ' Johansen più l'effetto fune Fax/4, limitato alla quota del termine di Johansen
        Private Shared Function fune(ByVal johansen As Single, ByVal Faxrk As Single, ByVal quota As Single) As Single
            Return johansen + Min(Faxrk / 4, quota * johansen)
        End Function

        Private Shared Function rifollamentoLegno(ByVal rk As Single, ByVal d As Single, ByVal preforo As Boolean, ByVal angolo As Single) As Single
            If d <= 8 Then
                If preforo Then Return 0.082 * (1 - 0.01 * d) * rk
                Return 0.082 * rk * d ^ -0.3
            End If
            Return 0.082 * (1 - 0.01 * d) * rk / ((1.35 + 0.015 * d) * Sin(angolo) ^ 2 + Cos(angolo) ^ 2)
        End Function

        ' kef in funzione della spaziatura a1/d, interpolato fra i valori del prospetto 8.1
        Private Shared Function kef(ByVal a1d As Single) As Single
            Dim a() As Single = {4, 7, 10, 14}
            Dim k() As Single = {0.5, 0.7, 0.85, 1}
            If a1d <= a(0) Then Return k(0)
            For i As Integer = 1 To 3
                If a1d <= a(i) Then Return k(i - 1) + (k(i) - k(i - 1)) * (a1d - a(i - 1)) / (a(i) - a(i - 1))
            Next
            Return 1
        End Function

    End Class

End Namespace
