' Holds every option of one US presort job as auto-properties and moves them to and from a flat
' XML string. The constructor fills the defaults and builds the four-entry Groups list that the
' bundle, tray and pallet properties index into, so it must finish before any pallet setter,
' FromXml or ToXml runs. ToXml writes one element per persisted setting inside USSORT, adds each
' group's and customer's own fragment, then escapes the whole text through FixXml. FromXml first
' hands the raw string to the groups and customers, then parses it and walks it with Examine_Node,
' which passes leaf elements to Load_Node for a name-based Select Case. Clone makes a deep copy
' through binary serialization, and SetCubicType derives CubicType from the class, parcel type and
' dimensions.
Option Compare Text

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Xml
Imports System
Imports System.Collections.Generic


''' <summary>
''' Required by the BinaryFormatter round trip in Clone.
''' </summary>
<Serializable()> _
Public Class USSortOptions
    Implements ICloneable


    ''' <summary>
    ''' IsFullService has no element in ToXml and no case in Load_Node, so only Clone carries it to
    ''' another object; an instance built with New(xml) has False here.
    ''' </summary>
    Public Property IsFullService As Boolean

    ''' <summary>
    ''' Strings start empty and the three customers exist, so ToXml and FromXml can run on a new
    ''' instance without null checks. USDFTEntryZIP, OELPosition and IsFullService are not set here
    ''' and stay Nothing or False.
    ''' </summary>
    Public Sub New()
        'initialise 
        DoSort = False
        NewMDSort = False
        NewCSort = False
        UseCertificationCycle = ""
        ForceSortProduct = ""
        USExportFileName = ""
        USExportFileType = ""
        USExportFixedLenghtTemplate = ""
        USPalletReallocation = ""
        USDoMacSizing = False
        USMacWeight = ""
        USMacThickness = ""
        USMacLength = ""
        USMacHeight = ""
        UncodedAsSinglePiece = False
        SimpleCotrayed = False
        SimpleCarrierRoute = False
        SimpleCarrierRouteAutomation = False
        SimpleCarrierRouteMachinable = False
        SimpleCarrierRouteNonMachinable = False
        SimpleAutomation = False
        SimplePresort = False
        SimpleMachinable = False
        SimpleNonMachinable = False
        SimpleVariablePiece = False
        SimpleNonAutomation = False
        UsInCounty = False
        PermitHolder = New Customer
        MailingAgent = New Customer
        PreparedFor = New Customer
        ' Unlike the other text fields, ManifestSequence starts as "1" rather than empty, so a new
        ' job saves a ManifestSequence element holding 1, with the mvar prefix when forCSort is
        ' set.
        ManifestSequence = "1"
        PostageType = ""
        StampPrice = 0
        MeterSerialNumber = ""
        ChargebackCode = ""
        PubRideAlong = 0
        PieceWeight = 0
        PubRAWeight = 0
        PieceLength = 0
        PubRALength = 0
        PieceHeight = 0
        PubRAHeight = 0
        PieceThickness = 0
        PubRAThickness = 0
        ' PieceType starts as LETTER while ParcelType starts empty. SetCubicType reads only
        ' ParcelType, so this default has no bearing on CubicType.
        PieceType = "LETTER"
        ParcelType = ""
        CubicType = ""
        UseIMB = False
        UseWhichIMB = ""

        ' This is read once per construction and never written to XML, so a loaded job takes the
        ' current registry setting. Under Option Compare Text the comparison ignores case, so
        ' "yes" also counts.
        ImbEncode = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "", True) = "YES"

        ' ToXml writes this value twice, under ContainerType and USContainerTypeCode. The default
        ' "12" survives a load unless the XML holds a USContainerTypeCode element.
        USContainerTypeCode = "12"
        Groups = New List(Of USGroupingInfo)
        Groups.Clear()

        ' Groups must hold at least four entries in this order: 0 bundle, 1 one-foot tray, 2
        ' two-foot tray, 3 pallet. The legacy properties, the pallet limits and ToXml index them
        ' directly, and FromXml matches each group by its index.
        For i = 0 To 3
            ' Each pass adds a separate new USGroupingInfo, so changing the limits of one group
            ' never changes another.
            Groups.Add(New USGroupingInfo)
        Next

        Pallets = False
        PalletLayerMax = ""
        ' PalletMaxLinearFeet and PalletMaxWeight store into Groups(3), not into fields of this
        ' class. These two assignments must stay after the loop that fills Groups. Moved above it,
        ' they would throw ArgumentOutOfRangeException.
        PalletMaxLinearFeet = 0
        PalletMaxWeight = 0
        AllowOverFlow = False
        EmmTray1 = False
        EmmTray2 = False
        CoBundling = False
        CoTraying = False
        Merged = False
        CityState = False
        FivePercent = False
        BundlesOnPallets = False
        PiecesOnPallets = False
        PalletReallocationToSCF = False
        PalletReallocationToADC = False
        PalletReallocationToASFBMC = False
        Automation = False
        Presorted = False
        Machinable = False
        ' With MailClass at 100, SetCubicType yields an empty CubicType until the class is set to
        ' 111.
        MailClass = 100
        ContentMarketing = False
        PackageHandling = ""
        MailSplits = ""
        FlatDoesntQualifyMachinable = False
        AllowPeriodicalSixPieceCarrierRouteTray = False
        AllowPeriodicalPresortSixPieceTray = False
        ForceSortType = ""
        CarrierRouteSequence = ""
        SuppressOptional3DGPallet = False
        MakeFSFPallets = False
        MetroPallets = False
        MergedFlatsInSacks = False
        MergedBundlesOnPallets = False
        PeriodicalOptionalTrayPrep = False
        USAlternateBundleLevel = ""
        USAlternateBundleMax = 0
        USAlternateBundleMin = 0
        USAlternateTrayLevel = ""
        USAlternateTrayType = ""
        USAlternateTrayMax = 0
        USAlternateTrayMin = 0
        USAlternatePalletLevel = ""
        USAlternatePalletMax = 0
        USAlternatePalletMin = 0
        BundleFSSMaxThickness = 0
        BundleCRMaxThickness = 0
        BundleOtherMaxThickness = 0
        NoMinPalletMin = 0
        ConvertSmallPalletsToSacks = False
        CAPSAccountNumber = ""
        Profit_nonProfit = ""
        NonProfitNumber = ""
        FirmBundleMin = 0
        FirmBundleMake = False
        USDADC = ""
        USDNDC = ""
        USDSCF = ""
        USDDU = ""
        DMMRef = ""
        DoMailDat = False
        DoShippingServicesFile = False
        ServiceTypeCodeF = ""
        ServiceTypeCodeB = ""
        EsInsurance = 0
        EsSignatureConfirmation = False
        EsUSPSTracking = False
        PubTitle = ""
        PubEditionCode = ""
        PubIssueDate = ""
        ScienceOfAgriculture = ""
        LimitedCirculation = ""
        News = False
        Classroom = ""
        PercentAdvertising = 0
        SubscriberField = ""
        SubscriberYes = ""
        SubscriberNo = ""
        IsPaveSort = False
        Jobloaded = False
        MeetsMins = False
        MoveUpdateACS = False
        MoveUpdateAlternateMethod = False
        MoveUpdateASE = False
        MoveUpdateFASTForward = False
        MoveUpdateNCOA = False
        MoveUpdateOneCodeACS = False
        MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress = False
        OrigPresorted = False
        USExportPaveFile = False
        ' The five dates start at construction time and keep it unless the XML supplies them.
        CorrectionDate = Now
        SortationDate = Now
        MailingDate = Now
        PaveStartDate = Now
        PaveEndDate = Now
        PiecePriceThickness = 0
        CombineMailing = 0
        PubRACopies = 0
        ListOrder = 0
        RecordCount = 0
        SerialEnd = 0
        SerialStart = 0
        AADC_LabelList = ""
        CustomerReferenceNumber = ""
        Database = ""
        ElectronicFileNumber = ""
        EntryDiscount = ""
        GroupOrPackage = ""
        IMBMailerID = ""
        JobName = ""
        OldDatabaseName = ""
        OrigCity = ""
        OrigDuns = ""
        OriginalFileName = ""
        OrigState = ""
        OrigZip = ""
        OrigLocale = ""
        PriceByBundleOrTray = ""
        PrintedName = ""
        PrintedTelephone = ""
        PubIssueFrequency = ""
        PubNumber = ""
        PubOwner = ""
        SequenceOverride = ""
        SoftwareCompany = ""
        SoftwareName = ""
        SoftwareVersion = ""
        SortErrorMessages = ""
        Tablename = ""
        VerifyBundles = ""
        VerifyContainers = ""
        VerifyPallets = ""
        Workname = ""

    End Sub

    ''' <summary>
    ''' Defaults are set first, so any element missing from the XML keeps its default. The Boolean
    ''' result of FromXml is dropped here. If LoadXml rejects the document, every field handled by
    ''' Load_Node keeps its default.
    ''' </summary>
    Public Sub New(ByVal xmlSortOptions As String)
        ' Me.New() has to be the first statement here; it creates the four Groups entries and the
        ' three customers that FromXml indexes and calls into without checks.
        Me.New()
        FromXml(xmlSortOptions)

    End Sub

    ''' <summary>
    ''' Only these flags are overwritten; every other setting keeps its current value.
    ''' </summary>
    Public Sub SetWizardDefaults()
        ' Wizard defaults.
        UncodedAsSinglePiece = False
        ' SimpleCarrierRoute alone is enough to make HasAnyCarrierRoute True after this call.
        SimpleCarrierRoute = True
        SimpleMachinable = True
        ' UsInCounty has no XML element, so the True set here lasts only for this object and its
        ' clones; an instance rebuilt through New(xml) has False again.
        UsInCounty = True
        ' UseWhichIMB is not touched, so on a fresh instance UseIMB becomes True while UseWhichIMB
        ' stays an empty string.
        UseIMB = True
        Merged = True
        ContentMarketing = True
        DoMailDat = True
        DoShippingServicesFile = True

    End Sub

    ''' <summary>
    ''' This is a deep copy made by serializing the whole object graph, so Groups and the Customer
    ''' objects in the clone are separate instances. The constructor does not run on the copy, so
    ''' ImbEncode keeps the source value and the registry is not read again. Every type reachable
    ''' from here must be marked Serializable, or Serialize throws.
    ''' </summary>
    Function Clone() As Object Implements ICloneable.Clone

        Dim stream As New MemoryStream

        ' BinaryFormatter copies fields, not properties. The hidden backing field of each
        ' auto-property travels, while aliases such as USMakePallets, USBundleSize and the pallet
        ' limits need nothing of their own because they read Pallets or Groups.
        Dim formatter As New BinaryFormatter

        formatter.Serialize(stream, Me)
        ' The stream must be rewound first, otherwise Deserialize starts reading at the end of the
        ' data.
        stream.Seek(0, SeekOrigin.Begin)
        ' Deserialize returns Object, which matches the ICloneable signature; callers cast the
        ' result back to USSortOptions.
        Return formatter.Deserialize(stream)

    End Function

    ''' <summary>
    ''' DoSort, NewMDSort and NewCSort are not written by ToXml and have no case in Load_Node.
    ''' FromXml leaves them as they are, so an object built with New(xml) has False in all three.
    ''' </summary>
    Public Property DoSort As Boolean

    Public Property NewMDSort As Boolean

    Public Property NewCSort As Boolean

    ''' <summary>
    ''' UseCertificationCycle, ForceSortProduct and every setting from USExportFileName through
    ''' USMacHeight are also outside the XML format, so only direct assignment or Clone sets them.
    ''' </summary>
    Public Property UseCertificationCycle As String

    Public Property ForceSortProduct As String

    Public Property USExportFileName As String

    Public Property USExportFileType As String

    Public Property USExportFixedLenghtTemplate As String

    ''' <summary>
    ''' USDFTEntryZIP is never set by the constructor and stays Nothing until assigned; no XML
    ''' element carries it either.
    ''' </summary>
    Public Property USDFTEntryZIP As String

    Public Property USPalletReallocation As String

    Public Property USDoMacSizing As Boolean

    Public Property USMacWeight As String

    Public Property USMacThickness As String

    Public Property USMacLength As String

    Public Property USMacHeight As String

    Public Property UncodedAsSinglePiece As Boolean

    Public Property SimpleCotrayed As Boolean

    Public Property SimpleCarrierRoute As Boolean

    Public Property SimpleCarrierRouteAutomation As Boolean

    Public Property SimpleCarrierRouteMachinable As Boolean

    Public Property SimpleCarrierRouteNonMachinable As Boolean

    Public Property SimpleAutomation As Boolean

    Public Property SimplePresort As Boolean

    Public Property SimpleMachinable As Boolean

    Public Property SimpleNonMachinable As Boolean

    Public Property SimpleVariablePiece As Boolean

    ''' <summary>
    ''' SimpleNonAutomation is the one Simple flag that ToXml does not write and Load_Node does not
    ''' read; the other Simple flags round-trip through BooleanToYesNo and YesToBoolean.
    ''' </summary>
    Public Property SimpleNonAutomation As Boolean

    Public Property UsInCounty As Boolean

    ''' <summary>
    ''' ToXml and FromXml call each customer with the tags permitHolder, mailingAgent and
    ''' preparedFor. Assigning Nothing to any of the three makes both methods throw
    ''' NullReferenceException.
    ''' </summary>
    Public Property PermitHolder As Customer

    Public Property MailingAgent As Customer

    Public Property PreparedFor As Customer

    Public Property ManifestSequence As String

    Public Property PostageType As String

    Public Property StampPrice As Double

    Public Property MeterSerialNumber As String

    Public Property ChargebackCode As String

    ''' <summary>
    ''' PubRideAlong is a Short, so the implicit conversion in Load_Node raises OverflowException
    ''' for text above 32767, as it does for FirmBundleMin, CombineMailing and MailClass.
    ''' </summary>
    Public Property PubRideAlong As Short

    ''' <summary>
    ''' Of the piece measurements, SetCubicType reads PieceWeight, PieceLength, PieceHeight and
    ''' PieceThickness; the PubRA values never enter it. All of them are loaded from XML by implicit
    ''' conversion of the element text.
    ''' </summary>
    Public Property PieceWeight As Double

    Public Property PubRAWeight As Double

    Public Property PieceLength As Double

    Public Property PubRALength As Double

    Public Property PieceHeight As Double

    Public Property PubRAHeight As Double

    Public Property PieceThickness As Double

    Public Property PubRAThickness As Double

    Public Property PieceType As String

    ''' <summary>
    ''' SetCubicType compares ParcelType with RECTANGULAR, NONRECTANGULAR and SOFTPACK under Option
    ''' Compare Text, so "softpack" or "Rectangular" selects the same branch as the upper-case form.
    ''' </summary>
    Public Property ParcelType As String

    Public Property CubicType As String

    Public Property UseIMB As Boolean

    Public Property UseWhichIMB As String

    Public Property ImbEncode As Boolean

    Public Property USContainerTypeCode As String

    ''' <summary>
    ''' With fewer than four entries in a replacement list, the pallet limits and ToXml throw
    ''' ArgumentOutOfRangeException. The tray and bundle aliases throw only when their own index is
    ''' missing, while BundleMin, BundleMax and PalletSCFASFNDCUpMin fall back to 0.
    ''' </summary>
    Public Property Groups As List(Of USGroupingInfo)


    'for legacy. they want it to look like *bips.USBundleSize
    Public Property USoneFootTray As USGroupingInfo
        Get
            ' These legacy aliases sit over the Groups list. Setting one replaces the list entry,
            ' so a reference held elsewhere to the old USGroupingInfo no longer affects this
            ' object.
            Return Groups(1)
        End Get
        Set(value As USGroupingInfo)
            Groups(1) = value
        End Set
    End Property

    ''' <summary>
    ''' UStwoFootTray reads and replaces index 2; with Groups shorter than three entries it throws
    ''' ArgumentOutOfRangeException instead of returning Nothing.
    ''' </summary>
    Public Property UStwoFootTray As USGroupingInfo
        Get
            Return Groups(2)
        End Get
        Set(value As USGroupingInfo)
            Groups(2) = value
        End Set
    End Property

    ''' <summary>
    ''' This is the same entry that BundleMin and BundleMax read, so assigning a new bundle group
    ''' here changes what both report.
    ''' </summary>
    Public Property USBundleSize As USGroupingInfo
        Get
            Return Groups(0)
        End Get
        Set(value As USGroupingInfo)
            Groups(0) = value
        End Set
    End Property

    Public Property Pallets As Boolean

    ''' <summary>
    ''' Alias for Pallets: both share one value, and only Pallets is written to XML.
    ''' </summary>
    Public Property USMakePallets As Boolean
        Get
            Return Pallets
        End Get
        Set(value As Boolean)
            Pallets = value
        End Set
    End Property

    Public Property PalletLayerMax As String

    Public Property PalletMaxLinearFeet As Integer
        Get
            ' The pallet limits live in Groups(3), so they travel with that group. They throw if
            ' Groups has fewer than four entries.
            Return Groups(3).LinearFeet
        End Get
        Set(value As Integer)
            ' The setter writes into the pallet group object itself, so code holding a reference
            ' to Groups(3) sees the change, unlike the tray alias setters, which swap the list
            ' entry out.
            Groups(3).LinearFeet = value
        End Set
    End Property

    ''' <summary>
    ''' PalletMaxWeight and the PalletMaxPiece element share Groups(3).Max, while
    ''' PalletSCFASFNDCUpMin reads Groups(3).Min of the same pallet group. Example: setting
    ''' PalletMaxWeight to 2200 makes ToXml write 2200 under both palletMaxWeight and
    ''' PalletMaxPiece.
    ''' </summary>
    Public Property PalletMaxWeight As Integer
        Get
            Return Groups(3).Max
        End Get
        Set(value As Integer)
            Groups(3).Max = value
        End Set
    End Property

    Public Property AllowOverFlow As Boolean

    Public Property EmmTray1 As Boolean

    Public Property EmmTray2 As Boolean

    Public Property CoBundling As Boolean

    Public Property CoTraying As Boolean

    Public Property Merged As Boolean

    Public Property CityState As Boolean

    Public Property FivePercent As Boolean

    Public Property BundlesOnPallets As Boolean

    Public Property PiecesOnPallets As Boolean

    Public Property PalletReallocationToSCF As Boolean

    Public Property PalletReallocationToADC As Boolean

    Public Property PalletReallocationToASFBMC As Boolean

    Public Property Automation As Boolean

    Public Property Presorted As Boolean

    Public Property Machinable As Boolean

    ''' <summary>
    ''' MailClass is loaded by implicit conversion from text, which rounds a fraction to the nearest
    ''' whole number and a half to the even neighbour. Example: "110.5" loads as 110 and "111.5" as
    ''' 112, so only the second turns on the cubic calculation.
    ''' </summary>
    Public Property MailClass As Short

    Public Property ContentMarketing As Boolean

    Public Property PackageHandling As String

    Public Property MailSplits As String

    Public Property FlatDoesntQualifyMachinable As Boolean

    Public Property AllowPeriodicalSixPieceCarrierRouteTray As Boolean

    Public Property AllowPeriodicalPresortSixPieceTray As Boolean

    Public Property ForceSortType As String

    Public Property CarrierRouteSequence As String

    Public Property SuppressOptional3DGPallet As Boolean

    Public Property MakeFSFPallets As Boolean

    Public Property MetroPallets As Boolean

    ''' <summary>
    ''' MergedFlatsInSacks, MergedBundlesOnPallets and PeriodicalOptionalTrayPrep are not in the
    ''' XML; FromXml leaves them unchanged.
    ''' </summary>
    Public Property MergedFlatsInSacks As Boolean

    Public Property MergedBundlesOnPallets As Boolean

    Public Property PeriodicalOptionalTrayPrep As Boolean

    ''' <summary>
    ''' The ten USAlternate bundle, tray and pallet settings are not written by ToXml and have no
    ''' case in Load_Node, so only assignment or Clone carries them.
    ''' </summary>
    Public Property USAlternateBundleLevel As String

    Public Property USAlternateBundleMax As Integer

    Public Property USAlternateBundleMin As Integer

    Public Property USAlternateTrayLevel As String

    Public Property USAlternateTrayType As String

    Public Property USAlternateTrayMax As Integer

    Public Property USAlternateTrayMin As Integer

    Public Property USAlternatePalletLevel As String

    Public Property USAlternatePalletMax As Integer

    Public Property USAlternatePalletMin As Integer

    Public Property BundleFSSMaxThickness As Double

    Public Property BundleCRMaxThickness As Double

    Public Property BundleOtherMaxThickness As Double

    Public Property NoMinPalletMin As Integer

    Public Property ConvertSmallPalletsToSacks As Boolean

    Public Property CAPSAccountNumber As String

    Public Property Profit_nonProfit As String

    Public Property NonProfitNumber As String

    Public Property FirmBundleMin As Short

    Public Property FirmBundleMake As Boolean

    ''' <summary>
    ''' USDADC, USDSCF and USDDU can also be read through ADCEntry, SCFEntry and DDUEntry further
    ''' down; USDNDC has no such read-only alias.
    ''' </summary>
    Public Property USDADC As String

    Public Property USDNDC As String

    Public Property USDSCF As String

    Public Property USDDU As String

    Public Property DMMRef As String

    ''' <summary>
    ''' DoMailDat and DoShippingServicesFile are both set True by SetWizardDefaults and, unlike
    ''' UsInCounty, are written to the XML, so that choice survives a save and reload.
    ''' </summary>
    Public Property DoMailDat As Boolean

    Public Property DoShippingServicesFile As Boolean

    Public Property ServiceTypeCodeF As String

    Public Property ServiceTypeCodeB As String

    Public Property EsInsurance As Double

    Public Property EsSignatureConfirmation As Boolean

    Public Property EsUSPSTracking As Boolean

    ''' <summary>
    ''' The publication fields from PubTitle to SubscriberNo are written by ToXml and read back
    ''' through URLDecode, except News, which is a flag, and PercentAdvertising, which is converted
    ''' implicitly.
    ''' </summary>
    Public Property PubTitle As String

    Public Property PubEditionCode As String

    Public Property PubIssueDate As String

    Public Property ScienceOfAgriculture As String

    Public Property LimitedCirculation As String

    Public Property News As Boolean

    Public Property Classroom As String

    Public Property PercentAdvertising As Double

    Public Property SubscriberField As String

    Public Property SubscriberYes As String

    Public Property SubscriberNo As String

    Public Property IsPaveSort As Boolean

    Public Property Jobloaded As Boolean

    Public Property MeetsMins As Boolean

    ''' <summary>
    ''' The seven MoveUpdate flags are each saved and loaded as a separate element, with no check
    ''' between them.
    ''' </summary>
    Public Property MoveUpdateACS As Boolean

    Public Property MoveUpdateAlternateMethod As Boolean

    Public Property MoveUpdateASE As Boolean

    Public Property MoveUpdateFASTForward As Boolean

    Public Property MoveUpdateNCOA As Boolean

    Public Property MoveUpdateOneCodeACS As Boolean

    Public Property MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress As Boolean

    Public Property OrigPresorted As Boolean

    ''' <summary>
    ''' USExportPaveFile is not written by ToXml, although IsPaveSort and the two PAVE dates are.
    ''' </summary>
    Public Property USExportPaveFile As Boolean

    ''' <summary>
    ''' The five dates are the only values ToXml formats through SetStandardDate, and Load_Node
    ''' reads them back through URLDecode and GetDateFromStandardDate; a change to the format on one
    ''' side has to be matched on the other.
    ''' </summary>
    Public Property CorrectionDate As DateTime

    Public Property SortationDate As DateTime

    Public Property MailingDate As DateTime

    Public Property PaveStartDate As DateTime

    Public Property PaveEndDate As DateTime

    Public Property PiecePriceThickness As Double

    Public Property CombineMailing As Short

    Public Property PubRACopies As Integer

    Public Property ListOrder As Integer

    Public Property RecordCount As Long

    ''' <summary>
    ''' SerialEnd and SerialStart are read through GetAnyInteger, not through the implicit
    ''' conversion used for ListOrder and the other counts.
    ''' </summary>
    Public Property SerialEnd As Integer

    Public Property SerialStart As Integer

    Public Property AADC_LabelList As String

    Public Property CustomerReferenceNumber As String

    Public Property Database As String

    Public Property ElectronicFileNumber As String

    Public Property EntryDiscount As String

    Public Property GroupOrPackage As String

    ''' <summary>
    ''' IMBMailerID, SequenceOverride, SortErrorMessages and the three Verify values are not part of
    ''' the XML format; FromXml leaves them unchanged.
    ''' </summary>
    Public Property IMBMailerID As String

    Public Property JobName As String

    Public Property OldDatabaseName As String

    ''' <summary>
    ''' OELPosition is not set by the constructor and starts as Nothing. The &amp; operator in ToXml
    ''' treats Nothing as an empty string, so an empty OELPosition element is written, and a reload
    ''' turns the value into an empty string rather than Nothing.
    ''' </summary>
    Public Property OELPosition As String

    Public Property OrigCity As String

    Public Property OrigDuns As String

    Public Property OriginalFileName As String

    Public Property OrigState As String

    Public Property OrigZip As String

    Public Property OrigLocale As String

    Public Property PriceByBundleOrTray As String

    Public Property PrintedName As String

    Public Property PrintedTelephone As String

    Public Property PubIssueFrequency As String

    Public Property PubNumber As String

    Public Property PubOwner As String

    Public Property SequenceOverride As String

    Public Property SoftwareCompany As String

    Public Property SoftwareName As String

    Public Property SoftwareVersion As String

    Public Property SortErrorMessages As String

    Public Property Tablename As String

    Public Property VerifyBundles As String

    Public Property VerifyContainers As String

    Public Property VerifyPallets As String

    Public Property Workname As String


    Public ReadOnly Property BundleMin As Integer
        Get
            ' Returns 0 instead of throwing when Groups is missing or empty.
            If Groups Is Nothing OrElse Groups.Count <= 0 Then Return 0

            Return Groups(0).Min
        End Get
    End Property

    Public ReadOnly Property BundleMax As Integer
        Get
            ' This uses the same guard as BundleMin: Nothing or an empty list gives 0, and any
            ' list with entries reads the bundle group at index 0.
            If Groups Is Nothing OrElse Groups.Count <= 0 Then Return 0

            Return Groups(0).Max
        End Get
    End Property

    Public ReadOnly Property PalletSCFASFNDCUpMin As Integer
        Get
            ' This needs the fourth (pallet) entry, hence the guard on Count <= 3.
            If Groups Is Nothing OrElse Groups.Count <= 3 Then Return 0

            Return Groups(3).Min
        End Get
    End Property

    ''' <summary>
    ''' These read-only aliases return the stored EntryDiscount, USDADC, USDSCF and USDDU values and
    ''' hold nothing of their own.
    ''' </summary>
    Public ReadOnly Property EntryType As String
        Get
            Return EntryDiscount
        End Get
    End Property

    Public ReadOnly Property ADCEntry As String
        Get
            Return USDADC
        End Get
    End Property
    Public ReadOnly Property SCFEntry As String
        Get
            Return USDSCF
        End Get
    End Property

    Public ReadOnly Property DDUEntry As String
        Get
            Return USDDU
        End Get
    End Property


    Public ReadOnly Property HasAnyCarrierRoute As Boolean
        Get
            ' True when any carrier-route option is on, either the generic one or one for a
            ' specific piece type.
            Return SimpleCarrierRoute _
            OrElse SimpleCarrierRouteAutomation _
            OrElse SimpleCarrierRouteMachinable _
            OrElse SimpleCarrierRouteNonMachinable
        End Get
    End Property

    Public ReadOnly Property HasAnyAutomation As Boolean
        Get
            ' Only Automation and SimpleAutomation count here; SimpleCarrierRouteAutomation is
            ' counted by HasAnyCarrierRoute instead.
            Return Automation OrElse SimpleAutomation
        End Get
    End Property

    ''' <summary>
    ''' CubicType is set only for MailClass 111 with a RECTANGULAR, NONRECTANGULAR or SOFTPACK
    ''' parcel; anything else clears it to an empty string. "0" means the piece is over the cubic
    ''' limits. Otherwise the value is the tier in cubic feet, from "0.10" to "1.00".
    ''' </summary>
    Public Sub SetCubicType()
        ' Example: MailClass 111 with ParcelType "LETTER" or "" takes this branch and clears
        ' CubicType, as does any class other than 111 whatever the parcel type. A ParcelType of
        ' Nothing compares like an empty string here and clears it too.
        If MailClass <> 111 OrElse (ParcelType <> "NONRECTANGULAR" AndAlso ParcelType <> "RECTANGULAR" AndAlso ParcelType <> "SOFTPACK") Then
            _CubicType = String.Empty
        Else
            ' parcelVol holds cubic feet in the rectangular branch but the inch sum in the
            ' soft-pack branch until a tier is picked; both paths end with the tier value that the
            ' F2 formatting below turns into text.
            Dim parcelVol As Double
            ' Dimensions are in inches, and 1728 is the number of cubic inches in a cubic foot.
            ' Example: 10.3 x 8.6 x 5.9 truncates to 10.25 x 8.5 x 5.75 = 500.97 cubic inches.
            ' That is 0.2899 cubic feet, rounded up to 0.3 and stored as "0.30".
            If ParcelType = "NONRECTANGULAR" OrElse ParcelType = "RECTANGULAR" Then
                ' Truncate to quarter inch and round up to get cubic size

                Dim PieceLengthTrunc As Double = Math.Floor(PieceLength * 4) / 4
                Dim PieceHeightTrunc As Double = Math.Floor(PieceHeight * 4) / 4
                Dim thicknessTrunc As Double = Math.Floor(PieceThickness * 4) / 4

                ' Example at the limit: 12 x 12 x 12 gives 1728 / 1728 = 1.0, which stays 1.0
                ' after rounding and is stored as "1.00". 12 x 12 x 12.25 gives 1.0208, which
                ' rounds up to 1.1 and is sent to "0" below.
                parcelVol = PieceLengthTrunc * PieceHeightTrunc * thicknessTrunc / 1728

                ' This rounds up to the next tenth: 0.2899 becomes 0.3, and 0.3001 becomes 0.4.
                parcelVol = Math.Ceiling(parcelVol * 10) / 10

                ' The limits test the untruncated measurements, so a length of 18.1 fails here
                ' even though it truncates to 18. A volume of exactly 1.0 still qualifies.
                ' PieceWeight is compared as stored, with no unit conversion.
                If parcelVol > 1 OrElse PieceWeight > 320 OrElse PieceLength > 18 OrElse PieceHeight > 18 OrElse PieceThickness > 18 Then
                    ' The early Return keeps the F2 formatting at the end from running, so an
                    ' over-limit piece stores the bare "0".
                    _CubicType = "0"
                    Return
                End If

                ' A dimension under a quarter inch truncates to 0 and makes the volume 0. This
                ' keeps such a piece in the lowest tier instead of producing "0.00".
                If parcelVol = 0 Then
                    parcelVol = 0.1
                End If
            ElseIf ParcelType = "SOFTPACK" Then
                ' Soft packs use the sum of length and height after the same quarter-inch
                ' truncation; thickness is ignored. Example: 12.3 + 9.9 becomes 12.25 + 9.75 = 22,
                ' which is under 24 and gives "0.30".
                Dim PieceLengthTrunc As Double = Math.Floor(PieceLength * 4) / 4
                Dim PieceHeightTrunc As Double = Math.Floor(PieceHeight * 4) / 4
                ' Soft packs do not use the weight and single-dimension limits of the rectangular
                ' branch; the sum alone picks the tier or the over-limit "0".
                parcelVol = PieceLengthTrunc + PieceHeightTrunc

                ' Each bound is exclusive. A sum of exactly 16 gets 0.2, and a sum of 36 or more
                ' is over the limit.
                If parcelVol < 16 Then
                    parcelVol = 0.1
                ElseIf parcelVol < 21 Then
                    parcelVol = 0.2
                ElseIf parcelVol < 24 Then
                    parcelVol = 0.3
                ElseIf parcelVol < 26 Then
                    parcelVol = 0.4
                ElseIf parcelVol < 28 Then
                    parcelVol = 0.5
                ElseIf parcelVol < 30 Then
                    parcelVol = 0.6
                ElseIf parcelVol < 32 Then
                    parcelVol = 0.7
                ElseIf parcelVol < 34 Then
                    parcelVol = 0.8
                ElseIf parcelVol < 35 Then
                    parcelVol = 0.9
                ElseIf parcelVol < 36 Then
                    ' Only sums from 35 up to but below 36 reach this tier; after quarter-inch
                    ' truncation those are 35, 35.25, 35.5 and 35.75, each stored as "1.00".
                    parcelVol = 1
                Else
                    _CubicType = "0"
                    Return
                End If
            End If

            ' F2 gives two decimals in the current culture's format, so 1 becomes "1.00" and 0.3
            ' becomes "0.30".
            _CubicType = parcelVol.ToString("F2")
        End If

    End Sub

    ''' <summary>
    ''' With forCSort, "mvar" goes before every USSORT element name. Load_Node strips that prefix,
    ''' so either form loads back. The result is the USSORT element followed by the group and
    ''' customer fragments as sibling top-level elements.
    ''' </summary>
    Public Function ToXml(ByVal forCSort As Boolean) As String

        Dim ret As String
        ' Example: with forCSort True the job name goes out as an mvarJobName element, and with
        ' False as JobName. The prefix is applied to the child elements only, never to USSORT
        ' itself, because Load_Node accepts only elements whose parent name is USSORT.
        Dim preFix As String = If(forCSort, "mvar", String.Empty)

        ret = "<USSORT>" & Environment.NewLine

        ' Values are concatenated unescaped, and numbers use the current culture's format. The
        ' plain implicit assignments in Load_Node read them back with the same culture.
        ret &= "<" & preFix & "bundleFSSMaxThickness>" & BundleFSSMaxThickness & "</" & preFix & "bundleFSSMaxThickness>" & Environment.NewLine
        ret &= "<" & preFix & "bundleCRMaxThickness>" & BundleCRMaxThickness & "</" & preFix & "bundleCRMaxThickness>" & Environment.NewLine
        ret &= "<" & preFix & "bundleOtherMaxThickness>" & BundleOtherMaxThickness & "</" & preFix & "bundleOtherMaxThickness>" & Environment.NewLine

        ret &= "<" & preFix & "MailingDate>" & SetStandardDate(MailingDate) & "</" & preFix & "MailingDate>" & Environment.NewLine
        ret &= "<" & preFix & "CAPSAccountNumber>" & CAPSAccountNumber & "</" & preFix & "CAPSAccountNumber>" & Environment.NewLine
        ret &= "<" & preFix & "chargebackCode>" & ChargebackCode & "</" & preFix & "chargebackCode>" & Environment.NewLine
        ret &= "<" & preFix & "CorrectionDate>" & SetStandardDate(CorrectionDate) & "</" & preFix & "CorrectionDate>" & Environment.NewLine
        ret &= "<" & preFix & "SortationDate>" & SetStandardDate(SortationDate) & "</" & preFix & "SortationDate>" & Environment.NewLine
        ret &= "<" & preFix & "PaveStartDate>" & SetStandardDate(PaveStartDate) & "</" & preFix & "PaveStartDate>" & Environment.NewLine
        ret &= "<" & preFix & "PaveEndDate>" & SetStandardDate(PaveEndDate) & "</" & preFix & "PaveEndDate>" & Environment.NewLine
        ret &= "<" & preFix & "CustomerReferenceNumber>" & CustomerReferenceNumber & "</" & preFix & "CustomerReferenceNumber>" & Environment.NewLine
        ret &= "<" & preFix & "Database>" & Database & "</" & preFix & "Database>" & Environment.NewLine
        ret &= "<" & preFix & "Workname>" & Workname & "</" & preFix & "Workname>" & Environment.NewLine
        ret &= "<" & preFix & "Tablename>" & Tablename & "</" & preFix & "Tablename>" & Environment.NewLine
        ret &= "<" & preFix & "RecordCount>" & RecordCount & "</" & preFix & "RecordCount>" & Environment.NewLine
        ' Booleans are written through BooleanToYesNo and read back through YesToBoolean in
        ' Load_Node, so a new flag needs both a line here and a matching case there to survive a
        ' save and load.
        ret &= "<" & preFix & "Jobloaded>" & BooleanToYesNo(Jobloaded) & "</" & preFix & "Jobloaded>" & Environment.NewLine
        ret &= "<" & preFix & "JobName>" & JobName & "</" & preFix & "JobName>" & Environment.NewLine
        ret &= "<" & preFix & "listOrder>" & ListOrder & "</" & preFix & "listOrder>" & Environment.NewLine
        ret &= "<" & preFix & "palletMaxWeight>" & PalletMaxWeight & "</" & preFix & "palletMaxWeight>" & Environment.NewLine
        ret &= "<" & preFix & "palletMaxLinearFeet>" & PalletMaxLinearFeet & "</" & preFix & "palletMaxLinearFeet>" & Environment.NewLine
        ret &= "<" & preFix & "OELPosition>" & OELPosition & "</" & preFix & "OELPosition>" & Environment.NewLine
        ret &= "<" & preFix & "OrigZip>" & OrigZip & "</" & preFix & "OrigZip>" & Environment.NewLine
        ret &= "<" & preFix & "OrigCity>" & OrigCity & "</" & preFix & "OrigCity>" & Environment.NewLine
        ret &= "<" & preFix & "OrigState>" & OrigState & "</" & preFix & "OrigState>" & Environment.NewLine
        ret &= "<" & preFix & "OrigLocale>" & OrigLocale & "</" & preFix & "OrigLocale>" & Environment.NewLine
        ret &= "<" & preFix & "mailClass>" & MailClass & "</" & preFix & "mailClass>" & Environment.NewLine
        ret &= "<" & preFix & "Machinable>" & BooleanToYesNo(Machinable) & "</" & preFix & "Machinable>" & Environment.NewLine
        ret &= "<" & preFix & "Presorted>" & BooleanToYesNo(Presorted) & "</" & preFix & "Presorted>" & Environment.NewLine
        ret &= "<" & preFix & "OrigPresorted>" & BooleanToYesNo(OrigPresorted) & "</" & preFix & "OrigPresorted>" & Environment.NewLine
        ret &= "<" & preFix & "OriginalFileName>" & OriginalFileName & "</" & preFix & "OriginalFileName>" & Environment.NewLine
        ret &= "<" & preFix & "Pallets>" & BooleanToYesNo(Pallets) & "</" & preFix & "Pallets>" & Environment.NewLine
        ret &= "<" & preFix & "MakeFSFPallets>" & BooleanToYesNo(MakeFSFPallets) & "</" & preFix & "MakeFSFPallets>" & Environment.NewLine
        ret &= "<" & preFix & "BundlesOnPallets>" & BooleanToYesNo(BundlesOnPallets) & "</" & preFix & "BundlesOnPallets>" & Environment.NewLine
        ret &= "<" & preFix & "PiecesOnPallets>" & BooleanToYesNo(PiecesOnPallets) & "</" & preFix & "PiecesOnPallets>" & Environment.NewLine
        ret &= "<" & preFix & "CarrierRouteSequence>" & CarrierRouteSequence & "</" & preFix & "CarrierRouteSequence>" & Environment.NewLine
        ret &= "<" & preFix & "FirmBundleMin>" & FirmBundleMin & "</" & preFix & "FirmBundleMin>" & Environment.NewLine
        ret &= "<" & preFix & "FirmBundleMake>" & BooleanToYesNo(FirmBundleMake) & "</" & preFix & "FirmBundleMake>" & Environment.NewLine
        ret &= "<" & preFix & "pieceWeight>" & PieceWeight & "</" & preFix & "pieceWeight>" & Environment.NewLine
        ret &= "<" & preFix & "pieceHeight>" & PieceHeight & "</" & preFix & "pieceHeight>" & Environment.NewLine
        ret &= "<" & preFix & "pieceLength>" & PieceLength & "</" & preFix & "pieceLength>" & Environment.NewLine
        ret &= "<" & preFix & "pieceThickness>" & PieceThickness & "</" & preFix & "pieceThickness>" & Environment.NewLine
        ret &= "<" & preFix & "pieceType>" & PieceType & "</" & preFix & "pieceType>" & Environment.NewLine
        ret &= "<" & preFix & "parcelType>" & ParcelType & "</" & preFix & "parcelType>" & Environment.NewLine
        ' ToXml writes CubicType as stored and does not call SetCubicType, so the saved tier is
        ' whatever the last SetCubicType call, assignment or load left.
        ret &= "<" & preFix & "CubicType>" & CubicType & "</" & preFix & "CubicType>" & Environment.NewLine
        ret &= "<" & preFix & "esInsurance>" & EsInsurance & "</" & preFix & "esInsurance>" & Environment.NewLine
        ret &= "<" & preFix & "esSignatureConfirmation>" & BooleanToYesNo(EsSignatureConfirmation) & "</" & preFix & "esSignatureConfirmation>" & Environment.NewLine
        ret &= "<" & preFix & "esUSPSTracking>" & BooleanToYesNo(EsUSPSTracking) & "</" & preFix & "esUSPSTracking>" & Environment.NewLine
        ret &= "<" & preFix & "palletLayerMax>" & PalletLayerMax & "</" & preFix & "palletLayerMax>" & Environment.NewLine
        ret &= "<" & preFix & "CoTraying>" & BooleanToYesNo(CoTraying) & "</" & preFix & "CoTraying>" & Environment.NewLine
        ret &= "<" & preFix & "ForceSortType>" & ForceSortType & "</" & preFix & "ForceSortType>" & Environment.NewLine
        ret &= "<" & preFix & "Profit_nonProfit>" & Profit_nonProfit & "</" & preFix & "Profit_nonProfit>" & Environment.NewLine
        ret &= "<" & preFix & "PackageHandling>" & PackageHandling & "</" & preFix & "PackageHandling>" & Environment.NewLine
        ret &= "<" & preFix & "ElectronicFileNumber>" & ElectronicFileNumber & "</" & preFix & "ElectronicFileNumber>" & Environment.NewLine
        ret &= "<" & preFix & "entryDiscount>" & EntryDiscount & "</" & preFix & "entryDiscount>" & Environment.NewLine
        ret &= "<" & preFix & "groupOrPackage>" & GroupOrPackage & "</" & preFix & "groupOrPackage>" & Environment.NewLine
        ret &= "<" & preFix & "USDADC>" & USDADC & "</" & preFix & "USDADC>" & Environment.NewLine
        ret &= "<" & preFix & "USDNDC>" & USDNDC & "</" & preFix & "USDNDC>" & Environment.NewLine
        ret &= "<" & preFix & "USDSCF>" & USDSCF & "</" & preFix & "USDSCF>" & Environment.NewLine
        ret &= "<" & preFix & "USDDU>" & USDDU & "</" & preFix & "USDDU>" & Environment.NewLine
        ret &= "<" & preFix & "priceByBundleOrTray>" & PriceByBundleOrTray & "</" & preFix & "priceByBundleOrTray>" & Environment.NewLine
        ret &= "<" & preFix & "scienceOfAgriculture>" & ScienceOfAgriculture & "</" & preFix & "scienceOfAgriculture>" & Environment.NewLine
        ret &= "<" & preFix & "limitedcirculation>" & LimitedCirculation & "</" & preFix & "limitedcirculation>" & Environment.NewLine
        ret &= "<" & preFix & "Classroom>" & Classroom & "</" & preFix & "Classroom>" & Environment.NewLine
        ret &= "<" & preFix & "percentAdvertising>" & PercentAdvertising & "</" & preFix & "percentAdvertising>" & Environment.NewLine
        ret &= "<" & preFix & "SubscriberField>" & SubscriberField & "</" & preFix & "SubscriberField>" & Environment.NewLine
        ret &= "<" & preFix & "SubscriberYes>" & SubscriberYes & "</" & preFix & "SubscriberYes>" & Environment.NewLine
        ret &= "<" & preFix & "SubscriberNo>" & SubscriberNo & "</" & preFix & "SubscriberNo>" & Environment.NewLine
        ret &= "<" & preFix & "emmTray1>" & BooleanToYesNo(EmmTray1) & "</" & preFix & "emmTray1>" & Environment.NewLine
        ret &= "<" & preFix & "emmTray2>" & BooleanToYesNo(EmmTray2) & "</" & preFix & "emmTray2>" & Environment.NewLine
        ret &= "<" & preFix & "News>" & BooleanToYesNo(News) & "</" & preFix & "News>" & Environment.NewLine
        ' Load_Node has no case for ContainerType. This value is read back only through
        ' USContainerTypeCode.
        ret &= "<" & preFix & "ContainerType>" & USContainerTypeCode & "</" & preFix & "ContainerType>" & Environment.NewLine
        ret &= "<" & preFix & "allowOverFlow>" & BooleanToYesNo(AllowOverFlow) & "</" & preFix & "allowOverFlow>" & Environment.NewLine
        ret &= "<" & preFix & "oldDatabaseName>" & OldDatabaseName & "</" & preFix & "oldDatabaseName>" & Environment.NewLine
        ret &= "<" & preFix & "AADC_LabelList>" & AADC_LabelList & "</" & preFix & "AADC_LabelList>" & Environment.NewLine
        ret &= "<" & preFix & "meetsMins>" & BooleanToYesNo(MeetsMins) & "</" & preFix & "meetsMins>" & Environment.NewLine
        ret &= "<" & preFix & "postageType>" & PostageType & "</" & preFix & "postageType>" & Environment.NewLine
        ret &= "<" & preFix & "stampPrice>" & StampPrice & "</" & preFix & "stampPrice>" & Environment.NewLine
        ret &= "<" & preFix & "pubTitle>" & PubTitle & "</" & preFix & "pubTitle>" & Environment.NewLine
        ret &= "<" & preFix & "pubOwner>" & PubOwner & "</" & preFix & "pubOwner>" & Environment.NewLine
        ret &= "<" & preFix & "pubNumber>" & PubNumber & "</" & preFix & "pubNumber>" & Environment.NewLine
        ret &= "<" & preFix & "pubIssueFrequency>" & PubIssueFrequency & "</" & preFix & "pubIssueFrequency>" & Environment.NewLine
        ret &= "<" & preFix & "pubEditionCode>" & PubEditionCode & "</" & preFix & "pubEditionCode>" & Environment.NewLine
        ret &= "<" & preFix & "pubIssueDate>" & PubIssueDate & "</" & preFix & "pubIssueDate>" & Environment.NewLine
        ret &= "<" & preFix & "pubRideAlong>" & PubRideAlong & "</" & preFix & "pubRideAlong>" & Environment.NewLine
        ret &= "<" & preFix & "pubRAWeight>" & PubRAWeight & "</" & preFix & "pubRAWeight>" & Environment.NewLine
        ret &= "<" & preFix & "pubRAHeight>" & PubRAHeight & "</" & preFix & "pubRAHeight>" & Environment.NewLine
        ret &= "<" & preFix & "pubRALength>" & PubRALength & "</" & preFix & "pubRALength>" & Environment.NewLine
        ret &= "<" & preFix & "pubRAThickness>" & PubRAThickness & "</" & preFix & "pubRAThickness>" & Environment.NewLine
        ret &= "<" & preFix & "pubRACopies>" & PubRACopies & "</" & preFix & "pubRACopies>" & Environment.NewLine
        ret &= "<" & preFix & "combineMailing>" & CombineMailing & "</" & preFix & "combineMailing>" & Environment.NewLine
        ret &= "<" & preFix & "merged>" & BooleanToYesNo(Merged) & "</" & preFix & "merged>" & Environment.NewLine
        ret &= "<" & preFix & "coBundling>" & BooleanToYesNo(CoBundling) & "</" & preFix & "coBundling>" & Environment.NewLine
        ret &= "<" & preFix & "palletReallocationToSCF>" & BooleanToYesNo(PalletReallocationToSCF) & "</" & preFix & "palletReallocationToSCF>" & Environment.NewLine
        ret &= "<" & preFix & "palletReallocationToADC>" & BooleanToYesNo(PalletReallocationToADC) & "</" & preFix & "palletReallocationToADC>" & Environment.NewLine
        ret &= "<" & preFix & "palletReallocationToASFBMC>" & BooleanToYesNo(PalletReallocationToASFBMC) & "</" & preFix & "palletReallocationToASFBMC>" & Environment.NewLine
        ret &= "<" & preFix & "cityState>" & BooleanToYesNo(CityState) & "</" & preFix & "cityState>" & Environment.NewLine
        ret &= "<" & preFix & "fivePercent>" & BooleanToYesNo(FivePercent) & "</" & preFix & "fivePercent>" & Environment.NewLine
        ret &= "<" & preFix & "suppressOptional3DGPallet>" & BooleanToYesNo(SuppressOptional3DGPallet) & "</" & preFix & "suppressOptional3DGPallet>" & Environment.NewLine
        ret &= "<" & preFix & "flatDoesntQualifyMachinable>" & BooleanToYesNo(FlatDoesntQualifyMachinable) & "</" & preFix & "flatDoesntQualifyMachinable>" & Environment.NewLine
        ret &= "<" & preFix & "DMMRef>" & DMMRef & "</" & preFix & "DMMRef>" & Environment.NewLine
        ret &= "<" & preFix & "simpleCarrierRoute>" & BooleanToYesNo(SimpleCarrierRoute) & "</" & preFix & "simpleCarrierRoute>" & Environment.NewLine
        ret &= "<" & preFix & "simpleCarrierRouteAutomation>" & BooleanToYesNo(SimpleCarrierRouteAutomation) & "</" & preFix & "simpleCarrierRouteAutomation>" & Environment.NewLine
        ret &= "<" & preFix & "simpleCarrierRouteMachinable>" & BooleanToYesNo(SimpleCarrierRouteMachinable) & "</" & preFix & "simpleCarrierRouteMachinable>" & Environment.NewLine
        ret &= "<" & preFix & "simpleCarrierRouteNonMachinable>" & BooleanToYesNo(SimpleCarrierRouteNonMachinable) & "</" & preFix & "simpleCarrierRouteNonMachinable>" & Environment.NewLine
        ret &= "<" & preFix & "serialEnd>" & SerialEnd & "</" & preFix & "serialEnd>" & Environment.NewLine
        ret &= "<" & preFix & "serialStart>" & SerialStart & "</" & preFix & "serialStart>" & Environment.NewLine
        ret &= "<" & preFix & "simpleAutomation>" & BooleanToYesNo(SimpleAutomation) & "</" & preFix & "simpleAutomation>" & Environment.NewLine
        ret &= "<" & preFix & "simpleMachinable>" & BooleanToYesNo(SimpleMachinable) & "</" & preFix & "simpleMachinable>" & Environment.NewLine
        ret &= "<" & preFix & "simpleNonMachinable>" & BooleanToYesNo(SimpleNonMachinable) & "</" & preFix & "simpleNonMachinable>" & Environment.NewLine
        ret &= "<" & preFix & "simplePresort>" & BooleanToYesNo(SimplePresort) & "</" & preFix & "simplePresort>" & Environment.NewLine
        ret &= "<" & preFix & "simpleCotrayed>" & BooleanToYesNo(SimpleCotrayed) & "</" & preFix & "simpleCotrayed>" & Environment.NewLine
        ret &= "<" & preFix & "simpleVariablePiece>" & BooleanToYesNo(SimpleVariablePiece) & "</" & preFix & "simpleVariablePiece>" & Environment.NewLine
        ret &= "<" & preFix & "softwareCompany>" & SoftwareCompany & "</" & preFix & "softwareCompany>" & Environment.NewLine
        ret &= "<" & preFix & "softwareName>" & SoftwareName & "</" & preFix & "softwareName>" & Environment.NewLine
        ret &= "<" & preFix & "softwareVersion>" & SoftwareVersion & "</" & preFix & "softwareVersion>" & Environment.NewLine
        ret &= "<" & preFix & "isPaveSort>" & BooleanToYesNo(IsPaveSort) & "</" & preFix & "isPaveSort>" & Environment.NewLine
        ret &= "<" & preFix & "UncodedAsSinglePiece>" & BooleanToYesNo(UncodedAsSinglePiece) & "</" & preFix & "UncodedAsSinglePiece>" & Environment.NewLine
        ret &= "<" & preFix & "ContentMarketing>" & BooleanToYesNo(ContentMarketing) & "</" & preFix & "ContentMarketing>" & Environment.NewLine
        ret &= "<" & preFix & "nonProfitNumber>" & NonProfitNumber & "</" & preFix & "nonProfitNumber>" & Environment.NewLine
        ret &= "<" & preFix & "meterSerialNumber>" & MeterSerialNumber & "</" & preFix & "meterSerialNumber>" & Environment.NewLine
        ret &= "<" & preFix & "moveUpdateNCOA>" & BooleanToYesNo(MoveUpdateNCOA) & "</" & preFix & "moveUpdateNCOA>" & Environment.NewLine
        ret &= "<" & preFix & "moveUpdateACS>" & BooleanToYesNo(MoveUpdateACS) & "</" & preFix & "moveUpdateACS>" & Environment.NewLine
        ret &= "<" & preFix & "moveUpdateFASTForward>" & BooleanToYesNo(MoveUpdateFASTForward) & "</" & preFix & "moveUpdateFASTForward>" & Environment.NewLine
        ret &= "<" & preFix & "moveUpdateAlternateMethod>" & BooleanToYesNo(MoveUpdateAlternateMethod) & "</" & preFix & "moveUpdateAlternateMethod>" & Environment.NewLine
        ret &= "<" & preFix & "moveUpdateASE>" & BooleanToYesNo(MoveUpdateASE) & "</" & preFix & "moveUpdateASE>" & Environment.NewLine
        ret &= "<" & preFix & "moveUpdateOneCodeACS>" & BooleanToYesNo(MoveUpdateOneCodeACS) & "</" & preFix & "moveUpdateOneCodeACS>" & Environment.NewLine
        ret &= "<" & preFix & "moveUpdateSimplifiedOccupentExceptionalAlternativeAddress>" & BooleanToYesNo(MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress) & "</" & preFix & "moveUpdateSimplifiedOccupentExceptionalAlternativeAddress>" & Environment.NewLine
        ret &= "<" & preFix & "OrigDuns>" & OrigDuns & "</" & preFix & "OrigDuns>" & Environment.NewLine
        ret &= "<" & preFix & "PrintedName>" & PrintedName & "</" & preFix & "PrintedName>" & Environment.NewLine
        ret &= "<" & preFix & "PrintedTelephone>" & PrintedTelephone & "</" & preFix & "PrintedTelephone>" & Environment.NewLine
        ret &= "<" & preFix & "USContainerTypeCode>" & USContainerTypeCode & "</" & preFix & "USContainerTypeCode>" & Environment.NewLine
        ret &= "<" & preFix & "MailSplits>" & MailSplits & "</" & preFix & "MailSplits>" & Environment.NewLine
        ret &= "<" & preFix & "Automation>" & BooleanToYesNo(Automation) & "</" & preFix & "Automation>" & Environment.NewLine
        ret &= "<" & preFix & "PiecePriceThickness>" & PiecePriceThickness & "</" & preFix & "PiecePriceThickness>" & Environment.NewLine
        ret &= "<" & preFix & "AllowPeriodicalSixPieceCarrierRouteTray>" & BooleanToYesNo(AllowPeriodicalSixPieceCarrierRouteTray) & "</" & preFix & "AllowPeriodicalSixPieceCarrierRouteTray>" & Environment.NewLine
        ret &= "<" & preFix & "AllowPeriodicalPresortSixPieceTray>" & BooleanToYesNo(AllowPeriodicalPresortSixPieceTray) & "</" & preFix & "AllowPeriodicalPresortSixPieceTray>" & Environment.NewLine
        ret &= "<" & preFix & "MetroPallets>" & BooleanToYesNo(MetroPallets) & "</" & preFix & "MetroPallets>" & Environment.NewLine
        ret &= "<" & preFix & "useIMB>" & BooleanToYesNo(UseIMB) & "</" & preFix & "useIMB>" & Environment.NewLine
        ret &= "<" & preFix & "useWhichIMB>" & UseWhichIMB & "</" & preFix & "useWhichIMB>" & Environment.NewLine
        ret &= "<" & preFix & "doMailDat>" & BooleanToYesNo(DoMailDat) & "</" & preFix & "doMailDat>" & Environment.NewLine
        ret &= "<" & preFix & "doShippingServicesFile>" & BooleanToYesNo(DoShippingServicesFile) & "</" & preFix & "doShippingServicesFile>" & Environment.NewLine
        ret &= "<" & preFix & "ManifestSequence>" & ManifestSequence & "</" & preFix & "ManifestSequence>" & Environment.NewLine
        ret &= "<" & preFix & "ServiceTypeCodeF>" & ServiceTypeCodeF & "</" & preFix & "ServiceTypeCodeF>" & Environment.NewLine
        ret &= "<" & preFix & "ServiceTypeCodeB>" & ServiceTypeCodeB & "</" & preFix & "ServiceTypeCodeB>" & Environment.NewLine

        ret &= "<" & preFix & "NoMinPalletMin>" & NoMinPalletMin & "</" & preFix & "NoMinPalletMin>" & Environment.NewLine
        ret &= "<" & preFix & "ConvertSmallPalletsToSacks>" & BooleanToYesNo(ConvertSmallPalletsToSacks) & "</" & preFix & "ConvertSmallPalletsToSacks>" & Environment.NewLine
        ' This is the same value as palletMaxWeight above; both come from Groups(3).Max.
        ret &= "<" & preFix & "PalletMaxPiece>" & Groups(3).Max & "</" & preFix & "PalletMaxPiece>" & Environment.NewLine

        ret &= "</USSORT>"
        ' Each group is written with its index, and FromXml reads group i by the same index, so
        ' the list order is part of the format.
        For idx = 0 To Groups.Count - 1
            ' Each fragment starts on a new line after the closing USSORT tag and is produced by
            ' the group from its index and the same forCSort flag.
            ret &= Environment.NewLine & Groups(idx).ToXml(idx, forCSort)
        Next

        ' These tag names must match the ones FromXml passes for the same customers.
        ret &= Environment.NewLine & PermitHolder.ToXML("permitHolder")
        ret &= Environment.NewLine & MailingAgent.ToXML("mailingAgent")
        ret &= Environment.NewLine & PreparedFor.ToXML("preparedFor")

        ' Escaping runs once over the finished text, including the group and customer fragments.
        ' Those fragments must not escape & or quotes themselves, or the entities would be
        ' doubled.
        ToXml = FixXml(ret)

    End Function

    ''' <summary>
    ''' xml is passed ByRef but only read, and the escaped text comes back as the result. Example:
    ''' Smith &amp; Sons "East" becomes Smith &amp;amp; Sons &amp;quot;East&amp;quot;, which
    ''' XmlDocument turns back into the original text in InnerText.
    ''' </summary>
    Public Function FixXml(ByRef xml As String) As String

        ' & must be replaced first. Done second, it would turn the & of every &quot; into
        ' &amp;quot;.
        FixXml = Replace(Replace(xml, "&", "&amp;"), Chr(34), "&quot;")

    End Function

    ''' <summary>
    ''' Returns True when the document parses and the walk over it ends, and False when LoadXml
    ''' raises XmlException. Other exceptions, such as InvalidCastException from Examine_Node or a
    ''' conversion error in Load_Node, are not caught and reach the caller, and every value set
    ''' before the failure stays set.
    ''' </summary>
    Public Function FromXml(ByRef xml As String) As Boolean


        ' Groups and the three customers are read from the raw string before the XmlDocument
        ' parse, so they are loaded even when LoadXml fails. Examine_Node runs afterwards, so its
        ' USSORT values replace the pallet weight, linear feet and max piece held in Groups(3).
        For i = 0 To Groups.Count - 1
            ' The loop bound is the current list size, four after construction, so group fragments
            ' in the XML with higher indexes are not read.
            Groups(i).fromXml(xml, i)
        Next

        PermitHolder.FromXml(xml, "permitHolder")
        MailingAgent.FromXml(xml, "mailingAgent")
        PreparedFor.FromXml(xml, "preparedFor")

        Try
            Dim Document As New XmlDocument
            ' This stops LoadXml from resolving external DTDs or entities.
            Document.XmlResolver = Nothing
            Document.LoadXml(xml)
            ' Examine_Node starts at the children of the root, so when USSORT is the root its
            ' elements are loaded directly; when it sits under a wrapper it is reached by
            ' recursion, which needs USSORT to have more than one child.
            Dim parentNode As XmlElement = Document.DocumentElement
            Examine_Node(parentNode)
            FromXml = True


        Catch ex As XmlException

            FromXml = False

        End Try


    End Function

#Region "XML"
    ''' <summary>
    ''' An element with more than one child node is descended into. One with zero or one child is
    ''' handed to Load_Node as a leaf. The loop variable is XmlElement, so every child here must be
    ''' an element: a comment or processing instruction between elements throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub Examine_Node(ByRef parentNode As XmlElement)

        ' node is typed XmlElement, so For Each casts every child node to it. XmlDocument keeps
        ' its default PreserveWhitespace of False here, which drops the line breaks ToXml puts
        ' between elements, so they never reach this cast.
        Dim node As XmlElement

        For Each node In parentNode.ChildNodes

            ' Example: under a wrapper root, USSORT has many children and is recursed into, and
            ' each of its leaves reaches Load_Node. An element whose only child is another
            ' element, such as a wrapper around a single USSORT, goes to Load_Node as a leaf and
            ' its content is never visited.
            If node.ChildNodes.Count > 1 Then
                Examine_Node(node)
            Else
                Load_Node(node)
            End If

        Next


    End Sub
#End Region
    ''' <summary>
    ''' Maps one leaf element to one property by its upper-cased name. Names with no case, such as
    ''' CONTAINERTYPE, and elements under any parent other than USSORT are skipped without error.
    ''' Each matching element overwrites the current value, so when a name appears twice the later
    ''' one wins.
    ''' </summary>
    Sub Load_Node(ByRef node As XmlElement)
        Dim currentValue As String
        ' tempDate is shared by the five date cases; each case assigns it before use, so no value
        ' carries from one date to another.
        Dim tempDate As Date
        ' ToUpper is what makes the StartsWith test ignore case, because Option Compare Text does
        ' not apply to String methods. The Select Case and the parent name check ignore case
        ' anyway.
        currentValue = node.Name.ToUpper()

        ' This removes the four characters of the "mvar" prefix that ToXml(True) writes. An
        ' element whose own name begins with MVAR would also lose those letters.
        If currentValue.StartsWith("MVAR") Then 'MVar_Converting_Changed this to startswith to take care of the prefixes
            currentValue = currentValue.Remove(0, 4)
        End If

        ' Only direct children of USSORT are read. Elements with the same name inside group or
        ' customer fragments are ignored here.
        If node.ParentNode.Name.ToUpper() = "USSORT" Then

            ' Example: an mvarmailClass element holding 111 upper-cases to MVARMAILCLASS, loses
            ' MVAR and matches MAILCLASS, which sets MailClass to 111.
            Select Case currentValue
                Case "BUNDLEFSSMAXTHICKNESS"
                    ' The three bundle thickness limits, EsInsurance and PalletLayerMax go through
                    ' GetAnyNumber, while the piece measurements, prices and counts below use the
                    ' plain implicit conversion.
                    BundleFSSMaxThickness = GetAnyNumber(node.InnerText)
                Case "BUNDLECRMAXTHICKNESS"
                    BundleCRMaxThickness = GetAnyNumber(node.InnerText)
                Case "BUNDLEOTHERMAXTHICKNESS"
                    BundleOtherMaxThickness = GetAnyNumber(node.InnerText)
                Case "MAILINGDATE"
                    tempDate = GetDateFromStandardDate(URLDecode(node.InnerText))
                    MailingDate = tempDate
                Case "CAPSACCOUNTNUMBER"
                    ' CAPSAccountNumber, CustomerReferenceNumber, JobName, OELPosition,
                    ' PackageHandling, OriginalFileName, UseWhichIMB and the two ServiceTypeCode
                    ' values are taken as raw text; the other string fields pass through URLDecode
                    ' first.
                    CAPSAccountNumber = node.InnerText
                Case "CUSTOMERREFERENCENUMBER"
                    CustomerReferenceNumber = node.InnerText
                Case "CHARGEBACKCODE"
                    ChargebackCode = URLDecode(node.InnerText)
                Case "CORRECTIONDATE"
                    tempDate = GetDateFromStandardDate(URLDecode(node.InnerText))
                    CorrectionDate = tempDate
                Case "SORTATIONDATE"
                    tempDate = GetDateFromStandardDate(URLDecode(node.InnerText))
                    SortationDate = tempDate
                Case "PAVESTARTDATE"
                    tempDate = GetDateFromStandardDate(URLDecode(node.InnerText))
                    PaveStartDate = tempDate
                Case "PAVEENDDATE"
                    tempDate = GetDateFromStandardDate(URLDecode(node.InnerText))
                    PaveEndDate = tempDate
                Case "DATABASE"
                    Database = URLDecode(node.InnerText)
                Case "WORKNAME"
                    Workname = URLDecode(node.InnerText)
                Case "TABLENAME"
                    Tablename = URLDecode(node.InnerText)
                Case "RECORDCOUNT"
                    ' CInt limits the count to the Integer range even though RecordCount is a
                    ' Long. A larger value raises OverflowException.
                    RecordCount = CInt(node.InnerText)
                Case "JOBLOADED"
                    Jobloaded = YesToBoolean(node.InnerText)
                Case "JOBNAME"
                    JobName = node.InnerText
                Case "LISTORDER"
                    ' Plain assignments like this convert the text implicitly. An empty element
                    ' throws InvalidCastException, because "" does not convert to a number.
                    ListOrder = node.InnerText
                Case "PALLETMAXWEIGHT"
                    ' PALLETMAXWEIGHT and PALLETMAXPIECE both write Groups(3).Max, so whichever
                    ' appears later in the document wins. ToXml writes the same value under both
                    ' names.
                    PalletMaxWeight = node.InnerText
                Case "PALLETMAXLINEARFEET"
                    PalletMaxLinearFeet = node.InnerText
                Case "OELPOSITION"

                    OELPosition = node.InnerText
                Case "ORIGZIP"
                    OrigZip = URLDecode(node.InnerText)
                Case "ORIGCITY"
                    OrigCity = URLDecode(node.InnerText)
                Case "ORIGSTATE"
                    OrigState = URLDecode(node.InnerText)
                Case "ORIGLOCALE"
                    OrigLocale = URLDecode(node.InnerText)
                Case "MAILCLASS"
                    ' MailClass is a Short, and SetCubicType treats only 111 as a cubic class.
                    MailClass = node.InnerText
                Case "PACKAGEHANDLING"
                    PackageHandling = node.InnerText
                Case "MACHINABLE"
                    Machinable = YesToBoolean(node.InnerText)
                Case "PRESORTED"
                    Presorted = YesToBoolean(node.InnerText)
                Case "ORIGPRESORTED"
                    OrigPresorted = YesToBoolean(node.InnerText)
                Case "ORIGINALFILENAME"
                    ' If substitutes an empty string only when InnerText is Nothing; an empty
                    ' element already yields an empty string.
                    OriginalFileName = If(node.InnerText, "")
                Case "PALLETS"
                    Pallets = YesToBoolean(node.InnerText)
                Case "MAKEFSFPALLETS"
                    MakeFSFPallets = YesToBoolean(node.InnerText)
                Case "BUNDLESONPALLETS"
                    BundlesOnPallets = YesToBoolean(node.InnerText)
                Case "PIECESONPALLETS"
                    PiecesOnPallets = YesToBoolean(node.InnerText)
                Case "CARRIERROUTESEQUENCE"
                    CarrierRouteSequence = URLDecode(node.InnerText)
                Case "FIRMBUNDLEMIN"
                    FirmBundleMin = node.InnerText
                Case "FIRMBUNDLEMAKE"
                    FirmBundleMake = YesToBoolean(node.InnerText)
                Case "PIECEWEIGHT"
                    PieceWeight = node.InnerText
                Case "PIECEHEIGHT"
                    PieceHeight = node.InnerText
                Case "PIECELENGTH"
                    PieceLength = node.InnerText
                Case "PIECETHICKNESS"
                    PieceThickness = node.InnerText
                Case "PIECETYPE"
                    PieceType = URLDecode(node.InnerText)
                Case "PARCELTYPE"
                    ParcelType = URLDecode(node.InnerText)
                Case "CUBICTYPE"
                    ' The stored tier is taken as saved and not recomputed. Call SetCubicType
                    ' after changing the class, the parcel type or the dimensions.
                    _CubicType = URLDecode(node.InnerText)
                Case "ESINSURANCE"
                    EsInsurance = GetAnyNumber(node.InnerText)
                Case "ESSIGNATURECONFIRMATION"
                    EsSignatureConfirmation = YesToBoolean(node.InnerText)
                Case "ESUSPSTRACKING"
                    EsUSPSTracking = YesToBoolean(node.InnerText)
                Case "PALLETLAYERMAX"
                    ' PalletLayerMax is a String, so the result of GetAnyNumber is stored back as
                    ' text.
                    PalletLayerMax = GetAnyNumber(node.InnerText)
                Case "COTRAYING"
                    CoTraying = YesToBoolean(node.InnerText)
                Case "FORCESORTTYPE"
                    ForceSortType = URLDecode(node.InnerText)
                Case "PROFIT_NONPROFIT"
                    Profit_nonProfit = URLDecode(node.InnerText)
                Case "ELECTRONICFILENUMBER"
                    ElectronicFileNumber = URLDecode(node.InnerText)
                Case "ENTRYDISCOUNT"
                    EntryDiscount = URLDecode(node.InnerText)
                Case "GROUPORPACKAGE"
                    GroupOrPackage = URLDecode(node.InnerText)
                Case "USDADC"
                    USDADC = URLDecode(node.InnerText)
                Case "USDNDC"
                    USDNDC = URLDecode(node.InnerText)
                Case "USDSCF"
                    USDSCF = URLDecode(node.InnerText)
                Case "USDDU"
                    USDDU = URLDecode(node.InnerText)
                Case "PRICEBYBUNDLEORTRAY"
                    PriceByBundleOrTray = URLDecode(node.InnerText)
                Case "SCIENCEOFAGRICULTURE"
                    ScienceOfAgriculture = URLDecode(node.InnerText)
                Case "LIMITEDCIRCULATION"
                    LimitedCirculation = URLDecode(node.InnerText)
                Case "CLASSROOM"
                    Classroom = URLDecode(node.InnerText)
                Case "PERCENTADVERTISING"
                    PercentAdvertising = node.InnerText
                Case "SUBSCRIBERFIELD"
                    SubscriberField = URLDecode(node.InnerText)
                Case "SUBSCRIBERYES"
                    SubscriberYes = URLDecode(node.InnerText)
                Case "SUBSCRIBERNO"
                    SubscriberNo = URLDecode(node.InnerText)
                Case "EMMTRAY1"
                    EmmTray1 = YesToBoolean(node.InnerText)
                Case "EMMTRAY2"
                    EmmTray2 = YesToBoolean(node.InnerText)
                Case "NEWS"
                    News = YesToBoolean(node.InnerText)
                Case "ALLOWOVERFLOW"
                    AllowOverFlow = YesToBoolean(node.InnerText)
                Case "OLDDATABASENAME"
                    OldDatabaseName = URLDecode(node.InnerText)
                Case "AADC_LABELLIST"
                    AADC_LabelList = URLDecode(node.InnerText)
                Case "MEETSMINS"
                    MeetsMins = YesToBoolean(node.InnerText)
                Case "POSTAGETYPE"
                    PostageType = URLDecode(node.InnerText)
                Case "STAMPPRICE"
                    StampPrice = node.InnerText
                Case "METERSERIALNUMBER"
                    MeterSerialNumber = URLDecode(node.InnerText)
                Case "PUBTITLE"
                    PubTitle = URLDecode(node.InnerText)
                Case "PUBOWNER"
                    PubOwner = URLDecode(node.InnerText)
                Case "PUBNUMBER"
                    PubNumber = URLDecode(node.InnerText)
                Case "PUBISSUEFREQUENCY"
                    PubIssueFrequency = URLDecode(node.InnerText)
                Case "PUBEDITIONCODE"
                    PubEditionCode = URLDecode(node.InnerText)
                Case "PUBISSUEDATE"
                    PubIssueDate = URLDecode(node.InnerText)
                Case "PUBRIDEALONG"
                    PubRideAlong = node.InnerText
                Case "PUBRAWEIGHT"
                    PubRAWeight = node.InnerText
                Case "PUBRAHEIGHT"
                    PubRAHeight = node.InnerText
                Case "PUBRALENGTH"
                    PubRALength = node.InnerText
                Case "PUBRATHICKNESS"
                    PubRAThickness = node.InnerText
                Case "PUBRACOPIES"
                    PubRACopies = node.InnerText
                Case "COMBINEMAILING"
                    CombineMailing = node.InnerText
                Case "MERGED"
                    Merged = YesToBoolean(node.InnerText)
                Case "COBUNDLING"
                    CoBundling = YesToBoolean(node.InnerText)
                Case "PALLETREALLOCATIONTOSCF"
                    PalletReallocationToSCF = YesToBoolean(node.InnerText)
                Case "PALLETREALLOCATIONTOADC"
                    PalletReallocationToADC = YesToBoolean(node.InnerText)
                Case "PALLETREALLOCATIONTOASFBMC"
                    PalletReallocationToASFBMC = YesToBoolean(node.InnerText)
                Case "CITYSTATE"
                    CityState = YesToBoolean(node.InnerText)
                Case "FIVEPERCENT"
                    FivePercent = YesToBoolean(node.InnerText)
                Case "SUPPRESSOPTIONAL3DGPALLET"
                    SuppressOptional3DGPallet = YesToBoolean(node.InnerText)
                Case "FLATDOESNTQUALIFYMACHINABLE"
                    FlatDoesntQualifyMachinable = YesToBoolean(node.InnerText)
                Case "DMMREF"
                    DMMRef = URLDecode(node.InnerText)
                Case "SIMPLECARRIERROUTE"
                    SimpleCarrierRoute = YesToBoolean(node.InnerText)
                Case "SIMPLECARRIERROUTEAUTOMATION"
                    SimpleCarrierRouteAutomation = YesToBoolean(node.InnerText)
                Case "SIMPLECARRIERROUTEMACHINABLE"
                    SimpleCarrierRouteMachinable = YesToBoolean(node.InnerText)
                Case "SIMPLECARRIERROUTENONMACHINABLE"
                    SimpleCarrierRouteNonMachinable = YesToBoolean(node.InnerText)
                Case "SERIALEND"
                    SerialEnd = GetAnyInteger(node.InnerText)
                Case "SERIALSTART"
                    SerialStart = GetAnyInteger(node.InnerText)
                Case "SIMPLEAUTOMATION"
                    SimpleAutomation = YesToBoolean(node.InnerText)
                Case "SIMPLEMACHINABLE"
                    SimpleMachinable = YesToBoolean(node.InnerText)
                Case "SIMPLENONMACHINABLE"
                    SimpleNonMachinable = YesToBoolean(node.InnerText)
                Case "SIMPLEPRESORT"
                    SimplePresort = YesToBoolean(node.InnerText)
                Case "SIMPLECOTRAYED"
                    SimpleCotrayed = YesToBoolean(node.InnerText)
                Case "SIMPLEVARIABLEPIECE"
                    SimpleVariablePiece = YesToBoolean(node.InnerText)
                Case "SOFTWARECOMPANY"
                    SoftwareCompany = URLDecode(node.InnerText)
                Case "SOFTWARENAME"
                    SoftwareName = URLDecode(node.InnerText)
                Case "SOFTWAREVERSION"
                    SoftwareVersion = URLDecode(node.InnerText)
                Case "ISPAVESORT"
                    IsPaveSort = YesToBoolean(node.InnerText)
                Case "UNCODEDASSINGLEPIECE"
                    UncodedAsSinglePiece = YesToBoolean(node.InnerText)
                Case "CONTENTMARKETING"
                    ContentMarketing = YesToBoolean(node.InnerText)
                Case "NONPROFITNUMBER"
                    NonProfitNumber = URLDecode(node.InnerText)
                Case "MOVEUPDATENCOA"
                    MoveUpdateNCOA = YesToBoolean(node.InnerText)
                Case "MOVEUPDATEACS"
                    MoveUpdateACS = YesToBoolean(node.InnerText)
                Case "MOVEUPDATEFASTFORWARD"
                    MoveUpdateFASTForward = YesToBoolean(node.InnerText)
                Case "MOVEUPDATEALTERNATEMETHOD"
                    MoveUpdateAlternateMethod = YesToBoolean(node.InnerText)
                Case "MOVEUPDATEASE"
                    MoveUpdateASE = YesToBoolean(node.InnerText)
                Case "MOVEUPDATEONECODEACS"
                    MoveUpdateOneCodeACS = YesToBoolean(node.InnerText)
                Case "MOVEUPDATESIMPLIFIEDOCCUPENTEXCEPTIONALALTERNATIVEADDRESS"
                    MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress = YesToBoolean(node.InnerText)
                Case "ORIGDUNS"
                    OrigDuns = URLDecode(node.InnerText)
                Case "PRINTEDNAME"
                    PrintedName = URLDecode(node.InnerText)
                Case "PRINTEDTELEPHONE"
                    PrintedTelephone = URLDecode(node.InnerText)
                Case "USCONTAINERTYPECODE"
                    USContainerTypeCode = URLDecode(node.InnerText)
                Case "MAILSPLITS"
                    MailSplits = URLDecode(node.InnerText)
                Case "AUTOMATION"
                    Automation = YesToBoolean(node.InnerText)
                Case "PIECEPRICETHICKNESS"
                    PiecePriceThickness = node.InnerText
                Case "ALLOWPERIODICALSIXPIECECARRIERROUTETRAY"
                    AllowPeriodicalSixPieceCarrierRouteTray = YesToBoolean(node.InnerText)
                Case "ALLOWPERIODICALPRESORTSIXPIECETRAY"
                    AllowPeriodicalPresortSixPieceTray = YesToBoolean(node.InnerText)
                Case "METROPALLETS"
                    MetroPallets = YesToBoolean(node.InnerText)
                Case "USEIMB"
                    UseIMB = YesToBoolean(node.InnerText)
                Case "USEWHICHIMB"
                    UseWhichIMB = node.InnerText
                Case "DOMAILDAT"
                    DoMailDat = YesToBoolean(node.InnerText)
                Case "DOSHIPPINGSERVICESFILE"
                    DoShippingServicesFile = YesToBoolean(node.InnerText)
                Case "MANIFESTSEQUENCE"
                    ManifestSequence = URLDecode(node.InnerText)
                Case "SERVICETYPECODEF"
                    ServiceTypeCodeF = node.InnerText
                Case "SERVICETYPECODEB"
                    ServiceTypeCodeB = node.InnerText
                Case "NOMINPALLETMIN"
                    ' CShort limits this to -32768 through 32767 even though the property is an
                    ' Integer. A value outside that range raises OverflowException.
                    NoMinPalletMin = CShort(node.InnerText)
                Case "CONVERTSMALLPALLETSTOSACKS"
                    ConvertSmallPalletsToSacks = YesToBoolean(node.InnerText)
                Case "PALLETMAXPIECE"
                    ' Unlike the other pallet cases, this assigns Groups(3).Max directly instead
                    ' of going through PalletMaxWeight; the stored value is the same.
                    Groups(3).Max = node.InnerText
            End Select

        End If


    End Sub

End Class
