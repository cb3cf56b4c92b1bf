' Starts external programs and blocks until they exit. ShellAndWaitAdmin uses ShellExecuteEx with
' the runas verb to start a hidden, elevated process. It keeps the process handle, waits on it
' with no timeout and then closes it; a failed launch is shown in a message box.
' ShellAndWaitDOTNET starts a program through System.Diagnostics.Process with both output streams
' redirected and waits for it to finish.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Module modShell

    Public Const INFINITE = 65535
    Public Const SYNCHRONIZE = 1048576
    Private Const TESTWRITEFILE = "junktest.exe"
    ''' <summary>
    ''' Field order and types follow the Win32 SHELLEXECUTEINFO layout that ShellExecuteEx reads, so
    ''' the fields must not be reordered.
    ''' </summary>
    Public Structure SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public HWND As Integer
        Public lpVerb As String
        Public lpFile As String
        Public lpParameters As String
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As Integer
        Public lpIDList As Integer
        Public lpClass As String
        Public hkeyClass As Integer
        Public dwHotKey As Integer
        Public hIcon As Integer
        Public hProcess As Integer
    End Structure

    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessID As Integer) As Integer

    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Standard ShowWindow codes; some names share a value, such as SW_MAXIMIZE and
    ''' SW_SHOWMAXIMIZED at 3.
    ''' </summary>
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

    Private Const SEE_MASK_INVOKEIDLIST As Integer = 12
    Private Const SEE_MASK_NOCLOSEPROCESS As Integer = &H40
    Private Const SEE_MASK_FLAG_NO_UI As Integer = &H400

    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal HWND As Integer, _
                                                                                    ByVal lpOperation As String, _
                                                                                    ByVal lpFile As String, _
                                                                                    ByVal lpParameters As String, _
                                                                                    ByVal lpDirectory As String, _
                                                                                    ByVal nShowCmd As Integer) As Integer

    Private Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, _
                                                                ByRef lpExitCode As Integer) As Integer

    Private Declare Function ShellExecuteEx Lib "shell32" Alias "ShellExecuteExA" (ByRef SEI As SHELLEXECUTEINFO) As Integer

    Public Sub ShellAndWaitAdmin(ByVal prog_path As String, ByVal program_name As String, ByVal args As String, ByVal HWND As Object)
        ' These local constants shadow the module ones; &HFFFFFFFF is Integer -1, which
        ' WaitForSingleObject reads as no timeout.
        Const INFINITE = &HFFFFFFFF
        Const SYNCHRONIZE = 1048576
        Dim SEI As SHELLEXECUTEINFO = Nothing
        ' ShellExecuteEx uses cbSize to learn the size of the structure it was given.
        SEI.cbSize = Len(SEI)
        ' NOCLOSEPROCESS makes the call return the new process handle in hProcess, which the wait
        ' below needs; FLAG_NO_UI stops the shell from showing its own error dialogs and leaves
        ' errors to the handler.
        SEI.fMask = SEE_MASK_INVOKEIDLIST Or SEE_MASK_NOCLOSEPROCESS Or SEE_MASK_FLAG_NO_UI
        SEI.HWND = HWND

        ' The "runas" verb requests elevation. If the user declines, the call fails, the error is
        ' shown and the sub returns without waiting.
        SEI.lpVerb = "runas"

        ' Set the file and any parameters.
        SEI.lpFile = program_name
        SEI.lpParameters = args

        ' Set the initial directory.
        SEI.lpDirectory = prog_path

        ' nShow is the nCmdShow value.
        SEI.nShow = 0 '-For No Visibility -

        ' Clear.
        SEI.hInstApp = 0
        SEI.lpIDList = 0

        ' Invoke ShellExecuteEx.
        SEI.hProcess = 0
        ' This handler covers only the call itself. An API failure returns zero, which is
        ' raised here so that the handler reports it.
        On Error GoTo BADFILE
        If ShellExecuteEx(SEI) = 0 Then Err.Raise(vbObjectError + Err.LastDllError, , New System.ComponentModel.Win32Exception(Err.LastDllError).Message)
        On Error GoTo 0
        ' Lets the window process its pending messages once before the blocking wait.
        System.Windows.Forms.Application.DoEvents()

        ' Wait for the process to set hProcess.
        If SEI.hProcess = 0 Then Exit Sub

        ' Wait for the program to terminate.
        WaitForSingleObject(SEI.hProcess, INFINITE)

        ' Close the process handle.
        CloseHandle(SEI.hProcess)
        Exit Sub
BADFILE:
        ' Err.Description holds either the Win32 message text raised above or the runtime error
        ' text.
        MsgBox("Error starting task " & program_name & vbCrLf & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Lt("Error"))
    End Sub

    Public Sub ShellAndWaitDOTNET(ByVal program_name As String, ByVal args As String, ByVal windowStyle As ProcessWindowStyle)
        Dim cmdProcess As New ProcessStartInfo(program_name)
        Dim p As Process

        ' Redirection only works with UseShellExecute set to False, which is done below.
        cmdProcess.RedirectStandardError = True
        cmdProcess.RedirectStandardOutput = True
        cmdProcess.CreateNoWindow = False
        cmdProcess.WindowStyle = windowStyle
        cmdProcess.UseShellExecute = False
        cmdProcess.Arguments = args

        p = Process.Start(cmdProcess)
        Try
            ' Both streams are read asynchronously so the child cannot block on a full pipe while
            ' WaitForExit waits; no DataReceived handlers are attached here, so the text is
            ' discarded.
            p.BeginOutputReadLine()
            p.BeginErrorReadLine()
            p.WaitForExit()
        Finally
            ' Dispose runs even if reading or waiting throws.
            p.Dispose()
        End Try
    End Sub
End Module
