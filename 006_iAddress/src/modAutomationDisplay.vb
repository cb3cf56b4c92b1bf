' modAutomationDisplay: the automation log. LogIt(message, where, clear) writes a line to the
' automation report file (iAddSettings.logfile, which modSAS zips with the job) and/or to the
' automation window's log box (FormAutomation.txtInfo, while an automation runs); StartAutomateLog
' starts a new report, ClearAutomateLogString empties the text kept in memory before the job
' wizard runs.
Imports System.IO
Imports System.Text

''' <summary>Where LogIt writes: the report file, the automation window, or both.</summary>
Public Enum LogType As Short
    systemtext = 0
    screen = 1
    LogType_Both = 2
End Enum

''' <summary>Message kinds as the Mail.dat output names them; each maps onto a LogType destination.</summary>
Public Interface ILogIt
    Enum LogTypes As Short
        Information = LogType.systemtext
        Error_ = LogType.LogType_Both
    End Enum
End Interface

Public Module modAutomationDisplay

    Private ReadOnly automateLog As New StringBuilder
    Private ReadOnly logLock As New Object

    ''' <summary>Starts a new automation report file and empties the log kept in memory.</summary>
    Public Sub StartAutomateLog()
        SyncLock logLock
            automateLog.Clear()
            Try
                File.WriteAllText(iAddSettings.logfile, String.Empty)
            Catch ex As Exception
                D.FileLog(D.LOG_FILE_GENERIC, ex, "StartAutomateLog")
            End Try
        End SyncLock
    End Sub

    Public Sub ClearAutomateLogString()
        SyncLock logLock
            automateLog.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Logs one line. where: 0 the report file, 1 the automation window, 2 both. clear empties the
    ''' automation window's log box first.
    ''' </summary>
    Public Sub LogIt(ByVal message As String, Optional ByVal where As Short = LogType.LogType_Both, Optional ByVal clear As Boolean = False)
        Dim line As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & "  " & message
        SyncLock logLock
            automateLog.AppendLine(line)
            If where <> LogType.screen Then
                Try
                    File.AppendAllText(iAddSettings.logfile, line & Environment.NewLine)
                Catch ex As Exception
                    D.FileLog(D.LOG_FILE_GENERIC, ex, "LogIt")
                End Try
            End If
        End SyncLock
        If where <> LogType.systemtext AndAlso typeAutomate.Automation_ON Then
            Dim frm As FormAutomation = GetFormAutomation()
            If frm.InvokeRequired Then
                frm.BeginInvoke(New Action(Sub() ShowLine(frm, line, clear)))
            Else
                ShowLine(frm, line, clear)
            End If
        End If
    End Sub

    Private Sub ShowLine(ByVal frm As FormAutomation, ByVal line As String, ByVal clear As Boolean)
        If clear Then frm.txtInfo.Clear()
        frm.txtInfo.AppendText(line & Environment.NewLine)
    End Sub

End Module
