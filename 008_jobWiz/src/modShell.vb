' Starts external programs and blocks until they end, either through the shell with the "runas"
' verb or through the .NET Process class. ShellAndWaitAdmin fills a SHELLEXECUTEINFO, asks
' ShellExecuteEx to hand back the new process handle, then waits on that handle with no time limit
' and closes it. A launch failure there is shown in a message box rather than thrown.
' ShellAndWaitDOTNET redirects both output streams and drains them asynchronously while
' WaitForExit blocks.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports System.IO

Module modShell
	Public Const SYNCHRONIZE As Integer = &H100000
	''' <summary>
	''' The hex literal is Integer -1, which WaitForSingleObject takes as no timeout.
	''' </summary>
	Public Const INFINITE As Integer = &HFFFFFFFF

    'Open process
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessID As Integer) As Integer
	'Wait N milliseconds before program continues
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
	'Close process
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    'shell function
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal HWND As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

	Enum EShellShowConstants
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
	Private Const SEE_MASK_INVOKEIDLIST As Integer = 12
	Private Const SEE_MASK_NOCLOSEPROCESS As Integer = &H40
	Private Const SEE_MASK_FLAG_NO_UI As Integer = &H400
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
    'ShellExecuteEx function
    Private Declare Function ShellExecuteEx Lib "shell32" Alias "ShellExecuteExA" (ByRef SEI As SHELLEXECUTEINFO) As Integer
    'Get exit code from process
    Private Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer

    Private Const TESTWRITEFILE = "junktest.exe"

    ''' <summary>
    ''' Execute app and wait for return.
    ''' </summary>
    ''' <param name="prog_path">App path.</param>
    ''' <param name="program_name">Name of App executable.</param>
    ''' <param name="args">Command line args.</param>
    Public Sub ShellAndWaitAdmin(ByVal prog_path As String, ByVal program_name As String, ByVal args As String, ByVal HWND As Integer)
        Dim shl As SHELLEXECUTEINFO
        shl = New SHELLEXECUTEINFO
        ' cbSize must hold the structure size or ShellExecuteEx rejects the call.
        shl.cbSize = Len(shl)
        ' NOCLOSEPROCESS makes the call fill hProcess for the wait below. FLAG_NO_UI keeps the
        ' shell from showing its own error dialogs, so failures reach ErrorHandler instead.
        shl.fMask = (SEE_MASK_FLAG_NO_UI Or SEE_MASK_NOCLOSEPROCESS)
        shl.HWND = HWND
        shl.lpVerb = "runas"
        shl.lpFile = program_name
        shl.lpParameters = args
        shl.lpDirectory = prog_path
        shl.nShow = 0
        shl.hInstApp = 0
        shl.lpIDList = 0
        shl.hProcess = 0

        On Error GoTo ErrorHandler
        ' A zero return means failure. The Win32 error code is turned into readable text and
        ' raised, jumping to ErrorHandler.
        If ShellExecuteEx(shl) = 0 Then Err.Raise(vbObjectError + Err.LastDllError, , New System.ComponentModel.Win32Exception(Err.LastDllError).Message)
        ' Error trapping is switched off after the launch, so problems while waiting are not
        ' reported through the message box.
        On Error GoTo 0
        Application.DoEvents()
        ' hProcess can stay 0 when no process handle is returned; the wait and close are then
        ' skipped.
        If shl.hProcess Then
            ' Blocks the calling thread until the program exits; the DoEvents just before lets
            ' pending window messages run once.
            WaitForSingleObject(shl.hProcess, INFINITE)
            CloseHandle(shl.hProcess)
        End If

        Exit Sub

ErrorHandler:
        MsgBox(Lt("Error starting task ") & program_name & Environment.NewLine & Err.Description, vbOKOnly + vbExclamation, Lt("Error"))
    End Sub

    Public Sub ShellAndWaitDOTNET(ByVal program_name As String, ByVal args As String, ByVal windowStyle As System.Diagnostics.ProcessWindowStyle)
        Dim processStartInfo As New ProcessStartInfo(program_name)
        With processStartInfo
            .RedirectStandardError = True
            .RedirectStandardOutput = True
            .CreateNoWindow = False
            .WindowStyle = windowStyle
            ' Must be False for the stream redirection set above to be allowed.
            .UseShellExecute = False
            .Arguments = args
        End With
        Using myProcess As Process = Process.Start(processStartInfo)
            ' No handlers are attached, so output is discarded. Reading both streams keeps the
            ' pipes drained so the child cannot stall on a full buffer.
            myProcess.BeginOutputReadLine()
            myProcess.BeginErrorReadLine()
            myProcess.WaitForExit()
        End Using
    End Sub

End Module
