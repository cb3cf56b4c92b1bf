' Holds every option of a sort job (file paths, piece size and weight, bundle, container and
' pallet limits, office of deposit, label printing, break strings and input column positions) in
' private fields behind plain get/set properties, and converts them to and from a flat XML string.
' ToXml writes one element per option inside a CASORT root. LoadXML parses such a string and walks
' it with examine_Node, which hands each leaf element to load_Node to set the matching field. The
' constructor sets the defaults first, so any element missing from the XML keeps its default
' value.
Imports System.Text
Imports System.Xml
Imports jobWiz.modInternationalization

Friend Class CASortDetails
    ''' <summary>
    ''' Every file path below is written by ToXml through URLEncode and restored by load_Node
    ''' through URLDecode, so these two calls must stay paired for a saved job to reload unchanged.
    ''' </summary>
    Private mvarPJFFile As String 'local copy
    Private mvarFSUFIle As String 'local copy
    Private mvarSQLDumpFile As String
    Private mvarAddlistResultFile As String
    ''' <summary>
    ''' Starts as True in Class_Initialize. A SPACEINPC element replaces it, and unusable text there
    ''' falls back to False.
    ''' </summary>
    Private mvarSpaceInPC As Boolean
    Private mvarUseRetiredPC As Boolean 'local copy
    Private mvarIncludeUncorrectable As Boolean 'local copy
    Private mvarIncludeQuestionable As Boolean 'local copy
    Private mvarUncodedAsResidue As Boolean 'local copy
    Private mvarAssumeUncodedAsCanadian As Boolean 'local copy
    ''' <summary>
    ''' Short limits like this one are read back through GetAnyShort, with -1 passed as the fallback
    ''' for text that cannot be used.
    ''' </summary>
    Private mvarMaxBundle As Short 'local copy
    Private mvarMaxContainer As Short 'local copy
    Private mvarMailingDate As String 'local copy
    Private mvarDMDPath As String 'local copy
    Private mvarMailType As Short
    Private mvarMailSize As Short
    Private mvarMachineableLabelsOnly As Boolean 'local copy
    Private mvarMachineableLabelsOnlyFillPage As Boolean 'local copy
    Private mvarMachineableLabelsOnlyNumberOfContainers As Short 'local copy
    Private mvarMachineableLabelsOnlyNumberOfPallets As Short 'local copy
    Private mvarUncodedAsMachineable As Boolean 'local copy
    Private mvarContainerTypeID As Short
    ''' <summary>
    ''' Starts at 4001 from Class_Initialize and keeps that value unless a STARS element is loaded.
    ''' </summary>
    Private mvarStars As Short
    ''' <summary>
    ''' Besides being a stored option, this value steers load_Node. When it equals 3002, the
    ''' MONOPALLET* limit elements are stored in the Pallet* fields instead of the Mono* fields, so
    ''' it must already be loaded when those elements are read.
    ''' </summary>
    Private mvarPallet As Short
    Private mvarBrickPile As Boolean
    Private mvarAccessLevel3 As Boolean 'Not yet implemented for OS
    Private mvarAccessLevel4 As Boolean 'Not yet implemented for OS
    Private mvarAccessLevelResidue As Boolean 'Not yet implemented for OS
    Private mvarTenPCTMinPallet As Boolean
    ''' <summary>
    ''' Kept as Double and written under the tag MAXCONTAINERWIEGHTGRAMS. load_Node accepts both
    ''' that spelling and MAXCONTAINERWEIGHTGRAMS.
    ''' </summary>
    Private mvarMaxContainerWeightGrams As Double
    Private mvarCityOfDeposit As String
    Private mvarProvinceOfDeposit As String
    Private mvarPCOfDeposit As String
    Private mvarSiteNumberOfDeposit As String 'Not yet implemented for OS
    ''' <summary>
    ''' Integer grams, unlike the Double container limit. load_Node accepts both
    ''' MAXPALLETWEIGHTGRAMS and MAXPALLETWIEGHTGRAMS for it.
    ''' </summary>
    Private mvarMaxPalletWeightGrams As Integer
    ''' <summary>
    ''' The only Decimal option, parsed back with GetAnyDecimal.
    ''' </summary>
    Private mvarPieceWeightGrams As Decimal
    Private mvarPieceLength As Double
    Private mvarPieceHeight As Double
    Private mvarPieceThickness As Double
    Private mvarVariableThickness As Boolean 'local copy
    Private mvarRestructure As Boolean
    Private mvarContainerLabelFile As String
    Private mvarBundleLabelFile As String
    Private mvarPalletLabelFile As String
    Private mvarPalletPaperSize As Short
    Private mvarMailingPlanID As String
    Private mvarTimeCommitted As Boolean 'local copy
    Private mvarTimeCommittedIfEligible As Boolean 'local copy
    Private mvarContainerLabelsStackable As Boolean
    Private mvarContainerLabelsLegal As Boolean
    Private mvarContainerLabelsLandscape As Boolean 'Not yet implemented for OS
    Private mvarBundleLabelsStackable As Boolean
    ''' <summary>
    ''' Kilogram limit kept as a Short, separate from the gram-based MaxPalletWeightGrams. Each of
    ''' the two has its own XML element.
    ''' </summary>
    Private mvarPalletWeightKgMax As Short

    ''' <summary>
    ''' Set either by their own PALLETFLATTUB* elements or, when Pallet is 3002, by the
    ''' MONOPALLETFLATTUB* elements, so the value left after loading depends on element order.
    ''' </summary>
    Private mvarPalletFlatTubMinInProv As Short
    Private mvarPalletFlatTubMinOutProv As Short
    Private mvarPalletFlatTubMax As Short

    ''' <summary>
    ''' Declared as Integer, but load_Node parses it with GetAnyShort.
    ''' </summary>
    Private mvarOELNumberOfStars As Integer
    Private mvarOELFrontAndEnd As Boolean
    Private mvarBagBunWithBreaks As Boolean
    ''' <summary>
    ''' The break strings are free text. ToXml URL-encodes them, and load_Node decodes them or
    ''' resets them to an empty string when the element is empty or holds only whitespace.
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
    ''' <summary>
    ''' Unlike the other flags, ToXml writes this one through BooleanToYesNo instead of
    ''' BooleanToInteger. load_Node still reads it back with GetAnyBoolean.
    ''' </summary>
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
    ''' Like the flat tub limits above, these can be set by their own PALLETLETTERFLATAINER*
    ''' elements or by MONOPALLETLETTERFLATAINER* elements when Pallet is 3002.
    ''' </summary>
    Private mvarPalletLetterflatainerMinInProv As Short
    Private mvarPalletLetterflatainerMinOutProv As Short
    Private mvarPalletLetterflatainerMax As Short

    ''' <summary>
    ''' Have defaults in Class_Initialize and are set from MONOPALLET* elements only when Pallet is
    ''' not 3002. This class exposes no property for them.
    ''' </summary>
    Private mvarMonoFlatTubMinInProv As Short
    Private mvarMonoFlatTubMinOutProv As Short
    Private mvarMonoFlatTubMax As Short
    Private mvarMonoLetterflatainerMinInProv As Short
    Private mvarMonoLetterflatainerMinOutProv As Short
    Private mvarMonoLetterflatainerMax As Short

    ''' <summary>
    ''' Class_Initialize gives these no default, so they stay at the Integer default of 0 until
    ''' BRICKPILEPALLETPIECES* elements are loaded.
    ''' </summary>
    Private mvarBrickPilePalletPiecesMinInProv As Integer
    Private mvarBrickPilePalletPiecesMinOutProv As Integer
    Private mvarBrickPilePalletPiecesMax As Integer

    Private mvarUseUnverifiedOfficeOfDeposit As Boolean

    Private mvarCAExportAllLabelsToMDB As String


    ''' <summary>
    ''' Integer options for the input layout. Each is written as a COLUMN* element and read back
    ''' through GetAnyInteger with -1 as the fallback.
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
    ''' Set blocks written without a parameter list use the implicit value parameter of VB. They
    ''' behave the same as the ones that declare it, and every getter in this class returns its
    ''' field unchanged.
    ''' </summary>
    Public Property columniaddressid As Integer
        Get
            columniaddressid = mvarcolumniaddressid
        End Get
        Set
            mvarcolumniaddressid = value
        End Set
    End Property

    Public Property columnPC As Integer
        Get
            columnPC = mvarcolumnPC
        End Get
        Set(value As Integer)
            mvarcolumnPC = value
        End Set
    End Property

    Public Property columnThickness As Integer
        Get
            columnThickness = mvarcolumnThickness
        End Get
        Set
            mvarcolumnThickness = value
        End Set
    End Property

    Public Property columnWeight As Integer
        Get
            columnWeight = mvarcolumnWeight
        End Get
        Set
            mvarcolumnWeight = value
        End Set
    End Property

    Public Property columnBunType As Integer
        Get
            columnBunType = mvarcolumnBunType
        End Get
        Set
            mvarcolumnBunType = value
        End Set
    End Property

    Public Property columnDMC As Integer
        Get
            columnDMC = mvarcolumnDMC
        End Get
        Set
            mvarcolumnDMC = value
        End Set
    End Property

    Public Property columnListOrder As Integer
        Get
            columnListOrder = mvarcolumnListOrder
        End Get
        Set(value As Integer)
            mvarcolumnListOrder = value
        End Set
    End Property

    Public Property columnOrderedPallet As Integer
        Get
            columnOrderedPallet = mvarcolumnOrderedPallet
        End Get
        Set(value As Integer)
            mvarcolumnOrderedPallet = value
        End Set
    End Property

    Public Property columnOrderedBundle As Integer
        Get
            columnOrderedBundle = mvarcolumnOrderedBundle
        End Get
        Set(value As Integer)
            mvarcolumnOrderedBundle = value
        End Set
    End Property

    Public Property columnOrderedContainer As Integer
        Get
            columnOrderedContainer = mvarcolumnOrderedContainer
        End Get
        Set(value As Integer)
            mvarcolumnOrderedContainer = value
        End Set
    End Property

    Public Property columnBagBun As Integer
        Get
            columnBagBun = mvarcolumnBagBun
        End Get
        Set
            mvarcolumnBagBun = value
        End Set
    End Property

    Public Property columnBreak As Integer
        Get
            columnBreak = mvarcolumnBreak
        End Get
        Set
            mvarcolumnBreak = value
        End Set
    End Property

    Public Property columnOEL As Integer
        Get
            columnOEL = mvarcolumnOEL
        End Get
        Set
            mvarcolumnOEL = value
        End Set
    End Property

    Public Property columnPiecePrice As Integer
        Get
            columnPiecePrice = mvarcolumnPiecePrice
        End Get
        Set
            mvarcolumnPiecePrice = value
        End Set
    End Property

    Public Property columnMechanized As Integer
        Get
            columnMechanized = mvarcolumnMechanized
        End Get
        Set
            mvarcolumnMechanized = value
        End Set
    End Property

    ' In most cases, when Canada Post has more information available 
    ' to it in the PC file than that contained in the listed PC records,
    ' CPC's Address Correction location will use the more accurate information
    ' over that provided by the customer.  In these cases, the original (customer
    ' supplied) information will be OUTPUT on the FSU file, and the more
    ' accurate information will be output on any labels that are generated.
    ' If the UseUnverifiedOfficeOfDeposit option is checked in the sort
    ' options, this allows the labels to keep the customers original information.
    Public Property UseUnverifiedOfficeOfDeposit As Boolean
        Get
            UseUnverifiedOfficeOfDeposit = mvarUseUnverifiedOfficeOfDeposit
        End Get
        Set
            mvarUseUnverifiedOfficeOfDeposit = value
        End Set
    End Property

    ''' <summary>
    ''' During LoadXML, a MONOPALLETLETTERFLATAINERMAX element can also overwrite this when Pallet
    ''' is 3002, so after a load it holds whichever of the two elements came last.
    ''' </summary>
    Public Property PalletLetterflatainerMax As Short
        Get
            PalletLetterflatainerMax = mvarPalletLetterflatainerMax
        End Get
        Set
            mvarPalletLetterflatainerMax = value
        End Set
    End Property

    Public Property PalletLetterflatainerMinInProv As Short
        Get
            PalletLetterflatainerMinInProv = mvarPalletLetterflatainerMinInProv
        End Get
        Set
            mvarPalletLetterflatainerMinInProv = value
        End Set
    End Property

    Public Property PalletLetterflatainerMinOutProv As Short
        Get
            PalletLetterflatainerMinOutProv = mvarPalletLetterflatainerMinOutProv
        End Get
        Set
            mvarPalletLetterflatainerMinOutProv = value
        End Set
    End Property

    ''' <summary>
    ''' Tray numbers are Shorts written as plain numbers and parsed back with -1 as the fallback.
    ''' The printer names beside them are URL-encoded text.
    ''' </summary>
    Public Property BundleLabelPrinterTray() As Short
        Get
            BundleLabelPrinterTray = mvarBundleLabelPrinterTray
        End Get
        Set(ByVal value As Short)
            mvarBundleLabelPrinterTray = value
        End Set
    End Property

    Public Property BundleLabelPrinterName() As String
        Get
            BundleLabelPrinterName = mvarBundleLabelPrinterName
        End Get
        Set(ByVal value As String)
            mvarBundleLabelPrinterName = value
        End Set
    End Property


    Public Property PalletLabelPrinterTray() As Short
        Get
            PalletLabelPrinterTray = mvarPalletLabelPrinterTray
        End Get
        Set(ByVal value As Short)
            mvarPalletLabelPrinterTray = value
        End Set
    End Property

    Public Property PalletLabelPrinterName() As String
        Get
            PalletLabelPrinterName = mvarPalletLabelPrinterName
        End Get
        Set(ByVal value As String)
            mvarPalletLabelPrinterName = value
        End Set
    End Property

    Public Property ContainerLabelPrinterTray() As Short
        Get
            ContainerLabelPrinterTray = mvarContainerLabelPrinterTray
        End Get
        Set(ByVal value As Short)
            mvarContainerLabelPrinterTray = value
        End Set
    End Property

    Public Property ContainerLabelPrinterName() As String
        Get
            ContainerLabelPrinterName = mvarContainerLabelPrinterName
        End Get
        Set(ByVal value As String)
            mvarContainerLabelPrinterName = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by a field with different casing (mvarmailingPlanFile). It is serialized as a
    ''' URL-encoded MAILINGPLANFILE element.
    ''' </summary>
    Public Property MailingPlanFile() As String
        Get
            MailingPlanFile = mvarmailingPlanFile
        End Get
        Set(ByVal value As String)
            mvarmailingPlanFile = value
        End Set
    End Property


    Public Property hasIAddressSOMID As Boolean
        Get
            hasIAddressSOMID = mvarhasIAddressSOMID
        End Get
        Set
            mvarhasIAddressSOMID = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True. A SPLITLARGEBUNDLES element overwrites it, and unusable text falls back to
    ''' False.
    ''' </summary>
    Public Property SplitLargeBundles() As Boolean
        Get
            SplitLargeBundles = mvarSplitLargeBundles
        End Get
        Set(ByVal value As Boolean)
            mvarSplitLargeBundles = value
        End Set
    End Property


    Public Property InputFileName As String
        Get
            InputFileName = mvarInputFileName
        End Get
        Set
            mvarInputFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Written as the URL-encoded JOBNAME element, and restored by load_Node after URLDecode.
    ''' </summary>
    Public Property JOBNAME() As String
        Get
            JOBNAME = mvarjobName
        End Get
        Set(ByVal value As String)
            mvarjobName = value
        End Set
    End Property

    Public Property PalletBreakString() As String
        Get
            PalletBreakString = mvarPalletBreakString
        End Get
        Set(ByVal value As String)
            mvarPalletBreakString = value
        End Set
    End Property

    Public Property CityBreakString() As String
        Get
            CityBreakString = mvarCityBreakString
        End Get
        Set(ByVal value As String)
            mvarCityBreakString = value
        End Set
    End Property

    Public Property ContainerBreakString() As String
        Get
            ContainerBreakString = mvarContainerBreakString
        End Get
        Set(ByVal value As String)
            mvarContainerBreakString = value
        End Set
    End Property

    Public Property BundleBreakString() As String
        Get
            BundleBreakString = mvarBundleBreakString
        End Get
        Set(ByVal value As String)
            mvarBundleBreakString = value
        End Set
    End Property

    Public Property BagBunWithBreaks() As Boolean
        Get
            BagBunWithBreaks = mvarBagBunWithBreaks
        End Get
        Set(value As Boolean)
            mvarBagBunWithBreaks = value
        End Set
    End Property


    Public Property OELFrontAndEnd() As Boolean
        Get
            OELFrontAndEnd = mvarOELFrontAndEnd
        End Get
        Set(value As Boolean)
            mvarOELFrontAndEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized under the shorter tag OELNUMSTARS, not under the property name.
    ''' </summary>
    Public Property OELNumberOfStars As Integer
        Get
            OELNumberOfStars = mvarOELNumberOfStars
        End Get
        Set
            mvarOELNumberOfStars = value
        End Set
    End Property

    ''' <summary>
    ''' The maximum defaults to 32 and the minimums to 12 and 18, as set in Class_Initialize.
    ''' </summary>
    Public Property PalletFlatTubMax() As Short
        Get
            PalletFlatTubMax = mvarPalletFlatTubMax
        End Get
        Set(ByVal value As Short)
            mvarPalletFlatTubMax = value
        End Set
    End Property

    Public Property PalletFlatTubMinInProv() As Short
        Get
            PalletFlatTubMinInProv = mvarPalletFlatTubMinInProv
        End Get
        Set(ByVal value As Short)
            mvarPalletFlatTubMinInProv = value
        End Set
    End Property

    Public Property PalletFlatTubMinOutProv() As Short
        Get
            PalletFlatTubMinOutProv = mvarPalletFlatTubMinOutProv
        End Get
        Set(ByVal value As Short)
            mvarPalletFlatTubMinOutProv = value
        End Set
    End Property

    ''' <summary>
    ''' Written as BRICKPILEPALLETPIECESMININPROV and read back with GetAnyInteger.
    ''' </summary>
    Public Property BrickPilePalletPiecesMinInProv As Integer
        Get
            BrickPilePalletPiecesMinInProv = mvarBrickPilePalletPiecesMinInProv
        End Get
        Set
            mvarBrickPilePalletPiecesMinInProv = value
        End Set
    End Property

    Public Property BrickPilePalletPiecesMinOutProv As Integer
        Get
            BrickPilePalletPiecesMinOutProv = mvarBrickPilePalletPiecesMinOutProv
        End Get
        Set
            mvarBrickPilePalletPiecesMinOutProv = value
        End Set
    End Property

    Public Property BrickPilePalletPiecesMax As Integer
        Get
            BrickPilePalletPiecesMax = mvarBrickPilePalletPiecesMax
        End Get
        Set
            mvarBrickPilePalletPiecesMax = value
        End Set
    End Property

    ''' <summary>
    ''' Written as PALLETWEIGHTKGMAX and read back through GetAnyShort.
    ''' </summary>
    Public Property PalletWeightKgMax() As Short
        Get
            PalletWeightKgMax = mvarPalletWeightKgMax
        End Get
        Set(ByVal value As Short)
            mvarPalletWeightKgMax = value
        End Set
    End Property


    Public Property ContainerLabelsStackable() As Boolean
        Get
            ContainerLabelsStackable = mvarContainerLabelsStackable
        End Get
        Set(ByVal value As Boolean)
            mvarContainerLabelsStackable = value
        End Set
    End Property


    Public Property BundleLabelsStackable() As Boolean
        Get
            BundleLabelsStackable = mvarBundleLabelsStackable
        End Get
        Set(ByVal value As Boolean)
            mvarBundleLabelsStackable = value
        End Set
    End Property

    Public Property ContainerLabelsLegal() As Boolean
        Get
            ContainerLabelsLegal = mvarContainerLabelsLegal
        End Get
        Set(ByVal value As Boolean)
            mvarContainerLabelsLegal = value
        End Set
    End Property

    Public Property ContainerLabelsLandscape() As Boolean
        Get
            ContainerLabelsLandscape = mvarContainerLabelsLandscape
        End Get
        Set(ByVal value As Boolean)
            mvarContainerLabelsLandscape = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False in Class_Initialize, the same as timeCommittedIfEligible.
    ''' </summary>
    Public Property timeCommitted As Boolean
        Get
            timeCommitted = mvarTimeCommitted
        End Get
        Set
            mvarTimeCommitted = value
        End Set
    End Property


    Public Property timeCommittedIfEligible As Boolean
        Get
            timeCommittedIfEligible = mvarTimeCommittedIfEligible
        End Get
        Set
            mvarTimeCommittedIfEligible = value
        End Set
    End Property


    ''' <summary>
    ''' ToXml writes this value without URLEncode, while load_Node still passes the text through
    ''' URLDecode like the other text values.
    ''' </summary>
    Public Property mailingPlanID As String
        Get
            mailingPlanID = mvarMailingPlanID
        End Get
        Set
            mvarMailingPlanID = value
        End Set
    End Property

    Public Property BundleLabelFile() As String
        Get
            BundleLabelFile = mvarBundleLabelFile
        End Get
        Set(ByVal value As String)
            mvarBundleLabelFile = value
        End Set
    End Property

    Public Property ContainerLabelFile() As String
        Get
            ContainerLabelFile = mvarContainerLabelFile
        End Get
        Set(ByVal value As String)
            mvarContainerLabelFile = value
        End Set
    End Property

    Public Property PalletLabelFile() As String
        Get
            PalletLabelFile = mvarPalletLabelFile
        End Get
        Set(ByVal value As String)
            mvarPalletLabelFile = value
        End Set
    End Property


    Public Property Restructure As Boolean
        Get
            Restructure = mvarRestructure
        End Get
        Set
            mvarRestructure = value
        End Set
    End Property

    ''' <summary>
    ''' Double margin offsets, written as plain numbers and parsed back through GetAnyDouble with -1
    ''' as the fallback.
    ''' </summary>
    Public Property containerTopMarginOffset As Double
        Get
            containerTopMarginOffset = mvarContainerTopMarginOffset
        End Get
        Set(value As Double)
            mvarContainerTopMarginOffset = value
        End Set
    End Property

    Public Property containerLeftMarginOffset As Double
        Get
            containerLeftMarginOffset = mvarContainerLeftMarginOffset
        End Get
        Set(value As Double)
            mvarContainerLeftMarginOffset = value
        End Set
    End Property

    ''' <summary>
    ''' load_Node sets this flag from either a VARIABLETHICKNESS or a CA_VARIABLETHICKNESS element.
    ''' </summary>
    Public Property variableThickness As Boolean
        Get
            variableThickness = mvarVariableThickness
        End Get
        Set
            mvarVariableThickness = value
        End Set
    End Property

    Public Property pieceThickness As Double
        Get
            pieceThickness = mvarPieceThickness
        End Get
        Set(value As Double)
            mvarPieceThickness = value
        End Set
    End Property

    Public Property pieceHeight As Double
        Get
            pieceHeight = mvarPieceHeight
        End Get
        Set(value As Double)
            mvarPieceHeight = value
        End Set
    End Property

    Public Property pieceLength As Double
        Get
            pieceLength = mvarPieceLength
        End Get
        Set(value As Double)
            mvarPieceLength = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Integer. No check against PalletWeightKgMax or any other limit is
    ''' made here.
    ''' </summary>
    Public Property MaxPalletWeightGrams() As Integer
        Get
            MaxPalletWeightGrams = mvarMaxPalletWeightGrams
        End Get
        Set(ByVal Value As Integer)
            mvarMaxPalletWeightGrams = Value
        End Set
    End Property
    ''' <summary>
    ''' ToXml writes CITYOFDEPOSIT. load_Node also accepts CITYOFDEPOST for this field, and
    ''' whichever of the two comes later wins.
    ''' </summary>
    Public Property CityOfDeposit() As String
        Get
            CityOfDeposit = mvarCityOfDeposit
        End Get
        Set(ByVal Value As String)
            mvarCityOfDeposit = Value
        End Set
    End Property
    ''' <summary>
    ''' Read back from either PROVINCEOFDEPOSIT or PROVINCEOFDEPOST, the same way as CityOfDeposit.
    ''' </summary>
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
        Set(ByVal value As Decimal)
            mvarPieceWeightGrams = value
        End Set
    End Property


    ''' <summary>
    ''' Setting this before a load has no effect on MONOPALLET* routing if the XML itself contains a
    ''' PALLET element, because load_Node then overwrites the field before those elements.
    ''' </summary>
    Public Property Pallet() As Short
        Get
            Pallet = mvarPallet
        End Get
        Set(ByVal value As Short)
            mvarPallet = value
        End Set
    End Property

    Public Property UncodedAsMachineable() As Boolean
        Get
            UncodedAsMachineable = mvarUncodedAsMachineable
        End Get
        Set(ByVal value As Boolean)
            mvarUncodedAsMachineable = value
        End Set
    End Property

    Public Property brickPile() As Boolean
        Get
            brickPile = mvarBrickPile
        End Get
        Set(ByVal value As Boolean)
            mvarBrickPile = value
        End Set
    End Property

    Public Property AccessLevel3() As Boolean
        Get
            AccessLevel3 = mvarAccessLevel3
        End Get
        Set(ByVal value As Boolean)
            mvarAccessLevel3 = value
        End Set
    End Property

    Public Property AccessLevel4() As Boolean
        Get
            AccessLevel4 = mvarAccessLevel4
        End Get
        Set(ByVal value As Boolean)
            mvarAccessLevel4 = value
        End Set
    End Property

    Public Property AccessLevelResidue() As Boolean
        Get
            AccessLevelResidue = mvarAccessLevelResidue
        End Get
        Set(ByVal value As Boolean)
            mvarAccessLevelResidue = value
        End Set
    End Property

    Public Property TenPCTMinPallet() As Boolean
        Get
            TenPCTMinPallet = mvarTenPCTMinPallet
        End Get
        Set(ByVal value As Boolean)
            mvarTenPCTMinPallet = value
        End Set
    End Property

    ''' <summary>
    ''' Holds 4001 from the constructor unless set or loaded.
    ''' </summary>
    Public Property Stars() As Short
        Get
            Stars = mvarStars
        End Get
        Set(ByVal value As Short)
            mvarStars = value
        End Set
    End Property

    Public Property ContainerTypeID() As Short
        Get
            ContainerTypeID = mvarContainerTypeID
        End Get
        Set(ByVal value As Short)
            mvarContainerTypeID = value
        End Set
    End Property

    Public Property mailSize() As Short
        Get
            mailSize = mvarMailSize
        End Get
        Set(ByVal value As Short)
            mvarMailSize = value
        End Set
    End Property

    Public Property mailType() As Short
        Get
            mailType = mvarMailType
        End Get
        Set(ByVal value As Short)
            mvarMailType = value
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
        Set(ByVal value As String)
            mvarPJFFile = value
        End Set
    End Property

    Public Property FSUFile() As String
        Get
            FSUFile = mvarFSUFIle
        End Get
        Set(ByVal value As String)
            mvarFSUFIle = value
        End Set
    End Property

    Public Property SQLDumpFile() As String
        Get
            SQLDumpFile = mvarSQLDumpFile
        End Get
        Set(ByVal value As String)
            mvarSQLDumpFile = value
        End Set
    End Property

    Public Property AddlistResultFile() As String
        Get
            AddlistResultFile = mvarAddlistResultFile
        End Get
        Set(ByVal value As String)
            mvarAddlistResultFile = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a string and neither parsed nor validated here. ToXml writes it without URLEncode,
    ''' and load_Node passes it through URLDecode.
    ''' </summary>
    Public Property mailingDate As String
        Get
            mailingDate = mvarMailingDate
        End Get
        Set
            mvarMailingDate = value
        End Set
    End Property

    Public Property MaxContainer As Short
        Get
            MaxContainer = mvarMaxContainer
        End Get
        Set(ByVal value As Short)
            mvarMaxContainer = value
        End Set
    End Property

    Public Property MaxBundle As Short
        Get
            MaxBundle = mvarMaxBundle
        End Get
        Set(ByVal value As Short)
            mvarMaxBundle = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so an XML string must carry this element with a false value to turn it
    ''' off.
    ''' </summary>
    Public Property UseRetiredPC As Boolean
        Get
            UseRetiredPC = mvarUseRetiredPC
        End Get
        Set(ByVal value As Boolean)
            mvarUseRetiredPC = value
        End Set
    End Property

    Public Property MachineableLabelsOnly() As Boolean
        Get
            MachineableLabelsOnly = mvarMachineableLabelsOnly
        End Get
        Set(ByVal value As Boolean)
            mvarMachineableLabelsOnly = value
        End Set
    End Property

    Public Property MachineableLabelsOnlyFillPage() As Boolean
        Get
            MachineableLabelsOnlyFillPage = mvarMachineableLabelsOnlyFillPage
        End Get
        Set(ByVal value As Boolean)
            mvarMachineableLabelsOnlyFillPage = value
        End Set
    End Property

    Public Property MachineableLabelsOnlyNumberOfContainers() As Short
        Get
            MachineableLabelsOnlyNumberOfContainers = mvarMachineableLabelsOnlyNumberOfContainers
        End Get
        Set(ByVal value As Short)
            mvarMachineableLabelsOnlyNumberOfContainers = value
        End Set
    End Property

    Public Property MachineableLabelsOnlyNumberOfPallets() As Short
        Get
            MachineableLabelsOnlyNumberOfPallets = mvarMachineableLabelsOnlyNumberOfPallets
        End Get
        Set(ByVal value As Short)
            mvarMachineableLabelsOnlyNumberOfPallets = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, like IncludeQuestionable.
    ''' </summary>
    Public Property IncludeUncorrectable As Boolean
        Get
            IncludeUncorrectable = mvarIncludeUncorrectable
        End Get
        Set(ByVal value As Boolean)
            mvarIncludeUncorrectable = value
        End Set
    End Property

    Public Property IncludeQuestionable As Boolean
        Get
            IncludeQuestionable = mvarIncludeQuestionable
        End Get
        Set(ByVal value As Boolean)
            mvarIncludeQuestionable = value
        End Set
    End Property

    Public Property UncodedAsResidue() As Boolean
        Get
            UncodedAsResidue = mvarUncodedAsResidue
        End Get
        Set(ByVal value As Boolean)
            mvarUncodedAsResidue = value
        End Set
    End Property

    Public Property AssumeUncodedAsCanadian() As Boolean
        Get
            AssumeUncodedAsCanadian = mvarAssumeUncodedAsCanadian
        End Get
        Set(ByVal value As Boolean)
            mvarAssumeUncodedAsCanadian = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 1 in Class_Initialize.
    ''' </summary>
    Public Property PalletPaperSize() As Short
        Get
            PalletPaperSize = mvarPalletPaperSize
        End Get
        Set(ByVal value As Short)
            mvarPalletPaperSize = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized under the tag CUSTOMER, not under the property name.
    ''' </summary>
    Public Property CustomerName As String
        Get
            CustomerName = mvarcustomerName
        End Get
        Set
            mvarcustomerName = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized under the shorter tag CONTRACTNUM.
    ''' </summary>
    Public Property ContractNumber As String
        Get
            ContractNumber = mvarContractNumber
        End Get
        Set(ByVal Value As String)
            mvarContractNumber = Value
        End Set
    End Property
    Public Property CPCCustomerNumber As String
        Get
            CPCCustomerNumber = mvarCPCCustomerNumber
        End Get
        Set(ByVal Value As String)
            mvarCPCCustomerNumber = Value
        End Set
    End Property

    Public Property CustomText As String
        Get
            CustomText = mvarCustomText
        End Get
        Set(ByVal Value As String)
            mvarCustomText = Value
        End Set
    End Property

    Public Property CAExportAllLabelsToMDB As String
        Get
            CAExportAllLabelsToMDB = mvarCAExportAllLabelsToMDB
        End Get
        Set(ByVal Value As String)
            mvarCAExportAllLabelsToMDB = Value
        End Set
    End Property
    Public Property customerReference As String
        Get
            customerReference = mvarCustomerReference
        End Get
        Set
            mvarCustomerReference = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True in Class_Initialize.
    ''' </summary>
    Public Property SpaceInPC As Boolean
        Get
            SpaceInPC = mvarSpaceInPC
        End Get
        Set(value As Boolean)
            mvarSpaceInPC = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the XML by string concatenation instead of through XmlDocument, writing each
    ''' serialized option in a fixed order inside one CASORT root. Text goes through URLEncode,
    ''' flags through BooleanToInteger, and numbers are appended in their string form; for example,
    ''' a MaxBundle of 50 becomes &lt;MAXBUNDLE&gt;50&lt;/MAXBUNDLE&gt;. Every element written here
    ''' has a matching case in load_Node, so reading this output back raises no unknown-element
    ''' warning. A new option needs both an Append here and a Case there.
    ''' </summary>
    Public Function ToXml() As String

        ' A StringBuilder gathers the many fragments without making a new string on each append.
        Dim sb = New StringBuilder

        'NOTE: We do not store CAPIL info var here, because it is parsed and already
        ' converted into the appropriate fields.


        sb.Append("<CASORT>")
        ' Paths are read through their properties here. The lines from DMDPATH onward read the
        ' fields directly, which gives the same values because every getter returns its field
        ' unchanged.
        sb.Append("<PJFFILE>" & URLEncode(PJFFile) & "</PJFFILE>")
        sb.Append("<FSUFILE>" & URLEncode(FSUFile) & "</FSUFILE>")
        sb.Append("<SQLDUMPFILE>" & URLEncode(SQLDumpFile) & "</SQLDUMPFILE>")
        sb.Append("<ADDLISTRESULTFILE>" & URLEncode(AddlistResultFile) & "</ADDLISTRESULTFILE>")
        sb.Append("<DMDPATH>" & URLEncode(mvarDMDPath) & "</DMDPATH>")
        sb.Append("<JOBNAME>" & URLEncode(mvarjobName) & "</JOBNAME>")
        sb.Append("<INPUTFILENAME>" & URLEncode(mvarInputFileName) & "</INPUTFILENAME>")
        ' Written without URLEncode, although load_Node decodes it on the way back in.
        sb.Append("<MAILINGDATE>" & mvarMailingDate & "</MAILINGDATE>")
        ' Short and numeric values are concatenated as text and parsed back in load_Node by the
        ' matching GetAny* helper.
        sb.Append("<MAILTYPE>" & mvarMailType & "</MAILTYPE>")
        sb.Append("<MAILSIZE>" & mvarMailSize & "</MAILSIZE>")
        ' Flags go through BooleanToInteger here and come back through GetAnyBoolean.
        sb.Append("<UNCODEDASMACHINEABLE>" & BooleanToInteger(mvarUncodedAsMachineable) & "</UNCODEDASMACHINEABLE>")
        sb.Append("<PIECEWEIGHTGRAMS>" & mvarPieceWeightGrams & "</PIECEWEIGHTGRAMS>")
        sb.Append("<PIECELENGTH>" & mvarPieceLength & "</PIECELENGTH>")
        sb.Append("<PIECEHEIGHT>" & mvarPieceHeight & "</PIECEHEIGHT>")
        sb.Append("<PIECETHICKNESS>" & mvarPieceThickness & "</PIECETHICKNESS>")
        sb.Append("<VARIABLETHICKNESS>" & BooleanToInteger(mvarVariableThickness) & "</VARIABLETHICKNESS>")
        sb.Append("<MAXBUNDLE>" & mvarMaxBundle & "</MAXBUNDLE>")
        sb.Append("<MAXCONTAINER>" & mvarMaxContainer & "</MAXCONTAINER>")
        ' The tag is spelled MAXCONTAINERWIEGHTGRAMS; load_Node lists this spelling as an alias,
        ' so the value survives a round trip.
        sb.Append("<MAXCONTAINERWIEGHTGRAMS>" & mvarMaxContainerWeightGrams & "</MAXCONTAINERWIEGHTGRAMS>")
        sb.Append("<CONTAINERTYPE>" & mvarContainerTypeID & "</CONTAINERTYPE>")
        ' PALLET is written before every pallet limit element, so when this output is loaded, the
        ' Pallet field is set before any limit that depends on it is read.
        sb.Append("<PALLET>" & mvarPallet & "</PALLET>")
        sb.Append("<MAXPALLETWEIGHTGRAMS>" & mvarMaxPalletWeightGrams & "</MAXPALLETWEIGHTGRAMS>")


        ' The four machineable-label options are written together: two flags and two Short counts.
        sb.Append("<MACHINEABLE_LABELS_ONLY>" & BooleanToInteger(mvarMachineableLabelsOnly) & "</MACHINEABLE_LABELS_ONLY>")
        sb.Append("<MACHINEABLE_LABELS_ONLY_FILL_PAGE>" & BooleanToInteger(mvarMachineableLabelsOnlyFillPage) & "</MACHINEABLE_LABELS_ONLY_FILL_PAGE>")
        sb.Append("<MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS>" & mvarMachineableLabelsOnlyNumberOfContainers & "</MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS>")
        sb.Append("<MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS>" & mvarMachineableLabelsOnlyNumberOfPallets & "</MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS>")

        sb.Append("<BRICKPILE>" & BooleanToInteger(mvarBrickPile) & "</BRICKPILE>")
        sb.Append("<ACCESSLEVEL3>" & BooleanToInteger(mvarAccessLevel3) & "</ACCESSLEVEL3>")
        sb.Append("<ACCESSLEVEL4>" & BooleanToInteger(mvarAccessLevel4) & "</ACCESSLEVEL4>")
        sb.Append("<ACCESSLEVELRESIDUE>" & BooleanToInteger(mvarAccessLevelResidue) & "</ACCESSLEVELRESIDUE>")
        sb.Append("<TENPCTMINPALLET>" & BooleanToInteger(mvarTenPCTMinPallet) & "</TENPCTMINPALLET>")
        sb.Append("<USERETIREDPC>" & BooleanToInteger(mvarUseRetiredPC) & "</USERETIREDPC>")
        sb.Append("<INCLUDEUNCORRECTABLE>" & BooleanToInteger(mvarIncludeUncorrectable) & "</INCLUDEUNCORRECTABLE>")
        sb.Append("<INCLUDEQUESTIONABLE>" & BooleanToInteger(mvarIncludeQuestionable) & "</INCLUDEQUESTIONABLE>")
        sb.Append("<UNCODEDASRESIDUE>" & BooleanToInteger(mvarUncodedAsResidue) & "</UNCODEDASRESIDUE>")
        sb.Append("<ASSUMEUNCODEDASCANADIAN>" & BooleanToInteger(mvarAssumeUncodedAsCanadian) & "</ASSUMEUNCODEDASCANADIAN>")
        ' Office-of-deposit text is URL-encoded. Only CITYOFDEPOSIT, PROVINCEOFDEPOSIT and
        ' PCOFDEPOSIT are written; SiteNumberOfDeposit has no element here.
        sb.Append("<CITYOFDEPOSIT>" & URLEncode(mvarCityOfDeposit) & "</CITYOFDEPOSIT>")
        sb.Append("<PROVINCEOFDEPOSIT>" & URLEncode(mvarProvinceOfDeposit) & "</PROVINCEOFDEPOSIT>")
        sb.Append("<PCOFDEPOSIT>" & URLEncode(mvarPCOfDeposit) & "</PCOFDEPOSIT>")
        sb.Append("<USEUNVERIFIEDOFFICEOFDEPOSIT>" & BooleanToInteger(mvarUseUnverifiedOfficeOfDeposit) & "</USEUNVERIFIEDOFFICEOFDEPOSIT>")
        sb.Append("<SPACEINPC>" & BooleanToInteger(mvarSpaceInPC) & "</SPACEINPC>")
        ' Written as a number; 4001 appears here when no other value was set or loaded.
        sb.Append("<STARS>" & mvarStars & "</STARS>")
        sb.Append("<RESTRUCTURE>" & BooleanToInteger(mvarRestructure) & "</RESTRUCTURE>")
        ' The tag name differs from the property name OELNumberOfStars, and load_Node matches this
        ' tag.
        sb.Append("<OELNUMSTARS>" & mvarOELNumberOfStars & "</OELNUMSTARS>")
        sb.Append("<TIMECOMMITTED>" & BooleanToInteger(mvarTimeCommitted) & "</TIMECOMMITTED>")
        sb.Append("<TIMECOMMITTEDIFELIGIBLE>" & BooleanToInteger(mvarTimeCommittedIfEligible) & "</TIMECOMMITTEDIFELIGIBLE>")

        ' Label printing options follow, grouped as pallet, container and bundle, each with its
        ' file, printer name and tray.
        sb.Append("<PALLETPAPERSIZE>" & mvarPalletPaperSize & "</PALLETPAPERSIZE>")
        sb.Append("<PALLETLABELFILE>" & URLEncode(mvarPalletLabelFile) & "</PALLETLABELFILE>")
        sb.Append("<PALLETLABELPRINTERNAME>" & URLEncode(mvarPalletLabelPrinterName) & "</PALLETLABELPRINTERNAME>")
        sb.Append("<PALLETLABELPRINTERTRAY>" & mvarPalletLabelPrinterTray & "</PALLETLABELPRINTERTRAY>")
        sb.Append("<CONTAINERLABELFILE>" & URLEncode(mvarContainerLabelFile) & "</CONTAINERLABELFILE>")
        sb.Append("<CONTAINERLABELPRINTERNAME>" & URLEncode(mvarContainerLabelPrinterName) & "</CONTAINERLABELPRINTERNAME>")
        sb.Append("<CONTAINERLABELPRINTERTRAY>" & mvarContainerLabelPrinterTray & "</CONTAINERLABELPRINTERTRAY>")
        sb.Append("<CONTAINERLABELSSTACKABLE>" & BooleanToInteger(mvarContainerLabelsStackable) & "</CONTAINERLABELSSTACKABLE>")
        sb.Append("<CONTAINERLABELSLEGAL>" & BooleanToInteger(mvarContainerLabelsLegal) & "</CONTAINERLABELSLEGAL>")
        sb.Append("<CONTAINERLABELSLANDSCAPE>" & BooleanToInteger(mvarContainerLabelsLandscape) & "</CONTAINERLABELSLANDSCAPE>")
        sb.Append("<BUNDLELABELFILE>" & URLEncode(mvarBundleLabelFile) & "</BUNDLELABELFILE>")
        sb.Append("<BUNDLELABELPRINTERNAME>" & URLEncode(mvarBundleLabelPrinterName) & "</BUNDLELABELPRINTERNAME>")
        sb.Append("<BUNDLELABELPRINTERTRAY>" & mvarBundleLabelPrinterTray & "</BUNDLELABELPRINTERTRAY>")
        sb.Append("<BUNDLELABELSSTACKABLE>" & BooleanToInteger(mvarBundleLabelsStackable) & "</BUNDLELABELSSTACKABLE>")

        ' The OEL front-and-end flag is written on its own, separate from the star count written
        ' earlier.
        sb.Append("<OELFRONTANDEND>" & BooleanToInteger(mvarOELFrontAndEnd) & "</OELFRONTANDEND>")


        ' The four break strings are URL-encoded because they are free text.
        sb.Append("<BAGBUNWITHBREAKS>" & BooleanToInteger(mvarBagBunWithBreaks) & "</BAGBUNWITHBREAKS>")
        sb.Append("<BUNDLEBREAKSTRING>" & URLEncode(mvarBundleBreakString) & "</BUNDLEBREAKSTRING>")
        sb.Append("<CONTAINERBREAKSTRING>" & URLEncode(mvarContainerBreakString) & "</CONTAINERBREAKSTRING>")
        sb.Append("<PALLETBREAKSTRING>" & URLEncode(mvarPalletBreakString) & "</PALLETBREAKSTRING>")
        sb.Append("<CITYBREAKSTRING>" & URLEncode(mvarCityBreakString) & "</CITYBREAKSTRING>")



        ' Limits from here on are plain numbers parsed back with -1 as the fallback.
        sb.Append("<PALLETWEIGHTKGMAX>" & mvarPalletWeightKgMax & "</PALLETWEIGHTKGMAX>")
        sb.Append("<BRICKPILEPALLETPIECESMININPROV>" & mvarBrickPilePalletPiecesMinInProv & "</BRICKPILEPALLETPIECESMININPROV>")
        sb.Append("<BRICKPILEPALLETPIECESMINOUTPROV>" & mvarBrickPilePalletPiecesMinOutProv & "</BRICKPILEPALLETPIECESMINOUTPROV>")
        sb.Append("<BRICKPILEPALLETPIECESMAX>" & mvarBrickPilePalletPiecesMax & "</BRICKPILEPALLETPIECESMAX>")

        ' These go out under the PALLET* tags, which load_Node always stores in the Pallet* fields
        ' whatever the Pallet value.
        sb.Append("<PALLETLETTERFLATAINERMININPROV>" & mvarPalletLetterflatainerMinInProv & "</PALLETLETTERFLATAINERMININPROV>")
        sb.Append("<PALLETLETTERFLATAINERMINOUTPROV>" & mvarPalletLetterflatainerMinOutProv & "</PALLETLETTERFLATAINERMINOUTPROV>")
        sb.Append("<PALLETLETTERFLATAINERMAX>" & mvarPalletLetterflatainerMax & "</PALLETLETTERFLATAINERMAX>")

        sb.Append("<PALLETFLATTUBMININPROV>" & mvarPalletFlatTubMinInProv & "</PALLETFLATTUBMININPROV>")
        sb.Append("<PALLETFLATTUBMINOUTPROV>" & mvarPalletFlatTubMinOutProv & "</PALLETFLATTUBMINOUTPROV>")
        sb.Append("<PALLETFLATTUBMAX>" & mvarPalletFlatTubMax & "</PALLETFLATTUBMAX>")

        ' Written without URLEncode, like MAILINGDATE.
        sb.Append("<MAILINGPLANID>" & mvarMailingPlanID & "</MAILINGPLANID>")
        sb.Append("<SPLITLARGEBUNDLES>" & BooleanToInteger(mvarSplitLargeBundles) & "</SPLITLARGEBUNDLES>")
        ' The only flag written through BooleanToYesNo.
        sb.Append("<HASIADDRESSSOMID>" & BooleanToYesNo(mvarhasIAddressSOMID) & "</HASIADDRESSSOMID>")
        sb.Append("<MAILINGPLANFILE>" & URLEncode(mvarmailingPlanFile) & "</MAILINGPLANFILE>")
        ' Customer and contract details are URL-encoded under the tags CUSTOMER and CONTRACTNUM.
        sb.Append("<CUSTOMER>" & URLEncode(mvarcustomerName) & "</CUSTOMER>")
        sb.Append("<CONTRACTNUM>" & URLEncode(mvarContractNumber) & "</CONTRACTNUM>")
        sb.Append("<CPCCUSTOMERNUMBER>" & URLEncode(mvarCPCCustomerNumber) & "</CPCCUSTOMERNUMBER>")
        sb.Append("<CUSTOMTEXT>" & URLEncode(mvarCustomText) & "</CUSTOMTEXT>")
        sb.Append("<CUSTOMERREFERENCE>" & URLEncode(mvarCustomerReference) & "</CUSTOMERREFERENCE>")

        ' Margin offsets are Doubles appended as text.
        sb.Append("<CONTAINERTOPMARGINOFFSET>" & mvarContainerTopMarginOffset & "</CONTAINERTOPMARGINOFFSET>")
        sb.Append("<CONTAINERLEFTMARGINOFFSET>" & mvarContainerLeftMarginOffset & "</CONTAINERLEFTMARGINOFFSET>")

        ' The column indexes are the last group before the closing root tag.
        sb.Append("<COLUMNIADDRESSID>" & mvarcolumniaddressid & "</COLUMNIADDRESSID>")
        sb.Append("<COLUMNPC>" & mvarcolumnPC & "</COLUMNPC>")
        sb.Append("<COLUMNTHICKNESS>" & mvarcolumnThickness & "</COLUMNTHICKNESS>")
        ' From here the tags are mixed case, for example columnWeight. load_Node uppercases names
        ' before matching, so they still load.
        sb.Append("<columnWeight>" & mvarcolumnWeight & "</columnWeight>")
        sb.Append("<columnBunType>" & mvarcolumnBunType & "</columnBunType>")
        sb.Append("<columnDMC>" & mvarcolumnDMC & "</columnDMC>")
        sb.Append("<columnListOrder>" & mvarcolumnListOrder & "</columnListOrder>")
        sb.Append("<columnOrderedPallet>" & mvarcolumnOrderedPallet & "</columnOrderedPallet>")
        sb.Append("<columnOrderedContainer>" & mvarcolumnOrderedContainer & "</columnOrderedContainer>")
        sb.Append("<columnOrderedBundle>" & mvarcolumnOrderedBundle & "</columnOrderedBundle>")
        sb.Append("<columnBagBun>" & mvarcolumnBagBun & "</columnBagBun>")
        sb.Append("<columnBreak>" & mvarcolumnBreak & "</columnBreak>")
        sb.Append("<columnOEL>" & mvarcolumnOEL & "</columnOEL>")
        sb.Append("<columnPiecePrice>" & mvarcolumnPiecePrice & "</columnPiecePrice>")
        sb.Append("<columnMechanized>" & mvarcolumnMechanized & "</columnMechanized>")

        ' Closes the single root element that LoadXML later hands to examine_Node.
        sb.Append("</CASORT>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Sets the defaults before any property is set or LoadXML runs. LoadXML never clears fields,
    ''' so these values remain for every option whose element is missing from the loaded string.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'set the default values
        mvarBrickPile = False
        mvarAccessLevel3 = False
        mvarAccessLevel4 = False
        mvarAccessLevelResidue = False
        mvarRestructure = False
        mvarTenPCTMinPallet = False
        ' UseRetiredPC, IncludeUncorrectable and IncludeQuestionable start as True. load_Node uses
        ' False as their parse fallback, so an element with unusable text turns them off.
        mvarUseRetiredPC = True
        mvarIncludeUncorrectable = True
        mvarIncludeQuestionable = True
        mvarUncodedAsResidue = False
        mvarAssumeUncodedAsCanadian = False
        ' SpaceInPC and SplitLargeBundles are the other options that default to True.
        mvarSpaceInPC = True
        ' This default is written by ToXml as-is unless replaced.
        mvarStars = 4001
        mvarSplitLargeBundles = True

        'change name to bundle to make compatible with CDS 1.12.
        mvarBundleTable = "BUNDLE"
        mvarTrayTable = "BAG"
        mvarPalletTable = "PALLET"
        mvardatabaseName = ""
        mvarUserID = ""
        mvarPassword = ""
        mvarPort = ""
        mvarSplitName = ""
        mvarhasIAddressSOMID = False
        ' PalletPaperSize starts at 1, so ToXml writes 1 when nothing else was set.
        mvarPalletPaperSize = 1
        mvarcustomerName = ""
        mvarContractNumber = ""
        mvarCPCCustomerNumber = ""
        mvarCustomText = ""
        mvarCustomerReference = ""
        mvarVariableThickness = False
        mvarTimeCommitted = False
        mvarTimeCommittedIfEligible = False
        'Flat Tub Soft
        mvarPalletFlatTubMinInProv = 12
        mvarPalletFlatTubMinOutProv = 18
        mvarPalletFlatTubMax = 32
        'Letterflatainer
        mvarPalletLetterflatainerMinInProv = 24
        mvarPalletLetterflatainerMinOutProv = 32
        mvarPalletLetterflatainerMax = 64
        'Flat Tub Hard
        mvarMonoFlatTubMinInProv = 12
        mvarMonoFlatTubMinOutProv = 18
        mvarMonoFlatTubMax = 24
        'Mono Letterflatainer
        mvarMonoLetterflatainerMinInProv = 24
        mvarMonoLetterflatainerMinOutProv = 32
        mvarMonoLetterflatainerMax = 40
    End Sub

    ''' <summary>
    ''' The only constructor. It runs the defaults routine, so every instance, including one about
    ''' to be filled by LoadXML, starts from the same baseline.
    ''' </summary>
    Sub New()
        Call Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Parses the string, then applies its elements to this instance over whatever values it
    ''' already holds, and returns True. XmlDocument.LoadXml parses the whole string before
    ''' examine_Node runs, so malformed XML throws before any field is touched and the False result
    ''' leaves the object unchanged. Only XmlException is caught; other exceptions reach the caller.
    ''' </summary>
    Public Function LoadXML(ByRef xmlString As String) As Boolean
        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(xmlString)
            ' The root element, normally CASORT, is passed straight to examine_Node. Its own name
            ' is never checked and never reaches load_Node; only its children are examined.
            Dim xmlDocument As XmlElement = xmlDoc.DocumentElement
            examine_Node(xmlDocument)

            ' Reached after every child has been handled, including any that only raised the
            ' unknown-element warning.
            Return True '<-- success
        Catch e As XmlException


            ' Returned only for XmlException, which XmlDocument.LoadXml throws for text that is
            ' not well-formed XML.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Walks the children of an element. A child with more than one child node is walked
    ''' recursively as a group, and every other child is passed to load_Node. Text such as
    ''' &lt;MAXBUNDLE&gt;50&lt;/MAXBUNDLE&gt; has one text child and an empty element has none, so
    ''' both are loaded. A wrapper holding a single element also has one child, so it goes to
    ''' load_Node under its own name. The loop variable is an XmlElement, so each child node met
    ''' must be an element.
    ''' </summary>
    Private Sub examine_Node(ByRef parentNode As XmlElement)
        Dim childNode As XmlElement
        For Each childNode In parentNode.ChildNodes
            ' More than one child node marks a group; leaf values never have more than one text
            ' child in the output of ToXml.
            If childNode.ChildNodes.Count > 1 Then
                'if the node has multiple children - we know that it needs to be parsed
                examine_Node(childNode)
            Else
                ' Leaves are applied in document order, so for any name that appears twice, the
                ' later element wins.
                load_Node(childNode)
            End If

        Next childNode
    End Sub

    ''' <summary>
    ''' Maps one leaf element to its field by its uppercased name, so tag case does not matter. Text
    ''' options take the URL-decoded inner text. Numeric and boolean options parse the raw inner
    ''' text through GetAny* helpers, with -1 or False as the fallback. A name not listed here shows
    ''' a warning and changes nothing.
    ''' </summary>
    Private Sub load_Node(ByRef node As XmlElement)
        Dim value As String = ""
        ' Empty or whitespace-only text leaves value as an empty string without calling URLDecode;
        ' text options then become empty.
        If Not String.IsNullOrWhiteSpace(node.InnerText) Then value = URLDecode(node.InnerText)
        ' Uppercasing lets, for example, the columnWeight tag written by ToXml match the
        ' COLUMNWEIGHT case below.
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
                ' The mailing date is kept as decoded text, with no date parsing.
                mvarMailingDate = value

            Case "DMDPATH"
                mvarDMDPath = value
            Case "PCOFDEPOSIT"
                mvarPCOfDeposit = value
            ' Alternate spellings for city and province. Either spelling sets the same field as
            ' CITYOFDEPOSIT and PROVINCEOFDEPOSIT further down.
            Case "CITYOFDEPOST"
                mvarCityOfDeposit = value
            Case "PROVINCEOFDEPOST"
                mvarProvinceOfDeposit = value
            Case "MAILTYPE"
                ' Numeric cases read node.InnerText directly rather than the decoded value, which
                ' works because ToXml writes numbers unencoded.
                mvarMailType = GetAnyShort(node.InnerText, -1)
            Case "MAILSIZE"
                mvarMailSize = GetAnyShort(node.InnerText, -1)

            Case "MACHINEABLE_LABELS_ONLY"
                ' Flags parse the raw text with False as the fallback.
                mvarMachineableLabelsOnly = GetAnyBoolean(node.InnerText, False)
            Case "MACHINEABLE_LABELS_ONLY_NUMBER_OF_CONTAINERS"
                mvarMachineableLabelsOnlyNumberOfContainers = GetAnyShort(node.InnerText, -1)
            Case "MACHINEABLE_LABELS_ONLY_NUMBER_OF_PALLETS"
                mvarMachineableLabelsOnlyNumberOfPallets = GetAnyShort(node.InnerText, -1)
            Case "MACHINEABLE_LABELS_ONLY_FILL_PAGE"
                mvarMachineableLabelsOnlyFillPage = GetAnyBoolean(node.InnerText, False)
            Case "UNCODEDASMACHINEABLE"
                mvarUncodedAsMachineable = GetAnyBoolean(node.InnerText, False)

            Case "MAXBUNDLE"
                mvarMaxBundle = GetAnyShort(node.InnerText, -1)
            Case "MAXCONTAINER"
                mvarMaxContainer = GetAnyShort(node.InnerText, -1)
            Case "CONTAINERTYPE"
                mvarContainerTypeID = GetAnyShort(node.InnerText, -1)
            Case "PALLET"
                mvarPallet = GetAnyShort(node.InnerText, -1)

            Case "STARS"
                ' Replaces the constructor default of 4001 with the parsed value.
                mvarStars = GetAnyShort(node.InnerText, -1)
            Case "PIECEWEIGHTGRAMS"
                ' The only Decimal option, matching the Decimal type of the field.
                mvarPieceWeightGrams = GetAnyDecimal(node.InnerText, -1)
            Case "PIECELENGTH"
                mvarPieceLength = GetAnyDouble(node.InnerText, -1)
            Case "PIECEHEIGHT"
                mvarPieceHeight = GetAnyDouble(node.InnerText, -1)
            Case "PIECETHICKNESS"
                mvarPieceThickness = GetAnyDouble(node.InnerText, -1)
            ' Both tag names set the same flag.
            Case "VARIABLETHICKNESS", "CA_VARIABLETHICKNESS"
                mvarVariableThickness = GetAnyBoolean(node.InnerText, False)
            ' Two spellings set the same field; ToXml writes the second.
            Case "MAXCONTAINERWEIGHTGRAMS", "MAXCONTAINERWIEGHTGRAMS"
                mvarMaxContainerWeightGrams = GetAnyDouble(node.InnerText, -1)
            Case "MAXPALLETWEIGHTGRAMS", "MAXPALLETWIEGHTGRAMS"
                mvarMaxPalletWeightGrams = GetAnyInteger(node.InnerText, -1)

            Case "BRICKPILE"
                mvarBrickPile = GetAnyBoolean(node.InnerText, False)
            Case "ACCESSLEVEL3"
                mvarAccessLevel3 = GetAnyBoolean(node.InnerText, False)
            Case "ACCESSLEVEL4"
                mvarAccessLevel4 = GetAnyBoolean(node.InnerText, False)
            Case "ACCESSLEVELRESIDUE"
                mvarAccessLevelResidue = GetAnyBoolean(node.InnerText, False)
            Case "TENPCTMINPALLET"
                mvarTenPCTMinPallet = GetAnyBoolean(node.InnerText, False)

            Case "USERETIREDPC"
                ' The default is True, but the fallback here is False, so a present but
                ' unparseable element turns the option off.
                mvarUseRetiredPC = GetAnyBoolean(node.InnerText, False)
            Case "INCLUDEUNCORRECTABLE"
                mvarIncludeUncorrectable = GetAnyBoolean(node.InnerText, False)
            Case "INCLUDEQUESTIONABLE"
                mvarIncludeQuestionable = GetAnyBoolean(node.InnerText, False)
            Case "UNCODEDASRESIDUE"
                mvarUncodedAsResidue = GetAnyBoolean(node.InnerText, False)
            Case "ASSUMEUNCODEDASCANADIAN"
                mvarAssumeUncodedAsCanadian = GetAnyBoolean(node.InnerText, False)
            Case "SPACEINPC"
                mvarSpaceInPC = GetAnyBoolean(node.InnerText, False)
            Case "RESTRUCTURE"
                mvarRestructure = GetAnyBoolean(node.InnerText, False)

            ' The spelling ToXml writes, handled in the same way as the alternate spellings above.
            Case "CITYOFDEPOSIT"
                mvarCityOfDeposit = value
            Case "PROVINCEOFDEPOSIT"
                mvarProvinceOfDeposit = value
            Case "USEUNVERIFIEDOFFICEOFDEPOSIT"
                mvarUseUnverifiedOfficeOfDeposit = GetAnyBoolean(node.InnerText, False)
            Case "OELNUMSTARS"
                ' Parsed with GetAnyShort although the field is an Integer.
                mvarOELNumberOfStars = GetAnyShort(node.InnerText, -1)

            Case "TIMECOMMITTED"
                mvarTimeCommitted = GetAnyBoolean(node.InnerText, False)
            Case "TIMECOMMITTEDIFELIGIBLE"
                mvarTimeCommittedIfEligible = GetAnyBoolean(node.InnerText, False)


            Case "PALLETLABELFILE"
                mvarPalletLabelFile = value
            Case "PALLETLABELPRINTERNAME"
                mvarPalletLabelPrinterName = value
            Case "PALLETLABELPRINTERTRAY"
                mvarPalletLabelPrinterTray = GetAnyShort(node.InnerText, -1)
            Case "PALLETPAPERSIZE"
                mvarPalletPaperSize = GetAnyShort(node.InnerText, -1)
            Case "CONTAINERLABELFILE"
                mvarContainerLabelFile = value
            Case "CONTAINERLABELPRINTERNAME"
                mvarContainerLabelPrinterName = value
            Case "CONTAINERLABELPRINTERTRAY"
                mvarContainerLabelPrinterTray = GetAnyShort(node.InnerText, -1)
            Case "CONTAINERLABELSSTACKABLE"
                mvarContainerLabelsStackable = GetAnyBoolean(node.InnerText, False)
            Case "CONTAINERLABELSLEGAL"
                mvarContainerLabelsLegal = GetAnyBoolean(node.InnerText, False)
            Case "CONTAINERLABELSLANDSCAPE"
                mvarContainerLabelsLandscape = GetAnyBoolean(node.InnerText, False)
            Case "BUNDLELABELFILE"
                mvarBundleLabelFile = value
            Case "BUNDLELABELPRINTERNAME"
                mvarBundleLabelPrinterName = value
            Case "BUNDLELABELPRINTERTRAY"
                mvarBundleLabelPrinterTray = GetAnyShort(node.InnerText, -1)
            Case "BUNDLELABELSSTACKABLE"
                mvarBundleLabelsStackable = GetAnyBoolean(node.InnerText, False)

            Case "OELFRONTANDEND"
                mvarOELFrontAndEnd = GetAnyBoolean(node.InnerText, False)

            Case "BAGBUNWITHBREAKS"
                ' This flag is parsed from the decoded value with the one-argument form of
                ' GetAnyBoolean, unlike every other flag here, which passes node.InnerText and
                ' False.
                mvarBagBunWithBreaks = GetAnyBoolean(value)
            Case "BUNDLEBREAKSTRING"
                mvarBundleBreakString = value
            Case "CONTAINERBREAKSTRING"
                mvarContainerBreakString = value
            Case "PALLETBREAKSTRING"
                mvarPalletBreakString = value
            Case "CITYBREAKSTRING"
                mvarCityBreakString = value

            Case "PALLETWEIGHTKGMAX"
                mvarPalletWeightKgMax = GetAnyShort(node.InnerText, -1)
            Case "BRICKPILEPALLETPIECESMAX"
                mvarBrickPilePalletPiecesMax = GetAnyInteger(node.InnerText, -1)
            Case "BRICKPILEPALLETPIECESMININPROV"
                mvarBrickPilePalletPiecesMinInProv = GetAnyInteger(node.InnerText, -1)
            Case "BRICKPILEPALLETPIECESMINOUTPROV"
                mvarBrickPilePalletPiecesMinOutProv = GetAnyInteger(node.InnerText, -1)
            ' Routing depends on Pallet having already been loaded from an earlier PALLET element.
            ' For example, with PALLET 3002 read first, MONOPALLETLETTERFLATAINERMININPROV 20 sets
            ' mvarPalletLetterflatainerMinInProv to 20. With any other Pallet value, it sets
            ' mvarMonoLetterflatainerMinInProv instead.
            Case "MONOPALLETLETTERFLATAINERMININPROV"
                If mvarPallet = 3002 Then
                    mvarPalletLetterflatainerMinInProv = GetAnyShort(node.InnerText, -1)
                Else
                    mvarMonoLetterflatainerMinInProv = GetAnyShort(node.InnerText, -1)
                End If
            ' Same 3002 routing for the out-of-province letterflatainer minimum.
            Case "MONOPALLETLETTERFLATAINERMINOUTPROV"
                If mvarPallet = 3002 Then
                    mvarPalletLetterflatainerMinOutProv = GetAnyShort(node.InnerText, -1)
                Else
                    mvarMonoLetterflatainerMinOutProv = GetAnyShort(node.InnerText, -1)
                End If
            ' Same 3002 routing for the letterflatainer maximum.
            Case "MONOPALLETLETTERFLATAINERMAX"
                If mvarPallet = 3002 Then
                    mvarPalletLetterflatainerMax = GetAnyShort(node.InnerText, -1)
                Else
                    mvarMonoLetterflatainerMax = GetAnyShort(node.InnerText, -1)
                End If
            ' The flat tub limits follow the same rule: with Pallet 3002 they go to the Pallet*
            ' fields, otherwise to the Mono* fields.
            Case "MONOPALLETFLATTUBMININPROV"
                If mvarPallet = 3002 Then
                    mvarPalletFlatTubMinInProv = GetAnyShort(node.InnerText, -1)
                Else
                    mvarMonoFlatTubMinInProv = GetAnyShort(node.InnerText, -1)
                End If
            ' Same 3002 routing for the out-of-province flat tub minimum.
            Case "MONOPALLETFLATTUBMINOUTPROV"
                If mvarPallet = 3002 Then
                    mvarPalletFlatTubMinOutProv = GetAnyShort(node.InnerText, -1)
                Else
                    mvarMonoFlatTubMinOutProv = GetAnyShort(node.InnerText, -1)
                End If
            ' Same 3002 routing for the flat tub maximum.
            Case "MONOPALLETFLATTUBMAX"
                If mvarPallet = 3002 Then
                    mvarPalletFlatTubMax = GetAnyShort(node.InnerText, -1)
                Else
                    mvarMonoFlatTubMax = GetAnyShort(node.InnerText, -1)
                End If
            ' The direct PALLET* tags always set the Pallet* fields. If a MONOPALLET* tag also
            ' targeted that field, whichever element came later wins.
            Case "PALLETLETTERFLATAINERMININPROV"
                mvarPalletLetterflatainerMinInProv = GetAnyShort(node.InnerText, -1)
            Case "PALLETLETTERFLATAINERMINOUTPROV"
                mvarPalletLetterflatainerMinOutProv = GetAnyShort(node.InnerText, -1)
            Case "PALLETLETTERFLATAINERMAX"
                mvarPalletLetterflatainerMax = GetAnyShort(node.InnerText, -1)
            Case "PALLETFLATTUBMININPROV"
                mvarPalletFlatTubMinInProv = GetAnyShort(node.InnerText, -1)
            Case "PALLETFLATTUBMINOUTPROV"
                mvarPalletFlatTubMinOutProv = GetAnyShort(node.InnerText, -1)
            Case "PALLETFLATTUBMAX"
                mvarPalletFlatTubMax = GetAnyShort(node.InnerText, -1)

            ' Stored as decoded text, although ToXml writes it unencoded.
            Case "MAILINGPLANID"
                mvarMailingPlanID = value
            Case "SPLITLARGEBUNDLES"
                mvarSplitLargeBundles = GetAnyBoolean(node.InnerText, False)
            Case "MAILINGPLANFILE"
                mvarmailingPlanFile = value
            Case "HASIADDRESSSOMID"
                mvarhasIAddressSOMID = GetAnyBoolean(node.InnerText, False)
            ' CUSTOMER fills the customer name field, and CONTRACTNUM fills the contract number.
            Case "CUSTOMER"
                mvarcustomerName = value
            Case "CONTRACTNUM"
                mvarContractNumber = value
            Case "CPCCUSTOMERNUMBER"
                mvarCPCCustomerNumber = value
            Case "CUSTOMTEXT"
                mvarCustomText = value
            ' This element is written by ToXml and read back here when present.
            Case "CUSTOMERREFERENCE"
                mvarCustomerReference = value

            ' Margin offsets fall back to -1 when the text cannot be parsed.
            Case "CONTAINERTOPMARGINOFFSET"
                mvarContainerTopMarginOffset = GetAnyDouble(node.InnerText, -1)
            Case "CONTAINERLEFTMARGINOFFSET"
                mvarContainerLeftMarginOffset = GetAnyDouble(node.InnerText, -1)
            ' Column indexes are read with GetAnyInteger and a fallback of -1.
            Case "COLUMNIADDRESSID"
                mvarcolumniaddressid = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNPC"
                mvarcolumnPC = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNTHICKNESS"
                mvarcolumnThickness = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNWEIGHT"
                mvarcolumnWeight = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNBUNTYPE"
                mvarcolumnBunType = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNDMC"
                mvarcolumnDMC = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNLISTORDER"
                mvarcolumnListOrder = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNORDEREDPALLET"
                mvarcolumnOrderedPallet = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNORDEREDCONTAINER"
                mvarcolumnOrderedContainer = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNORDEREDBUNDLE"
                mvarcolumnOrderedBundle = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNBAGBUN"
                mvarcolumnBagBun = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNBREAK"
                mvarcolumnBreak = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNOEL"
                mvarcolumnOEL = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNPIECEPRICE"
                mvarcolumnPiecePrice = GetAnyInteger(node.InnerText, -1)
            Case "COLUMNMECHANIZED"
                mvarcolumnMechanized = GetAnyInteger(node.InnerText, -1)
            ' A message box appears for each unrecognized element, and loading then continues with
            ' the next one. Every tag that ToXml writes is listed above, so only XML from
            ' elsewhere reaches this branch.
            Case Else
                modGenericError.MsgBox(node.Name & " " & Lt("not specified in CASortDetails Load_Node code.") _
                    & System.Environment.NewLine & Lt("Your sort component may be out of date.") & Le("IADD:2106"),
                                           MsgBoxStyle.OkOnly, Lt("Warning"))
        End Select

    End Sub

    ''' <summary>
    ''' Returns True only when the first character is Y or y. For example, "Yes" and "y" give True,
    ''' while "No", an empty string and Nothing give False, because Left returns an empty string for
    ''' the last two. The ByRef argument is only read.
    ''' </summary>
    Public Function yesToBoolean(ByRef value As String) As Boolean
        ' Both sides of Or are evaluated, which has no side effect here because Left only reads
        ' the string.
        If Left(value, 1) = "Y" Or Left(value, 1) = "y" Then
            Return True
        End If
        Return False
    End Function

End Class
