' Collects the NCOA transaction report options for the current job: whether to print the report,
' save it as a PDF, or both, plus the printer and paper bin. The check boxes drive doActiveCheck,
' which asks for a file name and enables or disables the related controls. SetupForm loads the
' job's stored choices into the controls, and GrabInfo writes them back. jobWizNCOAReport shows
' the form modally and returns which button closed it.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO

Friend Class FormNCOAreports
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Result code for the wizard: 0 when Next was pressed, 1 for Back, -1 for Cancel.
	''' </summary>
	Private backPressed As Short
	
	Private saveActive As Boolean
	Private printActive As Boolean
	Private activePrinter As String
	''' <summary>
	''' Bin index kept across printer changes so the chosen bin can be selected again after the bin
	''' list is rebuilt.
	''' </summary>
	Private holdBinNumber As Short
	
	''' <summary>
	''' Resets the result to 0 before showing the form, so closing the form without Back or Cancel
	''' counts as Next.
	''' </summary>
	Public Function jobWizNCOAReport() As Short
		backPressed = 0
		ShowDialog()
		jobWizNCOAReport = backPressed
	End Function
	
    Private Sub ChkPrintTransaction_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPrintTransaction.CheckStateChanged
        doActiveCheck()
    End Sub

	Private Sub ChkSaveTransaction_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSaveTransaction.CheckStateChanged
        doActiveCheck()
    End Sub
	
    Private Sub CmbBin_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBin.SelectedIndexChanged
        holdBinNumber = cmbBin.SelectedIndex
    End Sub
	
	Private Sub CmbPrinters_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrinters.SelectedIndexChanged
		
		' A different printer has its own bin list, so the saved bin falls back to the first
		' entry.
		If cmbPrinters.Text <> activePrinter Then
			holdBinNumber = 0
		End If
		
		activePrinter = cmbPrinters.Text
		
		Dim tmpPrinterSettings As PrinterSettings
		tmpPrinterSettings = modPrinting.SetPrinterByName(activePrinter)
		modPrinting.SetPaperBinList(tmpPrinterSettings, cmbBin, "")
		
		' The saved index is applied only if it exists in the new list; for example, a hold of 3
		' with two bins leaves the selection unchanged.
		If cmbBin.Items.Count > holdBinNumber Then
			cmbBin.SelectedIndex = holdBinNumber
		End If
	End Sub
	
	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		backPressed = 1
		Me.Hide()
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		backPressed = -1
		Me.Hide()
	End Sub
	
	''' <summary>
	''' Fills the text box only when a file is chosen; on Cancel it returns False and leaves the
	''' text box unchanged.
	''' </summary>
	Private Function GetFilename(ByRef txtbox As System.Windows.Forms.TextBox, ByRef defaultFilename As String) As Boolean
		Dim FileName_Renamed As New SaveFileDialog
		FileName_Renamed.FileName = modiAddressSave.GetUserOutputPath & "\" & defaultFilename
		FileName_Renamed.Filter = "Adobe Acrobat File (*.pdf)|*.pdf"
		
		
		If FileName_Renamed.ShowDialog(Me) = DialogResult.Cancel Then
			GetFilename = False
		Else
			txtbox.Text = FileName_Renamed.FileName
			GetFilename = True
		End If

	End Function
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		
		' Warns when neither option is on, and stays on the form if the user answers No.
		If (Not saveActive) And (Not printActive) Then
			If MsgBox(modInternationalization.Lt("You have not selected to print or save any reports.") & Environment.NewLine & modInternationalization.Lt("Continue anyway?"), MsgBoxStyle.Information Or MsgBoxStyle.YesNo, Me.Text) = DialogResult.No Then
				Exit Sub
			End If
		End If
		
		GrabInfo()
		backPressed = 0
		Me.Hide()
	End Sub
	
	Private Sub GrabInfo()
        With JobFlow(JobNumber).moveUpdateOption
            ' Packs both check boxes into one value, with bit 1 for print and bit 2 for save; both
            ' checked gives 1 + 1*2 = 3.
            .NcoaPrintTransactionReport = chkPrintTransaction.CheckState + (CInt(chkSaveTransaction.CheckState) * 2)
            .NcoaPrintPrinterName = cmbPrinters.Text
            .NcoaPrintBinNumber = cmbBin.SelectedIndex
            .NcoaPrintTransactionFilename = txtTransactionFilename.Text
        End With
    End Sub
	
	Public Sub SetupForm()
        With JobFlow(JobNumber).moveUpdateOption
            chkPrintTransaction.CheckState = VB.IIf((.NcoaPrintTransactionReport And 1) = 1, CheckState.Checked, CheckState.Unchecked)
            ' Enables the box before save is checked, so the check-state event's doActiveCheck
            ' does not ask for a file name again.
            txtTransactionFilename.Enabled = ((.NcoaPrintTransactionReport And 2) = 2)
            chkSaveTransaction.CheckState = VB.IIf((.NcoaPrintTransactionReport And 2) = 2, CheckState.Checked, CheckState.Unchecked)
            cmbPrinters.Text = .NcoaPrintPrinterName
            cmbBin.SelectedIndex = .NcoaPrintBinNumber
            txtTransactionFilename.Text = .NcoaPrintTransactionFilename
        End With
    End Sub
	
	Private Sub doActiveCheck()
		saveActive = chkSaveTransaction.Checked
		printActive = chkPrintTransaction.Checked
		
		' A disabled file box means save was just turned on, so a file name is requested;
		' cancelling clears the check, which raises the event again.
		If chkSaveTransaction.Checked And Not txtTransactionFilename.Enabled Then
            If GetFilename(txtTransactionFilename, "Transaction_Report.pdf") = False Then
                chkSaveTransaction.CheckState = CheckState.Unchecked
            End If
        End If
        txtTransactionFilename.Enabled = chkSaveTransaction.Checked
		
		Label7.Enabled = printActive
		Label6.Enabled = printActive
		cmbPrinters.Enabled = printActive
		cmbBin.Enabled = printActive
		
        Call modPrinting.SetPrinterList(cmbPrinters, activePrinter)
    End Sub
	
	Private Sub FormNCOAreports_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' A new PrinterSettings starts on the system default printer, which becomes the initial
		' choice.
		Dim PD As New PrinterSettings
		activePrinter = PD.PrinterName
		
	End Sub
	
    Private Sub FormNCOAreports_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
		' Stored options are loaded only if some report flag is set; doActiveCheck then always
		' syncs the control states.
		If JobFlow(JobNumber).moveUpdateOption.NcoaPrintTransactionReport > 0 Then
			SetupForm()
		End If
		doActiveCheck()
	End Sub
End Class
