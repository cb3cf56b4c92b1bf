' Keeps the program's persistent options in the Windows registry, using one shared WinRegistry
' instance, and works out the folders and files the program reads and writes. Most options have a
' Get function that reads a value under the application's registry tree and a Set or Save partner
' that writes it back. Many getters write a default the first time they find the value blank, so
' later reads find a stored value. The path functions build on each other: the data, work and user
' folders come from the registry or from the user's application-data folder, are created when
' missing, and are then joined with the fixed file names declared at the top. The public force
' fields let other code replace the data folders before any path is read.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.IO
Module modSettings
    ''' <summary>
    ''' Shared registry accessor for every getter and setter in the module. Only the two-argument
    ''' SaveAutoCheckUpdates accepts a different instance.
    ''' </summary>
    Public gReg As WinRegistry = New WinRegistry()

    ''' <summary>
    ''' Bare file names with no folder. Functions below join some of them to a folder:
    ''' SOMRESERVE_FILE to the data path, SUBSCRIPTION_FILE to the user path and
    ''' WORKPATHREGISTER_FILE to the work path.
    ''' </summary>
    Public Const SETTINGS_FILE As String = "settings.prop"
    Public Const USSPECS_FILE As String = "USSpecs.mdb"
    Public Const SOMRESERVE_FILE As String = "post2.bll"
    Public Const SUBSCRIPTION_FILE As String = "rip.lll"
    Private Const V5_LANGUAGE_FILE_FSU As String = "lang.fsu"
    Public Const WORKPATHREGISTER_FILE As String = "filereg.rg2"

    ''' <summary>
    ''' Registry value name read by GetSaveToCloud, which treats a blank value as G_ON.
    ''' </summary>
    Public Const SAVE_TO_CLOUD As String = "SaveToCloud"
    ''' <summary>
    ''' The three-way choices (always, ask me, never) reuse the same strings as the on/off pair
    ''' below. A stored "1" therefore means ask-me for one setting and on for another, depending on
    ''' which value it was read from.
    ''' </summary>
    Public Const G_ALWAYS As String = "0"
    Public Const G_ASKME As String = "1"
    Public Const G_NEVER As String = "2"
    Public Const G_ON As String = "1"
    Public Const G_OFF As String = "0"
    Public Const FIRST_RUN As String = "FirstRun"

    ''' <summary>
    ''' Display labels for export formats. GetLastExportType stores and returns EXPORT_TYPE_EXCEL97
    ''' when the saved label is blank or is one of the older Excel labels it lists.
    ''' </summary>
    Public Const EXPORT_TYPE_ACCESS97 As String = "Access 97"
    Public Const EXPORT_TYPE_ACCESS2000 As String = "Access 2000"
    Public Const EXPORT_TYPE_OFFICE365ACCESS As String = "MS Access ACCDB"
    Public Const EXPORT_TYPE_DBASE3 As String = "DBase III"
    Public Const EXPORT_TYPE_DBASE4 As String = "DBase IV"
    Public Const EXPORT_TYPE_DBASE5 As String = "DBase V"
    Public Const EXPORT_TYPE_EXCEL97 As String = "Excel 97"
    Public Const EXPORT_TYPE_EXCEL2007 As String = "Excel 2007"
    Public Const EXPORT_TYPE_EXCEL2007X As String = "Excel 2007 (XLSX)"
    Public Const EXPORT_TYPE_EXCEL2007B As String = "Excel 2007 (XLSB)"
    Public Const EXPORT_TYPE_CSV As String = "Comma Delimited"
    Public Const EXPORT_TYPE_TABDELIMITED As String = "Tab Delimited"
    Public Const EXPORT_TYPE_FIXEDLENGTH As String = "Fixed Length"
    Public Const EXPORT_TYPE_SPECIFYDELIMITER As String = "Specify Delimiter"

    ''' <summary>
    ''' Registry key paths for Xbase engine settings, in both the native and the Wow6432Node views
    ''' and for several engine versions. XBASE_CODE_PAGE names the value under those keys, and
    ''' STR_ANSI and STR_OEM are its two text settings.
    ''' </summary>
    Public Const XBASE_IMPORT_REGISTRY_35 As String = "SOFTWARE\Microsoft\Jet\3.5\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY As String = "SOFTWARE\Microsoft\Jet\4.0\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_35_64BIT As String = "SOFTWARE\Wow6432Node\Microsoft\Jet\3.5\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_64BIT As String = "SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\xBase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_12_64BIT As String = "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_13_64BIT As String = "SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_14_64BIT As String = "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_15_64BIT As String = "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_16_64BIT As String = "SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_CODE_PAGE As String = "DataCodePage"
    Public Const STR_ANSI As String = "ANSI"
    Public Const STR_OEM As String = "OEM"

    ''' <summary>
    ''' The two offset value names are stored under the Printing key by their getters, while the
    ''' plain container margins below are stored under Container_Bag_Labels.
    ''' </summary>
    Public Const CONTAINER_TOP_MARGIN_OFFSET As String = "Container Top Offset"
    Public Const CONTAINER_LEFT_MARGIN_OFFSET As String = "Container Left Offset"
    Public Const STACKABLEPRINTING As String = "Special Printing"
    Public Const STARS_FIRST As String = "StarsFirst"
    Public Const STARS_LAST As String = "StarsLast"
    Public Const US_OEL_STARS As String = "StarsOnOEL"
    Public Const ADD_ALL_SEED_RECORDS As String = "Add all Seed Records"
    ''' <summary>
    ''' Root key of the application. Besides options, it holds the Path64 install folder and the
    ''' LastUpdated, LastUpdateCheck and LastTOUSCheck values read below.
    ''' </summary>
    Public Const IADDRESS_APP As String = "SOFTWARE\Flagship\iAddress"
    Public Const IENVELOPE_APP As String = "SOFTWARE\Flagship\iEnvelope"
    Public Const IENVELOPE_EXE As String = "iEnvelope.exe"
    Public Const AUTO_CHECK_UPDATES As String = "AutoCheckUpdates"
    Public Const LABEL_TEMPLATE As String = "Label_Template"
    Public Const LABEL_TEMPLATE_FORM As String = "Label Template Form"
    Public Const AVERY_STANDARD As String = "Avery Standard"
    Public Const AVERY_A4 As String = "Avery A4"
    Public Const CUSTOM_FORM As String = "Custom Form"
    Public Const EXTRA_CONTROL_FIELDS As String = "Extra Control Fields"
    Public Const EXTRA_EXPORT_FIELDS As String = "Extra Export Fields"
    Public Const AUTO_SAVE As String = "AutoSave"
    Public Const DELETE_AUTO_SAVE As String = "UseAutoDelete"
    Public Const NUM_DAYS_AUTO_DELETE As String = "AutoDeleteDays"
    Public Const CURRENT_LANGUAGE_IS As String = "Current Language is"
    Public Const AUDIT_TRAIL As String = "AuditTrail"
    Public Const COLUMN_SINGLE_TAX_RATE As String = "SingleTaxRate"
    Public Const COLUMN_OLD_TAX_RATE As String = "TaxRate"
    Public Const COLUMN_OFFICE_OF_DEPOSIT As String = "OfficeOfDeposit"
    Public Const COLUMN_OFFICE_OF_DEPOSIT_PC As String = "OfficePC"
    Public Const COLUMN_OFFICE_OF_DEPOSIT_SITE_NUMBER As String = "OfficeSiteNumber"
    Public Const COLUMN_ENTRY_PT_ZIP As String = "EntryPointZip"
    Public Const COLUMN_ENTRY_PT_CITY As String = "EntryPointCity"
    Public Const COLUMN_ENTRY_PT_STATE As String = "EntryPointState"
    Public Const CHECK_FOR_UPDATES_SCREEN As String = "AutoCheckUpdatesScreen"
    Public Const CONTAINER_LEFT_MARGIN As String = "Container Left Margin"
    Public Const CONTAINER_TOP_MARGIN As String = "Container Top Margin"
    Public Const CONTAINER_PRINTER_NAME As String = "Container Printer Name"
    Public Const CONTAINER_PRINTER_BIN As String = "Container Printer Bin"
    Public Const CORRECTION_NOTIFICATION As String = "Correction Notification"
    Public Const SORTATION_NOTIFICATION As String = "Sortation Notification"
    ''' <summary>
    ''' Same count as the nine slots, numbered 1 to 9, that GetRecentFile and SaveRecentFile handle.
    ''' </summary>
    Public Const NUMOFRECENTJOBS As Short = 9
    Public Const OEL_TRAY_POSITION As String = "OELTrayPosition"
    Public Const OEL_BUNDLE_POSITION As String = "OELBundlePosition"
    Public Const LAST_EXPORT_TYPE As String = "LastExportType"
    Public Const LAST_EXPORT_COLUMN_HEADERS As String = "LastExportColumnHeaders"
    Public Const EXTRA_CONTROL_FIELDS_US As String = "Extra Control Fields US"

    ''' <summary>
    ''' Pallet limits: weight in kg, height in mm, and container counts split into in-province and
    ''' out-of-province minimums, a default minimum and a maximum. Here the weight maximum serves as
    ''' the default in GetPalletWeightMax.
    ''' </summary>
    Public Const CDN_POST_PALLET_WEIGHT_KG_MAX As Short = 875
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
    ''' <summary>
    ''' Same set of limits as the pallet block above, for monotainers, with lower maximums; for
    ''' example, 803 kg against 875 kg.
    ''' </summary>
    Public Const CDN_POST_MONOTAINER_WEIGHT_KG_MAX As Short = 803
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

    ''' <summary>
    ''' Returns the install folder stored in the Path64 value, repairing it when needed so later
    ''' calls read a good value.
    ''' </summary>
    Function GetApplicationPath() As String
        GetApplicationPath = gReg.ReadRegistryKey(IADDRESS_APP, path64, "", True)
        ' The stored path is replaced when it is blank, or when the assembly name matches the one
        ' compared here and that folder has no exe of this assembly. Or is not short-circuit, so
        ' File.Exists runs even when the path is blank.
        If GetApplicationPath = "" Or (My.Application.Info.AssemblyName.ToUpper = "IADDV5" And Not (File.Exists(GetApplicationPath & "\" & My.Application.Info.AssemblyName & ".exe"))) Then
            ' Falls back to the folder of the running executable and writes it to Path64, so the
            ' next call takes the first branch.
            GetApplicationPath = My.Application.Info.DirectoryPath
            Call gReg.WriteRegistryKey(IADDRESS_APP, path64, GetApplicationPath)
        End If
    End Function
    ''' <summary>
    ''' Builds a newsletter subfolder under the registered install folder, or under the executable's
    ''' folder when nothing is registered. Nothing is created on disk.
    ''' </summary>
    Function GetNewsletterPath() As String
        GetNewsletterPath = gReg.ReadRegistryKey(IADDRESS_APP, path64, "", True)
        If GetNewsletterPath = "" Then
            ' In this branch the subfolder name goes through Le, while the registered-path branch
            ' below appends the literal "newsletter".
            GetNewsletterPath = AddDirSep(AddDirSep(My.Application.Info.DirectoryPath) & Le("newsletter"))
        Else
            GetNewsletterPath = AddDirSep(AddDirSep(GetNewsletterPath) & "newsletter")
        End If
    End Function
    Function GetPrintingVerticalSpacing() As Double
        ' The registry default "1.00" is used when the value is missing; GetAnyDouble turns the
        ' text into the spacing factor.
        GetPrintingVerticalSpacing = GetAnyDouble(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "PrintingVerticalSpacing", "1.00", True))
        ' A parsed zero becomes 1.0, so callers get a non-zero factor for an empty or unparsable
        ' value.
        If GetPrintingVerticalSpacing = 0.0# Then GetPrintingVerticalSpacing = 1.0#
    End Function

    ''' <summary>
    ''' Finds the settings file by probing three places in order and returns the first one that
    ''' exists. The per-user data folder is checked first, then a data folder beside the executable,
    ''' then a data folder one level above it.
    ''' </summary>
    Function GetSettingsFile() As String
        Dim basepath As String = AddDirSep(GetUserAppDataPath())
        Dim subpath As String = AddDirSep("iAddress")
        Dim newsubpath As String = Le("data")
        Dim path As String = basepath & subpath & newsubpath & System.IO.Path.DirectorySeparatorChar
        Dim newfilename As String = path & SETTINGS_FILE
        Dim oldfilename As String
        ' Existing files win in this order, so an older copy beside the executable is used only
        ' while the per-user copy is missing.
        If System.IO.File.Exists(newfilename) Then
            GetSettingsFile = newfilename
        ElseIf System.IO.File.Exists(System.Windows.Forms.Application.StartupPath() & IO.Path.DirectorySeparatorChar & Le("data") & IO.Path.DirectorySeparatorChar & SETTINGS_FILE) Then
            oldfilename = System.Windows.Forms.Application.StartupPath() & IO.Path.DirectorySeparatorChar & Le("data") & IO.Path.DirectorySeparatorChar & SETTINGS_FILE
            GetSettingsFile = oldfilename
        ElseIf System.IO.File.Exists(System.Windows.Forms.Application.StartupPath() & IO.Path.DirectorySeparatorChar & ".." & IO.Path.DirectorySeparatorChar & Le("data") & IO.Path.DirectorySeparatorChar & SETTINGS_FILE) Then
            oldfilename = System.Windows.Forms.Application.StartupPath() & IO.Path.DirectorySeparatorChar & ".." & IO.Path.DirectorySeparatorChar & Le("data") & IO.Path.DirectorySeparatorChar & SETTINGS_FILE
            GetSettingsFile = oldfilename
        Else
            ' Only when no copy exists is the per-user folder created. The returned path then
            ' names a file that does not exist yet, so callers must handle creating it.
            If System.IO.Directory.Exists(path) = False Then
                System.IO.Directory.CreateDirectory(path)
            End If
            GetSettingsFile = newfilename
        End If
    End Function
    ''' <summary>
    ''' Picks a backup file name in settingsPath that is not taken yet, without creating the file.
    ''' </summary>
    Function GetSettingsBackup(settingsPath As String) As String
        Dim filePath As String = AddDirSep(settingsPath) & "SettingsBackup.prop"
        Dim today As String = Date.Now.ToString("yyyyMMdd")
        Dim counter As Integer = 0
        ' The plain SettingsBackup.prop is tried first. If it exists, the counter adds today's
        ' date and a three-digit number: SettingsBackup<yyyyMMdd>001.prop, then 002, and so on
        ' until a free name is found.
        While (File.Exists(filePath) = True)
            counter = counter + 1
            filePath = AddDirSep(settingsPath) & "SettingsBackup" & today & counter.ToString("D3") & ".prop"
        End While
        Return filePath
    End Function

    ''' <summary>
    ''' Returns the per-user local application-data subfolder with a trailing separator, creating it
    ''' when missing. This is the local (non-roaming) folder, separate from GetUserAppDataPath.
    ''' </summary>
    Public Function GetAppDataLocaliAddress() As String
        Dim localiAddressDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & IO.Path.DirectorySeparatorChar & "iAddress" & IO.Path.DirectorySeparatorChar
        If (Directory.Exists(localiAddressDir) = False) Then
            Directory.CreateDirectory(localiAddressDir)
        End If
        Return localiAddressDir
    End Function
    Public Function GetAppDataLocalData() As String
        ' Nests a Data folder inside the folder above. Both folders are created by the time this
        ' returns.
        Dim localDataLocation As String = GetAppDataLocaliAddress() & "Data" & IO.Path.DirectorySeparatorChar
        If (Directory.Exists(localDataLocation) = False) Then
            Directory.CreateDirectory(localDataLocation)
        End If
        Return localDataLocation
    End Function

    Function GetSOMReserveFile() As String
        ' The reserve file lives in the data folder, so forceRootData or the registered data path
        ' changes where it is found.
        GetSOMReserveFile = AddDirSep(GetDataPath()) & SOMRESERVE_FILE
    End Function

    Function GetSubscriptionFile() As String
        ' Placed in the per-user folder from GetIaddressUserPath, which falls back to the
        ' executable's folder when app data is unavailable.
        GetSubscriptionFile = AddDirSep(GetIaddressUserPath()) & SUBSCRIPTION_FILE
    End Function

    ''' <summary>
    ''' Overrides that are checked before the registry. Any non-blank value here is returned as is
    ''' by GetDataPath, GetDataCurrentPath or GetDataFuturePath, with no folder created.
    ''' forceUSDataPath is not read in this module.
    ''' </summary>
    Public forceCurrentDataPath As String
    Public forceFutureDataPath As String
    Public forceUSDataPath As String
    Public forceRootData As String
    ''' <summary>
    ''' Returns the root data folder: the override if set, else the registered Path value, else a
    ''' default under the user's app data, which is then registered.
    ''' </summary>
    Function GetDataPath() As String
        If Not String.IsNullOrWhiteSpace(forceRootData) Then
            Return forceRootData
        End If

        Dim dirPath As String
        ' The value name comes from the module constant path, which holds "Path".
        dirPath = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", path, "", True)
        If dirPath = "" Then
            dirPath = AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress") & Le("data")
            ' Saving the default means later calls read it from the registry rather than
            ' rebuilding it.
            Call SaveDataPath(dirPath)
        End If
        ' The folder is created on every call where it is missing, including a registered path
        ' that was deleted.
        If Not System.IO.Directory.Exists(dirPath) Then
            MakeDirectory(dirPath)
        End If
        Return dirPath
    End Function

    ''' <summary>
    ''' Writes the "Path" value under the Data key that GetDataPath reads.
    ''' </summary>
    Public Sub SaveDataPath(ByRef dataPath As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", path, dataPath)
    End Sub

    ''' <summary>
    ''' Same result as GetDataCurrentPath, including its override.
    ''' </summary>
    Public Function GetCADataCurrentPath() As String
        Return GetDataCurrentPath()
    End Function

    ''' <summary>
    ''' Returns the current data folder from the "Current" value, defaulting to a current subfolder
    ''' of the per-user data folder.
    ''' </summary>
    Public Function GetDataCurrentPath() As String
        If Not String.IsNullOrWhiteSpace(forceCurrentDataPath) Then
            Return forceCurrentDataPath
        End If

        Dim path As String
        ' Local install folder under the user's app data; it is used only to build the default
        ' passed to the registry read.
        Dim install_dir As String = AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress")
        ' Here path is the local variable, not the module constant. The value name is "Current",
        ' and the read result is trimmed.
        path = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", install_dir & Le("data\current"), False).Trim
        ' A blank or whitespace value skips folder creation and is returned as an empty string;
        ' only a non-blank path is created on disk.
        If (Not String.IsNullOrWhiteSpace(path)) Then
            If Not System.IO.Directory.Exists(path) Then
                MakeDirectory((path))
            End If
        End If
        Return path
    End Function

    ''' <summary>
    ''' Writes the "Current" value that GetDataCurrentPath reads back.
    ''' </summary>
    Public Sub SaveDataCurrentPath(ByRef dataPath As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", dataPath)
    End Sub

    ''' <summary>
    ''' Same result as GetDataFuturePath, including its override.
    ''' </summary>
    Public Function GetCADataFuturePath() As String
        Return GetDataFuturePath()
    End Function

    ''' <summary>
    ''' Same steps as GetDataCurrentPath, using the "Future" value and a future subfolder as the
    ''' default.
    ''' </summary>
    Public Function GetDataFuturePath() As String
        If Not String.IsNullOrWhiteSpace(forceFutureDataPath) Then
            Return forceFutureDataPath
        End If

        Dim path As String
        Dim install_dir As String = AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress")
        ' The local variable path shadows the module constant here, as in GetDataCurrentPath.
        path = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Future", install_dir & Le("data\future"), False).Trim
        If (Not String.IsNullOrWhiteSpace(path)) Then
            If Not System.IO.Directory.Exists(path) Then
                MakeDirectory((path))
            End If
        End If
        Return path
    End Function
    ''' <summary>
    ''' Writes the "Future" value that GetDataFuturePath reads back.
    ''' </summary>
    Public Sub SaveDataFuturePath(ByRef dataPath As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Future", dataPath)
    End Sub

    ''' <summary>
    ''' Geocode subfolder of the data folder. MakeDirectory is called each time without an existence
    ''' check, so repeated calls rely on it tolerating a folder that already exists.
    ''' </summary>
    Public Function GetCAGeocodePath() As String
        Dim path As String
        path = AddDirSep(GetDataPath()) & Le("CA_Geocode\")
        MakeDirectory(path)
        Return path
    End Function
    ''' <summary>
    ''' Stores the work folder in the "Path" value under SECTION_WORK, which GetWorkPath reads.
    ''' </summary>
    Public Sub SaveWorkPath(ByRef workPath As String)
        Call gReg.WriteRegistryKey(SECTION_WORK, path, workPath)
    End Sub

    ''' <summary>
    ''' Returns the work folder with filename appended. A non-blank filename is also logged in the
    ''' register file before returning.
    ''' </summary>
    Public Function GetWorkPath(Optional filename As String = "") As String
        Dim dirpath As String = String.Empty
        Try
            ' The default passed to the read is GetDefaultWorkPath, which creates the default
            ' folder even when a registered path exists.
            dirpath = gReg.ReadRegistryKey(SECTION_WORK, path, GetDefaultWorkPath(), False)
            If Not Directory.Exists(dirpath) Then
                Directory.CreateDirectory(dirpath)
            End If
        Catch ex As Exception
        End Try
        ' The blank test keeps WriteWorkPathRecord from recursing: it calls back with
        ' String.Empty, which skips this block.
        If Not String.IsNullOrWhiteSpace(filename) Then
            WriteWorkPathRecord(AddDirSep(dirpath) & filename)
        End If

        Return AddDirSep(dirpath) & filename
    End Function

    ''' <summary>
    ''' Appends one full path per line to the register file in the work folder. A failed append
    ''' is tried again after a 100 ms pause, up to 10 times; callers never see an error.
    ''' </summary>
    Public Sub WriteWorkPathRecord(filename As String)
        ' Each attempt calls GetWorkPath again, so the register file follows the current
        ' registered work folder.
        Dim retry As Integer = 0
        Do While retry < 10
            Try
                System.IO.File.AppendAllText(GetWorkPath(String.Empty) & WORKPATHREGISTER_FILE, filename & vbCrLf)
                Exit Do
            Catch exc As Exception
                retry += 1
                ' After the tenth failure the loop ends and the record is dropped.
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Returns the per-user program folder with a trailing separator, or the executable's folder
    ''' when the user's app data path is blank.
    ''' </summary>
    Function GetIaddressUserPath() As String
        Dim appdata As String = GetUserAppDataPath()
        Dim filepath As String
        If String.IsNullOrWhiteSpace(appdata) Then
            ' appdata For this user is Not accessible, use the AppPath
            filepath = AddDirSep(My.Application.Info.DirectoryPath)
        Else
            filepath = AddDirSep(appdata) & Le("iAddress\")
        End If
        ' The test uses File.Exists on a folder path, so MakeDirectory is reached on each call.
        If Not File.Exists(filepath) Then
            MakeDirectory((filepath))
        End If
        Return filepath
    End Function
    ''' <summary>
    ''' Work subfolder of the per-user program folder, created when missing; also the registry
    ''' default used by GetWorkPath.
    ''' </summary>
    Function GetDefaultWorkPath() As String
        Dim path As String
        path = AddDirSep(GetIaddressUserPath()) & Le("work\")
        If Not System.IO.Directory.Exists(path) Then
            MakeDirectory((path))
        End If
        GetDefaultWorkPath = path
    End Function
    ''' <summary>
    ''' A blank stored value returns defaultValue; any other text goes through GetAnyBoolean.
    ''' </summary>
    Function GetCorrectionOptionBoolean(ByVal corOption As String, Optional defaultValue As Boolean = False) As Boolean
        Dim result As String = GetCorrectionOptionString(corOption)
        If String.IsNullOrWhiteSpace(result) = True Then
            Return defaultValue
        Else
            Return GetAnyBoolean(result)
        End If
    End Function
    ''' <summary>
    ''' Reads under the Correction key, with a blank string when the value is missing.
    ''' </summary>
    Function GetCorrectionOptionString(ByRef corOption As String) As String
        GetCorrectionOptionString = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, "", True)
    End Function
    Sub SaveCorrectionOptionBoolean(ByVal corOption As String, ByVal corValue As Boolean)
        ' Stores booleans as "Y" or "N"; GetCorrectionOptionBoolean reads them back through
        ' GetAnyBoolean.
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, If(corValue, "Y", "N"))
    End Sub
    Sub SaveCorrectionOptionString(ByRef corOption As String, ByVal corValue As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, corValue)
    End Sub
    ''' <summary>
    ''' Returns -1 for a missing value. Anything else is converted implicitly to Short, so
    ''' non-numeric or out-of-range text throws instead of returning a fallback.
    ''' </summary>
    Function GetDosPrintOption(ByRef iOption As String) As Short
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, "", True)
        If str = "" Then
            GetDosPrintOption = -1
        Else
            GetDosPrintOption = str
        End If
    End Function
    ''' <summary>
    ''' Same DosPrint value as GetDosPrintOption, returned as raw text with "" when missing.
    ''' </summary>
    Function GetDosPrintStringOption(ByRef iOption As String) As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, "", True)

        GetDosPrintStringOption = str
    End Function
    ''' <summary>
    ''' The Integer goes to the registry writer unchanged; GetDosPrintOption converts the stored
    ''' text back to Short.
    ''' </summary>
    Sub SaveDosPrintOption(ByRef iOption As String, ByRef iValue As Integer)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, iValue)
    End Sub
    Sub SaveDosPrintStringOption(ByRef iOption As String, ByRef iValue As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, iValue)
    End Sub
    ''' <summary>
    ''' The integer default is turned to text for the read and the result goes back through
    ''' GetAnyInteger. For example, defVal 875 with nothing stored yields 875.
    ''' </summary>
    Function GetCASortOptionInt(ByRef sortOption As String, ByRef defVal As Integer) As Integer
        GetCASortOptionInt = GetAnyInteger(GetCASortOptionString(sortOption, CStr(defVal)))
    End Function

    ''' <summary>
    ''' Stores a check box's state as "1" or "0" under the sort key.
    ''' </summary>
    Sub SaveCASortOptionCheckBox(ByRef sortOption As String, ByRef chkBox As CheckBox)
        If chkBox.Checked Then
            Call SaveCASortOptionString(sortOption, "1")
        Else
            Call SaveCASortOptionString(sortOption, "0")
        End If
    End Sub

    ''' <summary>
    ''' True only when GetCASortOptionCheckBox reports Checked, that is, when GetAnyBoolean accepts
    ''' the stored or default text.
    ''' </summary>
    Function GetCASortOptionCheckBoxBoolean(ByRef sortOption As String, ByRef defVal As String) As Boolean
        If GetCASortOptionCheckBox(sortOption, defVal) = CheckState.Checked Then
            GetCASortOptionCheckBoxBoolean = True
        Else
            GetCASortOptionCheckBoxBoolean = False
        End If
    End Function

    ''' <summary>
    ''' Maps the stored text, or defVal when nothing is stored, to Checked or Unchecked. There is no
    ''' Indeterminate result.
    ''' </summary>
    Function GetCASortOptionCheckBox(ByRef sortOption As String, ByRef defVal As String) As CheckState
        If GetAnyBoolean(GetCASortOptionString(sortOption, defVal)) Then
            GetCASortOptionCheckBox = CheckState.Checked
        Else
            GetCASortOptionCheckBox = CheckState.Unchecked
        End If
    End Function

    Function GetCASortOptionString(ByRef sortOption As String, ByRef defVal As String) As String
        Dim str As String

        ' defVal is passed to the read and also checked below, so an empty stored string still
        ' yields the default.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", sortOption, defVal, True)

        If str = "" Then
            GetCASortOptionString = defVal
        Else
            ' Example: with "0" stored for the in-province pallet height and a default of "150",
            ' Val gives 0 < 150, so "150" is returned. The stored value itself is left unchanged.
            GetCASortOptionString = str
            'this is set up due to a machine that got the pallet height mm min corrupted and set to 0 somehow.
            If sortOption = "Pallet Height mm Min in Prov" And Val(GetCASortOptionString) < Val(defVal) Then GetCASortOptionString = defVal
        End If
    End Function

    ''' <summary>
    ''' Writes under the same CA\Sort key the sort getters read.
    ''' </summary>
    Sub SaveCASortOptionString(ByRef sortOption As String, ByRef sortValue As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", sortOption, sortValue)
    End Sub
    ''' <summary>
    ''' Returns 0 for a missing value, else the text converted with CShort, which throws on
    ''' non-numeric text. The result is boxed as Object.
    ''' </summary>
    Function GetPrintingOption(ByRef inOption As String) As Object
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", inOption, "", True)

        If str = "" Then
            GetPrintingOption = 0
        Else
            GetPrintingOption = CShort(str)
        End If
    End Function
    Sub SavePrintingOption(ByRef inOption As String, ByRef inValue As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", inOption, inValue)
    End Sub
    Function GetTemplatePath() As String
        Dim templatepath As String

        ' The Templates folder sits under the executable's folder, not the per-user folders, and
        ' is created on each call.
        templatepath = My.Application.Info.DirectoryPath & "\Templates"
        MakeDirectory(templatepath)

        GetTemplatePath = My.Application.Info.DirectoryPath & "\Templates"
    End Function
    ''' <summary>
    ''' Single-letter codes for the stored language option; GetLanguageOption returns the automatic
    ''' code "A" when nothing is stored.
    ''' </summary>
    Public Const OPT_LANGUAGE_CODE As String = "LanguageCode"
    Public Const OPT_LANGUAGE_CODE_AUTO As String = "A"
    Public Const OPT_LANGUAGE_CODE_ENGLISH As String = "E"
    Public Const OPT_LANGUAGE_CODE_FRENCH As String = "F"
    Public Const OPT_LANGUAGE_CODE_PROVINCE As String = "P"
    Public Const OPT_LANGUAGE_CODE_INDICATOR As String = "I"
    ''' <summary>
    ''' Stored under the Correction key as the "Language" value, next to the other correction
    ''' options.
    ''' </summary>
    Sub SaveLanguageOption(ByRef corValue As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", "Language", corValue)
    End Sub
    Function GetLanguageOption() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Correction", "Language", "", True)

        ' A blank value returns the automatic code without writing it, so the registry stays blank
        ' until SaveLanguageOption runs.
        If str = "" Then
            GetLanguageOption = OPT_LANGUAGE_CODE_AUTO
        Else

            GetLanguageOption = str

        End If
    End Function
    ''' <summary>
    ''' Reads recent-file slot filenum, where the value name is the slot number as text ("1" to
    ''' "9"). A missing slot returns "".
    ''' </summary>
    Function GetRecentFile(ByRef filenum As Short) As String
        Dim str As String

        ' The parentheses pass a copy of filenum, so the ByRef parameter cannot be changed through
        ' this call.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\RecentFiles", (filenum), "", True)

        If str = "" Then
            GetRecentFile = ""
        Else
            GetRecentFile = str
        End If

    End Function
    ''' <summary>
    ''' Moves fileName to slot 1 of the recent list, keeping at most nine entries and no duplicate
    ''' of fileName.
    ''' </summary>
    Sub SaveRecentFile(ByRef fileName As String)
        Dim exists As Short = 0
        ' Indexes 1 to 9 are used; element 0 stays unused.
        Dim recents(9) As String
        Dim filenum As Short

        ' Only save recent file if file name actually exists
        If fileName <> "" Then

            ' Loads all nine slots and notes the slot already holding fileName. The comparison is
            ' case-insensitive under Option Compare Text.
            For filenum = 1 To 9
                recents(filenum) = GetRecentFile(filenum)
                If recents(filenum) = fileName Then
                    exists = filenum
                End If
            Next

            If exists > 0 Then
                ' Example: list A, B, C and saving B (exists = 2). Slot 2 takes A, then slot 1
                ' takes B, giving B, A, C, with only entries above the old position moved.
                For filenum = exists To 2 Step -1
                    recents(filenum) = recents(filenum - 1)
                Next
            Else
                ' A new name shifts every entry down one slot, so the entry in slot 9 falls off
                ' the list.
                For filenum = 9 To 2 Step -1
                    recents(filenum) = recents(filenum - 1)
                Next
            End If

            recents(1) = fileName

            ' All nine slots are rewritten, including empty ones, so the registry matches the
            ' array exactly.
            For filenum = 1 To 9
                Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\RecentFiles", (filenum), recents(filenum))
            Next
        End If
    End Sub

    Public Const ACRONYM_DATABASE As String = "acronyms.mdb"
    Public Const ACRONYM_TABLE As String = "list"
    ''' <summary>
    ''' Each database getter here joins a fixed file name to the data folder, so forceRootData or
    ''' the registered data path moves all of them together.
    ''' </summary>
    Function GetAcronymDatabase() As String
        GetAcronymDatabase = AddDirSep(GetDataPath()) & ACRONYM_DATABASE
    End Function
    Public Const ADM_LICENSE_FILE As String = "admlic.lic"
    Function GetADMLicenseFile() As String
        ' Unlike the databases, the license file is looked for in the registered install folder
        ' from Path64, not in the data folder.
        GetADMLicenseFile = AddDirSep(GetIAddressPath()) & ADM_LICENSE_FILE
    End Function
    Public Const USER_ACRONYM_DATABASE As String = "userAcronyms.mdb"
    Public Const USER_ACRONYM_TABLE As String = "userList"
    Function GetUserAcronymDatabase() As String
        GetUserAcronymDatabase = AddDirSep(GetDataPath()) & USER_ACRONYM_DATABASE
    End Function
    Public Const GENDER_DATABASE As String = "gender.mdb"
    Function GetGenderDatabase() As String
        GetGenderDatabase = AddDirSep(GetDataPath()) & GENDER_DATABASE
    End Function
    Public Const OBSCENE_DATABASE As String = "words.mdb"
    Function GetObsceneDatabase() As String
        GetObsceneDatabase = AddDirSep(GetDataPath()) & OBSCENE_DATABASE
    End Function
    Public Const LASER_FORMS_DATABASE As String = "LaserForms.mdb"
    Function GetLaserFormsDatabase() As String
        GetLaserFormsDatabase = AddDirSep(GetDataPath()) & LASER_FORMS_DATABASE
    End Function
    Public Const USER_LASER_FORMS_DATABASE As String = "UserLaserForms.mdb"
    Function GetUserLaserFormsDatabase() As String
        GetUserLaserFormsDatabase = AddDirSep(GetDataPath()) & USER_LASER_FORMS_DATABASE
    End Function
    Public Const USER_GENDER_DATABASE As String = "userGender.mdb"
    Public Const USER_GENDER_TABLE As String = "userNames"
    Function GetUserGenderDatabase() As String
        GetUserGenderDatabase = AddDirSep(GetDataPath()) & USER_GENDER_DATABASE
    End Function
    Function GetIAddressPath() As String
        ' Reads the same Path64 value as GetApplicationPath but without its fallback. A missing
        ' value gives just whatever AddDirSep makes of "".
        GetIAddressPath = AddDirSep(gReg.ReadRegistryKey(IADDRESS_APP, path64, "", True))
    End Function
    Function GetIEnvelopePath() As String
        ' Reads the other application's "Path" value, not Path64.
        GetIEnvelopePath = gReg.ReadRegistryKey(IENVELOPE_APP, path, "", True)
    End Function
    Function GetLastUpdated() As String
        GetLastUpdated = gReg.ReadRegistryKey(IADDRESS_APP, "LastUpdated", "", True)
    End Function
    Sub SaveLastUpdated(ByRef lastUpdateDate As String)
        Call gReg.WriteRegistryKey(IADDRESS_APP, "LastUpdated", lastUpdateDate)
    End Sub
    Function GetLastUpdateCheck() As String
        ' A missing value defaults to today's date as text, so a first check looks like a check
        ' made today.
        Dim mydate As String = gReg.ReadRegistryKey(IADDRESS_APP, "LastUpdateCheck", Today.ToString, True)
        Try
            ' The parse only validates the text. If GetAnyDate throws FormatException, an empty
            ' string is returned; the stored value is not repaired.
            Dim test As Date = GetAnyDate(mydate)
            GetLastUpdateCheck = mydate
        Catch exc As FormatException
            GetLastUpdateCheck = String.Empty
        End Try
    End Function
    Sub SaveLastUpdateCheck(ByRef lastUpdateCheck As String)
        Call gReg.WriteRegistryKey(IADDRESS_APP, "LastUpdateCheck", lastUpdateCheck)
    End Sub
    Function GetLastTOUSCheck() As String
        ' Same validation as GetLastUpdateCheck, for the LastTOUSCheck value.
        Dim mydate As String = gReg.ReadRegistryKey(IADDRESS_APP, "LastTOUSCheck", Today.ToString, True)
        Try
            Dim test As Date = GetAnyDate(mydate)
            GetLastTOUSCheck = mydate
        Catch exc As FormatException
            GetLastTOUSCheck = String.Empty
        End Try
    End Function
    Sub SaveLastTOUSCheck(ByRef lastUpdateCheck As String)
        Call gReg.WriteRegistryKey(IADDRESS_APP, "LastTOUSCheck", lastUpdateCheck)
    End Sub

    ''' <summary>
    ''' Registry key for the work folder, used with the path value name by SaveWorkPath and
    ''' GetWorkPath.
    ''' </summary>
    Public Const SECTION_WORK = "SOFTWARE\Flagship\iAddress\Work"

    ''' <summary>
    ''' Registry value names. Functions that declare a local variable named path hide this constant
    ''' inside their own body.
    ''' </summary>
    Private Const path As String = "Path"
    Private Const path64 As String = "Path64"

    Function GetCheckForUpdatesScreen() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", CHECK_FOR_UPDATES_SCREEN, "", True)
        ' The first read of a missing value stores "1", so later reads return the stored value.
        If str = "" Then
            GetCheckForUpdatesScreen = "1"
            Call SetCheckForUpdatesScreen("1")
        Else
            GetCheckForUpdatesScreen = str
        End If
    End Function

    Sub SetCheckForUpdatesScreen(ByRef onoff As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", CHECK_FOR_UPDATES_SCREEN, onoff)
    End Sub
    ''' <summary>
    ''' Reads a legacy pallet weight from Options and moves it to the CA\Sort value, returning the
    ''' weight as text.
    ''' </summary>
    Function GetPalletWeightMax() As Object
        Dim str As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Pallet Weight Max", "", True)
        If str = "" Then
            ' With no legacy value, the sort value is read with the pallet weight constant (875)
            ' as its default.
            str = GetCASortOptionString("Pallet Weight kg Max", CStr(CDN_POST_PALLET_WEIGHT_KG_MAX))
        Else
            ' A legacy value is copied to the sort key and then blanked, not deleted, so the next
            ' call takes the first branch.
            Call SaveCASortOptionString("Pallet Weight kg Max", str)
            Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Pallet Weight Max", "")
        End If
        Return str
    End Function
    Sub SetStackablePrint(ByRef inputStr As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", STACKABLEPRINTING, inputStr)
    End Sub
    ''' <summary>
    ''' A missing value is stored as "False" and returns False; otherwise the text goes through
    ''' GetAnyBoolean.
    ''' </summary>
    Function GetStackablePrint() As Boolean
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", STACKABLEPRINTING, "", True)
        If str = "" Then
            SetStackablePrint("False")
            GetStackablePrint = False
        Else
            GetStackablePrint = GetAnyBoolean(str)
        End If
    End Function
    ''' <summary>
    ''' Blank or whitespace is treated as missing: "True" is stored and True returned.
    ''' </summary>
    Function GetCorrectionNotification() As Boolean
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", CORRECTION_NOTIFICATION, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            SetCorrectionNotification("True")
            GetCorrectionNotification = True
        Else
            GetCorrectionNotification = GetAnyBoolean(str)
        End If
    End Function
    Sub SetCorrectionNotification(ByRef inputStr As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", CORRECTION_NOTIFICATION, inputStr)
    End Sub
    ''' <summary>
    ''' Returns text rather than a Boolean. A blank value stores and returns "True".
    ''' </summary>
    Function GetSortationNotification() As String
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", SORTATION_NOTIFICATION, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            SetSortationNotification("True")
            GetSortationNotification = "True"
        Else
            GetSortationNotification = str
        End If
    End Function
    Sub SetSortationNotification(ByRef inputStr As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", SORTATION_NOTIFICATION, inputStr)
    End Sub
    Function GetLastExportType() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_TYPE, "", True)
        ' Blank and the older Excel labels listed here are replaced by the Excel 97 label, which
        ' is written back so the replacement happens once.
        If str = "" Or str = "Excel 4.0" Or str = "Excel 5.0" Or str = "Excel 3.0" Then
            SetLastExportType(EXPORT_TYPE_EXCEL97)
            GetLastExportType = EXPORT_TYPE_EXCEL97
        Else
            GetLastExportType = str
        End If
    End Function
    Sub SetLastExportType(ByRef exportType As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_TYPE, exportType)
    End Sub
    ''' <summary>
    ''' Blank or whitespace stores "False" and returns False.
    ''' </summary>
    Function GetDeleteAutoSave() As Boolean
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", DELETE_AUTO_SAVE, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            SetDeleteAutoSave("False")
            GetDeleteAutoSave = False
        Else
            GetDeleteAutoSave = GetAnyBoolean(str)
        End If
    End Function
    Sub SetDeleteAutoSave(ByRef autoSaveDelete As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", DELETE_AUTO_SAVE, autoSaveDelete)
    End Sub
    ''' <summary>
    ''' Returned as text. A blank value stores and returns "90".
    ''' </summary>
    Function GetAutoSaveDeleteNumberDays() As String
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", NUM_DAYS_AUTO_DELETE, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            SetAutoSaveDeleteNumberDays("90")
            GetAutoSaveDeleteNumberDays = "90"
        Else
            GetAutoSaveDeleteNumberDays = str
        End If
    End Function
    Sub SetAutoSaveDeleteNumberDays(ByRef numberOfDays As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", NUM_DAYS_AUTO_DELETE, numberOfDays)
    End Sub
    ''' <summary>
    ''' True only when the value is missing. That call stores "False", so a later read returns False
    ''' unless something writes another value.
    ''' </summary>
    Function GetFirstRun() As Boolean
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", FIRST_RUN, "", True)
        If str = "" Then
            SetFirstRun("False")
            GetFirstRun = True
        Else
            GetFirstRun = GetAnyBoolean(str)
        End If
    End Function

    Sub SetFirstRun(ByRef firstRun As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", FIRST_RUN, firstRun)
    End Sub

    ''' <summary>
    ''' A missing template name stores and returns AVERY_STANDARD.
    ''' </summary>
    Function GetLastLabelTemplate() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE, "", True)
        If str = "" Then
            SetLastLabelTemplate(AVERY_STANDARD)
            GetLastLabelTemplate = AVERY_STANDARD
        Else
            GetLastLabelTemplate = str
        End If
    End Function

    Sub SetLastLabelTemplate(ByRef template As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE, template)
    End Sub

    Function GetLastLabelTemplateForm() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE_FORM, "", True)
        If str = "" Then
            ' The default form name goes through Le before it is both stored and returned.
            SetLastLabelTemplateForm(Le("196 (8163  Shipping Labels)"))
            GetLastLabelTemplateForm = Le("196 (8163  Shipping Labels)")
        Else
            GetLastLabelTemplateForm = str
        End If
    End Function
    Sub SetLastLabelTemplateForm(ByRef templateForm As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LABEL_TEMPLATE_FORM, templateForm)
    End Sub
    ''' <summary>
    ''' Writers only. The matching values sit under Options, and the US setter writes the
    ''' EXTRA_CONTROL_FIELDS_US value.
    ''' </summary>
    Sub SetExportControlExtraFields(ByRef fields As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", EXTRA_CONTROL_FIELDS, fields)
    End Sub
    Sub SetExportExtraFields(ByRef fields As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", EXTRA_EXPORT_FIELDS, fields)
    End Sub
    Sub SetExportExtraFieldsUS(ByRef fields As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", EXTRA_CONTROL_FIELDS_US, fields)
    End Sub
    Public Const DEFAULT_UNITS As String = "Default_Units"
    Public Const METRIC As String = "Metric"
    Public Const IMPERIAL As String = "Imperial"
    ''' <summary>
    ''' A missing value stores and returns METRIC; other text is returned as stored, without
    ''' checking it against the two unit constants.
    ''' </summary>
    Function GetDefaultUnits() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", DEFAULT_UNITS, "", True)
        If str = "" Then
            SetDefaultUnits(METRIC)
            GetDefaultUnits = METRIC
        Else
            GetDefaultUnits = str
        End If
    End Function
    Sub SetDefaultUnits(ByRef units As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", DEFAULT_UNITS, units)
    End Sub
    Function GetDupesPriorityOrder() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Order", "", True)
        If str = "" Then
            ' Default order written as a comma-separated list of criteria; the same literal is
            ' returned.
            SetDupesPriorityOrder("Length,File Order,Language,Correct or Valid,Sequential,Random")
            GetDupesPriorityOrder = "Length,File Order,Language,Correct or Valid,Sequential,Random"
        Else
            GetDupesPriorityOrder = str
        End If
    End Function
    Sub SetDupesPriorityOrder(ByRef DupesPriorityOrder As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Order", DupesPriorityOrder)
    End Sub
    Function GetDupesPrioritySequential() As String
        ' No default is applied; a missing value returns "".
        GetDupesPrioritySequential = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential", "", True)
    End Function
    Sub SetDupesPrioritySequential(ByRef DupesPrioritySequential As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential", DupesPrioritySequential)
    End Sub
    Function GetDupesPrioritySequentialAsceDesc() As String
        Dim str As String
        ' The value name is spelled as shown and must match the setter exactly. The result is
        ' upper-cased before the check.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Asecending or Decending", "", True).ToUpper
        ' Only "A" or "D" are kept. Anything else, blank included, is overwritten with "A".
        If str = "A" Or str = "D" Then
            GetDupesPrioritySequentialAsceDesc = str
        Else
            SetDupesPrioritySequentialAsceDesc("A")
            GetDupesPrioritySequentialAsceDesc = "A"
        End If
    End Function
    Sub SetDupesPrioritySequentialAsceDesc(ByRef DupesPrioritySequentialAsceDesc As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Asecending or Decending", DupesPrioritySequentialAsceDesc)
    End Sub
    Function GetDupesPrioritySequentialCompareType() As CompareMethod
        ' The default "1" is CompareMethod.Text as text, so a missing value returns Text without
        ' being written.
        Dim CompareResult As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Compare Type", "1", True).ToUpper
        ' 0 = Binary
        ' 1 = Text
        Select Case CompareResult
            Case CStr(CompareMethod.Text)
                Return CompareMethod.Text
            Case CStr(CompareMethod.Binary)
                Return CompareMethod.Binary
            ' An unrecognised value, such as "5", is rewritten as the text of CompareMethod.Text.
            Case Else
                SetDupesPrioritySequentialCompareType(CStr(CompareMethod.Text))
                Return CompareMethod.Text

        End Select
    End Function
    Sub SetDupesPrioritySequentialCompareType(ByRef DupesPrioritySequentialCompareType As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Compare Type", DupesPrioritySequentialCompareType)
    End Sub
    Function GetLastExportColumnHeaders() As Boolean
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_COLUMN_HEADERS, "", True)
        ' Blank stores "FALSE" and returns False; other text goes through GetAnyBoolean.
        If String.IsNullOrWhiteSpace(str) Then
            SetLastExportColumnHeaders("FALSE")

            GetLastExportColumnHeaders = False
        Else
            GetLastExportColumnHeaders = GetAnyBoolean(str)
        End If
    End Function
    Sub SetLastExportColumnHeaders(ByRef ColumnHeaders As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", LAST_EXPORT_COLUMN_HEADERS, ColumnHeaders)
    End Sub
    Function GetContainerLeftMargin() As String
        ' NaN is the missing-value marker for the double read, so a real 0.0 margin stays distinct
        ' from "not stored".
        Dim result As Double = gReg.ReadRegistryKeyDouble("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_LEFT_MARGIN, Double.NaN)
        Dim str As String
        If Double.IsNaN(result) Then
            str = ""
        Else
            ' The rounded double is turned into text implicitly; for example, 0.123456 becomes
            ' "0.1235".
            str = Math.Round(result, 4)
        End If

        ' Only a missing value stores the "0.5" default. A non-numeric or negative value returns
        ' "0.5" and leaves the registry as it is.
        If str = "" Then
            SetContainerLeftMargin("0.5")
            GetContainerLeftMargin = "0.5"
        ElseIf Not IsNumeric(str) Then
            GetContainerLeftMargin = "0.5"
        ElseIf GetAnyNumber(str) < 0.0# Then
            GetContainerLeftMargin = "0.5"
        Else
            GetContainerLeftMargin = str
        End If
    End Function
    Sub SetContainerLeftMargin(ByRef leftMargin As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_LEFT_MARGIN, leftMargin)
    End Sub
    Function GetContainerTopMargin() As String
        Dim str As String

        ' Read as text here, unlike the left margin, which is read as a double.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_TOP_MARGIN, "", True)
        ' Numeric text is rounded to four places before the checks below.
        If IsNumeric(str) Then
            str = Math.Round(CDbl(str), 4)
        End If
        ' Only a missing value writes "0". A non-numeric or negative value returns "0" without
        ' being stored.
        If str = "" Then
            SetContainerTopMargin("0")
            GetContainerTopMargin = "0"
        ElseIf Not IsNumeric(str) Then
            GetContainerTopMargin = "0"
        ElseIf GetAnyNumber(str) < 0.0# Then
            GetContainerTopMargin = "0"
        Else
            GetContainerTopMargin = str
        End If
    End Function
    Sub SetContainerTopMargin(ByRef topMargin As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_TOP_MARGIN, topMargin)
    End Sub
    Function GetContainerPrinterBin() As Short
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_PRINTER_BIN, "", True)
        ' Non-numeric text returns 0. Numeric text outside the Short range makes CShort throw.
        If IsNumeric(str) Then
            GetContainerPrinterBin = CShort(str)
        Else
            GetContainerPrinterBin = 0
        End If
    End Function
    Sub SetContainerPrinterBin(ByRef printerBin As Short)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", CONTAINER_PRINTER_BIN, printerBin)
    End Sub
    Function GetContainerTopMarginOffset() As String
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_TOP_MARGIN_OFFSET, "", True)
        ' A missing offset stores "0". Non-numeric text returns "0" unstored, and negative offsets
        ' are allowed, unlike the margins.
        If str = "" Then
            SetContainerTopMarginOffset("0")
            GetContainerTopMarginOffset = "0"
        ElseIf Not IsNumeric(str) Then
            GetContainerTopMarginOffset = "0"
        Else
            GetContainerTopMarginOffset = str
        End If
    End Function
    Sub SetContainerTopMarginOffset(ByRef offSet As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_TOP_MARGIN_OFFSET, offSet)
    End Sub
    Function GetContainerLeftMarginOffset() As String
        Dim str As String
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_LEFT_MARGIN_OFFSET, "", True)
        ' Same rules as the top offset: "0" for missing or non-numeric, negatives kept.
        If str = "" Then
            SetContainerLeftMarginOffset("0")
            GetContainerLeftMarginOffset = "0"
        ElseIf Not IsNumeric(str) Then
            GetContainerLeftMarginOffset = "0"
        Else
            GetContainerLeftMarginOffset = str
        End If
    End Function
    Sub SetContainerLeftMarginOffset(ByRef offSet As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", CONTAINER_LEFT_MARGIN_OFFSET, offSet)
    End Sub
    Function GetPrintUncorrectableReport() As Short
        Dim str As String

        ' Accepted values are 0 and 1. Missing, non-numeric or other numbers, such as "5", are
        ' replaced by 1 both in the result and in the registry.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Uncorrectable Report", "", True)
        If str = "" Then
            SetPrintUncorrectableReport(1)
            GetPrintUncorrectableReport = 1
        ElseIf Not IsNumeric(str) Then
            GetPrintUncorrectableReport = 1
            SetPrintUncorrectableReport(1)
        ElseIf CShort(str) <> 1 And CShort(str) <> 0 Then
            GetPrintUncorrectableReport = 1
            SetPrintUncorrectableReport(1)
        Else
            GetPrintUncorrectableReport = str
        End If
    End Function
    Sub SetPrintUncorrectableReport(ByRef doPrint As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Uncorrectable Report", doPrint)
    End Sub
    Public Const PRINT_CORRECTED_REPORT As String = "Corrected Report"
    Function GetPrintCorrectedReport() As Short
        Dim str As String

        ' Same 0/1 check and repair as the uncorrectable report, under its own value name.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", PRINT_CORRECTED_REPORT, "", True)
        If str = "" Then
            SetPrintCorrectedReport(1)
            GetPrintCorrectedReport = 1
        ElseIf Not IsNumeric(str) Then
            GetPrintCorrectedReport = 1
            SetPrintCorrectedReport(1)
        ElseIf CShort(str) <> 1 And CShort(str) <> 0 Then
            GetPrintCorrectedReport = 1
            SetPrintCorrectedReport(1)
        Else
            GetPrintCorrectedReport = str
        End If
    End Function
    Sub SetPrintCorrectedReport(ByRef doPrint As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", PRINT_CORRECTED_REPORT, doPrint)
    End Sub
    Public Const CHECK_FOR_TRUNCATION As String = "Check for Truncation"
    Function GetCheckForTruncationOnPrint() As Boolean
        Dim str As String

        ' Stored as "0" or "1". Missing, non-numeric or other numbers become 1 in the registry and
        ' True in the result.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\WindowsPrint", CHECK_FOR_TRUNCATION, "", True)
        If str = "" Then
            SetCheckForTruncationOnPrint(1)
            GetCheckForTruncationOnPrint = True
        ElseIf Not IsNumeric(str) Then
            GetCheckForTruncationOnPrint = True
            SetCheckForTruncationOnPrint(1)
        ElseIf CShort(str) <> 1 And CShort(str) <> 0 Then
            GetCheckForTruncationOnPrint = True
            SetCheckForTruncationOnPrint(1)
        Else
            ' Exact text comparison, so only "1" gives True; "0" gives False.
            GetCheckForTruncationOnPrint = (str = "1")
        End If
    End Function
    Sub SetCheckForTruncationOnPrint(ByRef trunc As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\WindowsPrint", CHECK_FOR_TRUNCATION, trunc)
    End Sub

    Function GetContinuousLinesPerLabelContainers() As String
        Dim str As String

        ' The value name is spelled as shown and must match the setter. Missing stores "14";
        ' non-numeric or negative returns "14" without storing it.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Lines Per Label", "", True)
        If str = "" Then
            SetContinuousLinesPerLabelContainers("14")
            GetContinuousLinesPerLabelContainers = "14"
        ElseIf Not IsNumeric(str) Then
            GetContinuousLinesPerLabelContainers = "14"
        ElseIf GetAnyNumber(str) < 0.0# Then
            GetContinuousLinesPerLabelContainers = "14"
        Else
            GetContinuousLinesPerLabelContainers = str
        End If
    End Function

    Sub SetContinuousLinesPerLabelContainers(ByRef linesPerLabel As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Lines Per Label", linesPerLabel)
    End Sub

    Function GetContinuousLabelWidthContainer() As String
        Dim str As String

        ' Same pattern with a default of "32": only a missing value writes the default.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Label Width", "", True)
        If str = "" Then
            SetContinuousLabelWidthContainer("32")
            GetContinuousLabelWidthContainer = "32"
        ElseIf Not IsNumeric(str) Then
            GetContinuousLabelWidthContainer = "32"
        ElseIf GetAnyNumber(str) < 0.0# Then
            GetContinuousLabelWidthContainer = "32"
        Else
            GetContinuousLabelWidthContainer = str
        End If
    End Function

    Sub SetContinuousLabelWidthContainer(ByRef labelwidth As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Label Width", labelwidth)
    End Sub

    ''' <summary>
    ''' Writer only; no getter for the printer type is in this module.
    ''' </summary>
    Sub SetContainerBagPrinterType(ByRef printertype As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Bag Printer Type", printertype)
    End Sub
    Function GetAuditTrail() As Boolean
        Dim str As String

        ' No default is written, so blank text goes straight to GetAnyBoolean.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUDIT_TRAIL, "", True)
        Return GetAnyBoolean(str)
    End Function
    Sub SetAuditTrail(ByRef AuditTrail As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUDIT_TRAIL, AuditTrail)
    End Sub
    Function GetAddAllSeedRecords() As String
        Dim str As String

        ' Whatever was read, blank included, is written back through SetAddAllSeedRecords, which
        ' deletes and recreates the value.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", ADD_ALL_SEED_RECORDS, "", True)
        Call SetAddAllSeedRecords(str)
        Return str
    End Function
    Sub SetAddAllSeedRecords(ByRef addSeeds As String)
        ' The value is removed before it is written, so the written value replaces the old one
        ' entirely.
        Call gReg.RemoveRegistryKey("SOFTWARE\Flagship\iAddress\Options", ADD_ALL_SEED_RECORDS)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", ADD_ALL_SEED_RECORDS, addSeeds)
    End Sub
    Public Const SECURE_TRANSFER_1 As String = "secure_transfer_1"
    Function GetSSLSetting() As String
        Dim str As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", SECURE_TRANSFER_1, "", True)
        ' Missing means "ON", and the default is not stored.
        If str = "" Then
            str = "ON"
        End If
        Return str
    End Function
    Function GetSSLMode() As Boolean
        ' The comparison upper-cases the setting, so "on" and "On" also enable the mode.
        If GetSSLSetting().ToUpper.Equals("ON") Then
            Return True
        Else
            Return False
        End If
    End Function
    Sub SetSSLSetting(ByRef val As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", SECURE_TRANSFER_1, val)
    End Sub
    Const LAST_UPDATED As String = "LastUpdated"
    Const LAST_UPDATE_CHECK As String = "LastUpdateCheck"
    Const LAST_TOUS_CHECK As String = "LastTOUSCheck"
    Const LAST_DAILY_CHECK As String = "LastDailyCheck"
    Function GetAutoSave() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_SAVE, "", True)
        ' A missing value returns "1" without storing it.
        If str = "" Then
            GetAutoSave = "1"
        Else
            GetAutoSave = str
        End If
    End Function
    Sub SaveAutoSave(ByRef onoff As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_SAVE, onoff)
    End Sub
    Function GetSaveToCloud() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", SAVE_TO_CLOUD, "", True)
        ' Blank means G_ON. Unlike the auto-check getters, whitespace-only text is returned as
        ' stored.
        If str = "" Then
            GetSaveToCloud = G_ON
        Else
            GetSaveToCloud = str
        End If
    End Function
    Function GetAutoCheckUpdates() As String
        Dim str As String

        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, "", True)
        ' Blank or whitespace means G_ON, not stored.
        If String.IsNullOrWhiteSpace(str) Then
            GetAutoCheckUpdates = G_ON
        Else
            GetAutoCheckUpdates = str
        End If
    End Function
    Sub SaveAutoCheckUpdates(ByRef onoff As String)
        ' Forwards to the overload below with the shared registry instance.
        Call SaveAutoCheckUpdates(gReg, onoff)
    End Sub
    Function GetAutoCheckTOUSID() As String
        Dim str As String

        ' Reads and writes the same AUTO_CHECK_UPDATES value as GetAutoCheckUpdates, so the two
        ' settings share one stored value.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, "", True)
        If String.IsNullOrWhiteSpace(str) Then
            GetAutoCheckTOUSID = G_ON
        Else
            GetAutoCheckTOUSID = str
        End If
    End Function
    Sub SaveAutoCheckTOUSID(ByRef onoff As String)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, onoff)
    End Sub
    Sub SaveAutoCheckUpdates(ByRef reg As WinRegistry, ByRef onoff As String)
        ' Writes through the given registry instance rather than gReg.
        Call reg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", AUTO_CHECK_UPDATES, onoff)
    End Sub
    Function GetWhatIsCurrentLanguage() As Short ' used for codeset and name of support files
        ' Returns 1 or 2 and keeps the stored value within those two. The text is trimmed before
        ' the checks.
        Dim str As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", CURRENT_LANGUAGE_IS, "", True).Trim
        If String.IsNullOrWhiteSpace(str) Then
            'auto set - should only happen on first run iadd on the system
            If System.Globalization.CultureInfo.CurrentCulture.ThreeLetterISOLanguageName = "fra" Then
                SetWhatIsCurrentLanguage(2)
                Return 2
            Else
                SetWhatIsCurrentLanguage(1)
                Return 1
            End If
        ElseIf Not IsNumeric(str) Then
            ' if it is corrupt - set to good and return
            SetWhatIsCurrentLanguage(1)
            Return 1
        Else
            ' if values is an integer but not .....
            Select Case str
                ' The string is compared with the numbers, so "1" or "2" match here and go through
                ' CShort.
                Case 1, 2
                    Return CShort(str)
                ' Any other number, such as "3", is overwritten with 1.
                Case Else
                    ' if it is not USA or Canadian good and return
                    SetWhatIsCurrentLanguage(1)
                    Return 1
            End Select
        End If
    End Function
    Sub SetWhatIsCurrentLanguage(ByVal currentLang As Short)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", CURRENT_LANGUAGE_IS, currentLang)
    End Sub
    ''' <summary>
    ''' Reads no registry value; it reports 2 for a French current culture and 1 otherwise, each
    ''' time it is called.
    ''' </summary>
    Public Function GetCurrentSystemLocal() As Short ' used for culture and datetime representation
        If System.Globalization.CultureInfo.CurrentCulture.ThreeLetterISOLanguageName = "fra" Then
            Return 2
        Else
            Return 1
        End If
    End Function
    Function GetStarsLast() As Short
        Dim str As String

        ' A missing value returns 0. Stored text is converted to Short implicitly, which throws on
        ' non-numeric text.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", STARS_LAST, "", True)
        If str = "" Then
            GetStarsLast = "0"
        Else
            GetStarsLast = str
        End If
    End Function
    Sub SaveStarsLast(ByRef val As Short)
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", STARS_LAST, val)
    End Sub
    Function GetUseSignedDegrees() As Boolean
        Dim str As String

        ' No default is written; blank text goes straight to GetAnyBoolean.
        str = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "GEO_USE_SIGNED_DEGREES", "", True)
        Return GetAnyBoolean(str)
    End Function

    Sub SetUseSignedDegrees(ByVal val As Boolean)
        ' The Boolean is passed to the registry writer as is; the getter reads it back through
        ' GetAnyBoolean.
        Call gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "GEO_USE_SIGNED_DEGREES", val)
    End Sub
    Public Function GetWindowsSysDir() As String
        ' Windows system folder with a trailing separator, from the .NET special-folder lookup.
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.System))
    End Function
    Function GetTestPath() As String
        Dim path As String
        ' Unlike the other folder getters, this one neither creates the Test folder nor adds a
        ' trailing separator.
        path = AddDirSep(GetIaddressUserPath()) & "Test"
        Return path
    End Function
    Public Function GetWindowsDir() As String
        ' Windows folder with a trailing separator added.
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.Windows))
    End Function
    Public Function GetWindowsFontDir() As String
        ' Fonts folder with a trailing separator added.
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.Fonts))
    End Function

End Module
