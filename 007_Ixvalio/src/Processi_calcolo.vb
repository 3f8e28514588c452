' Checks timber joints and works out their connector capacities and utilisation ratios. The caller
' fills an InputGiunto with geometry, materials, partial factors and loads.
' CalcolaConnettoriGiunto turns it into a dati_connessione, runs the pin or bolt routine and then
' Calcola_resistenze. calcolaElementiGiunto checks the net timber and steel sections and records
' each ratio in a verifiche, which passes at 1 or less. CalcolaConnettoriFerramenta and
' CalcoloRapidoConnettoriFerramenta handle single nails of standard fittings and anchors; several
' routines read module-level state (tipoGiunto, ferramentaGiunto, ferramentaStandardAngolare,
' TolleranzaIntaglioG) that must be set before the call.
Imports GestArch

Module Processi_calcolo

    ''' <summary>
    ''' Holds a utilisation ratio and its outcome. Only writing valore updates verificato and
    ''' strVerificato, so setting those public fields directly can leave them out of step with
    ''' valore.
    ''' </summary>
    <Serializable()> Public Structure verifiche
        Private valore_ As Single
        ''' <summary>
        ''' The property is declared without a type, so it takes and returns Object; the value
        ''' itself is stored as a Single.
        ''' </summary>
        Public Property valore()
            Get
                Return valore_
            End Get
            Set(value)
                valore_ = value
                ' A ratio of at most 1 passes: 1.0 gives verificato True and 1.02 gives False. An
                ' infinite ratio fails, and so does NaN (for example 0/0 from an empty section),
                ' because every comparison with NaN is false.
                If value <= 1 Then
                    verificato = True
                    strVerificato = ProcessiCalcolo(1)
                Else
                    verificato = False
                    strVerificato = ProcessiCalcolo(2)
                End If
            End Set
        End Property
        Public verificato As Boolean
        Public strVerificato As String
    End Structure


    ''' <summary>
    ''' Pairs a service class with a load-duration class, and keeps kmod_ in step with the pair
    ''' through the two setters.
    ''' </summary>
    <Serializable()> Public Structure classiServizio_carico
        Public Property classeServizio As ModCalc.ClasseServ
            Get
                Return classeServizio_
            End Get
            Set(value As ModCalc.ClasseServ)
                classeServizio_ = value
                ' Recomputes whenever classeCarico_ is non-negative. Together with the guard in
                ' the other setter, kmod ends up matching the pair once both values are set, in
                ' either order, provided the service class is above zero.
                If classeCarico_ >= 0 Then Setkmod()
            End Set
        End Property
        Public Property classeCarico As ModCalc.classeCar
            Get
                Return classeCarico_
            End Get
            Set(value As ModCalc.classeCar)
                classeCarico_ = value
                ' The load-class setter skips the lookup while classeServizio_ is still zero or
                ' below. kmod then stays at its previous value, which is 0 on a fresh structure.
                If classeServizio_ > 0 Then Setkmod()
            End Set
        End Property

        ''' <summary>
        ''' Looks kmod up in a table of load class by service class. classe1 and classe2 always
        ''' share a value and classe3 is lower or equal: lunga with classe3 gives 0.55, breve with
        ''' classe2 gives 0.9, and each sisma_sovraresistenza class gives 1 for all three. A pair
        ''' outside the listed cases leaves kmod_ unchanged. Each branch writes back the load class
        ''' it already holds, so classeCarico_ never changes here.
        ''' </summary>
        Private Sub Setkmod()
            Select Case classeCarico_

                Case classeCar.permanente
                    classeCarico_ = ModCalc.classeCar.permanente
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 0.6
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 0.6
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 0.5
                    End Select

                Case classeCar.lunga
                    classeCarico_ = ModCalc.classeCar.lunga
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 0.7
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 0.7
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 0.55
                    End Select

                Case classeCar.media
                    classeCarico_ = ModCalc.classeCar.media
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 0.8
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 0.8
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 0.65
                    End Select

                Case classeCar.breve
                    classeCarico_ = ModCalc.classeCar.breve
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 0.9
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 0.9
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 0.7
                    End Select

                Case classeCar.istantaneo
                    classeCarico_ = ModCalc.classeCar.istantaneo
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 0.9
                    End Select

                Case classeCar.sisma_sovraresistenza0
                    classeCarico_ = ModCalc.classeCar.sisma_sovraresistenza0
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 1
                    End Select

                Case classeCar.sisma_sovraresistenza11
                    classeCarico_ = ModCalc.classeCar.sisma_sovraresistenza11
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 1
                    End Select

                Case classeCar.sisma_sovraresistenza13
                    classeCarico_ = ModCalc.classeCar.sisma_sovraresistenza13
                    Select Case classeServizio_
                        Case ModCalc.ClasseServ.classe1
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe2
                            kmod_ = 1
                        Case ModCalc.ClasseServ.classe3
                            kmod_ = 1
                    End Select
            End Select
        End Sub

        Private classeServizio_ As ModCalc.ClasseServ
        Private classeCarico_ As ModCalc.classeCar
        Private kmod_ As Single
        ''' <summary>
        ''' Untyped, so it returns the Single kmod_ boxed as Object. It is read-only and changes
        ''' only through the two class setters.
        ''' </summary>
        Public ReadOnly Property kmod()
            Get
                Return kmod_
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Carries one joint through the module. The caller fills geometry, materials, partial factors
    ''' and loads; calcolaElementiGiunto writes section properties, stresses, ratios, ret and
    ''' stringaErrore into a copy that it returns.
    ''' </summary>
    <Serializable()> Public Structure InputGiunto
        '-------------------------------------------------------------------------giunti
        Public tipoConnettore As ModCalc.tipoFerramenta 'pernoAcciaio,Bullone,BulloneCalibrato

        Public GLegno1 As ParametriLegno_EN14080_EN14081
        Public GLegno2 As ParametriLegno_EN14080_EN14081
        Public GFconnessioni As ModCalc.tipoAcciaio
        Public GFanima As ModCalc.tipoAcciaio
        '-------------------------------------------geom connessione
        'generali:
        Public generali As DatiGenerali
        ''' <summary>
        ''' yMacciaioColl multiplies the steel equivalent stress, while yMlegnoColl divides every
        ''' timber strength, so yMlegnoColl must not be zero.
        ''' </summary>
        Public yMacciaioColl As Single
        Public yMlegnoColl As Single
        ''' <summary>
        ''' Used as given, as the factor on the timber strengths in calcolaElementiGiunto and as the
        ''' kmod passed to Calcola_resistenze. Nothing in this module derives it from
        ''' classiServizio_carico.
        ''' </summary>
        Public kmod As Single

        ''' <summary>
        ''' GdC becomes the connector diameter d, which must lie between 6 and 30. Glc becomes lh
        ''' and also drives t1. Gdr becomes drond for bolts. GncC/GdcC feed nf/df and GnfC/GdfC feed
        ''' nc/dc; GnfC and GdC also size the hole deductions in every net section.
        ''' </summary>
        Public GdC As Single
        Public Glc As Single
        Public Gdr As Single
        Public GncC As Single
        Public GdcC As Single
        Public GnfC As Single
        Public GdfC As Single
        Public GdtC As Single
        Public GdbC As Single
        '-----------------------------------------immagine geom connessione

        Public imgConn As Drawing.Image
        Public usaGeometriaGrafica As Boolean

        Public geometriaConnessioni As GeomConnessioni
        '----------------------------------------------------------------giunti verifica connettori
        Public verificaConnettori As verifiche

        '                        dati geometrici dei legni

        Public Gb As Single
        Public Gh As Single
        Public Gb1 As Single
        Public Gh1 As Single
        ''' <summary>
        ''' These factors multiply the compression and bending design strengths in the combined
        ''' checks. The plain pair is used for the main timber and the pair ending in 1 for the Gb1
        ''' by Gh1 section of TraviTrave.
        ''' </summary>
        Public GKcritC As Single
        Public GKcritM As Single
        Public GKcritC1 As Single
        Public GKcritM1 As Single
        ''' <summary>
        ''' Gsa is the steel thickness used for t1/t2, spessore_acciaio and the plate net area. Gha
        ''' plays the part for the plate that Gh plays for the timber. Gss and Gsf reach
        ''' calcolaModuliDepuratiDaForiTubo, and Gss also sizes the tube area.
        ''' </summary>
        Public Gsa As Single
        Public Gha As Single
        Public Gss As Single
        Public Gsf As Single
        ''' <summary>
        ''' calcolaElementiGiunto does not read these load fields; it takes N, M and T as arguments
        ''' instead.
        ''' </summary>
        Public GTaglio As Single
        Public GsforzoNormale As Single 'compressione>0 tensione<0
        Public GMomento As Single
        Public GTaglioA As Single
        Public GsforzoNormaleA As Single 'compressione>0 tensione<0
        Public GMomentoA As Single
        '-------------------------------------------------------------------
        Public GFTperPerno As Int16
        Public GFNperPerno As Int16
        Public GFMperPerno As Int64
        Public GRisultanteFTFN As Single
        Public gangoloFTFN As Single
        Public GForzaTot As Single
        ''' <summary>
        ''' Held in radians: the calculators turn it into degrees for a1DEG and a2DEG.
        ''' </summary>
        Public gangoloForzaTot As Single
        '----------------------------------------------------------------acciaio piastra
        Public Wp As Single
        Public Ap As Single
        ' In questo caso la S è all'acciaio della piastra e la N si intende compressione se >0 e tensione<0
        Public sigmaf As Single
        Public tauf As Single
        Public sigmacf As Single
        Public ver As verifiche
        '-----------------------------------------------------------------
        Public Wl As Single
        Public Al As Single
        'In questo caso la S e la N sono riportate nella parte legno
        Public sigmal As Single
        Public taul As Single
        Public sigmacl As Single
        Public verTl As verifiche
        Public verMNl As verifiche
        '----------------------------------secondo legno
        Public W2 As Single
        Public A2 As Single
        'In questo caso la S e la N sono riportate nella parte legno
        Public sigma2 As Single
        Public tau2 As Single
        Public sigmac2 As Single
        Public verT2 As verifiche
        Public verMN2 As verifiche
        '--------------------------------------------------ret
        Public ret As Boolean
        Public stringaErrore As String
        Public ImgGiunto As Drawing.Image
    End Structure

    ''' <summary>
    ''' Builds a dati_connessione from the joint, passes it to calcola_perno or calcola_bullone, and
    ''' then passes the resulting connection to Calcola_resistenze. Joint layout and connector type
    ''' come from tipoGiunto and ferramentaGiunto, not from the arguments, so both must be set
    ''' beforehand. stringheOut1 goes to both routines, stringheOutSinc only to Calcola_resistenze.
    ''' </summary>
    Public Function CalcolaConnettoriGiunto(scheda As FormJoint, giunto As InputGiunto, ByRef stringheOut1() As strutturaStringa, ByRef stringheOutSinc() As strutturaStringa) As ritornoCalcoloConnessione

        ' Starts from the default structure; the ReDim then gives Fvrk seven slots, indices 0 to
        ' 6, before any routine writes it.
        Dim Cinput As dati_connessione = Nothing
        ReDim Cinput.Fvrk(6)

        ' Every case fills the same set of fields; they differ in material order, collegati, how
        ' t1 and t2 follow from the widths, and the bolt contrasto. A tipoGiunto matching no case
        ' leaves Cinput at its defaults and still reaches the calculation below.
        Select Case tipoGiunto
            Case GiuntiGenerici.TraveLama

                Cinput.Legno_1 = giunto.GLegno1
                Cinput.Legno_2 = giunto.GLegno2
                Cinput.collegati = tipoCollegati.LegnoAcciaioLegno

                If ferramentaGiunto = ModCalc.tipoFerramenta.PernoAcciaio Then

                    Cinput.ferramenta = ModCalc.tipoFerramenta.PernoAcciaio
                    Cinput.STRelemento = "perni"
                    Cinput.STRupElemento = "PERNI"
                    Cinput.STRsingElemento = "perno"

                    Cinput.Acciaio_perni = giunto.GFconnessioni
                    ' tIN1 is half of Gb after removing the slot of Gsa plus TolleranzaIntaglioG.
                    ' For example, Gb 120 and Gsa 10 give (110 minus the tolerance) / 2.
                    Cinput.tIN1 = (giunto.Gb - (giunto.Gsa + TolleranzaIntaglioG)) / 2
                    Cinput.tIN2 = giunto.Gsa

                    ' For pins, t1 keeps that half-width while Glc is at least Gb; a smaller Glc
                    ' replaces Gb in the formula. For example, Glc 100 and Gsa 10 give (90 minus
                    ' the tolerance) / 2.
                    If giunto.Glc >= giunto.Gb Then
                        Cinput.t1 = (giunto.Gb - (giunto.Gsa + TolleranzaIntaglioG)) / 2
                        Cinput.t2 = giunto.Gsa
                    Else
                        Cinput.t1 = (giunto.Glc - (giunto.Gsa + TolleranzaIntaglioG)) / 2
                        Cinput.t2 = giunto.Gsa
                    End If

                Else

                    Cinput.ferramenta = ModCalc.tipoFerramenta.Bullone
                    Cinput.STRelemento = "bulloni"
                    Cinput.STRupElemento = "BULLONI"
                    Cinput.STRsingElemento = "bullone"

                    Cinput.Acciaio_bulloni = giunto.GFconnessioni
                    Cinput.tIN1 = (giunto.Gb - (giunto.Gsa + TolleranzaIntaglioG)) / 2
                    Cinput.tIN2 = giunto.Gsa

                    ' For bolts, Glc works the other way. A value of 0 keeps the full half-width,
                    ' and any other value is subtracted from it: Gb 120, Gsa 10 and Glc 5 give
                    ' (110 minus the tolerance) / 2 - 5.
                    If giunto.Glc = 0 Then
                        Cinput.t1 = (giunto.Gb - (giunto.Gsa + TolleranzaIntaglioG)) / 2
                        Cinput.t2 = giunto.Gsa
                    Else
                        Cinput.t1 = (giunto.Gb - (giunto.Gsa + TolleranzaIntaglioG)) / 2 - giunto.Glc
                        Cinput.t2 = giunto.Gsa
                    End If

                    ' Bolts bear through a washer of Gdr; the pin branch sets neither drond nor
                    ' contrasto.
                    Cinput.drond = giunto.Gdr
                    Cinput.contrasto = tipoContrasto.rondella
                End If

                ' The angle goes to degrees and straight back to radians, so a1 and a2 both equal
                ' gangoloForzaTot up to rounding; 0.5236 rad shows as about 30 degrees.
                Cinput.a1DEG = giunto.gangoloForzaTot * 180 / Math.PI
                Cinput.a2DEG = giunto.gangoloForzaTot * 180 / Math.PI


                Cinput.a1 = Cinput.a1DEG * Math.PI / 180
                Cinput.a2 = Cinput.a2DEG * Math.PI / 180


                ' nf/df are filled from GncC/GdcC and nc/dc from GnfC/GdfC. Every joint case uses
                ' this same pairing, so a change to it must be made in all of them.
                Cinput.nf = giunto.GncC
                Cinput.df = giunto.GdcC

                Cinput.nc = giunto.GnfC
                Cinput.dc = giunto.GdfC

                Cinput.spessore_acciaio = giunto.Gsa


                ' spPia repeats the steel thickness; among the joint cases only this one and
                ' lameTrave assign it.
                Cinput.spPia = giunto.Gsa

                Cinput.d = giunto.GdC
                Cinput.lh = giunto.Glc
                ' dh is zero, and the preforo, sfalsatura and estrazione flags are all off with
                ' estrazione 0, as in every case of this Select.
                Cinput.dh = 0

                Cinput.flagPreforo = False
                Cinput.flagSfalsatura = False
                Cinput.flagEstrazione = False
                Cinput.estrazione = 0

                '----------controllo diametro---------------------------------
                If Cinput.d > 30 Or Cinput.d < 6 Then
                    ' Diameters below 6 or above 30 are rejected. The message on its own does not
                    ' stop anything here; the check after the Select ends the function.
                    CalcolaConnettoriGiunto.stringaRitorno = "DIAMETRO NON AMMESSO (ammessi 6-30)"
                    CalcolaConnettoriGiunto.ret = False
                End If
                '---------------------------------------------------------------
            Case GiuntiGenerici.TraviLama '-------------------------------------------------------TrAVILamA
                Cinput.Legno_1 = giunto.GLegno1
                Cinput.Legno_2 = giunto.GLegno2
                Cinput.collegati = tipoCollegati.LegnoAcciaioLegno

                If ferramentaGiunto = ModCalc.tipoFerramenta.PernoAcciaio Then

                    Cinput.ferramenta = ModCalc.tipoFerramenta.PernoAcciaio
                    Cinput.STRelemento = "perni"
                    Cinput.STRupElemento = "PERNI"
                    Cinput.STRsingElemento = "perno"

                    Cinput.Acciaio_perni = giunto.GFconnessioni
                    ' Here tIN1 is the full Gb, with no slot deduction.
                    Cinput.tIN1 = giunto.Gb
                    Cinput.tIN2 = giunto.Gsa

                    ' A pin with Glc of at least 2*Gb + Gsa keeps t1 = Gb. A shorter one splits
                    ' what is left after the plate equally: Glc 200, Gsa 10 and Gb 120 give (200 -
                    ' 10) / 2 = 95.
                    If (giunto.Glc >= giunto.Gb * 2 + giunto.Gsa) Then
                        Cinput.t1 = giunto.Gb
                        Cinput.t2 = giunto.Gsa
                    Else
                        Cinput.t1 = (giunto.Glc - giunto.Gsa) / 2
                        Cinput.t2 = giunto.Gsa
                    End If

                Else

                    Cinput.ferramenta = ModCalc.tipoFerramenta.Bullone
                    Cinput.STRelemento = "bulloni"
                    Cinput.STRupElemento = "BULLONI"
                    Cinput.STRsingElemento = "bullone"

                    Cinput.Acciaio_bulloni = giunto.GFconnessioni
                    Cinput.tIN1 = giunto.Gb
                    Cinput.tIN2 = giunto.Gsa

                    ' A bolt with Glc 0 keeps t1 = Gb; otherwise Glc is subtracted, so Gb 120 and
                    ' Glc 8 give 112.
                    If (giunto.Glc = 0) Then
                        Cinput.t1 = giunto.Gb
                        Cinput.t2 = giunto.Gsa
                    Else

                        Cinput.t1 = giunto.Gb - giunto.Glc
                        Cinput.t2 = giunto.Gsa
                    End If

                    Cinput.drond = giunto.Gdr
                    Cinput.contrasto = tipoContrasto.rondella
                End If


                Cinput.a1DEG = giunto.gangoloForzaTot * 180 / Math.PI
                Cinput.a2DEG = giunto.gangoloForzaTot * 180 / Math.PI


                Cinput.a1 = Cinput.a1DEG * Math.PI / 180
                Cinput.a2 = Cinput.a2DEG * Math.PI / 180


                Cinput.nf = giunto.GncC
                Cinput.df = giunto.GdcC

                Cinput.nc = giunto.GnfC
                Cinput.dc = giunto.GdfC

                Cinput.spessore_acciaio = giunto.Gsa
                Cinput.d = giunto.GdC
                Cinput.lh = giunto.Glc
                Cinput.dh = 0

                Cinput.flagPreforo = False
                Cinput.flagSfalsatura = False
                Cinput.flagEstrazione = False
                Cinput.estrazione = 0

                '----------controllo diametro---------------------------------
                If Cinput.d > 30 Or Cinput.d < 6 Then
                    CalcolaConnettoriGiunto.stringaRitorno = "DIAMETRO NON AMMESSO (ammessi 6-30)"
                    CalcolaConnettoriGiunto.ret = False
                End If
                '---------------------------------------------------------------
            Case GiuntiGenerici.TraviTubo '------------------------------------------------------TrAViTuBo
                ' Fills the same data as TraviLama; the tube only makes a difference later, in the
                ' steel net section of calcolaElementiGiunto.
                Cinput.Legno_1 = giunto.GLegno1
                Cinput.Legno_2 = giunto.GLegno2
                Cinput.collegati = tipoCollegati.LegnoAcciaioLegno

                If ferramentaGiunto = ModCalc.tipoFerramenta.PernoAcciaio Then

                    Cinput.ferramenta = ModCalc.tipoFerramenta.PernoAcciaio
                    Cinput.STRelemento = "perni"
                    Cinput.STRupElemento = "PERNI"
                    Cinput.STRsingElemento = "perno"

                    Cinput.Acciaio_perni = giunto.GFconnessioni
                    Cinput.tIN1 = giunto.Gb
                    Cinput.tIN2 = giunto.Gsa

                    If (giunto.Glc >= giunto.Gb * 2 + giunto.Gsa) Then
                        Cinput.t1 = giunto.Gb
                        Cinput.t2 = giunto.Gsa
                    Else
                        Cinput.t1 = (giunto.Glc - giunto.Gsa) / 2
                        Cinput.t2 = giunto.Gsa
                    End If

                Else

                    Cinput.ferramenta = ModCalc.tipoFerramenta.Bullone
                    Cinput.STRelemento = "bulloni"
                    Cinput.STRupElemento = "BULLONI"
                    Cinput.STRsingElemento = "bullone"

                    Cinput.Acciaio_bulloni = giunto.GFconnessioni
                    Cinput.tIN1 = giunto.Gb
                    Cinput.tIN2 = giunto.Gsa

                    If (giunto.Glc = 0) Then
                        Cinput.t1 = giunto.Gb
                        Cinput.t2 = giunto.Gsa
                    Else

                        Cinput.t1 = giunto.Gb - giunto.Glc
                        Cinput.t2 = giunto.Gsa
                    End If

                    Cinput.drond = giunto.Gdr
                    Cinput.contrasto = tipoContrasto.rondella
                End If


                Cinput.a1DEG = giunto.gangoloForzaTot * 180 / Math.PI
                Cinput.a2DEG = giunto.gangoloForzaTot * 180 / Math.PI


                Cinput.a1 = Cinput.a1DEG * Math.PI / 180
                Cinput.a2 = Cinput.a2DEG * Math.PI / 180

                Cinput.nf = giunto.GncC
                Cinput.df = giunto.GdcC

                Cinput.nc = giunto.GnfC
                Cinput.dc = giunto.GdfC

                Cinput.spessore_acciaio = giunto.Gsa
                Cinput.d = giunto.GdC
                Cinput.lh = giunto.Glc
                Cinput.dh = 0

                Cinput.flagPreforo = False
                Cinput.flagSfalsatura = False
                Cinput.flagEstrazione = False
                Cinput.estrazione = 0

                '----------controllo diametro---------------------------------
                If Cinput.d > 30 Or Cinput.d < 6 Then
                    CalcolaConnettoriGiunto.stringaRitorno = "DIAMETRO NON AMMESSO (ammessi 6-30)"
                    CalcolaConnettoriGiunto.ret = False
                End If
                '---------------------------------------------------------------
            Case GiuntiGenerici.TraviTrave   '---------------------------------------------------TrAViTrAVe
                ' Timber-timber-timber: Gb1 takes the place of the plate as the middle member, so
                ' t2 and the pin-length test use Gb1. For example, Gb 80, Gb1 100 and Glc 220 fall
                ' short of 260, so t1 = (220 - 100) / 2 = 60.
                Cinput.Legno_1 = giunto.GLegno1
                Cinput.Legno_2 = giunto.GLegno2
                Cinput.collegati = tipoCollegati.LegnoLegnoLegno

                If ferramentaGiunto = ModCalc.tipoFerramenta.PernoAcciaio Then

                    Cinput.ferramenta = ModCalc.tipoFerramenta.PernoAcciaio
                    Cinput.STRelemento = "perni"
                    Cinput.STRupElemento = "PERNI"
                    Cinput.STRsingElemento = "perno"

                    Cinput.Acciaio_perni = giunto.GFconnessioni
                    Cinput.tIN1 = giunto.Gb
                    Cinput.tIN2 = giunto.Gb1

                    If (giunto.Glc >= giunto.Gb * 2 + giunto.Gb1) Then
                        Cinput.t1 = giunto.Gb
                        Cinput.t2 = giunto.Gb1
                    Else
                        Cinput.t1 = (giunto.Glc - giunto.Gb1) / 2
                        Cinput.t2 = giunto.Gb1
                    End If

                Else

                    Cinput.ferramenta = ModCalc.tipoFerramenta.Bullone
                    Cinput.STRelemento = "bulloni"
                    Cinput.STRupElemento = "BULLONI"
                    Cinput.STRsingElemento = "bullone"

                    Cinput.Acciaio_bulloni = giunto.GFconnessioni
                    Cinput.tIN1 = giunto.Gb
                    Cinput.tIN2 = giunto.Gb1

                    If (giunto.Glc = 0) Then
                        Cinput.t1 = giunto.Gb
                        Cinput.t2 = giunto.Gb1
                    Else

                        Cinput.t1 = giunto.Gb - giunto.Glc
                        Cinput.t2 = giunto.Gb1
                    End If

                    Cinput.drond = giunto.Gdr
                    Cinput.contrasto = tipoContrasto.rondella
                End If


                Cinput.a1DEG = giunto.gangoloForzaTot * 180 / Math.PI
                Cinput.a2DEG = giunto.gangoloForzaTot * 180 / Math.PI


                Cinput.a1 = Cinput.a1DEG * Math.PI / 180
                Cinput.a2 = Cinput.a2DEG * Math.PI / 180

                Cinput.nf = giunto.GncC
                Cinput.df = giunto.GdcC

                Cinput.nc = giunto.GnfC
                Cinput.dc = giunto.GdfC

                ' There is no steel member in this layout, so the steel thickness is zero.
                Cinput.spessore_acciaio = 0
                Cinput.d = giunto.GdC
                Cinput.lh = giunto.Glc
                Cinput.dh = 0

                Cinput.flagPreforo = False
                Cinput.flagSfalsatura = False
                Cinput.flagEstrazione = False
                Cinput.estrazione = 0

                '----------controllo diametro---------------------------------
                If Cinput.d > 30 Or Cinput.d < 6 Then
                    CalcolaConnettoriGiunto.stringaRitorno = "DIAMETRO NON AMMESSO (ammessi 6-30)"
                    CalcolaConnettoriGiunto.ret = False
                End If
                '---------------------------------------------------------------
            Case GiuntiGenerici.lameTrave
                '--------------------------------------------------------------------------------------------LaMeTraVe
                Cinput.Legno_1 = giunto.GLegno2
                ' Both timber slots take GLegno2, the single timber of this steel-timber-steel
                ' layout. t1 is the plate Gsa and t2 the timber Gb.
                Cinput.Legno_2 = giunto.GLegno2
                Cinput.collegati = tipoCollegati.AcciaioLegnoAcciaio

                ' A calibrated bolt keeps its own labels but is stored as PernoAcciaio in Cinput.
                ' The routine chosen below still reads ferramentaGiunto, so it goes to
                ' calcola_bullone.
                If ferramentaGiunto = ModCalc.tipoFerramenta.Bullone Then

                    Cinput.ferramenta = ModCalc.tipoFerramenta.Bullone
                    Cinput.STRelemento = "bulloni"
                    Cinput.STRupElemento = "BULLONI"
                    Cinput.STRsingElemento = "bullone"

                ElseIf ferramentaGiunto = ModCalc.tipoFerramenta.BulloneCalibrato Then

                    Cinput.ferramenta = ModCalc.tipoFerramenta.PernoAcciaio
                    Cinput.STRelemento = "bulloni calib."
                    Cinput.STRupElemento = "BULLONI CALIB."
                    Cinput.STRsingElemento = "bullone calib."
                End If
                ' Acciaio_bulloni is set here whatever the connector. The plates bear through
                ' contrasto piastra, and spPia and spessore_acciaio both equal Gsa.
                Cinput.Acciaio_bulloni = giunto.GFconnessioni
                Cinput.tIN1 = giunto.Gsa
                Cinput.tIN2 = giunto.Gb
                Cinput.t1 = giunto.Gsa
                Cinput.t2 = giunto.Gb
                Cinput.drond = giunto.Gdr
                Cinput.contrasto = tipoContrasto.piastra
                Cinput.spPia = Cinput.t1

                Cinput.a1DEG = giunto.gangoloForzaTot * 180 / Math.PI
                Cinput.a2DEG = giunto.gangoloForzaTot * 180 / Math.PI
                Cinput.a1 = Cinput.a1DEG * Math.PI / 180
                Cinput.a2 = Cinput.a2DEG * Math.PI / 180


                Cinput.nf = giunto.GncC
                Cinput.df = giunto.GdcC

                Cinput.nc = giunto.GnfC
                Cinput.dc = giunto.GdfC

                Cinput.spessore_acciaio = Cinput.t1
                Cinput.d = giunto.GdC
                Cinput.lh = giunto.Glc
                Cinput.dh = 0

                Cinput.flagPreforo = False
                Cinput.flagSfalsatura = False
                Cinput.flagEstrazione = False
                Cinput.estrazione = 0

                '----------controllo diametro---------------------------------
                If Cinput.d > 30 Or Cinput.d < 6 Then
                    CalcolaConnettoriGiunto.stringaRitorno = "DIAMETRO NON AMMESSO (ammessi 6-30)"
                    CalcolaConnettoriGiunto.ret = False
                End If
                '---------------------------------------------------------------

        End Select

        ' stringaRitorno is set only by a rejected diameter. While it is unset, VB compares
        ' Nothing as an empty string, so the calculation goes on.
        If CalcolaConnettoriGiunto.stringaRitorno <> "" Then Exit Function

        ' Anything other than a pin, calibrated bolts included, goes to calcola_bullone. That
        ' routine's whole return value, ret and stringaRitorno included, becomes the function
        ' result. Calcola_resistenze then rewrites only RitornoConnessione, using giunto.kmod and
        ' yMlegnoColl.
        If ferramentaGiunto = ModCalc.tipoFerramenta.PernoAcciaio Then
            CalcolaConnettoriGiunto = calcola_perno(stringheOut1, Cinput)
        Else ' bullone o bullone calibrato
            CalcolaConnettoriGiunto = calcola_bullone(stringheOut1, Cinput)
        End If

        '--------------------------------------------------------------------resistenze
        CalcolaConnettoriGiunto.RitornoConnessione = Calcola_resistenze(CalcolaConnettoriGiunto.RitornoConnessione, stringheOut1, stringheOutSinc, giunto.kmod, giunto.yMlegnoColl, False)
    End Function

    ''' <summary>
    ''' Computes a nail of a standard steel-to-timber fitting. It fills dati_connessione from
    ''' FerramSTD, runs calcola_chiodo and, if that succeeds, passes the connection through
    ''' Calcola_resistenze with the fitting's kmod and yMlegnoColl. On failure it returns Nothing,
    ''' which for this structure means an instance whose fields all hold their defaults.
    ''' </summary>
    Public Function CalcolaConnettoriFerramenta(scheda As FormJoint, FerramSTD As Dichiarazioni.dati_ferramentaStandard, ByRef stringheOut1() As strutturaStringa, ByRef stringheOutSint() As strutturaStringa) As dati_connessione

        '         S O L O   C H I O D O
        '-----------------------------------------------------------------------------FERRAMENTA STANDARD
        Dim CinputStd As dati_connessione = Nothing
        ' Seven Fvrk slots, indices 0 to 6, as in CalcolaConnettoriGiunto.
        ReDim CinputStd.Fvrk(6)

        '-------------------------------------------Legno 1  Legno 2
        CinputStd.Legno_1 = FerramSTD.Legno_1
        ' Only Legno_1 is set; the steel of the fitting is the other member.
        CinputStd.collegati = tipoCollegati.AcciaioLegno

        ' Only the two nail types are handled; any other connector reaches Stop, which breaks into
        ' the debugger.
        Select Case FerramSTD.ArticoloSTD.tipoConnettore
            Case ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                CinputStd.ferramenta = ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                CinputStd.STRelemento = "chiodi AM"
                CinputStd.STRupElemento = "CHIODO AM"
                CinputStd.STRsingElemento = "chiodo AM"

                CinputStd.Acciaio_chiodi = FerramSTD.FEconnessioni
                ' The timber thickness is the full width b when nail length less plate reaches b.
                ' Otherwise it is the nail length less the plate. Example: nail 60, plate 3 and b
                ' 100 give t1 = 57.
                If FerramSTD.ArticoloSTD.lchiodi - FerramSTD.ArticoloSTD.spAcciaio >= FerramSTD.b Then
                    CinputStd.t1 = FerramSTD.b
                    CinputStd.t2 = FerramSTD.ArticoloSTD.spAcciaio
                Else
                    CinputStd.t1 = FerramSTD.ArticoloSTD.lchiodi - FerramSTD.ArticoloSTD.spAcciaio
                    CinputStd.t2 = FerramSTD.ArticoloSTD.spAcciaio
                End If
            Case ModCalc.tipoFerramenta.ChiodoLiscio
                CinputStd.ferramenta = ModCalc.tipoFerramenta.ChiodoLiscio
                CinputStd.STRelemento = "chiodi liscio"
                CinputStd.STRupElemento = "CHIODO liscio"
                CinputStd.STRsingElemento = "chiodo liscio"

                CinputStd.Acciaio_chiodi = FerramSTD.FEconnessioni
                If FerramSTD.ArticoloSTD.lchiodi - FerramSTD.ArticoloSTD.spAcciaio >= FerramSTD.b Then
                    CinputStd.t1 = FerramSTD.b
                    CinputStd.t2 = FerramSTD.ArticoloSTD.spAcciaio
                Else
                    CinputStd.t1 = FerramSTD.ArticoloSTD.lchiodi - FerramSTD.ArticoloSTD.spAcciaio
                    CinputStd.t2 = FerramSTD.ArticoloSTD.spAcciaio
                End If

            Case Else
                Stop
        End Select


        CinputStd.a1DEG = FerramSTD.angoloForzaTot * 180 / Math.PI
        ' The load angle comes from angoloForzaTot (in radians) for side 1 only; a2 is fixed at 0,
        ' and nf and nc are 1 with df and dc 0.
        CinputStd.a2DEG = 0
        CinputStd.a1 = CinputStd.a1DEG * Math.PI / 180
        CinputStd.a2 = CinputStd.a2DEG * Math.PI / 180


        CinputStd.nf = 1
        CinputStd.df = 0

        CinputStd.nc = 1
        CinputStd.dc = 0

        CinputStd.spessore_acciaio = FerramSTD.ArticoloSTD.spAcciaio


        CinputStd.spPia = FerramSTD.ArticoloSTD.spAcciaio

        CinputStd.d = FerramSTD.ArticoloSTD.dchiodi
        ' lh is the full nail length, while t1 above has already had the plate deducted.
        CinputStd.lh = FerramSTD.ArticoloSTD.lchiodi
        CinputStd.dh = 0

        CinputStd.flagPreforo = False
        CinputStd.flagSfalsatura = False
        CinputStd.flagEstrazione = False
        CinputStd.estrazione = 0

        ' calcola_chiodo writes its lines into stringheOut1. Only when it returns ret True does
        ' its RitornoConnessione go on to Calcola_resistenze, whose summary lines go to
        ' stringheOutSint.
        Dim datiRitorno As ritornoCalcoloConnessione = calcola_chiodo(stringheOut1, CinputStd, False)

        If datiRitorno.ret = False Then
            Return Nothing
        Else
            CinputStd = datiRitorno.RitornoConnessione
            CinputStd = Calcola_resistenze(CinputStd, stringheOut1, stringheOutSint, FerramSTD.kmod, FerramSTD.yMlegnoColl, False)
            Return CinputStd
        End If
    End Function

    ''' <summary>
    ''' Checks the members of the joint under N, M and T. giunto arrives by value, so results reach
    ''' the caller only through the returned copy. Section properties come from
    ''' calcolaModuliDepuratiDaFori or its tube variant. A failure there clears ret and records its
    ''' message, but the stresses are still computed from whatever W was returned.
    ''' </summary>
    Public Function calcolaElementiGiunto(connessione As dati_connessione, giunto As InputGiunto, N As Single, M As Single, T As Single) As InputGiunto

        Dim mod_ As caratteristicheGeometriche
        giunto.ret = True
        giunto.stringaErrore = ""
        ' The layout comes from tipoGiunto, as in CalcolaConnettoriGiunto; a value matching no
        ' case returns giunto with ret True and no results.
        Select Case tipoGiunto
            Case GiuntiGenerici.TraveLama '------------------------------------------------
                '-------------------------------------------------------------------------legno

                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gb - (giunto.Gsa + TolleranzaIntaglioG), giunto.Gh, giunto.GnfC, giunto.GdC, giunto.GdfC, 0)
                ' Each failed property calculation overwrites stringaErrore, so with several
                ' failures only the last message remains.
                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If

                giunto.Wl = mod_.W
                ' Net area is the slotted width times Gh less GnfC holes of GdC. For example, a
                ' slotted width of 100, Gh 200, GnfC 3 and GdC 12 give 100 * (200 - 36) = 16400.
                giunto.Al = (giunto.Gb - (giunto.Gsa + TolleranzaIntaglioG)) * (giunto.Gh - giunto.GnfC * giunto.GdC)
                giunto.sigmal = M / giunto.Wl
                ' The factor 1.5 turns the mean T/A into the peak shear of a rectangular section.
                ' A zero area or modulus yields an infinite or NaN stress, which the verifiche
                ' setter marks as failed.
                giunto.taul = 1.5 * T / giunto.Al
                giunto.sigmacl = N / giunto.Al

                ' Each ratio divides a stress by its design strength, the characteristic value
                ' times kmod over yMlegnoColl. For example, fvk 3.5, kmod 0.8 and yM 1.45 give
                ' about 1.93, so taul 1.5 gives 0.78 and passes.
                giunto.verTl.valore = giunto.taul / (giunto.GLegno1.fvk * giunto.kmod / giunto.yMlegnoColl)
                ' The axial and bending ratios are added linearly, each strength scaled by its
                ' GKcrit factor: 0.4 plus 0.5 gives 0.9 and passes, while 0.6 plus 0.5 fails.
                giunto.verMNl.valore = (giunto.sigmacl / (giunto.GKcritC * (giunto.GLegno1.fc0k * giunto.kmod / giunto.yMlegnoColl))) + giunto.sigmal / (giunto.GKcritM * (giunto.GLegno1.fmk * giunto.kmod / giunto.yMlegnoColl))

                '---------------------------------------------------------------------acciaio piastra

                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gsa, giunto.Gha, giunto.GnfC, giunto.GdC, giunto.GdfC, 1)

                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wp = mod_.W

                ' The plate deducts GdC + 1 per hole: Gsa 10, Gha 150, GnfC 3 and GdC 12 give 10 *
                ' (150 - 39) = 1110.
                giunto.Ap = giunto.Gsa * (giunto.Gha - (giunto.GnfC * (giunto.GdC + 1))) 'perche in questa forma di giunto NON ci sono più file allineate
                giunto.sigmaf = M / giunto.Wp
                ' In this case the plate shear is T/Ap without the 1.5 factor used for the timber.
                ' TraviLama and lameTrave apply 1.5 to the plate as well; TraviTubo does not.
                giunto.tauf = T / giunto.Ap
                giunto.sigmacf = N / giunto.Ap
                '------------------------------ro-------------------------perchè riduco lo spueazzamento perno


                If (giunto.tauf) / (giunto.GFanima.fyk / Math.Sqrt(3)) > 0.5 Then
                    'VERIFICARE LA CONNESSIONE RIDOTTO QUINDI LA SOLLECITAZIONE 
                    giunto.GFanima.ro = (2 * giunto.tauf / (giunto.GFanima.fyk / Math.Sqrt(3)) - 1) ^ 2
                Else
                    ' ro lowers the steel strength once tauf exceeds half of fyk/sqrt(3), with ro
                    ' = (2*ratio - 1)^2. A ratio of 0.75 gives 0.25, so the check uses 0.75*fyk,
                    ' while 0.5 or less keeps ro at 0. ro is stored in giunto.GFanima and travels
                    ' with the returned copy.
                    giunto.GFanima.ro = 0
                End If
                ' Equivalent stress sqrt((sigmaf + sigmacf)^2 + 3*tauf^2), times yMacciaioColl,
                ' over the reduced strength. For example, a stress sum of 120 and tauf 50 give
                ' about 148; with ro 0, yM 1.05 and fyk 235 the ratio is 148 * 1.05 / 235, about
                ' 0.66.
                giunto.ver.valore = Math.Sqrt((giunto.sigmaf + giunto.sigmacf) ^ 2 + 3 * giunto.tauf ^ 2) * giunto.yMacciaioColl / ((1 - giunto.GFanima.ro) * giunto.GFanima.fyk)

            Case GiuntiGenerici.TraviLama '---------------------------------------------------
                '-------------------------------------------------------------------------legno
                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gb * 2, giunto.Gh, giunto.GnfC, giunto.GdC, giunto.GdfC, 0)
                ' The timber is taken as two members of Gb, so a width of 2*Gb enters both the
                ' modulus and the area.
                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wl = mod_.W

                ' For example, Gb 120, Gh 240, GnfC 2 and GdC 16 give 240 * (240 - 32) = 49920.
                giunto.Al = giunto.Gb * 2 * (giunto.Gh - giunto.GnfC * giunto.GdC)
                giunto.sigmal = M / giunto.Wl
                giunto.taul = 1.5 * T / giunto.Al
                giunto.sigmacl = N / giunto.Al

                giunto.verTl.valore = giunto.taul / (giunto.GLegno1.fvk * giunto.kmod / giunto.yMlegnoColl)
                giunto.verMNl.valore = (giunto.sigmacl / (giunto.GKcritC * (giunto.GLegno1.fc0k * giunto.kmod / giunto.yMlegnoColl))) + giunto.sigmal / (giunto.GKcritM * (giunto.GLegno1.fmk * giunto.kmod / giunto.yMlegnoColl))

                '---------------------------------------------------------------------acciaio piastra

                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gsa, giunto.Gha, giunto.GnfC, giunto.GdC, giunto.GdfC, 1)

                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wp = mod_.W

                giunto.Ap = giunto.Gsa * (giunto.Gha - (giunto.GnfC * (giunto.GdC + 1))) 'perche in questa forma di giunto NON ci sono più file allineate
                giunto.sigmaf = M / giunto.Wp
                ' Here the plate shear includes the 1.5 factor.
                giunto.tauf = 1.5 * T / giunto.Ap
                giunto.sigmacf = N / giunto.Ap
                '------------------------------ro-------------------------perchè riduco lo spueazzamento perno


                If (giunto.tauf) / (giunto.GFanima.fyk / Math.Sqrt(3)) > 0.5 Then
                    'VERIFICARE LA CONNESSIONE RIDOTTO QUINDI LA SOLLECITAZIONE 
                    giunto.GFanima.ro = (2 * giunto.tauf / (giunto.GFanima.fyk / Math.Sqrt(3)) - 1) ^ 2

                Else
                    giunto.GFanima.ro = 0
                End If
                giunto.ver.valore = Math.Sqrt((giunto.sigmaf + giunto.sigmacf) ^ 2 + 3 * giunto.tauf ^ 2) * giunto.yMacciaioColl / ((1 - giunto.GFanima.ro) * giunto.GFanima.fyk)

            ' The timber is checked as in TraviLama; the steel part is the tube, whose modulus
            ' comes from calcolaModuliDepuratiDaForiTubo.
            Case GiuntiGenerici.TraviTubo
                '-------------------------------------------------------------------------legno
                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gb * 2, giunto.Gh, giunto.GnfC, giunto.GdC, giunto.GdfC, 0)
                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wl = mod_.W

                giunto.Al = giunto.Gb * 2 * (giunto.Gh - giunto.GnfC * giunto.GdC)
                giunto.sigmal = M / giunto.Wl
                giunto.taul = 1.5 * T / giunto.Al
                giunto.sigmacl = N / giunto.Al

                giunto.verTl.valore = giunto.taul / (giunto.GLegno1.fvk * giunto.kmod / giunto.yMlegnoColl)
                giunto.verMNl.valore = (giunto.sigmacl / (giunto.GKcritC * (giunto.GLegno1.fc0k * giunto.kmod / giunto.yMlegnoColl))) + giunto.sigmal / (giunto.GKcritM * (giunto.GLegno1.fmk * giunto.kmod / giunto.yMlegnoColl))

                '---------------------------------------------------------------------acciaio piastra

                mod_ = calcolaModuliDepuratiDaForiTubo(giunto.Gss, giunto.Gha, giunto.Gsf, giunto.Gsa, giunto.GnfC, giunto.GdC, giunto.GdfC, 1)

                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wp = mod_.W

                ' Gss times the net dimension, doubled: Gss 5, Gha 150, GnfC 3 and GdC 12 give 5 *
                ' 111 * 2 = 1110.
                giunto.Ap = giunto.Gss * (giunto.Gha - (giunto.GnfC * (giunto.GdC + 1))) * 2 'perche in questa forma di giunto NON ci sono più file allineate
                giunto.sigmaf = M / giunto.Wp
                ' Plain T/Ap, without the 1.5 factor.
                giunto.tauf = T / giunto.Ap
                giunto.sigmacf = N / giunto.Ap
                '------------------------------ro-------------------------perchè riduco lo spueazzamento perno


                If (giunto.tauf) / (giunto.GFanima.fyk / Math.Sqrt(3)) > 0.5 Then
                    'VERIFICARE LA CONNESSIONE RIDOTTO QUINDI LA SOLLECITAZIONE 
                    giunto.GFanima.ro = (2 * giunto.tauf / (giunto.GFanima.fyk / Math.Sqrt(3)) - 1) ^ 2
                Else
                    giunto.GFanima.ro = 0
                End If
                giunto.ver.valore = Math.Sqrt((giunto.sigmaf + giunto.sigmacf) ^ 2 + 3 * giunto.tauf ^ 2) * giunto.yMacciaioColl / ((1 - giunto.GFanima.ro) * giunto.GFanima.fyk)

            ' There is no steel check here. The Gb1 by Gh1 section is checked with GLegno2 and the
            ' GKcrit factors ending in 1, going into the l fields; the 2*Gb by Gh section is
            ' checked with GLegno1, going into the 2 fields. Both take the same N, M and T.
            Case GiuntiGenerici.TraviTrave
                '-------------------------------------------------------------------------legno 1
                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gb1, giunto.Gh1, giunto.GnfC, giunto.GdC, giunto.GdfC, 0)
                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wl = mod_.W

                ' For example, Gb1 100, Gh1 200, GnfC 2 and GdC 12 give 100 * (200 - 24) = 17600.
                giunto.Al = giunto.Gb1 * (giunto.Gh1 - giunto.GnfC * giunto.GdC)
                giunto.sigmal = M / giunto.Wl
                giunto.taul = 1.5 * T / giunto.Al
                giunto.sigmacl = N / giunto.Al

                giunto.verTl.valore = giunto.taul / (giunto.GLegno2.fvk * giunto.kmod / giunto.yMlegnoColl)
                giunto.verMNl.valore = (giunto.sigmacl / (giunto.GKcritC1 * (giunto.GLegno2.fc0k * giunto.kmod / giunto.yMlegnoColl))) + giunto.sigmal / (giunto.GKcritM1 * (giunto.GLegno2.fmk * giunto.kmod / giunto.yMlegnoColl))

                '----------------------------------legno 2
                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gb * 2, giunto.Gh, giunto.GnfC, giunto.GdC, giunto.GdfC, 0)
                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If

                giunto.W2 = mod_.W

                giunto.A2 = giunto.Gb * 2 * (giunto.Gh - giunto.GnfC * giunto.GdC)
                giunto.sigma2 = M / giunto.W2
                giunto.tau2 = 1.5 * T / giunto.A2
                giunto.sigmac2 = N / giunto.A2

                giunto.verT2.valore = giunto.tau2 / (giunto.GLegno1.fvk * giunto.kmod / giunto.yMlegnoColl)
                giunto.verMN2.valore = (giunto.sigmac2 / (giunto.GKcritC * (giunto.GLegno1.fc0k * giunto.kmod / giunto.yMlegnoColl))) + giunto.sigma2 / (giunto.GKcritM * (giunto.GLegno1.fmk * giunto.kmod / giunto.yMlegnoColl))
            ' One timber section of Gb by Gh, checked with GLegno2, and steel taken as two plates,
            ' so a width of 2*Gsa enters the modulus and the area.
            Case GiuntiGenerici.lameTrave
                '--------------------------------------------------------------------------------------------------------LaMeTraVe
                '----------------------------------legno 2
                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gb, giunto.Gh, giunto.GnfC, giunto.GdC, giunto.GdfC, 0)
                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wl = mod_.W

                giunto.Al = giunto.Gb * (giunto.Gh - giunto.GnfC * giunto.GdC)
                giunto.sigmal = M / giunto.Wl
                giunto.taul = 1.5 * T / giunto.Al
                giunto.sigmacl = N / giunto.Al


                giunto.verTl.valore = giunto.taul / (giunto.GLegno2.fvk * giunto.kmod / giunto.yMlegnoColl)
                giunto.verMNl.valore = (giunto.sigmacl / (giunto.GKcritC * (giunto.GLegno2.fc0k * giunto.kmod / giunto.yMlegnoColl))) + giunto.sigmal / (giunto.GKcritM * (giunto.GLegno2.fmk * giunto.kmod / giunto.yMlegnoColl))

                '---------------------------------------------------------------------acciaio piastra

                mod_ = calcolaModuliDepuratiDaFori(giunto, giunto.Gsa * 2, giunto.Gha, giunto.GnfC, giunto.GdC, giunto.GdfC, 1)

                If mod_.ret = False Then
                    giunto.ret = False
                    giunto.stringaErrore = mod_.stringaErrore
                End If
                giunto.Wp = mod_.W

                ' For example, Gsa 8, Gha 150, GnfC 3 and GdC 12 give 16 * (150 - 39) = 1776.
                giunto.Ap = giunto.Gsa * 2 * (giunto.Gha - (giunto.GnfC * (giunto.GdC + 1))) 'perche in questa forma di giunto NON ci sono più file allineate
                giunto.sigmaf = M / giunto.Wp
                ' Here the plate shear includes the 1.5 factor.
                giunto.tauf = 1.5 * T / giunto.Ap
                giunto.sigmacf = N / giunto.Ap

                '------------------------------ro-------------------------perchè riduco lo spueazzamento perno


                If (giunto.tauf) / (giunto.GFanima.fyk / Math.Sqrt(3)) > 0.5 Then
                    'VERIFICARE LA CONNESSIONE RIDOTTO QUINDI LA SOLLECITAZIONE 
                    giunto.GFanima.ro = (2 * giunto.tauf / (giunto.GFanima.fyk / Math.Sqrt(3)) - 1) ^ 2
                Else
                    giunto.GFanima.ro = 0
                End If
                giunto.ver.valore = Math.Sqrt((giunto.sigmaf + giunto.sigmacf) ^ 2 + 3 * giunto.tauf ^ 2) * giunto.yMacciaioColl / ((1 - giunto.GFanima.ro) * giunto.GFanima.fyk)

        End Select
        Return giunto
    End Function

    ''' <summary>
    ''' Gives utilisation ratios for one connector of the selected side under Taglio and estrazione.
    ''' Nails are computed by Jointlib.cls_chiodi, with the timber and b taken from
    ''' ferramentaStandardAngolare, which must be set first. Anchors (Tassello) use the
    ''' characteristic resistances and partial factors read from ritSel. Each ratio is an absolute
    ''' quotient capped at 100.
    ''' </summary>
    Public Function CalcoloRapidoConnettoriFerramenta(ritSel As RitegniExc.caratteristicheLatoSelezionato, Taglio As Single, estrazione As Single, angolo As Single, Kmod_ As Single, YMLconn As Single) As ritornoCalcoloConnessioneJointlib
        Dim ritornoCalcolo As New ritornoCalcoloConnessioneJointlib
        Select Case ritSel.connettori.tipo
            Case RitegniExc.tipoFerramenta.Vite, RitegniExc.tipoFerramenta.ChiodoLiscio, RitegniExc.tipoFerramenta.ChiodoAderenzaMigliorata
                ' The empty Catch swallows any exception in this block, and the partly filled
                ' ritornoCalcolo is still returned.
                Try
                    ' A fresh connection for every call: only the fields set below change; all
                    ' others keep their defaults.
                    Dim conn As New dati_connessione
                    ReDim conn.Fvrk(6)

                    ' The RitegniExc value is stored as a number in a ModCalc field. The Select
                    ' cases below therefore match only while both enumerations give the same
                    ' numbers to the same connectors.
                    conn.ferramenta = ritSel.connettori.tipo
                    conn.collegati = tipoCollegati.AcciaioLegno
                    conn.Legno_1 = ferramentaStandardAngolare.Legno_
                    ' Pannello gets a new instance because cls_chiodi below reads its
                    ' indice_classe and rk.
                    conn.Pannello = New ParametriPannelliEN636_300_312


                    Select Case conn.ferramenta
                        Case ModCalc.tipoFerramenta.ChiodoLiscio
                            conn.STRelemento = "chiodi lisci"
                            conn.Acciaio_chiodi.fuk = ritSel.connettori.fuk
                        Case ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                            conn.STRelemento = "chiodi AM"
                            conn.Acciaio_chiodi.fuk = ritSel.connettori.fuk
                        Case ModCalc.tipoFerramenta.Vite
                            conn.STRelemento = "viti"
                            conn.Acciaio_viti.fuk = ritSel.connettori.fuk
                            conn.gammaMacciaioVite = 1.25
                        Case Else
                            Stop
                    End Select

                    ' tIN1 is the b of the standard fitting and tIN2 the side thickness SpLato; t1
                    ' and t2 copy them unchanged.
                    conn.tIN1 = ferramentaStandardAngolare.b
                    conn.tIN2 = ritSel.SpLato

                    ' angolo arrives already in degrees, unlike the radian angles converted
                    ' elsewhere in this module; a2 is fixed at 0.
                    conn.a1DEG = angolo
                    conn.a1 = conn.a1DEG * Math.PI / 180
                    conn.a2DEG = 0
                    conn.a2 = conn.a2DEG * Math.PI / 180


                    conn.nf = 1
                    conn.df = 0

                    conn.nc = 1
                    conn.dc = 0

                    conn.t1 = conn.tIN1
                    conn.t2 = conn.tIN2

                    ' collegati was set to AcciaioLegno above, so this Select takes that branch:
                    ' timber on side 1 at the Legno_1 density, and steel on side 2 with zero
                    ' density and spessore_acciaio = t2.
                    Select Case conn.collegati
                        Case tipoCollegati.LegnoLegno
                            conn.Materiale_t1 = materiali.legno
                            conn.Materiale_t2 = materiali.legno
                            conn.MassaVolumetrica_t1 = conn.Legno_1.rk
                            conn.MassaVolumetrica_t2 = conn.Legno_2.rk
                            conn.spessore_acciaio = 0
                            conn.spessore_pannello = 0
                        Case tipoCollegati.AcciaioLegno
                            conn.Materiale_t1 = materiali.legno
                            conn.Materiale_t2 = materiali.acciaio
                            conn.MassaVolumetrica_t1 = conn.Legno_1.rk
                            conn.MassaVolumetrica_t2 = 0
                            conn.spessore_acciaio = conn.t2
                            conn.spessore_pannello = 0
                        Case tipoCollegati.LegnoLegnoLegno
                            conn.Materiale_t1 = materiali.legno
                            conn.Materiale_t2 = materiali.legno
                            conn.MassaVolumetrica_t1 = conn.Legno_1.rk
                            conn.MassaVolumetrica_t2 = conn.Legno_2.rk
                            conn.spessore_acciaio = 0
                            conn.spessore_pannello = 0
                        Case tipoCollegati.AcciaioLegnoAcciaio
                            conn.Materiale_t1 = materiali.acciaio
                            conn.Materiale_t2 = materiali.legno
                            conn.MassaVolumetrica_t1 = 0
                            conn.MassaVolumetrica_t2 = conn.Legno_2.rk
                            conn.spessore_acciaio = conn.t1
                            conn.spessore_pannello = 0
                        Case tipoCollegati.LegnoAcciaioLegno
                            conn.Materiale_t1 = materiali.legno
                            conn.Materiale_t2 = materiali.acciaio
                            conn.MassaVolumetrica_t1 = conn.Legno_1.rk
                            conn.MassaVolumetrica_t2 = 0
                            conn.spessore_acciaio = conn.t2
                            conn.spessore_pannello = 0
                        Case tipoCollegati.PannelloLegno
                            conn.Materiale_t1 = materiali.pannello
                            conn.Materiale_t2 = materiali.legno
                            conn.MassaVolumetrica_t1 = conn.Pannello.rk
                            conn.MassaVolumetrica_t2 = conn.Legno_2.rk
                            conn.spessore_acciaio = 0
                            conn.spessore_pannello = conn.t1
                        Case tipoCollegati.PannelloLegnoPannello
                            conn.Materiale_t1 = materiali.pannello
                            conn.Materiale_t2 = materiali.legno
                            conn.MassaVolumetrica_t1 = conn.Pannello.rk
                            conn.MassaVolumetrica_t2 = conn.Legno_2.rk
                            conn.spessore_acciaio = 0
                            conn.spessore_pannello = conn.t1
                        Case tipoCollegati.LegnoPannelloLegno
                            conn.Materiale_t1 = materiali.legno
                            conn.Materiale_t2 = materiali.pannello
                            conn.MassaVolumetrica_t1 = conn.Legno_1.rk
                            conn.MassaVolumetrica_t2 = conn.Pannello.rk
                            conn.spessore_acciaio = 0
                            conn.spessore_pannello = conn.t2
                    End Select

                    Select Case conn.ferramenta
                        Case ModCalc.tipoFerramenta.ChiodoLiscio, ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata

                            ' a3 is set to a right angle, pi/2.
                            conn.a3 = Math.PI / 2
                            conn.d = ritSel.connettori.diametro
                            conn.lh = ritSel.connettori.lunghezza
                            ' dh is twice the diameter, so a diameter of 4 gives 8.
                            conn.dh = conn.d * 2

                            conn.flagPreforo = False
                            conn.flagSfalsatura = False
                            conn.flagEstrazione = False
                            conn.estrazione = 0

                            ' cls_chiodi works only from the arguments passed here; Kmod_ and
                            ' YMLconn come straight from the caller. The results read afterwards
                            ' are FvrdtotConn, Fadtot, FvarkMin, Fatot and gammaMlegno, plus Fvrd
                            ' for the shear ratio.
                            Dim Cc As Jointlib.cls_chiodi = New Jointlib.cls_chiodi(conn.d, conn.lh, conn.dh, conn.collegati, conn.tIN1, conn.tIN2, conn.nf, conn.nc, conn.df, conn.dc, conn.Legno_1.indice_Classe, conn.Acciaio_chiodi.indice, conn.Pannello.indice_classe, conn.Pannello.rk, conn.flagPreforo, conn.flagSfalsatura, conn.flagEstrazione, conn.estrazione, Kmod_, conn.a1, conn.a2, YMLconn)

                            ''-------------------------------------traspotazione risultati------------------------------(-)
                            With ritornoCalcolo.RitornoConnessione
                                .Rdtag = Cc.FvrdtotConn
                                .Rdtraz = Cc.Fadtot
                                .Rktag = Cc.FvarkMin
                                .Rktraz = Cc.Fatot
                                ' The same gammaMlegno is reported for both shear and withdrawal.
                                .yMtag = Cc.gammaMlegno
                                .yMtraz = Cc.gammaMlegno
                            End With

                            ' A zero resistance makes the quotient infinite, and the cap turns
                            ' that into 100. 0/0 gives NaN, which fails every comparison, so it
                            ' passes the cap unchanged.
                            ritornoCalcolo.tassoLavoroTaglio = Math.Abs(Taglio / Cc.Fvrd)
                            If ritornoCalcolo.tassoLavoroTaglio > 100 Then ritornoCalcolo.tassoLavoroTaglio = 100
                            ritornoCalcolo.tassoLavoroEstrazione = Math.Abs(estrazione / Cc.Fadtot)
                            If ritornoCalcolo.tassoLavoroEstrazione > 100 Then ritornoCalcolo.tassoLavoroEstrazione = 100

                            Select Case conn.ferramenta
                                Case ModCalc.tipoFerramenta.ChiodoLiscio
                                    ' Smooth nails add the two ratios linearly, while AM nails add
                                    ' their squares without taking a root: 0.6 and 0.5 give 1.1
                                    ' and 0.61 respectively. When either ratio is zero, the
                                    ' combined value is max_ of the two.
                                    If ritornoCalcolo.tassoLavoroTaglio > 0 And ritornoCalcolo.tassoLavoroEstrazione > 0 Then
                                        ritornoCalcolo.tassoLavoroCongiunto = (ritornoCalcolo.tassoLavoroTaglio + ritornoCalcolo.tassoLavoroEstrazione)
                                    Else
                                        ritornoCalcolo.tassoLavoroCongiunto = max_(ritornoCalcolo.tassoLavoroTaglio, ritornoCalcolo.tassoLavoroEstrazione)
                                    End If
                                Case ModCalc.tipoFerramenta.ChiodoAderenzaMigliorata
                                    If ritornoCalcolo.tassoLavoroTaglio > 0 And ritornoCalcolo.tassoLavoroEstrazione > 0 Then
                                        ritornoCalcolo.tassoLavoroCongiunto = ((ritornoCalcolo.tassoLavoroTaglio) ^ 2 + (ritornoCalcolo.tassoLavoroEstrazione) ^ 2)
                                    Else
                                        ritornoCalcolo.tassoLavoroCongiunto = max_(ritornoCalcolo.tassoLavoroTaglio, ritornoCalcolo.tassoLavoroEstrazione)
                                    End If
                            End Select

                            ' The cap acts only on values above 100; ordinary ratios above 1 stay
                            ' as they are.
                            If ritornoCalcolo.tassoLavoroCongiunto > 100 Then ritornoCalcolo.tassoLavoroCongiunto = 100

                        Case Else
                            Stop
                    End Select
                Catch : End Try
            Case RitegniExc.tipoFerramenta.Tassello
                ' As in the nail branch, the empty Catch swallows any exception and returns what
                ' was filled so far.
                Try
                    'resistenze caratteristiche conosciute da scheda tecnica
                    Dim datiRitornoTaglio As Single = Math.Round(ritSel.connettori.RkTaglio * 1000)
                    ' Both catalogue values are multiplied by 1000 and rounded, so RkTaglio 2.345
                    ' becomes 2345.
                    Dim datiRitornoEstrazione As Single = Math.Round(ritSel.connettori.RkTrazione * 1000)

                    'resistenze di calcolo prodotto connesse da scheda tecnica e dalle gamma m
                    Dim datiRitornoTaglioRd As Single = datiRitornoTaglio / ritSel.connettori.yMtaglio
                    ' Design values divide by the catalogue partial factors: 2345 / 1.25 = 1876.
                    ' The stored resistances are rounded again, but the ratios below use the
                    ' unrounded design values.
                    Dim datiRitornoEstrazioneRd As Single = datiRitornoEstrazione / ritSel.connettori.yMtrazione


                    With ritornoCalcolo.RitornoConnessione
                        .Rktraz = Math.Round(datiRitornoEstrazione)
                        .Rktag = Math.Round(datiRitornoTaglio)
                        .Rdtag = Math.Round(datiRitornoTaglioRd)
                        .Rdtraz = Math.Round(datiRitornoEstrazioneRd)
                        .yMtag = ritSel.connettori.yMtaglio
                        .yMtraz = ritSel.connettori.yMtrazione
                    End With

                    'tassi riferiti alla ferramenta Taglio da formJoint Excentro
                    ritornoCalcolo.tassoLavoroTaglio = Math.Abs(Taglio / datiRitornoTaglioRd)
                    If ritornoCalcolo.tassoLavoroTaglio > 100 Then ritornoCalcolo.tassoLavoroTaglio = 100

                    ritornoCalcolo.tassoLavoroEstrazione = Math.Abs(estrazione / datiRitornoEstrazioneRd)
                    If ritornoCalcolo.tassoLavoroEstrazione > 100 Then ritornoCalcolo.tassoLavoroEstrazione = 100

                    ' The combined ratio is the linear sum of the absolute quotients, not of the
                    ' capped ratios above, and it is capped afterwards. The sign of a load only
                    ' gives its direction.
                    ritornoCalcolo.tassoLavoroCongiunto = (Math.Abs(Taglio / datiRitornoTaglioRd) + Math.Abs(estrazione / datiRitornoEstrazioneRd))
                    If ritornoCalcolo.tassoLavoroCongiunto > 100 Then ritornoCalcolo.tassoLavoroCongiunto = 100

                Catch : End Try

            Case Else
                ' Any other connector shows a message and stops in the debugger; if execution
                ' resumes, the empty result is returned.
                MessageBox.Show("Connettore non previsto")
                Stop
        End Select
        Return ritornoCalcolo
    End Function

End Module
