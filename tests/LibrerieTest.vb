Imports System.IO
Imports Xunit
Imports StaticLib

''' <summary>
''' Each test builds its inputs in code and compares library results with hand-computed values, so a
''' changed formula shows up in the asserted digits.
''' </summary>
Public Class LibrerieTest

    <Fact>
    Public Sub XlamMetodoGamma()
        ' CLT 40/20/40 (0°/90°/0°), b = 1000, GL24h (E0mean 11500, Grmean 65), Lef = 3000.
        ' Hand calculation: a = ±30, K = b·Gr/h = 3250, beta = pi²·E·b·h/L² = 504.45,
        ' the system gives y = 2K/(2K + beta) = 0.92798 for both layers, so
        ' Jy0ef = 2·1000·40³/12 + 2·0.92798·40000·30² = 77.48e6 mm4 (Jy0net 82.67e6).
        Dim legno As New Materiali.ParametriLegno_EN14080_EN14081
        legno.parametri_classe(Materiali.ParametriLegno_EN14080_EN14081.classe.GL24h)
        Dim strati() As Caratteristiche_sezioni.datiStrati = {
            New Caratteristiche_sezioni.datiStrati With {.spessore = 40, .angolo = 0},
            New Caratteristiche_sezioni.datiStrati With {.spessore = 20, .angolo = 90},
            New Caratteristiche_sezioni.datiStrati With {.spessore = 40, .angolo = 0}}
        Dim cs As New Caratteristiche_sezioni
        ' The section properties of the three layers over a width of 1000 feed the gamma method
        ' below through the same object.
        Dim p = cs.CaratteristicheStatichePannello(strati, 0, legno, 1000)
        Assert.Equal(82.667, p.Jy0net / 1000000.0, 2)
        ' Lef enters beta through L², so it has to be set on p before the gamma method runs, while
        ' the net inertia asserted above is independent of it.
        p.Lef = 3000
        ' The result is assigned back to p, and the y values and Jy0ef are read from it.
        p = cs.caratteristicheDeformazionePannelloMetodoY(p, legno)
        ' valoriY(0, 0) is the first layer's entry, and the symmetric layup gives the same value
        ' for the other outer layer.
        Assert.Equal(0.92798, p.valoriY(0, 0), 4)
        Assert.Equal(77.481, p.Jy0ef / 1000000.0, 2)
    End Sub

    <Fact>
    Public Sub DxfConEntita()
        Dim nome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim dxf As New Dxflib.DxfWrite(nome)
        dxf.DXF_Line("Piastra", 0, 0, 0, 12.6, 50, 0)
        dxf.DXF_Circle("Costruzione", 10, 20, 0, 6)
        dxf.Salva()
        Dim righe() As String = File.ReadAllLines(nome & ".dxf")
        Dim ent As Integer = Array.IndexOf(righe, "ENTITIES")
        ' Keeps only the lines between ENTITIES and the ENDSEC found after it: with ENTITIES at
        ' index 10 and that ENDSEC at 42, Take(31) returns indices 11 to 41.
        Dim corpo = righe.Skip(ent + 1).Take(Array.IndexOf(righe, "ENDSEC", ent) - ent - 1).ToArray
        ' The expected pairs show 12.6 written as 13 for the line end, while the circle radius
        ' keeps one decimal as 6.0.
        Assert.Equal({"0", "LINE", "8", "Piastra", "10", "0", "20", "0", "30", "0", "11", "13", "21", "50", "31", "0",
                      "0", "CIRCLE", "8", "Costruzione", "10", "10", "20", "20", "30", "0", "40", "6.0", "39", "0", "0"}, corpo)
        Assert.Equal("EOF", righe.Last)
    End Sub

    <Fact>
    Public Sub NormaNTC2018()
        Dim n As New cls_Materiali.Parametri_norma(cls_Materiali.Parametri_norma.normeZenrotec.NTC2018)
        Assert.Equal(cls_Materiali.Parametri_norma.norme.NTC2018eEC5, n.NormaCorrente)
        Assert.Equal(1.35F, n(Materiali.ParametriLegno_EN14080_EN14081.classe.GL24h, True))
        Assert.Equal(1.5F, n(Materiali.ParametriLegno_EN14080_EN14081.classe.C24, False))
    End Sub

    <Fact>
    Public Sub CalcestruzzoEcm()
        Dim ca As New cls_Materiali.parametriCalcestruzzo_EC2
        ' A new instance already carries an Ecm of 30000 before any class is chosen, and
        ' parametri_classe overwrites it.
        Assert.Equal(30000.0F, ca.Ecm)
        ca.parametri_classe(Materiali.parametriCalcestruzzo_EC2.classe.C40_50)
        Assert.Equal(35000.0F, ca.Ecm)
    End Sub

    <Fact>
    Public Sub ChiodiAcciaioLegno()
        ' d 4, l 60, GL24h (rk 385), S235 (fuk 360), legno 100, kmod 0.8, gammaM 1.3.
        ' Piastra sottile (2 mm): fh = 20.83, Myk = 3970, Fax = 687.8; 0.4·fh·t·d = 1932.9,
        ' 1.15·sqrt(2·Myk·fh·d) = 935.3 + fune limitata al 15% = 1075.6.
        ' Piastra di 3 mm (penetrazione 57): sottile 1075.6, spessa min(4749, 2234, 1491.7) = 1491.7;
        ' interpolazione lineare a metà: 1283.7.
        Dim sottile As New Jointlib.cls_chiodi(4, 60, 8, 2, 100, 2, 1, 1, 0, 0, Materiali.ParametriLegno_EN14080_EN14081.classe.GL24h, 0, 0, 0, False, False, False, 0, 0.8, 0, 0, 1.3)
        Assert.Equal(1075.6, sottile.FvarkMin, 0)
        ' Traced: 1075.6·0.8/1.3 = 661.9, that is kmod over gammaM applied to FvarkMin.
        Assert.Equal(661.9, sottile.Fvrd, 0)
        ' Likewise 687.8·0.8/1.3 = 423.2, from the Fax of the hand calculation.
        Assert.Equal(423.2, sottile.Fadtot, 0)
        ' Only the sixth argument changes, from 2 to 3, which gives the 3 mm plate of the hand
        ' calculation.
        Dim media As New Jointlib.cls_chiodi(4, 60, 8, 2, 100, 3, 1, 1, 0, 0, Materiali.ParametriLegno_EN14080_EN14081.classe.GL24h, 0, 0, 0, False, False, False, 0, 0.8, 0, 0, 1.3)
        Assert.Equal(1283.7, media.FvarkMin, 0)
    End Sub
End Class
