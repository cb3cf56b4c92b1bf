' Keeps application settings in an in-memory dictionary keyed by full hive-qualified registry
' paths, and mirrors it to a "key=value" cache file so most reads and writes never touch the
' Windows registry. The constructor fills the dictionary from that file when it exists. Otherwise
' it reads the machine, current-user and per-user virtual-store registry keys and then writes the
' file. ReadRegistryKey falls back to the real registry or a default when a cached value is
' missing or blank, and stores what it finds; WriteRegistryKey and RemoveRegistryKey rewrite the
' whole file after a change. The shared helpers and the code-page methods skip the cache and go
' straight to the real registry. Under Option Compare Text the "=" string comparisons and VB
' string functions here ignore case, while dictionary lookups and String.Equals do not.
Option Compare Text
Imports System.IO
Imports Microsoft.Win32

Public Class WinRegistry
    ''' <summary>
    ''' Counts WriteCacheToFile calls on this instance; used only in its log line.
    ''' </summary>
    Private writeTimes As Integer = 0
    ' HKEY_LOCAL_MACHINE\SOFTWARE\<Vendor Name>\<Application Name>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    ''' <summary>
    ''' Together with HKEY_CLASSES_ROOT above, these handle values are matched by
    ''' SaveStringWindowsRegistryKey's hKey argument; HKEY_USERS and HKEY_PERFORMANCE_DATA have no
    ''' branch there and get INVALID_HKEY_INTERGER_PASSED.
    ''' </summary>
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005

    ' The related return values for all Win32 API regisrty functions.
    Public Const ERROR_SUCCESS As Short = 0
    ''' <summary>
    ''' These prefixes mark a path as already hive-qualified. The cache methods add
    ''' HKEY_LOCAL_MACHINE_STR only to paths not starting with "HKEY", and ReadWindowsRegistryKey
    ''' uses HKEY_LOCAL_MACHINE_STR to choose the 64-bit machine view.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT_STR As String = "HKEY_CLASSES_ROOT\"
    Public Const HKEY_CURRENT_USER_STR As String = "HKEY_CURRENT_USER\"
    Public Const HKEY_LOCAL_MACHINE_STR As String = "HKEY_LOCAL_MACHINE\"
    Public Const HKEY_USERS_STR As String = "HKEY_USERS\"
    Public Const HKEY_PERFORMANCE_DATA_STR As String = "HKEY_PERFORMANCE_DATA\"
    Public Const HKEY_CURRENT_CONFIG_STR As String = "HKEY_CURRENT_CONFIG\"

    ''' <summary>
    ''' Cache file name; the constructor appends it to the folder returned by
    ''' GetAppDataLocaliAddress.
    ''' </summary>
    Private Const REGCACHED As String = "regCache.properties"
    ''' <summary>
    ''' Log name passed with each log message written by this class.
    ''' </summary>
    Private Const LOG_FILE_REG As String = "Reg.log"
    ''' <summary>
    ''' Keys are full paths such as HKEY_LOCAL_MACHINE_STR &amp; SECTION_USERPATH &amp; "\" &amp;
    ''' value name, with "=" turned into "-" and doubled backslashes collapsed. The default comparer
    ''' makes keys case-sensitive, so a path differing only in case becomes a separate entry.
    ''' </summary>
    Private ReadOnly CacheRegistry As New Dictionary(Of String, String)
    Private regFilePath As String

    ' *** if you add a setting here you must also add it to translations.
#Region "Public Constants"
    ''' <summary>
    ''' Status strings returned by SaveStringWindowsRegistryKey and tested by SaveXBaseCodePage.
    ''' </summary>
    Public Const ADMIN_MODE_REQUIRED As String = "ADMIN_MODE_REQUIRED"
    Public Const INVALID_HKEY_INTERGER_PASSED As String = "INVALID_HKEY_INTERGER_PASSED"
    Public Const REGISTRY_UPDATE_SUCCESSFULL As String = "REGISTRY_UPDATE_SUCCESSFULL"
    Public Const INVALID_PATH_PASSED As String = "INVALID_PATH_PASSED"

    ' Used for used defined default settings
    Private Const INPUT_PATH_FIXED As String = "input_path"
    ''' <summary>
    ''' Value names for user paths: the plain name holds a fixed path and the "_remembered" name the
    ''' last path used, chosen between by the MEM_* flags below.
    ''' </summary>
    Private Const INPUT_PATH_REMEMBERED As String = "input_path_remembered"
    Private Const OUTPUT_PATH_FIXED As String = "output_path"
    Private Const OUTPUT_PATH_REMEMBERED As String = "output_path_remembered"
    Private Const EXPORT_PRINT_PATH_FIXED As String = "export_print_path"
    Private Const EXPORT_PRINT_PATH_REMEMBERED As String = "export_print_path_remembered"
    Private Const DOWNLOAD_PATH_FIXED As String = "download_path"
    Private Const DOWNLOAD_PATH_REMEMBERED As String = "download_path_remembered"

    ' *** default section(s), if no section supplied in methods, default is used
    Public Const SECTION_IFUSE_APP As String = "SOFTWARE\Flagship\iFuse"
    ''' <summary>
    ''' Relative sections; the cache methods place them under HKEY_LOCAL_MACHINE_STR unless the
    ''' caller prefixes another hive.
    ''' </summary>
    Public Const SECTION_APP As String = "SOFTWARE\Flagship\iAddress"
    Public Const SECTION_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Options"
    Public Const SECTION_OPTIONS_EXPORT As String = "SOFTWARE\Flagship\iAddress\ExportOptions"
    Public Const SECTION_OPTIONS_CONTAINER_BAG_LABELS As String = "SOFTWARE\Flagship\iAddress\Container_Bag_Labels"
    Public Const SECTION_OPTIONS_BUNDLE_LABELS As String = "SOFTWARE\Flagship\iAddress\Bundle Labels"
    Public Const SECTION_OPTIONS_DUPES As String = "SOFTWARE\Flagship\iAddress\Dupes"
    Public Const SECTION_OPTIONS_EXCEL As String = "SOFTWARE\Flagship\iAddress\Excel"
    Public Const SECTION_VERSION As String = "SOFTWARE\Flagship\iAddress\Version"
    Public Const SECTION_DATA As String = "SOFTWARE\Flagship\iAddress\Data"
    Public Const SECTION_PICTURES As String = "SOFTWARE\Flagship\iAddress\pictures"
    Public Const SECTION_CORRECTION_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Correction"
    Public Const SECTION_CA_SORT_OPTIONS As String = "SOFTWARE\Flagship\iAddress\CA\Sort"
    Public Const SECTION_PRINTING_OPTIONS As String = "SOFTWARE\Flagship\iAddress\Printing"
    Public Const SECTION_DOS_PRINT_OPTIONS As String = "SOFTWARE\Flagship\iAddress\DosPrint"
    Public Const SECTION_TEMPLATES As String = "SOFTWARE\Flagship\iAddress\Templates"
    Public Const SECTION_RECENT_FILES As String = "SOFTWARE\Flagship\iAddress\RecentFiles"
    Public Const SECTION_PRINTING_PRICE_ESTIMATE As String = "SOFTWARE\Flagship\iAddress\Printing\PriceEstimate"
    Public Const SECTION_PRINTING_STMT_MAILING As String = "SOFTWARE\Flagship\iAddress\Printing\StmtMailing"
    Public Const SECTION_PRINTING_VALIDATION_REPORT As String = "SOFTWARE\Flagship\iAddress\Printing\ValidationReport"
    Public Const SECTION_PRINTING_WINDOWS_PRINT As String = "SOFTWARE\Flagship\iAddress\Printing\WindowsPrint"
    Public Const SECTION_USERPATH As String = "SOFTWARE\Flagship\iAddress\UserPath"

    ' *** default path(s)
    Public Const DATA_PATH As String = "Path"
    Public Const CURRENT_PATH As String = "Current"
    Public Const FUTURE_PATH As String = "Future"
    Public Const US_DATA_PATH As String = "US"
    ' *** option settings
    Public Const PRINT_UNCORRECTABLE_REPORT As String = "Uncorrectable Report"
    Public Const DUPES_PRIORITY_ORDER As String = "Dupes Priority Order"
    Public Const DUPES_PRIORITY_SEQUENTIAL As String = "Dupes Priority Sequential"
    Public Const DUPES_PRIORITY_SEQUENTIAL_ASCE_DESC As String = "Dupes Priority Sequential Asecending or Decending"
    Public Const DUPES_PRIORITY_COMPARE_TYPE As String = "Dupes Priority Sequential Compare Type"
    Public Const CONTAINER_CONTINUOUS_LINES_PER_LABEL As String = "Container Continous Lines Per Label"
    Public Const CONTAINER_CONTINUOUS_LABEL_WIDTH As String = "Container Continous Label Width"
    Public Const CONTAINER_CONTINUOUS_BLANK_FORMS As String = "Container Continuous blank forms"
    Public Const CONTAINER_BAG_PRINTER_TYPE As String = "Container Bag Printer Type"
    Public Const CONTAINER_PRINT_PDF As String = "Container Print to PDF"
    Public Const CONTAINER_DISPLAY_FILE_NAME As String = "Container Display File Name"

    ' Correction Key Settings
    Public Const REGISTRY_PALLET_WEIGHT_KG_MAX_OLD As String = "Pallet Weight Max"

    Public Const REGISTRY_PALLET_WEIGHT_KG_MAX As String = "Pallet Weight kg Max"

    Public Const REGISTRY_PALLET_HEIGHT_MM_MIN_IN_PROV As String = "Pallet Height mm Min in Prov"
    Public Const REGISTRY_PALLET_HEIGHT_MM_MIN_OUT_PROV As String = "Pallet Height mm Min out Prov"
    Public Const REGISTRY_PALLET_HEIGHT_MM_MAX As String = "Pallet Height mm Max"

    Public Const REGISTRY_PALLET_LETTERFLATAINER_MIN_IN_PROV As String = "Pallet Letterflatainer Min in Prov"
    Public Const REGISTRY_PALLET_LETTERFLATAINER_MIN_OUT_PROV As String = "Pallet Letterflatainer Min out Prov"
    Public Const REGISTRY_PALLET_LETTERFLATAINER_MAX As String = "Pallet Letterflatainer Max"

    Public Const REGISTRY_PALLET_FLAT_TUB_MIN_IN_PROV As String = "Pallet Flat Tub Min in Prov"
    Public Const REGISTRY_PALLET_FLAT_TUB_MIN_OUT_PROV As String = "Pallet Flat Tub Min out Prov"
    Public Const REGISTRY_PALLET_FLAT_TUB_MAX As String = "Pallet Flat Tub Max"

    Public Const REGISTRY_MONOTAINER_WEIGHT_KG_MAX As String = "Monotainer Weight kg Max"

    Public Const REGISTRY_MONOTAINER_HEIGHT_MM_MIN_IN_PROV As String = "Monotainer Height mm Min in Prov"
    Public Const REGISTRY_MONOTAINER_HEIGHT_MM_MIN_OUT_PROV As String = "Monotainer Height mm Min out Prov"
    Public Const REGISTRY_MONOTAINER_HEIGHT_MM_MAX As String = "Monotainer Height mm Max"

    Public Const REGISTRY_MONOTAINER_LETTERFLATAINER_MIN_IN_PROV As String = "Monotainer Letterflatainer Min in Prov"
    Public Const REGISTRY_MONOTAINER_LETTERFLATAINER_MIN_OUT_PROV As String = "Monotainer Letterflatainer Min out Prov"
    Public Const REGISTRY_MONOTAINER_LETTERFLATAINER_MAX As String = "Monotainer Letterflatainer Max"

    Public Const REGISTRY_MONOTAINER_FLAT_TUB_MIN_IN_PROV As String = "Monotainer Flat Tub Min in Prov"
    Public Const REGISTRY_MONOTAINER_FLAT_TUB_MIN_OUT_PROV As String = "Monotainer Flat Tub Min out Prov"
    Public Const REGISTRY_MONOTAINER_FLAT_TUB_MAX As String = "Monotainer Flat Tub Max"

    Public Const REGISTRY_BACKGROUND_REPORTS As String = "BACKGROUNDREPORTS"
    Public Const REGISTRY_SERVER_NCOA As String = "NCOA SERVER"

    'New stuff used to remember booleans for view reports
    Public Shared ReadOnly MEM_INPUT_PATH As String = "mem_input_path"
    ''' <summary>
    ''' Value names of the flags that make the Get/SaveUser*Path methods use the remembered path
    ''' instead of the fixed one; YesToBoolean interprets their stored text.
    ''' </summary>
    Public Shared ReadOnly MEM_OUTPUT_PATH As String = "mem_output_path"
    Public Shared ReadOnly MEM_EXPORT_PRINT_PATH As String = "mem_export_print_path"
    Public Shared ReadOnly MEM_DOWNLOAD_PATH As String = "mem_download_path"

    Public Const REGISTRY_CA_BUNDLE_BREAK_STRING As String = "CABundleBreakString"
    Public Const REGISTRY_CA_CONTAINER_BREAK_STRING As String = "CAContainerBreakString"
    Public Const REGISTRY_CA_PALLET_BREAK_STRING As String = "CAPalletBreakString"
    Public Const REGISTRY_CA_CITY_BREAK_STRING As String = "CACityBreakString"

    Public Const REGISTRY_CA_BAGBUN_ADD_BREAK As String = "CABagBunAddBundleBreak"
    Public Const REGISTRY_CA_OEL_NUMBER_OF_STARS As String = "CAOELNumberOfStars"
    Public Const REGISTRY_CA_OEL_FRONT_AND_END As String = "CAOELFrontAndEnd"
    Public Const REGISTRY_CA_DO_MAILING_PLAN As String = "CADoMailingPlan"

    Public Const REGISTRY_CA_TEXT_REPORT_MARGIN As String = "CATextReportMargin"


    ''' <summary>
    ''' Stored under HKEY_CURRENT_USER_STR &amp; SECTION_USERPATH, so their cache keys stay apart
    ''' from the machine-prefixed settings.
    ''' </summary>
    Public Const BCG_USERNAME As String = "bcgUsername"
    Public Const BCG_PASSWORD As String = "bcgPassword"

#End Region

    ''' <summary>
    ''' Exposes the cache file location built in the constructor.
    ''' </summary>
    Public Function GetRegistryFilePath() As String
        Return regFilePath
    End Function
    ''' <summary>
    ''' Once the cache file exists the registry is not scanned again at startup, and later registry
    ''' edits reach the cache only through ReadRegistryKey's fallback for missing or blank entries.
    ''' When no file exists, the scan result is written at once, so the next instance loads from the
    ''' file.
    ''' </summary>
    Public Sub New()
        regFilePath = GetAppDataLocaliAddress() & REGCACHED
        CacheRegistry.Clear()
        If File.Exists(regFilePath) Then
            ReadFileIntoCache(regFilePath)
        Else
            ReadRegistryIntoCache()
            WriteCacheToFile(regFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Loads three sources in order: the 32-bit machine section, the current user's SECTION_APP,
    ''' then the per-user virtual store. The virtual store is read under objSubkey.Name, so it
    ''' shares cache keys with the machine section, and a non-blank virtual-store value replaces the
    ''' machine value of the same name. Current-user values get HKEY_CURRENT_USER keys of their own.
    ''' </summary>
    Private Sub ReadRegistryIntoCache()
        Dim objSubkey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Flagship\iAddress")
        ReadInKeys(objSubkey)
        Dim objUserKey As RegistryKey = Registry.CurrentUser.OpenSubKey(SECTION_APP)
        ReadInKeys(objUserKey)
        CloseKey(objUserKey)
        ' The virtual store is read only when the machine section exists, since its cache prefix
        ' is that key's name.
        If objSubkey IsNot Nothing Then
            objUserKey = FindVirtualRegistry()
            ReadInKeys(objUserKey, objSubkey.Name)
            CloseKey(objUserKey)
        End If
        CloseKey(objSubkey)
    End Sub
    ''' <summary>
    ''' Recursively copies a key's subkeys and values into the cache, naming each entry cacheKeyName
    ''' plus subkey path plus value name. Dropping "Wow6432Node\" makes an entry like
    ''' HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\X\Options\Name match the HKEY_LOCAL_MACHINE_STR
    ''' &amp; "SOFTWARE\X\Options" path that ReadRegistryKey builds. A Nothing key is ignored, so a
    ''' missing section adds nothing.
    ''' </summary>
    Private Sub ReadInKeys(ByRef objSubKey As RegistryKey, Optional cacheKeyName As String = "")
        Dim objKey As RegistryKey
        Dim keyName As String
        Dim valueName As String
        Dim PathSep As Char = Path.DirectorySeparatorChar
        If objSubKey IsNot Nothing Then
            If cacheKeyName = "" Then cacheKeyName = objSubKey.Name

            ' Subkeys are visited before this key's own values, and each recursion passes the
            ' extended name so nested entries keep their full prefix.
            For Each keyName In objSubKey.GetSubKeyNames()
                objKey = objSubKey.OpenSubKey(keyName)
                ReadInKeys(objKey, cacheKeyName & PathSep & keyName)
                CloseKey(objKey)
            Next keyName

            For Each valueName In objSubKey.GetValueNames()
                ' Values held directly in a key whose name ends in "Data" are not cached, though
                ' that key's subkeys are still walked above.
                If Not cacheKeyName.EndsWith("Data") Then
                    Dim key = cacheKeyName.Replace("Wow6432Node\", "") & PathSep & valueName
                    Dim val = objSubKey.GetValue(valueName).ToString()
                    WriteCacheKey(key, val)
                End If
            Next valueName
        End If
    End Sub

    ''' <summary>
    ''' Retries the open up to 10 times, one second apart, while the file cannot be opened. If every
    ''' attempt fails, the cache stays as it was.
    ''' </summary>
    Private Sub ReadFileIntoCache(ByRef filePath As String)
        Dim loadLimit As Integer = 10
        While 0 < loadLimit
            loadLimit -= 1
            Try
                Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Using r As New StreamReader(fs)
                        ' From here a later read error is logged but not retried, because
                        ' loadLimit is already 0.
                        loadLimit = 0 'if we get here then open succeed

                        While r.Peek() <> -1
                            Dim sLine As String = r.ReadLine()
                            ' skip blanks
                            If sLine Is Nothing OrElse sLine.Length = 0 Then
                                Continue While
                            End If
                            ' skip comments
                            If sLine.StartsWith("#") Then
                                Continue While
                            End If
                            If Not sLine.Contains("=") Then
                                Continue While
                            End If

                            ' Splits at the first "=": for example, "A\B=x=y" gives key "A\B" and
                            ' value "x=y". Keys hold no "=" because WriteCacheKey turns each into
                            ' "-".
                            Dim key As String = sLine.Substring(0, sLine.IndexOf("="))
                            Dim val As String = sLine.Substring(sLine.IndexOf("=") + 1)
                            WriteCacheKey(key, val)
                        End While
                    End Using
                End Using
            Catch ex As Exception
                D.FileLog(LOG_FILE_REG, Le("In ReadFileIntoCache ") & ex.Message)
            End Try
            ' Sleeps only after a failed attempt; after a successful open loadLimit is 0 and the
            ' loop ends.
            If loadLimit > 0 Then
                Threading.Thread.Sleep(1000)
            End If
        End While

    End Sub
    ''' <summary>
    ''' Writes the whole dictionary, one "key=value" line per entry, to a new temporary file and
    ''' passes it with the target to ReplaceFileWithRetry. The cache file is therefore replaced as a
    ''' whole, never edited in place. Runs after each change made through WriteRegistryKey or
    ''' RemoveRegistryKey, and once in the constructor.
    ''' </summary>
    Private Sub WriteCacheToFile(ByRef regCacheFile As String)
        'have to wite file to temp and then bypass file events to avoid endless loop
        Dim fileName As String = GenerateUniqueFileName(Path.GetTempPath(), ".zip")
        writeTimes += 1
        D.FileLog(LOG_FILE_REG, Le("Call WriteCacheToFile. Number of times=") & writeTimes & " file:" & regCacheFile & " pid=" & Process.GetCurrentProcess().Id)
        ' Runs before the loop, so the removed entry leaves memory as well as the file.
        CleanUpRegistryDictionary()
        Using sw As New StreamWriter(File.Open(fileName, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None))
            For Each kvp As KeyValuePair(Of String, String) In CacheRegistry
                sw.WriteLine(kvp.Key & "=" & kvp.Value)
            Next
        End Using
        ReplaceFileWithRetry(fileName, regCacheFile, 5)
    End Sub
    ''' <summary>
    ''' Drops one registration entry so it is never persisted to the cache file.
    ''' </summary>
    Private Sub CleanUpRegistryDictionary()
        If CacheRegistry.ContainsKey("SOFTWARE\Flagship\iAddress\Registration\StartupKey") Then
            CacheRegistry.Remove("SOFTWARE\Flagship\iAddress\Registration\StartupKey")
        End If
    End Sub
    ' *** routine  etc.
    Private Function OpenOrCreateKey(ByRef objParentKey As RegistryKey, ByRef SubKeyName As String) As RegistryKey

        ' Opens the subkey writable and creates it only when the open returns Nothing. Any
        ' exception, such as denied access, yields Nothing.
        Try
            Return If(objParentKey.OpenSubKey(SubKeyName, True), objParentKey.CreateSubKey(SubKeyName))
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Shared so the shared SaveStringWindowsRegistryKey can use it; accepts Nothing so OpenSubKey
    ''' results can be passed unchecked.
    ''' </summary>
    Private Shared Sub CloseKey(key As RegistryKey)
        If key IsNot Nothing Then key.Close()
    End Sub
    'open or create the virtual parent section of the iAddress registry sections
    Private Function FindVirtualRegistry() As RegistryKey
        Dim reg As RegistryKey
        Dim regParent As RegistryKey
        Dim subName As String
        Dim sid As String
        Dim pathProfile As String

        ' Finds the profile whose ProfileImagePath ends in a folder named like the current user
        ' name. It then opens or creates that profile's "_Classes\VirtualStore\MACHINE" copy of
        ' the 32-bit machine section under HKEY_USERS, using the ProfileList subkey name as the
        ' hive name. Returns Nothing if ProfileList is missing, no profile matches, or the key
        ' cannot be opened or created.
        reg = Registry.LocalMachine
        sid = System.Environment.UserName

        regParent = reg.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList")
        If regParent Is Nothing Then
            Return Nothing
        End If
        For Each subName In regParent.GetSubKeyNames
            Using regProfile As RegistryKey = regParent.OpenSubKey(subName)
                pathProfile = regProfile.GetValue("ProfileImagePath").ToString()
            End Using
            ' Compares only the text after the last backslash, ignoring case: for example,
            ' C:\Users\UserA matches user name "usera".
            If Mid(pathProfile, InStrRev(pathProfile, "\", -1, CompareMethod.Text) + 1) = sid Then
                regParent.Close()
                Return OpenOrCreateKey(Registry.Users, subName & "_Classes" & "\VirtualStore\MACHINE\SOFTWARE\WOW6432Node\Flagship\iAddress")
            End If
        Next
        regParent.Close()
        Return Nothing
    End Function

#Region "Public Registry Functions"
    'Reads the registry otherwise sets the default
    Public Function ReadRegistryKey(path As String, key As String, Optional defaultResult As String = "", Optional checkRegistry As Boolean = True) As String
        ' A non-blank cached value is returned as is. Otherwise, with checkRegistry True the real
        ' registry is read with defaultResult as fallback; with False the result is defaultResult
        ' if non-blank, else "". For example, a first read of MEM_INPUT_PATH with nothing anywhere
        ' adds an empty entry and rewrites the file. Later reads find "", query the registry
        ' again, but rewrite nothing because "" equals the cached value.
        Dim result As String = Nothing
        If Not path.StartsWith("HKEY") Then
            path = HKEY_LOCAL_MACHINE_STR & path
        End If
        Dim registPath As String = path & IO.Path.DirectorySeparatorChar & key
        ' Collapses doubled separators, so a path that ends in "\" plus the added separator forms
        ' the same key WriteCacheKey stores.
        registPath = Replace(registPath, "\\", "\")
        If Not CacheRegistry.TryGetValue(registPath, result) Then result = ""
        If String.IsNullOrWhiteSpace(result) Then

            If checkRegistry Then
                result = ReadWindowsRegistryKey(path, key, defaultResult)
            Else
                If Not String.IsNullOrWhiteSpace(defaultResult) Then
                    result = defaultResult
                End If
            End If
            ' Runs for every blank or missing entry, so a plain read can add a cache entry and
            ' rewrite the file.
            WriteRegistryKey(path, key, result)
        End If
        Return result
    End Function
    ''' <summary>
    ''' A blank stored value gives defaultResult; otherwise the text goes through GetAnyNumber.
    ''' </summary>
    Public Function ReadRegistryKeyDouble(path As String, key As String, defaultResult As Double) As Double
        Dim returnVal As Double
        Dim sVal As String
        sVal = ReadRegistryKey(path, key, "", True)
        If "" = sVal Then
            returnVal = defaultResult
        Else
            returnVal = GetAnyNumber(sVal)
        End If
        Return returnVal
    End Function
    ''' <summary>
    ''' Qualifies the path the same way as ReadRegistryKey and saves the file only when
    ''' WriteCacheKey reports a change, so repeating an unchanged value costs no disk write.
    ''' </summary>
    Public Sub WriteRegistryKey(path As String, key As String, value As String)
        If Not path.StartsWith("HKEY") Then
            path = HKEY_LOCAL_MACHINE_STR & path
        End If
        Dim registPath As String = path & IO.Path.DirectorySeparatorChar & key
        If WriteCacheKey(registPath, value) Then
            WriteCacheToFile(regFilePath)
        End If
    End Sub
    ''' <summary>
    ''' Normalises the key (ByRef, so the caller's variable changes too) and returns False only when
    ''' the identical value, compared case-sensitively, is already cached. For an existing key, a
    ''' blank or Nothing value leaves the old text in place yet still returns True. For example,
    ''' cached "Yes" then writing "" keeps "Yes" and the file is rewritten unchanged. New keys are
    ''' added even with an empty value.
    ''' </summary>
    Private Function WriteCacheKey(ByRef cacheKey As String, ByRef value As String) As Boolean
        If value Is Nothing Then value = ""
        cacheKey = cacheKey.Replace("=", "-")
        cacheKey = Replace(cacheKey, "\\", "\")
        If CacheRegistry.ContainsKey(cacheKey) Then
            If value.Equals(CacheRegistry(cacheKey)) Then
                Return False
            End If
            Dim v As String = CacheRegistry(cacheKey)
            If Not String.IsNullOrWhiteSpace(value) Then
                v = value
            End If
            CacheRegistry(cacheKey) = v
        Else
            CacheRegistry.Add(cacheKey, value)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Removes only the cached entry; the Windows registry is not touched.
    ''' </summary>
    Public Sub RemoveRegistryKey(path As String, key As String)
        If Not path.StartsWith("HKEY") Then
            path = HKEY_LOCAL_MACHINE_STR & path
        End If
        Dim registPath As String = path & IO.Path.DirectorySeparatorChar & key
        If RemoveCacheKey(registPath) Then
            WriteCacheToFile(regFilePath)
        End If

    End Sub

    ''' <summary>
    ''' Uses the same normalisation as WriteCacheKey so it finds entries stored through it. Returns
    ''' True whether or not an entry existed, so RemoveRegistryKey rewrites the file on every call.
    ''' </summary>
    Private Function RemoveCacheKey(cacheKey As String) As Boolean
        cacheKey = cacheKey.Replace("=", "-")
        cacheKey = Replace(cacheKey, "\\", "\")
        If CacheRegistry.ContainsKey(cacheKey) Then
            CacheRegistry.Remove(cacheKey)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the real registry, skipping the cache. Machine paths open in the 64-bit view, so a
    ''' path naming Wow6432Node reaches the 32-bit keys explicitly. A missing key, a missing value
    ''' (ToString on Nothing throws and is caught) or any other exception returns defaultResult.
    ''' Other hives go through My.Computer.Registry.GetValue with the full path; a missing value
    ''' yields defaultResult and a missing key Nothing, and both end as defaultResult.
    ''' </summary>
    Public Shared Function ReadWindowsRegistryKey(path As String,
                                                  key As String,
                                         Optional defaultResult As String = ""
                                         ) As String

        Dim objSubKey As RegistryKey
        Dim mySetting As Object
        Try
            If path.ToUpper().StartsWith(HKEY_LOCAL_MACHINE_STR) Then
                path = path.Replace(HKEY_LOCAL_MACHINE_STR, "")
                ' The base key is disposed right after OpenSubKey; the subkey it returned is used
                ' and closed separately.
                Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                    objSubKey = baseKey.OpenSubKey(path)
                End Using
                If objSubKey IsNot Nothing Then
                    Using objSubKey
                        Return objSubKey.GetValue(key).ToString
                    End Using
                End If
            Else
                mySetting = My.Computer.Registry.GetValue(path, key, defaultResult)
                If mySetting Is Nothing Then
                    Return defaultResult
                End If
                Return mySetting.ToString()
            End If

        Catch ex As Exception
            Return defaultResult
        End Try
        Return defaultResult
    End Function

    ' *** path, e.g., "SOFTWARE\VB and VBA Program Settings\modRegMain\UserInfo" (must be paths, not keys)
    ' *** value (single data item at key-path in value), e.g., "LastUserName",
    ' *** data (string data type)

    Public Shared Function SaveStringWindowsRegistryKey(ByRef hKey As Integer,
                                         ByRef strPath As String,
                                         ByRef strValue As String,
                                         ByRef strdata As String) As String

        ' Writes strdata straight to the registry: the key is created if missing, closed, then
        ' reopened writable before SetValue. For the machine hive it first reads the current value
        ' and returns success without writing when it matches, ignoring case; stored "oem" and new
        ' "OEM" count as equal. Any exception shows a message box and returns ADMIN_MODE_REQUIRED,
        ' and a key that cannot be reopened returns INVALID_PATH_PASSED.
        Dim sKey As RegistryKey
        Try
            If hKey = HKEY_CLASSES_ROOT Then
                CloseKey(Registry.ClassesRoot.CreateSubKey(strPath))
                sKey = Registry.ClassesRoot.OpenSubKey(strPath, True)
            ElseIf hKey = HKEY_CURRENT_CONFIG Then
                CloseKey(Registry.CurrentConfig.CreateSubKey(strPath))
                sKey = Registry.CurrentConfig.OpenSubKey(strPath, True)
            ElseIf hKey = HKEY_CURRENT_USER Then
                CloseKey(Registry.CurrentUser.CreateSubKey(strPath))
                sKey = Registry.CurrentUser.OpenSubKey(strPath, True)
            ElseIf hKey = HKEY_LOCAL_MACHINE Then
                If ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & strPath, strValue, "") = strdata Then
                    'The registry value is already the same
                    Return REGISTRY_UPDATE_SUCCESSFULL
                End If
                CloseKey(Registry.LocalMachine.CreateSubKey(strPath))
                sKey = Registry.LocalMachine.OpenSubKey(strPath, True)
            Else
                Return INVALID_HKEY_INTERGER_PASSED
            End If
            If sKey IsNot Nothing Then
                ' Finally closes the key even when SetValue throws; that exception then reaches
                ' the outer handler.
                Try
                    sKey.SetValue(strValue, strdata)
                Finally
                    sKey.Close()
                End Try
            Else
                Return INVALID_PATH_PASSED
            End If
            Return REGISTRY_UPDATE_SUCCESSFULL
        Catch ex As Exception
            MessageBox.Show(Lt("Unable to update registry value. Please login as Administrator to update this setting.") & vbNewLine & ex.Message, Lt("Failed to save settings."), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return ADMIN_MODE_REQUIRED
        End Try

    End Function
#End Region

#Region "Pass Through Classes"

    ''' <summary>
    ''' The MEM_* flag is read through the cache and converted by YesToBoolean.
    ''' </summary>
    Public Function GetUserOutputPathRemember() As Boolean
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_OUTPUT_PATH)
        Return YesToBoolean(rememberPath)
    End Function
    ''' <summary>
    ''' Picks the remembered output path when MEM_OUTPUT_PATH is on, falling back to the fixed one
    ''' if blank; otherwise it uses the fixed one. If both are blank it returns the Documents folder
    ''' and passes it to SaveUserOutputPath. That method stores it only while remembering is on, so
    ''' with it off the default is recomputed on each call.
    ''' </summary>
    Public Function GetUserOutputPath() As String
        Dim retVal As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_OUTPUT_PATH)
        If YesToBoolean(remember) Then
            retVal = ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_REMEMBERED)
            If String.IsNullOrWhiteSpace(retVal) Then
                retVal = ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED)
            End If
        Else
            retVal = ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED)
        End If

        If String.IsNullOrWhiteSpace(retVal) Then
            retVal = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If Not String.IsNullOrWhiteSpace(retVal) Then
                SaveUserOutputPath(retVal)
            End If
        End If
        Return retVal
    End Function
    Public Function GetUserOutputPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED)
    End Function
    Public Function GetUserInputPathRemember() As Boolean
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_INPUT_PATH)
        Return YesToBoolean(rememberPath)
    End Function
    ''' <summary>
    ''' Same selection as GetUserOutputPath with the input keys, defaulting to the user profile
    ''' folder.
    ''' </summary>
    Public Function GetUserInputPath() As String
        Dim retVal As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_INPUT_PATH)
        If YesToBoolean(remember) Then
            retVal = ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_REMEMBERED)
            If String.IsNullOrWhiteSpace(retVal) Then
                retVal = ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED)
            End If
        Else
            retVal = ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED)
        End If

        If String.IsNullOrWhiteSpace(retVal) Then
            retVal = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            If Not String.IsNullOrWhiteSpace(retVal) Then
                SaveUserInputPath(retVal)
            End If
        End If
        Return retVal
    End Function
    Public Function GetUserInputPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED)
    End Function
    Public Function GetUserPrintingPathRemember() As Boolean
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_EXPORT_PRINT_PATH)
        Return YesToBoolean(rememberPath)
    End Function
    ''' <summary>
    ''' Same selection for export and print paths, also defaulting to the user profile folder.
    ''' </summary>
    Public Function GetUserPrintingPath() As String
        Dim retVal As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_EXPORT_PRINT_PATH)
        If YesToBoolean(remember) Then
            retVal = ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_REMEMBERED)
            If String.IsNullOrWhiteSpace(retVal) Then
                retVal = ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED)
            End If
        Else
            retVal = ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED)
        End If

        If String.IsNullOrWhiteSpace(retVal) Then
            retVal = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            If Not String.IsNullOrWhiteSpace(retVal) Then
                SaveUserPrintingPath(retVal)
            End If
        End If
        Return retVal
    End Function
    Public Function GetUserPrintingPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED)
    End Function
    Public Function GetUserDownloadPathRemember() As Boolean
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_DOWNLOAD_PATH)
        Return YesToBoolean(rememberPath)
    End Function
    ''' <summary>
    ''' Same selection for downloads; the default is the profile folder plus "\Downloads\", trailing
    ''' separator included. That concatenation is never blank, so the default is always handed to
    ''' SaveUserDownloadPath.
    ''' </summary>
    Public Function GetUserDownloadPath() As String
        Dim retVal As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_DOWNLOAD_PATH)
        If YesToBoolean(remember) Then
            retVal = ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_REMEMBERED)
            If String.IsNullOrWhiteSpace(retVal) Then
                retVal = ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED)
            End If
        Else
            retVal = ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED)
        End If

        If String.IsNullOrWhiteSpace(retVal) Then
            retVal = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Downloads\"
            If Not String.IsNullOrWhiteSpace(retVal) Then
                SaveUserDownloadPath(retVal)
            End If
        End If
        Return retVal
    End Function

    Public Function GetUserDownloadPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED)
    End Function
    ''' <summary>
    ''' Fixed paths are written unconditionally. The matching Save*Path methods write the remembered
    ''' key only when their MEM_* flag is on and otherwise discard the path.
    ''' </summary>
    Public Sub SaveUserInputPathFixed(userInputPath As String)
        WriteRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED, userInputPath)
    End Sub
    Public Sub SaveUserInputPath(userInputPath As String)
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_INPUT_PATH)
        If YesToBoolean(rememberPath) Then
            WriteRegistryKey(SECTION_USERPATH, INPUT_PATH_REMEMBERED, userInputPath)
        End If
    End Sub
    Public Sub SaveUserOutputPathFixed(userOutputPath As String)
        WriteRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED, userOutputPath)
    End Sub
    Public Sub SaveUserOutputPath(userOutputPath As String)
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_OUTPUT_PATH)
        If YesToBoolean(rememberPath) Then
            WriteRegistryKey(SECTION_USERPATH, OUTPUT_PATH_REMEMBERED, userOutputPath)
        End If
    End Sub
    Public Sub SaveUserPrintingPathFixed(userPrintingPath As String)
        WriteRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED, userPrintingPath)
    End Sub
    Public Sub SaveUserPrintingPath(userPrintingPath As String)
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_EXPORT_PRINT_PATH)
        If YesToBoolean(rememberPath) Then
            WriteRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_REMEMBERED, userPrintingPath)
        End If
    End Sub
    Public Sub SaveUserDownloadPathFixed(userDownloadPath As String)
        WriteRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED, userDownloadPath)
    End Sub
    Public Sub SaveUserDownloadPath(userDownloadPath As String)
        Dim rememberPath As String = ReadRegistryKey(SECTION_USERPATH, MEM_DOWNLOAD_PATH)
        If YesToBoolean(rememberPath) Then
            WriteRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_REMEMBERED, userDownloadPath)
        End If
    End Sub

    ''' <summary>
    ''' The HKEY_CURRENT_USER_STR prefix keeps these entries off the machine prefix, and a blank
    ''' cache entry falls back to the current user's real registry key.
    ''' </summary>
    Public Sub SaveBCGUsername(username As String)
        WriteRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_USERNAME, username)
    End Sub
    Public Function GetBCGUsername() As String
        Return ReadRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_USERNAME)
    End Function

    ''' <summary>
    ''' Encrypts the UTF-8 bytes with ProtectedData in current-user scope and stores them as Base64
    ''' text, so only that Windows user can decrypt them.
    ''' </summary>
    Public Sub SaveBCGPassword(password As String)
        ' Kept protected for the current user, not in clear in the cache file.
        WriteRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_PASSWORD, Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(password), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
    End Sub
    ''' <summary>
    ''' Reverses SaveBCGPassword: Base64-decode, unprotect in current-user scope, then UTF-8 decode.
    ''' </summary>
    Public Function GetBCGPassword() As String
        Dim stored As String = ReadRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_PASSWORD)
        Try
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(stored), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            ' A password saved in clear before it was protected reads as it was written.
            Return stored
        End Try
    End Function

    'XBOOK Function

    Public Sub SaveXBaseCodePage(ByRef strValue As String)
        ' Nothing is written when the value GetXBaseCodePage reads already matches, ignoring case.
        ' Otherwise the same value goes to nine engine keys in turn, each created if missing. The
        ' first ADMIN_MODE_REQUIRED ends the method and leaves later keys unwritten, while
        ' INVALID_PATH_PASSED results are passed over.
        If strValue = GetXBaseCodePage() Then Return
        Const strHeader As String = "Xbase"
        Const strKey As String = "DataCodePage"

        ' Target order: the two native-view keys, then their Wow6432Node copies, then the
        ' versioned engine keys from lowest version up.
        Dim result As String = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Jet\3.5\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Jet\4.0\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Jet\3.5\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\xBase", strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Access Connectivity Engine\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Access Connectivity Engine\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Access Connectivity Engine\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If

        result = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Access Connectivity Engine\Engines\" & strHeader, strKey, strValue)
        If result = ADMIN_MODE_REQUIRED Then Return

        If result = INVALID_HKEY_INTERGER_PASSED Then
            MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
        ElseIf result = INVALID_PATH_PASSED Then

        End If
    End Sub
    ''' <summary>
    ''' Searches in the reverse order of SaveXBaseCodePage, newest versioned key first, and returns
    ''' the first non-empty value, or "OEM" when none is found. For example, if only the 32-bit 4.0
    ''' key holds "ANSI", the five versioned lookups return "" and "ANSI" is returned. These reads
    ''' skip the cache, so the values never enter it.
    ''' </summary>
    Public Function GetXBaseCodePage() As String

        Const strHeader As String = "Xbase"

        Dim retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Access Connectivity Engine\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Access Connectivity Engine\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Access Connectivity Engine\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Access Connectivity Engine\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\xBase", "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Jet\3.5\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Microsoft\Jet\4.0\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Jet\3.5\Engines\" & strHeader, "DataCodePage")
        If retVal = "" Then retVal = "OEM"
        Return retVal

    End Function
#End Region  'things that use user path
End Class
