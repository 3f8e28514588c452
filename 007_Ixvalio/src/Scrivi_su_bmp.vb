' Lays out a multi-page document as a series of JPEG images, drawing text in four preset styles,
' lines, pictures, simple fractions and a footer onto one shared canvas loaded from the support
' folder. The constructor empties the output folder, builds the fonts and margins and prepares
' page 1; callers then draw in sequence while Y_prog tracks the vertical cursor and X_prog the
' right end of the last item. Flowing methods call controllo_pagina before drawing. When the next
' content would pass margine_inf, it saves the canvas as OutputN.jpg, clears it and redraws the
' frame, footer and page number. chiudi must come last to save the final page and release the GDI+
' objects.
Option Explicit On
Option Strict Off
Imports System.Drawing.Drawing2D

Public Class Scrivi_su_bmp

    ''' <summary>
    ''' Selects both the font and the line height (dh_t, dh_p, dh_s, dh_d) used by the text methods;
    ''' the first three styles are bold.
    ''' </summary>
    Public Enum stile
        titolo = 1
        paragrafo = 2
        sottoparagrafo = 3
        descrizione = 4
    End Enum

    ''' <summary>
    ''' Mapped to a stock Pens or Brushes colour in each drawing method; in most methods a value
    ''' outside 1–4 leaves the pen or brush as Nothing.
    ''' </summary>
    Public Enum colore
        nero = 1
        rosso = 2
        blu = 3
        verde = 4
    End Enum


    ''' <summary>
    ''' The single canvas for every page: each page is drawn here, saved, then cleared, so only one
    ''' page is held at a time. It is loaded when the object is created, before the constructor body
    ''' runs.
    ''' </summary>
    Dim LayoutFile As System.Drawing.Image = immagineDaFile(Dir_supporto & "Layoutfile.jpg")
    ''' <summary>
    ''' True when a footer must be redrawn on every new page; flag_pieDiPagComp then chooses the
    ''' composite footer (logo plus four text rows) over the plain LogoFile image.
    ''' </summary>
    Dim flag_pieDiPag As Boolean
    Dim LogoFile As System.Drawing.Image
    Dim l_logo As Short = 381
    ''' <summary>
    ''' Height reserved for the footer below the text area, and also the fixed width given to the
    ''' composite footer logo.
    ''' </summary>
    Dim h_logo As Short = 160
    Dim flag_pieDiPagComp As Boolean
    Dim LogoPiePag As System.Drawing.Image
    Dim strNome, strInd, strNtel, strEM As String
    Dim dispositivo As Graphics
    Dim nomeFileOutput As String
    Dim prefissoNomeFile As String = "Output"
    Dim PF_titolo As Font
    Dim PF_paragrafo As Font
    Dim PF_sottoparagrafo As Font
    Dim PF_descrizione As Font
    ''' <summary>
    ''' Line heights in whole pixels for each style, measured on the canvas; dh_prec holds the one
    ''' used by the last text or spacing call so disegna_linea can measure a length in lines.
    ''' </summary>
    Dim dh_t, dh_p, dh_s, dh_d, dh_prec As Short
    ''' <summary>
    ''' Top-left corner of the text area; every relative x and every page reset starts from here.
    ''' </summary>
    Dim X0, Y0 As Short
    ''' <summary>
    ''' Vertical cursor: the top of the last written line, not the line below it, so callers advance
    ''' by passing No_righe.
    ''' </summary>
    Dim Y_prog As Short
    ''' <summary>
    ''' Right end of the last drawn item, exposed through the x property.
    ''' </summary>
    Dim X_prog As Short
    Dim pagina As Short = 1
    Dim width_, hight_ As Short
    Dim l_doc, h_doc As Short
    Private flag_riquadro As Boolean
    ''' <summary>
    ''' Bottom of the text area (Y0 + h_doc); content reaching past it triggers a page break, and
    ''' the footer starts here.
    ''' </summary>
    Dim margine_inf As Short

    Dim cambiataPag As Boolean = False

    Dim strPag As String
    Dim outDirectory As String

    Public ReadOnly Property YmargineInferiore()
        Get
            YmargineInferiore = margine_inf
        End Get
    End Property
    Public ReadOnly Property XmargineSix()
        Get
            XmargineSix = X0
        End Get
    End Property
    ''' <summary>
    ''' Right edge of the text area, equal to the canvas width minus the right margin.
    ''' </summary>
    Public ReadOnly Property XmargineDx()
        Get
            XmargineDx = X0 + l_doc
        End Get
    End Property

    ''' <summary>
    ''' Deletes every file in dirOut before anything is drawn, so the folder should hold only this
    ''' output. dirOut is joined to file names by plain concatenation, so it needs a trailing
    ''' separator. Only the word_img = False branch creates the fonts, drawing surface and margins
    ''' that every other method uses.
    ''' </summary>
    Sub New(ByVal dirOut As String, ByVal FontName As String, pagLingua As String, ByVal h_titolo As Short, ByVal h_paragrafo As Short, ByVal h_sottoparagrafo As Short, ByVal h_descrizione As Short, ByVal m_sx As Short, ByVal m_su As Short, ByVal m_dx As Short, ByVal m_in As Short, ByVal riquadrato As Boolean, word_img As Boolean, Optional ByVal imgPiede As System.Drawing.Image = Nothing)

        strPag = pagLingua

        outDirectory = dirOut
        cancellaFileDir()


        Dim b = word_img
        If b = False Then
            dispositivo = Graphics.FromImage(LayoutFile)
            PF_titolo = New Font(FontName, h_titolo, FontStyle.Bold)
            PF_paragrafo = New Font(FontName, h_paragrafo, FontStyle.Bold)
            PF_sottoparagrafo = New Font(FontName, h_sottoparagrafo, FontStyle.Bold)
            PF_descrizione = New Font(FontName, h_descrizione)

            ' GetHeight returns a Single; assigning it to a Short rounds it to whole pixels.
            dh_t = PF_titolo.GetHeight(dispositivo)
            dh_p = PF_paragrafo.GetHeight(dispositivo)
            dh_s = PF_sottoparagrafo.GetHeight(dispositivo)
            dh_d = PF_descrizione.GetHeight(dispositivo)


            X0 = m_sx
            Y0 = m_su

            Y_prog = Y0

            width_ = LayoutFile.Width
            hight_ = LayoutFile.Height

            ' Example: a 2480 px wide canvas with 100 px side margins gives l_doc = 2280.
            l_doc = width_ - m_sx - m_dx

            ' Reserves h_logo + 10 px above the bottom margin for the footer. Example: height 3508
            ' with top and bottom margins of 100 gives h_doc = 3508 − 100 − 100 − 160 − 10 = 3138
            ' and margine_inf = 3238.
            h_doc = hight_ - m_su - m_in - h_logo - 10
            margine_inf = Y0 + h_doc

            flag_riquadro = riquadrato

            ' Page 1 is saved as Output1.jpg; controllo_pagina and cambioPagina renumber for later
            ' pages.
            nomeFileOutput = prefissoNomeFile & Format(pagina, "0")


            ' Frame, footer and page number are drawn now for page 1; page breaks repeat the same
            ' three steps on each cleared page.
            If flag_riquadro = True Then riquadra_documento(colore.nero)

            LogoFile = imgPiede

            ' A footer image selects the plain footer mode; componePiePagina can later switch to
            ' the composite one.
            If IsNothing(LogoFile) = False Then
                flag_pieDiPag = True
                flag_pieDiPagComp = False
                scrive_logo_pièPagina()
            Else

            End If
            scrive_numeroPagina(1)
        Else
            If b = True Then

            End If
        End If

    End Sub

    ''' <summary>
    ''' Errors such as a missing folder or a locked file are swallowed, and the loop stops at the
    ''' first file that fails, leaving the rest.
    ''' </summary>
    Sub cancellaFileDir()
        Dim di As New IO.DirectoryInfo(outDirectory)

        Try
            Dim fi As IO.FileInfo
            Dim aryFi As IO.FileInfo() = di.GetFiles()

            For Each fi In aryFi
                fi.Delete()
            Next

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Switches the footer to composite mode and draws it at once on the current page; later pages
    ''' get it again through the page-break routine. The four strings are placed as laid out in
    ''' scrive_logo_pièPagina.
    ''' </summary>
    Sub componePiePagina(ByVal img As System.Drawing.Image, ByVal str1 As String, str2 As String, str3 As String, str4 As String)
        flag_pieDiPagComp = True
        LogoPiePag = img
        strNome = str1
        strInd = str2
        strNtel = str3
        strEM = str4
        flag_pieDiPag = True
        scrive_logo_pièPagina()
    End Sub

    ''' <summary>
    ''' Full canvas size in pixels, not the text area.
    ''' </summary>
    Public ReadOnly Property hight()
        Get
            hight = hight_
        End Get
    End Property


    Public ReadOnly Property width()
        Get
            width = width_
        End Get
    End Property

    ''' <summary>
    ''' Draws a segment in absolute coordinates. When No_righe is given, yb is replaced by Y_prog
    ''' plus that many lines of the last used style, e.g. dh_prec 20, Y_prog 500, No_righe 3 gives
    ''' yb = 560. There is no page check; X_prog moves to xb and Y_prog is unchanged.
    ''' </summary>
    Sub disegna_linea(ByVal TipoColore As colore, ByVal xa As Integer, ByVal ya As Integer, ByVal xb As Integer, ByVal yb As Integer, Optional ByVal No_righe As Integer = -1)
        Dim coloreLinea As Pen = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreLinea = Pens.Black
            Case colore.rosso
                coloreLinea = Pens.Red
            Case colore.blu
                coloreLinea = Pens.Blue
            Case colore.verde
                coloreLinea = Pens.Green
        End Select

        If No_righe <> -1 Then
            yb = Y_prog + dh_prec * No_righe
        End If
        dispositivo.DrawLine(coloreLinea, xa, ya, xb, yb)

        X_prog = xb

    End Sub


    ''' <summary>
    ''' Draws a picture at absolute x, y and returns the size used. With w and h both 0 the image is
    ''' scaled by scala. With only one given, the other keeps the aspect ratio: a 400×200 image with
    ''' h = 100 gives scala 0.5 and w = 200. With both given, the image is stretched to them.
    ''' </summary>
    Function disegna_immagine(ByVal immagine As System.Drawing.Image, ByVal x As Short, ByVal y As Short, ByVal scala As Single _
    , Optional ByVal borda As Boolean = False, Optional ByVal titolo As String = "", Optional ByVal w As Short = 0, Optional ByVal h As Short = 0) As Size

        Try
            If w = 0 And h = 0 Then
                w = immagine.Width * scala
                h = immagine.Height * scala
            Else
                If w = 0 Then
                    scala = h / immagine.Height
                    w = immagine.Width * scala
                End If
                If h = 0 Then
                    scala = w / immagine.Width
                    h = immagine.Height * scala
                End If
            End If

            ' Bottom edge of the picture plus the 5 px frame margin when borda is True (CInt(True)
            ' is −1, hence Math.Abs). If that passes margine_inf the page is turned and the
            ' picture moves to Y0 on the new page, keeping x.
            Dim dx As Short = y + h + Math.Abs(5 * CInt(borda))
            If controllo_pagina(dx) = True Then y = Y0

            If borda = True Then DrawViewFrame(titolo, New RectangleF(x, y, w, h), 5)

            dispositivo.DrawImage(immagine, x, y, w, h)
        Catch

        End Try

        ' Any drawing error is swallowed above, yet the cursors still move past the picture's
        ' area: X_prog to its right edge and Y_prog to its bottom.
        X_prog = x + w
        Y_prog = y + h

        disegna_immagine = New Size(w, h)

    End Function

    ''' <summary>
    ''' Paints a picture at the canvas origin at natural size, with no page check and no cursor
    ''' move; a later page break clears it with the rest of the page.
    ''' </summary>
    Function disegna_immagineSfondo(ByVal immagine As System.Drawing.Image) As Size

        Try
            dispositivo.DrawImage(immagine, 0, 0, immagine.Width, immagine.Height)
        Catch

        End Try

        disegna_immagineSfondo = New Size(immagine.Width, immagine.Height)

    End Function

    ''' <summary>
    ''' Order matters: the gray fill offset by 10 px is drawn first and mostly covered by the white
    ''' fill, leaving a shadow on the right and bottom. The outline and the picture drawn afterwards
    ''' sit on top. The title is centred above the frame in the subparagraph font.
    ''' </summary>
    Private Sub DrawViewFrame(title As String, printRect As RectangleF, marginFromBorder As Integer)

        ' The frame is marginFromBorder px larger than the picture on each side, e.g. a 200×100
        ' picture at (50, 60) with margin 5 gives a 210×110 box at (45, 55).
        Dim rect = New Rectangle(CInt(printRect.X - marginFromBorder), CInt(printRect.Y - marginFromBorder), CInt(printRect.Width + 2 * marginFromBorder), CInt(printRect.Height + 2 * marginFromBorder))
        Dim size = dispositivo.MeasureString(title, PF_sottoparagrafo)
        dispositivo.DrawString(title, PF_sottoparagrafo, Brushes.Black, CSng(rect.Left + rect.Width / 2 - size.Width / 2), rect.Top - size.Height)
        dispositivo.FillRectangle(Brushes.LightGray, rect.Left + 10, rect.Top + 10, rect.Width, rect.Height)
        dispositivo.FillRectangle(Brushes.White, rect)
        Using shadowPen = New Pen(Color.Gray, 1)
            dispositivo.DrawRectangle(shadowPen, rect)
        End Using
    End Sub

    ''' <summary>
    ''' Draws the frame 10 px outside the text area on all four sides, from (X0 − 10, Y0 − 10) to
    ''' (X0 + l_doc + 10, Y0 + h_doc + 10).
    ''' </summary>
    Sub riquadra_documento(ByVal TipoColore As colore)
        Dim coloreLinea As Pen = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreLinea = Pens.Black
            Case colore.rosso
                coloreLinea = Pens.Red
            Case colore.blu
                coloreLinea = Pens.Blue
            Case colore.verde
                coloreLinea = Pens.Green
        End Select


        dispositivo.DrawLine(coloreLinea, X0 - 10, Y0 - 10, X0 + l_doc + 10, Y0 - 10)
        dispositivo.DrawLine(coloreLinea, X0 - 10, Y0 - 10, X0 - 10, Y0 + h_doc + 10)
        dispositivo.DrawLine(coloreLinea, X0 - 10, Y0 + h_doc + 10, X0 + l_doc + 10, Y0 + h_doc + 10)
        dispositivo.DrawLine(coloreLinea, X0 + l_doc + 10, Y0 - 10, X0 + l_doc + 10, Y0 + h_doc + 10)
    End Sub

    ''' <summary>
    ''' Horizontal rule across the full text width at absolute y = ya; the cursors are not changed.
    ''' </summary>
    Sub linea_totale(ByVal TipoColore As colore, ByVal ya As Integer)
        Dim coloreLinea As Pen = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreLinea = Pens.Black
            Case colore.rosso
                coloreLinea = Pens.Red
            Case colore.blu
                coloreLinea = Pens.Blue
            Case colore.verde
                coloreLinea = Pens.Green
        End Select
        dispositivo.DrawLine(coloreLinea, X0, ya, X0 + l_doc, ya)
    End Sub

    ''' <summary>
    ''' x is relative to X0. The page check tests where the bottom of the new line would fall. On a
    ''' break, Y_prog resets to Y0 and the No_righe step then applies from there, so text starts
    ''' No_righe lines below the top. Example: dh 20, Y_prog 3200, margine_inf 3238, No_righe 1
    ''' gives 3240 &gt; 3238, so a new page starts and the text lands at Y0 + 20.
    ''' </summary>
    Sub scrive_stringa(ByVal Stringa As String, ByVal TipoFont As stile, ByVal TipoColore As colore, Optional ByVal x As Short = 0, Optional ByVal No_righe As Single = 0)

        Dim font As Font = Nothing
        Dim dh As Short = 0

        Select Case TipoFont
            Case stile.titolo
                font = PF_titolo
                dh = dh_t
            Case stile.paragrafo
                font = PF_paragrafo
                dh = dh_p
            Case stile.sottoparagrafo
                font = PF_sottoparagrafo
                dh = dh_s
            Case stile.descrizione
                font = PF_descrizione
                dh = dh_d
        End Select

        controllo_pagina(Y_prog + dh * (No_righe + 1))

        Dim coloreCarattere As Brush = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreCarattere = Brushes.Black
            Case colore.rosso
                coloreCarattere = Brushes.Red
            Case colore.blu
                coloreCarattere = Brushes.Blue
            Case colore.verde
                coloreCarattere = Brushes.Green
        End Select


        ' No_righe may be fractional; the product is rounded to a Short. Passing 0 writes over the
        ' line of the previous call.
        Dim spostamento As Short = dh * No_righe
        Y_prog += spostamento
        Dim xx As Short = X0 + x
        dispositivo.DrawString(Stringa, font, coloreCarattere, xx, Y_prog)

        dh_prec = dh
        ' X_prog becomes the measured right end of the text, so a following call can continue
        ' after it through the x property.
        X_prog = xx + dispositivo.MeasureString(Stringa, font).Width


    End Sub

    ''' <summary>
    ''' Splits one string of the form a|b|c|d into four fields and draws them at fixed columns. The
    ''' three lengths are cumulative offsets from xCommento: with X0 100, x 0 and lengths 300, 80,
    ''' 40, the fields start at 100, 400, 480 and 520. A string with fewer than three '|' makes
    ''' Substring throw.
    ''' </summary>
    Sub scrive_stringaDistanziata(ByVal Stringa As String, ByVal lunghezzaCommento As Short, ByVal lunghezzaSimbolo As Short, ByVal lunghezzaSeparatore As Short, ByVal TipoFont As stile, ByVal TipoColore As colore, ByVal x As Short, ByVal No_righe As Single)

        Dim m1 As Short = Stringa.IndexOf("|")
        Dim m2 As Short = Stringa.IndexOf("|", m1 + 1)

        Dim m3 As Short = Stringa.IndexOf("|", m2 + 1)

        Dim commento As String = Stringa.Substring(0, m1)
        Dim Valore As String = Stringa.Substring(m1 + 1, m2 - m1 - 1)
        Dim simbolo As String = Stringa.Substring(m2 + 1, m3 - m2 - 1)
        ' The fourth field runs to the end of the string, so it may itself contain further '|'.
        Dim separatore As String = Stringa.Substring(m3 + 1, Stringa.Length - m3 - 1)

        Dim font As Font = Nothing
        Dim dh As Short


        Select Case TipoFont
            Case stile.titolo
                font = PF_titolo
                dh = dh_t
            Case stile.paragrafo
                font = PF_paragrafo
                dh = dh_p
            Case stile.sottoparagrafo
                font = PF_sottoparagrafo
                dh = dh_s
            Case stile.descrizione
                font = PF_descrizione
                dh = dh_d
        End Select

        controllo_pagina(Y_prog + dh * (No_righe + 1))
        cambiataPag = False

        Dim coloreCarattere As Brush = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreCarattere = Brushes.Black
            Case colore.rosso
                coloreCarattere = Brushes.Red
            Case colore.blu
                coloreCarattere = Brushes.Blue
            Case colore.verde
                coloreCarattere = Brushes.Green
            ' Unlike the other methods, an unknown colour falls back to black here.
            Case Else
                coloreCarattere = Brushes.Black
        End Select


        Dim spostamento As Short = dh * No_righe
        Y_prog += spostamento
        Dim xCommento As Short = X0 + x

        dispositivo.DrawString(commento, font, coloreCarattere, xCommento, Y_prog)
        dispositivo.DrawString(Valore, font, coloreCarattere, xCommento + lunghezzaCommento, Y_prog)
        dispositivo.DrawString(simbolo, font, coloreCarattere, xCommento + lunghezzaCommento + lunghezzaSimbolo, Y_prog)
        dispositivo.DrawString(separatore, font, coloreCarattere, xCommento + lunghezzaCommento + lunghezzaSimbolo + lunghezzaSeparatore, Y_prog)
        dh_prec = dh



        ' X_prog is the end of the last field, measured from that field's column start.
        X_prog = xCommento + lunghezzaCommento + lunghezzaSimbolo + lunghezzaSeparatore + dispositivo.MeasureString(separatore, font).Width

    End Sub

    ''' <summary>
    ''' Draws at absolute canvas coordinates with no page check and without moving either cursor;
    ''' only dh_prec changes. The footer uses it to write below margine_inf.
    ''' </summary>
    Sub scrive_stringa_PosAssoluta(ByVal Stringa As String, ByVal TipoFont As stile, ByVal TipoColore As colore, ByVal x As Short, ByVal y As Single)
        Dim font As Font = Nothing
        Dim dh As Short

        Select Case TipoFont
            Case stile.titolo
                font = PF_titolo
                dh = dh_t
            Case stile.paragrafo
                font = PF_paragrafo
                dh = dh_p
            Case stile.sottoparagrafo
                font = PF_sottoparagrafo
                dh = dh_s
            Case stile.descrizione
                font = PF_descrizione
                dh = dh_d
        End Select

        Dim coloreCarattere As Brush = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreCarattere = Brushes.Black
            Case colore.rosso
                coloreCarattere = Brushes.Red
            Case colore.blu
                coloreCarattere = Brushes.Blue
            Case colore.verde
                coloreCarattere = Brushes.Green
        End Select


        dispositivo.DrawString(Stringa, font, coloreCarattere, x, y)
        dh_prec = dh

    End Sub

    ''' <summary>
    ''' Works like scrive_stringa, then outlines a box Lung_c wide and one line high whose top-left
    ''' corner is the text's top-left. Lung_c is set by the caller and is not matched to the text
    ''' width.
    ''' </summary>
    Sub scrive_stringa_bordata(ByVal Stringa As String, ByVal TipoFont As stile, ByVal TipoColore As colore, ByVal x As Short, ByVal No_righe As Single, ByVal Lung_c As Short, ByVal tipoColore_c As colore)
        Dim font As Font = Nothing
        Dim dh As Short = 0

        Select Case TipoFont
            Case stile.titolo
                font = PF_titolo
                dh = dh_t
            Case stile.paragrafo
                font = PF_paragrafo
                dh = dh_p
            Case stile.sottoparagrafo
                font = PF_sottoparagrafo
                dh = dh_s
            Case stile.descrizione
                font = PF_descrizione
                dh = dh_d
        End Select

        Dim coloreCarattere As Brush = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreCarattere = Brushes.Black
            Case colore.rosso
                coloreCarattere = Brushes.Red
            Case colore.blu
                coloreCarattere = Brushes.Blue
            Case colore.verde
                coloreCarattere = Brushes.Green
        End Select

        ' Page check and cursor step follow the same rule as in scrive_stringa.
        controllo_pagina(Y_prog + dh * (No_righe + 1))
        Dim spostamento As Short = dh * No_righe
        Y_prog += spostamento
        Dim xx As Short = X0 + x
        dispositivo.DrawString(Stringa, font, coloreCarattere, xx, Y_prog)

        Dim coloreLinea As Pen = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreLinea = Pens.Black
            Case colore.rosso
                coloreLinea = Pens.Red
            Case colore.blu
                coloreLinea = Pens.Blue
            Case colore.verde
                coloreLinea = Pens.Green
        End Select
        Dim rec As New Rectangle(xx, Y_prog, Lung_c, dh)
        dispositivo.DrawRectangle(coloreLinea, rec)

        dh_prec = dh

        X_prog = xx + dispositivo.MeasureString(Stringa, font).Width

    End Sub

    ''' <summary>
    ''' Draws a filled, outlined band with the title inside. The band is the font height plus 20 px,
    ''' leaving 10 px above and below the text, and Y_prog moves an extra 20 px before the band.
    ''' Example: font height 30 gives dh 50; with No_righe 1, Y_prog advances 70 and the text sits
    ''' at Y_prog + 10.
    ''' </summary>
    Overloads Sub scrive_titoloParagrafo(ByVal Stringa As String, ByVal TipoFont As Font, ByVal coloreStringa As Brush, ByVal x As Short, ByVal No_righe As Single, ByVal Lung_c As Short, ByVal coloreFondo As Brush, ByVal coloreRettangolo As Pen)
        Dim deltaHeigthRectangle As Single = 20
        Dim dh As Single = TipoFont.GetHeight(dispositivo) + deltaHeigthRectangle

        controllo_pagina(Y_prog + dh * (No_righe + 1))
        Dim spostamento As Short = dh * No_righe
        Y_prog += spostamento + (deltaHeigthRectangle)
        Dim xx As Short = X0 + x

        Dim rec As New Rectangle(xx, Y_prog, Lung_c, dh)
        dispositivo.FillRectangle(coloreFondo, rec)
        dispositivo.DrawRectangle(coloreRettangolo, rec)

        dispositivo.DrawString(Stringa, TipoFont, coloreStringa, xx, Y_prog + deltaHeigthRectangle / 2)

        ' dh_prec keeps the band height, rounded to a Short, so a following disegna_linea with
        ' No_righe counts in band heights.
        dh_prec = dh

        X_prog = xx + dispositivo.MeasureString(Stringa, TipoFont).Width

    End Sub

    ''' <summary>
    ''' Titolo di paragrafo senza riquadro: No_righe righe sotto la posizione corrente, a x dal margine.
    ''' </summary>
    Overloads Sub scrive_titoloParagrafo(ByVal Stringa As String, ByVal TipoFont As Font, ByVal coloreStringa As Brush, ByVal x As Short, ByVal No_righe As Single)
        ' Line height comes from the given font, not from one of the four preset styles.
        Dim dh As Single = TipoFont.GetHeight(dispositivo)

        controllo_pagina(Y_prog + dh * (No_righe + 1))
        Y_prog += dh * No_righe
        Dim xx As Short = X0 + x

        dispositivo.DrawString(Stringa, TipoFont, coloreStringa, xx, Y_prog)

        dh_prec = dh

        X_prog = xx + dispositivo.MeasureString(Stringa, TipoFont).Width

    End Sub

    ''' <summary>
    ''' Lays out a horizontal formula from three parallel arrays read by position from index 1;
    ''' index 0 is never drawn. Where str_su has text, str_su over str_giu forms a fraction.
    ''' Otherwise str_centro supplies a bracket, a raised "²" or plain text on the middle line. Each
    ''' item advances by its width plus 3 px. Neither cursor is moved past the formula, which
    ''' reaches about 1.5 lines below Y_prog.
    ''' </summary>
    Sub scrive_frazione(ByVal str_su() As String, ByVal str_centro() As String, ByVal str_giu() As String, ByVal x As Short, ByVal TipoFont As stile, ByVal TipoColore As colore, ByVal No_righe As Single)
        Dim font As Font = Nothing
        Dim dh As Short

        Select Case TipoFont
            Case stile.titolo
                font = PF_titolo
                dh = dh_t
            Case stile.paragrafo
                font = PF_paragrafo
                dh = dh_p
            Case stile.sottoparagrafo
                font = PF_sottoparagrafo
                dh = dh_s
            Case stile.descrizione
                font = PF_descrizione
                dh = dh_d
        End Select

        Dim coloreCarattere As Brush = Nothing
        Dim coloreLinea As Pen = Nothing

        Select Case TipoColore
            Case colore.nero
                coloreCarattere = Brushes.Black
                coloreLinea = Pens.Black
            Case colore.rosso
                coloreCarattere = Brushes.Red
                coloreLinea = Pens.Red
            Case colore.blu
                coloreCarattere = Brushes.Blue
                coloreLinea = Pens.Blue
            Case colore.verde
                coloreCarattere = Brushes.Green
                coloreLinea = Pens.Green
        End Select

        ' lunghezza ends up as the largest last index among the three arrays. ReDim Preserve pads
        ' the shorter ones with Nothing, which compares equal to "" below, so padded entries are
        ' never drawn as fractions.
        Dim lunghezza As Short = str_su.Length - 1
        If str_giu.Length > lunghezza Then lunghezza = str_giu.Length - 1
        If str_centro.Length > lunghezza Then lunghezza = str_centro.Length - 1
        ReDim Preserve str_su(lunghezza)
        ReDim Preserve str_centro(lunghezza)
        ReDim Preserve str_giu(lunghezza)

        Dim num_righe As Short
        Dim xx, yy As Short
        Dim lung_su, lung_giu, maxL As Single
        Dim misura_font As SizeF
        Dim distanza As Short = 3
        Dim spostamento As Short

        ' A step between 0.1 and 1.7 lines is raised to 1.7 so the numerator, drawn half a line
        ' above Y_prog, clears the previous line; other values, including 0, are used as given.
        ' Example: dh 20 and No_righe 1 give a 34 px step.
        Select Case No_righe
            Case 0.1 To 1.7
                spostamento = dh * 1.7
            Case Else
                spostamento = dh * No_righe
        End Select
        ' Reserves 1.7 lines below the new position for the formula before deciding on a page
        ' break.
        controllo_pagina(Y_prog + spostamento + dh * 1.7)
        Y_prog += spostamento

        xx = X0 + x
        Dim XX0 As Short = xx
        For num_righe = 1 To lunghezza
            If str_su(num_righe) <> "" Then
                misura_font = dispositivo.MeasureString(str_su(num_righe), font)
                lung_su = misura_font.Width
                misura_font = dispositivo.MeasureString(str_giu(num_righe), font)
                lung_giu = misura_font.Width

                If lung_su > lung_giu Then
                    maxL = lung_su
                Else
                    maxL = lung_giu
                End If
                ' The numerator sits half a line above Y_prog and the bar half a line below, with
                ' the denominator hanging from the bar. Both are centred over the wider of the
                ' two: widths 60 and 100 put the numerator 20 px in.
                yy = Y_prog - dh / 2
                xx = XX0 + (maxL - lung_su) / 2
                dispositivo.DrawString(str_su(num_righe), font, coloreCarattere, xx, yy)

                yy = Y_prog + dh / 2
                dispositivo.DrawLine(coloreLinea, XX0, yy, XX0 + maxL, yy)
                xx = XX0 + (maxL - lung_giu) / 2
                dispositivo.DrawString(str_giu(num_righe), font, coloreCarattere, xx, yy)
                XX0 += maxL + distanza
            Else
                ' "(" and ")" are drawn as square brackets 5 px wide and two lines tall, from half
                ' a line above to 1.5 lines below Y_prog, matching the full fraction height.
                If str_centro(num_righe) = "(" Then
                    dispositivo.DrawLine(coloreLinea, XX0, CSng(Y_prog - dh / 2), XX0 + 5, CSng(Y_prog - dh / 2))
                    dispositivo.DrawLine(coloreLinea, XX0, CSng(Y_prog + 1.5 * dh), XX0 + 5, CSng(Y_prog + 1.5 * dh))
                    dispositivo.DrawLine(coloreLinea, XX0, CSng(Y_prog - dh / 2), XX0, CSng(Y_prog + 1.5 * dh))

                    XX0 += 5 + distanza
                ElseIf str_centro(num_righe) = ")" Then
                    dispositivo.DrawLine(coloreLinea, XX0, CSng(Y_prog - dh / 2), XX0 + 5, CSng(Y_prog - dh / 2))
                    dispositivo.DrawLine(coloreLinea, XX0, CSng(Y_prog + 1.5 * dh), XX0 + 5, CSng(Y_prog + 1.5 * dh))
                    dispositivo.DrawLine(coloreLinea, XX0 + 5, CSng(Y_prog - dh / 2), XX0 + 5, CSng(Y_prog + 1.5 * dh))
                    XX0 += 5 + distanza
                ElseIf str_centro(num_righe) = "²" Then
                    misura_font = dispositivo.MeasureString(str_centro(num_righe), font)
                    lung_su = misura_font.Width
                    yy = Y_prog - dh / 2
                    dispositivo.DrawString(str_centro(num_righe), font, coloreCarattere, XX0, yy)
                    XX0 += lung_su + distanza
                Else
                    ' Plain text has its top at Y_prog, so a neighbouring fraction bar at Y_prog +
                    ' dh/2 lines up with its middle.
                    misura_font = dispositivo.MeasureString(str_centro(num_righe), font)
                    lung_su = misura_font.Width
                    yy = Y_prog
                    dispositivo.DrawString(str_centro(num_righe), font, coloreCarattere, XX0, yy)
                    XX0 += lung_su + distanza
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' pos is the lowest y the caller is about to use. Returns True after a break so callers such
    ''' as disegna_immagine can move their own coordinates to Y0. Clearing wipes the whole canvas,
    ''' so anything not redrawn here, including a background, is lost.
    ''' </summary>
    Function controllo_pagina(ByVal pos As Short) As Boolean
        If pos > margine_inf Then
            salvaImmagine(LayoutFile, outDirectory & nomeFileOutput & ".jpg")
            pagina += 1
            nomeFileOutput = prefissoNomeFile & Format(pagina, "0")
            dispositivo.Clear(Color.White)
            Y_prog = Y0
            If flag_riquadro = True Then riquadra_documento(colore.nero)
            If flag_pieDiPag = True Then scrive_logo_pièPagina()
            scrive_numeroPagina(pagina)
            controllo_pagina = True
        Else
            controllo_pagina = False
        End If


    End Function

    ''' <summary>
    ''' Forces a page break with the same steps as controllo_pagina, whatever the cursor position.
    ''' </summary>
    Sub cambioPagina()
        salvaImmagine(LayoutFile, outDirectory & nomeFileOutput & ".jpg")
        pagina += 1
        nomeFileOutput = prefissoNomeFile & Format(pagina, "0")
        dispositivo.Clear(Color.White)
        Y_prog = Y0
        If flag_riquadro = True Then riquadra_documento(colore.nero)
        If flag_pieDiPag = True Then scrive_logo_pièPagina()
        scrive_numeroPagina(pagina)
    End Sub


    ''' <summary>
    ''' Number of the page now on the canvas; after chiudi it equals the number of files written.
    ''' </summary>
    Public ReadOnly Property pagine() As Short
        Get
            pagine = pagina
        End Get
    End Property

    ''' <summary>
    ''' Composite mode draws a rule at margine_inf from X0 to the canvas's right edge. Twenty px
    ''' lower comes the logo, scaled to h_logo (160) px wide with its height in proportion, so a
    ''' 320×200 logo becomes 160×100. The four strings go to its right in rows 50 px apart, the
    ''' fourth 400 px further right on the third row. Plain mode draws LogoFile at natural size, 15
    ''' px below margine_inf and 50 px left of X0.
    ''' </summary>
    Sub scrive_logo_pièPagina()
        If flag_pieDiPagComp = True Then
            Dim xx, yy As Short
            xx = X0
            yy = margine_inf
            disegna_linea(colore.nero, xx, yy, width, yy)
            yy += 20

            Dim dim_img As Size = Me.disegna_immaginePiePagina(LogoPiePag, xx, yy, 1, h_logo, 0)
            xx += dim_img.Width + 20

            scrive_stringa_PosAssoluta(strNome, stile.sottoparagrafo, colore.nero, xx, yy)
            scrive_stringa_PosAssoluta(strInd, stile.descrizione, colore.nero, xx, yy + 50)
            scrive_stringa_PosAssoluta(strNtel, stile.descrizione, colore.nero, xx, yy + 100)
            scrive_stringa_PosAssoluta(strEM, stile.descrizione, colore.nero, xx + 400, yy + 100)
            ' disegna_immaginePiePagina left Y_prog at the logo's bottom, so the cursor is sent
            ' back to the top of the page. X_prog and dh_prec keep the values set by the footer
            ' drawing.
            Y_prog = Y0
        Else
            dispositivo.DrawImage(LogoFile, X0 - 50, Y0 + h_doc + 15, LogoFile.Width, LogoFile.Height)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same sizing rule as disegna_immagine but with no page check and no frame, so it can
    ''' draw inside the footer band. Errors are swallowed and the cursors still move to the image's
    ''' right and bottom edges.
    ''' </summary>
    Public Function disegna_immaginePiePagina(ByVal immagine As System.Drawing.Image, ByVal x As Short, ByVal y As Short, ByVal scala As Single, ByVal w As Short, ByVal h As Short) As Size

        Try
            If w = 0 And h = 0 Then
                w = immagine.Width * scala
                h = immagine.Height * scala
            Else
                If w = 0 Then
                    scala = h / immagine.Height
                    w = immagine.Width * scala
                End If
                If h = 0 Then
                    scala = w / immagine.Width
                    h = immagine.Height * scala
                End If
            End If

            dispositivo.DrawImage(immagine, x, y, w, h)
        Catch

        End Try

        X_prog = x + w
        Y_prog = y + h

        disegna_immaginePiePagina = New Size(w, h)

    End Function

    ''' <summary>
    ''' Writes strPag, a space and the number. Its x is l_doc − 50, measured from the canvas edge
    ''' rather than X0. Its y puts the text's bottom at margine_inf + h_logo, inside the footer
    ''' band: margine_inf 3238, h_logo 160, dh_d 25 gives y 3373.
    ''' </summary>
    Sub scrive_numeroPagina(ByVal pag As Short)
        dispositivo.DrawString(strPag & " " & pag.ToString, PF_descrizione, Brushes.Black, l_doc - 50, margine_inf + h_logo - dh_d)
    End Sub

    ''' <summary>
    ''' Lets callers read or place the vertical cursor directly; a value set here is checked against
    ''' the page bottom only by the next flowing call.
    ''' </summary>
    Public Property y() As Short
        Get
            y = Y_prog
        End Get
        Set(ByVal value As Short)
            Y_prog = value
        End Set
    End Property

    ''' <summary>
    ''' Right end of the last item drawn by a method that updates X_prog.
    ''' </summary>
    Public ReadOnly Property x() As Short
        Get
            x = X_prog
        End Get
    End Property

    ''' <summary>
    ''' Skips blank lines in the description line height, one by default. It may trigger a page
    ''' break, after which the step starts from Y0.
    ''' </summary>
    Sub salta_righe(Optional ByVal No_righe As Single = 1)
        Dim font As Font = PF_descrizione
        Dim dh As Short = dh_d

        controllo_pagina(Y_prog + dh * (No_righe + 1))
        Dim spostamento As Short = dh * No_righe
        Y_prog += spostamento
        dh_prec = dh

    End Sub


    ''' <summary>
    ''' Moves up by description lines but never above Y0; it never returns to an earlier page.
    ''' </summary>
    Sub indietro_righe(ByVal No_righe As Single)
        Dim font As Font = PF_descrizione
        Dim dh As Short = dh_d

        If Y_prog - dh * No_righe < Y0 Then
            Y_prog = Y0
        Else
            Dim spostamento As Short = dh * No_righe
            Y_prog -= spostamento
        End If

        dh_prec = dh

    End Sub

    ''' <summary>
    ''' Saves the page still on the canvas, which no page break has saved yet, then releases the
    ''' canvas, the Graphics and the four fonts; the object cannot draw afterwards.
    ''' </summary>
    Sub chiudi()
        salvaImmagine(LayoutFile, outDirectory & nomeFileOutput & ".jpg")
        LayoutFile.Dispose()
        dispositivo.Dispose()
        PF_titolo.Dispose()
        PF_paragrafo.Dispose()
        PF_sottoparagrafo.Dispose()
        PF_descrizione.Dispose()
    End Sub

End Class
