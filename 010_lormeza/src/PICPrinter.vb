' Offers printer-style drawing calls for text, rotated text, boxes, lines and images, plus text
' measurement, but draws them straight onto a PictureBox. Each call takes a fresh Graphics from
' CreateGraphics, so what is drawn sits on the control's visible surface and is not kept in its
' Image. SetRealObject must supply the PictureBox before any drawing or size call. Setfont or
' SetfontExtended must run before any text call, since they fill the shared font and colour
' fields. Coordinates pass through FromScale, which turns values in the current scale mode into
' pixels, and ToScale converts pixel measurements back.
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Friend Class PicPrinter
    ''' <summary>
    ''' The drawing surface; it stays Nothing until SetRealObject runs, so any call that uses it
    ''' before then throws a NullReferenceException.
    ''' </summary>
    Private entryBox As PictureBox
    ''' <summary>
    ''' Current text font, created only by Setfont or SetfontExtended; the text and measuring
    ''' methods read it, and DrawRotatedText builds scaled copies from its family and style.
    ''' </summary>
    Private picBoxFont As System.Drawing.Font
    ''' <summary>
    ''' Text colour only; boxes and lines take their own colour argument. Setfont resets it to black
    ''' and SetfontExtended sets it from an OLE colour.
    ''' </summary>
    Private picBoxColor As Color
    ''' <summary>
    ''' Scale mode code read by FromScale and ToScale: 5 treats values as inches and 6 as
    ''' millimetres, while the default 3 and any other code pass values through as pixels.
    ''' </summary>
    Private _scaleMode As Short = 3

    Private Const PHYSICALOFFSETX As Integer = 112
    Private Const PHYSICALOFFSETY As Integer = 113
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Private Declare Function CreateFont Lib "gdi32" Alias "CreateFontA" (ByVal h As Integer,
    ByVal w As Integer, ByVal E As Integer, ByVal O As Integer, ByVal p4 As Integer,
    ByVal i As Integer, ByVal u As Integer, ByVal s As Integer, ByVal c As Integer,
    ByVal OP As Integer, ByVal cp As Integer, ByVal q As Integer, ByVal PAF As Integer,
    ByVal f As String) As Integer
    Private Declare Function MulDiv Lib "kernel32" (ByVal nNumber As Integer, ByVal nNumerator As Integer, ByVal nDenominator As Integer) As Integer
    Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer

    Public Sub New()
        picBoxColor = Color.Black
    End Sub

    'Creates a new pen from the specified color
    Private Function CreatePen(c As Color) As Pen
        ' One-pixel pen in the given colour; the caller owns it and disposes it through Using.
        Dim p As Pen
        p = New Pen(c)
        p.Width = 1
        Return p
    End Function
    'Printing Text to the object
    Public Sub PrintText(ByRef textValue As String, x As Double, y As Double)
        'Disallow negatives
        If x < 0 Then x = 0
        ' Clamping happens before conversion, so text never starts off the left or top edge; e.g.
        ' x = -3 draws at pixel 0.
        If y < 0 Then y = 0

        'Draw the string
        Using g = entryBox.CreateGraphics()
            Using br As New SolidBrush(picBoxColor)
                ' The point is the top-left of the text's layout box, converted separately per
                ' axis because horizontal and vertical dpi can differ.
                g.DrawString(textValue, picBoxFont, br, CSng(FromScale(g, x, True)), CSng(FromScale(g, y, False)))
            End Using
        End Using
    End Sub
    'Prints rotated text with height scaling
    Public Sub PrintTextH(ByRef textValue As String, ByRef x As Double, ByRef y As Double, ByRef heightScale As Double)
        ' Angle 0 leaves the text upright, so only the height scaling applies.
        DrawRotatedText(textValue, x, y, 0, heightScale)
    End Sub
    'Printing rotated text
    Public Sub PrintRotatedText(textValue As String, x As Double, y As Double, rotation As Double)
        ' Height scale 0 keeps the current font size unchanged.
        DrawRotatedText(textValue, x, y, rotation, 0)
    End Sub
    Public Sub PrintRotatedTextH(ByRef textValue As String, ByRef x As Double, ByRef y As Double, ByRef rotation As Double, ByRef heightScale As Double)
        DrawRotatedText(textValue, x, y, rotation, heightScale)
    End Sub
    ''' <summary>
    ''' Shared by the rotated and height-scaled entry points; heightScale is a text height in scale
    ''' units, and only a positive value builds a temporary pixel-sized font.
    ''' </summary>
    Private Sub DrawRotatedText(txt As String, x As Double, y As Double, angle As Double, heightScale As Double)
        Dim f As System.Drawing.Font = picBoxFont

        'Scale the font if needed
        Using g = entryBox.CreateGraphics()
            If heightScale > 0 Then
                ' The height goes through FromScale like a vertical coordinate; e.g. in mode 5 at
                ' 96 dpi, 0.25 becomes a 24-pixel font.
                f = New System.Drawing.Font(picBoxFont.FontFamily, CSng(FromScale(g, heightScale, False)), picBoxFont.Style, GraphicsUnit.Pixel)
            End If

            'Rotate and draw the text
            g.RotateTransform(CSng(angle))
            Using br As New SolidBrush(picBoxColor)
                g.DrawString(txt, f, br, CSng(FromScale(g, x, True)), CSng(FromScale(g, y, False)))
            End Using
            ' Only a font made here is disposed; the shared picBoxFont must outlive this call.
            If f IsNot picBoxFont Then f.Dispose()
        End Using
    End Sub
    Public Function GetCurrentPageNum() As Short
        Return 0
    End Function
    Public Function GetDpiX() As Double
        Using g = entryBox.CreateGraphics()
            ' Horizontal dots per inch of the control's graphics, the same figure FromScale uses
            ' for x values.
            Return g.DpiX
        End Using
    End Function
    Public Function GetFontSize() As Single
        Return picBoxFont.Size
    End Function
    ''' <summary>
    ''' Raw pixel size, unlike ScaleHeight, which converts to the scale mode.
    ''' </summary>
    Public Function GetHeight() As Double
        Return entryBox.ClientRectangle.Height
    End Function
    Public Function GetScaleMode() As Short
        Return _scaleMode
    End Function
    Public Function GetWidth() As Double
        Return entryBox.ClientRectangle.Width
    End Function

    ''' <summary>
    ''' Like NewPage, erases everything drawn so far by filling the client area with white.
    ''' </summary>
    Public Sub KillDoc()
        Using g = entryBox.CreateGraphics()
            g.Clear(Color.White)
        End Using
    End Sub
    ''' <summary>
    ''' Outlines a rectangle whose lenX and LenY are width and height in scale units; color is an
    ''' OLE colour value turned into a Color by ColorTranslator.FromOle.
    ''' </summary>
    Public Sub LineBox(ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
        Using g = entryBox.CreateGraphics()
            Using p = CreatePen(ColorTranslator.FromOle(color))
                g.DrawRectangle(p, CSng(FromScale(g, startX, True)), CSng(FromScale(g, starty, False)), CSng(FromScale(g, lenX, True)), CSng(FromScale(g, LenY, False)))
            End Using
        End Using
    End Sub
    'Creates a filled rectangle from (startX,startY) to (startX+lenX,startY+lenY) 
    Public Sub LineBoxFill(ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
        ' Same conversions as LineBox, but the rectangle is filled with a solid brush of the given
        ' colour.
        Using g = entryBox.CreateGraphics()
            Using br As New SolidBrush(ColorTranslator.FromOle(color))
                g.FillRectangle(br, CSng(FromScale(g, startX, True)), CSng(FromScale(g, starty, False)), CSng(FromScale(g, lenX, True)), CSng(FromScale(g, LenY, False)))
            End Using
        End Using
    End Sub
    'Starts a new page
    Public Sub StartPage(ByRef PaperSize As Short, ByRef paperOrientation As Short)

    End Sub
    'Ends the active document
    Public Sub EndDoc()


    End Sub
    'Create a new page
    Public Sub NewPage()
        Using g = entryBox.CreateGraphics()
            g.Clear(Color.White)
        End Using
    End Sub
    'Start a new document
    Public Function StartDoc(ByRef filename As String) As Boolean
        Return True
    End Function
    Public Sub SetCopies(ByRef val_Renamed As Short)
    End Sub
    'Return the width of the picturebox (in scale mode units)
    Public Function ScaleWidth() As Double
        Using g = entryBox.CreateGraphics()
            ' Converts the client width from pixels to scale units; e.g. 480 pixels at 96 dpi
            ' gives 5 in mode 5.
            Return ToScale(g, entryBox.ClientRectangle.Width, True)
        End Using
    End Function

    'Return the height of the picturebox (in scale mode units)
    Public Function ScaleHeight() As Double
        Using g = entryBox.CreateGraphics()
            Return ToScale(g, entryBox.ClientRectangle.Height, False)
        End Using
    End Function

    'Return the width of the given string in scale mode units
    Public Function TEXTWIDTH(ByRef val_Renamed As String) As Double
        Using g = entryBox.CreateGraphics()
            ' Measures with the current picBoxFont, so a font call must come first; the pixel
            ' width from MeasureString is converted horizontally.
            Return ToScale(g, g.MeasureString(val_Renamed, picBoxFont).Width, True)
        End Using
    End Function

    'Return the width of the given string in scale mode units
    Public Function TEXTWIDTHVB(ByRef val_Renamed As String) As Double
        ' Gives the same result as TEXTWIDTH.
        Using g = entryBox.CreateGraphics()
            Return ToScale(g, g.MeasureString(val_Renamed, picBoxFont).Width, True)
        End Using
    End Function

    'Return the height of the given string in scale mode units
    Public Function TEXTHEIGHT(ByRef val_Renamed As String) As Double
        Using g = entryBox.CreateGraphics()
            ' Height of the string's layout box in the current font, converted with the vertical
            ' dpi.
            Return ToScale(g, g.MeasureString(val_Renamed, picBoxFont).Height, False)
        End Using
    End Function

    'Print the image at image_pathname, being sure to scale appropriately
    Public Sub AddImage(ByRef image_pathname As String, ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double)
        ' The file is loaded on each call and released right after drawing; the image is stretched
        ' to fill lenX by LenY scale units, and a missing or unreadable file throws from
        ' Image.FromFile.
        Using g = entryBox.CreateGraphics()
            Using img = Image.FromFile(image_pathname)
                g.DrawImage(img, CSng(FromScale(g, startX, True)), CSng(FromScale(g, starty, False)), CSng(FromScale(g, lenX, True)), CSng(FromScale(g, LenY, False)))
            End Using
        End Using
    End Sub

    Public Sub SetFillStyle(ByRef val_Renamed As Short)

    End Sub

    Public Sub SetCurrentX(ByRef val_Renamed As Double)
    End Sub

    Public Sub SetCurrentY(ByRef val_Renamed As Double)
    End Sub

    'Set real object for manipulation of PictureBoxes, meant primarily for display
    Public Sub SetRealObject(ByRef inPicBox As PictureBox)
        ' Stores the PictureBox that every drawing, clearing and measuring call works on, so it
        ' must come first.
        entryBox = inPicBox
    End Sub

    Public Sub SetScaleMode(ByRef val_Renamed As Short)
        ' Any Short is accepted; codes other than 5 and 6 behave as pixels in FromScale and
        ' ToScale.
        _scaleMode = val_Renamed
    End Sub

    'Set FontName, size, and attributes (bold/italic)
    Public Sub Setfont(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean)

        Dim FontStyle As FontStyle
        Dim Style As Short
        ' IIf returns Object, so each branch is cast to Short before the flags are OR-ed; e.g.
        ' bold and italic give 1 Or 2 = 3.
        Style = CShort(IIf(inFontBold, FontStyle.Bold, 0)) Or CShort(IIf(inFontItalic, FontStyle.Italic, 0))

        FontStyle = CType(Style, System.Drawing.FontStyle)

        Dim fName As String
        ' The short name Cour and an empty name both map to Courier New; other names are used as
        ' given.
        If inFontName = "Cour" Then
            fName = "Courier New"
        Else
            If inFontName <> "" Then
                fName = inFontName
            Else
                fName = "Courier New"
            End If
        End If
        ' Plain Setfont always resets the text colour, so a colour set by SetfontExtended does not
        ' carry over.
        picBoxColor = Color.Black

        'Create font from this..
        Try
            ' Size is in points; an unknown family name makes the FontFamily constructor throw,
            ' and the catch retries with Courier New at the same size and style.
            picBoxFont = New System.Drawing.Font(New FontFamily(fName), inFontSize, FontStyle, GraphicsUnit.Point)

        Catch ex As Exception
            picBoxFont = New System.Drawing.Font(New FontFamily("Courier New"), inFontSize, FontStyle, GraphicsUnit.Point)
        End Try
    End Sub

    'Set FontName, size, and attributes (bold/italic/strikeout/underline)
    Public Sub SetfontExtended(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef inFontStrikeThru As Boolean, ByRef inFontUnderline As Boolean, ByRef inForeColor As Integer)

        Dim FontStyle As FontStyle
        Dim Style As Short
        ' Same flag building as Setfont with strikeout and underline added; e.g. bold with
        ' underline gives 1 Or 4 = 5.
        Style = CShort(IIf(inFontBold, FontStyle.Bold, 0)) Or CShort(IIf(inFontItalic, FontStyle.Italic, 0)) Or CShort(IIf(inFontStrikeThru, FontStyle.Strikeout, 0)) Or CShort(IIf(inFontUnderline, FontStyle.Underline, 0))

        FontStyle = CType(Style, System.Drawing.FontStyle)

        Dim fName As String
        If inFontName = "Cour" Then
            fName = "Courier New"
        Else
            If inFontName <> "" Then
                fName = inFontName
            Else
                fName = "Courier New"
            End If
        End If
        ' Unlike Setfont, the text colour comes from the caller as an OLE colour.
        picBoxColor = ColorTranslator.FromOle(inForeColor)

        'Create font from this..
        Try
            picBoxFont = New System.Drawing.Font(New FontFamily(fName), inFontSize, FontStyle, GraphicsUnit.Point)

        Catch ex As Exception
            picBoxFont = New System.Drawing.Font(New FontFamily("Courier New"), inFontSize, FontStyle, GraphicsUnit.Point)
        End Try
    End Sub

    ''' <summary>
    ''' Draws one line between two points given in scale units; penWidth goes to the pen without
    ''' passing through FromScale.
    ''' </summary>
    Public Sub PenWidth(ByRef startX As Double, ByRef starty As Double, ByRef endX As Double, ByRef endY As Double, ByRef penWidth As Double, ByRef color As Integer)
        Using g = entryBox.CreateGraphics()
            Dim p As Pen
            p = New Pen(ColorTranslator.FromOle(color))
            p.Width = CSng(penWidth)
            g.DrawLine(p, CSng(FromScale(g, startX, True)), CSng(FromScale(g, starty, False)), CSng(FromScale(g, endX, True)), CSng(FromScale(g, endY, False)))
            p.Dispose()
        End Using
    End Sub

    Public Function PHYSICALX() As Double
        Return 0
    End Function

    Public Function PHYSICALY() As Double
        Return 0
    End Function

    'Simply calls PrintText right now
    Public Sub PrintParagraph(ByVal str_Renamed As String, ByRef xcor As Double, ByRef ycor As Double)
        ' The coordinates are clamped at zero and converted inside PrintText.
        PrintText(str_Renamed, xcor, ycor)
    End Sub

    'Return the GraphicsUnit corresponding to the current scale mode
    Private Function GraphicsUnitFromScale() As GraphicsUnit
        ' Mode codes come from modPrinting's VB6 scale mode constants; anything else maps to
        ' GraphicsUnit.Pixel.
        Select Case _scaleMode
            Case modPrinting.VB6ScaleModeConstants.vbInches
                Return GraphicsUnit.Inch
            Case modPrinting.VB6ScaleModeConstants.vbMillimeters
                Return GraphicsUnit.Millimeter
            Case Else
                Return GraphicsUnit.Pixel
        End Select
    End Function

    'Converts the given value in the given dimension to its display value before returning
    Private Function FromScale(ByRef g As Graphics, value As Double, horizontal As Boolean) As Double
        Dim dpi As Double
        If horizontal Then dpi = g.DpiX Else dpi = g.DpiY
        ' Inches times dpi, floored; e.g. 1.5 at 96 dpi gives 144 pixels.
        If _scaleMode = 5 Then
            Return Math.Floor(dpi * value)
        ElseIf _scaleMode = 6 Then
            ' 0.0393701 inches per millimetre; e.g. 10 at 96 dpi gives floor(37.795) = 37 pixels.
            Return Math.Floor(dpi * 0.0393701 * value)
        Else
            Return value
        End If
    End Function

    'Converts the given display value to the current scale mode in the given dimension before returning
    Private Function ToScale(ByRef g As Graphics, value As Double, horizontal As Boolean) As Double
        Dim dpi As Double
        If horizontal Then dpi = g.DpiX Else dpi = g.DpiY
        ' Inverse of FromScale without flooring, so a round trip can come back smaller: 37 pixels
        ' at 96 dpi reads as about 9.79 mm rather than 10.
        If _scaleMode = 5 Then
            Return value / dpi
        ElseIf _scaleMode = 6 Then
            Return value / dpi * 25.4
        Else
            Return value
        End If
    End Function
End Class
