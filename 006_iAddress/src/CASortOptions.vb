' Gathers the options that steer a sort and the tallies it produces. CASortOptions is a set of
' plain properties over private fields. Its constructor fills them from fixed values, saved
' settings read through modSettings, and registry values read through gReg. Clone then copies the
' finished instance through binary serialization. CASortResults holds public counters, and its
' Int64 counts are summed by getTotalSortedCount. Option Compare Text makes the = string
' comparisons in this file case-insensitive, and Option Strict Off permits the implicit Boolean,
' enum and Short conversions the constructor relies on.
Option Compare Text
Option Strict Off
Option Explicit On

Imports CanadaSortLib4
Imports CASL403
Imports System.IO


''' <summary>
''' Marked Serializable so that Clone can copy it through BinaryFormatter; removing the attribute
''' breaks Clone.
''' </summary>
<Serializable()> Public Class CASortOptions
    Implements ICloneable

    ''' <summary>
    ''' Deep copy by round-tripping the whole object through BinaryFormatter, so the copy shares no
    ''' object with its source, including the label and report option objects. Every field's type
    ''' must be serializable. A field of a type without that mark makes this throw
    ''' SerializationException at run time, not at compile time. The result is an Object and has to
    ''' be cast back to CASortOptions.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The whole object graph is written into this in-memory buffer, so no file or other
        ' outside store is involved in cloning.
        Dim binary As New MemoryStream
        ' BinaryFormatter writes and restores private fields directly, so no property setter runs
        ' on the copy; any logic later added to a setter will not apply to cloned values.
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' Walks every field reachable from Me, including the two option objects, and writes each
        ' one once.
        formatter.Serialize(binary, Me)
        ' Serialize leaves the stream positioned at its end. Without rewinding, Deserialize would
        ' start reading where there is no data and fail.
        binary.Seek(0, SeekOrigin.Begin)
        ' The copy is rebuilt from the stream without running New, so it keeps the source's values
        ' rather than re-reading settings or the registry.
        Return formatter.Deserialize(binary)
    End Function

    ''' <summary>
    ''' Fixed defaults are set first, then values are read from saved settings and the registry.
    ''' Those reads run on every construction, so a new instance reflects the current stores, while
    ''' Clone keeps the values of its source instead.
    ''' </summary>
    Public Sub New()
        ' Created here so a new instance never holds Nothing in these two properties; Clone then
        ' copies them along with the rest.
        printLabelsOptionCA = New PrintLabelsOptionsCA()
        PrintReportsOptionCA = New PrintReportsOptionsCA()
        ' These assignments go through the property setters. Strings start as "" and numbers as 0,
        ' so a new instance reads as empty until callers fill it.
        iAddressSOMID = ""
        sortOnlyIf95Percent = False
        doSortation = False
        sortType = ""
        ' The piece measurements, and every limit set below, start at 0. Nothing in this class
        ' checks them, so a 0 stays until a caller assigns a value.
        pieceWeight = 0
        pieceThickness = 0
        pieceLength = 0
        pieceHeight = 0
        variableThickness = False
        uncodedAsMachineable = False
        machineableLabelsOnly = False
        ' Literal 0 converts to Short without loss. Values above 32,767 can only arrive later
        ' through the setters.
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

        'suggested settings
        retiredPC = modSettings.GetCASortOptionCheckBoxBoolean("useRetiredPC", 1)
        includeUncorrectable = modSettings.GetCASortOptionCheckBoxBoolean("sortUncorrectable", 1)
        includeQuestionable = modSettings.GetCASortOptionCheckBoxBoolean("sortQuestionable", 1)
        uncodedAsResidue = modSettings.GetCASortOptionCheckBoxBoolean("sortUncodedAsResidue", 0)
        ' Unlike their neighbours, these two are fixed at False on every construction and are
        ' never read from saved settings.
        assumeUncodedAsCanadian = False
        splitLargeBundles = False
        mailingPlanFile = ""
        ' This key carries the CA prefix used by the string settings below, unlike the four
        ' check-box keys above it.
        doMailingPlan = modSettings.GetCASortOptionCheckBoxBoolean("CADoMailingPlan", 1)
        ' Single literal 0. No rate is read from settings, so callers must assign one.
        taxRate = 0
        ' CShort throws InvalidCastException for a non-numeric saved value and OverflowException
        ' above 32,767, so a bad saved setting stops construction. The Short result widens into
        ' the Integer property.
        OELNumberOfStars = CShort(modSettings.GetCASortOptionString("CAOELNumberOfStars", "2"))
        ' Unlike its neighbours, the fallback passed here is a Boolean literal rather than a
        ' string. Option Strict Off allows it, and GetAnyBoolean turns the returned value back
        ' into a Boolean.
        OELFrontAndEnd = modStandardUtils.GetAnyBoolean(modSettings.GetCASortOptionString("CAOELFrontAndEnd", False))
        ' Both registry values must equal "1" for top and bottom. The VB And operator does not
        ' short-circuit, so StarsLast is read even when StarsFirst is not "1", and StarsFirst is
        ' read again in the ElseIf.
        If gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True) = "1" And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "", True) = "1" Then
            ' Example: StarsFirst "1" and StarsLast "1" reach this branch. StarsFirst "1" with
            ' StarsLast "0" fails here and is caught by the ElseIf.
            OELStarsPosition = OELStars.first_and_last
        ElseIf gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True) = "1" Then
            ' Reached only when StarsFirst is "1" and StarsLast is anything else, including the
            ' empty default.
            OELStarsPosition = OELStars.first
        Else
            ' Bottom is the fallback for every StarsFirst value other than "1", including the
            ' empty default and the case where only StarsLast is "1".
            OELStarsPosition = OELStars.last
        End If

        ' Bundle and container breaks share the same fallback "*", so unless saved settings change
        ' one of them the two markers are identical.
        bundleBreakString = modSettings.GetCASortOptionString("CABundleBreakString", "*")
        ' With no saved values, the four markers come out as "*", "*", "P" and "!!".
        containerBreakString = modSettings.GetCASortOptionString("CAContainerBreakString", "*")
        palletBreakString = modSettings.GetCASortOptionString("CAPalletBreakString", "P")
        ' The city marker's fallback has two characters. Nothing here limits the length of any
        ' marker.
        cityBreakString = modSettings.GetCASortOptionString("CACityBreakString", "!!")
        ' This uses the same Boolean-literal fallback pattern as OELFrontAndEnd, here with True.
        ' GetAnyBoolean converts whatever string comes back.
        bagBunWithBreak = modStandardUtils.GetAnyBoolean(modSettings.GetCASortOptionString("CABagBunAddBundleBreak", True))
        ' From here on, every value is fixed and none is read from saved settings or the registry.
        monoPalType = ""
        doBrickPile = False
        level4 = False
        level3 = False
        residue = False
        tenPCTMinPallet = False
        restructure = False
        customerReference = ""
        ' Both customer strings start empty.
        customerCAClientInformation = ""
    End Sub

    '=================================================================================================
    'start props

    'options - labels - 1
    Public Property printLabelsOptionCA() As PrintLabelsOptionsCA
        Get
            ' Returns whatever object is currently held. The constructor fills it, but the setter
            ' below accepts Nothing.
            Return _printLabelsOptionCA
        End Get
        Set(ByVal Value As PrintLabelsOptionsCA)
            ' No check is made here. Assigning Nothing leaves the property Nothing until it is set
            ' again.
            _printLabelsOptionCA = Value
        End Set
    End Property
    'options - labels - 2
    Public Property PrintReportsOptionCA() As PrintReportsOptionsCA
        Get
            ' Behaves like the label options property: filled by the constructor, and replaceable
            ' or clearable through the setter.
            Return _PrintReportsOptionCA
        End Get
        Set(ByVal Value As PrintReportsOptionsCA)
            _PrintReportsOptionCA = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. The constructor starts it as "".
    ''' </summary>
    Public Property iAddressSOMID() As String
        Get
            Return _iAddressSOMID
        End Get
        Set(ByVal Value As String)
            _iAddressSOMID = Value
        End Set
    End Property
    ''' <summary>
    ''' Every Boolean property in this class is a plain store with no side effects. Setting one does
    ''' not change any other.
    ''' </summary>
    Public Property sortOnlyIf95Percent() As Boolean
        Get
            Return _sortOnlyIf95Percent
        End Get
        Set(ByVal Value As Boolean)
            _sortOnlyIf95Percent = Value
        End Set
    End Property
    Public Property doSortation() As Boolean
        Get
            Return _doSortation
        End Get
        Set(ByVal Value As Boolean)
            _doSortation = Value
        End Set
    End Property
    ''' <summary>
    ''' Free text with no list of allowed values checked here.
    ''' </summary>
    Public Property sortType() As String
        Get
            Return _sortType
        End Get
        Set(ByVal Value As String)
            _sortType = Value
        End Set
    End Property
    ''' <summary>
    ''' The four piece measurements are Doubles with no range check, so negative or zero values are
    ''' stored as given.
    ''' </summary>
    Public Property pieceWeight() As Double
        Get
            Return _pieceWeight
        End Get
        Set(ByVal Value As Double)
            _pieceWeight = Value
        End Set
    End Property
    Public Property pieceThickness() As Double
        Get
            Return _pieceThickness
        End Get
        Set(ByVal Value As Double)
            _pieceThickness = Value
        End Set
    End Property
    Public Property pieceLength() As Double
        Get
            Return _pieceLength
        End Get
        Set(ByVal Value As Double)
            _pieceLength = Value
        End Set
    End Property
    Public Property pieceHeight() As Double
        Get
            Return _pieceHeight
        End Get
        Set(ByVal Value As Double)
            _pieceHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag, False on construction.
    ''' </summary>
    Public Property variableThickness() As Boolean
        Get
            Return _variableThickness
        End Get
        Set(ByVal Value As Boolean)
            _variableThickness = Value
        End Set
    End Property
    Public Property uncodedAsMachineable() As Boolean
        Get
            Return _uncodedAsMachineable
        End Get
        Set(ByVal Value As Boolean)
            _uncodedAsMachineable = Value
        End Set
    End Property

    Public Property machineableLabelsOnly() As Boolean
        Get
            Return _machineableLabelsOnly
        End Get
        Set(ByVal Value As Boolean)
            _machineableLabelsOnly = Value
        End Set
    End Property
    ''' <summary>
    ''' Under Option Strict Off, a caller assigning an Integer above 32,767 compiles but throws
    ''' OverflowException when it runs.
    ''' </summary>
    Public Property machineableLabelsOnlyNumberOfContainers() As Short
        Get
            Return _machineableLabelsOnlyNumberOfContainers
        End Get
        Set(ByVal Value As Short)
            _machineableLabelsOnlyNumberOfContainers = Value
        End Set
    End Property
    Public Property machineableLabelsOnlyNumberOfPallets() As Short
        Get
            Return _machineableLabelsOnlyNumberOfPallets
        End Get
        Set(ByVal Value As Short)
            _machineableLabelsOnlyNumberOfPallets = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag, False on construction. It is independent of the two counts above.
    ''' </summary>
    Public Property machineableLabelsOnlyContaiersFillPage() As Boolean
        Get
            Return _machineableLabelsOnlyContaiersFillPage
        End Get
        Set(ByVal Value As Boolean)
            _machineableLabelsOnlyContaiersFillPage = Value
        End Set
    End Property
    ''' <summary>
    ''' Like the other Short limits in this class, this holds at most 32,767 and is left at 0 by the
    ''' constructor.
    ''' </summary>
    Public Property maxPerBundle() As Short
        Get
            Return _maxPerBundle
        End Get
        Set(ByVal Value As Short)
            _maxPerBundle = Value
        End Set
    End Property
    ''' <summary>
    ''' Same Short range and 0 start as maxPerBundle.
    ''' </summary>
    Public Property maxPerContainer() As Short
        Get
            Return _maxPerContainer
        End Get
        Set(ByVal Value As Short)
            _maxPerContainer = Value
        End Set
    End Property
    ''' <summary>
    ''' Short, 0 on construction, with no lower bound enforced.
    ''' </summary>
    Public Property minVolumePerDeposit() As Short
        Get
            Return _minVolumePerDeposit
        End Get
        Set(ByVal Value As Short)
            _minVolumePerDeposit = Value
        End Set
    End Property
    ''' <summary>
    ''' Free text, "" on construction.
    ''' </summary>
    Public Property containerType() As String
        Get
            Return _containerType
        End Get
        Set(ByVal Value As String)
            _containerType = Value
        End Set
    End Property
    ''' <summary>
    ''' A Double, so this container limit can hold fractional grams, unlike the Integer pallet
    ''' limit. Assigning 1234.5 to the pallet property instead rounds to 1234, since VB rounds
    ''' halves to even.
    ''' </summary>
    Public Property maxContainerWeightGrams() As Double
        Get
            Return _maxContainerWeightGrams
        End Get
        Set(ByVal Value As Double)
            _maxContainerWeightGrams = Value
        End Set
    End Property
    ''' <summary>
    ''' An Integer, as the sort details' MaxPalletWeightGrams, so a pallet limit of hundreds of
    ''' kilograms in grams fits.
    ''' </summary>
    Public Property maxPalletWeightGrams() As Integer
        Get
            Return _maxPalletWeightGrams
        End Get
        Set(ByVal Value As Integer)
            _maxPalletWeightGrams = Value
        End Set
    End Property
    ''' <summary>
    ''' Paired with the OutProv property below. The two are stored separately and nothing keeps them
    ''' in any order relative to maxContainerPerPallet.
    ''' </summary>
    Public Property minContainerPerPalletInProv() As Short
        Get
            Return _minContainerPerPalletInProv
        End Get
        Set(ByVal Value As Short)
            _minContainerPerPalletInProv = Value
        End Set
    End Property
    Public Property minContainerPerPalletOutProv() As Short
        Get
            Return _minContainerPerPalletOutProv
        End Get
        Set(ByVal Value As Short)
            _minContainerPerPalletOutProv = Value
        End Set
    End Property
    ''' <summary>
    ''' Short, so at most 32,767. It is not compared against the two minimums anywhere in this
    ''' class.
    ''' </summary>
    Public Property maxContainerPerPallet() As Short
        Get
            Return _maxContainerPerPallet
        End Get
        Set(ByVal Value As Short)
            _maxContainerPerPallet = Value
        End Set
    End Property
    ''' <summary>
    ''' The brick pile counts are Integers, unlike the Short container counts, so they can exceed
    ''' 32,767.
    ''' </summary>
    Public Property minBrickPilePiecesPerPalletInProv() As Integer
        Get
            Return _minBrickPilePiecesPerPalletInProv
        End Get
        Set(ByVal Value As Integer)
            _minBrickPilePiecesPerPalletInProv = Value
        End Set
    End Property
    Public Property minBrickPilePiecesPerPalletOutProv() As Integer
        Get
            Return _minBrickPilePiecesPerPalletOutProv
        End Get
        Set(ByVal Value As Integer)
            _minBrickPilePiecesPerPalletOutProv = Value
        End Set
    End Property
    Public Property maxBrickPilePiecesPerPallet() As Integer
        Get
            Return _maxBrickPilePiecesPerPallet
        End Get
        Set(ByVal Value As Integer)
            _maxBrickPilePiecesPerPallet = Value
        End Set
    End Property
    ''' <summary>
    ''' Free text, "" on construction.
    ''' </summary>
    Public Property mailSize() As String
        Get
            Return _mailSize
        End Get
        Set(ByVal Value As String)
            _mailSize = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag, independent of mailSize.
    ''' </summary>
    Public Property mailSizeRigid() As Boolean
        Get
            Return _mailSizeRigid
        End Get
        Set(ByVal Value As Boolean)
            _mailSizeRigid = Value
        End Set
    End Property
    Public Property phantomMail() As Boolean
        Get
            Return _phantomMail
        End Get
        Set(ByVal Value As Boolean)
            _phantomMail = Value
        End Set
    End Property
    ''' <summary>
    ''' The office name, postal code and site number are three separate strings. Nothing here keeps
    ''' them consistent with one another.
    ''' </summary>
    Public Property officeOfDeposit() As String
        Get
            Return _officeOfDeposit
        End Get
        Set(ByVal Value As String)
            _officeOfDeposit = Value
        End Set
    End Property
    Public Property officeOfDepositPC() As String
        Get
            Return _officeOfDepositPC
        End Get
        Set(ByVal Value As String)
            _officeOfDepositPC = Value
        End Set
    End Property
    Public Property officeOfDepositSiteNumber() As String
        Get
            Return _officeOfDepositSiteNumber
        End Get
        Set(ByVal Value As String)
            _officeOfDepositSiteNumber = Value
        End Set
    End Property
    Public Property sortSpaceInPC() As Boolean
        Get
            Return _sortSpaceInPC
        End Get
        Set(ByVal Value As Boolean)
            _sortSpaceInPC = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag, False on construction.
    ''' </summary>
    Public Property useUnverifiedOfficeOfDeposit() As Boolean
        Get
            Return _useUnverifiedOfficeOfDeposit
        End Get
        Set(ByVal Value As Boolean)
            _useUnverifiedOfficeOfDeposit = Value
        End Set
    End Property
    Public Property pctMode() As Boolean
        Get
            Return _pctMode
        End Get
        Set(ByVal Value As Boolean)
            _pctMode = Value
        End Set
    End Property
    ''' <summary>
    ''' This and timeCommittedIfEligible are separate flags; both may be True at once.
    ''' </summary>
    Public Property timeCommitted() As Boolean
        Get
            Return _timeCommitted
        End Get
        Set(ByVal Value As Boolean)
            _timeCommitted = Value
        End Set
    End Property
    Public Property timeCommittedIfEligible() As Boolean
        Get
            Return _timeCommittedIfEligible
        End Get
        Set(ByVal Value As Boolean)
            _timeCommittedIfEligible = Value
        End Set
    End Property
    ''' <summary>
    ''' This and containerPrintFileName both start False and are independent.
    ''' </summary>
    Public Property containerPrintJobName() As Boolean
        Get
            Return _containerPrintJobName
        End Get
        Set(ByVal Value As Boolean)
            _containerPrintJobName = Value
        End Set
    End Property
    Public Property containerPrintFileName() As Boolean
        Get
            Return _containerPrintFileName
        End Get
        Set(ByVal Value As Boolean)
            _containerPrintFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the saved useRetiredPC key at construction. Later assignments change only this
    ''' instance, since nothing in this class writes values back to settings.
    ''' </summary>
    Public Property retiredPC() As Boolean
        Get
            Return _retiredPC
        End Get
        Set(ByVal Value As Boolean)
            _retiredPC = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the sortUncorrectable key at construction.
    ''' </summary>
    Public Property includeUncorrectable() As Boolean
        Get
            Return _includeUncorrectable
        End Get
        Set(ByVal Value As Boolean)
            _includeUncorrectable = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the sortQuestionable key at construction.
    ''' </summary>
    Public Property includeQuestionable() As Boolean
        Get
            Return _includeQuestionable
        End Get
        Set(ByVal Value As Boolean)
            _includeQuestionable = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from sortUncodedAsResidue, the one check-box key read with fallback 0.
    ''' </summary>
    Public Property uncodedAsResidue() As Boolean
        Get
            Return _uncodedAsResidue
        End Get
        Set(ByVal Value As Boolean)
            _uncodedAsResidue = Value
        End Set
    End Property
    Public Property assumeUncodedAsCanadian() As Boolean
        Get
            Return _assumeUncodedAsCanadian
        End Get
        Set(ByVal Value As Boolean)
            _assumeUncodedAsCanadian = Value
        End Set
    End Property
    Public Property splitLargeBundles() As Boolean
        Get
            Return _splitLargeBundles
        End Get
        Set(ByVal Value As Boolean)
            _splitLargeBundles = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as "". It is stored separately from doMailingPlan and mailingPlanID, and no link
    ''' between them is enforced here.
    ''' </summary>
    Public Property mailingPlanFile() As String
        Get
            Return _mailingPlanFile
        End Get
        Set(ByVal Value As String)
            _mailingPlanFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the CADoMailingPlan key at construction.
    ''' </summary>
    Public Property doMailingPlan() As Boolean
        Get
            Return _doMailingPlan
        End Get
        Set(ByVal Value As Boolean)
            _doMailingPlan = Value
        End Set
    End Property
    ''' <summary>
    ''' This is the one string the constructor never sets, so it is Nothing on a new instance while
    ''' the other strings start as "".
    ''' </summary>
    Public Property mailingPlanID() As String
        Get
            Return _mailingPlanID
        End Get
        Set(ByVal Value As String)
            _mailingPlanID = Value
        End Set
    End Property
    ''' <summary>
    ''' A Single holds about seven significant digits, so a rate such as 0.13 is stored only
    ''' approximately.
    ''' </summary>
    Public Property taxRate() As Single
        Get
            Return _taxRate
        End Get
        Set(ByVal Value As Single)
            _taxRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Wider than Short, but the constructor passes its value through CShort. A value from settings
    ''' is therefore capped at 32,767, while a caller can assign more.
    ''' </summary>
    Public Property OELNumberOfStars() As Integer
        Get
            Return _OELNumberOfStars
        End Get
        Set(ByVal Value As Integer)
            _OELNumberOfStars = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the CAOELFrontAndEnd setting, with False as the fallback.
    ''' </summary>
    Public Property OELFrontAndEnd() As Boolean
        Get
            Return _OELFrontAndEnd
        End Get
        Set(ByVal Value As Boolean)
            _OELFrontAndEnd = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed Short but assigned OELStars members in the constructor; Option Strict Off lets
    ''' that conversion pass implicitly.
    ''' </summary>
    Public Property OELStarsPosition() As Short
        Get
            Return _OELStarsPosition
        End Get
        Set(ByVal Value As Short)
            _OELStarsPosition = Value
        End Set
    End Property
    ''' <summary>
    ''' Markers are stored as given. Equal values, such as the default "*" for both bundle and
    ''' container, are allowed.
    ''' </summary>
    Public Property bundleBreakString() As String
        Get
            Return _bundleBreakString
        End Get
        Set(ByVal Value As String)
            _bundleBreakString = Value
        End Set
    End Property
    Public Property containerBreakString() As String
        Get
            Return _containerBreakString
        End Get
        Set(ByVal Value As String)
            _containerBreakString = Value
        End Set
    End Property
    Public Property palletBreakString() As String
        Get
            Return _palletBreakString
        End Get
        Set(ByVal Value As String)
            _palletBreakString = Value
        End Set
    End Property
    Public Property cityBreakString() As String
        Get
            Return _cityBreakString
        End Get
        Set(ByVal Value As String)
            _cityBreakString = Value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the CABagBunAddBundleBreak setting, with True as the fallback.
    ''' </summary>
    Public Property bagBunWithBreak() As Boolean
        Get
            Return _bagBunWithBreak
        End Get
        Set(ByVal Value As Boolean)
            _bagBunWithBreak = Value
        End Set
    End Property
    ''' <summary>
    ''' Free text, "" on construction.
    ''' </summary>
    Public Property monoPalType() As String
        Get
            Return _monoPalType
        End Get
        Set(ByVal Value As String)
            _monoPalType = Value
        End Set
    End Property
    Public Property doBrickPile() As Boolean
        Get
            Return _doBrickPile
        End Get
        Set(ByVal Value As Boolean)
            _doBrickPile = Value
        End Set
    End Property
    ''' <summary>
    ''' level4 and level3 are independent flags, and nothing here stops both being True.
    ''' </summary>
    Public Property level4() As Boolean
        Get
            Return _level4
        End Get
        Set(ByVal Value As Boolean)
            _level4 = Value
        End Set
    End Property
    Public Property level3() As Boolean
        Get
            Return _level3
        End Get
        Set(ByVal Value As Boolean)
            _level3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag, False on construction.
    ''' </summary>
    Public Property residue() As Boolean
        Get
            Return _residue
        End Get
        Set(ByVal Value As Boolean)
            _residue = Value
        End Set
    End Property
    ''' <summary>
    ''' False on construction, and never read from settings.
    ''' </summary>
    Public Property tenPCTMinPallet() As Boolean
        Get
            Return _tenPCTMinPallet
        End Get
        Set(ByVal Value As Boolean)
            _tenPCTMinPallet = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag, False on construction.
    ''' </summary>
    Public Property restructure() As Boolean
        Get
            Return _restructure
        End Get
        Set(ByVal Value As Boolean)
            _restructure = Value
        End Set
    End Property
    ''' <summary>
    ''' Both customer strings are stored unchecked and start as "".
    ''' </summary>
    Public Property customerReference() As String
        Get
            Return _customerReference
        End Get
        Set(ByVal Value As String)
            _customerReference = Value
        End Set
    End Property
    Public Property customerCAClientInformation() As String
        Get
            Return _customerCAClientInformation
        End Get
        Set(ByVal Value As String)
            _customerCAClientInformation = Value
        End Set
    End Property


    '-------------------------------------------------------------------------------
    'Private Variables
    '-------------------------------------------------------------------------------

    Private _printLabelsOptionCA As PrintLabelsOptionsCA
    ''' <summary>
    ''' Like every field here, it is copied by Clone, so its type must stay serializable.
    ''' </summary>
    Private _PrintReportsOptionCA As PrintReportsOptionsCA

    ''' <summary>
    ''' These private fields, not the properties, are what Clone copies. A new field is cloned
    ''' automatically provided its type is serializable.
    ''' </summary>
    Private _iAddressSOMID As String
    Private _sortOnlyIf95Percent As Boolean
    Private _doSortation As Boolean
    Private _sortType As String
    Private _pieceWeight As Double
    Private _pieceThickness As Double
    Private _pieceLength As Double
    Private _pieceHeight As Double
    Private _variableThickness As Boolean
    Private _uncodedAsMachineable As Boolean
    Private _machineableLabelsOnly As Boolean
    Private _machineableLabelsOnlyNumberOfContainers As Short
    Private _machineableLabelsOnlyNumberOfPallets As Short
    Private _machineableLabelsOnlyContaiersFillPage As Boolean
    Private _maxPerBundle As Short
    Private _maxPerContainer As Short
    Private _minVolumePerDeposit As Short
    Private _containerType As String
    Private _maxContainerWeightGrams As Double
    ''' <summary>
    ''' Integer, holding up to 2,147,483,647 grams.
    ''' </summary>
    Private _maxPalletWeightGrams As Integer
    Private _minContainerPerPalletInProv As Short
    Private _minContainerPerPalletOutProv As Short
    Private _maxContainerPerPallet As Short

    Private _minBrickPilePiecesPerPalletInProv As Integer
    Private _minBrickPilePiecesPerPalletOutProv As Integer
    Private _maxBrickPilePiecesPerPallet As Integer
    Private _mailSize As String
    Private _mailSizeRigid As Boolean
    Private _phantomMail As Boolean
    Private _officeOfDeposit As String
    Private _officeOfDepositPC As String
    Private _officeOfDepositSiteNumber As String
    Private _sortSpaceInPC As Boolean
    Private _useUnverifiedOfficeOfDeposit As Boolean
    Private _pctMode As Boolean
    Private _timeCommitted As Boolean
    Private _timeCommittedIfEligible As Boolean
    Private _containerPrintJobName As Boolean
    Private _containerPrintFileName As Boolean
    Private _retiredPC As Boolean
    Private _includeUncorrectable As Boolean
    Private _includeQuestionable As Boolean
    Private _uncodedAsResidue As Boolean
    Private _assumeUncodedAsCanadian As Boolean
    Private _splitLargeBundles As Boolean
    Private _mailingPlanFile As String
    Private _doMailingPlan As Boolean
    ''' <summary>
    ''' Left Nothing by the constructor. Callers reading it before a set get Nothing, not "".
    ''' </summary>
    Private _mailingPlanID As String
    Private _taxRate As Single
    Private _OELNumberOfStars As Integer
    Private _OELFrontAndEnd As Boolean
    ''' <summary>
    ''' Holds the OELStars value chosen in the constructor, converted to Short.
    ''' </summary>
    Private _OELStarsPosition As Short
    Private _bundleBreakString As String
    Private _containerBreakString As String
    Private _palletBreakString As String
    Private _cityBreakString As String
    Private _bagBunWithBreak As Boolean
    Private _monoPalType As String
    Private _doBrickPile As Boolean
    Private _level4 As Boolean
    Private _level3 As Boolean
    Private _residue As Boolean
    Private _tenPCTMinPallet As Boolean 'ability to override 10% minimum pallet weight
    Private _restructure As Boolean

    Private _customerReference As String
    Private _customerCAClientInformation As String

End Class

''' <summary>
''' Running tallies of a sort, all public fields starting at 0. Unlike CASortOptions it is not
''' marked Serializable. The Cnt fields are Int64 and are the only ones summed by
''' getTotalSortedCount.
''' </summary>
Public Class CASortResults
    ''' <summary>
    ''' Integer counters start at 0 and are not part of getTotalSortedCount.
    ''' </summary>
    Public BrickPiledPalletCount As Integer
    Public Number_of_Containers As Integer
    Public CurrentBundle As Integer
    Public GroupFCP As Integer
    Public RuralDF As Integer
    Public UrbanDF As Integer
    Public UrbanDMD As Integer
    Public RuralRR As Integer
    Public GroupDCF As Integer
    Public GroupResidue As Integer
    Public CurrentMonoPallet As Integer
    Public RegPalletCount As Integer
    Public MechanizedCount As Integer

    ''' <summary>
    ''' Int64 counts. These seven fields are what getTotalSortedCount adds.
    ''' </summary>
    Public GroupFCPCnt As Int64
    Public RuralDFCnt As Int64
    Public UrbanDFCnt As Int64
    Public UrbanDMDCnt As Int64
    Public RuralRRCnt As Int64
    Public GroupDCFCnt As Int64
    Public GroupResidueCnt As Int64

    ''' <summary>
    ''' Sums the seven Cnt fields only; Integer counters such as CurrentBundle, RegPalletCount or
    ''' MechanizedCount are not included. Example: UrbanDMDCnt 1,200, RuralRRCnt 300,
    ''' GroupResidueCnt 45 and the rest 0 give 1,545. Friend, so it is visible only inside this
    ''' assembly.
    ''' </summary>
    Friend Function getTotalSortedCount() As Int64
        ' The addition runs entirely in Int64, so the total can pass the Integer limit of
        ' 2,147,483,647 without overflow. The order of the terms does not affect the result.
        Return (UrbanDMDCnt + RuralRRCnt + UrbanDFCnt + RuralDFCnt + GroupDCFCnt + GroupFCPCnt + GroupResidueCnt)
    End Function

End Class
