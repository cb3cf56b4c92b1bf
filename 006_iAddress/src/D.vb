' Provides static file logging in which each message becomes one appended line under the
' iAddressLog folder of the user's temp directory. Every line is prefixed with the managed thread
' id and the local timestamp. The exception overloads build their text and route through the
' single writing overload. DebugLog discards its input.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Web
Imports AddressMiner.StringHandler
Imports System.Data.SqlClient

Public Class D


    Public Shared ReadOnly LOG_FILE_GENERIC As String = "Generic.log"
    Public Shared ReadOnly LOG_FILE_STOPWATCH As String = "StopWatch.log"
    Public Shared ReadOnly LOG_FILE_CORRECTION As String = "Correction.log"
    Public Shared ReadOnly LOG_FILE_WEB As String = "Web.log"
    Public Shared ReadOnly LOG_FILE_Export As String = "Export.log"
    Public Shared ReadOnly LOG_FILE_IMPORT_SETTINGS As String = "ImportSettings.log"
    Public Shared ReadOnly LOG_FILE_BATCH As String = "Batch.log"
    Private Shared ReadOnly logLock As New Object()

    Public Shared Sub FileLog(filename As String, message As String)
        ' Any failure, such as a file held open elsewhere, is swallowed so that logging never
        ' throws to the caller.
        Try
            ' Writing is skipped only when C is set, C.isProduction is True and C.LOG_MODE is
            ' False. When C is Nothing, messages are always written.
            If C IsNot Nothing AndAlso C.isProduction AndAlso C.LOG_MODE = False Then Exit Sub
            If String.IsNullOrWhiteSpace(filename) Then
                filename = Application.ProductName & ".log"
            End If
            Dim logPath As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "iAddressLog")
            If Not Directory.Exists(logPath) Then
                Directory.CreateDirectory(logPath)
            End If
            Dim fullFileName As String = logPath & System.IO.Path.DirectorySeparatorChar & filename
            ' The lock serializes writers within this process, so lines from concurrent threads
            ' neither interleave nor collide when the file is opened.
            SyncLock logLock
                Using writer As New StreamWriter(File.Open(fullFileName, FileMode.Append))
                    writer.WriteLine($"{Thread.CurrentThread.ManagedThreadId}: [{DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")}] {message}")
                End Using
            End SyncLock
        Catch ex As Exception

        End Try
    End Sub


    Public Shared Sub FileLog(filename As String, e As Exception)
        FileLog(filename, "Exception Thrown:" & e.ToString())
    End Sub
     Public Shared Sub FileLog(filename As String, e As Exception, CustomMessage As String)
        FileLog(filename, "Message:" & CustomMessage & Environment.NewLine & "Exception Thrown: " & e.ToString())

    End Sub


    Public Shared Sub DebugLog(message As String)
    End Sub

End Class
