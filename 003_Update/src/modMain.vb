' Entry point of the updater: Main rebuilds the command line from its arguments and sets the mode
' flags and target directory. It then runs the update with no window, clicks the update button of
' a shown form, or opens frmMain as a modal dialog. minimalMode, silentMode and whichDir are
' public module state that Main sets before any form runs. Helper routines split paths, strip
' quotes and start processes through Win32 declarations. Their structures must keep field order
' and sizes to match the native layout.
Namespace Update
Module modMain

    Public minimalMode As Boolean
    Public silentMode As Boolean
    ''' <summary>
    ''' Holds up to seven characters taken after the /d switch, and stays Nothing when /d is absent.
    ''' </summary>
    Public whichDir As String

    Public Const gstrCOLON As String = ":"
    Public Const gstrSwitchPrefix2 As String = "/"

    Public Const gstrCOMMA As String = ","
    Public Const gstrDECIMAL As String = "."
    Public Const gstrQUOTE As String = Chr(34)
    Public Const gstrASSIGN As String = "="
    Public Const gstrINI_PROTOCOL As String = "Protocol"

    Public Declare Function DLLSelfRegister Lib "vb6stkit.dll" (ByVal lpDllName As String) As Short
    Public Declare Function RegisterTLB Lib "vb6stkit.dll" (ByVal lpTLBName As String) As Short

    Public Declare Function OSfCreateShellLink Lib "vb6stkit.dll" Alias "fCreateShellLink" (ByVal lpstrFolderName As String, ByVal lpstrLinkName As String, ByVal lpstrLinkPath As String, ByVal lpstrLinkArguments As String, _
                                                                                            ByVal fPrivate As Integer, ByVal sParent As String) As Integer

    Public Const NORMAL_PRIORITY_CLASS As Integer = &H20
    Public Const STATUS_WAIT_0 As Integer = &H0
    Public Const WAIT_OBJECT_0 As Integer = STATUS_WAIT_0 + 0

    Private Declare Function InputIdle Lib "user32" Alias "WaitForInputIdle" (ByVal hProcess As Integer, ByVal dwMilliseconds As Integer) As Integer

    Private Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Object) As Integer

    ''' <summary>
    ''' CreateProcessA fills this structure with the new process and thread handles and IDs.
    ''' </summary>
    Public Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessID As Integer
        Dim dwThreadID As Integer
    End Structure

    ''' <summary>
    ''' Passed ByRef to CreateProcessA; CB must hold the structure's size, and only dwFlags and
    ''' wShowWindow are ever set here, so all other fields stay zero.
    ''' </summary>
    Public Structure STARTUPINFO
        Dim CB As Integer
        Dim lpreserved As Integer
        Dim lpDesktop As Integer
        Dim lpTitle As Integer
        Dim dwX As Integer
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Integer
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure

    Public Sub Main()

        Dim strCommandLine As String = String.Empty
        Dim intCDOffset As Integer
        Dim relaunchProgram As Boolean

        gstrDestinationDir = C.UPDATES_DIR
        message = New clsLanguage

        ' Arguments arrive already split, so any argument containing a space is wrapped in quotes
        ' again; for example the arguments /s and C:\My Dir become /s "C:\My Dir".
        For Each strPart As String In My.Application.CommandLineArgs
            If strPart.Contains(Space(1)) Then
                strCommandLine = strCommandLine & Chr(34) & strPart & Chr(34) & Space(1)
            Else
                strCommandLine = strCommandLine & strPart & Space(1)
            End If
        Next
        strCommandLine = Trim(strCommandLine)
        D.FileLog("FIADDUDP.log", "Command Prompt=" & strCommandLine)

        ' Switches are found by plain substring search anywhere in the rebuilt line, in any order.
        minimalMode = InStr(strCommandLine, "/p") <> 0
        silentMode = InStr(strCommandLine, "/s") <> 0
        relaunchProgram = InStr(strCommandLine, "/r") <> 0
        intCDOffset = InStr(strCommandLine, "/d")
        If intCDOffset Then
            ' Skips the two switch characters and one space, then takes seven characters: for /d
            ' abc1234 /s InStr gives 1, so Mid starts at 4 and returns abc1234.
            whichDir = Trim$(Mid$(strCommandLine, intCDOffset + 3, 7))
        End If

        ' Silent mode wins over /p when both are given; the running program is closed before the
        ' update, and End terminates the updater without showing a form.
        If silentMode Then
            CloseProcess(C.IADDRESS_EXE)
            frmMain.RunUpdate()
            If relaunchProgram Then launchiAddress()
            End
        ElseIf minimalMode Then
            CloseProcess(C.IADDRESS_EXE)
            frmMain.Visible = True
            frmMain.Show()
            frmMain.Activate()
            ' Triggers the update as if the button were clicked, after the form has been made
            ' visible and active.
            frmMain.CmdUpdate_Click(Nothing, New System.EventArgs)
            If relaunchProgram Then launchiAddress()
            End
        Else
            ' Without /s or /p the user drives the update through the modal dialog, and Main
            ' returns when it closes.
            frmMain.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Keeps only the file-name part from SeparatePathAndFileName and discards the path.
    ''' </summary>
    Public Function BaseName(ByRef sPathAndFile As String) As String
        BaseName = ""
        SeparatePathAndFileName(sPathAndFile, , BaseName)
    End Function

    Public Sub SeparatePathAndFileName(ByRef FullPath As String, Optional ByRef path As String = "", Optional ByRef filename As String = "")

        Dim LastSeparator As Integer
        Dim NextLastSeparator As Integer
        Dim zeroBasedPosition As Boolean

        ' InStrRev gives a 1-based position, or 0 when there is no separator.
        LastSeparator = InStrRev(FullPath, System.IO.Path.DirectorySeparatorChar, , CompareMethod.Binary)
        NextLastSeparator = InStrRev(FullPath, System.IO.Path.DirectorySeparatorChar, , CompareMethod.Binary)
        If NextLastSeparator > LastSeparator Then LastSeparator = NextLastSeparator

        ' LastIndexOf is 0-based; when its value is used, zeroBasedPosition records that the Left
        ' length below needs no adjustment.
        NextLastSeparator = FullPath.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
        If NextLastSeparator > LastSeparator Then LastSeparator = NextLastSeparator : zeroBasedPosition = True

        ' A bare file name gets the current directory as its path.
        If LastSeparator = 0 Then
            path = CurDir()
            filename = FullPath
        Else
            If zeroBasedPosition Then
                path = Microsoft.VisualBasic.Left$(FullPath, LastSeparator)
            Else
                ' Drops the separator itself: for C:\dir\file.txt the separator is at 7, so path
                ' is C:\dir and filename is file.txt.
                path = Microsoft.VisualBasic.Left$(FullPath, LastSeparator - 1)
            End If
            filename = Mid$(FullPath, LastSeparator + 1)

        End If

    End Sub

    ''' <summary>
    ''' Trims the string, then removes one pair of double quotes only when it both starts and ends
    ''' with one; a quote at just one end is kept.
    ''' </summary>
    Public Function StrUnQuoteString(ByVal strQuotedString As String)
        strQuotedString = Trim$(strQuotedString)

        If Mid$(strQuotedString, 1, 1) = gstrQUOTE Then
            If Right$(strQuotedString, 1) = gstrQUOTE Then
                strQuotedString = Mid$(strQuotedString, 2, Len(strQuotedString) - 2)
            End If
        End If

        StrUnQuoteString = strQuotedString

    End Function

    ''' <summary>
    ''' Launches CommandLine and returns the new process handle, or 0 when CreateProcessA fails and
    ''' leaves the structure zeroed; the caller owns the returned handle.
    ''' </summary>
    Public Function StartProcess(ByRef CommandLine As String, Optional ByRef Hide As Boolean = False) As Integer

        Dim stuStartInfo As STARTUPINFO
        Dim stuProcessInfo As PROCESS_INFORMATION

        stuStartInfo.CB = Len(stuStartInfo)
        If Hide Then
            ' STARTF_USESHOWWINDOW together with SW_HIDE starts the program hidden.
            stuStartInfo.dwFlags = 1
            stuStartInfo.wShowWindow = 0
        End If

        ' With no application name, the executable comes from the first token of CommandLine; the
        ' child inherits this process's inheritable handles.
        CreateProcessA(0, CommandLine, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, 0, stuStartInfo, stuProcessInfo)
        ' The thread handle is not needed, so it is closed at once.
        If stuProcessInfo.hThread <> 0 Then CloseHandle(stuProcessInfo.hThread)

        Return stuProcessInfo.hProcess

    End Function

    Private gISIDE As Boolean
    ''' <summary>
    ''' Reports the flag that only CheckIDE sets; otherwise it stays False.
    ''' </summary>
    Function IsIDE() As Boolean

        IsIDE = False
        If gISIDE Then IsIDE = True

    End Function

    Private Function CheckIDE() As Boolean
        gISIDE = True
        Return True
    End Function

End Module
End Namespace
