' Appends timestamped lines to named log files in an iAddressLog folder under the temp directory.
' The exception overloads build message text and pass it to the message overload, which does all
' the file work. Writes are serialized by one shared lock, and any failure inside that method is
' caught and dropped.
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
    ''' Shared by every FileLog call, so threads in this process write one line at a time.
    ''' </summary>
    Private Shared ReadOnly logLock As New Object()
    '#################################################################################################################
    Public Shared Sub FileLog(filename As String, message As String)
        Try
            ' Skips writing when C is not Nothing, C.isProduction() is true and C.LOG_MODE is
            ' false.
            If Not C Is Nothing AndAlso C.isProduction() AndAlso Not C.LOG_MODE Then Exit Sub
            ' An empty or whitespace name falls back to the product name plus ".log".
            If String.IsNullOrWhiteSpace(filename) Then
                filename = System.Windows.Forms.Application.ProductName & ".log"
            End If

            If filename.EndsWith("LT.log") Then

            End If

            Dim folder As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "iAddressLog")
            If Not Directory.Exists(folder) Then
                Directory.CreateDirectory(folder)
            End If
            Dim logPath As String = folder & IO.Path.DirectorySeparatorChar & filename
            SyncLock logLock
                ' Append mode creates the file if it is missing and writes at its end.
                Using streamWriter As StreamWriter = New StreamWriter(File.Open(logPath, FileMode.Append))
                    ' Each line starts with the thread id, then the bracketed local time, then the
                    ' message.
                    Dim log As String = Threading.Thread.CurrentThread.ManagedThreadId & ": [" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "] " & message
                    streamWriter.WriteLine(log)
                End Using
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Public Shared Sub FileLog(filename As String, e As Exception)
        FileLog(filename, "Exception Thrown:" & e.ToString())
    End Sub
    '-----------------------------------------------------------------------------------------------------
    Public Shared Sub FileLog(filename As String, e As Exception, CustomMessage As String)
        ' The custom message and the exception text go on separate lines of one entry.
        FileLog(filename, "Message:" & CustomMessage & Environment.NewLine & "Exception Thrown: " & e.ToString())
    End Sub
    '####################################################################################################################################################################
    Public Shared Sub DebugLog(message As String)
    End Sub
End Class
