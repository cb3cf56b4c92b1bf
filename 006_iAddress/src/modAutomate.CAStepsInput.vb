' Two automation steps for one job in typeAutomate.JobFlow: loading each of its input files into
' ImpFile, and then running the duplicate check with its exports, reports and deletions.
' CA_Auto_InputFile adjusts each input entry by file type, may copy the file to a work path or
' temporary file, and writes a schema.ini beside delimited or fixed-length files. It then builds
' the job file, connects, and loads rows with CreateDBV5. CA_Auto_Duplicates works on the addlist
' table in ImpFile.DbTemp, the same table the input step updates. Both log and return False at the
' first failure. Option Compare Text makes the =, <> and InStr comparisons here case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Threading
Imports iAddress.modProperties
Imports iAddress.modGlobal
Imports MrWizFramework.MrWizUtilities

Partial Module modAutomate

#Region "Automation Wrappers"

	''' <summary>
	''' numFiles is the last index of jfi, not a count, so the loop is inclusive: numFiles=2
	''' processes jfi(0), jfi(1) and jfi(2).
	''' </summary>
	Private Function CA_Auto_InputFile(ByRef index As Integer) As Boolean
		Dim schemaFile As String = ""
		Dim newName As String
		' A value of -1 is raised to 0 so the loop still runs once, for jfi(0).
		If typeAutomate.JobFlow(index).numFiles = -1 Then
			typeAutomate.JobFlow(index).numFiles = 0
		End If
		For idx As Short = 0 To typeAutomate.JobFlow(index).numFiles
			'create the Schema that is needed for CreateJobFile
			If idx Then
				MergeFlag = True
				globalTableNameVariable = Nothing
				ImpFile.CloseADO()
			End If
			With typeAutomate.JobFlow(index).jfi(idx)
				' Access 97 and ODBC sources keep their typed fields instead of being read as
				' text.
				If .inputFileTypeFromSignature = "Microsoft Access 97" Then
					.allFieldsAsText = False
				ElseIf .IsODBC() Then
					.allFieldsAsText = False
				' The match needs a space before the extension at the end of inputFileType, for
				' example "... .xlsx".
				ElseIf .inputFileType.ToLower.EndsWith(" .xlsx") OrElse
					   .inputFileType.ToLower.EndsWith(" .xlsb") OrElse
					   .inputFileType.ToLower.EndsWith(" .xlsm") Then
					'im not sure what the reason for this is, but ever since jwiz 11 (xlsx), we have to copy this file to a temporary file.  Otherwise jwiz has an issue with this file
					'We use to do this with both of the below, if statements, but this was done because we use to create a schema with fields as text for comma/tab(specified) but this now causes jwiz an issue, so this is why we split it up
					.InputFile = CopyToTemporaryFile(.InputFile)
					' The temporary copy is queued in FilesToBeDeleted so it can be removed later.
					FilesToBeDeleted.Add(.InputFile)
				Else
					Select Case Path.GetExtension(.InputFile.ToUpper)
						Case ".MDB", ".DBF", ".ACCDB"
							.allFieldsAsText = False
						Case ".CSV"
							' Any CSV whose specifyDelimiter is not ";" gets csvDelimited=True.
							' Because the csvDelimited branch below is tested before
							' specifyDelimiter, such a file gets a comma schema even if
							' specifyDelimiter is "|". A ";" leaves csvDelimited as configured, so
							' the specify branch can write a ";" schema.
							If .specifyDelimiter <> ";" Then .csvDelimited = True
					End Select
				End If

				' These text-based inputs get a schema.ini written into the file's own folder. If
				' that folder is not writable, the file is copied to the work path, made Normal
				' (clearing read-only) and used from there.
				If .fixedLengthTemplate <> "" Or .fixedLengthTemplateList <> "" Or .tabDelimited = True Or .specifyDelimiter <> "" Or .csvDelimited = True Then
					If CanWriteToPath(StripFileName(.InputFile)) = False Then
						FileCopy(.InputFile, GetWorkPath(StripPathName(.InputFile)))
						SetAttr(GetWorkPath(StripPathName(.InputFile)), FileAttribute.Normal)
						.InputFile = GetWorkPath(StripPathName(.InputFile))
					End If
				End If

				If .fixedLengthTemplate <> "" Or .fixedLengthTemplateList <> "" Or .tabDelimited = True Or .specifyDelimiter <> "" Or .csvDelimited = True Then
					If InStr(1, StripPathAndExtension(.InputFile), ".") > 0 Or InStr(1, StripPathAndExtension(.InputFile), "#") > 0 Then
						newName = Replace(StripPathAndExtension(.InputFile), ".", "_") & StripButExtension(.InputFile)
						newName = Replace(StripPathAndExtension(newName), "#", "_") & StripButExtension(.InputFile)
						FileCopy(.InputFile, GetWorkPath(newName))
						.InputFile = GetWorkPath(newName)
					End If
					' Only the first matching format writes a schema, in this order: fixed length,
					' tab, CSV, then specified delimiter.
					If .fixedLengthTemplate <> "" Or .fixedLengthTemplateList <> "" Then
						CreateFixedLengthSchemaFromTemplate(StripPathName(.InputFile), StripFileName(.InputFile), .fixedLengthTemplate, .fixedLengthTemplateList, .isHeaderRow, .characterSet)
						schemaFile = AddDirSep(StripFileName(.InputFile)) & "schema.ini"
						' The generated schema text is kept on the entry as well as left on disk.
						.fixedLengthSchema = My.Computer.FileSystem.ReadAllText(schemaFile)
					ElseIf .tabDelimited Then
						' Text fields are forced only when the config did not set allFieldsAsText
						' itself.
						If Not .allFieldsAsTextSetInConfig Then .allFieldsAsText = True 'when creating these schema files, the field type should always be text
						CreateTabSchema(StripPathName(.InputFile), StripFileName(.InputFile), .isHeaderRow, .allFieldsAsText, .characterSet, .textDelimiter)
						schemaFile = AddDirSep(StripFileName(.InputFile)) & "schema.ini"
					ElseIf .csvDelimited Then
						If Not .allFieldsAsTextSetInConfig Then .allFieldsAsText = True 'when creating these schema files, the field type should always be text
						CreateSpecifySchema(StripPathName(.InputFile), StripFileName(.InputFile), .isHeaderRow, ",", .allFieldsAsText, .characterSet, .textDelimiter)
						schemaFile = AddDirSep(StripFileName(.InputFile)) & "schema.ini"
					ElseIf .specifyDelimiter <> "" Then
						If Not .allFieldsAsTextSetInConfig Then .allFieldsAsText = True 'when creating these schema files through iaddress gui, the field type should always be text, except for fixed length
						' Names longer than 64 characters are swapped for a temporary copy before
						' the schema is written. The schema therefore names the copy, which is
						' also queued for deletion.
						If Len(StripPathName(.InputFile)) > 64 Then
							.InputFile = CopyToTemporaryFile(.InputFile)
							FilesToBeDeleted.Add(.InputFile)
						End If
						CreateSpecifySchema(StripPathName(.InputFile), StripFileName(.InputFile), .isHeaderRow, .specifyDelimiter, .allFieldsAsText, .characterSet, .textDelimiter)
						schemaFile = AddDirSep(StripFileName(.InputFile)) & "schema.ini"
					End If
				End If
			End With
			'create the jobfile on the selected infile
			If DoCreateJobFile(typeAutomate.JobFlow(index).jfi(idx)) = False Then
				Return False
			End If
			'connect to the selected infile
			SetImportDBRS(GetFormMainMenu(), typeAutomate.JobFlow(index).jfi(idx), schemaFile)

			' A connection failure shows as rsADO being Nothing. The job number is logged 1-based
			' (index+1).
			If ImpFile.rsADO Is Nothing Then
				LogIt(Lt("Job") & " " & index + 1 & Le(" - ") & Lt("Connecting to the input File") & " " & typeAutomate.JobFlow(index).jfi(idx).InputFile & " " & Lt("failed") & ": " & Today & " " & TimeOfDay, 2, False)
				Return False
			End If

			' An empty company is replaced with Customer("0") before a clone of it is assigned to
			' ImpFile.
			If typeAutomate.JobFlow(index).company.IsEmpty Then typeAutomate.JobFlow(index).company = New Customer("0")

			ImpFile.company = DirectCast(typeAutomate.JobFlow(index).company.Clone(), Customer)
			GetFormMainMenu.lblJobName.Text = typeAutomate.JobFlow(index).JOBNAME
			ImpFile.JOBNAME = typeAutomate.JobFlow(index).JOBNAME
			If CreateDBV5(typeAutomate.JobFlow(index).jfi(idx)) = False Then
				LogIt(Lt("Job") & " " & index + 1 & Lt(" - Loading File ") & typeAutomate.JobFlow(index).jfi(idx).InputFile & " " & Lt("failed") & ": " & Today & " " & TimeOfDay, 2, False)
				Return False
			End If
			' The file joins the job's merged files once its rows are in, as the program's own import
			' adds it: its MERGEFILE number is its merge id.
			ImpFile.mergedFiles.Add(typeAutomate.JobFlow(index).jfi(idx).InputFile)

			' Seed records are applied after every file load, not once per job.
			If typeAutomate.JobFlow(index).seedRecords IsNot Nothing AndAlso typeAutomate.JobFlow(index).seedRecords.Count > 0 Then
				ParseAndSetSeedRecords(typeAutomate.JobFlow(index).seedRecords)
			End If

			' Rows are tagged by file position, 1-based, so the file at idx=1 has MERGEFILE=2.
			' Those rows are moved to MERGEFILE=-1.
			If typeAutomate.JobFlow(index).jfi(idx).seedRecordTable = True Then
				ImpFile.DbTemp.Execute("UPDATE addlist SET MERGEFILE=-1 WHERE MERGEFILE=" & (idx + 1).ToString)
			End If
		Next
		' Reached only after every input entry has loaded.
		Return True
	End Function
	''' <summary>
	''' Runs the threaded dupe check on the loaded records, then the optional common exports, common
	''' report, subtraction, dupe exports, dupe report and deletion in that order. It stops at the
	''' first failure.
	''' </summary>
	Private Function CA_Auto_Duplicates(ByRef index As Integer) As Boolean

		Setup_Before_Validation()
		Dim xret As DupeResults
		SetPBar(Lt("Processing Dupes"))
		LogIt(Lt("Processing Duplicates") & " " & Today & " " & TimeOfDay, 2, False)

		SetupDupes(index)
		xret = DupeCheckThreaded(typeAutomate.JobFlow(index).dupeOption, GetFormMainMenu.ProgressBar, GetFormMainMenu.lblautoview)

		If xret.Success() = False Then
			LogIt(Lt("Job") & " " & index + 1 & " - " & Lt("Dupe Failed") & " (" & xret.ErrorMessage & ")" & Today & " " & TimeOfDay, 2, False)
			Return False
		End If

		' exportCommon is checked for each entry, and entries with an empty exportFile are
		' skipped.
		For subIndex As Integer = 0 To typeAutomate.JobFlow(index).automationExportOption.CommonExport.Count - 1
			If typeAutomate.JobFlow(index).dupeOption.exportCommon AndAlso
					   typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportFile <> "" Then
				' The common table holds rows from files other than killFile whose nonzero dupes
				' group also occurs in killFile. With killFile=1, a file-2 row with dupes=7 is
				' included only if some file-1 row also has dupes=7.
				ImpFile.DbTemp.Execute("select * into common from addlist where mergefile <> " & CInt(typeAutomate.JobFlow(index).dupeOption.killFile) & " And dupes <> 0 And dupes in (select dupes from addlist where mergefile =" & CInt(typeAutomate.JobFlow(index).dupeOption.killFile) & ")")
				Using form As New FormExportDatabase2
					form.UseExportForm("common")
					form.DBType.Text = typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportFileType
					If typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportFileType = "Specify Delimiter" Then
						form.txtDelimiter.Text = typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportSpecifyDelimiter
					End If
					If typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportSpecifiedFields <> "" Then
						form.ChkChooseExport.Checked = True
						form.SetNormalFields(typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportSpecifiedFields)
					Else
						form.ChkChooseExport.Checked = False
					End If
					' Any existing target file is deleted first so the export starts from scratch.
					If IO.File.Exists(typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportFile) Then
						Kill(typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportFile)
					End If
					' The reverse-sort setting is applied only when it is numeric; otherwise the
					' form keeps its default.
					If IsNumeric(typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportReverseSortOrder) Then
						form.chkReverseSortOrder.Checked = typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportReverseSortOrder
					End If
					ClearExtrasRegistry("CA_DB")
					Dim results As String = SetupExportAndDoExport(form, index, subIndex, 2, typeAutomate.JobFlow(index).automationExportOption.CommonExport(subIndex).exportFile)
					' A non-empty result string is the error text. Returning here skips the drop
					' below, so the common table remains in DbTemp.
					If String.IsNullOrWhiteSpace(results) = False Then
						LogIt(Lt("Job") & " " & index + 1 & " - " & Lt("Dupe Export Failed") & " (" & results & ")" & Today & " " & TimeOfDay, 2, False)
						Return False
					End If
					' The table is dropped after each export so the next entry's SELECT INTO can
					' create it again.
					ImpFile.DbTemp.Execute("drop table common")
				End Using
			End If
		Next
		' The common report and subtraction both run before the duplicate exports and deletion.
		If typeAutomate.JobFlow(index).dupeOption.commonReportFilename <> "" Then
			currentSection = "Saving commong records report"
			LogIt(Lt("Saving Common Records Report") & " " & Today & " " & TimeOfDay, 2, False)
			DoPrintCommonReport(typeAutomate.JobFlow(index).dupeOption, xret, typeAutomate.JobFlow(index).dupeOption.commonReportFilename)
		End If
		If typeAutomate.JobFlow(index).dupeOption.subtract Then
			currentSection = "Removing common records"
			LogIt(Lt("Removing Common Records") & " " & Today & " " & TimeOfDay, 2, False)
			doSubtract(typeAutomate.JobFlow(index).dupeOption)
		End If
		If typeAutomate.JobFlow(index).dupeOption.exportDuplicate Then
			For subIndex As Integer = 0 To typeAutomate.JobFlow(index).automationExportOption.DupeExport.Count - 1
				Using form As New FormExportDatabase2
					If typeAutomate.JobFlow(index).dupeOption.exportDupes Then
						dupeOptionAutomation = 1001
					Else
						dupeOptionAutomation = 1002
					End If
					form.DBType.Text = typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportFileType
					If typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportFileType = "Specify Delimiter" Then
						form.txtDelimiter.Text = typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportSpecifyDelimiter
					End If
					If typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportSpecifiedFields <> "" Then
						form.ChkChooseExport.Checked = True
						form.SetNormalFields(typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportSpecifiedFields)
					Else
						form.ChkChooseExport.Checked = False
					End If
					' As with common exports, an existing file is removed before writing.
					If IO.File.Exists(typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportFile) Then Kill(typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportFile)
					If IsNumeric(typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportReverseSortOrder) Then
						form.chkReverseSortOrder.Checked = typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportReverseSortOrder
					End If
					ClearExtrasRegistry("CA_DB")
					Dim results As String = SetupExportAndDoExport(form, index, subIndex, 1, typeAutomate.JobFlow(index).automationExportOption.DupeExport(subIndex).exportFile)
					If String.IsNullOrWhiteSpace(results) = False Then
						LogIt(Lt("Job") & " " & index + 1 & " - " & Lt("Dupe Export Failed") & " (" & results & ")" & Today & " " & TimeOfDay, 2, False)
						Return False
					End If
				End Using
			Next
		End If

		If typeAutomate.JobFlow(index).dupeOption.dupeReportFilename <> "" Then
			SetMainCaption(Lt("Creating Dupe Report"))
			doJWizPrintDupeReport(typeAutomate.JobFlow(index).dupeOption, xret)
		End If
		' After deleteDupe the thread pauses one second before the record check below.
		If typeAutomate.JobFlow(index).dupeOption.deleteDupes Then
			deleteDupe(xret)
			Thread.Sleep(1000)
		End If
		UnsetPBar()
		' A recordset with both EOF and BOF set is empty, meaning deletion removed every record.
		If ImpFile.Rstemp.EOF And ImpFile.Rstemp.BOF Then
			'we just killed all the records, can't go on
			GenericException(Nothing, Le("IADD:5001"), Lt("Job has no records after dupe elimination. Aborting."), Lt("Job has no records"))
			Return False
		End If

		Return True
	End Function

#End Region

End Module
