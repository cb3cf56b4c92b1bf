' Wraps one of three printer back ends, chosen by a numeric type code, and forwards text, drawing,
' font, page and image calls to it through a late-bound Object field. Members missing on the
' chosen back end therefore fail only at run time. Constructor must run first, either through the
' parameterised New or directly after the empty New. It creates the back end, marks the document
' open and can attach an outside object. Several helpers shrink the font step by step until text
' fits a span, then place it left, centred or rotated. Dispose ends an open document and drops the
' back end.
Imports System.IO

Public Class OBJPrinter
    Implements IDisposable

    ''' <summary>
    ''' Late-bound back end. It stays Nothing until Constructor succeeds, so any forwarded call
    ''' before then fails.
    ''' </summary>
    Private obj As Object
    ''' <summary>
    ''' Assigned before the code is validated, so after a failed Constructor GetObjType still
    ''' returns the rejected code.
    ''' </summary>
    Private objType As Short
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Set once a back end is created or StartDoc is called. Dispose checks it to decide whether
    ''' EndDoc must run.
    ''' </summary>
    Private documentOpen As Boolean = False

    ''' <summary>
    ''' These three codes are the only ones Constructor accepts; any other value makes it return
    ''' False.
    ''' </summary>
    Public Const PICTURE_PRINTER As Short = 3
    Public Const GRAPHICS_PRINTER As Short = 6
    Public Const PDF_SHARP As Short = 7

    ''' <summary>
    ''' Creates no back end, so Constructor must be called before any other member.
    ''' </summary>
    Public Sub New()

    End Sub

    'constructor simple - for forms
    Public Sub New(ByVal objType As Short, ByRef realObject As Object)
        ' Passes an empty filename, which only the PDF back end would read.
        If Not Constructor(objType, realObject, "") Then
            Throw New Exception(Lt("Invalid constructor for object printer type"))
        End If
    End Sub

    'constructor with filename - except gcard
    Public Sub New(ByVal objType As Short, ByRef realObject As Object, filename As String)
        If Not Constructor(objType, realObject, filename) Then
            Throw New Exception(Lt("Invalid constructor for object printer type"))
        End If
    End Sub

    ''' <summary>
    ''' Passes Nothing as the outside object, so the Finally block in the overload never calls
    ''' SetRealObject.
    ''' </summary>
    Public Function Constructor(ByRef param As OBJPrinterParam) As Boolean
        Return Constructor(param.objType, Nothing, param.fileName)
    End Function

    ''' <summary>
    ''' Returns False for an unknown code and leaves obj unchanged. The Finally block runs after
    ''' each Return, so the outside object is attached only once the back end exists. An exception
    ''' from a back-end constructor propagates to the caller.
    ''' </summary>
    Public Function Constructor(objType As Short, ByRef realObject As Object, filename As String) As Boolean

        Try
            Me.objType = objType
            Select Case objType
                Case PICTURE_PRINTER
                    obj = New PicPrinter
                    documentOpen = True
                    Return True
                Case GRAPHICS_PRINTER
                    obj = New GphPrinter()
                    documentOpen = True
                    Return True

                Case PDF_SHARP
                    ' Only the PDF back end takes the filename, and it works in millimetres.
                    obj = New PDFSharpW(filename, PDFSharpW.Scale.Millimeters)
                    documentOpen = True
                    Return True
                Case Else
                    Return False
            End Select
        Finally
            'At this point,the object should be initialized some how, so
            'set the realobject pointer to point to the object.
            If documentOpen Then
                ' SetRealObject acts only for the picture and graphics back ends, so for PDF this
                ' does nothing.
                If realObject IsNot Nothing Then SetRealObject(realObject)
            End If
        End Try
    End Function

    Public Sub PrintText(ByVal printableText As String, ByVal x As Double, ByVal y As Double)
        ' Nothing is skipped silently, but an empty string is still forwarded.
        If printableText Is Nothing Then Exit Sub

        obj.PrintText(printableText, x, y)
    End Sub

    Public Sub PrintTextH(ByVal printableText As String, ByVal x As Double, ByVal y As Double, ByVal height As Double)
        If printableText Is Nothing Then Exit Sub

        obj.PrintTextH(printableText, x, y, height)
    End Sub

    Public Sub PrintTextH_Rotate(ByVal printableText As String, ByVal x As Double, ByVal y As Double, ByVal height As Double, ByVal rotation As String)
        If printableText Is Nothing Then Exit Sub

        obj.PrintTextH_Rotate(printableText, x, y, height, rotation)
    End Sub

    Public Sub PrintParagraph(ByVal text As String, ByVal xcor As Double, ByVal ycor As Double)
        If text Is Nothing Then Exit Sub

        obj.printParagraph(text, xcor, ycor)
    End Sub

    Public Sub PrintParagraph(ByVal text As String, ByVal xcor As Double, ByVal ycor As Double, ByVal horizontalMargin As Double, ByVal verticalMargin As Double)
        If text Is Nothing Then Exit Sub

        obj.printParagraph(text, xcor, ycor, horizontalMargin, verticalMargin)
    End Sub

    Public Sub PrintLeftJustifiedReduceFontIfNeeded(ByRef printableText As String, ByRef minX As Double, ByRef maxX As Double, ByRef y As Double, ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean)
        If printableText Is Nothing Then Exit Sub

        ' Delegates with a height of 0.0. inFontSize is ByRef, so the caller's variable comes back
        ' reduced.
        PrintLeftJustifiedReduceFontIfNeededH(printableText, minX, maxX, y, inFontName, inFontSize, inFontBold, inFontItalic, 0.0)
    End Sub

    Public Sub PrintLeftJustifiedReduceFontIfNeededH(ByRef printableText As String, ByRef minX As Double, ByRef maxX As Double, ByRef y As Double, ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef heightMM As Double)
        Dim stringWidth As Double
        Dim allocatedWidth As Double
        Dim newX As Double

        If printableText Is Nothing Then Exit Sub

        ' Example: minX 10 and maxX 60 give an allocated width of 50.
        allocatedWidth = maxX - minX
        ' Starting one unit over the allocation forces at least one measurement, unless the size
        ' is already 5 or less. In that case no font is set, and the text prints in whatever font
        ' was set last.
        stringWidth = allocatedWidth + 1
        ' The size is decremented after measuring, so the applied font is the last one measured
        ' and inFontSize ends one lower. Example: size 12 measures 58 and drops to 11; size 11
        ' measures 48 and the loop ends with inFontSize 10. A size-6 font that is still too wide
        ' is used anyway, because the next decrement reaches 5 and stops the loop.
        Do While (stringWidth > allocatedWidth And inFontSize > 5)
            Setfont(inFontName, inFontSize, inFontBold, inFontItalic)
            stringWidth = TEXTWIDTH(printableText)
            ' A measured width of exactly 1 ends the loop at once, without reducing the size
            ' further.
            If stringWidth = 1 Then Exit Do
            inFontSize = inFontSize - 1
        Loop
        newX = minX
        ' Left-justified text always starts at minX, whether or not it fits.
        PrintTextH(printableText, newX, y, heightMM)
    End Sub

    Public Sub PrintRotatedText(ByRef printableText As String, ByRef x As Double, ByRef y As Double, ByRef rotation As Double)
        If printableText Is Nothing Then Exit Sub

        obj.printRotatedText(printableText, x, y, rotation)
    End Sub

    Public Sub PrintRotatedTextH(ByRef printableText As String, ByRef x As Double, ByRef y As Double, ByRef rotation As Double, ByRef heightMM As Double)
        If printableText Is Nothing Then Exit Sub

        obj.printRotatedTextH(printableText, x, y, rotation, heightMM)
    End Sub

    Public Sub PrintRightJustifiedText(ByRef printableText As String, ByRef x As Double, ByRef y As Double)
        If printableText Is Nothing Then Exit Sub

        obj.printRightJustifiedText(printableText, x, y)
    End Sub

    Public Sub PrintRightJustifiedTextH(ByRef printableText As String, ByRef x As Double, ByRef y As Double, ByRef heightMM As Double)
        If printableText Is Nothing Then Exit Sub

        obj.printRightJustifiedTextH(printableText, x, y, heightMM)
    End Sub

    Public Function GetObjType() As Short
        Return objType
    End Function

    Public Function GetCurrentPageNum() As Short
        Return obj.getCurrentPageNum()
    End Function

    Public Function GetFontSize() As Short
        Return obj.getFontSize()
    End Function

    ''' <summary>
    ''' Any exception from the back end yields 0 instead of propagating. GetWidth, GetCurrentX and
    ''' GetCurrentY do the same.
    ''' </summary>
    Public Function GetHeight() As Double
        Try
            Return obj.getHeight
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function GetScaleMode() As Short
        Return obj.getScaleMode()
    End Function

    Public Function GetWidth() As Double
        Try
            Return obj.getWidth
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub KillDoc()
        obj.KillDoc()
    End Sub

    Public Sub Pen(ByRef startx As Double, ByRef starty As Double, ByRef endX As Double, ByRef endY As Double, ByRef color As Integer)
        ' Converts the end point into lengths for LineBox. Example: from (10,20) to (30,25) gives
        ' lenX 20 and lenY 5.
        obj.LineBox(startx, starty, (endX - startx), (endY - starty), color)
    End Sub

    Public Sub PenWidth(ByRef startx As Double, ByRef starty As Double, ByRef endX As Double, ByRef endY As Double, ByRef penWidth As Double, ByRef color As Integer)
        obj.penWidth(startx, starty, endX, endY, penWidth, color)
    End Sub

    Public Sub LineBox(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
        obj.LineBox(startx, starty, lenX, LenY, color)
    End Sub

    Public Sub LineBoxPenWidth(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef penWidth As Double, ByRef color As Integer, ByRef fillColor As Integer)
        obj.LineBoxPenWidth(startx, starty, lenX, LenY, penWidth, color, fillColor)
    End Sub

    Public Sub LineBoxFill(ByRef startx As Double, ByRef starty As Double, ByRef lenX As Double, ByRef LenY As Double, ByRef color As Integer)
        obj.LineBoxFill(startx, starty, lenX, LenY, color)
    End Sub

    Public Sub AddCircle(ByRef startx As Double, ByRef starty As Double, ByRef radius As Double, ByRef borderWidth As Double, ByRef borderColor As Integer, ByRef fillColor As Integer)
        obj.AddCircle(startx, starty, radius, borderWidth, borderColor, fillColor)
    End Sub

    Public Sub StartPage(ByRef inPaperSize As Short, ByRef inPaperOrientation As Short)
        ' The PDF back end starts pages through a separate method that takes the same paper size
        ' and orientation codes.
        If objType = PDF_SHARP Then
            obj.AddPageNeedsConversion(inPaperSize, inPaperOrientation)
        Else
            obj.startPage(inPaperSize, inPaperOrientation)
        End If
    End Sub

    Public Sub SetCurrentX(ByRef newX As Double)
        obj.SetCurrentX(newX)
    End Sub

    Public Sub SetCurrentY(ByRef newY As Double)
        obj.SetCurrentY(newY)
    End Sub

    Public Function GetCurrentX() As Double
        Try
            Return obj.getCurrentX
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function GetCurrentY() As Double
        Try
            Return obj.GetCurrentY()
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function GetDpiX() As Double
        Return obj.GetDpiX()
    End Function

    Public Sub EndDoc()
        obj.EndDoc()
    End Sub

    Public Sub NewPage()
        obj.newPage()
    End Sub

    Public Function StartDoc(ByVal fileName As String) As Boolean
        ' The flag is set before the back end is called, so Dispose still calls EndDoc if StartDoc
        ' returns False or throws.
        documentOpen = True
        Return obj.StartDoc(fileName)
    End Function

    Public Sub SetCopies(ByVal copies As Short)
        obj.setCopies(copies)
    End Sub

    Public Function ScaleHeight() As Double
        ScaleHeight = obj.ScaleHeight()
    End Function

    Public Function ScaleWidth() As Double
        ScaleWidth = obj.ScaleWidth()
    End Function

    Public Function TEXTWIDTHVB(ByVal printableText As String) As Double
        TEXTWIDTHVB = obj.TEXTWIDTHVB(printableText)
    End Function

    Public Function TEXTWIDTH(ByVal printableText As String) As Double
        Return obj.TEXTWIDTH(printableText)
    End Function

    Public Function TEXTHEIGHT(ByVal printableText As String) As Double
        Return obj.TEXTHEIGHT(printableText)
    End Function

    Public Function PHYSICALX() As Double
        PHYSICALX = obj.PHYSICALX()
    End Function

    Public Function PHYSICALY() As Double
        PHYSICALY = obj.PHYSICALY()
    End Function

    Public Function PageMeasurements() As RectangleF
        Dim realObj As Object

        ' A Nothing result becomes an empty RectangleF with every field zero. Any other value is
        ' unboxed with DirectCast, which throws if it is not a RectangleF.
        realObj = obj.pageMeasurements
        If realObj Is Nothing Then
            Dim rv As New RectangleF
            Return rv
        Else
            Return DirectCast(realObj, RectangleF)
        End If
    End Function

    Public Sub AddImage(ByVal image_pathname As String, ByVal startx As Double, ByVal starty As Double, ByVal lenX As Double, ByVal LenY As Double)
        obj.AddImage(image_pathname, startx, starty, lenX, LenY)
    End Sub

    Public Sub AddImageDPI(ByVal image_pathname As String, ByVal startx As Double, ByVal starty As Double, ByVal lenX As Double, ByVal LenY As Double, ByVal DPI As Short)
        ' The picture back end receives no DPI, so the DPI argument is ignored for it.
        If objType = PICTURE_PRINTER Then
            obj.AddImage(image_pathname, startx, starty, lenX, LenY)
        Else
            obj.AddImageDPI(image_pathname, startx, starty, lenX, LenY, DPI)
        End If
    End Sub

    Public Sub AddResourceImageDPI(ByRef imageName As String, ext As String, ByVal startx As Double, ByVal starty As Double, ByVal lenX As Double, ByVal LenY As Double, ByVal DPI As Short)
        ' Builds a unique name in the temp folder and adds a leading dot only when ext lacks one.
        ' Example: "png" becomes ".png", and ".png" is kept as is.
        Dim image_pathname As String = GenerateUniqueFileName(Path.GetTempPath, (If(ext.StartsWith("."), "", ".")) & ext)
        ' The resource is fetched late-bound and must expose a save method that takes a path.
        Dim resourceImage As Object = My.Resources.ResourceManager.GetObject(imageName)
        Try
            resourceImage.save(image_pathname)
        Finally
            ' The resource is released as soon as it is saved, because only the file on disk is
            ' passed to the back end.
            If TypeOf resourceImage Is IDisposable Then DirectCast(resourceImage, IDisposable).Dispose()
        End Try

        If objType = PICTURE_PRINTER Then
            obj.AddImage(image_pathname, startx, starty, lenX, LenY)
        Else
            obj.AddImageDPI(image_pathname, startx, starty, lenX, LenY, DPI)
        End If
    End Sub

    Public Sub AddImageRecompressLossy(ByVal image_pathname As String, ByVal startx As Double, ByVal starty As Double, ByVal lenX As Double, ByVal LenY As Double, ByVal quality As Short, ByVal DPI As Short)
        obj.AddImageRecompressLossy(image_pathname, startx, starty, lenX, LenY, quality, DPI)
    End Sub

    Public Sub SetFillStyle(ByVal fillStyle As Short)
        obj.setFillStyle(fillStyle)
    End Sub

    Public Sub SetScaleMode(ByVal scaleMode As Short)
        obj.setScaleMode(scaleMode)
    End Sub

    Public Sub Setfont(ByVal inFontName As String, ByVal inFontSize As Double, Optional ByVal inFontBold As Boolean = False, Optional ByVal inFontItalic As Boolean = False)
        obj.setfont(inFontName, inFontSize, inFontBold, inFontItalic)
    End Sub

    Public Sub SetfontExtended(ByVal inFontName As String, ByVal inFontSize As Short, ByVal inFontBold As Boolean, ByVal inFontItalic As Boolean, ByVal inFontStrikeThru As Boolean, ByVal inFontUnderline As Boolean, ByVal inForeColor As Integer)
        obj.setfontExtended(inFontName, inFontSize, inFontBold, inFontItalic, inFontStrikeThru, inFontUnderline, inForeColor)
    End Sub

    Public Sub SetHeight(ByVal height As Short)
        obj.setHeight(height)
    End Sub

    Public Sub SetWidth(ByVal width As Short)
        obj.setWidth(width)
    End Sub

    Public Sub SetRealObject(ByRef inRealObject As Object)
        ' Only the picture and graphics back ends receive the outside object; other codes do
        ' nothing.
        Select Case objType
            Case PICTURE_PRINTER
                obj.setRealObject(inRealObject)
            Case GRAPHICS_PRINTER
                obj.setRealObject(inRealObject)
        End Select
    End Sub

    Public Sub PrintCenteredReduceFontIfNeeded(ByVal printableText As String, ByVal minX As Double, ByVal maxX As Double, ByVal y As Double, ByVal inFontName As String, ByVal inFontSize As Short, ByVal inFontBold As Boolean, ByVal inFontItalic As Boolean)
        If printableText Is Nothing Then Exit Sub

        ' Delegates with a height of 0.0. The parameters here are ByVal, so the caller's font size
        ' is not changed.
        PrintCenteredReduceFontIfNeededH(printableText, minX, maxX, y, inFontName, inFontSize, inFontBold, inFontItalic, 0.0)
    End Sub

    Public Sub PrintCenteredReduceFontIfNeededH(ByVal printableText As String, ByVal minX As Double, ByVal maxX As Double, ByVal y As Double, ByVal inFontName As String, ByVal inFontSize As Short, ByVal inFontBold As Boolean, ByVal inFontItalic As Boolean, ByVal heightMM As Double)
        Dim stringWidth As Double
        Dim allocatedWidth As Double
        Dim newX As Double

        If printableText Is Nothing Then Exit Sub

        allocatedWidth = maxX - minX
        stringWidth = allocatedWidth + 1
        Do While (stringWidth > allocatedWidth And inFontSize > 5)
            Setfont(inFontName, inFontSize, inFontBold, inFontItalic)
            stringWidth = TEXTWIDTH(printableText)
            If stringWidth = 1 Then Exit Do
            inFontSize = inFontSize - 1
        Loop
        ' Centres the measured width in the span. Example: minX 10, allocated 50 and width 40 give
        ' newX 15. If the loop never ran, stringWidth is still allocated plus 1, so newX lands
        ' half a unit left of minX.
        newX = minX + ((allocatedWidth - stringWidth) / 2)
        PrintTextH(printableText, newX, y, heightMM)
    End Sub

    Public Sub PrintCenteredReduceFontIfNeededH_RotateVert(ByRef printableText As String, ByRef x As Double, ByRef minY As Double, ByRef maxY As Double, ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef heightMM As Double, ByRef rotation As String)
        Dim stringWidth As Double
        Dim allocatedWidth As Double
        Dim newY As Double

        If printableText Is Nothing Then Exit Sub

        ' Rotation is compared as text. Only "90" and "270" set the font and position; any other
        ' value leaves newY at 0 and prints in the current font.
        If rotation = "90" Then
            ' Rotated text runs along the y axis, so the span between minY and maxY serves as the
            ' width to fit.
            allocatedWidth = maxY - minY
            stringWidth = allocatedWidth + 1
            Do While (stringWidth > allocatedWidth And inFontSize > 5)
                Setfont(inFontName, inFontSize, inFontBold, inFontItalic)
                stringWidth = TEXTWIDTH(printableText)
                If stringWidth = 1 Then Exit Do
                inFontSize = inFontSize - 1
            Loop
            ' At 90 degrees the text starts from maxY and runs toward minY. Example: minY 10, maxY
            ' 70 and width 40 give newY 60; at 270 the same numbers give newY 20.
            newY = maxY - ((allocatedWidth - stringWidth) / 2)

        ElseIf rotation = "270" Then
            allocatedWidth = maxY - minY
            stringWidth = allocatedWidth + 1
            Do While (stringWidth > allocatedWidth And inFontSize > 5)
                Setfont(inFontName, inFontSize, inFontBold, inFontItalic)
                stringWidth = TEXTWIDTH(printableText)
                If stringWidth = 1 Then Exit Do
                inFontSize = inFontSize - 1
            Loop
            newY = minY + ((allocatedWidth - stringWidth) / 2)
        End If
        PrintTextH_Rotate(printableText, x, newY, heightMM, rotation)
    End Sub

    Public Sub PrintCenteredReduceFontIfNeededTwoLines(ByRef printableText As String, ByRef val2 As String, ByRef minX As Double, ByRef maxX As Double, ByRef y As Double, ByRef y2 As Double, ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean)
        Dim stringWidth As Double
        Dim stringWidth2 As Double
        Dim allocatedWidth As Double
        Dim newX As Double

        If printableText Is Nothing Then Exit Sub

        allocatedWidth = maxX - minX
        stringWidth = allocatedWidth + 1
        stringWidth2 = allocatedWidth + 1
        ' Shrinking continues while either line is too wide, so the loop stops only once both
        ' lines fit or the minimum size is reached. Both lines are printed in the same font
        ' size.
        Do While ((stringWidth > allocatedWidth Or stringWidth2 > allocatedWidth) And inFontSize > 5)
            ' Unlike the single-line helpers, there is no early exit on a width of 1, and the size
            ' is reduced on every pass.
            Setfont(inFontName, inFontSize, inFontBold, inFontItalic)
            stringWidth = TEXTWIDTH(printableText)
            stringWidth2 = TEXTWIDTH(val2)
            inFontSize = inFontSize - 1
        Loop
        ' Each line is centred on its own measured width, so the two lines can start at different
        ' x positions.
        newX = minX + ((allocatedWidth - stringWidth) / 2)
        PrintText(printableText, newX, y)

        ' val2 is not checked for Nothing, unlike printableText.
        newX = minX + ((allocatedWidth - stringWidth2) / 2)
        PrintText(val2, newX, y2)
    End Sub

    Public Sub PrintRightJustifiedTextTrimIfNeededH(ByRef printableText As String, ByRef minX As Double, ByRef maxX As Double, ByRef y As Double, ByRef inFontName As String, ByRef inFontSize As Short, ByRef inFontBold As Boolean, ByRef inFontItalic As Boolean, ByRef heightMM As Double)
        Dim stringWidth As Double
        Dim allocatedWidth As Double
        Dim newX As Double

        If printableText Is Nothing Then Exit Sub

        ' The font is set once at the given size and never reduced; this helper shortens the text
        ' instead.
        Setfont(inFontName, inFontSize, inFontBold, inFontItalic)
        allocatedWidth = maxX - minX
        stringWidth = TEXTWIDTH(printableText)
        ' Drops one character from the end per pass until the text fits. Because printableText is
        ' ByRef, the caller's string comes back trimmed. Example: "ABCDEF" measuring 30 in a span
        ' of 25 loses characters until its width is 25 or less.
        Do While (stringWidth > allocatedWidth And stringWidth > 0)
            printableText = Left(printableText, printableText.Length - 1)
            stringWidth = TEXTWIDTH(printableText)
        Loop
        ' The text ends at maxX.
        newX = maxX - stringWidth
        ' The height is passed through as given, unlike the reduce-font helpers, which pass a
        ' fixed 0.0 from their short forms.
        PrintTextH(printableText, newX, y, heightMM)
    End Sub

    Public Function StartPageFromFile(ByRef pathname As String, ByRef page_number As Short) As String
        Return obj.StartPageFromFile(pathname, page_number)
    End Function

    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Repeated calls do nothing once disposedValue is set, so EndDoc runs at most once.
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    ' EndDoc runs only if a document was opened. The Finally clause clears obj
                    ' even if EndDoc throws, and the exception still propagates.
                    If documentOpen Then EndDoc()
                Finally
                    If (obj IsNot Nothing) Then
                        obj = Nothing
                    End If
                End Try
            End If
        End If
        ' This is set even when disposing is False, so any later Dispose call skips the cleanup.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' The cleanup has already run, so the runtime is told not to finalize this instance.
        GC.SuppressFinalize(Me)
    End Sub
End Class
