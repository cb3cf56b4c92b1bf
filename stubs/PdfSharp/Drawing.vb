' Stand-in for PdfSharp.Drawing and PdfSharp.Drawing.Layout (graphics on a PDF page, fonts, brushes,
' pens, images, forms, units and text layout) as the code calls them, handing the work on to the
' served package PdfSharpCore. PdfSharpCore finds the fonts in the system's font folders and takes a
' fallback font where a family (e.g. Arial) is not installed.
Imports Core = PdfSharpCore

Namespace Global.PdfSharp.Drawing

    ''' <summary>
    ''' Wraps PdfSharpCore's drawing and layout classes under PDFsharp's names, so that callers
    ''' written for PDFsharp build against this package instead. Each wrapper holds the package's
    ''' own object in Inner, or builds one with ToCore, and forwards every call to it. Enums cross
    ''' between the two libraries by their integer value, so their members must keep the package's
    ''' numbers. XUnit keeps every length in points, whatever unit it was made from. Drawing starts
    ''' from XGraphics.FromPdfPage or FromForm, and the fonts, brushes, pens, images and formats
    ''' passed to it are unwrapped as each call is made.
    ''' </summary>
    <Flags>
    Public Enum XFontStyle
        Regular = 0
        Bold = 1
        Italic = 2
        BoldItalic = 3
        Underline = 4
        Strikeout = 8
    End Enum

    Public Enum XGraphicsUnit
        Point = 0
        Inch = 1
        Millimeter = 2
        Centimeter = 3
        Presentation = 4
    End Enum

    Public Structure XUnit
        Private ReadOnly _point As Double

        Public Sub New(point As Double)
            _point = point
        End Sub

        Public Shared Function FromPoint(value As Double) As XUnit
            Return New XUnit(value)
        End Function

        Public Shared Function FromInch(value As Double) As XUnit
            Return New XUnit(value * 72)
        End Function

        Public Shared Function FromMillimeter(value As Double) As XUnit
            Return New XUnit(value * 72 / 25.4)
        End Function

        Public Shared Function FromCentimeter(value As Double) As XUnit
            Return New XUnit(value * 72 / 2.54)
        End Function

        Public Shared Function FromPresentation(value As Double) As XUnit
            Return New XUnit(value * 72 / 96)
        End Function

        Public ReadOnly Property Point As Double
            Get
                Return _point
            End Get
        End Property

        ''' <summary>
        ''' In this stub Value returns points, the same as Point. In PDFsharp an XUnit remembers the
        ''' unit it was made in and Value is given in that unit, so XUnit.FromInch(1).Value is 1
        ''' there but 72 here.
        ''' </summary>
        Public ReadOnly Property Value As Double
            Get
                Return _point
            End Get
        End Property

        Public ReadOnly Property Inch As Double
            Get
                Return _point / 72
            End Get
        End Property

        Public ReadOnly Property Millimeter As Double
            Get
                Return _point * 25.4 / 72
            End Get
        End Property

        Public ReadOnly Property Centimeter As Double
            Get
                Return _point * 2.54 / 72
            End Get
        End Property

        Public ReadOnly Property Presentation As Double
            Get
                Return _point * 96 / 72
            End Get
        End Property

        Public Shared Widening Operator CType(value As Double) As XUnit
            Return New XUnit(value)
        End Operator

        Public Shared Widening Operator CType(value As XUnit) As Double
            Return value._point
        End Operator

        Public Shared Operator =(a As XUnit, b As XUnit) As Boolean
            Return a._point = b._point
        End Operator

        Public Shared Operator <>(a As XUnit, b As XUnit) As Boolean
            Return a._point <> b._point
        End Operator

        Public Shared Operator <(a As XUnit, b As XUnit) As Boolean
            Return a._point < b._point
        End Operator

        Public Shared Operator >(a As XUnit, b As XUnit) As Boolean
            Return a._point > b._point
        End Operator

        Public Shared Operator <=(a As XUnit, b As XUnit) As Boolean
            Return a._point <= b._point
        End Operator

        Public Shared Operator >=(a As XUnit, b As XUnit) As Boolean
            Return a._point >= b._point
        End Operator

        Public Shared Operator +(a As XUnit, b As XUnit) As XUnit
            Return New XUnit(a._point + b._point)
        End Operator

        Public Shared Operator -(a As XUnit, b As XUnit) As XUnit
            Return New XUnit(a._point - b._point)
        End Operator

        Public Shared Operator *(a As XUnit, b As Double) As XUnit
            Return New XUnit(a._point * b)
        End Operator

        Public Shared Operator /(a As XUnit, b As Double) As XUnit
            Return New XUnit(a._point / b)
        End Operator

        Public Overrides Function ToString() As String
            Return _point.ToString() & "pt"
        End Function
    End Structure

    Public Structure XPoint
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Property X As Double
        Public Property Y As Double

        Friend Function ToCore() As Core.Drawing.XPoint
            Return New Core.Drawing.XPoint(X, Y)
        End Function
    End Structure

    Public Structure XSize
        Public Sub New(width As Double, height As Double)
            Me.Width = width
            Me.Height = height
        End Sub

        Public Property Width As Double
        Public Property Height As Double
    End Structure

    Public Structure XRect
        Public Sub New(x As Double, y As Double, width As Double, height As Double)
            Me.X = x
            Me.Y = y
            Me.Width = width
            Me.Height = height
        End Sub

        Public Sub New(location As XPoint, size As XSize)
            Me.New(location.X, location.Y, size.Width, size.Height)
        End Sub

        Public Property X As Double
        Public Property Y As Double
        Public Property Width As Double
        Public Property Height As Double

        Public ReadOnly Property Left As Double
            Get
                Return X
            End Get
        End Property

        Public ReadOnly Property Top As Double
            Get
                Return Y
            End Get
        End Property

        Public ReadOnly Property Right As Double
            Get
                Return X + Width
            End Get
        End Property

        Public ReadOnly Property Bottom As Double
            Get
                Return Y + Height
            End Get
        End Property

        Friend Function ToCore() As Core.Drawing.XRect
            Return New Core.Drawing.XRect(X, Y, Width, Height)
        End Function
    End Structure

    Public Structure XColor
        Friend ReadOnly Inner As Core.Drawing.XColor

        Friend Sub New(inner As Core.Drawing.XColor)
            Me.Inner = inner
        End Sub

        Public Shared Function FromArgb(argb As Integer) As XColor
            Return New XColor(Core.Drawing.XColor.FromArgb(argb))
        End Function

        Public Shared Function FromArgb(red As Integer, green As Integer, blue As Integer) As XColor
            Return New XColor(Core.Drawing.XColor.FromArgb(red, green, blue))
        End Function

        Public Shared Function FromArgb(alpha As Integer, red As Integer, green As Integer, blue As Integer) As XColor
            Return New XColor(Core.Drawing.XColor.FromArgb(alpha, red, green, blue))
        End Function

        Public Shared Function FromName(name As String) As XColor
            Return New XColor(Core.Drawing.XColor.FromName(name))
        End Function

        Public ReadOnly Property A As Double
            Get
                Return Inner.A
            End Get
        End Property

        Public ReadOnly Property R As Byte
            Get
                Return Inner.R
            End Get
        End Property

        Public ReadOnly Property G As Byte
            Get
                Return Inner.G
            End Get
        End Property

        Public ReadOnly Property B As Byte
            Get
                Return Inner.B
            End Get
        End Property

        Public Shared Widening Operator CType(color As System.Drawing.Color) As XColor
            Return FromArgb(color.ToArgb())
        End Operator
    End Structure

    Public MustInherit Class XBrush
        Friend MustOverride ReadOnly Property Inner As Core.Drawing.XBrush
    End Class

    Public Class XSolidBrush
        Inherits XBrush

        Private ReadOnly _inner As Core.Drawing.XSolidBrush

        Public Sub New()
            _inner = New Core.Drawing.XSolidBrush()
        End Sub

        Public Sub New(color As XColor)
            _inner = New Core.Drawing.XSolidBrush(color.Inner)
        End Sub

        Friend Overrides ReadOnly Property Inner As Core.Drawing.XBrush
            Get
                Return _inner
            End Get
        End Property

        Public Property Color As XColor
            Get
                Return New XColor(_inner.Color)
            End Get
            Set(value As XColor)
                _inner.Color = value.Inner
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Each property builds a new brush on every call, and that brush's Color can be changed.
    ''' PDFsharp hands out one shared brush per colour, and setting its Color throws. This stub also
    ''' offers only three of PDFsharp's many named brushes.
    ''' </summary>
    Public NotInheritable Class XBrushes
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Black As XSolidBrush
            Get
                Return New XSolidBrush(XColor.FromArgb(255, 0, 0, 0))
            End Get
        End Property

        Public Shared ReadOnly Property White As XSolidBrush
            Get
                Return New XSolidBrush(XColor.FromArgb(255, 255, 255, 255))
            End Get
        End Property

        Public Shared ReadOnly Property Transparent As XSolidBrush
            Get
                Return New XSolidBrush(XColor.FromArgb(0, 255, 255, 255))
            End Get
        End Property
    End Class

    Public Class XPen
        Friend ReadOnly Inner As Core.Drawing.XPen

        Public Sub New(color As XColor)
            Inner = New Core.Drawing.XPen(color.Inner)
        End Sub

        Public Sub New(color As XColor, width As Double)
            Inner = New Core.Drawing.XPen(color.Inner, width)
        End Sub

        Public Property Width As Double
            Get
                Return Inner.Width
            End Get
            Set(value As Double)
                Inner.Width = value
            End Set
        End Property
    End Class

    Public NotInheritable Class XPens
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Black As XPen
            Get
                Return New XPen(XColor.FromArgb(255, 0, 0, 0), 1)
            End Get
        End Property
    End Class

    Public Class XPdfFontOptions
        Friend ReadOnly Inner As Core.Drawing.XPdfFontOptions

        ''' <summary>
        ''' This constructor is Friend, so callers can get an instance only from XFont.PdfOptions.
        ''' PDFsharp's class has public constructors that take a font encoding.
        ''' </summary>
        Friend Sub New(inner As Core.Drawing.XPdfFontOptions)
            Me.Inner = inner
        End Sub
    End Class

    Public Class XFontFamily
        Private ReadOnly _name As String

        Public Sub New(name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
    End Class

    Public Class XFont
        Friend ReadOnly Inner As Core.Drawing.XFont

        Public Sub New(familyName As String, emSize As Double)
            Me.New(familyName, emSize, XFontStyle.Regular)
        End Sub

        Public Sub New(familyName As String, emSize As Double, style As XFontStyle)
            Inner = New Core.Drawing.XFont(familyName, emSize, CType(CInt(style), Core.Drawing.XFontStyle))
        End Sub

        Public Sub New(familyName As String, emSize As Double, style As XFontStyle, pdfOptions As XPdfFontOptions)
            If pdfOptions Is Nothing Then
                Inner = New Core.Drawing.XFont(familyName, emSize, CType(CInt(style), Core.Drawing.XFontStyle))
            Else
                Inner = New Core.Drawing.XFont(familyName, emSize, CType(CInt(style), Core.Drawing.XFontStyle), pdfOptions.Inner)
            End If
        End Sub

        ''' <summary>A font of a GDI+ family (its name is what is handed on).</summary>
        Public Sub New(family As System.Drawing.FontFamily, emSize As Double, style As XFontStyle)
            Me.New(family.Name, emSize, style)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Inner.Name
            End Get
        End Property

        Public ReadOnly Property FontFamily As XFontFamily
            Get
                Return New XFontFamily(Inner.FontFamily.Name)
            End Get
        End Property

        Public ReadOnly Property Size As Double
            Get
                Return Inner.Size
            End Get
        End Property

        Public ReadOnly Property Style As XFontStyle
            Get
                Return CType(CInt(Inner.Style), XFontStyle)
            End Get
        End Property

        Public ReadOnly Property Bold As Boolean
            Get
                Return Inner.Bold
            End Get
        End Property

        Public ReadOnly Property Italic As Boolean
            Get
                Return Inner.Italic
            End Get
        End Property

        Public ReadOnly Property Underline As Boolean
            Get
                Return Inner.Underline
            End Get
        End Property

        Public ReadOnly Property Strikeout As Boolean
            Get
                Return Inner.Strikeout
            End Get
        End Property

        Public ReadOnly Property PdfOptions As XPdfFontOptions
            Get
                Return New XPdfFontOptions(Inner.PdfOptions)
            End Get
        End Property

        Public Function GetHeight() As Double
            Return Inner.GetHeight()
        End Function

        ''' <summary>A GDI+ font becomes the font of the same family, size and style.</summary>
        Public Shared Widening Operator CType(font As System.Drawing.Font) As XFont
            Return New XFont(font.FontFamily.Name, font.Size, CType(CInt(font.Style), XFontStyle))
        End Operator
    End Class

    Public Enum XStringAlignment
        Near = 0
        Center = 1
        Far = 2
    End Enum

    Public Enum XLineAlignment
        Near = 0
        Center = 1
        Far = 2
        BaseLine = 3
    End Enum

    Public Class XStringFormat
        Public Property Alignment As XStringAlignment
        Public Property LineAlignment As XLineAlignment

        Friend Function ToCore() As Core.Drawing.XStringFormat
            Return New Core.Drawing.XStringFormat() With {
                .Alignment = CType(CInt(Alignment), Core.Drawing.XStringAlignment),
                .LineAlignment = CType(CInt(LineAlignment), Core.Drawing.XLineAlignment)}
        End Function
    End Class

    Public NotInheritable Class XStringFormats
        Private Sub New()
        End Sub

        Private Shared Function Make(alignment As XStringAlignment, lineAlignment As XLineAlignment) As XStringFormat
            Return New XStringFormat() With {.Alignment = alignment, .LineAlignment = lineAlignment}
        End Function

        Public Shared ReadOnly Property [Default] As XStringFormat
            Get
                Return Make(XStringAlignment.Near, XLineAlignment.BaseLine)
            End Get
        End Property

        Public Shared ReadOnly Property TopLeft As XStringFormat
            Get
                Return Make(XStringAlignment.Near, XLineAlignment.Near)
            End Get
        End Property

        Public Shared ReadOnly Property TopCenter As XStringFormat
            Get
                Return Make(XStringAlignment.Center, XLineAlignment.Near)
            End Get
        End Property

        Public Shared ReadOnly Property TopRight As XStringFormat
            Get
                Return Make(XStringAlignment.Far, XLineAlignment.Near)
            End Get
        End Property

        Public Shared ReadOnly Property CenterLeft As XStringFormat
            Get
                Return Make(XStringAlignment.Near, XLineAlignment.Center)
            End Get
        End Property

        Public Shared ReadOnly Property Center As XStringFormat
            Get
                Return Make(XStringAlignment.Center, XLineAlignment.Center)
            End Get
        End Property

        Public Shared ReadOnly Property CenterRight As XStringFormat
            Get
                Return Make(XStringAlignment.Far, XLineAlignment.Center)
            End Get
        End Property

        Public Shared ReadOnly Property BottomLeft As XStringFormat
            Get
                Return Make(XStringAlignment.Near, XLineAlignment.Far)
            End Get
        End Property

        Public Shared ReadOnly Property BottomCenter As XStringFormat
            Get
                Return Make(XStringAlignment.Center, XLineAlignment.Far)
            End Get
        End Property

        Public Shared ReadOnly Property BottomRight As XStringFormat
            Get
                Return Make(XStringAlignment.Far, XLineAlignment.Far)
            End Get
        End Property

        Public Shared ReadOnly Property BaseLineLeft As XStringFormat
            Get
                Return Make(XStringAlignment.Near, XLineAlignment.BaseLine)
            End Get
        End Property

        Public Shared ReadOnly Property BaseLineCenter As XStringFormat
            Get
                Return Make(XStringAlignment.Center, XLineAlignment.BaseLine)
            End Get
        End Property

        Public Shared ReadOnly Property BaseLineRight As XStringFormat
            Get
                Return Make(XStringAlignment.Far, XLineAlignment.BaseLine)
            End Get
        End Property
    End Class

    Public Class XImage
        Implements IDisposable

        Friend ReadOnly Inner As Core.Drawing.XImage

        Friend Sub New(inner As Core.Drawing.XImage)
            Me.Inner = inner
        End Sub

        Public Shared Function FromFile(path As String) As XImage
            Return New XImage(Core.Drawing.XImage.FromFile(path))
        End Function

        ''' <summary>Reads the whole stream now (the package reads it again when the page is written).</summary>
        Public Shared Function FromStream(stream As System.IO.Stream) As XImage
            Dim buffer As New System.IO.MemoryStream()
            If stream.CanSeek Then stream.Position = 0
            stream.CopyTo(buffer)
            Dim bytes As Byte() = buffer.ToArray()
            Return New XImage(Core.Drawing.XImage.FromStream(Function() New System.IO.MemoryStream(bytes)))
        End Function

        Public ReadOnly Property PixelWidth As Integer
            Get
                Return Inner.PixelWidth
            End Get
        End Property

        Public ReadOnly Property PixelHeight As Integer
            Get
                Return Inner.PixelHeight
            End Get
        End Property

        Public ReadOnly Property PointWidth As Double
            Get
                Return Inner.PointWidth
            End Get
        End Property

        Public ReadOnly Property PointHeight As Double
            Get
                Return Inner.PointHeight
            End Get
        End Property

        Public ReadOnly Property HorizontalResolution As Double
            Get
                Return Inner.HorizontalResolution
            End Get
        End Property

        Public ReadOnly Property VerticalResolution As Double
            Get
                Return Inner.VerticalResolution
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    ''' <summary>A drawing that is placed on a page as a whole, like an image.</summary>
    Public Class XForm
        Inherits XImage

        Public Sub New(document As Pdf.PdfDocument, width As XUnit, height As XUnit)
            MyBase.New(New Core.Drawing.XForm(document.Inner, Core.Drawing.XUnit.FromPoint(width.Point), Core.Drawing.XUnit.FromPoint(height.Point)))
        End Sub

        Public Sub New(document As Pdf.PdfDocument, rect As XRect)
            MyBase.New(New Core.Drawing.XForm(document.Inner, rect.ToCore()))
        End Sub

        Friend ReadOnly Property Form As Core.Drawing.XForm
            Get
                Return DirectCast(Inner, Core.Drawing.XForm)
            End Get
        End Property
    End Class

    Public Class XGraphics
        Implements IDisposable

        Friend ReadOnly Inner As Core.Drawing.XGraphics

        Private Sub New(inner As Core.Drawing.XGraphics)
            Me.Inner = inner
        End Sub

        Public Shared Function FromPdfPage(page As Pdf.PdfPage) As XGraphics
            Return New XGraphics(Core.Drawing.XGraphics.FromPdfPage(page.Inner))
        End Function

        Public Shared Function FromForm(form As XForm) As XGraphics
            Return New XGraphics(Core.Drawing.XGraphics.FromForm(form.Form))
        End Function

        Public Function MeasureString(text As String, font As XFont) As XSize
            Dim s = Inner.MeasureString(text, font.Inner)
            Return New XSize(s.Width, s.Height)
        End Function

        Public Function MeasureString(text As String, font As XFont, format As XStringFormat) As XSize
            Dim s = Inner.MeasureString(text, font.Inner, format.ToCore())
            Return New XSize(s.Width, s.Height)
        End Function

        Public Sub DrawString(text As String, font As XFont, brush As XBrush, x As Double, y As Double)
            Inner.DrawString(text, font.Inner, brush.Inner, x, y)
        End Sub

        Public Sub DrawString(text As String, font As XFont, brush As XBrush, x As Double, y As Double, format As XStringFormat)
            Inner.DrawString(text, font.Inner, brush.Inner, x, y, format.ToCore())
        End Sub

        Public Sub DrawString(text As String, font As XFont, brush As XBrush, point As XPoint)
            Inner.DrawString(text, font.Inner, brush.Inner, point.ToCore())
        End Sub

        Public Sub DrawString(text As String, font As XFont, brush As XBrush, point As XPoint, format As XStringFormat)
            Inner.DrawString(text, font.Inner, brush.Inner, point.ToCore(), format.ToCore())
        End Sub

        Public Sub DrawString(text As String, font As XFont, brush As XBrush, layoutRectangle As XRect)
            Inner.DrawString(text, font.Inner, brush.Inner, layoutRectangle.ToCore())
        End Sub

        Public Sub DrawString(text As String, font As XFont, brush As XBrush, layoutRectangle As XRect, format As XStringFormat)
            Inner.DrawString(text, font.Inner, brush.Inner, layoutRectangle.ToCore(), format.ToCore())
        End Sub

        Public Sub DrawLine(pen As XPen, x1 As Double, y1 As Double, x2 As Double, y2 As Double)
            Inner.DrawLine(pen.Inner, x1, y1, x2, y2)
        End Sub

        Public Sub DrawRectangle(pen As XPen, x As Double, y As Double, width As Double, height As Double)
            Inner.DrawRectangle(pen.Inner, x, y, width, height)
        End Sub

        Public Sub DrawRectangle(brush As XBrush, x As Double, y As Double, width As Double, height As Double)
            Inner.DrawRectangle(brush.Inner, x, y, width, height)
        End Sub

        Public Sub DrawRectangle(pen As XPen, brush As XBrush, x As Double, y As Double, width As Double, height As Double)
            Inner.DrawRectangle(pen.Inner, brush.Inner, x, y, width, height)
        End Sub

        Public Sub DrawRectangle(pen As XPen, rect As XRect)
            Inner.DrawRectangle(pen.Inner, rect.ToCore())
        End Sub

        Public Sub DrawRectangle(pen As XPen, brush As XBrush, rect As XRect)
            Inner.DrawRectangle(pen.Inner, brush.Inner, rect.ToCore())
        End Sub

        Public Sub DrawEllipse(pen As XPen, x As Double, y As Double, width As Double, height As Double)
            Inner.DrawEllipse(pen.Inner, x, y, width, height)
        End Sub

        Public Sub DrawEllipse(brush As XBrush, x As Double, y As Double, width As Double, height As Double)
            Inner.DrawEllipse(brush.Inner, x, y, width, height)
        End Sub

        Public Sub DrawEllipse(pen As XPen, brush As XBrush, x As Double, y As Double, width As Double, height As Double)
            Inner.DrawEllipse(pen.Inner, brush.Inner, x, y, width, height)
        End Sub

        Public Sub DrawImage(image As XImage, x As Double, y As Double)
            Inner.DrawImage(image.Inner, x, y)
        End Sub

        Public Sub DrawImage(image As XImage, x As Double, y As Double, width As Double, height As Double)
            Inner.DrawImage(image.Inner, x, y, width, height)
        End Sub

        Public Sub DrawImage(image As XImage, rect As XRect)
            Inner.DrawImage(image.Inner, rect.ToCore())
        End Sub

        Public Sub RotateAtTransform(angle As Double, point As XPoint)
            Inner.RotateAtTransform(angle, point.ToCore())
        End Sub

        Public Sub RotateTransform(angle As Double)
            Inner.RotateTransform(angle)
        End Sub

        Public Sub TranslateTransform(dx As Double, dy As Double)
            Inner.TranslateTransform(dx, dy)
        End Sub

        Public Sub ScaleTransform(scaleX As Double, scaleY As Double)
            Inner.ScaleTransform(scaleX, scaleY)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

End Namespace

Namespace Global.PdfSharp.Drawing.Layout

    Public Enum XParagraphAlignment
        [Default] = 0
        Left = 1
        Center = 2
        Right = 3
        Justify = 4
    End Enum

    ''' <summary>Writes text into a rectangle, breaking it into lines.</summary>
    Public Class XTextFormatter
        Private ReadOnly inner As Core.Drawing.Layout.XTextFormatter

        Public Sub New(gfx As XGraphics)
            inner = New Core.Drawing.Layout.XTextFormatter(gfx.Inner)
        End Sub

        Public Property Alignment As XParagraphAlignment
            Get
                Return CType(CInt(inner.Alignment), XParagraphAlignment)
            End Get
            Set(value As XParagraphAlignment)
                inner.Alignment = CType(CInt(value), Core.Drawing.Layout.XParagraphAlignment)
            End Set
        End Property

        Public Sub DrawString(text As String, font As XFont, brush As XBrush, layoutRectangle As XRect)
            Dim align As New Core.Drawing.Layout.TextFormatAlignment() With {
                .Horizontal = inner.Alignment, .Vertical = Core.Drawing.Layout.enums.XVerticalAlignment.Top}
            inner.DrawString(text, font.Inner, brush.Inner, layoutRectangle.ToCore(), align)
        End Sub

        ''' <summary>Only a top-left format is supported here, as in the package.</summary>
        Public Sub DrawString(text As String, font As XFont, brush As XBrush, layoutRectangle As XRect, format As XStringFormat)
            ' The format is ignored here and the text is always laid out from the top left.
            ' PDFsharp's XTextFormatter throws ArgumentException for any format other than
            ' TopLeft, and for a null format.
            DrawString(text, font, brush, layoutRectangle)
        End Sub
    End Class

End Namespace
