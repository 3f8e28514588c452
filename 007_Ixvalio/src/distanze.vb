Imports Ixvalio.ModCalc
''' <summary>
''' Interassi e distanze minime dei connettori e numero efficace secondo EN 1995-1-1 §8.
''' Gli angoli fra forza e fibratura sono in radianti, quelli per n_ef in gradi.
''' </summary>
Module distanze

    ''' <summary>
    ''' a1 parallelo e a2 perpendicolare alla fibra; a3f/a3c testa sollecitata/scarica, a4f/a4c
    ''' bordo sollecitato/scarico; a3 e a4 quelle che valgono nel caso (di norma le sollecitate).
    ''' </summary>
    <Serializable()> Public Structure distanze_minime
        Dim a1 As Single
        Dim a2 As Single
        Dim a3 As Single
        Dim a3c As Single
        Dim a3f As Single
        Dim a4 As Single
        Dim a4c As Single
        Dim a4f As Single
    End Structure

    ''' <summary>
    ''' Direzione (gradi, 0 = fibratura) verso cui esce il bordo o la testa considerati.
    ''' </summary>
    Public Enum uscenteBordo
        angolo90 = 90
        angolo270 = 270
    End Enum
    Public Enum uscenteTesta
        angolo0 = 0
        angolo180 = 180
    End Enum

    ''' <summary>
    ''' Le viti si trattano come chiodi fino a d = 6 mm e come bulloni oltre (§8.7.1).
    ''' </summary>
    Private Function comeChiodo(ByVal ferr As tipoFerramenta, ByVal d As Single) As Boolean
        Return ferr = tipoFerramenta.ChiodoLiscio Or ferr = tipoFerramenta.ChiodoAderenzaMigliorata Or (ferr = tipoFerramenta.vite And d <= 6)
    End Function

    ''' <summary>
    ''' Tabelle 8.2 (chiodi), 8.3 (graffe), 8.4 (bulloni), 8.5 (spinotti) e 8.6 (viti assiali).
    ''' d sceglie la regola, ds (diametro per le distanze, filetto delle viti) le moltiplica.
    ''' </summary>
    Private Function distanzeEC5(ByVal ferr As tipoFerramenta, ByVal mat As materiali, ByVal rk As Single, ByVal altroMat As materiali,
                                 ByVal tipoPannello As ParametriPannelliEN636_300_312.tipo_GenericoPannello,
                                 ByVal d As Single, ByVal ds As Single, ByVal ang As Single, ByVal preforo As Boolean) As distanze_minime
        Dim c As Single = Math.Abs(Math.Cos(ang)), s As Single = Math.Abs(Math.Sin(ang))
        Dim a1, a2, a3f, a3c, a4f, a4c As Single
        If ds <= 0 Then ds = d
        If comeChiodo(ferr, d) Then
            Dim k As Single = If(d < 5, 2, 5)
            If preforo Then
                a1 = 4 + c : a2 = 3 + s : a3f = 7 + 5 * c : a3c = 7 : a4f = 3 + If(d < 5, 2, 4) * s : a4c = 3
            ElseIf rk <= 420 Then
                a1 = 5 + If(d < 5, 5, 7) * c : a2 = 5 : a3f = 10 + 5 * c : a3c = 10 : a4f = 5 + k * s : a4c = 5
            Else
                a1 = 7 + 8 * c : a2 = 7 : a3f = 15 + 5 * c : a3c = 15 : a4f = 7 + k * s : a4c = 7
            End If
            ' §8.3.1.4: acciaio-legno interassi × 0,7; §8.3.1.3: pannello-legno × 0,85
            If altroMat = materiali.acciaio Then a1 *= 0.7F : a2 *= 0.7F
            If mat = materiali.pannello Or altroMat = materiali.pannello Then a1 *= 0.85F : a2 *= 0.85F
            ' §8.3.1.3(2): bordi e testate nel compensato
            If mat = materiali.pannello And tipoPannello = ParametriPannelliEN636_300_312.tipo_GenericoPannello.Compensato Then
                a3c = 3 : a4c = 3 : a3f = 3 + 4 * s : a4f = a3f
            End If
        ElseIf ferr = tipoFerramenta.Cambretta Then
            a1 = 10 + 5 * c : a2 = 15 : a3f = 15 + 5 * c : a3c = 15 : a4f = 15 + 5 * s : a4c = 10
        ElseIf ferr = tipoFerramenta.Bullone Or ferr = tipoFerramenta.BulloneCalibrato Or ferr = tipoFerramenta.vite Then
            ' a3c: per α entro 30° dalla fibra (sin < 0,5) vale 4d
            a1 = 4 + c : a2 = 4 : a3f = Math.Max(7, 80 / ds) : a3c = If(s < 0.5, 4, Math.Max(1 + 6 * s, 4))
            a4f = Math.Max(2 + 2 * s, 3) : a4c = 3
        Else
            ' spinotti e gli altri a gambo liscio
            a1 = 3 + 2 * c : a2 = 3 : a3f = Math.Max(7, 80 / ds) : a3c = If(s < 0.5, 3, Math.Max(a3f * s, 3))
            a4f = Math.Max(2 + 2 * s, 3) : a4c = 3
        End If
        If ferr = tipoFerramenta.vite Then
            ' Tabella 8.6, viti caricate assialmente: a1 7d, a2 5d, baricentro filetto da testa 10d e da bordo 4d
            a1 = Math.Max(a1, 7) : a2 = Math.Max(a2, 5) : a3f = Math.Max(a3f, 10) : a3c = Math.Max(a3c, 10)
            a4f = Math.Max(a4f, 4) : a4c = Math.Max(a4c, 4)
        End If
        With distanzeEC5
            .a1 = a1 * ds : .a2 = a2 * ds : .a3f = a3f * ds : .a3c = a3c * ds : .a4f = a4f * ds : .a4c = a4c * ds
            .a3 = .a3f : .a4 = .a4f
        End With
    End Function

    ''' <summary>
    ''' Distanze per l'elemento di materiale mat di conn; l'altro elemento di conn e il tipo di
    ''' pannello scelgono le riduzioni. dFiletto (viti) è il diametro per le distanze.
    ''' </summary>
    Public Function tornaDistanzeNew(ByVal conn As dati_connessione, ByVal ferr As tipoFerramenta, ByVal mat As materiali, ByVal rk As Single, ByVal d As Single,
                                     Optional ByVal dFiletto As Single = 0, Optional ByVal angRad As Single = 0, Optional ByVal angDeg As Single = 0,
                                     Optional ByVal preforo As Boolean = False, Optional ByVal angGraf As Boolean = False) As distanze_minime
        Dim tipoP As ParametriPannelliEN636_300_312.tipo_GenericoPannello
        If conn.Pannello IsNot Nothing Then tipoP = conn.Pannello.tipoGenerale
        Return distanzeEC5(ferr, mat, rk, If(mat = conn.Materiale_t1, conn.Materiale_t2, conn.Materiale_t1), tipoP, d, dFiletto, angRad, preforo)
    End Function

    ''' <summary>
    ''' Con la forza ad angolo beta (radianti) a3 e a4 sono quelle della testa e del bordo che
    ''' escono nelle direzioni date: sollecitati se la forza va verso di loro.
    ''' </summary>
    Public Function tornaDistanze(ByVal ferr As tipoFerramenta, ByVal mat As materiali, ByVal rk As Single, ByVal altroMat As materiali, ByVal d As Single,
                                  ByVal beta As Single, ByVal bordo As uscenteBordo, ByVal testa As uscenteTesta) As distanze_minime
        Dim r As distanze_minime = distanzeEC5(ferr, mat, rk, altroMat, Nothing, d, d, beta, False)
        r.a3 = If(Math.Cos(beta - testa * Math.PI / 180) > 0, r.a3f, r.a3c)
        r.a4 = If(Math.Cos(beta - bordo * Math.PI / 180) > 0, r.a4f, r.a4c)
        Return r
    End Function

    Public Function torna_interassiGenerale(ByVal tipo As tipoFerramenta, ByVal tipoPannello As ParametriPannelliEN636_300_312.tipo_GenericoPannello,
                                            ByVal mat As materiali, ByVal altroMat As materiali, ByVal rk As Single, ByVal d As Single,
                                            ByVal dPERdistanze As Single, ByVal ang As Single, ByVal preforo As Boolean) As distanze_minime
        Return distanzeEC5(tipo, mat, rk, altroMat, tipoPannello, d, dPERdistanze, ang, preforo)
    End Function

    Public Function torna_distanzeZenrotec(ByVal ferr As tipoFerramenta, ByVal mat As materiali, ByVal rk As Single, ByVal altroMat As materiali,
                                           ByVal tipoPannello As ParametriPannelliEN636_300_312.tipo_GenericoPannello, ByVal d As Single,
                                           ByVal ang As Single, ByVal preforo As Boolean) As distanze_minime
        Return distanzeEC5(ferr, mat, rk, altroMat, tipoPannello, d, d, ang, preforo)
    End Function

    ''' <summary>
    ''' n_ef di una fila di n connettori ad interasse a1, con la forza ad angDeg gradi dalla fibra.
    ''' Chiodi (e viti fino a 6 mm) non sfalsati: n^kef, kef dalla tabella 8.1; bulloni e spinotti:
    ''' (8.34) min(n, n^0,9·(a1/13d)^0,25). Fra 0 e 90° si interpola linearmente fino a n.
    ''' </summary>
    Public Function Neff_paralleloGenerale(ByVal tipo As tipoFerramenta, ByVal n As Single, ByVal a1 As Single, ByVal d As Single, ByVal dPERdistanze As Single,
                                           ByVal altroMat As materiali, ByVal angDeg As Single, ByVal preforo As Boolean, ByVal sfalsatura As Boolean) As Single
        Dim ds As Single = If(dPERdistanze > 0, dPERdistanze, d)
        Dim nef As Single = n
        If n <= 1 Or tipo = tipoFerramenta.Cambretta Then Return n
        If comeChiodo(tipo, d) Then
            If Not sfalsatura Then nef = n ^ kef(a1 / ds, preforo)
        Else
            nef = Math.Min(n, n ^ 0.9 * (a1 / (13 * ds)) ^ 0.25)
        End If
        Return nef + (n - nef) * Math.Min(Math.Abs(angDeg), 90) / 90
    End Function

    ''' <summary>
    ''' Tabella 8.1 interpolata: a1 = 4d → 0,5 (solo con preforo), 7d → 0,7, 10d → 0,85, 14d → 1.
    ''' </summary>
    Private Function kef(ByVal a1d As Single, ByVal preforo As Boolean) As Single
        If a1d >= 14 Then Return 1
        If a1d >= 10 Then Return 0.85 + 0.15 * (a1d - 10) / 4
        If a1d >= 7 Or Not preforo Then Return 0.7 + 0.15 * (Math.Max(a1d, 7) - 7) / 3
        Return 0.5 + 0.2 * (Math.Max(a1d, 4) - 4) / 3
    End Function

    ''' <summary>
    ''' n_ef parallelo alla fibra della connessione (nf connettori ad interasse df). Chiodi senza
    ''' preforo con a1 sotto 7d non hanno kef (tabella 8.1): errore, salvo svincola.
    ''' </summary>
    Public Function NumeroEfficace(ByVal ferr As tipoFerramenta, ByVal conn As dati_connessione, ByVal angDeg As Single, ByVal svincola As Boolean) As numeriEfficaci
        Dim ds As Single = If(ferr = tipoFerramenta.vite And conn.dFiletto > 0, conn.dFiletto, conn.d)
        NumeroEfficace.ret = True
        If comeChiodo(ferr, conn.d) And conn.nf > 1 And Not (conn.flagPreforo Or conn.flagSfalsatura Or svincola) And conn.df < 7 * ds Then
            NumeroEfficace.ret = False
            NumeroEfficace.strRet = "interasse parallelo alle fibre " & Format(conn.df, "0") & " < 7d = " & Format(7 * ds, "0") & " mm senza preforo"
        End If
        NumeroEfficace.nef = Neff_paralleloGenerale(ferr, conn.nf, conn.df, conn.d, ds, materiali.legno, angDeg, conn.flagPreforo, conn.flagSfalsatura)
    End Function

End Module
