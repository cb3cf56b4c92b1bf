Option Strict Off
Option Explicit On
''' <summary>
''' Wizard step 2: names the job, sets its mailing date and the customer it is prepared for, then
''' queues the field selection step. Written for the page list that FormOpenFile and
''' member.Execute add it to; the other steps of the wizard follow the same pattern.
''' </summary>
Friend Class FormJobNameDate
	Inherits System.Windows.Forms.Form

	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		MovePreviousForm()
		Me.Close()
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		If CancelWizard() Then Me.Close()
	End Sub

	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		If Trim(txtJobName.Text) = "" Then
			MsgBox(Lt("Please enter a job name"), MsgBoxStyle.Exclamation, Me.Text)
			Exit Sub
		End If
		If Not CheckCustomerNames(cmbCustomer) Then
			MsgBox(Lt("Please select a customer from the list"), MsgBoxStyle.Exclamation, Me.Text)
			Exit Sub
		End If

		With JobFlow(JobNumber)
			.JOBNAME = Trim(txtJobName.Text)
			.MailingDate = DTPicker.Value
			If cmbCustomer.Text <> "" Then .company.CustomerName = cmbCustomer.Text
		End With

		Me.Close()
		AddNextForm(New FormSelectFields())
		MoveNextForm()
	End Sub

	Private Sub FormJobNameDate_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Size = New System.Drawing.Size(500, 450)
		Me.Text = HeaderStepText(2)
		UpdateCaptions(Me)

		Try
			SetCustomerName(cmbCustomer, customerNames, customerNumbers)
		Catch ex As Exception
			' Without a customer list the job keeps its default customer.
			cmbCustomer.Items.Clear()
		End Try

		With JobFlow(JobNumber)
			txtJobName.Text = .JOBNAME
			If .MailingDate >= DTPicker.MinDate AndAlso .MailingDate <= DTPicker.MaxDate Then
				DTPicker.Value = .MailingDate
			End If
			If Not .company Is Nothing AndAlso cmbCustomer.Items.Contains(.company.CustomerName) Then
				cmbCustomer.SelectedItem = .company.CustomerName
			End If
		End With
	End Sub
End Class
