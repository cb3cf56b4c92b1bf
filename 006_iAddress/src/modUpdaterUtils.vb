' Decides whether a downloaded update file is newer than the installed copy, and maps destination
' tokens such as "$(DATA)\sub" to real directories. SourceFileIsNewer compares file versions
' through CompareVersion and falls back to file dates when versions are absent or do not order.
' GetActualPath turns a token-prefixed destination into a full path. Option Compare Text makes
' each = comparison of strings here case-insensitive, while .Equals stays exact.
Option Compare Text
#If DEBUG Then
#Else
#If RELEASE Then
#Else
#Const RELEASE = False
#End If
#End If
Module modUpdaterUtils

#Region "Const"

    Public Const UPDATE_LIST As String = "update.lst"
    Public Const UPDATE_FILENAME_TAB As String = "updates.tab"
    Public Const DATA_LIST As String = "datalist.tab"
    ''' <summary>
    ''' Tokens matched by GetActualPath against the text before the first backslash; gsetWINDAODEST
    ''' and gstrNEWSLETTER have no branch there, so they resolve to the iAddress folder like any
    ''' unknown token.
    ''' </summary>
    Public Const gstrAPPDEST As String = "$(AppPath)"
    Public Const gstrWINDEST As String = "$(WinPath)"
    Public Const gstrFONTDEST As String = "$(Font)"
    Public Const gstrWINSYSDEST As String = "$(WinSysPath)"
    Public Const gstrWINSYSDESTSYSFILE As String = "$(WinSysPathSysFile)"
    Public Const gsetWINDAODEST As String = "$(MSDAOPATH)"
    Public Const gstrTEST As String = "$(TEST)"
    Public Const gstrDATA As String = "$(DATA)" 'this is basic iAddress data folder.
    Public Const gstrCA_DATA_GEOCODE As String = "$(CA_DATA_GEOCODE)"
    Public Const gstrCA_DATA_CURRENT As String = "$(CA_DATA_CURRENT)"
    Public Const gstrCA_DATA_FUTURE As String = "$(CA_DATA_FUTURE)"
    Public Const gstrUS_DATA As String = "$(US_DATA)"
    Public Const gstrPICTURES As String = "$(PICTURES)"
    Public Const gstrUPDATES As String = "$(UPDATES)"
    Public Const gstrNEWSLETTER As String = "$(NEWSLETTER)"  '* 5.8.6.1

#End Region

#Region "Enums"

    ''' <summary>
    ''' Read from the source file's side: fcNewer also covers a missing destination, and fcOlder
    ''' also covers an installed file whose version is blank.
    ''' </summary>
    Enum FileComparison
        fcOlder
        fcEquivalent
        fcNewer
    End Enum

#End Region

#Region "Methods"

    Public Function SourceFileIsNewer(strDownloadFileVersion As String, _
                                      srcDate As Date, _
                                      strDestinationName As String, _
                                      strDestinationDir As String) _
                                                         As modUpdaterUtils.FileComparison

        Dim dateStamp As Date
        Dim currentFileVersion As String
        If Not IO.File.Exists(strDestinationDir & strDestinationName) Then
            D.FileLog(C.DOWNLOAD_APP_LOG, "fcNewer: File does not exit. File=" & strDestinationDir & strDestinationName)
            Return modUpdaterUtils.FileComparison.fcNewer
        End If

        'Compare file version
        If Not String.IsNullOrWhiteSpace(strDownloadFileVersion) AndAlso _
           Not strDownloadFileVersion.Equals("0.0.0.0") Then

            currentFileVersion = modGetFileVersion.GetFileVersion(strDestinationDir & strDestinationName)
            If String.IsNullOrWhiteSpace(currentFileVersion) Then
                'something wrong with the file. Download it now.
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcOlder:  file version is empty. File: " & strDestinationDir & strDestinationName)
                Return modUpdaterUtils.FileComparison.fcOlder
            End If

            D.FileLog(C.DOWNLOAD_APP_LOG, "file=" & strDestinationName & _
                      " currentFile Verison=" & currentFileVersion & _
                      " server version=" & strDownloadFileVersion)

            If strDownloadFileVersion.Equals(currentFileVersion) Then
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcEquivalent:" & strDownloadFileVersion & "=" & currentFileVersion)
                Return modUpdaterUtils.FileComparison.fcEquivalent
            ElseIf CompareVersion(currentFileVersion, strDownloadFileVersion) Then
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcNewer: CompareVersion(" & strDownloadFileVersion & "," & _
                          currentFileVersion & _
                          ", False) = true")
                Return modUpdaterUtils.FileComparison.fcNewer
            ElseIf CompareVersion(strDownloadFileVersion, currentFileVersion) Then
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcOlder: installed version " & currentFileVersion & " > server version " & strDownloadFileVersion)
                Return modUpdaterUtils.FileComparison.fcOlder
            End If

        End If

        'compare date
        dateStamp = FileDateTime(strDestinationDir & strDestinationName)
        D.FileLog(C.DOWNLOAD_APP_LOG, "file=" & strDestinationName & _
                  " currentFile dateStamp=" & dateStamp.Date & _
                  " server version=" & srcDate.Date)

        ' Only calendar dates are compared, so files from the same day are equivalent whatever
        ' their times.
        If srcDate.Date = dateStamp.Date Then
            D.FileLog(C.DOWNLOAD_APP_LOG, "fcEquivalent: " & srcDate.Date & "=" & dateStamp.Date)
            Return modUpdaterUtils.FileComparison.fcEquivalent
        ElseIf srcDate.Date > dateStamp.Date Then
            D.FileLog(C.DOWNLOAD_APP_LOG, "fcNewer: " & srcDate.Date & ">" & dateStamp.Date)
            Return modUpdaterUtils.FileComparison.fcNewer
        Else
            D.FileLog(C.DOWNLOAD_APP_LOG, "fcOlder: Else: date:" & CStr(dateStamp))
            Return modUpdaterUtils.FileComparison.fcOlder
        End If

    End Function

    ''' <summary>
    ''' compare two version strings (x.x.x.x) and compares them
    ''' All values smaller than 2 cause false to be returned.
    ''' actualVersion is the one in current system
    ''' expectedVersion is the version in update.lst - the source file
    ''' only made public to provide access from IAddressCommon tests.
    ''' </summary>
    Public Function CompareVersion(ByRef actualVersion As String, ByRef expectedVersion As String) _
                                         As Boolean

        'since in alpha     then anything is OK
        If expectedVersion = "0.0.0.0" Then
            Return True
        End If

        'compare 2 versions for updating
        'should return true when actualversion < expectedVersion

        Dim lstrActualVersion() As String = Split(actualVersion, _
                                       ".", -1, CompareMethod.Text)
        Dim lstrExpectedVersion() As String = Split(expectedVersion, _
                                       ".", -1, CompareMethod.Text)

        ' Fewer than two dot-separated parts on either side, such as "5", returns False without
        ' comparing.
        If lstrActualVersion.Length < 2 Or lstrExpectedVersion.Length < 2 Then _
        Return False

        ' ReDim Preserve pads the shorter array with Nothing elements, so the loop can index both
        ' arrays to the same length.
        If lstrActualVersion.Length < lstrExpectedVersion.Length Then ReDim Preserve lstrActualVersion(lstrExpectedVersion.Length - 1)
        If lstrExpectedVersion.Length < lstrActualVersion.Length Then ReDim Preserve lstrExpectedVersion(lstrActualVersion.Length - 1)

        Dim i As Integer

        For i = 0 To (lstrActualVersion.Length - 1)
            ' Val compares parts as numbers, so "10" beats "9" and "02" equals "2". The first
            ' differing part decides, and fully equal versions reach the final False.
            If Val(lstrExpectedVersion(i)) > Val(lstrActualVersion(i)) Then Return True
            If Val(lstrExpectedVersion(i)) < Val(lstrActualVersion(i)) Then Return False
        Next

        Return False

    End Function

    Public Function GetActualPath(ByRef filename As String, ByVal inDestPath As String) As String
        Dim strRelPath As String = ""
        Dim intIndex As Integer
        Dim strDestBaseDir As String
        ' For example, "$(DATA)\Maps\Tiles" splits into base "$(DATA)" and relative "Maps\Tiles".
        ' Without a backslash the whole text is trimmed and upper-cased; with one, the base is
        ' upper-cased but not trimmed.
        intIndex = inDestPath.IndexOf("\"c)
        If intIndex = -1 Then
            strDestBaseDir = CStr(inDestPath).Trim.ToUpper
        Else
            strDestBaseDir = CStr(inDestPath).Substring(0, intIndex).ToUpper
            ' A destination ending in its first backslash, such as "$(DATA)\", leaves the relative
            ' part empty.
            If CStr(inDestPath).Length > intIndex + 1 Then
                strRelPath = AddDirSep(CStr(inDestPath).Substring(intIndex + 1))
            End If
        End If

        If strDestBaseDir = gstrAPPDEST.ToUpper Then
            Return AddDirSep(GetIAddressPath()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrWINDEST.ToUpper Then
            Return AddDirSep(GetWindowsDir()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrFONTDEST.ToUpper Then
            Return AddDirSep(GetWindowsFontDir()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrWINSYSDEST.ToUpper Then
            Return AddDirSep(GetWindowsSysDir()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrWINSYSDESTSYSFILE.ToUpper Then
            ' $(WinSysPathSysFile) resolves to the same directory as $(WinSysPath).
            Return AddDirSep(GetWindowsSysDir()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrDATA.ToUpper Then
            Return AddDirSep(GetDataPath()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrUPDATES.ToUpper Then
            Return AddDirSep(C.UPDATES_DIR) & strRelPath & filename
        ElseIf strDestBaseDir = gstrTEST.ToUpper Then
            Return AddDirSep(GetTestPath()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrPICTURES.ToUpper Then  'storing logo 
            ' Only the pictures token inserts a fixed "Pictures\" folder between the base path and
            ' the relative part.
            Return AddDirSep(GetIAddressPath()) & "Pictures\" & _
                                        strRelPath & filename
        ElseIf strDestBaseDir = gstrCA_DATA_CURRENT.ToUpper Then
            Return AddDirSep(GetDataCurrentPath()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrCA_DATA_GEOCODE.ToUpper Then
            Return AddDirSep(GetCAGeocodePath()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrCA_DATA_FUTURE.ToUpper Then
            Return AddDirSep(GetDataFuturePath()) & strRelPath & filename
        ElseIf strDestBaseDir = gstrUS_DATA.ToUpper Then
            Return AddDirSep(GetUSDataCurrentPath()) & strRelPath & filename
        Else
            ' Any unrecognised token, including a plain folder name, resolves under
            ' GetIAddressPath.
            Return AddDirSep(GetIAddressPath()) & strRelPath & filename
        End If
    End Function

    Public Sub launchiAddress()
        Dim strIAddressEXe As String = GetIAddressPath() & C.IADDRESS_EXE()
        D.FileLog(Nothing, "In launchiAddress. iAddressEXPATH=" & strIAddressEXe)
        If System.IO.File.Exists(strIAddressEXe) Then
            ' With Wait set to False, Shell starts the program and returns at once, so this sub
            ' does not block on it.
            Shell(strIAddressEXe, AppWinStyle.NormalFocus, False)
        Else
            MsgBox(Lt("Unable to locate") & " " & strIAddressEXe, MsgBoxStyle.OkOnly, "iAddress™")
        End If
    End Sub


#End Region

End Module
#Const RELEASE = True
