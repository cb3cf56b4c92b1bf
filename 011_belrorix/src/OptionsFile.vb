' Defines three serializable settings classes: label-printing options, phone-validation options
' and a set of list, seed and suppression form choices. Each constructor gives every value it sets
' an explicit default, so a freshly created instance starts with empty strings instead of Nothing,
' False flags and placeholder arrays. The imported printing namespace lets the paper-size default
' be written as a bare PaperKind value.
Imports System.Drawing.Printing

''' <summary>
''' The Serializable attribute makes instances eligible for formatters that honor it, which write
''' out the backing fields of the auto-properties.
''' </summary>
<Serializable()>
Public Class PrintLabelsOptionsCA
    Public Property printAllLabels As Boolean
    Public Property containerBagPrinter As String
    Public Property containerBagTray As String
    Public Property containerBagPDF As String
    Public Property bundleLabelsPrinter As String
    Public Property bundleLablesTray As String
    Public Property bundleLablesPDF As String
    Public Property monotainerPalletPrinter As String
    Public Property monotainerPalletTray As String
    Public Property monotainerPalletPDF As String
    Public Property palletPlacardPDF As String
    Public Property packageTagPDF As String
    Public Property packageZebraPrinter As String
    Public Property printBundleLabelsStackable As Boolean
    Public Property printContainerBagLabelsStackable As Boolean
    Public Property containerLabelsLegal As Boolean
    ''' <summary>
    ''' Uses the PaperKind enumeration, so a printer setting can be compared with this value
    ''' directly.
    ''' </summary>
    Public Property monotainerPalletPaperSize As System.Drawing.Printing.PaperKind

    Public Property timeCommitted As Boolean

    Public Property timeCommittedIfEligible As Boolean
    Public Property containerPrintJobName As Boolean
    Public Property containerPrintFileName As Boolean

    Public Property labelTemplate As String
    Public Property printLabelsPrinter As String
    ''' <summary>
    ''' The tray is held as a Short number, defaulting to zero, while the other tray settings in
    ''' this class are strings.
    ''' </summary>
    Public Property printLabelsTray As Short
    Public Property saveLabelsPath As String
    Public Property saveLabelsPrefix As String

    ''' <summary>
    ''' Despite the name, this holds a string, which is empty by default.
    ''' </summary>
    Public Property CAExportAllLabelsToMDB As String

    Public Sub New()
        printAllLabels = False

        containerBagPrinter = ""
        containerBagTray = ""
        containerBagPDF = ""
        bundleLabelsPrinter = ""
        bundleLablesTray = ""
        bundleLablesPDF = ""
        monotainerPalletPrinter = ""
        monotainerPalletTray = ""
        monotainerPalletPDF = ""
        palletPlacardPDF = ""
        packageTagPDF = ""
        packageZebraPrinter = ""
        printBundleLabelsStackable = False
        printContainerBagLabelsStackable = False
        containerLabelsLegal = False
        ' The pallet paper size starts as Letter, whatever printer is chosen later.
        monotainerPalletPaperSize = PaperKind.Letter
        timeCommitted = False
        timeCommittedIfEligible = False
        containerPrintJobName = False
        containerPrintFileName = False
        labelTemplate = ""
        printLabelsPrinter = ""
        printLabelsTray = 0
        saveLabelsPath = ""
        saveLabelsPrefix = ""
        CAExportAllLabelsToMDB = ""
    End Sub
End Class

<Serializable()>
Public Class PhoneOptions
    Public Property ReportFile As String
    Public Property PhoneColumnName As String
    Public Property CountryColumnName As String
    ''' <summary>
    ''' Validation is off by default, with empty report and column names.
    ''' </summary>
    Public Property DoPhoneValidation As Boolean
    Public Sub New()
        ReportFile = ""
        PhoneColumnName = ""
        CountryColumnName = ""
        DoPhoneValidation = False
    End Sub
End Class

<Serializable()>
Public Class PCTFormChoices
    Public Property seedSelectNone As Boolean
    Public Property suppressSelectNone As Boolean
    Public Property filterExcludeResidential As Boolean
    Public Property filterExcludeBusiness As Boolean
    Public Property filterHouseholder As Boolean
    Public Property HHApartments As Boolean
    Public Property HHBusiness As Boolean
    Public Property HHFarms As Boolean
    Public Property HHHouses As Boolean
    Public Property multiUnitOnly As Boolean
    Public Property multiUnitNo As Boolean
    Public Property listByFile As Boolean
    Public Property listByField As Boolean
    Public Property listMergeFiles As String()
    Public Property listFieldChoice As String()
    Public Property seedByFile As Boolean
    Public Property seedByField As Boolean
    Public Property seedMergeFiles As String()
    Public Property seedFieldChoice As String()
    Public Property suppByFile As Boolean
    Public Property suppByField As Boolean
    Public Property suppMergeFiles As String()
    Public Property suppFieldChoice As String()
    Public Property truncationLength As Short
    Public Property limitResults As Boolean
    Public Property limitResultsCount As Integer
    ''' <summary>
    ''' The constructor does not set this property, so it keeps the Boolean default of False.
    ''' </summary>
    Public Property includeDemographics As Boolean
    ''' <summary>
    ''' A Sub New with no access modifier is Public in Visual Basic, so callers can still create
    ''' this class with New.
    ''' </summary>
    Sub New()
        seedSelectNone = False
        suppressSelectNone = False
        filterExcludeResidential = False
        filterExcludeBusiness = False
        filterHouseholder = False
        HHApartments = False
        HHBusiness = False
        HHFarms = False
        HHHouses = False
        multiUnitOnly = False
        multiUnitNo = False
        listByFile = False
        listByField = False
        ' ReDim with an upper bound of 0 gives a one-element array, so Length is 1 and element 0
        ' is Nothing. Code that loops over these arrays meets that single null entry unless it is
        ' replaced.
        ReDim listMergeFiles(0)
        ReDim listFieldChoice(0)
        seedByFile = False
        seedByField = False
        ReDim seedMergeFiles(0)
        ReDim seedFieldChoice(0)
        suppByFile = False
        suppByField = False
        ReDim suppMergeFiles(0)
        ReDim suppFieldChoice(0)
        ' Defaults to 100, and being a Short it cannot go above 32767.
        truncationLength = 100
        limitResults = False
        ' A count of zero goes with limitResults being False, which is the unlimited default.
        limitResultsCount = 0
    End Sub
End Class
