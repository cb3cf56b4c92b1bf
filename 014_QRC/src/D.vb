' Appends timestamped lines, each tagged with a thread id, to named log files in a folder under
' the temp directory. The exception overloads build their text and pass it to the message
' overload, which does all file work under one shared lock.
Imports System.IO
Imports System.Threading

Public Class D
    Public Shared ReadOnly LOG_FILE_GENERIC As String = "Generic.log"
    Public Shared ReadOnly LOG_FILE_STOPWATCH As String = "StopWatch.log"
    Public Shared ReadOnly LOG_FILE_CORRECTION As String = "Correction.log"
    Public Shared ReadOnly LOG_FILE_WEB As String = "Web.log"
    Public Shared ReadOnly LOG_FILE_Export As String = "Export.log"
    Public Shared ReadOnly LOG_FILE_IMPORT_SETTINGS As String = "ImportSettings.log"
    Public Shared ReadOnly LOG_FILE_BATCH As String = "Batch.log"
    ''' <summary>
    ''' Shared by all callers, so appends from different threads never run at the same time.
    ''' </summary>
    Private Shared ReadOnly logLock As New Object()

    Public Shared Sub FileLog(filename As String, message As String)
        ' Any failure, such as in folder creation or opening the file, is swallowed, so logging
        ' never throws to callers.
        Try
            ' Logging is skipped in production unless LOG_MODE is set; if modCustom.C is Nothing,
            ' logging goes ahead.
            If (modCustom.C IsNot Nothing AndAlso modCustom.C.isProduction() AndAlso Not modCustom.C.LOG_MODE) Then
                Return
            End If
            If String.IsNullOrWhiteSpace(filename) Then
                filename = Application.ProductName & ".log"
            End If
            Dim dir As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "iAddressLog")
            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If
            Dim logPath As String = dir & Path.DirectorySeparatorChar & filename
            SyncLock logLock
                ' Append mode creates a missing file, and disposing the writer closes it after
                ' each line.
                Using writer As New StreamWriter(File.Open(logPath, FileMode.Append))
                    writer.WriteLine("" & Thread.CurrentThread.ManagedThreadId & ": [" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "] " & message)
                End Using
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub FileLog(filename As String, e As Exception)
        FileLog(filename, "Exception Thrown:" & e.ToString())
    End Sub

    Public Shared Sub FileLog(filename As String, e As Exception, CustomMessage As String)
        ' The newline splits this entry, so only its first line gets the thread and timestamp
        ' prefix.
        FileLog(filename, "Message:" & CustomMessage & Environment.NewLine & "Exception Thrown: " & e.ToString())
    End Sub

    Public Shared Sub DebugLog(message As String)
    End Sub

End Class
