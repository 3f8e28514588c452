' Builds a DXF drawing as text in memory and writes it to disk. The constructor prepares the fixed
' pieces of the file once: the header and tables, a blocks section holding one empty block, the
' opening and closing of the entities section, and the end marker. Each public drawing method
' appends one entity's code and value lines to a shared entity string. Salva joins all pieces in
' file order and writes them out. Calls must therefore go New, then any number of drawing calls,
' then Salva; entities added after Salva reach the file only if Salva is called again.
Imports System.IO

Public Class DxfWrite
    Dim filePrototipo As String = "c:/Proto.dxf"
    Dim ultimo_X As Single
    Dim ultimo_Y As Single
    ''' <summary>
    ''' Stored without an extension; Salva appends ".dxf", so New("out") writes the file out.dxf.
    ''' </summary>
    Dim NomeFile As String

    ''' <summary>
    ''' The output is held as these eight pieces. All but dxf_corpoEntita are fixed by the
    ''' constructor, and Salva concatenates them in the order general header, blocks, entities, end
    ''' marker.
    ''' </summary>
    Dim dxf_intestazioneGenerale As String
    Dim dxf_chiusuraGenerale As String

    Dim dxf_intestazioneBlocchi As String
    Dim dxf_corpoBlocchi As String
    Dim dxf_chiusuraBlocchi As String

    Dim dxf_intestazioneEntita As String
    ''' <summary>
    ''' Grows with every drawing call. Each appended entity ends with a "0" code line, so the next
    ''' entity's type name, or the ENDSEC that starts dxf_chiusuraEntita, supplies the value that
    ''' completes that pair.
    ''' </summary>
    Dim dxf_corpoEntita As String
    Dim dxf_chiusuraEntita As String

    ''' <summary>
    ''' Counter behind NextHandle. It is reset to 0 in the constructor, so the first handle written
    ''' is "1".
    ''' </summary>
    Dim index As Int16
    ''' <summary>
    ''' Number used in the generated block name. The constructor does not set it, so it starts at
    ''' the Int16 default of 0 and the block built there is named *D0.
    ''' </summary>
    Dim blockindex As Int16

    Public Sub New(nome_file_ As String)
        NomeFile = nome_file_
        index = 0

        ' The order of these calls does not change the output, because Salva fixes the final
        ' sequence. Only DXF_BuildBlockBody changes state, by advancing blockindex.
        dxf_intestazioneGenerale = DXF_Header()

        dxf_intestazioneBlocchi = DXF_BlockHeader()
        dxf_corpoBlocchi = DXF_BuildBlockBody()
        dxf_chiusuraBlocchi = DXF_BlockFooter()

        dxf_intestazioneEntita = DXF_BodyHeader()
        ' Starts empty. With no drawing calls the entities section holds only its opening and
        ' ENDSEC.
        dxf_corpoEntita = ""
        dxf_chiusuraEntita = DXF_BodyFooter()

        dxf_chiusuraGenerale = DXF_Footer()

    End Sub

    ''' <summary>
    ''' Converts degrees to radians. For example, 180 gives about 3.14159 and 90 about 1.5708.
    ''' DXF_Arc writes its angles in degrees and does not call this.
    ''' </summary>
    Private Function Radians(Degree As Single) As Single
        Return Degree * Math.PI / 180
    End Function

    ''' <summary>
    ''' Increments before formatting, so successive calls return "1", "2" … "9", "A" … "F", "10" in
    ''' uppercase hexadecimal. Handles within one writer never repeat, because index only grows.
    ''' </summary>
    Private Function NextHandle() As String
        index += 1S
        Return Hex(index)
    End Function

    ''' <summary>
    ''' Returns the HEADER section and the whole TABLES section as one string. Every DXF item is a
    ''' pair of lines: a group code, then its value. The string ends with a "0" code line, so
    ''' DXF_BlockHeader can begin directly with the SECTION value.
    ''' </summary>
    Private Function DXF_Header() As String
        Dim S As String = ""
        S = S & "0" & vbCrLf & "SECTION" & vbCrLf
        S = S & "2" & vbCrLf & "HEADER" & vbCrLf
        S = S & "9" & vbCrLf & "$ACADVER" & vbCrLf
        S = S & "1" & vbCrLf & "AC1009" & vbCrLf

        ' Header variables are written with codes 10, 20 and 30 for X, Y and Z. These extents and
        ' limits are fixed and do not follow what is later drawn.
        S = S & "9" & vbCrLf & "$INSBASE" & vbCrLf
        S = S & "10" & vbCrLf & "0.0" & vbCrLf
        S = S & "20" & vbCrLf & "0.0" & vbCrLf
        S = S & "30" & vbCrLf & "0.0" & vbCrLf

        S = S & "9" & vbCrLf & "$EXTMIN" & vbCrLf
        S = S & " 10" & vbCrLf & "  0" & vbCrLf
        S = S & " 20" & vbCrLf & "  0" & vbCrLf
        S = S & " 30" & vbCrLf & "  0" & vbCrLf

        S = S & "  9" & vbCrLf & "$EXTMAX" & vbCrLf
        S = S & " 10" & vbCrLf & "368" & vbCrLf
        S = S & " 20" & vbCrLf & "326" & vbCrLf
        S = S & " 30" & vbCrLf & "0.0" & vbCrLf

        S = S & "  9" & vbCrLf & "$LIMMIN" & vbCrLf
        S = S & " 10" & vbCrLf & "0.0" & vbCrLf
        S = S & " 20" & vbCrLf & "0.0" & vbCrLf

        S = S & "  9" & vbCrLf & "$LIMMAX" & vbCrLf
        S = S & " 10" & vbCrLf & "100.0" & vbCrLf
        S = S & " 20" & vbCrLf & "100.0" & vbCrLf

        S = S & "  9" & vbCrLf & "$ORTHOMODE" & vbCrLf
        S = S & " 70" & vbCrLf & "     1" & vbCrLf

        S = S & "  9" & vbCrLf & "$DIMSCALE" & vbCrLf
        S = S & " 40" & vbCrLf & "8.0" & vbCrLf

        S = S & "  9" & vbCrLf & "$DIMSTYLE" & vbCrLf
        S = S & "  2" & vbCrLf & "STANDARD" & vbCrLf

        S = S & "  9" & vbCrLf & "$FILLETRAD" & vbCrLf
        S = S & " 40" & vbCrLf & "0.0" & vbCrLf

        S = S & "  9" & vbCrLf & "$PSLTSCALE" & vbCrLf
        S = S & " 70" & vbCrLf & "     1" & vbCrLf

        S = S & "  0" & vbCrLf
        S = S & "ENDSEC" & vbCrLf
        S = S & "  0" & vbCrLf

        ' Opens the TABLES section. Each table below starts with TABLE, gives its name under code
        ' 2 and a count under code 70, lists its entries and ends with ENDTAB.
        S = S & "SECTION" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "TABLES" & vbCrLf
        S = S & "  0" & vbCrLf

        S = S & "TABLE" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "VPORT" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "0" & vbCrLf 'Added to close table
        S = S & "VPORT" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "*ACTIVE" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "     0" & vbCrLf
        S = S & " 10" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 20" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 11" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & " 21" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & " 12" & vbCrLf
        S = S & "50.0" & vbCrLf
        S = S & " 22" & vbCrLf
        S = S & "50.0" & vbCrLf
        S = S & " 13" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 23" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 14" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & " 24" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & " 15" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 25" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 16" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 26" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 36" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & " 17" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 27" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 37" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 40" & vbCrLf
        S = S & "100.0" & vbCrLf
        S = S & " 41" & vbCrLf
        S = S & "1.55" & vbCrLf '<- as fr (Maximum Width/Maximum Height), NOT as fraction
        S = S & " 42" & vbCrLf
        S = S & "50.0" & vbCrLf
        S = S & " 43" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 44" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 50" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 51" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 71" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 72" & vbCrLf
        S = S & "100" & vbCrLf
        S = S & "73" & vbCrLf
        S = S & "     1" & vbCrLf
        S = S & " 74" & vbCrLf
        S = S & "1" & vbCrLf
        S = S & " 75" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & " 76" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & " 77" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & " 78" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 0" & vbCrLf 'needed because of "ENDTAB"
        S = S & "ENDTAB" & vbCrLf 'include this for backward compatibility
        S = S & "  0" & vbCrLf

        ' Defines the CONTINUOUS linetype, which every layer entry below references under code 6.
        S = S & "TABLE" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "LTYPE" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "     1" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "LTYPE" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "CONTINUOUS" & vbCrLf
        S = S & "  70" & vbCrLf
        S = S & "     0" & vbCrLf
        S = S & "  3" & vbCrLf
        S = S & "Solid Line" & vbCrLf
        S = S & " 72" & vbCrLf
        S = S & "    65" & vbCrLf
        S = S & " 73" & vbCrLf
        S = S & "     0" & vbCrLf
        S = S & " 40" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "ENDTAB" & vbCrLf
        S = S & "  0" & vbCrLf

        ' Defines the layers 0, Piastra, Costruzione, Dim and DEFPOINTS, with code 62 as the color
        ' number and 6 as the linetype. Drawing methods place entities by passing one of these
        ' names as iLayer.
        S = S & "TABLE" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "LAYER" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "     3" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "LAYER" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 62" & vbCrLf
        S = S & " 7" & vbCrLf
        S = S & "  6" & vbCrLf
        S = S & "CONTINUOUS" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "LAYER" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "Piastra" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 62" & vbCrLf
        S = S & "3" & vbCrLf
        S = S & "6" & vbCrLf
        S = S & "CONTINUOUS" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "LAYER" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "Costruzione" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 62" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "6" & vbCrLf
        S = S & "CONTINUOUS" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "LAYER" & vbCrLf
        S = S & "2" & vbCrLf
        S = S & "Dim" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 62" & vbCrLf
        S = S & "3" & vbCrLf
        S = S & "6" & vbCrLf
        S = S & "CONTINUOUS" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "LAYER" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "DEFPOINTS" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 62" & vbCrLf
        S = S & "7" & vbCrLf
        S = S & " 6" & vbCrLf
        S = S & "CONTINUOUS" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "ENDTAB" & vbCrLf
        S = S & "  0" & vbCrLf

        S = S & "TABLE" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "VIEW" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "     0" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "ENDTAB" & vbCrLf
        S = S & "  0" & vbCrLf

        ' The STANDARD entry matches the $DIMSTYLE header variable set above. The empty strings
        ' under codes 3 to 7 produce blank value lines.
        S = S & "TABLE" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "DIMSTYLE" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "     1" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "DIMSTYLE" & vbCrLf
        S = S & "  2" & vbCrLf
        S = S & "STANDARD" & vbCrLf
        S = S & " 70" & vbCrLf
        S = S & "     0" & vbCrLf
        S = S & "  3" & vbCrLf
        S = S & "" & vbCrLf
        S = S & "  4" & vbCrLf
        S = S & "" & vbCrLf
        S = S & "  5" & vbCrLf
        S = S & "" & vbCrLf
        S = S & "  6" & vbCrLf
        S = S & "" & vbCrLf
        S = S & "  7" & vbCrLf
        S = S & "" & vbCrLf
        S = S & " 40" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & " 41" & vbCrLf
        S = S & "0.18" & vbCrLf
        S = S & " 42" & vbCrLf
        S = S & "0.0625" & vbCrLf
        S = S & " 43" & vbCrLf
        S = S & "0.38" & vbCrLf
        S = S & " 44" & vbCrLf
        S = S & "0.18" & vbCrLf
        S = S & " 45" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 46" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 47" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & " 48" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & "140" & vbCrLf
        S = S & "0.18" & vbCrLf
        S = S & "141" & vbCrLf
        S = S & "0.09" & vbCrLf
        S = S & "142" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & "143" & vbCrLf
        S = S & "25.4" & vbCrLf
        S = S & "144" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & "145" & vbCrLf
        S = S & "0.0" & vbCrLf
        S = S & "146" & vbCrLf
        S = S & "1.0" & vbCrLf
        S = S & "147" & vbCrLf
        S = S & "0.09" & vbCrLf
        S = S & " 71" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & " 72" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & " 73" & vbCrLf
        S = S & "1" & vbCrLf
        S = S & " 74" & vbCrLf
        S = S & "     1" & vbCrLf
        S = S & " 75" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 76" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 77" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & " 78" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & "170" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & "171" & vbCrLf
        S = S & " 2" & vbCrLf
        S = S & "172" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & "173" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & "174" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & "175" & vbCrLf
        S = S & " 0" & vbCrLf
        S = S & "176" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & "177" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "178" & vbCrLf
        S = S & "0" & vbCrLf
        S = S & "  0" & vbCrLf
        S = S & "ENDTAB" & vbCrLf
        ' After ENDSEC the string ends with a "0" code line, which pairs with the SECTION value
        ' that starts the next piece.
        S = S & "0" & vbCrLf
        S = S & "ENDSEC" & vbCrLf
        S = S & "  0" & vbCrLf

        Return S

    End Function

    ''' <summary>
    ''' Relies on the preceding piece ending with a "0" code. It opens the BLOCKS section and ends
    ''' with "0" so that the BLOCK value from DXF_BuildBlockBody completes that pair.
    ''' </summary>
    Private Function DXF_BlockHeader() As String
        'Blocks are used to create solid filled areas as filled areas have to be contained within a block

        Return "SECTION" & vbCrLf & "  2" & vbCrLf & "BLOCKS" & vbCrLf & "  0" & vbCrLf

    End Function

    ''' <summary>
    ''' Builds one empty block on layer 0 with its base point at the origin, named *D plus
    ''' blockindex, for example *D0 on the first call. It then advances blockindex, so a further
    ''' call would produce *D1.
    ''' </summary>
    Private Function DXF_BuildBlockBody() As String
        Dim StrIndex As String
        Dim S As String

        ' The "0" format renders the Int16 as a plain whole number with no separators.
        StrIndex = Format(blockindex, "0")

        ' The block has no entities between BLOCK and ENDBLK. The string ends with a "0" line for
        ' the ENDSEC in DXF_BlockFooter.
        S = "BLOCK" & vbCrLf & "8" & vbCrLf & "0" & vbCrLf & "2" & vbCrLf & "*D" & StrIndex & vbCrLf & "70" & vbCrLf & "1" _
            & vbCrLf & "10" & vbCrLf & "0.0" & vbCrLf & "20" & vbCrLf & "0.0" & vbCrLf & "30" & vbCrLf & "0.0" & vbCrLf & "3" _
            & vbCrLf & "*D" & StrIndex & vbCrLf & "1" & vbCrLf & "" & vbCrLf & "0" & vbCrLf & "ENDBLK" & vbCrLf & "8" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf

        blockindex += 1
        Return S

    End Function

    ''' <summary>
    ''' Closes BLOCKS and leaves a trailing "0" code, so the SECTION value from DXF_BodyHeader can
    ''' follow.
    ''' </summary>
    Private Function DXF_BlockFooter() As String

        Return "ENDSEC" & vbCrLf & "0" & vbCrLf

    End Function

    ''' <summary>
    ''' Opens ENTITIES and ends with "0", so the type name of the first appended entity, or ENDSEC
    ''' when none exist, completes the pair.
    ''' </summary>
    Private Function DXF_BodyHeader() As String
        Return "SECTION" & vbCrLf & "2" & vbCrLf & "ENTITIES" & vbCrLf & "0" & vbCrLf
    End Function

    Private Function DXF_BodyFooter() As String
        Return "ENDSEC" & vbCrLf & "0" & vbCrLf
    End Function

    ''' <summary>
    ''' EOF is written without a trailing line break.
    ''' </summary>
    Private Function DXF_Footer() As String
        'This is the end of the file
        Return "EOF"
    End Function

    ''' <summary>
    ''' Assembles the eight pieces and writes them in one go. A StreamWriter opened this way
    ''' replaces any existing file of the same name rather than appending to it.
    ''' </summary>
    Public Sub Salva()
        ' This order is the file layout: header and tables, blocks, entities, then EOF. Each piece
        ' relies on the one before it ending with a "0" code line.
        Dim text As String = dxf_intestazioneGenerale & dxf_intestazioneBlocchi & dxf_corpoBlocchi & dxf_chiusuraBlocchi & dxf_intestazioneEntita & dxf_corpoEntita & dxf_chiusuraEntita & dxf_chiusuraGenerale

        'Instantiate the StreamWriter
        Dim DXF_Stream As New StreamWriter(NomeFile & ".dxf")

        'Writes the output to the file
        DXF_Stream.Write(text)

        'Closes the StreamWriter object
        DXF_Stream.Close()
    End Sub

    ''' <summary>
    ''' Appends a LINE entity from (X1,Y1,Z1) to (X2,Y2,Z2) on layer iLayer. Codes 10, 20 and 30
    ''' hold the start point; 11, 21 and 31 hold the end point.
    ''' </summary>
    Public Function DXF_Line(iLayer As String, X1 As Single, Y1 As Single, Z1 As Single, _
                                X2 As Single, Y2 As Single, Z2 As Single) As Boolean
        Dim SX1 As String
        Dim SY1 As String
        Dim SZ1 As String
        Dim SX2 As String
        Dim SY2 As String
        Dim SZ2 As String

        ' Format with "0" rounds each coordinate to a whole number, so 12.6 becomes "13" and 3.2
        ' becomes "3". With no decimal part, the text does not depend on the current culture's
        ' decimal separator.
        SX1 = Format(X1, "0")
        SY1 = Format(Y1, "0")
        SZ1 = Format(Z1, "0")
        SX2 = Format(X2, "0")
        SY2 = Format(Y2, "0")
        SZ2 = Format(Z2, "0")
        dxf_corpoEntita += "LINE" & vbCrLf &
        "8" & vbCrLf & iLayer & vbCrLf &
        "10" & vbCrLf & SX1 & vbCrLf &
        "20" & vbCrLf & SY1 & vbCrLf &
        "30" & vbCrLf & SZ1 & vbCrLf &
        "11" & vbCrLf & SX2 & vbCrLf &
        "21" & vbCrLf & SY2 & vbCrLf &
        "31" & vbCrLf & SZ2 & vbCrLf &
        "0" & vbCrLf

        ' Always returns True; nothing here checks the inputs.
        Return True
    End Function

    ''' <summary>
    ''' Appends a CIRCLE centred at X,Y,Z. The centre is rounded to whole numbers like the other
    ''' coordinates.
    ''' </summary>
    Public Function DXF_Circle(iLayer As String, X As Single, Y As Single, Z As Single, Radius As Single) As Boolean
        '<summary>
        'Draws a circle.
        'Radius is the radius of the circle.
        'X,Y,Z are the relative coordinates
        '</summary>

        Dim SX As String
        Dim SY As String
        Dim SZ As String
        Dim SR As String

        SX = Format(X, "0")
        SY = Format(Y, "0")
        SZ = Format(Z, "0")

        ' Unlike the coordinates, the radius keeps one decimal. The invariant culture makes the
        ' separator always a period, so 2.26 becomes "2.3" on any system.
        SR = Radius.ToString("0.0", Globalization.CultureInfo.InvariantCulture)

        ' Code 40 carries the radius and code 39 a thickness fixed at 0.
        dxf_corpoEntita += "CIRCLE" & vbCrLf &
        "8" & vbCrLf & iLayer & vbCrLf &
        "10" & vbCrLf & SX & vbCrLf &
        "20" & vbCrLf & SY & vbCrLf &
        "30" & vbCrLf & SZ & vbCrLf &
        "40" & vbCrLf & SR & vbCrLf &
        "39" & vbCrLf & "0" & vbCrLf &
        "0" & vbCrLf

        Return True
    End Function

    ''' <summary>
    ''' Appends an ARC centred at X,Y,Z. DXF reads its start and end angles in degrees, measured
    ''' counterclockwise, so StartAngle 0 and EndAngle 90 give a quarter circle.
    ''' </summary>
    Public Function DXF_Arc(iLayer As String, X As Single, Y As Single, Z As Single, Radius As Single, StartAngle As Single, EndAngle As Single) As Boolean
        '<summary>
        'Draws an arc.
        'Radius is the radius of the Arc.
        'StartAngle is the start of the Arc.
        'EndAngle is the end of the Arc.
        'X,Y,Z are the relative coordinates
        '</summary>

        Dim SX As String
        Dim SY As String
        Dim SZ As String
        Dim SR As String
        Dim SSA As String
        Dim SEA As String

        SX = Format(X, "0")
        SY = Format(Y, "0")
        SZ = Format(Z, "0")

        ' Here the radius is rounded to a whole number, unlike in DXF_Circle: 2.26 becomes "2".
        SR = Format(Radius, "0")

        ' Angles are rounded to whole degrees as well, so 45.6 is written as "46".
        SSA = Format(StartAngle, "0")
        SEA = Format(EndAngle, "0")

        dxf_corpoEntita += "ARC" & vbCrLf &
        "8" & vbCrLf & iLayer & vbCrLf &
        "10" & vbCrLf & SX & vbCrLf &
        "20" & vbCrLf & SY & vbCrLf &
        "30" & vbCrLf & SZ & vbCrLf &
        "40" & vbCrLf & SR & vbCrLf &
        "50" & vbCrLf & SSA & vbCrLf &
        "51" & vbCrLf & SEA & vbCrLf &
        "0" & vbCrLf

        Return True
    End Function

    ''' <summary>
    ''' Appends a single-line TEXT entity at insertion point X,Y,Z, with rotation fixed at 0 under
    ''' code 50. iText is written as one value line, so a line break inside it would shift every
    ''' code and value pair that follows.
    ''' </summary>
    Public Function DXF_Text(iLayer As String, X As Single, Y As Single, Z As Single, Height As Single, iText As String) As Boolean
        Dim SX As String
        Dim SY As String
        Dim SZ As String
        Dim SH As String

        SX = Format(X, "0")
        SY = Format(Y, "0")
        SZ = Format(Z, "0")
        ' The height is rounded to a whole number, so 2.4 is written as "2".
        SH = Format(Height, "0")

        dxf_corpoEntita += "TEXT" & vbCrLf &
        "8" & vbCrLf & iLayer & vbCrLf &
        "10" & vbCrLf & SX & vbCrLf &
        "20" & vbCrLf & SY & vbCrLf &
        "30" & vbCrLf & SZ & vbCrLf &
        "40" & vbCrLf & SH & vbCrLf &
        "1" & vbCrLf & iText & vbCrLf &
        "50" & vbCrLf & "0" & vbCrLf &
        "0" & vbCrLf

        Return True
    End Function

    Private Sub DXF_Dimension(iLayer As String, X1 As Single, Y1 As Single, X2 As Single, Y2 As Single, PX1 As Single, PY1 As Single, PX2 As Single, PY2 As Single, Optional iAng As Single = 0, Optional iText As String = "None")
        '<summary>
        'Draws a dimension.
        'X1,Y1 is the beginning of the dimension line.
        'X2,Y2 is the end of the dimension line.
        'PX1,PY1 is the beginning of the dimension extension line.
        'PX2,PY2 is the end of the dimension extension line.
        'iAng is the text alignment in degrees
        'iText is the text to display.
        '</summary>

    End Sub

    ''' <summary>
    ''' Appends a closed POLYLINE of four vertices whose corners are formed from the two given
    ''' points.
    ''' </summary>
    Public Function DXF_Rectangle(iLayer As String, X1 As Single, Y1 As Single, Z1 As Single, X2 As Single, Y2 As Single, Z2 As Single) As Boolean
        '<summary>
        'Draws a rectangle.
        'X1,Y1,Z1 is the beginning of one side of the rectangle.
        'X2,Y2,Z2 is the end of the opposite side of the rectangle.
        '</summary>

        Dim SX1 As String
        Dim SY1 As String
        Dim SZ1 As String
        Dim SX2 As String
        Dim SY2 As String
        Dim SZ2 As String

        SX1 = Format$(X1, "0")
        SY1 = Format$(Y1, "0")
        SZ1 = Format$(Z1, "0")
        SX2 = Format$(X2, "0")
        SY2 = Format$(Y2, "0")
        SZ2 = Format$(Z2, "0")

        ' Code 66 set to 1 signals that VERTEX entities follow, and 70 set to 1 marks the polyline
        ' as closed. The 10, 20 and 30 values on the header itself are zero placeholders.
        dxf_corpoEntita += "POLYLINE" & vbCrLf _
        & "5" & vbCrLf & NextHandle() & vbCrLf _
        & "8" & vbCrLf & iLayer & vbCrLf _
        & "66" & vbCrLf & "1" & vbCrLf _
        & "10" & vbCrLf & "0" & vbCrLf _
        & "20" & vbCrLf & "0" & vbCrLf _
        & "30" & vbCrLf & "0" & vbCrLf _
        & "70" & vbCrLf & "1" & vbCrLf _
        & "0" & vbCrLf

        'Note: Line 8 must be added for rectangles in version 2.5 ---

        dxf_corpoEntita += "VERTEX" & vbCrLf _
        & "5" & vbCrLf & NextHandle() & vbCrLf _
        & "8" & vbCrLf & "0" & vbCrLf _
        & "10" & vbCrLf & SX1 & vbCrLf _
        & "20" & vbCrLf & SY1 & vbCrLf _
        & "30" & vbCrLf & SZ1 & vbCrLf _
        & "0" & vbCrLf

        ' The corners go around in the order (X1,Y1), (X2,Y1), (X2,Y2), (X1,Y2). For X1=0, Y1=0,
        ' X2=10, Y2=5 that is (0,0), (10,0), (10,5), (0,5). The first and last corners use Z1 and
        ' the middle two use Z2. Every vertex sits on layer 0 whatever iLayer is.
        dxf_corpoEntita += "VERTEX" & vbCrLf _
        & "5" & vbCrLf & NextHandle() & vbCrLf _
        & "8" & vbCrLf & "0" & vbCrLf _
        & "10" & vbCrLf & SX2 & vbCrLf _
        & "20" & vbCrLf & SY1 & vbCrLf _
        & "30" & vbCrLf & SZ2 & vbCrLf _
        & "0" & vbCrLf

        dxf_corpoEntita += "VERTEX" & vbCrLf _
        & "5" & vbCrLf & NextHandle() & vbCrLf _
        & "8" & vbCrLf & "0" & vbCrLf _
        & "10" & vbCrLf & SX2 & vbCrLf _
        & "20" & vbCrLf & SY2 & vbCrLf _
        & "30" & vbCrLf & SZ2 & vbCrLf _
        & "0" & vbCrLf

        dxf_corpoEntita += "VERTEX" & vbCrLf _
        & "5" & vbCrLf & NextHandle() & vbCrLf _
        & "8" & vbCrLf & "0" & vbCrLf _
        & "10" & vbCrLf & SX1 & vbCrLf _
        & "20" & vbCrLf & SY2 & vbCrLf _
        & "30" & vbCrLf & SZ1 & vbCrLf _
        & "0" & vbCrLf

        ' SEQEND ends the vertex list. Each rectangle takes five handles, so on a fresh writer the
        ' first rectangle uses 1 to 5 and a second one uses 6 to A.
        dxf_corpoEntita += "SEQEND" & vbCrLf & "0" & vbCrLf


        Return True
    End Function

    Private Sub DXF_ShowText(X As Single, Y As Single, eAng As Single, eRad As Single, eText As Object)

    End Sub

    Private Sub DXF_ArrowHead(iRadians As Single, sngX As Single, sngY As Single)
        '<summary>
        'Draws an arrowhead.
        'iRadians is the angle of the arrowhead.
        'sngX,sngY are the relative coordinates.
        '</summary>

    End Sub
End Class
