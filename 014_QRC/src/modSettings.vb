Imports System.Management
Imports System.Globalization

Module modSettings
    ''' <summary>
    ''' Single shared registry accessor used by every getter and setter in this module.
    ''' </summary>
    Public gReg As New WinRegistry
    ''' <summary>
    ''' When one of these is not blank, the matching getter returns it verbatim and skips the
    ''' registry.
    ''' </summary>
    Public forceCurrentDataPath As String
    Public forceFutureDataPath As String
    Public forceUSDataPath As String
    Public forceRootData As String

    Public Const SETTINGS_FILE As String = "settings.prop"
    Public Const USSPECS_FILE As String = "USSpecs.mdb"
    Public Const SOMRESERVE_FILE As String = "post2.bll" ' The safe of minds reserve file
    Public Const SUBSCRIPTION_FILE As String = "rip.lll" 'Used to store the list of subscribed NCOAs
    Private Const V5_LANGUAGE_FILE_FSU As String = "lang.fsu"
    Public Const WORKPATHREGISTER_FILE As String = "filereg.rg2"

    Public Const SAVE_TO_CLOUD = "SaveToCloud" 'Upload output files to the Cloud
    ' Options constants
    Public Const G_ALWAYS As String = "0"
    Public Const G_ASKME As String = "1"
    Public Const G_NEVER As String = "2"
    ''' <summary>
    ''' G_ON has the same value as G_ASKME and G_OFF the same as G_ALWAYS. A stored "1" or "0" only
    ''' has meaning together with the option it belongs to.
    ''' </summary>
    Public Const G_ON As String = "1"
    Public Const G_OFF As String = "0"
    Public Const FIRST_RUN As String = "FirstRun"

    Public Const LASER_FORMS_DATABASE As String = "LaserForms.mdb"
    Public Const USER_LASER_FORMS_DATABASE As String = "UserLaserForms.mdb"
    Public Const GENDER_DATABASE As String = "gender.mdb"
    Public Const OBSCENE_DATABASE As String = "words.mdb"

    ' Export to file options
    Public Const EXPORT_TYPE_ACCESS97 As String = "Access 97"
    Public Const EXPORT_TYPE_ACCESS2000 As String = "Access 2000"
    Public Const EXPORT_TYPE_OFFICE365ACCESS As String = "MS Access ACCDB"
    Public Const EXPORT_TYPE_DBASE3 As String = "DBase III"
    Public Const EXPORT_TYPE_DBASE4 As String = "DBase IV"
    Public Const EXPORT_TYPE_DBASE5 As String = "DBase V"
    Public Const EXPORT_TYPE_EXCEL97 As String = "Excel 97"
    Public Const EXPORT_TYPE_EXCEL2007 As String = "Excel 2007" 'OBSOLETE TO MUCH CONFUSION
    Public Const EXPORT_TYPE_EXCEL2007X As String = "Excel 2007 (XLSX)"
    Public Const EXPORT_TYPE_EXCEL2007B As String = "Excel 2007 (XLSB)"
    Public Const EXPORT_TYPE_CSV As String = "Comma Delimited"
    Public Const EXPORT_TYPE_TABDELIMITED As String = "Tab Delimited"
    Public Const EXPORT_TYPE_FIXEDLENGTH As String = "Fixed Length"
    Public Const EXPORT_TYPE_SPECIFYDELIMITER As String = "Specify Delimiter"

    ' Xbase import options.
    Public Const XBASE_IMPORT_REGISTRY_35 = "SOFTWARE\Microsoft\Jet\3.5\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY = "SOFTWARE\Microsoft\Jet\4.0\Engines\Xbase"
    ''' <summary>
    ''' Wow6432Node is where 64-bit Windows keeps the 32-bit registry view, so the 32-bit Jet and
    ''' Access engine settings are found under these paths.
    ''' </summary>
    Public Const XBASE_IMPORT_REGISTRY_35_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Jet\3.5\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\xBase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_12_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_13_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_14_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_15_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_16_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Access Connectivity Engine\Engines\Xbase"
    ''' <summary>
    ''' The Jet and Access Xbase engines read this value to choose between STR_ANSI and STR_OEM.
    ''' </summary>
    Public Const XBASE_CODE_PAGE = "DataCodePage"
    Public Const STR_ANSI = "ANSI"
    Public Const STR_OEM = "OEM"
    Public Const SECURE_TRANSFER_1 As String = "secure_transfer_1" 'Secure Transfer of output files
    Private Const LAST_UPDATED As String = "LastUpdated" 'Update files
    Private Const LAST_UPDATE_CHECK As String = "LastUpdateCheck" 'Time since last update check
    Private Const LAST_TOUS_CHECK As String = "LastTOUSCheck" 'Time since last TOUS update
    Private Const LAST_DAILY_CHECK As String = "LastDailyCheck" ' Time since the last daily check
    Public Const SECTION_WORK As String = "SOFTWARE\Flagship\iAddress\Work" 'Obsolete Work Directory
    ''' <summary>
    ''' VB names are case-insensitive, so an unqualified Path in this module means this constant.
    ''' That is why the framework Path class is always written as IO.Path or System.IO.Path here.
    ''' </summary>
    Private Const path As String = "Path"
    Private Const path64 As String = "Path64"


    Public Const ACRONYM_DATABASE As String = "acronyms.mdb" 'Acronym Global Database. Records are Selected based on Zip Range and City Name to see if the Title can be Changed to an Acronym
    Public Const ACRONYM_TABLE As String = "list"
    Public Const USER_ACRONYM_DATABASE As String = "userAcronyms.mdb" 'Acronym User database
    Public Const USER_ACRONYM_TABLE As String = "userList"
    Public Const CONTAINER_TOP_MARGIN_OFFSET = "Container Top Offset" 'Alignment Registration for Top of Labels
    Public Const CONTAINER_LEFT_MARGIN_OFFSET = "Container Left Offset" 'Alignement Registration for Left side of labels

    Public Const STACKABLEPRINTING As String = "Special Printing" 'Set custom stackable
    Public Const STARS_FIRST As String = "StarsFirst" 'Print Stars at the beginning of the label

    Public Const STARS_LAST As String = "StarsLast" 'Print Stars at the end of the label
    Public Const US_OEL_STARS As String = "StarsOnOEL" 'Print Star on the OEL

    Public Const USER_GENDER_DATABASE As String = "userGender.mdb" 'Gender Database
    Public Const USER_GENDER_TABLE As String = "userNames" 'Gender Table 
    Public Const ADD_ALL_SEED_RECORDS As String = "Add all Seed Records" 'Add all Seed Records to the IMPB Data Request file or not.

    ' iAddress and IEnvelope information for checking for updates and patches.
    Public Const IADDRESS_APP As String = "SOFTWARE\Flagship\iAddress"
    Public Const IENVELOPE_APP As String = "SOFTWARE\Flagship\iEnvelope"
    Public Const IENVELOPE_EXE As String = "iEnvelope.exe"

    Public Const AUTO_CHECK_UPDATES As String = "AutoCheckUpdates" 'Used to check whether to auto check for updates

    Public Const LABEL_TEMPLATE As String = "Label_Template" 'Type of Label - Avery8162, for example. Used by Cloud Seed File Manager
    Public Const LABEL_TEMPLATE_FORM As String = "Label Template Form" 'Form that has a Selection of Label Templates


    Public Const AVERY_STANDARD As String = "Avery Standard"
    Public Const AVERY_A4 As String = "Avery A4"
    Public Const CUSTOM_FORM As String = "Custom Form" 'Custom Label Form
    Public Const EXTRA_CONTROL_FIELDS As String = "Extra Control Fields" ' List of extra fields fields to be added to the output (continuous) control file for the IMPB
    Public Const EXTRA_EXPORT_FIELDS As String = "Extra Export Fields" 'Save Drop One Export fields 
    Public Const AUTO_SAVE As String = "AutoSave" 'Used to Determine if the Draft File should be Saved
    Public Const DELETE_AUTO_SAVE As String = "UseAutoDelete"
    Public Const NUM_DAYS_AUTO_DELETE As String = "AutoDeleteDays"
    Public Const CURRENT_LANGUAGE_IS As String = "Current Language is"
    Public Const AUDIT_TRAIL As String = "AuditTrail" 'Audit Trail - Ensembles
    ' Print Correct Report
    Public Const PRINT_CORRECTED_REPORT As String = "Corrected Report" 'Print the Corrected Report - Toggle on/off
    ' All Sort constants
    Public Const COLUMN_SINGLE_TAX_RATE As String = "SingleTaxRate"
    Public Const COLUMN_OLD_TAX_RATE As String = "TaxRate"
    Public Const COLUMN_OFFICE_OF_DEPOSIT As String = "OfficeOfDeposit"
    Public Const COLUMN_OFFICE_OF_DEPOSIT_PC As String = "OfficePC"
    Public Const COLUMN_OFFICE_OF_DEPOSIT_SITE_NUMBER As String = "OfficeSiteNumber"
    Public Const COLUMN_ENTRY_PT_ZIP As String = "EntryPointZip"
    Public Const COLUMN_ENTRY_PT_CITY As String = "EntryPointCity"
    Public Const COLUMN_ENTRY_PT_STATE As String = "EntryPointState"
    Public Const CHECK_FOR_UPDATES_SCREEN As String = "AutoCheckUpdatesScreen"
    ' Line, word, and container constants
    Public Const CONTAINER_LEFT_MARGIN As String = "Container Left Margin"
    Public Const CONTAINER_TOP_MARGIN As String = "Container Top Margin"
    Public Const CONTAINER_PRINTER_NAME As String = "Container Printer Name"
    Public Const CONTAINER_PRINTER_BIN As String = "Container Printer Bin"
    Public Const CORRECTION_NOTIFICATION As String = "Correction Notification"
    Public Const SORTATION_NOTIFICATION As String = "Sortation Notification"
    Public Const CHECK_FOR_TRUNCATION As String = "Check for Truncation"

    ' Main Menu Recent Jobs - Constant for number to display
    Public Const NUMOFRECENTJOBS As Short = 9#

    ' Form program constants.
    Public Const OEL_TRAY_POSITION As String = "OELTrayPosition"
    Public Const OEL_BUNDLE_POSITION As String = "OELBundlePosition"

    ' Language options constants
    Public Const OPT_LANGUAGE_CODE As String = "LanguageCode"
    Public Const OPT_LANGUAGE_CODE_AUTO As String = "A"
    Public Const OPT_LANGUAGE_CODE_ENGLISH As String = "E"
    Public Const OPT_LANGUAGE_CODE_FRENCH As String = "F"
    Public Const OPT_LANGUAGE_CODE_PROVINCE As String = "P"
    Public Const OPT_LANGUAGE_CODE_INDICATOR As String = "I"

    Public Const LAST_EXPORT_TYPE As String = "LastExportType"

    Public Const LAST_EXPORT_COLUMN_HEADERS As String = "LastExportColumnHeaders"

    Public Const EXTRA_CONTROL_FIELDS_US As String = "Extra Control Fields US" 'the list of extra fields to export

    Public Const DEFAULT_UNITS As String = "Default_Units"
    Public Const METRIC As String = "Metric"
    Public Const IMPERIAL As String = "Imperial"
    ' Canada pallet dimension constants
    ' Maximum pallet dimensions - Domestic
    Public Const CDN_POST_PALLET_WEIGHT_KG_MAX As Short = 875
    ''' <summary>
    ''' Within each container type the values rise from the in-province minimum through the
    ''' out-of-province minimum and the default to the maximum, e.g. 24, 32, 56, 64 here.
    ''' </summary>
    Public Const CDN_POST_PALLET_LETTERFLATAINER_MIN_IN_PROV As Short = 24
    Public Const CDN_POST_PALLET_LETTERFLATAINER_MIN_OUT_PROV As Short = 32
    Public Const CDN_POST_PALLET_LETTERFLATAINER_DEFAULT_MIN As Short = 56
    Public Const CDN_POST_PALLET_LETTERFLATAINER_STACK_MAX As Short = 64
    Public Const CDN_POST_PALLET_LETTERFLATAINER_LIDS_MAX As Short = 56
    Public Const CDN_POST_PALLET_FLAT_TUB_MIN_IN_PROV As Short = 12
    Public Const CDN_POST_PALLET_FLAT_TUB_MIN_OUT_PROV As Short = 18
    Public Const CDN_POST_PALLET_FLAT_TUB_DEFAULT_MIN As Short = 24
    Public Const CDN_POST_PALLET_FLAT_TUB_MAX As Short = 32
    Public Const CDN_POST_PALLET_HEIGHT_MM_MIN_IN_PROV As Short = 150
    Public Const CDN_POST_PALLET_HEIGHT_MM_MIN_OUT_PROV As Short = 300
    Public Const CDN_POST_PALLET_HEIGHT_MM_MAX As Short = 1300

    ' Maximum pallet dimensions - International
    Public Const CDN_POST_MONOTAINER_WEIGHT_KG_MAX As Short = 803
    ''' <summary>
    ''' The international values follow the same rising order, e.g. 24, 32, 40, 48 letterflatainers.
    ''' </summary>
    Public Const CDN_POST_MONOTAINER_LETTERFLATAINER_MIN_IN_PROV As Short = 24
    Public Const CDN_POST_MONOTAINER_LETTERFLATAINER_MIN_OUT_PROV As Short = 32
    Public Const CDN_POST_MONOTAINER_LETTERFLATAINER_DEFAULT_MIN As Short = 40
    Public Const CDN_POST_MONOTAINER_LETTERFLATAINER_STACK_MAX As Short = 48
    Public Const CDN_POST_MONOTAINER_LETTERFLATAINER_LIDS_MAX As Short = 40
    Public Const CDN_POST_MONOTAINER_FLAT_TUB_MIN_IN_PROV As Short = 12
    Public Const CDN_POST_MONOTAINER_FLAT_TUB_MIN_OUT_PROV As Short = 18
    Public Const CDN_POST_MONOTAINER_FLAT_TUB_DEFAULT_MIN As Short = 20
    Public Const CDN_POST_MONOTAINER_FLAT_TUB_MAX As Short = 24
    Public Const CDN_POST_MONOTAINER_HEIGHT_MM_MIN_IN_PROV As Short = 500
    Public Const CDN_POST_MONOTAINER_HEIGHT_MM_MIN_OUT_PROV As Short = 750
    Public Const CDN_POST_MONOTAINER_HEIGHT_MM_MAX As Short = 990

    Public Const ADM_LICENSE_FILE As String = "admlic.lic"

    Public Function GetApplicationPath() As String
        'Returns the path to the directory containing the application executable (.exe).

        'i.e. C:\Program Files\iAddress [subdirectories]()

        Dim iAddressPath As String

        iAddressPath = gReg.ReadRegistryKey(IADDRESS_APP, path64, "", True)
        ' And binds tighter than Or, so the stored path is replaced when it is empty, or when this
        ' assembly is IADDV5 and its own exe is not in the stored folder. Neither operator
        ' short-circuits, so File.Exists runs even when the path is empty.
        If iAddressPath = "" Or My.Application.Info.AssemblyName.ToUpper = "IADDV5" And Not IO.File.Exists(iAddressPath & "\" & My.Application.Info.AssemblyName & ".exe") Then 'more robust - corrected for case when the assembly is not in SysWOW64
            iAddressPath = My.Application.Info.DirectoryPath
            ' The fallback is written back, so GetIAddressPath and GetNewsletterPath read the same
            ' folder afterwards.
            gReg.WriteRegistryKey(IADDRESS_APP, path64, iAddressPath)
        End If
        GetApplicationPath = iAddressPath
    End Function

    Public Function GetNewsletterPath() As String
        'Returns the path to the directory containing the application newsletter .
        GetNewsletterPath = gReg.ReadRegistryKey(IADDRESS_APP, path64, "", True)
        If GetNewsletterPath = "" Then
            GetNewsletterPath = AddDirSep(AddDirSep(My.Application.Info.DirectoryPath) & Le("newsletter"))
        Else
            GetNewsletterPath = AddDirSep(AddDirSep(GetNewsletterPath) & "newsletter")
        End If
    End Function

    Public Function GetPrintingVerticalSpacing() As Double
        'This replaces ReadCAOptionDouble("Printing.ini", "Printing", "Vertical Spacing", "1.00", True).
        GetPrintingVerticalSpacing = GetAnyDouble(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PrintingVerticalSpacing", "1.00", True))
        ' A stored 0, or anything GetAnyDouble turns into 0, falls back to 1.0, so the spacing
        ' returned is never zero.
        If GetPrintingVerticalSpacing = 0 Then
            GetPrintingVerticalSpacing = 1.0#
        End If
    End Function

    ''' <summary>
    ''' Search order: per-user AppData data folder, then "data" under the startup folder, then
    ''' "data" beside the startup folder. If none holds the file, the AppData path is returned even
    ''' though the file does not exist yet.
    ''' </summary>
    Public Function GetSettingsFile() As String
        'Returns the full path to the Settings File

        'i.e. C:\Documents and Settings\Flagship\Local Settings\Application Data\iAddress\data\settings.prop
        Dim appDataDatabasePath As String
        Dim appDataIaddressPath As String
        Dim settingsFile As String
        Dim testFile As String

        appDataIaddressPath = AddDirSep(GetUserAppDataPath) & AddDirSep("iAddress")
        appDataDatabasePath = appDataIaddressPath & Le("data") & System.IO.Path.DirectorySeparatorChar
        settingsFile = appDataDatabasePath & SETTINGS_FILE

        If IO.File.Exists(settingsFile) Then
            Return settingsFile
        End If

        testFile = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & Le("data") & System.IO.Path.DirectorySeparatorChar & SETTINGS_FILE
        If IO.File.Exists(testFile) Then
            Return testFile
        End If

        testFile = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & ".." & System.IO.Path.DirectorySeparatorChar & Le("data") & System.IO.Path.DirectorySeparatorChar & SETTINGS_FILE
        If IO.File.Exists(testFile) Then
            Return testFile
        End If

        ' Only the folder is created, so the caller can write the settings file into it.
        If Not IO.Directory.Exists(appDataDatabasePath) Then IO.Directory.CreateDirectory(appDataDatabasePath)

        Return settingsFile
    End Function

    Public Function GetSettingsBackup(ByVal settingsPath As String) As String
        'Returns the full path to the Settings Backup File
        Dim settingsBackup As String
        Dim iCtr As Integer
        Dim strDTS As String

        iCtr = 0
        settingsBackup = AddDirSep(settingsPath) & "SettingsBackup.prop"
        strDTS = DateTime.Now.ToString("yyyyMMdd")

        ' The first backup is SettingsBackup.prop. Later ones add the eight-digit date and a
        ' three-digit counter, e.g. counter 12 gives "012". The date is taken once before the
        ' loop, so all candidates share it. The file is not created here.
        Do While IO.File.Exists(settingsBackup)
            iCtr += 1
            settingsBackup = AddDirSep(settingsPath) & "SettingsBackup" & strDTS & iCtr.ToString("D3") & ".prop"
        Loop

        GetSettingsBackup = settingsBackup
    End Function


    Public Function GetAppDataLocaliAddress() As String
        GetAppDataLocaliAddress = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & IO.Path.DirectorySeparatorChar & "iAddress" & IO.Path.DirectorySeparatorChar
        ' The folder is created on demand, and the returned path always ends with a separator.
        If Not IO.Directory.Exists(GetAppDataLocaliAddress) Then IO.Directory.CreateDirectory(GetAppDataLocaliAddress)
    End Function

    Public Function GetAppDataLocalData() As String
        GetAppDataLocalData = GetAppDataLocaliAddress() & "Data" & IO.Path.DirectorySeparatorChar
        If Not IO.Directory.Exists(GetAppDataLocalData) Then IO.Directory.CreateDirectory(GetAppDataLocalData)
    End Function

    Public Function GetSOMReserveFile() As String
        'Returns the path to the Safe Of Minds Reserve File
        GetSOMReserveFile = AddDirSep(GetDataPath()) & SOMRESERVE_FILE
    End Function

    Public Function GetSubscriptionFile() As String
        'Returns the path to the Subscriptions File
        GetSubscriptionFile = AddDirSep(GetIaddressUserPath()) & SUBSCRIPTION_FILE
    End Function

    ''' <summary>
    ''' A non-blank forceRootData is returned as given, without a trailing separator or a folder
    ''' check.
    ''' </summary>
    Public Function GetDataPath() As String
        'Returns the path to the iAddress database directory

        'i.e. C:\Documents and Settings\Flagship\Local Settings\Application Data\iAddress\data\
        '
        '   If a user moves the data directory, this registry key will contain the new directory
        '   If the user wishes to reset to the original data directory location, this
        '   registry key should be removed.
        '
        ' There is an override possible (used by CA)
        If Not String.IsNullOrWhiteSpace(forceRootData) Then Return forceRootData
        Dim dataPath As String
        dataPath = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", path, "", True)
        ' The computed default is written back, so later calls keep returning it even if the
        ' AppData location changes.
        If dataPath = "" Then
            dataPath = AddDirSep(GetUserAppDataPath) & AddDirSep("iAddress") & Le("data")
            SaveDataPath(dataPath)
        End If
        ' The folder is created when missing, so callers can open files in it straight away.
        If Not IO.Directory.Exists(dataPath) Then MakeDirectory(dataPath)
        Return dataPath
    End Function


    Public Sub SaveDataPath(ByRef dataPath As String)
        'Saves given directory to the registry
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", path, dataPath)
    End Sub

    Public Function GetCADataCurrentPath() As String
        ' Wrapper for Canadian program’s old-style calls to this historical function for the current data path.
        GetCADataCurrentPath = GetDataCurrentPath()
    End Function

    Public Function GetDataCurrentPath() As String
        'Returns the path to the iAddress database directory

        'i.e. C:\Documents and Settings\Flagship\Local Settings\Application Data\iAddress\data\current\
        '
        '   If a user moves the data directory, this registry key will contain the new directory
        '   If the user wishes to reset to the original data directory location, this
        '   registry key should be removed.
        '
        ' There is an override possible (used by CA)
        If Not String.IsNullOrWhiteSpace(forceCurrentDataPath) Then Return forceCurrentDataPath
        Dim dataPath As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", AddDirSep(GetUserAppDataPath) & AddDirSep("iAddress") & Le("data\current"), False).Trim
        ' The blank check keeps MakeDirectory from being called with an empty path. A non-blank
        ' force override skips this step entirely.
        If Not String.IsNullOrWhiteSpace(dataPath) AndAlso Not IO.Directory.Exists(dataPath) Then MakeDirectory(dataPath)
        Return dataPath
    End Function

    Public Sub SaveDataCurrentPath(ByRef dataPath As String)
        'Saves given directory to the registry
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", dataPath)
    End Sub

    Public Function GetCADataFuturePath() As String
        ' Wrapper for Canadian program’s old-style calls to this historical function for the future data path.
        GetCADataFuturePath = GetDataFuturePath()
    End Function

    Public Function GetDataFuturePath() As String
        'Returns the path to the iAddress database directory

        'i.e. C:\Documents and Settings\Flagship\Local Settings\Application Data\iAddress\data\Future\
        '
        '   If a user moves the data directory, this registry key will contain the new directory
        '   If the user wishes to reset to the original data directory location, this
        '   registry key should be removed.
        '
        ' There is an override possible (used by CA)
        If Not String.IsNullOrWhiteSpace(forceFutureDataPath) Then Return forceFutureDataPath
        Dim dataPath As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Future", AddDirSep(GetUserAppDataPath) & AddDirSep("iAddress") & Le("data\future"), False).Trim
        If Not String.IsNullOrWhiteSpace(dataPath) AndAlso Not IO.Directory.Exists(dataPath) Then MakeDirectory(dataPath)
        Return dataPath
    End Function

    Public Sub SaveDataFuturePath(ByRef dataPath As String)
        'Saves given directory to the registry
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Future", dataPath)
    End Sub

    Public Function GetCAGeocodePath() As String
        'Returns the path to the Canadian geocode directory
        Dim geocodePath As String
        ' The folder is created on every call.
        geocodePath = AddDirSep(GetDataPath()) & Le("CA_Geocode\")
        MakeDirectory(geocodePath)
        Return geocodePath
    End Function


    Public Sub SaveWorkPath(ByRef workPath As String)
        'Saves given directory to the registry
        'Obsolete function
        gReg.WriteRegistryKey(SECTION_WORK, path, workPath)
    End Sub


    Public Function GetWorkPath(ByVal filename As String) As String
        'Returns the path to the iAddress database work directory, and adds a file to the work path registry
        Dim workPath As String = String.Empty

        ' Exceptions from the read or the folder creation are swallowed, because some users lack
        ' permission. If the read itself throws, workPath stays String.Empty and only the file
        ' name is appended to it.
        Try
            workPath = gReg.ReadRegistryKey(SECTION_WORK, path, GetDefaultWorkPath, False)
            If Not IO.Directory.Exists(workPath) Then IO.Directory.CreateDirectory(workPath)
        Catch ex As Exception
            ' Permission denied may happen to some users.
        End Try

        ' The blank check ends the recursion: WriteWorkPathRecord calls GetWorkPath(String.Empty)
        ' to find the register file, and that call must not register anything itself. The returned
        ' path is built the same way whether or not a record was written.
        If Not String.IsNullOrWhiteSpace(filename) Then WriteWorkPathRecord(AddDirSep(workPath) & filename)
        Return AddDirSep(workPath) & filename
    End Function

    Public Sub WriteWorkPathRecord(ByVal filename As String)
        Dim numRetries As Integer = 0

        Do While numRetries < 10
            Try
                ' Each registered path is appended as one line to the register file in the work
                ' folder. Any append failure is caught and followed by a 100 ms pause before the
                ' append is tried again, up to 10 times, so the caller is never told whether the
                ' path was recorded.
                IO.File.AppendAllText(GetWorkPath(String.Empty) & WORKPATHREGISTER_FILE, filename & vbNewLine)
                Exit Do
            Catch ex As Exception
                numRetries += 1
                Threading.Thread.Sleep(100)
            End Try
        Loop

    End Sub


    Public Function GetIaddressUserPath() As String
        'Returns the path to the iAddress database directory


        'i.e. C:\Documents and Settings\Flagship\Local Settings\Application Data\iAddress\
        '
        '   If a user moves the data directory, this registry key will contain the new directory
        '   If the user wishes to reset to the original data directory location, this
        '   registry key should be removed.
        '
        Dim iAddressUserPath As String

        iAddressUserPath = GetUserAppDataPath()
        ' Without a user AppData folder the executable's own folder is used directly, with no
        ' subfolder added.
        If String.IsNullOrWhiteSpace(iAddressUserPath) Then
            iAddressUserPath = AddDirSep(My.Application.Info.DirectoryPath)
        Else
            iAddressUserPath = AddDirSep(iAddressUserPath) & Le("iAddress\")
        End If
        If Not IO.File.Exists(iAddressUserPath) Then MakeDirectory(iAddressUserPath)
        Return iAddressUserPath
    End Function

    Public Function GetDefaultWorkPath() As String
        ' This is the work registered path (app data)
        'Returns the path to the iAddress "app data" work directory


        'i.e. C:\Documents and Settings\Flagship\Local Settings\Application Data\iAddress\work\
        Dim workPath As String

        ' This must be the one in param so that it will remain writable to all, 
        ' and the one in app, so that, if we wish to change it again, 
        ' we can prevent remembering old path.
        workPath = AddDirSep(GetIaddressUserPath) & Le("work\")
        If Not IO.Directory.Exists(workPath) Then MakeDirectory(workPath)
        Return workPath
    End Function

    Public Function GetCorrectionOptionBoolean(ByVal corOption As String, Optional ByVal defaultValue As Boolean = False) As Boolean
        Dim corValue As String = GetCorrectionOptionString(corOption)
        ' Blank or whitespace text counts as unset and returns defaultValue; any other text goes
        ' through GetAnyBoolean.
        If String.IsNullOrWhiteSpace(corValue) Then
            Return defaultValue
        Else
            Return GetAnyBoolean(corValue)
        End If
    End Function

    Public Function GetCorrectionOptionString(ByRef corOption As String) As String
        'Returns the correction option specified by the parameters from the system registry
        'This replaces ReadCAOption("correction.ini", "Correction", corOption, "", True)
        GetCorrectionOptionString = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, "", True)
    End Function

    Public Sub SaveCorrectionOptionBoolean(ByVal corOption As String, ByVal corValue As Boolean)
        ' Booleans are stored as "Y" and "N".
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, If(corValue, "Y", "N"))
    End Sub

    Public Sub SaveCorrectionOptionString(ByRef corOption As String, ByVal corValue As String)
        'Saves given correction option specified by the parameters to the system registry
        'This replaces WriteCAOption("correction.ini", "Correction", corOption, corValue)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, corValue)
    End Sub

    Public Function GetDosPrintOption(ByRef iOption As String) As Short
        'Returns the Dos Printing option specified by the parameters from the system registry
        'This replaces ReadCAOptionInt("print.ini", "Printing", iOption, "", True)
        Dim tmp As String

        tmp = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, "", True)

        ' -1 means no stored value, so callers must treat -1 as unset. CShort throws on
        ' non-numeric text or on a number outside the Short range.
        If tmp = "" Then
            GetDosPrintOption = -1
        Else
            GetDosPrintOption = CShort(tmp)
        End If

    End Function

    Public Function GetDosPrintStringOption(ByRef iOption As String) As String
        'Returns the Dos Print option String specified by the parameters from the system registry
        'This replaces ReadCAOption("print.ini", "Printing", iOption, "", True) 
        GetDosPrintStringOption = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, "", True)

    End Function

    Public Sub SaveDosPrintOption(ByRef iOption As String, ByRef iValue As Integer)
        'Saves the given option specified by the parameters to the system registry
        'This replaces WriteCAOption("print.ini", "Printing", iOption, iValue)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, CStr(iValue))
    End Sub

    Public Sub SaveDosPrintStringOption(ByRef iOption As String, ByRef iValue As String)
        'Saves the given option specified by the parameters to the system registry
        'This replaces WriteCAOption("print.ini", "Printing", iOption, iValue)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, iValue)
    End Sub

    Public Function GetCASortOptionInt(ByRef sortOption As String, ByRef defVal As Integer) As Integer
        Return GetAnyInteger(GetCASortOptionString(sortOption, CStr(defVal)))
    End Function

    Public Sub SaveCASortOptionCheckBox(ByRef sortOption As String, ByRef chkBox As CheckBox)
        If chkBox.Checked = True Then
            ' Stored as "1" or "0"; GetCASortOptionCheckBox reads them back through GetAnyBoolean.
            SaveCASortOptionString(sortOption, "1")
        Else
            SaveCASortOptionString(sortOption, "0")
        End If
    End Sub

    Public Function GetCASortOptionCheckBoxBoolean(ByRef sortOption As String, ByRef defVal As String) As Boolean
        Return (GetCASortOptionCheckBox(sortOption, defVal) = CheckState.Checked)
    End Function

    Public Function GetCASortOptionCheckBox(ByRef sortOption As String, ByRef defVal As String) As CheckState
        Return If(GetAnyBoolean(GetCASortOptionString(sortOption, defVal)), CheckState.Checked, CheckState.Unchecked)
    End Function

    Public Function GetCASortOptionString(ByRef sortOption As String, ByRef defVal As String) As String
        'Returns the CA sort option specified by the parameters from the system registry
        'This replaces ReadCAOption("sort.ini", "Sort", sortOption, defVal, True)
        Dim sValue As String

        sValue = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", sortOption, defVal, True)
        If sValue = "" Then
            GetCASortOptionString = defVal
        Else
            GetCASortOptionString = sValue
            'If Pallet Height mm Min in Prov is set to less than value (Y < X), reset to default Pallet Height mm Min in Prov (X)
            If (sortOption = "Pallet Height mm Min in Prov") And (Val(GetCASortOptionString) < Val(defVal)) Then
                GetCASortOptionString = defVal
            End If
        End If
    End Function

    Public Sub SaveCASortOptionString(ByRef sortOption As String, ByRef sortValue As String)
        'Saves the given sort option specified by the parameters to the system registry
        'This replaces WriteCAOption("sort.ini", "Sort", sortOption, sortValue)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", sortOption, sortValue)
    End Sub
    Public Function GetPrintingOption(ByRef inOption As String)
        'Returns the printing option specified by the parameters from the system registry
        Dim tmpString As String

        tmpString = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", inOption, "", True)

        If tmpString = "" Then
            GetPrintingOption = 0
        Else
            ' No As clause, so the result is an Object holding 0 or a Short. Non-numeric text
            ' makes CShort throw.
            GetPrintingOption = CShort(tmpString)
        End If

    End Function

    Public Sub SavePrintingOption(ByRef inOption As String, ByRef inValue As String)
        'Saves given printing option specified by the parameters to the system registry
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", inOption, inValue)
    End Sub
    Public Function GetTemplatePath() As String
        'Update ThoughtWorks
        Dim localTemplatePath As String = My.Application.Info.DirectoryPath & "\Templates"
        MakeDirectory(localTemplatePath)
        ' The returned path has no trailing separator and is rebuilt from the same parts as the
        ' folder just created.
        Return My.Application.Info.DirectoryPath & "\Templates"
    End Function
    Public Sub SaveLanguageOption(ByRef corValue As String)
        'Saves given language option specified by the parameters to the system registry
        'This replaces WriteCAOption("correction.ini", "Correction", "Language", corValue)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", "Language", corValue)
    End Sub

    Public Function GetLanguageOption() As String
        'Returns the language option specified by the parameters from the system registry
        'This replaces ReadCAOption("correction.ini", "Correction", "Language", "", True)
        Dim tmpString As String

        tmpString = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Correction", "Language", "", True)

        ' An empty value means automatic language choice and is not saved.
        If tmpString = "" Then
            GetLanguageOption = OPT_LANGUAGE_CODE_AUTO
        Else
            GetLanguageOption = tmpString
        End If
    End Function

    Public Function GetRecentFile(ByRef filenum As Short) As String
        'Returns specified recent file from the system registry
        'This replaces theValue=ReadCAOption("RecentFiles.ini", "Recent Files", LTrim(file#), "", True)
        Dim tmpString As String

        ' The Short is converted to its digits as the value name, so slot 3 is read from the value
        ' named "3".
        tmpString = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\RecentFiles", filenum, "", True)

        If tmpString = "" Then
            GetRecentFile = ""
        Else
            GetRecentFile = tmpString
        End If
    End Function

    ''' <summary>
    ''' Keeps a most-recently-used list in registry values "1" to NUMOFRECENTJOBS, newest first. An
    ''' empty file name leaves the list untouched.
    ''' </summary>
    Public Sub SaveRecentFile(ByRef fileName As String)
        'Saves given recent file specified by the parameters to the system registry
        Dim tmpFiles(9) As String
        Dim ctr As Short
        Dim found As Short

        found = 0

        ' Get each of the recent files
        If fileName = "" Then Exit Sub

        For ctr = 1 To NUMOFRECENTJOBS
            tmpFiles(ctr) = GetRecentFile(ctr)
            ' With duplicate entries, found ends on the last matching slot, so only that copy is
            ' removed by the shift below.
            If tmpFiles(ctr) = fileName Then found = ctr
        Next ctr

        If found > 0 Then
            ' Top of list goes to 2, 2 goes to 3,  and so on
            For ctr = found To 2 Step -1
                tmpFiles(ctr) = tmpFiles(ctr - 1)
            Next
        Else
            ' Move "down list"
            For ctr = NUMOFRECENTJOBS To 2 Step -1
                tmpFiles(ctr) = tmpFiles(ctr - 1)
            Next
        End If

        ' Bottom of list goes away
        ' Set first entry to the given file
        tmpFiles(1) = fileName
        ' Write each entry to the registry
        For ctr = 1 To NUMOFRECENTJOBS
            ' All slots are rewritten on every save, including slots that hold empty text.
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\RecentFiles", ctr, tmpFiles(ctr))
        Next ctr
    End Sub

    Public Function GetAcronymDatabase() As String
        'Returns iAddress database for acronyms database
        Return AddDirSep(GetDataPath()) & ACRONYM_DATABASE
    End Function

    Public Function GetADMLicenseFile() As String
        'Returns iAddress path so the ADM Licence File can be obtained.
        Return AddDirSep(GetIAddressPath) & ADM_LICENSE_FILE
    End Function

    Public Function GetUserAcronymDatabase() As String
        'Returns iAddress database for user acronyms database
        Return AddDirSep(GetDataPath) & USER_ACRONYM_DATABASE
    End Function

    Public Function GetGenderDatabase() As String
        'Returns iAddress database for gender database
        Return AddDirSep(GetDataPath) & GENDER_DATABASE
    End Function

    Public Function GetObsceneDatabase() As String
        'Returns iAddress database for obscene words database
        Return AddDirSep(GetDataPath) & OBSCENE_DATABASE
    End Function

    Public Function GetLaserFormsDatabase() As String
        'Returns iAddress database for global laser forms database
        Return AddDirSep(GetDataPath()) & LASER_FORMS_DATABASE
    End Function

    Public Function GetUserLaserFormsDatabase() As String
        'Returns iAddress database for user laser forms database
        Return AddDirSep(GetDataPath()) & USER_LASER_FORMS_DATABASE
    End Function

    Public Function GetUserGenderDatabase() As String
        'Returns iAddress database for user gender database
        Return AddDirSep(GetDataPath()) & USER_GENDER_DATABASE
    End Function

    Public Function GetIAddressPath() As String
        'Returns iAddress path from the system registry
        Return AddDirSep(gReg.ReadRegistryKey(IADDRESS_APP, path64, "", True))
    End Function

    Public Function GetIEnvelopePath() As String
        'Returns iEnvelope path from the system registry
        Return gReg.ReadRegistryKey(IENVELOPE_APP, path, "", True)
    End Function

    Public Function GetLastUpdated() As String
        'Returns last updated date from the system registry
        Return gReg.ReadRegistryKey(IADDRESS_APP, LAST_UPDATED, "", True)
    End Function

    Public Sub SaveLastUpdated(ByRef lastUpdateDate As String)
        'Saves given last updated date to the system registry
        gReg.WriteRegistryKey(IADDRESS_APP, LAST_UPDATED, lastUpdateDate)
    End Sub

    Public Function GetLastUpdateCheck() As String
        'Returns last update check date from the system registry
        Dim sValue As String

        ' A missing value defaults to today's date text, so a machine that never checked looks as
        ' if it checked today.
        sValue = gReg.ReadRegistryKey(IADDRESS_APP, LAST_UPDATE_CHECK, Today.ToString, True)

        ' The value is only parsed to test it. Text that GetAnyDate rejects with a FormatException
        ' returns empty, and other exception types are not caught.
        Try
            Dim dt As Date = GetAnyDate(sValue)
            Return sValue
        Catch ex As FormatException
            Return String.Empty
        End Try
    End Function

    Public Sub SaveLastUpdateCheck(ByRef lastUpdateCheck As String)
        'Saves given last update check to the system registry
        gReg.WriteRegistryKey(IADDRESS_APP, LAST_UPDATE_CHECK, lastUpdateCheck)
    End Sub

    Public Function GetLastTOUSCheck() As String
        'Returns last TOUS check date from the system registry
        Dim sValue As String

        sValue = gReg.ReadRegistryKey(IADDRESS_APP, LAST_TOUS_CHECK, Today.ToString, True)

        Try
            Dim dt As Date = GetAnyDate(sValue)
            Return sValue
        Catch ex As FormatException
            Return String.Empty
        End Try
    End Function

    Public Sub SaveLastTOUSCheck(ByRef lastUpdateCheck As String)
        'Saves given last TOUS check to the system registry
        gReg.WriteRegistryKey(IADDRESS_APP, LAST_TOUS_CHECK, lastUpdateCheck)
    End Sub

    Public Function GetCheckForUpdatesScreen() As String
        Dim chkForUpdates As String

        chkForUpdates = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", CHECK_FOR_UPDATES_SCREEN, "", True)
        ' A missing value is stored as "1", so it is written once and read from then on.
        If chkForUpdates = "" Then
            GetCheckForUpdatesScreen = "1"
            SetCheckForUpdatesScreen("1")
        Else
            GetCheckForUpdatesScreen = chkForUpdates
        End If
    End Function

    Public Sub SetCheckForUpdatesScreen(ByRef onoff As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", CHECK_FOR_UPDATES_SCREEN, onoff)
    End Sub
    ''' <summary>
    ''' One-way move of a value kept under Options into the CA\Sort "Pallet Weight kg Max" value.
    ''' After the copy the old value is set to empty, and empty counts as absent, so later calls
    ''' read the new value with 875 as default, the same as CDN_POST_PALLET_WEIGHT_KG_MAX. No As
    ''' clause, so the result is Object holding a String.
    ''' </summary>
    Public Function GetPalletWeightMax()
        '[OBSOLETE AND REQUIRES RELEASE VALIDATION] Substitute class Pallet size named constant references with routine reference to the file settings for CDN_POST_PALLET_WEIGHT_KG_MAX
        'Updated so that values not equal to the registry value won't trash the translation
        Dim sValue As String

        sValue = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Pallet Weight Max", "", True)
        If sValue = "" Then
            sValue = GetCASortOptionString("Pallet Weight kg Max", CStr(875))
        Else
            SaveCASortOptionString("Pallet Weight kg Max", sValue)
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Pallet Weight Max", "")
        End If
        GetPalletWeightMax = sValue
    End Function
    Public Sub SetStackablePrint(ByRef inputStr As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", STACKABLEPRINTING, inputStr)
    End Sub
    Public Function GetStackablePrint() As Boolean
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", STACKABLEPRINTING, "", True)
        ' A missing value is saved as "False" so the key exists after the first read.
        If str = "" Then
            SetStackablePrint("False")
            Return False
        End If
        Return GetAnyBoolean(str)
    End Function
    Public Function GetCorrectionNotification() As Boolean
        ' HEADLESS versions this will be turned off always.
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", CORRECTION_NOTIFICATION, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            ' Whitespace counts as missing here, unlike the "" checks in other getters.
            SetCorrectionNotification("True")
            Return True
        End If
        Return GetAnyBoolean(str)
    End Function

    Public Sub SetCorrectionNotification(ByRef inputStr As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", CORRECTION_NOTIFICATION, inputStr)
    End Sub

    Public Function GetSortationNotification() As String
        'FOR CA only
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", SORTATION_NOTIFICATION, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            SetSortationNotification("True")
            Return "True"
        End If
        Return str
    End Function

    Public Sub SetSortationNotification(ByRef inputStr As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", SORTATION_NOTIFICATION, inputStr)
    End Sub

    Public Function GetLastExportType() As String
        'Preserve the last export type.
        Dim lastExportType As String

        lastExportType = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_TYPE, "", True)

        'Excel 97 had an export type of "Mac Excel 5.0". That is now obsolete so it will be reset to "Excel 97" here.
        If lastExportType = "" Or lastExportType = "Excel 4.0" Or lastExportType = "Excel 5.0" Or lastExportType = "Excel 3.0" Then
            ' Empty text and the legacy "Excel 3.0", "Excel 4.0" and "Excel 5.0" values are
            ' replaced by EXPORT_TYPE_EXCEL97, and the replacement is saved.
            SetLastExportType(EXPORT_TYPE_EXCEL97)
            GetLastExportType = EXPORT_TYPE_EXCEL97
        Else
            GetLastExportType = lastExportType
        End If
    End Function

    Public Sub SetLastExportType(ByRef exportType As String)
        'Preserve the last export type.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_TYPE, exportType)
    End Sub

    Public Function GetDeleteAutoSave() As Boolean
        'AutoSave Changes
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", DELETE_AUTO_SAVE, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            ' Deletion of auto-saved drafts stays off until set.
            SetDeleteAutoSave("False")
            Return False
        End If
        Return GetAnyBoolean(str)
    End Function
    Public Sub SetDeleteAutoSave(ByRef autoSaveDelete As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", DELETE_AUTO_SAVE, autoSaveDelete)
    End Sub

    Public Function GetAutoSaveDeleteNumberDays() As String
        'AutoSave Changes
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", NUM_DAYS_AUTO_DELETE, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            ' 90 days is both stored and returned when the value is missing or blank.
            SetAutoSaveDeleteNumberDays("90")
            str = "90"
        End If
        Return str
    End Function
    Public Sub SetAutoSaveDeleteNumberDays(ByRef numberOfDays As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", NUM_DAYS_AUTO_DELETE, numberOfDays)
    End Sub

    ''' <summary>
    ''' When the value is missing, "False" is stored but True is returned. Only the first call after
    ''' the value disappears reports a first run, and every later call reads the stored value.
    ''' </summary>
    Public Function GetFirstRun() As Boolean
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", FIRST_RUN, "", True)
        If str = "" Then
            SetFirstRun("False")
            Return True
        End If
        Return GetAnyBoolean(str)
    End Function
    Public Sub SetFirstRun(ByRef firstRun As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", FIRST_RUN, firstRun)
    End Sub

    Public Function GetLastLabelTemplate() As String
        'Updated constant used for LABELTEMPLATE
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE, "", True)
        If str = "" Then
            SetLastLabelTemplate(AVERY_STANDARD)
            Return AVERY_STANDARD
        End If
        Return str
    End Function
    Public Sub SetLastLabelTemplate(ByRef template As String)
        'Updated constant used for LABELTEMPLATE
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE, template)
    End Sub
    Public Function GetLastLabelTemplateForm() As String
        'Updated constant used for LABELTEMPLATE
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE_FORM, "", True)
        If str = "" Then
            ' The same default form is both stored and returned.
            SetLastLabelTemplateForm(Le("196 (8163  Shipping Labels)"))
            Return Le("196 (8163  Shipping Labels)")
        End If
        Return str
    End Function

    Public Sub SetLastLabelTemplateForm(ByRef templateForm As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE_FORM, templateForm)
    End Sub

    Public Sub SetExportControlExtraFields(ByRef fields As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", EXTRA_CONTROL_FIELDS, fields)
    End Sub
    Public Sub SetExportExtraFields(ByRef fields As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", EXTRA_EXPORT_FIELDS, fields)
    End Sub
    Public Sub SetExportExtraFieldsUS(ByRef fields As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", EXTRA_CONTROL_FIELDS_US, fields)
    End Sub

    Public Function GetDefaultUnits() As String
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", DEFAULT_UNITS, "", True)
        If str = "" Then
            SetDefaultUnits(METRIC)
            str = METRIC
        End If
        Return str
    End Function
    Public Sub SetDefaultUnits(ByRef units As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", DEFAULT_UNITS, units)
    End Sub

    Public Function GetDupesPriorityOrder() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Order", "", True)

        If str = "" Then
            ' The default order is a comma-separated list of rule names, saved when nothing is
            ' stored.
            SetDupesPriorityOrder("Length,File Order,Language,Correct or Valid,Sequential,Random")
            Return "Length,File Order,Language,Correct or Valid,Sequential,Random"
        Else
            Return str
        End If
    End Function

    Public Sub SetDupesPriorityOrder(ByRef DupesPriorityOrder As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Order", DupesPriorityOrder)
    End Sub

    Public Function GetDupesPrioritySequential() As String
        GetDupesPrioritySequential = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential", "", True)
    End Function

    Public Sub SetDupesPrioritySequential(ByRef DupesPrioritySequential As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential", DupesPrioritySequential)
    End Sub

    Public Function GetDupesPrioritySequentialAsceDesc() As String
        'It is expected to be "A" or "D"
        Dim str As String

        ' ToUpper lets a stored "a" or "d" pass as "A" or "D" without being rewritten.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Asecending or Decending", "", True).ToUpper

        If str = "A" Or str = "D" Then
            Return str
        Else
            ' Empty or any other text is reset to ascending and saved.
            SetDupesPrioritySequentialAsceDesc("A")
            Return "A"
        End If
    End Function

    Public Sub SetDupesPrioritySequentialAsceDesc(ByRef DupesPrioritySequentialAsceDesc As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Asecending or Decending", DupesPrioritySequentialAsceDesc)
    End Sub

    Public Function GetDupesPrioritySequentialCompareType() As CompareMethod
        'It is expected to be "1" or "0"
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Compare Type", "1", True).ToUpper

        ' "1" maps to CompareMethod.Text (case-insensitive) and "0" to CompareMethod.Binary. A
        ' missing value reads as "1".
        If str = "1" Then
            Return CompareMethod.Text
        ElseIf str = "0" Then
            Return CompareMethod.Binary
        Else
            SetDupesPrioritySequentialCompareType("1")
            Return CompareMethod.Text
        End If
    End Function
    Public Sub SetDupesPrioritySequentialCompareType(ByRef DupesPrioritySequentialCompareType As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Compare Type", DupesPrioritySequentialCompareType)
    End Sub
    Public Function GetLastExportColumnHeaders() As Boolean
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_COLUMN_HEADERS, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            ' The default is saved in capitals as "FALSE", while other getters here save "False".
            SetLastExportColumnHeaders("FALSE")
            Return False
        End If
        Return GetAnyBoolean(str)
    End Function
    Public Sub SetLastExportColumnHeaders(ByRef ColumnHeaders As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_COLUMN_HEADERS, ColumnHeaders)
    End Sub

    Public Function GetContainerLeftMargin() As String
        '=======================================================================
        'THIS REPLACES REFERENCES TO
        'CLASS CONTAINER.CONTAINER_LEFT_MARGIN
        'THIS IS SETTINGS.PROP
        'THE DEFAULT IS .5 INCH
        Dim str As String

        'Moving the calls to the current user Registry path to SOFTWARE\iAddress\Options in Windows 10 because the old Labels\Address Labels/Container_Bag_Labels key cannot be modified without Admin rights.
        Dim setVal As Double
        ' NaN is the sentinel for a missing or unreadable value. It must not be a number a user
        ' could store.
        setVal = gReg.ReadRegistryKeyDouble("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_LEFT_MARGIN, Double.NaN)
        If (Double.IsNaN(setVal)) Then
            str = ""
        Else
            ' Rounds to four decimals before the Double becomes text through the current culture,
            ' e.g. 0.123456 becomes "0.1235".
            str = System.Math.Round(setVal, 4)
        End If

        If str = "" Then
            SetContainerLeftMargin("0.5")
            str = "0.5"
        Else
            If Not IsNumeric(str) Then
                str = "0.5"
            Else
                ' A negative margin returns the 0.5 inch default without overwriting the stored
                ' value. Only an empty read is written back.
                If GetAnyNumber(str) < 0 Then str = "0.5"
            End If
        End If
        GetContainerLeftMargin = str
    End Function
    Public Sub SetContainerLeftMargin(ByRef leftMargin As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_LEFT_MARGIN, leftMargin)
    End Sub
    Public Function GetContainerTopMargin() As String
        '=======================================================================
        'THIS REPLACES REFERENCES TO
        'CLASS CONTAINER.CONTAINER_TOP_MARGIN
        'THIS IS SETTINGS.PROP
        'THE DEFAULT IS ZERO
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_TOP_MARGIN, "", True)
        ' Rounding happens before the checks. Non-numeric text survives this line and is replaced
        ' by "0" below; a negative value returns "0" but stays stored.
        If IsNumeric(str) Then str = System.Math.Round(CDbl(str), 4)
        If str = "" Then
            SetContainerTopMargin("0")
            str = "0"
        Else
            If Not IsNumeric(str) Then
                str = "0"
            Else
                If GetAnyNumber(str) < 0 Then str = "0"
            End If
        End If
        Return str
    End Function
    Public Sub SetContainerTopMargin(ByRef topMargin As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_TOP_MARGIN, topMargin)
    End Sub

    Public Function GetContainerPrinterBin() As Short
        '=======================================================================
        'THIS REPLACES REFERENCES TO
        'CLASS CONTAINER.CONTAINER_PRINTER_BIN
        'THIS IS SETTINGS.PROP
        'THE DEFAULT IS ZERO
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_PRINTER_BIN, "", True)
        If IsNumeric(str) Then
            ' CShort rounds fractions to even, so "1.5" and "2.5" both give 2. Numeric text
            ' outside -32768 to 32767 throws OverflowException.
            Return CShort(str)
        Else
            Return 0
        End If
    End Function
    Public Sub SetContainerPrinterBin(ByRef printerBin As Short)
        'THIS REPLACES REFERENCES TO
        'CLASS CONTAINER.CONTAINER_PRINTER_BIN
        'THIS IS SETTINGS.PROP
        'THE DEFAULT IS ZERO
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_PRINTER_BIN, CStr(printerBin))
    End Sub

    Public Function GetContainerTopMarginOffset() As String
        'Added property in case a user wants to adjust the top margin of the container labels to match their printer
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_TOP_MARGIN_OFFSET, "", True)
        If str = "" Then
            SetContainerTopMarginOffset("0")
            str = "0"
        Else
            ' Unlike the margin getters, negative offsets are returned as stored. Only non-numeric
            ' text is replaced, and that replacement is not saved.
            If Not IsNumeric(str) Then str = "0"
        End If
        Return str
    End Function

    Public Sub SetContainerTopMarginOffset(ByRef offSet As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_TOP_MARGIN_OFFSET, offSet)
    End Sub

    Public Function GetContainerLeftMarginOffset() As String
        'Added property in case a user wants to adjust the left margin of the container labels to match their printer
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_LEFT_MARGIN_OFFSET, "", True)
        If str = "" Then
            SetContainerLeftMarginOffset("0")
            str = "0"
        Else
            If Not IsNumeric(str) Then str = "0"
        End If
        Return str
    End Function

    Public Sub SetContainerLeftMarginOffset(ByRef offSet As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_LEFT_MARGIN_OFFSET, offSet)
    End Sub

    Public Function GetPrintUncorrectableReport() As Short
        'Changed order so that the reports print at the bottom of the list
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Uncorrectable Report", "", True)
        If str = "" Then
            SetPrintUncorrectableReport(1)
            str = 1
        Else
            If Not IsNumeric(str) Then
                str = 1
                SetPrintUncorrectableReport(1)
            ElseIf (CShort(str) <> 1 And CShort(str) <> 0) Then
                str = 1
                SetPrintUncorrectableReport(1)
            End If
        End If

        GetPrintUncorrectableReport = CShort(str)
    End Function

    Public Sub SetPrintUncorrectableReport(ByRef doPrint As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Uncorrectable Report", doPrint)
    End Sub

    Public Function GetPrintCorrectedReport() As Short
        'Changed order so that the reports print at the bottom of the list
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", PRINT_CORRECTED_REPORT, "", True)
        If str = "" Then
            SetPrintCorrectedReport(1)
            str = 1
        Else
            If Not IsNumeric(str) Then
                str = 1
                SetPrintCorrectedReport(1)
            ElseIf (CShort(str) <> 1 And CShort(str) <> 0) Then
                str = 1
                SetPrintCorrectedReport(1)
            End If
        End If
        Return CShort(str)
    End Function

    Public Sub SetPrintCorrectedReport(ByRef doPrint As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", PRINT_CORRECTED_REPORT, doPrint)
    End Sub

    Public Function GetCheckForTruncationOnPrint() As Boolean
        Dim str As String
        Dim retval As Boolean

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\WindowsPrint", CHECK_FOR_TRUNCATION, "", True)
        If str = "" Then
            SetCheckForTruncationOnPrint(1)
            str = 1
        Else
            If Not IsNumeric(str) Then
                str = 1
                SetCheckForTruncationOnPrint(1)
            ElseIf (CShort(str) <> 1 And CShort(str) <> 0) Then
                str = 1
                SetCheckForTruncationOnPrint(1)
            End If
        End If

        ' Only the exact text "1" gives True, so this comparison is on the string and not on its
        ' numeric value.
        If str = "1" Then
            retval = True
        Else
            retval = False
        End If

        Return retval
    End Function

    Public Sub SetCheckForTruncationOnPrint(ByRef trunc As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\WindowsPrint", CHECK_FOR_TRUNCATION, trunc)
    End Sub

    Public Function GetContinuousLinesPerLabelContainers() As String
        '=======================================================================
        'THIS REPLACES REFERENCES TO
        'CLASS CONTAINER.CONTAINER_LINES_PER_LABEL
        'THIS IS SETTINGS.PROP
        'THE DEFAULT IS 14 LINES
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Lines Per Label", "", True)
        If str = "" Then
            SetContinuousLinesPerLabelContainers("14")
            str = "14"
        Else
            If Not IsNumeric(str) Then
                str = "14"
            Else
                ' Zero is accepted; only negative numbers and non-numeric text fall back to 14,
                ' and those fallbacks are not saved.
                If GetAnyNumber(str) < 0 Then str = "14"
            End If
        End If
        Return str
    End Function
    Public Sub SetContinuousLinesPerLabelContainers(ByRef linesPerLabel As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Lines Per Label", linesPerLabel)
    End Sub

    Public Function GetContinuousLabelWidthContainer() As String
        '=======================================================================
        'THIS REPLACES REFERENCES TO
        'CLASS CONTAINER.CONTAINER_CONTINOUS_LABEL_WIDTH
        'THIS IS SETTINGS.PROP
        'THE DEFAULT IS 32 CHARACTERS
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Label Width", "", True)
        If str = "" Then
            SetContinuousLabelWidthContainer("32")
            str = "32"
        Else
            If Not IsNumeric(str) Then
                str = "32"
            Else
                ' Same rule as the lines-per-label getter, with 32 as the fallback.
                If GetAnyNumber(str) < 0 Then str = "32"
            End If
        End If
        Return str
    End Function
    Public Sub SetContinuousLabelWidthContainer(ByRef labelwidth As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Label Width", labelwidth)
    End Sub
    Public Sub SetContainerBagPrinterType(ByRef printertype As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Bag Printer Type", printertype)
    End Sub

    Public Function GetAuditTrail() As Boolean
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUDIT_TRAIL, "", True)
        ' No default is written. A missing value goes to GetAnyBoolean as empty text.
        Return GetAnyBoolean(str)
    End Function
    Public Sub SetAuditTrail(ByRef AuditTrail As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUDIT_TRAIL, AuditTrail)
    End Sub

    Public Function GetAddAllSeedRecords() As String
        GetAddAllSeedRecords = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", ADD_ALL_SEED_RECORDS, "", True)
        ' Reading rewrites the value it just read, so a missing value is created with empty text.
        SetAddAllSeedRecords(GetAddAllSeedRecords)
    End Function
    Public Sub SetAddAllSeedRecords(ByRef addSeeds As String)
        ' The value is removed before it is written again.
        gReg.RemoveRegistryKey("SOFTWARE\Flagship\iAddress\Options", ADD_ALL_SEED_RECORDS)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", ADD_ALL_SEED_RECORDS, addSeeds)
    End Sub

    'Returns secure_transfer_1 setting from the system registry
    Public Function GetSSLSetting() As String
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", SECURE_TRANSFER_1, "", True)
        'Make default be on
        If str = "" Then str = "ON" 'Turned SSL on by default on May 20, 2013
        Return str
    End Function
    Public Function GetSSLMode() As Boolean
        ' The comparison ignores case, and any text other than "on" gives False.
        If GetSSLSetting.ToUpper.Equals("ON") Then
            Return True
        Else
            Return False
        End If
    End Function

    'Sets secure transfer setting to the system registry
    Public Sub SetSSLSetting(ByRef val_Renamed As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", SECURE_TRANSFER_1, val_Renamed)
    End Sub

    Public Function GetAutoSave() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_SAVE, "", True)
        If str = "" Then
            ' A missing value means "1" but nothing is written back.
            Return "1"
        End If
        Return str
    End Function
    Public Sub SaveAutoSave(ByRef onoff As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_SAVE, onoff)
    End Sub
    Public Function GetSaveToCloud() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", SAVE_TO_CLOUD, "", True)
        If str = "" Then
            ' Same rule as GetAutoSave: missing means "1", nothing is saved.
            Return "1"
        End If
        Return str
    End Function

    Public Function GetAutoCheckUpdates() As String
        'AutoFSU Changes
        ' Check for updates automatically
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, "", True)
        If String.IsNullOrWhiteSpace(str) Then Return "1" Else Return str
    End Function

    Public Sub SaveAutoCheckUpdates(ByRef onoff As String)
        ' Forwards to the overload taking a WinRegistry, so callers holding another registry
        ' object use the same value name.
        SaveAutoCheckUpdates(gReg, onoff)
    End Sub

    Public Function GetAutoCheckTOUSID() As String
        'TOUSID Changes
        Dim str As String
        ' Reads and writes the same AUTO_CHECK_UPDATES value as GetAutoCheckUpdates, so the two
        ' settings cannot differ; saving one changes the other.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, "", True)
        If String.IsNullOrWhiteSpace(str) Then Return "1" Else Return str
    End Function

    Public Sub SaveAutoCheckTOUSID(ByRef onoff As String)
        'TOUSID Changes
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, onoff)
    End Sub

    Public Sub SaveAutoCheckUpdates(ByRef reg As WinRegistry, ByRef onoff As String)
        reg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, onoff)
    End Sub

    'Returns language to display from the system registry
    Public Function GetWhatIsCurrentLanguage() As Short
        Dim str As String

        'some how the DB did not return 1, English. Something is wrong.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", CURRENT_LANGUAGE_IS, "", True).Trim()
        ' With nothing stored, the choice follows the current culture: French ("fra") gives 2,
        ' anything else 1. The choice is saved, so later culture changes no longer affect it.
        If String.IsNullOrWhiteSpace(str) Then
            Dim lang3l As String = CultureInfo.CurrentCulture.ThreeLetterISOLanguageName
            Select Case lang3l
                Case "fra"
                    SetWhatIsCurrentLanguage(2)
                    Return 2
                Case Else
                    SetWhatIsCurrentLanguage(1)
                    Return 1
            End Select
        Else
            If Not IsNumeric(str) Then
                SetWhatIsCurrentLanguage(1)
                Return 1
            Else
                ' Only if least 1 or 2 used to save some access time
                Select Case str
                    ' Matching is on the exact text, so a numeric "01" or "2.0" is not accepted
                    ' and is reset to 1 like any other value.
                    Case "1", "2"
                        Return CShort(str)
                    Case Else
                        ' Do not allow any other values
                        SetWhatIsCurrentLanguage(1)
                        Return 1
                End Select
            End If
        End If
    End Function

    'Saves language to display from the given parameter to the system registry
    Public Sub SetWhatIsCurrentLanguage(ByVal currentLang As Short)
        ' The Short is converted to its text, "1" or "2", when written.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", CURRENT_LANGUAGE_IS, currentLang)
    End Sub

    Public Function GetCurrentSystemLocal() As Short
        'Deteremine current Local, Canadian is English or French.
        'Returns 1 if French is not the current language.
        'Returns 2 if French is the current language.
        Dim lang3l As String = CultureInfo.CurrentCulture.ThreeLetterISOLanguageName
        Select Case lang3l
            Case "fra"
                Return 2
            Case Else
                Return 1
        End Select
    End Function


    Public Function GetStarsLast() As Short
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", STARS_LAST, "", True)
        ' The function returns Short, so "0" and any stored text are converted on return.
        ' Non-numeric text throws InvalidCastException.
        If str = "" Then Return "0"
        Return str
    End Function

    Public Sub SaveStarsLast(ByRef val_Renamed As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", STARS_LAST, val_Renamed)
    End Sub
    Public Function GetUseSignedDegrees() As Boolean
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "GEO_USE_SIGNED_DEGREES", "", True)
        Return GetAnyBoolean(str)
    End Function

    Public Sub SetUseSignedDegrees(ByVal val_Renamed As Boolean)
        ' The Boolean is converted to "True" or "False" when written.
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "GEO_USE_SIGNED_DEGREES", val_Renamed)
    End Sub
    Public Function GetWindowsSysDir() As String
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.System))
    End Function
    Public Function GetTestPath() As String
        Return (AddDirSep(GetIaddressUserPath()) & "Test")
    End Function

    Public Function GetWindowsDir() As String
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.Windows))
    End Function
    Public Function GetWindowsFontDir() As String
        'THIS IS THE SYSTEM FONT DIRECTORY
        'BOTH 32 AND 64 BIT
        'NO PERMISSIONS REQUIRED TO USE FOR NEW FONTS
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.Fonts))
    End Function

End Module
