''' <summary>
''' Holds the layout of a label sheet as public fields: labels across and down, label and sheet
''' sizes, start offsets and gaps, printer and preview scale and paper settings, orientation, and
''' font settings, all of the font values stored as strings.
''' </summary>
Public Class WindowsLabelInformation
    Public LabelAcross As Integer
    Public LabelDown As Integer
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
    Public fontSize As String
    Public fontBold As String
    Public fontItalic As String
    Public fontStrike As String
    Public fontUnderline As String
    Public fontColor As String
End Class
