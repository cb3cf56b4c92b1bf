Option Strict Off
Option Explicit On
Namespace Update
Module modUpdaterUtils
	
	'Declarations to support determination of a file's version.  Used in Wait Routine
    Public Enum FileComparison
        fcOlder
        fcEquivalent
        fcNewer
    End Enum

        Public Function CompareVersion(ByRef actualVersion As String, ByRef expectedVersion As String) As Boolean
            If expectedVersion = "0.0.0.0" Then
                Return True
            End If
            'current Version
            'desired Version
            Dim currentParts() As String = Split(actualVersion, ".")
            Dim expectedParts() As String = Split(expectedVersion, ".")
            ' A version with no dot on either side is never treated as higher.
            If currentParts.Length < 2 Or expectedParts.Length < 2 Then
                Return False
            End If

            If currentParts.Length < expectedParts.Length Then ReDim Preserve currentParts(expectedParts.Length - 1)
            If expectedParts.Length < currentParts.Length Then ReDim Preserve expectedParts(currentParts.Length - 1)
            Dim i As Integer
            ' 0.0.0.0 or 0.00
            For i = 0 To currentParts.Length - 1
                'current Version >= need 
                If Val(expectedParts(i)) > Val(currentParts(i)) Then
                    Return True
                ElseIf Val(expectedParts(i)) < Val(currentParts(i)) Then
                    Return False
                End If
            Next i
            Return False
        End Function
        Public Function SourceFileIsNewer(ByVal strDownloadFileVersion As String, ByVal srcDate As Date, ByVal strDestinationName As String,
                            ByVal strDestinationDir As String) As FileComparison

            ' A missing installed file always counts as replaceable.
            If Not System.IO.File.Exists(strDestinationDir & strDestinationName) Then
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcNewer: File does not exit. File=" & (strDestinationDir & strDestinationName))
                Return FileComparison.fcNewer
            Else
                If Not String.IsNullOrWhiteSpace(strDownloadFileVersion) AndAlso Not strDownloadFileVersion.Equals("0.0.0.0") Then
                    Dim strFileVersionValue As String = modGetFileVersion.GetFileVersion(strDestinationDir & strDestinationName)
                    If Not String.IsNullOrWhiteSpace(strFileVersionValue) Then
                        D.FileLog(C.DOWNLOAD_APP_LOG, "file=" & strDestinationName & " currentFile Verison=" & strFileVersionValue & " server version=" & strDownloadFileVersion)
                        If strDownloadFileVersion.Equals(strFileVersionValue) Then
                            D.FileLog(C.DOWNLOAD_APP_LOG, "fcEquivalent:" & strDownloadFileVersion & "=" & strFileVersionValue)
                            Return FileComparison.fcEquivalent
                        ElseIf CompareVersion(strFileVersionValue, strDownloadFileVersion) Then
                            D.FileLog(C.DOWNLOAD_APP_LOG, "fcNewer: CompareVersion(" & strDownloadFileVersion & "," & strFileVersionValue & ", False) = true")
                            Return FileComparison.fcNewer
                        ElseIf CompareVersion(strDownloadFileVersion, strFileVersionValue) Then
                            D.FileLog(C.DOWNLOAD_APP_LOG, "fcOlder: installed version " & strFileVersionValue & " > server version " & strDownloadFileVersion)
                            Return FileComparison.fcOlder
                        End If
                    Else
                        ' An installed file that reports no version is kept, and its date is not
                        ' checked.
                        D.FileLog(C.DOWNLOAD_APP_LOG, "fcOlder:  file version is empty. File: " & (strDestinationDir & strDestinationName))
                        Return FileComparison.fcOlder
                    End If
                End If
            End If

            '3.  If we use File Dates

            Dim currentFileDate As Date = FileDateTime(strDestinationDir & strDestinationName)
            D.FileLog(C.DOWNLOAD_APP_LOG, "file=" & strDestinationName & " currentFile dateStamp=" & CType(currentFileDate.Date, String) & " server version=" & CType(srcDate.Date, String))


            ' Only the calendar day is compared, so two files written at different times on the
            ' same day are equivalent.
            If srcDate.Date = currentFileDate.Date Then 'SHORTERDATE 
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcEquivalent: " & srcDate.Date & "=" & currentFileDate.Date)
                Return FileComparison.fcEquivalent
            ElseIf srcDate.Date > currentFileDate.Date Then
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcNewer: " & srcDate.Date & ">" & currentFileDate.Date)
                Return FileComparison.fcNewer
            Else
                D.FileLog(C.DOWNLOAD_APP_LOG, "fcOlder: Else: date:" & currentFileDate)
                Return FileComparison.fcOlder
            End If

        End Function
    'Called after server update in iAddress.bat
    Public Sub launchiAddress()

        Dim iAddressEXPath As String = GetIAddressPath() & C.IADDRESS_EXE()
        D.FileLog(Nothing, "In launchiAddress. iAddressEXPATH=" & iAddressEXPath)
        ' A missing exe shows a message instead of raising an error. Shell starts the program and
        ' returns without waiting for it.
        If System.IO.File.Exists(iAddressEXPath) Then
            Shell(iAddressEXPath, AppWinStyle.NormalFocus)
        Else
            modGenericError.MsgBox(Lt("Unable to locate") & " " & iAddressEXPath)
        End If
    End Sub
    Public Const UPDATE_LIST As String = "update.lst"
    Public Const UPDATE_FILENAME_TAB As String = "updates.tab"
    Public Const DATA_LIST As String = "datalist.tab"

    'remember to update all the code in DECODE.VB when changes occur here.
    'These constants are used to aid decoding the file update information and allow easier translation to other languages.
    'And will allow it to translate the commands correctly even when the customer is using a foreign windows version
    Public Const gstrAPPDEST As String = "$(AppPath)"
    Public Const gstrWINDEST As String = "$(WinPath)"
    Public Const gstrFONTDEST As String = "$(Font)"
    Public Const gstrWINSYSDEST As String = "$(WinSysPath)"
    Public Const gstrWINSYSDESTSYSFILE As String = "$(WinSysPathSysFile)"
    ''' <summary>
    ''' GetActualPath has no branch for this token or for gstrNEWSLETTER, so both resolve to the
    ''' install folder like any unknown token.
    ''' </summary>
    Public Const gsetWINDAODEST As String = "$(MSDAOPATH)"
    Public Const gstrTEST As String = "$(TEST)"
    Public Const gstrDATA As String = "$(DATA)"
    Public Const gstrCA_DATA_GEOCODE As String = "$(CA_DATA_GEOCODE)"
    Public Const gstrCA_DATA_CURRENT As String = "$(CA_DATA_CURRENT)"
    Public Const gstrCA_DATA_FUTURE As String = "$(CA_DATA_FUTURE)"
    Public Const gstrUS_DATA As String = "$(US_DATA)"
    Public Const gstrPICTURES As String = "$(PICTURES)"
    Public Const gstrUPDATES As String = "$(UPDATES)"
    Public Const gstrNEWSLETTER As String = "$(NEWSLETTER)"


    ''' <summary>
    ''' Builds a full path from a destination such as "$(Data)\sub\x" and a file name. The token
    ''' before the first backslash picks the root folder and the rest becomes a subfolder, giving
    ''' the data path &amp; "sub\x\" &amp; filename. Tokens match without regard to case.
    ''' </summary>
    Public Function GetActualPath(ByRef filename As String, ByVal inDestPath As String) As String

        Dim strTemp As String
        Dim strRootDest As String
        Dim i As Integer


            '$(appath)=ianpath
            '$(SYS)=win/sys
            '$(DAO)=MSDAOPATH

            strTemp = ""
        ' Only the first backslash splits, so deeper subfolders stay together in strTemp.
        i = inDestPath.IndexOf("\"c)
        If i = -1 Then
            ' The token is trimmed only when there is no subfolder. With a backslash, any spaces
            ' before it stay in the token.
            strRootDest = inDestPath.Trim.ToUpper
        Else
            strRootDest = inDestPath.Substring(0, i).ToUpper
            ' A lone trailing backslash, as in "$(DATA)\", leaves strTemp empty.
            If inDestPath.Length > i + 1 Then
                strTemp = AddDirSep(inDestPath.Substring(i + 1))
            End If
        End If


        'cannot use select case because of side-effects (the text that replaced the variable caused 
        'some case statements to be performed multiple times - this occured if any later case statements
        'included a variable that a previous select statement replaced in the fName string.  
        '     The outcome was - for example:
        'a file in Data that had D:\IANData (the user's datadirectory) in it's destination path had the D:\IanData
        'string replacing the $(Data) token in an earlier case statement, however the earlier statement replaced D:\IANData with $(DATA)
        'then the next time through the loop the $(Data) token in the fName string was replaces by the $(DATA) token resulting
        'in the file not being found!


        If strRootDest = gstrAPPDEST.ToUpper Then

            '$(Padpath)
            'App.Path
            Return AddDirSep(GetIAddressPath()) & strTemp & filename


        ElseIf strRootDest = gstrWINDEST.ToUpper Then

            '$(WINDOWS)
            'Environ("windir")
            Return AddDirSep(GetWindowsDir()) & strTemp & filename


        ElseIf strRootDest = gstrFONTDEST.ToUpper Then

            '$(font)
            'environ("windir") & "\fonts\"
            Return AddDirSep(GetWindowsFontDir()) & strTemp & filename


        ElseIf strRootDest = gstrWINSYSDEST.ToUpper Then

            '$(SYSTEM)
            'environ("windir") & "\system\"
            Return AddDirSep(GetWindowsSysDir()) & strTemp & filename


        ElseIf strRootDest = gstrWINSYSDESTSYSFILE.ToUpper Then

            '$(SYSTEM)
            'environ("windir") & "\system\"
            Return AddDirSep(GetWindowsSysDir()) & strTemp & filename


        ElseIf strRootDest = gstrDATA.ToUpper Then

            '$(Data)
            Return AddDirSep(GetDataPath()) & strTemp & filename


        ElseIf strRootDest = gstrUPDATES.ToUpper Then

            ''$(PENDING)
            Return AddDirSep(C.UPDATES_DIR()) & strTemp & filename


        ElseIf strRootDest = gstrTEST.ToUpper Then

            '$(TEST)
            'App.Path & "\Test\"
            Return AddDirSep(GetTestPath()) & strTemp & filename


        ElseIf strRootDest = gstrPICTURES.ToUpper Then
            '$(Pictures)
            Return AddDirSep(GetIAddressPath()) & "Pictures\" & strTemp & filename


        ElseIf strRootDest = gstrCA_DATA_CURRENT.ToUpper Then

            '$(CA_DATA_CURRENT)
            Return AddDirSep(GetDataCurrentPath()) & strTemp & filename


        ElseIf strRootDest = gstrCA_DATA_GEOCODE.ToUpper Then

            Return AddDirSep(GetCAGeocodePath()) & strTemp & filename


        ElseIf strRootDest = gstrCA_DATA_FUTURE.ToUpper Then

            '$(CA_DATA_FUTURE)
            Return AddDirSep(GetDataFuturePath()) & strTemp & filename

        ElseIf strRootDest = gstrUS_DATA.ToUpper Then
            ' Resolving this token creates the US data folder if it does not exist.
            Return AddDirSep(GetUSDataCurrentPath()) & strTemp & filename


        Else '"Default" - What should we do???
            ' Unknown or empty tokens fall back to the install folder rather than failing.
            Return AddDirSep(GetIAddressPath()) & strTemp & filename


        End If


    End Function


End Module
End Namespace
