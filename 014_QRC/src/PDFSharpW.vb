Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf.IO
Imports System.IO

''' <summary>
''' Library designed to emulate ReportLab's PDFGEN library for use in ClickOnce deployment.
''' The library uses PDFsharp.
''' </summary>
Public Class PDFSharpW
    Implements IDisposable

    ' Measurement unit constants
    Private Const MM1 As Double = 2.83465 '1MM = 2.83465 Points
    ''' <summary>
    ''' 1 cm is 72 / 2.54 points and 1 mm is 72 / 25.4 points. These constants are used only when
    ''' converting points back to the current units.
    ''' </summary>
    Private Const CM1 As Double = 28.3465 '1CM = 28.3465 Points
    Private Const IN1 As Double = 72 '1 inch = 72 Points

    ' Default PDFwriter values
    Private Const DEFAULT_PAGESIZE As Global.PdfSharp.PageSize = PageSize.Letter
    Private Const DEFAULT_PAGEORIENTATION As PageOrientation = PageOrientation.Portrait

    ' Required objects to recreate ReportLab's PDFGen library
    Public Property MARGINVERT As Double
    Public Property MARGINHORZ As Double
    Public ReadOnly Property PDFDoc As Global.PdfSharp.Pdf.PdfDocument
    Private currentPage As Global.PdfSharp.Pdf.PdfPage
    Public ReadOnly Property Filename As String
    Private DefaultFont As Global.PdfSharp.Drawing.XFont
    Private DefaultBrush As Global.PdfSharp.Drawing.XSolidBrush
    Public Property ScaleMode As Scale

    ''' <summary>
    ''' Anchor points based on the ReportLab library (not to be confused with XStringFormat values for the anchor point)
    ''' </summary>
    Public Enum AnchorPoint As Integer
        ''' <summary>
        ''' The values are distinct bits, but AnchorToFormat accepts only a single value.
        ''' </summary>
        [Default] = 0
        TopLeft = 1
        CenterLeft = 2
        BottomLeft = 4
        TopCenter = 8
        Center = 16
        BottomCenter = 32
        TopRight = 64
        CenterRight = 128
        BottomRight = 256
        BaseLineLeft = 512
        BaseLineCenter = 1024
        BaseLineRight = 2048
    End Enum

    ''' <summary>
    ''' Each member is used on its own, never combined.
    ''' </summary>
    Public Enum Scale As Byte
        Points = 1
        Millimeters = 2
        Centimeters = 4
        Inches = 8
    End Enum

    ''                                REQUIRED COMPATIBLE LIBRARY ITEMS

    ' Required fields to access metdata of the library
    Private cX As Double
    Private cY As Double
    Private nextY As Double
    Private cPageNum As Integer
    Private PaperSize As String
    Private PaperOrientation As String
    Private FillStyle As Integer
    Public ReadOnly FONT_Arial As String = Le("Arial")
    Public ReadOnly FONT_Courier_News As String = Le("Courier New")
    Public ReadOnly FONT_Helvetica As String = Le("Helvetica")

    ''                                  REQUIRED COMPATIBLE PROPERTIES

    Public ReadOnly Property CurrentX As Double
        Get
            ' cX is kept in points; the getter converts it to the current units.
            Return ScaleTo(cX)
        End Get
    End Property

    ''' <summary>
    ''' The argument is converted to points from the current units and is not changed, despite
    ''' ByRef.
    ''' </summary>
    Public Sub SetCurrentX(ByRef val_Renamed As Double)
        cX = ScaleFrom(val_Renamed)
    End Sub

    Public ReadOnly Property CurrentY As Double
        Get
            Return ScaleTo(cY)
        End Get
    End Property

    Public Sub SetCurrentY(ByRef val_Renamed As Double)
        cY = ScaleFrom(val_Renamed)
    End Sub

    Public ReadOnly Property CurrentPageNum As Integer
        Get
            Return cPageNum
        End Get
    End Property

    Public ReadOnly Property Height As Double
        Get
            ' -1 means no current page. It is also returned when ScaleMode matches no member.
            If currentPage Is Nothing Then Return -1
            Select Case ScaleMode
                Case Scale.Points : Return _
                    currentPage.Height.Point
                Case Scale.Millimeters : Return _
                    currentPage.Height.Millimeter
                Case Scale.Centimeters : Return _
                    currentPage.Height.Centimeter
                Case Scale.Inches : Return _
                    currentPage.Height.Inch
            End Select
            Return -1
        End Get
    End Property

    Public ReadOnly Property PageWidth As Double
        Get
            If currentPage Is Nothing Then Return -1
            Select Case ScaleMode
                Case Scale.Points : Return _
                    currentPage.Width.Point
                Case Scale.Millimeters : Return _
                    currentPage.Width.Millimeter
                Case Scale.Centimeters : Return _
                    currentPage.Width.Centimeter
                Case Scale.Inches : Return _
                    currentPage.Width.Inch
            End Select
            Return -1
        End Get
    End Property


    ''                                    CONSTRUCTOR METHODS


    ''' <summary>
    ''' Library designed to emulate ReportLab's PDFGEN library for use in ClickOnce deployment.
    ''' The library uses PDFsharp.
    ''' </summary>
    Public Sub New()
        ' This constructor creates no document and leaves ScaleMode at 0, so page and drawing
        ' calls need one of the constructors that take a file.
        _PDFDoc = Nothing
    End Sub

    ''' <summary>
    ''' Library designed to emulate ReportLab's PDFGEN library for use in ClickOnce deployment.
    ''' The library uses PDFsharp.
    ''' </summary>
    ''' <param name="PdfFile"></param>
    Public Sub New(ByRef PdfFile As String)
        Initialize(PdfFile, Scale.Points)
    End Sub

    ''' <summary>
    ''' Library designed to emulate ReportLab's PDFGEN library for use in ClickOnce deployment.
    ''' The library uses PDFsharp.
    ''' </summary>
    ''' <param name="PdfFile"></param>
    ''' <param name="scale">Enumerated value for PDFSharpW.Scale.Points, PDFSharpW.Scale.Millimeters, PDFSharpW.Scale.Centimeters or PDFSharpW.Scale.Inches.</param>
    Public Sub New(ByRef PdfFile As String, ByRef scale As Scale)
        Initialize(PdfFile, scale)
    End Sub


    ''                                    INITIALIZITION METHODS


    Private Sub Initialize(ByRef PdfFile As String, ByRef scale As Scale)
        ' A PdfDocument built with a file name is written to that file when it is closed.
        _PDFDoc = New Global.PdfSharp.Pdf.PdfDocument(PdfFile)
        _Filename = PdfFile
        ' Page state is reset before ScaleMode is set. No page exists until AddPage is called.
        ResetPage()
        DefaultFont = New Global.PdfSharp.Drawing.XFont("Arial", 10, XFontStyle.Regular)
        DefaultBrush = Global.PdfSharp.Drawing.XBrushes.Black
        ScaleMode = scale
        MARGINHORZ = 0
        MARGINVERT = 0
    End Sub

    Public Sub Close()
        If Me.PDFDoc IsNot Nothing Then
            ' A document with no pages cannot be saved, so Close adds one blank page first.
            If cPageNum = 0 Then AddPage()
            PDFDoc.Close()
        End If
        _PDFDoc = Nothing
        ' After Close, PDFDoc is Nothing, so pages and drawing need a new instance. A repeated
        ' Close skips the document and only resets the page state.
        ResetPage()
    End Sub

    Private Sub ResetPage()
        currentPage = Nothing
        cPageNum = 0
        cX = 0
        cY = 0
        nextY = 0
    End Sub


    ''                                      NEW PAGE METHODS


    ''' <summary>
    ''' Add a page with the default page parameters: Letter and portrait orientation
    ''' </summary>
    Public Sub AddPage()
        ' With no page yet, Letter portrait is used. Otherwise the new page copies the current
        ' page's size and orientation.
        If currentPage Is Nothing Then
            AddPage(DEFAULT_PAGESIZE, DEFAULT_PAGEORIENTATION)
        Else
            AddPage(currentPage.Size, currentPage.Orientation)
        End If
    End Sub

    ''' <summary>
    ''' Add a page by specificing the page size (A4, Letter etc) and page orientation
    ''' </summary>
    ''' <param name="pageSize">The pagesize (e.g. A4, Letter)</param>
    ''' <param name="pageOrientation">Page orientation by enumerated value e.g. Portrait or Landscape</param>
    Public Sub AddPageNeedsConversion(ByRef pageSize As Short, ByRef pageOrientation As Short)
        AddPage(ConvertPageSize(pageSize), ConvertPageOrientation(pageOrientation))
    End Sub

    ''' <summary>
    ''' Add a page by specificing the page size (A4, Letter etc) and page orientation
    ''' </summary>
    ''' <param name="pageSize">The pagesize (e.g. A4, Letter)</param>
    ''' <param name="pageOrientation">Page orientation by enumerated value e.g. Portrait or Landscape</param>
    Public Sub AddPage(ByRef pageSize As Global.PdfSharp.PageSize, ByRef pageOrientation As Global.PdfSharp.PageOrientation)
        currentPage = PDFDoc.AddPage
        currentPage.Size = pageSize
        currentPage.Orientation = pageOrientation
        cPageNum += 1
        ' Margins are held in points, so the start position of each page is in points regardless
        ' of ScaleMode.
        cX = MARGINHORZ
        cY = MARGINVERT
        nextY = 0
    End Sub

    ''' <summary>
    ''' Using a PDF document as the backgound, add the indexed page (the first page commences at 1, not zero)
    ''' </summary>
    ''' <param name="backgroundDoc">The full pathname for the background doocument</param>
    ''' <param name="pageIndex">Indexed page within the background pdf document (this starts at 1)</param>
    Public Function AddPage(ByRef backgroundDoc As String, ByRef pageIndex As Integer) As Boolean
        If Not File.Exists(backgroundDoc) Then Throw New PdfSharpException("Background pdf document does not exist.")
        ' Pages can only be copied from a document opened in Import mode.
        Using document As Global.PdfSharp.Pdf.PdfDocument = PdfReader.Open(backgroundDoc, PdfDocumentOpenMode.Import)
            Try
                ' pageIndex is 1-based; pageIndex 1 reads Pages(0). The method returns True or
                ' throws, never False.
                If pageIndex > document.Pages.Count Then Throw New IndexOutOfRangeException("Selected page does not exist in background pdf document.")
                ' The page added is a copy inside this document, and it becomes the current page
                ' for later drawing.
                currentPage = PDFDoc.AddPage(document.Pages(pageIndex - 1))
                cPageNum += 1
                cX = MARGINHORZ
                cY = MARGINVERT
                nextY = 0
                Return True
            Finally
                document.Close()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Given a full pathname to a PDF document, that document is appended to the exisiting
    ''' document being crreated with PDFSharpW
    ''' </summary>
    ''' <param name="PDFFileToBeAppended">Full pathname of the PDF document to be appended.</param>
    Public Sub AppendPDF(ByRef PDFFileToBeAppended As String)
        If Not File.Exists(PDFFileToBeAppended) Then Throw New PdfSharpException("PDF file does not exist.")
        Dim document As Global.PdfSharp.Pdf.PdfDocument = Nothing
        Dim indx As Integer = 0
        Try
            document = PdfReader.Open(PDFFileToBeAppended, PdfDocumentOpenMode.Import)
            ' Every page is appended in order, cPageNum counts each one, and the last appended
            ' page becomes the current page.
            While indx < document.Pages.Count
                currentPage = PDFDoc.AddPage(document.Pages(indx))
                cPageNum += 1
                cX = MARGINHORZ
                cY = MARGINVERT
                nextY = 0
                indx += 1
            End While
        Finally
            document.Close()
        End Try
    End Sub


    ''                                      FONT METHODS


    ''' <summary>
    ''' Using the system parameters for a reference font, the font of the current operation will be set.
    ''' </summary>
    ''' <param name="font">Reference font (see System.Drawing.Font).</param>
    Public Sub SetFont(ByRef font As System.Drawing.Font)
        Dim tmpStyle As XFontStyle = New XFontStyle()
        If font.Bold Then tmpStyle = XFontStyle.Bold
        If font.Italic Then tmpStyle = tmpStyle Or XFontStyle.Italic
        If font.Strikeout Then tmpStyle = tmpStyle Or XFontStyle.Strikeout
        ' Underline replaces every style set above instead of being combined with them.
        If font.Underline Then tmpStyle = XFontStyle.Underline
        DefaultFont = New Global.PdfSharp.Drawing.XFont(font.FontFamily, font.Size, tmpStyle)
    End Sub

    ''' <summary>
    ''' Only the style is taken from sourceFont; the family and size come from the other arguments.
    ''' </summary>
    Private Sub SetFont(ByRef sourceFont As System.Drawing.Font, ByRef fontFamilyName As String, ByRef fontSizeEm As Double)
        DefaultFont = New Global.PdfSharp.Drawing.XFont(fontFamilyName, fontSizeEm, sourceFont.Style)
    End Sub

    ''' <summary>
    ''' FontStyle enumeration is in several libraries (authored by Microsoft). Therefore it's easier to obtain the 
    ''' font parameters (font Family name, Font size in ems, bold, italic, strikeout and underline are Boolean values)
    ''' That is, provide the values individually. Once ascertained, the default font on the PDFwriter will be set.
    ''' </summary>
    ''' <param name="FontFamilyName">Font Family Name (e.g. "Arial", "Courier New"). If given a nullstring, Courier New is used.</param>
    ''' <param name="FontSizeEm">Font Size in ems - if zero given, a default size of 8 is used</param>
    ''' <param name="FontBold">Is the font to be bolded</param>
    ''' <param name="FontItalic">Is the font to be italic</param>
    Public Sub SetFont(FontFamilyName As String, FontSizeEm As Double,
                       Optional FontBold As Boolean = False, Optional FontItalic As Boolean = False)
        ' A blank name falls back to Courier New and a size of exactly zero to 8. A negative size
        ' is passed through unchanged.
        If String.IsNullOrWhiteSpace(FontFamilyName) Then FontFamilyName = "Courier New"
        If 0 = FontSizeEm Then FontSizeEm = 8
        ' Only the exact name "ARIALBD" takes this branch. It uses the Arial family, and boldness
        ' still comes from FontBold, so FontBold False gives regular Arial.
        If FontFamilyName = "ARIALBD" Then
            Dim style As FontStyle = Nothing
            If FontBold Then style = FontStyle.Bold
            If FontItalic Then style = style Or FontStyle.Italic
            Dim arialFamily As FontFamily = New FontFamily("Arial")
            DefaultFont = CType(New Font(arialFamily, CType(FontSizeEm, Single), style, GraphicsUnit.World), XFont)
        Else
            Dim style As XFontStyle = Nothing
            If FontBold Then style = XFontStyle.Bold
            If FontItalic Then style = style Or XFontStyle.Italic
            DefaultFont = New Global.PdfSharp.Drawing.XFont(FontFamilyName, FontSizeEm, style)
        End If
    End Sub

    ''' <summary>
    ''' A basic set font method was not available in the ReportLab library, rather it had a expanded set font method.
    ''' </summary>
    ''' <param name="fontFamilyName">Font Family Name (e.g. "Arial", "Courier New"). If given a nullstring, Courier New is used.</param>
    ''' <param name="fontSizeEm">Font Size in ems - if zero given, a default size of 8 is used</param>
    ''' <param name="fontBold">Is the font to be bolded</param>
    ''' <param name="fontItalic">Is the font to be italic</param>
    ''' <param name="fontStrikeout">Is the font to be struck out</param>
    ''' <param name="fontUnderline">Is the font to be underlined (replaces the other styles)</param>
    ''' <param name="fontColor">System.Drawing.Color for the font</param>
    Public Sub SetfontExtended(ByRef FontFamilyName As String, ByRef FontSizeEm As Double,
                       ByRef FontBold As Boolean, ByRef FontItalic As Boolean, ByRef FontStrikeout As Boolean,
                       ByRef FontUnderline As Boolean, ByRef FontColor As System.Drawing.Color)
        If String.IsNullOrWhiteSpace(FontFamilyName) Then FontFamilyName = "Courier New"
        If 0 = FontSizeEm Then FontSizeEm = 8
        If FontFamilyName = "ARIALBD" Then
            Dim tmpStyle As FontStyle = Nothing
            If FontBold Then tmpStyle = FontStyle.Bold
            If FontItalic Then tmpStyle = tmpStyle Or FontStyle.Italic
            If FontStrikeout Then tmpStyle = tmpStyle Or FontStyle.Strikeout
            If FontUnderline Then tmpStyle = FontStyle.Underline
            Dim arialFamily As FontFamily = New FontFamily("Arial")
            DefaultFont = CType(New Font(arialFamily, CType(FontSizeEm, Single), tmpStyle, GraphicsUnit.World), XFont)
        Else
            Dim tmpStyle As XFontStyle = Nothing
            If FontBold Then tmpStyle = XFontStyle.Bold
            If FontItalic Then tmpStyle = tmpStyle Or XFontStyle.Italic
            If FontStrikeout Then tmpStyle = tmpStyle Or XFontStyle.Strikeout
            If FontUnderline Then tmpStyle = XFontStyle.Underline
            DefaultFont = New Global.PdfSharp.Drawing.XFont(FontFamilyName, FontSizeEm, tmpStyle)
        End If
        ' The brush colour applies to all later text until the next SetfontExtended call. SetFont
        ' does not change it.
        DefaultBrush = New XSolidBrush(Global.PdfSharp.Drawing.XColor.FromArgb(FontColor.ToArgb))
    End Sub

    ''                                      TEXT DIMENSION METHODS

    ''' <summary>
    ''' Get the width of the text given the current font
    ''' </summary>
    ''' <param name="text">string size to be calculated</param>
    ''' <returns>width of string in present units</returns>
    Public Function TEXTWIDTH(ByVal text As String) As Double
        ' Measuring needs a current page, and each call opens and disposes its own XGraphics on
        ' it.
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' The width is returned in the current ScaleMode units.
            Return ScaleTo(g.MeasureString(text, DefaultFont).Width)
        End Using
    End Function

    ''' <summary>
    ''' Get the height of the text given the current font
    ''' </summary>
    ''' <param name="text">string size to be calculated</param>
    ''' <returns>height of string in present units</returns>
    Public Function TEXTHEIGHT(ByVal text As String) As Double
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            Return ScaleTo(g.MeasureString(text, DefaultFont).Height)
        End Using
    End Function

    Public Function GetFontSize() As Single
        ' The size is in points whatever ScaleMode is.
        Return CType(DefaultFont.Size, Single)
    End Function


    ''                                   PARAGRAPH PLACEMENT METHODS


    Private Function AnchorToFormat(ByRef a As AnchorPoint) As XStringFormat
        ' The Default value, and any value combining several flags, matches no case and falls to
        ' XStringFormats.Default.
        Select Case a
            Case AnchorPoint.TopLeft : Return Global.PdfSharp.Drawing.XStringFormats.TopLeft
            Case AnchorPoint.CenterLeft : Return Global.PdfSharp.Drawing.XStringFormats.CenterLeft
            Case AnchorPoint.BottomLeft : Return Global.PdfSharp.Drawing.XStringFormats.BottomLeft
            Case AnchorPoint.TopCenter : Return Global.PdfSharp.Drawing.XStringFormats.TopCenter
            Case AnchorPoint.Center : Return Global.PdfSharp.Drawing.XStringFormats.Center
            Case AnchorPoint.BottomCenter : Return Global.PdfSharp.Drawing.XStringFormats.BottomCenter
            Case AnchorPoint.TopRight : Return Global.PdfSharp.Drawing.XStringFormats.TopRight
            Case AnchorPoint.CenterRight : Return Global.PdfSharp.Drawing.XStringFormats.CenterRight
            Case AnchorPoint.BottomRight : Return Global.PdfSharp.Drawing.XStringFormats.BottomRight
            Case AnchorPoint.BaseLineLeft : Return Global.PdfSharp.Drawing.XStringFormats.BaseLineLeft
            Case AnchorPoint.BaseLineCenter : Return Global.PdfSharp.Drawing.XStringFormats.BaseLineCenter
            Case AnchorPoint.BaseLineRight : Return Global.PdfSharp.Drawing.XStringFormats.BaseLineRight
        End Select
        Return Global.PdfSharp.Drawing.XStringFormats.Default
    End Function

    ''' <summary>
    ''' Given a value in points, the value is scaled to the present measurement units currently in use
    ''' </summary>
    ''' <param name="points">Value in units of points (1/72 of an inch)</param>
    ''' <returns></returns>
    Private Function ScaleTo(ByVal points As Double) As Double
        Return ScaleTo(points, ScaleMode)
    End Function

    ''' <summary>
    ''' Scale a given value to convert it into the value that matches one of the enumerated scales.
    ''' </summary>
    ''' <param name="value">The size based in units (e.g. points) to be scaled.</param>
    ''' <param name="scaleValue">Enumerated value that specifies the scale (e.g. mm, in, pt).</param>
    ''' <returns>Measured value given a desired scale</returns>
    Private Function ScaleTo(ByVal value As Double, scaleValue As Scale) As Double
        Select Case scaleValue
            Case Scale.Points : Return _
                value
            Case Scale.Millimeters : Return _
                Math.Round(value / MM1, 5)
            Case Scale.Centimeters : Return _
                Math.Round(value / CM1, 5)
            Case Scale.Inches : Return _
                Math.Round(value / IN1, 5)
        End Select
        ' A ScaleMode that matches no member, such as 0 after the parameterless constructor,
        ' leaves values unchanged, so it behaves as points.
        Return value
    End Function

    ''' <summary>
    ''' Scale a given value from the current unit mode to return its value in units of points.
    ''' </summary>
    ''' <param name="scaledUnit">Value with the current present units.</param>
    ''' <returns>Value returned as a point size.</returns>
    Private Function ScaleFrom(ByVal scaledUnit As Double) As Double
        Select Case ScaleMode
            Case Scale.Points : Return _
                scaledUnit
            Case Scale.Millimeters : Return _
                CType(XUnit.FromMillimeter(scaledUnit), Double)
            Case Scale.Centimeters : Return _
                CType(XUnit.FromCentimeter(scaledUnit), Double)
            Case Scale.Inches : Return _
                CType(XUnit.FromInch(scaledUnit), Double)
        End Select
        Return scaledUnit
    End Function

    ''' <summary>
    ''' First checks to see if rawY is set to a value of negative one. If so, the value is 
    ''' set to nextY (the position below the last printed text). If not, the value of rawY is scaled from the present units.
    ''' </summary>
    ''' <param name="rawY">Y coordinate (which could be negative one)</param>
    ''' <returns></returns>
    Private Function ProcessRawY(ByVal rawY As Double) As Double
        ' -1 is a sentinel meaning "continue below the last printed text". nextY is already in
        ' points and is not scaled. Because of this, a real coordinate of -1 in the current units
        ' cannot be requested through ProcessRawY.
        If -1 = rawY Then Return nextY
        Return ScaleFrom(rawY)
    End Function

    ''' <summary>
    ''' Compare the width of the text with the desired target. If greater, reduce the font size iteratively (in a step of points) until
    ''' the desired width is accomodated.
    ''' </summary>
    ''' <param name="text">String that will be compared to the desired width</param>
    ''' <param name="width">The horizontal size of the bounding box</param>
    ''' <param name="_internalFont">The font to be referened against the bounding box when reducing.</param>
    ''' <returns></returns>
    Private Function ReduceWidthFont(ByVal text As String, ByVal width As Double, ByRef _internalFont As Global.PdfSharp.Drawing.XFont) As Global.PdfSharp.Drawing.XFont
        'Warn: no line-wrap when text exceeds maximum length, so we may reduce font size as long as 
        'it hasn't reach zero.
        Dim textFont As Global.PdfSharp.Drawing.XFont = New Global.PdfSharp.Drawing.XFont(_internalFont.FontFamily.Name(), _internalFont.Size(), _internalFont.Style(), _internalFont.PdfOptions())
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' The size drops 1 point at a time. For example, a 10 pt font whose text needs 7 pt
            ' tries 10, 9, 8 and 7. The loop also stops once the size is no longer positive, which
            ' happens when width is zero or negative. VB And does not short-circuit, so the text
            ' is measured even at that size.
            While textFont.Size > 0 And g.MeasureString(text, textFont).Width > width
                textFont = New Global.PdfSharp.Drawing.XFont(textFont.FontFamily.Name(), Math.Max(0, textFont.Size - 1), textFont.Style(), textFont.PdfOptions())
            End While
        End Using
        Return textFont
    End Function

    ''' <summary>
    ''' Compare the height of the text with the desired target. If less, the font size is increased in a step of a point
    ''' (1/72") until the height exceeds the target. Then the font size is decreased until the target height is met.
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="height"></param>
    ''' <returns></returns>
    Private Function MatchHeightFont(ByVal text As String, ByVal height As Double) As Global.PdfSharp.Drawing.XFont
        'Warn: no line-wrap when text exceeds maximum length, so we may reduce font size as long as 
        'it hasn't reach zero.
        Dim TScurrentFont As Global.PdfSharp.Drawing.XFont = New Global.PdfSharp.Drawing.XFont(DefaultFont.FontFamily.Name, DefaultFont.Size, DefaultFont.Style, DefaultFont.PdfOptions)
        ' A non-positive target keeps a copy of the default font unchanged.
        If 0 >= height Then Return TScurrentFont
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' The size first grows in 1-point steps until the text is at least as tall as the
            ' target, then shrinks in 0.1-point steps until it fits. For example, if 12 pt
            ' measures just under the target, it grows to 13 pt and then steps back by tenths.
            While g.MeasureString(text, TScurrentFont).Height < height
                TScurrentFont = New Global.PdfSharp.Drawing.XFont(TScurrentFont.FontFamily.Name(), TScurrentFont.Size + 1, TScurrentFont.Style(), TScurrentFont.PdfOptions())
            End While
            While TScurrentFont.Size > 0 And g.MeasureString(text, TScurrentFont).Height > height
                TScurrentFont = New Global.PdfSharp.Drawing.XFont(TScurrentFont.FontFamily.Name, TScurrentFont.Size - 0.1, TScurrentFont.Style, TScurrentFont.PdfOptions)
            End While
        End Using
        Return TScurrentFont
    End Function

    ''' <summary>
    ''' For the given text, characters are removed from the end until the remaining characters are less than the width.
    ''' </summary>
    ''' <param name="text">Input text of arbitrary length</param>
    ''' <param name="width">Bounding width</param>
    ''' <param name="internalFont">Reference font used in comparison to obtain the string width.</param>
    ''' <returns></returns>
    Private Function TrimTextToWidth(ByVal text As String, ByVal width As Double, ByRef internalFont As Global.PdfSharp.Drawing.XFont) As String
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' Characters are removed one at a time from the end. If even one character is too
            ' wide, the result is the empty string. And does not short-circuit, so the empty
            ' string is measured too.
            While g.MeasureString(text, internalFont).Width > width And text.Length > 0
                text = text.Substring(0, text.Length - 1)
            End While
        End Using
        Return text
    End Function

    ''' <summary>
    ''' Given a text that is an arbitray length, the text is printed at the current respective X and Y coordinates.
    ''' The default anchor point is set to be the dupper left corner of the string of text.
    ''' </summary>
    ''' <param name="text">String to be printed</param>
    Public Sub PrintText(ByRef text As String)
        PrintScaledText(text, AnchorPoint.TopLeft)
    End Sub

    ''' <summary>
    ''' Given a text that is an arbitray length, the text is printed at the given X and Y coordinate.
    ''' The default anchor point is set to be the dupper left corner of the string of text.
    ''' </summary>
    ''' <param name="text">String to be printed</param>
    ''' <param name="x">The X coordinate of the desired start location</param>
    ''' <param name="y">The Y coordinate of the desired start location</param>
    Public Sub PrintText(ByRef text As String, ByRef x As Double, ByRef y As Double)
        cX = CType(ScaleFrom(x), Double)
        cY = CType(ProcessRawY(y), Double)
        PrintScaledText(text, AnchorPoint.TopLeft)
    End Sub

    Public Sub PrintText(ByRef text As String, ByRef x As Double, ByRef y As Double, ByRef lenx As Double, ByRef anchor As AnchorPoint)
        cX = CType(ScaleFrom(x), Double)
        ' Unlike the other PrintText overloads, y goes through ScaleFrom rather than ProcessRawY.
        ' Here -1 is a real coordinate, not "continue below".
        cY = CType(ScaleFrom(y), Double)
        ' lenx is the box width in current units. The height is measured from the text.
        PrintScaledText(text, ScaleFrom(lenx), -1, anchor, DefaultFont)
    End Sub

    Public Sub PrintTextH(ByRef text As String, x As Double, y As Double, maximumHeight As Double)
        cX = CType(ScaleFrom(x), Double)
        cY = CType(ProcessRawY(y), Double)
        Dim currentFont As Global.PdfSharp.Drawing.XFont
        currentFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        PrintScaledText(text, -1, -1, AnchorPoint.TopLeft, currentFont)
    End Sub

    Public Sub PrintLeftTextReduceFontIfNeeded(ByRef text As String, ByRef x As Double, ByRef x2 As Double, ByRef y As Double)
        Dim currentFont As Global.PdfSharp.Drawing.XFont
        currentFont = ReduceWidthFont(text, ScaleFrom(x2 - x), DefaultFont)
        ' When the font shrinks to zero nothing is printed, and cX and cY keep their earlier
        ' values.
        If currentFont.Size = 0 Then Exit Sub
        cX = CType(ScaleFrom(x), Double)
        cY = CType(ProcessRawY(y), Double)
        PrintScaledText(text, ScaleFrom(x2 - x), -1, AnchorPoint.TopLeft, currentFont)
    End Sub

    Public Sub PrintRightText(ByRef text As String, rightX As Double, y As Double)
        'e.g. usage (right boundary is 2.75")
        'test1.PrintRightText("This is a very long sentence",2.75,15)
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' cX becomes the left edge of the text. The box from cX to rightX is exactly the text
            ' width, so CenterRight ends the text at rightX. For example, rightX 198 pt and a text
            ' 50 pt wide give cX 148.
            cX = CType(ScaleFrom(rightX), Double) - g.MeasureString(text, DefaultFont).Width
        End Using
        cY = CType(ProcessRawY(y), Double)
        ' The box height equals the text height, so vertical centring places the text as if from
        ' the top.
        PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, DefaultFont)
    End Sub

    Public Sub PrintRightTextH(ByVal text As String, rightX As Double, y As Double, maximumHeight As Double)
        'e.g. usage (maximum height is .2cm)
        'test1.PrintRightTextH("This is a very long sentence", 2.75, 15, 0.2)
        Dim currentFont As Global.PdfSharp.Drawing.XFont
        currentFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            cX = CType(ScaleFrom(rightX), Double) - g.MeasureString(text, currentFont).Width
        End Using
        cY = ProcessRawY(y)
        PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, currentFont)
    End Sub

    Public Sub PrintRightTextTrimIfNeeded(ByVal text As String, leftX As Double, rightX As Double, y As Double)
        'e.g. usage (the width available is 2.75-1.5 inches)
        'test1.PrintRightTextTrimIfNeeded(longText, 1.5, 2.75, 15)
        cX = CType(ScaleFrom(leftX), Double)
        cY = CType(ProcessRawY(y), Double)
        ' The text is trimmed to the width between leftX and rightX, then drawn ending at rightX.
        text = TrimTextToWidth(text, ScaleFrom(rightX) - cX, DefaultFont)
        PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, DefaultFont)
    End Sub

    Public Sub PrintRightTextTrimIfNeededH(ByVal text As String, leftX As Double, rightX As Double, y As Double, maximumHeight As Double)
        Dim currentFont As Global.PdfSharp.Drawing.XFont
        ' The height-matched font is chosen first, so trimming measures with that font.
        currentFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        cX = CType(ScaleFrom(leftX), Double)
        cY = CType(ProcessRawY(y), Double)
        text = TrimTextToWidth(text, ScaleFrom(rightX) - cX, currentFont)
        PrintScaledText(text, ScaleFrom(rightX) - cX, -1, AnchorPoint.CenterRight, currentFont)
    End Sub

    ''' <summary>
    ''' Simulating PDFGEN's method of centering text, this is a truncated version of the method (see below).
    ''' </summary>
    ''' <param name="text">String to be centered</param>
    ''' <param name="minX">Minimum X value (we presume the out it defined in terms of X)</param>
    ''' <param name="maxX">Maximum X value</param>
    ''' <param name="minY">Minimum Y value</param>
    Public Sub PrintCenteredTextReduceFontIfNeeded(ByRef text As String, minX As Double, maxX As Double, minY As Double)
        cX = CType(ScaleFrom(minX), Double)
        cY = CType(ProcessRawY(minY), Double)
        ' Height -1 means the box is the measured text height. The text is centred between minX
        ' and maxX.
        PrintScaledCenteredReduceFontIfNeeded(text, ScaleFrom(maxX) - cX, -1, DefaultFont)
    End Sub

    ''' <summary>
    ''' Simulating PDFGEN's method of centering text, a string of text is given which falls into the boundary set by the minimum (x,y)
    ''' and maximum (x,y) boundaries. If the overall length of the text exceeds that of the given width, the font is reduced (which is different
    ''' than the ReportLab behavior which considered the height for reducing the text.). This is the complete method or version of the print text
    ''' </summary>
    ''' <param name="text">String to be centered</param>
    ''' <param name="minX">Minimum X value (we presume the out it defined in terms of X)</param>
    ''' <param name="maxX">Maximum X value</param>
    ''' <param name="minY">Minimum Y value</param>
    ''' <param name="maxY">Maximum Y value</param>
    Public Sub PrintCenteredTextReduceFontIfNeeded(ByRef text As String, minX As Double, maxX As Double, minY As Double, maxY As Double)
        cX = CType(ScaleFrom(minX), Double)
        cY = CType(ProcessRawY(minY), Double)
        ' If minY is -1, cY is nextY in points while maxY is still scaled from the current units.
        ' The height is their difference.
        PrintScaledCenteredReduceFontIfNeeded(text, ScaleFrom(maxX) - cX, ScaleFrom(maxY) - cY, DefaultFont)
    End Sub

    Public Sub PrintCenteredTextReduceFontIfNeededH(ByRef text As String, minX As Double, maxX As Double, minY As Double, maximumHeight As Double)
        Dim currentFont As Global.PdfSharp.Drawing.XFont
        currentFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        cX = CType(ScaleFrom(minX), Double)
        cY = CType(ProcessRawY(minY), Double)
        PrintScaledCenteredReduceFontIfNeeded(text, ScaleFrom(maxX) - cX, -1, currentFont)
    End Sub

    Public Sub PrintParagraph(ByRef text As String, ByRef left As Double, ByRef top As Double)
        Dim textLines As List(Of String) = New List(Of String)
        ' Only Environment.NewLine (CR LF) splits lines. A lone line feed stays inside a line.
        textLines.AddRange(Split(text, System.Environment.NewLine))
        cX = CType(ScaleFrom(left), Double)
        ' top is scaled directly, so -1 does not continue below earlier text here.
        cY = CType(ScaleFrom(top), Double)
        'Scan line for a carriage return, then place into a list for processing
        PrintTextList(textLines, -1, -1, False)
    End Sub

    Public Sub PrintParagraph(text As String, left As Double, top As Double, horizontalMargin As Double, verticalMargin As Double)
        Dim textLines As List(Of String) = New List(Of String)
        textLines.AddRange(Split(text, System.Environment.NewLine))
        cX = CType(ScaleFrom(left), Double)
        cY = CType(ScaleFrom(top), Double)
        ' These margins stay in force for later pages and later paragraphs, and they replace any
        ' margins set before.
        MARGINHORZ = ScaleFrom(horizontalMargin)
        MARGINVERT = ScaleFrom(verticalMargin)
        'Scan line for a carriage return, then place into a list for processing
        PrintTextList(textLines, -1, -1, False)
    End Sub

    Public Sub PrintParagraph(ByRef text As String, ByRef left As Double, ByRef top As Double,
                              right As Double, bottom As Double, enforceTop As Boolean)
        Dim textLines As List(Of String) = New List(Of String)
        textLines.AddRange(Split(text, System.Environment.NewLine))
        cX = CType(ScaleFrom(left), Double)
        cY = CType(ScaleFrom(top), Double)
        PrintTextList(textLines, ScaleFrom(right), ScaleFrom(bottom), enforceTop)
    End Sub

    Private Sub PrintScaledText(ByRef text As String, ByRef anchor As AnchorPoint)
        PrintScaledText(text, -1, -1, anchor, DefaultFont)
    End Sub

    Private Sub PrintScaledText(ByRef text As String, width As Double, height As Double, anchor As AnchorPoint, internalFont As Global.PdfSharp.Drawing.XFont)
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' A negative width or height means "measure the text". The box is then exactly the
            ' text size, so the anchor has no spare room to move it.
            If 0 > height Then height = g.MeasureString(text, internalFont).Height
            If 0 > width Then width = g.MeasureString(text, internalFont).Width
            ' nextY is set to 1.5 line heights below the top of this text, in points. For example,
            ' cY 100 and height 12 give nextY 118. Every text print updates it, including centred
            ' and right-aligned text.
            nextY = CType(cY + (height * 1.5), Double)
            Dim pt As Global.PdfSharp.Drawing.XRect = New Global.PdfSharp.Drawing.XRect(cX, cY, width, height)
            Dim sf As XStringFormat = AnchorToFormat(anchor)
            g.DrawString(text, internalFont, DefaultBrush, pt, sf)
        End Using
    End Sub

    Private Sub PrintScaledCenteredReduceFontIfNeeded(ByRef text As String, width As Double, height As Double, ByRef _internalFont As Global.PdfSharp.Drawing.XFont)
        ' A negative width throws. A zero width shrinks the font until nothing is printed.
        If 0 > width Then Throw New PdfSharpException(Lt("Cannot center text in a negative space."))
        Dim textFont As Global.PdfSharp.Drawing.XFont = ReduceWidthFont(text, width, _internalFont)
        If textFont.Size = 0 Then Exit Sub
        PrintScaledText(text, width, height, AnchorPoint.Center, textFont)
    End Sub

    Private Sub PrintScaledRightReduceFontIfNeeded(ByRef text As String, width As Double, height As Double)
        If 0 > width Then Throw New PdfSharpException(Lt("Cannot center text in a negative space."))
        Dim textFont As Global.PdfSharp.Drawing.XFont = ReduceWidthFont(text, width, DefaultFont)
        If textFont.Size = 0 Then Exit Sub
        PrintScaledText(text, width, height, AnchorPoint.CenterRight, textFont)
    End Sub

    ''' <summary>
    ''' Process a list of string of text in respect to a given boundary. If the text exceeds the boundary, then the text is wrapped to 
    ''' a new line until all of the text is processed.
    ''' </summary>
    ''' <param name="textLines">List of string (if any contains a new line break, then it was reconstructed as a new list item)</param>
    ''' <param name="right">Right most boundary</param>
    ''' <param name="bottom">Bottom most boundary</param>
    ''' <param name="enforceTop">If true, the Y coordinate is reset to the starting Y position when a new page begins. 
    ''' Otherwise, false preserves the relation of the text from the bottom of the present page.</param>
    Private Sub PrintTextList(ByRef textLines As List(Of String), right As Double, bottom As Double, enforceTop As Boolean)
        ' right and bottom are absolute coordinates in points, not widths. For example, on Letter
        ' (612 × 792 pt) with 36 pt margins the defaults are 540 and 720.
        If -1 = right Then right = currentPage.Width.Point - (MARGINHORZ * 2) '(page.Width - (2 * margin))
        If -1 = bottom Then bottom = currentPage.Height.Point - (MARGINVERT * 2) '(page.Bottom - (2 * margin))
        ' The start point is pulled inside the margins before the bounds are checked.
        If cY < MARGINVERT Then cY = MARGINVERT
        If cX < MARGINHORZ Then cX = MARGINHORZ
        Dim tmpString As String
        Dim indx As Integer
        Dim lineheight As XUnit
        Dim ypos As Double
        If cX >= right Then Throw New InvalidOperationException(Lt("Starting x position is at or exceed the right page margin."))
        If cY >= bottom Then Throw New InvalidOperationException(Lt("Starting y position is at or exceed the bottom page margin."))
        ' The original top is kept so enforceTop can restore it on each new page.
        ypos = CType(cY, Double)
        For Each item As String In textLines
            While item.Length > 0
                tmpString = String.Empty
                Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
                    ' The fit test compares cX plus the text width against right minus cX, so the
                    ' room allowed shrinks by twice the start x. For example, with cX 72 and right
                    ' 540 a line is split once it is wider than 396 points.
                    If cX + g.MeasureString(item, DefaultFont).Width > right - cX Then
                        For Each word As String In item.Split(Chr(32))
                            If g.MeasureString(tmpString & Chr(32) & word, DefaultFont).Width < right - cX Then
                                ' Consecutive spaces give empty words; each adds one space, so
                                ' inner spacing is kept.
                                If String.IsNullOrWhiteSpace(word) Then
                                    tmpString &= Space(1)
                                ElseIf String.IsNullOrWhiteSpace(tmpString) Then
                                    tmpString &= word
                                Else
                                    tmpString = tmpString & Space(1) & word
                                End If
                            Else
                                Exit For
                            End If
                        Next
                        ' No whole word fitted, so the item is broken by characters. The loop
                        ' grows the chunk until it reaches the available width, then drops the
                        ' last character so the chunk stays under it.
                        If String.IsNullOrWhiteSpace(tmpString) Then
                            indx = 0
                            While g.MeasureString(tmpString, DefaultFont).Width < right - cX
                                indx += 1
                                tmpString = item.Substring(0, indx)
                            End While
                            If tmpString.Length > 0 Then tmpString = tmpString.Remove(tmpString.Length - 1)
                        End If
                    Else
                        tmpString = item
                    End If
                    ' A zero-length chunk would never shorten item, so the loop would not end. The
                    ' method throws instead.
                    If tmpString.Length = 0 Then Throw New InvalidOperationException(Lt("Current x position is at or exceed the right page margin."))
                    lineheight = g.MeasureString(tmpString, DefaultFont).Height
                End Using
                ' A line that would cross the bottom bound starts a new page of the same size and
                ' orientation. AddPage resets cX to the margin, so cX is saved and restored. cY
                ' stays at MARGINVERT unless enforceTop is set, in which case it goes back to the
                ' original top.
                If cY + lineheight.Point > bottom Then
                    'the following line forces our function to go the next page.
                    Dim tmpVarX As Double = cX
                    AddPage(currentPage.Size, currentPage.Orientation)
                    cX = tmpVarX
                    If enforceTop Then cY = ypos
                End If
                ' PrintScaledText sets nextY to the same position the next line starts at.
                PrintScaledText(tmpString, AnchorPoint.TopLeft)
                cY += (lineheight.Point * 1.5)
                ' The printed chunk is cut from the front and the rest is trimmed, so spaces at a
                ' wrap point are dropped. The loop ends when nothing is left.
                item = item.Substring(tmpString.Length).Trim
            End While
        Next
    End Sub

    ''' <summary>
    ''' Given a text, the (x,y) coordinate of the top left corner of the boundong box with the given rotation, the text
    ''' is printed without an anchor point.
    ''' </summary>
    ''' <param name="text">String to be printed</param>
    ''' <param name="x">Initial X coordinate</param>
    ''' <param name="y">Initial Y coordinate</param>
    ''' <param name="rotation">Double value representing the relative degree between 0-359 </param>
    Public Sub PrintRotatedText(text As String, x As Double, y As Double, rotation As Double)
        cX = CType(ScaleFrom(x), Double)
        cY = CType(ScaleFrom(y), Double)
        PrintScaledRotatedText(text, rotation, AnchorPoint.TopLeft, DefaultFont)
    End Sub

    ''' <summary>
    ''' Given a text, the (x,y) coordinate of the top left corner of the boundong box with the given rotation, the text
    ''' is printed given the anchor point
    ''' </summary>
    ''' <param name="text">String to be printed</param>
    ''' <param name="x">Initial X coordinate</param>
    ''' <param name="y">Initial Y coordinate</param>
    ''' <param name="rotation">Double value representing the relative degree between 0-359 </param>
    ''' <param name="anchor">PDFSharpW.Anchor value</param>
    Public Sub PrintRotatedText(text As String, x As Double, y As Double, rotation As Double, anchor As AnchorPoint)
        cX = CType(ScaleFrom(x), Double)
        cY = CType(ScaleFrom(y), Double)
        PrintScaledRotatedText(text, rotation, anchor, DefaultFont)
    End Sub

    Public Sub PrintRotatedTextH(text As String, x As Double, y As Double, maximumHeight As Double, rotation As Double)
        Dim currentFont As Global.PdfSharp.Drawing.XFont = MatchHeightFont(text, ScaleFrom(maximumHeight))
        cX = CType(ScaleFrom(x), Double)
        cY = CType(ScaleFrom(y), Double)
        PrintScaledRotatedText(ScaleFrom(x), ScaleFrom(y), text, rotation, AnchorPoint.TopLeft, currentFont)
    End Sub

    ''' <summary>
    ''' PrintRotatedTextH uses this overload with explicit points; cX and cY are also set by the
    ''' caller.
    ''' </summary>
    Private Sub PrintScaledRotatedText(x As Double, y As Double, ByRef text As String, ByRef rotation As Double, ByRef anchor As AnchorPoint, ByRef internalFont As Global.PdfSharp.Drawing.XFont)
        'e.g. usage
        'test1.PrintRotatedTextH("ABCDEFGHIJKLMNOPQRSTUVWXYZ", 1, 2, 0.2, 15)
        'test1.PrintRotatedText(mytext, 1.0, 12, 280, PDFSharpW.AnchorPoint.CenterRight)
        If String.IsNullOrWhiteSpace(text) Then Exit Sub
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            Dim textForm As Global.PdfSharp.Drawing.XForm
            ' The form is exactly the measured text size, and the text is drawn into it before the
            ' rotated form is placed on the page.
            textForm = New XForm(PDFDoc, g.MeasureString(text, internalFont).Width, g.MeasureString(text, internalFont).Height)
            Using gform As XGraphics = XGraphics.FromForm(textForm)
                ' The anchor places the text relative to the form origin (0, 0), not relative to
                ' (x, y) on the page.
                gform.DrawString(text, internalFont, DefaultBrush, 0, 0, AnchorToFormat(anchor))
            End Using
            ' The angle is negated, so a positive rotation turns the text counterclockwise on the
            ' page. Each call opens a new XGraphics, so the transform does not carry over to later
            ' drawing.
            g.RotateAtTransform(-rotation, New XPoint(x, y))
            g.DrawImage(textForm, x, y)
        End Using
    End Sub

    Private Sub PrintScaledRotatedText(ByRef text As String, ByRef rotation As Double, ByRef anchor As AnchorPoint, ByRef internalFont As Global.PdfSharp.Drawing.XFont)
        If String.IsNullOrWhiteSpace(text) Then Exit Sub
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            Dim textForm As Global.PdfSharp.Drawing.XForm
            textForm = New XForm(PDFDoc, g.MeasureString(text, internalFont).Width, g.MeasureString(text, internalFont).Height)
            Using gform As XGraphics = XGraphics.FromForm(textForm)
                gform.DrawString(text, internalFont, DefaultBrush, 0, 0, AnchorToFormat(anchor))
            End Using
            g.RotateAtTransform(-rotation, New XPoint(cX, cY))
            g.DrawImage(textForm, cX, cY)
        End Using
    End Sub


    ''                                      PRINTING LINE METHODS


    ''' <summary>
    ''' Given start and end coordinates, a pen width of choice and color, draw a line.
    ''' </summary>
    ''' <param name="startx"></param>
    ''' <param name="starty"></param>
    ''' <param name="endX"></param>
    ''' <param name="endY"></param>
    ''' <param name="penWidth"></param>
    ''' <param name="color"></param>
    Public Sub PenWidth(ByRef startx As Double, ByRef starty As Double, ByRef endX As Double, ByRef endY As Double, ByRef penWidth As Double, ByRef color As Integer)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        ' color is a packed ARGB integer whose high byte is alpha. &HFF000000 is opaque black,
        ' while &H000000 has alpha 0.
        DrawLine(ScaleFrom(endX), ScaleFrom(endY), penWidth, System.Drawing.Color.FromArgb(color))
    End Sub

    Private Sub DrawLine(endX As Double, endY As Double, penWidth As Double, color As System.Drawing.Color)
        Dim pen As Global.PdfSharp.Drawing.XPen
        ' The pen is a quarter of penWidth in points and is not scaled by ScaleMode. For example,
        ' penWidth 4 draws a 1 pt line.
        pen = New Global.PdfSharp.Drawing.XPen(Global.PdfSharp.Drawing.XColor.FromArgb(color.ToArgb()), penWidth / 4)
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            g.DrawLine(pen, cX, cY, endX, endY)
        End Using
    End Sub


    ''                                      PRINTING RECTANGLE METHODS


    Public Sub LineBox(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef color As System.Drawing.Color)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        ' Transparent as the fill colour draws the outline only, with a 0.25 pt pen.
        LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), 1, color, System.Drawing.Color.Transparent)
    End Sub

    Public Sub LineBoxFill(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef allColor As System.Drawing.Color)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), 1, allColor, allColor)
    End Sub

    Public Sub LineBoxFill(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef color As System.Drawing.Color, ByRef fillColor As System.Drawing.Color)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), 1, color, fillColor)
    End Sub

    Public Sub LineBoxPenWidth(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef penWidth As Double, ByRef color As System.Drawing.Color, ByRef fillColor As System.Drawing.Color)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        LineBoxScaledPenWidth(ScaleFrom(lenX), ScaleFrom(lenY), penWidth, color, fillColor)
    End Sub

    Private Sub LineBoxScaledPenWidth(ByRef lenX As Double, ByRef lenY As Double, ByRef penWidth As Double, ByRef borderColor As System.Drawing.Color, ByRef fillColor As System.Drawing.Color)
        Dim pen As Global.PdfSharp.Drawing.XPen
        pen = New Global.PdfSharp.Drawing.XPen(Global.PdfSharp.Drawing.XColor.FromArgb(borderColor.ToArgb), CType(penWidth / 4, Double))
        Dim fillBrush As XBrush = New XSolidBrush(Global.PdfSharp.Drawing.XColor.FromArgb(fillColor.ToArgb))
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            ' Only the known Color.Transparent skips the fill. A zero-alpha colour built another
            ' way does not compare equal to it and is drawn with the fill brush.
            If fillColor = System.Drawing.Color.Transparent Then
                g.DrawRectangle(pen, cX, cY, lenX, lenY)
            Else
                g.DrawRectangle(pen, fillBrush, cX, cY, lenX, lenY)
            End If
        End Using
    End Sub


    ''                                      PRINTING ELLIPSE (CIRCLE) METHODS


    Public Sub AddCircle(ByRef startx As Double, ByRef starty As Double, ByRef radius As Double, ByRef borderWidth As Double, ByRef borderColor As System.Drawing.Color, fillColor As System.Drawing.Color)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        ' startx and starty are the top-left corner of the bounding square, not the centre. The
        ' square's side is twice the radius; for example, radius 10 mm gives a 56.69 pt square.
        DrawElipse(ScaleFrom(radius) * 2, ScaleFrom(radius) * 2, borderWidth, borderColor, fillColor)
    End Sub

    Private Sub DrawElipse(ByRef width As Double, ByRef height As Double, ByRef penWidth As Double, ByRef borderColor As System.Drawing.Color, ByRef fillColor As System.Drawing.Color)
        Dim pen As Global.PdfSharp.Drawing.XPen
        ' Ellipse borders use half of penWidth, unlike lines and boxes which use a quarter. For
        ' example, borderWidth 4 draws a 2 pt border.
        pen = New Global.PdfSharp.Drawing.XPen(Global.PdfSharp.Drawing.XColor.FromArgb(borderColor.ToArgb), CType(penWidth / 2, Double))
        Dim fillBrush As XBrush = New XSolidBrush(Global.PdfSharp.Drawing.XColor.FromArgb(fillColor.ToArgb))
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            If fillColor = System.Drawing.Color.Transparent Then
                g.DrawEllipse(pen, cX, cY, width, height)
            Else : g.DrawEllipse(pen, fillBrush, cX, cY, width, height)
            End If
        End Using
    End Sub


    ''                                      PRINTING IMAGE METHODS


    ''' <summary>
    ''' Given the bitmap of an image from a full pathname and start coordinates, an image
    ''' is drawn at the indicated location.
    ''' </summary>
    ''' <param name="image_pathname">Full pathname of the image to be placed.</param>
    ''' <param name="startx">Upper left corner's X coordinate</param>
    ''' <param name="starty">Upper left corner's Y coordinate</param>
    Public Sub AddImage(ByRef image_pathname As String, ByRef startx As Double, ByRef starty As Double)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        ' A missing file prints a placeholder text at the start point instead of throwing.
        ' DrawTransformedImage throws instead.
        If Not File.Exists(image_pathname) Then PrintText(Lt("Image file not found")) : Exit Sub
        Using fstream = File.OpenRead(image_pathname)
            ' The file stream is closed as soon as the image has been drawn.
            DrawImage(fstream, -1, -1)
        End Using
    End Sub

    ''' <summary>
    ''' Given the bitmap of an image from a full pathname, start coordinates and the bounding box dimensions,
    ''' the image is scaled to the dimension of the box and drawn at the indicated location.
    ''' </summary>
    ''' <param name="image_pathname">Full pathname of the image to be placed.</param>
    ''' <param name="startx">Upper left corner's X coordinate</param>
    ''' <param name="starty">Upper left corner's Y coordinate</param>
    ''' <param name="lenX">Width of the bounding box</param>
    ''' <param name="lenY">Height of the bounding box</param>
    Public Sub AddImage(ByRef image_pathname As String, ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        If Not File.Exists(image_pathname) Then PrintText(Lt("Image file not found")) : Exit Sub
        Using fstream = File.OpenRead(image_pathname)
            DrawImage(fstream, ScaleFrom(lenX), ScaleFrom(lenY))
        End Using
    End Sub

    ''' <summary>
    ''' Given the bitmap of an image as a stream and start coordinates, an image is drawn at the indicated location.
    ''' </summary>
    ''' <param name="image_stream">Stream of the bitmap to be placed.</param>
    ''' <param name="startx">Upper left corner's X coordinate</param>
    ''' <param name="starty">Upper left corner's Y coordinate</param>
    Public Sub AddImage(ByRef image_stream As Stream, ByRef startx As Double, ByRef starty As Double)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        DrawImage(image_stream, -1, -1)
    End Sub

    ''' <summary>
    ''' Given the bitmap of an image as a stream, start coordinates and the bounding box dimensions,
    ''' the image is scaled to the dimension of the box and drawn at the indicated location.
    ''' </summary>
    ''' <param name="image_stream">Stream of the bitmap to be placed.</param>
    ''' <param name="startx">Upper left corner's X coordinate</param>
    ''' <param name="starty">Upper left corner's Y coordinate</param>
    ''' <param name="lenX">Width of the bounding box</param>
    ''' <param name="lenY">Height of the bounding box</param>
    Public Sub AddImage(ByRef image_stream As Stream, ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        DrawImage(image_stream, ScaleFrom(lenX), ScaleFrom(lenY))
    End Sub

    ''' <summary>
    ''' Given the full pathname of an image and start coordinates, the image is rotated about the start point and drawn there.
    ''' </summary>
    ''' <param name="image_pathname">Full pathname of the image to be placed.</param>
    ''' <param name="startx">Upper left corner's X coordinate</param>
    ''' <param name="starty">Upper left corner's Y coordinate</param>
    ''' <param name="rotation">Rotation in degrees (see PDFsharp library for accepted value).</param>
    Public Sub AddImageRotated(ByRef image_pathname As String, ByRef startx As Double, ByRef starty As Double, ByRef rotation As Double)
        cX = CType(ScaleFrom(startx), Double)
        cY = CType(ScaleFrom(starty), Double)
        DrawTransformedImage(image_pathname, rotation)
    End Sub


    ''                                  IMAGE DRAWING METHODS


    Private Sub DrawImage(image_stream As Stream, lenX As Double, lenY As Double)
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            Dim img As Global.PdfSharp.Drawing.XImage = XImage.FromStream(image_stream)
            ' -1 in either dimension draws the image at its own size and ignores the other value.
            If -1 = lenX Or -1 = lenY Then
                g.DrawImage(img, cX, cY)
            Else : g.DrawImage(img, cX, cY, lenX, lenY)
            End If
        End Using
    End Sub

    Private Sub DrawTransformedImage(ByRef image_pathname As String, ByRef rotation As Double)
        If Not File.Exists(image_pathname) Then Throw New IOException(Lt("Image file not found"))
        Dim picture As Global.PdfSharp.Drawing.XImage = XImage.FromFile(image_pathname)
        ' The natural size in points comes from the pixel count and resolution. For example, 300
        ' pixels at 150 dpi gives 144 points.
        Dim imageWidth As Double = picture.PixelWidth() * 72 / picture.HorizontalResolution
        Dim imageHeight As Double = picture.PixelHeight() * 72 / picture.VerticalResolution
        Using g As XGraphics = XGraphics.FromPdfPage(currentPage)
            Dim imageForm As Global.PdfSharp.Drawing.XForm = New XForm(PDFDoc, CType(imageWidth, XUnit), CType(imageHeight, XUnit))
            Using gform As XGraphics = XGraphics.FromForm(imageForm)
                gform.DrawImage(picture, 0, 0, imageWidth, imageHeight)
            End Using
            ' Unlike the text methods, the angle is used as given, not negated.
            g.RotateAtTransform(rotation, New XPoint(cX, cY))
            g.DrawImage(imageForm, cX, cY)
        End Using
    End Sub

    ''                                  CONVERTERS


    Public Shared Function ConvertPageSize(ByRef pageSizeShort As Short) As Global.PdfSharp.PageSize
        'PageSize is a short integer 
        Select Case pageSizeShort
            ' These are numeric paper codes of the older component. Any code not listed returns
            ' PageSize.Undefined.
            Case 1, 2 'Letter
                Return PageSize.Letter
            Case 3, 17 '11 x 17 IN
                Return PageSize.Tabloid
            Case 4 'Ledger
                Return PageSize.Ledger
            Case 5 'Legal 8.5 x 14 IN
                Return PageSize.Legal
            Case 6 'Statement 5.5" x 8.5"
                Return PageSize.Statement
            Case 7 'Executive
                Return PageSize.Executive
            Case 8 'A3
                Return PageSize.A3
            Case 9, 10 'A4
                Return PageSize.A4
            Case 11 'A5
                Return PageSize.A5
            Case 12 'B4
                Return PageSize.B4
            Case 13 'B5
                Return PageSize.B5
            Case 14 'Folio
                Return PageSize.Folio
            Case 15 'Quarto
                Return PageSize.Quarto
            Case 16 '10 x 14 IN
                Return PageSize.Size10x14
        End Select
        Return PageSize.Undefined
    End Function

    Public Shared Function ConvertPageOrientation(ByRef pageOrientationShort As Short) As Global.PdfSharp.PageOrientation
        Select Case pageOrientationShort
            Case 1 : Return PageOrientation.Portrait
            Case 2 : Return PageOrientation.Landscape
        End Select
        ' Any value other than 2 gives portrait.
        Return PageOrientation.Portrait
    End Function

    ''' <summary>
    ''' Given a value in the style of the Visual Basic 6 Oel Value Color scheme, the value is converted to a .NET color
    ''' </summary>
    ''' <param name="oleColor">Value of color (converted to RGB)</param>
    ''' <returns>System.Drawing.Color</returns>
    Public Shared Function ColorFromOle(oleColor As Long) As System.Drawing.Color
        ' The low byte of the OLE value is red, the next is green and the third is blue, read
        ' through a little-endian BitConverter. For example, &H0000FF gives red and &HFF0000 gives
        ' blue. The fourth byte is ignored and alpha is always 255.
        Dim bytes() As Byte = BitConverter.GetBytes(oleColor)
        Return System.Drawing.Color.FromArgb(255, bytes(0), bytes(1), bytes(2))
    End Function


    ''                                  REQUIRED COMPATIBILITY METHODS


    Public Sub EndDoc()
        Close()
    End Sub

    ''' <summary>
    ''' CROSSWALK FUNCTION:
    ''' the PDFwriter uses the PDFgen library with invisible symbolic link to ReportLab
    ''' 6 different types of scale values were given, but PDFSharp only supports three along
    ''' with a user defined measure setting. Therefore, the choice is limited by these enumerated values:
    ''' I have not ascertained what is meant by the other three scale mode. Consult prior versions
    '''
    ''' 0 undefined scaling units are measured in user units
    ''' 1 Twips
    ''' 2 Points
    ''' 3 Pixels
    ''' 4 Characters
    ''' 5 Inches
    ''' 6 Mililmeters
    ''' 7 Centimeters
    ''' 8 Himetric
    ''' 9 Container position
    ''' 10 Container size
    ''' Previoiusly, the values defined by the PDFGen only used 1,2, 5,6,7 for standard testing.
    ''' We will presume no others are intended to be used.
    ''' </summary>
    ''' <param name="_scaleMode">Numeric scale mode of the older component (2 points, 5 inches, 6 millimeters, 7 centimeters).</param>
    Public Sub SetScaleMode(ByVal _scaleMode As Short)
        ' Numbers outside 0 to 10 match no case and leave ScaleMode unchanged.
        Select Case _scaleMode
            Case 0 : Throw New ArgumentException("PDFSharp does not accept a user defined scale mode.")
            Case 1 : Throw New ArgumentException("PDFSharp does not accept twips as a scale mode.")
            Case 2 : ScaleMode = Scale.Points
            Case 3 : Throw New ArgumentException("PDFSharp does not accept pixels as a scale mode.")
            Case 4 : Throw New ArgumentException("PDFSharp does not accept characters as a scale mode.")
            Case 5 : ScaleMode = Scale.Inches
            Case 6 : ScaleMode = Scale.Millimeters
            Case 7 : ScaleMode = Scale.Centimeters
            Case 8 : Throw New ArgumentException("PDFSharp does not accept himetric as a scale mode.")
            Case 9 : Throw New ArgumentException("PDFSharp does not accept container position as a scale mode.")
            Case 10 : Throw New ArgumentException("PDFSharp does not accept container size as a scale mode.")
        End Select
    End Sub

    ''' <summary>
    ''' nely implemented method to simulate the older component of setting the scale mode.
    ''' </summary>
    Public Sub SetScaleMode(ByVal scale As Scale)
        ScaleMode = scale
    End Sub

    ''' <summary>
    ''' The swtich used to be an enumerator to identity scale mode scheme used in the PDFwriter object.
    ''' We no longer use enumerators which are unique to libraries. The PDFgen scale modes had numertic
    ''' values which correspond to pixels, mm, inches etc, in their numeric structure. To simulate in the PDFSharp.
    ''' however, they're more descriptive, to map some of the values back to the original pixel values seem logical.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetScaleMode() As Short
        Select Case ScaleMode
            Case Scale.Centimeters : Return CShort(7)
            Case Scale.Inches : Return CShort(5)
            Case Scale.Millimeters : Return CShort(6)
            Case Scale.Points : Return CShort(2)
        End Select
        ' A ScaleMode that matches no member reports the points code.
        Return CShort(2)
    End Function

    Public Sub StartPage(Optional pageSize As Global.PdfSharp.PageSize = Global.PdfSharp.PageSize.Letter, Optional pageOrientation As Global.PdfSharp.PageOrientation = Global.PdfSharp.PageOrientation.Portrait)
        AddPage(pageSize, pageOrientation)
    End Sub

    Public Sub NewPage()
        AddPage()
    End Sub

    Public Sub PrintCenteredReduceFontIfNeeded(ByVal text As String, ByVal minX As Double, ByVal maxX As Double, ByVal minY As Double, fontFamilyName As String, fontSize As Short, fontBold As Boolean, fontItalic As Boolean)
        'e.g. usage (left text anchor is 1.5, right boundary is 2.75). If maximum length is exceeded, the string is reduced by one
        'point until it's within the boundaries
        'test1.PrintCenteredReduceFontIfNeeded(longText, 1.5, 2.75, 15, "Arial", 12, True, False)
        SetFont(fontFamilyName, fontSize, fontBold, fontItalic)
        PrintCenteredTextReduceFontIfNeeded(text, minX, maxX, minY)
    End Sub

    Public Sub SetfontExtended(ByVal fontFamilyName As String, ByVal fontSize As Double, ByVal fontBold As Boolean,
                              ByVal fontItalic As Boolean, ByVal fontStrikeThru As Boolean, ByVal fontUnderline As Boolean, ByVal oleColor As Integer)
        ' The Integer OLE value is widened to Long before conversion.
        Dim vbCOLOR = ColorFromOle(oleColor)
        SetfontExtended(fontFamilyName, fontSize, fontBold, fontItalic, fontStrikeThru, fontUnderline, vbCOLOR)
    End Sub

    ''' <summary>
    ''' Given bounding box values in (x,y, width,height) and the color of interest in Visual Basic Oel Array Values, 
    ''' create a transparent rectangle (uncolored) with a one point width line at the given x,y and width,height.
    ''' </summary>
    ''' <param name="startx"></param>
    ''' <param name="starty"></param>
    ''' <param name="lenx"></param>
    ''' <param name="leny"></param>
    ''' <param name="oleColor"></param>
    Public Sub LineBox(startx As Double, starty As Double, lenx As Double, leny As Double, oleColor As Long)
        Dim vbCOLOR = ColorFromOle(oleColor)
        LineBox(startx, starty, lenx, leny, vbCOLOR)
    End Sub

    Public Sub LineBoxFill(startx As Double, starty As Double, lenx As Double, leny As Double, oleColor As Long)
        Dim vbCOLOR = ColorFromOle(oleColor)
        LineBoxFill(startx, starty, lenx, leny, vbCOLOR)
    End Sub

    Public Sub LineBoxPenWidth(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef lenY As Double, ByRef penWidth As Double, ByRef color As Long, ByRef fillColor As Long)
        Dim sysColor As System.Drawing.Color = ColorFromOle(color)
        Dim sysFillColor As System.Drawing.Color = ColorFromOle(fillColor)
        ' A white fill is turned into Transparent, so boxes called through OLE colours are never
        ' filled white, only outlined.
        If sysFillColor.ToArgb = System.Drawing.Color.White.ToArgb Then sysFillColor = System.Drawing.Color.Transparent
        LineBoxPenWidth(startx, starty, lenX, lenY, penWidth, sysColor, sysFillColor)
    End Sub

    Public Sub PrintTextH_Rotate(text As String, x As Double, y As Double, maximumHeight As Double, rotation As String)
        'e.g. usage (maximum height is .5cm)
        'test1.PrintTextH_Rotate(myText, .2, .15, .5, "33.5")
        Dim rotate As Double
        ' Text that does not parse is skipped silently. TryParse uses the current culture, so
        ' "33.5" needs a dot as the decimal separator.
        If Double.TryParse(rotation, rotate) Then
            PrintRotatedTextH(text, x, y, maximumHeight, rotate)
        End If
    End Sub

    Public Sub AddImageDPI(ByVal picturePath As String, ByVal x As Double, ByVal y As Double, ByVal lenx As Double, ByVal leny As Double, dpi As Integer)
        ' The black outline is drawn first, so the image is drawn over it inside the same box.
        LineBox(x, y, lenx, leny, System.Drawing.Color.Black)
        AddImage(picturePath, x, y, lenx, leny)
    End Sub

    Public Sub PrintRightJustifiedText(ByVal text As String, rightX As Double, y As Double)
        'e.g. usage (right boundary is 2.75")
        'test1.PrintRightJustifiedText("This is a very long sentence",2.75,15)
        PrintRightText(text, rightX, y)
    End Sub

    Public Sub PrintRightJustifiedTextH(ByVal text As String, rightX As Double, y As Double, maximumHeight As Double)
        PrintRightTextH(text, rightX, y, maximumHeight)
    End Sub

    Public Sub PrintRightJustifiedTextTrimIfNeededH(text As String, leftx As Double, rightx As Double, y As Double, fontFamilyName As String, fontSize As Double, fontBold As Boolean, fontItalic As Boolean, maximumHeight As Double)
        SetFont(fontFamilyName, fontSize, fontBold, fontItalic)
        PrintRightTextTrimIfNeededH(text, leftx, rightx, y, maximumHeight)
    End Sub

    Public Sub PrintLeftJustifiedReduceFontIfNeeded(text As String, x As Double, x2 As Double, y As Double, fontFamilyName As String, fontSize As Double, fontBold As Boolean, fontItalic As Boolean)
        SetFont(fontFamilyName, fontSize, fontBold, fontItalic)
        PrintLeftTextReduceFontIfNeeded(text, x, x2, y)
    End Sub

    Public Function GetDpiX() As Double
        Return 64
    End Function

    Public Function GetCurrentY() As Double
        ' Returns the current units, unlike nextY which stays in points.
        Return CurrentY
    End Function

    Public Function GetCurrentPageNum() As Integer
        Return CurrentPageNum
    End Function


    ''                                      DISPOSAL METHODS


    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Close runs only on the first Dispose; later calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                Close()
            End If
            Me.disposedValue = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in 'Dispose(disposing As Boolean)' method
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
