' Wizard page that collects which job reports to produce, how many copies of each, a PDF save path
' for each, and one printer and paper tray, then writes them into the current job's print-report
' options. Check boxes drive their copy boxes, browse buttons fill the path boxes through
' SetCommonDialog, and the printer list rebuilds the tray combo through ListPaperBins whenever its
' selection or text changes. Nothing reaches the job until Next is clicked. Next stores the
' values, closes the form and moves the wizard on, while Back and Cancel write nothing from this
' form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormPrintReports
	Inherits System.Windows.Forms.Form

	Private ReadOnly numBin As Short()
	Public printRange As Short


	''' <summary>
	''' Checking a report box sets its copy count to 1 and enables the copy box. Unchecking sets the
	''' count to 0 and disables the box. The four handlers below follow the same pattern for their
	''' own report.
	''' </summary>
	Private Sub ChkCass3553_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCass3553.CheckStateChanged

        If Not chkCass3553.Checked Then

            txtCass3553Copies.Text = CStr(0)
            txtCass3553Copies.Enabled = False

        Else
            txtCass3553Copies.Text = CStr(1)
            txtCass3553Copies.Enabled = True

        End If
	End Sub


	Private Sub ChkPostageStatements_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPostageStatements.CheckStateChanged

        If chkPostageStatements.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            txtPostageStatementsCopies.Text = CStr(0)
            txtPostageStatementsCopies.Enabled = False

        Else
            txtPostageStatementsCopies.Text = CStr(1)
            txtPostageStatementsCopies.Enabled = True

        End If
	End Sub

	Private Sub ChkQualificationReport_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkQualificationReport.CheckStateChanged

        If chkQualificationReport.CheckState = System.Windows.Forms.CheckState.Unchecked Then

            txtQualificationCopies.Text = CStr(0)
            txtQualificationCopies.Enabled = False

        Else
            txtQualificationCopies.Text = CStr(1)
            txtQualificationCopies.Enabled = True

        End If

	End Sub

	Private Sub ChkStatementOfMailing_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStatementOfMailing.CheckStateChanged
        If chkStatementOfMailing.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            txtStatmentCopies.Text = CStr(0)
            txtStatmentCopies.Enabled = False

        Else
            txtStatmentCopies.Text = CStr(1)
            txtStatmentCopies.Enabled = True

        End If
	End Sub

	Private Sub ChkValidationReport_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkValidationReport.CheckStateChanged

        If chkValidationReport.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            txtValidationCopies.Text = CStr(0)
            txtValidationCopies.Enabled = False

        Else
            txtValidationCopies.Text = CStr(1)
            txtValidationCopies.Enabled = True

        End If
	End Sub

	''' <summary>
	''' Accepts the tray text only if it exactly matches one of the listed tray names. On a mismatch
	''' it warns, rebuilds the list through ListPaperBins, which reselects the printer's default
	''' tray, and returns focus to the combo. With an empty list no check is made, so any typed text
	''' is kept.
	''' </summary>
	Private Sub CmbTray_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTray.Leave

		Dim foundTray As Boolean
        For i As Integer = 0 To cmbTray.Items.Count - 1
            If cmbTray.Items(i).ToString = cmbTray.Text Then
                foundTray = True
                Exit For
            End If
        Next

        If Not foundTray And cmbTray.Items.Count <> 0 Then
			
			MsgBox(Lt("The Tray entered is invalid."), MsgBoxStyle.Exclamation, "iAddress™")
            ListPaperBins()
            cmbTray.Focus()


        End If

	End Sub

	''' <summary>
	''' The previous wizard page is requested before this form closes, and nothing entered here is
	''' saved.
	''' </summary>
	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		
		JWiz_modOCX.MovePreviousForm()
		Me.Close()
	End Sub

	''' <summary>
	''' SetCommonDialog returns an empty string when the user cancels, which clears any path already
	''' shown in the box.
	''' </summary>
	Private Sub CmdBrowseCASS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseCASS.Click
		Me.txtCASS.Text = SetCommonDialog(Lt("CASS"), Le("CASS"))
	End Sub

	Private Sub CmdBrowsePostage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowsePostage.Click
		Me.txtPostage.Text = SetCommonDialog(Lt("Postage Fax"), Le("PostageFax"))
	End Sub

	Private Sub CmdBrowseQualifcation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseQualifcation.Click
		Me.txtQualifcation.Text = SetCommonDialog(Lt("Qualifcation Report"), Le("Qualifcationf"))
	End Sub

	Private Sub CmdBrowseStatementOfMail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseStatementOfMail.Click
		Me.txtStatementOfMailing.Text = SetCommonDialog(Lt("Statement of mailing"), Le("StatementOfMail")) 
	End Sub

	Private Sub CmdBrowseValidation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseValidation.Click
        Me.txtValidation.Text = SetCommonDialog(Lt("Validation Report"), Le("Validation"))
    End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The form closes only when CancelWizard returns True. Otherwise the user stays on this
        ' page with their entries intact.
        If CancelWizard() = True Then
            Me.Close()

        End If
    End Sub

	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        ' These settings are used only to resolve tray names for the printer chosen below. Nothing
        ' is printed here.
        Dim pDoc As Printing.PrintDocument = New Printing.PrintDocument

        pDoc.PrinterSettings = New System.Drawing.Printing.PrinterSettings

        With JobFlow(JobNumber).printReportsOptionUS

            ' Only checked reports are written to the job. An unchecked report is cleared, so it does
            ' not keep the copy count and flag the job already had.
            If chkQualificationReport.Checked Then

                ' A blank copy box counts as zero copies while the report stays flagged on. For
                ' example, a checked box with an empty count gives DoQualificationReport True and
                ' QualificationReportCopies 0.
                If String.IsNullOrWhiteSpace(txtQualificationCopies.Text) Then
                    .QualificationReportCopies = 0

                Else
                    .QualificationReportCopies = CInt(GetAnyNumber(txtQualificationCopies.Text))

                End If
                .DoQualificationReport = True

            Else
                .QualificationReportCopies = 0
                .DoQualificationReport = False

            End If

            ' The trimmed save path is stored whether or not the report is checked.
            .QualificationReportSave = VB.Trim(txtQualifcation.Text)

            If chkStatementOfMailing.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Unlike the qualification block, only an exactly empty box is treated as zero
                ' here. Text made only of spaces is passed to GetAnyNumber.
                If txtStatmentCopies.Text = "" Then
                    .StatementOfMailingReportCopiesPDF = 0
                Else
                    .StatementOfMailingReportCopiesPDF = CInt(GetAnyNumber(txtStatmentCopies.Text))
                End If
                .doStatementMailingReport = True
            Else
                .StatementOfMailingReportCopiesPDF = 0
                .doStatementMailingReport = False
            End If

            .StatementOfMailingReportSavePDF = VB.Trim(txtStatementOfMailing.Text)

            If chkPostageStatements.CheckState = System.Windows.Forms.CheckState.Checked Then
                If txtPostageStatementsCopies.Text = "" Then
                    .PostageStatementCopies = 0
                Else
                    .PostageStatementCopies = CInt(GetAnyNumber(txtPostageStatementsCopies.Text))
                End If
                .doPostageStatements = True

            Else
                .PostageStatementCopies = 0
                .doPostageStatements = False
            End If
            .PostageStatementSave = VB.Trim(txtPostage.Text)

            If chkValidationReport.CheckState = System.Windows.Forms.CheckState.Checked Then

                If txtValidationCopies.Text = "" Then
                    .ValidationReportCopies = 0

                Else
                    .ValidationReportCopies = CInt(GetAnyNumber(txtValidationCopies.Text))

                End If
                .doValidationReport = True

            Else
                .ValidationReportCopies = 0
                .doValidationReport = False
            End If
            .ValidationReportPDFSave = VB.Trim(txtValidation.Text)

            If chkCass3553.CheckState = System.Windows.Forms.CheckState.Checked Then
                If txtCass3553Copies.Text = "" Then
                    .Cass3553ReportCopies = 0

                Else
                    .Cass3553ReportCopies = CInt(GetAnyNumber(txtCass3553Copies.Text))

                End If
                .doCass3553Report = True

            Else
                .Cass3553ReportCopies = 0
                .doCass3553Report = False
            End If

            .Cass3553ReportSave = VB.Trim(txtCASS.Text)


            ' The printer is taken from the list text even when OptYesNo_CheckedChanged has
            ' disabled the list, so whatever printer it last showed is stored.
            .printAllReportsTo = lstPrinters.Text
            ' The settings must point at the chosen printer before the tray lookups below, because
            ' tray names belong to a particular printer.
            pDoc.PrinterSettings.PrinterName = lstPrinters.Text

			' All four tray fields get the same value: the tray chosen in the tray list,
			' looked up by its name.
			.ManifestReportPrinterTray = GetPaperBinRawKindByName(pDoc.PrinterSettings, cmbTray.Text)
			.PostageStatementPrinterTray = GetPaperBinRawKindByName(pDoc.PrinterSettings, cmbTray.Text)

			.QualificationReportPrinterTray = GetPaperBinRawKindByName(pDoc.PrinterSettings, cmbTray.Text)
			.StatementOfMailingReportPrinterTray = GetPaperBinRawKindByName(pDoc.PrinterSettings, cmbTray.Text)

        End With
        ' The form is closed before the wizard is told to advance with this page's key.
        Me.Close()
		
		JWiz_modOCX.GotoNextScreenWiz("PRINT_REPORTS")

	End Sub


	''' <summary>
	''' Lists every installed printer and preselects the one matching the system default. That
	''' selection fires SelectedIndexChanged, which fills the tray list.
	''' </summary>
	Private Sub JWiz_frmPrintReports_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim pDoc As Printing.PrintDocument
		UpdateCaptions(Me)
		Me.Size = New System.Drawing.Size(500, 450)
		pDoc = New Printing.PrintDocument
		pDoc.PrinterSettings = New System.Drawing.Printing.PrinterSettings
		' List the printers
		Me.lstPrinters.Items.Clear()
		For Each sPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
			Me.lstPrinters.Items.Add(sPrinter)
			If sPrinter.Equals(pDoc.PrinterSettings.PrinterName) Then
				Me.lstPrinters.SelectedIndex = Me.lstPrinters.Items.IndexOf(pDoc.PrinterSettings.PrinterName)
			End If
		Next
	End Sub

	''' <summary>
	''' Both text and selection changes rebuild the tray list, so one user change can run
	''' ListPaperBins twice. Each run starts from a cleared combo, so the result is the same.
	''' </summary>
	Private Sub LstPrinters_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPrinters.TextChanged
		ListPaperBins()
	End Sub

	Private Sub LstPrinters_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPrinters.SelectedIndexChanged
		ListPaperBins()
	End Sub

	Private Sub OptYesNo_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optYesNo_1.CheckedChanged, _optYesNo_2.CheckedChanged, _optYesNo_0.CheckedChanged
		' A radio change raises CheckedChanged on both the button losing the check and the one
		' gaining it. Reacting only to the checked sender handles each switch once. Only
		' _optYesNo_0 enables the printer list.
		If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
			If _optYesNo_0.Checked = True Then
				lstPrinters.Enabled = True
			Else
				lstPrinters.Enabled = False
			End If
		End If
	End Sub

	''' <summary>
	''' Lets the copy box take only backspace (code 8) and characters IsNumeric accepts, such as the
	''' digits 0 to 9. Anything else is set to 0, beeps and is marked Handled, so it never reaches
	''' the box. On an error, execution jumps to L0 and whatever KeyAscii holds at that point is
	''' applied.
	''' </summary>
	Private Sub TxtStatmentCopies_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStatmentCopies.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

		On Error GoTo L0

		Dim tmp As String = CStr(Chr(KeyAscii))

		Select Case KeyAscii
			Case 8

			Case Else
				If IsNumeric(tmp) = False Then
					KeyAscii = 0
					Beep()
				End If
		End Select
L0:
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Same filter as TxtStatmentCopies_KeyPress, applied to the validation copy box.
	''' </summary>
	Private Sub TxtValidationCopies_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtValidationCopies.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

		On Error GoTo L0

		Dim tmp As String = CStr(Chr(KeyAscii))

		Select Case KeyAscii
			Case 8

			Case Else
				If IsNumeric(tmp) = False Then
					KeyAscii = 0
					Beep()
				End If
		End Select
L0:
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub

	''' <summary>
	''' Rebuilds the tray combo from the paper sources of the selected printer, or of the default
	''' printer when nothing is selected. It then preselects the tray whose name matches that
	''' printer's default paper source.
	''' </summary>
	Private Sub ListPaperBins()
		Dim pDoc As Printing.PrintDocument
		Dim pBin As Printing.PaperSource

		pDoc = New Printing.PrintDocument
		pDoc.PrinterSettings = New System.Drawing.Printing.PrinterSettings
		If Me.lstPrinters.SelectedIndex <> -1 Then
			pDoc.PrinterSettings.PrinterName = Me.lstPrinters.SelectedItem.ToString
		End If

		' Clearing first stops trays from a previously selected printer from lingering in the
		' list.
		Me.cmbTray.Items.Clear()

		For Each pBin In pDoc.PrinterSettings.PaperSources
			Me.cmbTray.Items.Add(pBin.SourceName)
			If pBin.SourceName = pDoc.PrinterSettings.DefaultPageSettings.PaperSource.SourceName Then
				Me.cmbTray.SelectedIndex = Me.cmbTray.Items.IndexOf(pBin.SourceName)
			End If
		Next

	End Sub

    ''' <summary>
    ''' Asks for a PDF save path, looping until a non-blank path is chosen or the user backs out.
    ''' Backing out returns an empty string.
    ''' </summary>
    Private Function SetCommonDialog(title As String, fileText As String) As String
        Dim path As String = String.Empty
        While String.IsNullOrWhiteSpace(path)
            Dim result As DialogResult
            Using commonDlg As New SaveFileDialog
                commonDlg.Title = title
                commonDlg.FileName = fileText
                commonDlg.Filter = "PDF (*.pdf)|*.pdf"
                If DialogResult.Cancel = commonDlg.ShowDialog(Me) Then Return String.Empty
                path = commonDlg.FileName
            End Using
            If String.IsNullOrWhiteSpace(path) Then Return String.Empty
            If System.IO.File.Exists(path) Then
                ' Style 51 is Yes/No/Cancel buttons (3) plus the exclamation icon (48). No clears
                ' the path so the dialog reopens, Cancel abandons with an empty string, and Yes
                ' deletes the existing file at once, before any report is written to it.
                result = MsgBox(Lt("The file selected already exists, overwrite?"), 51, Lt("OVERWRITE?"))
                If result = DialogResult.No Then
                    path = String.Empty
                ElseIf result = DialogResult.Cancel Then
                    Return String.Empty
                ElseIf result = DialogResult.Yes Then
                    Kill(path)
                End If
            End If
        End While

        ' The extension check is case-sensitive, so "Report.PDF" becomes "Report.PDF.pdf". It runs
        ' after the existence check, so a name with the appended extension is not checked for an
        ' existing file.
        If Not Microsoft.VisualBasic.Right(path, 4) = ".pdf" Then path &= ".pdf"

        Return path


    End Function

End Class
