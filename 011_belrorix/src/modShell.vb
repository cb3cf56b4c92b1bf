' Launches external programs through the Windows shell, either without waiting or blocking until
' the child process ends, and asks for elevation unless the system is reported as Windows XP. The
' two CheckPerms entry points normalize the folder, pick the verb by Windows version, and hand off
' to ShellExecute, ShellAndWait or ShellAndWaitAdmin. ShellAndWait turns the process ID from Shell
' into a handle, while ShellAndWaitAdmin gets its handle straight from ShellExecuteEx. Both wait
' with no timeout and then close the handle. Launch errors go to a message box whose text passes
' through lt.
Option Strict Off
Option Explicit On
Module modShell
    Public Const SYNCHRONIZE As Integer = &H100000
    Public Const PROCESS_QUERY_INFORMATION As Integer = &H400
    ''' <summary>
    ''' As a signed Integer this is -1, which WaitForSingleObject treats as no timeout.
    ''' </summary>
    Public Const INFINITE As Integer = &HFFFFFFFF
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessID As Integer) As Integer
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Public Enum EShellShowConstants
        SW_HIDE = 0
        SW_MAXIMIZE = 3
        SW_MINIMIZE = 6
        SW_SHOWMAXIMIZED = 3
        SW_SHOWMINIMIZED = 2
        SW_SHOWNORMAL = 1
        SW_SHOWNOACTIVATE = 4
        SW_SHOWNA = 8
        SW_SHOWMINNOACTIVE = 7
        SW_SHOWDEFAULT = 10
        SW_RESTORE = 9
        SW_SHOW = 5
    End Enum
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal HWND As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Const SEE_MASK_INVOKEIDLIST As Integer = &HC
    ''' <summary>
    ''' Makes ShellExecuteEx fill hProcess so the launched process can be waited on; that handle
    ''' must then be closed by the caller.
    ''' </summary>
    Private Const SEE_MASK_NOCLOSEPROCESS As Integer = &H40
    ''' <summary>
    ''' Stops the shell from showing its own error dialogs.
    ''' </summary>
    Private Const SEE_MASK_FLAG_NO_UI As Integer = &H400
    Private Const TESTWRITEFILE As String = "junktest.exe"
    ''' <summary>
    ''' Passed ByRef to ShellExecuteExA, so hProcess can be read back after the call.
    ''' </summary>
    Public Structure SHELLEXECUTEINFO
        Dim cbSize As Integer
        Dim fMask As Integer
        Dim HWND As Integer
        Dim lpVerb As String
        Dim lpFile As String
        Dim lpParameters As String
        Dim lpDirectory As String
        Dim nShow As Integer
        Dim hInstApp As Integer
        Dim lpIDList As Integer
        Dim lpClass As String
        Dim hkeyClass As Integer
        Dim dwHotKey As Integer
        Dim hIcon As Integer
        Dim hProcess As Integer
    End Structure
    Private Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
    Private Declare Function ShellExecuteEx Lib "shell32" Alias "ShellExecuteExA" (ByRef SEI As SHELLEXECUTEINFO) As Integer
    Public Sub ShellExCheckPerms(ByRef runpath As String, ByRef runProgram As String, ByRef runParameters As String)
        Dim RunPathL As String
        Dim RunCommand As String
        Dim ret As Integer
        ' Appending a backslash and then collapsing doubled ones leaves one trailing separator,
        ' e.g. "C:\Tools" and "C:\Tools\" both become "C:\Tools\"; the second pass and LCase then
        ' give "c:\tools\".
        RunPathL = Replace(runpath & "\", "\\", "\")
        RunPathL = LCase(Replace(RunPathL, "\\", "\"))
        ' The quotes keep a path that contains spaces together as one token.
        RunCommand = """" & RunPathL & runProgram & """"
        ' On XP the plain "open" verb is used; elsewhere "runas" asks Windows to start the program
        ' with elevated rights.
        If GetWindowsVersion = tWindowsVersion.OSVersionWindowsXP Then
            ret = ShellExecute(0, "open", RunCommand, Trim(runParameters), vbNullString, EShellShowConstants.SW_SHOWNORMAL)
        Else
            ret = ShellExecute(0, "runas", RunCommand, Trim(runParameters), vbNullString, EShellShowConstants.SW_SHOWNORMAL)
        End If
    End Sub
    Public Sub ShellExAndWaitCheckPerms(ByRef HWND As Integer, ByRef runpath As String, ByRef runProgram As String, ByRef runParameters As String)
        Dim RunPathL As String
        Dim RunCommand As String
        Dim ret As Integer
        RunPathL = Replace(runpath & "\", "\\", "\")
        RunPathL = LCase(Replace(RunPathL, "\\", "\"))
        RunCommand = """" & RunPathL & runProgram & """"
        If GetWindowsVersion = tWindowsVersion.OSVersionWindowsXP Then
            ShellAndWait(RunCommand & " " & Trim(runParameters), EShellShowConstants.SW_SHOWNORMAL)
        Else
            ' Makes sure the child gets the /admin switch exactly once, e.g. "-q" becomes "-q
            ' /admin"; the InStr test is case-sensitive.
            If InStr(Trim(runParameters), "/admin") = 0 Then
                ' Receives the raw runpath, not the normalized lowercase form, as its working
                ' directory.
                ShellAndWaitAdmin(runpath, runProgram, Trim(runParameters) & " /admin", HWND)
            Else
                ShellAndWaitAdmin(runpath, runProgram, Trim(runParameters), HWND)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Starts program_name from prog_path with the runas verb and a hidden window (nShow 0), then
    ''' blocks until it exits; if ShellExecuteEx supplies no process handle, it returns without
    ''' waiting.
    ''' </summary>
    Public Sub ShellAndWaitAdmin(ByVal prog_path As String, ByVal program_name As String, ByVal args As String, ByVal HWND As Object)
        Dim proc As Integer
        Dim proghandle As Integer
        Dim SEI As SHELLEXECUTEINFO
        SEI = New SHELLEXECUTEINFO
        SEI.cbSize = Len(SEI)
        SEI.fMask = SEE_MASK_FLAG_NO_UI + SEE_MASK_NOCLOSEPROCESS
        SEI.HWND = HWND
        SEI.lpVerb = "runas"
        SEI.lpFile = program_name
        SEI.lpParameters = args
        SEI.lpDirectory = prog_path
        SEI.nShow = 0
        SEI.hInstApp = 0
        SEI.lpIDList = 0
        SEI.hProcess = 0
        ' Only an exception raised by ShellExecuteEx itself reaches the message box; a failure
        ' reported through its return value does not.
        On Error GoTo ShellAndWaitAdminError
        proc = ShellExecuteEx(SEI)
        On Error GoTo 0
        ' Lets the UI handle pending messages once before the thread blocks in the wait.
        System.Windows.Forms.Application.DoEvents()
        proghandle = SEI.hProcess
        If proghandle Then
            WaitForSingleObject(proghandle, INFINITE)
            CloseHandle(proghandle)
        End If
        Exit Sub
ShellAndWaitAdminError:
        MsgBox(
                lt("Error starting task ") & program_name & System.Environment.NewLine & Err.Description,
            MsgBoxStyle.Exclamation, lt("Error"))
    End Sub
    ''' <summary>
    ''' Runs a full command line through Shell, waits for that process to end and returns its exit
    ''' code; Status stays 0 if OpenProcess gives no handle.
    ''' </summary>
    Public Function ShellAndWait(ByVal program_name As String, ByVal window_style As AppWinStyle)
        Dim ret As Object
        Dim proc As Integer
        Dim proghandle As Integer
        Dim Status As Integer
        On Error GoTo ShellAndWaitError
        proc = Shell(program_name, window_style)
        On Error GoTo 0
        System.Windows.Forms.Application.DoEvents()
        ' Shell returns a process ID; SYNCHRONIZE allows the wait and PROCESS_QUERY_INFORMATION
        ' allows reading the exit code.
        proghandle = OpenProcess(SYNCHRONIZE Or PROCESS_QUERY_INFORMATION, 0, proc)
        If proghandle Then
            WaitForSingleObject(proghandle, INFINITE)
            GetExitCodeProcess(proghandle, Status)
            CloseHandle(proghandle)
        End If
        Return Status

ShellAndWaitError:
        MsgBox(
            lt("Error starting task ") & program_name & System.Environment.NewLine & Err.Description,
            MsgBoxStyle.Exclamation, lt("Error"))
    End Function
End Module
