' Keeps the program's file locations and user options in the registry and resolves the folders its
' data files live in. Options under the program's own key go through the shared gReg helper. Most
' getters read with an empty default and, on an empty value, either return a fixed default or also
' write that default back so later reads find it stored. Path getters combine registry values, the
' force* override fields and folders under the user's application-data or executable directory,
' creating missing directories as they go. The file getters build on GetDataPath,
' GetIaddressUserPath or GetIAddressPath, so those resolve again on every call, while the Xbase
' code-page pair reads and writes a fixed list of database-engine keys outside the program's tree.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module modSettings
    ''' <summary>
    ''' Bare file names with no folder; GetEnvsetFile, GetSOMReserveFile, GetSubscriptionFile and
    ''' GetLanguageFile add the folder they resolve, so renaming one here changes where every caller
    ''' looks for that file.
    ''' </summary>
    Public Const ENVSET_FILE As String = "envset.mdb"
    Public Const USSPECS_FILE As String = "USSpecs.mdb"
	Public Const SOMRESERVE_FILE As String = "post2.bll"
    Public Const SUBSCRIPTION_FILE As String = "rip.lll"

    Private Const LANGUAGE_FILE As String = "lang.mdb"

	''' <summary>
	''' The Ansi alias fills lpLCData in place, so callers must pass a string already sized to
	''' cchData characters; the returned count includes the terminating null, which is why callers
	''' take lRetVal - 1 characters.
	''' </summary>
	Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
	Private Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
	Const LOCALE_SLIST As Integer = &HC
	'purpose provide a global paths to files, global value for lastupdated

    Public forceCurrentDataPath As String
	''' <summary>
	''' Same override rule as forceCurrentDataPath, applied by GetDataFuturePath.
	''' </summary>
	Public forceFutureDataPath As String

    Public forceUSDataPath As String

    ''' <summary>
    ''' Non-empty value replaces the registry Data path in GetDataPath, and through it every
    ''' database, language and reserve file getter built on GetDataPath; no directory is created for
    ''' it.
    ''' </summary>
    Public forceRootData As String
    ''' <summary>
    ''' The nine Xbase keys that SaveXBaseCodePage writes in declaration order and GetXBaseCodePage
    ''' reads starting from the last one declared; adding a key means adding it to both methods.
    ''' </summary>
    Public Const XBASE_IMPORT_REGISTRY_35 As String = "SOFTWARE\Microsoft\Jet\3.5\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY As String = "SOFTWARE\Microsoft\Jet\4.0\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_35_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Jet\3.5\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Jet\4.0\Engines\xBase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_12_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_13_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_14_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_15_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Access Connectivity Engine\Engines\Xbase"
    Public Const XBASE_IMPORT_REGISTRY_OFFICE_16_64BIT = "SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Access Connectivity Engine\Engines\Xbase"
    ''' <summary>
    ''' Value name written under each Xbase key; GetXBaseCodePage falls back to STR_OEM when every
    ''' key lacks it.
    ''' </summary>
    Public Const XBASE_CODE_PAGE As String = "DataCodePage"
    Public Const STR_ANSI = "ANSI"
    Public Const STR_OEM = "OEM"
    Public Const SECURE_TRANSFER_1 As String = "secure_transfer_1"
    Private Const LAST_UPDATED = "LastUpdated"
    Private Const LAST_UPDATE_CHECK = "LastUpdateCheck"
    Private Const LAST_DAILY_CHECK = "LastDailyCheck"
    ''' <summary>
    ''' Registry section holding the user's work folder, used by both SaveWorkPath and GetWorkPath.
    ''' </summary>
    Public Const SECTION_WORK As String = "SOFTWARE\Flagship\iAddress\Work"

    ''' <summary>
    ''' Registry value names: path is used for the Data, Work, iEnvelope and Astroprint sections,
    ''' path64 for the install location under the program's root key.
    ''' </summary>
    Private Const path As String = "Path"
    Private Const path64 As String = "Path64"
    ''' <summary>
    ''' Single registry helper shared by the whole program; every Get/Set pair below that targets
    ''' the program's key reads and writes through this instance.
    ''' </summary>
    Public gReg As New WinRegistry


    ''' <summary>
    ''' Returns the install folder from the path64 value, repairing the stored value when it is
    ''' missing or stale so later calls and GetIAddressPath see the repaired folder.
    ''' </summary>
    Public Function GetApplicationPath() As String
        Dim appPath As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", path64, "", True)

        ' Falls back to the running executable's folder when nothing is stored, or when the
        ' assembly name (upper-cased) matches the literal and no exe of that name exists in the
        ' stored folder; the fallback is written back at once.
        If appPath = "" Or (UCase(My.Application.Info.AssemblyName) = "IADDV5" And Not System.IO.File.Exists(appPath & "\" & My.Application.Info.AssemblyName & ".exe")) Then
            'Just because Work path isn't saved under Flagship doesn't mean settings aren't saved 
            'At least if running from network, use location of exe
            appPath = My.Application.Info.DirectoryPath
            'save it now
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", path64, appPath)
        End If


        Return appPath
    End Function
    ''' <summary>
    ''' Uses the same path64 value as GetApplicationPath but never repairs it; both branches return
    ''' a "newsletter" subfolder with a trailing separator, e.g. stored "C:\App" gives
    ''' "C:\App\newsletter\".
    ''' </summary>
    Public Function GetNewsletterPath() As String
        Dim newsletterPath As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", path64, "", True)

        If newsletterPath = "" Then

            'Just because Work path isn't saved under Flagship doesn't mean settings aren't saved 
            'At least if running from network, use location of exe

            newsletterPath = AddDirSep(AddDirSep(My.Application.Info.DirectoryPath) & Le("newsletter"))


        Else
            newsletterPath = AddDirSep(AddDirSep(newsletterPath) & "newsletter")
        End If
        Return newsletterPath
    End Function


    ''' <summary>
    ''' Searches three places in order: the per-user data folder, a data folder beside the startup
    ''' executable, then a data folder one level above it; the first existing file wins.
    ''' </summary>
    Public Function GetEnvsetFile() As String
        Dim sPath As String = AddDirSep(GetUserAppDataPath())

        Dim fullDataLocalPath As String = sPath & AddDirSep("iAddress") & Le("data") & System.IO.Path.DirectorySeparatorChar
        Dim fullfile As String = fullDataLocalPath & ENVSET_FILE

        If System.IO.File.Exists(fullfile) Then
            Return fullfile
        End If

        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & System.IO.Path.DirectorySeparatorChar & Le("data") & System.IO.Path.DirectorySeparatorChar & ENVSET_FILE) Then
            Return System.Windows.Forms.Application.StartupPath & System.IO.Path.DirectorySeparatorChar & Le("data") & System.IO.Path.DirectorySeparatorChar & ENVSET_FILE
        End If
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & System.IO.Path.DirectorySeparatorChar & ".." & System.IO.Path.DirectorySeparatorChar & Le("data") & System.IO.Path.DirectorySeparatorChar & ENVSET_FILE) Then
            Return System.Windows.Forms.Application.StartupPath & System.IO.Path.DirectorySeparatorChar & ".." & System.IO.Path.DirectorySeparatorChar & Le("data") & System.IO.Path.DirectorySeparatorChar & ENVSET_FILE
        End If
        ' When none of the three files exists, the per-user folder is created and its path
        ' returned, so a caller creating the file there finds the directory ready.
        If Not IO.Directory.Exists(fullDataLocalPath) Then
            IO.Directory.CreateDirectory(fullDataLocalPath)
        End If


        Return fullfile


    End Function

    ''' <summary>
    ''' Builds the program folder under LocalApplicationData directly, with a trailing separator,
    ''' creating it if absent; the registry is not consulted.
    ''' </summary>
    Public Function GetAppDataLocaliAddress() As String
        Dim dirData As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & System.IO.Path.DirectorySeparatorChar & "iAddress" & System.IO.Path.DirectorySeparatorChar
        If Not IO.Directory.Exists(dirData) Then
            IO.Directory.CreateDirectory(dirData)
        End If
        Return dirData

    End Function
	
	''' <summary>
	''' Appends "Data" to GetAppDataLocaliAddress and creates it if needed; this folder does not
	''' depend on the registry Data path that GetDataPath uses.
	''' </summary>
	Public Function GetAppDataLocalData() As String
		Dim fileDir As String = GetAppDataLocaliAddress() & "Data" & IO.Path.DirectorySeparatorChar
		
		If Not IO.Directory.Exists(fileDir) Then
			IO.Directory.CreateDirectory(fileDir)
		End If
		Return fileDir
	End Function

	''' <summary>
	''' Resolved through GetDataPath on each call, so setting forceRootData also moves this file.
	''' </summary>
	Public Function GetSOMReserveFile() As String
		Return AddDirSep(GetDataPath()) & SOMRESERVE_FILE
	End Function


    ''' <summary>
    ''' Lives in the per-user folder from GetIaddressUserPath rather than the data folder.
    ''' </summary>
    Public Function GetSubscriptionFile() As String
        Return AddDirSep(GetIaddressUserPath()) & SUBSCRIPTION_FILE
    End Function


    Public Function GetLanguageFile() As String
        Return AddDirSep(GetDataPath()) & LANGUAGE_FILE
    End Function

    ''' <summary>
    ''' Resolution order: forceRootData if set, otherwise the registry Data path, otherwise a
    ''' default under the user's application-data folder, which is then saved so later calls read it
    ''' from the registry.
    ''' </summary>
    Public Function GetDataPath() As String
        'use registry here
        Dim dataPath As String
        ' The override path is returned without checking or creating the directory, unlike the
        ' registry branch below.
        If Len(forceRootData) > 0 Then
            dataPath = forceRootData
        Else
            dataPath = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", path, "", True)
            ' An empty stored value is the only trigger for the default; a stored path that points
            ' nowhere is kept and created instead.
            If dataPath = "" Then
                ' For Windows 7 in Program files under x86, writing especially in the ../data folder causes permission issue
                ' So redirecting to Local Data folder
                dataPath = AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress") & Le("data")


                ' Persisting the default means later calls take the registry branch and return the
                ' same folder even if GetUserAppDataPath later changes.
                SaveDataPath(dataPath)
            End If

            ' Runs for both the stored and the default path so callers can write into the returned
            ' folder.
            If Not System.IO.Directory.Exists(dataPath) Then
                MakeDirectory(dataPath)
            End If
        End If

        Return dataPath
    End Function
    ''' <summary>
    ''' The argument is only read, so ByRef has no effect on the caller's variable.
    ''' </summary>
    Public Sub SaveDataPath(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", path, dataPath)
    End Sub

    ''' <summary>
    ''' Thin alias kept so callers using this name get the same result as GetDataCurrentPath.
    ''' </summary>
    Public Function GetCADataCurrentPath() As String
        'used before 4.x package
        Return GetDataCurrentPath()
    End Function

    ''' <summary>
    ''' The default under the user's application-data folder is passed to the registry read but not
    ''' written back, unlike GetDataPath; the result is trimmed before use.
    ''' </summary>
    Public Function GetDataCurrentPath() As String
        If Len(forceCurrentDataPath) > 0 Then
            Return forceCurrentDataPath
        Else
            Dim dataPath As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress") & Le("data\current"), False).Trim()
            ' A blank result skips directory creation and is returned as it is, so callers must
            ' handle an empty path themselves.
            If (Not String.IsNullOrWhiteSpace(dataPath)) AndAlso (Not System.IO.Directory.Exists(dataPath)) Then
                MakeDirectory(dataPath)
            End If
            Return dataPath
        End If
    End Function
    Public Sub SaveDataCurrentPath(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Current", dataPath)
    End Sub

    ''' <summary>
    ''' Thin alias for GetDataFuturePath.
    ''' </summary>
    Public Function GetCADataFuturePath() As String
        'used before 4.x
        Return GetDataFuturePath()
    End Function
    ''' <summary>
    ''' Mirrors GetDataCurrentPath with the "Future" value and a data\future default; the default is
    ''' not persisted either.
    ''' </summary>
    Public Function GetDataFuturePath() As String
        If Len(forceFutureDataPath) > 0 Then
            Return forceFutureDataPath
        Else
            Dim dataPath As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Future", AddDirSep(GetUserAppDataPath()) & AddDirSep("iAddress") & Le("data\future"), False).Trim()

            If (Not String.IsNullOrWhiteSpace(dataPath)) AndAlso (Not System.IO.Directory.Exists(dataPath)) Then
                MakeDirectory(dataPath)
            End If
            Return dataPath
        End If

    End Function
    Public Sub SaveDataFuturePath(ByRef dataPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Data", "Future", dataPath)
    End Sub
    ''' <summary>
    ''' Subfolder of the resolved data path with a trailing separator; MakeDirectory is called on
    ''' every request rather than only when missing.
    ''' </summary>
    Public Function GetCAGeocodePath() As String
        Dim tmp_path As String = AddDirSep(GetDataPath())
        Dim geocodePath As String = tmp_path & Le("CA_Geocode\")
        MakeDirectory(geocodePath)
        Return geocodePath
    End Function


    Public Sub SaveWorkPath(ByRef workPath As String)
        gReg.WriteRegistryKey(SECTION_WORK, path, workPath)
    End Sub

    ''' <summary>
    ''' The argument list evaluates GetDefaultWorkPath on every call, so the default work folder is
    ''' created even when a different work path is stored.
    ''' </summary>
    Public Function GetWorkPath() As String
        Dim myWorkPath As String = ""

        ' Any exception from the read or from creating the directory is swallowed; the caller then
        ' gets whatever was read, possibly still "", passed through AddDirSep.
        Try
            'get the registration key value
            myWorkPath = gReg.ReadRegistryKey(SECTION_WORK, path, GetDefaultWorkPath(), False)
            'Check and make work directory
            If Not IO.Directory.Exists(myWorkPath) Then
                IO.Directory.CreateDirectory(myWorkPath)
            End If
        Catch ex As Exception

        End Try
        Return AddDirSep(myWorkPath)
    End Function
    ''' <summary>
    ''' Per-user program folder with a trailing separator; when GetUserAppDataPath returns nothing
    ''' it falls back to the executable's folder rather than failing.
    ''' </summary>
    Public Function GetIaddressUserPath() As String
        Dim myAppPath As String = GetUserAppDataPath()
        If Len(myAppPath) = 0 Then
            myAppPath = AddDirSep(My.Application.Info.DirectoryPath)
        Else
            myAppPath = AddDirSep(myAppPath) & Le("iAddress\")
        End If

        If Not System.IO.File.Exists(myAppPath) Then
            MakeDirectory(myAppPath)
        End If
        Return myAppPath
    End Function
    ''' <summary>
    ''' Blank or whitespace values are replaced by the Downloads folder under the user profile,
    ''' which is then saved so it becomes the stored choice.
    ''' </summary>
    Public Function GetUserDownloadPath() As String
        Dim userDownloadPath As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", "download_path", "", True)
        If String.IsNullOrWhiteSpace(userDownloadPath) Then
            userDownloadPath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Downloads\"
            SaveUserDownloadPath(userDownloadPath)
        End If
        Return userDownloadPath
    End Function
    ''' <summary>
    ''' The work subfolder inside GetIaddressUserPath, created when missing; GetWorkPath uses this
    ''' as its registry default.
    ''' </summary>
    Public Function GetDefaultWorkPath() As String
        Dim myWorkPath As String
        myWorkPath = AddDirSep(GetIaddressUserPath()) & Le("work\")
        If Not System.IO.Directory.Exists(myWorkPath) Then
            MakeDirectory(myWorkPath)
        End If
        Return myWorkPath
    End Function
    Public Sub SaveUserDownloadPath(ByRef userDownloadPath As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", "download_path", userDownloadPath)
    End Sub

    ''' <summary>
    ''' Returns -1 as the "not set" marker for both an empty and a non-numeric value, e.g. "" or
    ''' "abc" give -1 and "3" gives 3.
    ''' </summary>
    Public Function GetCorrectionOptionShort(ByRef corOption As String) As Short
        Dim value As String = GetCorrectionOptionString(corOption)
        If value = "" Then
            Return -1
        Else
            If IsNumeric(value) Then
                ' With Option Strict Off the string converts to Short implicitly; a numeric value
                ' outside the Short range makes that conversion throw.
                Return value
            Else
                Return -1
            End If
        End If
    End Function

    Public Function GetCorrectionOptionString(ByRef corOption As String) As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, "", True)
    End Function

    Public Sub SaveCorrectionOptionShort(ByRef corOption As String, ByRef corValue As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, corValue)
    End Sub
    Public Sub SaveCorrectionOptionString(ByRef corOption As String, ByVal corValue As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", corOption, corValue)
    End Sub

    ''' <summary>
    ''' Empty gives -1; any other text is converted to Short implicitly with no IsNumeric check, so
    ''' non-numeric text throws rather than returning -1.
    ''' </summary>
    Public Function GetDosPrintOption(ByRef iOption As String) As Short
        Dim result As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, "", True)
        If result = "" Then
            Return -1
        Else
            Return result
        End If
    End Function

    Public Function GetDosPrintStringOption(ByRef iOption As String) As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, "", True)
    End Function


    Public Sub SaveDosPrintOption(ByRef iOption As String, ByRef iValue As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, iValue)
    End Sub
    Public Sub SaveDosPrintStringOption(ByRef iOption As String, ByRef iValue As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\DosPrint", iOption, iValue)
    End Sub

    ''' <summary>
    ''' The default is passed as text and the string result converted back to Short implicitly, e.g.
    ''' defVal 2 with nothing stored returns 2.
    ''' </summary>
    Public Function GetCASortOptionInt(ByRef sortOption As String, ByRef defVal As Short) As Short
        Return GetCASortOptionString(sortOption, CStr(defVal))
    End Function

    ''' <summary>
    ''' Stores the checkbox as "1" or "0", the text GetCASortOptionCheckBox later passes to
    ''' GetAnyBoolean.
    ''' </summary>
    Public Sub SaveCASortOptionCheckBox(ByRef sortOption As String, ByRef chkBox As CheckBox)
        If chkBox.Checked = True Then
            SaveCASortOptionString(sortOption, "1")
        Else
            SaveCASortOptionString(sortOption, "0")
        End If

    End Sub

    ''' <summary>
    ''' True only when GetCASortOptionCheckBox yields Checked; every other state maps to False.
    ''' </summary>
    Public Function GetCASortOptionCheckBoxBoolean(ByRef sortOption As String, ByRef defVal As String) As Boolean
        If CheckState.Checked = GetCASortOptionCheckBox(sortOption, defVal) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reduces the stored text to Checked or Unchecked through GetAnyBoolean; Indeterminate is
    ''' never returned.
    ''' </summary>
    Public Function GetCASortOptionCheckBox(ByRef sortOption As String, ByRef defVal As String) As CheckState
        Dim tmp_val As String = GetCASortOptionString(sortOption, defVal)

        Dim tmpBool As Boolean = GetAnyBoolean(tmp_val)
        If tmpBool = True Then
            Return CheckState.Checked
        Else
            Return CheckState.Unchecked
        End If

    End Function
    ''' <summary>
    ''' defVal is both the registry default and the fallback for a stored empty string, so an empty
    ''' stored value and a missing one behave alike.
    ''' </summary>
    Public Function GetCASortOptionString(ByRef sortOption As String, ByRef defVal As String) As String
        Dim val As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", sortOption, defVal, True)
        Dim result As String

        If val = "" Then
            result = defVal
        Else
            result = val
            ' Only "Pallet Height mm Min" is raised to defVal. Both operands are compared by their
            ' numeric value rather than in text order.
            If sortOption = "Pallet Height mm Min" And Val(result) < Val(defVal) Then
                ' e.g. stored "300" with defVal "500": Val gives 300 < 500, so "500" is returned;
                ' nothing is written back, so the registry keeps "300".
                result = defVal
            End If
        End If

        Return result
    End Function
    Public Sub SaveCASortOptionString(ByRef sortOption As String, ByRef sortValue As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\CA\Sort", sortOption, sortValue)
    End Sub
    ''' <summary>
    ''' No declared return type, so the result is an Object holding 0 or a Short; CShort throws on
    ''' non-numeric stored text.
    ''' </summary>
    Public Function GetPrintingOption(ByRef inOption As String)
        Dim tmpVal As String
        tmpVal = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", inOption, "", True)

        If tmpVal = "" Then
            Return 0
        Else
            Return CShort(tmpVal)
        End If
    End Function
    Public Sub SavePrintingOption(ByRef inOption As String, ByRef inValue As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", inOption, inValue)
    End Sub
    ''' <summary>
    ''' Dir returns "" when the Templates folder is missing, which triggers its creation; the path
    ''' is returned without a trailing separator.
    ''' </summary>
    Public Function GetTemplatePath() As String
        If Dir(My.Application.Info.DirectoryPath & "\Templates", FileAttribute.Directory) = "" Then
            MakeDirectory(My.Application.Info.DirectoryPath & "\Templates")
        End If
        Return My.Application.Info.DirectoryPath & "\Templates"
    End Function
    Public Sub SaveLanguageOption(ByRef corValue As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Correction", "Language", corValue)
    End Sub
    ''' <summary>
    ''' Empty stored value yields "A" without writing it back.
    ''' </summary>
    Public Function GetLanguageOption() As String
        Dim tmpVal As String
        tmpVal = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Correction", "Language", "", True)
        If tmpVal = "" Then
            Return "A"
        Else
            Return tmpVal
        End If
    End Function
    ''' <summary>
    ''' filenum is used as the registry value name, so slots are stored as values named by their
    ''' numbers; an unset slot returns "".
    ''' </summary>
    Public Function GetRecentFile(ByRef filenum As Short) As String
        'Recent File (just has file name not full path)
        Dim tmpVal As String
        tmpVal = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\RecentFiles", filenum, "", True)
        If tmpVal = "" Then
            Return ""
        Else
            Return tmpVal
        End If
    End Function
    ''' <summary>
    ''' Keeps a most-recent-first list in registry slots 1 to 9; an empty name leaves the list
    ''' untouched.
    ''' </summary>
    Public Sub SaveRecentFile(ByRef fileName As String)
        Const MAX_FILE_NUM = 10
        ' Sized 0 to 9 but slot 0 is never read or written; only indexes 1 to MAX_FILE_NUM - 1 are
        ' used.
        Dim recentFiles(MAX_FILE_NUM - 1) As String
        Dim isrecentFilePlace As Short = 0
        Dim filenum As Short

        If fileName = "" Then
            Exit Sub
        End If

        ' If the name appears in several slots, the last matching slot wins because later matches
        ' overwrite isrecentFilePlace.
        For filenum = 1 To MAX_FILE_NUM - 1
            recentFiles(filenum) = modSettings.GetRecentFile(filenum)

            If recentFiles(filenum) = fileName Then
                isrecentFilePlace = filenum
            End If
        Next

        'replace content of 3 then 2 then 1 with 2 then 1 and fileName
        If isrecentFilePlace > 0 Then
            ' Shifts only the entries above the match down one, overwriting the old copy, e.g.
            ' list A,B,C with C saved again becomes C,A,B.
            For filenum = isrecentFilePlace To 2 Step -1
                recentFiles(filenum) = recentFiles(filenum - 1)

            Next filenum
        Else
            ' New name: every entry moves down one and whatever was in slot 9 is dropped.
            For filenum = MAX_FILE_NUM - 1 To 2 Step -1
                recentFiles(filenum) = recentFiles(filenum - 1)
            Next
        End If
        recentFiles(1) = fileName
        'save them all
        For filenum = 1 To MAX_FILE_NUM - 1
            ' All nine slots are rewritten, including empty ones, so the stored order always
            ' matches the array.
            modSettings.gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\RecentFiles", filenum, recentFiles(filenum))
        Next

    End Sub

    ''' <summary>
    ''' Each database getter below resolves GetDataPath again on every call, so a changed override
    ''' or registry path applies immediately.
    ''' </summary>
    Public Function GetAcronymDatabase() As String
        Return AddDirSep(GetDataPath()) & "acronyms.mdb"
    End Function

    ''' <summary>
    ''' Uses the install folder from GetIAddressPath instead of the data folder.
    ''' </summary>
    Public Function GetADMLicenseFile() As String
        Return AddDirSep(GetIAddressPath()) & "admlic.lic"
    End Function
    Public Function GetUserAcronymDatabase() As String
        Return AddDirSep(GetDataPath()) & "userAcronyms.mdb"
    End Function

    Public Function GetGenderDatabase() As String
        Return AddDirSep(GetDataPath()) & "gender.mdb"
    End Function

    Public Function GetObsceneDatabase() As String
        Return AddDirSep(GetDataPath()) & "words.mdb"
    End Function

    Public Function GetLaserFormsDatabase() As String
        Return AddDirSep(GetDataPath()) & "LaserForms.mdb"
    End Function

    Public Function GetUserLaserFormsDatabase() As String
        Return AddDirSep(GetDataPath()) & "UserLaserForms.mdb"
    End Function

    Public Function GetUserGenderDatabase() As String
        Return AddDirSep(GetDataPath()) & "userGender.mdb"
    End Function


    ''' <summary>
    ''' Reads path64 directly with no fallback, unlike GetApplicationPath which repairs a missing or
    ''' stale value.
    ''' </summary>
    Public Function GetIAddressPath() As String
        Return AddDirSep(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", path64, "", True))
    End Function

    ''' <summary>
    ''' Appends a fixed exe name to GetIAddressPath, which already ends with a separator.
    ''' </summary>
    Public Function GetIAddressEXEPath() As String
        Return GetIAddressPath() & "iAddress64.exe"
    End Function
    ''' <summary>
    ''' Reads another program's registry key; returns "" when that program is not recorded.
    ''' </summary>
    Public Function GetIEnvelopePath() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iEnvelope", path, "", True)
    End Function
    Public Function GetAstroprintPath() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\Astroprint", path, "", True)
    End Function

    Public Function GetLastUpdated() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", LAST_UPDATED, "", True)
    End Function

    Public Sub SaveLastUpdated(ByRef lastUpdateDate As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", LAST_UPDATED, lastUpdateDate)
    End Sub
    ''' <summary>
    ''' Returns the stored text only if CDate can parse it; a missing value defaults to today's date
    ''' string, and unparseable text jumps to noDate and returns "".
    ''' </summary>
    Public Function GetLastUpdateCheck() As String
        Dim tmpDate As String

        On Error GoTo noDate
        tmpDate = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress", LAST_UPDATE_CHECK, Date.Today.ToString, True)
        ' tmpDate2 exists only so CDate runs; its value is discarded.
        Dim tmpDate2 = CDate(tmpDate)
        Return tmpDate
noDate:
        Return ""
    End Function

    Public Sub SaveLastUpdateCheck(ByRef lastUpdateCheck As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress", LAST_UPDATE_CHECK, lastUpdateCheck)
    End Sub
	
	
	''' <summary>
	''' Empty stored value is treated as "1" and also written back, so the next read finds "1"
	''' stored.
	''' </summary>
	Public Function GetCheckForUpdatesScreen() As String
		Dim onoff As String
		onoff = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoCheckUpdatesScreen", "", True)
		If onoff = "" Then
			GetCheckForUpdatesScreen = "1"
			SetCheckForUpdatesScreen("1")
		Else
		    GetCheckForUpdatesScreen = onoff
		End If
	End Function 

	Public Sub SetCheckForUpdatesScreen(ByRef onoff As String)
		gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoCheckUpdatesScreen", onoff)
	End Sub
	
    ''' <summary>
    ''' No declared return type, so the result is an Object holding the maximum as text.
    ''' </summary>
    Public Function GetPalletWeightMax()
        Dim maxWeight As String
        maxWeight = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Pallet Weight Max", "", True)
        ' An old value found under Options is copied to the CA\Sort key and the old value blanked,
        ' so this branch runs once; afterwards reads come from CA\Sort with 875 as default, passed
        ' as text under Option Strict Off.
        If maxWeight = "" Then
            'read the newly saved version
            maxWeight = GetCASortOptionString("Pallet Weight kg Max", 875)
        Else
            'save in the new way
            SaveCASortOptionString("Pallet Weight kg Max", maxWeight)
            'and erase the old
            gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Pallet Weight Max", "")
        End If

        Return maxWeight
    End Function
    Public Sub SetStackablePrint(ByRef inputStr As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Special Printing", inputStr)
    End Sub
    ''' <summary>
    ''' Missing value stores "False" and returns False; any stored text goes through GetAnyBoolean.
    ''' </summary>
    Public Function GetStackablePrint() As Boolean
        Dim strPrint As String
        strPrint = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Special Printing", "", True)
        If strPrint = "" Then
            SetStackablePrint("False")
            Return False
        End If
        Return GetAnyBoolean(strPrint)
    End Function
    ''' <summary>
    ''' Whitespace-only values count as missing here, whereas GetStackablePrint tests only for "";
    ''' missing stores and returns True.
    ''' </summary>
    Public Function GetCorrectionNotification() As Boolean
        Dim notificationStr As String
        notificationStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Correction Notification", "", True)
        If String.IsNullOrWhiteSpace(notificationStr) Then
            SetCorrectionNotification("True")
            Return True
        End If
        Return GetAnyBoolean(notificationStr)
    End Function
    Public Sub SetCorrectionNotification(ByRef inputStr As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Correction Notification", inputStr)
    End Sub
    ''' <summary>
    ''' Returns the raw text rather than a Boolean, with "True" stored and returned when blank.
    ''' </summary>
    Public Function GetSortationNotification() As String
        Dim notificationStr As String
        notificationStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Sortation Notification", "", True)
        If String.IsNullOrWhiteSpace(notificationStr) Then
            SetSortationNotification("True")
            Return "True"
        End If
        Return notificationStr
    End Function
    Public Sub SetSortationNotification(ByRef inputStr As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Sortation Notification", inputStr)
    End Sub
    ''' <summary>
    ''' Empty or any of the three older export names is replaced by "Excel 97" and saved, so those
    ''' names are never returned.
    ''' </summary>
    Public Function GetLastExportType() As String
        Dim tmp As String
        tmp = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "LastExportType", "", True)
        If tmp = "" Or tmp = "Excel 4.0" Or tmp = "Excel 5.0" Or tmp = "Excel 3.0" Then
            SetLastExportType("Excel 97")
            Return "Excel 97"
        End If
        Return tmp
    End Function
    Public Sub SetLastExportType(ByRef exportType As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "LastExportType", exportType)
    End Sub
    ''' <summary>
    ''' Blank stores "False" and returns False; otherwise GetAnyBoolean decides.
    ''' </summary>
    Public Function GetDeleteAutoSave() As Boolean
        Dim deleteAutoSave As String
        deleteAutoSave = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "UseAutoDelete", "", True)
        If String.IsNullOrWhiteSpace(deleteAutoSave) Then
            SetDeleteAutoSave("False")
            Return False
        End If
        Return GetAnyBoolean(deleteAutoSave)
    End Function
    Public Sub SetDeleteAutoSave(ByRef autoSaveDelete As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "UseAutoDelete", autoSaveDelete)
    End Sub
    ''' <summary>
    ''' Blank stores and returns "90"; stored text is returned unvalidated, so callers must handle
    ''' non-numeric days.
    ''' </summary>
    Public Function GetAutoSaveDeleteNumberDays() As String
        Dim numberOfDays As String
        numberOfDays = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoDeleteDays", "", True)
        If String.IsNullOrWhiteSpace(numberOfDays) Then
            SetAutoSaveDeleteNumberDays("90")
            Return "90"
        End If
        Return numberOfDays
    End Function
    Public Sub SetAutoSaveDeleteNumberDays(ByRef numberOfDays As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoDeleteDays", numberOfDays)
    End Sub

    ''' <summary>
    ''' Writes the same code page to all nine Xbase keys in declaration order, each write returning
    ''' an error string that decides whether to continue.
    ''' </summary>
    Public Sub SaveXBaseCodePage(ByRef strValue As String)
        Dim errStr As String

        ' Compares with GetXBaseCodePage, which returns the first key found or OEM, so a value
        ' matching the first key found skips all writes even if other keys differ.
        If strValue = GetXBaseCodePage() Then
            Exit Sub
        End If

        'first try 3.5 in the Jet section
        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_35, XBASE_CODE_PAGE, strValue)
        ' The first "ADMIN_MODE_REQUIRED" ends the whole method, so none of the later keys are
        ' attempted; the same rule repeats after every write below.
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            ' This result is reported to the user and the method carries on to the next key;
            ' "INVALID_PATH_PASSED" and any other result continue silently.
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

        'first try 4.0 in the Jet section
        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        End If
        ' Change for Windows Server 2008 R2 and Windows 7 - 64bit :)
        'first try 3.5 in the Jet 64bit section
        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_35_64BIT, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

        'first try 4.0 in the Jet 64bit section
        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_64BIT, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_OFFICE_12_64BIT, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_OFFICE_13_64BIT, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_OFFICE_14_64BIT, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_OFFICE_15_64BIT, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

        errStr = WinRegistry.SaveStringWindowsRegistryKey(-2147483646&, XBASE_IMPORT_REGISTRY_OFFICE_16_64BIT, XBASE_CODE_PAGE, strValue)
        If errStr = "ADMIN_MODE_REQUIRED" Then
            Exit Sub
        ElseIf errStr = "INVALID_HKEY_INTERGER_PASSED" Then
            Dim errStr_1 As String = "Above code is passing and incorrect HKEY value"
            MsgBox(Lt(errStr_1))
        ElseIf errStr = "INVALID_PATH_PASSED" Then
            'This shouldn't happen unless path changes over time
        Else

        End If

    End Sub
    ''' <summary>
    ''' Returns the first non-empty code page found, trying the last-declared key first and ending
    ''' with the first-declared one; all reads go through the "HKEY_LOCAL_MACHINE\" prefix.
    ''' </summary>
    Public Function GetXBaseCodePage() As String
        Dim tmpStr As String

        tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_OFFICE_16_64BIT, XBASE_CODE_PAGE, "")
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_OFFICE_15_64BIT, XBASE_CODE_PAGE, "")
        End If
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_OFFICE_14_64BIT, XBASE_CODE_PAGE, "")
        End If
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_OFFICE_13_64BIT, XBASE_CODE_PAGE, "")
        End If
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_OFFICE_12_64BIT, XBASE_CODE_PAGE, "")
        End If
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_64BIT, XBASE_CODE_PAGE, "")
        End If
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_35_64BIT, XBASE_CODE_PAGE, "")
        End If
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY, XBASE_CODE_PAGE, "")
        End If
        If tmpStr = "" Then
            tmpStr = WinRegistry.ReadWindowsRegistryKey("HKEY_LOCAL_MACHINE\" & XBASE_IMPORT_REGISTRY_35, XBASE_CODE_PAGE, "")
        End If
        ' No key holds a value, so OEM is the fallback; SaveXBaseCodePage then treats OEM as the
        ' current value.
        If tmpStr = "" Then
            tmpStr = STR_OEM
        End If

        Return tmpStr
    End Function


    ''' <summary>
    ''' Missing value writes "False" and returns True, so only the first call on a fresh key sees
    ''' True; later calls go through GetAnyBoolean.
    ''' </summary>
    Public Function GetFirstRun() As Boolean
        Dim tmpStr As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "FirstRun", "", True)

        If tmpStr = "" Then
            SetFirstRun("False")
            Return True
        End If
        Return GetAnyBoolean(tmpStr)
    End Function
    Public Sub SetFirstRun(ByRef firstRun As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "FirstRun", firstRun)
    End Sub

    ''' <summary>
    ''' Blank stores and returns the fixed default template name.
    ''' </summary>
    Public Function GetLastLabelTemplate() As String
        Dim tmpStr As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Label_Template", "", True)
        If tmpStr = "" Then
            SetLastLabelTemplate("Avery Standard")
            Return "Avery Standard"
        End If
        Return tmpStr
    End Function
    Public Sub SetLastLabelTemplate(ByRef template As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Label_Template", template)
    End Sub
    ''' <summary>
    ''' The default form name passes through Le both when stored and when returned, so both match.
    ''' </summary>
    Public Function GetLastLabelTemplateForm() As String
        Dim tmpStr As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Label Template Form", "", True)
        If tmpStr = "" Then
            SetLastLabelTemplateForm(Le("196 (8163  Shipping Labels)"))
            Return Le("196 (8163  Shipping Labels)")
        End If
        Return tmpStr
    End Function
    Public Sub SetLastLabelTemplateForm(ByRef templateForm As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Label Template Form", templateForm)
    End Sub

    Public Sub SetExportExtraFields(ByRef fields As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Control Fields", fields)
    End Sub
    Public Sub SetExportExtraFieldsUS(ByRef fields As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Extra Control Fields US", fields)
    End Sub

    ''' <summary>
    ''' Blank stores "Metric" and returns it.
    ''' </summary>
    Public Function GetDefaultUnits() As String
        Dim tmpStr As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Default_Units", "", True)
        If tmpStr = "" Then
            SetDefaultUnits("Metric")
            tmpStr = "Metric"
        End If
        Return tmpStr
    End Function
    Public Sub SetDefaultUnits(ByRef units As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Default_Units", units)
    End Sub
    ''' <summary>
    ''' Default is six comma-separated criteria in priority order, stored when blank so later edits
    ''' start from it.
    ''' </summary>
    Public Function GetDupesPriorityOrder() As String
        Dim tmpStr As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Order", "", True)
        If tmpStr = "" Then
            SetDupesPriorityOrder("Length,File Order,Language,Correct or Valid,Sequential,Random")
            Return "Length,File Order,Language,Correct or Valid,Sequential,Random"
        End If
        Return tmpStr
    End Function
    Public Sub SetDupesPriorityOrder(ByRef DupesPriorityOrder As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Order", DupesPriorityOrder)
    End Sub
    Public Function GetDupesPrioritySequential() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential", "", True)
    End Function
    Public Sub SetDupesPrioritySequential(ByRef DupesPrioritySequential As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential", DupesPrioritySequential)
    End Sub
    ''' <summary>
    ''' Upper-cases before checking, so "a" or "d" are accepted and returned upper-cased; anything
    ''' else, including blank, stores and returns "A".
    ''' </summary>
    Public Function GetDupesPrioritySequentialAsceDesc() As String
        Dim tmpStr As String = UCase(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Asecending or Decending", "", True))
        If tmpStr = "A" Or tmpStr = "D" Then
            Return tmpStr
        End If
        SetDupesPrioritySequentialAsceDesc("A")
        Return "A"
    End Function
    Public Sub SetDupesPrioritySequentialAsceDesc(ByRef DupesPrioritySequentialAsceDesc As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Asecending or Decending", DupesPrioritySequentialAsceDesc)
    End Sub


    ''' <summary>
    ''' The read default is "1", so a missing value returns "1" without a write; only stored text
    ''' other than "1" or "0" triggers the reset.
    ''' </summary>
    Public Function GetDupesPrioritySequentialCompareType() As String
        Dim tmpStr As String = UCase(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Compare Type", "1", True))
        If tmpStr = "1" Or tmpStr = "0" Then
            Return tmpStr
        End If
        SetDupesPrioritySequentialCompareType("1")
        Return "1"
    End Function
    Public Sub SetDupesPrioritySequentialCompareType(ByRef DupesPrioritySequentialCompareType As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Dupes", "Dupes Priority Sequential Compare Type", DupesPrioritySequentialCompareType)
    End Sub

    ''' <summary>
    ''' Blank stores "FALSE" and returns Unchecked; the comparison upper-cases, so "true" in any
    ''' case gives Checked.
    ''' </summary>
    Public Function GetLastExportColumnHeaders() As CheckState
        Dim exportheaders As String
        exportheaders = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "LastExportColumnHeaders", "", True)
        If exportheaders = "" Then
            SetLastExportColumnHeaders("FALSE")
            Return CheckState.Unchecked
        End If
        If UCase(exportheaders) = "TRUE" Then
            Return CheckState.Checked
        Else

            Return CheckState.Unchecked
        End If
    End Function
    Public Sub SetLastExportColumnHeaders(ByRef ColumnHeaders As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "LastExportColumnHeaders", ColumnHeaders)
    End Sub
    ''' <summary>
    ''' Read as a Double with NaN as the missing marker, then rounded and kept as text; missing
    ''' stores "0.5", negative returns "0.5" without saving.
    ''' </summary>
    Public Function GetContainerLeftMargin() As String
        Dim tmpStr As String

        Dim tmpNum As Double = gReg.ReadRegistryKeyDouble("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Left Margin", Double.NaN)
        If Double.IsNaN(tmpNum) Then
            tmpStr = ""
        Else
            ' Rounds to four places before text conversion, e.g. 0.123456 becomes "0.1235".
            tmpStr = Math.Round(tmpNum, 4)
        End If

        If tmpStr = "" Then
            SetContainerLeftMargin("0.5")
            Return "0.5"
        End If
        If Not IsNumeric(tmpStr) Then
            Return "0.5"
        End If
        If GetAnyNumber(tmpStr) < 0 Then
            Return "0.5"
        End If
        Return tmpStr
    End Function
    Public Sub SetContainerLeftMargin(ByRef leftMargin As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Left Margin", leftMargin)
    End Sub
    ''' <summary>
    ''' Numeric text is rounded to four places first, e.g. "-1.00004" becomes "-1", which then fails
    ''' the negative check and returns "0" without saving.
    ''' </summary>
    Public Function GetContainerTopMargin() As String
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Top Margin", "", True)

        If IsNumeric(tmpStr) Then
            tmpStr = Math.Round(CDbl(tmpStr), 4)
        End If

        If tmpStr = "" Then
            SetContainerTopMargin("0")
            Return "0"
        End If
        If Not IsNumeric(tmpStr) Then Return "0"

        If GetAnyNumber(tmpStr) < 0 Then
            Return "0"
        End If
        Return tmpStr
    End Function
    Public Sub SetContainerTopMargin(ByRef topMargin As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Top Margin", topMargin)
    End Sub
    Public Function GetContainerPrinterName() As String
        Return gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Printer Name", "", True)
    End Function
    Public Sub SetContainerPrinterName(ByRef printerName As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Printer Name", printerName)
    End Sub
    ''' <summary>
    ''' Numeric text converts to Short implicitly; anything else, including blank, gives bin 0
    ''' without a write.
    ''' </summary>
    Public Function GetContainerPrinterBin() As Short
        Dim printerBin As String
        printerBin = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Printer Bin", "", True)

        If IsNumeric(printerBin) Then
            Return printerBin
        End If

        Return 0
    End Function
    Public Sub SetContainerPrinterBin(ByRef printerBin As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Printer Bin", printerBin)

    End Sub

    ''' <summary>
    ''' Blank stores "0"; unlike the margins there is no negative check, so negative offsets are
    ''' returned.
    ''' </summary>
    Public Function GetContainerTopMarginOffset() As String
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", "Container Top Offset", "", True)
        If tmpStr = "" Then
            SetContainerTopMarginOffset("0")
            Return "0"
        End If
        If Not IsNumeric(tmpStr) Then Return "0"
        Return tmpStr
    End Function
    Public Sub SetContainerTopMarginOffset(ByRef offSet As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", "Container Top Offset", offSet)
    End Sub
    Public Function GetContainerLeftMarginOffset() As String
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing", "Container Left Offset", "", True)
        If tmpStr = "" Then
            SetContainerLeftMarginOffset("0")
            Return "0"
        End If
        If Not IsNumeric(tmpStr) Then Return "0"
        Return tmpStr
    End Function
    Public Sub SetContainerLeftMarginOffset(ByRef offSet As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing", "Container Left Offset", offSet)
    End Sub

    ''' <summary>
    ''' Same rules as the container left margin but without rounding; the 0.5 returns are Doubles
    ''' converted to the String return type.
    ''' </summary>
    Public Function GetBundleLeftMargin() As String
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Bundle Labels", "Bundle Left Margin", "", True)
        If tmpStr = "" Then
            SetBundleLeftMargin(0.5)
            Return 0.5
        End If
        If Not IsNumeric(tmpStr) Then
            Return 0.5
        End If
        If GetAnyNumber(tmpStr) < 0 Then Return 0.5
        Return tmpStr
    End Function

    Public Sub SetBundleLeftMargin(ByRef leftMargin As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Bundle Labels", "Bundle Left Margin", leftMargin)
    End Sub

    ''' <summary>
    ''' Blank stores 0 and returns it; negative values pass through, as there is no negative check
    ''' here.
    ''' </summary>
    Public Function GetBundleTopMargin() As String
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Bundle Labels", "Bundle Top Margin", "", True)
        If tmpStr = "" Then
            SetBundleTopMargin(0)
            Return 0
        End If
        If Not IsNumeric(tmpStr) Then Return 0
        Return tmpStr
    End Function
    Public Sub SetBundleTopMargin(ByRef leftMargin As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Bundle Labels", "Bundle Top Margin", leftMargin)
    End Sub
    ''' <summary>
    ''' Keeps the value to 0 or 1: blank, non-numeric or any other number stores 1 and returns 1.
    ''' </summary>
    Public Function GetPrintUncorrectableReport() As Short
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Uncorrectable Report", "", True)
        If tmpStr = "" Then
            SetPrintUncorrectableReport(1)
            Return 1
        End If
        If Not IsNumeric(tmpStr) Then
            tmpStr = 1
            SetPrintUncorrectableReport(1)
            Return 1
        End If
        ' CShort rounds, so stored "0.4" counts as 0 and "1.2" as 1 and both are accepted; "2"
        ' resets to 1.
        If CShort(tmpStr) <> 1 And CShort(tmpStr) <> 0 Then
            tmpStr = 1
            SetPrintUncorrectableReport(1)
            Return 1
        End If

        Return CShort(tmpStr)
    End Function
    Public Sub SetPrintUncorrectableReport(ByRef doPrint As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Uncorrectable Report", doPrint)
    End Sub

    ''' <summary>
    ''' Same 0-or-1 rule and reset-to-1 behaviour as GetPrintUncorrectableReport, for the corrected
    ''' report value.
    ''' </summary>
    Public Function GetPrintCorrectedReport() As Short
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Corrected Report", "", True)
        If tmpStr = "" Then
            SetPrintCorrectedReport(1)
            Return 1
        End If
        If Not IsNumeric(tmpStr) Then
            tmpStr = 1
            SetPrintCorrectedReport(1)
            Return 1
        End If
        If CShort(tmpStr) <> 1 And CShort(tmpStr) <> 0 Then
            tmpStr = 1
            SetPrintCorrectedReport(1)
            Return 1
        End If

        Return CShort(tmpStr)
    End Function
    Public Sub SetPrintCorrectedReport(ByRef doPrint As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\ValidationReport", "Corrected Report", doPrint)
    End Sub

    ''' <summary>
    ''' Same 0-or-1 rule, resetting to 1 on blank or out-of-range values.
    ''' </summary>
    Public Function GetCheckForTruncationOnPrint() As Short
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Printing\WindowsPrint", "Check for Truncation", "", True)
        If tmpStr = "" Then
            SetCheckForTruncationOnPrint(1)
            Return 1
        End If
        If Not IsNumeric(tmpStr) Then
            tmpStr = 1
            SetCheckForTruncationOnPrint(1)
            Return 1
        End If
        If CShort(tmpStr) <> 1 And CShort(tmpStr) <> 0 Then
            tmpStr = 1
            SetCheckForTruncationOnPrint(1)
            Return 1
        End If

        Return CShort(tmpStr)
    End Function
    Public Sub SetCheckForTruncationOnPrint(ByRef trunc As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Printing\WindowsPrint", "Check for Truncation", trunc)
    End Sub

    ''' <summary>
    ''' Blank stores "14"; non-numeric or negative text returns "14" without overwriting the stored
    ''' value.
    ''' </summary>
    Public Function GetContinuousLinesPerLabelContainers() As String
        Dim tmSTR As String
        tmSTR = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Lines Per Label", "", True)

        If tmSTR = "" Then
            SetContinuousLinesPerLabelContainers("14")
            Return "14"
        End If
        If Not IsNumeric(tmSTR) Then
            Return "14"
        End If
        If GetAnyNumber(tmSTR) < 0 Then
            Return "14"
        End If
        Return tmSTR
    End Function
    Public Sub SetContinuousLinesPerLabelContainers(ByRef linesPerLabel As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Lines Per Label", linesPerLabel)
    End Sub

    ''' <summary>
    ''' Blank stores "32"; non-numeric or negative text returns "32" and leaves the stored value as
    ''' it is.
    ''' </summary>
    Public Function GetContinuousLabelWidthContainer() As String
        Dim tmSTR As String
        tmSTR = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Label Width", "", True)

        If tmSTR = "" Then
            SetContinuousLabelWidthContainer("32")
            Return "32"
        End If
        If Not IsNumeric(tmSTR) Then
            Return "32"
        End If
        If GetAnyNumber(tmSTR) < 0 Then
            Return "32"
        End If
        Return tmSTR

    End Function
    Public Sub SetContinuousLabelWidthContainer(ByRef labelwidth As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Continous Label Width", labelwidth)
    End Sub
    Public Sub SetContainerBagPrinterType(ByRef printertype As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Bag Printer Type", printertype)
    End Sub

    ''' <summary>
    ''' No default is written; a blank value is passed straight to GetAnyBoolean.
    ''' </summary>
    Public Function GetAuditTrail() As Boolean
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AuditTrail", "", True)

        Return GetAnyBoolean(tmpStr)


    End Function

    Public Sub SetAuditTrail(ByRef AuditTrail As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AuditTrail", AuditTrail)
    End Sub
    ''' <summary>
    ''' Writes back exactly what it read, so a missing value ends up stored as an empty string.
    ''' </summary>
    Public Function GetAddAllSeedRecords() As String
        Dim tmpStr As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Add all Seed Records", "", True)
        GetAddAllSeedRecords = tmpStr
        SetAddAllSeedRecords(tmpStr)
    End Function
    Public Sub SetAddAllSeedRecords(ByRef addSeeds As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Add all Seed Records", addSeeds)
    End Sub

    ''' <summary>
    ''' Blank means "ON" but is not written back.
    ''' </summary>
    Public Function GetSSLSetting() As String
        Dim tmp_str As String = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", SECURE_TRANSFER_1, "", True)
        If tmp_str = "" Then
            tmp_str = "ON"
        End If
        Return tmp_str
    End Function
    ''' <summary>
    ''' Compares upper-cased, so "on" also gives True; any other text, including "OFF", gives False.
    ''' </summary>
    Public Function GetSSLMode() As Boolean
        If GetSSLSetting().ToUpper().Equals("ON") Then
            Return True
        End If
        Return False
    End Function
    Public Sub SetSSLSetting(ByRef val_Renamed As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", SECURE_TRANSFER_1, val_Renamed)
    End Sub

    ''' <summary>
    ''' Blank reads as "1" without being stored; GetSaveToCloud and GetAutoCheckUpdates below behave
    ''' the same.
    ''' </summary>
    Public Function GetAutoSave() As String
        Dim autosave As String
        autosave = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoSave", "", True)
        If autosave = "" Then
            Return "1"
        Else
            Return autosave
        End If
    End Function
    Public Sub SaveAutoSave(ByRef onoff As String)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoSave", onoff)
    End Sub
    Public Function GetSaveToCloud() As String
        Dim autosave As String

        autosave = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "SaveToCloud", "", True)
        If autosave = "" Then
            Return "1"
        Else
            Return autosave
        End If
    End Function

    Public Function GetAutoCheckUpdates() As String
        Dim onoff As String
        onoff = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoCheckUpdates", "", True)
        If onoff = "" Then
            Return "1"
        Else
            Return onoff
        End If
    End Function

    ''' <summary>
    ''' Delegates to the overload with the shared gReg instance.
    ''' </summary>
    Public Sub SaveAutoCheckUpdates(ByRef onoff As String)
        SaveAutoCheckUpdates(gReg, onoff)
    End Sub

    ''' <summary>
    ''' Lets a caller write through a WinRegistry instance other than gReg.
    ''' </summary>
    Public Sub SaveAutoCheckUpdates(ByRef reg As WinRegistry, ByRef onoff As String)
        reg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "AutoCheckUpdates", onoff)
    End Sub

    ''' <summary>
    ''' Returns 1 or 2: a stored 1 or 2 wins; with nothing stored the user locale's language name
    ''' decides, and any other outcome, including an error, stores and returns 1.
    ''' </summary>
    Public Function GetWhatIsCurrentLanguage() As Short
        On Error GoTo noCurrentLanguage
        Dim tmpStr As String
        Dim languageName As String
        Dim lcid As Integer
        Dim lRetVal As Integer
        Dim LanguageStr As String

        ' Pre-fills the buffer GetLocaleInfo writes into; 1024 spaces matches the cchData passed
        ' as Len(LanguageStr).
        LanguageStr = New String(" ", 1024)


        tmpStr = Trim(gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Current Language is", "", True))
        If tmpStr = "" Then
            lcid = GetUserDefaultLCID
            lRetVal = GetLocaleInfo(lcid, 2, LanguageStr, Len(LanguageStr)) 'Determines system language and puts in strData

            'Get first Item of string
            languageName = Left(LanguageStr, lRetVal - 1).Trim.ToUpper()
            ' Left drops the terminating null counted in lRetVal; matching is by substring on the
            ' upper-cased name, so any English variant yields 1.
            If languageName.Contains("ENGLISH") Then
                SetWhatIsCurrentLanguage(1)
                Return 1

            ElseIf languageName.Contains("FRENCH") OrElse languageName.Contains("FRANÇAIS") Then
                SetWhatIsCurrentLanguage(2)
                Return 2
            End If
            'if we don't read these adjust and try again
        End If

        ' Also reached with tmpStr still "" when the locale name matched neither language, so that
        ' case stores 1.
        If Not IsNumeric(tmpStr) Then
            SetWhatIsCurrentLanguage(1)
            Return 1
        End If
        ' Option Strict Off compares the text numerically, e.g. "2" matches Case 2 and is returned
        ' converted to Short.
        Select Case tmpStr
            Case 1, 2
                Return tmpStr
            Case Else
                SetWhatIsCurrentLanguage(1)
                Return 1
        End Select
        Exit Function

' Any runtime error above lands here and resets the stored language to 1.
noCurrentLanguage:
        SetWhatIsCurrentLanguage(1)
        Return 1

    End Function
    Public Sub SetWhatIsCurrentLanguage(ByVal currentLang As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Current Language is", currentLang)
    End Sub

    ''' <summary>
    ''' Reads the locale only, never the registry, and stores nothing; languages other than the two
    ''' matched keep the preset result of 1.
    ''' </summary>
    Public Function GetCurrentSystemLocal() As Short
        Dim languageName As String
        Dim lcid As Integer
        Dim lRetVal As Integer
        Dim LanguageStr As String

        LanguageStr = New String(" ", 1024)
        GetCurrentSystemLocal = 1


        lcid = GetUserDefaultLCID
        lRetVal = GetLocaleInfo(lcid, 2, LanguageStr, Len(LanguageStr)) 'Determines system language and puts in strData

        'Get first Item of string
        languageName = Left(LanguageStr, lRetVal - 1).Trim.ToUpper()

        If languageName.Contains("ENGLISH") Then
            Return 1
        ElseIf languageName.Contains("FRENCH") OrElse languageName.Contains("FRANÇAIS") Then
            Return 2
        End If

    End Function

    Public Function GetPrintContainerTagsDisplayJobName() As Short
        Dim tmpStr As String
        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Display Job Name", "", True)

        ' Val reads the leading number, so "1" or "1abc" give 1 and blank or any other text gives
        ' 0.
        Select Case Val(tmpStr)
            Case 1
                Return 1
            Case Else
                Return 0
        End Select

    End Function
    Public Sub SetPrintContainerTagsDisplayJobName(ByRef val_Renamed As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Container_Bag_Labels", "Container Display Job Name", val_Renamed)

    End Sub

    ''' <summary>
    ''' Blank returns 1; stored text converts to Short implicitly, so non-numeric text throws.
    ''' </summary>
    Public Function GetStarsFirst() As Short
        Dim tmpStr As String

        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", "", True)
        If tmpStr = "" Then
            Return "1"
        Else
            Return tmpStr
        End If
    End Function
    Public Sub SaveStarsFirst(ByRef val_Renamed As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsFirst", val_Renamed)
    End Sub

    ''' <summary>
    ''' Blank returns 0; same implicit Short conversion as GetStarsFirst.
    ''' </summary>
    Public Function GetStarsLast() As Short
        Dim tmpStr As String

        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", "", True)
        If tmpStr = "" Then
            Return "0"
        Else
            Return tmpStr
        End If
    End Function
    Public Sub SaveStarsLast(ByRef val_Renamed As Short)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "StarsLast", val_Renamed)
    End Sub


    ''' <summary>
    ''' No default is stored; blank text goes straight to GetAnyBoolean.
    ''' </summary>
    Public Function GetUseSignedDegrees() As Boolean
        Dim tmpStr As String

        tmpStr = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "GEO_USE_SIGNED_DEGREES", "", True)
        Return GetAnyBoolean(tmpStr)
    End Function
    Public Sub SetUseSignedDegrees(ByVal val_Renamed As Boolean)
        gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "GEO_USE_SIGNED_DEGREES", val_Renamed)
    End Sub


    Public Function GetWindowsSysDir() As String
        GetWindowsSysDir = AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.System))
    End Function

	''' <summary>
	''' Unlike most path getters here, the result has no trailing separator and the folder is not
	''' created.
	''' </summary>
	Public Function GetTestPath() As String
		Return AddDirSep(modSettings.GetIaddressUserPath) & "Test"
	End Function
    Public Function GetWindowsDir() As String
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.Windows))
    End Function
    Public Function GetWindowsFontDir() As String
        Return AddDirSep(Environment.GetFolderPath(Environment.SpecialFolder.Fonts))
    End Function
End Module
