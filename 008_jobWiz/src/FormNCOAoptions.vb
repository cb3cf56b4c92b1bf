' A wizard page that edits a job's move-update options: the NCOA apply/purge choices, the CMA and
' CDL runs with their purge and match settings, the end user, the job name and the secure setting.
' DoPart fills the controls from JobFlow(JobNumber) through SetupForm and shows the form modally.
' The Back, Cancel and Next handlers set wizProceed and close the form. Next first copies the
' controls back through GrabInfo. When the user proceeds, DoPart hands control to the next page.
' If that page returns False without a wizard cancel, this page is shown again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormNCOAoptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result of the last visit to this page: True for Next, False for Back or a confirmed Cancel.
    ''' DoPart returns it and also reuses it for the next page's result.
    ''' </summary>
    Dim wizProceed As Boolean
    ''' <summary>
    ''' Set False before the dialog is shown and True by FormClosed; formHandler waits on it.
    ''' </summary>
    Dim formComplete As Boolean
	
	''' <summary>
	''' With fromNext True the page is not shown and control goes straight to the next page. When a
	''' part is being run on its own (globalRunningPart), the page returns after its own dialog.
	''' </summary>
	Public Function DoPart(ByVal fromNext As Boolean) As Boolean
		
		wizProceed = True
		
		If fromNext = False Then
Go1: 
			fromNext = False
			SetupForm()
			
			formHandler()
			
		End If
		
		If wizProceed = True Then
			If globalRunningPart = False Then
				wizProceed = GetFormNCOAChoose.DoPart
			End If
			' The next page returned False without a wizard cancel, meaning the user pressed Back
			' there. So this page is set up and shown again, and the cycle repeats until the user
			' proceeds or cancels.
			If globalJwizCancel = False And wizProceed = False Then
				GoTo Go1
			End If
		End If
		
		DoPart = wizProceed
		
	End Function

    ''' <summary>
    ''' ShowDialog blocks until the form closes. The loop then pumps messages until FormClosed has
    ''' set formComplete.
    ''' </summary>
    Private Sub formHandler()

        formComplete = False
        Me.ShowDialog()
        Do While formComplete = False
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Sub

    ''' <summary>
    ''' Purging CDL records is only offered while the CDL run is checked.
    ''' </summary>
    Private Sub ChkRunCdl_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRunCdl.CheckStateChanged
		chkPurgeCDL.Enabled = chkRunCdl.CheckState = System.Windows.Forms.CheckState.Checked
	End Sub

    ''' <summary>
    ''' The CMA purge and the three match options are only available while the CMA run is checked.
    ''' Setting chkRunCma.CheckState in code, as SetupForm does, also triggers this handler when the
    ''' state changes.
    ''' </summary>
    Private Sub ChkRunCma_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRunCma.CheckStateChanged
		chkPurgeCma.Enabled = chkRunCma.CheckState = System.Windows.Forms.CheckState.Checked
		optMatchFirstAndLast.Enabled = chkRunCma.CheckState = System.Windows.Forms.CheckState.Checked
		optMatchLastOnly.Enabled = chkRunCma.CheckState = System.Windows.Forms.CheckState.Checked
		optMatchAddressOnly.Enabled = chkRunCma.CheckState = System.Windows.Forms.CheckState.Checked
	End Sub
	
    Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        wizProceed = False
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If CancelWizard() = True Then
            wizProceed = False
            Me.Close()
        End If
    End Sub
	
    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        Dim x As String
        ' The warning is skipped for single-part runs. Answering No keeps the page open with
        ' nothing saved.
        If chkApply.CheckState = System.Windows.Forms.CheckState.Unchecked And chkPurge.CheckState = System.Windows.Forms.CheckState.Unchecked And globalRunningPart = False Then
            x = Lt("If you do not apply or purge the NCOA records your data will not be updated.") & System.Environment.NewLine & Lt("Continue anyway?")
            If MsgBox(x, MsgBoxStyle.Information + MsgBoxStyle.YesNo, Me.Text) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' The end user is required only once today is on or after the cutoff date, the box is
        ' empty, and the box is enabled. SetupForm disables it for the CMA-only and CDL-only
        ' modes, so those skip this check.
        If DateDiff(DateInterval.Day, Now, CDate("2016-01-01")) <= 0 And cmbEndUser.Text = "" And cmbEndUser.Enabled = True Then
            x = Lt("An end user must be selected")
            MsgBox(x, MsgBoxStyle.Information, Me.Text)
        Else
            If Len(txtJobName.Text) > 100 Then
                x = Lt("Job name is longer than 100 characters.")
                MsgBox(x, MsgBoxStyle.Information, Me.Text)
            Else
                ' The cleaned name is written back to the textbox before GrabInfo stores it as the
                ' job name.
                txtJobName.Text = AlphaOrNumericReplace(txtJobName.Text)
                GrabInfo()

                wizProceed = True
                Me.Close()
            End If
        End If
    End Sub
	
    Private Sub GrabInfo()
        Dim muo As MoveUpdateOptions
        muo = JobFlow(JobNumber).moveUpdateOption

        JobFlow(JobNumber).JOBNAME = Me.txtJobName.Text

        With muo
            ' Apply and purge are also passed as "Y"/"N" under the same registry key and value
            ' names that the Load handler reads.
            .NcoaApplyMatches = chkApply.CheckState = CheckState.Checked
            .NcoaPurgeNixies = chkPurge.CheckState = CheckState.Checked

            gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NcoaApplyMatches", IIf(chkApply.CheckState = CheckState.Checked, "Y", "N"), True)
            gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NcoaPurgeNixies", IIf(chkPurge.CheckState = CheckState.Checked, "Y", "N"), True)

            .NcoaRunCMA = chkRunCma.CheckState = CheckState.Checked
            .NcoaPurgeCMA = chkPurgeCma.CheckState = CheckState.Checked
            .NcoaRunCDL = chkRunCdl.CheckState = CheckState.Checked
            .NcoaPurgeCDL = chkPurgeCDL.CheckState = CheckState.Checked

            ' Maps the radio buttons to 0 = first and last name, 1 = last name only, 2 = address
            ' only. If none is checked, NcoaCMAMatch keeps its earlier value.
            If optMatchFirstAndLast.Checked Then
                .NcoaCMAMatch = 0
            ElseIf optMatchLastOnly.Checked Then
                .NcoaCMAMatch = 1
            ElseIf optMatchAddressOnly.Checked Then
                .NcoaCMAMatch = 2
            End If
            .NcoaReturnAll = chkReturnAll.CheckState = CheckState.Checked
            .NcoaEndUserCustomer = cmbEndUser.Text
            ' InStr is 1-based and Substring is 0-based, so Substring(InStr(...)) starts just
            ' after the first tab. For example, "12<tab>Name" gives InStr = 3, and Substring(3)
            ' returns "Name".
            If InStr(.NcoaEndUserCustomer, vbTab) > 0 Then
                .NcoaEndUserCustomer = .NcoaEndUserCustomer.Substring(InStr(.NcoaEndUserCustomer, vbTab))
            End If
        End With

        muo = Nothing

        If chkSecure.CheckState = CheckState.Checked Then
            SetSSLSetting("ON")
        Else
            SetSSLSetting("OFF")
        End If
    End Sub
	
    Public Sub SetupForm()

        Dim muo As MoveUpdateOptions
        muo = JobFlow(JobNumber).moveUpdateOption

        Me.txtJobName.Text = JobFlow(JobNumber).JOBNAME
        ' The checkboxes and match option are copied from the job only when NcoaDoNcoa is set.
        ' Otherwise they keep their current states.
        If muo.NcoaDoNcoa = True Then
            chkApply.CheckState = IIf(muo.NcoaApplyMatches = True, CheckState.Checked, CheckState.Unchecked)
            chkPurge.CheckState = IIf(muo.NcoaPurgeNixies = True, CheckState.Checked, CheckState.Unchecked)
            chkRunCma.CheckState = IIf(muo.NcoaRunCMA = True, CheckState.Checked, CheckState.Unchecked)
            chkPurgeCma.CheckState = IIf(muo.NcoaPurgeCMA = True, CheckState.Checked, CheckState.Unchecked)
            chkRunCdl.CheckState = IIf(muo.NcoaRunCDL = True, CheckState.Checked, CheckState.Unchecked)
            chkPurgeCDL.CheckState = IIf(muo.NcoaPurgeCDL = True, CheckState.Checked, CheckState.Unchecked)

            If muo.NcoaCMAMatch = 0 Then
                optMatchFirstAndLast.Checked = True
            ElseIf muo.NcoaCMAMatch = 1 Then
                optMatchLastOnly.Checked = True
            ElseIf muo.NcoaCMAMatch = 2 Then
                optMatchAddressOnly.Checked = True
            End If
        End If

        loadCustomerLists()

        ' Single-service modes force the matching run on, hide both run checkboxes, and disable
        ' the end user, apply and purge controls.
        If muo.NcoaOnlyCMA Then
            ' DNM interface is being used
            Label1.Enabled = False
            cmbEndUser.Enabled = False
            chkApply.Enabled = False
            chkPurge.Enabled = False
            chkRunCma.CheckState = CheckState.Checked
            chkRunCma.Visible = False
            chkRunCdl.CheckState = CheckState.Unchecked
            chkRunCdl.Visible = False
        ElseIf muo.NcoaOnlyCDL Then
            ' Deceased interface is being used 
            Label1.Enabled = False
            cmbEndUser.Enabled = False
            chkApply.Enabled = False
            chkPurge.Enabled = False
            chkRunCma.CheckState = CheckState.Unchecked
            chkRunCma.Visible = False
            chkRunCdl.CheckState = CheckState.Checked
            chkRunCdl.Visible = False
        Else
            ' NCOA interface is being used
            Label1.Enabled = True
            cmbEndUser.Enabled = True
            chkApply.Enabled = True
            chkPurge.Enabled = True
            chkRunCma.Visible = True
            chkRunCdl.Visible = True

            ' SelectedItem picks a matching list entry if there is one. Setting Text also shows
            ' the value when no entry matches.
            cmbEndUser.SelectedItem = muo.NcoaEndUserCustomer

            cmbEndUser.Text = muo.NcoaEndUserCustomer
        End If

        muo = Nothing

        If GetSSLSetting() = "ON" Then
            chkSecure.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkSecure.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If globalRunningPart Then
            cmdNext.Text = Lt("Process")
        End If

    End Sub
	
    ''' <summary>
    ''' This runs during ShowDialog, after DoPart has already called SetupForm. On this pass the
    ''' registry answers reach the job's apply/purge flags but not the checkboxes. Any answer other
    ''' than "Y", including an empty default, gives False.
    ''' </summary>
    Private Sub FormNCOAoptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Application.DoEvents()
        Dim applyAnswer, purgeAnswer As String

        applyAnswer = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NcoaApplyMatches", "", True)
        purgeAnswer = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "NcoaPurgeNixies", "", True)

        JobFlow(JobNumber).moveUpdateOption.NcoaApplyMatches = IIf(applyAnswer = "Y", True, False)
        JobFlow(JobNumber).moveUpdateOption.NcoaPurgeNixies = IIf(purgeAnswer = "Y", True, False)
    End Sub

    Private Sub FormNCOAoptions_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        formComplete = True
    End Sub

    Private Sub loadCustomerLists()
        cmbEndUser.Items.Clear()
        ' The list is first filled from the job's mail-on-behalf customer. Only if that yields no
        ' items is the company list loaded instead.
        Customer.FillComboBoxAndSet(cmbEndUser, JobFlow(JobNumber).mailOnBeHalf.CustomerName, True, True)
        If cmbEndUser.Items.Count = 0 Then
            Customer.FillComboBoxCompanyAndSet(cmbEndUser, JobFlow(JobNumber).company.CustomerName <> "", True)
        End If
    End Sub

    Private Sub FormNCOAoptions_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
