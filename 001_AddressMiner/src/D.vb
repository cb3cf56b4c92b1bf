' Appends timestamped lines to named log files in an iAddressLog folder under the user's temp
' directory. The message-based FileLog does all the writing, and the two exception overloads turn
' an exception into a message and pass it on. A shared lock keeps threads from writing at once,
' and errors inside the writing overload are swallowed rather than raised to callers.
Imports System.IO

Public Class D
    Public Shared ReadOnly LOG_FILE_GENERIC As String = "Generic.log"
    Public Shared ReadOnly LOG_FILE_STOPWATCH As String = "StopWatch.log"
    Public Shared ReadOnly LOG_FILE_CORRECTION As String = "Correction.log"
    Public Shared ReadOnly LOG_FILE_WEB As String = "Web.log"
    Public Shared ReadOnly LOG_FILE_Export As String = "Export.log"
    Public Shared ReadOnly LOG_FILE_IMPORT_SETTINGS As String = "ImportSettings.log"
    Public Shared ReadOnly LOG_FILE_BATCH As String = "Batch.log"
    ''' <summary>
    ''' Held around the open-append-close step, so lines from threads in this process do not mix
    ''' within one file.
    ''' </summary>
    Private Shared ReadOnly logLock As New Object()
    Public Shared Sub FileLog(ByVal filename As String, ByVal message As String)
        Try
            ' Nothing is written only when C is set, C.isProduction is true and C.LOG_MODE is
            ' false; in every other case the line is logged.
            If Not C Is Nothing Then
                If C.isProduction Then
                    If Not C.LOG_MODE Then
                        Exit Sub
                    End If
                End If
            End If
            ' A Nothing or blank filename falls back to the product name, so product X writes to
            ' "X.log".
            If String.IsNullOrWhiteSpace(filename) Then filename = Application.ProductName + ".log"
            If filename.EndsWith("LT.log") Then
            End If
            Dim directory2 As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "iAddressLog")
            If Not Directory.Exists(directory2) Then
                Directory.CreateDirectory(directory2)
            End If
            ' The filename is joined as given, so a name holding separators points into a
            ' subfolder that must already exist, or the write fails silently.
            Dim filepath = directory2 + Path.DirectorySeparatorChar + filename
            ' FileMode.Append creates a missing file and writes at its end. Any failure, such as
            ' an unwritable folder, is swallowed below and the line is lost.
            SyncLock logLock
                Using writer As StreamWriter = New StreamWriter(File.Open(filepath, FileMode.Append))
                    ' Each line reads "<thread id>: [yyyy-MM-dd HH:mm:ss] message" in local time.
                    writer.WriteLine(Threading.Thread.CurrentThread.ManagedThreadId & ": [" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "] " & message)
                End Using
            End SyncLock
        Catch ex As Exception
            'Swallow exception.
        End Try
    End Sub
    Public Shared Sub FileLog(ByVal filename As String, ByVal e As Exception)
        ' e must not be Nothing, because it is read here outside any Try.
        FileLog(filename, "Exception Thrown:" & e.ToString())
    End Sub
    Public Shared Sub FileLog(filename As String, e As Exception, CustomMessage As String)
        ' The custom message comes first after a "Message:" prefix, then a newline and the
        ' exception text.
        FileLog(filename, "Message:" & CustomMessage & Environment.NewLine & "Exception Thrown: " & e.ToString())
    End Sub
    Public Shared Sub DebugLog(ByVal message As String)
    End Sub
End Class
