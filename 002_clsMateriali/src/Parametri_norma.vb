' Holds, for one structural code at a time, the coefficients that a timber-member check reads:
' partial safety factors, combination factors, modification and creep factors, deflection limits,
' charring data and the list of variable-action labels. Both constructors call caricaParametri,
' which stores the code in NormaCorrente and fills the labels and the fixed scalars. Every later
' method and property switches on NormaCorrente or indexes into tipi_azione, so that load must
' come first. Most members work by side effect: CoeffDiCombinazione, kmod_kdef and
' ParametriConnessione write public fields such as psi0, k_mod or GammaMconnessioni, and the
' property getters also write a field such as GammaM or VDC before returning it. indiciAzioni and
' tornaIndiceAzione turn an action into an index, CoeffDiCombinazione turns an index into psi
' values, and TipoAzione and tornaTipologiaAzione classify a label string; unhandled codes,
' classes or labels land on Stop, sometimes after a modal message box.
Imports System.Windows.Forms
Imports cls_Materiali.ParametriLegno_EN14080_EN14081

''' <summary>
''' Every public field is instance state, and the class is marked Serializable. Serializing an
''' instance therefore carries the loaded label arrays together with whatever values the side-effect
''' methods last wrote into psi0, k_mod, GammaM and the other fields.
''' </summary>
<Serializable()> Public Class Parametri_norma
#Region "Definizioni"
    ''' <summary>
    ''' Values start at 1, so a norme variable left at its default 0 matches no member. Only DT207,
    ''' NTC2008, NTC2008eEC5 and NTC2018eEC5 have branches in the Select blocks of this class; EC5
    ''' reaches their Case Else.
    ''' </summary>
    Public Enum norme
        DT207 = 1
        NTC2008 = 2
        NTC2008eEC5 = 3
        EC5 = 4
        NTC2018eEC5 = 5
    End Enum
    ''' <summary>
    ''' Numbered from 0, unlike norme. The first constructor translates these values into the
    ''' combined norme values before any parameter is loaded.
    ''' </summary>
    Public Enum normeZenrotec
        NTC2008 = 0
        EC2009_EU = 1
        NTC2018 = 2
    End Enum
    ''' <summary>
    ''' Returned by tornaTipologiaAzione and taken by indiciAzioni. Because permanenti is 0, it is
    ''' also what tornaTipologiaAzione returns when no label matches and its local result is never
    ''' assigned.
    ''' </summary>
    Public Enum tipologiaAzione
        permanenti = 0
        esercizio = 1
        neve = 2
        vento = 3
        sisma = 4
    End Enum
    ''' <summary>
    ''' The values are not contiguous (1, 2, 3, 6, 8). TipoAzione only ever produces the first
    ''' three, and it returns them converted to Single rather than as this enum.
    ''' </summary>
    Public Enum tipoApplicazioneAzione
        GravidazionaleInProiezioneOrizzontale = 1
        GravidazionaleInProiezioneInclinata = 2
        InDirezionePerpendicolareAdInclinazione = 3
        DirezioneForzata = 6
        SismicaOrizzontale = 8
    End Enum
    ''' <summary>
    ''' Chooses between the two snow labels in indiciAzioni for the NTC branches; the DT207 branch
    ''' ignores it.
    ''' </summary>
    Public Enum tipoNeve
        neveSotto1000 = 0
        neveSopra1000 = 1
    End Enum
#End Region

#Region "Proprietà"
    ''' <summary>
    ''' Label of the action selected by the last CoeffDiCombinazione call. It stays Nothing until
    ''' that method runs with an index that has a case.
    ''' </summary>
    Public tipo_azione As String
    ''' <summary>
    ''' Rebuilt by caricaParametri with bounds 0 to NoTipiAzione. Slot 0 is filled only for
    ''' NTC2018eEC5 and left Nothing otherwise. Every index-based method here (CoeffDiCombinazione,
    ''' TipoAzione, tornaTipologiaAzione, indiciAzioni) assumes the slot layout of the code
    ''' currently loaded.
    ''' </summary>
    Public tipi_azione() As String
    ''' <summary>
    ''' Parallel to tipi_azione with the same bounds. Every slot is "" except slots 9 and 10 under
    ''' NTC2018eEC5, which hold "1".
    ''' </summary>
    Public azioniSpecialiAzioni() As String
    ''' <summary>
    ''' Upper bound, not a count. The values 5, 13 and 14 give arrays of 6, 14 and 15 slots.
    ''' </summary>
    Public NoTipiAzione As Short
    ''' <summary>
    ''' This and the next three fields are indexes into tipi_azione. Under NTC2008, for example, 5
    ''' selects "E - Biblioteche, archivi, magazzini, industria".
    ''' </summary>
    Public TipoAzioneDefaultLunga As Short
    Public TipoAzioneDefaultMedia As Short
    Public TipoAzioneDefaultBreve As Short
    Public TipoAzioneDefaultIstantanea As Short
    ''' <summary>
    ''' Display text set by caricaParametri. Branch selection never reads it; only NormaCorrente is
    ''' used for that.
    ''' </summary>
    Public NormaCorrenteString As String

    '-Fattori di combinazione
    Public psi0 As Single, psi1 As Single, psi2 As Single
    ''' <summary>
    ''' Written only by CoeffDiCombinazione, together with psi0, psi1 and psi2 on the previous line.
    ''' They keep the values for the last index that had a case, because an index without a case
    ''' leaves them untouched.
    ''' </summary>
    Public psi1_fi As Single, psi2_fi As Single
    '-Fattori di sicurezza
    Public k_h As Single
    ''' <summary>
    ''' Six slots, 0 to 5, all zero until kmod_kdef runs. Slot 0 is set to 1 in every service class
    ''' and code.
    ''' </summary>
    Public k_mod() As Single = New Single(5) {}
    ''' <summary>
    ''' Set to 1 by kmod_kdef whatever the service class.
    ''' </summary>
    Public k_mod_fi As Single
    ''' <summary>
    ''' Six slots like k_mod. Slot 0 is always 0, and slots 1 to 5 share one value per service
    ''' class.
    ''' </summary>
    Public k_def() As Single = New Single(5) {}
    ''' <summary>
    ''' Set to 1 by kmod_kdef under every handled code.
    ''' </summary>
    Public k_mod_sisma As Single
    ''' <summary>
    ''' caricaParametri sets GammaG to 1.35 for DT207 and to 1.3 for the others, but
    ''' CoeffDiCombinazione index 13 under NTC2008 rewrites it to 1.35. That value stays until
    ''' caricaParametri runs again. GammaG2 is assigned only in the NTC2018eEC5 branch, so on a
    ''' fresh instance loaded with any other code it stays 0.
    ''' </summary>
    Public GammaG As Single, GammaG2 As Single, GammaQ As Single
    ''' <summary>
    ''' Both are 1 in every caricaParametri branch.
    ''' </summary>
    Public GammaG_sisma As Single, GammaQ_sisma As Single
    ''' <summary>
    ''' Both are 1 in every caricaParametri branch.
    ''' </summary>
    Public GammaG_fi As Single, GammaQ_fi As Single
    ''' <summary>
    ''' Caches written by GammaMateriale, Gamma_fuoco and Gamma_sisma. Reading a field directly
    ''' gives the value for the last material asked, or 0 before any call.
    ''' </summary>
    Public GammaM As Single, GammaM_fi As Single, GammaM_sisma As Single
    ''' <summary>
    ''' 0.7 and 1 in all four caricaParametri branches.
    ''' </summary>
    Public km As Single, kmd As Single
    '-Velocità di carbonizzazione ENV e resistenza al fuoco e verifiche al fuoco
    Public VDC As Single, VDCX As Single
    ''' <summary>
    ''' Short values, 7 and 1 whenever written. The getters widen them to Single on return.
    ''' </summary>
    Public d0 As Short, d0X As Short
    ''' <summary>
    ''' Fixed at 0.8 and 7 by caricaParametri regardless of material. No property getter touches
    ''' them.
    ''' </summary>
    Public VDC_tav As Single, d0_tav As Short
    '-Deformazioni elastiche+viscoelastiche (cicli 1 giorno-1 mese)
    Public fmax_accidentali As Short, fmax_lunga As Short, fmax_netta As Short, fmax_istantanea As Short
    ''' <summary>
    ''' Each value is exactly half of the matching field on the previous line (150, 100, 125, 150)
    ''' in every branch.
    ''' </summary>
    Public fmax_accidentali_sbalzo As Short, fmax_lunga_sbalzo As Short, fmax_netta_sbalzo As Short, fmax_istantanea_sbalzo As Short
    ''' <summary>
    ''' Stored in radians: 10 * Math.PI / 180 gives about 0.1745.
    ''' </summary>
    Public angoloMaxRastremazione As Single
    ''' <summary>
    ''' 1 / 100 is a floating-point division, so the field receives 0.01, not the integer 0.
    ''' </summary>
    Public V0 As Single                 'coeff deformazione centinatura
    ''' <summary>
    ''' Written by coeff_kfi and returned by it.
    ''' </summary>
    Public k_fi As Single               'coeff resistenza al fuoco
    ''' <summary>
    ''' 1.4 and 1.7 in every caricaParametri branch.
    ''' </summary>
    Public kdis As Single, kdisIC As Single           'coeff discontinuità
    ''' <summary>
    ''' 1.5 and 1 in every caricaParametri branch.
    ''' </summary>
    Public GammaM_ca As Single, GammaM_ca_fi As Single
    ''' <summary>
    ''' GammaMconnessioni is written only by ParametriConnessione and stays 0 until it runs. The two
    ''' steel factors are fixed by caricaParametri at 1.05 and 1.25.
    ''' </summary>
    Public GammaMconnessioni As Single, GammaM_acciaio As Single, GammaMconnessioni_acciaio As Single

    '-Parametri soletta MasterBeam
    Public ContributoDirezionePerpendicolare As Single, massimoContributoTorsionale As Single
    ''' <summary>
    ''' Set as 60 * 4, that is 240, in every branch.
    ''' </summary>
    Public rapportoRaggioLamella As Single

    ''' <summary>
    ''' Switch key for every method and property below except tornaTipologiaAzione and indiciAzioni,
    ''' which take the code as a parameter.
    ''' </summary>
    Public NormaCorrente As norme
#End Region

#Region "Costruttore"
    ''' <summary>
    ''' Maps the three normeZenrotec values to the combined code sets. An unmapped value reaches
    ''' Stop with tmpNor still at its default 0. No norme member has that value, so caricaParametri
    ''' then hits its own Case Else.
    ''' </summary>
    Public Sub New(norma As normeZenrotec)
        ' Local default is 0, which the Case Else branch leaves in place.
        Dim tmpNor As norme
        Select Case norma
            Case normeZenrotec.EC2009_EU
                tmpNor = norme.EC5
            Case normeZenrotec.NTC2008
                tmpNor = norme.NTC2008eEC5
            Case normeZenrotec.NTC2018
                tmpNor = norme.NTC2018eEC5
            Case Else
                Stop
        End Select
        Call caricaParametri(tmpNor)
    End Sub
    ''' <summary>
    ''' Passes the code straight through. Both constructors end in caricaParametri, so a new
    ''' instance has its labels and scalars loaded before any other member runs.
    ''' </summary>
    Public Sub New(norma As norme)
        Call caricaParametri(norma)
    End Sub
#End Region

#Region "Metodi"

    ''' <summary>
    ''' Loads one code and can be called again to switch codes. ReDim without Preserve discards the
    ''' previous label arrays, while fields that a branch does not assign keep whatever they held
    ''' before, for example GammaG2 from an earlier NTC2018eEC5 load or k_mod from kmod_kdef. The
    ''' psi values, k_mod/k_def, GammaM and the charring fields are not set here; the dedicated
    ''' methods fill them afterwards.
    ''' </summary>
    Public Sub caricaParametri(norma As norme)
        ' Stored before the Select, so even a value that reaches Case Else is recorded as the
        ' current code.
        NormaCorrente = norma
        Select Case norma

            ' Five labels in slots 1 to 5, with slot 0 left Nothing. Snow is slot 4 and wind slot
            ' 5, which is what indiciAzioni returns for this code.
            Case norme.DT207
                NormaCorrenteString = "CNR-DT206/2007"
                NoTipiAzione = 5
                ' Bounds 0 to 5, six slots. Without Preserve, any labels from a previous load are
                ' gone.
                ReDim tipi_azione(0 To NoTipiAzione)
                tipi_azione(1) = "Magazzini e depositi"
                tipi_azione(2) = "Carichi variabili per abitazioni e uffici"
                tipi_azione(3) = "Negozi, uffici pubblici, autorimesse"
                tipi_azione(4) = "Neve"
                tipi_azione(5) = "Vento"
                ' The special-action flags are blanked slot by slot, so every slot reads ""
                ' instead of Nothing.
                ReDim azioniSpecialiAzioni(0 To NoTipiAzione)
                For k As Short = 0 To NoTipiAzione
                    azioniSpecialiAzioni(k) = ""
                Next
                ' Defaults for DT207: long 1 "Magazzini e depositi", medium 2, short 4 "Neve",
                ' instantaneous 5 "Vento".
                TipoAzioneDefaultLunga = 1
                TipoAzioneDefaultMedia = 2
                TipoAzioneDefaultBreve = 4
                TipoAzioneDefaultIstantanea = 5
                ' GammaG is 1.35 here, while both NTC branches start at 1.3.
                GammaG = 1.35
                GammaQ = 1.5
                GammaG_fi = 1
                GammaQ_fi = 1
                GammaG_sisma = 1
                GammaQ_sisma = 1
                km = 0.7
                kmd = 1
                fmax_accidentali = 300
                fmax_lunga = 200
                fmax_netta = 250
                fmax_istantanea = 300
                fmax_accidentali_sbalzo = 150
                fmax_lunga_sbalzo = 100
                fmax_netta_sbalzo = 125
                fmax_istantanea_sbalzo = 150
                angoloMaxRastremazione = 10 * Math.PI / 180
                V0 = 1 / 100
                kdis = 1.4
                kdisIC = 1.7
                rapportoRaggioLamella = 60 * 4
                GammaM_ca = 1.5
                GammaM_ca_fi = 1
                GammaM_acciaio = 1.05
                GammaMconnessioni_acciaio = 1.25
                VDC_tav = 0.8
                d0_tav = 7
                ContributoDirezionePerpendicolare = 0.3
                massimoContributoTorsionale = 0.6

            ' Thirteen labels in slots 1 to 13, with slot 0 left Nothing. Every value in this
            ' branch equals the NTC2008eEC5 branch below; only NormaCorrenteString differs.
            Case norme.NTC2008
                NormaCorrenteString = "NTC 2008 + DT 206"
                NoTipiAzione = 13
                ReDim tipi_azione(0 To NoTipiAzione)
                tipi_azione(1) = "A - Ambienti residenziali"
                tipi_azione(2) = "B - Uffici"
                tipi_azione(3) = "C - Ambienti sucettibili affollamento"
                tipi_azione(4) = "D - Ambienti uso commerciale"
                tipi_azione(5) = "E - Biblioteche, archivi, magazzini, industria"
                tipi_azione(6) = "F - Rimesse, parcheggi (veicoli<30KN)"
                tipi_azione(7) = "G - Rimesse, parcheggi (veicoli>30KN)"
                tipi_azione(8) = "H - Coperture"
                tipi_azione(9) = "Vento"
                tipi_azione(10) = "Neve (quota<=1000 msm)"
                tipi_azione(11) = "Neve (quota>1000 msm)"
                tipi_azione(12) = "Variazioni termiche"
                tipi_azione(13) = "Ponti"
                ReDim azioniSpecialiAzioni(0 To NoTipiAzione)
                For k As Short = 0 To NoTipiAzione
                    azioniSpecialiAzioni(k) = ""
                Next
                ' Defaults: long 5 (E), medium 2 (B), short 10 (snow at or below 1000 m),
                ' instantaneous 9 (wind).
                TipoAzioneDefaultLunga = 5
                TipoAzioneDefaultMedia = 2
                TipoAzioneDefaultBreve = 10
                TipoAzioneDefaultIstantanea = 9
                GammaG = 1.3
                GammaQ = 1.5
                GammaG_fi = 1
                GammaQ_fi = 1
                GammaG_sisma = 1
                GammaQ_sisma = 1
                km = 0.7
                kmd = 1
                fmax_accidentali = 300
                fmax_lunga = 200
                fmax_netta = 250
                fmax_istantanea = 300
                fmax_accidentali_sbalzo = 150
                fmax_lunga_sbalzo = 100
                fmax_netta_sbalzo = 125
                fmax_istantanea_sbalzo = 150
                angoloMaxRastremazione = 10 * Math.PI / 180
                V0 = 1 / 100
                kdis = 1.4
                kdisIC = 1.7
                rapportoRaggioLamella = 60 * 4
                GammaM_ca = 1.5
                GammaM_ca_fi = 1
                GammaM_acciaio = 1.05
                GammaMconnessioni_acciaio = 1.25
                VDC_tav = 0.8
                d0_tav = 7
                ContributoDirezionePerpendicolare = 0.3
                massimoContributoTorsionale = 0.6

            ' Same labels and numbers as NTC2008. Most later Select blocks group the two codes in
            ' one Case, but coeff_kh pairs NTC2008 with DT207 and treats this code separately.
            Case norme.NTC2008eEC5
                NormaCorrenteString = "NTC 2008 + EC5"
                NoTipiAzione = 13
                ReDim tipi_azione(0 To NoTipiAzione)
                tipi_azione(1) = "A - Ambienti residenziali"
                tipi_azione(2) = "B - Uffici"
                tipi_azione(3) = "C - Ambienti sucettibili affollamento"
                tipi_azione(4) = "D - Ambienti uso commerciale"
                tipi_azione(5) = "E - Biblioteche, archivi, magazzini, industria"
                tipi_azione(6) = "F - Rimesse, parcheggi (veicoli<30KN)"
                tipi_azione(7) = "G - Rimesse, parcheggi (veicoli>30KN)"
                tipi_azione(8) = "H - Coperture"
                tipi_azione(9) = "Vento"
                tipi_azione(10) = "Neve (quota<=1000 msm)"
                tipi_azione(11) = "Neve (quota>1000 msm)"
                tipi_azione(12) = "Variazioni termiche"
                tipi_azione(13) = "Ponti"
                ReDim azioniSpecialiAzioni(0 To NoTipiAzione)
                For k As Short = 0 To NoTipiAzione
                    azioniSpecialiAzioni(k) = ""
                Next
                TipoAzioneDefaultLunga = 5
                TipoAzioneDefaultMedia = 2
                TipoAzioneDefaultBreve = 10
                TipoAzioneDefaultIstantanea = 9
                GammaG = 1.3
                GammaQ = 1.5
                GammaG_fi = 1
                GammaQ_fi = 1
                GammaG_sisma = 1
                GammaQ_sisma = 1
                km = 0.7
                kmd = 1
                fmax_accidentali = 300
                fmax_lunga = 200
                fmax_netta = 250
                fmax_istantanea = 300
                fmax_accidentali_sbalzo = 150
                fmax_lunga_sbalzo = 100
                fmax_netta_sbalzo = 125
                fmax_istantanea_sbalzo = 150
                angoloMaxRastremazione = 10 * Math.PI / 180
                V0 = 1 / 100
                kdis = 1.4
                kdisIC = 1.7
                rapportoRaggioLamella = 60 * 4
                GammaM_ca = 1.5
                GammaM_ca_fi = 1
                GammaM_acciaio = 1.05
                GammaMconnessioni_acciaio = 1.25
                VDC_tav = 0.8
                d0_tav = 7
                ContributoDirezionePerpendicolare = 0.3
                massimoContributoTorsionale = 0.6

            Case norme.NTC2018eEC5
                NormaCorrenteString = "NTC 2018 + EC5"
                NoTipiAzione = 14
                ReDim tipi_azione(0 To NoTipiAzione)
                tipi_azione(0) = "Pesi propri non strutturali"
                tipi_azione(1) = "A - Ambienti ad uso residenziale"
                tipi_azione(2) = "B - Uffici"
                tipi_azione(3) = "C - Ambienti sucettibili di affollamento"
                tipi_azione(4) = "D - Ambienti ad uso commerciale"
                tipi_azione(5) = "E - Aree per immagazzinamento, uso commerciale e uso industriale, biblioteche, archivi, magazzini e anbienti ad uso industriale"
                tipi_azione(6) = "F - Rimesse, parcheggi ed aree per il traffico di veicoli (per autoveicoli di peso<30KN)"
                tipi_azione(7) = "G - Rimesse, parcheggi ed aree per il traffico di veicoli (per autoveicoli di peso>30KN)"
                tipi_azione(8) = "H - Coperture accessibili per sola manutenzione"
                tipi_azione(9) = "I - Coperture praticabili"
                tipi_azione(10) = "K - Coperture per usi speciali (impianti, eliporti,...)"
                tipi_azione(11) = "Vento"
                tipi_azione(12) = "Neve (quota<=1000 msm)"
                tipi_azione(13) = "Neve (quota>1000 msm)"
                tipi_azione(14) = "Variazioni termiche"
                ReDim azioniSpecialiAzioni(0 To NoTipiAzione)
                For k As Short = 0 To NoTipiAzione
                    azioniSpecialiAzioni(k) = ""
                Next
                azioniSpecialiAzioni(9) = "1"
                azioniSpecialiAzioni(10) = "1"

                ' Defaults: long 5 (E), medium 1 (A), short 12 (snow at or below 1000 m),
                ' instantaneous 11 (wind).
                TipoAzioneDefaultLunga = 5
                TipoAzioneDefaultMedia = 1
                TipoAzioneDefaultBreve = 12
                TipoAzioneDefaultIstantanea = 11
                GammaG = 1.3
                ' Only branch that assigns GammaG2.
                GammaG2 = 1.5
                GammaQ = 1.5
                GammaG_fi = 1
                GammaQ_fi = 1
                GammaG_sisma = 1
                GammaQ_sisma = 1
                km = 0.7
                kmd = 1
                fmax_accidentali = 300
                fmax_lunga = 200
                fmax_netta = 250
                fmax_istantanea = 300
                fmax_accidentali_sbalzo = 150
                fmax_lunga_sbalzo = 100
                fmax_netta_sbalzo = 125
                fmax_istantanea_sbalzo = 150
                angoloMaxRastremazione = 10 * Math.PI / 180
                V0 = 1 / 100
                kdis = 1.4
                kdisIC = 1.7
                rapportoRaggioLamella = 60 * 4
                GammaM_ca = 1.5
                GammaM_ca_fi = 1
                GammaM_acciaio = 1.05
                GammaMconnessioni_acciaio = 1.25
                VDC_tav = 0.8
                d0_tav = 7
                ContributoDirezionePerpendicolare = 0.3
                massimoContributoTorsionale = 0.6

            ' Reached by EC5 or any value outside the enum. NormaCorrente is already set, but the
            ' arrays and scalars keep their earlier contents, or Nothing and 0 on a fresh
            ' instance.
            Case Else
                Stop
        End Select
    End Sub
    ''' <summary>
    ''' Exact, case-sensitive string match over tipi_azione, returning the first slot found or -1
    ''' when absent; the Integer result is narrowed to Short. Under DT207 and NTC2008 slot 0 is
    ''' Nothing, so searching for Nothing returns 0.
    ''' </summary>
    Public Function tornaIndiceAzione(azione As String) As Short
        tornaIndiceAzione = Array.IndexOf(Me.tipi_azione, azione)
    End Function
#Region "Combinazione e fattori di sicurezza"

    ''' <summary>
    ''' i uses the same numbering as tipi_azione for the loaded code. Each case writes tipo_azione
    ''' and all five psi fields; an index with no case leaves them as they were. Example: under
    ''' NTC2008, i = 10 gives the label "Neve (quota&lt;=1000 msm)" with psi0 0.5, psi1 0.2, psi2 0.
    ''' </summary>
    Public Sub CoeffDiCombinazione(i As Short)
        Select Case NormaCorrente
            ' Five indices, 1 to 5, matching the five DT207 labels; index 0 has no case here.
            Case norme.DT207
                Select Case i
                    Case 1
                        tipo_azione = tipi_azione(1)
                        psi0 = 1
                        psi1 = 0.9
                        psi2 = 0.8
                        psi1_fi = 0.7
                        psi2_fi = 0.5
                    Case 2
                        tipo_azione = tipi_azione(2)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.3
                        psi1_fi = 0.6
                        psi2_fi = 0.4
                    Case 3
                        tipo_azione = tipi_azione(3)
                        psi0 = 0.7
                        psi1 = 0.7
                        psi2 = 0.6
                        psi1_fi = 0.7
                        psi2_fi = 0.5
                    Case 4
                        tipo_azione = tipi_azione(4)
                        psi0 = 0.6
                        psi1 = 0.3
                        psi2 = 0.1
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                    Case 5
                        tipo_azione = tipi_azione(5)
                        psi0 = 0.6
                        psi1 = 0.2
                        psi2 = 0
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                End Select

            ' Both NTC2008 variants share one table of thirteen indices.
            Case norme.NTC2008, norme.NTC2008eEC5
                Select Case i
                    Case 1
                        tipo_azione = tipi_azione(1)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.3
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                    Case 2
                        tipo_azione = tipi_azione(2)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.3
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                    Case 3
                        tipo_azione = tipi_azione(3)
                        psi0 = 0.7
                        psi1 = 0.7
                        psi2 = 0.6
                        psi1_fi = 0.7
                        psi2_fi = 0.6
                    Case 4
                        tipo_azione = tipi_azione(4)
                        psi0 = 0.7
                        psi1 = 0.7
                        psi2 = 0.6
                        psi1_fi = 0.7
                        psi2_fi = 0.6
                    Case 5
                        tipo_azione = tipi_azione(5)
                        psi0 = 1
                        psi1 = 0.9
                        psi2 = 0.8
                        psi1_fi = 0.9
                        psi2_fi = 0.8
                    Case 6
                        tipo_azione = tipi_azione(6)
                        psi0 = 0.7
                        psi1 = 0.7
                        psi2 = 0.6
                        psi1_fi = 0.7
                        psi2_fi = 0.6
                    Case 7
                        tipo_azione = tipi_azione(7)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.3
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                    Case 8
                        tipo_azione = tipi_azione(8)
                        psi0 = 0
                        psi1 = 0
                        psi2 = 0
                        psi1_fi = 0.0
                        psi2_fi = 0
                    Case 9
                        tipo_azione = tipi_azione(9)
                        psi0 = 0.6
                        psi1 = 0.2
                        psi2 = 0
                        psi1_fi = 0.2
                        psi2_fi = 0
                    Case 10
                        tipo_azione = tipi_azione(10)
                        psi0 = 0.5
                        psi1 = 0.2
                        psi2 = 0
                        psi1_fi = 0.2
                        psi2_fi = 0
                    Case 11
                        tipo_azione = tipi_azione(11)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.2
                        psi1_fi = 0.5
                        psi2_fi = 0.2
                    Case 12
                        tipo_azione = tipi_azione(12)
                        psi0 = 0.6
                        psi1 = 0.5
                        psi2 = 0
                        psi1_fi = 0.5
                        psi2_fi = 0
                    ' Besides the psi values, this case rewrites the shared GammaG field to 1.35.
                    ' Every later read of GammaG sees that value until caricaParametri runs again.
                    Case 13
                        tipo_azione = tipi_azione(13)
                        psi0 = 0.7
                        psi1 = 0.75
                        psi2 = 0
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                        GammaG = 1.35
                End Select

            ' Fifteen indices, 0 to 14, matching the NTC2018eEC5 label layout.
            Case norme.NTC2018eEC5
                Select Case i
                    ' Slot 0 is the only index whose psi values are all 1.
                    Case 0
                        tipo_azione = tipi_azione(0)
                        psi0 = 1
                        psi1 = 1
                        psi2 = 1
                        psi1_fi = 1
                        psi2_fi = 1
                    Case 1
                        tipo_azione = tipi_azione(1)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.3
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                    Case 2
                        tipo_azione = tipi_azione(2)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.3
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                    Case 3
                        tipo_azione = tipi_azione(3)
                        psi0 = 0.7
                        psi1 = 0.7
                        psi2 = 0.6
                        psi1_fi = 0.7
                        psi2_fi = 0.6
                    Case 4
                        tipo_azione = tipi_azione(4)
                        psi0 = 0.7
                        psi1 = 0.7
                        psi2 = 0.6
                        psi1_fi = 0.7
                        psi2_fi = 0.6
                    Case 5
                        tipo_azione = tipi_azione(5)
                        psi0 = 1
                        psi1 = 0.9
                        psi2 = 0.8
                        psi1_fi = 0.9
                        psi2_fi = 0.8
                    Case 6
                        tipo_azione = tipi_azione(6)
                        psi0 = 0.7
                        psi1 = 0.7
                        psi2 = 0.6
                        psi1_fi = 0.7
                        psi2_fi = 0.6
                    Case 7
                        tipo_azione = tipi_azione(7)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.3
                        psi1_fi = 0.5
                        psi2_fi = 0.3
                    Case 8
                        tipo_azione = tipi_azione(8)
                        psi0 = 0.0
                        psi1 = 0.0
                        psi2 = 0.0
                        psi1_fi = 0.0
                        psi2_fi = 0.0
                    Case 9
                        tipo_azione = tipi_azione(9)
                        psi0 = 0.0
                        psi1 = 0.0
                        psi2 = 0.0
                        psi1_fi = 0.0
                        psi2_fi = 0.0
                    Case 10
                        tipo_azione = tipi_azione(10)
                        psi0 = 0.0
                        psi1 = 0.0
                        psi2 = 0.0
                        psi1_fi = 0.0
                        psi2_fi = 0.0
                    Case 11
                        tipo_azione = tipi_azione(11)
                        psi0 = 0.6
                        psi1 = 0.2
                        psi2 = 0.0
                        psi1_fi = 0.2
                        psi2_fi = 0.0
                    Case 12
                        tipo_azione = tipi_azione(12)
                        psi0 = 0.5
                        psi1 = 0.2
                        psi2 = 0.0
                        psi1_fi = 0.2
                        psi2_fi = 0.0
                    Case 13
                        tipo_azione = tipi_azione(13)
                        psi0 = 0.7
                        psi1 = 0.5
                        psi2 = 0.2
                        psi1_fi = 0.5
                        psi2_fi = 0.2
                    Case 14
                        tipo_azione = tipi_azione(14)
                        psi0 = 0.6
                        psi1 = 0.5
                        psi2 = 0.0
                        psi1_fi = 0.5
                        psi2_fi = 0.0
                End Select
            ' Reached when NormaCorrente is EC5 or unset; the psi fields and tipo_azione are left
            ' unchanged.
            Case Else
                Stop
        End Select
    End Sub

    ''' <summary>
    ''' Fills k_def and k_mod for service class 1, 2 or 3 under the loaded code. Any other class
    ''' falls through the inner Select without a Case Else, so both arrays keep their previous
    ''' contents, zeros on a fresh instance, while k_mod_fi and k_mod_sisma are still set to 1.
    ''' </summary>
    Public Sub kmod_kdef(classe_servizio As Short)
        Select Case NormaCorrente
            Case norme.DT207
                Select Case classe_servizio
                    Case 1
                        ' k_def slot 0 is 0, and slots 1 to 5 share 0.6 here, 0.8 for class 2 and
                        ' 2 for class 3.
                        k_def(0) = 0
                        k_def(1) = 0.6
                        k_def(2) = 0.6
                        k_def(3) = 0.6
                        k_def(4) = 0.6
                        k_def(5) = 0.6

                        ' k_mod rises from slot 1 to slot 5 (0.6, 0.7, 0.8, 0.9, 1.1), with slot 0
                        ' fixed at 1.
                        k_mod(0) = 1
                        k_mod(1) = 0.6
                        k_mod(2) = 0.7
                        k_mod(3) = 0.8
                        k_mod(4) = 0.9
                        k_mod(5) = 1.1

                    Case 2
                        k_def(0) = 0
                        k_def(1) = 0.8
                        k_def(2) = 0.8
                        k_def(3) = 0.8
                        k_def(4) = 0.8
                        k_def(5) = 0.8

                        k_mod(0) = 1
                        k_mod(1) = 0.6
                        k_mod(2) = 0.7
                        k_mod(3) = 0.8
                        k_mod(4) = 0.9
                        k_mod(5) = 1.1

                    Case 3
                        k_def(0) = 0
                        k_def(1) = 2
                        k_def(2) = 2
                        k_def(3) = 2
                        k_def(4) = 2
                        k_def(5) = 2

                        k_mod(0) = 1
                        ' Class 3 lowers every k_mod slot from 1 to 5 (0.5 up to 0.9) under all
                        ' three handled codes.
                        k_mod(1) = 0.5
                        k_mod(2) = 0.55
                        k_mod(3) = 0.65
                        k_mod(4) = 0.7
                        k_mod(5) = 0.9

                End Select
                ' Runs after the inner Select, so these two are set even when the service class
                ' has no case.
                k_mod_fi = 1
                k_mod_sisma = 1
            ' Differs from DT207 and NTC2018eEC5 only in k_mod slot 5 for classes 1 and 2, which
            ' is 1 here instead of 1.1.
            Case norme.NTC2008, norme.NTC2008eEC5
                Select Case classe_servizio
                    Case 1
                        k_def(0) = 0
                        k_def(1) = 0.6
                        k_def(2) = 0.6
                        k_def(3) = 0.6
                        k_def(4) = 0.6
                        k_def(5) = 0.6

                        k_mod(0) = 1
                        k_mod(1) = 0.6
                        k_mod(2) = 0.7
                        k_mod(3) = 0.8
                        k_mod(4) = 0.9
                        k_mod(5) = 1

                    Case 2
                        k_def(0) = 0
                        k_def(1) = 0.8
                        k_def(2) = 0.8
                        k_def(3) = 0.8
                        k_def(4) = 0.8
                        k_def(5) = 0.8

                        k_mod(0) = 1
                        k_mod(1) = 0.6
                        k_mod(2) = 0.7
                        k_mod(3) = 0.8
                        k_mod(4) = 0.9
                        k_mod(5) = 1

                    Case 3
                        k_def(0) = 0
                        k_def(1) = 2
                        k_def(2) = 2
                        k_def(3) = 2
                        k_def(4) = 2
                        k_def(5) = 2

                        k_mod(0) = 1
                        k_mod(1) = 0.5
                        k_mod(2) = 0.55
                        k_mod(3) = 0.65
                        k_mod(4) = 0.7
                        k_mod(5) = 0.9

                End Select
                k_mod_fi = 1
                k_mod_sisma = 1

            Case norme.NTC2018eEC5
                Select Case classe_servizio
                    Case 1
                        k_def(0) = 0
                        k_def(1) = 0.6
                        k_def(2) = 0.6
                        k_def(3) = 0.6
                        k_def(4) = 0.6
                        k_def(5) = 0.6

                        k_mod(0) = 1
                        k_mod(1) = 0.6
                        k_mod(2) = 0.7
                        k_mod(3) = 0.8
                        k_mod(4) = 0.9
                        k_mod(5) = 1.1

                    Case 2
                        k_def(0) = 0
                        k_def(1) = 0.8
                        k_def(2) = 0.8
                        k_def(3) = 0.8
                        k_def(4) = 0.8
                        k_def(5) = 0.8

                        k_mod(0) = 1
                        k_mod(1) = 0.6
                        k_mod(2) = 0.7
                        k_mod(3) = 0.8
                        k_mod(4) = 0.9
                        k_mod(5) = 1.1

                    Case 3
                        k_def(0) = 0
                        k_def(1) = 2
                        k_def(2) = 2
                        k_def(3) = 2
                        k_def(4) = 2
                        k_def(5) = 2

                        k_mod(0) = 1
                        k_mod(1) = 0.5
                        k_mod(2) = 0.55
                        k_mod(3) = 0.65
                        k_mod(4) = 0.7
                        k_mod(5) = 0.9

                End Select
                ' As in the other branches, fire and seismic modification factors are 1.
                k_mod_fi = 1
                k_mod_sisma = 1
            ' Reached when NormaCorrente is EC5 or unset; neither array is touched.
            Case Else
                Stop
        End Select
    End Sub

#End Region

#Region "Fattori di Sicurezza"

    ''' <summary>
    ''' Default indexed property, so an instance can be read as obj(materiale, controllato). It
    ''' writes GammaM and returns it. Glulam means GL20 to GL32 h/c plus GL70lat; solid means the C
    ''' and D classes. controllato changes the result only under NTC2018eEC5. Example there: GL24h
    ''' gives 1.35 when controllato is True and 1.45 when False. A class outside the lists reaches
    ''' Stop and returns the previous GammaM.
    ''' </summary>
    Default Public ReadOnly Property GammaMateriale(materiale As ParametriLegno_EN14080_EN14081.classe, controllato As Boolean) As Single
        Get
            Select Case NormaCorrente
                ' DT207 ignores controllato: 1.25 for glulam, 1.3 for solid timber.
                Case norme.DT207
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM = 1.25
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM = 1.3
                        Case Else
                            Stop
                    End Select
                ' Both NTC2008 variants ignore controllato: 1.45 for glulam, 1.5 for solid timber.
                Case norme.NTC2008, norme.NTC2008eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM = 1.45
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM = 1.5
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c
                            If controllato Then
                                GammaM = 1.35
                            Else
                                GammaM = 1.45
                            End If
                        ' GL70lat is split out of the glulam list only for this code, giving 1.3
                        ' or 1.4.
                        Case classe.GL70lat
                            If controllato Then
                                GammaM = 1.3
                            Else
                                GammaM = 1.4
                            End If
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            If controllato Then
                                GammaM = 1.45
                            Else
                                GammaM = 1.5
                            End If
                        Case Else
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return GammaM
        End Get
    End Property

    ''' <summary>
    ''' Writes GammaM_fi and returns it. Every listed class gives 1 under every handled code; the
    ''' class lists still matter because an unlisted class reaches Stop and the previous GammaM_fi
    ''' is returned.
    ''' </summary>
    Public ReadOnly Property Gamma_fuoco(materiale As ParametriLegno_EN14080_EN14081.classe) As Single
        Get
            Select Case NormaCorrente
                Case norme.DT207
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM_fi = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM_fi = 1
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2008, norme.NTC2008eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM_fi = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM_fi = 1
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM_fi = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM_fi = 1
                        Case Else
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return GammaM_fi
        End Get
    End Property

    ''' <summary>
    ''' Writes GammaM_sisma and returns it: 1.1 under DT207 and 1 under both NTC groups, for glulam
    ''' and solid timber alike. An unlisted class returns the previous value.
    ''' </summary>
    Public ReadOnly Property Gamma_sisma(materiale As ParametriLegno_EN14080_EN14081.classe) As Single
        Get
            Select Case NormaCorrente
                Case norme.DT207
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM_sisma = 1.1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM_sisma = 1.1
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2008, norme.NTC2008eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM_sisma = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM_sisma = 1
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            GammaM_sisma = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            GammaM_sisma = 1
                        Case Else
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return GammaM_sisma
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Each call resets VDCX to 0.65 as well as setting VDC. VDC depends only on the material group
    ''' and is the same under every handled code: 0.7 for glulam, 0.8 for C classes, 0.5 for D
    ''' classes.
    ''' </summary>
    ReadOnly Property Velocità_carbonizzazione(materiale As ParametriLegno_EN14080_EN14081.classe) As Single
        Get
            VDCX = 0.65
            Select Case NormaCorrente
                Case norme.DT207
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            VDC = 0.7
                        ' Unlike most properties here, the C and D classes are separate cases,
                        ' because they get different values.
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50
                            VDC = 0.8
                        Case classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            VDC = 0.5
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2008, norme.NTC2008eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            VDC = 0.7
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50
                            VDC = 0.8
                        Case classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            VDC = 0.5
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            VDC = 0.7
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50
                            VDC = 0.8
                        Case classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            VDC = 0.5
                        Case Else
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return VDC
        End Get
    End Property

    'in questo caso velocità di carbonizzazione senza INIZIO - norma ENV 1995 1-2
    ReadOnly Property strato_carbonizzato(materiale As ParametriLegno_EN14080_EN14081.classe) As Single
        Get
            ' Each call also resets d0X to 1. d0 is 7 for every listed class under every handled
            ' code, and the Short is widened to Single on return.
            d0X = 1
            Select Case NormaCorrente
                Case norme.DT207
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            d0 = 7
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            d0 = 7
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2008, norme.NTC2008eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            d0 = 7
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            d0 = 7
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            d0 = 7
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            d0 = 7
                        Case Else
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return d0
        End Get
    End Property

    ''' <summary>
    ''' Ignores materiale and the loaded code, returning the same 0.65 that Velocità_carbonizzazione
    ''' writes into VDCX.
    ''' </summary>
    ReadOnly Property Velocità_carbonizzazioneXLAM(materiale As ParametriLegno_EN14080_EN14081.classe) As Single
        Get
            VDCX = 0.65
            Return VDCX
        End Get
    End Property

    ''' <summary>
    ''' Ignores materiale and the loaded code: d0X is set to 1 and returned as Single.
    ''' </summary>
    ReadOnly Property strato_carbonizzatoXLAM(materiale As ParametriLegno_EN14080_EN14081.classe) As Single
        Get
            d0X = 1
            Return d0X
        End Get
    End Property

    ''' <summary>
    ''' Writes k_fi and returns it: 1.15 for glulam, 1.25 for solid timber. Under NTC2018eEC5 only,
    ''' GL70lat gets 1.1.
    ''' </summary>
    ReadOnly Property coeff_kfi(materiale As ParametriLegno_EN14080_EN14081.classe) As Single
        Get
            Select Case NormaCorrente
                Case norme.DT207
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            k_fi = 1.15
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            k_fi = 1.25
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2008, norme.NTC2008eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            k_fi = 1.15
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            k_fi = 1.25
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c
                            k_fi = 1.15
                        Case classe.GL70lat
                            k_fi = 1.1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            k_fi = 1.25
                        Case Else
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return k_fi
        End Get
    End Property

    ''' <summary>
    ''' Size factor from depth h. Glulam uses a 600 threshold with exponent 0.1 capped at 1.1; solid
    ''' timber uses a 150 threshold with exponent 0.2 capped at 1.3. Depths at or above the
    ''' threshold give 1. massa defaults to 0, so omitting it never blocks the solid-timber formula.
    ''' </summary>
    ReadOnly Property coeff_kh(materiale As ParametriLegno_EN14080_EN14081.classe, h As Short, Optional massa As Single = 0) As Single
        Get
            Select Case NormaCorrente
                Case norme.DT207, norme.NTC2008
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            ' Example: h = 300 gives (600/300)^0.1, about 1.072. The cap of 1.1
                            ' applies from h = 231 down. h = 0 gives an infinite ratio, which
                            ' Math.Min turns into 1.1. A negative h makes Math.Pow return NaN.
                            If h < 600 Then k_h = CSng(Math.Min(1.1, Math.Pow((600 / h), 0.1))) Else k_h = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            ' Example: h = 100 gives (150/100)^0.2, about 1.085. The cap of 1.3
                            ' applies from h = 40 down. Under DT207 and NTC2008 massa is not read.
                            If h < 150 Then k_h = CSng(Math.Min(1.3, Math.Pow((150 / h), 0.2))) Else k_h = 1
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2008eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            If h < 600 Then k_h = CSng(Math.Min(1.1, Math.Pow((600 / h), 0.1))) Else k_h = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            ' For solid timber this code adds a second condition: massa above 700
                            ' forces k_h to 1 even when h is below 150.
                            If h < 150 And massa <= 700 Then k_h = CSng(Math.Min(1.3, Math.Pow((150 / h), 0.2))) Else k_h = 1
                        Case Else
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case materiale
                        Case classe.GL20h, classe.GL20c, classe.GL22h, classe.GL22c, classe.GL24h, classe.GL24c, classe.GL26h, classe.GL26c, classe.GL28h, classe.GL28c, classe.GL30h, classe.GL30c, classe.GL32h, classe.GL32c, classe.GL70lat
                            If h < 600 Then k_h = CSng(Math.Min(1.1, Math.Pow((600 / h), 0.1))) Else k_h = 1
                        Case classe.C14, classe.C16, classe.C18, classe.C20, classe.C22, classe.C24, classe.C27, classe.C30, classe.C35, classe.C40, classe.C45, classe.C50, classe.D30, classe.D35, classe.D40, classe.D50, classe.D60, classe.D70, classe.D24, classe.D18, classe.D27, classe.D45, classe.D55, classe.D65, classe.D75, classe.D80
                            If h < 150 And massa <= 700 Then k_h = CSng(Math.Min(1.3, Math.Pow((150 / h), 0.2))) Else k_h = 1
                        Case Else
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return k_h
        End Get
    End Property

    ''' <summary>
    ''' Classifies how an action label is applied, by comparing tipo against the labels of the
    ''' loaded code. Case expressions are evaluated at call time, the first equal label wins, and
    ''' the enum result is returned as Single (1, 2 or 3). Example: under NTC2008, "Vento" matches
    ''' slot 9 and gives 3.
    ''' </summary>
    ReadOnly Property TipoAzione(tipo As String) As Single
        Get
            Dim applica As tipoApplicazioneAzione
            Select Case NormaCorrente
                Case norme.DT207
                    Select Case tipo
                        ' Under DT207 the three use labels take the inclined projection, snow
                        ' (slot 4) the horizontal projection, and wind (slot 5) the perpendicular
                        ' direction.
                        Case tipi_azione(1), tipi_azione(2), tipi_azione(3)
                            applica = tipoApplicazioneAzione.GravidazionaleInProiezioneInclinata
                        Case tipi_azione(4)
                            applica = tipoApplicazioneAzione.GravidazionaleInProiezioneOrizzontale
                        Case tipi_azione(5)
                            applica = tipoApplicazioneAzione.InDirezionePerpendicolareAdInclinazione
                        Case Else
                            ' Shows a modal message and then reaches Stop. If execution resumes,
                            ' applica is still 0, so 0 is returned, which is not a
                            ' tipoApplicazioneAzione member.
                            MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                            Stop
                    End Select
                Case norme.NTC2008, norme.NTC2008eEC5
                    Select Case tipo
                        ' Use categories, thermal variations and bridges take the inclined
                        ' projection; the two snow labels (10, 11) take the horizontal projection;
                        ' wind (9) takes the perpendicular direction.
                        Case tipi_azione(1), tipi_azione(2), tipi_azione(3), tipi_azione(4), tipi_azione(5), tipi_azione(6), tipi_azione(7), tipi_azione(8), tipi_azione(12), tipi_azione(13)
                            applica = tipoApplicazioneAzione.GravidazionaleInProiezioneInclinata
                        Case tipi_azione(10), tipi_azione(11)
                            applica = tipoApplicazioneAzione.GravidazionaleInProiezioneOrizzontale
                        Case tipi_azione(9)
                            applica = tipoApplicazioneAzione.InDirezionePerpendicolareAdInclinazione
                        Case Else
                            MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                            Stop
                    End Select
                Case norme.NTC2018eEC5
                    Select Case tipo
                        ' Same grouping for the NTC2018eEC5 layout, with roof labels 9 and 10 and
                        ' thermal 14 inclined, snow 12 and 13 horizontal, and wind 11
                        ' perpendicular.
                        Case tipi_azione(1), tipi_azione(2), tipi_azione(3), tipi_azione(4), tipi_azione(5), tipi_azione(6), tipi_azione(7), tipi_azione(8), tipi_azione(9), tipi_azione(10), tipi_azione(14)
                            applica = tipoApplicazioneAzione.GravidazionaleInProiezioneInclinata
                        Case tipi_azione(12), tipi_azione(13)
                            applica = tipoApplicazioneAzione.GravidazionaleInProiezioneOrizzontale
                        Case tipi_azione(11)
                            applica = tipoApplicazioneAzione.InDirezionePerpendicolareAdInclinazione
                        Case Else
                            MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                            Stop
                    End Select
                Case Else
                    Stop
            End Select
            Return applica
        End Get
    End Property

    ''' <summary>
    ''' norma chooses the branch, but the labels compared come from this instance's tipi_azione.
    ''' norma therefore has to be the code that was loaded, or slot meanings mismatch. Example: with
    ''' NTC2018eEC5 loaded and NTC2008 passed, "Vento" sits in slot 11, which the NTC2008 branch
    ''' reads as neve.
    ''' </summary>
    Public Function tornaTipologiaAzione(norma As norme, tipo As String) As tipologiaAzione
        Dim applica As tipologiaAzione
        Select Case norma
            Case norme.DT207
                Select Case tipo
                    ' Under DT207 the use labels are esercizio, slot 4 is neve and slot 5 is
                    ' vento.
                    Case tipi_azione(1), tipi_azione(2), tipi_azione(3)
                        applica = tipologiaAzione.esercizio
                    Case tipi_azione(4)
                        applica = tipologiaAzione.neve
                    Case tipi_azione(5)
                        applica = tipologiaAzione.vento
                    Case Else
                        ' After the message and Stop, applica is still 0, so the function returns
                        ' permanenti.
                        MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                        Stop
                End Select
            Case norme.NTC2008, norme.NTC2008eEC5
                Select Case tipo
                    ' Slot grouping mirrors TipoAzione for the same code, so a label classified
                    ' here as neve is also applied in horizontal projection there.
                    Case tipi_azione(1), tipi_azione(2), tipi_azione(3), tipi_azione(4), tipi_azione(5), tipi_azione(6), tipi_azione(7), tipi_azione(8), tipi_azione(12), tipi_azione(13)
                        applica = tipologiaAzione.esercizio
                    Case tipi_azione(10), tipi_azione(11)
                        applica = tipologiaAzione.neve
                    Case tipi_azione(9)
                        applica = tipologiaAzione.vento
                    Case Else
                        MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                        Stop
                End Select
            Case norme.NTC2018eEC5
                Select Case tipo
                    ' NTC2018eEC5 grouping: slots 1 to 10 and 14 are esercizio, 12 and 13 are
                    ' neve, 11 is vento. Slot 0 is not listed.
                    Case tipi_azione(1), tipi_azione(2), tipi_azione(3), tipi_azione(4), tipi_azione(5), tipi_azione(6), tipi_azione(7), tipi_azione(8), tipi_azione(9), tipi_azione(10), tipi_azione(14)
                        applica = tipologiaAzione.esercizio
                    Case tipi_azione(12), tipi_azione(13)
                        applica = tipologiaAzione.neve
                    Case tipi_azione(11)
                        applica = tipologiaAzione.vento
                    Case Else
                        MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                        Stop
                End Select
            Case Else
                Stop
        End Select
        Return applica
    End Function

    ''' <summary>
    ''' Sets GammaMconnessioni only; nothing is returned. controllato matters only under
    ''' NTC2018eEC5, where it gives 1.4 instead of 1.5; DT207 gives 1.3 and both NTC2008 variants
    ''' 1.5.
    ''' </summary>
    Public Sub ParametriConnessione(controllato As Boolean)
        Select Case NormaCorrente
            Case norme.DT207
                GammaMconnessioni = 1.3
            Case norme.NTC2008, norme.NTC2008eEC5
                GammaMconnessioni = 1.5
            Case norme.NTC2018eEC5
                If controllato Then
                    GammaMconnessioni = 1.4
                Else
                    GammaMconnessioni = 1.5
                End If
            Case Else
                Stop
        End Select
    End Sub

    ''' <summary>
    ''' Reverse of tornaTipologiaAzione for snow and wind: it returns the slot of the matching label
    ''' in tipi_azione. As there, norma has to match the loaded code for the slot to hold the
    ''' expected label. Example: NTC2018eEC5, neve, neveSopra1000 gives 13, "Neve (quota&gt;1000
    ''' msm)".
    ''' </summary>
    Public Function indiciAzioni(norma As norme, azione As tipologiaAzione, altitudine As tipoNeve) As Short
        Select Case norma
            Case norme.DT207
                Select Case azione
                    Case tipologiaAzione.neve
                        ' DT207 has a single snow label, so altitude is ignored and 4 is returned.
                        indiciAzioni = 4
                    Case tipologiaAzione.vento
                        indiciAzioni = 5
                    Case Else
                        ' Any other tipologiaAzione shows the message and reaches Stop. The
                        ' function's return value was never assigned, so it returns 0.
                        MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                        Stop
                End Select
            Case norme.NTC2008, norme.NTC2008eEC5
                Select Case azione
                    Case tipologiaAzione.neve
                        ' No Case Else here: an altitude value outside the two members leaves the
                        ' result at 0.
                        Select Case altitudine
                            Case tipoNeve.neveSotto1000
                                indiciAzioni = 10
                            Case tipoNeve.neveSopra1000
                                indiciAzioni = 11
                        End Select
                    Case tipologiaAzione.vento
                        indiciAzioni = 9
                    Case Else
                        MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                        Stop
                End Select
            Case norme.NTC2018eEC5
                Select Case azione
                    Case tipologiaAzione.neve
                        Select Case altitudine
                            Case tipoNeve.neveSotto1000
                                ' Snow below and above 1000 m map to 12 and 13, two slots higher
                                ' than under NTC2008 because of the added roof labels.
                                indiciAzioni = 12
                            Case tipoNeve.neveSopra1000
                                indiciAzioni = 13
                        End Select
                    Case tipologiaAzione.vento
                        ' Wind moves from slot 9 under NTC2008 to slot 11 here.
                        indiciAzioni = 11
                    Case Else
                        MessageBox.Show("azione da implementare", "MESSAGGIO DI IMPLEMENTAZIONE", MessageBoxButtons.OK, MessageBoxIcon.Question)
                        Stop
                End Select
            ' Reached by EC5 or an unset code; the function then returns 0.
            Case Else
                Stop
        End Select

    End Function
#End Region
End Class
