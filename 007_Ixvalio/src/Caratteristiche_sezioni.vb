''' <summary>
''' Computes cross-section properties (area, moduli Wy/Wz, second moments Jy/Jz, torsion constant
''' Jt, radii of gyration) for three shapes: a plain rectangle, two rectangles set a gap apart, or a
''' rectangle notched at both ends of one edge. calcola_sezione routes the optional a_1..a_4 to one
''' private routine. That routine writes the fields, which the read-only properties simply return.
''' Each routine sets only some fields, so yg, dist and the notch sizes can keep values from an
''' earlier call.
''' </summary>
<Serializable()> Public Class Caratteristiche_sezioni

#Region "VARIABILI"
    Private b_ As Single, h_ As Single, d_ As Single, i_ As Single
    ''' <summary>
    ''' Only the rettangolare_con_selle branch of calcola_sezione writes these notch sizes.
    ''' </summary>
    Private bss_ As Single, hss_ As Single, bsd_ As Single, hsd_ As Single                                                              'dichiarazione vriabili di output
    Private Area_ As Single, Wy_ As Single, Wz_ As Single
    Private Jy_ As Single, Jz_ As Single, ro_y_ As Single, ro_z_ As Single, yg_ As Single, Jt_ As Single
#End Region

#Region "PROPRIETA"
    Public ReadOnly Property b As Single
        Get
            Return b_
        End Get
    End Property
    Public ReadOnly Property h As Single
        Get
            Return h_
        End Get
    End Property
    Public ReadOnly Property bss As Single                                                                                              'selle
        Get
            Return bss_
        End Get
    End Property
    Public ReadOnly Property hss As Single
        Get
            Return hss_
        End Get
    End Property
    Public ReadOnly Property bsd As Single
        Get
            Return bsd_
        End Get
    End Property
    Public ReadOnly Property hsd As Single
        Get
            Return hsd_
        End Get
    End Property
    Public ReadOnly Property Area As Single
        Get
            Return Area_
        End Get
    End Property
    Public ReadOnly Property Wy As Single
        Get
            Return Wy_
        End Get
    End Property
    Public ReadOnly Property Wz As Single
        Get
            Return Wz_
        End Get
    End Property
    Public ReadOnly Property Jy As Single
        Get
            Return Jy_
        End Get
    End Property
    Public ReadOnly Property Jz As Single
        Get
            Return Jz_
        End Get
    End Property
    Public ReadOnly Property Jt As Single
        Get
            Return Jt_
        End Get
    End Property
    Public ReadOnly Property ro_y As Single
        Get
            Return ro_y_
        End Get
    End Property
    Public ReadOnly Property ro_z As Single
        Get
            Return ro_z_
        End Get
    End Property
    Public ReadOnly Property yg As Single
        Get
            Return yg_
        End Get
    End Property
    ''' <summary>
    ''' d_ is assigned only by calcola_2.
    ''' </summary>
    Public ReadOnly Property dist As Single
        Get
            Return d_
        End Get
    End Property
    <Serializable()>
    Public Enum sezioni
        rettangolare = 0
        doppia = 1
        rettangolare_con_selle = 2
    End Enum
#End Region

#Region "METODI"
    ''' <summary>
    ''' For doppia the extras go to calcola_2 by position: a_1 is the gap, a_2 the numerator of eta,
    ''' a_3 its denominator, and a_4 the factor on the eta term of ro_z. For rettangolare they are
    ''' ignored.
    ''' </summary>
    Public Sub calcola_sezione(ByVal Tipo As sezioni, ByVal base As Single, ByVal altezza As Single, Optional ByVal a_1 As Single = 0, Optional ByVal a_2 As Single = 0, Optional ByVal a_3 As Single = 0, Optional ByVal a_4 As Single = 0)

        Select Case Tipo

            Case sezioni.rettangolare
                calcola_1(base, altezza)

            Case sezioni.doppia
                Dim distanza As Single, sezione_camicia As Single, sezione_cala As Single, sezione_irrigidimenti As Single
                distanza = a_1
                sezione_camicia = a_2
                sezione_cala = a_3
                sezione_irrigidimenti = a_4
                Call calcola_2(base, altezza, distanza, sezione_camicia, sezione_cala, sezione_irrigidimenti)

            Case sezioni.rettangolare_con_selle
                bss_ = a_1
                hss_ = a_2
                bsd_ = a_3
                hsd_ = a_4
                calcola_3(base, altezza, bss_, hss_, bsd_, hsd_)

        End Select

    End Sub
    ''' <summary>
    ''' Example b=10, h=20: Area=200, Wy≈666.7, Wz≈333.3, Jy≈6666.7, Jz≈1666.7, ro_y≈5.77,
    ''' ro_z≈2.89.
    ''' </summary>
    Private Sub calcola_1(ByVal passa_base As Single, ByVal passa_alt As Single) 'rettangolare

        '       - dichiarazione variabili di input

        b_ = passa_base
        h_ = passa_alt

        '       - dichiarazione variabili interne
        '       - calcolo sezione e caratteristiche meccanihce

        yg_ = h_ / 2
        Area_ = b_ * h_

        Wz_ = h_ * b ^ 2 / 6
        Wy_ = b_ * h_ ^ 2 / 6
        Jz_ = h_ * b_ ^ 3 / 12
        Jy_ = b_ * h_ ^ 3 / 12

        ' k_1 comes from a table on h/b whose ranges share end points. The first match wins, so
        ' h/b=1 gives 0.141, h/b=2 gives 0.229, and ratios above 10 fall to 0.333. Example b=10,
        ' h=20: Jt=0.229·20·10³=4580.
        Dim k_1 As Single, h_b As Single
        h_b = h_ / b
        If h_b >= 0 And h_b <= 1 Then
            k_1 = 0.141
        ElseIf h_b >= 1 And h_b <= 1.2F Then
            k_1 = 0.166
        ElseIf h_b >= 1.2F And h_b <= 1.5 Then
            k_1 = 0.196
        ElseIf h_b >= 1.5 And h_b <= 2.0 Then
            k_1 = 0.229
        ElseIf h_b >= 2.0 And h_b <= 2.5 Then
            k_1 = 0.249
        ElseIf h_b >= 2.5 And h_b <= 3.0 Then
            k_1 = 0.263
        ElseIf h_b >= 3.0 And h_b <= 5.0 Then
            k_1 = 0.291
        ElseIf h_b >= 5 And h_b <= 10.0 Then
            k_1 = 0.312
        Else
            k_1 = 0.333
        End If

        Jt_ = k_1 * h_ * b_ ^ 3

        ro_y_ = Math.Sqrt(Jy_ / Area_)
        ro_z_ = Math.Sqrt(Jz_ / Area_)

    End Sub
    Private Sub calcola_2(ByVal passa_base As Single, ByVal passa_alt As Single, ByVal passa_dist As Single, ByVal passa_ical As Single, ByVal passa_iirr As Single, ByVal passa_cala As Single) 'sezione composta

        Dim msxc As Single
        Dim J1 As Single

        '       - dichiarazione variabili di input

        b_ = passa_base
        h_ = passa_alt
        d_ = passa_dist
        Dim ical_ = passa_ical
        Dim iirr_ = passa_iirr
        Dim cala_ = passa_cala

        '       - dichiarazione variabili interne

        Dim ro_zz As Single, ro_yy As Single
        Dim eta As Single

        '       - calcolo sezione e caratteristiche meccaniche

        Area_ = 2 * b_ * h_
        msxc = b_ * h_
        J1 = h_ * b_ ^ 3 / 12
        Jz_ = 2 * J1 + 2 * (msxc * (b_ / 2 + dist / 2) ^ 2)
        Jy_ = 2 * (b * h_ ^ 3 / 12)
        Wz_ = Jz_ / (b_ + dist / 2)
        Wy_ = 2 * b_ * h_ ^ 2 / 6

        Dim k_1 As Single, h_b As Single
        h_b = h_ / b
        If h_b >= 0 And h_b <= 1 Then
            k_1 = 0.141
        ElseIf h_b >= 1 And h_b <= 1.2F Then
            k_1 = 0.166
        ElseIf h_b >= 1.2F And h_b <= 1.5 Then
            k_1 = 0.196
        ElseIf h_b >= 1.5 And h_b <= 2.0 Then
            k_1 = 0.229
        ElseIf h_b >= 2.0 And h_b <= 2.5 Then
            k_1 = 0.249
        ElseIf h_b >= 2.5 And h_b <= 3.0 Then
            k_1 = 0.263
        ElseIf h_b >= 3.0 And h_b <= 5.0 Then
            k_1 = 0.291
        ElseIf h_b >= 5 And h_b <= 10.0 Then
            k_1 = 0.312
        Else
            k_1 = 0.333
        End If

        ' Same h/b table as calcola_1, with Jt doubled for the two rectangles.
        Jt_ = 2 * k_1 * h_ * b_ ^ 3

        ' ro_yy is one rectangle's radius of gyration about its own axis. ro_z_ = 1/sqrt(1/ro_zz²
        ' + cala·(eta/ro_yy)²) equals ro_zz when cala is 0 and shrinks as cala grows.
        ro_yy = Math.Sqrt(J1 / msxc)
        ro_zz = Math.Sqrt(Jz_ / Area_)
        eta = ical_ / iirr_
        ro_z_ = (1 / Math.Sqrt(((1 / ro_zz) ^ 2) + cala_ * (eta / ro_yy) ^ 2))
        ro_y_ = Math.Sqrt(Jy_ / Area_)

    End Sub
    ''' <summary>
    ''' Jy uses three bands across the depth: width b over h1=h−max(h_s,h_d), width b−b_s over
    ''' h2=max−min, and width b2=b−b_s−b_d over h3=min. Jz uses three strips across the width: b_s
    ''' tall h1, b2 tall h, and b_d tall h−h3. Both splits total the same area.
    ''' </summary>
    Private Sub calcola_3(ByVal passa_base As Single, ByVal passa_alt As Single, ByVal b_s As Single, ByVal h_s As Single, ByVal b_d As Single, ByVal h_d As Single)

        Dim Yg As Single, Zg As Single
        Dim Jy123 As Single, Jz123 As Single

        'dichiarazione variabili di input

        b_ = passa_base
        h_ = passa_alt

        'dichiarazione variabili intere

        Dim b1, h1, b2, h2, b3, h3, b23, h12 As Single
        Dim Y1, Y2, Y3, Z1, Z2, Z3 As Single
        Dim A1, A2, A3 As Single

        'calcolo delle caratteristiche meccaniche

        b1 = b_s
        b2 = b_ - b_s - b_d
        b3 = b_d
        b23 = b2 + b3
        h1 = h_ - Math.Max(h_s, h_d)
        h3 = Math.Min(h_s, h_d)
        h2 = h_ - h1 - h3
        h12 = h_ - h3

        A1 = b_ * h1
        A2 = b23 * h2
        A3 = b2 * h3

        Area_ = A1 + A2 + A3

        ' Zg is measured from the full-width edge and Yg from the b_s side. Example b=20, h=30,
        ' both notches 5×10: h2=0, Area=400+100=500, Zg=(4000+2500)/500=13,
        ' Yg=(250+3000+1750)/500=10.
        Zg = (b_ * h1 * h1 / 2 + b23 * h2 * (h2 / 2 + h1) + b2 * h3 * (h3 / 2 + h2 + h1)) / (Area_)
        Yg = (h1 * b1 * b1 / 2 + h_ * b2 * (b2 / 2 + b1) + h12 * b3 * (b3 / 2 + b2 + b1)) / (Area_)

        Jz123 = (h1 * b1 ^ 3 / 12 + h_ * b2 ^ 3 / 12 + h12 * b3 ^ 3 / 12)
        Z1 = Math.Abs(Yg - b1 / 2)
        Z2 = Math.Abs(Yg - (b1 + b2 / 2))
        Z3 = Math.Abs(Yg - (b1 + b2 + b3 / 2))

        ' Parallel-axis sum: each strip's own inertia plus its area times the squared offset of
        ' its centre from Yg. Jy_ repeats this over the bands, using offsets from Zg.
        Jz_ = Jz123 + b1 * h1 * Z1 ^ 2 + b2 * h_ * Z2 ^ 2 + b3 * h12 * Z3 ^ 2

        Jy123 = (b_ * h1 ^ 3 / 12 + b23 * h2 ^ 3 / 12 + b2 * h3 ^ 3 / 12)
        Y1 = Math.Abs(Zg - h1 / 2)
        Y2 = Math.Abs(Zg - (h1 + h2 / 2))
        Y3 = Math.Abs(Zg - (h1 + h2 + h3 / 2))

        Jy_ = Jy123 + A1 * Y1 ^ 2 + A2 * Y2 ^ 2 + A3 * Y3 ^ 2

        Dim k_1 As Single, h_b As Single
        h_b = h_ / b
        If h_b >= 0 And h_b <= 1 Then
            k_1 = 0.141
        ElseIf h_b >= 1 And h_b <= 1.2F Then
            k_1 = 0.166
        ElseIf h_b >= 1.2F And h_b <= 1.5 Then
            k_1 = 0.196
        ElseIf h_b >= 1.5 And h_b <= 2.0 Then
            k_1 = 0.229
        ElseIf h_b >= 2.0 And h_b <= 2.5 Then
            k_1 = 0.249
        ElseIf h_b >= 2.5 And h_b <= 3.0 Then
            k_1 = 0.263
        ElseIf h_b >= 3.0 And h_b <= 5.0 Then
            k_1 = 0.291
        ElseIf h_b >= 5 And h_b <= 10.0 Then
            k_1 = 0.312
        Else
            k_1 = 0.333
        End If

        ' Jt uses the whole b×h rectangle, so the notches do not reduce it.
        Jt_ = k_1 * h_ * b_ ^ 3

        ' Moduli divide by the distance to the farther edge; in the example
        ' Wy=Jy/max(13,17)=Jy/17.
        Wz_ = Jz_ / (Math.Max(Yg, b_ - Yg))
        Wy_ = Jy_ / (Math.Max(Zg, h_ - Zg))

        ro_y_ = Math.Sqrt(Jy_ / Area_)
        ro_z_ = Math.Sqrt(Jz_ / Area_)

    End Sub
#End Region

End Class
