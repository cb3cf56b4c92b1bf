' Holds the settings for one sort run in private fields behind plain properties, and converts them
' to and from a flat XML block whose root is CASORT. New runs Class_Initialize_Renamed to set
' defaults first. ToXml writes each setting as its own child element: free text is URL-encoded,
' and numbers and flags are written as text. LoadXML parses such a block, walks it through
' Examine_Node and passes each leaf element to Load_Node, which matches the upper-cased element
' name and overwrites the one field it names, so fields the XML does not mention keep their
' earlier values. Every element ToXml writes has a case in Load_Node, so reloading the class's own
' output raises no warning, and Option Compare Text makes every string comparison in this file,
' Select Case included, ignore case.
Option Compare Text

''' <summary>
''' Friend access limits the class to its own assembly; apart from the small yesToBoolean helper,
''' all its code sets defaults, stores values or converts to and from XML.
''' </summary>
Friend Class CASortDetails
	''' <summary>
	''' Fields that Class_Initialize_Renamed does not set start at the language defaults (Nothing
	''' for strings, 0 for numbers, False for flags) until a setter or Load_Node assigns them.
	''' </summary>
	Private mvarPJFFile As String
	Private mvarFSUFIle As String
	Private mvarSQLDumpFile As String
	Private mvarAddlistResultFile As String
	Private mvarSpaceInPC As Boolean
	Private mvarUseRetiredPC As Boolean
	Private mvarIncludeUncorrectable As Boolean
	Private mvarIncludeQuestionable As Boolean
	Private mvarUncodedAsResidue As Boolean
	Private mvarAssumeUncodedAsCanadian As Boolean
	''' <summary>
	''' Bundle and container maximums are Short, so any value Load_Node reads for MAXBUNDLE or
	''' MAXCONTAINER has to fit in -32768 to 32767.
	''' </summary>
	Private mvarMaxBundle As Short
	Private mvarMaxContainer As Short
	''' <summary>
	''' Kept as raw text with no date parsing anywhere in the class: ToXml writes it without URL
	''' encoding, and Load_Node stores the URL-decoded element text.
	''' </summary>
	Private mvarMailingDate As String
	Private mvarDMDPath As String
	''' <summary>
	''' Mail type and size are Short codes. ToXml writes them with CStr, and Load_Node reads them
	''' back with GetAnyShort, passing -1 as the second argument.
	''' </summary>
	Private mvarMailType As Short
	Private mvarMailSize As Short
	Private mvarMachineableLabelsOnly As Boolean
	Private mvarMachineableLabelsOnlyFillPage As Boolean
	Private mvarMachineableLabelsOnlyNumberOfContainers As Short
	Private mvarMachineableLabelsOnlyNumberOfPallets As Short
	Private mvarUncodedAsMachineable As Boolean
	Private mvarContainerTypeID As Short
	''' <summary>
	''' Starts at 4001 from the constructor; only a STARS element or the Stars setter replaces it.
	''' </summary>
	Private mvarStars As Short
	''' <summary>
	''' Besides being written as PALLET, this value decides where each MONOPALLET... element goes at
	''' the moment Load_Node reaches it. With 3002 it updates the Pallet... limits; with any other
	''' value it updates the Mono... limits.
	''' </summary>
	Private mvarPallet As Short
	Private mvarBrickPile As Boolean
	Private mvarAccessLevel3 As Boolean
	Private mvarAccessLevel4 As Boolean
	Private mvarAccessLevelResidue As Boolean
	Private mvarTenPCTMinPallet As Boolean
	''' <summary>
	''' The container weight limit is a Double, while the pallet limit below is an Integer, so only
	''' the container limit can hold fractional grams.
	''' </summary>
	Private mvarMaxContainerWeightGrams As Double
	Private mvarCityOfDeposit As String
	Private mvarProvinceOfDeposit As String
	Private mvarPCOfDeposit As String
	Private mvarSiteNumberOfDeposit As String
	Private mvarMaxPalletWeightGrams As Integer
	''' <summary>
	''' Piece weight is Decimal and the piece dimensions are Double. ToXml formats all of them with
	''' CStr, which follows the current culture, so the decimal separator in the XML depends on the
	''' machine's regional settings.
	''' </summary>
	Private mvarPieceWeightGrams As Decimal
	Private mvarPieceLength As Double
	Private mvarPieceHeight As Double
	Private mvarPieceThickness As Double
	Private mvarVariableThickness As Boolean
	Private mvarRestructure As Boolean
	Private mvarContainerLabelFile As String
	Private mvarBundleLabelFile As String
	Private mvarPalletLabelFile As String
	Private mvarPalletPaperSize As Short
	Private mvarMailingPlanID As String
	Private mvarTimeCommitted As Boolean
	Private mvarTimeCommittedIfEligible As Boolean
	Private mvarContainerLabelsStackable As Boolean
	Private mvarContainerLabelsLegal As Boolean
	Private mvarContainerLabelsLandscape As Boolean
	Private mvarBundleLabelsStackable As Boolean
	''' <summary>
	''' Pallet weight and the per-pallet tub and letterflatainer counts are Short. The flat tub and
	''' letterflatainer limits get constructor defaults; the weight does not, so it stays 0 until
	''' set.
	''' </summary>
	Private mvarPalletWeightKgMax As Short
	Private mvarPalletFlatTubMinInProv As Short
	Private mvarPalletFlatTubMinOutProv As Short
	Private mvarPalletFlatTubMax As Short
	''' <summary>
	''' Declared Integer, but Load_Node parses OELNUMSTARS with GetAnyShort, so a loaded value stays
	''' within the Short range even though the setter accepts larger ones.
	''' </summary>
	Private mvarOELNumberOfStars As Integer
	Private mvarOELFrontAndEnd As Boolean
	Private mvarBagBunWithBreaks As Boolean
	''' <summary>
	''' Break strings are free text, URL-encoded in ToXml and decoded in Load_Node.
	''' </summary>
	Private mvarBundleBreakString As String
	Private mvarContainerBreakString As String
	Private mvarPalletBreakString As String
	Private mvarCityBreakString As String
	Private mvarjobName As String
	Private mvarInputFileName As String
	Private mvarSplitLargeBundles As Boolean
	Private mvarBundleTable As String
	Private mvarTrayTable As String
	Private mvarPalletTable As String
	Private mvardatabaseName As String
	Private mvarUserID As String
	Private mvarPassword As String
	Private mvarPort As String
	Private mvarSplitName As String
	Private mvarhasIAddressSOMID As Boolean
	Private mvarmailingPlanFile As String
	Private mvarContainerLabelPrinterName As String
	Private mvarContainerLabelPrinterTray As Short
	Private mvarPalletLabelPrinterName As String
	Private mvarPalletLabelPrinterTray As Short
	Private mvarBundleLabelPrinterName As String
	Private mvarBundleLabelPrinterTray As Short
	Private mvarcustomerName As String
	Private mvarContractNumber As String
	Private mvarCPCCustomerNumber As String
	Private mvarCustomText As String
	Private mvarCustomerReference As String
	Private mvarContainerTopMarginOffset As Double
	Private mvarContainerLeftMarginOffset As Double
	''' <summary>
	''' Two parallel sets of container-count limits. The Pallet... set has properties and is written
	''' by ToXml. The Mono... set gets constructor defaults and is filled only by the MONOPALLET...
	''' cases in Load_Node when Pallet is not 3002.
	''' </summary>
	Private mvarPalletLetterflatainerMinInProv As Short
	Private mvarPalletLetterflatainerMinOutProv As Short
	Private mvarPalletLetterflatainerMax As Short
	Private mvarMonoFlatTubMinInProv As Short
	Private mvarMonoFlatTubMinOutProv As Short
	Private mvarMonoFlatTubMax As Short
	Private mvarMonoLetterflatainerMinInProv As Short
	Private mvarMonoLetterflatainerMinOutProv As Short
	Private mvarMonoLetterflatainerMax As Short
	''' <summary>
	''' Brick pile piece limits are Integer and get no constructor default, so they read 0 until set
	''' or loaded.
	''' </summary>
	Private mvarBrickPilePalletPiecesMinInProv As Integer
	Private mvarBrickPilePalletPiecesMinOutProv As Integer
	Private mvarBrickPilePalletPiecesMax As Integer
	Private mvarUseUnverifiedOfficeOfDeposit As Boolean
	Private mvarCAExportAllLabelsToMDB As String
	''' <summary>
	''' Integer column settings, written one per element after the column mappings marker in ToXml
	''' and parsed back with GetAnyInteger; none has a constructor default, so each is 0 until set.
	''' </summary>
	Private mvarcolumniaddressid As Integer
	Private mvarcolumnPC As Integer
	Private mvarcolumnThickness As Integer
	Private mvarcolumnWeight As Integer
	Private mvarcolumnBunType As Integer
	Private mvarcolumnDMC As Integer
	Private mvarcolumnListOrder As Integer
	Private mvarcolumnOrderedPallet As Integer
	Private mvarcolumnOrderedBundle As Integer
	Private mvarcolumnOrderedContainer As Integer
	Private mvarcolumnBagBun As Integer
	Private mvarcolumnBreak As Integer
	Private mvarcolumnOEL As Integer
	Private mvarcolumnPiecePrice As Integer
	Private mvarcolumnMechanized As Integer

	''' <summary>
	''' Produces one CASORT element whose children are all leaves, in a fixed order, by appending
	''' literal tags to a StringBuilder rather than using an XML writer. Escaping therefore depends
	''' entirely on the encode call around each value. Paths, names and break strings go through
	''' URLEncode, flags through BooleanToInteger (BooleanToYesNo for one of them) and numbers
	''' through CStr, and since each element holds only text, Examine_Node never recurses when this
	''' output is fed back to LoadXML.
	''' </summary>
	Public Function ToXml() As String
		Dim output As New System.Text.StringBuilder
		output.Append("<CASORT>" & _
		"<PJFFILE>" & modStandardUtils.URLEncode(PJFFile) & "</PJFFILE>" & _
		"<FSUFILE>" & modStandardUtils.URLEncode(FSUFile) & "</FSUFILE>")
		' These two paths are read through their properties and the rest through the fields; both
		' routes return the same stored values.
		output.Append("<SQLDUMPFILE>" & modStandardUtils.URLEncode(SQLDumpFile) & "</SQLDUMPFILE>")
		output.Append("<ADDLISTRESULTFILE>" & modStandardUtils.URLEncode(AddlistResultFile) & "</ADDLISTRESULTFILE>")
		' MAILINGDATE is appended as raw text, unlike the paths around it. The & operator treats
		' an unset (Nothing) date as an empty string, which gives an empty element. This block
		' writes MAXCONTAINERWIEGHTGRAMS, and Load_Node accepts that spelling as well as the
		' corrected one.
		output.Append("<DMDPATH>" & modStandardUtils.URLEncode(mvarDMDPath) & "</DMDPATH>" & _
		"<JOBNAME>" & modStandardUtils.URLEncode(mvarjobName) & "</JOBNAME>" & _
		"<INPUTFILENAME>" & modStandardUtils.URLEncode(mvarInputFileName) & "</INPUTFILENAME>" & _
		"<MAILINGDATE>" & mvarMailingDate & "</MAILINGDATE>" & _
		"<MAILTYPE>" & CStr(mvarMailType) & "</MAILTYPE>" & _
		"<MAILSIZE>" & CStr(mvarMailSize) & "</MAILSIZE>" & _
		"<UNCODEDASMACHINEABLE>" & CStr(BooleanToInteger(mvarUncodedAsMachineable)) & "</UNCODEDASMACHINEABLE>" & _
		"<PIECEWEIGHTGRAMS>" & CStr(mvarPieceWeightGrams) & "</PIECEWEIGHTGRAMS>" & _
		"<PIECELENGTH>" & CStr(mvarPieceLength) & "</PIECELENGTH>" & _
		"<PIECEHEIGHT>" & CStr(mvarPieceHeight) & "</PIECEHEIGHT>" & _
		"<PIECETHICKNESS>" & CStr(mvarPieceThickness) & "</PIECETHICKNESS>" & _
		"<VARIABLETHICKNESS>" & CStr(BooleanToInteger(mvarVariableThickness)) & "</VARIABLETHICKNESS>" & _
		"<MAXBUNDLE>" & CStr(mvarMaxBundle) & "</MAXBUNDLE>" & _
		"<MAXCONTAINER>" & CStr(mvarMaxContainer) & "</MAXCONTAINER>" & _
		"<MAXCONTAINERWIEGHTGRAMS>" & CStr(mvarMaxContainerWeightGrams) & "</MAXCONTAINERWIEGHTGRAMS>" & _
		"<CONTAINERTYPE>" & CStr(mvarContainerTypeID) & "</CONTAINERTYPE>" & _
		"<PALLET>" & CStr(mvarPallet) & "</PALLET>" & _
		"<MAXPALLETWEIGHTGRAMS>" & CStr(mvarMaxPalletWeightGrams) & "</MAXPALLETWEIGHTGRAMS>")
		' The four machineable-label settings: both counts are Short written with CStr, and both
		' flags go through BooleanToInteger.
		output.Append( _
		"<MACHINEABLE_LABELS_ONLY>" & CStr(BooleanToInteger(mvarMachineableLabelsOnly)) & "</MACHINEABLE_LABELS_ONLY>" & _
		"<MACHINEABLE_LABELS_ONLY_FILL_PAGE>" & CStr(BooleanToInteger(mvarMachineableLabelsOnlyFillPage)) & "</MACHINEABLE_LABELS_ONLY_FILL_PAGE>" & _
		"<MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS>" & CStr(mvarMachineableLabelsOnlyNumberOfContainers) & "</MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS>" & _
		"<MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS>" & CStr(mvarMachineableLabelsOnlyNumberOfPallets) & "</MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS>")
		' Deposit-office values are written as CITYOFDEPOSIT, PROVINCEOFDEPOSIT and PCOFDEPOSIT;
		' Load_Node also accepts the spellings CITYOFDEPOST and PROVINCEOFDEPOST for the first
		' two.
		output.Append( _
		"<BRICKPILE>" & CStr(BooleanToInteger(mvarBrickPile)) & "</BRICKPILE>" & _
		"<ACCESSLEVEL3>" & CStr(BooleanToInteger(mvarAccessLevel3)) & "</ACCESSLEVEL3>" & _
		"<ACCESSLEVEL4>" & CStr(BooleanToInteger(mvarAccessLevel4)) & "</ACCESSLEVEL4>" & _
		"<ACCESSLEVELRESIDUE>" & CStr(BooleanToInteger(mvarAccessLevelResidue)) & "</ACCESSLEVELRESIDUE>" & _
		"<TENPCTMINPALLET>" & CStr(BooleanToInteger(mvarTenPCTMinPallet)) & "</TENPCTMINPALLET>" & _
		"<USERETIREDPC>" & CStr(BooleanToInteger(mvarUseRetiredPC)) & "</USERETIREDPC>" & _
		"<INCLUDEUNCORRECTABLE>" & CStr(BooleanToInteger(mvarIncludeUncorrectable)) & "</INCLUDEUNCORRECTABLE>" & _
		"<INCLUDEQUESTIONABLE>" & CStr(BooleanToInteger(mvarIncludeQuestionable)) & "</INCLUDEQUESTIONABLE>" & _
		"<UNCODEDASRESIDUE>" & CStr(BooleanToInteger(mvarUncodedAsResidue)) & "</UNCODEDASRESIDUE>" & _
		"<ASSUMEUNCODEDASCANADIAN>" & CStr(BooleanToInteger(mvarAssumeUncodedAsCanadian)) & "</ASSUMEUNCODEDASCANADIAN>" & _
		"<CITYOFDEPOSIT>" & modStandardUtils.URLEncode(mvarCityOfDeposit) & "</CITYOFDEPOSIT>" & _
		"<PROVINCEOFDEPOSIT>" & modStandardUtils.URLEncode(mvarProvinceOfDeposit) & "</PROVINCEOFDEPOSIT>" & _
		"<PCOFDEPOSIT>" & modStandardUtils.URLEncode(mvarPCOfDeposit) & "</PCOFDEPOSIT>" & _
		"<SPACEINPC>" & CStr(BooleanToInteger(mvarSpaceInPC)) & "</SPACEINPC>" & _
		"<STARS>" & CStr(mvarStars) & "</STARS>" & _
		"<RESTRUCTURE>" & CStr(BooleanToInteger(mvarRestructure)) & "</RESTRUCTURE>" & _
		"<OELNUMSTARS>" & CStr(mvarOELNumberOfStars) & "</OELNUMSTARS>" & _
		"<TIMECOMMITTED>" & CStr(BooleanToInteger(mvarTimeCommitted)) & "</TIMECOMMITTED>" & _
		"<TIMECOMMITTEDIFELIGIBLE>" & CStr(BooleanToInteger(mvarTimeCommittedIfEligible)) & "</TIMECOMMITTEDIFELIGIBLE>")

		' Label output settings for each level (pallet, container, bundle): file and printer name
		' are encoded, tray and paper size are written as Short numbers, and the layout flags as
		' integers.
		output.Append( _
		"<PALLETPAPERSIZE>" & CStr(mvarPalletPaperSize) & "</PALLETPAPERSIZE>" & _
		"<PALLETLABELFILE>" & URLEncode(mvarPalletLabelFile) & "</PALLETLABELFILE>" & _
		"<PALLETLABELPRINTERNAME>" & URLEncode(mvarPalletLabelPrinterName) & "</PALLETLABELPRINTERNAME>" & _
		"<PALLETLABELPRINTERTRAY>" & CStr(mvarPalletLabelPrinterTray) & "</PALLETLABELPRINTERTRAY>" & _
		"<CONTAINERLABELFILE>" & URLEncode(mvarContainerLabelFile) & "</CONTAINERLABELFILE>" & _
		"<CONTAINERLABELPRINTERNAME>" & URLEncode(mvarContainerLabelPrinterName) & "</CONTAINERLABELPRINTERNAME>" & _
		"<CONTAINERLABELPRINTERTRAY>" & CStr(mvarContainerLabelPrinterTray) & "</CONTAINERLABELPRINTERTRAY>" & _
		"<CONTAINERLABELSSTACKABLE>" & CStr(BooleanToInteger(mvarContainerLabelsStackable)) & "</CONTAINERLABELSSTACKABLE>" & _
		"<CONTAINERLABELSLEGAL>" & CStr(BooleanToInteger(mvarContainerLabelsLegal)) & "</CONTAINERLABELSLEGAL>" & _
		"<CONTAINERLABELSLANDSCAPE>" & CStr(BooleanToInteger(mvarContainerLabelsLandscape)) & "</CONTAINERLABELSLANDSCAPE>" & _
		"<BUNDLELABELFILE>" & URLEncode(mvarBundleLabelFile) & "</BUNDLELABELFILE>" & _
		"<BUNDLELABELPRINTERNAME>" & URLEncode(mvarBundleLabelPrinterName) & "</BUNDLELABELPRINTERNAME>" & _
		"<BUNDLELABELPRINTERTRAY>" & CStr(mvarBundleLabelPrinterTray) & "</BUNDLELABELPRINTERTRAY>" & _
		"<BUNDLELABELSSTACKABLE>" & CStr(BooleanToInteger(mvarBundleLabelsStackable)) & "</BUNDLELABELSSTACKABLE>")

		' Break strings can hold any text, so each one is URL-encoded here and decoded by
		' Load_Node before it is stored.
		output.Append("<OELFRONTANDEND>" & CStr(BooleanToInteger(mvarOELFrontAndEnd)) & "</OELFRONTANDEND>" & _
		"<BAGBUNWITHBREAKS>" & CStr(BooleanToInteger(mvarBagBunWithBreaks)) & "</BAGBUNWITHBREAKS>" & _
		"<BUNDLEBREAKSTRING>" & URLEncode(mvarBundleBreakString) & "</BUNDLEBREAKSTRING>" & _
		"<CONTAINERBREAKSTRING>" & URLEncode(mvarContainerBreakString) & "</CONTAINERBREAKSTRING>" & _
		"<PALLETBREAKSTRING>" & URLEncode(mvarPalletBreakString) & "</PALLETBREAKSTRING>" & _
		"<CITYBREAKSTRING>" & URLEncode(mvarCityBreakString) & "</CITYBREAKSTRING>")

		' The brick pile limits are Integer on both sides, since Load_Node reads them with
		' GetAnyInteger, so values beyond the Short range can round-trip here, unlike the Short
		' pallet weight written just before them.
		output.Append("<PALLETWEIGHTKGMAX>" & CStr(mvarPalletWeightKgMax) & "</PALLETWEIGHTKGMAX>" & _
		"<BRICKPILEPALLETPIECESMININPROV>" & CStr(mvarBrickPilePalletPiecesMinInProv) & "</BRICKPILEPALLETPIECESMININPROV>" & _
		"<BRICKPILEPALLETPIECESMINOUTPROV>" & CStr(mvarBrickPilePalletPiecesMinOutProv) & "</BRICKPILEPALLETPIECESMINOUTPROV>" & _
		"<BRICKPILEPALLETPIECESMAX>" & CStr(mvarBrickPilePalletPiecesMax) & "</BRICKPILEPALLETPIECESMAX>")

		' Only the Pallet... limits are written, never the Mono... ones. MAILINGPLANID goes out as
		' raw text, like MAILINGDATE.
		output.Append("<PALLETLETTERFLATAINERMININPROV>" & CStr(mvarPalletLetterflatainerMinInProv) & "</PALLETLETTERFLATAINERMININPROV>" & _
		"<PALLETLETTERFLATAINERMINOUTPROV>" & CStr(mvarPalletLetterflatainerMinOutProv) & "</PALLETLETTERFLATAINERMINOUTPROV>" & _
		"<PALLETLETTERFLATAINERMAX>" & CStr(mvarPalletLetterflatainerMax) & "</PALLETLETTERFLATAINERMAX>" & _
		"<PALLETFLATTUBMININPROV>" & CStr(mvarPalletFlatTubMinInProv) & "</PALLETFLATTUBMININPROV>" & _
		"<PALLETFLATTUBMINOUTPROV>" & CStr(mvarPalletFlatTubMinOutProv) & "</PALLETFLATTUBMINOUTPROV>" & _
		"<PALLETFLATTUBMAX>" & CStr(mvarPalletFlatTubMax) & "</PALLETFLATTUBMAX>" & _
		"<MAILINGPLANID>" & mvarMailingPlanID & "</MAILINGPLANID>" & _
		"<SPLITLARGEBUNDLES>" & CStr(BooleanToInteger(mvarSplitLargeBundles)) & "</SPLITLARGEBUNDLES>")

		' HASIADDRESSSOMID is the only flag written with BooleanToYesNo; Load_Node still reads it
		' with GetAnyBoolean, like the other flags.
		output.Append("<HASIADDRESSSOMID>" & BooleanToYesNo(mvarhasIAddressSOMID) & "</HASIADDRESSSOMID>" & _
		"<MAILINGPLANFILE>" & modStandardUtils.URLEncode(mvarmailingPlanFile) & "</MAILINGPLANFILE>" & _
		"<CUSTOMER>" & modStandardUtils.URLEncode(mvarcustomerName) & "</CUSTOMER>" & _
		"<CONTRACTNUM>" & modStandardUtils.URLEncode(mvarContractNumber) & "</CONTRACTNUM>")

		' Margin offsets are Doubles formatted with CStr, so, as with the piece dimensions, the
		' current culture decides the decimal separator.
		output.Append("<CPCCUSTOMERNUMBER>" & modStandardUtils.URLEncode(mvarCPCCustomerNumber) & "</CPCCUSTOMERNUMBER>" & _
		"<CUSTOMTEXT>" & modStandardUtils.URLEncode(mvarCustomText) & "</CUSTOMTEXT>" & _
		"<CONTAINERTOPMARGINOFFSET>" & CStr(mvarContainerTopMarginOffset) & "</CONTAINERTOPMARGINOFFSET>" & _
		"<CONTAINERLEFTMARGINOFFSET>" & CStr(mvarContainerLeftMarginOffset) & "</CONTAINERLEFTMARGINOFFSET>")

		' column mappings
		output.Append("<COLUMNIADDRESSID>" & CStr(mvarcolumniaddressid) & "</COLUMNIADDRESSID>")
		output.Append("<COLUMNPC>" & CStr(mvarcolumnPC) & "</COLUMNPC>")
		output.Append("<COLUMNTHICKNESS>" & CStr(mvarcolumnThickness) & "</COLUMNTHICKNESS>")
		' From here on, the tag names are mixed case. Load_Node upper-cases each element name
		' before matching, so columnWeight reaches the COLUMNWEIGHT case.
		output.Append("<columnWeight>" & CStr(mvarcolumnWeight) & "</columnWeight>")
		output.Append("<columnBunType>" & CStr(mvarcolumnBunType) & "</columnBunType>")
		output.Append("<columnDMC>" & CStr(mvarcolumnDMC) & "</columnDMC>")
		output.Append("<columnListOrder>" & CStr(mvarcolumnListOrder) & "</columnListOrder>")
		output.Append("<columnOrderedPallet>" & CStr(mvarcolumnOrderedPallet) & "</columnOrderedPallet>")
		output.Append("<columnOrderedContainer>" & CStr(mvarcolumnOrderedContainer) & "</columnOrderedContainer>")
		output.Append("<columnOrderedBundle>" & CStr(mvarcolumnOrderedBundle) & "</columnOrderedBundle>")
		output.Append("<columnBagBun>" & CStr(mvarcolumnBagBun) & "</columnBagBun>")
		output.Append("<columnBreak>" & CStr(mvarcolumnBreak) & "</columnBreak>")
		output.Append("<columnOEL>" & CStr(mvarcolumnOEL) & "</columnOEL>")
		output.Append("<columnPiecePrice>" & CStr(mvarcolumnPiecePrice) & "</columnPiecePrice>")
		output.Append("<columnMechanized>" & CStr(mvarcolumnMechanized) & "</columnMechanized>")
		' Closes the single root element, which LoadXML later reaches as DocumentElement.
		output.Append("</CASORT>")
		Return output.ToString
	End Function

	''' <summary>
	''' Sets the fields that need something other than the language default. It runs from New, so
	''' any later property assignment or LoadXML call replaces these values.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		mvarBrickPile = False
		mvarAccessLevel3 = False
		mvarAccessLevel4 = False
		mvarAccessLevelResidue = False
		mvarRestructure = False
		mvarTenPCTMinPallet = False
		' UseRetiredPC, IncludeUncorrectable and IncludeQuestionable start True; along with
		' SpaceInPC and SplitLargeBundles, these are the only flags set True here.
		mvarUseRetiredPC = True
		mvarIncludeUncorrectable = True
		mvarIncludeQuestionable = True
		mvarUncodedAsResidue = False
		mvarAssumeUncodedAsCanadian = False
		mvarSpaceInPC = True
		' Default for STARS; ToXml writes it unchanged unless a setter or a loaded element
		' replaces it.
		mvarStars = 4001
		mvarSplitLargeBundles = True
		' The table names are private, with no property, no XML element and no Load_Node case, so
		' the values set here are the only ones they ever hold.
		mvarBundleTable = "BUNDLE"
		mvarTrayTable = "BAG"
		mvarPalletTable = "PALLET"
		' These strings start empty rather than Nothing.
		mvardatabaseName = ""
		mvarUserID = ""
		mvarPassword = ""
		mvarPort = ""
		mvarSplitName = ""
		mvarhasIAddressSOMID = False
		' Convert.ToInt16(1) stores 1 as a Short, the same as assigning 1 directly.
		mvarPalletPaperSize = Convert.ToInt16(1)
		mvarcustomerName = ""
		mvarContractNumber = ""
		mvarCPCCustomerNumber = ""
		mvarCustomText = ""
		mvarCustomerReference = ""
		mvarVariableThickness = False
		mvarTimeCommitted = False
		mvarTimeCommittedIfEligible = False
		' Pallet limits in MinInProv, MinOutProv, Max order: flat tubs 12, 18, 32 and
		' letterflatainers 24, 32, 64, so each minimum is below its maximum.
		mvarPalletFlatTubMinInProv = 12
		mvarPalletFlatTubMinOutProv = 18
		mvarPalletFlatTubMax = 32
		mvarPalletLetterflatainerMinInProv = 24
		mvarPalletLetterflatainerMinOutProv = 32
		mvarPalletLetterflatainerMax = 64
		' The Mono limits reuse the same minimums (12 and 18, 24 and 32) but have lower maximums,
		' 24 and 40; only the MONOPALLET... cases in Load_Node change them afterwards.
		mvarMonoFlatTubMinInProv = 12
		mvarMonoFlatTubMinOutProv = 18
		mvarMonoFlatTubMax = 24
		mvarMonoLetterflatainerMinInProv = 24
		mvarMonoLetterflatainerMinOutProv = 32
		mvarMonoLetterflatainerMax = 40

	End Sub

	''' <summary>
	''' Runs the default setup before returning, so a new instance already holds the defaults that
	''' LoadXML then overlays.
	''' </summary>
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub

	''' <summary>
	''' Each column property passes straight through to its field; values from XML come from
	''' COLUMN... elements parsed with GetAnyInteger.
	''' </summary>
	Public Property columniaddressid() As Integer
		Get
			columniaddressid = mvarcolumniaddressid
		End Get
		Set(ByVal Value As Integer)
			mvarcolumniaddressid = Value
		End Set
	End Property

	Public Property columnPC() As Integer
		Get
			columnPC = mvarcolumnPC
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnPC = Value
		End Set
	End Property

	Public Property columnThickness() As Integer
		Get
			columnThickness = mvarcolumnThickness
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnThickness = Value
		End Set
	End Property

	Public Property columnWeight() As Integer
		Get
			columnWeight = mvarcolumnWeight
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnWeight = Value
		End Set
	End Property

	Public Property columnBunType() As Integer
		Get
			columnBunType = mvarcolumnBunType
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnBunType = Value
		End Set
	End Property

	Public Property columnDMC() As Integer
		Get
			columnDMC = mvarcolumnDMC
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnDMC = Value
		End Set
	End Property

	Public Property columnListOrder() As Integer
		Get
			columnListOrder = mvarcolumnListOrder
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnListOrder = Value
		End Set
	End Property

	Public Property columnOrderedPallet() As Integer
		Get
			columnOrderedPallet = mvarcolumnOrderedPallet
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnOrderedPallet = Value
		End Set
	End Property

	Public Property columnOrderedBundle() As Integer
		Get
			columnOrderedBundle = mvarcolumnOrderedBundle
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnOrderedBundle = Value
		End Set
	End Property

	Public Property columnOrderedContainer() As Integer
		Get
			columnOrderedContainer = mvarcolumnOrderedContainer
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnOrderedContainer = Value
		End Set
	End Property

	Public Property columnBagBun() As Integer
		Get
			columnBagBun = mvarcolumnBagBun
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnBagBun = Value
		End Set
	End Property

	Public Property columnBreak() As Integer
		Get
			columnBreak = mvarcolumnBreak
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnBreak = Value
		End Set
	End Property

	Public Property columnOEL() As Integer
		Get
			columnOEL = mvarcolumnOEL
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnOEL = Value
		End Set
	End Property

	Public Property columnPiecePrice() As Integer
		Get
			columnPiecePrice = mvarcolumnPiecePrice
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnPiecePrice = Value
		End Set
	End Property

	Public Property columnMechanized() As Integer
		Get
			columnMechanized = mvarcolumnMechanized
		End Get
		Set(ByVal Value As Integer)
			mvarcolumnMechanized = Value
		End Set
	End Property

	Public Property UseUnverifiedOfficeOfDeposit() As Boolean
		Get
			UseUnverifiedOfficeOfDeposit = mvarUseUnverifiedOfficeOfDeposit
		End Get
		Set(ByVal Value As Boolean)
			mvarUseUnverifiedOfficeOfDeposit = Value
		End Set
	End Property

	''' <summary>
	''' The Pallet letterflatainer limits can be set from the plain PALLETLETTERFLATAINER... tags,
	''' or from the MONOPALLET... tags when Pallet is already 3002 during the load.
	''' </summary>
	Public Property PalletLetterflatainerMax() As Short
		Get
			PalletLetterflatainerMax = mvarPalletLetterflatainerMax
		End Get
		Set(ByVal Value As Short)
			mvarPalletLetterflatainerMax = Value
		End Set
	End Property

	Public Property PalletLetterflatainerMinInProv() As Short
		Get
			PalletLetterflatainerMinInProv = mvarPalletLetterflatainerMinInProv
		End Get
		Set(ByVal Value As Short)
			mvarPalletLetterflatainerMinInProv = Value
		End Set
	End Property

	Public Property PalletLetterflatainerMinOutProv() As Short
		Get
			PalletLetterflatainerMinOutProv = mvarPalletLetterflatainerMinOutProv
		End Get
		Set(ByVal Value As Short)
			mvarPalletLetterflatainerMinOutProv = Value
		End Set
	End Property

	''' <summary>
	''' Printer tray numbers are Short and are written next to the printer name and label file for
	''' the same level.
	''' </summary>
	Public Property BundleLabelPrinterTray() As Short
		Get
			BundleLabelPrinterTray = mvarBundleLabelPrinterTray
		End Get
		Set(ByVal Value As Short)
			mvarBundleLabelPrinterTray = Value
		End Set
	End Property

	Public Property BundleLabelPrinterName() As String
		Get
			BundleLabelPrinterName = mvarBundleLabelPrinterName
		End Get
		Set(ByVal Value As String)
			mvarBundleLabelPrinterName = Value
		End Set
	End Property

	Public Property PalletLabelPrinterTray() As Short
		Get
			PalletLabelPrinterTray = mvarPalletLabelPrinterTray
		End Get
		Set(ByVal Value As Short)
			mvarPalletLabelPrinterTray = Value
		End Set
	End Property

	Public Property PalletLabelPrinterName() As String
		Get
			PalletLabelPrinterName = mvarPalletLabelPrinterName
		End Get
		Set(ByVal Value As String)
			mvarPalletLabelPrinterName = Value
		End Set
	End Property

	Public Property ContainerLabelPrinterTray() As Short
		Get
			ContainerLabelPrinterTray = mvarContainerLabelPrinterTray
		End Get
		Set(ByVal Value As Short)
			mvarContainerLabelPrinterTray = Value
		End Set
	End Property

	Public Property ContainerLabelPrinterName() As String
		Get
			ContainerLabelPrinterName = mvarContainerLabelPrinterName
		End Get
		Set(ByVal Value As String)
			mvarContainerLabelPrinterName = Value
		End Set
	End Property

	Public Property MailingPlanFile() As String
		Get
			MailingPlanFile = mvarmailingPlanFile
		End Get
		Set(ByVal Value As String)
			mvarmailingPlanFile = Value
		End Set
	End Property

	Public Property hasIAddressSOMID() As Boolean
		Get
			hasIAddressSOMID = mvarhasIAddressSOMID
		End Get
		Set(ByVal Value As Boolean)
			mvarhasIAddressSOMID = Value
		End Set
	End Property

	Public Property SplitLargeBundles() As Boolean
		Get
			SplitLargeBundles = mvarSplitLargeBundles
		End Get
		Set(ByVal Value As Boolean)
			mvarSplitLargeBundles = Value
		End Set
	End Property

	Public Property InputFileName() As String
		Get
			InputFileName = mvarInputFileName
		End Get
		Set(ByVal Value As String)
			mvarInputFileName = Value
		End Set
	End Property

	''' <summary>
	''' The property name is upper case and the field is mvarjobName; both correspond to the JOBNAME
	''' element.
	''' </summary>
	Public Property JOBNAME() As String
		Get
			JOBNAME = mvarjobName
		End Get
		Set(ByVal Value As String)
			mvarjobName = Value
		End Set
	End Property

	Public Property PalletBreakString() As String
		Get
			PalletBreakString = mvarPalletBreakString
		End Get
		Set(ByVal Value As String)
			mvarPalletBreakString = Value
		End Set
	End Property

	Public Property CityBreakString() As String
		Get
			CityBreakString = mvarCityBreakString
		End Get
		Set(ByVal Value As String)
			mvarCityBreakString = Value
		End Set
	End Property

	Public Property ContainerBreakString() As String
		Get
			ContainerBreakString = mvarContainerBreakString
		End Get
		Set(ByVal Value As String)
			mvarContainerBreakString = Value
		End Set
	End Property

	Public Property BundleBreakString() As String
		Get
			BundleBreakString = mvarBundleBreakString
		End Get
		Set(ByVal Value As String)
			mvarBundleBreakString = Value
		End Set
	End Property

	Public Property BagBunWithBreaks() As Boolean
		Get
			BagBunWithBreaks = mvarBagBunWithBreaks
		End Get
		Set(ByVal Value As Boolean)
			mvarBagBunWithBreaks = Value
		End Set
	End Property

	Public Property OELFrontAndEnd() As Boolean
		Get
			OELFrontAndEnd = mvarOELFrontAndEnd
		End Get
		Set(ByVal Value As Boolean)
			mvarOELFrontAndEnd = Value
		End Set
	End Property

	''' <summary>
	''' The setter accepts the full Integer range, but a value loaded from XML is limited to what
	''' GetAnyShort returns.
	''' </summary>
	Public Property OELNumberOfStars() As Integer
		Get
			OELNumberOfStars = mvarOELNumberOfStars
		End Get
		Set(ByVal Value As Integer)
			mvarOELNumberOfStars = Value
		End Set
	End Property

	''' <summary>
	''' Defaults to 32. A PALLETFLATTUBMAX element can replace it, and so can MONOPALLETFLATTUBMAX
	''' when Pallet is 3002 at that point in the load.
	''' </summary>
	Public Property PalletFlatTubMax() As Short
		Get
			PalletFlatTubMax = mvarPalletFlatTubMax
		End Get
		Set(ByVal Value As Short)
			mvarPalletFlatTubMax = Value
		End Set
	End Property

	Public Property PalletFlatTubMinInProv() As Short
		Get
			PalletFlatTubMinInProv = mvarPalletFlatTubMinInProv
		End Get
		Set(ByVal Value As Short)
			mvarPalletFlatTubMinInProv = Value
		End Set
	End Property

	Public Property PalletFlatTubMinOutProv() As Short
		Get
			PalletFlatTubMinOutProv = mvarPalletFlatTubMinOutProv
		End Get
		Set(ByVal Value As Short)
			mvarPalletFlatTubMinOutProv = Value
		End Set
	End Property

	Public Property BrickPilePalletPiecesMinInProv() As Integer
		Get
			BrickPilePalletPiecesMinInProv = mvarBrickPilePalletPiecesMinInProv
		End Get
		Set(ByVal Value As Integer)
			mvarBrickPilePalletPiecesMinInProv = Value
		End Set
	End Property

	Public Property BrickPilePalletPiecesMinOutProv() As Integer
		Get
			BrickPilePalletPiecesMinOutProv = mvarBrickPilePalletPiecesMinOutProv
		End Get
		Set(ByVal Value As Integer)
			mvarBrickPilePalletPiecesMinOutProv = Value
		End Set
	End Property

	Public Property BrickPilePalletPiecesMax() As Integer
		Get
			BrickPilePalletPiecesMax = mvarBrickPilePalletPiecesMax
		End Get
		Set(ByVal Value As Integer)
			mvarBrickPilePalletPiecesMax = Value
		End Set
	End Property

	Public Property PalletWeightKgMax() As Short
		Get
			PalletWeightKgMax = mvarPalletWeightKgMax
		End Get
		Set(ByVal Value As Short)
			mvarPalletWeightKgMax = Value
		End Set
	End Property

	Public Property ContainerLabelsStackable() As Boolean
		Get
			ContainerLabelsStackable = mvarContainerLabelsStackable
		End Get
		Set(ByVal Value As Boolean)
			mvarContainerLabelsStackable = Value
		End Set
	End Property

	Public Property BundleLabelsStackable() As Boolean
		Get
			BundleLabelsStackable = mvarBundleLabelsStackable
		End Get
		Set(ByVal Value As Boolean)
			mvarBundleLabelsStackable = Value
		End Set
	End Property

	Public Property ContainerLabelsLegal() As Boolean
		Get
			ContainerLabelsLegal = mvarContainerLabelsLegal
		End Get
		Set(ByVal Value As Boolean)
			mvarContainerLabelsLegal = Value
		End Set
	End Property

	Public Property ContainerLabelsLandscape() As Boolean
		Get
			ContainerLabelsLandscape = mvarContainerLabelsLandscape
		End Get
		Set(ByVal Value As Boolean)
			mvarContainerLabelsLandscape = Value
		End Set
	End Property

	Public Property timeCommitted() As Boolean
		Get
			timeCommitted = mvarTimeCommitted
		End Get
		Set(ByVal Value As Boolean)
			mvarTimeCommitted = Value
		End Set
	End Property

	Public Property timeCommittedIfEligible() As Boolean
		Get
			timeCommittedIfEligible = mvarTimeCommittedIfEligible
		End Get
		Set(ByVal Value As Boolean)
			mvarTimeCommittedIfEligible = Value
		End Set
	End Property

	Public Property mailingPlanID() As String
		Get
			mailingPlanID = mvarMailingPlanID
		End Get
		Set(ByVal Value As String)
			mvarMailingPlanID = Value
		End Set
	End Property

	Public Property BundleLabelFile() As String
		Get
			BundleLabelFile = mvarBundleLabelFile
		End Get
		Set(ByVal Value As String)
			mvarBundleLabelFile = Value
		End Set
	End Property

	Public Property ContainerLabelFile() As String
		Get
			ContainerLabelFile = mvarContainerLabelFile
		End Get
		Set(ByVal Value As String)
			mvarContainerLabelFile = Value
		End Set
	End Property

	Public Property PalletLabelFile() As String
		Get
			PalletLabelFile = mvarPalletLabelFile
		End Get
		Set(ByVal Value As String)
			mvarPalletLabelFile = Value
		End Set
	End Property

	Public Property Restructure() As Boolean
		Get
			Restructure = mvarRestructure
		End Get
		Set(ByVal Value As Boolean)
			mvarRestructure = Value
		End Set
	End Property

	Public Property containerTopMarginOffset() As Double
		Get
			containerTopMarginOffset = mvarContainerTopMarginOffset
		End Get
		Set(ByVal Value As Double)
			mvarContainerTopMarginOffset = Value
		End Set
	End Property

	Public Property containerLeftMarginOffset() As Double
		Get
			containerLeftMarginOffset = mvarContainerLeftMarginOffset
		End Get
		Set(ByVal Value As Double)
			mvarContainerLeftMarginOffset = Value
		End Set
	End Property

	Public Property variableThickness() As Boolean
		Get
			variableThickness = mvarVariableThickness
		End Get
		Set(ByVal Value As Boolean)
			mvarVariableThickness = Value
		End Set
	End Property

	Public Property pieceThickness() As Double
		Get
			pieceThickness = mvarPieceThickness
		End Get
		Set(ByVal Value As Double)
			mvarPieceThickness = Value
		End Set
	End Property

	Public Property pieceHeight() As Double
		Get
			pieceHeight = mvarPieceHeight
		End Get
		Set(ByVal Value As Double)
			mvarPieceHeight = Value
		End Set
	End Property

	Public Property pieceLength() As Double
		Get
			pieceLength = mvarPieceLength
		End Get
		Set(ByVal Value As Double)
			mvarPieceLength = Value
		End Set
	End Property

	Public Property MaxPalletWeightGrams() As Integer
		Get
			MaxPalletWeightGrams = mvarMaxPalletWeightGrams
		End Get
		Set(ByVal Value As Integer)
			mvarMaxPalletWeightGrams = Value
		End Set
	End Property

	''' <summary>
	''' Filled by either CITYOFDEPOSIT or CITYOFDEPOST, whichever comes later in the XML.
	''' </summary>
	Public Property CityOfDeposit() As String
		Get
			CityOfDeposit = mvarCityOfDeposit
		End Get
		Set(ByVal Value As String)
			mvarCityOfDeposit = Value
		End Set
	End Property

	Public Property ProvinceOfDeposit() As String
		Get
			ProvinceOfDeposit = mvarProvinceOfDeposit
		End Get
		Set(ByVal Value As String)
			mvarProvinceOfDeposit = Value
		End Set
	End Property

	Public Property PCOfDeposit() As String
		Get
			PCOfDeposit = mvarPCOfDeposit
		End Get
		Set(ByVal Value As String)
			mvarPCOfDeposit = Value
		End Set
	End Property

	Public Property SiteNumberOfDeposit() As String
		Get
			SiteNumberOfDeposit = mvarSiteNumberOfDeposit
		End Get
		Set(ByVal Value As String)
			mvarSiteNumberOfDeposit = Value
		End Set
	End Property

	Public Property MaxContainerWeightGrams() As Double
		Get
			MaxContainerWeightGrams = mvarMaxContainerWeightGrams
		End Get
		Set(ByVal Value As Double)
			mvarMaxContainerWeightGrams = Value
		End Set
	End Property

	Public Property PieceWeightGrams() As Decimal
		Get
			PieceWeightGrams = mvarPieceWeightGrams
		End Get
		Set(ByVal Value As Decimal)
			mvarPieceWeightGrams = Value
		End Set
	End Property

	''' <summary>
	''' Setting this before LoadXML decides where MONOPALLET... elements land, unless the XML
	''' contains a PALLET element ahead of them.
	''' </summary>
	Public Property Pallet() As Short
		Get
			Pallet = mvarPallet
		End Get
		Set(ByVal Value As Short)
			mvarPallet = Value
		End Set
	End Property

	Public Property UncodedAsMachineable() As Boolean
		Get
			UncodedAsMachineable = mvarUncodedAsMachineable
		End Get
		Set(ByVal Value As Boolean)
			mvarUncodedAsMachineable = Value
		End Set
	End Property

	Public Property brickPile() As Boolean
		Get
			brickPile = mvarBrickPile
		End Get
		Set(ByVal Value As Boolean)
			mvarBrickPile = Value
		End Set
	End Property

	Public Property AccessLevel3() As Boolean
		Get
			AccessLevel3 = mvarAccessLevel3
		End Get
		Set(ByVal Value As Boolean)
			mvarAccessLevel3 = Value
		End Set
	End Property

	Public Property AccessLevel4() As Boolean
		Get
			AccessLevel4 = mvarAccessLevel4
		End Get
		Set(ByVal Value As Boolean)
			mvarAccessLevel4 = Value
		End Set
	End Property

	Public Property AccessLevelResidue() As Boolean
		Get
			AccessLevelResidue = mvarAccessLevelResidue
		End Get
		Set(ByVal Value As Boolean)
			mvarAccessLevelResidue = Value
		End Set
	End Property

	Public Property TenPCTMinPallet() As Boolean
		Get
			TenPCTMinPallet = mvarTenPCTMinPallet
		End Get
		Set(ByVal Value As Boolean)
			mvarTenPCTMinPallet = Value
		End Set
	End Property

	Public Property Stars() As Short
		Get
			Stars = mvarStars
		End Get
		Set(ByVal Value As Short)
			mvarStars = Value
		End Set
	End Property

	Public Property ContainerTypeID() As Short
		Get
			ContainerTypeID = mvarContainerTypeID
		End Get
		Set(ByVal Value As Short)
			mvarContainerTypeID = Value
		End Set
	End Property

	Public Property mailSize() As Short
		Get
			mailSize = mvarMailSize
		End Get
		Set(ByVal Value As Short)
			mvarMailSize = Value
		End Set
	End Property

	Public Property mailType() As Short
		Get
			mailType = mvarMailType
		End Get
		Set(ByVal Value As Short)
			mvarMailType = Value
		End Set
	End Property

	Public Property DMDPath() As String
		Get
			DMDPath = mvarDMDPath
		End Get
		Set(ByVal Value As String)
			mvarDMDPath = Value
		End Set
	End Property

	Public Property PJFFile() As String
		Get
			PJFFile = mvarPJFFile
		End Get
		Set(ByVal Value As String)
			mvarPJFFile = Value
		End Set
	End Property

	''' <summary>
	''' Reads and writes mvarFSUFIle; the property and field names differ only in case.
	''' </summary>
	Public Property FSUFile() As String
		Get
			FSUFile = mvarFSUFIle
		End Get
		Set(ByVal Value As String)
			mvarFSUFIle = Value
		End Set
	End Property

	Public Property SQLDumpFile() As String
		Get
			Return mvarSQLDumpFile
		End Get
		Set(ByVal Value As String)
			mvarSQLDumpFile = Value
		End Set
	End Property

	Public Property AddlistResultFile() As String
		Get
			Return mvarAddlistResultFile
		End Get
		Set(ByVal Value As String)
			mvarAddlistResultFile = Value
		End Set
	End Property

	''' <summary>
	''' Free text with no validation; see the field for how it is written and read back.
	''' </summary>
	Public Property mailingDate() As String
		Get
			mailingDate = mvarMailingDate
		End Get
		Set(ByVal Value As String)
			mvarMailingDate = Value
		End Set
	End Property

	Public Property MaxContainer() As Short
		Get
			MaxContainer = mvarMaxContainer
		End Get
		Set(ByVal Value As Short)
			mvarMaxContainer = Value
		End Set
	End Property

	Public Property MaxBundle() As Short
		Get
			MaxBundle = mvarMaxBundle
		End Get
		Set(ByVal Value As Short)
			mvarMaxBundle = Value
		End Set
	End Property

	Public Property UseRetiredPC() As Boolean
		Get
			UseRetiredPC = mvarUseRetiredPC
		End Get
		Set(ByVal Value As Boolean)
			mvarUseRetiredPC = Value
		End Set
	End Property

	Public Property MachineableLabelsOnly() As Boolean
		Get
			MachineableLabelsOnly = mvarMachineableLabelsOnly
		End Get
		Set(ByVal Value As Boolean)
			mvarMachineableLabelsOnly = Value
		End Set
	End Property

	Public Property MachineableLabelsOnlyFillPage() As Boolean
		Get
			MachineableLabelsOnlyFillPage = mvarMachineableLabelsOnlyFillPage
		End Get
		Set(ByVal Value As Boolean)
			mvarMachineableLabelsOnlyFillPage = Value
		End Set
	End Property

	Public Property MachineableLabelsOnlyNumberOfContainers() As Short
		Get
			MachineableLabelsOnlyNumberOfContainers = mvarMachineableLabelsOnlyNumberOfContainers
		End Get
		Set(ByVal Value As Short)
			mvarMachineableLabelsOnlyNumberOfContainers = Value
		End Set
	End Property

	Public Property MachineableLabelsOnlyNumberOfPallets() As Short
		Get
			MachineableLabelsOnlyNumberOfPallets = mvarMachineableLabelsOnlyNumberOfPallets
		End Get
		Set(ByVal Value As Short)
			mvarMachineableLabelsOnlyNumberOfPallets = Value
		End Set
	End Property

	Public Property IncludeUncorrectable() As Boolean
		Get
			IncludeUncorrectable = mvarIncludeUncorrectable
		End Get
		Set(ByVal Value As Boolean)
			mvarIncludeUncorrectable = Value
		End Set
	End Property

	Public Property IncludeQuestionable() As Boolean
		Get
			IncludeQuestionable = mvarIncludeQuestionable
		End Get
		Set(ByVal Value As Boolean)
			mvarIncludeQuestionable = Value
		End Set
	End Property

	Public Property UncodedAsResidue() As Boolean
		Get
			UncodedAsResidue = mvarUncodedAsResidue
		End Get
		Set(ByVal Value As Boolean)
			mvarUncodedAsResidue = Value
		End Set
	End Property

	Public Property AssumeUncodedAsCanadian() As Boolean
		Get
			AssumeUncodedAsCanadian = mvarAssumeUncodedAsCanadian
		End Get
		Set(ByVal Value As Boolean)
			mvarAssumeUncodedAsCanadian = Value
		End Set
	End Property

	Public Property PalletPaperSize() As Short
		Get
			PalletPaperSize = mvarPalletPaperSize
		End Get
		Set(ByVal Value As Short)
			mvarPalletPaperSize = Value
		End Set
	End Property

	Public Property CustomerName() As String
		Get
			CustomerName = mvarcustomerName
		End Get
		Set(ByVal Value As String)
			mvarcustomerName = Value
		End Set
	End Property

	Public Property ContractNumber() As String
		Get
			ContractNumber = mvarContractNumber
		End Get
		Set(ByVal Value As String)
			mvarContractNumber = Value
		End Set
	End Property

	Public Property CPCCustomerNumber() As String
		Get
			CPCCustomerNumber = mvarCPCCustomerNumber
		End Get
		Set(ByVal Value As String)
			mvarCPCCustomerNumber = Value
		End Set
	End Property

	Public Property CustomText() As String
		Get
			CustomText = mvarCustomText
		End Get
		Set(ByVal Value As String)
			mvarCustomText = Value
		End Set
	End Property

	Public Property CAExportAllLabelsToMDB() As String
		Get
			CAExportAllLabelsToMDB = mvarCAExportAllLabelsToMDB
		End Get
		Set(ByVal Value As String)
			mvarCAExportAllLabelsToMDB = Value
		End Set
	End Property

	Public Property customerReference() As String
		Get
			customerReference = mvarCustomerReference
		End Get
		Set(ByVal Value As String)
			mvarCustomerReference = Value
		End Set
	End Property

	Public Property SpaceInPC() As Boolean
		Get
			SpaceInPC = mvarSpaceInPC
		End Get
		Set(ByVal Value As Boolean)
			mvarSpaceInPC = Value
		End Set
	End Property

	''' <summary>
	''' Returns False only when the text is not well-formed XML. Any other exception raised while
	''' walking the elements is not caught and reaches the caller, and fields assigned before it
	''' stay changed. The ByRef string is only read.
	''' </summary>
	Public Function LoadXML(ByRef xmlString As String) As Boolean
		Try
			' A new XmlDocument on each call; by default it drops insignificant whitespace, so
			' indentation between elements does not become child nodes.
			Dim submissionDocument As New Xml.XmlDocument
			' Look for the submissions
			submissionDocument.LoadXml(xmlString)
			' The root's name is never checked, so any root element works as long as its children
			' are settings elements.
			Dim root As Xml.XmlElement = submissionDocument.DocumentElement
			Examine_Node(root)
			' Reached only when the whole walk finished without throwing.
			LoadXML = True
		Catch ex As Xml.XmlException
			' A malformed or empty string fails inside LoadXml before Examine_Node runs, so in
			' that case no field has been changed.
			LoadXML = False
		End Try
	End Function


	''' <summary>
	''' Walks the tree depth first and flattens nesting: an element with more than one child node is
	''' treated as a group and descended into, and anything else goes to Load_Node as one setting.
	''' For example, in CASORT holding JOBNAME(A) and OPTS holding STARS(1) and PALLET(2), JOBNAME
	''' is loaded, OPTS is descended into, and STARS then PALLET are loaded in document order.
	''' </summary>
	Private Sub Examine_Node(ByRef parentNode As Xml.XmlElement)
		' The loop variable is typed XmlElement, so every child must be an element; a text,
		' comment or CDATA node directly under a group fails the cast with InvalidCastException.
		For Each childnode As Xml.XmlElement In parentNode.ChildNodes
			' A group with exactly one child fails this test and is passed whole to Load_Node:
			' OPTS holding only STARS reaches Load_Node as OPTS, hits Case Else, and STARS is
			' never loaded.
			If childnode.ChildNodes.Count > 1 Then
				Examine_Node(childnode)
			Else
				' Leaves include empty elements with no children as well as elements holding a
				' single text node.
				Load_Node(childnode)
			End If
		Next
	End Sub

	''' <summary>
	''' Maps one leaf element onto one field by its upper-cased name. A later element with the same
	''' name, or with an alternative name for the same field, overwrites the earlier value, so the
	''' last occurrence in the document wins.
	''' </summary>
	Private Sub Load_Node(ByRef node As Xml.XmlElement)
		' value is the URL-decoded text used by the string cases. The numeric and flag cases (all
		' but BAGBUNWITHBREAKS) ignore it and parse node.InnerText directly, so their text must be
		' unencoded, as ToXml produces it with CStr.
		Dim value As String = ""
		' Blank or whitespace-only text skips URLDecode and leaves value empty, so a blank string
		' element stores an empty string rather than Nothing.
		If Not String.IsNullOrWhiteSpace(node.InnerText) Then
			value = modStandardUtils.URLDecode(node.InnerText)
		End If

		' ToUpper and Option Compare Text each make this match ignore case, so ToXml's mixed-case
		' column tags reach their upper-case cases.
		Select Case node.Name.ToUpper
			Case "PJFFILE"
				mvarPJFFile = value
			Case "FSUFILE"
				mvarFSUFIle = value
			Case "SQLDUMPFILE"
				mvarSQLDumpFile = value
			Case "ADDLISTRESULTFILE"
				mvarAddlistResultFile = value

			Case "JOBNAME"
				mvarjobName = value
			Case "INPUTFILENAME"
				mvarInputFileName = value
			Case "MAILINGDATE"
				mvarMailingDate = value
			Case "DMDPATH"
				mvarDMDPath = value
			Case "PCOFDEPOSIT"
				mvarPCOfDeposit = value
			' CITYOFDEPOST and PROVINCEOFDEPOST are alternative spellings. The CITYOFDEPOSIT and
			' PROVINCEOFDEPOSIT cases further down, which match what ToXml writes, set the same
			' two fields.
			Case "CITYOFDEPOST"
				mvarCityOfDeposit = value
			Case "PROVINCEOFDEPOST"
				mvarProvinceOfDeposit = value
			Case "MAILTYPE"
				' Short fields parse the raw text with GetAnyShort, and the Decimal, Double and
				' Integer fields below use the matching GetAny... helper; each call passes -1 or
				' -1.0 as its second argument.
				mvarMailType = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "MAILSIZE"
				mvarMailSize = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "MACHINEABLE_LABELS_ONLY"
				mvarMachineableLabelsOnly = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS"
				mvarMachineableLabelsOnlyNumberOfContainers = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS"
				mvarMachineableLabelsOnlyNumberOfPallets = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "MACHINEABLE_LABELS_ONLY_FILL_PAGE"
				mvarMachineableLabelsOnlyFillPage = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "UNCODEDASMACHINEABLE"
				mvarUncodedAsMachineable = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "MAXBUNDLE"
				mvarMaxBundle = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "MAXCONTAINER"
				mvarMaxContainer = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "CONTAINERTYPE"
				mvarContainerTypeID = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "PALLET"
				mvarPallet = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "STARS"
				mvarStars = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "PIECEWEIGHTGRAMS"
				mvarPieceWeightGrams = modStandardUtils.GetAnyDecimal(node.InnerText, -1.0)
			Case "PIECELENGTH"
				mvarPieceLength = modStandardUtils.GetAnyDouble(node.InnerText, -1.0)
			Case "PIECEHEIGHT"
				mvarPieceHeight = modStandardUtils.GetAnyDouble(node.InnerText, -1.0)
			Case "PIECETHICKNESS"
				mvarPieceThickness = modStandardUtils.GetAnyDouble(node.InnerText, -1.0)
			' Two element names feed the same field; whichever appears later in the document sets
			' it.
			Case "VARIABLETHICKNESS", "CA_VARIABLETHICKNESS"
				mvarVariableThickness = modStandardUtils.GetAnyBoolean(node.InnerText)

			' The WIEGHT spellings are accepted beside the standard ones. ToXml writes
			' MAXCONTAINERWIEGHTGRAMS but MAXPALLETWEIGHTGRAMS, so its own output reloads through
			' the second name for containers and the first for pallets.
			Case "MAXCONTAINERWEIGHTGRAMS", "MAXCONTAINERWIEGHTGRAMS"
				mvarMaxContainerWeightGrams = modStandardUtils.GetAnyDouble(node.InnerText, -1.0)
			Case "MAXPALLETWEIGHTGRAMS", "MAXPALLETWIEGHTGRAMS"
				mvarMaxPalletWeightGrams = modStandardUtils.GetAnyInteger(node.InnerText, -1)

			Case "BRICKPILE"
				mvarBrickPile = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "ACCESSLEVEL3"
				mvarAccessLevel3 = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "ACCESSLEVEL4"
				mvarAccessLevel4 = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "ACCESSLEVELRESIDUE"
				mvarAccessLevelResidue = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "TENPCTMINPALLET"
				mvarTenPCTMinPallet = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "USERETIREDPC"
				mvarUseRetiredPC = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "INCLUDEUNCORRECTABLE"
				mvarIncludeUncorrectable = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "INCLUDEQUESTIONABLE"
				mvarIncludeQuestionable = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "UNCODEDASRESIDUE"
				mvarUncodedAsResidue = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "ASSUMEUNCODEDASCANADIAN"
				mvarAssumeUncodedAsCanadian = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "SPACEINPC"
				mvarSpaceInPC = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "RESTRUCTURE"
				mvarRestructure = modStandardUtils.GetAnyBoolean(node.InnerText)

			Case "CITYOFDEPOSIT"
				mvarCityOfDeposit = value
			Case "PROVINCEOFDEPOSIT"
				mvarProvinceOfDeposit = value

			Case "OELNUMSTARS"
				' OELNUMSTARS is parsed as a Short and widened into the Integer field.
				mvarOELNumberOfStars = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "TIMECOMMITTED"
				mvarTimeCommitted = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "TIMECOMMITTEDIFELIGIBLE"
				mvarTimeCommittedIfEligible = modStandardUtils.GetAnyBoolean(node.InnerText)

			Case "PALLETLABELFILE"
				mvarPalletLabelFile = value
			Case "PALLETLABELPRINTERNAME"
				mvarPalletLabelPrinterName = value
			Case "PALLETLABELPRINTERTRAY"
				mvarPalletLabelPrinterTray = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "PALLETPAPERSIZE"
				mvarPalletPaperSize = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "CONTAINERLABELFILE"
				mvarContainerLabelFile = value
			Case "CONTAINERLABELPRINTERNAME"
				mvarContainerLabelPrinterName = value
			Case "CONTAINERLABELPRINTERTRAY"
				mvarContainerLabelPrinterTray = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "CONTAINERLABELSSTACKABLE"
				mvarContainerLabelsStackable = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "CONTAINERLABELSLEGAL"
				mvarContainerLabelsLegal = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "CONTAINERLABELSLANDSCAPE"
				mvarContainerLabelsLandscape = modStandardUtils.GetAnyBoolean(node.InnerText)

			Case "BUNDLELABELFILE"
				mvarBundleLabelFile = value
			Case "BUNDLELABELPRINTERNAME"
				mvarBundleLabelPrinterName = value
			Case "BUNDLELABELPRINTERTRAY"
				mvarBundleLabelPrinterTray = modStandardUtils.GetAnyShort(node.InnerText, -1)
			Case "BUNDLELABELSSTACKABLE"
				mvarBundleLabelsStackable = modStandardUtils.GetAnyBoolean(node.InnerText)

			Case "OELFRONTANDEND"
				mvarOELFrontAndEnd = modStandardUtils.GetAnyBoolean(node.InnerText)

			Case "BAGBUNWITHBREAKS"
				' Unlike the other flags, this one is parsed from the decoded value, which is
				' empty when the element text is blank.
				mvarBagBunWithBreaks = modStandardUtils.GetAnyBoolean(value)
			Case "BUNDLEBREAKSTRING"
				mvarBundleBreakString = value
			Case "CONTAINERBREAKSTRING"
				mvarContainerBreakString = value
			Case "PALLETBREAKSTRING"
				mvarPalletBreakString = value
			Case "CITYBREAKSTRING"
				mvarCityBreakString = value

			Case "PALLETWEIGHTKGMAX"
				mvarPalletWeightKgMax = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "BRICKPILEPALLETPIECESMAX"
				mvarBrickPilePalletPiecesMax = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "BRICKPILEPALLETPIECESMININPROV"
				mvarBrickPilePalletPiecesMinInProv = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "BRICKPILEPALLETPIECESMINOUTPROV"
				mvarBrickPilePalletPiecesMinOutProv = modStandardUtils.GetAnyInteger(node.InnerText, -1)

			' MONOPALLET... tags are routed by the current mvarPallet. For example, if a PALLET
			' element that parses to 3002 comes first, a later MONOPALLETFLATTUBMAX of 40 sets
			' PalletFlatTubMax to 40. If MONOPALLETFLATTUBMAX comes first on a fresh instance,
			' Pallet is still 0 and the 40 goes to the mono field instead.
			Case "MONOPALLETLETTERFLATAINERMININPROV"
				If mvarPallet = 3002 Then
					mvarPalletLetterflatainerMinInProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				Else
					mvarMonoLetterflatainerMinInProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				End If

			Case "MONOPALLETLETTERFLATAINERMINOUTPROV"
				If mvarPallet = 3002 Then
					mvarPalletLetterflatainerMinOutProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				Else
					mvarMonoLetterflatainerMinOutProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				End If

			Case "MONOPALLETLETTERFLATAINERMAX"
				If mvarPallet = 3002 Then
					mvarPalletLetterflatainerMax = modStandardUtils.GetAnyShort(node.InnerText, -1)
				Else
					mvarMonoLetterflatainerMax = modStandardUtils.GetAnyShort(node.InnerText, -1)
				End If

			Case "MONOPALLETFLATTUBMININPROV"
				If mvarPallet = 3002 Then
					mvarPalletFlatTubMinInProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				Else
					mvarMonoFlatTubMinInProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				End If

			Case "MONOPALLETFLATTUBMINOUTPROV"
				If mvarPallet = 3002 Then
					mvarPalletFlatTubMinOutProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				Else
					mvarMonoFlatTubMinOutProv = modStandardUtils.GetAnyShort(node.InnerText, -1)
				End If

			Case "MONOPALLETFLATTUBMAX"
				If mvarPallet = 3002 Then
					mvarPalletFlatTubMax = modStandardUtils.GetAnyShort(node.InnerText, -1)
				Else
					mvarMonoFlatTubMax = modStandardUtils.GetAnyShort(node.InnerText, -1)
				End If

			' specify versions last so they don't clobber any others
			Case "PALLETLETTERFLATAINERMININPROV"
				' These plain tags always set the Pallet... fields whatever Pallet holds. If the
				' document also has the matching MONOPALLET... tag with Pallet at 3002, the later
				' of the two in document order sets the field.
				mvarPalletLetterflatainerMinInProv = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "PALLETLETTERFLATAINERMINOUTPROV"
				mvarPalletLetterflatainerMinOutProv = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "PALLETLETTERFLATAINERMAX"
				mvarPalletLetterflatainerMax = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "PALLETFLATTUBMININPROV"
				mvarPalletFlatTubMinInProv = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "PALLETFLATTUBMINOUTPROV"
				mvarPalletFlatTubMinOutProv = modStandardUtils.GetAnyShort(node.InnerText, -1)

			Case "PALLETFLATTUBMAX"
				mvarPalletFlatTubMax = modStandardUtils.GetAnyShort(node.InnerText, -1)


			' MAILINGPLANID and MAILINGDATE are both stored from the URL-decoded value, even
			' though ToXml writes them without encoding.
			Case "MAILINGPLANID"
				mvarMailingPlanID = value
			Case "SPLITLARGEBUNDLES"
				mvarSplitLargeBundles = modStandardUtils.GetAnyBoolean(node.InnerText)

			Case "MAILINGPLANFILE"
				mvarmailingPlanFile = value
			Case "HASIADDRESSSOMID"
				mvarhasIAddressSOMID = modStandardUtils.GetAnyBoolean(node.InnerText)
			Case "CUSTOMER"
				mvarcustomerName = value
			Case "CONTRACTNUM"
				mvarContractNumber = value

			Case "CPCCUSTOMERNUMBER"
				mvarCPCCustomerNumber = value
			Case "CUSTOMTEXT"
				mvarCustomText = value
			Case "CUSTOMERREFERENCE"
				mvarCustomerReference = value

			' Margin offsets parse the raw text with GetAnyDouble; in XML produced by ToXml, that
			' text came from CStr.
			Case "CONTAINERTOPMARGINOFFSET"
				mvarContainerTopMarginOffset = modStandardUtils.GetAnyDouble(node.InnerText, -1.0)
			Case "CONTAINERLEFTMARGINOFFSET"
				mvarContainerLeftMarginOffset = modStandardUtils.GetAnyDouble(node.InnerText, -1.0)

			' Column settings are parsed as Integer; the mixed-case tag names ToXml writes already
			' match because the name was upper-cased.
			Case "COLUMNIADDRESSID"
				mvarcolumniaddressid = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNPC"
				mvarcolumnPC = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNTHICKNESS"
				mvarcolumnThickness = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNWEIGHT"
				mvarcolumnWeight = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNBUNTYPE"
				mvarcolumnBunType = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNDMC"
				mvarcolumnDMC = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNLISTORDER"
				mvarcolumnListOrder = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNORDEREDPALLET"
				mvarcolumnOrderedPallet = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNORDEREDCONTAINER"
				mvarcolumnOrderedContainer = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNORDEREDBUNDLE"
				mvarcolumnOrderedBundle = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNBAGBUN"
				mvarcolumnBagBun = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNBREAK"
				mvarcolumnBreak = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNOEL"
				mvarcolumnOEL = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNPIECEPRICE"
				mvarcolumnPiecePrice = modStandardUtils.GetAnyInteger(node.InnerText, -1)
			Case "COLUMNMECHANIZED"
				mvarcolumnMechanized = modStandardUtils.GetAnyInteger(node.InnerText, -1)

			' Any name without a case, including a group element that held only one child, shows a
			' modal box built from Lt and Le text. Loading continues with the next element once it
			' is dismissed, so each unknown element produces its own box.
			Case Else
				MsgBox(node.Name & " " & Lt("not specified in CASortDetails Load_Node code.") & Environment.NewLine & _
				Lt("Your sort component may be out of date.") & _
				Le("IADD:2106"), MsgBoxStyle.OkOnly, Lt("Warning"))
		End Select
	End Sub
	''' <summary>
	''' Returns True when the first character is Y, and under Option Compare Text that comparison
	''' already ignores case. An empty string gives an empty Left result and therefore False, and
	''' the ByRef argument is only read.
	''' </summary>
	Function yesToBoolean(ByRef value As String) As Boolean
		If Left(value, 1) = "Y" Or Left(value, 1) = "y" Then
			yesToBoolean = True
		Else
			yesToBoolean = False
		End If
	End Function


End Class
