' Holds the program's runtime settings: service addresses, servlet and file names, table and
' column names with sizes, product values and mode flags. Sub New picks one mode (PROD, DEV, TEST
' or DEMO) from the debugger, the executable's file name and whether a local server answers, then
' rewrites every address for that mode. Environment variables are applied next and can force debug
' or log output or send all addresses to one server. The settings URIs are built last from the
' final SASWL address, so they are Nothing until construction ends. Building an instance also
' creates the temp folder and, in DEV, probes a server.
Option Compare Text
Option Explicit On
Option Strict On
Imports System.Windows.Forms

''' <summary>
''' Every mode-dependent value is private and is only reassigned inside Sub New, so all readers of
''' one instance see the same mode and addresses once construction has finished.
''' </summary>
Public Class Constants
    'Variables. 
    'SERVER_DOMAIN_NAME_CA_NCOA is intentionally not ReadOnly since this
    'may be change on the fly under specific conditions as required.
    Private _SERVER_DOMAIN_NAME_CA_NCOA_NEW As String = "https://ncoa.example/"
    ''' <summary>
    ''' A full URL with scheme and trailing slash, unlike the host-and-port form returned by
    ''' SERVER_DOMAIN_NAME_CA_NCOA_OLD.
    ''' </summary>
    Public ReadOnly Property SERVER_DOMAIN_NAME_CA_NCOA_NEW As String
        Get
            Return Me._SERVER_DOMAIN_NAME_CA_NCOA_NEW
        End Get
    End Property
    ''' <summary>
    ''' Host names only, with no scheme or path; in DEV, TEST and DEMO the CA value gains a port,
    ''' while the US value is the same in every mode unless IADDRESS_SERVER is set.
    ''' </summary>
    Private sSERVER_DOMAIN_NAME_CA_NCOA As String = "ncoa.example"
    Private sSERVER_DOMAIN_NAME_US_NCOA As String = "ncoa.example"
    ''' <summary>
    ''' In production the download and SASWL addresses share one base, but each mode and the
    ''' IADDRESS_SERVER override set them separately.
    ''' </summary>
    Private sSERVER_DOWNLOAD_URL As String = "https://online.example/SASWL/"
    Private sSERVER_PCT_URL As String = "https://ssl.example/PCTargeting/"
    Private sSERVER_DSF2 As String = "https://ssl.example/DSF2/"
    Private _SERVER_HWS_URL As String = "https://ws.example/HWS/rest/"
    Public ReadOnly Property SERVER_HWS_URL As String
        Get
            Return Me._SERVER_HWS_URL
        End Get
    End Property

    Private _QR_URL As String = "http://q.example/Q"
    Public ReadOnly Property QR_URL() As String
        Get
            Return Me._QR_URL
        End Get
    End Property

    Private _SERVER_US_CORRECTION_APP As String = "flgUSCorO.ASP"
    Public ReadOnly Property SERVER_US_CORRECTION_APP As String
        Get
            Return Me._SERVER_US_CORRECTION_APP
        End Get
    End Property

    Private _SERVER_US_CORRECTION_APP_GET_DATA As String = "flgUSCorO.ASP"
    Public ReadOnly Property SERVER_US_CORRECTION_APP_GET_DATA As String
        Get
            Return Me._SERVER_US_CORRECTION_APP_GET_DATA
        End Get
    End Property

    ''' <summary>
    ''' A servlet name only; it is not joined to any base address in this class.
    ''' </summary>
    Public ReadOnly US_CORRECTION_SERVLET As String = "USCor"


    ''' <summary>
    ''' Stays Nothing until the final lines of Sub New, which build it from whatever SASWL address
    ''' the mode and overrides left.
    ''' </summary>
    Private _SERVLET_SASWL_SETTINGS_URI As Uri
    Public ReadOnly Property SERVLET_SASWL_SETTINGS_URI As Uri
        Get
            Return Me._SERVLET_SASWL_SETTINGS_URI
        End Get
    End Property

    Private _SERVLET_SASWL_SEED_RECORD_SYNC_URI As Uri
    Public ReadOnly Property SERVLET_SASWL_SEED_RECORD_SYNC_URI As Uri
        Get
            Return Me._SERVLET_SASWL_SEED_RECORD_SYNC_URI
        End Get
    End Property


    Private _SERVLET_PAF_REMOTEVERIFICATIONLOGIN As String = "remoteVerificationLogin"
    Public ReadOnly Property SERVLET_PAF_REMOTEVERIFICATIONLOGIN As String
        Get
            Return _SERVLET_PAF_REMOTEVERIFICATIONLOGIN
        End Get
    End Property
    Private _SERVLET_PAF_REMOTEPAFREGISTRATION As String = "remotePAFRegistration"
    Public ReadOnly Property SERVLET_PAF_REMOTEPAFREGISTRATION As String
        Get
            Return _SERVLET_PAF_REMOTEPAFREGISTRATION
        End Get
    End Property
    Private _SERVLET_PAF_CUSTOMERPAFUPDATE As String = "customerPAFUpdate"
    Public ReadOnly Property SERVLET_PAF_CUSTOMERPAFUPDATE As String
        Get
            Return _SERVLET_PAF_CUSTOMERPAFUPDATE
        End Get
    End Property
    Private _SERVLET_PAF_SERVERUPTEST As String = "serverUpTest"
    Public ReadOnly Property SERVLET_PAF_SERVERUPTEST As String
        Get
            Return _SERVLET_PAF_SERVERUPTEST
        End Get
    End Property

    Private sSERVER_PAF_URL As String = "https://online.example/PAF/"
    Private sSERVER_SASWL_URL As String = "https://online.example/SASWL/"
    Private sSERVER_CLUSTER_URL As String = "https://online.example/CAClusterCorrection/"

    'Current runtime environment
    Private ReadOnly PROD_MODE As String = "PROD"
    Private ReadOnly DEV_MODE As String = "DEV"
    Private ReadOnly TEST_MODE As String = "TEST"
    Private ReadOnly DEMO_MODE As String = "DEMO"

    ''' <summary>
    ''' ReadOnly fields may still be assigned inside Sub New, which is how the modes and the
    ''' environment variables set DEBUG_MODE and LOG_MODE; after construction they cannot change.
    ''' </summary>
    Private ReadOnly DEBUG_MODE As Boolean = False
    Public ReadOnly LOG_MODE As Boolean = False
    Public ReadOnly APP_PARAM As String = "IADD64"
    ''' <summary>
    ''' Replaced in DEV, TEST and DEMO by a mode-specific file name; DOWNLOAD_APP returns the
    ''' current value.
    ''' </summary>
    Private ReadOnly sDOWNLOAD_APP As String = "FIADDDWN64.exe"
    Private ReadOnly sDOWNLOAD_APP_OLD As String = "FIADDWN64b.exe"
    Public ReadOnly DOWNLOAD_APP_LOG As String = "FIADDDWN.log"
    Public ReadOnly UPDATE_APP As String = "FIADDUPD64.exe"
    Public ReadOnly DOWNLOAD_PARAM As String = "/d /r /p"
    Public ReadOnly DOWNLOAD_SERVLET As String = "Verify"
    Public ReadOnly PROMPT_UPDATE_SERVLET As String = "PromptUpdate"

    Private sNEWSFEED_URL As String = "https://www.example/fsweb/feed/"
    ''' <summary>
    ''' Public but assigned again in Sub New when IADDRESS_SERVER is set, where only the host is
    ''' swapped and the path is kept.
    ''' </summary>
    Public ReadOnly DEMOGRAPHICS_URL As String = "https://pct.garrovio.com/Demographics/"
    Public ReadOnly PEACHTREE_URL As String = "https://fastapi.peachtreedata.com/api/jobs/"
    Public ReadOnly PDX_URL As String = "https://pdx.usps.com/api/"

    Public ReadOnly SERPProductName As String = "iAddress"
    Public Const IADDRESS_DMD_SERIAL_NUMBER As String = "P3102025561101"

    Public ReadOnly SERPVersion As String = "4.0"
    Public ReadOnly SERPVersionTextOnStatementOfMailing As String = "Version 5"
    Public ReadOnly CASSVersionForCASSHEADER As String = "Version 4"

    Public Const SERP_2025_ExpiryDate_YEAR As String = "2026"
    Public Const SERP_2025_ExpiryDate_MONTH As String = "01"
    Public Const SERP_2025_ExpiryDate_DAY As String = "09"
    Public Const SERPExpiryDate_YEAR As String = "2026"
    Public Const SERPExpiryDate_MONTH As String = "01"
    Public Const SERPExpiryDate_DAY As String = "09"

    ''' <summary>
    ''' A field initializer, so it is evaluated before the body of Sub New; Convert.ToInt32 turns a
    ''' padded value such as "01" into 1, and a month or day outside the calendar would make the
    ''' DateTime constructor throw ArgumentOutOfRangeException during construction. Unlike its
    ''' neighbours it is neither Const nor ReadOnly, so any holder of the instance can replace it.
    ''' </summary>
    Public SERPExpiryDate As DateTime = New DateTime(Convert.ToInt32(SERPExpiryDate_YEAR), Convert.ToInt32(SERPExpiryDate_MONTH), Convert.ToInt32(SERPExpiryDate_DAY))

    Private sAppName As String
    ''' <summary>
    ''' Starts as PROD, and Sub New only leaves it there when no mode block matches.
    ''' </summary>
    Private sCurrentMode As String = PROD_MODE

    Public Const TABLE_ADDLIST As String = "addlist"
    Public Const TABLE_JOBTABLE As String = "JobTable"

    'All column names and sizes here.  Note: SQLite IGNORES the length for VARCHAR.
    'Named ADDLIST_COLUMN_XXXX_NAME where XXXX is the name used to identify it and the name is in the SQL statement.
    'Named ADDLIST_COLUMN_XXXX_SIZE where XXXX is the name used to identify it and the size is the length of the column.
    'All columns (not just Pac ones) are here for reference.
    'Note: not all of these columns are in a table.  Not all tables have all columns.  See the Visual Designers.
    'if you see one here thats not in there then add it.

    'NEW BUT also defined in the table class.
    Public ReadOnly ADDLIST_COLUMN_IADDRESS_ID_NAME As String = "iAddressID"

    Public ReadOnly ADDLIST_COLUMN_FIRM_NAME_NAME As String = "FIRM_NAME"
    Public ReadOnly ADDLIST_COLUMN_FIRM_NAME_SIZE As Integer = 65

    Public ReadOnly ADDLIST_COLUMN_ADDTYPE_NAME As String = "AddType"
    Public ReadOnly ADDLIST_COLUMN_ADDTYPE_SIZE As Integer = 1

    Public ReadOnly ADDLIST_COLUMN_ADD_NAME As String = "ADD"
    Public ReadOnly ADDLIST_COLUMN_ADD_SIZE As Integer = 255

    Public ReadOnly ADDLIST_COLUMN_ADD2_NAME As String = "ADD2"
    Public ReadOnly ADDLIST_COLUMN_ADD2_SIZE As Integer = 255

    Public ReadOnly ADDLIST_COLUMN_CITY_NAME As String = "CITY"
    Public ReadOnly ADDLIST_COLUMN_CITY_SIZE As Integer = 60

    Public ReadOnly ADDLIST_COLUMN_PROV_NAME As String = "PROV"
    Public ReadOnly ADDLIST_COLUMN_PROV_SIZE As Integer = 30

    Public ReadOnly ADDLIST_COLUMN_STATE_NAME As String = "STATE"
    Public ReadOnly ADDLIST_COLUMN_STATE_SIZE As Integer = 30

    Public ReadOnly ADDLIST_COLUMN_PC_NAME As String = "PC"
    Public ReadOnly ADDLIST_COLUMN_PC_SIZE As Integer = 12

    Public ReadOnly ADDLIST_COLUMN_ZIP_NAME As String = "ZIP"
    Public ReadOnly ADDLIST_COLUMN_ZIP_SIZE As Integer = 12

    Public ReadOnly ADDLIST_COLUMN_COUNTRY_NAME As String = "COUNTRY"
    Public ReadOnly ADDLIST_COLUMN_COUNTRY_SIZE As Integer = 50

    Public ReadOnly ADDLIST_COLUMN_VALID_NAME As String = "Valid"
    Public ReadOnly ADDLIST_COLUMN_VALID_SIZE As Integer = 1

    Public ReadOnly ADDLIST_COLUMN_URBANIZATION_NAME As String = "URBANIZATION"
    Public ReadOnly ADDLIST_COLUMN_URBANIZATION_SIZE As Integer = 30

    Public ReadOnly ADDLIST_COLUMN_POBOXTYPE_NAME As String = "POBOXTYPE"
    Public ReadOnly ADDLIST_COLUMN_POBOXTYPE_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_POBOXNUMBER_NAME As String = "POBOXNUMBER"
    Public ReadOnly ADDLIST_COLUMN_POBOXNUMBER_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_STATUS_NAME As String = "Status"
    Public ReadOnly ADDLIST_COLUMN_STATUS_SIZE As Integer = 30

    Public ReadOnly ADDLIST_COLUMN_IADDSTATUS_NAME As String = "IADDSTATUS"
    Public ReadOnly ADDLIST_COLUMN_IADDSTATUS_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_DUPES_NAME As String = "Dupes"
    'NOTE THAT dupes is very different in serp and earlier.

    Public ReadOnly ADDLIST_COLUMN_ADD_LOCALE_NAME As String = "ADD_LOCALE"
    Public ReadOnly ADDLIST_COLUMN_ADD_LOCALE_SIZE As Integer = 1

    Public ReadOnly ADDLIST_COLUMN_COMMENT_NAME As String = "Comment"
    Public ReadOnly ADDLIST_COLUMN_COMMENT_SIZE As Integer = 255

    Public ReadOnly ADDLIST_COLUMN_CORRECT_NAME As String = "Correct"
    Public ReadOnly ADDLIST_COLUMN_CORRECT_SIZE As Integer = 40

    Public ReadOnly ADDLIST_COLUMN_CORRECT_TEXT_NAME As String = "Correct_Text"
    Public ReadOnly ADDLIST_COLUMN_CORRECT_TEXT_SIZE As Integer = 255

    Public ReadOnly ADDLIST_COLUMN_BARCODE_NAME As String = "BARCODE"
    Public ReadOnly ADDLIST_COLUMN_BARCODE_SIZE As Integer = 65

    Public ReadOnly ADDLIST_COLUMN_ZIP_9_NAME As String = "ZIP_9"
    Public ReadOnly ADDLIST_COLUMN_ZIP_9_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_ZIP_4_NAME As String = "ZIP_4"
    Public ReadOnly ADDLIST_COLUMN_ZIP_4_SIZE As Integer = 4

    Public ReadOnly ADDLIST_COLUMN_LACS_NAME As String = "LACS"
    Public ReadOnly ADDLIST_COLUMN_LACS_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_DPV_NAME As String = "DPV"
    Public ReadOnly ADDLIST_COLUMN_DPV_SIZE As Integer = 32

    Public ReadOnly ADDLIST_COLUMN_SUITELINK_NAME As String = "SUITELINK"
    Public ReadOnly ADDLIST_COLUMN_SUITELINK_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_DEFAULT_NAME As String = "Default"
    Public ReadOnly ADDLIST_COLUMN_DEFAULT_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_DELIVERY_POINT_NAME As String = "DELIVERY_POINT"
    Public ReadOnly ADDLIST_COLUMN_DELIVERY_POINT_SIZE As Integer = 3

    Public ReadOnly ADDLIST_COLUMN_CARRIER_ROUTE_NAME As String = "CARRIER_ROUTE"
    Public ReadOnly ADDLIST_COLUMN_CARRIER_ROUTE_SIZE As Integer = 5

    Public ReadOnly ADDLIST_COLUMN_ELOT_NAME As String = "ELOT"
    Public ReadOnly ADDLIST_COLUMN_ELOT_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_WALK_NAME As String = "WALK"
    Public ReadOnly ADDLIST_COLUMN_WALK_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_COUNTY_CODE_NAME As String = "COUNTY_CODE"
    Public ReadOnly ADDLIST_COLUMN_COUNTY_CODE_SIZE As Integer = 5

    Public ReadOnly ADDLIST_COLUMN_COUNTY_NAME As String = "COUNTY"
    Public ReadOnly ADDLIST_COLUMN_COUNTY_SIZE As Integer = 5

    Public ReadOnly ADDLIST_COLUMN_FLG_TIMEZONE_NAME As String = "FLG_TIMEZONE"
    ''' <summary>
    ''' The FLG_ sizes are typed Short, unlike the Integer sizes above, so code that reads them gets
    ''' a Short.
    ''' </summary>
    Public ReadOnly ADDLIST_COLUMN_FLG_TIMEZONE_SIZE As Short = 16

    Public ReadOnly ADDLIST_COLUMN_FLG_GEOLAT_NAME As String = "FLG_GEOLAT"
    Public ReadOnly ADDLIST_COLUMN_FLG_GEOLAT_SIZE As Short = 16

    Public ReadOnly ADDLIST_COLUMN_FLG_GEOLONG_NAME As String = "FLG_GEOLONG"
    Public ReadOnly ADDLIST_COLUMN_FLG_GEOLONG_SIZE As Short = 16

    Public ReadOnly ADDLIST_COLUMN_FLG_NEARESTPC_NAME As String = "FLG_NEARESTPC"
    Public ReadOnly ADDLIST_COLUMN_FLG_NEARESTPC_SIZE As Short = 16

    ''' <summary>
    ''' No matching _SIZE value exists for this column, nor for Dupes or iAddressID.
    ''' </summary>
    Public ReadOnly ADDLIST_COLUMN_FLG_DISTANCE_NAME As String = "FLG_DISTANCE"

    Public ReadOnly ADDLIST_COLUMN_EMAIL_VALID_NAME As String = "EMAIL_VALID"
    Public ReadOnly ADDLIST_COLUMN_EMAIL_VALID_SIZE As Integer = 20

    Public ReadOnly ADDLIST_COLUMN_EMAIL_RISK_NAME As String = "EMAIL_RISK"
    Public ReadOnly ADDLIST_COLUMN_EMAIL_RISK_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_EMAIL_DISPOSABLE_NAME As String = "EMAIL_Disposable"
    Public ReadOnly ADDLIST_COLUMN_EMAIL_DISPOSABLE_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_PHONE_VALID_NAME As String = "PHONE_VALID"
    Public ReadOnly ADDLIST_COLUMN_PHONE_VALID_SIZE As Integer = 20

    Public ReadOnly ADDLIST_COLUMN_PHONE_TYPE_NAME As String = "PHONE_TYPE"
    Public ReadOnly ADDLIST_COLUMN_PHONE_TYPE_SIZE As Integer = 10

    Public ReadOnly ADDLIST_COLUMN_PHONE_NUMBER_NAME As String = "PHONE_NUMBER"
    Public ReadOnly ADDLIST_COLUMN_PHONE_NUMBER_SIZE As Integer = 16

    Public ReadOnly ADDLIST_COLUMN_PHONE_NETWORK_NAME As String = "PHONE_NETWORK"
    Public ReadOnly ADDLIST_COLUMN_PHONE_NETWORK_SIZE As Integer = 40

    Public ReadOnly LOG_FILE_NCOA As String = "NCOA.log"
    Public ReadOnly LOG_FILE_CA_LABEL As String = "CALabel.log"
    Public ReadOnly LOG_FILE_IMPORT As String = "Import.log"

    Public ReadOnly MAILING_PLAN_ID_ALPHA_VENDOR_NUMBER As String = "E5"
    Public ReadOnly TABLE_SOM_RESERVE As String = "SOMRESERVE"
    Public ReadOnly TABLE_IMB_RESERVE As String = "IMBRESERVE"

    ''' <summary>
    ''' Checked with List.Contains, which needs an exact, case-sensitive match of the whole string.
    ''' </summary>
    Private ReadOnly SERIAL_NUMBERS_ALLOWED_TO_DEMO_NCOA_PRODUCTION As List(Of String) = New List(Of String) From {
        "662406", "766455", "780246", "821278", "886285", "890413", "999999", "788006", "780246", "823810", "797866", "780293"
    }

    Private ReadOnly SERIAL_NUMBERS_ALLOWED_TO_DEMO_NCOA_TEST As List(Of String) = New List(Of String) From {
        "662406", "766455", "780246", "821278", "886285", "890413", "999999", "788006", "780246", "823810", "797866", "780293", "811551"
    }

    ''' <summary>
    ''' Each ID sits between pipes, including the first and last, so wrapping a candidate in pipes
    ''' before String.Contains matches only whole entries.
    ''' </summary>
    Private ReadOnly WLLOGINID_ALLOWED_TO_DEMO_NCOA_PRODUCTION As String = "|16|18|20|23|"
    Private ReadOnly WLLOGINID_ALLOWED_TO_DEMO_NCOA_TEST As String = "|16|18|20|23|92|157|"

    Public ReadOnly DUPE_OPTIONS_NUM_PRIORITY_OPTIONS As Short = 6

    'Temp Path, so that it's not scattered all over the place, and can be wiped out.
    Public ReadOnly TempFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "iAddressTemp")

    ''' <summary>
    ''' The mode blocks run in a fixed order and each later match overwrites what came before: DEV,
    ''' then TEST, then DEMO, then the environment variables, then IADDRESS_SERVER. Only after all
    ''' of them are the two SASWL servlet URIs built.
    ''' </summary>
    Public Sub New()

        ' TempFolder is already set by its initializer here; CreateDirectory also creates any
        ' missing parent folders.
        If Not IO.Directory.Exists(TempFolder) Then
            IO.Directory.CreateDirectory(TempFolder)
        End If

        ' Stored upper-cased, so the EndsWith checks below match whatever case the executable's
        ' name has on disk.
        sAppName = IO.Path.GetFileName(Application.ExecutablePath).ToUpper

        ' A debugger alone is enough to enter DEV, whatever the file name; the US NCOA host is set
        ' to the same value as production.
        If Diagnostics.Debugger.IsAttached OrElse sAppName.ToUpper.EndsWith("DEV.EXE") Then
            sCurrentMode = DEV_MODE
            sSERVER_PAF_URL = "http://localhost:8080/PAF/"
            sSERVER_SASWL_URL = "http://localhost:8080/SASWL/"
            sSERVER_CLUSTER_URL = "http://localhost:8080/CAClusterCorrection/"
            sSERVER_DOWNLOAD_URL = "http://localhost:8080/SASWL/"
            sSERVER_PCT_URL = "http://localhost:8080/PCTargeting/"
            Me._QR_URL = "http://testserver.example:8080/Q"
            Me._SERVER_DOMAIN_NAME_CA_NCOA_NEW = "http://localhost:8080/"
            sSERVER_DOMAIN_NAME_CA_NCOA = "localhost:8080"
            sSERVER_DOMAIN_NAME_US_NCOA = "ncoa.example"
            sDOWNLOAD_APP = "FIADDDWN64DEV.EXE"
            sSERVER_DSF2 = "http://localhost:8080/DSF2/"
            _SERVER_HWS_URL = "http://localhost:8070/HWS/rest/"
            DEBUG_MODE = True
        End If

        ' DEV falls back to TEST when IsServerUp, given the local SASWL address and 1000, returns
        ' False. Debugging with no local server therefore runs against the test server and reports
        ' TEST. The probe uses the localhost address even if IADDRESS_SERVER is set, because that
        ' override is applied later.
        If (sAppName.ToUpper.EndsWith("TEST.EXE")) OrElse (sCurrentMode = DEV_MODE AndAlso Not IsServerUp(sSERVER_SASWL_URL, 1000)) Then
            sCurrentMode = TEST_MODE
            sSERVER_PAF_URL = "http://testserver.example:8080/PAF/"
            sSERVER_SASWL_URL = "http://testserver.example:8080/SASWL/"
            sSERVER_CLUSTER_URL = "http://testserver.example:8080/CAClusterCorrection/"
            sSERVER_DOWNLOAD_URL = "http://testserver.example:8080/SASWL/"
            sSERVER_PCT_URL = "http://testserver.example:8080/PCTargeting/"
            Me._QR_URL = "http://testserver.example:8080/Q"
            Me._SERVER_DOMAIN_NAME_CA_NCOA_NEW = "http://testserver.example:8080/"
            sSERVER_DOMAIN_NAME_CA_NCOA = "testserver.example:8080"
            sSERVER_DOMAIN_NAME_US_NCOA = "ncoa.example"
            sDOWNLOAD_APP = "FIADDDWN64TEST.EXE"
            sSERVER_DSF2 = "http://testserver.example:8080/DSF2/"
            _SERVER_HWS_URL = "http://testserver.example:8088/HWS/rest/"
            DEBUG_MODE = True
        End If

        ' Checked last among the file-name tests, so a DEMO name wins even when a debugger was
        ' attached. DSF2 and HWS still point at the test server, and DEBUG_MODE is cleared here,
        ' although the variables below can turn it back on.
        If sAppName.ToUpper.EndsWith("DEMO.EXE") Then
            sCurrentMode = DEMO_MODE
            sSERVER_PAF_URL = "http://demoserver.example:8080/PAF/"
            sSERVER_SASWL_URL = "http://demoserver.example:8080/SASWL/"
            sSERVER_CLUSTER_URL = "http://demoserver.example:8080/CAClusterCorrection/"
            sSERVER_DOWNLOAD_URL = "http://demoserver.example:8080/SASWL/"
            sSERVER_PCT_URL = "http://demoserver.example:8080/PCTargeting/"
            Me._QR_URL = "http://demoserver.example:8080/Q"
            Me._SERVER_DOMAIN_NAME_CA_NCOA_NEW = "http://demoserver.example:8080/"
            sSERVER_DOMAIN_NAME_CA_NCOA = "demoserver.example:8080"
            sSERVER_DOMAIN_NAME_US_NCOA = "ncoa.example"
            sDOWNLOAD_APP = "FIADDDWN64TEST.EXE"
            sSERVER_DSF2 = "http://testserver.example:8080/DSF2/"
            _SERVER_HWS_URL = "http://testserver.example:8088/HWS/rest/"
            DEBUG_MODE = False
        End If

        ' Only the presence of the variable is tested, not its value, and these checks can only
        ' turn the flags on, never off.
        If Not Environment.GetEnvironmentVariable("DEBUG_IADDV5") Is Nothing Then
            DEBUG_MODE = True
        End If

        If Not Environment.GetEnvironmentVariable("IADDRESSDEBUGMODE") Is Nothing Then
            DEBUG_MODE = True
        End If

        If Not Environment.GetEnvironmentVariable("IADDRESSWRITELOG") Is Nothing Then
            LOG_MODE = True
        End If

        ' IADDRESS_SERVER (for example http://127.0.0.1:8080) points every service at one server of
        ' this machine, a stand-in for a run or a test; each address keeps its own path.
        Dim localServer As String = Environment.GetEnvironmentVariable("IADDRESS_SERVER")
        ' A blank or whitespace-only value is ignored; a value that is not an absolute URI makes
        ' New Uri throw UriFormatException and the constructor fails.
        If Not String.IsNullOrWhiteSpace(localServer) Then
            sSERVER_PAF_URL = OnLocalServer(localServer, sSERVER_PAF_URL)
            sSERVER_SASWL_URL = OnLocalServer(localServer, sSERVER_SASWL_URL)
            sSERVER_CLUSTER_URL = OnLocalServer(localServer, sSERVER_CLUSTER_URL)
            sSERVER_DOWNLOAD_URL = OnLocalServer(localServer, sSERVER_DOWNLOAD_URL)
            sSERVER_PCT_URL = OnLocalServer(localServer, sSERVER_PCT_URL)
            sSERVER_DSF2 = OnLocalServer(localServer, sSERVER_DSF2)
            ' The news feed and the three public service URLs are redirected too, although no mode
            ' block changes them.
            sNEWSFEED_URL = OnLocalServer(localServer, sNEWSFEED_URL)
            DEMOGRAPHICS_URL = OnLocalServer(localServer, DEMOGRAPHICS_URL)
            PEACHTREE_URL = OnLocalServer(localServer, PEACHTREE_URL)
            PDX_URL = OnLocalServer(localServer, PDX_URL)
            _SERVER_HWS_URL = OnLocalServer(localServer, _SERVER_HWS_URL)
            _QR_URL = OnLocalServer(localServer, _QR_URL)
            _SERVER_DOMAIN_NAME_CA_NCOA_NEW = OnLocalServer(localServer, _SERVER_DOMAIN_NAME_CA_NCOA_NEW)
            sSERVER_DOMAIN_NAME_CA_NCOA = New Uri(localServer).Authority
            sSERVER_DOMAIN_NAME_US_NCOA = New Uri(localServer).Authority
        End If

        _SERVLET_SASWL_SETTINGS_URI = New Uri(Me.sSERVER_SASWL_URL & "Settings")
        _SERVLET_SASWL_SEED_RECORD_SYNC_URI = New Uri(Me.sSERVER_SASWL_URL & "SeedRecordSync")

    End Sub

    ''' <summary>
    ''' With Option Compare Text the = comparison ignores case, though sCurrentMode only ever holds
    ''' one of the four mode constants.
    ''' </summary>
    Public Function isProduction() As Boolean
        Return (PROD_MODE = sCurrentMode)
    End Function

    Public Function isTestMode() As Boolean
        Return (TEST_MODE = sCurrentMode)
    End Function

    Public Function isDevMode() As Boolean
        Return (DEV_MODE = sCurrentMode)
    End Function

    ''' <summary>
    ''' Friend, unlike the other mode tests, so it can only be called from within this assembly.
    ''' </summary>
    Friend Function isDemoMode() As Boolean

        Return (DEMO_MODE = sCurrentMode)

    End Function

    Public Function getCurrentMode() As String
        Return sCurrentMode
    End Function

    ''' <summary>
    ''' True for DEV and TEST, false for PROD and DEMO, unless DEBUG_IADDV5 or IADDRESSDEBUGMODE was
    ''' present at construction.
    ''' </summary>
    Public Function isDebugMode() As Boolean
        Return DEBUG_MODE
    End Function

    Private Shared Function OnLocalServer(ByVal server As String, ByVal url As String) As String
        Return New Uri(New Uri(server), New Uri(url).PathAndQuery).ToString
    End Function

    Public Function DSF2URL() As String
        Return sSERVER_DSF2
    End Function

    Public Function SERVER_PAF_URL() As String
        Return sSERVER_PAF_URL
    End Function
    Public Function SERVER_SASWL_URL() As String
        Return sSERVER_SASWL_URL
    End Function
    Public Function SERVER_CLUSTER_URL() As String
        Return sSERVER_CLUSTER_URL
    End Function
    Public Function SERVER_PCT_URL() As String
        Return sSERVER_PCT_URL
    End Function


    Public Function SERVER_DOWNLOAD_URL() As String
        Return sSERVER_DOWNLOAD_URL
    End Function
    ''' <summary>
    ''' Returns host and optional port with no scheme or slash, for example
    ''' "testserver.example:8080" in TEST, unlike SERVER_DOMAIN_NAME_CA_NCOA_NEW.
    ''' </summary>
    Public Function SERVER_DOMAIN_NAME_CA_NCOA_OLD() As String
        Return sSERVER_DOMAIN_NAME_CA_NCOA
    End Function
    Public Function SERVER_DOMAIN_NAME_US_NCOA() As String
        Return sSERVER_DOMAIN_NAME_US_NCOA
    End Function

    Public Function DOWNLOAD_APP() As String
        Return sDOWNLOAD_APP
    End Function

    Public Function DOWNLOAD_APP_OLD() As String
        Return sDOWNLOAD_APP_OLD
    End Function


    ''' <summary>
    ''' Uses the per-user Temp folder from My.Computer and a subfolder separate from TempFolder; the
    ''' folder is checked and created again on every call, so it is recreated if something deleted
    ''' it.
    ''' </summary>
    Public Function UPDATES_DIR() As String
        Dim sTmp As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "iAddressUpdate")

        If Not IO.Directory.Exists(sTmp) Then
            IO.Directory.CreateDirectory(sTmp)
        End If

        Return AddDirSep(sTmp)
    End Function

    ''' <summary>
    ''' Joined with no separator, so the directory string from UPDATES_DIR must end in a path
    ''' separator for this to name a file inside it.
    ''' </summary>
    Public Function UPDATER_EXE_FULL_PATH() As String
        Return UPDATES_DIR() & UPDATE_APP
    End Function

    Public Function NEWSFEED_URL() As String
        Return sNEWSFEED_URL
    End Function
    Public Function DOWNLOAD_UPDATES_URL() As String
        Return sSERVER_DOWNLOAD_URL & Me.DOWNLOAD_SERVLET
    End Function

    ''' <summary>
    ''' True when tmpSerial is in the serial list or is a whole pipe-delimited login ID. "16"
    ''' matches "|16|", but "1" does not, because "|1|" does not occur. Nothing or an empty string
    ''' becomes "||", which matches no entry, and List.Contains finds neither value, so both return
    ''' False.
    ''' </summary>
    Public Function isUserAllowedToDemoNCOA(ByVal tmpSerial As String) As Boolean

        ' The mode comes from modCustom.C rather than this instance, and every mode other than
        ' PROD (DEV, TEST and DEMO) uses the TEST lists.
        If Not modCustom.C.isProduction Then
            Return SERIAL_NUMBERS_ALLOWED_TO_DEMO_NCOA_TEST.Contains(tmpSerial) OrElse WLLOGINID_ALLOWED_TO_DEMO_NCOA_TEST.Contains("|" & tmpSerial & "|")
        End If

        Return SERIAL_NUMBERS_ALLOWED_TO_DEMO_NCOA_PRODUCTION.Contains(tmpSerial) OrElse WLLOGINID_ALLOWED_TO_DEMO_NCOA_PRODUCTION.Contains("|" & tmpSerial & "|")

    End Function

    ''' <summary>
    ''' DEMO is tested first, then TEST, then DEV, so each mode gets its own executable name, and
    ''' PROD falls through to the plain name.
    ''' </summary>
    Public Function IADDRESS_EXE() As String

        If Me.isDemoMode() Then
            Return "iAddress64DEMO.exe"
        End If

        If Me.isTestMode() Then
            Return "iAddress64Test.exe"
        End If

        ' Asks modCustom.C rather than Me, unlike the two tests above it.
        If modCustom.C.isDevMode Then
            Return "iAddress64DEV.exe"
        End If

        Return "iAddress64.exe"

    End Function

End Class
