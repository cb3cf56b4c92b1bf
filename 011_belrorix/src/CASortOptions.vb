' Holds the Canadian sort options as a serializable set of auto-properties. The constructor sets
' most values to zero, False or empty, and loads a few from stored settings and registry values,
' so each new instance reflects those settings as they stand when it is built. Clone copies an
' instance by serializing it to memory and reading it back, which gives an independent copy that
' includes the nested label and report option objects.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Clone depends on the Serializable attribute, because the binary formatter rejects types that are
''' not marked with it, and so does every type reachable from these properties.
''' </summary>
<Serializable()> Public Class CASortOptions
    Implements ICloneable

    Public Sub New()
        ' The nested option objects are created here, so callers can set their members without
        ' first checking for Nothing.
        printLabelsOptionCA = New PrintLabelsOptionsCA
        PrintReportsOptionCA = New PrintReportsOptionsCA
        iAddressSOMID = ""
        sortOnlyIf95Percent = False
        doSortation = False
        sortType = ""
        pieceWeight = 0
        pieceThickness = 0
        pieceLength = 0
        pieceHeight = 0
        variableThickness = False
        uncodedAsMachineable = False
        machineableLabelsOnly = False
        machineableLabelsOnlyNumberOfContainers = 0
        machineableLabelsOnlyNumberOfPallets = 0
        machineableLabelsOnlyContaiersFillPage = False
        maxPerBundle = 0
        maxPerContainer = 0
        minVolumePerDeposit = 0
        containerType = ""
        maxContainerWeightGrams = 0
        maxPalletWeightGrams = 0
        minContainerPerPalletInProv = 0
        minContainerPerPalletOutProv = 0
        maxContainerPerPallet = 0
        minBrickPilePiecesPerPalletInProv = 0
        minBrickPilePiecesPerPalletOutProv = 0
        maxBrickPilePiecesPerPallet = 0
        mailSize = ""
        mailSizeRigid = False
        phantomMail = False
        officeOfDeposit = ""
        officeOfDepositPC = ""
        officeOfDepositSiteNumber = ""
        sortSpaceInPC = False
        useUnverifiedOfficeOfDeposit = False
        pctMode = False
        timeCommitted = False
        timeCommittedIfEligible = False
        containerPrintJobName = False
        containerPrintFileName = False
        ' The next four flags come from named check-box settings. The second argument, 1 or 0,
        ' differs per setting and is passed to the helper unchanged.
        retiredPC = GetCASortOptionCheckBoxBoolean("useRetiredPC", 1)
        includeUncorrectable = GetCASortOptionCheckBoxBoolean("sortUncorrectable", 1)
        includeQuestionable = GetCASortOptionCheckBoxBoolean("sortQuestionable", 1)
        uncodedAsResidue = GetCASortOptionCheckBoxBoolean("sortUncodedAsResidue", 0)
        assumeUncodedAsCanadian = False
        splitLargeBundles = False
        mailingPlanFile = ""
        doMailingPlan = GetCASortOptionCheckBoxBoolean("CADoMailingPlan", 1)
        taxRate = 0
        ' The stored text goes through CShort, so a non-numeric value raises InvalidCastException
        ' here. The Short result is widened into the Integer property, and the fallback text "2"
        ' gives 2.
        OELNumberOfStars = CShort(GetCASortOptionString("CAOELNumberOfStars", "2"))
        ' The fallback is CStr(False), the text "False", so a missing value and a stored one pass
        ' through the same GetAnyBoolean conversion.
        OELFrontAndEnd = GetAnyBoolean(GetCASortOptionString("CAOELFrontAndEnd", CStr(False)))

        ' The stars position is chosen from two registry flags, each compared with "1". Both set
        ' gives 4003, only StarsFirst gives 4001, and every other case gives 4002, for example
        ' StarsFirst "0" with StarsLast "1". And does not short-circuit, so both keys are read in
        ' the first test, and StarsFirst is read again if that test fails.
        If gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True) = "1" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "", True) = "1" Then OELStarsPosition = 4003 Else If gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True) = "1" Then OELStarsPosition = 4001 Else OELStarsPosition = 4002

        ' The break-string fallbacks are "*" for bundles and containers, "P" for pallets and "!!"
        ' for cities.
        bundleBreakString = GetCASortOptionString("CABundleBreakString", "*")
        containerBreakString = GetCASortOptionString("CAContainerBreakString", "*")
        palletBreakString = GetCASortOptionString("CAPalletBreakString", "P")
        cityBreakString = GetCASortOptionString("CACityBreakString", "!!")


        ' Like OELFrontAndEnd, this is stored as text, but its fallback is the text of True.
        bagBunWithBreak = GetAnyBoolean(GetCASortOptionString("CABagBunAddBundleBreak", CStr(True)))
        monoPalType = ""
        doBrickPile = False
        level4 = False
        level3 = False
        residue = False
        tenPCTMinPallet = False
        restructure = False
        customerReference = ""
        customerCAClientInformation = ""
        '-----------------------------------END NEW FOR CANADA --------------------------------------------------------

    End Sub

    '-----------------------------------START NEW FOR CANADA --------------------------------------------------------
    Public Property printLabelsOptionCA As PrintLabelsOptionsCA
    Public Property PrintReportsOptionCA As PrintReportsOptionsCA
    Public Property iAddressSOMID As String
    Public Property sortOnlyIf95Percent As Boolean
    Public Property doSortation As Boolean
    Public Property sortType As String
    Public Property pieceWeight As Double
    Public Property pieceThickness As Double
    Public Property pieceLength As Double
    Public Property pieceHeight As Double
    Public Property variableThickness As Boolean
    Public Property uncodedAsMachineable As Boolean
    Public Property machineableLabelsOnly As Boolean
    Public Property machineableLabelsOnlyNumberOfContainers As Short
    Public Property machineableLabelsOnlyNumberOfPallets As Short
    Public Property machineableLabelsOnlyContaiersFillPage As Boolean
    Public Property maxPerBundle As Short
    Public Property maxPerContainer As Short
    Public Property minVolumePerDeposit As Short
    Public Property containerType As String
    ''' <summary>
    ''' Container and pallet limits are both in grams, but the container limit is a Double and the
    ''' pallet limit an Integer, so only the container limit keeps fractional grams.
    ''' </summary>
    Public Property maxContainerWeightGrams As Double
    Public Property maxPalletWeightGrams As Integer
    Public Property minContainerPerPalletInProv As Short
    Public Property minContainerPerPalletOutProv As Short
    Public Property maxContainerPerPallet As Short
    Public Property minBrickPilePiecesPerPalletInProv As Integer
    Public Property minBrickPilePiecesPerPalletOutProv As Integer
    Public Property maxBrickPilePiecesPerPallet As Integer
    Public Property mailSize As String
    Public Property mailSizeRigid As Boolean
    Public Property phantomMail As Boolean
    Public Property officeOfDeposit As String
    Public Property officeOfDepositPC As String
    Public Property officeOfDepositSiteNumber As String
    Public Property sortSpaceInPC As Boolean
    Public Property useUnverifiedOfficeOfDeposit As Boolean
    Public Property pctMode As Boolean
    Public Property timeCommitted As Boolean
    Public Property timeCommittedIfEligible As Boolean
    Public Property containerPrintJobName As Boolean
    Public Property containerPrintFileName As Boolean
    Public Property retiredPC As Boolean
    Public Property includeUncorrectable As Boolean
    Public Property includeQuestionable As Boolean
    Public Property uncodedAsResidue As Boolean
    Public Property assumeUncodedAsCanadian As Boolean
    Public Property splitLargeBundles As Boolean
    Public Property mailingPlanFile As String
    Public Property doMailingPlan As Boolean
    Public Property mailingPlanID As String
    Public Property taxRate As Single
    Public Property OELNumberOfStars As Integer
    Public Property OELFrontAndEnd As Boolean
    Public Property OELStarsPosition As Short
    Public Property bundleBreakString As String
    Public Property containerBreakString As String
    Public Property palletBreakString As String
    Public Property cityBreakString As String
    Public Property bagBunWithBreak As Boolean
    Public Property monoPalType As String
    Public Property doBrickPile As Boolean
    Public Property level4 As Boolean
    Public Property level3 As Boolean
    Public Property residue As Boolean
    Public Property tenPCTMinPallet As Boolean

    Public Property restructure As Boolean
    Public Property customerReference As String
    Public Property customerCAClientInformation As String

    ''' <summary>
    ''' Clone makes a deep copy. Serialization walks the whole object graph, so the nested label and
    ''' report options come back as new instances instead of shared references, which
    ''' MemberwiseClone would not do. The result is typed Object, so callers cast it back to
    ''' CASortOptions.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim stream = New MemoryStream
        Dim formatter = New BinaryFormatter
        formatter.Serialize(stream, Me)
        ' The stream must be rewound after writing, because Deserialize reads from the current
        ' position, which is at the end after Serialize.
        stream.Seek(0, SeekOrigin.Begin)
        Return formatter.Deserialize(stream)
    End Function
End Class
