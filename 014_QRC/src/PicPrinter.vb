''' <summary>
''' Draws text, boxes, lines and images directly onto a PictureBox through printer-style calls, so
''' code that drives a printer object can render to the screen instead. SetRealObject must supply
''' the PictureBox, and Setfont or SetfontExtended must set the font, before any text call, because
''' every drawing and measuring method reads entryBox and picBoxFont. Incoming coordinates pass
''' through FromScale to pixels, and measurements return through ToScale. Both conversions depend on
''' _scaleMode: 5 means inches, 6 means millimeters, and any other value passes numbers through
''' unchanged. Each call opens its own Graphics from CreateGraphics and draws on the control surface
''' rather than into an Image, and several page and document methods do nothing or return fixed
''' values.
''' </summary>
Class PicPrinter
    Private entryBox As PictureBox
    Private picBoxFont As Font
    Private picBoxColor As Color
    ''' <summary>
    ''' Starts at 3, which takes the pass-through branch in FromScale and ToScale, so coordinates
    ''' are treated as pixels until SetScaleMode sets 5 or 6.
    ''' </summary>
    Private _scaleMode As Short
    Private Const PHYSICALOFFSETX As Integer = 112
    Private Const PHYSICALOFFSETY As Integer = 113
    Private Declare Function SelectObject Lib "gdi32" Alias "SelectObject" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer

    Private Declare Function DeleteObject Lib "gdi32" Alias "DeleteObject" (ByVal hObject As Integer) As Integer

    Private Declare Function CreateFont Lib "gdi32" Alias "CreateFontA" (ByVal h As Integer, ByVal w As Integer, ByVal E As Integer, ByVal O As Integer, ByVal p4 As Integer, ByVal i As Integer, ByVal u As Integer, ByVal s As Integer, ByVal C As Integer, ByVal OP As Integer, ByVal cp As Integer, ByVal Q As Integer, ByVal PAF As Integer, ByVal f As String) As Integer

    Private Declare Function MulDiv Lib "kernel32" (ByVal nNumber As Integer, ByVal nNumerator As Integer, ByVal nDenominator As Integer) As Integer

    Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer

    Public Sub New()
        ' picBoxFont stays Nothing here, so text drawing or measuring before a Setfont call has no
        ' font to use.
        _scaleMode = 3
        picBoxColor = Color.Black
    End Sub

    ''' <summary>
    ''' The width is fixed at 1 pixel and is not converted by the scale mode.
    ''' </summary>
    Private Function CreatePen(ByVal c As Color) As Pen
        Dim ret As Pen
        ret = New Pen(c)
        ret.Width = 1
        Return ret
    End Function
    ''' <summary>
    ''' Negative coordinates are clamped to zero before conversion, so text never starts left of or
    ''' above the client area. The font size stays in points whatever the scale mode.
    ''' </summary>
    Public Sub PrintText(ByRef textValue As String, ByVal x As Double, ByVal y As Double) 'pointsize -> no scale needed
        If x < 0 Then
            x = 0
        End If
        If y < 0 Then
            y = 0
        End If
        Using g As Graphics = entryBox.CreateGraphics
            Using br As New SolidBrush(picBoxColor)
                g.DrawString(textValue, picBoxFont, br, CSng(FromScale(g, x, True)), CSng(FromScale(g, y, False)))
            End Using
        End Using

    End Sub
    Public Sub PrintTextH(ByRef textValue As String, ByRef x As Double, ByRef y As Double, ByRef heightScale As Double)
        DrawRotatedText(textValue, x, y, 0.0#, heightScale)
    End Sub

    Public Sub PrintRotatedText(ByVal textValue As String, ByVal x As Double, ByVal y As Double, ByVal rotation As Double)
        DrawRotatedText(textValue, x, y, rotation, 0.0#)
    End Sub

    Public Sub PrintRotatedTextH(ByRef textValue As String, ByRef x As Double, ByRef y As Double, ByRef rotation As Double, ByRef heightScale As Double)
        DrawRotatedText(textValue, x, y, rotation, heightScale)
    End Sub

    ''' <summary>
    ''' A positive heightScale builds a temporary font whose pixel size is heightScale converted
    ''' vertically: with scale mode 5, DpiY 96 and heightScale 0.25, FromScale gives Floor(24.0) =
    ''' 24 pixels. Zero or a negative value keeps picBoxFont. Unlike PrintText, negative coordinates
    ''' are not clamped here.
    ''' </summary>
    Private Sub DrawRotatedText(ByVal txt As String, ByVal x As Double, ByVal y As Double, ByVal angle As Double, ByVal heightScale As Double) 'pointsize -> no scale needed
        Dim fnt As Font
        fnt = picBoxFont
        Using gfx As Graphics = entryBox.CreateGraphics
            If heightScale > 0.0# Then
                fnt = New Font(picBoxFont.FontFamily, CSng(FromScale(gfx, heightScale, False)), picBoxFont.Style, GraphicsUnit.Pixel)
            End If
            ' Rotation is in degrees about the Graphics origin at the top-left of the client area,
            ' not about the text point, so x and y are placed along the rotated axes.
            gfx.RotateTransform(CType(angle, Single))
            Using br As New SolidBrush(picBoxColor)
                gfx.DrawString(txt, fnt, br, CType(FromScale(gfx, x, True), Single), CType(FromScale(gfx, y, False), Single))
            End Using
            ' Only the temporary font is disposed; picBoxFont is shared and later calls still use
            ' it.
            If fnt IsNot picBoxFont Then
                fnt.Dispose()
            End If
        End Using
    End Sub

    Public Function GetCurrentPageNum() As Short
        Return 0
    End Function

    Public Function GetDpiX() As Double
        Using g As Graphics = entryBox.CreateGraphics
            Return g.DpiX
        End Using
    End Function

    Public Function GetFontSize() As Single
        Return picBoxFont.Size
    End Function

    ''' <summary>
    ''' Returns raw pixels regardless of scale mode; ScaleHeight gives the same size in the current
    ''' unit.
    ''' </summary>
    Public Function GetHeight() As Double
        Return entryBox.ClientRectangle.Height
    End Function

    Public Function GetScaleMode() As Short
        Return _scaleMode
    End Function

    ''' <summary>
    ''' Returns raw pixels regardless of scale mode; ScaleWidth gives the same size in the current
    ''' unit.
    ''' </summary>
    Public Function GetWidth() As Double
        Return entryBox.ClientRectangle.Width
    End Function

    ''' <summary>
    ''' Clears the surface to white, the same as NewPage.
    ''' </summary>
    Public Sub KillDoc()
        Using g As Graphics = entryBox.CreateGraphics
            g.Clear(Color.White)
        End Using
    End Sub

    ''' <summary>
    ''' color is an OLE color integer. lenX and LenY are the width and height, not end points, and
    ''' each is converted on its own axis.
    ''' </summary>
    Public Sub LineBox(ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
        Using g As Graphics = entryBox.CreateGraphics
            Using p As Pen = CreatePen(ColorTranslator.FromOle(color))
                g.DrawRectangle(p, CSng(FromScale(g, startX, True)), CSng(FromScale(g, starty, False)), CSng(FromScale(g, lenX, True)), CSng(FromScale(g, LenY, False)))
            End Using
        End Using
    End Sub

    Public Sub LineBoxFill(ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
        Using g As Graphics = entryBox.CreateGraphics
            Using br As New SolidBrush(ColorTranslator.FromOle(color))
                g.FillRectangle(br, CSng(FromScale(g, startX, True)), CSng(FromScale(g, starty, False)), CSng(FromScale(g, lenX, True)), CSng(FromScale(g, LenY, False)))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' No page setup applies to the screen, so paper size and orientation are ignored.
    ''' </summary>
    Public Sub StartPage(ByRef PaperSize As Short, ByRef paperOrientation As Short)
    End Sub

    Public Sub EndDoc()

    End Sub
    Public Sub NewPage()
        Using g As Graphics = entryBox.CreateGraphics()
            g.Clear(Color.White)
        End Using
    End Sub

    Public Function StartDoc(ByRef filename As String) As Boolean
        Return True
    End Function

    Public Sub SetCopies(ByRef val_Renamed As Short)
    End Sub

    Public Function ScaleWidth() As Double

        Using g As Graphics = entryBox.CreateGraphics
            ' Converts the pixel width into the current unit: 480 pixels at DpiX 96 in mode 6
            ' gives 480 / 96 * 25.4 = 127 mm.
            Return ToScale(g, entryBox.ClientRectangle.Width, True)
        End Using


    End Function
    Public Function ScaleHeight() As Double
        Using g As Graphics = entryBox.CreateGraphics
            Return ToScale(g, entryBox.ClientRectangle.Height, False)
        End Using
    End Function
    Public Function TEXTWIDTH(ByRef val_Renamed As String) As Double
        Using g As Graphics = entryBox.CreateGraphics
            Return ToScale(g, g.MeasureString(val_Renamed, picBoxFont).Width, True)
        End Using
    End Function

    ''' <summary>
    ''' Measures exactly as TEXTWIDTH does.
    ''' </summary>
    Public Function TEXTWIDTHVB(ByRef val_Renamed As String) As Double
        Using g As Graphics = entryBox.CreateGraphics
            Return ToScale(g, g.MeasureString(val_Renamed, picBoxFont).Width, True)
        End Using
    End Function

    Public Function TEXTHEIGHT(ByRef val_Renamed As String) As Double
        Using g As Graphics = entryBox.CreateGraphics
            ' The height is measured for the current picBoxFont; a temporary font from a
            ' heightScale call is not taken into account.
            Return ToScale(g, g.MeasureString(val_Renamed, picBoxFont).Height, False)
        End Using
    End Function

    Public Sub AddImage(ByRef image_pathname As String, ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double)
        Using g As Graphics = entryBox.CreateGraphics
            ' The file is loaded again on every call and disposed after drawing, so no file handle
            ' is kept. A missing or unreadable file makes FromFile throw, and the exception leaves
            ' this method.
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(image_pathname)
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






    Public Sub SetRealObject(ByRef inPicBox As PictureBox)
        ' Every drawing and measuring method uses this control, so this call must come first.
        entryBox = inPicBox

    End Sub

    Public Sub SetScaleMode(ByRef val_Renamed As Short)
        ' Only the values 5 and 6 change the conversions; any other value is treated as pixels.
        _scaleMode = val_Renamed
    End Sub

    Public Sub Setfont(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean)
        Dim style As FontStyle
        ' The style flags are distinct bits and Regular is 0, so the additions act as a bitwise
        ' OR: bold plus italic gives 1 + 2 = 3.
        style = CType(FontStyle.Regular + If(inFontBold, FontStyle.Bold, FontStyle.Regular) + If(inFontItalic, FontStyle.Italic, FontStyle.Regular), FontStyle)

        Dim fname As String
        ' Both "Cour" and an empty name map to Courier New.
        If inFontName = "Cour" Then
            fname = "Courier New" 'visual basic converts Cour
        Else
            If inFontName = "" Then
                fname = "Courier New"  'default font
            Else
                fname = inFontName
            End If
        End If

        ' Resets the color to black, so a color set earlier by SetfontExtended does not carry
        ' over.
        picBoxColor = Color.Black
        Try
            ' If the family name cannot be resolved, the constructor throws and the catch retries
            ' with Courier New at the same size and style. That retry itself is not guarded.
            picBoxFont = New Font(New FontFamily(fname), CType(inFontSize, Single), style, GraphicsUnit.Point)
        Catch ex As Exception
            picBoxFont = New Font(New FontFamily("Courier New"), CType(inFontSize, Single), style, GraphicsUnit.Point)
        End Try

    End Sub
    Public Sub SetfontExtended(ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef inFontStrikeThru As Boolean, ByRef inFontUnderline As Boolean, ByRef inForeColor As Integer)

        Dim style As FontStyle
        ' Strikeout and Underline are added in the same way, and each flag is a separate bit.
        style = CType(FontStyle.Regular + If(inFontBold, FontStyle.Bold, FontStyle.Regular) + If(inFontItalic, FontStyle.Italic, FontStyle.Regular) + If(inFontStrikeThru, FontStyle.Strikeout, FontStyle.Regular) + If(inFontUnderline, FontStyle.Underline, FontStyle.Regular), FontStyle)

        Dim fname As String
        If inFontName = "Cour" Then
            fname = "Courier New" 'visual basic converts Cour
        Else
            If inFontName = "" Then
                fname = "Courier New"  'default font
            Else
                fname = inFontName
            End If
        End If

        ' The foreground color comes from an OLE color integer and lasts until the next Setfont or
        ' SetfontExtended call.
        picBoxColor = ColorTranslator.FromOle(inForeColor)
        Try
            picBoxFont = New Font(New FontFamily(fname), CType(inFontSize, Single), style, GraphicsUnit.Point)
        Catch ex As Exception
            picBoxFont = New Font(New FontFamily("Courier New"), CType(inFontSize, Single), style, GraphicsUnit.Point)
        End Try

    End Sub

    Public Sub PenWidth(ByRef startX As Double, ByRef starty As Double, ByRef endX As Double, ByRef endY As Double, ByRef penWidthValue As Double, ByRef color As Integer)
        Using g As Graphics = entryBox.CreateGraphics
            Using penP As New Pen(ColorTranslator.FromOle(color))
                ' The pen width is used as pixels without conversion, while the end points go
                ' through FromScale.
                penP.Width = CType(penWidthValue, Single)
                g.DrawLine(penP, CSng(FromScale(g, startX, True)), CSng(FromScale(g, starty, False)), CSng(FromScale(g, endX, True)), CSng(FromScale(g, endY, False)))
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' The screen has no unprintable margin, so the offset is 0.
    ''' </summary>
    Public Function PHYSICALX() As Double
        Return 0
    End Function
    Public Function PHYSICALY() As Double
        Return 0
    End Function

    ''' <summary>
    ''' Nothing is wrapped; the string goes to PrintText as a single call, with the same clamping of
    ''' negative coordinates.
    ''' </summary>
    Public Sub PrintParagraph(ByVal str_Renamed As String, ByRef xcor As Double, ByRef ycor As Double)
        PrintText(str_Renamed, xcor, ycor)
    End Sub

    Private Function GraphicsUnitFromScale() As GraphicsUnit
        Select Case CType(_scaleMode, VB6ScaleModeConstants)
            Case VB6ScaleModeConstants.vbInches
                Return GraphicsUnit.Inch
            Case VB6ScaleModeConstants.vbMillimeters
                Return GraphicsUnit.Millimeter
            Case Else
                Return GraphicsUnit.Pixel
        End Select
    End Function

    ''' <summary>
    ''' Multiplies by the axis DPI and floors the result: in mode 6 at DpiX 96, 10 mm gives 96 *
    ''' 0.0393701 * 10 = 37.795, which becomes 37 pixels. Flooring drops the fraction, so small
    ''' sizes can shrink by up to one pixel.
    ''' </summary>
    Private Function FromScale(ByRef g As Graphics, ByVal value As Double, ByVal horizontal As Boolean) As Double
        Dim factor As Double
        If horizontal Then
            factor = g.DpiX
        Else
            factor = g.DpiY
        End If
        If _scaleMode = 5 Then 'inches
            Return Math.Floor(factor * value)
        ElseIf _scaleMode = 6 Then 'millimeters
            Return Math.Floor(factor * 0.0393701 * value) 'mm to inch
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' This is the inverse of FromScale but without flooring, so a round trip can drift: 10 mm
    ''' becomes 37 pixels, and 37 pixels comes back as 37 / 96 * 25.4 ≈ 9.79 mm.
    ''' </summary>
    Private Function ToScale(ByRef g As Graphics, ByVal value As Double, ByVal horizontal As Boolean) As Double
        Dim factor As Double
        If horizontal Then
            factor = g.DpiX
        Else
            factor = g.DpiY
        End If
        If _scaleMode = 5 Then 'inches
            Return value / factor
        ElseIf _scaleMode = 6 Then 'millimeters
            Return value / factor * 25.4 'inch to mm
        Else
            Return value
        End If
    End Function
End Class
