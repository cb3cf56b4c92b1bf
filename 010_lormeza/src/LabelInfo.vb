Public Class LabelInfo
    Public Property DestinationLine As String = String.Empty
    Public Property ContentLine As String = String.Empty
    Public Property InformationLine As String = String.Empty
    Public Property ContainerTypeCode As String = String.Empty
    Public Property Labelheight As Double = 0.0
    Public Property Labelwidth As Double = 0.0
    Public Property LabelEndorsement As String = String.Empty
    ''' <summary>
    ''' Font defaults are lowercase "arial" at size 10 in black, with every style flag off.
    ''' </summary>
    Public Property FontName As String = "arial"
    Public Property FontSize As Short = 10
    Public Property FontColor As Color = Color.Black
    Public Property FontBold As Boolean = False
    Public Property FontItalic As Boolean = False
    Public Property FontUnderline As Boolean = False
    Public Property FontStrike As Boolean = False
    ''' <summary>
    ''' Print range, copy count and page layout values all start at zero, so nothing here separates
    ''' an unset value from an explicit zero.
    ''' </summary>
    Public Property PrintStartPage As Integer = 0
    Public Property PrintEndPage As Integer = 0
    Public Property PrintLabelStart As Integer = 0
    Public Property PrintLabelEnd As Integer = 0
    Public Property PrintCopies As Integer = 0
    Public Property PrintStackable As Boolean = False
    Public Property PrintDoPrint As Boolean = False
    Public Property PrintNumberPages As Boolean = False
    Public Property PrintMarkBundles As Boolean = False
    Public Property PrintWhatMark As Short = 0
    Public Property PageColumns As Short = 0
    Public Property PageRows As Short = 0
    Public Property PageColumnSpacing As Double = 0.0
    Public Property PageRowSpacing As Double = 0.0
    Public Property PageLeftMargin As Double = 0.0
    Public Property PageTopMargin As Double = 0.0
    Public Property PageOrientation As Short = 0
    Public Property PageSize As Short = 0
    Public Property Pieceheight As Double = 0.0
    Public Property Piecewidth As Double = 0.0
    Public Property LabelMag As Double = 0.0
    ''' <summary>
    ''' These five properties carry no access modifier, and Visual Basic makes class properties
    ''' Public by default, so they are as visible as the others.
    ''' </summary>
    Property IgnoreWhiteSpace As Boolean = False
    Property FimCode As Integer = 0
    Property PicName As String = String.Empty
    Property PicXstretch As Short = 0
    Property PicYstretch As Short = 0
    ''' <summary>
    ''' The empty constructor leaves every value to the property initializers above.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
