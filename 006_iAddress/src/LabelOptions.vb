' Two serializable settings classes hold label-printing options, one CA set and one US set. They
' are plain data with no logic, and every default comes from a property initializer: empty
' strings, zero numbers and False flags, except where noted below. Imports System.Drawing.Printing
' brings in the PaperKind type.
Imports System.Drawing.Printing
''' <summary>
''' Because of the Serializable attribute, field-based serializers store the auto-property backing
''' fields, so renaming a property can break data that was already saved.
''' </summary>
<Serializable()> Public Class PrintLabelsOptionsCA
    Public Property printAllLabels As Boolean = False
    Public Property containerBagPrinter As String = ""
    Public Property containerBagTray As String = ""
    Public Property containerBagPDF As String = ""
    Public Property bundleLabelsPrinter As String = ""
    Public Property bundleLablesTray As String = ""
    Public Property bundleLablesPDF As String = ""
    Public Property monotainerPalletPrinter As String = ""
    Public Property monotainerPalletTray As String = ""
    Public Property monotainerPalletPDF As String = ""
    Public Property palletPlacardPDF As String = ""
    Public Property packageTagPDF As String = ""
    Public Property packageZebraPrinter As String = ""
    Public Property printBundleLabelsStackable As Boolean = False
    Public Property printContainerBagLabelsStackable As Boolean = False
    Public Property containerLabelsLegal As Boolean = False
    ''' <summary>
    ''' The default is PaperKind.Letter, not the enum's zero value, so a new instance starts with a
    ''' real paper size.
    ''' </summary>
    Public Property monotainerPalletPaperSize As PaperKind = PaperKind.Letter
    Public Property timeCommitted As Boolean = False
    Public Property timeCommittedIfEligible As Boolean = False
    Public Property containerPrintJobName As Boolean = False
    Public Property containerPrintFileName As Boolean = False
    Public Property labelTemplate As String = ""
    Public Property printLabelsPrinter As String = ""
    ''' <summary>
    ''' This tray is a Short, while the other tray settings in this class are strings.
    ''' </summary>
    Public Property printLabelsTray As Short = 0
    Public Property saveLabelsPath As String = ""
    Public Property saveLabelsPrefix As String = ""
    Public Property CAExportAllLabelsToMDB As String = ""
End Class

''' <summary>
''' This class mirrors the CA class with US-specific fields and the same serialization behaviour, so
''' the same caution applies to renaming properties.
''' </summary>
<Serializable()> Public Class PrintLabelsOptionsUS
    Public Property PrintAllLabels As Boolean = False
    Public Property PalletPlacardPDF As String = ""
    Public Property ContainerBagPDF As String = ""
    Public Property FacingSlipPDF As String = ""
    Public Property PackageTagPDF As String = ""
    Public Property PackageZebraPrinter As String = ""
    Public Property US_Package_Label_Height As Short = 0
    Public Property US_Package_Label_Width As Short = 0
    Public Property US_Package_Label_Template As String = ""
    Public Property US_Package_Label_Start As Integer = 0
    Public Property US_Package_Label_End As Integer = 0
    Public Property US_Package_PageColumns As Short = 0
    Public Property US_Package_PageRows As Short = 0
    Public Property US_Package_PageColumnSpacing As Short = 0
    Public Property US_Package_PageRowSpacing As Short = 0
    Public Property US_Package_PageTopMargin As Double = 0
    Public Property US_Package_PageLeftMargin As Double = 0
    Public Property US_Package_PageOrientation As Short = 0
    Public Property US_Package_PageSize As Short = 0
    Public Property US_Package_Label_Endorsement As String = ""
    Public Property US_Tray_Label_Height As Double = 0
    Public Property US_Tray_Label_Width As Double = 0
    Public Property US_Tray_Margin_Left As Double = 0
    Public Property US_Tray_Margin_Top As Double = 0
    ''' <summary>
    ''' The facing-slip height and width are the only numeric settings in either class that default
    ''' to a non-zero value, 5 by about 7.5.
    ''' </summary>
    Public Property US_Facing_Slip_Height As Double = 5
    Public Property US_Facing_Slip_Width As Double = 7.5000001816079
    ''' <summary>
    ''' This property has no initializer, so it falls back to the Boolean default of False, the same
    ''' as the explicitly initialized flags.
    ''' </summary>
    Public Property PrintContainerBagLabelsStackable As Boolean
End Class
