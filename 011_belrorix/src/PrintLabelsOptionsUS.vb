''' <summary>
''' Holds the US label printing settings as a serializable set of auto-properties with defaults,
''' covering PDF strings, a Zebra printer name, the package label sheet layout, tray label size and
''' margins, and facing slip size.
''' </summary>
<Serializable>
Public Class PrintLabelsOptionsUS
    Public Property PrintAllLabels As Boolean = False

    'United States Specific Properties
    Public Property PalletPlacardPDF As String = ""
    Public Property ContainerBagPDF As String = ""
    Public Property FacingSlipPDF As String = ""
    Public Property PackageTagPDF As String = ""
    Public Property PackageZebraPrinter As String = ""

    ''' <summary>
    ''' Package label sizes and page settings are Int16 while margins are Double, so values assigned
    ''' here must fit those types.
    ''' </summary>
    Public Property US_Package_Label_Height As Int16 = 0
    Public Property US_Package_Label_Width As Int16 = 0
    Public Property US_Package_Label_Template As String = ""
    ''' <summary>
    ''' Start and End are Int32, unlike the Int16 package fields around them.
    ''' </summary>
    Public Property US_Package_Label_Start As Int32 = 0
    Public Property US_Package_Label_End As Int32 = 0
    Public Property US_Package_PageColumns As Int16 = 0
    Public Property US_Package_PageRows As Int16 = 0
    Public Property US_Package_PageColumnSpacing As Int16 = 0
    Public Property US_Package_PageRowSpacing As Int16 = 0
    Public Property US_Package_PageTopMargin As Double = 0
    Public Property US_Package_PageLeftMargin As Double = 0
    Public Property US_Package_PageOrientation As Int16 = 0
    Public Property US_Package_PageSize As Int16 = 0
    Public Property US_Package_Label_Endorsement As String = ""

    Public Property US_Tray_Label_Height As Double = 0
    Public Property US_Tray_Label_Width As Double = 0
    Public Property US_Tray_Margin_Left As Double = 0
    Public Property US_Tray_Margin_Top As Double = 0

    ''' <summary>
    ''' Facing slip fields are the only numbers here with nonzero defaults, at 5 and
    ''' 7.5000001816079.
    ''' </summary>
    Public Property US_Facing_Slip_Height As Double = 5
    Public Property US_Facing_Slip_Width As Double = 7.5000001816079
    ''' <summary>
    ''' With no initializer, this starts at the Boolean default of False, the same as
    ''' PrintAllLabels.
    ''' </summary>
    Public Property PrintContainerBagLabelsStackable As Boolean
End Class
