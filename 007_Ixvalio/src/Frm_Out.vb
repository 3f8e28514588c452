' Displays the output pages as a vertical stack of picture boxes, each loaded from a numbered JPEG
' ("Output1.jpg", "Output2.jpg", …) under the folder given through DirectoryOutput, which must be
' set before Load builds the stack. The user pans the stack with the wheel or by dragging, zooms
' with fixed factors or to the form width, refits it to the window, and prints every page. Mouse
' movement over a page sets pagCorrente, and refitting and zooming keep that page as the anchor.
' WcorrPag and HcorrPag hold the current page size used for restacking. Printing reads the images
' from DirOutputJoint, not DirOut.
Imports System.Drawing.Printing
Public Class Frm_Out

    ''' <summary>
    ''' Mouse position recorded on MouseDown, relative to the pressed box; drag deltas in
    ''' Pbx_MouseMove are measured from it.
    ''' </summary>
    Dim pos_y, pos_x As Short
    ''' <summary>
    ''' True from MouseDown until MouseUp; MouseMove pans only while it is set.
    ''' </summary>
    Dim sposta As Boolean
    Dim pag As Short
    Dim pagMax As Short
    ''' <summary>
    ''' Y at which the first page sits when the stack is at its top; also kept free above the area
    ''' the pages are fitted into.
    ''' </summary>
    Dim posTop As Single = 50
    ''' <summary>
    ''' One box per page; index and Tag both equal the page number minus one.
    ''' </summary>
    Dim pbx_pag() As PictureBox
    Dim distanzaPagine As Short = 20
    ''' <summary>
    ''' One-based page number; it is the anchor that refitting and zooming keep in place.
    ''' </summary>
    Dim pagCorrente As Short
    ''' <summary>
    ''' Current page width; HcorrPag is the matching height, which portaAlTop and portaAlBotton use
    ''' as the stacking step.
    ''' </summary>
    Dim WcorrPag As Single
    Dim HcorrPag As Single
    'property
    Dim DirOut As String

    Public Sub New()
        InitializeComponent()
        'mi assegno le lingue
        Gestione_lingua.associa_Output(Me)
    End Sub

    Private Sub Frm_Out_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Label2.Tag holds the page number shown, so MouseMove rewrites the text only when the
        ' page changes.
        Label2.Tag = 1
        Label2.Text = "01/" & Format(temp_calcolo.pagine_output, "0") & " pag."
        pagMax = temp_calcolo.pagine_output
        pagCorrente = 1

        Dim width As Single = 875
        Dim height As Single = 715


        WcorrPag = width
        HcorrPag = height
        'Creo i pbx
        ReDim Me.pbx_pag(0 To pagMax - 1)

        For a = 0 To pagMax - 1 Step 1
            pbx_pag(a) = New PictureBox
            With pbx_pag(a)
                .Anchor = AnchorStyles.None
                ' Pages are stacked 735 apart (715 height plus 20 gap), e.g. the second page (a =
                ' 1) starts at 50 + 735 = 785.
                .Location = New Point(1, posTop + (height + distanzaPagine) * a)
                .Name = "PictureBox" & a.ToString
                .Size = New System.Drawing.Size(width, height)
                .SizeMode = PictureBoxSizeMode.Zoom
                .TabIndex = a
                .TabStop = False
                .Tag = a
                'Aggiunge i listner al pbx_pag
                AddHandler pbx_pag(a).Paint, AddressOf Pbx_Paint
                AddHandler pbx_pag(a).Click, AddressOf Pbx_Click
                AddHandler pbx_pag(a).MouseMove, AddressOf Pbx_MouseMove
                AddHandler pbx_pag(a).MouseUp, AddressOf Pbx_MouseUp
                AddHandler pbx_pag(a).MouseDown, AddressOf Pbx_MouseDown
                AddHandler pbx_pag(a).MouseWheel, AddressOf Pbx_MouseWheel
                Me.Controls.Add(pbx_pag(a))
                pbx_pag(a).Image = immagineDaFile(DirOut & "Output" & Format(a + 1, "0") & ".jpg")
            End With 'fine pbx_pag(a)
        Next

        ' The argument is only clamped and indexed; the layout is anchored on pagCorrente, which
        ' is 1 here.
        CentraEmisura(0)

        'almavo il focus su un pbx_pag così possiamo scrollare senza cliccare
        pbx_pag(0).Focus()
    End Sub

    ''' <summary>
    ''' Fits a 2100 by 2970 size into the form area below posTop and hands the resulting width and
    ''' height to riposizionaInScala; the empty Catch swallows any failure and leaves the layout
    ''' unchanged.
    ''' </summary>
    Sub CentraEmisura(ByVal i As Short)
        ' Clamps i into 0 to pagMax - 1.
        If i > pagMax - 1 Then i = pagMax - 1 Else If _
        i < 0 Then i = 0
        Try
            With pbx_pag(i)
                Dim dimFInestra As New Rectangle(0, 0, Me.Width, Me.Height - posTop)
                Dim dimPagina As New Size(2100, 2970)
                Dim nuovaDimensione As RectangleF = _
                    StampaJoint.ScaleImageSizeToPrintRect(dimFInestra, dimPagina)
                riposizionaInScala(pagCorrente, _
                                   nuovaDimensione.Width, _
                                   nuovaDimensione.Height)
            End With 'fine pbx_pag(i)
        Catch
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Hide()
    End Sub
    Private Sub Pbx_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        pos_y = e.Y
        pos_x = e.X
        sposta = True
    End Sub

    Public WriteOnly Property DirectoryOutput()
        Set(ByVal value)
            DirOut = value
        End Set
    End Property

    Private Sub Pbx_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim scrollo As Integer
        Dim valore As Short = 20


        ' Rounds the step to a multiple of 20: delta 120 with 3 lines gives 360 / 20 = 18, then
        ' 360; a downward notch gives -360.
        scrollo = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / valore) * valore
        Dim primoPbxTop As Short = pbx_pag(0).Top
        Dim ultimoPbxBottom As Short = (pbx_pag(pagMax - 1).Top + pbx_pag(pagMax - 1).Height)

        ' A positive step moves pages down: shift while the first page stays at or above posTop,
        ' otherwise snap it to posTop; a negative step does the same against the last page's
        ' bottom and the form height, and any other case leaves the pages where they are.
        If scrollo > 0 Then
            Select Case True
                Case primoPbxTop < posTop And primoPbxTop + scrollo <= posTop
                    Call scrolla(scrollo)
                Case primoPbxTop < posTop And primoPbxTop + scrollo >= posTop
                    Call portaAlTop()
                Case primoPbxTop = posTop ' Immagine totalmente dentro il riquadro (in alto)
                    Call portaAlTop()
            End Select
        Else
            Select Case True
                Case ultimoPbxBottom > Me.Height And ultimoPbxBottom + scrollo > Me.Height
                    Call scrolla(scrollo)
                Case ultimoPbxBottom > Me.Height And ultimoPbxBottom + scrollo <= Me.Height
                    Call portaAlBotton()
                Case ultimoPbxBottom = Me.Height ' Immagine totalmente dentro il riquadro (in basso)
                    Call portaAlBotton()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Moves every page by the same amount, so spacing is kept.
    ''' </summary>
    Sub scrolla(ByVal scroll As Single)
        'Sposta tutti gli elementi in su
        For a As Integer = 0 To pagMax - 1 Step 1
            pbx_pag(a).Top += scroll
        Next
    End Sub


    ''' <summary>
    ''' Restacks from posTop with HcorrPag plus 20 per page, e.g. height 715 gives tops 50, 785,
    ''' 1520.
    ''' </summary>
    Sub portaAlTop()
        Dim arrPos(0 To pagMax - 1) As Single

        Dim pos As Single = posTop
        For a As Integer = 0 To pagMax - 1 Step 1
            arrPos(a) = pos + (HcorrPag + distanzaPagine) * a
        Next

        For a As Integer = 0 To pagMax - 1 Step 1
            With pbx_pag(a)
                .Top = arrPos(a)
            End With
        Next
    End Sub

    Sub portaAlBotton()
        Dim arrPos(0 To pagMax - 1) As Single

        ' Counts back from the form height so the last page ends 20 above it: height 900, HcorrPag
        ' 715, two pages gives tops -570 and 165.
        Dim pos As Single = Me.Height
        For a As Integer = pagMax - 1 To 0 Step -1
            arrPos(a) = pos - (HcorrPag + distanzaPagine) * (pagMax - a)
        Next

        For a As Integer = 0 To pagMax - 1 Step 1
            With pbx_pag(a)
                .Top = arrPos(a)
            End With
        Next
    End Sub


    ''' <summary>
    ''' Button1 only hides the form and keeps its state; closing disposes it instead.
    ''' </summary>
    Private Sub Frm_Out_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub Pbx_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Gives the box focus so wheel events reach it without a click.
        sender.Focus()
    End Sub

    Private Sub Pbx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sender.Focus()
    End Sub

    Private Sub Pbx_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'aggiorno il numego pagina
        pagCorrente = sender.tag + 1
        If Label2.Tag <> pagCorrente Then
            Label2.Tag = pagCorrente
            Label2.Text = Format(pagCorrente, "00") & "/" & Format(temp_calcolo.pagine_output, "0") & " pag."
        End If


        If sposta Then
            'gestisco scroll verticale
            Dim scroll As Short = e.Y - pos_y



            Dim primoPbxTop As Short = pbx_pag(0).Top
            Dim ultimoPbxBottom As Short = (pbx_pag(pagMax - 1).Top + pbx_pag(pagMax - 1).Height)


            ' Same vertical rules as the wheel handler, driven by the drag distance instead of a
            ' wheel step.
            Select Case True
                Case scroll > 0
                    Select Case True
                        Case primoPbxTop < posTop And primoPbxTop + scroll <= posTop
                            Call scrolla(scroll)
                        Case primoPbxTop < posTop And primoPbxTop + scroll >= posTop
                            Call portaAlTop()
                        Case primoPbxTop = posTop ' Immagine totalmente dentro il riquadro (in alto)
                            Call portaAlTop()
                    End Select

                Case scroll <= 0
                    Select Case True
                        Case ultimoPbxBottom > Me.Height And ultimoPbxBottom + scroll > Me.Height
                            Call scrolla(scroll)
                        Case ultimoPbxBottom > Me.Height And ultimoPbxBottom + scroll <= Me.Height
                            Call portaAlBotton()
                        Case ultimoPbxBottom = Me.Height ' Immagine totalmente dentro il riquadro (in basso)
                            Call portaAlBotton()
                    End Select
            End Select

            'gestisco scroll ORIZONTALE
            Dim scrollX As Short = e.X - pos_x
            ' All pages share Left and width, so the first page's edges stand for the whole stack.
            Dim primoPbxLeft As Short = pbx_pag(0).Left
            Dim ultimoPbxRight As Short = pbx_pag(0).Right
            Dim bordoSinistro As Short = 0
            Dim bordoDestro As Short = Me.Width

            ' Dragging right shifts pages while their left edge stays left of 0, else portaAlRight
            ' puts it at 0; dragging left keeps the right edge beyond the form width, else
            ' portaAlLeft aligns it with the form's right side.
            Select Case True
                Case scrollX > 0
                    Select Case True

                        Case primoPbxLeft < bordoSinistro And primoPbxLeft + scrollX < bordoSinistro
                            Call scrollaX(scrollX)
                        Case primoPbxLeft < bordoSinistro And primoPbxLeft + scrollX >= bordoSinistro
                            Call portaAlRight()
                        Case primoPbxLeft > bordoSinistro
                            ''''''''''''''''''''''''''''''''''''''''''''nothing
                    End Select

                Case scrollX <= 0
                    Select Case True
                        Case ultimoPbxRight > bordoDestro And ultimoPbxRight + scrollX > bordoDestro
                            Call scrollaX(scrollX)
                        Case ultimoPbxRight > bordoDestro And ultimoPbxRight + scrollX <= bordoDestro
                            Call portaAlLeft()
                        Case ultimoPbxRight < bordoDestro
                            ''''''''''''''''''''''''''''''''''''''''''''nothing
                    End Select
            End Select

        End If
    End Sub

    Sub scrollaX(ByVal scroll As Single)
        For a As Integer = 0 To pagMax - 1 Step 1
            pbx_pag(a).Left += scroll
        Next
    End Sub

    ''' <summary>
    ''' Aligns each page's right edge with the form width.
    ''' </summary>
    Sub portaAlLeft()
        For a As Integer = 0 To pagMax - 1 Step 1
            With pbx_pag(a)
                .Left = Me.Width - pbx_pag(a).Width
            End With
        Next
    End Sub

    ''' <summary>
    ''' Aligns each page's left edge with 0.
    ''' </summary>
    Sub portaAlRight()
        For a As Integer = 0 To pagMax - 1 Step 1
            With pbx_pag(a)
                .Left = 0
            End With
        Next
    End Sub

    Private Sub Pbx_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        sposta = False
    End Sub



    'scala di zoom
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim scala As Single

        ' Zoom-in factor; Button5 uses 0.8888889, about 1 / 1.125, so one step out roughly undoes
        ' one step in.
        scala = 1.125

        Call scalaPer(scala)

    End Sub


    Sub scalaPer(ByVal scala As Single)
        Dim posY As Single, posX As Single

        ' Width and Height are integers, so each scaled size is rounded, e.g. 715 × 1.125 =
        ' 804.375 becomes 804.
        HcorrPag *= scala
        WcorrPag *= scala

        ' The first page is offset so the current page keeps its old top and the others are
        ' restacked around it; X uses the new width so pages stay centred.
        posY = pbx_pag(pagCorrente - 1).Top
        posX = (Me.Width - pbx_pag(pagCorrente - 1).Width * scala) / 2

        ' The current page keeps its top: page 3 at top 100 with height 715 and scale 1.125 puts
        ' page 1 at 100 - (804 + 20) × 2 = -1548.
        Dim posYinizPag0 As Single = posY - (CInt(pbx_pag(0).Height * scala) + distanzaPagine) * (pagCorrente - 1)
        Dim posXinizPag0 As Single = posX

        With pbx_pag(0)
            .Width *= scala
            .Height *= scala
            .Top = posYinizPag0
            .Left = posXinizPag0
        End With


        For i As Integer = 1 To pagMax - 1
            With pbx_pag(i)
                .Width *= scala
                .Height *= scala
                ' Each later page follows the previous box's Bottom, so the gap stays 20 after
                ' rounding.
                .Top = pbx_pag(i - 1).Bottom + distanzaPagine
                .Left = posXinizPag0
            End With
        Next

    End Sub

    ''' <summary>
    ''' Sets every page to W by h, puts page pagina at posTop and centres the stack horizontally;
    ''' page 2 with h = 700 puts page 1 at -(720) + 50 = -670 and page 2 at 50.
    ''' </summary>
    Sub riposizionaInScala(ByVal pagina As Short, ByVal W As Single, ByVal h As Single)
        WcorrPag = W
        HcorrPag = h

        Dim arrPos(0 To pagMax - 1) As Single

        Dim pos As Single = -(h + distanzaPagine) * (pagina - 1) + posTop
        For a As Integer = 0 To pagMax - 1 Step 1
            arrPos(a) = pos + (h + distanzaPagine) * a
        Next

        Dim dX As Single = (Me.Width - W) / 2

        For a As Integer = 0 To pagMax - 1 Step 1
            With pbx_pag(a)
                .Width = W
                .Height = h
                .Top = arrPos(a)
                .Left = dX
            End With
        Next

    End Sub
    ''' <summary>
    ''' Reloads one page's image from file; pagina is one-based.
    ''' </summary>
    Public Sub settaPagina(ByVal pagina As Short)
        pbx_pag(pagina - 1).Image = immagineDaFile(DirOut & "Output" & Format(pagina, "0") & ".jpg")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Cancel or Abort ends here; otherwise only the chosen printer name is copied to
        ' PrintDocument1.
        Select Case PrintDialog1.ShowDialog()
            Case DialogResult.Cancel, DialogResult.Abort
                Exit Sub
        End Select

        PrintDocument1.PrinterSettings.PrinterName = PrintDialog1.PrinterSettings.PrinterName

        PrintDocument1.Print()

    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Static, so the page counter survives between PrintPage calls; resetting it to 1 after
        ' the last page lets the next Print start again at page 1.
        Static i As Short = 1

        Dim height As Int32
        Dim width As Int32
        ' margine sinistro e superiore
        Dim marginX, marginY As Int32

        ' Printable area is the paper size minus the margins; width and height are swapped when
        ' printing landscape.
        With PrintDocument1.DefaultPageSettings
            height = .PaperSize.Height - .Margins.Top - _
                            .Margins.Bottom
            width = .PaperSize.Width - .Margins.Left - _
                            .Margins.Right
            marginX = .Margins.Left
            marginY = .Margins.Top
        End With

        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim tmp As Int32 = height
            height = width
            width = tmp
        End If

        Dim img As Bitmap = DirectCast(immagineDaFile(DirOutputJoint & "Output" & Format(i, "0") & ".jpg"), Bitmap)
        ' la pagina intera, in scala dentro i margini
        e.Graphics.DrawImage(img, StampaJoint.ScaleImageSizeToPrintRect(New Rectangle(marginX, marginY, width, height), img.Size))


        If i < temp_calcolo.pagine_output Then
            i += 1
            e.HasMorePages = True
        Else
            i = 1
            e.HasMorePages = False
        End If

        ' Each page's bitmap is disposed once drawn, so only one is held at a time.
        img.Dispose()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim scala As Single

        scala = 0.8888889

        Call scalaPer(scala)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim scala As Single

        ' Scales the page to the form width, e.g. form 1000 with WcorrPag 875 gives about 1.143.
        scala = Me.Width / WcorrPag

        Call scalaPer(scala)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Refits the pages to the window, keeping the current page at the top.
        CentraEmisura(pagCorrente)
    End Sub

    Private Sub Frm_Out_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Refits on every resize so the pages follow the new window size.
        CentraEmisura(pagCorrente)
    End Sub


End Class
