' Declares the shared data types of the connection calculations and one function, trovaSpessori.
' The enums cover load, service and duration classes, materials, fastener kinds and member
' layouts. The structures carry a connection through its inputs, intermediate values and results.
' tipiCaricoAmbiente derives a load category and its chi0, chi1 and chi2 coefficients from a
' single index assignment. dati_connessione is the main record; the helpers in ModCalcETArotho
' read its resistenza arrays from slot 1 upward. trovaSpessori reads a dati_connessione and
' returns profT1 and profT2, derived from lh and the member thicknesses, with a flag and message
' for a rejected geometry.
Option Explicit On

#Region "Imports"
Imports System.Math

Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Imports Ixvalio.cls_MaterialeLegnoOrtotropo
Imports Ixvalio.GestioneProgetto_Salvataggio
Imports Ixvalio.ModCalc
Imports Ixvalio.ModCalcETArotho
Imports Ixvalio.Caratteristiche_generali_connessioni

#End Region
Partial Module ModCalc

    <Serializable()> _
    Public Structure parametri_temp_calcolo
        Public pagine_output As Short
    End Structure

    ''' <summary>
    ''' Values start at 0, so classe1 is also what an uninitialised ClasseServ field holds.
    ''' </summary>
    <Serializable()> _
    Public Enum ClasseServ
        classe1 = 0
        classe2 = 1
        classe3 = 2
    End Enum




#Region "Dichiarazioni strutture dati"

#Region "Strutture dati"

    ''' <summary>
    ''' Values start at 1; the indice setter of tipiCaricoAmbiente adds one to its index, so each
    ''' member is one more than the index that selects it.
    ''' </summary>
    Public Enum tipicar
        Residenziale = 1
        Uffici = 2
        Affollati = 3
        Commerciale = 4
        Magazzini = 5
        ParkMin30KN = 6
        Parkmagg30KN = 7
        Coperture = 8
        Vento = 9
        NeveMin1000 = 10
        NeveMagg1000 = 11
        Termiche = 12
    End Enum
    ''' <summary>
    ''' Only an assignment to indice keeps tipologia, tipoCarico and the chi coefficients
    ''' consistent; writing those fields directly bypasses the table in the setter. Being a
    ''' structure, setting indice on a copy leaves the original unchanged.
    ''' </summary>
    <Serializable()> _
    Public Structure tipiCaricoAmbiente
        Dim noTipi As Short
        ''' <summary>
        ''' The setter reads this array at position tipologia (1 to 12), so it must be allocated and
        ''' filled from slot 1 before indice is set; slot 0 is never read, and a Nothing or too
        ''' short array makes the setter throw.
        ''' </summary>
        Dim TipiCarico() As String

        Dim tipologia As Ixvalio.ModCalc.tipicar

        Dim indiceLSB As Short
        ''' <summary>
        ''' The property is untyped, so Value arrives as Object and CInt converts it; for example
        ''' indice = 4 gives tipologia 5 (Magazzini), with chi0 1, chi1 0.9 and chi2 0.8.
        ''' </summary>
        Public Property indice()
            Get
                Return indiceLSB
            End Get
            Set(ByVal Value)
                indiceLSB = Value
                tipologia = CInt(Value + 1)
                tipoCarico = TipiCarico(tipologia)
                ' A tipologia outside 1 to 12 matches no case, so the chi coefficients keep their
                ' previous values while tipoCarico is still looked up.
                Select Case tipologia
                    Case ModCalc.tipicar.Residenziale
                        chi0 = 0.7
                        chi1 = 0.5
                        chi2 = 0.3
                    Case ModCalc.tipicar.Uffici
                        chi0 = 0.7
                        chi1 = 0.5
                        chi2 = 0.3
                    Case ModCalc.tipicar.Affollati
                        chi0 = 0.7
                        chi1 = 0.7
                        chi2 = 0.6
                    Case ModCalc.tipicar.Commerciale
                        chi0 = 0.7
                        chi1 = 0.7
                        chi2 = 0.6
                    Case ModCalc.tipicar.Magazzini
                        chi0 = 1
                        chi1 = 0.9
                        chi2 = 0.8
                    Case ModCalc.tipicar.ParkMin30KN
                        chi0 = 0.7
                        chi1 = 0.7
                        chi2 = 0.6
                    Case ModCalc.tipicar.Parkmagg30KN
                        chi0 = 0.7
                        chi1 = 0.5
                        chi2 = 0.3
                    ' Coperture sets all three coefficients to zero.
                    Case ModCalc.tipicar.Coperture
                        chi0 = 0
                        chi1 = 0
                        chi2 = 0
                    Case ModCalc.tipicar.Vento
                        chi0 = 0.6
                        chi1 = 0.2
                        chi2 = 0
                    Case ModCalc.tipicar.NeveMin1000
                        chi0 = 0.5
                        chi1 = 0.2
                        chi2 = 0
                    Case ModCalc.tipicar.NeveMagg1000
                        chi0 = 0.7
                        chi1 = 0.5
                        chi2 = 0.2
                    Case ModCalc.tipicar.Termiche
                        chi0 = 0.6
                        chi1 = 0.5
                        chi2 = 0
                End Select
            End Set
        End Property

        Dim tipoCarico As String

        ''' <summary>
        ''' In the shown code these three are written only by the indice setter.
        ''' </summary>
        Dim chi0 As Single
        Dim chi1 As Single
        Dim chi2 As Single
    End Structure


    ''' <summary>
    ''' TipiPerniAutof, d and l are separate arrays; nothing here ties their lengths to noTipi or
    ''' keeps indice within them.
    ''' </summary>
    <Serializable()> _
    Public Structure perniAutoforanti
        Dim noTipi As Short
        Dim indice As Short

        Dim TipiPerniAutof() As String

        Dim d() As Single
        Dim l() As Single

    End Structure

    <Serializable()> _
     Public Structure img
        Dim immagine As System.Drawing.Image
        Dim W As Short
        Dim H As Short
        Dim scala As Single
    End Structure

    <Serializable()> _
    Public Structure struttura_colori
        Dim bc1 As System.Drawing.Color
        Dim bc2 As System.Drawing.Color
        Dim bc3 As System.Drawing.Color
        Dim bc4 As System.Drawing.Color
        Dim fc1 As System.Drawing.Color
        Dim fc2 As System.Drawing.Color
        Dim fc3 As System.Drawing.Color
        Dim fc4 As System.Drawing.Color
    End Structure

    ''' <summary>
    ''' colore is a Short code, not a System.Drawing.Color.
    ''' </summary>
    <Serializable()> _
    Public Structure strutturaStringa
        Dim commento As String
        Dim simbolo As String
        Dim dato As String
        Dim unita As String
        Dim colore As Short
        Dim bold As Boolean
    End Structure

    ''' <summary>
    ''' The record holds a connection's inputs, material data, derived strengths, spacing values and
    ''' verification. It is passed by value, so a callee such as trovaSpessori works on a copy, but
    ''' the arrays inside are references that every copy shares.
    ''' </summary>
    <Serializable()> _
    Public Structure dati_connessione
        ''' <summary>
        ''' Shared, so a single value serves every record and changing it affects all connections;
        ''' as a shared field it is not part of an instance's serialized data.
        ''' </summary>
        Shared gammaMlegno As Single = 1.5

        Dim id As String
        Dim ret As Boolean
        Dim STRelemento As String
        Dim STRsingElemento As String
        Dim STRupElemento As String

        Dim collegati As tipoCollegati
        Dim indiceCollegati As Short

        Dim ferramenta As tipoFerramenta
        Dim yMacciaioColl As Single
        Dim yMlegnoColl As Single

        Dim kmod As Single
        Dim Legno As classeLegno
        Dim Legno_1 As ParametriLegno_EN14080_EN14081
        Dim Legno_2 As ParametriLegno_EN14080_EN14081
        Dim controllato As Boolean

        Dim Pannello As ParametriPannelliEN636_300_312

        Dim Acciaio_perni As tipoAcciaio
        Dim Acciaio_chiodi As tipoAcciaio
        Dim Acciaio_viti As tipoAcciaio
        Dim Acciaio_bulloni As tipoAcciaio
        Dim Acciaio_graffe As tipoAcciaio

        Dim BMFChiodi As tipoAcciaio
        Dim BMFPerni As tipoAcciaio

        Dim d As Single
        Dim dNocciolo As Single
        Dim dFiletto As Single
        Dim dgambo As Single

        ''' <summary>
        ''' lh is an Integer, but trovaSpessori divides it with floating division, so an odd length
        ''' such as 75 gives 37.5.
        ''' </summary>
        Dim lh As Integer
        Dim Leff As Single
        Dim lFiletto As Single
        Dim gammaMacciaioVite As Single

        Dim dh As Single

        Dim testaVite As testa

        Dim drond As Integer
        Dim contrasto As tipoContrasto
        Dim spPia As Integer
        Dim flagPreforo As Boolean
        Dim flagSfalsatura As Boolean
        Dim flagEstrazione As Boolean
        Dim flagAngGraf As Boolean

        Dim estrazione As Single
        ''' <summary>
        ''' In trovaSpessori tIN1 and tIN2 decide whether the second adjustment applies, and tIN2
        ''' becomes profT2 in several layouts, while t1 and t2 supply the starting values.
        ''' </summary>
        Dim tIN1 As Integer
        Dim tIN2 As Integer
        Dim t1 As Integer
        Dim t2 As Integer
        Dim Materiale_t1 As materiali
        Dim Materiale_t2 As materiali
        Dim MassaVolumetrica_t1 As Single
        Dim MassaVolumetrica_t2 As Single
        Dim a1 As Single
        Dim a1DEG As Single
        Dim a1DEGorig As Single
        Dim a2 As Single
        Dim a2DEG As Single
        Dim a2DEGorig As Single
        Dim nf As Short
        Dim df As Single
        Dim nc As Short
        Dim dc As Single
        Dim spessore_acciaio As Integer
        Dim spessore_pannello As Integer


        Dim fh1k As Single
        Dim fh2k As Single
        Dim fh0k As Single
        Dim Myk As Single
        Dim Wplb As Single
        Dim beta As Single

        Dim Faxrk As Single
        Dim Faxk As Single
        Dim RrotturaNoccioloVITE As Single
        Dim RestrazioneFilettoLatoPunta As Single
        Dim RestrazioneFilettoLatoTesta As Single
        Dim RpenetrazioneTesta As Single
        Dim Fheadk As Single
        Dim tef As Single

        Dim tpEstr As Single
        Dim ttEstr As Single
        Dim tcEstr As Single

        Dim Faxak As Single
        Dim Fad As Single
        Dim Faktot As Single
        Dim FadTot As Single

        Dim kd As Single


        Dim contributo_trazione As Single
        Dim aliquota_contributo As Single

        ''' <summary>
        ''' These are Long, so any Single assigned to them is rounded to a whole number.
        ''' </summary>
        Dim Fvrd As Long
        Dim FconnRd As Long

        Dim nef1 As Single
        Dim nef2 As Single
        Dim nef As Single
        Dim nefe As Single
        Dim a3 As Single
        Dim lef As Single

        Dim origine() As String

        Dim FvrdtC() As resistenza
        Dim FvrdtotConn As Long
        Dim Fvrdtot As Long

        Dim piastraSpIntermedio As Boolean
        Dim Kser As Single

        Dim dis1 As distanze.distanze_minime
        Dim dis2 As distanze.distanze_minime
        '____________________________________________________________
        Dim da1_1 As Integer
        Dim da2_1 As Integer
        Dim da3f_1 As Integer
        Dim da3c_1 As Integer
        Dim da4f_1 As Integer
        Dim da4c_1 As Integer
        '____________________________________________________________
        Dim da1_2 As Integer
        Dim da2_2 As Integer
        Dim da3f_2 As Integer
        Dim da3c_2 As Integer
        Dim da4f_2 As Integer
        Dim da4c_2 As Integer
        '____________________________________________________________

        Dim da5_90 As Integer
        Dim da6_90 As Integer
        Dim da5_0 As Integer
        Dim da6_0 As Integer

        Dim nTagli As Integer

        Dim nSezioniResistenti As Short

        ''' <summary>
        ''' FminSpessoriAcciaioIntermedi and its New variant read this array at slots 1–2 and 3–5 as
        ''' two groups; slot 0 is not used by them.
        ''' </summary>
        Dim Fvrk() As resistenza
        Dim FvarkMin As Single
        Dim Fvarkconn As Single
        Dim resistenze As riepilogoResistenze

        Dim generali As Dichiarazioni.DatiGenerali

        Dim viti As Gestione_Archivi.CataloghiViti
        Dim vitiAmmesse() As String
        Dim distribuzioneElemento2 As Caratteristiche_generali_connessioni.GeometriaGeneraleConnessioni

        Dim resistenzaTotaleElemento1 As Single
        Dim resistenzaTotaleElemento2 As Single

        Dim resistenzaTotale As Single
        Dim Taglio As Single

        Dim verifica As Processi_calcolo.verifiche

    End Structure

    <Serializable()> _
    Public Structure riepilogoResistenze
        Dim resistenzaCaratteristicaConnettore As Single
        Dim resistenzaDesignConnettore As Single
        Dim numeroEfficace As Single
        Dim resistenzaDesignTotaleConnettori As Single
    End Structure


    ''' <summary>
    ''' ret signals success and stringaRitorno carries the accompanying message.
    ''' </summary>
    <Serializable()> _
    Public Structure ritornoCalcoloConnessione
        Dim RitornoConnessione As dati_connessione
        Dim stringaRitorno As String
        Dim ret As Boolean
    End Structure


    <Serializable()> _
       Public Structure ritornoCalcoloConnessioneJointlib
        Dim RitornoConnessione As RitegniExc.datiRitornoConnettori
        Dim stringaRitorno As String

        Dim tassoLavoroTaglio As Single
        Dim tassoLavoroEstrazione As Single
        Dim tassoLavoroCongiunto As Single

        Dim ret As Boolean
    End Structure



    <Serializable()> _
    Public Structure ritornoCalcoloConnessioni
        Dim RitornoConnessione As dati_connessione
        Dim stringaRitorno As String
        Dim ret As Boolean
    End Structure

    <Serializable()> _
    Public Structure numeriEfficaci
        Dim nef As Single
        Dim strRet As String
        Dim ret As Boolean
    End Structure

    <Serializable()> _
    Public Enum GiuntiGenerici
        TraveLama = 1
        TraviLama = 2
        TraviTubo = 3
        TraviTrave = 4
        lameTrave = 5
        travePannello = 6
        traveCappuccio = 7
        traveGrecale = 8
    End Enum

    ''' <summary>
    ''' Members after istantaneo without explicit values take 5, 6 and 7, while SISMAM_SLD is pinned
    ''' to 18, so the values are not contiguous and the last member's value is not a count.
    ''' </summary>
    <Serializable()> _
    Public Enum classeCar
        permanente = 0
        lunga = 1
        media = 2
        breve = 3
        istantaneo = 4
        sisma_sovraresistenza0
        sisma_sovraresistenza11
        sisma_sovraresistenza13
        ''' <summary>
        ''' Caso di HBS_e_viti.definisce_yM_Kmod (γM connessioni 1.6) che le combo delle classi di carico non offrono.
        ''' </summary>
        SISMAM_SLD = 18
    End Enum


#Region "Enumerazioni  e strutture dati"


    ''' <summary>
    ''' bu is a Long; neff and Reff are written by AssegnaNeff_Rk, and MinOverZeroRkConNeff ranks
    ''' entries by bu times neff, skipping those whose bu is not above zero.
    ''' </summary>
    <Serializable()> _
    Public Structure resistenza
        Dim bu As Long

        Dim elemento As elementiSollecitati
        Dim angolo As Single

        Dim neff As Single
        Dim Reff As Single
    End Structure


    <Serializable()> _
    Public Enum classeTipo
        GL24c = 1
        GL24h = 2
        GL28c = 3
        GL28h = 4
        GL32c = 5
        GL32h = 6
    End Enum

    <Serializable()> _
    Public Enum tipoCollegati
        LegnoLegno = 1
        AcciaioLegno = 2
        LegnoLegnoLegno = 3
        AcciaioLegnoAcciaio = 4
        LegnoAcciaioLegno = 5
        PannelloLegno = 6
        PannelloLegnoPannello = 7
        LegnoPannelloLegno = 8
    End Enum

    ''' <summary>
    ''' caviglia is 20, leaving 10 to 19 unused.
    ''' </summary>
    <Serializable()> _
    Public Enum tipoFerramenta
        ChiodoLiscio = 1
        ChiodoAderenzaMigliorata = 2
        PernoAcciaio = 3
        Bullone = 4
        vite = 5
        Cambretta = 6
        BulloneCalibrato = 7
        Tassello = 8
        spinottoAutoforante = 9
        caviglia = 20
    End Enum

    <Serializable()> _
    Public Enum tipoFerramentaStandard
        angolari = 1
    End Enum


    ''' <summary>
    ''' Returned by trovaSpessori; ret is False only when an AcciaioLegnoAcciaio geometry is
    ''' rejected, and in that case profT1 and profT2 still hold t1 and t2.
    ''' </summary>
    Public Structure profondità
        Dim profT1 As Single
        Dim profT2 As Single
        Dim ret As Boolean
        Dim strRet As String
    End Structure

    ''' <summary>
    ''' Pairs the chosen resistenza with its index; FminSpessoriAcciaioIntermedi reads both .R.bu
    ''' and .indice from Utilità.MinOverZero.
    ''' </summary>
    Public Structure ritornoResistenzaMin
        Dim R As Ixvalio.ModCalc.resistenza
        Dim indice As Short
    End Structure


    <Serializable()> _
    Public Enum tipoContrasto
        rondella = 1
        piastra = 2
    End Enum

    <Serializable()> _
    Public Enum testa
        svasata = 1
        piana = 2
        cilindrica = 3
    End Enum

    <Serializable()> _
    Public Enum materiali
        legno = 1
        acciaio = 2
        pannello = 3
        ca = 4
    End Enum

    <Serializable()> _
    Public Enum tipoDistribuzioneT
        partiUguali = 1
        proporzionale = 2
    End Enum

    <Serializable()> _
    Public Enum sezTaglio
        singola = 0
        doppia = 1
    End Enum

#End Region

#Region "Precedenti versioni"

    <Serializable()> _
    Public Enum classeTipoAcciaio
        S235 = 1
        S275 = 2
        S335 = 3
        S440 = 4
        C46 = 5
        C56 = 6
        C68 = 7
        C88 = 8
        C109 = 9
        imposto = 10
    End Enum

    ''' <summary>
    ''' fuk, fyk and ro are stored next to the class and its label; nothing here derives them from
    ''' classe.
    ''' </summary>
    <Serializable()> _
    Public Structure tipoAcciaio
        Dim classe As classeTipoAcciaio
        Dim strClasse As String
        Dim fuk As Single
        Dim fyk As Single
        Dim ro As Single
        Dim indice As Short
    End Structure


    <Serializable()> _
    Public Structure classeLegno
        Dim classe As classeTipo
        Dim strClasse As String
        Dim massaVolumetrica As Single
        Dim fc90k As Single
        Dim fmk As Single
        Dim fck As Single
        Dim fvk As Single
        Dim indice As Short
    End Structure

    ''' <summary>
    ''' Flat record overlapping dati_connessione, but with Kmod and GammaM held per instance, dh as
    ''' an Integer, extra fields such as fattoreRid, nvar, Lfil and a3DEG, and no material
    ''' sub-structures.
    ''' </summary>
    <Serializable()> _
    Public Structure dati_
        Dim d As Single
        Dim dh As Integer
        Dim lh As Integer
        Dim flagPreforo As Boolean
        Dim flagSfalsatura As Boolean
        Dim flagEstrazione As Boolean
        Dim estrazione As Single
        Dim testaVite As testa
        Dim drond As Integer
        Dim spPia As Integer
        Dim t1 As Integer
        Dim t2 As Integer
        Dim a1 As Single
        Dim a1DEG As Single
        Dim a2 As Single
        Dim a2DEG As Single
        Dim nf As Short
        Dim df As Single
        Dim nc As Short
        Dim dc As Single
        Dim spessore_acciaio As Integer
        Dim Kmod As Single
        Dim GammaM As Single

        Dim fh1k As Single
        Dim fh2k As Single
        Dim fh0k As Single
        Dim Myk As Single
        Dim Wplb As Single


        Dim fattoreRid As Single
        Dim beta As Single
        Dim Faxrk As Single
        Dim Faxk As Single
        Dim Fheadk As Single
        Dim tef As Single
        Dim nefe As Single
        Dim Faxak As Single

        Dim Lfil As Integer

        Dim a3DEG As Single
        Dim a3 As Single
        Dim lef As Single

        Dim contributo_trazione As Single
        Dim aliquota_contributo As Single

        Dim Fvrd As Long
        Dim FconnRd As Long

        Dim nef1 As Single
        Dim nef2 As Single

        Dim nef As Single
        Dim nvar As Single

        Dim Fvrdtot As Long

        Dim da1_1 As Integer
        Dim da2_1 As Integer
        Dim da3f_1 As Integer
        Dim da3c_1 As Integer
        Dim da4f_1 As Integer
        Dim da4c_1 As Integer

        Dim da1_2 As Integer
        Dim da2_2 As Integer
        Dim da3f_2 As Integer
        Dim da3c_2 As Integer
        Dim da4f_2 As Integer
        Dim da4c_2 As Integer

        Dim da5_90 As Integer
        Dim da6_90 As Integer
        Dim da5_0 As Integer
        Dim da6_0 As Integer
    End Structure

#End Region


#End Region


#End Region

#Region "Var mod_Calc"

    ''' <summary>
    ''' Starts from profT1 = t1, profT2 = t2 and ret True, then applies two passes keyed on
    ''' collegati: the first trims the values when lh is shorter than the summed t thicknesses, and
    ''' the second re-checks against tIN1 and tIN2 and may overwrite the first.
    ''' </summary>
    Public Function trovaSpessori(ByVal conn As dati_connessione) As profondità

        Dim prof As profondità

        With prof
            .profT1 = conn.t1
            .profT2 = conn.t2
            .ret = True
            .strRet = ""
        End With


        Dim thick As Single


        Select Case conn.collegati

            Case tipoCollegati.LegnoLegno
                ' Example: t1 50, t2 30, lh 70 gives spessore 35, below t1 but above t2, so profT2
                ' = 35 and profT1 = 70 − 30 = 40; with t1 40, t2 60 and lh 80, spessore 40 ≥ t1
                ' gives 40 and 40.
                If conn.lh < conn.t1 + conn.t2 Then

                    Dim spessore As Single = (conn.lh) / 2

                    ' The Is tests are checked in order and the first match wins, so the t1 test
                    ' takes precedence over the t2 test.
                    Select Case spessore

                        Case Is >= conn.t1
                            prof.profT1 = spessore
                            prof.profT2 = conn.lh - conn.t1
                        Case Is > conn.t2
                            prof.profT2 = spessore
                            prof.profT1 = conn.lh - conn.t2
                        Case Else
                            prof.profT1 = spessore
                            prof.profT2 = spessore
                    End Select
                End If

            Case tipoCollegati.LegnoLegnoLegno
                ' The shortfall is split evenly over the two outer members and only profT1
                ' changes; t1 40, t2 60 and lh 120 give thick 20 and profT1 30, while profT2 stays
                ' 60.
                If conn.lh < 2 * conn.t1 + conn.t2 Then
                    thick = 2 * conn.t1 + conn.t2 - conn.lh
                    prof.profT1 = conn.t1 - thick / 2
                End If

            Case tipoCollegati.AcciaioLegno

            Case tipoCollegati.LegnoAcciaioLegno
                If conn.lh < 2 * conn.t1 + conn.t2 Then
                    thick = 2 * conn.t1 + conn.t2 - conn.lh
                    prof.profT1 = conn.t1 - thick / 2
                End If

            Case tipoCollegati.AcciaioLegnoAcciaio

            Case tipoCollegati.PannelloLegno, _
                 tipoCollegati.PannelloLegnoPannello

            Case tipoCollegati.LegnoPannelloLegno
                If conn.lh < 2 * conn.t1 + conn.t2 Then
                    thick = 2 * conn.t1 + conn.t2 - conn.lh
                    prof.profT1 = conn.t1 - thick / 2
                End If

        End Select

        ' This pass always runs after the first, so for LegnoLegno, LegnoLegnoLegno,
        ' LegnoAcciaioLegno and LegnoPannelloLegno its values replace the first pass's whenever
        ' its condition holds.
        Select Case conn.collegati

            Case tipoCollegati.AcciaioLegno
                ' Example: tIN1 8, tIN2 60, t2 50 and lh 64 give 68 > 64, so profT1 = 14 and
                ' profT2 = 60.
                If conn.tIN1 + conn.tIN2 > conn.lh Then
                    prof.profT1 = conn.lh - conn.t2
                    prof.profT2 = conn.tIN2
                End If

            Case tipoCollegati.AcciaioLegnoAcciaio
                ' This is the function's only rejection: it returns at once with ret False and a
                ' message quoting the required sum, e.g. 112 for tIN1 6 and tIN2 100.
                If conn.tIN1 * 2 + conn.tIN2 > conn.lh Then
                    prof.ret = False
                    prof.strRet = "Il bullone deve essere lungo quanto la somma degli spessori (" + (conn.tIN1 * 2 + conn.tIN2).ToString + ")"
                    Return prof
                End If
            Case tipoCollegati.LegnoAcciaioLegno
                If conn.tIN1 * 2 + conn.tIN2 > conn.lh Then
                    ' The length left after the middle member is halved over the two sides: lh 120
                    ' and t2 60 give 30.
                    prof.profT1 = (conn.lh - conn.t2) / 2
                    prof.profT2 = conn.tIN2
                End If

            Case tipoCollegati.LegnoLegno

                If conn.tIN1 + conn.tIN2 > conn.lh Then
                    ' When t1 or t2 equals lh/2 exactly, or both are below it, no branch matches
                    ' and the first-pass values stay; lh 80, t1 50 and t2 30 give profT2 30 and
                    ' profT1 50.
                    If conn.t1 > conn.lh / 2 And conn.t2 > conn.lh / 2 Then

                        prof.profT1 = conn.lh / 2
                        prof.profT2 = conn.lh / 2

                    ElseIf conn.t1 > conn.lh / 2 And conn.t2 < conn.lh / 2 Then

                        prof.profT2 = conn.t2
                        prof.profT1 = conn.lh - conn.t2

                    ElseIf conn.t1 < conn.lh / 2 And conn.t2 > conn.lh / 2 Then

                        prof.profT1 = conn.t1
                        prof.profT2 = conn.lh - conn.t1

                    End If
                End If

            Case tipoCollegati.LegnoPannelloLegno, _
                 tipoCollegati.LegnoLegnoLegno
                If conn.tIN1 * 2 + conn.tIN2 > conn.lh Then
                    prof.profT1 = (conn.lh - conn.t2) / 2
                    prof.profT2 = conn.tIN2
                End If

            Case tipoCollegati.PannelloLegno
                If conn.tIN1 + conn.tIN2 > conn.lh Then
                    ' profT1 takes tIN1, while profT2 subtracts t1 rather than tIN1 from lh.
                    prof.profT1 = conn.tIN1
                    prof.profT2 = conn.lh - conn.t1
                End If

            Case tipoCollegati.PannelloLegnoPannello
                If conn.tIN1 * 2 + conn.tIN2 > conn.lh Then
                    prof.profT1 = (conn.lh - conn.t2) / 2
                    prof.profT2 = conn.tIN2
                End If


        End Select

        Return prof

    End Function


#End Region

End Module
