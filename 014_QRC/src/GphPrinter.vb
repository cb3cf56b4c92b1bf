' Offers a printer-style drawing interface that paints text, lines, boxes, circles, pies and
' images onto a Graphics surface supplied through SetRealObject. Coordinates are taken in the unit
' chosen by SetScaleMode and converted with FromScale before drawing, while measurements are
' returned through ToScale. Font, text colour and a current x/y position are shared state: Setfont
' or SetfontExtended must run before any text call, and PrintText moves the current position down
' one line each time. Document and page calls mostly do nothing, except StartDoc and KillDoc,
' which clear the surface to white.
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Printing

Class GphPrinter

    ''' <summary>
    ''' The drawing surface set by SetRealObject; every drawing and measuring call needs it to be
    ''' set first.
    ''' </summary>
    Private entryGraphics As Graphics
    Private picBoxFont As Font
    Private picBoxColor As Color
    ''' <summary>
    ''' Unit code used by FromScale and ToScale; 0 and any unlisted code leave values unconverted.
    ''' </summary>
    Private _scaleMode As Short = 0
    ''' <summary>
    ''' Default position used by PrintText and PrintRightJustifiedText when they receive a negative
    ''' coordinate.
    ''' </summary>
    Private currentX As Double
    Private currentY As Double
    Private Const PHYSICALOFFSETX As Integer = 112
    Private Const PHYSICALOFFSETY As Integer = 113


    ''' <summary>
    ''' Every pen starts one unit wide; callers that need another width overwrite it before drawing.
    ''' </summary>
    Private Function CreatePen(ByVal c As Color) As Pen
        Dim myPen As Pen = New Pen(c)
        myPen.Width = 1
        Return myPen
    End Function

    Sub PrintTextH(ByRef val_Renamed As String, ByRef x As Double, ByRef y As Double, ByRef heightMM As Double)
        DrawRotatedText(val_Renamed, x, y, 0, heightMM)
    End Sub

    Sub PrintRotatedText(ByRef val_Renamed As String, ByRef x As Double, ByRef y As Double, ByRef rotation As Double)
        DrawRotatedText(val_Renamed, x, y, rotation, 0)
    End Sub

    Sub PrintRotatedTextH(ByRef val_Renamed As String, ByRef x As Double, ByRef y As Double, ByRef rotation As Double, ByRef heightMM As Double)
        DrawRotatedText(val_Renamed, x, y, rotation, heightMM)
    End Sub

    ''' <summary>
    ''' A negative x or y means "use the current position". currentY advances even for empty text,
    ''' so an empty string still moves down one line. The step is the font's measured height,
    ''' converted from surface units by ToScale.
    ''' </summary>
    Sub PrintText(ByRef val_Renamed As String, ByVal x As Double, ByVal y As Double)
        If x < 0 Then x = currentX
        If y < 0 Then y = currentY

        If val_Renamed <> "" Then
            Using textBrush As New SolidBrush(picBoxColor)
                entryGraphics.DrawString(val_Renamed, picBoxFont, textBrush, FromScale(x, True), FromScale(y, False))
            End Using
        End If
        ' One line is the measured height of "X" in the current font, so the step changes with
        ' font size.
        currentY += ToScale(entryGraphics.MeasureString("X", picBoxFont).Height, False)
    End Sub

    ''' <summary>
    ''' RotateTransform turns the whole surface about its origin, so x and y are read in the rotated
    ''' frame. Rotating back by the negated angle afterwards keeps later drawing upright; skipping
    ''' it would leave every following call rotated.
    ''' </summary>
    Private Sub DrawRotatedText(ByVal val_Renamed As String, ByVal x As Double, ByVal y As Double, ByVal angle As Double, ByVal heightMM As Double)

        If angle <> 0 Then entryGraphics.RotateTransform(CSng(angle))

        If val_Renamed <> "" Then
            Using textBrush As New SolidBrush(picBoxColor)
                entryGraphics.DrawString(val_Renamed, picBoxFont, textBrush, FromScale(x, True), FromScale(y, False))
            End Using
        End If

        If angle <> 0 Then entryGraphics.RotateTransform(CSng(angle * -1))

    End Sub

    Sub PrintRightJustifiedTextH(ByRef val_Renamed As String, ByRef x As Double, ByRef y As Double, ByRef heightMM As Double)
        'HEIGHT DOES NOT SET - SO REMOVED******************************************************
        If val_Renamed <> "" Then
            Using textBrush As New SolidBrush(picBoxColor)
                ' x is the right edge: the measured text width is subtracted from it, so with no
                ' unit conversion, x 1000 and width 300 start the text at 700.
                entryGraphics.DrawString(val_Renamed, picBoxFont, textBrush, FromScale(x, True) - FromScale(TEXTWIDTH(val_Renamed), True), FromScale(y, False))
            End Using
        End If

    End Sub

    Sub PrintRightJustifiedText(ByRef val_Renamed As String, ByRef x As Double, ByRef y As Double)
        ' Unlike the H variant, this one honours negative coordinates as the current position and
        ' advances currentY afterwards.
        If x < 0 Then x = currentX
        If y < 0 Then y = currentY
        If val_Renamed <> "" Then
            Using textBrush As New SolidBrush(picBoxColor)
                entryGraphics.DrawString(val_Renamed, picBoxFont, textBrush, FromScale(x, True) - FromScale(TEXTWIDTH(val_Renamed), True), FromScale(y, False))
            End Using
        End If
        currentY += ToScale(entryGraphics.MeasureString("X", picBoxFont).Height, False)
    End Sub

    Public Function GetCurrentPageNum() As Short
        GetCurrentPageNum = 0
    End Function


    Function GetFontSize() As Single
        'fill variable with font's Size property value
        GetFontSize = picBoxFont.Size()
    End Function

    Function GetHeight() As Double
        ' Returns surface units straight from the clip bounds; ScaleWidth and ScaleHeight convert
        ' them to the caller's unit.
        GetHeight = entryGraphics.ClipBounds.Height
    End Function

    Public Function GetScaleMode() As Short
        GetScaleMode = _scaleMode
    End Function

    Function GetWidth() As Double
        GetWidth = entryGraphics.ClipBounds.Width
    End Function

    Sub KillDoc()
        entryGraphics.Clear(Color.White)
    End Sub

    Sub Line(ByRef startX As Double, ByRef starty As Double, ByRef endX As Double, ByRef endY As Double, ByRef colour As Color)
        Using myPen As Pen = CreatePen(colour)
            entryGraphics.DrawLine(myPen, Convert.ToSingle(startX), Convert.ToSingle(starty), Convert.ToSingle(endX), Convert.ToSingle(endY))
        End Using
    End Sub

    ''' <summary>
    ''' color is an OLE colour integer, converted with ColorTranslator.FromOle.
    ''' </summary>
    Sub LineBox(ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
        Using myPen As Pen = CreatePen(ColorTranslator.FromOle(color))
            entryGraphics.DrawRectangle(myPen, FromScale(startX, True), FromScale(starty, False), FromScale(lenX, True), FromScale(LenY, False))
        End Using
    End Sub

    Sub LineBoxFill(ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef colour As Integer)

        Dim myBrush As Brush
        ' This one colour value gets a transparent brush, so the box is left unfilled rather than
        ' painted.
        If colour = 16777215 Then
            myBrush = New SolidBrush(Color.Transparent)
        Else
            myBrush = New SolidBrush(ColorTranslator.FromOle(colour))
        End If
        entryGraphics.FillRectangle(myBrush, FromScale(startX, True), FromScale(starty, False), FromScale(lenX, True), FromScale(LenY, False))
        myBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Fills first through LineBoxFill and then strokes the outline, so the border lies over the
    ''' fill. The pen width is half the requested width passed through modStandardUtils.Floor, so a
    ''' request of 5 gives 2.
    ''' </summary>
    Sub LineBoxPenWidth(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef penWidth As Double, ByRef color As Integer, ByRef fillColor As Integer)

        Dim myPen As Pen = CreatePen(ColorTranslator.FromOle(color))
        myPen.Width = modStandardUtils.Floor(penWidth / 2)
        LineBoxFill(startx, starty, lenX, LenY, fillColor)

        Call entryGraphics.DrawRectangle(myPen, FromScale(startx, True), FromScale(starty, False), FromScale(lenX, True), FromScale(LenY, False))
        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Overload taking OLE colour integers, converted with FromOle and handed to the Color
    ''' overload.
    ''' </summary>
    Sub AddCircle(ByRef startx As Double, ByRef starty As Double, ByRef radius As Double, ByRef borderWidth As Double, ByRef borderColor As Integer, ByVal fillColor As Integer)
        AddCircle(startx, starty, radius, borderWidth, ColorTranslator.FromOle(borderColor), ColorTranslator.FromOle(fillColor))
    End Sub

    ''' <summary>
    ''' startx and starty are the centre; the bounding square starts one radius up and left and is
    ''' two radii wide. A white fill is replaced with transparent, so only the border shows.
    ''' </summary>
    Sub AddCircle(ByRef startx As Double, ByRef starty As Double, ByRef radius As Double, ByRef borderWidth As Double, ByRef borderColor As Color, ByVal fillColor As Color)
        Dim myPen As Pen = CreatePen(borderColor)
        myPen.Width = modStandardUtils.Floor(borderWidth / 2)
        If fillColor = Color.White Then fillColor = Color.Transparent
        Dim myBrush As Brush = New SolidBrush(fillColor)

        ' The fill is painted before the outline, so the border stays on top.
        entryGraphics.FillEllipse(myBrush, FromScale(startx - radius, True), FromScale(starty - radius, False), FromScale((radius * 2), True), FromScale((radius * 2), False))
        entryGraphics.DrawEllipse(myPen, FromScale(startx - radius, True), FromScale(starty - radius, False), FromScale((radius * 2), True), FromScale((radius * 2), False))
        myPen.Dispose()
        myBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the bounding square around the centre like AddCircle and also turns a white fill into
    ''' a transparent one; angles are passed to FillPie and DrawPie unchanged.
    ''' </summary>
    Sub AddPie(ByRef startx As Single, ByRef starty As Single, ByRef radius As Double, ByRef startAngle As Single, ByRef sweepAngle As Single, ByRef penWidth As Double, ByRef borderColor As Color, ByRef fillColor As Color)
        Dim myPen As Pen = CreatePen(borderColor)
        myPen.Width = modStandardUtils.Floor(penWidth / 2)
        If fillColor = Color.White Then fillColor = Color.Transparent
        Dim myBrush As Brush = New SolidBrush(fillColor)

        ' The fill is painted before the outline, so the border stays on top.
        entryGraphics.FillPie(myBrush, New Rectangle(startx - radius, starty - radius, (radius * 2), (radius * 2)), startAngle, sweepAngle)
        entryGraphics.DrawPie(myPen, New Rectangle(startx - radius, starty - radius, (radius * 2), (radius * 2)), startAngle, sweepAngle)
        myPen.Dispose()
        myBrush.Dispose()
    End Sub

    Sub StartPage(ByRef PaperSize As Short, ByRef paperOrientation As Short)
        'do nothing
    End Sub

    Sub EndDoc()
        'do nothing
    End Sub

    Sub NewPage()

    End Sub

    ''' <summary>
    ''' Always reports success after clearing the surface to white; filename is not used.
    ''' </summary>
    Function StartDoc(ByRef filename As String) As Boolean
        entryGraphics.Clear(Color.White)
        StartDoc = True

    End Function

    Sub SetCopies(ByRef val_Renamed As Short)
        'do nothing
    End Sub

    Public Function ScaleWidth() As Double
        ScaleWidth = ToScale(GetWidth(), True)
    End Function

    Public Function ScaleHeight() As Double
        ScaleHeight = ToScale(GetHeight(), False)
    End Function

    Public Function TEXTWIDTH(ByRef val_Renamed As String) As Double
        TEXTWIDTH = ToScale(entryGraphics.MeasureString(val_Renamed, picBoxFont).Width, True)
    End Function

    Public Function TEXTWIDTHVB(ByRef val_Renamed As String) As Double
        TEXTWIDTHVB = ToScale(entryGraphics.MeasureString(val_Renamed, picBoxFont).Width, True)
    End Function

    Public Function TEXTHEIGHT(ByRef val_Renamed As String) As Double
        TEXTHEIGHT = ToScale(entryGraphics.MeasureString(val_Renamed, picBoxFont).Height, False)
    End Function

    ''' <summary>
    ''' Origin is always 0,0; the size comes from the visible clip bounds, converted to the caller's
    ''' unit.
    ''' </summary>
    Function PageMeasurements() As RectangleF
        'Returns the size of the page
        Dim myRect As New RectangleF
        With myRect
            .X = 0
            .Y = 0
            .Width = ToScale(entryGraphics.VisibleClipBounds.Width, True)
            .Height = ToScale(entryGraphics.VisibleClipBounds.Height, False)
        End With
        Return myRect
    End Function


    Sub AddImage(ByRef image_pathname As String, ByRef startX As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double)
        ' The file is loaded on each call and released once drawn, so repeated calls read the file
        ' again.
        Using img As Image = Bitmap.FromFile(image_pathname)
            entryGraphics.DrawImage(img, FromScale(startX, True), FromScale(starty, False), FromScale(lenX, True), FromScale(LenY, False))
        End Using
    End Sub

    Sub AddImageDPI(ByVal image_pathname As String, ByVal startx As Double, ByVal starty As Double, ByVal lenX As Double, ByVal LenY As Double, ByVal DPI As Short)

        ' DPI is accepted but the image is stretched to the given box exactly as AddImage does.
        Using img As Image = Bitmap.FromFile(image_pathname)
            entryGraphics.DrawImage(img, FromScale(startx, True), FromScale(starty, False), FromScale(lenX, True), FromScale(LenY, False))
        End Using

    End Sub

    Sub SetFillStyle(ByRef val_Renamed As Short)

    End Sub

    Sub SetCurrentX(ByRef val_Renamed As Double)
        ' Negative values are clamped to 0, and because the parameter is ByRef the caller's
        ' variable is clamped too.
        If val_Renamed < 0 Then val_Renamed = 0
        currentX = val_Renamed
    End Sub

    Sub SetCurrentY(ByRef val_Renamed As Double)
        If val_Renamed < 0 Then val_Renamed = 0
        currentY = val_Renamed

    End Sub

    ''' <summary>
    ''' The Graphics is held by reference, not copied; once DisposeRealObject runs, it is disposed
    ''' for the caller as well.
    ''' </summary>
    Sub SetRealObject(ByRef inGraphics As Graphics)
        entryGraphics = inGraphics
    End Sub

    Sub DisposeRealObject()
        If Not (entryGraphics Is Nothing) Then
            entryGraphics.Dispose()
        End If
    End Sub

    Sub SetScaleMode(ByRef val_Renamed As Short)
        'Only twips are VB.Scalemode 1 because if you rotate a rectangle when ScaleMode=1,
        ' you get a distorted rectangle, no 3mm*3mm, so we export the current ScaleMode
        ' via function procedure GetScaleMode and convert all the measuremnts with
        ' ToScale/FromScale to standard twips (VB ScaleMode 1) in the internal routines to preserve
        ' a uniform size for the later rotated texts, rect., etc.

        _scaleMode = val_Renamed
    End Sub

    Sub Setfont(ByRef inFontName As String, ByRef inFontSize As Double, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean)

        ' ARIALBD is turned into Arial with bold forced on, changing the caller's variables
        ' because they are ByRef.
        If inFontName = "ARIALBD" Then
            inFontName = "ARIAL"
            inFontBold = True
        End If

        ' Combines FontStyle flags (Bold 1, Italic 2), so bold italic gives 3.
        Dim R As FontStyle = If(inFontBold, 1, 0) + If(inFontItalic, 2, 0)

        Dim text_Name As String
        If inFontName = "Cour" Then
            text_Name = "Courier New"
        ElseIf inFontName <> "" Then
            text_Name = inFontName
        Else
            text_Name = "Courier New"
        End If

        ' Every Setfont call resets the text colour to black; only SetfontExtended takes a colour.
        picBoxColor = Color.Black
        'Create the font.
        If inFontSize = 0 Then
            If picBoxFont IsNot Nothing Then
                inFontSize = picBoxFont.Size
            Else
                inFontSize = 10
            End If
        End If
        ' If the family cannot be created, for example for a name not installed, the font falls
        ' back to Courier New with the same size and style.
        Try
            picBoxFont = New Font(New FontFamily(text_Name), CType(inFontSize, Single), R, GraphicsUnit.Point)
        Catch ex As Exception
            picBoxFont = New Font(New FontFamily("Courier New"), CType(inFontSize, Single), R, GraphicsUnit.Point)
        End Try

    End Sub

    Sub SetfontExtended(ByRef inFontName As String, ByRef inFontSize As Double, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef inFontStrikeThru As Boolean, ByRef inFontUnderline As Boolean, ByRef inForeColor As Integer)


        If inFontName = "ARIALBD" Then
            inFontName = "ARIAL"
            inFontBold = True
        End If

        ' Adds Strikeout 8 and Underline 4 to the style flags, so bold with underline gives 5.
        Dim R As FontStyle = If(inFontBold, 1, 0) + If(inFontItalic, 2, 0) + If(inFontStrikeThru, 8, 0) + If(inFontUnderline, 4, 0)

        Dim text_Name As String
        If inFontName = "Cour" Then
            text_Name = "Courier New"
        ElseIf inFontName <> "" Then
            text_Name = inFontName
        Else
            text_Name = "Courier New"
        End If

        picBoxColor = ColorTranslator.FromOle(inForeColor)
        'Create the font.
        If inFontSize = 0 Then
            If picBoxFont IsNot Nothing Then
                inFontSize = picBoxFont.Size
            Else
                inFontSize = 10
            End If
        End If
        Try
            picBoxFont = New Font(New FontFamily(text_Name), CType(inFontSize, Single), R, GraphicsUnit.Point)
        Catch ex As Exception
            picBoxFont = New Font(New FontFamily("Courier New"), CType(inFontSize, Single), R, GraphicsUnit.Point)
        End Try


    End Sub

    Sub PenWidth(ByRef startX As Double, ByRef starty As Double, ByRef endX As Double, ByRef endY As Double, ByRef penWidth As Double, ByRef color As Integer)
        Dim myPen As Pen
        myPen = New Pen(ColorTranslator.FromOle(color))
        ' Unlike the box and circle calls, the width is used as given rather than halved.
        myPen.Width = penWidth

        entryGraphics.DrawLine(myPen, FromScale(startX, True), FromScale(starty, False), FromScale(endX, True), FromScale(endY, False))
        myPen.Dispose()
    End Sub

    Function PHYSICALX() As Double
        PHYSICALX = 0
    End Function

    Function PHYSICALY() As Double
        PHYSICALY = 0
    End Function

    ''' <summary>
    ''' Draws the whole string as one PrintText call at the given position, with no wrapping.
    ''' </summary>
    Sub PrintParagraph(ByVal str_Renamed As String, ByRef xcor As Double, ByRef ycor As Double)
        PrintText(str_Renamed, xcor, ycor)
    End Sub

    ''' <summary>
    ''' Turns a caller value into surface units. Code 5 multiplies by 100 and floors, so 2.5 becomes
    ''' 250; code 6 multiplies by 3.93701 and floors; other codes pass the value through.
    ''' </summary>
    Private Function FromScale(value As Double, horizontal As Boolean) As Single
        If _scaleMode = 5 Then 'Hundredths of a Millimeter
            Return Math.Floor(value * 100)
        ElseIf _scaleMode = 6 Then 'Thousandths of an Inch
            Return Math.Floor(value * 3.93701)
        Else 'twips (Well, anything else is also Twips...)
            Return value 'Twips, no conversion
        End If
    End Function

    ''' <summary>
    ''' Turns a surface measurement into caller units. Code 5 divides by 100, so 250 becomes 2.5;
    ''' code 6 divides by 100 and multiplies by 25.4; code 7 divides by 55; other codes return the
    ''' value unchanged.
    ''' </summary>
    Private Function ToScale(value As Double, horizontal As Boolean) As Double
        If _scaleMode = 5 Then 'Hundredths of a Millimeter
            Return value / 100
        ElseIf _scaleMode = 6 Then 'Thousandths of an Inch
            Return value / 100 * 25.4
        ElseIf _scaleMode = 7 Then 'Pixels
            Return value / 55
        Else 'twips (Well, anything else is also Twips...)
            Return value 'Twips, no conversion
        End If
    End Function

End Class
