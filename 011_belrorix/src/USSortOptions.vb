' Holds the settings for a US presort job and converts them to and from a flat XML string. The
' parameterless constructor fills in defaults, including four USGroupingInfo entries in Groups.
' Several properties read and write those entries by fixed index: 0 for bundles, 1 and 2 for
' trays, 3 for pallets. Groups must therefore keep at least four entries. ToXml writes a USSORT
' block, then each group's and each Customer's own XML, and escapes the result once; FromXml gives
' the same string to each group and customer, then walks the XML tree so Load_Node can map each
' leaf under USSORT back to a property. SetCubicType derives CubicType from mail class, parcel
' type and piece size, and Clone makes a deep copy through binary serialization.
Imports System.ComponentModel
Imports System.Xml

''' <summary>
''' Clone depends on this attribute. Binary serialization also walks into PermitHolder,
''' MailingAgent, PreparedFor and every entry of Groups, so each of those types must be serializable
''' as well, or Clone throws SerializationException.
''' </summary>
<Serializable()>
Public Class USSortOptions
	Implements ICloneable
	''' <summary>
	''' Runs the parameterless constructor first, so Groups and the three Customer objects exist
	''' before FromXml writes into them. Any tag missing from the XML keeps its default. The Boolean
	''' returned by FromXml is discarded here, so a string that fails to parse still yields an
	''' object, holding defaults plus whatever was assigned before the failure.
	''' </summary>
	Public Sub New(xmlSortOptions As String)
		MyClass.New()
		FromXml(xmlSortOptions)
	End Sub

	''' <summary>
	''' Sets every default. Groups must be filled before PalletMaxLinearFeet and PalletMaxWeight are
	''' assigned, because those two properties store their values in Groups(3); assigning them
	''' before the loop would index an empty list and throw. IsFullService, USDFTEntryZIP and
	''' OELPosition are not assigned here and keep False, Nothing and Nothing.
	''' </summary>
	Public Sub New()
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
		' Each party gets its own Customer instance, so ToXml and FromXml can call into all three
		' without checking for Nothing.
		PermitHolder = New Customer()
		MailingAgent = New Customer()
		PreparedFor = New Customer()
		ManifestSequence = "1"
		PostageType = ""
		StampPrice = 0.0R
		MeterSerialNumber = ""
		ChargebackCode = ""
		PubRideAlong = 0
		PieceWeight = 0.0R
		PubRAWeight = 0.0R
		PieceLength = 0.0R
		PubRALength = 0.0R
		PieceHeight = 0.0R
		PubRAHeight = 0.0R
		PieceThickness = 0.0R
		PubRAThickness = 0.0R
		PieceType = "LETTER"
		ParcelType = ""
		CubicType = ""
		UseIMB = False
		UseWhichIMB = ""
		' ImbEncode is the only default taken from outside the object: it is True only when the
		' value returned by gReg.ReadRegistryKey equals "YES". ToXml does not write it and
		' Load_Node does not read it, so every constructed instance, including one built from XML,
		' takes it from this call.
		ImbEncode = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "", True) = "YES"
		USContainerTypeCode = "12"
		Groups = New List(Of USGroupingInfo)()
		Groups.Clear()
		' Adds exactly four entries, indices 0 to 3. USBundleSize, BundleMin and BundleMax use
		' index 0; the two tray properties use 1 and 2; the pallet properties and ToXml's
		' PalletMaxPiece tag use 3.
		For c As Short = 0 To 3
			Groups.Add(New USGroupingInfo())
		Next c
		Pallets = False
		PalletLayerMax = ""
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
		' With the default class of 100, SetCubicType clears CubicType until MailClass is changed
		' to 111.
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
		BundleFSSMaxThickness = 0.0R
		BundleCRMaxThickness = 0.0R
		BundleOtherMaxThickness = 0.0R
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
		EsInsurance = 0.0R
		EsSignatureConfirmation = False
		EsUSPSTracking = False
		PubTitle = ""
		PubEditionCode = ""
		PubIssueDate = ""
		ScienceOfAgriculture = ""
		LimitedCirculation = ""
		News = False
		Classroom = ""
		PercentAdvertising = 0.0R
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
		' All five dates start at the moment of construction, so an object that never loads XML
		' still has a real date to pass to SetStandardDate.
		CorrectionDate = Now
		SortationDate = Now
		MailingDate = Now
		PaveStartDate = Now
		PaveEndDate = Now
		PiecePriceThickness = 0.0R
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
	''' Turns on a fixed set of options on top of whatever is already set. It changes nine flags,
	''' setting one to False and eight to True, and leaves every other property alone. Call it
	''' before applying user choices if those choices should take precedence.
	''' </summary>
	Public Sub SetWizardDefaults()
		UncodedAsSinglePiece = False
		SimpleCarrierRoute = True
		SimpleMachinable = True
		UsInCounty = True
		UseIMB = True
		Merged = True
		ContentMarketing = True
		DoMailDat = True
		DoShippingServicesFile = True
	End Sub

	''' <summary>
	''' Produces a deep copy by serializing the whole object graph into memory and reading it back.
	''' The copy gets its own Groups list, group entries and Customer objects instead of shared
	''' references. The stream has to be rewound to position 0 first, because Deserialize reads from
	''' the current position, which after Serialize is the end.
	''' </summary>
	Public Function Clone() As Object Implements ICloneable.Clone
		Dim ms As New IO.MemoryStream()
		Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
		bf.Serialize(ms, Me)
		ms.Seek(0, IO.SeekOrigin.Begin)
		Return bf.Deserialize(ms)
	End Function

	''' <summary>
	''' Neither IsFullService nor USDFTEntryZIP is written by ToXml or read by Load_Node. Both
	''' survive Clone but not a round trip through XML.
	''' </summary>
	Public Property IsFullService As Boolean
	Public Property DoSort As Boolean
	Public Property NewMDSort As Boolean
	Public Property NewCSort As Boolean
	Public Property UseCertificationCycle As String
	Public Property ForceSortProduct As String
	Public Property USExportFileName As String
	Public Property USExportFileType As String
	Public Property USExportFixedLenghtTemplate As String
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
	Public Property SimpleNonAutomation As Boolean
	Public Property UsInCounty As Boolean
	Public Property PermitHolder As Customer
	Public Property MailingAgent As Customer
	Public Property PreparedFor As Customer
	Public Property ManifestSequence As String
	Public Property PostageType As String
	Public Property StampPrice As Double
	Public Property MeterSerialNumber As String
	Public Property ChargebackCode As String
	Public Property PubRideAlong As Short
	Public Property PieceWeight As Double
	Public Property PubRAWeight As Double
	Public Property PieceLength As Double
	Public Property PubRALength As Double
	Public Property PieceHeight As Double
	Public Property PubRAHeight As Double
	Public Property PieceThickness As Double
	Public Property PubRAThickness As Double
	Public Property PieceType As String
	Public Property ParcelType As String
	Public Property CubicType As String
	Public Property UseIMB As Boolean
	Public Property UseWhichIMB As String
	Public Property ImbEncode As Boolean
	Public Property USContainerTypeCode As String
	''' <summary>
	''' Backing list for the bundle, tray and pallet groups. The alias properties below index fixed
	''' positions and do not check the count, so a list with fewer than four entries makes them
	''' throw ArgumentOutOfRangeException.
	''' </summary>
	Public Property Groups As List(Of USGroupingInfo)
	''' <summary>
	''' Alias for Groups(1). Setting it replaces that list entry, so everything that reads index 1
	''' sees the new object.
	''' </summary>
	Public Property USoneFootTray As USGroupingInfo
		Get
			Return Groups(1)
		End Get
		Set
			Groups(1) = Value
		End Set
	End Property

	''' <summary>
	''' Alias for Groups(2), with the same replace-the-entry behaviour as USoneFootTray.
	''' </summary>
	Public Property UStwoFootTray As USGroupingInfo
		Get
			Return Groups(2)
		End Get
		Set
			Groups(2) = Value
		End Set
	End Property

	''' <summary>
	''' Alias for Groups(0), the entry that BundleMin and BundleMax also read.
	''' </summary>
	Public Property USBundleSize As USGroupingInfo
		Get
			Return Groups(0)
		End Get
		Set
			Groups(0) = Value
		End Set
	End Property

	Public Property Pallets As Boolean
	''' <summary>
	''' Second name for Pallets. Both names read and write the same auto-property, and only Pallets
	''' appears in the XML.
	''' </summary>
	Public Property USMakePallets As Boolean
		Get
			Return Pallets
		End Get
		Set
			Pallets = Value
		End Set
	End Property

	Public Property PalletLayerMax As String
	''' <summary>
	''' Has no storage of its own; the value lives in the LinearFeet of the pallet group, Groups(3).
	''' </summary>
	Public Property PalletMaxLinearFeet As Integer
		Get
			Return Groups(3).LinearFeet
		End Get
		Set
			Groups(3).LinearFeet = Value
		End Set
	End Property

	''' <summary>
	''' Stored in Groups(3).Max, the same field that ToXml writes again as PalletMaxPiece, so
	''' changing either one changes the other.
	''' </summary>
	Public Property PalletMaxWeight As Integer
		Get
			Return Groups(3).Max
		End Get
		Set
			Groups(3).Max = Value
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
	Public Property MergedFlatsInSacks As Boolean
	Public Property MergedBundlesOnPallets As Boolean
	Public Property PeriodicalOptionalTrayPrep As Boolean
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
	''' <summary>
	''' Returns 0 instead of throwing when Groups is Nothing or empty; otherwise returns the Min of
	''' the bundle group.
	''' </summary>
	Public ReadOnly Property BundleMin As Integer
		Get
			Return If(Groups Is Nothing OrElse Groups.Count <= 0, 0, Groups(0).Min)
		End Get
	End Property

	Public ReadOnly Property BundleMax As Integer
		Get
			Return If(Groups Is Nothing OrElse Groups.Count <= 0, 0, Groups(0).Max)
		End Get
	End Property

	''' <summary>
	''' Indexes Groups(3), so it needs four entries; with three or fewer it returns 0 instead.
	''' </summary>
	Public ReadOnly Property PalletSCFASFNDCUpMin As Integer
		Get
			Return If(Groups Is Nothing OrElse Groups.Count <= 3, 0, Groups(3).Min)
		End Get
	End Property

	''' <summary>
	''' EntryType, ADCEntry, SCFEntry and DDUEntry are read-only views of EntryDiscount, USDADC,
	''' USDSCF and USDDU. Set those underlying properties to change them.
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

	Public Property ConvertSmallPalletsToSacks As Boolean
	Public Property CAPSAccountNumber As String
	Public Property Profit_nonProfit As String
	Public Property NonProfitNumber As String
	Public Property FirmBundleMin As Short
	Public Property FirmBundleMake As Boolean
	Public Property USDADC As String
	Public Property USDNDC As String
	Public Property USDSCF As String
	Public Property USDDU As String
	Public Property DMMRef As String
	Public Property DoMailDat As Boolean
	Public Property DoShippingServicesFile As Boolean
	Public Property ServiceTypeCodeF As String
	Public Property ServiceTypeCodeB As String
	Public Property EsInsurance As Double
	Public Property EsSignatureConfirmation As Boolean
	Public Property EsUSPSTracking As Boolean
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
	Public Property MoveUpdateACS As Boolean
	Public Property MoveUpdateAlternateMethod As Boolean
	Public Property MoveUpdateASE As Boolean
	Public Property MoveUpdateFASTForward As Boolean
	Public Property MoveUpdateNCOA As Boolean
	Public Property MoveUpdateOneCodeACS As Boolean
	Public Property MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress As Boolean
	Public Property OrigPresorted As Boolean
	Public Property USExportPaveFile As Boolean
	Public Property CorrectionDate As Date
	Public Property SortationDate As Date
	Public Property MailingDate As Date
	Public Property PaveStartDate As Date
	Public Property PaveEndDate As Date
	Public Property PiecePriceThickness As Double
	Public Property CombineMailing As Short
	Public Property PubRACopies As Integer
	Public Property ListOrder As Integer
	Public Property RecordCount As Long
	Public Property SerialEnd As Integer
	Public Property SerialStart As Integer
	Public Property AADC_LabelList As String
	Public Property CustomerReferenceNumber As String
	Public Property Database As String
	Public Property ElectronicFileNumber As String
	Public Property EntryDiscount As String
	Public Property GroupOrPackage As String
	Public Property IMBMailerID As String
	Public Property JobName As String
	Public Property OldDatabaseName As String
	''' <summary>
	''' Has no default, so it is Nothing until set. ToXml concatenates it with &amp;, which turns
	''' Nothing into an empty element.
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

#Region "More bs properties"
	''' <summary>
	''' True when any one of the four carrier-route flags is set.
	''' </summary>
	Public ReadOnly Property HasAnyCarrierRoute As Boolean
		Get
			Return ((SimpleCarrierRoute = True OrElse SimpleCarrierRouteAutomation = True) OrElse SimpleCarrierRouteMachinable = True) _
				OrElse SimpleCarrierRouteNonMachinable = True
		End Get
	End Property

	''' <summary>
	''' True when either the general Automation flag or SimpleAutomation is set.
	''' </summary>
	Public ReadOnly Property HasAnyAutomation As Boolean
		Get
			Return Automation OrElse SimpleAutomation
		End Get
	End Property
#End Region
	''' <summary>
	''' Recomputes CubicType and writes it through the backing field _CubicType, the same field
	''' Load_Node fills. The result is an empty string when the mail class or parcel type does not
	''' apply, "0" for a piece over the limits, and otherwise a tenth-of-a-foot step formatted with
	''' two decimals. Call it after the dimensions, weight, parcel type or mail class change,
	''' because nothing else updates CubicType.
	''' </summary>
	Public Sub SetCubicType()
		' AndAlso binds tighter than OrElse, so this condition reads: MailClass is not 111, OrElse
		' ParcelType is none of the three names.
		If MailClass <> 111 OrElse ParcelType <> "NONRECTANGULAR" AndAlso ParcelType <> "RECTANGULAR" AndAlso ParcelType <> "SOFTPACK" Then
			_CubicType = String.Empty
			Exit Sub
		End If

		Dim cubicFeet As Double
		If ParcelType = "NONRECTANGULAR" OrElse ParcelType = "RECTANGULAR" Then
			' Each dimension is floored to a quarter before use. For example, 10.3 becomes
			' Floor(41.2) / 4, which is 41 / 4 = 10.25.
			Dim flooredLength As Double = Math.Floor(PieceLength * 4) / 4
			Dim flooredHeight As Double = Math.Floor(PieceHeight * 4) / 4
			Dim flooredThickness As Double = Math.Floor(PieceThickness * 4) / 4
			' Dividing by 1728 (12 × 12 × 12) converts the product of the three dimensions into
			' cubic feet.
			cubicFeet = (flooredLength * flooredHeight * flooredThickness) / 1728.0

			' Worked case: 10.3 × 8.1 × 4.9 floors to 10.25 × 8 × 4.75 = 389.5. Dividing by 1728
			' gives about 0.2254; times 10 that is 2.254, whose ceiling is 3, so the result is
			' 0.3.
			cubicFeet = Math.Ceiling(cubicFeet * 10) / 10 'rounds up

			' The volume limit is tested on the rounded-up value, while the weight and dimension
			' limits use the raw, unfloored inputs. Exceeding any of them gives "0" and skips the
			' two-decimal formatting.
			If cubicFeet > 1 OrElse PieceWeight > 320 OrElse PieceLength > 18 OrElse PieceHeight > 18 OrElse PieceThickness > 18 Then
				_CubicType = "0"
				Exit Sub
			End If

			' This happens when the product is 0, which occurs when any dimension floors to 0,
			' meaning a raw value below 0.25. For example, 0.2 becomes Floor(0.8) / 4 = 0. In that
			' case the smallest step, 0.1, is used.
			If cubicFeet = 0 Then
				cubicFeet = 0.1
			End If

		ElseIf ParcelType = "SOFTPACK" Then
			' Soft packs use only length plus height, each floored to a quarter; thickness plays
			' no part. For 12.6 and 9.9 the sum is 12.5 + 9.75 = 22.25, which lands in the
			' below-24 band and gives 0.3.
			Dim flooredLength As Double = Math.Floor(PieceLength * 4) / 4
			Dim flooredHeight As Double = Math.Floor(PieceHeight * 4) / 4
			cubicFeet = flooredLength + flooredHeight
			' The bands are tested in ascending order, so each upper bound is exclusive: a sum of
			' exactly 16 gives 0.2, and a sum of 36 or more gives "0".
			If cubicFeet < 16 Then
				cubicFeet = 0.1
			ElseIf cubicFeet < 21 Then
				cubicFeet = 0.2
			ElseIf cubicFeet < 24 Then
				cubicFeet = 0.3
			ElseIf cubicFeet < 26 Then
				cubicFeet = 0.4
			ElseIf cubicFeet < 28 Then
				cubicFeet = 0.5
			ElseIf cubicFeet < 30 Then
				cubicFeet = 0.6
			ElseIf cubicFeet < 32 Then
				cubicFeet = 0.7
			ElseIf cubicFeet < 34 Then
				cubicFeet = 0.8
			ElseIf cubicFeet < 35 Then
				cubicFeet = 0.9
			ElseIf cubicFeet < 36 Then
				cubicFeet = 1
			Else
				_CubicType = "0"
				Exit Sub
			End If
		End If

		' ToString("F2") uses the current culture, so 0.3 is stored as "0.30", or with a comma
		' under a culture that uses a decimal comma.
		_CubicType = cubicFeet.ToString("F2")
	End Sub

	''' <summary>
	''' Builds the XML by string concatenation in a fixed tag order. Numbers are converted to text
	''' by the &amp; operator under the current culture, Booleans go through BooleanToYesNo, and
	''' dates go through SetStandardDate. Load_Node reverses each of these conversions when reading.
	''' </summary>
	Public Function ToXml(forCSort As Boolean) As String
		' When forCSort is True, every tag inside USSORT gets the "mvar" prefix, so
		' bundleFSSMaxThickness becomes mvarbundleFSSMaxThickness. Load_Node strips that prefix,
		' so either form reads back into the same property.
		Dim prefix As String = If(forCSort, "mvar", String.Empty)
		Dim xml As String = "<USSORT>" & Environment.NewLine
		xml = xml & "<" & prefix & "bundleFSSMaxThickness>" & BundleFSSMaxThickness & "</" & prefix & "bundleFSSMaxThickness>" & Environment.NewLine
		xml = xml & "<" & prefix & "bundleCRMaxThickness>" & BundleCRMaxThickness & "</" & prefix & "bundleCRMaxThickness>" & Environment.NewLine
		xml = xml & "<" & prefix & "bundleOtherMaxThickness>" & BundleOtherMaxThickness & "</" & prefix & "bundleOtherMaxThickness>" & Environment.NewLine
		xml = xml & "<" & prefix & "MailingDate>" & SetStandardDate(MailingDate) & "</" & prefix & "MailingDate>" & Environment.NewLine
		xml = xml & "<" & prefix & "CAPSAccountNumber>" & CAPSAccountNumber & "</" & prefix & "CAPSAccountNumber>" & Environment.NewLine
		xml = xml & "<" & prefix & "chargebackCode>" & ChargebackCode & "</" & prefix & "chargebackCode>" & Environment.NewLine
		xml = xml & "<" & prefix & "CorrectionDate>" & SetStandardDate(CorrectionDate) & "</" & prefix & "CorrectionDate>" & Environment.NewLine
		xml = xml & "<" & prefix & "SortationDate>" & SetStandardDate(SortationDate) & "</" & prefix & "SortationDate>" & Environment.NewLine
		xml = xml & "<" & prefix & "PaveStartDate>" & SetStandardDate(PaveStartDate) & "</" & prefix & "PaveStartDate>" & Environment.NewLine
		xml = xml & "<" & prefix & "PaveEndDate>" & SetStandardDate(PaveEndDate) & "</" & prefix & "PaveEndDate>" & Environment.NewLine
		xml = xml & "<" & prefix & "CustomerReferenceNumber>" & CustomerReferenceNumber & "</" & prefix & "CustomerReferenceNumber>" & Environment.NewLine
		xml = xml & "<" & prefix & "Database>" & Database & "</" & prefix & "Database>" & Environment.NewLine
		xml = xml & "<" & prefix & "Workname>" & Workname & "</" & prefix & "Workname>" & Environment.NewLine
		xml = xml & "<" & prefix & "Tablename>" & Tablename & "</" & prefix & "Tablename>" & Environment.NewLine
		' RecordCount is a Long, but Load_Node reads it with CInt, so this value must stay within
		' the Integer range to load again.
		xml = xml & "<" & prefix & "RecordCount>" & RecordCount & "</" & prefix & "RecordCount>" & Environment.NewLine
		xml = xml & "<" & prefix & "Jobloaded>" & BooleanToYesNo(Jobloaded) & "</" & prefix & "Jobloaded>" & Environment.NewLine
		xml = xml & "<" & prefix & "JobName>" & JobName & "</" & prefix & "JobName>" & Environment.NewLine
		xml = xml & "<" & prefix & "listOrder>" & ListOrder & "</" & prefix & "listOrder>" & Environment.NewLine
		xml = xml & "<" & prefix & "palletMaxWeight>" & PalletMaxWeight & "</" & prefix & "palletMaxWeight>" & Environment.NewLine
		xml = xml & "<" & prefix & "palletMaxLinearFeet>" & PalletMaxLinearFeet & "</" & prefix & "palletMaxLinearFeet>" & Environment.NewLine
		xml = xml & "<" & prefix & "OELPosition>" & OELPosition & "</" & prefix & "OELPosition>" & Environment.NewLine
		xml = xml & "<" & prefix & "OrigZip>" & OrigZip & "</" & prefix & "OrigZip>" & Environment.NewLine
		xml = xml & "<" & prefix & "OrigCity>" & OrigCity & "</" & prefix & "OrigCity>" & Environment.NewLine
		xml = xml & "<" & prefix & "OrigState>" & OrigState & "</" & prefix & "OrigState>" & Environment.NewLine
		xml = xml & "<" & prefix & "OrigLocale>" & OrigLocale & "</" & prefix & "OrigLocale>" & Environment.NewLine
		xml = xml & "<" & prefix & "mailClass>" & CStr(MailClass) & "</" & prefix & "mailClass>" & Environment.NewLine
		xml = xml & "<" & prefix & "Machinable>" & BooleanToYesNo(Machinable) & "</" & prefix & "Machinable>" & Environment.NewLine
		xml = xml & "<" & prefix & "Presorted>" & BooleanToYesNo(Presorted) & "</" & prefix & "Presorted>" & Environment.NewLine
		xml = xml & "<" & prefix & "OrigPresorted>" & BooleanToYesNo(OrigPresorted) & "</" & prefix & "OrigPresorted>" & Environment.NewLine
		xml = xml & "<" & prefix & "OriginalFileName>" & OriginalFileName & "</" & prefix & "OriginalFileName>" & Environment.NewLine
		xml = xml & "<" & prefix & "Pallets>" & BooleanToYesNo(Pallets) & "</" & prefix & "Pallets>" & Environment.NewLine
		xml = xml & "<" & prefix & "MakeFSFPallets>" & BooleanToYesNo(MakeFSFPallets) & "</" & prefix & "MakeFSFPallets>" & Environment.NewLine
		xml = xml & "<" & prefix & "BundlesOnPallets>" & BooleanToYesNo(BundlesOnPallets) & "</" & prefix & "BundlesOnPallets>" & Environment.NewLine
		xml = xml & "<" & prefix & "PiecesOnPallets>" & BooleanToYesNo(PiecesOnPallets) & "</" & prefix & "PiecesOnPallets>" & Environment.NewLine
		xml = xml & "<" & prefix & "CarrierRouteSequence>" & CarrierRouteSequence & "</" & prefix & "CarrierRouteSequence>" & Environment.NewLine
		xml = xml & "<" & prefix & "FirmBundleMin>" & CStr(FirmBundleMin) & "</" & prefix & "FirmBundleMin>" & Environment.NewLine
		xml = xml & "<" & prefix & "FirmBundleMake>" & BooleanToYesNo(FirmBundleMake) & "</" & prefix & "FirmBundleMake>" & Environment.NewLine
		xml = xml & "<" & prefix & "pieceWeight>" & PieceWeight & "</" & prefix & "pieceWeight>" & Environment.NewLine
		xml = xml & "<" & prefix & "pieceHeight>" & PieceHeight & "</" & prefix & "pieceHeight>" & Environment.NewLine
		xml = xml & "<" & prefix & "pieceLength>" & PieceLength & "</" & prefix & "pieceLength>" & Environment.NewLine
		xml = xml & "<" & prefix & "pieceThickness>" & PieceThickness & "</" & prefix & "pieceThickness>" & Environment.NewLine
		xml = xml & "<" & prefix & "pieceType>" & PieceType & "</" & prefix & "pieceType>" & Environment.NewLine
		xml = xml & "<" & prefix & "parcelType>" & ParcelType & "</" & prefix & "parcelType>" & Environment.NewLine
		' CubicType is written exactly as stored. Call SetCubicType first if the inputs it depends
		' on have changed since it last ran.
		xml = xml & "<" & prefix & "CubicType>" & CubicType & "</" & prefix & "CubicType>" & Environment.NewLine
		xml = xml & "<" & prefix & "esInsurance>" & EsInsurance & "</" & prefix & "esInsurance>" & Environment.NewLine
		xml = xml & "<" & prefix & "esSignatureConfirmation>" & BooleanToYesNo(EsSignatureConfirmation) & "</" & prefix & "esSignatureConfirmation>" & Environment.NewLine
		xml = xml & "<" & prefix & "esUSPSTracking>" & BooleanToYesNo(EsUSPSTracking) & "</" & prefix & "esUSPSTracking>" & Environment.NewLine
		xml = xml & "<" & prefix & "palletLayerMax>" & PalletLayerMax & "</" & prefix & "palletLayerMax>" & Environment.NewLine
		xml = xml & "<" & prefix & "CoTraying>" & BooleanToYesNo(CoTraying) & "</" & prefix & "CoTraying>" & Environment.NewLine
		xml = xml & "<" & prefix & "ForceSortType>" & ForceSortType & "</" & prefix & "ForceSortType>" & Environment.NewLine
		xml = xml & "<" & prefix & "Profit_nonProfit>" & Profit_nonProfit & "</" & prefix & "Profit_nonProfit>" & Environment.NewLine
		xml = xml & "<" & prefix & "PackageHandling>" & PackageHandling & "</" & prefix & "PackageHandling>" & Environment.NewLine
		xml = xml & "<" & prefix & "ElectronicFileNumber>" & ElectronicFileNumber & "</" & prefix & "ElectronicFileNumber>" & Environment.NewLine
		xml = xml & "<" & prefix & "entryDiscount>" & EntryDiscount & "</" & prefix & "entryDiscount>" & Environment.NewLine
		xml = xml & "<" & prefix & "groupOrPackage>" & GroupOrPackage & "</" & prefix & "groupOrPackage>" & Environment.NewLine
		xml = xml & "<" & prefix & "USDADC>" & USDADC & "</" & prefix & "USDADC>" & Environment.NewLine
		xml = xml & "<" & prefix & "USDNDC>" & USDNDC & "</" & prefix & "USDNDC>" & Environment.NewLine
		xml = xml & "<" & prefix & "USDSCF>" & USDSCF & "</" & prefix & "USDSCF>" & Environment.NewLine
		xml = xml & "<" & prefix & "USDDU>" & USDDU & "</" & prefix & "USDDU>" & Environment.NewLine
		xml = xml & "<" & prefix & "priceByBundleOrTray>" & PriceByBundleOrTray & "</" & prefix & "priceByBundleOrTray>" & Environment.NewLine
		xml = xml & "<" & prefix & "scienceOfAgriculture>" & ScienceOfAgriculture & "</" & prefix & "scienceOfAgriculture>" & Environment.NewLine
		xml = xml & "<" & prefix & "limitedcirculation>" & LimitedCirculation & "</" & prefix & "limitedcirculation>" & Environment.NewLine
		xml = xml & "<" & prefix & "Classroom>" & Classroom & "</" & prefix & "Classroom>" & Environment.NewLine
		xml = xml & "<" & prefix & "percentAdvertising>" & PercentAdvertising & "</" & prefix & "percentAdvertising>" & Environment.NewLine
		xml = xml & "<" & prefix & "SubscriberField>" & SubscriberField & "</" & prefix & "SubscriberField>" & Environment.NewLine
		xml = xml & "<" & prefix & "SubscriberYes>" & SubscriberYes & "</" & prefix & "SubscriberYes>" & Environment.NewLine
		xml = xml & "<" & prefix & "SubscriberNo>" & SubscriberNo & "</" & prefix & "SubscriberNo>" & Environment.NewLine
		xml = xml & "<" & prefix & "emmTray1>" & BooleanToYesNo(EmmTray1) & "</" & prefix & "emmTray1>" & Environment.NewLine
		xml = xml & "<" & prefix & "emmTray2>" & BooleanToYesNo(EmmTray2) & "</" & prefix & "emmTray2>" & Environment.NewLine
		xml = xml & "<" & prefix & "News>" & BooleanToYesNo(News) & "</" & prefix & "News>" & Environment.NewLine
		' The container code is written twice, as ContainerType and as USContainerTypeCode.
		' Load_Node recognises only the second tag, so ContainerType is ignored when the XML is
		' read back.
		xml = xml & "<" & prefix & "ContainerType>" & USContainerTypeCode & "</" & prefix & "ContainerType>" & Environment.NewLine
		xml = xml & "<" & prefix & "allowOverFlow>" & BooleanToYesNo(AllowOverFlow) & "</" & prefix & "allowOverFlow>" & Environment.NewLine
		xml = xml & "<" & prefix & "oldDatabaseName>" & OldDatabaseName & "</" & prefix & "oldDatabaseName>" & Environment.NewLine
		xml = xml & "<" & prefix & "AADC_LabelList>" & AADC_LabelList & "</" & prefix & "AADC_LabelList>" & Environment.NewLine
		xml = xml & "<" & prefix & "meetsMins>" & BooleanToYesNo(MeetsMins) & "</" & prefix & "meetsMins>" & Environment.NewLine
		xml = xml & "<" & prefix & "postageType>" & PostageType & "</" & prefix & "postageType>" & Environment.NewLine
		xml = xml & "<" & prefix & "stampPrice>" & StampPrice & "</" & prefix & "stampPrice>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubTitle>" & PubTitle & "</" & prefix & "pubTitle>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubOwner>" & PubOwner & "</" & prefix & "pubOwner>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubNumber>" & PubNumber & "</" & prefix & "pubNumber>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubIssueFrequency>" & PubIssueFrequency & "</" & prefix & "pubIssueFrequency>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubEditionCode>" & PubEditionCode & "</" & prefix & "pubEditionCode>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubIssueDate>" & PubIssueDate & "</" & prefix & "pubIssueDate>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubRideAlong>" & CStr(PubRideAlong) & "</" & prefix & "pubRideAlong>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubRAWeight>" & PubRAWeight & "</" & prefix & "pubRAWeight>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubRAHeight>" & PubRAHeight & "</" & prefix & "pubRAHeight>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubRALength>" & PubRALength & "</" & prefix & "pubRALength>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubRAThickness>" & PubRAThickness & "</" & prefix & "pubRAThickness>" & Environment.NewLine
		xml = xml & "<" & prefix & "pubRACopies>" & PubRACopies & "</" & prefix & "pubRACopies>" & Environment.NewLine
		xml = xml & "<" & prefix & "combineMailing>" & CStr(CombineMailing) & "</" & prefix & "combineMailing>" & Environment.NewLine
		xml = xml & "<" & prefix & "merged>" & BooleanToYesNo(Merged) & "</" & prefix & "merged>" & Environment.NewLine
		xml = xml & "<" & prefix & "coBundling>" & BooleanToYesNo(CoBundling) & "</" & prefix & "coBundling>" & Environment.NewLine
		xml = xml & "<" & prefix & "palletReallocationToSCF>" & BooleanToYesNo(PalletReallocationToSCF) & "</" & prefix & "palletReallocationToSCF>" & Environment.NewLine
		xml = xml & "<" & prefix & "palletReallocationToADC>" & BooleanToYesNo(PalletReallocationToADC) & "</" & prefix & "palletReallocationToADC>" & Environment.NewLine
		xml = xml & "<" & prefix & "palletReallocationToASFBMC>" & BooleanToYesNo(PalletReallocationToASFBMC) & "</" & prefix & "palletReallocationToASFBMC>" & Environment.NewLine
		xml = xml & "<" & prefix & "cityState>" & BooleanToYesNo(CityState) & "</" & prefix & "cityState>" & Environment.NewLine
		xml = xml & "<" & prefix & "fivePercent>" & BooleanToYesNo(FivePercent) & "</" & prefix & "fivePercent>" & Environment.NewLine
		xml = xml & "<" & prefix & "suppressOptional3DGPallet>" & BooleanToYesNo(SuppressOptional3DGPallet) & "</" & prefix & "suppressOptional3DGPallet>" & Environment.NewLine
		xml = xml & "<" & prefix & "flatDoesntQualifyMachinable>" & BooleanToYesNo(FlatDoesntQualifyMachinable) & "</" & prefix & "flatDoesntQualifyMachinable>" & Environment.NewLine
		xml = xml & "<" & prefix & "DMMRef>" & DMMRef & "</" & prefix & "DMMRef>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleCarrierRoute>" & BooleanToYesNo(SimpleCarrierRoute) & "</" & prefix & "simpleCarrierRoute>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleCarrierRouteAutomation>" & BooleanToYesNo(SimpleCarrierRouteAutomation) & "</" & prefix & "simpleCarrierRouteAutomation>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleCarrierRouteMachinable>" & BooleanToYesNo(SimpleCarrierRouteMachinable) & "</" & prefix & "simpleCarrierRouteMachinable>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleCarrierRouteNonMachinable>" & BooleanToYesNo(SimpleCarrierRouteNonMachinable) & "</" & prefix & "simpleCarrierRouteNonMachinable>" & Environment.NewLine
		xml = xml & "<" & prefix & "serialEnd>" & CStr(SerialEnd) & "</" & prefix & "serialEnd>" & Environment.NewLine
		xml = xml & "<" & prefix & "serialStart>" & CStr(SerialStart) & "</" & prefix & "serialStart>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleAutomation>" & BooleanToYesNo(SimpleAutomation) & "</" & prefix & "simpleAutomation>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleMachinable>" & BooleanToYesNo(SimpleMachinable) & "</" & prefix & "simpleMachinable>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleNonMachinable>" & BooleanToYesNo(SimpleNonMachinable) & "</" & prefix & "simpleNonMachinable>" & Environment.NewLine
		xml = xml & "<" & prefix & "simplePresort>" & BooleanToYesNo(SimplePresort) & "</" & prefix & "simplePresort>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleCotrayed>" & BooleanToYesNo(SimpleCotrayed) & "</" & prefix & "simpleCotrayed>" & Environment.NewLine
		xml = xml & "<" & prefix & "simpleVariablePiece>" & BooleanToYesNo(SimpleVariablePiece) & "</" & prefix & "simpleVariablePiece>" & Environment.NewLine
		xml = xml & "<" & prefix & "softwareCompany>" & SoftwareCompany & "</" & prefix & "softwareCompany>" & Environment.NewLine
		xml = xml & "<" & prefix & "softwareName>" & SoftwareName & "</" & prefix & "softwareName>" & Environment.NewLine
		xml = xml & "<" & prefix & "softwareVersion>" & SoftwareVersion & "</" & prefix & "softwareVersion>" & Environment.NewLine
		xml = xml & "<" & prefix & "isPaveSort>" & BooleanToYesNo(IsPaveSort) & "</" & prefix & "isPaveSort>" & Environment.NewLine
		xml = xml & "<" & prefix & "UncodedAsSinglePiece>" & BooleanToYesNo(UncodedAsSinglePiece) & "</" & prefix & "UncodedAsSinglePiece>" & Environment.NewLine
		xml = xml & "<" & prefix & "ContentMarketing>" & BooleanToYesNo(ContentMarketing) & "</" & prefix & "ContentMarketing>" & Environment.NewLine
		xml = xml & "<" & prefix & "nonProfitNumber>" & NonProfitNumber & "</" & prefix & "nonProfitNumber>" & Environment.NewLine
		xml = xml & "<" & prefix & "meterSerialNumber>" & MeterSerialNumber & "</" & prefix & "meterSerialNumber>" & Environment.NewLine
		xml = xml & "<" & prefix & "moveUpdateNCOA>" & BooleanToYesNo(MoveUpdateNCOA) & "</" & prefix & "moveUpdateNCOA>" & Environment.NewLine
		xml = xml & "<" & prefix & "moveUpdateACS>" & BooleanToYesNo(MoveUpdateACS) & "</" & prefix & "moveUpdateACS>" & Environment.NewLine
		xml = xml & "<" & prefix & "moveUpdateFASTForward>" & BooleanToYesNo(MoveUpdateFASTForward) & "</" & prefix & "moveUpdateFASTForward>" & Environment.NewLine
		xml = xml & "<" & prefix & "moveUpdateAlternateMethod>" & BooleanToYesNo(MoveUpdateAlternateMethod) & "</" & prefix & "moveUpdateAlternateMethod>" & Environment.NewLine
		xml = xml & "<" & prefix & "moveUpdateASE>" & BooleanToYesNo(MoveUpdateASE) & "</" & prefix & "moveUpdateASE>" & Environment.NewLine
		xml = xml & "<" & prefix & "moveUpdateOneCodeACS>" & BooleanToYesNo(MoveUpdateOneCodeACS) & "</" & prefix & "moveUpdateOneCodeACS>" & Environment.NewLine
		xml = xml & "<" & prefix & "moveUpdateSimplifiedOccupentExceptionalAlternativeAddress>" & BooleanToYesNo(MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress) & "</" & prefix & "moveUpdateSimplifiedOccupentExceptionalAlternativeAddress>" & Environment.NewLine
		xml = xml & "<" & prefix & "OrigDuns>" & OrigDuns & "</" & prefix & "OrigDuns>" & Environment.NewLine
		xml = xml & "<" & prefix & "PrintedName>" & PrintedName & "</" & prefix & "PrintedName>" & Environment.NewLine
		xml = xml & "<" & prefix & "PrintedTelephone>" & PrintedTelephone & "</" & prefix & "PrintedTelephone>" & Environment.NewLine
		xml = xml & "<" & prefix & "USContainerTypeCode>" & USContainerTypeCode & "</" & prefix & "USContainerTypeCode>" & Environment.NewLine
		xml = xml & "<" & prefix & "MailSplits>" & MailSplits & "</" & prefix & "MailSplits>" & Environment.NewLine
		xml = xml & "<" & prefix & "Automation>" & BooleanToYesNo(Automation) & "</" & prefix & "Automation>" & Environment.NewLine
		xml = xml & "<" & prefix & "PiecePriceThickness>" & PiecePriceThickness & "</" & prefix & "PiecePriceThickness>" & Environment.NewLine
		xml = xml & "<" & prefix & "AllowPeriodicalSixPieceCarrierRouteTray>" & BooleanToYesNo(AllowPeriodicalSixPieceCarrierRouteTray) & "</" & prefix & "AllowPeriodicalSixPieceCarrierRouteTray>" & Environment.NewLine
		xml = xml & "<" & prefix & "AllowPeriodicalPresortSixPieceTray>" & BooleanToYesNo(AllowPeriodicalPresortSixPieceTray) & "</" & prefix & "AllowPeriodicalPresortSixPieceTray>" & Environment.NewLine
		xml = xml & "<" & prefix & "MetroPallets>" & BooleanToYesNo(MetroPallets) & "</" & prefix & "MetroPallets>" & Environment.NewLine
		xml = xml & "<" & prefix & "useIMB>" & BooleanToYesNo(UseIMB) & "</" & prefix & "useIMB>" & Environment.NewLine
		xml = xml & "<" & prefix & "useWhichIMB>" & UseWhichIMB & "</" & prefix & "useWhichIMB>" & Environment.NewLine
		xml = xml & "<" & prefix & "doMailDat>" & BooleanToYesNo(DoMailDat) & "</" & prefix & "doMailDat>" & Environment.NewLine
		xml = xml & "<" & prefix & "doShippingServicesFile>" & BooleanToYesNo(DoShippingServicesFile) & "</" & prefix & "doShippingServicesFile>" & Environment.NewLine
		xml = xml & "<" & prefix & "ManifestSequence>" & ManifestSequence & "</" & prefix & "ManifestSequence>" & Environment.NewLine
		xml = xml & "<" & prefix & "ServiceTypeCodeF>" & ServiceTypeCodeF & "</" & prefix & "ServiceTypeCodeF>" & Environment.NewLine
		xml = xml & "<" & prefix & "ServiceTypeCodeB>" & ServiceTypeCodeB & "</" & prefix & "ServiceTypeCodeB>" & Environment.NewLine
		xml = xml & "<" & prefix & "NoMinPalletMin>" & NoMinPalletMin & "</" & prefix & "NoMinPalletMin>" & Environment.NewLine
		xml = xml & "<" & prefix & "ConvertSmallPalletsToSacks>" & BooleanToYesNo(ConvertSmallPalletsToSacks) & "</" & prefix & "ConvertSmallPalletsToSacks>" & Environment.NewLine
		' Writes the pallet group's Max a second time, under PalletMaxPiece; it holds the same
		' value as palletMaxWeight above. This step requires Groups to have at least four entries.
		xml = xml & "<" & prefix & "PalletMaxPiece>" & Groups(3).Max & "</" & prefix & "PalletMaxPiece>" & Environment.NewLine
		' The USSORT block ends here. The group and customer XML that follows is appended as
		' separate elements, not placed inside USSORT.
		xml = xml & "</USSORT>"
		' Loops over Groups.Count, so any entries beyond the four from the constructor are written
		' too, each under its own index.
		For i As Integer = 0 To Groups.Count - 1
			' Each group is given its list index as text, "0" to "3", as its identifier. FromXml
			' passes the same string to fromXml, which is how each entry finds its own data again.
			xml = xml & Environment.NewLine & Groups(i).ToXml(CStr(i), forCSort)
		Next i
		' The three customers are written under fixed names, and FromXml looks them up by the same
		' names.
		xml = xml & Environment.NewLine & PermitHolder.ToXml("permitHolder")
		xml = xml & Environment.NewLine & MailingAgent.ToXml("mailingAgent")
		xml = xml & Environment.NewLine & PreparedFor.ToXml("preparedFor")
		' Escaping is applied once to the whole assembled string. Passing the result through
		' FixXml again would turn "&amp;" into "&amp;amp;".
		Return FixXml(xml)
	End Function

	''' <summary>
	''' Replaces &amp; before replacing quotes. In the other order, the &amp; inside each new
	''' &amp;quot; would be escaped again into &amp;amp;quot;. The ByRef argument is only read,
	''' never changed.
	''' </summary>
	Function FixXml(ByRef xml As String) As String
		Return Replace(Replace(xml, "&", "&amp;"), """", "&quot;")
	End Function
	''' <summary>
	''' load the values from the xml string into the properties
	''' </summary>
	''' <param name="xml">The xml to be parsed.</param>
	Function FromXml(ByRef xml As String) As Boolean
		' The groups and customers parse the raw string themselves before the XmlDocument pass
		' runs, so their values are loaded even if that later pass fails. Each group is keyed by
		' its index as text, matching ToXml.
		For i As Integer = 0 To Groups.Count - 1
			Groups(i).fromXml(xml, CStr(i))
		Next i
		PermitHolder.FromXml(xml, "permitHolder")
		MailingAgent.FromXml(xml, "mailingAgent")
		PreparedFor.FromXml(xml, "preparedFor")
		'open and recursivly loop through the xml document and load the values from the tags
		Try
			' Returns True only when LoadXml and the tree walk both finish. An XmlException gives
			' False, but other exceptions, such as a failed numeric conversion in Load_Node,
			' propagate to the caller. Properties assigned before any failure keep their new
			' values.
			Dim doc = New XmlDocument()
			doc.LoadXml(xml)
			Dim RootNode As XmlElement = doc.DocumentElement
			' The walk starts at the document element. Values are assigned only for leaves whose
			' parent element is named USSORT; leaves anywhere else are visited but ignored.
			Examine_Node(RootNode)
			Return True
		Catch ex As XmlException

		End Try
		Return False
	End Function
	'loops through the xml to extract the values from the tags
	Private Sub Examine_Node(ByRef parentNode As XmlElement)
		' Recurses only into elements with more than one child node. An element holding a single
		' text node, or nothing at all, is treated as a leaf, and so is an element holding exactly
		' one child element, whose child is then never visited. XmlDocument drops the newlines
		' between tags as insignificant whitespace by default, so they do not count as children.
		' Every child is typed as XmlElement, so a non-element child such as a comment makes the
		' loop throw InvalidCastException.
		For Each childNode As XmlElement In parentNode.ChildNodes
			If childNode.ChildNodes.Count > 1 Then Examine_Node(childNode) Else Load_Node(childNode)
		Next childNode
	End Sub

	''' <summary>
	''' Matches tag names without regard to case by upper-casing them, and removes a leading MVAR so
	''' the forCSort form maps to the same Case. Tags not listed in the Select are ignored, so an
	''' older or newer tag set still loads what it can.
	''' </summary>
	Sub Load_Node(ByRef node As XmlElement)
		Dim tagName As String = node.Name.ToUpper
		If tagName.StartsWith("MVAR") Then tagName = tagName.Remove(0, 4)

		If node.ParentNode.Name.ToUpper = "USSORT" Then
			Select Case tagName
				Case "BUNDLEFSSMAXTHICKNESS"
					BundleFSSMaxThickness = GetAnyNumber(node.InnerText)
				Case "BUNDLECRMAXTHICKNESS"
					BundleCRMaxThickness = GetAnyNumber(node.InnerText)
				Case "BUNDLEOTHERMAXTHICKNESS"
					BundleOtherMaxThickness = GetAnyNumber(node.InnerText)
				Case "MAILINGDATE"
					' Dates pass through URLDecode and then GetDateFromStandardDate, the reading
					' counterpart of the SetStandardDate used in ToXml.
					MailingDate = GetDateFromStandardDate(URLDecode(node.InnerText))
				Case "CAPSACCOUNTNUMBER"
					CAPSAccountNumber = node.InnerText
				Case "CUSTOMERREFERENCENUMBER"
					CustomerReferenceNumber = node.InnerText
				Case "CHARGEBACKCODE"
					ChargebackCode = URLDecode(node.InnerText)
				Case "CORRECTIONDATE"
					CorrectionDate = GetDateFromStandardDate(URLDecode(node.InnerText))
				Case "SORTATIONDATE"
					SortationDate = GetDateFromStandardDate(URLDecode(node.InnerText))
				Case "PAVESTARTDATE"
					PaveStartDate = GetDateFromStandardDate(URLDecode(node.InnerText))
				Case "PAVEENDDATE"
					PaveEndDate = GetDateFromStandardDate(URLDecode(node.InnerText))
				Case "DATABASE"
					Database = URLDecode(node.InnerText)
				Case "WORKNAME"
					Workname = URLDecode(node.InnerText)
				Case "TABLENAME"
					Tablename = URLDecode(node.InnerText)
				Case "RECORDCOUNT"
					' CInt throws OverflowException for a count above Integer.MaxValue, even
					' though RecordCount itself is a Long.
					RecordCount = CInt(node.InnerText)
				Case "JOBLOADED"
					Jobloaded = YesToBoolean(URLDecode(node.InnerText))
				Case "JOBNAME"
					JobName = node.InnerText
				Case "LISTORDER"
					' ListOrder, the piece and ride-along measurements, StampPrice,
					' PercentAdvertising and similar fields are assigned straight from the text
					' through implicit conversion. An empty or non-numeric element throws
					' InvalidCastException, which FromXml does not catch.
					ListOrder = node.InnerText
				Case "PALLETMAXWEIGHT"
					' Goes through the PalletMaxWeight property into Groups(3).Max, the same field
					' that the group's own XML and the PALLETMAXPIECE tag also set. Whichever is
					' processed last wins.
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
					MailClass = CShort(node.InnerText)
				Case "PACKAGEHANDLING"
					PackageHandling = node.InnerText
				Case "MACHINABLE"
					Machinable = YesToBoolean(URLDecode(node.InnerText))
				Case "PRESORTED"
					Presorted = YesToBoolean(URLDecode(node.InnerText))
				Case "ORIGPRESORTED"
					OrigPresorted = YesToBoolean(URLDecode(node.InnerText))
				Case "ORIGINALFILENAME"
					' If substitutes an empty string when InnerText is Nothing. Unlike most string
					' fields here, this value is not passed through URLDecode.
					OriginalFileName = If(node.InnerText, "")
				Case "PALLETS"
					Pallets = YesToBoolean(URLDecode(node.InnerText))
				Case "MAKEFSFPALLETS"
					MakeFSFPallets = YesToBoolean(URLDecode(node.InnerText))
				Case "BUNDLESONPALLETS"
					BundlesOnPallets = YesToBoolean(URLDecode(node.InnerText))
				Case "PIECESONPALLETS"
					PiecesOnPallets = YesToBoolean(URLDecode(node.InnerText))
				Case "CARRIERROUTESEQUENCE"
					CarrierRouteSequence = URLDecode(node.InnerText)
				Case "FIRMBUNDLEMIN"
					' FirmBundleMin is a Short, so the implicit conversion also throws
					' OverflowException for values outside the Short range.
					FirmBundleMin = node.InnerText
				Case "FIRMBUNDLEMAKE"
					FirmBundleMake = YesToBoolean(URLDecode(node.InnerText))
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
					' Writes the backing field, so the saved CubicType comes back unchanged and is
					' not recomputed from the loaded dimensions.
					_CubicType = URLDecode(node.InnerText)
				Case "ESINSURANCE"
					EsInsurance = GetAnyNumber(node.InnerText)
				Case "ESSIGNATURECONFIRMATION"
					EsSignatureConfirmation = YesToBoolean(URLDecode(node.InnerText))
				Case "ESUSPSTRACKING"
					EsUSPSTracking = YesToBoolean(URLDecode(node.InnerText))
				Case "PALLETLAYERMAX"
					' PalletLayerMax is a String, so the number returned by GetAnyNumber is
					' converted back to text when it is assigned.
					PalletLayerMax = GetAnyNumber(node.InnerText)
				Case "COTRAYING"
					CoTraying = YesToBoolean(URLDecode(node.InnerText))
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
					EmmTray1 = YesToBoolean(URLDecode(node.InnerText))
				Case "EMMTRAY2"
					EmmTray2 = YesToBoolean(URLDecode(node.InnerText))
				Case "NEWS"
					News = YesToBoolean(URLDecode(node.InnerText))
				Case "ALLOWOVERFLOW"
					AllowOverFlow = YesToBoolean(URLDecode(node.InnerText))
				Case "OLDDATABASENAME"
					OldDatabaseName = URLDecode(node.InnerText)
				Case "AADC_LABELLIST"
					AADC_LabelList = URLDecode(node.InnerText)
				Case "MEETSMINS"
					MeetsMins = YesToBoolean(URLDecode(node.InnerText))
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
					Merged = YesToBoolean(URLDecode(node.InnerText))
				Case "COBUNDLING"
					CoBundling = YesToBoolean(URLDecode(node.InnerText))
				Case "PALLETREALLOCATIONTOSCF"
					PalletReallocationToSCF = YesToBoolean(URLDecode(node.InnerText))
				Case "PALLETREALLOCATIONTOADC"
					PalletReallocationToADC = YesToBoolean(URLDecode(node.InnerText))
				Case "PALLETREALLOCATIONTOASFBMC"
					PalletReallocationToASFBMC = YesToBoolean(URLDecode(node.InnerText))
				Case "CITYSTATE"
					CityState = YesToBoolean(URLDecode(node.InnerText))
				Case "FIVEPERCENT"
					FivePercent = YesToBoolean(URLDecode(node.InnerText))
				Case "SUPPRESSOPTIONAL3DGPALLET"
					SuppressOptional3DGPallet = YesToBoolean(URLDecode(node.InnerText))
				Case "FLATDOESNTQUALIFYMACHINABLE"
					FlatDoesntQualifyMachinable = YesToBoolean(URLDecode(node.InnerText))
				Case "DMMREF"
					DMMRef = URLDecode(node.InnerText)
				Case "SIMPLECARRIERROUTE"
					SimpleCarrierRoute = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLECARRIERROUTEAUTOMATION"
					SimpleCarrierRouteAutomation = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLECARRIERROUTEMACHINABLE"
					SimpleCarrierRouteMachinable = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLECARRIERROUTENONMACHINABLE"
					SimpleCarrierRouteNonMachinable = YesToBoolean(URLDecode(node.InnerText))
				Case "SERIALEND"
					' SerialEnd and SerialStart are converted with GetAnyInteger instead of a
					' direct cast.
					SerialEnd = GetAnyInteger(node.InnerText)
				Case "SERIALSTART"
					SerialStart = GetAnyInteger(node.InnerText)
				Case "SIMPLEAUTOMATION"
					SimpleAutomation = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLEMACHINABLE"
					SimpleMachinable = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLENONMACHINABLE"
					SimpleNonMachinable = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLEPRESORT"
					SimplePresort = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLECOTRAYED"
					SimpleCotrayed = YesToBoolean(URLDecode(node.InnerText))
				Case "SIMPLEVARIABLEPIECE"
					SimpleVariablePiece = YesToBoolean(URLDecode(node.InnerText))
				Case "SOFTWARECOMPANY"
					SoftwareCompany = URLDecode(node.InnerText)
				Case "SOFTWARENAME"
					SoftwareName = URLDecode(node.InnerText)
				Case "SOFTWAREVERSION"
					SoftwareVersion = URLDecode(node.InnerText)
				Case "ISPAVESORT"
					IsPaveSort = YesToBoolean(URLDecode(node.InnerText))
				Case "UNCODEDASSINGLEPIECE"
					UncodedAsSinglePiece = YesToBoolean(URLDecode(node.InnerText))
				Case "CONTENTMARKETING"
					ContentMarketing = YesToBoolean(URLDecode(node.InnerText))
				Case "NONPROFITNUMBER"
					NonProfitNumber = URLDecode(node.InnerText)
				Case "MOVEUPDATENCOA"
					MoveUpdateNCOA = YesToBoolean(URLDecode(node.InnerText))
				Case "MOVEUPDATEACS"
					MoveUpdateACS = YesToBoolean(URLDecode(node.InnerText))
				Case "MOVEUPDATEFASTFORWARD"
					MoveUpdateFASTForward = YesToBoolean(URLDecode(node.InnerText))
				Case "MOVEUPDATEALTERNATEMETHOD"
					MoveUpdateAlternateMethod = YesToBoolean(URLDecode(node.InnerText))
				Case "MOVEUPDATEASE"
					MoveUpdateASE = YesToBoolean(URLDecode(node.InnerText))
				Case "MOVEUPDATEONECODEACS"
					MoveUpdateOneCodeACS = YesToBoolean(URLDecode(node.InnerText))
				Case "MOVEUPDATESIMPLIFIEDOCCUPENTEXCEPTIONALALTERNATIVEADDRESS"
					MoveUpdateSimplifiedOccupentExceptionalAlternativeAddress = YesToBoolean(URLDecode(node.InnerText))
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
					Automation = YesToBoolean(URLDecode(node.InnerText))
				Case "PIECEPRICETHICKNESS"
					PiecePriceThickness = node.InnerText
				Case "ALLOWPERIODICALSIXPIECECARRIERROUTETRAY"
					AllowPeriodicalSixPieceCarrierRouteTray = YesToBoolean(URLDecode(node.InnerText))
				Case "ALLOWPERIODICALPRESORTSIXPIECETRAY"
					AllowPeriodicalPresortSixPieceTray = YesToBoolean(URLDecode(node.InnerText))
				Case "METROPALLETS"
					MetroPallets = YesToBoolean(URLDecode(node.InnerText))
				Case "USEIMB"
					UseIMB = YesToBoolean(URLDecode(node.InnerText))
				Case "USEWHICHIMB"
					UseWhichIMB = URLDecode(node.InnerText)
				Case "DOMAILDAT"
					DoMailDat = YesToBoolean(URLDecode(node.InnerText))
				Case "DOSHIPPINGSERVICESFILE"
					DoShippingServicesFile = YesToBoolean(URLDecode(node.InnerText))
				Case "MANIFESTSEQUENCE"
					ManifestSequence = URLDecode(node.InnerText)
				Case "SERVICETYPECODEF"
					' The two service type codes are taken as raw text, without URLDecode.
					ServiceTypeCodeF = node.InnerText
				Case "SERVICETYPECODEB"
					ServiceTypeCodeB = node.InnerText
				Case "NOMINPALLETMIN"
					' NoMinPalletMin is an Integer but is read through CShort, so values outside
					' the Short range throw OverflowException.
					NoMinPalletMin = CShort(node.InnerText)
				Case "CONVERTSMALLPALLETSTOSACKS"
					ConvertSmallPalletsToSacks = YesToBoolean(URLDecode(node.InnerText))
				Case "PALLETMAXPIECE"
					' Sets the pallet group's Max directly. Because ToXml writes PalletMaxPiece
					' after palletMaxWeight, this is the value kept when both tags are present.
					Groups(3).Max = node.InnerText
			End Select
		End If
	End Sub
End Class
