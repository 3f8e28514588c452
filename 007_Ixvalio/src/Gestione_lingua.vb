''' <summary>
''' Keeps the program's interface text as public string tables, one per module of the current
''' language archive, and hands chosen entries to forms and to the calculation module.
''' associaStringheCatalogo must run first. It reads
''' Dichiarazioni_Zenrotec.parLingua.archivioLinguaCorrente and rebuilds each table whose module
''' name it recognises. associa_WaitLancio, associa_Output and associaStringheSW then read fixed
''' slots of those tables. Calling them before the load, or after loading an archive that lacks the
''' module, indexes a Nothing array and throws NullReferenceException. The tables are shared module
''' state and are replaced only by a new load.
''' </summary>
Module Gestione_lingua
    ''' <summary>
    ''' Each table stays Nothing until a load meets its module, and its entries start at index 1.
    ''' </summary>
    Public str_CarichiSL() As String
    Public str_ParametriLegnoEN14080EN14081() As String
    Public str_ParametriNorma() As String
    Public str_ParametriPannelliEN636_300_312() As String
    Public str_Output() As String
    Public ProcessiCalcolo() As String
    Public str_FormJoint() As String
    ''' <summary>
    ''' Filled from the module named str_cmbSteel rather than one matching this field's name, and
    ''' read by associaStringheSW.
    ''' </summary>
    Public str_steelType() As String
    ''' <summary>
    ''' Filled from the Form_Joint_1 module, which is separate from the Form_Joint module behind
    ''' str_FormJoint.
    ''' </summary>
    Public str_FormJoint1() As String
    Public str_FormJoint_avvisi() As String
    Public str_ParametriLingua() As String

    ''' <summary>
    ''' Copies each module of the current language into the table with the same trimmed name. Each
    ''' table gets noStringhe+1 slots and is filled from 1, so index 0 stays unused. For example, 3
    ''' strings give entries 1..3. A module missing from the archive keeps its table's previous
    ''' contents, or Nothing on first load.
    ''' </summary>
    Sub associaStringheCatalogo()
        Dim indiceModuli As Integer
        ' The With block reads whichever archive is current at call time, so a later language
        ' change needs another call to refresh the tables.
        With Dichiarazioni_Zenrotec.parLingua.archivioLinguaCorrente
            ' When NoModuli is 0 the loop does not run, and every table keeps what it held.
            For indiceModuli = 0 To .NoModuli - 1
                ' Trimming lets archive names padded with spaces still match the Case labels
                ' below.
                Select Case .stringheModuli(indiceModuli).NomeModulo.Trim()
                    Case "Processi calcolo"
                        ' ReDim without Preserve drops the old table, so a reload after a language
                        ' change replaces it completely. When noStringhe is 0 the table has only
                        ' the unused slot 0, and the copy loop is skipped.
                        ReDim ProcessiCalcolo(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            ' The source list is read from 1 to noStringhe, so it must hold an
                            ' entry at index noStringhe. Its slot 0 is never copied.
                            ProcessiCalcolo(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "Output"
                        ReDim str_Output(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_Output(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "ParametriLegno EN14080 EN14081"
                        ReDim str_ParametriLegnoEN14080EN14081(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_ParametriLegnoEN14080EN14081(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "ParametriNorma"
                        ReDim str_ParametriNorma(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_ParametriNorma(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "ParametriPannelliEN636_300_312"
                        ReDim str_ParametriPannelliEN636_300_312(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_ParametriPannelliEN636_300_312(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "Form_Joint"
                        ReDim str_FormJoint(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_FormJoint(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "str_cmbSteel"
                        ReDim str_steelType(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_steelType(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "Form_Joint_1"
                        ReDim str_FormJoint1(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_FormJoint1(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "Form_Joint_avvisi"
                        ReDim str_FormJoint_avvisi(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_FormJoint_avvisi(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "str_CarichiSL"
                        ReDim str_CarichiSL(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_CarichiSL(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case "Parametri lingua"
                        ReDim str_ParametriLingua(.stringheModuli(indiceModuli).noStringhe)
                        For i As Integer = 1 To .stringheModuli(indiceModuli).noStringhe
                            str_ParametriLingua(i) = .stringheModuli(indiceModuli).stringhe(i).stringa
                        Next
                    Case Else
                        ' An unknown module name halts here under the debugger instead of being
                        ' ignored, so every module name in a language archive must appear in this
                        ' Select.
                        Stop
                End Select
            Next
        End With
    End Sub
    ''' <summary>
    ''' Needs Form_Joint_avvisi loaded with at least 5 strings.
    ''' </summary>
    Sub associa_WaitLancio(ByVal scheda As waitLancio)
        ' Slot 5 of the warnings table supplies the waiting form's label text.
        scheda.Label1.Text = str_FormJoint_avvisi(5)
    End Sub
    Sub associa_Output(ByVal scheda As Frm_Out)
        ' Needs the Output module loaded with at least one string, because slot 1 sets the label.
        scheda.Label1.Text = str_Output(1)
    End Sub
    ''' <summary>
    ''' Needs str_cmbSteel loaded with at least 10 strings. Entries 1 to 10 fill steel grades 1 to
    ''' 10 in the same order, and slot 0 of classiAcciaio is not touched.
    ''' </summary>
    Sub associaStringheSW()
        ' ModCalc.classiAcciaio must reach index 10, or the last assignment throws
        ' IndexOutOfRangeException.
        ModCalc.classiAcciaio(1) = str_steelType(1)
        ModCalc.classiAcciaio(2) = str_steelType(2)
        ModCalc.classiAcciaio(3) = str_steelType(3)
        ModCalc.classiAcciaio(4) = str_steelType(4)
        ModCalc.classiAcciaio(5) = str_steelType(5)
        ModCalc.classiAcciaio(6) = str_steelType(6)
        ModCalc.classiAcciaio(7) = str_steelType(7)
        ModCalc.classiAcciaio(8) = str_steelType(8)
        ModCalc.classiAcciaio(9) = str_steelType(9)
        ModCalc.classiAcciaio(10) = str_steelType(10)

    End Sub
End Module
