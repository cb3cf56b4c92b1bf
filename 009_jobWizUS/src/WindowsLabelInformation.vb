''' <summary>
''' Plain field holder without validation; unset numbers stay zero and unset strings Nothing.
''' </summary>
Public Class WindowsLabelInformation
    Public LabelAcross As Integer ' define number of labels across the width specified as specified by user
    Public LabelDown As Integer ' define number of labels row wise down the height specified as specified by user
    Public labelheight As Double
    Public labelwidth As Double
    Public LabelStartTop As Double
    Public LabelStartLeft As Double
    Public sheetWidth As Double
    Public sheetHeight As Double
    Public PaperSize As Integer
    Public printer_scalemode As Integer
    Public printer_paperSize As Integer
    Public picBoxPreview_scalemode As Integer
    Public SpaceBetweenRowsHorizontal As Double
    Public SpaceBetweenRowsVertical As Double
    Public printerOrientation As String

    Public FontName As String
    ''' <summary>
    ''' Size, style flags and colour are kept as text, so callers must parse them before use.
    ''' </summary>
    Public fontSize As String
    Public fontBold As String
    Public fontItalic As String
    Public fontStrike As String
    Public fontUnderline As String
    Public fontColor As String
End Class
