Module modLabelGlobals

    'OTHER CONSTANT DECLARATIONS:
    Public QuietMode As Boolean = False 'when true will not show messages during processing

    Public soptions As USSortOptions
    Public mdo As EFileOptions
    Public ISTRAY As Boolean
    Public SACKSIZE As Short
    Public XMLVERSION As Single
    ''' <summary>
    ''' Added to every label position in GenericDoPrinting, in the same units as label width and
    ''' height.
    ''' </summary>
    Public TopSpacing As Double 'Spacing to be added to the top of the page for printing
    Public LeftSpacing As Double 'Spacing to be added to the left of the page for printing
    ''' <summary>
    ''' Columns and rows of labels per page. The stackable layout uses their product as the number
    ''' of slots per page.
    ''' </summary>
    Public XPERPAGE As Short
    Public YPERPAGE As Short

    ''' <summary>
    ''' Set by GenericDoPrinting when printing throws.
    ''' </summary>
    Public errorInfo As String

    'PARAMETER ARRAY
    'STATIC INI LABEL FIELDS
    Public PRINTERPAPERORIENTATION As Short
    Public TRAYRS As String
    Public ADDLISTRS As String
    Public JOBDETAILS As String
    Public L001 As String
    Public MAILCLASS As String
    Public PRESORT_AUTOMATION As String
    Public CONTAINER_TYPE As String
    Public TRAY_LINE1 As String
    Public CIN_VERBIAGE As String

    'TEMPLATE CONSTANTS DECLARATIONS:
    Public US_TRAY_LABEL_TEMPLATE As String
    Public SACK As String

    'DIMENSIONING CONSTANT DECLARATIONS
    Public XDIM As Double
    Public TRAYLABELWIDTH As Double
    Public TRAYLABELHEIGHT As Double
    Public SACKLABELWIDTH As Double
    Public SACKLABELHEIGHT As Double
    Public BARCODEHEIGHT As Double
    Public BARCODEHEIGHTC128 As Double

    'CONSTANTS FOR BARCODE OPTIONS
    Public Const USPSBARCODEC128 As String = "iAddCode128USPS"
    Public Const USPSBARCODE As String = "iAddCodeIT25"

    'FONT SIZE CONSTANTS
    Public ZIPCODESIZE As Double
    Public TRAYLINE1SIZE As Double
    Public SACKSPACE As Double

    ''' <summary>
    ''' Printed rotated down the side of every page header.
    ''' </summary>
    Public JOBNAME As String
    Public INPUT_FILE As String

    Public FRACTIONDEPTHTEST As Integer
    Public FRACTIONPRECISION As Integer

    Public xmlLog As String

    ''' <summary>
    ''' Output names and the package label template from the job's words (modXMLparser), read by
    ''' the label forms and USPrint.
    ''' </summary>
    Public PDFFileName As String
    Public ZebraName As String
    Public TemplateName As String

    ''' <summary>
    ''' Bundle and FIM layout values that SetGlobals (modXMLparser) sets for every job.
    ''' </summary>
    Public BUNMINHEIGHT As Double
    Public BUNMINWIDTH As Double
    Public BUNMINBOTTOM As Double
    Public RIGHTFROMRIGHT As Double
    Public BLANKRIGHTSPACE As Double
    Public SIZEOFFIM As Double
    Public HEIGHTOFFIM As Double
    Public WIDTHOFFIM As Double

End Module
