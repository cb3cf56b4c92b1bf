' Wraps a PDFsharp document so callers can place text, boxes, circles and images on pages in
' points, millimetres, centimetres or inches. Each public drawing call converts its coordinates to
' points with ScaleFrom and stores them in the shared cursor cX/cY. It then hands off to a private
' routine that opens a short-lived XGraphics on currentPage, measures or draws, and disposes it. A
' document must be opened by a file-name constructor and given a page (AddPage or one of its
' wrappers) before anything is measured or drawn; close finishes it. DefaultFont and DefaultBrush
' are shared state set by the SetFont family and used by every text call that is not given its own
' fitted font, while the region at the end maps numeric codes (scale modes, page sizes, OLE
' colours) onto the same methods.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Public Class PDFSharp
    ''' <summary>
    ''' Used by AddPage() only for the first page, when there is no current page to copy size and
    ''' orientation from.
    ''' </summary>
    Private Const DEFAULT_PAGESIZE As PageSize = PageSize.Letter
    Private Const DEFAULT_PAGEORIENTATION As PageOrientation = PageOrientation.Portrait

    ''' <summary>
    ''' Divisors ScaleTo uses to turn internal point values into the caller's unit, e.g. for inches
    ''' 144 / IN1 = 2. ScaleFrom converts the other way through XUnit instead, so a millimetre or
    ''' centimetre round trip can differ in the last decimals.
    ''' </summary>
    Private Const MM1 As Double = 2.83465
    Private Const CM1 As Double = 28.3465
    Private Const IN1 As Double = 72

    ''' <summary>
    ''' The values are distinct bits, but ScaleTo, ScaleFrom and getScaleMode match them one at a
    ''' time, so a combined value matches none of their cases.
    ''' </summary>
    Public Enum Scale 'oh MS, you moron...
        Points = &H1
        Millimeters = &H2
        Centimeters = &H4
        Inches = &H8
    End Enum

    ''' <summary>
    ''' AnchorToFormat turns each single value into the matching XStringFormat; Default or any
    ''' combined value gives XStringFormats.Default.
    ''' </summary>
    Public Enum AnchorPoint
        [Default] = &H0 ''Object is not aligned
        TopLeft = &H1
        CenterLeft = &H2
        BottomLeft = &H4
        TopCenter = &H8
        Center = &H10
        BottomCenter = &H20
        TopRight = &H40
        CenterRight = &H80
        BottomRight = &H100
        BaseLineLeft = &H200
        BaseLineCenter = &H400
        BaseLineRight = &H800
    End Enum

    ''' <summary>
    ''' Nothing until a file-name constructor runs, and Nothing again after close.
    ''' </summary>
    Private pdfDoc As PdfDocument = Nothing
    Private currentPage As PdfPage
    Private filename As String
    Private DefaultFont As XFont
    Private DefaultBrush As XSolidBrush

    ''' <summary>
    ''' Can be changed at any time: cX and cY stay stored in points, so only the unit of later
    ''' arguments and of CurrentX/CurrentY changes.
    ''' </summary>
    Public Property scaleMode As Scale

    ''' <summary>
    ''' Cursor in points shared by all drawing calls. Public methods overwrite it from their
    ''' arguments before drawing, AddPage resets it to 0,0, and ProcessRawY and PrintTextList
    ''' advance it. cPageNum counts pages added since the last ResetPage.
    ''' </summary>
    Private cX As Double, cY As Double, cPageNum As Integer
    ''' <summary>
    ''' Reported in the current scaleMode, e.g. cX = 144 with Scale.Inches gives 2.
    ''' </summary>
    Public ReadOnly Property CurrentX As Double
        Get
            Return ScaleTo(cX)
        End Get
    End Property
    Public ReadOnly Property CurrentY As Double
        Get
            Return ScaleTo(cY)
        End Get
    End Property
    Public ReadOnly Property currentPageNum As Integer
        Get
            Return cPageNum
        End Get
    End Property
    ''' <summary>
    ''' In inches whatever scaleMode is, and -1 while no page exists.
    ''' </summary>
    Public ReadOnly Property Height As Double
        Get
            If currentPage Is Nothing Then
                Return -1
            Else
                Return currentPage.Height.Inch
            End If
        End Get
    End Property

    Private PaperSize As String, PaperOrientation As String
    Private FillStyle As Integer
    'Initialization
    Public Sub New()
        ' Leaves the document, font and brush unset; only the file-name constructors prepare an
        ' object that can draw.
        Me.pdfDoc = Nothing
    End Sub
    Public Sub New(ByRef PdfFile As String)
        Call Initialize(PdfFile, Scale.Points)
    End Sub
    Public Sub New(ByRef PdfFile As String, ByRef scale As Scale)
        Call Initialize(PdfFile, scale)
    End Sub
    ''' <summary>
    ''' Creates the output document for PdfFile, clears the cursor and page count, and sets Arial 10
    ''' regular in black as the text defaults. No page is added here, so one must be added before
    ''' drawing or measuring.
    ''' </summary>
    Private Sub Initialize(ByRef PdfFile As String, ByRef scale As Scale)
        pdfDoc = New PdfDocument(PdfFile)
        filename = PdfFile
        ResetPage()
        DefaultFont = New XFont("Arial", 10, XFontStyle.Regular)
        DefaultBrush = XBrushes.Black
        scaleMode = scale
    End Sub

    'Ending
    Public Sub close()
        If pdfDoc IsNot Nothing Then
            ' A document with no pages gets one default page before closing; after this pdfDoc is
            ' Nothing, so the object cannot draw again.
            If cPageNum = 0 Then AddPage()
            pdfDoc.Close()
        End If
        pdfDoc = Nothing
        ResetPage()
    End Sub
    Private Sub ResetPage()
        currentPage = Nothing
        cPageNum = 0
        cX = 0
        cY = 0
    End Sub

    'Page adding
    Public Sub AddPage()
        ' The first page uses the defaults; later pages copy the current page's size and
        ' orientation, including a page imported from a background document.
        If currentPage Is Nothing Then
            AddPage(DEFAULT_PAGESIZE, DEFAULT_PAGEORIENTATION)
        Else
            With currentPage
                AddPage(.Size, .Orientation)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Numeric codes are translated by ConvertPageSize and ConvertPageOrientation, which fall back
    ''' to Undefined and portrait for unknown codes.
    ''' </summary>
    Public Sub AddPage(ByRef pageSize As Short, ByRef pageOrientation As Short)
        Call AddPage(ConvertPageSize(pageSize), ConvertPageOrientation(pageOrientation))
    End Sub
    Public Sub AddPage(ByRef pageSize As PageSize, ByRef pageOrientation As PageOrientation)
        currentPage = pdfDoc.AddPage
        currentPage.Size = pageSize
        currentPage.Orientation = pageOrientation
        ' Each new page restarts the cursor at the top-left corner.
        cPageNum += 1
        cX = 0
        cY = 0
    End Sub
    Public Sub AddPage(ByRef backgroundDoc As String, ByRef pageIndex As Int32)

        ' Checked first so a missing background fails with its own message before PdfReader is
        ' involved.
        If Not System.IO.File.Exists(backgroundDoc) Then Throw New PdfSharpException("Background pdf document does not exist.")

        Dim bgDoc As PdfDocument = Nothing
        Try
            ' Import mode lets its pages be copied into pdfDoc. pageIndex is zero-based, so an
            ' index equal to Pages.Count is already out of range.
            bgDoc = PdfReader.Open(backgroundDoc, PdfDocumentOpenMode.Import)
            If pageIndex >= bgDoc.Pages.Count Then Throw New IndexOutOfRangeException("Selected page does not exist in background pdf document.")
            ' The page is copied into pdfDoc, so closing bgDoc in Finally leaves the new page in
            ' place; Finally also closes bgDoc when the index check throws.
            currentPage = pdfDoc.AddPage(bgDoc.Pages(pageIndex))
            cPageNum += 1
            cX = 0
            cY = 0
        Finally
            If bgDoc IsNot Nothing Then bgDoc.Close()
        End Try

    End Sub

    'Fonts, fonts, fonts
    Public Sub SetFont(ByRef font As System.Drawing.Font)
        ' Each IIf gives either the style flag or Regular, which is zero, so the Or keeps only the
        ' flags that are set, e.g. bold and underline give Bold Or Underline. The Font's Size is
        ' used as the em size.
        DefaultFont = New XFont(font.FontFamily, font.Size, _
                                (IIf(font.Bold, XFontStyle.Bold, XFontStyle.Regular) Or _
                                 IIf(font.Italic, XFontStyle.Italic, XFontStyle.Regular) Or _
                                 IIf(font.Underline, XFontStyle.Underline, XFontStyle.Regular) Or _
                                 IIf(font.Strikeout, XFontStyle.Strikeout, XFontStyle.Regular)))
    End Sub
    Public Sub SetFont(ByRef font As System.Drawing.Font, ByRef colour As System.Drawing.Color)
        SetFont(font)
        ' The brush colours all later text, not only text in this font.
        DefaultBrush = New XSolidBrush(XColor.FromArgb(colour.ToArgb))
    End Sub
    Public Sub SetFont(FontFamilyName As String, FontSizeEm As Double, FontBold As Boolean, FontItalic As Boolean)
        ' A blank family falls back to Courier New and size 0 to 8. Underline and strikeout are
        ' cleared, and the brush is left unchanged.
        If String.IsNullOrWhiteSpace(FontFamilyName) Then FontFamilyName = "Courier New"
        If 0 = FontSizeEm Then FontSizeEm = 8
        DefaultFont = New XFont(FontFamilyName, FontSizeEm, (IIf(FontBold, XFontStyle.Bold, XFontStyle.Regular) Or IIf(FontItalic, XFontStyle.Italic, XFontStyle.Regular)))
    End Sub
    Public Sub SetfontExtended(ByRef FontFamilyName As String, ByRef FontSizeEm As Short, ByRef FontBold As Boolean, ByRef FontItalic As Boolean, ByRef FontStrikeThru As Boolean, _
                               ByRef FontUnderline As Boolean, ByRef FontColor As System.Drawing.Color)
        ' Same fallbacks as SetFont, but because the parameters are ByRef, the fallback family and
        ' size are written back into the caller's variables.
        If String.IsNullOrWhiteSpace(FontFamilyName) Then FontFamilyName = "Courier New"
        If 0 = FontSizeEm Then FontSizeEm = 8
        DefaultFont = New XFont(FontFamilyName, FontSizeEm, _
                                (IIf(FontBold, XFontStyle.Bold, XFontStyle.Regular) Or _
                                 IIf(FontItalic, XFontStyle.Italic, XFontStyle.Regular) Or _
                                 IIf(FontUnderline, XFontStyle.Underline, XFontStyle.Regular) Or _
                                 IIf(FontStrikeThru, XFontStyle.Strikeout, XFontStyle.Regular)))
        DefaultBrush = New XSolidBrush(XColor.FromArgb(FontColor.ToArgb))
    End Sub

    'Printing to Documents: ' lines follow my format scheme, instead of MS's (i.e. (xstart, ystart, lenX, lenY) rather than (startx, starty, x2, y2)
    Public Function TEXTWIDTH(ByVal text As String) As Double
        ' Measured with DefaultFont in points and converted to scaleMode; it needs a current page
        ' to create the graphics.
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            Return ScaleTo(G.MeasureString(text, DefaultFont).Width)
        End Using
    End Function
    Private Function AnchorToFormat(ByRef a As AnchorPoint) As XStringFormat 'theFormat describes which portion of the string (T, C, L, R) will be placed at the x, y location
        Dim F As XStringFormat
        Select Case a
            Case AnchorPoint.TopLeft : F = XStringFormats.TopLeft
            Case AnchorPoint.CenterLeft : F = XStringFormats.CenterLeft
            Case AnchorPoint.BottomLeft : F = XStringFormats.BottomLeft
            Case AnchorPoint.TopCenter : F = XStringFormats.TopCenter
            Case AnchorPoint.Center : F = XStringFormats.Center
            Case AnchorPoint.BottomCenter : F = XStringFormats.BottomCenter
            Case AnchorPoint.TopRight : F = XStringFormats.TopRight
            Case AnchorPoint.CenterRight : F = XStringFormats.CenterRight
            Case AnchorPoint.BottomRight : F = XStringFormats.BottomRight
            Case AnchorPoint.BaseLineLeft : F = XStringFormats.BaseLineLeft
            Case AnchorPoint.BaseLineCenter : F = XStringFormats.BaseLineCenter
            Case AnchorPoint.BaseLineRight : F = XStringFormats.BaseLineRight
            Case Else : F = XStringFormats.Default
        End Select
        Return F
    End Function
    Private Function ScaleTo(ByVal points As Double) As Double
        Select Case scaleMode
            Case Scale.Points : Return points
            ' Non-point modes are rounded to five decimals.
            Case Scale.Millimeters : Return Math.Round(points / MM1, 5)
            Case Scale.Centimeters : Return Math.Round(points / CM1, 5)
            Case Scale.Inches : Return Math.Round(points / IN1, 5)
            Case Else                 'nothing?
        End Select
    End Function
    ''' <summary>
    ''' Every public method passes its coordinates through here before setting cX/cY. A -1 becomes a
    ''' negative point value in every mode (-72 in inches), which the "negative means measure"
    ''' checks in PrintScaledText depend on.
    ''' </summary>
    Private Function ScaleFrom(ByVal scaledUnit As Double) As Double
        Select Case scaleMode
            Case Scale.Points : Return scaledUnit
            Case Scale.Millimeters : Return XUnit.FromMillimeter(scaledUnit).Point
            Case Scale.Centimeters : Return XUnit.FromCentimeter(scaledUnit).Point
            Case Scale.Inches : Return XUnit.FromInch(scaledUnit).Point
            Case Else                 'nothing?
        End Select
    End Function
    ''' <summary>
    ''' A raw y of exactly -1, tested before scaling, means "next line": the result is cY plus the
    ''' text's height in DefaultFont, e.g. cY 100 and a height of 11.5 give 111.5. The height comes
    ''' from DefaultFont even when the caller will draw with a fitted font.
    ''' </summary>
    Private Function ProcessRawY(ByVal rawY As Double, ByVal text As String) As Double
        If -1 = rawY Then
            Dim sY As Double = cY
            Using G = XGraphics.FromPdfPage(currentPage)
                sY += G.MeasureString(text, DefaultFont).Height
            End Using
            Return sY
        Else : Return ScaleFrom(rawY)
        End If
    End Function
    ''' <summary>
    ''' Works on a copy so the passed font is untouched, and shrinks it one point at a time until
    ''' the text fits width or the size reaches 0. A result of size 0 means nothing fits, and
    ''' callers then skip drawing.
    ''' </summary>
    Private Function ReduceWidthFont(ByVal text As String, ByVal width As Double, ByRef _internalFont As XFont) As XFont
        Dim ReducedFont As New XFont(_internalFont.FontFamily.Name, _internalFont.Size, _internalFont.Style,
                                    _internalFont.PdfOptions)
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)

            While (ReducedFont.Size > 0 And G.MeasureString(text, ReducedFont).Width > width)
                ReducedFont = New XFont(ReducedFont.FontFamily.Name, Math.Max(0, ReducedFont.Size - 1), ReducedFont.Style, _
                                        ReducedFont.PdfOptions)
            End While
        End Using

        Return ReducedFont
    End Function
    ''' <summary>
    ''' Starts from a copy of DefaultFont and grows it in 1pt steps until the text is at least
    ''' height tall. It then steps back 0.1pt at a time until the text is no taller, ending just
    ''' under the target. A height of 0 or less returns the unchanged copy, and DefaultFont itself
    ''' is never replaced.
    ''' </summary>
    Private Function MatchHeightFont(ByVal text As String, ByVal height As Double) As XFont
        Dim MatchFont As New XFont(DefaultFont.FontFamily.Name, DefaultFont.Size, DefaultFont.Style, _
                                   DefaultFont.PdfOptions)
        If 0 >= height Then Return MatchFont

        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            While (G.MeasureString(text, MatchFont).Height < height) '<-- simple but effective way of measuring text for height
                MatchFont = New XFont(MatchFont.FontFamily.Name, MatchFont.Size + 1, MatchFont.Style,
                                      MatchFont.PdfOptions)
            End While
            While (MatchFont.Size > 0 And G.MeasureString(text, MatchFont).Height > height)
                MatchFont = New XFont(MatchFont.FontFamily.Name, MatchFont.Size - 0.1, MatchFont.Style, _
                                      MatchFont.PdfOptions)
            End While
        End Using

        Return MatchFont
    End Function
    ''' <summary>
    ''' Drops characters from the end until the text fits width or is empty, so a long string keeps
    ''' its beginning.
    ''' </summary>
    Private Function TrimTextToWidth(ByVal text As String, ByVal width As Double, ByRef internalFont As XFont) As String
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            Do Until G.MeasureString(text, internalFont).Width <= width Or text.Length <= 0
                text = text.Substring(0, text.Length - 1)
            Loop
        End Using
        Return text
    End Function

    ''' <summary>
    ''' Draws at the current cursor without moving it, so two calls in a row overprint; the x, y
    ''' overload with y = -1 steps down a line.
    ''' </summary>
    Public Sub PrintText(ByRef text As String)
        Call PrintScaledText(text, AnchorPoint.TopLeft)
    End Sub
    ''' <summary>
    ''' A y of -1 continues below the current cursor (see ProcessRawY); x is always absolute.
    ''' </summary>
    Public Sub PrintText(ByRef text As String, ByRef x As Double, ByRef y As Double)
        cX = ScaleFrom(x)
        cY = ProcessRawY(y, text)
        Call PrintScaledText(text, AnchorPoint.TopLeft)
    End Sub
    ''' <summary>
    ''' Here y is always absolute with no -1 handling. lenx sets the box width the anchor aligns
    ''' within, and a negative lenx makes the box as wide as the text.
    ''' </summary>
    Public Sub PrintText(ByRef text As String, ByRef x As Double, ByRef y As Double, ByRef lenx As Double, ByRef anchor As AnchorPoint)
        cX = ScaleFrom(x)
        cY = ScaleFrom(y)
        Call PrintScaledText(text, ScaleFrom(lenx), -1, anchor, DefaultFont)
    End Sub
    ''' <summary>
    ''' The font is fitted to maximumHeight for this call only, and the box is measured with that
    ''' font.
    ''' </summary>
    Public Sub PrintTextH(ByRef text As String, ByVal x As Double, ByVal y As Double, ByVal maximumHeight As Double)
        cX = ScaleFrom(x)
        cY = ProcessRawY(y, text)
        Dim MatchedFont As XFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        Call PrintScaledText(text, -1, -1, AnchorPoint.TopLeft, MatchedFont)
    End Sub
    Public Sub PrintLeftTextReduceFontIfNeeded(ByRef text As String, ByRef x As Double, ByRef x2 As Double, ByRef y As Double)
        Dim ReducedFont As XFont = ReduceWidthFont(text, ScaleFrom(x2 - x), DefaultFont)
        ' Returns before the cursor is touched, so a skipped call leaves cX/cY as they were.
        If 0 = ReducedFont.Size Then Exit Sub 'don't print fonts that small
        cX = ScaleFrom(x)
        cY = ProcessRawY(y, text)
        Call PrintScaledText(text, ScaleFrom(x2 - x), -1, AnchorPoint.TopLeft, ReducedFont)
    End Sub
    Public Sub PrintRightText(ByRef text As String, ByVal rightX As Double, ByVal y As Double)
        ' The box starts one text width left of rightX, e.g. rightX 500pt and a width of 80pt give
        ' cX 420 and a box from 420 to 500. CenterRight keeps the right edge on rightX.
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            cX = ScaleFrom(rightX) - G.MeasureString(text, DefaultFont).Width
        End Using
        cY = ProcessRawY(y, text)
        Call PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, DefaultFont)
    End Sub
    Public Sub PrintRightTextH(ByVal text As String, ByVal rightX As Double, ByVal y As Double, ByVal maximumHeight As Double)
        ' The width is measured with the fitted font, but a -1 line step in ProcessRawY still uses
        ' DefaultFont.
        Dim MatchedFont As XFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            cX = ScaleFrom(rightX) - G.MeasureString(text, MatchedFont).Width
        End Using
        cY = ProcessRawY(y, text)
        Call PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, MatchedFont)
    End Sub
    Public Sub PrintRightTextTrimIfNeeded(ByVal text As String, ByVal leftX As Double, ByVal rightX As Double, ByVal y As Double)
        ' The box spans leftX to rightX; text that is too wide is cut from its end and then
        ' right-aligned inside the box.
        cX = ScaleFrom(leftX)
        cY = ProcessRawY(y, text)
        text = TrimTextToWidth(text, ScaleFrom(rightX) - cX, DefaultFont)
        Call PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, DefaultFont)
    End Sub
    Public Sub PrintRightTextTrimIfNeededH(ByVal text As String, ByVal leftX As Double, ByVal rightX As Double, ByVal y As Double, ByVal maximumHeight As Double)
        ' Fitting the font first makes the trimming measure with the font that is actually drawn.
        Dim MatchedFont As XFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        cX = ScaleFrom(leftX)
        cY = ProcessRawY(y, text)
        text = TrimTextToWidth(text, ScaleFrom(rightX) - cX, MatchedFont)
        Call PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, MatchedFont)
    End Sub
    Public Sub PrintCenteredTextReduceFontIfNeeded(ByRef text As String, ByVal minX As Double, _
                                                   ByVal maxX As Double, ByVal minY As Double)
        ' Box width is maxX - minX and its height is measured from the text. The font is reduced
        ' only if the text is too wide, and the text is centred.
        cX = ScaleFrom(minX)
        cY = ProcessRawY(minY, text)
        Call PrintScaledCenteredReduceFontIfNeeded(text, ScaleFrom(maxX) - cX, -1, DefaultFont)
    End Sub
    Public Sub PrintCenteredTextReduceFontIfNeeded(ByRef text As String, ByVal minX As Double, _
                                                   ByVal maxX As Double, ByVal minY As Double, _
                                                   ByVal maxY As Double)
        ' With maxY the text is also centred vertically between the start y and maxY; if minY is
        ' -1, the box starts below the cursor and maxY is measured against that new cY.
        cX = ScaleFrom(minX)
        cY = ProcessRawY(minY, text)
        Call PrintScaledCenteredReduceFontIfNeeded(text, ScaleFrom(maxX) - cX, ScaleFrom(maxY) - cY, DefaultFont)
    End Sub
    Public Sub PrintCenteredTextReduceFontIfNeededH(ByRef text As String, ByVal minX As Double, _
                                                   ByVal maxX As Double, ByVal minY As Double, ByVal maximumHeight As Double)
        ' Height is fitted first, then the width check may shrink that fitted font further.
        Dim MatchedFont As XFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        cX = ScaleFrom(minX)
        cY = ProcessRawY(minY, text)
        Call PrintScaledCenteredReduceFontIfNeeded(text, ScaleFrom(maxX) - cX, -1, MatchedFont)
    End Sub
    Public Sub PrintParagraph(ByRef text As String, ByRef left As Double, ByRef top As Double)
        Dim lines As New List(Of String)
        ' Splits on each character of Environment.NewLine, so a CR LF pair leaves an empty entry
        ' between lines. PrintTextList skips empty entries without advancing, so blank lines add
        ' no space.
        lines.AddRange(text.Split(Environment.NewLine.ToCharArray))
        cX = ScaleFrom(left)
        cY = ScaleFrom(top)
        ' Wraps at the current page's right and bottom edges.
        Call PrintTextList(lines, -1, -1, False)
    End Sub
    Public Sub PrintParagraph(ByRef text As String, ByRef left As Double, ByRef top As Double, ByVal right As Double, ByVal bottom As Double, ByVal enforceTop As Boolean)
        Dim lines As New List(Of String)
        lines.AddRange(text.Split(Environment.NewLine.ToCharArray))
        cX = ScaleFrom(left)
        cY = ScaleFrom(top)
        ' A -1 for right or bottom, compared before scaling, means the page edge.
        Call PrintTextList(lines, If(-1 = right, -1.0, ScaleFrom(right)), If(-1 = bottom, -1.0, ScaleFrom(bottom)), enforceTop)
    End Sub
    Private Sub PrintScaledText(ByRef text As String, ByRef anchor As AnchorPoint)
        Call PrintScaledText(text, -1, -1, anchor, DefaultFont)
    End Sub
    ''' <summary>
    ''' Any negative width or height is replaced by the text's measured size in internalFont, so -1
    ''' means "fit the text". The colour always comes from DefaultBrush.
    ''' </summary>
    Private Sub PrintScaledText(ByRef text As String, ByVal width As Double, ByVal height As Double, ByVal anchor As AnchorPoint, ByVal internalFont As XFont)
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            If 0 > height Then height = G.MeasureString(text, internalFont).Height
            If 0 > width Then width = G.MeasureString(text, internalFont).Width
            Dim R As New XRect(cX, cY, width, height)
            G.DrawString(text, internalFont, DefaultBrush, R, AnchorToFormat(anchor))
        End Using
    End Sub
    Private Sub PrintScaledCenteredReduceFontIfNeeded(ByRef text As String, ByVal width As Double, ByVal height As Double, ByRef _internalFont As XFont)
        Dim CenterFont As XFont
        ' Only the width is checked; a negative height still falls back to the measured height.
        If 0 > width Then Throw New PdfSharpException(Lt("Cannot center text in a negative space."))
        CenterFont = ReduceWidthFont(text, width, _internalFont)
        If 0 = CenterFont.Size Then Exit Sub 'don't print fonts that small
        Call PrintScaledText(text, width, height, AnchorPoint.Center, CenterFont)
    End Sub
    ''' <summary>
    ''' Like the centred variant but right-aligned within width, and it always starts from
    ''' DefaultFont.
    ''' </summary>
    Private Sub PrintScaledRightReduceFontIfNeeded(ByRef text As String, ByVal width As Double, ByVal height As Double)
        Dim CenterFont As XFont
        If 0 > width Then Throw New PdfSharpException(Lt("Cannot center text in a negative space."))
        CenterFont = ReduceWidthFont(text, width, DefaultFont)
        If 0 = CenterFont.Size Then Exit Sub 'don't print fonts that small
        Call PrintScaledText(text, width, height, AnchorPoint.CenterRight, CenterFont)
    End Sub
    Private Sub PrintTextList(ByRef textLines As List(Of String), ByVal right As Double, ByVal bottom As Double, ByVal enforceTop As Boolean)
        Dim passText As String, i As Integer, tH As XUnit
        ' Kept so that, with enforceTop, each continuation page restarts at the same y as the
        ' first.
        Dim top As Double = cY
        ' -1 means the current page's edge in points.
        If -1 = right Then right = currentPage.Width.Point
        If -1 = bottom Then bottom = currentPage.Height.Point
        If cX >= right Then Throw New InvalidOperationException(Lt("Starting x position is at or exceed the right page margin."))
        If cY >= bottom Then Throw New InvalidOperationException(Lt("Starting y position is at or exceed the bottom page margin."))
        For Each lineOfText In textLines
            Do While lineOfText.Length > 0
                passText = ""
                Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
                    ' A line is broken up only when it is too wide as a whole; otherwise it is
                    ' printed in one piece.
                    If cX + G.MeasureString(lineOfText, DefaultFont).Width > right - cX Then
                        i = 0
                        ' Greedy fill: words are appended while the candidate, measured with a
                        ' leading space, stays narrower than right - cX. The loop stops at the
                        ' first word that does not fit, so later, shorter words are not pulled
                        ' forward. With 250pt available and "alpha beta gamma", where only "alpha
                        ' beta" fits, this pass prints "alpha beta".
                        For Each w In lineOfText.Split({" "c}) 'adds enough words
                            If G.MeasureString(passText & " " & w, DefaultFont).Width < right - cX Then _
                                passText &= IIf(i = 0, "", " ").ToString & w _
                        Else : Exit For
                            i += 1
                        Next
                        ' No whole word fits, so characters are added one by one until the width
                        ' is reached, then the last one is removed.
                        If String.IsNullOrWhiteSpace(passText) Then 'we are in a word longer than width, so just add enough letters'
                            Dim j As Integer = 0
                            While G.MeasureString(passText, DefaultFont).Width < right - cX
                                j += 1
                                passText = lineOfText.Substring(0, j)
                            End While
                            If passText.Length > 0 Then passText = passText.Remove(passText.Length - 1)
                        End If
                    Else : passText = lineOfText 'all words fit
                    End If
                    ' Nothing fits at all; throwing here ends a loop whose remaining text would
                    ' never get shorter.
                    If passText.Length = 0 Then Throw New InvalidOperationException(Lt("Current x position is at or exceed the right page margin."))
                    tH = G.MeasureString(passText, DefaultFont).Height
                End Using
                ' Page break: the new page copies size and orientation, and cX is restored because
                ' AddPage resets it. cY returns to the original top only with enforceTop;
                ' otherwise it stays at 0 from AddPage.
                If cY + tH.Point > bottom Then
                    Dim X = cX
                    AddPage(currentPage.Size, currentPage.Orientation)
                    cX = X
                    If enforceTop Then cY = top
                End If
                Call PrintScaledText(passText, AnchorPoint.TopLeft)
                ' Lines are spaced at 1.5 times the measured text height.
                cY += tH.Point * 1.5
                ' The remainder is trimmed so the break space does not start the next line; in the
                ' example the next pass gets "gamma".
                lineOfText = lineOfText.Substring(passText.Length).Trim
            Loop
        Next
    End Sub

    Public Sub PrintRotatedText(text As String, x As Double, y As Double, rotation As Double)
        cX = ScaleFrom(x)
        cY = ScaleFrom(y)
        Call PrintScaledRotatedText(text, rotation, AnchorPoint.TopLeft, DefaultFont)
    End Sub
    Public Sub PrintRotatedText(text As String, x As Double, y As Double, rotation As Double, anchor As AnchorPoint)
        cX = ScaleFrom(x)
        cY = ScaleFrom(y)
        Call PrintScaledRotatedText(text, rotation, anchor, DefaultFont)
    End Sub
    Public Sub PrintRotatedTextH(text As String, x As Double, y As Double, maximumHeight As Double, rotation As Double)
        Dim MatchedFont As XFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        cX = ScaleFrom(x)
        cY = ScaleFrom(y)
        Call PrintScaledRotatedText(text, rotation, AnchorPoint.TopLeft, MatchedFont)
    End Sub
    ''' <summary>
    ''' The rotation is negated here but not in DrawTransformedImage, so the same value turns text
    ''' and images in opposite directions.
    ''' </summary>
    Private Sub PrintScaledRotatedText(ByRef text As String, ByRef rotation As Double, ByRef anchor As AnchorPoint, ByRef internalFont As XFont)
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            Dim textSize As XSize = G.MeasureString(text, internalFont)
            ' Text is first drawn into a form exactly its own size, so the anchor only positions
            ' it within that form. The graphics are then rotated about cX, cY and the form is
            ' placed with its top-left there, turning the whole block about that corner.
            Dim Template As New XForm(pdfDoc, textSize.Width, textSize.Height)
            Using TG As XGraphics = XGraphics.FromForm(Template)
                TG.DrawString(text, internalFont, DefaultBrush, New XRect(0, 0, textSize.Width, textSize.Height), AnchorToFormat(anchor))
            End Using
            G.RotateAtTransform(-rotation, New XPoint(cX, cY))
            G.DrawImage(Template, cX, cY)
        End Using
    End Sub

    Public Sub LineBox(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef color As System.Drawing.Color)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        ' Outline only: passing Color.Transparent as the fill selects the plain DrawRectangle in
        ' LineBoxScaledPenWidth.
        Call LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), 1, color, System.Drawing.Color.Transparent)
    End Sub
    Public Sub LineBoxFill(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef allColor As System.Drawing.Color)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        ' Border and fill use the same colour.
        Call LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), 1, allColor, allColor)
    End Sub
    Public Sub LineBoxFill(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef color As System.Drawing.Color, ByRef fillColor As System.Drawing.Color)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        Call LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), 1, color, fillColor)
    End Sub
    Public Sub LineBoxPenWidth(ByRef startx As Double, ByRef starty As Double, _
                               ByRef lenX As Double, ByRef lenY As Double, ByRef penWidth As Double, _
                               ByRef color As System.Drawing.Color, ByRef fillColor As System.Drawing.Color)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        ' penWidth is not passed through ScaleFrom; LineBoxScaledPenWidth divides it by 4.
        Call LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), penWidth, color, fillColor)
    End Sub

    Private Sub LineBoxScaledPenWidth(ByRef lenX As Double, ByRef lenY As Double, _
                                      ByRef penWidth As Double, _
                                      ByRef borderColor As System.Drawing.Color, _
                                      ByRef fillColor As System.Drawing.Color)
        ' The pen is a quarter of penWidth, so the width 1 used by LineBox and LineBoxFill gives a
        ' 0.25pt border.
        Dim bColor As New XPen(XColor.FromArgb(borderColor.ToArgb), penWidth / 4)
        Dim fColor As XBrush = New XSolidBrush(XColor.FromArgb(fillColor.ToArgb))
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' System.Drawing.Color equality also compares whether the colour is named, so only
            ' Color.Transparent itself selects the outline-only path; an ARGB-built transparent
            ' colour takes the fill path.
            If (fillColor = System.Drawing.Color.Transparent) Then _
                G.DrawRectangle(bColor, cX, cY, lenX, lenY) _
                          Else : G.DrawRectangle(bColor, fColor, cX, cY, lenX, lenY)
        End Using
    End Sub
    Public Sub AddCircle(ByRef startx As Double, ByRef starty As Double, _
                               ByRef radius As Double, ByRef borderWidth As Double, _
                               ByRef borderColor As System.Drawing.Color, ByVal fillColor As System.Drawing.Color)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        ' startx, starty are the top-left of the bounding square, not the centre; e.g. radius 10
        ' at (50, 50) in points gives a circle centred on (60, 60). borderWidth is unscaled and
        ' halved for the pen.
        Call DrawElipse(ScaleFrom(radius) * 2, ScaleFrom(radius) * 2, borderWidth, borderColor, fillColor)
    End Sub
    Private Sub DrawElipse(ByRef width As Double, ByRef height As Double, _
                           ByRef penWidth As Double, _
                           ByRef borderColor As System.Drawing.Color, _
                           ByRef fillColor As System.Drawing.Color)
        Dim bColor As New XPen(XColor.FromArgb(borderColor.ToArgb), penWidth / 2)
        Dim fColor As XBrush = New XSolidBrush(XColor.FromArgb(fillColor.ToArgb))
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            If (fillColor = System.Drawing.Color.Transparent) Then _
                G.DrawEllipse(bColor, cX, cY, width, height) _
                          Else : G.DrawEllipse(bColor, fColor, cX, cY, width, height)
        End Using
    End Sub

    Public Sub AddImage(ByRef image_pathname As String, ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        ' A missing file is reported by printing a text at startx, starty instead of throwing.
        If Not System.IO.File.Exists(image_pathname) Then
            Call PrintText(Lt("Image file not found"))
        Else
            Using image_stream As System.IO.FileStream = System.IO.File.OpenRead(image_pathname)
                Call DrawImage(image_stream, ScaleFrom(lenX), ScaleFrom(lenY))
            End Using
        End If
    End Sub
    Public Sub AddImage(ByRef image_stream As System.IO.Stream, ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        ' The stream is read but not closed here; the caller keeps ownership.
        Call DrawImage(image_stream, ScaleFrom(lenX), ScaleFrom(lenY))
    End Sub
    Public Sub AddImageRotated(ByRef image_pathname As String, ByRef startx As Double, ByRef starty As Double, ByRef rotation As Double)
        cX = ScaleFrom(startx)
        cY = ScaleFrom(starty)
        Call DrawTransformedImage(image_pathname, rotation)
    End Sub
    Private Sub DrawImage(ByVal image_stream As System.IO.Stream, ByVal lenX As Double, ByVal lenY As Double)
        Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
            Dim image As XImage = XImage.FromStream(image_stream)
            ' lenX and lenY arrive already scaled, so they are compared with ScaleFrom(-1). A -1
            ' for either one in caller units draws the image at its natural size; otherwise it is
            ' stretched to the box.
            If ScaleFrom(-1) = lenX Or ScaleFrom(-1) = lenY Then _
                G.DrawImage(image, cX, cY) _
            Else : G.DrawImage(image, cX, cY, lenX, lenY)
        End Using
    End Sub
    Private Sub DrawTransformedImage(ByRef image_pathname As String, ByRef rotation As Double)
        ' Unlike AddImage, a missing file throws here.
        If Not System.IO.File.Exists(image_pathname) Then Throw New System.IO.IOException(Lt("Image file not found"))
        Using image As XImage = XImage.FromFile(image_pathname)
            ' Natural size in points from pixels and resolution, e.g. 300 pixels at 150 dpi give
            ' 144pt.
            Dim lenX As Double = image.PixelWidth * 72 / image.HorizontalResolution
            Dim lenY As Double = image.PixelHeight * 72 / image.VerticalResolution
            Using G As XGraphics = XGraphics.FromPdfPage(currentPage)
                Dim Template As New XForm(pdfDoc, lenX, lenY)
                Using TG As XGraphics = XGraphics.FromForm(Template)
                    TG.DrawImage(image, 0, 0, lenX, lenY)
                End Using
                ' Rotates about the image's top-left at cX, cY, using rotation as given.
                G.RotateAtTransform(rotation, New XPoint(cX, cY))
                G.DrawImage(Template, cX, cY)
            End Using
        End Using
    End Sub

    Private Function ConvertPageSize(ByRef pageSizeShort As Short) As PageSize
        ' Several codes share a size, and any code not listed returns PageSize.Undefined.
        Select Case pageSizeShort
            Case 1, 2 : Return PageSize.Letter
            Case 3, 17 : Return PageSize.Tabloid
            Case 4 : Return PageSize.Ledger
            Case 5 : Return PageSize.Legal
            Case 6 : Return PageSize.Statement
            Case 7 : Return PageSize.Executive
            Case 8 : Return PageSize.A3
            Case 9, 10 : Return PageSize.A4
            Case 11 : Return PageSize.A5
            Case 12 : Return PageSize.B4
            Case 13 : Return PageSize.B5
            Case 14 : Return PageSize.Folio
            Case 15 : Return PageSize.Quarto
            Case 16 : Return PageSize.Size10x14
            Case Else : Return PageSize.Undefined
        End Select
    End Function
    Private Function ConvertPageOrientation(ByRef pageOrientationShort As Short) As PageOrientation
        ' Any code other than 1 or 2 falls back to portrait.
        Select Case pageOrientationShort
            Case 1 : Return PageOrientation.Portrait
            Case 2 : Return PageOrientation.Landscape
            Case Else : Return DEFAULT_PAGEORIENTATION
        End Select
    End Function

#Region "Functions below are only meant to be used with the QRC Libraries!!"
    Public Sub EndDoc()
        close()
    End Sub

    Public Sub setScaleMode(ByVal _scaleMode As Short)
        ' Only codes 2, 5, 6 and 7 change scaleMode. The listed unsupported codes throw, and any
        ' other value is ignored, leaving the mode unchanged.
        Select Case _scaleMode
            Case 0 : Throw New ArgumentException("PDFSharp does not accept a user defined scale mode.")
            Case 1 : Throw New ArgumentException("PDFSharp does not accept twips as a scale mode.") '"Twips"
            Case 2 : scaleMode = Scale.Points '"Points"
            Case 3 : Throw New ArgumentException("PDFSharp does not accept pixels as a scale mode.")
            Case 4 : Throw New ArgumentException("PDFSharp does not accept characters as a scale mode.")
            Case 5 : scaleMode = Scale.Inches '"Inches"
            Case 6 : scaleMode = Scale.Millimeters '"Millimeters"
            Case 7 : scaleMode = Scale.Centimeters '"Centimeters"
            Case 8 : Throw New ArgumentException("PDFSharp does not accept himetric as a scale mode.")
            Case 9 : Throw New ArgumentException("PDFSharp does not accept container position as a scale mode.")
            Case 10 : Throw New ArgumentException("PDFSharp does not accept container size as a scale mode.")
        End Select
    End Sub
    Public Function getScaleMode() As Short
        ' Inverse of setScaleMode for the four supported modes, so a value read here can be passed
        ' back unchanged.
        Select Case scaleMode
            Case Scale.Centimeters : Return 7
            Case Scale.Inches : Return 5
            Case Scale.Millimeters : Return 6
            Case Scale.Points : Return 2
            Case Else : Return 2 '"Points"
        End Select
    End Function
    Public Sub startPage(ByVal pageSize As Short, ByVal pageOrientation As Short)
        Call AddPage(pageSize, pageOrientation)
    End Sub
    Public Sub newPage()
        Call AddPage()
    End Sub
    Public Sub PrintCenteredReduceFontIfNeeded(ByVal text As String, _
                                               ByVal minX As Double, ByVal maxX As Double, _
                                               ByVal minY As Double, _
                                               ByVal fontFamilyName As String, ByVal fontSize As Short, _
                                               ByVal fontBold As Boolean, ByVal fontItalic As Boolean)
        ' This replaces DefaultFont for all later calls, not only this print; a fontSize of 0
        ' becomes 8.
        Call SetFont(fontFamilyName, fontSize, fontBold, fontItalic)
        Call PrintCenteredTextReduceFontIfNeeded(text, minX, maxX, minY)
    End Sub
    Private Function ColorFromOle(ByVal oleColor As Long) As System.Drawing.Color
        ' Uses the three lowest bytes, in the machine's byte order, as red, green and blue with
        ' full opacity, and ignores the rest. On a little-endian machine &HFF0000 gives bytes 00,
        ' 00, FF, so red 0, green 0, blue 255.
        Dim byteArr As Byte() = System.BitConverter.GetBytes(oleColor)
        Return System.Drawing.Color.FromArgb(255, byteArr(0), byteArr(1), byteArr(2))
    End Function
    Public Sub SetfontExtended(ByVal fontFamilyName As String, ByVal fontSize As Short, ByVal fontBold As Boolean, ByVal fontItalic As Boolean, _
                               ByVal fontStrikeThru As Boolean, ByVal fontUnderline As Boolean, ByVal oleColor As Integer)
        ' The Integer colour widens to Long for ColorFromOle.
        Dim fontColor As System.Drawing.Color = ColorFromOle(oleColor)
        Call SetfontExtended(fontFamilyName, fontSize, fontBold, fontItalic, fontStrikeThru, fontUnderline, fontColor)
    End Sub
    Public Sub LineBox(ByVal startx As Double, ByVal starty As Double, ByVal lenx As Double, ByVal leny As Double, ByVal oleColor As Long)
        Dim color As System.Drawing.Color = ColorFromOle(oleColor)
        Call LineBox(startx, starty, lenx, leny, color)
    End Sub
    Public Sub LineBoxFill(ByVal startx As Double, ByVal starty As Double, ByVal lenx As Double, ByVal leny As Double, ByVal oleColor As Long)
        Dim color As System.Drawing.Color = ColorFromOle(oleColor)
        Call LineBoxFill(startx, starty, lenx, leny, color)
    End Sub
    Public Sub LineBoxPenWidth(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef penWidth As Double, ByRef color As Long, ByRef fillColor As Long)
        Dim lineColor As System.Drawing.Color = ColorFromOle(color)
        Dim fColor As System.Drawing.Color = ColorFromOle(fillColor)
        ' A white fill is mapped to Color.Transparent so LineBoxScaledPenWidth draws only the
        ' outline.
        If fColor.ToArgb = System.Drawing.Color.White.ToArgb Then fColor = System.Drawing.Color.Transparent
        LineBoxPenWidth(startx, starty, lenX, lenY, penWidth, lineColor, fColor)
    End Sub
    Public Sub PrintTextH_Rotate(text As String, x As Double, y As Double, maximumHeight As Double, rotation As String)
        Dim rot As Double
        ' Parsed with the current culture; text that is not a number draws nothing and raises no
        ' error.
        If Double.TryParse(rotation, rot) Then
            Call PrintRotatedTextH(text, x, y, maximumHeight, rot)
        End If
    End Sub
    Public Sub AddImageDPI(picturePath As String, x As Double, y As Double, lenx As Double, leny As Double, ByVal dpi As Integer)
        Dim color As System.Drawing.Color = System.Drawing.Color.Black
        ' A black outline is drawn first, and the image is then drawn over the same box.
        Call LineBox(x, y, lenx, leny, color)
        Call AddImage(picturePath, x, y, lenx, leny)
    End Sub
    Public Sub printRightJustifiedText(text As String, rightX As Double, y As Double)
        Call PrintRightText(text, rightX, y)
    End Sub
    Public Sub printRightJustifiedTextH(text As String, rightX As Double, y As Double, maximumHeight As Double)
        Call PrintRightTextH(text, rightX, y, maximumHeight)
    End Sub
    Public Sub printRightJustifiedTextTrimIfNeededH(text As String, leftx As Double, rightx As Double, y As Double, fontFamilyName As String, fontSize As Double, fontBold As Boolean, fontItalic As Boolean, maximumHeight As Double)
        ' The font set here stays the default for later calls.
        Call SetFont(fontFamilyName, fontSize, fontBold, fontItalic)
        Call PrintRightTextTrimIfNeededH(text, leftx, rightx, y, maximumHeight)
    End Sub
    Public Sub PrintLeftJustifiedReduceFontIfNeeded(text As String, x As Double, x2 As Double, y As Double, fontFamilyName As String, fontSize As Double, fontBold As Boolean, fontItalic As Boolean)
        Call SetFont(fontFamilyName, fontSize, fontBold, fontItalic)
        Call PrintLeftTextReduceFontIfNeeded(text, x, x2, y)
    End Sub

#End Region

End Class
