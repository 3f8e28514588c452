''' <summary>
''' Shows the picture for a chosen screw-connection type and fills and sets the service-class and
''' load-duration combo boxes. GestioneVitiZenrotec loads one image from the image directory into
''' the preview box and into the shared print image. inizializzaClassi rebuilds both combo lists and
''' puts the previous selections back, using the SelectedIndex of each combo directly as an enum
''' value. It raises Dichiarazioni.inizializza for the rebuild and then restores it. settaClassi and
''' the two tornaClasse functions convert between those enum values and combo indices or display
''' text.
''' </summary>
Module GestioneFormZenrotec

    Public Sub GestioneVitiZenrotec(coll As Dichiarazioni_Zenrotec.tipoCollegatiVitiZenrotec, pbx_principale As PictureBox)
        ' dir starts empty; if coll matches none of the six cases it stays "", and immagineDaFile
        ' is given the bare image directory as its path.
        Dim dir As String = ""
        ' Each connection kind takes its own entry 0–5 of nomeFIleTipo, in the same order as the
        ' cases. Adding a kind needs both a new Case and a matching array entry.
        Select Case coll
            Case Dichiarazioni_Zenrotec.tipoCollegatiVitiZenrotec.LegnoLegno
                dir = Dichiarazioni_Zenrotec.ConnessioneViti.nomeFIleTipo(0)
            Case Dichiarazioni_Zenrotec.tipoCollegatiVitiZenrotec.LegnoLegnoLegno
                dir = Dichiarazioni_Zenrotec.ConnessioneViti.nomeFIleTipo(1)
            Case Dichiarazioni_Zenrotec.tipoCollegatiVitiZenrotec.AcciaioLegno
                dir = Dichiarazioni_Zenrotec.ConnessioneViti.nomeFIleTipo(2)
            Case Dichiarazioni_Zenrotec.tipoCollegatiVitiZenrotec.PannelloLegno
                dir = Dichiarazioni_Zenrotec.ConnessioneViti.nomeFIleTipo(3)
            Case Dichiarazioni_Zenrotec.tipoCollegatiVitiZenrotec.LegnoPannelloLegno
                dir = Dichiarazioni_Zenrotec.ConnessioneViti.nomeFIleTipo(4)
            Case Dichiarazioni_Zenrotec.tipoCollegatiVitiZenrotec.XlamXlam
                dir = Dichiarazioni_Zenrotec.ConnessioneViti.nomeFIleTipo(5)
        End Select
        ' StretchImage scales the picture to fill the box exactly, so the aspect ratio of the file
        ' is not kept.
        pbx_principale.SizeMode = PictureBoxSizeMode.StretchImage
        ' The file is loaded twice, so the preview and the print image are separate objects.
        pbx_principale.Image = immagineDaFile(Dichiarazioni_Zenrotec.DirImmaginiZenrotec & dir)
        Dichiarazioni.ImmagineStampa1 = immagineDaFile(Dichiarazioni_Zenrotec.DirImmaginiZenrotec & dir)
    End Sub

    ''' <summary>
    ''' Repopulates cmbCls and, when it is not Nothing, cmbCar, then selects the same indices as
    ''' before. CLservMax is the last service class offered and defaults to classe3.
    ''' </summary>
    Public Sub inizializzaClassi(ByVal cmbCls As ComboBox, ByVal cmbCar As ComboBox,
                                 ByVal stringhe() As String, Optional CLservMax As ModCalc.ClasseServ = ModCalc.ClasseServ.classe3)

        Dim clServ As ModCalc.ClasseServ
        Dim clCar As ModCalc.classeCar
        ' Saves the caller's inizializza value so that the True forced below is undone at the end,
        ' whichever defaults were applied.
        Dim flaginit As Boolean = Dichiarazioni.inizializza

        ' The combo index is taken as the enum value, so the list order must match the enum order.
        ' -1 means nothing is selected yet, as on the first call with an empty list. In that case
        ' classe1 is used and the flag is raised.
        clServ = cmbCls.SelectedIndex
        If clServ = -1 Then
            clServ = ClasseServ.classe1
            Dichiarazioni.inizializza = True
        End If
        If Not IsNothing(cmbCar) Then
            ' Same rule for the load-duration combo: with no selection, the default is breve.
            clCar = cmbCar.SelectedIndex
            If clCar = -1 Then
                clCar = ModCalc.classeCar.breve
                Dichiarazioni.inizializza = True
            End If
        End If

        ' The labels are the enum value plus one. If the enum starts at 0, the default CLservMax
        ' of classe3 gives the labels "1", "2" and "3".
        cmbCls.Items.Clear()
        For i = ModCalc.ClasseServ.classe1 To CLservMax Step 1
            cmbCls.Items.Add(Format(i + 1, "0"))
        Next
        ' clServ must be below the new item count. A CLservMax lower than the stored selection
        ' makes this assignment fail.
        cmbCls.SelectedIndex = clServ

        If Not IsNothing(cmbCar) Then
            ' Both handled norms load the same nine labels, so stringhe needs at least nine
            ' entries. For any other norm the old items stay, and the stored index is applied to
            ' them unchanged.
            Select Case Dichiarazioni_Zenrotec.parNorma.NormaCorrente
                Case ParametriNormaZenrotec.norme.EC2009_EU, ParametriNormaZenrotec.norme.NTC2008
                    cmbCar.Items.Clear()
                    cmbCar.Items.Add(stringhe(0))
                    cmbCar.Items.Add(stringhe(1))
                    cmbCar.Items.Add(stringhe(2))
                    cmbCar.Items.Add(stringhe(3))
                    cmbCar.Items.Add(stringhe(4))
                    cmbCar.Items.Add(stringhe(5))
                    cmbCar.Items.Add(stringhe(6))
                    cmbCar.Items.Add(stringhe(7))
                    cmbCar.Items.Add(stringhe(8))

                Case ParametriNormaZenrotec.norme.NTC2018
                    cmbCar.Items.Clear()
                    cmbCar.Items.Add(stringhe(0))
                    cmbCar.Items.Add(stringhe(1))
                    cmbCar.Items.Add(stringhe(2))
                    cmbCar.Items.Add(stringhe(3))
                    cmbCar.Items.Add(stringhe(4))
                    cmbCar.Items.Add(stringhe(5))
                    cmbCar.Items.Add(stringhe(6))
                    cmbCar.Items.Add(stringhe(7))
                    cmbCar.Items.Add(stringhe(8))

            End Select
            cmbCar.SelectedIndex = clCar
        End If
        ' Puts back the flag value seen on entry, including when it was already True.
        Dichiarazioni.inizializza = flaginit
    End Sub

    ''' <summary>
    ''' Selects by enum value with no range check, so both lists must already be filled, for example
    ''' by inizializzaClassi. cmbCar may be Nothing.
    ''' </summary>
    Public Sub settaClassi(ByVal cmbCls As ComboBox, ByVal cmbCar As ComboBox,
                           ByVal classeServ As ModCalc.ClasseServ, ByVal classeCar As ModCalc.classeCar)

        cmbCls.SelectedIndex = classeServ
        If Not IsNothing(cmbCar) Then cmbCar.SelectedIndex = classeCar
    End Sub

    ''' <summary>
    ''' Gives fixed Italian text for the eight load-duration classes and "" for any other value.
    ''' This text does not depend on the stringhe array used to fill cmbCar.
    ''' </summary>
    Public Function tornaClasseCar(index As ModCalc.classeCar) As String
        ' The bound 7 declares eight elements, indices 0 to 7.
        Dim stringa(7) As String
        stringa(0) = "permanenti"
        stringa(1) = "lunga durata"
        stringa(2) = "media durata"
        stringa(3) = "breve durata"
        stringa(4) = "istantaneo"
        stringa(5) = "sisma YM=1"
        stringa(6) = "sisma YM=1.1 (sovraresist. 10%)"
        stringa(7) = "sisma YM=1.3 (sovraresist. 30%)"

        Select Case index
            Case ModCalc.classeCar.permanente
                Return stringa(0)
            Case ModCalc.classeCar.lunga
                Return stringa(1)
            Case ModCalc.classeCar.media
                Return stringa(2)
            Case ModCalc.classeCar.breve
                Return stringa(3)
            Case ModCalc.classeCar.istantaneo
                Return stringa(4)
            Case ModCalc.classeCar.sisma_sovraresistenza0
                Return stringa(5)
            Case ModCalc.classeCar.sisma_sovraresistenza11
                Return stringa(6)
            Case ModCalc.classeCar.sisma_sovraresistenza13
                Return stringa(7)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Gives the service-class number as text, "1" to "3", or "" for any other value.
    ''' </summary>
    Public Function tornaClasseSer(index As ModCalc.ClasseServ) As String
        Select Case index
            Case ModCalc.ClasseServ.classe1
                Return "1"
            Case ModCalc.ClasseServ.classe2
                Return "2"
            Case ModCalc.ClasseServ.classe3
                Return "3"
            Case Else
                Return ""
        End Select
    End Function

End Module
