' Builds default sort settings from stored options and produces bundle, container and pallet label
' PDFs and statement-of-mailing reports from the current import file. Each label function fills a
' CASortDetails from the import file, sets an output PDF path and flags, releases the import
' file's ADO connection, and hands off to CASortReports.DoCAReports, which reports failure through
' a non-empty message. A Finally block reopens the temp database and the "addlist" table whenever
' CloseADO returned True, so callers find them open again after success or failure.
Option Compare Text

Imports USZip4
Imports System.IO
Imports CanPocadW
Imports jobWizW
Imports jobWizUSW
Imports FLGPDFPrinter
Imports CLISortWrapper.USZip4CLIWrapper

Partial Module modCASort

	''' <summary>
	''' Fills break strings, end-of-list options and container limits from saved options, using the
	''' shown defaults when an option is unset. The caller must set Pallet first, since it picks
	''' which group of limits is read.
	''' </summary>
	Public Sub SetSortDetailsDefaultSettings(ByRef sortDetails As CASortDetails)
		sortDetails.BagBunWithBreaks = GetCASortOptionCheckBoxBoolean("CABagBunAddBundleBreak", 1)
		sortDetails.BundleBreakString = GetCASortOptionString("CABundleBreakString", "*")
		sortDetails.ContainerBreakString = GetCASortOptionString("CAContainerBreakString", "*")
		sortDetails.PalletBreakString = GetCASortOptionString("CAPalletBreakString", "P")
		sortDetails.CityBreakString = GetCASortOptionString("CACityBreakString", "!!")
		sortDetails.OELFrontAndEnd = GetCASortOptionCheckBoxBoolean("CAOELFrontAndEnd", 0)
		sortDetails.OELNumberOfStars = GetCASortOptionInt("CAOELNumberOfStars", 2)

		' A Pallet value of 3002 reads the "Pallet" keys; any other value reads the "Monotainer"
		' keys with smaller defaults.
		If sortDetails.Pallet = 3002 Then
			' Options hold kilograms and the field holds grams, so the unset default of 875 kg
			' becomes 875000 g.
			sortDetails.MaxPalletWeightGrams = GetCASortOptionInt("Pallet Weight kg Max", 875) * 1000
			sortDetails.PalletLetterflatainerMinInProv = GetCASortOptionString("Pallet Letterflatainer Min in Prov", 54)
			sortDetails.PalletLetterflatainerMinOutProv = GetCASortOptionString("Pallet Letterflatainer Min out Prov", 54)
			sortDetails.PalletLetterflatainerMax = GetCASortOptionString("Pallet Letterflatainer Max", 56)
			sortDetails.PalletFlatTubMinInProv = GetCASortOptionString("Pallet Flat Tub Min in Prov", 32)
			sortDetails.PalletFlatTubMinOutProv = GetCASortOptionString("Pallet Flat Tub Min out Prov", 32)
			sortDetails.PalletFlatTubMax = GetCASortOptionString("Pallet Flat Tub Max", 32)
		Else
			sortDetails.MaxPalletWeightGrams = GetCASortOptionInt("Monotainer Weight kg Max", 803) * 1000
			sortDetails.PalletLetterflatainerMinInProv = GetCASortOptionString("Monotainer Letterflatainer Min in Prov", 38)
			sortDetails.PalletLetterflatainerMinOutProv = GetCASortOptionString("Monotainer Letterflatainer Min out Prov", 38)
			sortDetails.PalletLetterflatainerMax = GetCASortOptionString("Monotainer Letterflatainer Max", 40)
			sortDetails.PalletFlatTubMinInProv = GetCASortOptionString("Monotainer Flat Tub Min in Prov", 24)
			sortDetails.PalletFlatTubMinOutProv = GetCASortOptionString("Monotainer Flat Tub Min out Prov", 24)
			sortDetails.PalletFlatTubMax = GetCASortOptionString("Monotainer Flat Tub Max", 24)
		End If

		' Bundle and container stackability start from the same GetStackablePrint value; the label
		' functions may then override one of them.
		sortDetails.BundleLabelsStackable = GetStackablePrint()
		sortDetails.ContainerLabelsStackable = GetStackablePrint()
	End Sub

	''' <summary>
	''' Maps 2004 to "FLATTUB" and 2005 to "LETTERFLATAINER"; any other code gives an empty string.
	''' </summary>
	Public Function GetTextContainerType(ByRef ContainerType As Short) As String
		GetTextContainerType = ""

		Select Case ContainerType
			Case 2004
				GetTextContainerType = "FLATTUB"
			Case 2005
				GetTextContainerType = "LETTERFLATAINER"
		End Select
	End Function

	''' <summary>
	''' Returns the path of the bundle label PDF, or an empty string when the report fails or writes
	''' no file.
	''' </summary>
	Public Function CreateCABundleLabels(ByRef stackable As Boolean, ByRef displayPDF As Boolean) As String
		Dim blnDoneADO As Boolean = False
		Dim sortDetails As New CASortDetails
		Try
			Cursor.Current = Cursors.WaitCursor

			' Unlike the container and pallet functions, this reads sort details before closing
			' the import file's ADO connection.
			SetSortDetailsFromImpfile(sortDetails)

			sortDetails.BundleLabelFile = GenerateUniqueFileInTempFolder(Lt("bundle"), Le(".pdf"))
			sortDetails.BundleLabelsStackable = stackable

			' CloseADO's result records whether the connection was closed here, which tells the
			' Finally block to reopen the temp database and table.
			blnDoneADO = ImpFile.CloseADO

			Dim caReports As New CASortReports
			Dim retString = caReports.DoCAReports(sortDetails, (GetFormMainMenu().ProgressBar), (GetFormMainMenu().lblautoview))
			Cursor.Current = Cursors.Default
			' A non-empty return from DoCAReports is an error message; it is shown and the
			' function returns an empty string.
			If retString <> "" Then
				MsgBox(retString, , "iAddress™")
			Else
				' Dir returns an empty string when the file is missing, so an empty report result
				' with no PDF means there were no bundles to label.
				If Dir(sortDetails.BundleLabelFile) <> "" Then
					If displayPDF Then ShowPDF(sortDetails.BundleLabelFile)
					Return sortDetails.BundleLabelFile
				Else
					MsgBox(Lt("No bundle labels exist"), , "iAddress™")
				End If
			End If

			Return String.Empty
		Finally
			sortDetails = Nothing

			If blnDoneADO Then
				' Only missing objects are reopened, so a database or table that is still open is
				' kept as is.
				If (ImpFile.DbTemp Is Nothing) Then ImpFile.DbTemp = OpenDatabase(ImpFile.WorkName)
				If (ImpFile.Rstemp Is Nothing) Then ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
			End If

			Cursor.Current = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' A blank or whitespace outFileName sends the PDF to a unique temp file; otherwise the given
	''' path is used as is.
	''' </summary>
	Public Function CreateCAContainerLabels(ByRef stackable As Boolean, ByVal legal As Boolean, ByRef displayPDF As Boolean, ByVal outFileName As String, ByVal landscape As Boolean) As String
		Dim blnDoneADO As Boolean = False
		Dim sortDetails As New CASortDetails
		Try
			Cursor.Current = Cursors.WaitCursor

			blnDoneADO = ImpFile.CloseADO

			SetSortDetailsFromImpfile(sortDetails)

			If String.IsNullOrWhiteSpace(outFileName) Then
				sortDetails.ContainerLabelFile = GenerateUniqueFileInTempFolder(Lt("container"), Le(".pdf"))
			Else
				sortDetails.ContainerLabelFile = outFileName
			End If

			sortDetails.ContainerLabelsStackable = stackable
			sortDetails.ContainerLabelsLegal = legal
			sortDetails.ContainerLabelsLandscape = landscape

			Dim caReports As New CASortReports
			Dim retString = caReports.DoCAReports(sortDetails, (GetFormMainMenu().ProgressBar), (GetFormMainMenu().lblautoview))
			Cursor.Current = Cursors.Default
			If retString <> "" Then
				MsgBox(retString, , "iAddress™")
			Else
				If (IO.File.Exists(sortDetails.ContainerLabelFile)) Then
					If displayPDF Then ShowPDF(sortDetails.ContainerLabelFile)
					Return sortDetails.ContainerLabelFile
				Else
					MsgBox(Lt("No container labels exist"), , "iAddress™")
				End If
			End If

			Return String.Empty
		Finally
			If blnDoneADO Then
				If (ImpFile.DbTemp Is Nothing) Then ImpFile.DbTemp = OpenDatabase(ImpFile.WorkName)
				If (ImpFile.Rstemp Is Nothing) Then ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
			End If

			Cursor.Current = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' PaperSize is passed through to the pallet report unchanged; the contract number and customer
	''' name come from the import file's mail-on-behalf data.
	''' </summary>
	Public Function CreateCAPalletLabels(ByRef displayPDF As Boolean, ByRef PaperSize As Short) As String
		Dim blnDoneADO As Boolean = False
		Dim sortDetails As New CASortDetails
		Try
			Cursor.Current = Cursors.WaitCursor

			blnDoneADO = ImpFile.CloseADO

			SetSortDetailsFromImpfile(sortDetails)

			sortDetails.PalletLabelFile = GenerateUniqueFileInTempFolder(Lt("pallet"), Le(".pdf"))
			sortDetails.PalletPaperSize = PaperSize
			'Get CPC contract wording#
			sortDetails.ContractNumber = IIf(ImpFile.mailOnBeHalf.ContractCPCNumber <> "", ImpFile.mailOnBeHalf.ContractCPCNumber, "").ToString

			' In Visual Basic a Nothing string compares equal to "", so a missing name gives an
			' empty string here and never Nothing.
			sortDetails.CustomerName = IIf(ImpFile.mailOnBeHalf.CustomerName <> "", ImpFile.mailOnBeHalf.CustomerName, "").ToString

			Dim caReports As New CASortReports
			Dim retString = caReports.DoCAReports(sortDetails, GetFormMainMenu().ProgressBar, GetFormMainMenu().lblautoview)
			Cursor.Current = Cursors.Default
			If retString <> "" Then
				MsgBox(retString, , "iAddress™")
			Else
				If (IO.File.Exists(sortDetails.PalletLabelFile)) Then
					If displayPDF Then ShowPDF(sortDetails.PalletLabelFile)
					Return sortDetails.PalletLabelFile
				Else
					MsgBox(Lt("No pallet labels exist"), , "iAddress™")
				End If
			End If

			Return String.Empty
		Finally
			If blnDoneADO Then
				If (ImpFile.DbTemp Is Nothing) Then ImpFile.DbTemp = OpenDatabase(ImpFile.WorkName)
				If (ImpFile.Rstemp Is Nothing) Then ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
			End If

			Cursor.Current = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' Returns False when the language-specific report table is missing from db or when building
	''' the PDF throws; otherwise it returns the result of CreateBackgroundPDFReportContent.
	''' </summary>
	Public Function CreateCAStatementOfMailing(ByRef db As DBOLE, ByVal filename As String, ByRef doFrench As Boolean) As Boolean
		Dim reportName As String

		If doFrench = False Then
			reportName = "CA_SOM_EN"
		Else
			reportName = "CA_SOM_FR"
		End If

		If db.DoesTableExist(reportName) = False Then Return False

		' A failed delete shows a message only when automation is off; the code goes on either
		' way, and the later PDF write then fails into the Catch block.
		If IO.File.Exists(filename) Then
			Try
				IO.File.Delete(filename)
			Catch ex As Exception
				If Not typeAutomate.Automation_ON Then MsgBox(Lt("Update to create the file") & " " & filename & " " & Lt("because it's open by another program."), vbOKOnly, "iAddress™")
			End Try
		End If

		GetFormMainMenu().Cursor = Cursors.WaitCursor

		Try
			' Using disposes the PDF writer even when building the content throws.
			Using PDF As New PDFSharpW(filename, PDFSharpW.Scale.Centimeters)
				Return CreateBackgroundPDFReportContent(db, reportName, PDF)
			End Using
		Catch ex As Exception
			' Error 70 gets a message about the file being open or not writable; any other error
			' gets the general message.
			If Err.Number = 70 Then
				GenericError(Err, "Failed to print report." & Environment.NewLine & filename & " cannot be overwritten because it is open by another user or you do not have permission." & Environment.NewLine & "IADD:2124")
			Else
				GenericError(Err, "Failed to print report." & Environment.NewLine & "IADD:2124")
			End If
			Return False
		Finally
			GetFormMainMenu().Cursor = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' Makes a first attempt with False; a blank path from it triggers one retry with True, whose
	''' result is returned even if it is blank too.
	''' </summary>
	Public Function GenerateSOMReport(ByRef sortDetails As CASortDetails) As String
		Dim path = GenerateSOMReportInner2016(sortDetails, False)
		If String.IsNullOrWhiteSpace(path) Then path = GenerateSOMReportInner2016(sortDetails, True)
		Return path
	End Function

End Module
