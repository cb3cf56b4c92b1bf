''' <summary>
''' Tracks progress through a job of known size and reports it through events rather than drawing
''' anything itself. pBarSet must run first to reset the counters and clocks. pBarUpdate then counts
''' each record as fixed or not and raises RaiseProgress with the percentage, rate and time left.
''' DoReport logs the final totals through LogAdd and RaiseLogAdd.
''' </summary>
Class pBar
    Private pBarTask As String
    Private pBarStartTime As Date, pBarLastUpdate As Date
    Public timeElapsed As Integer
    Public timeEstimated As Integer
    Private trackCorrect As Integer
    Private trackUncorrect As Integer
    Private trackTotal As Integer
    Private prMaxVal As Integer
    Private prMinVal As Integer
    Private curVal As Integer
    Public pBarLabel
    Public Event RaiseProgress(ByVal SecondsLeft As Integer, ByVal percent As Double, ByVal RecPerSec As Integer, ByVal RPos As Integer, ByVal status As String)
    Public Event RaiseLogAdd(ByVal str As String)
    Public Event RaiseJobInfo(ByVal jobName As String, ByVal recordCount As Integer)
    Sub pBarSetJobInfo(ByVal jobName As String, ByVal recordCount As Integer)
        RaiseEvent RaiseJobInfo(jobName, recordCount)
    End Sub
    ''' <summary>
    ''' A maxVal of 0 becomes 1, so the percentage and time-left divisions never divide by zero.
    ''' </summary>
    Sub pBarSet(ByVal minVal As Short, ByVal maxVal As Integer)
        trackCorrect = 0 : trackUncorrect = 0 : trackTotal = 0 : curVal = 0
        pBarStartTime = Now
        pBarLastUpdate = Now
        prMinVal = minVal
        prMaxVal = IIf(maxVal = 0, 1, maxVal)
        Me.timeElapsed = 0
    End Sub
    Sub pBarUpdate(ByVal correct As Boolean)
        Dim tempCorrect As Short, updatePerc As Double, prText As String, dispTime As Date
        curVal = curVal + 1
        If correct = True Then trackCorrect = trackCorrect + 1 Else trackUncorrect = trackUncorrect + 1
        trackTotal = trackTotal + 1
        dispTime = Now
        Dim elapsedTime As Short, secPerRecord As Double, timeLeft As Double
        ' Records are always counted, but the event waits until DateDiff sees a second boundary
        ' since pBarLastUpdate. Because pBarSet sets that together with pBarStartTime, elapsedTime
        ' is then at least 1, keeping the rate division finite.
        If DateDiff(DateInterval.Second, pBarLastUpdate, Now) < 1 Then Exit Sub
        ' Storing the rounded percentage in a Short drops the decimals: 2 of 3 gives 66.67, stored
        ' as 67.
        tempCorrect = Math.Round(trackCorrect / trackTotal * 100, 2)
        updatePerc = curVal / prMaxVal * 100
        prText = "  " & Lt("Correct Records") & ": " & trackCorrect & "/" & trackTotal & " (" & tempCorrect & "%) " & Lt("of") & " " & job.recordCount
        elapsedTime = DateDiff(DateInterval.Second, pBarStartTime, dispTime)
        secPerRecord = elapsedTime / curVal
        ' Example: 10 seconds for 50 of 200 records gives 0.2 seconds per record and 30 seconds
        ' left.
        timeLeft = Math.Round(secPerRecord * prMaxVal - secPerRecord * curVal, 2)
        'please do not change!!!!!!

        'call progress bar update event
        RaiseEvent RaiseProgress(timeLeft, updatePerc, trackTotal / elapsedTime, trackTotal, prText)
    End Sub
    Sub LogAdd(Optional ByRef logContent As String = "")
        RaiseEvent RaiseLogAdd(logContent)
    End Sub
    Sub DoReport(ByVal taskType As String, ByVal taskname As String, ByVal taskpath As String, ByVal recordCount As Integer)
        ' Totals come from the counters that pBarUpdate maintains. The unfixed share is 100 minus
        ' the rounded fixed share, so the two always add to 100.
        Dim tempCorrect As Short : tempCorrect = Math.Round(trackCorrect / trackTotal * 100, 2)
        LogAdd(taskname & Lt("Complete"))
        LogAdd(SpacePad(Lt("Fixed:"), 17) & trackCorrect & " (" & tempCorrect & "%)")
        LogAdd(SpacePad(Lt("Unfixed:"), 17) & trackUncorrect & " (" & 100 - tempCorrect & "%)")
        LogAdd(Lt("Processed") & " " & trackTotal & "/" & (recordCount) & "(" & Math.Round(trackTotal / recordCount * 100, 2) & "%) " & Lt("records") & ".")
    End Sub
End Class
