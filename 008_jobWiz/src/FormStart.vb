' Entry screen of the job wizard, which sets up the JobFlow array of jobs and hands control to
' WizScreenController. Load creates default customers and seeds every job slot from the settings
' database. Next activates the current job, and Load From Config builds the jobs from a chosen
' configuration file before moving on. The Closing handler refuses to close the form unless
' globalJwizCancel is set, so the Close calls after Hide only take effect once that flag is true.
Option Strict Off
Option Explicit On

Imports System.IO.File
Imports VB = Microsoft.VisualBasic
Partial Friend Class FormStart
    Inherits System.Windows.Forms.Form

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If CancelWizard() Then
            Me.Close()
        End If
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        Me.Hide()
        ' Resets the file count to -1 on the job being started before it is marked active.
        JobFlow(JobNumber).numFiles = -1

        JobFlow(JobNumber).Active = True
        WizScreenController()
        Me.Close()
    End Sub

    Private Sub FormStart_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim dbJob As DBADO = Nothing
        Dim Ctr As Short
        ' Fresh Customer(0) objects act as the template whose office values and clones seed every
        ' job below.
        ImpFile.company = New Customer(0)
        ImpFile.mailOnBeHalf = New Customer(0)
        Dim tempState As String = ImpFile.company.Officeofdeposit
        Dim tempPc As String = ImpFile.company.Officepc
        Dim tempSiteNumber As String = ImpFile.company.Officesitenumber
        Dim tempTaxRate As Single = ImpFile.company.TaxRate

        UpdateCaptions(Me)
        'instantiate all jobs in JobFlow as class objects
        JobNumber = 0

        'get all defaults from the settings database
        If exists(GetSettingsFile) Then
            Try
                dbJob = DBADO.OpenDatabaseSettings

                ' Fills slots 0 to 32, which is 33 jobs, each seeded with the default company (its
                ' customer number goes into the saved job) and the office values read above. This only
                ' happens when the settings file exists.
                For Ctr = 0 To 32
                    JobFlow(Ctr) = New JobFlowClass(tempState, tempPc, tempSiteNumber, tempTaxRate)
                    ' Each slot gets its own Clone result instead of the shared template
                    ' reference.
                    JobFlow(Ctr).company = CType(ImpFile.company.Clone, Customer)
                    JobFlow(Ctr).mailOnBeHalf = CType(ImpFile.mailOnBeHalf.Clone, Customer)
                    SetReportAndLabelDefaultOptions(JobFlow(Ctr))
                Next Ctr
                GetFormUpperLower.SetDefaults()
                GetFormGenderize.SetDefaults()
            Finally
                If dbJob IsNot Nothing Then
                    dbJob.Close()
                    dbJob = Nothing
                End If
            End Try
        End If

        'clean up just in case
        If dbJobWiz IsNot Nothing Then
            dbJobWiz.Close()
            dbJobWiz = Nothing
        End If
    End Sub

    Private Sub FormStart_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If globalJwizCancel Then
        Else
            ' Any close request is cancelled while globalJwizCancel is False.
            e.Cancel = 1
        End If
    End Sub

    Private Sub FormStart_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub CmdLoadFromConfigFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadFromConfig.Click
        Dim f As Integer, tempString As String, configFileString As String = "", x As Boolean
        Dim tempSetting As New Settings
        ' An empty path means no file was chosen, and the handler does nothing.
        Dim tempPath As String = GetFormLoadJobChoice.loadJobData(Me)

        If Not String.IsNullOrEmpty(tempPath) Then
            If Not Exists(tempPath) Then
                MsgBox(Lt("File selected is either inaccessible or does not exist."), 0, Lt("File Access Error"))
                Exit Sub
            End If

            'open the specified file
            f = FreeFile()
            FileOpen(f, tempPath, OpenMode.Input, OpenAccess.Read, OpenShare.LockRead)

            'read in the lines in the file
            While Not EOF(f)
                tempString = LineInput(f)
                ' Normalises line breaks by turning CRLF into LF and then every LF into CRLF. For
                ' example, "a" & vbLf & "b" and "a" & vbCrLf & "b" both end up as "a" & vbCrLf &
                ' "b".
                tempString = VB.Replace(VB.Replace(tempString, vbCrLf, vbLf), vbLf, vbCrLf)
                configFileString &= tempString & vbCrLf
            End While

            'close file and read in values
            FileClose(f)
            ' The assembled text is parsed into the settings and jobs. On failure the user is
            ' warned and the form stays open.
            If Not ReadInConfigFile(tempSetting, configFileString, x) Then
                MsgBox(Lt("Invalid configuration file."), 48, Lt("Invalid"))
                Exit Sub
            End If

            ' Scans from the top of JobFlow downward, so JobNumber becomes the highest-numbered
            ' active job. If no job is active, JobNumber keeps its previous value.
            For Count As Short = UBound(JobFlow) To 0 Step -1
                If JobFlow(Count).Active Then
                    JobNumber = Count
                    'set the last perm table associated with this job as the selected table
                    JobFlow(Count).selectedTable = JobFlow(Count).jfi(JobFlow(Count).jfi.Count - 1).tableName
                    Exit For
                End If
            Next

            ' The wizard only moves on when the field-selection form reports that the file is
            ' ready for display.
            If GetFormSelectFields.SetupFileForDisplay Then
                Me.Hide()
                WizScreenController()
                Me.Close()
            End If
        End If
    End Sub
End Class
