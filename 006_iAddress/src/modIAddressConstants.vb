' modIAddressConstants: enumerations and constants of the program. Each value is the one that the
' code around its callers uses as a number or a text (named at each member).

Public Module modIAddressConstants

#Region "Job file (work file) tables and versions"
    ''' <summary>The table that holds the job's records (much code also names it "addlist" directly).</summary>
    Public Const ADDLIST_TABLE As String = "addlist"
    ''' <summary>The job file's version table; modProject.SaveJob reads it as VERSION with the field workfile.</summary>
    Public Const TABLE_NAME_VERSION As String = "VERSION"
    Public Const FLD_NAME_VERSION_VERSION As String = "VERSION"
    Public Const FLD_NAME_VERSION_WORKFILE As String = "WORKFILE"
    Public Const PJF64_EXTENSION As String = ".pjf64"

    ''' <summary>Job file versions, upgraded one step at a time by modProject.JobFileVersions.</summary>
    Public Const INVALID_VERSION As Short = -1
    Public Const VERSION_0 As Short = 0
    Public Const VERSION_1 As Short = 1
    Public Const VERSION_2 As Short = 2
    Public Const VERSION_4 As Short = 4
    Public Const VERSION_5 As Short = 5
    Public Const VERSION_6 As Short = 6
    Public Const VERSION_7 As Short = 7
    Public Const VERSION_8 As Short = 8
    Public Const VERSION_9 As Short = 9
    Public Const VERSION_10 As Short = 10
#End Region

#Region "Graphic analysis report names"
    Public Const DETAILED_VALID_REPORT As String = "Detailed Validation Report"
    Public Const DETAILED_ADDRESS_TYPE_REPORT As String = "Detailed Address Type Report"
#End Region

#Region "Canadian presort codes (the numbers modCASort.SetSortDetailsFromAutomation gives sortDetails)"
    ''' <summary>sortDetails.mailType codes.</summary>
    Public Enum MailingTypeConstant As Short
        PUBLICOMMUNICATION_LCP = 2
        PUBLICOMMUNICATION_NDG = 7
        INNOVAPOST_MACHINEABLE = 11
        PUBLICOMMUNICATION_MACHINEABLE = 12
        SERPbilingual = 13
        INNOVAPOST_SMARTMAIL = 15
        PCT_MAN = 16
        PCT_SH = 17
        PCT_MACHINEABLE = 18
    End Enum

    ''' <summary>sortDetails.mailSize codes.</summary>
    Public Enum MailingSizeConstant As Short
        SL = 1001
        Open_Size = 1002
        Dimension_Mail = 1007
    End Enum

    ''' <summary>sortDetails.ContainerTypeID codes.</summary>
    Public Enum ContainerConstant As Short
        FLAT_TUB = 2004
        LETTER_FLATAINER = 2005
    End Enum

    ''' <summary>sortDetails.Pallet codes (3001 is the default: neither).</summary>
    Public Enum PalletConstant As Short
        Rack = 3002
        MonoTray = 3004
    End Enum

    ''' <summary>Where the OEL stars go (CASortOptions.OELStarsPosition, checked as a contiguous range by ModConfigFile.ValidateJobSortCA).</summary>
    Public Enum OELStars As Short
        first = 4001
        last = 4002
        first_and_last = 4003
    End Enum

    ''' <summary>
    ''' Mail descriptions that modLCPOCX.DoCASortAndUpdateState prices by: publications (7, priced
    ''' by regional NDG level) and LCP publications (2, counted only). The other kinds are older
    ''' descriptions that no current sort type gives (they need no pricing).
    ''' </summary>
    Public Enum CanadianMailDesc As Short
        admailLCP = 2
        catalogue = 3
        admailCard = 4
        samplesDoorOff = 5
        addressedBusinessTickets = 6
        pubMail = 7
    End Enum
#End Region

#Region "US presort codes"
    ''' <summary>USSortOptions.MailClass codes; each name carries its number.</summary>
    Public Enum USPSMailClass As Short
        Standard_100 = 100
        Machinable_101 = 101
        Periodicals_102 = 102
        Parcel_103 = 103
    End Enum

    ''' <summary>
    ''' USSortOptions.MailClass codes as modIMB names them: 100 First-Class, 101 Marketing (standard),
    ''' 106 Priority Mail (the class-of-mail codes that jobWizUS writes). The flat and parcel
    ''' variants have no class code of their own in the options (the piece type tells them apart),
    ''' so no option selects them.
    ''' </summary>
    Public Enum MailClasses As Short
        FirstClass = 100
        StandardMail = 101
        PriorityMail = 106
        StandardFlat = -2
        FirstClassFlat = -3
        FirstClassParcel = -4
    End Enum

    ''' <summary>Language codes as modUSUtility.AddDollarSign compares them (the same numbers as belrorix's copy).</summary>
    Public Enum LanguageEnum As Short
        French = 1
        Spanish = 2
    End Enum
#End Region

#Region "Export and move update options"
    ''' <summary>ExportOptions.order codes, as jobWiz's extended export form writes them.</summary>
    Public Enum ExportOrderByENUM As Short
        ID = 0
        ReverseID = 1
        AscListOrder = 2
        DescListOrder = 3
        FieldName = 4
    End Enum

    ''' <summary>The export kinds that the automation passes to SetupExportAndDoExport.</summary>
    Public Enum EXPORTTYPES As Short
        REGULAR_EXPORT = 0
        DUPE_EXPORT = 1
        COMMON_EXPORT = 2
    End Enum

    ''' <summary>moveUpdateOption.NcoaExportWhichExport codes (0 all, 1 nixies, 2 matches, as jobWizUS writes them).</summary>
    Public Enum NcoaExportToShow As Short
        All = 0
        Nixies = 1
        Matches = 2
    End Enum

    ''' <summary>moveUpdateOption.NcoaPrintTransactionReport: 0 none, bit 1 print, bit 2 save.</summary>
    Public Enum PrintNcoaReportType As Short
        None = 0
    End Enum
#End Region

#Region "Old-style database signatures (modUtility.SigToInt)"
    Public Enum DatabaseType As Short
        UNKNOWN = 0
        MDBe = 1
        accdb = 2
        dBaseIII = 3
        dBaseIV = 4
        dBase5 = 5
        FoxPro2 = 6
        FoxPro2_5 = 7
        FoxPro2_6 = 8
        FoxPro3_0 = 9
        Paradox3_X = 10
        Paradox4_X = 11
        Paradox5_X = 12
        Excel3_0 = 13
        Excel4_0 = 14
        Excel5_0 = 15
        Excel12 = 16
    End Enum
#End Region

#Region "Automation steps of the older address-process list"
    ''' <summary>
    ''' The step names of the default order that modAutomate.RunAutomation queues when a job's ProcessOrder is
    ''' empty, numbered as the AutomateSettings.PROCESS_ steps that the runner (modAutomate.RunAutomationCA) acts on:
    ''' the order without the legacy filter's extra entry is the runner's order.
    ''' </summary>
    Public Enum AddressProcess As Short
        processFirstName = AutomateSettings.PROCESS_LOADFILE
        imLabelFormat = AutomateSettings.PROCESS_UNDOJOB
        canProvincialTax = AutomateSettings.PROCESS_DUPLICATES
        ControlZip4 = AutomateSettings.PROCESS_FIELDFORMATTING
        runSort = AutomateSettings.PROCESS_CORRECTION
        postalPunctuation = AutomateSettings.PROCESS_MOVEUPDATE
        canControlMovers = AutomateSettings.PROCESS_GEOCODING
        controlRemoveExtra = AutomateSettings.PROCESS_FILTER
        processCrossW_CAN = AutomateSettings.PROCESS_PCT
        processCWKeepDom_CAN = AutomateSettings.PROCESS_SORT
        runCASS = AutomateSettings.PROCESS_GENDERIZE
        runprocessRDI = AutomateSettings.PROCESS_DEMOGRAPHICSREPORT
        canRetailInit = AutomateSettings.PROCESS_QRCAMPAIGN
        runPostalCanada = AutomateSettings.PROCESS_EMAIL_VALIDATION
        runExecuteGroups = AutomateSettings.PROCESS_PHONE_VALIDATION
        geoGeocode = AutomateSettings.PROCESS_EXTENDEDEXPORT
        runBcoa2001tb = AutomateSettings.PROCESS_SQLEXPORT
        runADDBFormat = AutomateSettings.PROCESS_REGULAREXPORT
        runADDBCleanup = AutomateSettings.PROCESS_SAVEJOB
    End Enum
#End Region

#Region "Other names of the US mail class codes"
    ''' <summary>The mail class codes as USSortVerify.ProperTrayLevel and USPaveVerifyDT name them; each name carries its number (ParcelPost: 108, Parcel Select, which replaced it).</summary>
    Public Enum MailClass As Short
        bound_printed_100 = 100
        Parcel_102 = 102
        BPM_103 = 103
        ParcelPost = 108
    End Enum

    ''' <summary>The US mail class codes as USPaveVerifyVB names them (111: USPS Ground Advantage, as jobWizUS writes it).</summary>
    Public NotInheritable Class MailingUS
        Public Enum MailClass As Short
            USGroundAdvantage = 111
        End Enum
    End Class
#End Region

#Region "Canadian presort engine actions"
    ''' <summary>The ACTION of a deposit-office request to the presort engine (2: check an office by province, city, postal code and outlet).</summary>
    Public Enum CASortActions As Short
        validateOfficeOutlet = 2
    End Enum
#End Region

#Region "Products, allowed serials and outside constants"
    ''' <summary>Subscription product identifiers as modNCOAUS names them: 14 is US NCOA (the American NCOA row of FormNCOAaccount2 checks product 14).</summary>
    Public NotInheritable Class ProductEnums
        Public Enum Products As Short
            USNCOA = 14
        End Enum
    End Class

    ''' <summary>
    ''' The demographic data product of FormDemographicAccount2. Its real identifier belongs to the
    ''' licensing service and is not in the code; this number stands for it, so no subscription
    ''' file matches it and the check keeps failing closed.
    ''' </summary>
    Public Enum eProductAccess As Short
        IADDRRESS_DEMOGRAPHIC = 212
    End Enum

    ''' <summary>
    ''' Serial prefixes that may not order DSF2 (FormDSF2 lets an order go ahead only when the
    ''' serial's first six characters are not in this list, and the subscription allows it). No
    ''' serial is listed.
    ''' </summary>
    Public Const ProductAllowlist As String = ""

    ''' <summary>Excel's XlDirection.xlDown, for the late-bound Excel call in modIaddUtilities.</summary>
    Public Const xlDown As Integer = -4121

    ''' <summary>
    ''' The split state that modAutomate.RunAutomationCA resets to "open" before field formatting. No code puts a
    ''' job in it (the job states are modSetProgramState's 1 to 4).
    ''' </summary>
    Public Const STATE_SPLIT As Short = 5
#End Region

End Module
