' Lets the user choose how many copies of each post-sort US report to print, generates those
' reports from the job database into temporary PDFs, merges the copies into one combined PDF and
' opens it. LaunchUSAfterSort fills the count boxes from saved registry values or from the
' caller's defaults, disables report types whose source table is absent, and then blocks in
' ShowDialog. The Render button runs RenderAllReports, which locks the form and calls
' RenderReports. Only a successful render clears the canceled flag, and only then are the counts
' written back to the registry. Leave handlers normalize each count with CheckText.
Option Strict Off
Option Explicit On
Imports System.IO
Friend Class FormUSAfterSort
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Starts True on each launch. CmdRender_Click sets it False only after a successful render, so
	''' closing the dialog any other way (Cancel or the window's close box) skips saving the counts.
	''' </summary>
	Private canceled As Boolean

	''' <summary>
	''' Shows the dialog modally and returns only after it closes. The Short parameters are the
	''' default copy counts, used for any report whose saved registry value is blank.
	''' </summary>
	Public Sub LaunchUSAfterSort(ByRef parent As Form,
													cassR As Short,
													validationR As Short,
													statementR As Short,
													qualificationR As Short,
													postageR As Short,
													periodicalsR As Short,
													manifestR As Short,
													dropshipR As Short)
		canceled = True
		' The saved registry value wins. It is read with an empty default, so a missing key leaves
		' the box blank and the caller's default below takes over.
		txtCassReport.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Cass_Report_To_Print", "", True)
		txtValidationReport.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Validation_Report_To_Print", "", True)
		txtStatementofMailing.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Statement_Of_Mailing_To_Print", "", True)
		txtQualificationReport.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Qualification_Report_To_Print", "", True)
		txtPostageStatement.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Postage_Statement_To_Print", "", True)
		txtPeriodicalReports.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Periodical_Reports_To_Print", "", True)
		txtManifestReport.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Manifest_Report_To_Print", "", True)
		txtDropShipReport.Text = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Drop_Ship_Report_To_Print", "", True)

		' Falls back to the caller's count only when nothing usable was saved. For example, with
		' no saved CASS value and cassR = 2, the box shows "2".
		If String.IsNullOrWhiteSpace(txtCassReport.Text) Then txtCassReport.Text = cassR.ToString
		If String.IsNullOrWhiteSpace(txtValidationReport.Text) Then txtValidationReport.Text = validationR.ToString
		If String.IsNullOrWhiteSpace(txtStatementofMailing.Text) Then txtStatementofMailing.Text = statementR.ToString
		If String.IsNullOrWhiteSpace(txtQualificationReport.Text) Then txtQualificationReport.Text = qualificationR.ToString
		If String.IsNullOrWhiteSpace(txtPostageStatement.Text) Then txtPostageStatement.Text = postageR.ToString
		If String.IsNullOrWhiteSpace(txtPeriodicalReports.Text) Then txtPeriodicalReports.Text = periodicalsR.ToString
		If String.IsNullOrWhiteSpace(txtManifestReport.Text) Then txtManifestReport.Text = manifestR.ToString
		If String.IsNullOrWhiteSpace(txtDropShipReport.Text) Then txtDropShipReport.Text = dropshipR.ToString

		' Periodical reports need the Outside_County_Report table in the temp database. Without it
		' the box is overwritten and greyed out, so its copy count cannot be changed.
		If ImpFile.DbTemp.DoesTableExist("Outside_County_Report") Then
			txtPeriodicalReports.Enabled = True
			lblPeriodicals.Enabled = True
		Else
			txtPeriodicalReports.Text = Le("0")
			txtPeriodicalReports.Enabled = False
			lblPeriodicals.Enabled = False
		End If


		' Manifest reports need both the table and the SimpleVariablePiece option. If either is
		' missing, the box is disabled and its text is overwritten, as for periodicals.
		If ImpFile.DbTemp.DoesTableExist("Manifest_Report_Table") AndAlso ImpFile.soptions.SimpleVariablePiece Then
			txtManifestReport.Enabled = True
			lblManifestReport.Enabled = True
		Else
			txtManifestReport.Text = Le("0")
			txtManifestReport.Enabled = False
			lblManifestReport.Enabled = False
		End If

		If ImpFile.DbTemp.DoesTableExist("Drop_Shipment_Table") Then
			txtDropShipReport.Enabled = True
			lblDropShipReport.Enabled = True
		Else
			txtDropShipReport.Text = Le("0")
			txtDropShipReport.Enabled = False
			lblDropShipReport.Enabled = False
		End If

		' Blocks until the form closes; by then canceled holds the outcome of the session.
		Me.ShowDialog(parent)

		' The boxes are saved as displayed, including the value written into disabled boxes above.
		' That value becomes the saved count on the next launch, so the caller's default is not
		' used for it then.
		If Not canceled Then
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Cass_Report_To_Print", txtCassReport.Text)
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Validation_Report_To_Print", txtValidationReport.Text)
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Statement_Of_Mailing_To_Print", txtStatementofMailing.Text)
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Qualification_Report_To_Print", txtQualificationReport.Text)
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Postage_Statement_To_Print", txtPostageStatement.Text)
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Periodical_Reports_To_Print", txtPeriodicalReports.Text)
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Manifest_Report_To_Print", txtManifestReport.Text)
			gReg.WriteRegistryKey("SOFTWARE\Flagship\iAddress\Options", "Copies_Of_Drop_Ship_Report_To_Print", txtDropShipReport.Text)
		End If
	End Sub


	''' <summary>
	''' Leaves canceled True, so LaunchUSAfterSort writes nothing to the registry.
	''' </summary>
	Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Normalizes a copy count when a box loses focus. Blank becomes "0", a negative number becomes
	''' its absolute value, and anything above 99 becomes "99". For example, "-3" yields "3" and
	''' "250" yields "99"; other text is returned as typed.
	''' </summary>
	Private Function CheckText(inputText As String) As String
		If String.IsNullOrWhiteSpace(inputText) Then inputText = "0"
		If GetAnyShort(inputText) < 0 Then inputText = Math.Abs(GetAnyShort(inputText)).ToString
		If GetAnyShort(inputText) > 99 Then inputText = "99"
		Return inputText
	End Function

	''' <summary>
	''' Generates each requested report once into its own temporary PDF, then builds the combined
	''' AllReports PDF by appending each file as many times as its count asks. A report that fails
	''' to generate has its count set to zero, which leaves it out of the merge. Returns False when
	''' every count is zero or an exception occurs, and True otherwise, including when no report
	''' could be produced.
	''' </summary>
	Private Function RenderReports(cassValue As Short,
										  validationValue As Short,
										  statementValue As Short,
										  qualificationValue As Short,
										  postageValue As Short,
										  periodicalValue As Short,
									  ManifestValue As Short,
								  DropShipValue As Short,
										  Automate As Boolean) As Boolean
		'In this function, we will set the render process into motion.
		'This will be a process in which we pull from the database
		'CASS, Verification, and Variable postage reports and then print them to the temp Folder for
		'the user to view if Automate is true, else if false, we will bypass the acrobat stuff
		Dim reportValue As Short = 0
		' Records whether CloseADO reported an open connection, so the Finally block reopens it
		' only in that case.
		Dim dbAdoOpen As Boolean = False

		'First, if they are all empty, then exit sub
		If cassValue + validationValue + statementValue + qualificationValue + postageValue + periodicalValue + ManifestValue + DropShipValue = 0 Then Return False

		'kill leftover reports from previous run
		For Each fileName As String In My.Computer.FileSystem.GetFiles(GetWorkPath(""), Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "AllReports*")
			' Combined PDFs from earlier runs are removed first. A file that cannot be deleted
			' raises IOException, which is ignored so that rendering still proceeds.
			Try
				File.Delete(fileName)
			Catch ex As IOException

			Finally

			End Try
		Next

		' Every report gets a file name up front, even reports that will not be generated, so the
		' Finally block can delete whichever files exist. Each name is also registered in
		' FilesToBeDeleted.
		Dim CASSFilename As String = GenerateUniqueFileInTempFolder("CASS", ".pdf")
		FilesToBeDeleted.Add(CASSFilename)

		Dim validationFilename As String = GenerateUniqueFileInTempFolder("Validation", ".pdf")
		FilesToBeDeleted.Add(validationFilename)

		Dim PostageFaxFilename As String = GenerateUniqueFileInTempFolder("PostageFax", ".pdf")
		FilesToBeDeleted.Add(PostageFaxFilename)

		Dim QualificationFilename As String = GenerateUniqueFileInTempFolder("Qualification", ".pdf")
		FilesToBeDeleted.Add(QualificationFilename)

		Dim ProductionFilename As String = GenerateUniqueFileInTempFolder("Production", ".pdf")
		FilesToBeDeleted.Add(ProductionFilename)

		Dim statementFilename As String = GenerateUniqueFileInTempFolder("StatementOfMailing", ".pdf")
		FilesToBeDeleted.Add(statementFilename)

		Dim periodicalFilename As String = GenerateUniqueFileInTempFolder("outsideCountyReports", ".pdf")
		FilesToBeDeleted.Add(periodicalFilename)

		Dim ManifestFilename As String = GenerateUniqueFileInTempFolder("VariableManifest", ".pdf")
		FilesToBeDeleted.Add(ManifestFilename)

		Dim DropShipFilename As String = GenerateUniqueFileInTempFolder("DropShipReport", ".pdf")
		FilesToBeDeleted.Add(DropShipFilename)

		' This is the combined output. Unlike the per-report files, it is not removed in the
		' Finally block and remains on disk after this method returns.
		Dim allFilename As String = GenerateUniqueFileInTempFolder("AllReports", ".pdf")
		FilesToBeDeleted.Add(allFilename)

		'Now we have to print the individual reports that needs to be done first.  SO, if there are more than 1 of any of the reports
		'put them together.
		Try
			' The shared ADO connection is closed before a separate read-only DBOLE connection is
			' opened on the same work database; the Finally block restores it.
			dbAdoOpen = ImpFile.CloseADO()
			Using ssDBOLE As DBOLE = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
				' Each report follows the same pattern. Its label turns red while the report is
				' generated, and Invalidate plus Update repaint it at once, because the UI thread
				' is busy until generation ends. A failed generation zeroes the count. reportValue
				' counts report types produced, not copies.
				If cassValue > 0 Then
					lblCass.ForeColor = Color.Red
					lblCass.Invalidate()
					lblCass.Update()

					If CreateCASSReport(ssDBOLE, CASSFilename) Then reportValue += 1 Else cassValue = 0

					lblCass.ForeColor = Color.Black
					lblCass.Invalidate()
					lblCass.Update()
				End If

				If validationValue > 0 Then
					lblValidation.ForeColor = Color.Red
					lblValidation.Invalidate()
					lblValidation.Update()

					If CreateUSValidationReport(ssDBOLE, validationFilename) Then reportValue += 1 Else validationValue = 0

					lblValidation.ForeColor = Color.Black
					lblValidation.Invalidate()
					lblValidation.Update()
				End If

				If postageValue > 0 Then
					lblPostage.ForeColor = Color.Red
					lblPostage.Invalidate()
					lblPostage.Update()

					If CreatePostageFaxReport(ssDBOLE, PostageFaxFilename) Then reportValue += 1 Else postageValue = 0

					lblPostage.ForeColor = Color.Black
					lblPostage.Invalidate()
					lblPostage.Update()
				End If

				If qualificationValue > 0 Then
					lblQualification.ForeColor = Color.Red
					lblQualification.Invalidate()
					lblQualification.Update()

					' With production included, the qualification count survives only if both
					' reports succeed. AndAlso skips the production report when the qualification
					' report fails.
					If chkIncludeProduction.Checked Then
						If CreateUSQualicationReport(ssDBOLE, QualificationFilename) AndAlso
							CreateUSProductionReport(ssDBOLE, ProductionFilename) Then
							reportValue += 1
						Else qualificationValue = 0
						End If
					Else
						If CreateUSQualicationReport(ssDBOLE, QualificationFilename) Then
							reportValue += 1
						Else qualificationValue = 0
						End If
					End If

					lblQualification.ForeColor = Color.Black
					lblQualification.Invalidate()
					lblQualification.Update()
				End If

				If statementValue > 0 Then
					lblStatement.ForeColor = Color.Red
					lblStatement.Invalidate()
					lblStatement.Update()

					If CreateUSStatementOfMailing(ssDBOLE, statementFilename) Then reportValue += 1 Else statementValue = 0

					lblStatement.ForeColor = Color.Black
					lblStatement.Invalidate()
					lblStatement.Update()
				End If

				If periodicalValue > 0 Then
					lblPeriodicals.ForeColor = Color.Red
					lblPeriodicals.Invalidate()
					lblPeriodicals.Update()

					If CreateOutsideCountyReports(ssDBOLE, periodicalFilename) Then reportValue += 1 Else periodicalValue = 0

					lblPeriodicals.ForeColor = Color.Black
					lblPeriodicals.Invalidate()
					lblPeriodicals.Update()
				End If

				If ManifestValue > 0 Then
					lblManifestReport.ForeColor = Color.Red
					lblManifestReport.Invalidate()
					lblManifestReport.Update()

					If CreateUSManifestReport(ssDBOLE, ManifestFilename) Then reportValue += 1 Else ManifestValue = 0

					lblManifestReport.ForeColor = Color.Black
					lblManifestReport.Invalidate()
					lblManifestReport.Update()
				End If

				If DropShipValue > 0 Then
					lblDropShipReport.ForeColor = Color.Red
					lblDropShipReport.Invalidate()
					lblDropShipReport.Update()

					If CreateDropShipReports(ssDBOLE, DropShipFilename) Then reportValue += 1 Else DropShipValue = 0

					lblDropShipReport.ForeColor = Color.Black
					lblDropShipReport.Invalidate()
					lblDropShipReport.Update()
				End If

			End Using

			' Zero means no report was produced, so no combined file is written and the user gets
			' a message instead; the method still returns True.
			If reportValue > 0 Then
				'Now create a PDF in which to add the other PDF files (if checked)
				Using pdfShrpW As PDFSharpW = New PDFSharpW(allFilename)
					'Now we have to put the reports together in the right way.
					If chkCollate.Checked = True Then
						' Collated mode appends one copy of every remaining report per pass until
						' all counts reach zero. With CASS = 2 and validation = 1, the order is
						' CASS, validation, CASS. Each pass lowers at least one positive count,
						' which ends the loop.
						Do While cassValue + validationValue + statementValue + qualificationValue + postageValue + periodicalValue + ManifestValue + DropShipValue > 0
							If cassValue > 0 Then
								pdfShrpW.AppendPDF(CASSFilename)
								cassValue -= 1
							End If
							If validationValue > 0 Then
								pdfShrpW.AppendPDF(validationFilename)
								validationValue -= 1
							End If
							If postageValue > 0 Then
								pdfShrpW.AppendPDF(PostageFaxFilename)
								postageValue -= 1
							End If
							If qualificationValue > 0 Then
								pdfShrpW.AppendPDF(QualificationFilename)
								' The production report follows each qualification copy, in this
								' mode and in the uncollated one.
								If chkIncludeProduction.Checked Then pdfShrpW.AppendPDF(ProductionFilename)
								qualificationValue -= 1
							End If
							If statementValue > 0 Then
								pdfShrpW.AppendPDF(statementFilename)
								statementValue -= 1
							End If
							If periodicalValue > 0 Then
								pdfShrpW.AppendPDF(periodicalFilename)
								periodicalValue -= 1
							End If
							If ManifestValue > 0 Then
								pdfShrpW.AppendPDF(ManifestFilename)
								ManifestValue -= 1
							End If
							If DropShipValue > 0 Then
								pdfShrpW.AppendPDF(DropShipFilename)
								DropShipValue -= 1
							End If
						Loop
					Else
						'Write the reports out one after another.
						For i = 1 To cassValue
							' Uncollated mode appends all copies of one report before moving to
							' the next. The same counts give CASS, CASS, validation. Append order
							' in both modes is CASS, validation, postage, qualification,
							' statement, periodical, manifest, drop ship.
							pdfShrpW.AppendPDF(CASSFilename)
						Next i
						For i = 1 To validationValue
							pdfShrpW.AppendPDF(validationFilename)
						Next i
						For i = 1 To postageValue 'Now we put in the postage report...
							pdfShrpW.AppendPDF(PostageFaxFilename)
						Next i
						For i = 1 To qualificationValue
							pdfShrpW.AppendPDF(QualificationFilename)
							If chkIncludeProduction.Checked Then pdfShrpW.AppendPDF(ProductionFilename)
						Next

						For i = 1 To statementValue
							pdfShrpW.AppendPDF(statementFilename)
						Next i

						For i = 1 To periodicalValue
							pdfShrpW.AppendPDF(periodicalFilename)
						Next i

						For i = 1 To ManifestValue
							pdfShrpW.AppendPDF(ManifestFilename)
						Next i

						For i = 1 To DropShipValue
							pdfShrpW.AppendPDF(DropShipFilename)
						Next i

					End If
				End Using
				' RenderAllReports passes Automate = False, so from this form the combined PDF is
				' opened whenever at least one report was produced.
				If Not Automate Then ShowPDF(allFilename)

			Else
				MsgBox(Lt("Selected reports are not available."), MsgBoxStyle.Information, GetFormMainMenu.Text)
			End If

			' Returned from inside Try; the Finally cleanup still runs before the caller receives
			' the value.
			Return True

		Catch ex As Exception
			GenericException(ex, Lt("Reports were not generated properly."))
			Return False
		Finally
			' Per-report PDFs are deleted on both success and failure, so only the combined file
			' is left behind.
			If File.Exists(CASSFilename) Then Kill(CASSFilename)
			If File.Exists(validationFilename) Then Kill(validationFilename)
			If File.Exists(PostageFaxFilename) Then Kill(PostageFaxFilename)
			If File.Exists(QualificationFilename) Then Kill(QualificationFilename)
			If File.Exists(ProductionFilename) Then Kill(ProductionFilename)
			If File.Exists(statementFilename) Then Kill(statementFilename)
			If File.Exists(periodicalFilename) Then Kill(periodicalFilename)
			If File.Exists(ManifestFilename) Then Kill(ManifestFilename)
			If File.Exists(DropShipFilename) Then Kill(DropShipFilename)
			If dbAdoOpen Then ImpFile.OpenADO()
		End Try

	End Function

	''' <summary>
	''' Closes the dialog only when rendering succeeds, setting canceled False first so
	''' LaunchUSAfterSort saves the counts. On failure the form stays open for another attempt. A
	''' render that produced no report but raised no error also counts as success.
	''' </summary>
	Private Sub CmdRender_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdRender.Click
		'Here we want to check the status of the options form checkboxes
		'If user selected to print reports, put in path name to execute
		'the Print Report function.
		If RenderAllReports() Then
			canceled = False

			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Locks the form while rendering, so the counts cannot change and the buttons cannot be
	''' pressed again. It parses each box with GetAnyShort and passes the counts to RenderReports.
	''' </summary>
	Private Function RenderAllReports() As Boolean
		'this procedure will disable the buttons on the form, gather the inputs from the form
		'display hour glass
		Dim RetVal As Boolean
		Dim enPeriodicals As Boolean
		Dim enManifest As Boolean
		Dim enDropShip As Boolean

		Try
			cmdRender.Enabled = False
			cmdCancel.Enabled = False
			txtCassReport.Enabled = False
			txtValidationReport.Enabled = False
			txtStatementofMailing.Enabled = False
			txtQualificationReport.Enabled = False
			txtPostageStatement.Enabled = False
			' The three optional boxes may already be disabled by LaunchUSAfterSort. Their states
			' are saved here so that Finally restores them instead of enabling them
			' unconditionally.
			enPeriodicals = txtPeriodicalReports.Enabled
			txtPeriodicalReports.Enabled = False
			enManifest = txtManifestReport.Enabled
			txtManifestReport.Enabled = False
			enDropShip = txtDropShipReport.Enabled
			txtDropShipReport.Enabled = False
			Me.Cursor = Cursors.WaitCursor

			' Arguments are positional. The statement count comes before qualification and
			' postage, matching RenderReports' declared parameter order.
			RetVal = RenderReports(GetAnyShort(txtCassReport.Text),
								GetAnyShort(txtValidationReport.Text),
									 GetAnyShort(txtStatementofMailing.Text),
									 GetAnyShort(txtQualificationReport.Text),
								GetAnyShort(txtPostageStatement.Text),
								GetAnyShort(txtPeriodicalReports.Text),
								   GetAnyShort(txtManifestReport.Text),
								   GetAnyShort(txtDropShipReport.Text),
								   False)
		Finally
			' Runs even if parsing or rendering throws, so the form is never left locked with a
			' wait cursor.
			cmdRender.Enabled = True
			cmdCancel.Enabled = True
			txtCassReport.Enabled = True
			txtValidationReport.Enabled = True
			txtStatementofMailing.Enabled = True
			txtQualificationReport.Enabled = True
			txtPostageStatement.Enabled = True
			txtPeriodicalReports.Enabled = enPeriodicals
			txtManifestReport.Enabled = enManifest
			txtDropShipReport.Enabled = enDropShip
			Me.Cursor = Cursors.Default
		End Try

		Return RetVal

	End Function

	Private Sub FormUSAfterSort_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
		' Passes the form to UpdateCaptions each time it loads, before it is shown.
		UpdateCaptions(Me)
	End Sub

	''' <summary>
	''' Clicking or tabbing into a count box selects its whole text, so typing replaces the count
	''' instead of adding digits to it.
	''' </summary>
	Private Sub TxtCassReport_Click(eventSender As Object, eventArgs As EventArgs) Handles txtCassReport.Click
		txtCassReport.SelectionStart = 0
		txtCassReport.SelectionLength = Len(txtCassReport.Text)
	End Sub

	Private Sub TxtCassReport_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtCassReport.Enter
		txtCassReport.SelectionStart = 0
		txtCassReport.SelectionLength = Len(txtCassReport.Text)
	End Sub

	''' <summary>
	''' Each keystroke goes through TrapInvalidKeyInteger. A zero result marks the key as handled so
	''' it is not inserted; otherwise the returned character replaces the one typed.
	''' </summary>
	Private Sub TxtCassReport_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtCassReport.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKeyInteger(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	''' <summary>
	''' Rewrites the box with CheckText's normalized value when focus moves away, for example to the
	''' Render button.
	''' </summary>
	Private Sub TxtCassReport_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtCassReport.Leave
		txtCassReport.Text = CheckText(txtCassReport.Text)
	End Sub

	''' <summary>
	''' Postage statement box: the same select-all, key filtering and Leave normalization as the
	''' CASS box.
	''' </summary>
	Private Sub TxtPostageStatement_Click(eventSender As Object, eventArgs As EventArgs) Handles txtPostageStatement.Click
		txtPostageStatement.SelectionStart = 0
		txtPostageStatement.SelectionLength = Len(txtPostageStatement.Text)
	End Sub

	Private Sub TxtPostageStatement_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtPostageStatement.Enter
		txtPostageStatement.SelectionStart = 0
		txtPostageStatement.SelectionLength = Len(txtPostageStatement.Text)
	End Sub

	Private Sub TxtPostageStatement_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtPostageStatement.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKeyInteger(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	Private Sub TxtPostageStatement_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtPostageStatement.Leave
		txtPostageStatement.Text = CheckText(txtPostageStatement.Text)
	End Sub

	''' <summary>
	''' Qualification box: the same select-all, key filtering and Leave normalization as the CASS
	''' box.
	''' </summary>
	Private Sub TxtQualificationReport_Click(eventSender As Object, eventArgs As EventArgs) Handles txtQualificationReport.Click
		txtQualificationReport.SelectionStart = 0
		txtQualificationReport.SelectionLength = Len(txtQualificationReport.Text)
	End Sub

	Private Sub TxtQualificationReport_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtQualificationReport.Enter
		txtQualificationReport.SelectionStart = 0
		txtQualificationReport.SelectionLength = Len(txtQualificationReport.Text)
	End Sub

	Private Sub TxtQualificationReport_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtQualificationReport.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKeyInteger(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	Private Sub TxtQualificationReport_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtQualificationReport.Leave
		txtQualificationReport.Text = CheckText(txtQualificationReport.Text)
	End Sub

	''' <summary>
	''' Statement of mailing box: the same select-all, key filtering and Leave normalization as the
	''' CASS box.
	''' </summary>
	Private Sub TxtStatementofMailing_Click(eventSender As Object, eventArgs As EventArgs) Handles txtStatementofMailing.Click
		txtStatementofMailing.SelectionStart = 0
		txtStatementofMailing.SelectionLength = Len(txtStatementofMailing.Text)
	End Sub

	Private Sub TxtStatementofMailing_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtStatementofMailing.Enter
		txtStatementofMailing.SelectionStart = 0
		txtStatementofMailing.SelectionLength = Len(txtStatementofMailing.Text)
	End Sub

	Private Sub TxtStatementofMailing_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtStatementofMailing.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKeyInteger(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	Private Sub TxtStatementofMailing_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtStatementofMailing.Leave
		txtStatementofMailing.Text = CheckText(txtStatementofMailing.Text)
	End Sub

	''' <summary>
	''' Validation box: the same select-all, key filtering and Leave normalization as the CASS box.
	''' </summary>
	Private Sub TxtValidationReport_Click(eventSender As Object, eventArgs As EventArgs) Handles txtValidationReport.Click
		txtValidationReport.SelectionStart = 0
		txtValidationReport.SelectionLength = Len(txtValidationReport.Text)
	End Sub

	Private Sub TxtValidationReport_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtValidationReport.Enter
		txtValidationReport.SelectionStart = 0
		txtValidationReport.SelectionLength = Len(txtValidationReport.Text)
	End Sub

	Private Sub TxtValidationReport_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtValidationReport.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKeyInteger(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	Private Sub TxtValidationReport_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtValidationReport.Leave
		txtValidationReport.Text = CheckText(txtValidationReport.Text)
	End Sub

	''' <summary>
	''' Periodical box handlers. The box is disabled when Outside_County_Report is absent, and a
	''' disabled box receives no focus, clicks or keys, so these handlers do not run then.
	''' </summary>
	Private Sub TxtPeriodicalReports_Click(eventSender As Object, eventArgs As EventArgs) Handles txtPeriodicalReports.Click
		txtPeriodicalReports.SelectionStart = 0
		txtPeriodicalReports.SelectionLength = Len(txtPeriodicalReports.Text)
	End Sub

	Private Sub TxtPeriodicalReports_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtPeriodicalReports.Enter
		txtPeriodicalReports.SelectionStart = 0
		txtPeriodicalReports.SelectionLength = Len(txtPeriodicalReports.Text)
	End Sub

	Private Sub TxtPeriodicalReports_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtPeriodicalReports.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = TrapInvalidKeyInteger(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

	Private Sub TxtPeriodicalReports_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtPeriodicalReports.Leave
		txtPeriodicalReports.Text = CheckText(txtPeriodicalReports.Text)
	End Sub
End Class
