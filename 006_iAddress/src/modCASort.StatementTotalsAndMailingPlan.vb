' Formats sort statement lines and totals, builds a text report of bundle counts by level from the
' job's Access database, and writes mailing plan files. InternalMailingPlan asks the user for a
' target file, stores it in a CASortDetails and hands off to CreateMailingPlan. CreateMailingPlan
' fixes the extension and chooses either the machineable text writer or CreateMailingPlanFile. All
' of these read the shared ImpFile options. Option Compare Text makes every string "=" and "<>"
' here case-insensitive, so ".TXT" matches ".txt" and sort types or levels match in any case.
Option Compare Text

Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Windows.Forms

Partial Module modCASort
	''' <summary>
	''' Each spacing argument is a comma-separated list of widths read by index. line1Spacing needs
	''' four fields, line2 two (used only with includeAverageCost), line3 four, line4 one and line5
	''' three. A missing field throws IndexOutOfRangeException, and a non-numeric one fails in
	''' CShort. With restructurePricing, the count and tax rate are still printed, but every money
	''' amount becomes the "$--.--" placeholder.
	''' </summary>
	Private Function StatementTotalsSummary(ByRef restructurePricing As Boolean, ByRef line1Spacing As String, ByRef line2Spacing As String, ByRef line3Spacing As String, ByRef line4Spacing As String, ByRef line5Spacing As String, ByRef includeAverageCost As Boolean, ByRef totalCost As Decimal, ByVal TotalCount As Int64) As String
		Dim avgCost As Decimal = 0
		Dim sb As New StringBuilder
		' A nonzero Int64 converts to True, so a zero count skips the division and the average
		' stays 0. For example, a cost of 1500 over 1200 pieces gives an average of 1.25.
		If TotalCount Then avgCost = totalCost / TotalCount

		Dim ls1() = Strings.Split(line1Spacing, ",")
		Dim ls2() = Strings.Split(line2Spacing, ",")
		Dim ls3() = Strings.Split(line3Spacing, ",")
		Dim ls4() = Strings.Split(line4Spacing, ",")
		Dim ls5() = Strings.Split(line5Spacing, ",")

		If restructurePricing Then
			sb.AppendLine(
				LeftSpace(Lt("SUB-TOTAL"), ls1(0)) &
				LeftSpace(TotalCount, ls1(1)) &
				Space(CShort(ls1(2))) & LeftSpace("$--.--", ls1(3)))
			If includeAverageCost Then
				sb.AppendLine(LeftSpace(Lt("AVERAGE COST"), ls2(0)) &
				                LeftSpace("$--.--", ls2(1)))
			End If
			sb.AppendLine(
				LeftSpace(Lt("TAX"), ls3(0)) &
				Space(CShort(ls3(1))) & LeftSpace(CStr(ImpFile.CASortOptions.taxRate) & "%", ls3(2)) &
				LeftSpace("$--.--", ls3(3)))
			sb.AppendLine(Space(CShort(ls4(0))) & "----------")
			sb.Append(LeftSpace(Lt("TOTAL"), ls5(0)) &
			               Space(CShort(ls5(1))) & LeftSpace("$--.--", ls5(2)))
		Else
			sb.AppendLine(
				LeftSpace(Lt("SUB-TOTAL"), ls1(0)) &
				LeftSpace(TotalCount, ls1(1)) &
				Space(CShort(ls1(2))) & LeftSpace("$" & totalCost.ToString("#,###,###.00"), ls1(3)))
			If includeAverageCost Then
				sb.AppendLine(LeftSpace(Lt("AVERAGE COST"), ls2(0)) &
					LeftSpace("$" & avgCost.ToString("#,###,##0.00000"), ls2(1)))
			End If

			sb.AppendLine(
				LeftSpace(Lt("TAX"), ls3(0)) &
				Space(CShort(ls3(1))) & LeftSpace(CStr(ImpFile.CASortOptions.taxRate) & "%", ls3(2)) &
				LeftSpace("$" & (totalCost * (ImpFile.CASortOptions.taxRate * 0.01)).ToString("#,###,###.00"), ls3(3)))
			sb.AppendLine(Space(CShort(ls4(0))) & "----------")
			sb.Append(LeftSpace(Lt("TOTAL"), ls5(0)) &
				Space(CShort(ls5(1))) & LeftSpace("$" & (totalCost * (1 + ImpFile.CASortOptions.taxRate * 0.01)).ToString("#,###,###.00"), ls5(2)))
		End If


		' Assigning to the function name and then returning it yields the same string.
		StatementTotalsSummary = sb.ToString
		Return StatementTotalsSummary
	End Function
	 ''' <summary>
	 ''' Produces the report only for the "Publications Mail DFP" sort type, and only when BUNDLE
	 ''' has a publevel column. In every other case it returns an empty string. The ADO connection
	 ''' is closed while this separate read-only connection is used.
	 ''' </summary>
	 Public Function GetCANDGSortReport() As String
		Dim result As String
		If Not "Publications Mail DFP" = ImpFile.CASortOptions.sortType Then Return String.Empty
		Dim totalN As Integer = 0
		Dim totalR As Integer = 0
		Dim totalL As Integer = 0
		Dim NF As New List(Of String)
		Dim LF As New List(Of String)

		Dim sb As New StringBuilder
		Dim CloseOpen As Boolean
		Try
			CloseOpen = ImpFile.CloseADO
			Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
				If Not db.DoesFieldExist("BUNDLE", "publevel") Then
					Return String.Empty
				End If
				' Totals are summed per level. Levels other than N, R and L are ignored, and a
				' level with no rows keeps a total of 0.
				Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT publevel, sum(COUNT) as cc From BUNDLE group by publevel", db.connection)
					Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader
						While dr.Read
							Dim lev As String = FVS(dr, "publevel")
							If lev = "N" Then
								totalN = FVI(dr, "cc")
							ElseIf lev = "R" Then
								totalR = FVI(dr, "cc")
							ElseIf lev = "L" Then
								totalL = FVI(dr, "cc")
							End If
						End While
					End Using
				End Using
				' Regional counts are grouped by the first three characters of pc, and each entry
				' is padded to 12 characters. A line is flushed once the list exceeds five
				' entries, so regional lines hold six entries; 13 groups print as lines of 6, 6
				' and 1.
				Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT publevel, left(pc,3) AS fsa, sum(COUNT) as cc From BUNDLE " &
																		 "Where publevel = 'R' group by publevel, left(pc,3) ORDER BY left(pc,3)", db.connection)
					Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader
						Dim tnl As New List(Of String)
						While dr.Read
							If FVS(dr, "publevel") = "R" Then
								tnl.Add(SpaceFix(FVS(dr, "FSA") & " = " & FVS(dr, "cc"), 12))
								If tnl.Count > 5 Then
									NF.Add(String.Join("", tnl))
									tnl.Clear()
								End If
							End If
						End While
						If tnl.Count > 0 Then
							NF.Add(String.Join("", tnl))
						End If
					End Using
				End Using
				Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT publevel, left(pc,3) AS fsa, sum(COUNT) as cc From BUNDLE Where publevel = 'L' group by publevel, left(pc,3) ORDER BY left(pc,3)", db.connection)
					Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader
						Dim tnl As New List(Of String)
						While dr.Read
							tnl.Add(SpaceFix(FVS(dr, "FSA") & " = " & FVS(dr, "cc"), 12))
							' Local rural lines are flushed at exactly five entries, and any
							' remainder is written after the loop.
							If tnl.Count = 5 Then
								LF.Add(String.Join("", tnl))
								tnl.Clear()
							End If
						End While
						If tnl.Count > 0 Then
							LF.Add(String.Join("", tnl))
						End If
					End Using
				End Using
			End Using

			Dim tsb As New StringBuilder
			tsb.AppendLine.AppendLine()
			tsb.AppendLine(Lt("--NDG Report--")).AppendLine.AppendLine()
			tsb.AppendLine(Lt("National"))
			tsb.AppendLine(Lt("Number of Records") & " = " & totalN.ToString).AppendLine()
			tsb.AppendLine(Lt("Regional "))
			tsb.AppendLine(Lt("Number of Records") & " = " & totalR.ToString)
			For Each s In NF
				tsb.AppendLine(s)
			Next
			tsb.AppendLine(Lt("Local Rural"))
			tsb.AppendLine(Lt("Number of Records") & " = " & totalL.ToString)
			For Each s In LF
				tsb.AppendLine(s)
			Next
			result = tsb.ToString
		Finally
			If CloseOpen Then ImpFile.OpenADO()
		End Try
		Return result
	End Function
	''' <summary>
	''' With restructure on, the output is two lines with no trailing newline. The first shows count
	''' minus restructureCount at the given price and cost. The second shows restructureCount at a
	''' fixed 0.05 with a placeholder cost. For example, a count of 1000 with 200 restructured
	''' prints 800, then 200.
	''' </summary>
	Private Function StatementFormat(ByRef Name_Renamed As String, ByRef count As Long, ByRef price As Decimal, ByRef cost As Decimal, ByRef restructureCount As Integer) As String
		If ImpFile.CASortOptions.restructure Then
			StatementFormat = Space(4) & RightSpace(Name_Renamed, 26) & " :" &
							  LeftSpace(count - restructureCount, 10) &
							  Space(13) & LeftSpace("$" & price.ToString("##0.00000"), 10) & "   " &
							  LeftSpace("$" & cost.ToString("#,###,###.00"), 15) & Environment.NewLine &
							  Space(42) & LeftSpace(restructureCount, 10) & "   " &
							  LeftSpace("$" & (0.05).ToString("#,###,##0.00"), 10) & "   " & LeftSpace("$--.--", 15)
		Else
			StatementFormat = Space(4) & RightSpace(Name_Renamed, 26) & " :" &
							  LeftSpace(count, 10) &
							  Space(10) & "   " & LeftSpace("$" & price.ToString("##0.00000"), 10) & "   " &
							  LeftSpace("$" & cost.ToString("#,###,###.00"), 15)
		End If
	End Function

	''' <summary>
	''' A variant of StatementFormat that adds a weight column. Each line it emits ends with a
	''' newline, and the restructured second line repeats the weight but shows placeholders for
	''' price and cost.
	''' </summary>
	Private Function StatementFormatVariable(ByRef Name_Renamed As String, ByRef count As Integer, ByRef weight As Decimal, ByRef price As Decimal, ByRef cost As Decimal, ByRef restructureCount As Integer) As String
		If ImpFile.CASortOptions.restructure Then
			StatementFormatVariable = Space(2) & RightSpace(Name_Renamed, 26) & " :" &
									 LeftSpace(count, 9) &
			                         Space(9) & LeftSpace(weight.ToString("##0.00") & "g", 9) & LeftSpace("$" & price.ToString("##0.00"), 9) & "   " &
									 LeftSpace("$" & cost.ToString("#,###,###.00"), 15) & Environment.NewLine &
			                         Space(39) & LeftSpace(restructureCount, 9) &
			                         LeftSpace(weight.ToString("##0.00") & "g", 9) & LeftSpace("$--.--", 9) & "   " & LeftSpace("$--.--", 15) & Environment.NewLine
		Else
			StatementFormatVariable = Space(2) & RightSpace(Name_Renamed, 26) & " :" &
									 LeftSpace(count, 9) &
									 Space(9) & LeftSpace(weight.ToString("##0.00") & "g", 9) & LeftSpace("$" & price.ToString("##0.00"), 9) & "   " &
									 LeftSpace("$" & cost.ToString("#,###,###.00"), 15) & Environment.NewLine

		End If
	End Function
	''' <summary>
	''' Cancelling the dialog at any point exits without creating a plan. Exceptions are reported
	''' through GenericException and are not rethrown.
	''' </summary>
	Public Sub InternalMailingPlan(ByRef extension As String, ByRef extensionDescription As String, ByRef progBar As ProgressBar,
	                               ByRef progTitle As Label)

		Try
			Dim MailingPlanFile = ""

			Dim sortDetails As New CASortDetails
			SetSortDetailsFromImpfile(sortDetails)

			Dim enhancedSaveFileDialog As New SaveFileDialog With {.Title = extensionDescription}

			enhancedSaveFileDialog.Filter = extensionDescription & " (*" & extension & ")|*" & extension


			enhancedSaveFileDialog.InitialDirectory = GetUserOutputPath()

			' Text plans default to the job name; any other extension gets a generated name based
			' on the mailing plan ID and whether the sort type is machineable.
			If extension = ".txt" Then
				enhancedSaveFileDialog.FileName = ImpFile.JOBNAME & extension
			Else
				enhancedSaveFileDialog.FileName = GenerateESTName(ImpFile.CASortOptions.mailingPlanID,
				                                                  isMachineable(ImpFile.CASortOptions.sortType)) & extension
			End If
			enhancedSaveFileDialog.CheckPathExists = True
			enhancedSaveFileDialog.DefaultExt = extension


			If enhancedSaveFileDialog.ShowDialog = DialogResult.Cancel Then Exit Sub
			' The dialog is shown again until the chosen file has the required extension, compared
			' without regard to case.
			Do Until StripButExtension(enhancedSaveFileDialog.FileName) = extension
				MsgBox(Lt("The file extension must be") & " " & extension, MsgBoxStyle.OkOnly, "iAddress™")
				If enhancedSaveFileDialog.ShowDialog = DialogResult.Cancel Then Exit Sub
			Loop

			' If the dialog returned an empty name, the plan file stays empty and
			' CreateMailingPlan then rejects it unless automation is on.
			If enhancedSaveFileDialog.FileName <> ("") Then MailingPlanFile = enhancedSaveFileDialog.FileName
			enhancedSaveFileDialog = Nothing

			sortDetails.MailingPlanFile = MailingPlanFile

			CreateMailingPlan(sortDetails, progBar, progTitle)

		Catch ex As Exception
			GenericException(ex, "IADD:2354", Lt("Failed to create the mailing plan file"))
		End Try
	End Sub
	''' <summary>
	''' Writes one comma-separated line for each addlist row with a listorder above 0, in list
	''' order. The lines go to an ASCII text file in the work path, which is then either zipped into
	''' the target or copied to it. When no target is set and zipped is True, the target is the work
	''' file's name with .txt replaced by .zip.
	''' </summary>
	Public Sub CreateMachineableMailingPlanFile(ByRef sortDetails As CASortDetails, ByVal zipped As Boolean)
		Dim ESTfile = GetArticleNumber(sortDetails.mailType, sortDetails.mailSize)

		Dim estFilename As String = sortDetails.MailingPlanFile

		Dim mtpFile As String = GenerateESTFileName(GetWorkPath(), ".txt", "", True, ImpFile.SOMId)
		If String.IsNullOrWhiteSpace(estFilename) And zipped Then
			estFilename = mtpFile.Replace(".txt", ".zip")
		End If
		Dim sql As String = "SELECT listorder, pc FROM addlist WHERE listorder > 0 " &
							" ORDER BY listorder"
		Dim uzt As DataTable
		' The rows come from ImpFile's open ADO connection when one is present; otherwise PJFFile
		' is opened read-only. Either way, the mailing plan ID is saved under MP_PRINT_EST.
		If ImpFile.rsADO IsNot Nothing Then
			uzt = ImpFile.dbADO.GetDataTable(sql)
			SaveField("MP_PRINT_EST", sortDetails.mailingPlanID)
		Else
			Using db = New DBOLE(sortDetails.PJFFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ)
				uzt = db.GetDataTable(sql)
				SaveField(db, "MP_PRINT_EST", sortDetails.mailingPlanID)
			End Using
		End If
		Using uspsMtp As New StreamWriter(mtpFile, False, Encoding.ASCII)
			For Each ms As DataRow In uzt.Rows
				' The fields are record type 11, list order, site number of deposit, the mailing
				' date as yyyyMMdd, 1, the article number, the piece weight to two decimals, the
				' formatted postal code and three trailing zero fields.
				uspsMtp.WriteLine("11,," & ms("LISTORDER").ToString & ",," &
								  sortDetails.SiteNumberOfDeposit & "," &
								  ImpFile.mailingDate.ToString("yyyyMMdd") & ",1," & ESTfile & "," &
								  ImpFile.CASortOptions.pieceWeight.ToString("F2") & ",," &
								  FixPC(ms("PC").ToString) & ",0,0,0.00")
			Next
		End Using
		' ZipFile.Open in Create mode throws if the file already exists, so any earlier target is
		' removed first.
		If File.Exists(estFilename) Then
			File.Delete(estFilename)
		End If
		If zipped Then
			Using zip As ZipArchive = ZipFile.Open(estFilename, ZipArchiveMode.Create)
				zip.CreateEntryFromFile(mtpFile, Path.GetFileName(mtpFile), CompressionLevel.Fastest)
			End Using
			' The work text file is deleted only after zipping; in the copy branch it stays in the
			' work path.
			If File.Exists(mtpFile) Then File.Delete(mtpFile)
		Else
			FileCopy(mtpFile, estFilename)
		End If
	End Sub
	''' <summary>
	''' Progress controls are updated only when both are supplied and automation is off. The target
	''' folder is checked only when automation is off.
	''' </summary>
	Public Sub CreateMailingPlan(ByRef sortDetails As CASortDetails, ByRef progBar As ProgressBar, ByRef progTitle As Label)

		Try
			If progBar IsNot Nothing And progTitle IsNot Nothing And Not Automation_ON Then
				progTitle.Text = Lt("Creating Mailing Plan")
				progBar.Value = 0
				progBar.Visible = True
				progTitle.Visible = True
				progTitle.Update()
				progBar.Update()
			End If

			If Not DirectoryExists(StripFileName(sortDetails.MailingPlanFile)) AndAlso Not Automation_ON Then
				MsgBox(Lt("Invalid filename for mailing plan") & Environment.NewLine & Lt("Provided") &
					   ":" & sortDetails.MailingPlanFile, 48, Lt("Error Creating Mailing Plan"))
				Return
			End If

			' Machineable plans are always written as unzipped .txt. Any other extension is
			' replaced with .txt.
			If isMachineable(CStr(sortDetails.mailType)) Then
				If StripButExtension(sortDetails.MailingPlanFile) <> ".txt" Then
					sortDetails.MailingPlanFile = StripExtension(sortDetails.MailingPlanFile) & ".txt"
				End If
				CreateMachineableMailingPlanFile(sortDetails, False)
			Else

				Dim ext As String = StripButExtension(sortDetails.MailingPlanFile)

				' Non-machineable plans keep a .zip or .xml extension; any other extension becomes
				' .zip. Only .zip leads to compressed output.
				If ext <> ".zip" And ext <> ".xml" Then
					ext = ".zip"
					sortDetails.MailingPlanFile = StripExtension(sortDetails.MailingPlanFile) & ext
				End If

				Dim zipped As Boolean = False

				If ext = ".zip" Then zipped = True

				CreateMailingPlanFile(sortDetails, zipped, progBar, progTitle)
			End If
			If progBar IsNot Nothing And progTitle IsNot Nothing And Not Automation_ON Then
				progTitle.Text = Lt("Creating Mailing Plan Completed'")
				progTitle.Update()
				progBar.Value = 100
				progBar.Update()
			End If

		Catch ex As Exception
			' Failures are reported rather than rethrown, and the progress bar is reset to 0 so it
			' does not show completion.
			GenericException(ex, "IADD:2353", Lt("Failed to create mailing plan"))

			If progBar IsNot Nothing And progTitle IsNot Nothing And Not Automation_ON Then
				progTitle.Text = Lt("Failed to create mailing plan")
				progBar.Value = 0
				progTitle.Update()
			End If
		End Try

	End Sub
End Module
