' Collects machineable mail settings from a dialog, validates them, writes them into
' ImpFile.CASortOptions, and then builds machineable barcodes and labels for the current work
' database. Load pre-fills the office of deposit and the customer list from ImpFile, and shows an
' accuracy or surcharge warning based on the job's state and record count. Process checks the mail
' type, size, office, label counts and customer, in that order. Any failure jumps or falls through
' to a block that resets the shared sort options, while success closes the form before reaching
' that block.
Option Compare Text

Friend Class FormMachineableMailPrep2
	Inherits System.Windows.Forms.Form
	
	Private mail As MailObject
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub cmdListOfficeOfDeposit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListOfficeOfDeposit.Click
        Dim deposit As DepositOffice
        ' When nothing is chosen the picker returns Nothing, and the text box keeps whatever it
        ' already held.
        deposit = GetFormOfficeOfDeposit.GetDepositOffice(Me, 1001)
        If Not deposit Is Nothing Then
            ' City and province are joined with one space, so city "X" and province "Y" give "X
            ' Y".
            txtOfficeOfDeposit.Text = deposit.city & Space(1) & deposit.prov
        End If

    End Sub
	
	Private Sub cmdProcess_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProcess.Click
        'populates mail object with appropriate information
        If optAddressedAdmailMachineable.Checked = True Then
            ImpFile.CASortOptions.sortType = "Personalized Mail Machineable"
        ElseIf optIncentiveLettermailMachineable.Checked = True Then
            ImpFile.CASortOptions.sortType = "Lettermail Machineable"
        ElseIf optPublicationMailMachineable.Checked = True Then
            ImpFile.CASortOptions.sortType = "Publications Mail Machineable"
        Else
            MsgBox(Lt("Mail type must be selected."), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo getout
        End If
        If optStandard.Checked = True Then
			ImpFile.CASortOptions.mailSize = 1001
		ElseIf optOversize.Checked = True Then 
			ImpFile.CASortOptions.mailSize = 1002
		Else
            MsgBox(Lt("Mail size must be selected."), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo getout
        End If
        ' Choosing None sets monoPalType to the same unset value used by the reset below.
        If optPallet.Checked = True Then
            ImpFile.CASortOptions.monoPalType = "Pallet"
        ElseIf optMonotainer.Checked = True Then
            ImpFile.CASortOptions.monoPalType = "Monotainer"
        Else
            ImpFile.CASortOptions.monoPalType = - 1
        End If
        If txtOfficeOfDeposit.Text.Trim.Length > 0 Then
            ImpFile.CASortOptions.officeOfDeposit = txtOfficeOfDeposit.Text
        Else
            MsgBox(Lt("Office of Deposit must be specified"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo getout
        End If
        ' The office's postal code is always blanked here, and only the typed office text is kept.
        ImpFile.CASortOptions.officeOfDepositPC = ""
		Dim containerCount As Short
		If Short.TryParse(Me.txtNumberOfContainerLables.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, containerCount) Then 
			' Only whole numbers that fit in a Short are accepted.
			ImpFile.CASortOptions.machineableLabelsOnlyNumberOfContainers = containerCount
			If Me.ChkFillLabelPage.CheckState = System.Windows.Forms.CheckState.Checked Then
				ImpFile.CASortOptions.machineableLabelsOnlyContaiersFillPage = True
			Else
				ImpFile.CASortOptions.machineableLabelsOnlyContaiersFillPage = False
			End If
		Else
            MsgBox(Lt("Number of Container Labels required must be numeric."), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo getout
        End If
		' A blank or non-numeric pallet count means no pallet labels.
		If IsNumeric(Me.txtNumberOfPalletLables.Text) = True Then 
			ImpFile.CASortOptions.machineableLabelsOnlyNumberOfPallets = CShort(Me.txtNumberOfPalletLables.Text)
		Else
			ImpFile.CASortOptions.machineableLabelsOnlyNumberOfPallets = 0
		End If
		' This flag is set before the customer checks, so a failed customer check below still
		' reaches the reset that turns it back off.
		ImpFile.CASortOptions.machineableLabelsOnly = True
		' Neither failure branch in this block exits, so both fall through to getout and clear the
		' options filled in above.
		If Me.cmdCustomerName.Text = "" Then
            MsgBox(Lt("Customer Name must be selected."), MsgBoxStyle.OkOnly, "iAddress™")
            cmdCustomerName.Focus()
        Else
            ImpFile.mailOnBeHalf.CustomerName = cmdCustomerName.Text
            ImpFile.mailOnBeHalf.SetRecordSet(-1) 'Customer name should be primary key
            ' The number is trimmed before the length test, so " 1234567 " passes while a
            ' six-digit number does not.
            If ImpFile.mailOnBeHalf.CPCNumber.Trim.Length <> 7 Then
                MsgBox(Lt("The customer you have selected does not have a 7 digit customer number specified.") _
                        & Lt("The customer number can be updated on the Company information window.") _
                        & System.Environment.NewLine & "(File->Company Information)", MsgBoxStyle.OkOnly, "iAddress™")
            Else
                ' I can only create these labels if I am sorting, so I don't need to validate that the label positions are selected.
                If ImpFile.Rstemp Is Nothing = False Then
                    ImpFile.Rstemp.Close()
                    ImpFile.Rstemp = Nothing
                End If
                ' The recordset and database are closed and cleared before AddCAMachineableBarcode
                ' receives the work file's name. They are then reopened on the addlist table, so
                ' CreateCAMachineableLabels works from a freshly opened recordset.
                ImpFile.DbTemp.Close()
                ImpFile.DbTemp = Nothing
                AddCAMachineableBarcode(ImpFile.mailOnBeHalf.CPCNumber, ImpFile.WorkName, "")
                ImpFile.DbTemp = DBADO.OpenDatabase(ImpFile.WorkName)
                ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet("addlist")
                CreateCAMachineableLabels(True) ' Could already exist if being re-sorted
                ' This Exit Sub is what keeps a successful run from reaching the reset block
                ' below.
                Me.Close()
                Exit Sub
            End If
        End If
' Reached on any validation failure. officeOfDeposit, officeOfDepositPC and the fill-page flag are
' not reset here, so they keep whatever was written before the failure.
getout: 
		ImpFile.CASortOptions.sortType = - 1
		ImpFile.CASortOptions.mailSize = - 1
		ImpFile.CASortOptions.monoPalType = - 1
        ImpFile.CASortOptions.machineableLabelsOnly = False
		ImpFile.CASortOptions.machineableLabelsOnlyNumberOfContainers = 0
		ImpFile.CASortOptions.machineableLabelsOnlyNumberOfPallets = 0
	End Sub
	
	
	Private Sub FormMachineableMailPrep2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Reads the stored sort option, so an office saved by an earlier successful Process
		' reappears.
		Me.txtOfficeOfDeposit.Text = ImpFile.CASortOptions.officeOfDeposit


        ' Without a company, the customer list is filled with no name preselected.
        If ImpFile.company Is Nothing Then
            Customer.FillComboBoxCompanyAndCustomerAndSet(cmdCustomerName, "", True)
        Else
            Customer.FillComboBoxCompanyAndCustomerAndSet(cmdCustomerName, ImpFile.company.CustomerName, True)
        End If

        ' Jobs at or before the validation state get the unvalidated warning. With 6000 records
        ' the surcharge sentence is added, while exactly 5000 records does not add it.
        If ImpFile.LastState <= modSetProgramState.StateBeforeValidation Then
            lblWarning.Text = Lt("WARNING") & ": " & _
                Lt("Correction or Validation has not been run on this job.")
            If ImpFile.recordcount > 5000 Then
                lblWarning.Text = lblWarning.Text & " " & Lt("This mailing will be subject to a surcharge.")
            End If
        Else
            ' Both conditions must hold: 94% valid with 5000 records shows nothing, while 94% with
            ' 5001 records shows the surcharge warning.
            If GetPercentValid() < 95 And ImpFile.recordcount > 5000 Then
                lblWarning.Text = Lt("WARNING") & ": " &
                    Lt("Database is under the 95% Address Accuracy standard.") &
                    System.Environment.NewLine &
                    Lt("This mailing will be subject to a surcharge.")

            End If
        End If
	End Sub

    Private Sub CmbOrderLabels_Click(sender As Object, e As EventArgs) Handles cmbOrderLabels.Click
        ' Opens the system's default mail handler with a prefilled subject for ordering labels.
        Process.Start("mailto:sales@mailprep.example?subject=Order for pre-perfed labels for laser printer")
    End Sub

    Private Sub FormMachineableMailPrep2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Runs on Shown rather than Load, so captions are updated once the form and its controls
        ' are displayed.
        UpdateCaptions(Me)
    End Sub

End Class
