Imports System.IO

Public Class D
    ' DEBUG Object
    ' Object to allow for system wide debugging
    ' The idea is that not everything should be logged in the event log and Debug
    ' messages could be too much to handle.  Debug.Log allows for more detailed logging
    ' that can be filtered at a file level.

    ' Log File Naming Conventioins
    ' File Names used for the most popular logs for easy retrieval
    Public Shared ReadOnly LOG_FILE_GENERIC As String = "Generic.log"
    Public Shared ReadOnly LOG_FILE_STOPWATCH As String = "StopWatch.log"
    Public Shared ReadOnly LOG_FILE_CORRECTION As String = "Correction.log"
    Public Shared ReadOnly LOG_FILE_WEB As String = "Web.log"
    Public Shared ReadOnly LOG_FILE_Export As String = "Export.log"
    Public Shared ReadOnly LOG_FILE_IMPORT_SETTINGS As String = "ImportSettings.log"
    Public Shared ReadOnly LOG_FILE_BATCH As String = "Batch.log"
    Private Shared ReadOnly logLock As New Object()

    REM Cross System Debug Log File

    Public Shared Sub FileLog(filename As String, message As String)
        ' Any failure while checking mode, creating the folder or writing is caught and ignored,
        ' so this overload does not throw to the caller.
        Try
            ' When modCustom.C is Nothing, the production check is skipped and the message is
            ' always written.
            If modCustom.C IsNot Nothing Then
                If (modCustom.C.isProduction() AndAlso modCustom.C.LOG_MODE = False) Then Exit Sub
            End If
            ' A null or blank filename falls back to the product name plus ".log".
            If String.IsNullOrWhiteSpace(filename) Then filename = Application.ProductName & ".log"

            If filename.EndsWith("LT.log") Then
            End If

            REM open the log file for every write
            Dim dirname = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.Temp, "iAddressLog")
            If Not Directory.Exists(dirname) Then
                Directory.CreateDirectory(dirname)
            End If
            Dim logPath As String = dirname & Path.DirectorySeparatorChar & filename

            ' Append creates the file when missing; it is reopened and closed on every call, so no
            ' handle stays open between writes.
            SyncLock logLock
                Using writer As StreamWriter = New StreamWriter(File.Open(logPath, FileMode.Append))
                    ' Each line reads "threadId: [yyyy-MM-dd HH:mm:ss] message" in local time, e.g.
                    ' "12: [...] text".
                    writer.WriteLine(Threading.Thread.CurrentThread.ManagedThreadId & ": " & "[" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "] " & message)
                End Using
            End SyncLock

        Catch ex As Exception

        End Try

    End Sub

    Public Shared Sub FileLog(filename As String, e As Exception)
        FileLog(filename, "Exception Thrown:" & e.ToString())
    End Sub

    Public Shared Sub FileLog(filename As String, e As Exception, CustomMessage As String)
        FileLog(filename, "Message:" & CustomMessage & System.Environment.NewLine & "Exception Thrown: " & e.ToString())
    End Sub

    Public Shared Sub DebugLog(message As String)
        Return

    End Sub

End Class
