' Holds the settings for one processing job as a single serializable object, so the object can be
' reset, copied and queried as one unit. Both constructors end up calling Clear, which gives every
' property a default value or a fresh instance. The four-argument constructor chains to the
' parameterless one first and only then fills in the Canadian sort options. Clone makes an
' independent deep copy by sending the object through binary serialization and reading it back.
' anyFilterOptions scans the filter list to report whether any filter asks to filter the mailing.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
''' <summary>
''' Serializable is what lets BinaryFormatter handle this class in Clone, and each type held in a
''' property must also be serializable or Serialize throws.
''' </summary>
<Serializable()> Public Class JobFlowClass
   Implements ICloneable

   Public Sub New(ByVal OfficeOfDeposit As String, ByVal OfficeOfDepositPC As String, ByVal OfficeOfDepositSiteNumber As String, ByVal taxRate As Single)
      ' This call has to come first, because Clear assigns a new CASortOptions, and any values set
      ' before it would be lost with the replaced object.
      Me.New()
      Me.caSortOptions.officeOfDeposit = OfficeOfDeposit
      Me.caSortOptions.officeOfDepositPC = OfficeOfDepositPC
      Me.caSortOptions.officeOfDepositSiteNumber = OfficeOfDepositSiteNumber
      Me.caSortOptions.taxRate = taxRate
      ' This constructor always sets the flag to False, whatever arguments it is given.
      Me.caSortOptions.useUnverifiedOfficeOfDeposit = False
   End Sub

   Public Sub New()
      Me.Clear()
   End Sub

   ''' <summary>
   ''' Clear replaces each list and option object with a new instance rather than emptying the
   ''' existing one, so code still holding the old references keeps the old contents.
   ''' </summary>
   Public Sub Clear()
      Active = False
      loadFile = ""
      renameFields = False
      selectedTable = ""
      seedRecords = New List(Of String)
      seedGroups = ""
      checkCodePageIs = ""
      automationSettings = New AutomateSettings
      undoOptions = New UndoOptions
      '  corrections
      expectedFile = ""
      reportFile = ""
      reportInputFile = ""
      exportCorrectFile = ""
      exportCorrectFileType = ""
      expectedCorrectFile = ""
      reportCorrectFile = ""
      USCorrectionCycle = ""
      USVerifyBundles = ""
      USVerifyContainers = ""
      USVerifyPallets = ""
      USExportRPTFile = ""
      hasBeenCorrected = False
      saveFileSort = ""
      saveFileCorrect = ""
      saveCompleteJob = ""
      nameFieldMapped = False
      name1FieldMapped = False
      name2FieldMapped = False
      name3FieldMapped = False
      nonMappedFields = New List(Of String)
      multiTableRS = Nothing
      JOBNAME = ""
      ' Both dates take the current time when Clear runs, so each reset stamps the moment it
      ' happened, not a fixed value.
      jobDate = Now
      ' After a reset the job country is "CA_DB" unless a caller changes it.
      jobCountryIs = "CA_DB"
      MailingDate = Now
      company = New Customer
      mailOnBeHalf = New Customer
      ' numFiles starts at -1 rather than 0.
      numFiles = -1
      doMerge = False
      jfi = New List(Of InputFileOptions)
      caCorrectionOption = New CACorrectionOptions
      usCorrectionOption = New USCorrectionOptions
      dupeOption = New DupeOptions
      exportCorrectOrignalOrder = 0
      exportCorrectExtraValues = 0
      caSortOptions = New CASortOptions
      genderOption = New GenderOptions
      fieldFormattingOption = New FieldFormattingOptions
      demographicOption = New DemographicOptions
      ' The list starts with one default FilterOptions rather than being empty, so index 0 exists
      ' after a reset, and anyFilterOptions then depends on that entry's doFilterMailing.
      filterOptionsList = New List(Of FilterOptions) From {
            New FilterOptions}
      automationExportOption = New AutomationExportOptions
      USSortOptions = New USSortOptions
      mdo = New EFileOptions
      printLabelsOptionUS = New PrintLabelsOptionsUS
      printReportsOptionUS = New PrintReportsOptionsUS
      geocodingOption = New GeocodingOptions
      moveUpdateOption = New MoveUpdateOptions
      doPCT = False
      pct = New PCTFormChoices
      pctExportPath = ""
      pctReportPath = ""
      qrDoQRCampaign = False
      qrUserDefinedID = ""
      qrURL = ""
      qrAdditionalParameters = ""
      qrImagePrefixText = ""
      qrSaveToFolder = False
      qrFolderPath = ""
      internationalOption = New InternationalOptions
      emailOption = New EmailOptions
      phoneOption = New PhoneOptions
      addressMinerOption = New AddressMinerOptions

      makeTrigger = ""

      doSASAccounting = ""
      doWLAccounting2 = ""
      USExportPaveFile = False
      UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN = False
      settings = New Settings_Options
   End Sub

   ''' <summary>
   ''' Clone copies the whole object graph, so nested lists and option objects in the copy are
   ''' separate instances and not shared with the source. The private jobDate field is copied along
   ''' with everything else. The result comes back as Object, so callers cast it to JobFlowClass.
   ''' </summary>
   Public Function Clone() As Object Implements ICloneable.Clone
      Dim ms As New MemoryStream
      Dim bf As New BinaryFormatter
      bf.Serialize(ms, Me)
      ' Serialize leaves the stream positioned at its end, so it has to be rewound before
      ' Deserialize, which would otherwise have nothing to read.
      ms.Seek(0, SeekOrigin.Begin)
      Return bf.Deserialize(ms)

   End Function

#Enable Warning BC42353
   Property Active As Boolean
   Property loadFile As String
   Property renameFields As Boolean
   Property selectedTable As String
   Property seedRecords As List(Of String)
   Property seedGroups As String
   Property checkCodePageIs As String
   Property automationSettings As AutomateSettings
   Property expectedFile As String
   Property reportFile As String
   Property reportInputFile As String
   Property exportCorrectFile As String
   Property exportCorrectFileType As String
   Property expectedCorrectFile As String
   Property reportCorrectFile As String
   Property USCorrectionCycle As String
   Property USVerifyBundles As String
   Property USVerifyContainers As String
   Property USVerifyPallets As String
   Property USExportRPTFile As String
   Property hasBeenCorrected As Boolean
   Property saveFileSort As String
   Property saveFileCorrect As String
   Property saveCompleteJob As String
   Property nameFieldMapped As Boolean
   Property name1FieldMapped As Boolean
   Property name2FieldMapped As Boolean
   Property name3FieldMapped As Boolean
   Property nonMappedFields As List(Of String)
   Property multiTableRS As String
   Property JOBNAME As String
   ''' <summary>
   ''' jobDate is a private field rather than a property, so only Clear sets it, though Clone still
   ''' carries it into the copy.
   ''' </summary>
   Private jobDate As Date
   Property jobCountryIs As String
   Property MailingDate As Date
   Property company As Customer
   Property mailOnBeHalf As Customer
   Property numFiles As Short
   Property doMerge As Boolean

#Enable Warning BC42353

   Property jfi As List(Of InputFileOptions)
   Property undoOptions As UndoOptions

#Enable Warning BC42353
   Property caCorrectionOption As CACorrectionOptions
   Property usCorrectionOption As USCorrectionOptions

#Enable Warning BC42353
   Property dupeOption As DupeOptions
   Property exportCorrectOrignalOrder As Short
   Property exportCorrectExtraValues As Short
   Property caSortOptions As CASortOptions
   Property genderOption As GenderOptions
   Property fieldFormattingOption As FieldFormattingOptions
   Property demographicOption As DemographicOptions
   Property filterOptionsList As List(Of FilterOptions)
   Property automationExportOption As AutomationExportOptions
   Property USSortOptions As USSortOptions
   Property mdo As EFileOptions
   Property printLabelsOptionUS As PrintLabelsOptionsUS
   Property printReportsOptionUS As PrintReportsOptionsUS
   Property geocodingOption As GeocodingOptions

#Enable Warning BC42353
   Property internationalOption As InternationalOptions
   Property emailOption As EmailOptions
   Property phoneOption As PhoneOptions

#Enable Warning BC42353
   Property moveUpdateOption As MoveUpdateOptions
   Property doPCT As Boolean
   Property pct As PCTFormChoices
   Property pctExportPath As String
   Property pctReportPath As String
   Property qrDoQRCampaign As Boolean
   Property qrUserDefinedID As String
   Property qrURL As String
   Property qrAdditionalParameters As String
   Property qrSaveToFolder As Boolean
   Property qrImagePrefixText As String
   Property qrFolderPath As String
   Property addressMinerOption As AddressMinerOptions

#Enable Warning BC42353
   Property makeTrigger As String
   Property doSASAccounting As String

#Enable Warning BC42353
   Property doWLAccounting2 As String
   Property USExportPaveFile As Boolean
   Property UNDOCUMENTED_OVERIDE_AND_CREATE_MAILING_PLAN As Boolean
   Property settings As Settings_Options
#Enable Warning BC42353

   '  FUNCTIONS
   Function anyFilterOptions() As Boolean
      ' The loop returns True at the first filter whose doFilterMailing is set. With the single
      ' default entry left by Clear, the result is that entry's flag, and an empty list gives
      ' False.
      For i = 0 To Me.filterOptionsList.Count - 1
         If filterOptionsList(i).doFilterMailing Then Return True
      Next
      Return False
   End Function


End Class
