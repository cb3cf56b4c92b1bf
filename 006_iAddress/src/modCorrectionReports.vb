' modCorrectionReports: the Canadian correction reports (validation summary, corrected records,
' uncorrectable records) that FormValidationReport2, the main menu's Print All Reports and
' modPrintSave show, print and save. Each report is text built from the job's addlist (VALID V
' valid, C corrected, U uncorrectable, G foreign; the ORIG columns keep the input, Correct_Text the
' correction's reasons). Printing lays the text out page by page in Courier New as
' FormBagBunReport2 does; saving writes the text (or a PDF through modPDFUtil.StringToPDF).
Imports System.Drawing.Printing
Imports System.Text

Module modCorrectionReports

    ''' <summary>
    ''' Shared state for printing: PrintReport fills printLines and resets printLine before each
    ''' print job, and every PrintPage call continues from printLine, so the pages of one job follow
    ''' on without repeating lines.
    ''' </summary>
    Private printLines As String()
    Private printLine As Integer

#Region "Report text"
    ''' <summary>The validation summary: company, job, options and the counts by result, with the address accuracy.</summary>
    Public Function CreateCAValidationReport(ByVal options As CACorrectionOptions) As String
        Dim sb As New StringBuilder
        sb.AppendLine(Lt("Address Validation Report"))
        sb.AppendLine()
        sb.AppendLine(LeftJustify(Lt("Company:"), 25) & ImpFile.company.CustomerName)
        sb.AppendLine(LeftJustify(Lt("Address:"), 25) & ImpFile.company.Address)
        sb.AppendLine(LeftJustify("", 25) & ImpFile.company.City & Space(1) & ImpFile.company.ProvState & Space(2) & ImpFile.company.PCZip)
        sb.AppendLine(LeftJustify(Lt("Telephone:"), 25) & PhoneFormatV2(ImpFile.company.Telephone))
        sb.AppendLine(LeftJustify(Lt("Job:"), 25) & ImpFile.JOBNAME)
        sb.AppendLine(LeftJustify(Lt("Date:"), 25) & Now.ToString("yyyy-MM-dd HH:mm"))
        If options IsNot Nothing Then
            sb.AppendLine(LeftJustify(Lt("Mailing date:"), 25) & options.StandardMailingDate)
            sb.AppendLine(LeftJustify(Lt("Process:"), 25) & If(options.DoValidationOnly, Lt("Validation only"), Lt("Correction")))
        End If
        sb.AppendLine()

        ' Counts are keyed by the trimmed, upper-cased VALID value. Raw values that differ only in
        ' case or spacing therefore add into one key rather than overwrite each other, and a value
        ' that trims to empty is counted under "" as not processed.
        Dim counts As New Dictionary(Of String, Long)
        Dim total As Long = 0
        Using dt As DataTable = ImpFile.DbTemp.GetDataTable("SELECT VALID, COUNT(*) AS cc FROM addlist GROUP BY VALID")
            For Each row As DataRow In dt.Rows
                Dim code As String = EFI(row("VALID")).Trim.ToUpperInvariant
                Dim n As Long = CLng(GetAnyNumber(row("cc")))
                counts(code) = If(counts.ContainsKey(code), counts(code), 0) + n
                total += n
            Next
        End Using
        Dim count As Func(Of String, Long) = Function(code) If(counts.ContainsKey(code), counts(code), 0)
        ' The total adds every group, including codes other than V, C, U, G and empty. The listed
        ' rows can then sum to less than it: V 10, C 3 and X 2 give a total of 15 but listed
        ' counts of 13.
        sb.AppendLine(LeftJustify(Lt("Total records:"), 40) & RightJustify(CStr(total), 10))
        sb.AppendLine(LeftJustify(Lt("Valid:"), 40) & RightJustify(CStr(count("V")), 10))
        sb.AppendLine(LeftJustify(Lt("Corrected:"), 40) & RightJustify(CStr(count("C")), 10))
        sb.AppendLine(LeftJustify(Lt("Uncorrectable:"), 40) & RightJustify(CStr(count("U")), 10))
        sb.AppendLine(LeftJustify(Lt("Foreign:"), 40) & RightJustify(CStr(count("G")), 10))
        sb.AppendLine(LeftJustify(Lt("Not processed:"), 40) & RightJustify(CStr(count("")), 10))
        Dim accuracy As Double = GetPercentValid()
        ' A negative result from GetPercentValid is shown as N/A. Any other value is shown with
        ' two decimals and a percent sign, right-justified in ten columns.
        sb.AppendLine(LeftJustify(Lt("Address accuracy:"), 40) & RightJustify(If(accuracy < 0, Lt("N/A"), accuracy.ToString("0.00") & "%"), 10))
        Return sb.ToString
    End Function

    ''' <summary>The corrected records: the input address and the corrected one, with the reasons.</summary>
    Public Function CreateCorrectedReport() As String
        Dim sb As New StringBuilder
        sb.AppendLine(Lt("Corrected Records Report") & Space(2) & ImpFile.JOBNAME)
        sb.AppendLine()
        ' Ordering by iAddressID keeps the record order the same between runs. Correct_Text is
        ' checked as a column because SELECT * returns only the columns the table has.
        Using dt As DataTable = ImpFile.DbTemp.GetDataTable("SELECT * FROM addlist WHERE VALID = 'C' ORDER BY iAddressID")
            For Each row As DataRow In dt.Rows
                sb.AppendLine(Lt("Record") & Space(1) & EFI(row("iAddressID")))
                sb.AppendLine(Space(2) & Lt("Input:") & Space(1) & AddressLine(row, "ORIG"))
                sb.AppendLine(Space(2) & Lt("Corrected:") & Space(1) & AddressLine(row, ""))
                If dt.Columns.Contains("Correct_Text") Then sb.AppendLine(Space(2) & Lt("Changes:") & Space(1) & EFI(row("Correct_Text")))
                sb.AppendLine()
            Next
            ' The count comes from the rows just listed, so an empty result prints only the
            ' heading and a total of 0.
            sb.AppendLine(LeftJustify(Lt("Total corrected records:"), 40) & dt.Rows.Count)
        End Using
        Return sb.ToString
    End Function

    ''' <summary>The uncorrectable records with the reasons the correction gave.</summary>
    Public Function CreateUncorrectReport() As String
        Dim sb As New StringBuilder
        sb.AppendLine(Lt("Uncorrectable Records Report") & Space(2) & ImpFile.JOBNAME)
        sb.AppendLine()
        Using dt As DataTable = ImpFile.DbTemp.GetDataTable("SELECT * FROM addlist WHERE VALID = 'U' ORDER BY iAddressID")
            For Each row As DataRow In dt.Rows
                ' Each uncorrectable record takes one line, plus a reason line when the column
                ' exists. Unlike the corrected report, a blank line is added only once, before the
                ' total.
                sb.AppendLine(Lt("Record") & Space(1) & EFI(row("iAddressID")) & ":" & Space(1) & AddressLine(row, ""))
                If dt.Columns.Contains("Correct_Text") Then sb.AppendLine(Space(2) & Lt("Reason:") & Space(1) & EFI(row("Correct_Text")))
            Next
            sb.AppendLine()
            sb.AppendLine(LeftJustify(Lt("Total uncorrectable records:"), 40) & dt.Rows.Count)
        End Using
        Return sb.ToString
    End Function

    ''' <summary>ADD, ADD2, CITY, PROV and PC (or their ORIG columns) of a row on one line; a missing column is left out.</summary>
    Private Function AddressLine(ByVal row As DataRow, ByVal prefix As String) As String
        Dim parts As New List(Of String)
        For Each col As String In {"ADD", "ADD2", "CITY", "PROV", "PC"}
            If row.Table.Columns.Contains(prefix & col) Then
                Dim v As String = EFI(row(prefix & col)).Trim
                If v <> "" Then parts.Add(v)
            End If
        Next
        Return String.Join(", ", parts)
    End Function
#End Region

#Region "Save"
    ''' <summary>
    ''' Each save builds the report again from the addlist as it is at the time of the call.
    ''' </summary>
    Public Sub SaveValidationReportToFile(ByVal fileName As String)
        SaveReport(fileName, CreateCAValidationReport(ImpFile.caCorrectionOptions))
    End Sub

    Public Sub SaveCorrectedToFile(ByVal fileName As String)
        SaveReport(fileName, CreateCorrectedReport())
    End Sub

    Public Sub SaveUncorrectableToFile(ByVal fileName As String)
        SaveReport(fileName, CreateUncorrectReport())
    End Sub

    ''' <summary>The validation report as a PDF.</summary>
    Public Sub SaveToFilePDF(ByVal fileName As String)
        ' A blank file name returns without writing. A failed PDF write is reported through
        ' IAddressMessageException instead of being thrown to the caller.
        If String.IsNullOrWhiteSpace(fileName) Then Return
        Try
            modPDFUtil.StringToPDF(CreateCAValidationReport(ImpFile.caCorrectionOptions), fileName)
        Catch ex As Exception
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to write the validation report"), Lt("Failed to write file"))
        End Try
    End Sub

    Private Sub SaveReport(ByVal fileName As String, ByVal text As String)
        ' Same rules as the PDF save: a blank name writes nothing, and a write error becomes a
        ' fatal message naming the file.
        If String.IsNullOrWhiteSpace(fileName) Then Return
        Try
            IO.File.WriteAllText(fileName, text)
        Catch ex As Exception
            IAddressMessageException(ex, MessageType.mtFatal, Lt("Failed to write the report") & Space(1) & fileName, Lt("Failed to write file"))
        End Try
    End Sub
#End Region

#Region "Print"
    Public Sub DoValidationPrint(ByRef pft As PrintFileType)
        PrintReport(pft, CreateCAValidationReport(ImpFile.caCorrectionOptions))
    End Sub

    Public Sub DoCorrectedReportPrint(ByRef pft As PrintFileType)
        PrintReport(pft, CreateCorrectedReport())
    End Sub

    Public Sub DoUnCorrectedReportPrint(ByRef pft As PrintFileType)
        PrintReport(pft, CreateUncorrectReport())
    End Sub

    ''' <summary>Prints the text on the chosen printer, as many copies as pft asks, page by page.</summary>
    Private Sub PrintReport(ByRef pft As PrintFileType, ByVal text As String)
        Using printDoc As New PrintDocument
            printDoc.PrinterSettings = pft.LoadPrinter()
            ' Splitting on Environment.NewLine matches the line ends that AppendLine writes. The
            ' trailing line end leaves a last empty element, which prints as a blank line.
            printLines = text.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
            printLine = 0
            ' Print raises PrintPage once per page before it returns. The handler is removed
            ' afterwards so that a later PrintReport does not attach it a second time.
            AddHandler printDoc.PrintPage, AddressOf PrintPageHandler
            printDoc.Print()
            RemoveHandler printDoc.PrintPage, AddressOf PrintPageHandler
        End Using
    End Sub

    Private Sub PrintPageHandler(ByVal sender As Object, ByVal args As PrintPageEventArgs)
        ' The font is created and disposed on each page. Its height on the page's Graphics sets
        ' the line spacing.
        Using font As New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Point)
            Dim lineHeight As Single = font.GetHeight(args.Graphics)
            Dim y As Single = args.MarginBounds.Top
            ' A line is drawn only if it fits entirely above the bottom margin. With the margin
            ' top at 100, the bottom at 1000 and a line height of 16, lines start at 100 through
            ' 980, which gives 56 lines per page.
            While printLine < printLines.Length AndAlso y + lineHeight <= args.MarginBounds.Bottom
                args.Graphics.DrawString(printLines(printLine), font, Brushes.Black, args.MarginBounds.Left, y)
                printLine += 1
                y += lineHeight
            End While
        End Using
        ' While lines remain, HasMorePages makes the PrintDocument raise PrintPage again, and the
        ' next page resumes at printLine.
        args.HasMorePages = printLine < printLines.Length
    End Sub
#End Region

End Module
