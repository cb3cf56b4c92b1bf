' Runs one address-mining job for a caller that supplies a label, a progress bar and a cancel
' button. Run clears old temporary files, builds the shared job and its progress source, and
' checks the license and the settings. It then hands control to the main form, either as a modal
' window or directly with an XML configuration. Progress events from the pBar become a throttled
' status line and bar value in updateBatchStatus, which also pumps the message loop so the cancel
' button can be clicked. Cancel only sets the job's flag, which Run reads once the form is done to
' pick its result string.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<ProgId("ADMMain_NET.ADMMain")>
Public Class ADMMain
    Private licenseVerified As Boolean
    ''' <summary>
    ''' Events raised by this pBar are handled below, and the same instance is given to the job, so
    ''' the job's progress reaches the label passed to Run.
    ''' </summary>
    Private WithEvents pbar_Renamed As pBar
    Public Event UpdateProgress(ByVal SecondsLeft As Integer, ByVal percent As Double, ByVal RecPerSec As Integer, ByVal RPos As Integer, ByVal status As String)
    Public Event LogAdd(ByVal str As String)
    Public Event JobInfo(ByVal jobName As String, ByVal recordCount As Short)

    Dim progBarLabel As Label
    Dim progBar As Object
    Dim cancelButton As Button

    Function VerifyLicense(ByVal newLicenseFile As String) As Boolean
        VerifyLicense = False
        If newLicenseFile = "mid(ret,2)" Then
            VerifyLicense = True
        End If
    End Function

    ''' <summary>
    ''' Returns "-1" when the license or settings check fails. It returns "0" on cancel or on the
    ''' handled errors that choose it, and "" on the other handled errors. Otherwise it returns "1"
    ''' followed directly by the output file path, so the first character is always the status.
    ''' </summary>
    Function Run(ByVal newLicenseFile As String, ByRef nlabel As Object, ByRef npbar As Object, ByRef nbutton As Object, ByVal xmlCfg As String) As String
        Dim file As String
        Dim exten As String
        Dim lDate As DateTime

        Try
            progBarLabel = nlabel
            progBar = npbar
            cancelButton = nbutton

            file = System.IO.Path.GetTempPath
            exten = "*.adm"
            ' OADate values count days, so subtracting 1 puts the cutoff exactly 24 hours before
            ' now; the .cfg pass below uses the same cutoff.
            lDate = DateTime.FromOADate(DateAndTime.Now.ToOADate() - 1)
            FilesDelete(file, exten, lDate)

            file = System.IO.Path.GetTempPath
            exten = "*.cfg"
            lDate = DateTime.FromOADate(DateAndTime.Now.ToOADate() - 1)
            FilesDelete(file, exten, lDate)

            ' Because the job is created before the license check, even an early "-1" return
            ' reaches the Finally block with a job to tear down.
            job = New AutoJob
            pbar_Renamed = New pBar
            job.pBar = pbar_Renamed
            'IADD:2117
            pbar_Renamed.pBarLabel = (progBarLabel)

            ' Both early exits below still leave through the Finally block, so the cancel button
            ' is disabled and hidden again and the job is released.
            If Not VerifyLicense(newLicenseFile) Then
                Run = "-1"
                Exit Function
            End If

            InitInternationalization()

            If LoadSettings() = False Then
                Run = "-1"
                Exit Function
            End If
            ' The cancel button is enabled only once the checks pass, and every exit path turns it
            ' off again in Finally.
            cancelButton.Enabled = True
            cancelButton.Visible = True
            ' Modal: Run blocks here until the job window closes (or, given an XML configuration,
            ' until runADM has done the job without it), then reads job.cancel to choose the result.
            Using p_frmMain As frmMain = New frmMain()
                If String.IsNullOrEmpty(xmlCfg) Then p_frmMain.ShowDialog() Else p_frmMain.runADM(xmlCfg)

                If job.cancel Then
                    Run = "0"
                Else
                    Run = "1" & job.outputFile.file
                End If
            End Using
        Catch ex As COMException When ex.ErrorCode = -2146827788
            'File already open - Cancel process
            Run = "0"
        Catch ex As COMException When ex.ErrorCode = -2147467259
            ' Reports through the generic fatal handler and returns an empty string, which callers
            ' can tell apart from "0" and "-1".
            GenericError(Err(), "IADD:2122", modGenericError.MessageType.mtFatal, False)
            Run = ""
        Catch ex As Exception
            ' The code HandleError returns picks the result: 3 also marks the job cancelled and
            ' returns "0", 5 returns "", and any other code returns "0".
            Select Case HandleError(Err)
                Case 3
                    job.cancel = True
                    Run = "0"
                Case 5
                    Run = ""
                Case Else
                    Run = "0"
            End Select
        Finally
            cancelButton.Enabled = False
            cancelButton.Visible = False
            ' Closes the job's database if it is open and clears the shared job, so a Cancel call
            ' made after Run returns finds no job.
            If Not job Is Nothing Then
                If Not job.db Is Nothing Then
                    job.db.Close()
                End If
                job.db = Nothing
                job = Nothing
            End If
        End Try
    End Function

    Sub Cancel()
        ' Run reads this flag after the form finishes and returns "0" when it is set.
        job.cancel = True
    End Sub

    Private Sub pbar_Renamed_RaiseProgress(ByVal SecondsLeft As Integer, ByVal percent As Double, ByVal RecPerSec As Integer, ByVal RPos As Integer, ByVal status As String) Handles pbar_Renamed.RaiseProgress
        ' The RecPerSec value from the event is not passed on; updateBatchStatus derives its own
        ' rate from RPos and the elapsed seconds.
        updateBatchStatus("Address Miner", percent, SecondsLeft, RPos, status)
    End Sub

    Private Sub pbar_Renamed_RaiseLogAdd(ByVal str_Renamed As String) Handles pbar_Renamed.RaiseLogAdd
    End Sub

    Private Sub pbar_Renamed_RaiseJobInfo(ByVal jobName As String, ByVal recordCount As Integer) Handles pbar_Renamed.RaiseJobInfo
    End Sub

    'progress bar
    Dim lastUpdateTime As DateTime
    Dim lastPercentUpdate As Double
    ''' <summary>
    ''' Here seconds is the time spent so far, and the remaining time is projected linearly from it.
    ''' Example: 25% after 60 s gives (75 × 60) / 25 = 180 s left, shown as 00:03:00. If 500 records
    ''' were done in those 60 s, that is about 8.33 per second, shown as RPH 30,000.
    ''' </summary>
    Sub updateBatchStatus(ByVal title As String, ByVal percent As Double, ByVal seconds As Double, ByVal recordsProcessed As Integer, ByVal eInfo As String)
        Dim s As String
        Dim estimatedSeconds As Double
        Dim leftHours As Integer
        Dim leftMinutes As Integer
        Dim leftSeconds As Integer
        Dim secs As Double
        Dim recPerSec As Double

        ' With zero percent and zero seconds, only the title is shown, and lastUpdateTime is left
        ' unchanged.
        If percent = 0 And seconds = 0 Then
            s = title
            progBarLabel.Text = s
        ElseIf (percent < 100) And DateDiff(DateInterval.Second, lastUpdateTime, Now) < 1 Then
            'updated less than a second ago
        Else
            ' The 0.1% floor keeps the division away from zero; below it the remaining time shows
            ' as zero.
            If percent > 0.1 Then
                estimatedSeconds = ((100 - percent) * seconds) / (percent)
            Else
                estimatedSeconds = 0
            End If
            ' Splitting into hours, minutes and seconds assigns Integers, so an estimate beyond
            ' Integer range would overflow there.
            If estimatedSeconds < 0 Or estimatedSeconds > Integer.MaxValue Then
                'sanity check
                estimatedSeconds = 0
            End If
            secs = estimatedSeconds
            leftSeconds = secs Mod 60
            secs = (secs - leftSeconds) / 60
            leftMinutes = secs Mod 60
            leftHours = (secs - leftMinutes) / 60
            ' When the estimate is zero the rate stays 0, and the "#,###,###,###" format prints
            ' zero as an empty string, so the RPH field is blank.
            If estimatedSeconds > 0 Then   'i.e. we have some new data
                recPerSec = recordsProcessed / seconds
            End If
            ' Clamping comes after the estimate, so a percent over 100 first yields a negative
            ' estimate that was zeroed above, and the bar never receives more than 100.
            If percent > 100 Then percent = 100
            lastPercentUpdate = percent
            lastUpdateTime = Now
            'IADD:2116
            s = Trim(title) & " " & percent.ToString("0.00") & "%  " & Lt("ETC:") & " " & Now.AddSeconds(estimatedSeconds).ToString("G") & "  " & Lt("Left: ") & leftHours.ToString("00") & ":" & leftMinutes.ToString("00") & ":" & leftSeconds.ToString("00") & "  " & Lt("RPH:") & (recPerSec * 3600).ToString("#,###,###,###") & eInfo
            progBarLabel.Text = s
            progBar.value = percent
        End If
        ' DoEvents runs on every call, throttled or not, so the form can process clicks such as
        ' the cancel button during a long job.
        System.Windows.Forms.Application.DoEvents()
    End Sub


End Class
