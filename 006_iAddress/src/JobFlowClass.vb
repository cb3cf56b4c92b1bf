''' <summary>
''' Holds the settings for one mailing job as a serializable set of properties, mostly grouped into
''' option objects for each processing area. The parameterless constructor calls Clear, which
''' assigns a value to every property: an empty string, False, a fresh option object or a new list.
''' The four-argument constructor runs that reset first and then fills the office-of-deposit fields
''' of caSortOptions. Clone deep-copies the whole object graph through binary serialization, so
''' every referenced option type must also be serializable. anyFilterOptions scans the filter list
''' that Clear seeds with one entry.
''' </summary>
<Serializable()> _
Public Class JobFlowClass
    Implements System.ICloneable

    Public Sub New(ByVal OfficeOfDeposit As String, ByVal OfficeOfDepositPC As String, ByVal OfficeOfDepositSiteNumber As String, ByVal taxRate As Single)
        ' The chained call runs Clear, which replaces caSortOptions with a new object, so the
        ' office fields can only be set after it; setting them first would have them overwritten.
        Me.New()
        Me.caSortOptions.officeOfDeposit = OfficeOfDeposit
        Me.caSortOptions.officeOfDepositPC = OfficeOfDepositPC
        Me.caSortOptions.officeOfDepositSiteNumber = OfficeOfDepositSiteNumber
        Me.caSortOptions.taxRate = taxRate
        ' The unverified-office flag is set to False after the reset, whatever the CASortOptions
        ' constructor assigned, so a job built from a known office starts with it off.
        Me.caSortOptions.useUnverifiedOfficeOfDeposit = False

    End Sub

    Public Sub New()
        ' Clear also works as the initializer. Calling it later on an existing job swaps in new
        ' option objects and lists, so references held elsewhere to the old ones stop affecting
        ' this job.
        Clear()
    End Sub


    '?? Properties ??
    Public Property Active As Boolean
    Public Property loadFile As String
    Public Property renameFields As Boolean

    Public Property selectedTable As String
    Public Property seedRecords As List(Of String)
    Public Property seedGroups As String
    Public Property checkCodePageIs As String

    Public Property automationSettings As AutomateSettings

    Public Property expectedFile As String
    Public Property reportFile As String
    Public Property reportInputFile As String

    Public Property exportCorrectFile As String
    Public Property exportCorrectFileType As String
    Public Property expectedCorrectFile As String
    Public Property reportCorrectFile As String
    Public Property USCorrectionCycle As String
    Public Property USVerifyBundles As String
    Public Property USVerifyContainers As String
    Public Property USVerifyPallets As String
    Public Property USExportRPTFile As String
    Public Property hasBeenCorrected As Boolean
    Public Property saveFileSort As String
    Public Property saveFileCorrect As String
    Public Property saveCompleteJob As String

    Public Property nameFieldMapped As Boolean
    Public Property name1FieldMapped As Boolean
    Public Property name2FieldMapped As Boolean
    Public Property name3FieldMapped As Boolean
    Public Property nonMappedFields As List(Of String)

    Public Property multiTableRS As String

    Public Property JOBNAME As String

    ''' <summary>
    ''' jobDate is private and has no accessor here. Clear stamps it with the current time, and
    ''' because it is a field it is still copied by Clone's serialization.
    ''' </summary>
    Private jobDate As Date

    Public Property jobCountryIs As String

    Public Property MailingDate As Date
    Public Property company As Customer

    Public Property mailOnBeHalf As Customer
    ''' <summary>
    ''' Clear sets this to -1 rather than 0, so a reset job can be told apart from one that has zero
    ''' input files.
    ''' </summary>
    Public Property numFiles As Short
    Public Property doMerge As Boolean
    Public Property jfi As List(Of InputFileOptions)
    Public Property undoOptions As UndoOptions

    Public Property caCorrectionOption As CACorrectionOptions
    Public Property usCorrectionOption As USCorrectionOptions

    Public Property dupeOption As DupeOptions

    Public Property exportCorrectOrignalOrder As Short
    Public Property exportCorrectExtraValues As Short

    Public Property caSortOptions As CASortOptions
    Public Property genderOption As GenderOptions
    Public Property fieldFormattingOption As FieldFormattingOptions
    Public Property demographicOption As DemographicOptions

    Public Property filterOptionsList As List(Of FilterOptions)
    Public Property automationExportOption As AutomationExportOptions

    Public Property USSortOptions As USSortOptions
    Public Property mdo As EFileOptions

    Public Property printLabelsOptionUS As PrintLabelsOptionsUS
    Public Property printReportsOptionUS As PrintReportsOptionsUS

    Public Property geocodingOption As GeocodingOptions
    Public Property internationalOption As InternationalOptions
    Public Property emailOption As EmailOptions
    Public Property phoneOption As PhoneOptions
    Public Property moveUpdateOption As MoveUpdateOptions

    Public Property doPCT As Boolean
    Public Property pct As PCTFormChoices
    Public Property pctExportPath As String
    Public Property pctReportPath As String

    'QR Campaign
    Public Property qrDoQRCampaign As Boolean
    Public Property qrUserDefinedID As String
    Public Property qrURL As String
    Public Property qrAdditionalParameters As String
    Public Property qrSaveToFolder As Boolean
    Public Property qrImagePrefixText As String
    Public Property qrFolderPath As String


    'International PAID Addresses
    Public Property addressMinerOption As AddressMinerOptions


    Public Property makeTrigger As String
    Public Property doSASAccounting As String
    Public Property doWLAccounting2 As String

    Public Property USExportPaveFile As Boolean

    Public Property UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN As Boolean

    Public Property settings As Settings_Options


    Public Sub Clear()
        Me.Active = False
        Me.loadFile = ""
        Me.renameFields = False
        Me.selectedTable = ""
        Me.seedRecords = New List(Of String)
        Me.seedGroups = ""
        Me.checkCodePageIs = ""

        Me.automationSettings = New AutomateSettings

        Me.undoOptions = New UndoOptions

        Me.expectedFile = ""
        Me.reportFile = ""
        Me.reportInputFile = ""

        Me.exportCorrectFile = ""
        Me.exportCorrectFileType = ""
        Me.expectedCorrectFile = ""
        Me.reportCorrectFile = ""
        Me.USCorrectionCycle = ""
        Me.USVerifyBundles = ""
        Me.USVerifyContainers = ""
        Me.USVerifyPallets = ""
        Me.USExportRPTFile = ""
        Me.hasBeenCorrected = False
        Me.saveFileSort = ""
        Me.saveFileCorrect = ""
        Me.saveCompleteJob = ""

        Me.nameFieldMapped = False
        Me.name1FieldMapped = False
        Me.name2FieldMapped = False
        Me.name3FieldMapped = False
        Me.nonMappedFields = New List(Of String)
        ' This is the one string Clear leaves as Nothing instead of empty, so code using it needs
        ' a null check before string operations.
        Me.multiTableRS = Nothing
        Me.JOBNAME = ""

        ' Both dates take Now at reset, so each call to Clear re-stamps the job with the time of
        ' that call.
        Me.jobDate = Now
        ' A reset job defaults to the "CA_DB" country value whichever constructor is used.
        Me.jobCountryIs = "CA_DB"
        Me.MailingDate = Now

        Me.company = New Customer

        Me.mailOnBeHalf = New Customer


        Me.numFiles = -1
        Me.doMerge = False
        Me.jfi = New List(Of InputFileOptions)

        Me.caCorrectionOption = New CACorrectionOptions
        Me.usCorrectionOption = New USCorrectionOptions

        Me.dupeOption = New DupeOptions
        Me.exportCorrectOrignalOrder = 0
        Me.exportCorrectExtraValues = 0

        Me.caSortOptions = New CASortOptions

        Me.genderOption = New GenderOptions
        Me.fieldFormattingOption = New FieldFormattingOptions

        Me.demographicOption = New DemographicOptions
        Me.filterOptionsList = New List(Of FilterOptions)
        ' The list is seeded with one default FilterOptions, so it is not empty after a reset.
        ' anyFilterOptions then depends on that entry's default doFilterMailing value.
        Me.filterOptionsList.Add(New FilterOptions)

        Me.automationExportOption = New AutomationExportOptions

        Me.USSortOptions = New USSortOptions
        Me.mdo = New EFileOptions

        Me.printLabelsOptionUS = New PrintLabelsOptionsUS
        Me.printReportsOptionUS = New PrintReportsOptionsUS
        Me.geocodingOption = New GeocodingOptions

        Me.moveUpdateOption = New MoveUpdateOptions

        Me.doPCT = False
        Me.pct = New PCTFormChoices
        Me.pctExportPath = ""
        Me.pctReportPath = ""


        'QR Codes & QR Campaign
        Me.qrDoQRCampaign = False
        Me.qrUserDefinedID = ""
        Me.qrURL = ""
        Me.qrAdditionalParameters = ""
        Me.qrImagePrefixText = ""
        Me.qrSaveToFolder = False
        Me.qrFolderPath = ""


        Me.internationalOption = New InternationalOptions
        Me.emailOption = New EmailOptions
        Me.phoneOption = New PhoneOptions

        'PAID Addresses
        Me.addressMinerOption = New AddressMinerOptions

        Me.makeTrigger = ""
        Me.doSASAccounting = ""
        Me.doWLAccounting2 = ""

        Me.USExportPaveFile = False


        Me.UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN = False


        Me.settings = New Settings_Options

    End Sub

    ''' <summary>
    ''' Serializes the whole graph into memory and reads it back, which produces new lists and
    ''' option objects in the copy. Editing the clone's caSortOptions therefore leaves the original
    ''' untouched. Any non-serializable object reachable from the job makes Serialize throw.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim str As New System.IO.MemoryStream
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

        bf.Serialize(str, Me)
        ' Serialize leaves the stream position at the end, so it must be rewound or Deserialize
        ' would find no data to read.
        str.Seek(0, System.IO.SeekOrigin.Begin)

        ' The copy is returned as Object to match ICloneable, so callers cast it back to
        ' JobFlowClass.
        Return bf.Deserialize(str)
    End Function

    ''' <summary>
    ''' Returns True as soon as one entry has doFilterMailing set. For example, with three entries
    ''' and only the second flagged, it returns after two checks.
    ''' </summary>
    Public Function anyFilterOptions() As Boolean

        ' For an empty list the upper bound is -1, so the loop body never runs and the result is
        ' False.
        For idx = 0 To (filterOptionsList.Count - 1)

            If filterOptionsList(idx).doFilterMailing Then
                Return True
            End If

        Next

        Return False

    End Function


End Class
