' Keeps application settings in an in-memory dictionary keyed by full registry path, backed by a
' key=value text file under the local application data folder, so the full registry walk happens
' only when that file is missing. The constructor loads the file, or on first run reads the
' application's registry trees into the dictionary and writes the file. Reads and writes go
' through the dictionary. ReadRegistryKey falls back to the live registry or a default for blank
' entries, while WriteRegistryKey and RemoveRegistryKey change only the dictionary and rewrite the
' whole file when something changed. Shared helpers read and write the live registry directly, and
' the user path, password and code page members are built on these two layers.
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Public Class WinRegistry
	'DO NOT create log files in this area for non ASCII values because the log files are read in many places before and after unicode is established.

    'File based caching has been created to reduce the time to look up the registry. This robust solution should be used as to reduce failed access attempts on the users computer.
    Private writeTimes As Integer = 0
    ''' <summary>
    ''' Integer hive selectors compared with = in SaveStringWindowsRegistryKey. Only CLASSES_ROOT,
    ''' CURRENT_CONFIG, CURRENT_USER and LOCAL_MACHINE have a branch there; passing HKEY_USERS or
    ''' HKEY_PERFORMANCE_DATA returns INVALID_HKEY_INTERGER_PASSED.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005

    Public Const ERROR_SUCCESS As Short = 0
    ''' <summary>
    ''' Hive prefixes as they appear at the start of RegistryKey.Name. Each ends in a backslash so a
    ''' section can be appended directly: HKEY_CURRENT_USER_STR &amp; SECTION_USERPATH gives
    ''' HKEY_CURRENT_USER\SOFTWARE\...\UserPath. Every cache key built by the read and write methods
    ''' starts with one of these.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT_STR As String = "HKEY_CLASSES_ROOT\"
    Public Const HKEY_CURRENT_USER_STR As String = "HKEY_CURRENT_USER\"
    Public Const HKEY_LOCAL_MACHINE_STR As String = "HKEY_LOCAL_MACHINE\"
    Public Const HKEY_USERS_STR As String = "HKEY_USERS\"
    Public Const HKEY_PERFORMANCE_DATA_STR As String = "HKEY_PERFORMANCE_DATA\"
    Public Const HKEY_CURRENT_CONFIG_STR As String = "HKEY_CURRENT_CONFIG\"

    ''' <summary>
    ''' File name of the cache; the constructor places it in an application folder under the local
    ''' application data folder. LOG_FILE_REG is the log name passed to D.FileLog by the reading and
    ''' writing methods.
    ''' </summary>
    Private Const REGCACHED As String = "regCache.properties"
    Private Const LOG_FILE_REG As String = "Reg.log"
    ''' <summary>
    ''' The cache itself. Keys are full paths such as
    ''' HKEY_LOCAL_MACHINE\SOFTWARE\...\Options\ValueName, with no = and no doubled backslash;
    ''' values are strings. The default comparer is ordinal and case-sensitive, so a lookup must
    ''' match the case used when the entry was stored, unlike the Windows registry.
    ''' </summary>
    Private ReadOnly CacheRegistry As New Dictionary(Of String, String)
    ''' <summary>
    ''' Full path of the cache file, set once in the constructor and returned by
    ''' GetRegistryFilePath.
    ''' </summary>
    Private regFilePath As String

    ''' <summary>
    ''' Status strings returned by SaveStringWindowsRegistryKey; callers compare the returned string
    ''' with these constants, as SaveXBaseCodePage does.
    ''' </summary>
    Public Const ADMIN_MODE_REQUIRED As String = "ADMIN_MODE_REQUIRED"
    Public Const INVALID_HKEY_INTERGER_PASSED As String = "INVALID_HKEY_INTERGER_PASSED"
    Public Const REGISTRY_UPDATE_SUCCESSFULL As String = "REGISTRY_UPDATE_SUCCESSFULL"
    Public Const INVALID_PATH_PASSED As String = "INVALID_PATH_PASSED"

    ''' <summary>
    ''' Value names under SECTION_USERPATH. Each location has a fixed value, set by the
    ''' SaveUser...PathFixed methods, and a remembered value, written only while the matching MEM_
    ''' flag reads as yes.
    ''' </summary>
    Private Const INPUT_PATH_FIXED As String = "input_path"
    Private Const INPUT_PATH_REMEMBERED As String = "input_path_remembered"
    Private Const OUTPUT_PATH_FIXED As String = "output_path"
    Private Const OUTPUT_PATH_REMEMBERED As String = "output_path_remembered"
    Private Const EXPORT_PRINT_PATH_FIXED As String = "export_print_path"
    Private Const EXPORT_PRINT_PATH_REMEMBERED As String = "export_print_path_remembered"
    Private Const DOWNLOAD_PATH_FIXED As String = "download_path"
    Private Const DOWNLOAD_PATH_REMEMBERED As String = "download_path_remembered"

    ''' <summary>
    ''' Section paths relative to a hive. Passed to ReadRegistryKey or WriteRegistryKey without a
    ''' prefix, they become HKEY_LOCAL_MACHINE cache keys, which is also where ReadRegistryIntoCache
    ''' files the machine tree's values.
    ''' </summary>
    Public Const SECTION_IFUSE_APP As String = "SOFTWARE\Flagship\iFuse"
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

    Public Const DATA_PATH As String = "Path"
    Public Const CURRENT_PATH As String = "Current"
    Public Const FUTURE_PATH As String = "Future"
    Public Const US_DATA_PATH As String = "US"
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
    Public Const REGISTRY_CA_BUNDLE_BREAK_STRING As String = "CABundleBreakString"
    Public Const REGISTRY_CA_CONTAINER_BREAK_STRING As String = "CAContainerBreakString"
    Public Const REGISTRY_CA_PALLET_BREAK_STRING As String = "CAPalletBreakString"
    Public Const REGISTRY_CA_CITY_BREAK_STRING As String = "CACityBreakString"
    Public Const REGISTRY_CA_BAGBUN_ADD_BREAK As String = "CABagBunAddBundleBreak"
    Public Const REGISTRY_CA_OEL_NUMBER_OF_STARS As String = "CAOELNumberOfStars"
    Public Const REGISTRY_CA_OEL_FRONT_AND_END As String = "CAOELFrontAndEnd"
    Public Const REGISTRY_CA_DO_MAILING_PLAN As String = "CADoMailingPlan"
    Public Const REGISTRY_CA_TEXT_REPORT_MARGIN As String = "CATextReportMargin"

    Public Function GetRegistryFilePath() As String
        Return Me.regFilePath
    End Function

    ''' <summary>
    ''' Each instance holds its own dictionary and reads the file only here, so a second instance
    ''' does not see another instance's later writes until it is itself created again.
    ''' </summary>
    Public Sub New()
        ' The path is the local application data folder (passed through AddDirSep), then an
        ' application folder, then REGCACHED.
        regFilePath = AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)) & "iAddress" & Path.DirectorySeparatorChar & REGCACHED
        ' The dictionary is emptied first, so if ReadFileIntoCache cannot open the file, the
        ' instance starts with no settings.
        CacheRegistry.Clear()
        ' Once the file exists, a new instance never walks the registry tree again. Registry
        ' changes made by other means are seen only through ReadRegistryKey's fallback for blank
        ' entries, or after the file is deleted.
        If (File.Exists(regFilePath)) Then
            Call ReadFileIntoCache(regFilePath)
        Else
            ' First run: collect the registry trees, then write them so later instances take the
            ' file branch.
            Call ReadRegistryIntoCache()
            Call WriteCacheToFile(regFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Loads three sources in a fixed order: the 32-bit machine tree, the current user's tree, then
    ''' the user's virtual store copy of the machine tree. WriteCacheKey lets a later non-blank
    ''' value replace an earlier one but never lets a blank one do so. A value set in the virtual
    ''' store therefore wins over the machine value, and an empty later value leaves an earlier one
    ''' in place.
    ''' </summary>
    Private Sub ReadRegistryIntoCache()
        Dim keyLocalMachine As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Flagship\iAddress")
        Call ReadInKeys(keyLocalMachine)
        Dim keyCurrentUser As RegistryKey = Registry.CurrentUser.OpenSubKey(SECTION_APP)
        Call ReadInKeys(keyCurrentUser)
        Call CloseKey(keyCurrentUser)
        ' The virtual store is read only when the machine key exists. Its entries are filed under
        ' keyLocalMachine.Name, so they land on the same cache keys as the machine values they
        ' shadow.
        If keyLocalMachine IsNot Nothing Then
            ' FindVirtualRegistry opens through OpenOrCreateKey, so this call may create the
            ' virtual store key for the user.
            keyCurrentUser = FindVirtualRegistry()
            Call ReadInKeys(keyCurrentUser, keyLocalMachine.Name)
            Call CloseKey(keyCurrentUser)
        End If
        Call CloseKey(keyLocalMachine)
    End Sub

    ''' <summary>
    ''' Recursively copies every value below objSubKey into the cache, depth first, visiting a key's
    ''' subkeys before its own values. cacheKeyName is the prefix for cache keys; when it is empty
    ''' the key's own Name is used, which lets a caller file a tree under another key's name.
    ''' Example: value Width under subkey Options of a key named
    ''' HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\X is stored as
    ''' HKEY_LOCAL_MACHINE\SOFTWARE\X\Options\Width.
    ''' </summary>
    Private Sub ReadInKeys(ByRef objSubKey As RegistryKey, Optional ByVal cacheKeyName As String = "")
        Dim SubKeyName As String
        Dim objCurrentSubKey As RegistryKey
        Dim pathSep As Char = Path.DirectorySeparatorChar
        ' A missing key (Nothing from OpenSubKey) contributes nothing.
        If objSubKey Is Nothing Then Exit Sub

        If cacheKeyName = "" Then
            cacheKeyName = objSubKey.Name
        End If
        'Call all subkeys of the current key.
        For Each SubKeyName In objSubKey.GetSubKeyNames
            objCurrentSubKey = objSubKey.OpenSubKey(SubKeyName)
            ' The subkey's prefix is passed down, so a tree read under a borrowed name keeps that
            ' name at every depth.
            ReadInKeys(objCurrentSubKey, cacheKeyName & pathSep & SubKeyName)
            Call CloseKey(objCurrentSubKey)
        Next SubKeyName
        ' Each value is stored as its ToString form, so a DWORD value is cached as its decimal
        ' digits.
        For Each sName As String In objSubKey.GetValueNames()
            ' Only values directly inside a key whose cache path ends in Data are skipped:
            ' ...\Data\Path is not cached, but ...\Data\Sub\Path is, because that prefix ends in
            ' Sub. Removing the Wow6432Node\ segment maps the 32-bit machine path onto the same
            ' key ReadRegistryKey builds from a section constant; that Replace is case-sensitive.
            If Not cacheKeyName.EndsWith("Data") Then
                ' This is a hack - DO NOT UNDER ANY CIRCUMSTANCES PULL data from the local machine - if its not in the local registry then generate it.
                Dim strKey As String = cacheKeyName.Replace("Wow6432Node\", "") & pathSep & sName
                Dim strValue As String = objSubKey.GetValue(sName).ToString
                Call WriteCacheKey(strKey, strValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Parses the cache file line by line, retrying the open up to 10 times one second apart when
    ''' it throws, for example while another process holds the file. pollTimes is set to 0 as soon
    ''' as the file opens, so a failure while reading is logged but not retried, and the lines read
    ''' before it stay in the cache. If all ten opens fail, the cache stays empty after about nine
    ''' seconds, since no sleep follows the last attempt.
    ''' </summary>
    Private Sub ReadFileIntoCache(ByRef filePath As String)
        Dim pollTimes As Integer = 10
        Dim sLine As String
        While (0 < pollTimes)
            pollTimes -= 1
            Try
                Using fileStream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Using reader = New StreamReader(fileStream)
                        pollTimes = 0
                        'If we have reached the end of file then the file is fully written.
                        While reader.Peek() <> -1
                            ' Peek returns -1 at end of stream, so the loop stops after the last
                            ' line.
                            sLine = reader.ReadLine()
                            'Copy only the lines that contain a fragment of <key>=<value>
                            If sLine IsNot Nothing AndAlso Not sLine.Length = 0 AndAlso Not sLine.StartsWith("#") AndAlso sLine.Contains("=") Then
                                ' Blank lines, lines starting with # and lines without = are
                                ' skipped. The split is at the first =, so keys cannot contain =
                                ' (WriteCacheKey turns it into -) while values may: a=b=c gives
                                ' key a and value b=c.
                                Dim strKey As String = sLine.Substring(0, sLine.IndexOf("="))
                                Dim strValue As String = sLine.Substring((sLine.IndexOf("=")) + 1)
                                ' Going through WriteCacheKey applies the same key clean-up and
                                ' blank-value rule as any other write; a key repeated in the file
                                ' ends with its last non-blank value.
                                WriteCacheKey(strKey, strValue)
                            End If
                        End While
                    End Using
                End Using
            Catch ex As Exception
                D.FileLog(LOG_FILE_REG, Le("In ReadFileIntoCache ") & ex.Message)
            End Try
            'There was a problem reading the file. Wait one second and try again.
            If 0 < pollTimes Then
                Thread.Sleep(1000)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Rewrites the whole cache into a fresh temporary file, one key=value line per entry in
    ''' dictionary order, then hands it and the target to ReplaceFileWithRetry with a count of 5.
    ''' Every changed write or removal therefore costs a full rewrite. The line format holds only
    ''' values without line breaks, because ReadFileIntoCache reads one entry per line.
    ''' </summary>
    Private Sub WriteCacheToFile(ByRef regCacheFile As String)
        Dim tempFilePath As String = GenerateUniqueFileName(Path.GetTempPath, ".zip")
        writeTimes += 1
        D.FileLog(LOG_FILE_REG, Le("Call WriteCacheToFile. Number of times=") & writeTimes & " file:" & regCacheFile & " pid=" & Process.GetCurrentProcess().Id)

        ' This runs before writing, so the startup key is dropped from memory as well as from the
        ' file, and later ReadRegistryKey calls no longer find it in the cache.
        CleanUpRegistryDictionary()
        ' FileShare.None keeps other processes from opening the temporary file while it is
        ' written; the Using block closes it before the replace.
        Using fileOut As New StreamWriter(File.Open(tempFilePath, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None))
            For Each kvp In CacheRegistry
                Dim s As String = kvp.Key & "=" & kvp.Value
                fileOut.WriteLine(s)
            Next
        End Using
        ReplaceFileWithRetry(tempFilePath, regCacheFile, 5)
    End Sub

    ''' <summary>
    ''' Removes one fixed entry, matched by exact string, from the dictionary; nothing happens if it
    ''' is absent.
    ''' </summary>
    Private Sub CleanUpRegistryDictionary()
        Dim strStartUpKey As String = "SOFTWARE\Flagship\iAddress\Registration\StartupKey"
        If CacheRegistry.ContainsKey(strStartUpKey) Then
            CacheRegistry.Remove(strStartUpKey)
        End If

    End Sub
    ''' <summary>
    ''' Opens SubKeyName below objParentKey for writing and creates it when it does not exist. Any
    ''' exception, such as denied access, yields Nothing instead of propagating, so callers must
    ''' handle a Nothing result.
    ''' </summary>
    Private Function OpenOrCreateKey(ByRef objParentKey As RegistryKey, ByRef SubKeyName As String) As RegistryKey
        Try
            OpenOrCreateKey = objParentKey.OpenSubKey(SubKeyName, True)
            If OpenOrCreateKey Is Nothing Then
                OpenOrCreateKey = objParentKey.CreateSubKey(SubKeyName)
            End If
        Catch ex As Exception
            OpenOrCreateKey = Nothing
        End Try
    End Function

    ''' <summary>
    ''' OpenSubKey returns Nothing for a missing key, so this lets callers close a handle without
    ''' checking first.
    ''' </summary>
    Private Shared Sub CloseKey(ByVal key As RegistryKey)
        If key IsNot Nothing Then key.Close()
    End Sub

    ''' <summary>
    ''' Finds the current user's HKEY_USERS subtree by scanning the machine's profile list, where
    ''' each subkey is named by a user's security identifier and holds that profile's folder path.
    ''' The first profile whose last path segment equals Environment.UserName supplies the
    ''' identifier. The key identifier_Classes\VirtualStore\MACHINE\SOFTWARE\WOW6432Node\... is then
    ''' opened writable, or created. Example: ProfileImagePath C:\Users\someone matches user name
    ''' someone. Returns Nothing when the list cannot be opened, no profile matches, or the open
    ''' fails.
    ''' </summary>
    Private Function FindVirtualRegistry() As RegistryKey
        Dim key32Root As RegistryKey = Registry.LocalMachine
        Dim userName As String = Environment.UserName
        Dim subKeyProfileList As RegistryKey = key32Root.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList")
        If subKeyProfileList Is Nothing Then
            Return Nothing
        End If

        Dim userKey As RegistryKey
        For Each SubKeyName As String In subKeyProfileList.GetSubKeyNames
            userKey = subKeyProfileList.OpenSubKey(SubKeyName)
            Dim ProfilePath As String = userKey.GetValue("ProfileImagePath").ToString
            userKey.Close()
            ' Mid from one past the last backslash keeps only the final segment; with no
            ' backslash, InStrRev gives 0 and the whole path is kept.
            ProfilePath = Mid(ProfilePath, InStrRev(ProfilePath, "\") + 1)
            If ProfilePath = userName Then
                subKeyProfileList.Close()
                ' Both list handles are closed before returning; the returned key is left for the
                ' caller to close, as ReadRegistryIntoCache does.
                Return OpenOrCreateKey(Registry.Users, SubKeyName & "_Classes\VirtualStore\MACHINE\SOFTWARE\WOW6432Node\Flagship\iAddress")
            End If
        Next

        subKeyProfileList.Close()
        Return Nothing
    End Function

    ' !!!The registry is cached into file. This file is then read to avoid multiple time registry reads since they are heavy.!!!!
    ' !!!This makes for less latency and a lower side of probabilities for failure to read the file.!!!
    ' !!! In any case OS handles caching of folder/file to memory. So avoiding multiple reads and writes help in a better user experience.!!!
    ' !!! This also helps in preventing lock on the registry which can happen during multiple read and writes of registry on every single field. !!!
    Function ReadRegistryKey(ByVal path As String, ByVal key As String, Optional ByVal defaultResult As String = "", Optional ByVal checkRegistry As Boolean = True) As String
        ' Returns the cached value for path\key when it is not blank. Otherwise it reads the live
        ' registry (checkRegistry True, with defaultResult when absent) or takes defaultResult if
        ' that is not blank, and stores the result through WriteRegistryKey so the next call is
        ' served from the cache. Example: ReadRegistryKey(SECTION_OPTIONS, "Width", "10", False)
        ' with no cached entry returns 10, caches HKEY_LOCAL_MACHINE\...\Options\Width=10 and
        ' rewrites the file. A miss with an empty result caches an empty entry, and since that
        ' entry is blank, every later call repeats the fallback.
        ReadRegistryKey = Nothing
        ' Paths without a hive prefix are treated as machine paths, matching how
        ' ReadRegistryIntoCache files the machine tree.
        If Not path.StartsWith("HKEY") Then
            path = HKEY_LOCAL_MACHINE_STR & path
        End If
        Dim fullPath As String = path & System.IO.Path.DirectorySeparatorChar & key
        ' Collapses doubled separators, such as a path ending in a backslash plus the added
        ' separator; Replace works left to right without overlap, so four backslashes become two.
        fullPath = Replace(fullPath, "\\", "\")
        ' TryGetValue sets the result to Nothing on a miss, so it is reset to an empty string for
        ' the blank check below.
        If CacheRegistry.TryGetValue(fullPath, ReadRegistryKey) = False Then
            ReadRegistryKey = ""
        End If
        If String.IsNullOrWhiteSpace(ReadRegistryKey) Then
            ' Whitespace-only cached values count as missing too, so they also fall through to the
            ' registry or the default.
            If checkRegistry Then
                ReadRegistryKey = ReadWindowsRegistryKey(path, key, defaultResult)
            Else
                If Not String.IsNullOrWhiteSpace(defaultResult) Then
                    ReadRegistryKey = defaultResult
                End If
            End If
            ' Writing back the fallback result leaves the decision to WriteCacheKey: an existing
            ' non-blank entry is never replaced by a blank result, and an equal value causes no
            ' file write.
            Call WriteRegistryKey(path, key, ReadRegistryKey)
        End If
    End Function

    ''' <summary>
    ''' Reads through the cache with an empty default, so only an empty result selects
    ''' defaultResult; any other string, including whitespace, goes to GetAnyNumber. Because
    ''' ReadRegistryKey gets an empty default, defaultResult itself is never written to the cache.
    ''' </summary>
    Function ReadRegistryKeyDouble(ByVal path As String, ByVal key As String, ByVal defaultResult As Double) As Double
        Dim sRet As String = ReadRegistryKey(path, key, "", True)
        If "" = sRet Then
            Return defaultResult
        End If
        Return GetAnyNumber(sRet)
    End Function

    ''' <summary>
    ''' Changes only the cache and its file, never the Windows registry; the live registry is
    ''' written only by SaveStringWindowsRegistryKey. Unprefixed paths become machine paths as in
    ''' ReadRegistryKey, and the file is rewritten only when WriteCacheKey reports a change. A blank
    ''' value cannot clear an existing entry; RemoveRegistryKey does that.
    ''' </summary>
    Sub WriteRegistryKey(ByVal path As String, ByVal key As String, ByVal value As String)
        If Not path.StartsWith("HKEY") Then
            path = HKEY_LOCAL_MACHINE_STR & path
        End If
        Dim fullPath As String = path & System.IO.Path.DirectorySeparatorChar & key
        If WriteCacheKey(fullPath, value) Then
            Call WriteCacheToFile(regFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the key and stores the value, treating Nothing as empty. Both parameters are
    ''' ByRef, so the caller's variables receive the normalized key and the empty string. Returns
    ''' False only when the key exists with an ordinally equal value. An existing entry is replaced
    ''' only by a non-blank value; with a blank one the old value stays and True is returned, so the
    ''' caller still writes the file.
    ''' </summary>
    Private Function WriteCacheKey(ByRef cacheKey As String, ByRef value As String) As Boolean
        If value Is Nothing Then
            value = ""
        End If
        ' Keys must not contain = because the file format splits each line at the first =.
        cacheKey = cacheKey.Replace("=", "-")
        cacheKey = Replace(cacheKey, "\\", "\")
        If CacheRegistry.ContainsKey(cacheKey) Then
            If value.Equals(CacheRegistry.Item(cacheKey)) Then
                Return False
            End If
            Dim newValue As String = CacheRegistry.Item(cacheKey)
            If Not String.IsNullOrWhiteSpace(value) Then
                newValue = value
            End If
            CacheRegistry.Item(cacheKey) = newValue
            Return True
        Else
            ' A new key is added even with an empty value, which is how ReadRegistryKey records a
            ' lookup that found nothing.
            CacheRegistry.Add(cacheKey, value)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Deletes path\key from the cache and rewrites the file; the Windows registry is untouched.
    ''' RemoveCacheKey returns True in every case, so the file is rewritten even when the key was
    ''' not cached.
    ''' </summary>
    Sub RemoveRegistryKey(ByVal path As String, ByVal key As String)
        If Not path.StartsWith("HKEY") Then
            path = HKEY_LOCAL_MACHINE_STR & path
        End If
        Dim fullPath As String = path & System.IO.Path.DirectorySeparatorChar & key
        If RemoveCacheKey(fullPath) Then
            Call WriteCacheToFile(regFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the key the same way as WriteCacheKey, so an entry stored under a key that had =
    ''' or doubled backslashes is found.
    ''' </summary>
    Private Function RemoveCacheKey(ByVal cacheKey As String) As Boolean
        cacheKey = cacheKey.Replace("=", "-")
        cacheKey = Replace(cacheKey, "\\", "\")
        If CacheRegistry.ContainsKey(cacheKey) Then
            CacheRegistry.Remove(cacheKey)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads one value from the live registry, bypassing the cache, and returns defaultResult when
    ''' the key or value is missing or anything throws. Machine paths, matched case-insensitively on
    ''' the HKEY_LOCAL_MACHINE\ prefix, are opened in the 64-bit view, so a Wow6432Node segment in
    ''' the path reaches the 32-bit keys explicitly. Other hives go through
    ''' My.Computer.Registry.GetValue with the full path.
    ''' </summary>
    Public Shared Function ReadWindowsRegistryKey(ByVal path As String, ByVal key As String, Optional ByVal defaultResult As String = "") As String
        Try
            If path.ToUpper.StartsWith(HKEY_LOCAL_MACHINE_STR) Then
                path = path.Replace(HKEY_LOCAL_MACHINE_STR, "")
                Dim subKey As RegistryKey
                ' The base key is disposed right after the subkey is opened; the subkey is a
                ' separate handle and stays usable.
                Using baseKey As RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                    subKey = baseKey.OpenSubKey(path)
                End Using
                If subKey IsNot Nothing Then
                    Using subKey
                        ' GetValue returns Nothing for a missing value, and ToString on it throws;
                        ' the Catch turns that into defaultResult.
                        Return subKey.GetValue(key).ToString()
                    End Using
                End If
                Return defaultResult
            End If
            ' GetValue returns Nothing when the key does not exist and defaultResult when only the
            ' value is missing; both end as defaultResult.
            Dim valueOfRegistry As Object = My.Computer.Registry.GetValue(path, key, defaultResult)
            If valueOfRegistry Is Nothing Then
                Return defaultResult
            End If
            Return valueOfRegistry.ToString
        Catch ex As Exception
            Return defaultResult
        End Try
    End Function

    ' !!!!This method should never be called from the user interface because the all registry reads should happen through ReadRegistryKey method so that they can be cached.!!!!
    Public Shared Function SaveStringWindowsRegistryKey(ByRef hKey As Integer, ByRef strPath As String, ByRef strValue As String, ByRef strdata As String) As String
        'Purpose: writes a value to the registry
        Try
            ' Writes strdata as value strValue under strPath in the chosen hive of the live
            ' registry and reports the outcome as one of the status constants. Each branch creates
            ' the key first, closing the handle CreateSubKey returns, then reopens it writable, so
            ' a missing path is created rather than failing. Any exception shows a message box and
            ' returns ADMIN_MODE_REQUIRED, whatever its cause. The parameters are ByRef, but none
            ' is assigned here.
            Dim keyRoot As RegistryKey
            Dim subKey As RegistryKey
            If hKey = HKEY_CLASSES_ROOT Then
                Call CloseKey(Registry.ClassesRoot.CreateSubKey(strPath))
                keyRoot = Registry.ClassesRoot
                subKey = keyRoot.OpenSubKey(strPath, True)
            ElseIf hKey = HKEY_CURRENT_CONFIG Then
                Call CloseKey(Registry.CurrentConfig.CreateSubKey(strPath))
                keyRoot = Registry.CurrentConfig
                subKey = keyRoot.OpenSubKey(strPath, True)
            ElseIf hKey = HKEY_CURRENT_USER Then
                Call CloseKey(Registry.CurrentUser.CreateSubKey(strPath))
                keyRoot = Registry.CurrentUser
                subKey = keyRoot.OpenSubKey(strPath, True)
            ElseIf hKey = HKEY_LOCAL_MACHINE Then
                ' An unchanged machine value returns success without opening the key for writing.
                ' ReadWindowsRegistryKey gives an empty string for a missing value, so a missing
                ' value matches only an empty strdata.
                Dim sValue As String = ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & strPath, strValue)
                If sValue = strdata Then
                    Return REGISTRY_UPDATE_SUCCESSFULL
                End If
                Call CloseKey(Registry.LocalMachine.CreateSubKey(strPath))
                keyRoot = Registry.LocalMachine
                subKey = keyRoot.OpenSubKey(strPath, True)
            Else
                Return INVALID_HKEY_INTERGER_PASSED
            End If
            ' subKey is Nothing when the reopen finds no key, which reports INVALID_PATH_PASSED.
            ' The Finally closes the key whether or not SetValue throws.
            If subKey Is Nothing = False Then
                Try
                    subKey.SetValue(strValue, strdata)
                Finally
                    subKey.Close()
                End Try
            Else
                Return INVALID_PATH_PASSED
            End If
            Return REGISTRY_UPDATE_SUCCESSFULL
        Catch oErr As Exception
            Dim sMsg As String = Lt("Unable to update registry value. Please login as Administrator to update this setting.") & ControlChars.CrLf & oErr.Message
            MessageBox.Show(sMsg, Lt("Failed to save settings."), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return ADMIN_MODE_REQUIRED
        End Try
    End Function

    ''' <summary>
    ''' Value names of the remember flags under SECTION_USERPATH. While a flag reads as yes through
    ''' YesToBoolean, the matching Save...Path method records the last used path.
    ''' </summary>
    Public Shared ReadOnly MEM_INPUT_PATH As String = "mem_input_path"
    Public Shared ReadOnly MEM_OUTPUT_PATH As String = "mem_output_path"
    Public Shared ReadOnly MEM_EXPORT_PRINT_PATH As String = "mem_export_print_path"
    Public Shared ReadOnly MEM_DOWNLOAD_PATH As String = "mem_download_path"

    Public Function GetUserOutputPathRemember() As Boolean
        Dim tmp As String = ReadRegistryKey(SECTION_USERPATH, MEM_OUTPUT_PATH, "", True)
        Return YesToBoolean(tmp)
    End Function

    ''' <summary>
    ''' Resolves the output folder. With the remember flag set, it uses the remembered path, then
    ''' the fixed path; with the flag clear, only the fixed path. If the result is blank, it falls
    ''' back to the user's Documents folder and passes it to SaveUserOutputPath. That save writes
    ''' only while the flag is set, so with the flag clear the fallback is not stored and is
    ''' recomputed on every call. The input, printing and download getters follow the same pattern.
    ''' </summary>
    Public Function GetUserOutputPath() As String
        Dim tmp As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_OUTPUT_PATH, "", True)
        If YesToBoolean(remember) Then
            tmp = ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_REMEMBERED, "", True)
            If String.IsNullOrWhiteSpace(tmp) Then
                tmp = ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED, "", True)
            End If
        Else
            tmp = ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED, "", True)
        End If
        If String.IsNullOrWhiteSpace(tmp) Then
            tmp = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If Not String.IsNullOrWhiteSpace(tmp) Then
                SaveUserOutputPath(tmp)
            End If
        End If
        Return tmp
    End Function

    ''' <summary>
    ''' Reads the fixed path only, ignoring the remember flag and without any fallback; the result
    ''' is empty when the path was never set.
    ''' </summary>
    Public Function GetUserOutputPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED, "", True)
    End Function

    Public Function GetUserInputPathRemember() As Boolean
        Dim tmp As String = ReadRegistryKey(SECTION_USERPATH, MEM_INPUT_PATH, "", True)
        Return YesToBoolean(tmp)
    End Function

    ''' <summary>
    ''' Same resolution as GetUserOutputPath, but the fallback is the user profile folder.
    ''' </summary>
    Public Function GetUserInputPath() As String
        Dim tmp As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_INPUT_PATH, "", True)
        If YesToBoolean(remember) Then
            tmp = ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_REMEMBERED, "", True)
            If String.IsNullOrWhiteSpace(tmp) Then
                tmp = ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED, "", True)
            End If
        Else
            tmp = ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED, "", True)
        End If
        If String.IsNullOrWhiteSpace(tmp) Then
            tmp = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            If Not String.IsNullOrWhiteSpace(tmp) Then
                SaveUserInputPath(tmp)
            End If
        End If
        Return tmp
    End Function

    Public Function GetUserInputPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED, "", True)
    End Function

    Public Function GetUserPrintingPathRemember() As Boolean
        Dim tmp As String = ReadRegistryKey(SECTION_USERPATH, MEM_EXPORT_PRINT_PATH, "", True)
        Return YesToBoolean(tmp)
    End Function

    ''' <summary>
    ''' Same resolution as GetUserOutputPath for the export and print folder, with the user profile
    ''' folder as fallback.
    ''' </summary>
    Public Function GetUserPrintingPath() As String
        Dim tmp As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_EXPORT_PRINT_PATH, "", True)
        If YesToBoolean(remember) Then
            tmp = ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_REMEMBERED, "", True)
            If String.IsNullOrWhiteSpace(tmp) Then
                tmp = ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED, "", True)
            End If
        Else
            tmp = ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED, "", True)
        End If
        If String.IsNullOrWhiteSpace(tmp) Then
            tmp = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            If Not String.IsNullOrWhiteSpace(tmp) Then
                SaveUserPrintingPath(tmp)
            End If
        End If
        Return tmp
    End Function

    Public Function GetUserPrintingPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED, "", True)
    End Function

    Public Function GetUserDownloadPathRemember() As Boolean
        Dim tmp As String = ReadRegistryKey(SECTION_USERPATH, MEM_DOWNLOAD_PATH, "", True)
        Return YesToBoolean(tmp)
    End Function

    Public Function GetUserDownloadPath() As String
        Dim tmp As String
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_DOWNLOAD_PATH, "", True)
        If YesToBoolean(remember) Then
            tmp = ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_REMEMBERED, "", True)
            If String.IsNullOrWhiteSpace(tmp) Then
                tmp = ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED, "", True)
            End If
        Else
            tmp = ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED, "", True)
        End If
        If String.IsNullOrWhiteSpace(tmp) Then
            ' The fallback appends \Downloads\ to the profile folder, e.g.
            ' C:\Users\someone\Downloads\, so unlike the other fallbacks it ends with a separator.
            tmp = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Downloads\"
            If Not String.IsNullOrWhiteSpace(tmp) Then
                SaveUserDownloadPath(tmp)
            End If
        End If
        Return tmp
    End Function

    Public Function GetUserDownloadPathFixed() As String
        Return ReadRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED, "", True)
    End Function

    ''' <summary>
    ''' Writes the fixed input path unconditionally; GetUserInputPath uses this value when nothing
    ''' is remembered.
    ''' </summary>
    Public Sub SaveUserInputPathFixed(ByVal userInputPath As String)
        WriteRegistryKey(SECTION_USERPATH, INPUT_PATH_FIXED, userInputPath)
    End Sub

    ''' <summary>
    ''' Records the last used input path only while the remember flag reads as yes; otherwise the
    ''' call does nothing, so GetUserInputPath's fallback is not stored while the flag is clear.
    ''' </summary>
    Public Sub SaveUserInputPath(ByVal userInputPath As String)
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, WinRegistry.MEM_INPUT_PATH, "", True)
        If YesToBoolean(remember) Then
            WriteRegistryKey(SECTION_USERPATH, INPUT_PATH_REMEMBERED, userInputPath)
        End If
    End Sub

    Public Sub SaveUserOutputPathFixed(ByVal userOutputPath As String)
        WriteRegistryKey(SECTION_USERPATH, OUTPUT_PATH_FIXED, userOutputPath)
    End Sub

    Public Sub SaveUserOutputPath(ByVal userOutputPath As String)
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, WinRegistry.MEM_OUTPUT_PATH, "", True)
        If YesToBoolean(remember) Then
            WriteRegistryKey(SECTION_USERPATH, OUTPUT_PATH_REMEMBERED, userOutputPath)
        End If
    End Sub

    Public Sub SaveUserPrintingPathFixed(ByVal userPrintingPath As String)
        WriteRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_FIXED, userPrintingPath)
    End Sub

    Public Sub SaveUserPrintingPath(ByVal userPrintingPath As String)
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_EXPORT_PRINT_PATH, "", True)
        If YesToBoolean(remember) Then
            WriteRegistryKey(SECTION_USERPATH, EXPORT_PRINT_PATH_REMEMBERED, userPrintingPath)
        End If
    End Sub

    Public Sub SaveUserDownloadPathFixed(ByVal userDownloadPath As String)
        WriteRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_FIXED, userDownloadPath)
    End Sub

    Public Sub SaveUserDownloadPath(ByVal userDownloadPath As String)
        Dim remember As String = ReadRegistryKey(SECTION_USERPATH, MEM_DOWNLOAD_PATH, "", True)
        If YesToBoolean(remember) Then
            WriteRegistryKey(SECTION_USERPATH, DOWNLOAD_PATH_REMEMBERED, userDownloadPath)
        End If
    End Sub

    ' For BCG
    Public Const BCG_USERNAME As String = "bcgUsername"
    ''' <summary>
    ''' Value names for the BCG credentials, kept under the current-user form of SECTION_USERPATH
    ''' rather than the machine form the user path methods use.
    ''' </summary>
    Public Const BCG_PASSWORD As String = "bcgPassword"

    ''' <summary>
    ''' The username is cached and written to the cache file as it is; like every WriteRegistryKey
    ''' call, it never reaches the Windows registry.
    ''' </summary>
    Public Sub SaveBCGUsername(ByVal username As String)
        WriteRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_USERNAME, username)
    End Sub

    ''' <summary>
    ''' On a blank cache entry, checkRegistry True makes ReadWindowsRegistryKey read
    ''' HKEY_CURRENT_USER through My.Computer.Registry.GetValue, since the path lacks the machine
    ''' prefix.
    ''' </summary>
    Public Function GetBCGUsername() As String
        Return ReadRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_USERNAME, "", True)
    End Function

    ''' <summary>
    ''' The password's UTF-8 bytes are protected with CurrentUser scope and no extra entropy, then
    ''' Base64-encoded so the result fits on one key=value line; GetBCGPassword reverses these three
    ''' steps.
    ''' </summary>
    Public Sub SaveBCGPassword(ByVal password As String)
        ' Kept protected for the current user, not in clear in the cache file.
        WriteRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_PASSWORD, Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(password), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
    End Sub

    Public Function GetBCGPassword() As String
        Dim stored As String = ReadRegistryKey(HKEY_CURRENT_USER_STR & SECTION_USERPATH, BCG_PASSWORD, "", True)
        Try
            ' Base64 decode, unprotect for the current user, then UTF-8 decode. Text that is not
            ' valid Base64, or that was protected for another user, throws and goes to the Catch.
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(stored), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            ' A password saved in clear before it was protected reads as it was written.
            Return stored
        End Try
    End Function

    ''' <summary>
    ''' Writes strValue as DataCodePage to each of nine machine-hive engine key paths, in the order
    ''' shown, straight to the Windows registry rather than the cache. Nothing is written when
    ''' GetXBaseCodePage already returns strValue; e.g. passing OEM when no key holds a value exits
    ''' at once, since OEM is that method's fallback. ADMIN_MODE_REQUIRED stops the remaining
    ''' writes, while INVALID_PATH_PASSED is ignored and the next path is tried. Because each write
    ''' creates its key first, a call that runs to the end leaves all nine keys present.
    ''' </summary>
    Public Sub SaveXBaseCodePage(ByRef strValue As String)
        Dim myResult As String = ""

        ' As we get more recent version we're needing to add them here even though
        ' iAddress is legacy software. 
        If strValue = GetXBaseCodePage() Then
            Exit Sub
        End If

        ' SaveStringWindowsRegistryKey has already shown its own message before
        ' ADMIN_MODE_REQUIRED comes back, so this method only stops.
        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Jet\3.5\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Microsoft\Jet\4.0\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Jet\3.5\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\xBase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select

        myResult = SaveStringWindowsRegistryKey(HKEY_LOCAL_MACHINE, "SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage", strValue)
        Select Case myResult
            Case ADMIN_MODE_REQUIRED : Exit Sub
            Case INVALID_HKEY_INTERGER_PASSED : MsgBox(Lt("Above code is passing and incorrect HKEY value"), MsgBoxStyle.OkOnly, "iAddress™")
            Case INVALID_PATH_PASSED
        End Select
    End Sub

    ''' <summary>
    ''' Returns the first non-empty DataCodePage found, checking the same nine engine paths in the
    ''' reverse of the order SaveXBaseCodePage writes them, and OEM when none has a value. Reads go
    ''' straight to the registry through ReadWindowsRegistryKey, whose 64-bit view lets the explicit
    ''' Wow6432Node paths reach the 32-bit keys.
    ''' </summary>
    Public Function GetXBaseCodePage() As String
        ' As we get more recent version we're needing to add them here even though
        ' iAddress is legacy software.   
        Dim xbase As String = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage")
        ' A missing key, a missing value and an empty value all give an empty string here, so each
        ' one moves the chain on to the next path.
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\Xbase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\xBase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Wow6432Node\Microsoft\Jet\3.5\Engines\Xbase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Microsoft\Jet\4.0\Engines\Xbase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = ReadWindowsRegistryKey(HKEY_LOCAL_MACHINE_STR & "SOFTWARE\Microsoft\Jet\3.5\Engines\Xbase", "DataCodePage")
        End If
        If xbase = "" Then
            xbase = "OEM"
        End If

        Return xbase
    End Function

End Class
