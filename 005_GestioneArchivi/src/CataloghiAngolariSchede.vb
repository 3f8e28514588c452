Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

<Serializable>
Public Class CataloghiAngolariSchede
    ''' <summary>
    ''' The deserialized catalogue file of one company. A successful caricaCataloghi replaces it.
    ''' All the index fields below address into its catalogo array and into the Angolare, Viti or
    ''' Tasselli arrays inside each entry.
    ''' </summary>
    Public ArchivioCatalogi As ArcCat
    ''' <summary>
    ''' Filled by caricaIndice. caricaComboCataloghiAziende reads IndiceAziende from position 1 up
    ''' to nCat. indexCatalogoCorrente uses the raw index it receives to look up NomiFileCat.
    ''' </summary>
    Public IndiceCataloghi As ArcIndiceCat
    Private indexCatalogoCorrente_ As Int16
    ''' <summary>
    ''' Selects the entry of ArchivioCatalogi.catalogo, and is exposed as
    ''' indexSottocatalogoCorrente. Every later selection step reads it, so it must be set before
    ''' them.
    ''' </summary>
    Private indexTipoAngolareCorrente_ As Int16
    ''' <summary>
    ''' Position inside Angolare, Viti or Tasselli of the current sub-catalogue. Which of those
    ''' arrays it indexes depends on that sub-catalogue's tipoAncoraggio.
    ''' </summary>
    Private indexAngolareCorrente_ As Int16
    ''' <summary>
    ''' Raw position in the current angolare's ForiAltezza.fissanti, not the position in a combo
    ''' list. tornaRKL2 reads it.
    ''' </summary>
    Private indexFissanteAltezzaCorrente_ As Int16
    ''' <summary>
    ''' Raw position in the current angolare's ForiBase.fissanti. tornaRKL1 reads it.
    ''' </summary>
    Private indexFissanteBaseCorrente_ As tipoFerramenta
    ''' <summary>
    ''' Snapshot filled by the property setters. Because it is a Structure held in a field, the With
    ''' blocks on it write straight into this field. tornaRKL1 and tornaRKL2 read connector data
    ''' from its copied ForiBase and ForiAltezza rather than from the catalogue.
    ''' </summary>
    Public AngolareCorrente As DatiAngolareCorrente
    ''' <summary>
    ''' L1 is set by choosing a base connector and L2 by choosing a height connector. selezionato is
    ''' True only when all three flags are set.
    ''' </summary>
    Public selezionatoAngolare, selezionatoConnL1, selezionatoConnL2 As Boolean
    Private DirCataloghi As String
    ''' <summary>
    ''' Result of the last caricaCataloghi. It is not serialized, so after an instance of this class
    ''' is deserialized it reads False.
    ''' </summary>
    <NonSerialized()> Private catalogoCaricato_ As Boolean
    ''' <summary>
    ''' Joined to DirCataloghi by plain concatenation, so the directory string must already end with
    ''' a path separator.
    ''' </summary>
    Public nomeIndice As String = "IndiceAngolariSchede.Viv"

    ''' <summary>
    ''' Loads only the index. ArchivioCatalogi stays empty until indexCatalogoCorrente is set or
    ''' caricaCataloghi is called.
    ''' </summary>
    Sub New(DirC As String)
        DirCataloghi = DirC
        caricaIndice()
    End Sub

    ''' <summary>
    ''' Loads a catalogue file directly and never reads the index. indexCatalogoCorrente and
    ''' caricaComboCataloghiAziende both need IndiceCataloghi, which this constructor leaves unset.
    ''' </summary>
    Sub New(DirC As String, fileCat As String)
        DirCataloghi = DirC
        caricaCataloghi(fileCat)
        selezionatoAngolare = False
        selezionatoConnL1 = False
        selezionatoConnL2 = False
    End Sub

    ''' <summary>
    ''' Clears all three flags, so selezionato reports False until an angolare and both of its
    ''' connectors are chosen again.
    ''' </summary>
    Sub resetSelezione()
        selezionatoAngolare = False
        selezionatoConnL1 = False
        selezionatoConnL2 = False
    End Sub

    ''' <summary>
    ''' Example: an angolare is chosen and only its base connector is set. Then selezionatoConnL2 is
    ''' False and the result is False.
    ''' </summary>
    ReadOnly Property selezionato
        Get
            If selezionatoAngolare And selezionatoConnL1 And selezionatoConnL2 Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property

    Public Sub caricaIndice()
        ' Any failure while opening or deserializing is swallowed with no message. IndiceCataloghi
        ' keeps its previous value, which on construction is the default structure with Nothing
        ' arrays.
        Try
            Using fs As New FileStream(DirCataloghi + nomeIndice, FileMode.Open)
                Dim f As New BinaryFormatter
                Me.IndiceCataloghi = f.Deserialize(fs)
            End Using
        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Selection runs in this order: catalogue, then sub-catalogue, then angolare, then fissanti.
    ''' Each later setter indexes with the values stored by the earlier ones.
    ''' </summary>
    Property indexCatalogoCorrente As Int16
        Get
            Return indexCatalogoCorrente_
        End Get
        Set(value As Int16)
            ' The previous index is kept so a failed load can roll it back. ArchivioCatalogi is
            ' also unchanged on failure, because caricaCataloghi assigns it only after Deserialize
            ' returns.
            Dim indicePrecedente = indexCatalogoCorrente_
            indexCatalogoCorrente_ = value
            ' The given value indexes NomiFileCat directly, so it must lie inside that array's
            ' bounds.
            Dim fileCatalogo = IndiceCataloghi.NomiFileCat(indexCatalogoCorrente_)
            caricaCataloghi(fileCatalogo)
            If Not catalogoCaricato_ Then
                indexCatalogoCorrente_ = indicePrecedente
                Exit Property
            End If
            ' Company data is copied only after a successful load. All other fields of
            ' AngolareCorrente keep the previous selection's values until the later setters
            ' overwrite them.
            With AngolareCorrente
                .azienda = ArchivioCatalogi.azienda
                .versione = ArchivioCatalogi.versione
                .ImgAzienda = ArchivioCatalogi.ImgAzienda
            End With
        End Set
    End Property

    Property indexSottocatalogoCorrente As Int16
        Get
            Return indexTipoAngolareCorrente_
        End Get
        Set(value As Int16)
            ' Does not reset indexAngolareCorrente_. That index must be set again afterwards, or
            ' it will address items of the new sub-catalogue.
            indexTipoAngolareCorrente_ = value
            With AngolareCorrente
                .denominazioneGenerale = ArchivioCatalogi.catalogo(value).DenominazioneAncoraggio
            End With

        End Set
    End Property

    '''<Summary>ritorna index angolare e inizializza dati della scheda di progetto: SelezionatoAngolare</Summary>
    Property indexAngolareCorrente As Int16
        Get
            Return indexAngolareCorrente_
        End Get
        Set(value As Int16)
            ' The same value indexes Angolare, Viti or Tasselli, depending on the current
            ' sub-catalogue's tipoAncoraggio. The sub-catalogue must therefore be chosen first.
            indexAngolareCorrente_ = value
            With AngolareCorrente
                .tipo_ancoraggio = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).tipoAncoraggio
                Select Case .tipo_ancoraggio
                    Case tipiAncoraggio.null
                        MessageBox.Show("definire tipologia")
                    ' Angolari and plates still need a fissante on each side. The two connector
                    ' flags are therefore cleared here and set later by the two parameterized
                    ' properties.
                    Case tipiAncoraggio.angolare, tipiAncoraggio.piastraFondazione, tipiAncoraggio.piastraPiano

                        .denominazioneAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).denominazioneAngolare
                        .codice = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).codice
                        .altezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).altezza
                        .base = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).base
                        .larghezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).Larghezza
                        .spessoreAltezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).spessoreAltezza
                        .SpessoreBase = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).spessoreBase
                        .kt = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).kt
                        .tipoSollecitazioneRitegno = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).tipoRitegno
                        ' These hole tables are what tornaRKL2 and tornaRKL1 read when a connector
                        ' is chosen. Without this copy they would read the previous angolare's
                        ' holes.
                        .ForiAltezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).ForiAltezza
                        .ForiBase = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).ForiBase
                        .Rkacciaio = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).Rkacciaio
                        .YMacciaio = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).YMacciaio

                        .imgAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(value).img
                        selezionatoAngolare = True
                        selezionatoConnL1 = False
                        selezionatoConnL2 = False
                    Case tipiAncoraggio.viti
                        .denominazioneAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).denominazioneVite
                        .codice = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).codice
                        .diametro = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).diametro
                        .lunghezza = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).lunghezza
                        .profondità = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).profondità
                        .classe = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).classe
                        .RkTagLegno = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).RkTagLegno
                        .YMacciaio = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).YMacciaio
                        .Rkacciaio = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).Rkacciaio
                        .tipoSollecitazioneRitegno = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).tipoSoll
                        .Supporto = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).Supporto
                        .tipo_Ferramenta = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(value).tipoFerr
                        ' No connector choice follows a screw or a tassello. All three flags are
                        ' set, so selezionato turns True at once.
                        selezionatoAngolare = True
                        selezionatoConnL1 = True
                        selezionatoConnL2 = True
                    Case tipiAncoraggio.tasselli

                        .denominazioneAngolare = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).denominazioneTassello
                        .codice = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).codice
                        .altezzaMinRadice = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).altezzaMinRadice
                        .baseMinRadice = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).baseMinRadice
                        .diametro = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).diametro
                        .classe = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).classe
                        .DiametroRondella = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).diametroRondella
                        .profonditaIncasso = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).incassoNelLegno
                        .profonditaNelCA = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).ProfonditàNelCA
                        .RkTagCA = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).RkTagCA
                        .yMTagCA = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).yMTagCA
                        .RkTrazCA = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).RkTrazCA
                        .yMTrazCA = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).yMTrazCA
                        .tipoSollecitazioneRitegno = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).tipoSoll
                        .Supporto = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).Supporto
                        .tipo_Ferramenta = ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(value).tipoferr
                        selezionatoAngolare = True
                        selezionatoConnL1 = True
                        selezionatoConnL2 = True
                    Case Else
                        Stop
                        selezionatoAngolare = True
                        selezionatoConnL1 = True
                        selezionatoConnL2 = True
                End Select

            End With
        End Set
    End Property
    ''' <summary>
    ''' The getter ignores both parameters. The setter passes them to tornaRKL2 to pick grain
    ''' direction and action. value is a position in the current angolare's ForiAltezza.fissanti,
    ''' for example an element of the Tag array built by caricaConnettoriAltezza, not a combo index.
    ''' </summary>
    Default Property indexFissanteAltezzaCorrente(dirFibre As direzione, azione As tipiAzione) As Int16
        Get
            Return indexFissanteAltezzaCorrente_
        End Get
        Set(value As Int16)
            ' Must be stored before tornaRKL2 is called, because that function reads
            ' indexFissanteAltezzaCorrente_ rather than value.
            indexFissanteAltezzaCorrente_ = value
            AngolareCorrente.indexAncoranteAltezza = value

            With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiAltezza.fissanti(value)
                AngolareCorrente.numeroAncorantiAltezza = .pezzi
                ' Example: nome "X", d 6.0, L 80, classe "8.8" gives "X 6x80 (8.8)", since both
                ' numbers are formatted with no decimals.
                AngolareCorrente.nomeAncoranteAltezza = .nome + " " + Format(.d, "0") + "x" + Format(.L, "0") + " (" + .classe + ")"
                selezionatoConnL2 = True
                ' tornaRKL2 already writes RkL2, YML2, the _ta and _tr values, the direction and
                ' supportoL2 into AngolareCorrente. The next two lines store the same Rk and YM
                ' again.
                Dim resist As tornaResistenze = tornaRKL2(dirFibre, azione)
                AngolareCorrente.RkL2 = resist.Rk
                AngolareCorrente.YML2 = resist.YM
            End With

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the height connector, but for ForiBase. The concrete class, action and
    ''' support choose how tornaRKL1 computes resistance. The getter ignores all three parameters.
    ''' </summary>
    Property indexLFissanteBaseCorrente(ca As cls_Materiali.parametriCalcestruzzo_EC2.classe, azione As tipiAzione, supporto As tiposupporto) As Int16
        Get
            Return indexFissanteBaseCorrente_
        End Get
        Set(value As Int16)
            ' Stored before tornaRKL1, which reads indexFissanteBaseCorrente_.
            indexFissanteBaseCorrente_ = value
            AngolareCorrente.indexAncoranteBase = value
            With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_).ForiBase.fissanti(value)
                AngolareCorrente.numeroAncorantiBase = .pezzi
                AngolareCorrente.nomeAncoranteBase = .nome + " " + Format(.d, "0") + "x" + Format(.L, "0") + " (" + .classe + ")"
                selezionatoConnL1 = True
                ' All six values returned here are copied into the L1 fields, including the _ta
                ' and _tr pair used for combined tension and shear.
                Dim resist As tornaResistenze = tornaRKL1(ca, azione, supporto)
                AngolareCorrente.RkL1 = resist.Rk
                AngolareCorrente.YML1 = resist.YM
                AngolareCorrente.RkL1_ta = resist.Rk_ta
                AngolareCorrente.YML1_ta = resist.YM_ta
                AngolareCorrente.RkL1_tr = resist.Rk_tr
                AngolareCorrente.YML1_tr = resist.YM_tr
            End With


        End Set
    End Property

    Public Sub caricaCataloghi(nomeFileCatalogo As String)
        ' Cleared first, so any exception below leaves it False. The indexCatalogoCorrente setter
        ' checks this flag to decide whether to roll back.
        catalogoCaricato_ = False
        Try
            Using fs As New FileStream(DirCataloghi + nomeFileCatalogo, FileMode.Open)
                Dim f As New BinaryFormatter
                ' With late binding the Object returned is converted to ArcCat on assignment. A
                ' file holding another type fails that conversion and also ends in the Catch.
                Me.ArchivioCatalogi = f.Deserialize(fs)
            End Using
            ' Reached only when the stream opened, deserialized and converted without error.
            catalogoCaricato_ = True
        Catch
            MessageBox.Show("File non trovato o corrotto", "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Lists the height connectors of the current angolare whose supporto matches the argument. The
    ''' combo's Tag receives an array mapping each list position to its index in
    ''' ForiAltezza.fissanti. Example: if fissanti 0 and 2 match, the list has two items and Tag
    ''' holds {0, 2}.
    ''' </summary>
    Public Sub caricaConnettoriAltezza(cmb_ALUTipoAncorFond As ComboBox, supporto As tiposupporto)
        Dim stringa, stringaFinale As String
        With AngolareCorrente
            Select Case .tipo_ancoraggio
                Case tipiAncoraggio.null
                    MessageBox.Show("definire tipologia")
                Case tipiAncoraggio.angolare, tipiAncoraggio.piastraFondazione, tipiAncoraggio.piastraPiano
                    With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_)
                        ' ii counts matched connectors, and ap grows by one element per match. If
                        ' nothing matches, ap stays Nothing and so does the Tag.
                        Dim ii As Int16 = -1
                        Dim ap As Int16() = Nothing
                        cmb_ALUTipoAncorFond.Items.Clear()
                        For i As Integer = 0 To .ForiAltezza.noFissanti - 1
                            If .ForiAltezza.fissanti(i).supporto = supporto Then
                                stringa = .ForiAltezza.fissanti(i).nome + " " + Format(.ForiAltezza.fissanti(i).d, "0.0") + "x"
                                ' The label differs from nomeAncoranteAltezza. d keeps one
                                ' decimal, and the tipo enum name replaces classe. Example: "X
                                ' 6.0x 80 (vite)".
                                stringaFinale = stringa + " " + Format(.ForiAltezza.fissanti(i).L, "0") + " (" + .ForiAltezza.fissanti(i).tipo.ToString() + ")"
                                cmb_ALUTipoAncorFond.Items.Add(stringaFinale)
                                ii = ii + 1
                                ReDim Preserve ap(ii)
                                ap(ii) = i
                            End If
                        Next
                        cmb_ALUTipoAncorFond.Tag = ap
                        cmb_ALUTipoAncorFond.Text = "selezione ancorante"

                    End With
                Case tipiAncoraggio.tasselli
                    With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(indexAngolareCorrente_)
                    End With
                Case tipiAncoraggio.viti
                    With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(indexAngolareCorrente_)
                    End With
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Mirror of caricaConnettoriAltezza for ForiBase. The Tag array maps list positions to the
    ''' fissanti index expected by indexLFissanteBaseCorrente.
    ''' </summary>
    Public Sub caricaConnettoriBase(cmb_ALUTipoAncorFond As ComboBox, supporto As tiposupporto)
        Dim stringa, stringaFinale As String
        With AngolareCorrente
            Select Case .tipo_ancoraggio
                Case tipiAncoraggio.null
                    MessageBox.Show("definire tipologia")
                Case tipiAncoraggio.angolare, tipiAncoraggio.piastraFondazione, tipiAncoraggio.piastraPiano
                    With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Angolare(indexAngolareCorrente_)
                        Dim ap As Int16() = Nothing
                        Dim ii As Int16 = -1
                        cmb_ALUTipoAncorFond.Items.Clear()
                        For i As Integer = 0 To .ForiBase.noFissanti - 1
                            If .ForiBase.fissanti(i).supporto = supporto Then
                                stringa = .ForiBase.fissanti(i).nome + " " + Format(.ForiBase.fissanti(i).d, "0.0") + "x"
                                stringaFinale = stringa + " " + Format(.ForiBase.fissanti(i).L, "0") + " (" + .ForiBase.fissanti(i).tipo.ToString() + ")"
                                cmb_ALUTipoAncorFond.Items.Add(stringaFinale)
                                ii = ii + 1
                                ReDim Preserve ap(ii)
                                ap(ii) = i
                            End If
                        Next
                        cmb_ALUTipoAncorFond.Tag = ap
                        cmb_ALUTipoAncorFond.Text = "selezione ancorante"

                    End With
                Case tipiAncoraggio.tasselli
                    With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Tasselli(indexAngolareCorrente_)
                    End With
                Case tipiAncoraggio.viti
                    With ArchivioCatalogi.catalogo(indexTipoAngolareCorrente_).Viti(indexAngolareCorrente_)
                    End With
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Adds every item of every sub-catalogue whose tipoAncoraggio is in the list. Angolari and
    ''' plates are further filtered by tipoRitegno equal to tipo, while screws and tasselli are not
    ''' filtered. Tag gets an array of Points, with X the sub-catalogue index and Y the item index.
    ''' Example: two tasselli in catalogo(0) plus item 1 of catalogo(1) give {(0,0), (0,1), (1,1)}.
    ''' </summary>
    Public Sub caricaComboAngolariCatalogo(cmb_TipoAng As ComboBox, tipoAncoraggio As List(Of tipiAncoraggio), tipo As tipiRitegno)
        Dim intestazione As String = ""
        Dim ap As Point() = Nothing
        Dim conta As Int16 = -1
        Try

            With cmb_TipoAng
                .Items.Clear()
                .ResetText()
                ' nProdotti, not the length of catalogo, bounds the loop, so the two must agree.
                For i As Int16 = 0 To ArchivioCatalogi.nProdotti - 1
                    If tipoAncoraggio.Contains(ArchivioCatalogi.catalogo(i).tipoAncoraggio) Then
                        Select Case ArchivioCatalogi.catalogo(i).tipoAncoraggio
                            Case tipiAncoraggio.tasselli
                                ' nAncoraggi counts the items in whichever array matches this
                                ' sub-catalogue's type.
                                For ii As Integer = 0 To ArchivioCatalogi.catalogo(i).nAncoraggi - 1
                                    conta = conta + 1
                                    ReDim Preserve ap(conta)
                                    ap(conta) = New Point(i, ii)
                                    cmb_TipoAng.Items.Add(ArchivioCatalogi.catalogo(i).Tasselli(ii).denominazioneTassello)
                                Next
                            Case tipiAncoraggio.viti
                                For ii As Integer = 0 To ArchivioCatalogi.catalogo(i).nAncoraggi - 1
                                    conta = conta + 1
                                    ReDim Preserve ap(conta)
                                    ap(conta) = New Point(i, ii)
                                    cmb_TipoAng.Items.Add(ArchivioCatalogi.catalogo(i).Viti(ii).denominazioneVite)
                                Next

                            Case tipiAncoraggio.angolare, tipiAncoraggio.piastraFondazione, tipiAncoraggio.piastraPiano
                                For ii As Integer = 0 To ArchivioCatalogi.catalogo(i).nAncoraggi - 1
                                    If tipo = ArchivioCatalogi.catalogo(i).Angolare(ii).tipoRitegno Then
                                        conta = conta + 1
                                        ReDim Preserve ap(conta)
                                        ap(conta) = New Point(i, ii)
                                        cmb_TipoAng.Items.Add(ArchivioCatalogi.catalogo(i).Angolare(ii).denominazioneAngolare)
                                    End If

                                Next
                        End Select

                    End If
                Next i

                ' Any exception in the loop, such as when no catalogue is loaded, skips the Text
                ' and Tag assignments and shows the message. Items added before the failure remain
                ' in the list.
                cmb_TipoAng.Text = "Selezionare tipo ritegno"
                cmb_TipoAng.Tag = ap
            End With

        Catch
            MessageBox.Show("Errore di caricamento archivio angolari")
        End Try
    End Sub

    Public Sub caricaComboCataloghiAziende(combo As ComboBox)

        Try
            combo.Items.Clear()
            ' Company names are read from position 1 up to nCat inclusive.
            For i As Integer = 1 To IndiceCataloghi.nCat
                combo.Items.Add(IndiceCataloghi.IndiceAziende(i))
            Next
            ' Selecting item 0 raises the combo's selection events. With nCat at zero the list is
            ' empty, the assignment throws, and the message below is shown.
            combo.SelectedIndex = 0

        Catch

            MessageBox.Show("archivio angolari non caricabile")

        End Try

    End Sub

    Public Sub caricaComboConnettori(lato As Int16)
        Dim mio As Point()
        Dim ii As Int16 = -1


    End Sub

    ''' <summary>
    ''' Returns the steel values copied at selection time, with the _ta and _tr fields left at zero.
    ''' Only the angolare and screw branches of indexAngolareCorrente write Rkacciaio and YMacciaio.
    ''' </summary>
    Public Function tornaRKacciaio() As tornaResistenze
        Dim resist As tornaResistenze
        With AngolareCorrente
            resist.Rk = .Rkacciaio
            resist.YM = .YMacciaio
        End With
        Return resist

    End Function

    ''' <summary>
    ''' Returns wood resistances of the current height connector. With colonna it uses the COLONNA
    ''' fields and with traverso the TRAVE fields. YM is always 0. A single action fills only Rk.
    ''' trazioneEtaglio fills Rk_ta (shear) and Rk_tr (tension) and leaves Rk at 0. Results and the
    ''' direction are also written into AngolareCorrente.
    ''' </summary>
    Public Function tornaRKL2(dirFibre As direzione, azione As tipiAzione) As tornaResistenze
        Dim resist As tornaResistenze

        ' A VB structure local already starts zeroed, so every field not assigned by the cases
        ' below stays 0.
        resist.Rk = 0
        resist.YM = 0
        Select Case dirFibre
            Case direzione.colonna
                Select Case azione
                    Case tipiAzione.taglio
                        'verifica colonna
                        resist.Rk = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTaglioCOLONNA
                        resist.YM = 0

                    Case tipiAzione.trazione
                        'verifica colonna
                        resist.Rk = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTrazioneCOLONNA
                        resist.YM = 0
                    Case tipiAzione.trazioneEtaglio
                        'verifica colonna
                        resist.Rk_ta = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTaglioCOLONNA
                        resist.YM_ta = 0
                        resist.Rk_tr = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTrazioneCOLONNA
                        resist.YM_tr = 0
                End Select
            Case direzione.traverso
                Select Case azione
                    Case tipiAzione.taglio
                        'verifica traverso
                        resist.Rk = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTaglioTRAVE
                        resist.YM = 0
                    Case tipiAzione.trazione
                        'verifica traverso
                        resist.Rk = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTrazioneTRAVE
                        resist.YM = 0
                    Case tipiAzione.trazioneEtaglio
                        'verifica traverso
                        resist.Rk_ta = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTaglioTRAVE
                        resist.YM_ta = 0
                        resist.Rk_tr = AngolareCorrente.ForiAltezza.fissanti(indexFissanteAltezzaCorrente_).RkTrazioneTRAVE
                        resist.YM_tr = 0
                End Select
        End Select

        AngolareCorrente.indexDirezione = dirFibre
        AngolareCorrente.RkL2 = resist.Rk
        AngolareCorrente.YML2 = resist.YM

        AngolareCorrente.RkL2_ta = resist.Rk_ta
        AngolareCorrente.YML2_ta = resist.YM_ta
        AngolareCorrente.RkL2_tr = resist.Rk_tr
        AngolareCorrente.YML2_tr = resist.YM_tr
        ' The L2 side is recorded as wood whatever the connector's own supporto field says.
        AngolareCorrente.supportoL2 = tiposupporto.legno
        Return resist
    End Function

    ''' <summary>
    ''' Returns base-side resistances. On concrete it takes Rk and yM from the fissante, then scales
    ''' only the Rk values by the factor for the concrete class. On wood it takes the TRAVE fields
    ''' with YM 0 and no factor.
    ''' </summary>
    Public Function tornaRKL1(ca As cls_Materiali.parametriCalcestruzzo_EC2.classe, azione As tipiAzione, supporto As tiposupporto) As tornaResistenze
        Dim resist As tornaResistenze
        resist.Rk = 0
        resist.YM = 0

        Select Case supporto
            Case tiposupporto.ca
                Select Case azione
                    Case tipiAzione.taglio
                        resist.Rk = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTaglio
                        resist.YM = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).yMTaglio

                    Case tipiAzione.trazione
                        resist.Rk = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTrazione
                        resist.YM = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).yMTrazione

                    Case tipiAzione.trazioneEtaglio
                        resist.Rk_ta = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTaglio
                        resist.YM_ta = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).yMTaglio


                        resist.Rk_tr = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTrazione
                        resist.YM_tr = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).yMTrazione

                End Select
                ' Classes not listed below keep the factor 1, so their Rk values are used
                ' unscaled.
                Dim percResist As Single = 1
                Select Case ca
                    Case cls_Materiali.parametriCalcestruzzo_EC2.classe.C20_25
                        percResist = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).Nrkp20_25
                    Case cls_Materiali.parametriCalcestruzzo_EC2.classe.C25_30
                        percResist = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).Nrkp25_30

                    Case cls_Materiali.parametriCalcestruzzo_EC2.classe.C30_37
                        percResist = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).Nrkp30_37

                    ' C35_45 and C40_50 share the same factor, Nrkp40_50.
                    Case cls_Materiali.parametriCalcestruzzo_EC2.classe.C35_45, cls_Materiali.parametriCalcestruzzo_EC2.classe.C40_50
                        percResist = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).Nrkp40_50

                    Case cls_Materiali.parametriCalcestruzzo_EC2.classe.C50_60
                        percResist = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).Nrkp50_60

                End Select
                ' Example: RkTrazione 12 with Nrkp30_37 1.22 gives Rk 14.64. The fields the action
                ' left at zero stay zero after the multiplication.
                resist.Rk = resist.Rk * percResist
                resist.Rk_ta = resist.Rk_ta * percResist
                resist.Rk_tr = resist.Rk_tr * percResist
            Case tiposupporto.legno
                Select Case azione
                    Case tipiAzione.taglio
                        'verifica traverso
                        resist.Rk = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTaglioTRAVE
                        resist.YM = 0
                    Case tipiAzione.trazione
                        'verifica traverso
                        resist.Rk = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTrazioneTRAVE
                        resist.YM = 0
                    Case tipiAzione.trazioneEtaglio
                        'verifica traverso
                        resist.Rk_ta = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTaglioTRAVE
                        resist.YM_ta = 0
                        resist.Rk_tr = AngolareCorrente.ForiBase.fissanti(indexFissanteBaseCorrente_).RkTrazioneTRAVE
                        resist.YM_tr = 0
                End Select
        End Select

        AngolareCorrente.RkL1 = resist.Rk
        AngolareCorrente.YML1 = resist.YM

        AngolareCorrente.RkL1_ta = resist.Rk_ta
        AngolareCorrente.YML1_ta = resist.YM_ta
        AngolareCorrente.RkL1_tr = resist.Rk_tr
        AngolareCorrente.YML1_tr = resist.YM_tr
        ' Unlike the L2 side, supportoL1 records the supporto passed in.
        AngolareCorrente.supportoL1 = supporto
        Return resist


    End Function

#Region "type"
    ''' <summary>
    ''' These types are nested in the class and stored with BinaryFormatter. Existing files bind by
    ''' type and field names and keep enum values as numbers, so renaming or renumbering them
    ''' changes how saved catalogues load.
    ''' </summary>
    <Serializable>
    Public Enum tiposupporto
        ca = 0
        legno = 1
    End Enum


    ''' <summary>
    ''' Numbering starts at 1, so an unset field of this type holds 0, which matches no named
    ''' member.
    ''' </summary>
    <Serializable>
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

    End Enum

    <Serializable>
    Public Enum direzione
        colonna = 0
        traverso = 1
    End Enum

    ''' <summary>
    ''' Shares its numbering with tipiRitegno. The code compares only values of the same enum.
    ''' </summary>
    Public Enum tipiAzione
        trazione = 0
        taglio = 1
        trazioneEtaglio = 2
    End Enum

    Public Enum tipiRitegno
        trazione = 0
        taglio = 1
        trazioneEtaglio = 2
    End Enum

    ''' <summary>
    ''' null is the value of an unset tipoAncoraggio. The selection and connector routines answer it
    ''' with the "definire tipologia" message.
    ''' </summary>
    Public Enum tipiAncoraggio
        null = 0
        angolare = 1
        piastraFondazione = 2
        piastraPiano = 3
        viti = 4
        tasselli = 5
    End Enum

    ''' <summary>
    ''' One connector option for a hole group. supporto filters the combo lists. The TRAVE and
    ''' COLONNA fields serve wood, RkTaglio, RkTrazione and the yM values serve concrete, and the
    ''' Nrkp factors scale the concrete Rk by class.
    ''' </summary>
    <Serializable>
    Public Structure datiFissanti
        Public tipo As tipoFerramenta
        Public supporto As tiposupporto
        Public nome As String
        Public d As Single
        Public L As Single
        Public classe As String
        Public pezzi As Int16
        Public RkTaglioTRAVE As Single
        Public RkTaglioCOLONNA As Single
        Public RkTrazioneTRAVE As Single
        Public RkTrazioneCOLONNA As Single
        Public RkTaglio As Single
        Public RkTrazione As Single
        Public yMTaglio As Single
        Public yMTrazione As Single
        Public Nrkp20_25 As Single
        Public Nrkp25_30 As Single
        Public Nrkp30_37 As Single
        Public Nrkp40_50 As Single
        Public Nrkp50_60 As Single

    End Structure

    <Serializable>
    Public Structure datiForibase
        ''' <summary>
        ''' Used as the loop bound in caricaConnettoriBase, so it must not exceed the length of
        ''' fissanti.
        ''' </summary>
        Public noFissanti As Int16
        Public fissanti() As datiFissanti
    End Structure

    <Serializable>
    Public Structure datiForiAltezza
        ''' <summary>
        ''' Used as the loop bound in caricaConnettoriAltezza, so it must not exceed the length of
        ''' fissanti.
        ''' </summary>
        Public noFissanti As Int16
        Public fissanti() As datiFissanti
    End Structure

    <Serializable>
    Public Structure datiViti
        Public denominazioneVite As String
        Public DenominazioneViteLingua() As String
        Public codice As String
        Public tipoSoll As tipiRitegno
        Public Supporto As tiposupporto
        Public tipoFerr As tipoFerramenta
        Public diametro, lunghezza As Single
        Public classe As String
        Public profondità As Single
        Public RkTagLegno As Single
        Public Rkacciaio As Single
        Public YMacciaio As Single
    End Structure

    <Serializable>
    Public Structure datiAngolare
        ' generali 
        Public denominazioneAngolare As String
        Public DenominazioneAngolareLingua() As String
        Public codice As String
        Public altezza, base, Larghezza As Single
        Public spessoreAltezza, spessoreBase As Single
        Public kt As Single
        Public tipoRitegno As tipiRitegno
        Public ForiAltezza As datiForiAltezza
        Public ForiBase As datiForibase
        Public img As String
        Public dxf2DAngolare As String
        Public dxf3DAngolare As String
        Public dwg3DAngolare As String
        Public img1reportAngolare As String
        Public img2reportAngolare As String
        Public Rkacciaio As Single
        Public YMacciaio As Single

    End Structure

    <Serializable>
    Public Structure datiTasselli
        Public denominazioneTassello As String
        Public DenominazioneTasselloLingua() As String
        Public codice As String
        Public altezzaMinRadice As Single
        Public baseMinRadice As Single
        Public tipoferr As tipoFerramenta
        Public Supporto As tiposupporto
        Public tipoSoll As tipiRitegno
        Public diametro As Single
        Public classe As String
        Public diametroRondella As Single
        Public incassoNelLegno As Single
        Public ProfonditàNelCA As Single
        Public RkTagCA As Single
        Public yMTagCA As Single
        Public RkTrazCA As Single
        Public yMTrazCA As Single
        Public RkTagCLEGNO As Single
        Public RkTrazLEGNO As Single
        Public Nrkp20_25 As Single
        Public Nrkp25_30 As Single
        Public Nrkp30_37 As Single
        Public Nrkp40_50 As Single
        Public Nrkp50_60 As Single
    End Structure


    ''' <summary>
    ''' One sub-catalogue. Only the array matching tipoAncoraggio is read, and nAncoraggi is its
    ''' item count.
    ''' </summary>
    <Serializable>
    Public Structure cataloghi
        Public DenominazioneAncoraggio As String
        Public tipoAncoraggio As tipiAncoraggio
        Public nlingue As Int16
        Public DenominazioneAncoraggioLingua() As String
        Public FileGraph As String
        Public nAncoraggi As Int16
        Public possibileInclinata As Boolean
        Public Lstecca As Single
        Public Angolare() As datiAngolare
        Public Tasselli() As datiTasselli
        Public Viti() As datiViti
    End Structure

    ''' <summary>
    ''' Root object of a catalogue file. caricaCataloghi deserializes it into ArchivioCatalogi.
    ''' </summary>
    <Serializable>
    Public Structure ArcCat
        Public versione As String
        Public azienda As String
        Public ImgAzienda As String
        Public nProdotti As Int16
        Public catalogo() As cataloghi
    End Structure

    ''' <summary>
    ''' Root object of the index file. IndiceAziende is read from position 1, and NomiFileCat at the
    ''' index given to indexCatalogoCorrente.
    ''' </summary>
    <Serializable>
    Public Structure ArcIndiceCat
        Public nCat As Int16
        Public versione() As String
        Public IndiceAziende() As String
        Public NomiFileCat() As String
    End Structure

    <Serializable>
    Public Structure coordinate
        Public x As Single
        Public y As Single
    End Structure

    Public Structure doppioIndice
        Public fissaggio As Int16
        Public lunghezza As Int16
        Public codice As String
    End Structure

    ''' <summary>
    ''' Working snapshot of the current choice. L1 fields belong to the base side and L2 fields to
    ''' the height side. The _ta and _tr suffixes hold shear and tension for a combined action.
    ''' </summary>
    <Serializable>
    Public Structure DatiAngolareCorrente
        Public versione As String
        Public azienda As String
        Public ImgAzienda As String
        Public denominazioneGenerale As String
        Public DenominazioneGeneraleLingua() As String
        Public codice As String
        Public altezza, base, larghezza, spessoreAltezza, SpessoreBase, kt As Single
        Public ForiAltezza As datiForiAltezza
        Public ForiBase As datiForibase
        Public indexAncoranteAltezza As Int16
        Public nomeAncoranteAltezza As String
        Public numeroAncorantiAltezza As Int16
        Public indexAncoranteBase As Int16
        Public nomeAncoranteBase As String
        Public numeroAncorantiBase As Int16
        Public indexDirezione As direzione
        Public imgAngolareTpo As String
        Public denominazioneAngolare As String
        Public DenominazioneAngolareLingua() As String
        Public imgAngolare As String
        Public Rkacciaio, YMacciaio As Single

        Public RkL1, YML1 As Single
        Public RkL1_ta, YML1_ta, RkL1_tr, YML1_tr As Single
        Public supportoL1 As tiposupporto
        Public RkL2, YML2 As Single
        Public RkL2_ta, YML2_ta, RkL2_tr, YML2_tr As Single

        Public supportoL2 As tiposupporto
        Public tipoSollecitazioneRitegno As tipiRitegno


        Public tipo_ancoraggio As tipiAncoraggio
        Public tipo_Ferramenta As tipoFerramenta
        Public Supporto As tiposupporto
        Public diametro, lunghezza, profondità As Single

        Public classe As String
        Public RkTag, yMTag As Single 'resistenza a taglio acciaio
        Public altezzaMinRadice, baseMinRadice As Single

        Public DiametroRondella, profonditaIncasso As Single
        Public profonditaNelCA As String

        Public RkTrazCA, yMTrazCA As Single 'resistenza a trazione acciaio calcestruzzo
        Public RkTagCA, yMTagCA As Single 'resistenza a taglio acciaio calcestruzzo
        Public RkTrazLegno As Single 'resistenza a trazione acciaio legno
        Public RkTagLegno As Single 'resistenza a taglio acciaio legno
    End Structure

    ''' <summary>
    ''' Rk and YM carry a single action. Rk_ta/YM_ta and Rk_tr/YM_tr carry shear and tension for
    ''' trazioneEtaglio, and fields not filled stay 0.
    ''' </summary>
    Public Structure tornaResistenze
        Public Rk, YM As Single
        Public Rk_tr, YM_tr As Single
        Public Rk_ta, YM_ta As Single
    End Structure
#End Region

End Class
