''' <summary>
''' Holds the program's preferences in memory as plain values: Booleans, Short counts, Windows Forms
''' CheckState values and many Strings, including paths and numeric limits kept as text. Most values
''' sit in a private backing field behind a property whose getter and setter only read and store it.
''' Nearly every value has a public Boolean up flag declared beside it. The constructor clears all
''' sixty up flags; apart from that the class never reads or writes them, so callers decide when a
''' flag is raised and what it means. Nothing here loads, saves, parses or validates a value.
''' </summary>
Class Preferences
    ''' <summary>
    ''' Backs DeleteAutoSave, the only Boolean preference kept in an mvar field; an instance that
    ''' has not been set reports False.
    ''' </summary>
    Private mvarDeleteAutoSave As Boolean
    ''' <summary>
    ''' Like every up flag, this is a public field that the class clears in the constructor and
    ''' never touches again. Setting DeleteAutoSave does not raise it, so a caller that relies on
    ''' the flag must set both.
    ''' </summary>
    Public upDeleteAutoSave As Boolean
    ''' <summary>
    ''' These six auto-properties have no backing field declared here and no up flag; they start
    ''' False and the constructor leaves them alone.
    ''' </summary>
    Public Property RememberUserExportPrintPath As Boolean
    Public Property RememberUserInputPath As Boolean
    Public Property RememberUserOutputPath As Boolean
    Public Property RememberUserDownloadPath As Boolean
    Public Property DataFieldsAsText As Boolean
    Public Property RememberSeedGroupsOnImport As Boolean
    ''' <summary>
    ''' The star and sort counts are stored as Short, so each holds -32768 to 32767 and starts at 0.
    ''' Converting a larger number, say 40000, to Short throws OverflowException before the setter
    ''' is reached.
    ''' </summary>
    Private mvarStarsFirstUS As Short
    ''' <summary>
    ''' The flag is a Boolean while the value beside it is a Short; the two are independent and
    ''' nothing keeps them in step.
    ''' </summary>
    Public upStarsFirstUS As Boolean
    Private mvarStarsLastUS As Short
    Public upStarsLastUS As Boolean
    Private mvarFastSort As Short
    Public upFastSort As Boolean
    Private mvarStarsFirstCA As Short
    Public upStarsFirstCA As Boolean
    Private mvarStarsLastCA As Short
    Public upStarsLastCA As Boolean
    Private mvarAutoSave As Short
    Public upAutoSave As Boolean
    ''' <summary>
    ''' SaveToCloud is the only Short value with no up flag declared for it.
    ''' </summary>
    Private mvarSaveToCloud As Short
    Private mvarAutoCheckUpdates As Short
    Public upAutoCheckUpdates As Boolean
    ''' <summary>
    ''' CheckState comes from Windows Forms. These fields start at Unchecked (0), and the setters
    ''' accept any CheckState, Indeterminate included, without checking it.
    ''' </summary>
    Private _CABagbunAddBreak As CheckState
    Public upCABagbunAddBreak As Boolean
    Private _CAOELFrontAndEnd As CheckState
    Public upCAOELFrontAndEnd As Boolean
    ''' <summary>
    ''' Same Short range and 0 start as the counts above; a negative day count is stored as given.
    ''' </summary>
    Private mvarNumDaysAutoDelete As Short
    Public upNumDaysAutoDelete As Boolean
    ''' <summary>
    ''' From here on most values are Strings, which start as Nothing rather than an empty string.
    ''' Calling a String member such as Trim or Length on an unset value throws
    ''' NullReferenceException, while concatenation treats it as empty.
    ''' </summary>
    Private mvarBreakMarkBundle As String
    Public upBreakMarkBundle As Boolean
    Private mvarBreakMarkContainer As String
    Public upBreakMarkContainer As Boolean
    Private mvarBreakMarkPallet As String
    Public upBreakMarkPallet As Boolean
    Private mvarCABundleBreakString As String
    ''' <summary>
    ''' The flags for the CA break strings end in Boolean, not String, yet each one sits beside the
    ''' String value declared just above it.
    ''' </summary>
    Public upCABundleBreakBoolean As Boolean
    Private mvarCACityBreakString As String
    Public upCACityBreakBoolean As Boolean
    Private mvarCAContainerBreakString As String
    Public upCAContainerBreakBoolean As Boolean
    ''' <summary>
    ''' This star count is kept as text, unlike the Short StarsFirstCA and StarsLastCA, so readers
    ''' must convert it. In Visual Basic, CInt of an unset (Nothing) string gives 0, while CInt of
    ''' an empty string throws InvalidCastException.
    ''' </summary>
    Private mvarCAOELNumberOfStars As String
    Public upCAOELNumberOfStars As Boolean
    Private mvarCAPalletBreakString As String
    Public upCAPalletBreakBoolean As Boolean
    ''' <summary>
    ''' The report margin and container offsets are also text; no format or unit is enforced here,
    ''' so readers get back exactly the string last stored.
    ''' </summary>
    Private mvarCATextReportMargin As String
    Public upCATextReportMargin As Boolean
    Private mvarContainerLeftMarginOffset As String
    Public upContainerLeftMarginOffset As Boolean
    Private mvarContainerTopMarginOffset As String
    Public upContainerTopMarginOffset As Boolean
    ''' <summary>
    ''' AuditTrail is a CheckState auto-property, yet unlike the auto-properties above it has an up
    ''' flag, cleared with the others.
    ''' </summary>
    Public Property AuditTrail As CheckState
    Public upAuditTrail As Boolean
    ''' <summary>
    ''' The four data paths are stored exactly as given: no separator is added or trimmed and no
    ''' check is made that the folder exists.
    ''' </summary>
    Private mvarDataPath As String
    Public upDataPath As Boolean
    Private mvarDataCurrentPath As String
    Public upDataCurrentPath As Boolean
    Private mvarDataFuturePath As String
    Public upDataFuturePath As Boolean
    Private mvarDataCurrentPathUS As String
    Public upDataCurrentPathUS As Boolean
    ''' <summary>
    ''' The code page is held as text; converting it to a number or an encoding is left to the
    ''' reader.
    ''' </summary>
    Private mvarXBaseCodePage As String
    Public upXBaseCodePage As Boolean
    ''' <summary>
    ''' Pallet and monotainer limits are numbers kept as text; readers must parse them and decide
    ''' what an empty or unset value means.
    ''' </summary>
    Private mvarPalletWeightKgMax As String
    Public upPalletWeightKgMax As Boolean
    ''' <summary>
    ''' Two minimums, InProv and OutProv, sit beside the two flags upPalletLetterFlatainerMin and
    ''' upPalletLettertainerMin. No flag names InProv or OutProv.
    ''' </summary>
    Private mvarPalletLetterFlatainerMinInProv As String
    Public upPalletLetterFlatainerMin As Boolean
    Public upPalletLettertainerMin As Boolean
    Private mvarPalletLetterFlatainerMinOutProv As String
    Private mvarPalletLetterFlatainerMax As String
    Public upPalletLetterFlatainerMax As Boolean
    Public upPalletLettertainerMax As Boolean
    ''' <summary>
    ''' As with the letter minimums, upPalletFlatTubMin is the only flag beside both FlatTub
    ''' minimums. The pallet height minimums and the monotainer FlatTub and height minimums follow
    ''' the same one-flag pattern.
    ''' </summary>
    Private mvarPalletFlatTubMinInProv As String
    Public upPalletFlatTubMin As Boolean
    Private mvarPalletFlatTubMinOutProv As String
    Private mvarPalletFlatTubMax As String
    Public upPalletFlatTubMax As Boolean
    Private mvarPalletHeightMMMinInProv As String
    Public upPalletHeightMMMin As Boolean
    Private mvarPalletHeightMMMinOutProv As String
    Private mvarPalletHeightMMMax As String
    Public upPalletHeightMMMax As Boolean
    Private mvarMonotainerWeightKGMax As String
    Public upMonotainerWeightKGMax As Boolean
    ''' <summary>
    ''' The monotainer letterflatainer values have two flag pairs: upMonotainerLettertainerMin/Max
    ''' here and upMonotainerLetterflatainerMin/Max declared further down. The constructor clears
    ''' all four.
    ''' </summary>
    Private mvarMonotainerLetterflatainerMinInProv As String
    Public upMonotainerLettertainerMin As Boolean
    Private mvarMonotainerLetterflatainerMinOutProv As String
    Private mvarMonotainerLetterflatainerMax As String
    Public upMonotainerLettertainerMax As Boolean
    Private mvarMonotainerFlatTubMinInProv As String
    Public upMonotainerFlatTubMin As Boolean
    Private mvarMonotainerFlatTubMinOutProv As String
    Private mvarMonotainerFlatTubMax As String
    Public upMonotainerFlatTubMax As Boolean
    Private mvarMonotainerHeightMMMinInProv As String
    Public upMonotainerHeightMMMin As Boolean
    Private mvarMonotainerHeightMMMinOutProv As String
    Private mvarMonotainerHeightMMMax As String
    Public upMonotainerHeightMMMax As Boolean
    ''' <summary>
    ''' DefaultUnits and CurrentLanguageIs are free text; nothing here limits them to a known set of
    ''' values.
    ''' </summary>
    Private mvarDefaultUnits As String
    Public upDefaultUnits As Boolean
    Private mvarCurrentLanguageIs As String
    Public upCurrentLanguageIs As Boolean
    ''' <summary>
    ''' Both positions are Strings stored unchanged; any numeric meaning must be parsed by the
    ''' reader.
    ''' </summary>
    Private mvarOELTrayPosition As String
    Public upOELTrayPosition As Boolean
    Private mvarOELBundlePosition As String
    Public upOELBundlePosition As Boolean
    Private mvarIMBEncode As String
    Public upIMBEncode As Boolean
    ''' <summary>
    ''' These two flags sit beside the monotainer letterflatainer Max and Min values declared above,
    ''' alongside the Lettertainer flags.
    ''' </summary>
    Public upMonotainerLetterflatainerMax As Boolean
    Public upMonotainerLetterflatainerMin As Boolean
    Private mvarNCOAServer As String
    Public upNCOAServer As Boolean
    ''' <summary>
    ''' OELAuto and OELStarsUS are Strings, even though StarsFirstUS and StarsLastUS are Short.
    ''' </summary>
    Private mvarOELAuto As String
    Private mvarOELStarsUS As String
    Public upOELAuto As Boolean
    Public upOELStarsUS As Boolean
    Private mvarSecureTransfer As String
    Public upSecureTransfer As Boolean
    ''' <summary>
    ''' The user paths sit beside the RememberUser...Path Boolean auto-properties above, but nothing
    ''' in this class ties them together. Clearing a Remember preference leaves the stored path as
    ''' it was.
    ''' </summary>
    Private mvarUserInputPath As String
    Public upUserInputPath As Boolean
    Private mvarUserOutputPath As String
    Public upUserOutputPath As Boolean
    Private mvarUserExportPrintPath As String
    ''' <summary>
    ''' UserDownloadPath has no up flag declared for it.
    ''' </summary>
    Private mvarUserDownloadPath As String
    Public upUserExportPrintPath As Boolean
    Private mvarUSTrayLabels128 As String
    Public upUSTrayLabels128 As Boolean
    ''' <summary>
    ''' upWorkPath has no matching value anywhere in this class; it is only cleared in the
    ''' constructor.
    ''' </summary>
    Public upWorkPath As Boolean
    ''' <summary>
    ''' Every property from here down is a plain pass-through: the getter returns its field and the
    ''' setter stores Value unchanged. None of them validates, raises a change event or touches the
    ''' matching up flag.
    ''' </summary>
    Public Property StarsFirstUS As Short
        Get
            Return mvarStarsFirstUS
        End Get
        Set
            mvarStarsFirstUS = Value
        End Set
    End Property
    Public Property StarsLastUS As Short
        Get
            Return mvarStarsLastUS
        End Get
        Set
            mvarStarsLastUS = Value
        End Set
    End Property
    ''' <summary>
    ''' The String field behind this property is never converted to or from the Short star counts.
    ''' </summary>
    Public Property OELStarsUS As String
        Get
            Return mvarOELStarsUS
        End Get
        Set
            mvarOELStarsUS = Value
        End Set
    End Property
    Public Property BreakMarkBundle As String
        Get
            Return mvarBreakMarkBundle
        End Get
        Set
            mvarBreakMarkBundle = Value
        End Set
    End Property
    Public Property BreakMarkContainer As String
        Get
            Return mvarBreakMarkContainer
        End Get
        Set
            mvarBreakMarkContainer = Value
        End Set
    End Property
    Public Property BreakMarkPallet As String
        Get
            Return mvarBreakMarkPallet
        End Get
        Set
            mvarBreakMarkPallet = Value
        End Set
    End Property
    Public Property IMBEncode As String
        Get
            Return mvarIMBEncode
        End Get
        Set
            mvarIMBEncode = Value
        End Set
    End Property
    Public Property NCOAServer As String
        Get
            Return mvarNCOAServer
        End Get
        Set
            mvarNCOAServer = Value
        End Set
    End Property
    Public Property SecureTransfer As String
        Get
            Return mvarSecureTransfer
        End Get
        Set
            mvarSecureTransfer = Value
        End Set
    End Property
    Public Property UserInputPath As String
        Get
            Return mvarUserInputPath
        End Get
        Set
            mvarUserInputPath = Value
        End Set
    End Property
    Public Property UserOutputPath As String
        Get
            Return mvarUserOutputPath
        End Get
        Set
            mvarUserOutputPath = Value
        End Set
    End Property
    Public Property UserExportPrintPath As String
        Get
            Return mvarUserExportPrintPath
        End Get
        Set
            mvarUserExportPrintPath = Value
        End Set
    End Property
    Public Property UserDownloadPath As String
        Get
            Return mvarUserDownloadPath
        End Get
        Set
            mvarUserDownloadPath = Value
        End Set
    End Property
    Public Property OELAuto As String
        Get
            Return mvarOELAuto
        End Get
        Set
            mvarOELAuto = Value
        End Set
    End Property
    Public Property USTrayLabels128 As String
        Get
            Return mvarUSTrayLabels128
        End Get
        Set
            mvarUSTrayLabels128 = Value
        End Set
    End Property
    Public Property FastSort As Short
        Get
            Return mvarFastSort
        End Get
        Set
            mvarFastSort = Value
        End Set
    End Property
    Public Property StarsFirstCA As Short
        Get
            Return mvarStarsFirstCA
        End Get
        Set
            mvarStarsFirstCA = Value
        End Set
    End Property
    Public Property StarsLastCA As Short
        Get
            Return mvarStarsLastCA
        End Get
        Set
            mvarStarsLastCA = Value
        End Set
    End Property
    ''' <summary>
    ''' AutoSave, SaveToCloud and AutoCheckUpdates store a Short rather than a Boolean, so any value
    ''' from -32768 to 32767 is kept. Nothing here limits them to 0 and 1.
    ''' </summary>
    Public Property AutoSave As Short
        Get
            Return mvarAutoSave
        End Get
        Set
            mvarAutoSave = Value
        End Set
    End Property
    Public Property SaveToCloud As Short
        Get
            Return mvarSaveToCloud
        End Get
        Set
            mvarSaveToCloud = Value
        End Set
    End Property
    Public Property AutoCheckUpdates As Short
        Get
            Return mvarAutoCheckUpdates
        End Get
        Set
            mvarAutoCheckUpdates = Value
        End Set
    End Property
    ''' <summary>
    ''' The backing field uses a leading underscore instead of the mvar prefix; the property still
    ''' stores and returns the CheckState unchanged.
    ''' </summary>
    Public Property CABagbunAddBreak As CheckState
        Get
            Return _CABagbunAddBreak
        End Get
        Set
            _CABagbunAddBreak = Value
        End Set
    End Property
    Public Property CAOELFrontAndEnd As CheckState
        Get
            Return _CAOELFrontAndEnd
        End Get
        Set
            _CAOELFrontAndEnd = Value
        End Set
    End Property
    ''' <summary>
    ''' The CA break strings pass through unchanged; their flags are the Boolean-suffixed fields
    ''' declared above.
    ''' </summary>
    Public Property CABundleBreakString As String
        Get
            Return mvarCABundleBreakString
        End Get
        Set
            mvarCABundleBreakString = Value
        End Set
    End Property
    Public Property CAContainerBreakString As String
        Get
            Return mvarCAContainerBreakString
        End Get
        Set
            mvarCAContainerBreakString = Value
        End Set
    End Property
    Public Property CAPalletBreakString As String
        Get
            Return mvarCAPalletBreakString
        End Get
        Set
            mvarCAPalletBreakString = Value
        End Set
    End Property
    Public Property CACityBreakString As String
        Get
            Return mvarCACityBreakString
        End Get
        Set
            mvarCACityBreakString = Value
        End Set
    End Property
    Public Property CAOELNumberOfStars As String
        Get
            Return mvarCAOELNumberOfStars
        End Get
        Set
            mvarCAOELNumberOfStars = Value
        End Set
    End Property
    Public Property CATextReportMargin As String
        Get
            Return mvarCATextReportMargin
        End Get
        Set
            mvarCATextReportMargin = Value
        End Set
    End Property
    Public Property ContainerLeftMarginOffset As String
        Get
            Return mvarContainerLeftMarginOffset
        End Get
        Set
            mvarContainerLeftMarginOffset = Value
        End Set
    End Property
    Public Property ContainerTopMarginOffset As String
        Get
            Return mvarContainerTopMarginOffset
        End Get
        Set
            mvarContainerTopMarginOffset = Value
        End Set
    End Property
    Public Property DataPath As String
        Get
            Return mvarDataPath
        End Get
        Set
            mvarDataPath = Value
        End Set
    End Property
    Public Property DataCurrentPath As String
        Get
            Return mvarDataCurrentPath
        End Get
        Set
            mvarDataCurrentPath = Value
        End Set
    End Property
    Public Property DataFuturePath As String
        Get
            Return mvarDataFuturePath
        End Get
        Set
            mvarDataFuturePath = Value
        End Set
    End Property
    Public Property DataCurrentPathUS As String
        Get
            Return mvarDataCurrentPathUS
        End Get
        Set
            mvarDataCurrentPathUS = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing here checks that the stored text names a valid code page.
    ''' </summary>
    Public Property XBaseCodePage As String
        Get
            Return mvarXBaseCodePage
        End Get
        Set
            mvarXBaseCodePage = Value
        End Set
    End Property
    ''' <summary>
    ''' Each limit getter returns the text last stored, or Nothing if none was stored. An empty
    ''' string and Nothing stay distinct values here.
    ''' </summary>
    Public Property PalletWeightKgMax As String
        Get
            Return mvarPalletWeightKgMax
        End Get
        Set
            mvarPalletWeightKgMax = Value
        End Set
    End Property
    Public Property PalletLetterFlatainerMinInProv As String
        Get
            Return mvarPalletLetterFlatainerMinInProv
        End Get
        Set
            mvarPalletLetterFlatainerMinInProv = Value
        End Set
    End Property
    Public Property PalletLetterFlatainerMinOutProv As String
        Get
            Return mvarPalletLetterFlatainerMinOutProv
        End Get
        Set
            mvarPalletLetterFlatainerMinOutProv = Value
        End Set
    End Property
    Public Property PalletLetterFlatainerMax As String
        Get
            Return mvarPalletLetterFlatainerMax
        End Get
        Set
            mvarPalletLetterFlatainerMax = Value
        End Set
    End Property
    Public Property PalletFlatTubMinInProv As String
        Get
            Return mvarPalletFlatTubMinInProv
        End Get
        Set
            mvarPalletFlatTubMinInProv = Value
        End Set
    End Property
    Public Property PalletFlatTubMinOutProv As String
        Get
            Return mvarPalletFlatTubMinOutProv
        End Get
        Set
            mvarPalletFlatTubMinOutProv = Value
        End Set
    End Property
    Public Property PalletFlatTubMax As String
        Get
            Return mvarPalletFlatTubMax
        End Get
        Set
            mvarPalletFlatTubMax = Value
        End Set
    End Property
    Public Property PalletHeightMMMinInProv As String
        Get
            Return mvarPalletHeightMMMinInProv
        End Get
        Set
            mvarPalletHeightMMMinInProv = Value
        End Set
    End Property
    ''' <summary>
    ''' The property name spells Minout with a lower-case o. Visual Basic callers may write either
    ''' case, since identifiers are case-insensitive, and the property still reads
    ''' mvarPalletHeightMMMinOutProv.
    ''' </summary>
    Public Property PalletHeightMMMinoutProv As String
        Get
            Return mvarPalletHeightMMMinOutProv
        End Get
        Set
            mvarPalletHeightMMMinOutProv = Value
        End Set
    End Property
    Public Property PalletHeightMMMax As String
        Get
            Return mvarPalletHeightMMMax
        End Get
        Set
            mvarPalletHeightMMMax = Value
        End Set
    End Property
    Public Property MonotainerWeightKGMax As String
        Get
            Return mvarMonotainerWeightKGMax
        End Get
        Set
            mvarMonotainerWeightKGMax = Value
        End Set
    End Property
    ''' <summary>
    ''' The monotainer limits repeat the pallet pattern: text in, the same text out, with no check
    ''' that a minimum stays below its maximum.
    ''' </summary>
    Public Property MonotainerLetterflatainerMinInProv As String
        Get
            Return mvarMonotainerLetterflatainerMinInProv
        End Get
        Set
            mvarMonotainerLetterflatainerMinInProv = Value
        End Set
    End Property
    Public Property MonotainerLetterflatainerMinOutProv As String
        Get
            Return mvarMonotainerLetterflatainerMinOutProv
        End Get
        Set
            mvarMonotainerLetterflatainerMinOutProv = Value
        End Set
    End Property
    Public Property MonotainerLetterflatainerMax As String
        Get
            Return mvarMonotainerLetterflatainerMax
        End Get
        Set
            mvarMonotainerLetterflatainerMax = Value
        End Set
    End Property
    Public Property MonotainerFlatTubMinInProv As String
        Get
            Return mvarMonotainerFlatTubMinInProv
        End Get
        Set
            mvarMonotainerFlatTubMinInProv = Value
        End Set
    End Property
    Public Property MonotainerFlatTubMinOutProv As String
        Get
            Return mvarMonotainerFlatTubMinOutProv
        End Get
        Set
            mvarMonotainerFlatTubMinOutProv = Value
        End Set
    End Property
    Public Property MonotainerFlatTubMax As String
        Get
            Return mvarMonotainerFlatTubMax
        End Get
        Set
            mvarMonotainerFlatTubMax = Value
        End Set
    End Property
    Public Property MonotainerHeightMMMinInProv As String
        Get
            Return mvarMonotainerHeightMMMinInProv
        End Get
        Set
            mvarMonotainerHeightMMMinInProv = Value
        End Set
    End Property
    Public Property MonotainerHeightMMMinOutProv As String
        Get
            Return mvarMonotainerHeightMMMinOutProv
        End Get
        Set
            mvarMonotainerHeightMMMinOutProv = Value
        End Set
    End Property
    Public Property MonotainerHeightMMMax As String
        Get
            Return mvarMonotainerHeightMMMax
        End Get
        Set
            mvarMonotainerHeightMMMax = Value
        End Set
    End Property
    Public Property DefaultUnits As String
        Get
            Return mvarDefaultUnits
        End Get
        Set
            mvarDefaultUnits = Value
        End Set
    End Property
    Public Property CurrentLanguageIs As String
        Get
            Return mvarCurrentLanguageIs
        End Get
        Set
            mvarCurrentLanguageIs = Value
        End Set
    End Property
    Public Property OELTrayPosition As String
        Get
            Return mvarOELTrayPosition
        End Get
        Set
            mvarOELTrayPosition = Value
        End Set
    End Property
    Public Property OELBundlePosition As String
        Get
            Return mvarOELBundlePosition
        End Get
        Set
            mvarOELBundlePosition = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts False; the setter stores the value without consulting NumDaysAutoDelete.
    ''' </summary>
    Public Property DeleteAutoSave As Boolean
        Get
            Return mvarDeleteAutoSave
        End Get
        Set
            mvarDeleteAutoSave = Value
        End Set
    End Property
    ''' <summary>
    ''' A zero or negative day count is stored without complaint; how it combines with
    ''' DeleteAutoSave is left to callers.
    ''' </summary>
    Public Property NumDaysAutoDelete As Short
        Get
            Return mvarNumDaysAutoDelete
        End Get
        Set
            mvarNumDaysAutoDelete = Value
        End Set
    End Property

    ''' <summary>
    ''' Construction only runs the flag-clearing routine. No preference value is given a default
    ''' here, so every value keeps its type default (False, 0, Unchecked or Nothing) until a caller
    ''' sets it.
    ''' </summary>
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Sets all sixty up flags to False one by one; every value field and property is left
    ''' untouched.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        upDeleteAutoSave = False
        upStarsFirstUS = False
        upStarsLastUS = False
        upFastSort = False
        upStarsFirstCA = False
        upStarsLastCA = False
        upAutoSave = False
        upAutoCheckUpdates = False
        upCABagbunAddBreak = False
        upCAOELFrontAndEnd = False
        upAuditTrail = False
        upNumDaysAutoDelete = False
        upBreakMarkBundle = False
        upBreakMarkContainer = False
        upBreakMarkPallet = False
        upCABundleBreakBoolean = False
        upCACityBreakBoolean = False
        upCAContainerBreakBoolean = False
        upCAOELNumberOfStars = False
        upCAPalletBreakBoolean = False
        upCATextReportMargin = False
        upContainerLeftMarginOffset = False
        upContainerTopMarginOffset = False
        upCurrentLanguageIs = False
        upDataCurrentPath = False
        upDataCurrentPathUS = False
        upDataFuturePath = False
        upDataPath = False
        upDefaultUnits = False
        upIMBEncode = False
        upMonotainerFlatTubMax = False
        upMonotainerFlatTubMin = False
        upMonotainerHeightMMMax = False
        upMonotainerHeightMMMin = False
        upMonotainerLetterflatainerMax = False
        upMonotainerLetterflatainerMin = False
        upMonotainerLettertainerMax = False
        upMonotainerLettertainerMin = False
        upMonotainerWeightKGMax = False
        upNCOAServer = False
        upOELAuto = False
        upOELBundlePosition = False
        upOELStarsUS = False
        upOELTrayPosition = False
        upPalletFlatTubMax = False
        upPalletFlatTubMin = False
        upPalletHeightMMMax = False
        upPalletHeightMMMin = False
        upPalletLetterFlatainerMax = False
        upPalletLetterFlatainerMin = False
        upPalletLettertainerMax = False
        upPalletLettertainerMin = False
        upPalletWeightKgMax = False
        upSecureTransfer = False
        upUserExportPrintPath = False
        upUserInputPath = False
        upUserOutputPath = False
        upUSTrayLabels128 = False
        upWorkPath = False
        upXBaseCodePage = False
    End Sub
End Class
