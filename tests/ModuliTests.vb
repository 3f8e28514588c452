Imports System.IO
Imports Xunit
Imports Ixvalio
Imports Ixvalio.ModCalc

''' <summary>
''' Regole dei moduli Utilità, distanze e della lettura DXF che i test dei calcoli non toccano.
''' </summary>
Public Class ModuliTests

    Private Function mm(ParamArray v() As Single) As Double()
        Return v.Select(Function(x) Math.Round(x, 2)).ToArray
    End Function

    <Fact>
    Public Sub PiastraForataJy()
        ' piastra 10 × 400, fori d 18 a interasse 60 centrati sull'asse: Jy = s·h³/12 − Σ(s·d³/12 + s·d·y²)
        Dim netto = Function(y() As Double) 10 * 400 ^ 3 / 12 - y.Sum(Function(v) 10 * 18 ^ 3 / 12 + 10 * 18 * v ^ 2)
        Dim dispari = netto({0, 60, -60})
        Assert.InRange(Calcolo_caratteristiche.calcolaModuliDepuratiDaForiGenerico(10, 400, 1, 3, 60, 18, 0).Jy, dispari - 1, dispari + 1)
        Dim pari = netto({30, -30, 90, -90, 150, -150})
        Assert.InRange(Calcolo_caratteristiche.calcolaModuliDepuratiDaForiGenerico(10, 400, 1, 6, 60, 18, 0).Jy, pari - 1, pari + 1)
    End Sub

    <Fact>
    Public Sub DistanzeEC5()
        ' Tab. 8.2, chiodo d 4 senza preforo, rk 350, α 0: a1 (5+5)d, a2 5d, a3t (10+5)d, a3c 10d, a4t/a4c 5d
        Dim c = distanze.torna_distanzeZenrotec(tipoFerramenta.ChiodoLiscio, ModCalc.materiali.legno, 350, ModCalc.materiali.legno, Nothing, 4, 0, False)
        Assert.Equal({40.0, 20, 60, 40, 20, 20}, mm(c.a1, c.a2, c.a3f, c.a3c, c.a4f, c.a4c))
        ' 420 < rk ≤ 500, d 6, α 90°: a1 7d, a4t (7+5)d; con preforo a2 (3+1)d; acciaio-legno a1 × 0,7
        c = distanze.torna_distanzeZenrotec(tipoFerramenta.ChiodoLiscio, ModCalc.materiali.legno, 450, ModCalc.materiali.legno, Nothing, 6, Math.PI / 2, False)
        Assert.Equal({42.0, 72}, mm(c.a1, c.a4f))
        Assert.Equal(24, distanze.torna_distanzeZenrotec(tipoFerramenta.ChiodoLiscio, ModCalc.materiali.legno, 350, ModCalc.materiali.legno, Nothing, 6, Math.PI / 2, True).a2, 3)
        Assert.Equal(0.7F * 72, distanze.torna_distanzeZenrotec(tipoFerramenta.ChiodoLiscio, ModCalc.materiali.legno, 350, ModCalc.materiali.acciaio, Nothing, 6, 0, False).a1, 3)
        ' Tab. 8.4, bullone d 12: α 0 → a1 5d, a3t max(7d, 80), a3c 4d; α 90° → a3c (1+6)d, a4t 4d
        Dim b = distanze.torna_distanzeZenrotec(tipoFerramenta.Bullone, ModCalc.materiali.legno, 380, ModCalc.materiali.acciaio, Nothing, 12, 0, False)
        Assert.Equal({60.0, 48, 84, 48, 36}, mm(b.a1, b.a2, b.a3f, b.a3c, b.a4f))
        b = distanze.torna_distanzeZenrotec(tipoFerramenta.Bullone, ModCalc.materiali.legno, 380, ModCalc.materiali.acciaio, Nothing, 12, Math.PI / 2, False)
        Assert.Equal({84.0, 48}, mm(b.a3c, b.a4f))
        ' Tab. 8.5, spinotto d 8 a α 0: a1 5d, a3t 80 mm
        Dim s = distanze.torna_distanzeZenrotec(tipoFerramenta.PernoAcciaio, ModCalc.materiali.legno, 380, ModCalc.materiali.legno, Nothing, 8, 0, False)
        Assert.Equal({40.0, 80, 24}, mm(s.a1, s.a3f, s.a3c))
        ' forza verso +x: la testa che esce a 0° è sollecitata, il bordo a 270° scarico
        Dim t = distanze.tornaDistanze(tipoFerramenta.Bullone, ModCalc.materiali.legno, 380, ModCalc.materiali.legno, 12, 0, distanze.uscenteBordo.angolo270, distanze.uscenteTesta.angolo0)
        Assert.Equal({84.0, 36}, mm(t.a3, t.a4))
        Assert.Equal(48.0F, distanze.tornaDistanze(tipoFerramenta.Bullone, ModCalc.materiali.legno, 380, ModCalc.materiali.legno, 12, Math.PI, distanze.uscenteBordo.angolo270, distanze.uscenteTesta.angolo0).a3)
    End Sub

    <Fact>
    Public Sub NumeroEfficace()
        ' (8.34): 4 bulloni ad a1 = 5d danno 4^0,9·(5/13)^0,25 = 2,742; a 30° 2,742 + 1,258/3 = 3,16
        Assert.Equal(2.742, distanze.Neff_paralleloGenerale(tipoFerramenta.Bullone, 4, 60, 12, 12, ModCalc.materiali.legno, 0, False, False), 3)
        Assert.Equal(3.16, distanze.Neff_paralleloGenerale(tipoFerramenta.Bullone, 4, 60, 12, 12, ModCalc.materiali.legno, 30, False, False), 2)
        ' Tab. 8.1: chiodi ad a1 = 10d kef 0,85; sfalsati n_ef = n
        Assert.Equal(5 ^ 0.85, distanze.Neff_paralleloGenerale(tipoFerramenta.ChiodoLiscio, 5, 40, 4, 4, ModCalc.materiali.legno, 0, False, False), 3)
        Assert.Equal(5.0F, distanze.Neff_paralleloGenerale(tipoFerramenta.ChiodoLiscio, 5, 40, 4, 4, ModCalc.materiali.legno, 0, False, True))
        ' chiodi senza preforo sotto 7d: kef non definito, errore
        Dim conn As New dati_connessione With {.d = 4, .nf = 5, .df = 16}
        Assert.False(distanze.NumeroEfficace(tipoFerramenta.ChiodoLiscio, conn, 0, False).ret)
        conn.flagPreforo = True
        Assert.Equal(5 ^ 0.5, distanze.NumeroEfficace(tipoFerramenta.ChiodoLiscio, conn, 0, False).nef, 3)
    End Sub

    <Fact>
    Public Sub ForzeEGeometria()
        ' 3 lungo la fibra e 4 a 90° danno 5 a 53,13°; N 4 e T 3 (a 270°) 5 a -36,87°
        Dim f = Utilità.composizione_forze(3, 0, 4, Math.PI / 2)
        Assert.Equal(5, f.Risultante, 4)
        Assert.Equal(0.9273, f.angoloCONfibre, 4)
        Assert.Equal(-0.6435, Utilità.componeNMT(4, 0, 0, 3).angoloCONfibre, 4)
        ' griglia 2×2 a 100 mm: Jp = 4·(50² + 50²), r max 70,7
        Dim j = Utilità.Jp(2, 2, 100, 100)
        Assert.Equal(20000, j.Jp, 1)
        Assert.Equal(70.71, j.d_max, 2)
        ' 4 fori, almeno 2: 6 + 4 + 1 combinazioni
        Assert.Equal(11L, Utilità.NoCombinazioni(4, 2))
        Assert.Equal({"1,2,", "1,3,", "2,3,"}, Utilità.CombinazioniSemplici({"1", "2", "3"}, 2).ToArray)
        Assert.Equal(60.0F, Controlli.normalizzaAngolo(120))
        Assert.Equal(-90.0F, Controlli.normalizzaAngoloConSegno(270))
    End Sub

    <Fact>
    Public Sub DxfRiletto()
        Dim nome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim dxf As New Dxflib.DxfWrite(nome)
        dxf.DXF_Line("Piastra", 0, 0, 0, 12.6, 50, 0)
        dxf.DXF_Circle("Fori", 10, 20, 0, 6)
        dxf.DXF_Rectangle("Bordo", 0, 0, 0, 100, 60, 0)
        dxf.DXF_Text("Testi", 5, 5, 0, 3, "lato 1")
        dxf.Salva()
        Dim r As New Dxflib.dxfRead(nome & ".dxf")
        Assert.True(r.apribile)
        r.Apri()
        With r.entità
            Assert.Equal({1S, 1S, 1S, 1S}, {.nlinee, .ncerchi, .npolilinee, .nstringhe})
            Assert.Equal({"Piastra", "Fori", "Bordo", "Testi"}, {.linee(1).layer, .Cerchi(1).layer, .Polilinee(1).layer, .Stringhe(1).layer})
            Assert.Equal({13.0F, 50, 6}, {.linee(1).fin.x, .linee(1).fin.y, .Cerchi(1).Raggio})
            Assert.Equal(4S, .Polilinee(1).lati)
            Assert.Equal({100.0F, 60}, {.Polilinee(1).ini(3).x, .Polilinee(1).ini(3).y})
            Assert.Equal("lato 1", .Stringhe(1).valore)
        End With
        Assert.False(New Dxflib.dxfRead(nome & ".non").apribile)
    End Sub

End Class
