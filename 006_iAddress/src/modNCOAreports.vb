' Turns NCOA results into printable PDF reports: an activity report built from monthly counts
' posted back by the NCOA server, and a transaction report built from counts stored with the
' current job and counted from its addlist table. Both report builders return one string in which
' "|" ends a line. PdfPrintWithLines lays that string out in monospaced text and repeats its first
' four lines as a heading on every page. Option Compare Text makes every = and InStr comparison
' here ignore case, so a Country of "ca" counts as "CA" and a report line matches the
' repeated-header line regardless of case.
Option Compare Text

Imports System.Data.OleDb
Imports iAddress.modSTDRecordSetUtils

Module modNCOAreports

    ''' <summary>
    ''' Width in characters of each activity-report cell and of each dash segment that MakeLine
    ''' writes; every cell is followed by one space, so one column takes 13 characters.
    ''' </summary>
    Const SPACING = 12s

    ''' <summary>
    ''' Renders a "|"-delimited report into a PDF and returns its path; an empty filenameIN produces
    ''' a temp file that is queued in FilesToBeDeleted, while a given name is written as is and left
    ''' in place.
    ''' </summary>
    Function CreateNCOApdf(ByRef reportstring As String,
                                  ByRef filenameIN As String) As String
        Dim fileName As String

        'use pdfsharp to create pdf for printing, using filenameIN if given
        If filenameIN = "" Then
            'otherwise a unique name in temp folder
            fileName = modStandardUtils.GenerateUniqueFileInTempFolder("NCOAReport", ".pdf")
            FilesToBeDeleted.Add(fileName)
        Else
            'if file is specified, it will be kept and not deleted
            fileName = filenameIN
        End If
        ' The pdf coordinates below (2,2 start and 20,27 page footer) are in centimetres because
        ' of this scale.
        Dim pdf As New PDFSharpW(fileName, PDFSharpW.Scale.Centimeters)

        Try

            ' A fixed-pitch font is needed because every report aligns its columns by padding with
            ' spaces.
            pdf.SetFont("Courier New", 8, False, False)

            pdf.StartPage(PdfSharp.PageSize.Letter, PdfSharp.PageOrientation.Portrait)
            ' Text starts 2 cm from the left and top; later pages are started inside
            ' PdfPrintWithLines, not here.
            PdfPrintWithLines(pdf, reportstring, 2, 2)
            pdf.EndDoc()

        Finally
            If pdf IsNot Nothing Then
                pdf.Dispose()
            End If
        End Try
        Return fileName
    End Function

    Private Sub PdfPrintWithLines(ByRef obj As PDFSharpW, ByRef text As String, ByRef xcor As Double, ByRef ycor As Double)
        Dim header(3) As String
        'split it
        Dim theLines() As String = Split(text, "|")
        ' A report with fewer than four lines (for example the one-line test text) leaves the
        ' header empty and the body loop below never runs, so only the "Page 1" footer is printed.
        If theLines.Length - 1 >= 3 Then
            For y = 0 To 3
                header(y) = theLines(y)
            Next
        End If
        ' In both report builders the third line is the column-heading row; body lines identical
        ' to it, such as the heading row that each month of a detailed activity report brings with
        ' it, are skipped and do not count towards the 48.
        Dim line2 As String = header(2)

        'under 2 line is usually the seperation line, lines that repeat it are skipped

        Dim overheadlines As Long = 0
        Dim pagenumber As Long = 1

        For y = 4 To theLines.Length - 1
            ' The footer for the page just filled is written before NewPage, so page n carries its
            ' own number; the count is reset so the heading prints again.
            If overheadlines >= 48 Then
                obj.PrintText(Lt("Page") & " " & pagenumber, 20, 27)
                obj.NewPage()
                overheadlines = 0
                pagenumber += 1
            End If
            ' The first heading line goes to the given position and the other three are printed
            ' with a y of -1.
            If overheadlines = 0 Then
                obj.PrintText(header(0), xcor, ycor)
                For x = 1 To 3
                    obj.PrintText(header(x), xcor, -1)
                Next
            End If
            ' Parsed as Not (theLines(y) = line2).
            If theLines(y) = line2 = False Then
                obj.PrintText(theLines(y), xcor, -1)
                overheadlines += 1
            End If
        Next
        ' Footer for the last page, which is written even when it holds fewer than 48 lines.
        obj.PrintText(Lt("Page") & " " & pagenumber, 20, 27)
    End Sub

    '************************************************************************************
    '
    'Called by the Control Panel Menu to generate and print reports for NCOA Processing
    '
    '************************************************************************************

    Public Sub PrintNcoaReports(ByRef whichReport As Short,
                                ByRef activity As Short,
                                ByRef filenameIN As String,
                                ByRef printerName As String,
                                ByRef driverName As String,
                                ByRef portName As String,
                                ByRef numCopies As Short,
                                ByRef isTesting As Boolean,
                                ByRef doDNM As Boolean,
                                ByRef doCDL As Boolean)

        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The country is fixed to "CA" here, so an activity report built from this menu always
            ' uses the Canadian product ID and four count columns; no exception is caught, so a
            ' failure reaches the caller after the cursor is restored.
            Dim reportstring As String = GetReportText(whichReport, activity, "CA", isTesting, doDNM, doCDL)
            CreateNCOApdf(reportstring, filenameIN)

        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    '     ************************************************************************************
    '
    'Called by the Control Panel Menu to generate and print reports for NCOA Processing
    '
    '************************************************************************************

    Public Function LoadNcoaReports(ByRef whichReport As Short,
                                    ByRef showSave As Short,
                                    ByRef activity As Short,
                                    ByRef filenameIN As String,
                                    ByRef Country As String,
                                    ByRef isTesting As Boolean,
                                    ByRef doDNM As Boolean,
                                    ByRef doCDL As Boolean) As String

        Try

            GetFormMainMenu.Cursor = Cursors.WaitCursor

            Dim reportstring As String = GetReportText(whichReport, activity, Country, isTesting, doDNM, doCDL)
            Dim pdfFilename As String = CreateNCOApdf(reportstring, filenameIN)
            ' Only a showSave of 1 opens the PDF; any other value just writes the file.
            If showSave = 1 Then ShowPDF(pdfFilename)
            Return String.Empty
        Catch ex As Exception
            GenericException(ex, Lt("Failed to generate NCOA report."))
            ' An empty return means success; on failure the caller gets "number: description"
            ' taken from Err after GenericException has reported the exception.
            Return Err.Number & ": " & Err.Description
        Finally
            GetFormMainMenu.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Report 1 is the activity report and report 2 the transaction report; in test mode each
    ''' returns a one-line label instead of fetching data, and any other report number returns an
    ''' empty string.
    ''' </summary>
    Function GetReportText(ByRef curReport As Short, ByRef activity As Short, ByRef Country As String,
                           ByRef isTesting As Boolean, ByRef doDNM As Boolean, ByRef doCDL As Boolean) As String
        'puts the appropriate report into totals if any
        Select Case curReport
            Case 1
                'build an activity report for NCOA
                If isTesting Then
                    Return Lt("NCOA Activity Report Test")
                Else
                    Return GetActivityReport(activity, Country)
                End If
            Case 2
                'build an total report for NCOA
                If isTesting Then
                    Return Lt("NCOA Transaction Report Test")
                Else
                    Return GetTransactionReport(doDNM, doCDL)
                End If
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Sums the count columns of a server reply into totals and returns how many count columns its
    ''' last row has. Rows are split on "+" with row 0 holding field names; in each later row column
    ''' 0 is the label and column j is added to totals(j-1). Example:
    ''' "Month|A|B|C+202401|5|3|2+202402|1|1|0" gives totals 6,4,2 and returns 3.
    ''' </summary>
    Private Function GetTotals(ByRef totals() As Integer, ByVal str_Renamed As String) As Integer
        Dim rows As String()
        Dim cols As String() = {}
        Dim idx As Integer
        Dim jdx As Integer

        'initialize return values
        For idx = 0 To totals.Length - 1
            totals(idx) = 0
        Next


        rows = Split(str_Renamed, "+")
        ' A reply with no "+" (such as the substituted error message) has no data rows; -1 is
        ' returned, totals stay zero, and MakeLine(-1) then yields an empty line.
        If rows.Length - 1 = 0 Then
            Return -1
        Else

            ' find fieldnames
            For idx = 1 To rows.Length - 1
                cols = Split(rows(idx), "|")
                ' exclude the percent column name
                For jdx = 1 To cols.Length - 1
                    ' Columns beyond the totals array are ignored, so a reply with more columns
                    ' than expected does not overflow it.
                    If jdx - 1 <= totals.Length - 1 Then
                        totals(jdx - 1) += GetAnyInteger(cols(jdx))
                    End If
                Next
            Next

            ' Callers pass this straight to MakeLine, which adds one segment for the label column.
            Return cols.Length - 1
        End If

    End Function

    '************************************************************************************************************
    '
    ' Generates the NCOA activity report from the server.
    '
    ' The Activity Type will be a monthly summary (1), or monthly details for the current month (2),
    ' the last three months (3) or the last twelve months (4)
    '
    '************************************************************************************************************
    Private Function GetActivityReport(ByRef activityType As Short, ByRef Country As String) As String

        Dim msg As String
        Dim report As String = ""

        Dim rows As String()
        Dim cols As String()

        Dim totals() As Integer
        Dim grandtotals() As Integer

        Dim totalwidth As Integer
        Dim idx As Integer
        Dim jdx As Integer
        Dim monthsback As Short
        Dim productID As String
        Dim dateSub As Date = DateTime.Today

        ' Canadian reports send product ID 7 and sum four count columns; any other country sends
        ' 14 and sums three.
        If Country = "CA" Then
            productID = "&productID=7"
            ReDim totals(3)
            ReDim grandtotals(3)
        Else
            productID = "&productID=14"
            ReDim totals(2)
            ReDim grandtotals(2)
        End If

        For idx = 0 To grandtotals.Length - 1
            grandtotals(idx) = 0
            totals(idx) = 0
        Next

        If (activityType = 1) Then

            Dim retval As String
            Using client As New WebClientEx()
                ' One POST asks for the summary; the server reply is itself "+"-separated rows of
                ' "|"-separated columns.
                retval = client.DownloadInfoCustom(HTTPPATH() & SERVERURL("NCOA"), "Report2", WebClientEx.HTTPMethodEnum.POST, GetUserPasswordScode() + productID + "&report=SUMMARY", False)
            End Using
            ' A reply starting with "ERROR" in any case is replaced by a readable message, which
            ' then appears in the report as a single row.
            If (1 = InStr(retval, "ERROR", CompareMethod.Text)) Then
                retval = Lt("Error on server.  Either no data is available or user is not currently registered to serial number.")
            End If
            totalwidth = GetTotals(totals, retval)
            ' Appends a dash rule as wide as the data and a Total row to the server rows, all
            ' joined by "+" so they go through the same formatting below.
            report = retval + "+" + MakeLine(totalwidth, "-"c) + "+" + Lt("Total")
            For jdx = 0 To totals.Length - 1
                report = report + "|" + CStr(totals(jdx))
            Next

        ElseIf (activityType = 2 Or activityType = 3 Or activityType = 4) Then

            ' Activity 2 fetches only the current month, 3 the last three months and 4 the last
            ' twelve; every month is fetched with its own request.
            Select Case (activityType)
                Case 3
                    monthsback = 3
                Case 4
                    monthsback = 12
                Case Else
                    monthsback = 1
            End Select

            For idx = 1 To monthsback
                Dim retval As String
                Using client As New WebClientEx()
                    ' dateSub starts at today and steps back one month per pass, so the first
                    ' request names the current month as yyyyMM, e.g. 202403 then 202402 and
                    ' 202401 for three months.
                    retval = client.DownloadInfoCustom(HTTPPATH() & SERVERURL("NCOA"), "Report2", WebClientEx.HTTPMethodEnum.POST, GetUserPasswordScode() + productID + "&report=" + dateSub.ToString("yyyyMM"), False)
                End Using
                If (1 = InStr(retval, "ERROR", CompareMethod.Text)) Then
                    retval = Lt("Error on server.  Either no data is available or user is not currently registered to serial number.")
                End If
                ' totals holds only this month's sums, because GetTotals zeroes it first;
                ' grandtotals carries the running sum across months.
                totalwidth = GetTotals(totals, retval)
                For jdx = 0 To grandtotals.Length - 1
                    grandtotals(jdx) += totals(jdx)
                Next

                ' The month's Total row is labelled with the abbreviated month name of dateSub in
                ' the current culture.
                report = report + retval + "+" + MakeLine(totalwidth, "-"c) + "+" + dateSub.ToString("MMM") + Lt(" Total")
                For jdx = 0 To totals.Length - 1
                    report = report + "|" + CStr(totals(jdx))
                Next

                ' "++" produces an empty row, which prints as a blank line between month blocks;
                ' none is added after the last month.
                report += If(idx <> monthsback, "++", "")
                dateSub = dateSub.AddMonths(-1)

            Next

            ' With a single month the Grand Total would repeat the month total, so it is only
            ' added for three or twelve months.
            If monthsback > 1 Then
                report = report + "++" + Lt("Grand Total")
                For idx = 0 To grandtotals.Length - 1
                    report = report + "|" + CStr(grandtotals(idx))
                Next
            End If

        End If


        'Now this is getting tricky
        'we have all the data
        'need to generate report.  

        msg = ""
        ' Every "+"-separated row becomes one printed line and every "|" column one padded cell,
        ' so a row of a label and three counts prints as four 12-character cells plus spaces, 52
        ' characters.
        rows = Split(report, "+")
        For idx = 0 To rows.Length - 1
            msg = msg + "|"
            cols = Split(rows(idx), "|")
            For jdx = 0 To cols.Length - 1
                'if it is a number field right justify and format
                ' unless it has a / as is the case with date
                ' as it is in the 1st column (0) it is left justified
                If IsNumeric(cols(jdx)) Then
                    ' A numeric first column is a yyyyMM or yyyyMMdd date and is shown as 2024-01
                    ' or 2024-01-15; numeric columns after it are counts and are right-aligned.
                    If jdx = 0 Then
                        msg = msg + LeftJustify(FormatNCOAdate(cols(jdx)), SPACING)
                    Else
                        msg = msg + RightJustify(cols(jdx), SPACING)
                    End If
                Else
                    msg = msg + LeftJustify(cols(jdx), SPACING)
                End If
                msg = msg + " "
            Next
            ' A dash rule follows the first row so the field names stand apart; its width comes
            ' from the last GetTotals call.
            If idx = 0 Then
                msg = msg + "|" + MakeLine(totalwidth, "-"c)
            End If
        Next

        ' put a descriptor in the report
        If (activityType = 1) Then
            msg = Lt("Monthly Summary Report") + "|" + msg
        Else
            msg = Lt("Detailed Monthly Report") + "|" + msg
        End If

        Return msg
    End Function

    ''' <summary>
    ''' Only six- or eight-character strings are dates here; anything else returns an empty string,
    ''' so that cell prints blank.
    ''' </summary>
    Private Function FormatNCOAdate(ByRef sDate As String) As String
        If (Len(sDate) = 6) Then
            Return Mid(sDate, 1, 4) + "-" + Mid(sDate, 5)
        ElseIf (Len(sDate) = 8) Then
            Return Mid(sDate, 1, 4) + "-" + Mid(sDate, 5, 2) + "-" + Mid(sDate, 7, 2)
        Else
            Return String.Empty
        End If
    End Function

    '************************************************************************************************************
    '
    ' Generates a transaction report from the NCOA counts of the current job.
    '
    ' Includes any Move Update Extras (DNM and Deceased) info for Canadian jobs
    '
    '************************************************************************************************************
    Private Function GetTransactionReport(ByRef doDNM As Boolean, ByRef doCDL As Boolean) As String

        'we are storing the report as a pipe delimited string
        Dim msg As String = String.Empty

        'what is the length of the pdf report left and indentation
        Dim widths() As Short
        Dim totalwidth As Integer

        Dim zz As Integer
        Dim dnmTotal As Integer
        Dim dnmFound As Integer
        Dim extraDNM As Integer
        Dim cdlTotal As Integer
        Dim cdlFound As Integer
        Dim extraCDL As Integer

        Dim MATCH_ALL_FLD As Integer
        Dim MATCH_BUS_FLD As Integer
        Dim MATCH_FAM_FLD As Integer
        Dim MATCH_INDV_FLD As Integer
        Dim UNMATCHABLE_FLD As Integer
        Dim NCOA_BUSDIGITAL As Integer
        Dim NCOA_BUSSINGLE As Integer
        Dim NCOA_BUSTOTAL As Integer
        Dim NCOA_FAMILYSINGLE As Integer
        Dim NCOA_FAMILYDIGITAL As Integer
        Dim NCOA_FAMILYTOTAL As Integer
        Dim NCOA_INDIVIDUALSINGLE As Integer
        Dim NCOA_INDIVIDUALDIGITAL As Integer
        Dim NCOA_INDIVIDUALTOTAL As Integer
        Dim NCOA_NONMATCHSINGLE As Integer
        Dim NCOA_NONMATCHDIGITAL As Integer
        Dim NCOA_NONMATCHTOTAL As Integer
        Dim NCOA_UNMATCHABLESINGLE As Integer
        Dim NCOA_UNMATCHABLEDIGITAL As Integer
        Dim NCOA_UNMATCHABLETOTAL As Integer
        Dim TotalMatches As Integer
        Dim TotalNixie As Integer
        Dim TOTAL_PROCESSED_FLD As Integer
        Dim GRANDTOTAL_FLD As Integer

        Dim clsConnectionClosed As Boolean

        Try
            'figure out what the various Move Update Codes mean
            'Determine what the specific counts were for the job
            clsConnectionClosed = ImpFile.CloseADO()
            ' The job's own connection is closed above and a separate read-only connection to the
            ' same work file is used for all counts; the Finally block reopens the job connection
            ' only when CloseADO reported it was closed, even if a query throws.
            Using conSel1 = New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

                GetSerial()
                GetPassword()

                If ImpFile.hasMUExtra Then

                    ' For deceased records the count stored for the job is split into those whose
                    ' MVUP_CODES contain UD and the rest.
                    cdlFound = LoadInteger(conSel1, "CDL_RESULT_D")

                    'Develop a count of indivuals that put a CDL code in their move update code.  (U or D)
                    extraCDL = GetSingleRecordLong(conSel1, "Select count(*) from addlist where MVUP_CODES like '%UD%'")

                    ' Example: 10 stored and 4 matching '%UD%' gives cdlTotal 6; the 4 go into the
                    ' Unapplied column and 6 into Filtered/Purged.
                    cdlTotal = cdlFound - extraCDL


                End If


                If ImpFile.hasCMA Then
                    'We need to separate the DNM counts into both a current and extras
                    '   one count for those that we have taken action on
                    '   another for those that are in your list, but have already been updated, or whose date expired.
                    dnmFound = LoadInteger(conSel1, "DNM_RESULT_C")

                    'Develop a count of individuals that had a DNM code in their DNM_CODES
                    extraDNM = GetSingleRecordLong(conSel1, "Select count(*) from addlist where DNM_CODES = 'UC'")

                    ' Same split for DNM: records whose DNM_CODES equal 'UC' are the unapplied
                    ' extras and the remainder is dnmTotal.
                    dnmTotal = dnmFound - extraDNM
                End If

                If ImpFile.hasNCOA Then
                    ' For each of business, family and individual matches, the stored count is the
                    ' row total, addlist rows with an NCOA code starting with A are Applied, those
                    ' starting with U are Unapplied, and whatever is left is Filtered/Purged.
                    NCOA_BUSDIGITAL = LoadInteger(conSel1, "NCOA_RESULT_B")
                    NCOA_BUSSINGLE = GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'AB%'")
                    NCOA_BUSTOTAL = GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'UB%'")
                    ' Example: 100 stored business matches, 60 'AB' and 25 'UB' rows leave 15 in
                    ' the filtered column.
                    MATCH_BUS_FLD = NCOA_BUSDIGITAL - NCOA_BUSSINGLE - NCOA_BUSTOTAL
                    NCOA_FAMILYDIGITAL = LoadInteger(conSel1, "NCOA_RESULT_F")
                    NCOA_FAMILYSINGLE = GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'AF%'")
                    NCOA_FAMILYTOTAL = GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'UF%'")
                    MATCH_FAM_FLD = NCOA_FAMILYDIGITAL - NCOA_FAMILYSINGLE - NCOA_FAMILYTOTAL
                    NCOA_INDIVIDUALDIGITAL = LoadInteger(conSel1, "NCOA_RESULT_I")
                    NCOA_INDIVIDUALSINGLE = GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'AI%'")
                    NCOA_INDIVIDUALTOTAL = GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'UI%'")
                    MATCH_INDV_FLD = NCOA_INDIVIDUALDIGITAL - NCOA_INDIVIDUALSINGLE - NCOA_INDIVIDUALTOTAL
                    NCOA_NONMATCHDIGITAL = LoadInteger(conSel1, "NCOA_RESULT_N")
                    NCOA_NONMATCHTOTAL = GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'UN%'")
                    ' Nixies have no applied part: the rows coded 'UN' are unapplied and the rest
                    ' of the stored count is filtered.
                    NCOA_NONMATCHSINGLE = NCOA_NONMATCHDIGITAL - NCOA_NONMATCHTOTAL
                    NCOA_UNMATCHABLESINGLE = LoadInteger(conSel1, "NCOA_RESULT_NM")
                    ' The stored NM count is the Non-Matched total and only the part not present
                    ' as 'NM' rows in addlist is reported as filtered; UM is handled the same way
                    ' on the next lines.
                    NCOA_UNMATCHABLEDIGITAL = NCOA_UNMATCHABLESINGLE - GetSingleRecordLong(conSel1, "select count(*) from addlist where NCOA like 'NM%'")
                    NCOA_UNMATCHABLETOTAL = LoadInteger(conSel1, "NCOA_RESULT_UM")
                    UNMATCHABLE_FLD = NCOA_UNMATCHABLETOTAL - GetSingleRecordLong(conSel1, "Select count(*) from addlist where NCOA like 'UM%'")
                    ' Sums of the Applied and Unapplied columns of the three match rows, shown in
                    ' the Match Total row.
                    TotalMatches = NCOA_BUSSINGLE + NCOA_FAMILYSINGLE + NCOA_INDIVIDUALSINGLE
                    TotalNixie = NCOA_BUSTOTAL + NCOA_FAMILYTOTAL + NCOA_INDIVIDUALTOTAL
                    TOTAL_PROCESSED_FLD = MATCH_BUS_FLD + MATCH_FAM_FLD + MATCH_INDV_FLD + NCOA_UNMATCHABLEDIGITAL + UNMATCHABLE_FLD + NCOA_NONMATCHSINGLE
                    ' Applied plus Unapplied plus Filtered, which equals the sum of the three
                    ' stored match counts.
                    MATCH_ALL_FLD = TotalMatches + TotalNixie + (MATCH_BUS_FLD + MATCH_FAM_FLD + MATCH_INDV_FLD)
                    ' Rebuilt from its two parts, which gives back the stored N count because
                    ' NONMATCHSINGLE was derived from it.
                    NCOA_NONMATCHDIGITAL = NCOA_NONMATCHSINGLE + NCOA_NONMATCHTOTAL
                End If

                ' Sum of the Total column of the business, family, individual, nixie, non-matched
                ' and unmatchable rows; when the job has no NCOA results every term is zero and
                ' the percentages below read Undefined.
                GRANDTOTAL_FLD = NCOA_BUSDIGITAL + NCOA_FAMILYDIGITAL + NCOA_INDIVIDUALDIGITAL + NCOA_NONMATCHDIGITAL + NCOA_UNMATCHABLESINGLE + NCOA_UNMATCHABLETOTAL

                '*Report*|Jan|Feb|Mar| | ====================================================================================================
                '*Report*|Business Match|Family Match|Individual Match|Total Alpha Allowed|==================================
                '*Report*|  987654321|  987654321|  987654321| 987654321|----------------------------------------------------
                ' *Report*|calculated number goes here, zero if not defined


                'define the column widths
                widths = {25, 20, 20, 20, 20}

                ' The five widths add to 105, which is the length of every = and - rule in this
                ' report.
                For zz = 0 To widths.Length - 1
                    totalwidth = totalwidth + widths(zz)
                Next

                'Put headers in the report
                msg = Lt("TRANSACTION REPORT -- ") + ImpFile.JOBNAME + "|"
                ' Title, = rule, column headings and = rule make up the four lines
                ' PdfPrintWithLines repeats at the top of every page.
                msg = msg & New String("="c, totalwidth) & "|"
                msg = msg & RowText(widths,
                                    {String.Empty,
                                     Lt("Applied"),
                                     Lt("Unapplied"),
                                     Lt("Filtered/Purged"),
                                     Lt("Total")})
                msg = msg & New String("="c, totalwidth) & "|"

                'Put matches in the report
                msg = msg & RowText(widths,
                                    {Lt("Match Total"),
                                     TotalMatches,
                                     TotalNixie,
                                     MATCH_BUS_FLD + MATCH_FAM_FLD + MATCH_INDV_FLD,
                                     MATCH_ALL_FLD})
                ' The three sub-rows indent their label by six spaces under Match Total; the
                ' integers in these arrays are converted to strings when the arrays are built.
                msg = msg & RowText(widths,
                                    {Lt("Business Match"),
                                     NCOA_BUSSINGLE,
                                     NCOA_BUSTOTAL,
                                     MATCH_BUS_FLD,
                                     NCOA_BUSDIGITAL},
                                    {True, False, False, False, False})

                msg = msg & RowText(widths,
                                    {Lt("Family Match"),
                                     NCOA_FAMILYSINGLE,
                                     NCOA_FAMILYTOTAL,
                                     MATCH_FAM_FLD,
                                     NCOA_FAMILYDIGITAL},
                                    {True, False, False, False, False})

                msg = msg & RowText(widths,
                                    {Lt("Individual Match"),
                                     NCOA_INDIVIDUALSINGLE,
                                     NCOA_INDIVIDUALTOTAL,
                                     MATCH_INDV_FLD,
                                     NCOA_INDIVIDUALDIGITAL},
                                    {True, False, False, False, False})

                'Put Nixies in the report - Non-Matchs with insufficient DPC
                msg = msg & New String("-"c, totalwidth) & "|"
                ' Each section sits between dash rules; cells with String.Empty stay blank so a
                ' count only appears under the columns that apply to that row.
                msg = msg & RowText(widths,
                                    {Lt("Nixies"),
                                     String.Empty,
                                     NCOA_NONMATCHTOTAL,
                                     NCOA_NONMATCHSINGLE,
                                     NCOA_NONMATCHDIGITAL})

                'Put Non-Matched in the report - no data found
                msg = msg & New String("-"c, totalwidth) & "|"
                msg = msg & RowText(widths,
                                    {Lt("Non-Matched"),
                                     String.Empty,
                                     String.Empty,
                                     NCOA_UNMATCHABLEDIGITAL,
                                     NCOA_UNMATCHABLESINGLE})

                'Put UnMatchable in the report - not eligible for update
                msg = msg & New String("-"c, totalwidth) & "|"
                msg = msg & RowText(widths,
                                    {Lt("UnMatchable"),
                                     String.Empty,
                                     String.Empty,
                                     UNMATCHABLE_FLD,
                                     NCOA_UNMATCHABLETOTAL})

                'Put additional info in the report
                msg = msg & New String("-"c, totalwidth) & "|"
                msg = msg & RowText(widths,
                                    {Lt("Total Processed"),
                                     String.Empty,
                                     String.Empty,
                                     TOTAL_PROCESSED_FLD,
                                     GRANDTOTAL_FLD})

                ' Extras are only listed in the CA_DB country mode and only for the options
                ' requested; they follow a blank line and a dash rule.
                If ImpFile.currentCountryMode = "CA_DB" And (doDNM Or doCDL) Then

                    msg = msg & "|"
                    msg = msg & New String("-"c, totalwidth) & "|"
                    msg = msg & Lt("Move Update Extras") + "|"

                    If doDNM Then
                        msg = msg & RowText(widths,
                                            {Lt("DNM Records"),
                                             String.Empty,
                                             extraDNM,
                                             dnmTotal,
                                             dnmFound & "*"})


                    End If
                    If doCDL Then
                        msg = msg & RowText(widths,
                                            {Lt("Deceased Records"),
                                             String.Empty,
                                             extraCDL,
                                             cdlTotal,
                                             cdlFound & "*"})
                    End If

                End If
                msg = msg & "|"
                ' Guards the divisions below, which would otherwise divide by zero.
                If (GRANDTOTAL_FLD) = 0 Then
                    msg = msg & Lt("Percent Matches     -") & " " & Lt("Undefined") & "|"
                    msg = msg & Lt("Percent Nixies      -") & " " & Lt("Undefined") & "|"
                    msg = msg & Lt("Percent Non-Charged -") & " " & Lt("Undefined") & "|"
                    msg = msg & Lt("Percent Non-Match   -") & " " & Lt("Undefined") & "|"

                Else
                    ' Each percentage is its count over GRANDTOTAL_FLD rounded to two places, e.g.
                    ' 250 matches out of 1000 gives 25.
                    msg = msg & Lt("Percent Matches     -") & " " & SciRound((MATCH_ALL_FLD) / (GRANDTOTAL_FLD) * 100#, 2) & "%|"
                    msg = msg & Lt("Percent Nixies      -") & " " & SciRound((NCOA_NONMATCHDIGITAL) / (GRANDTOTAL_FLD) * 100#, 2) & "%|"
                    msg = msg & Lt("Percent UnMatchable -") & " " & SciRound((NCOA_UNMATCHABLETOTAL) / (GRANDTOTAL_FLD) * 100#, 2) & "%|"
                    msg = msg & Lt("Percent Non-Match   -") & " " & SciRound((NCOA_UNMATCHABLESINGLE) / (GRANDTOTAL_FLD) * 100#, 2) & "%|"

                End If

                ' The footnote is added in CA_DB mode even when no extras were requested.
                If (ImpFile.currentCountryMode = "CA_DB") Then msg = msg & "|" + Lt("* These records are not a part of the total.")

            End Using

        Finally
            If clsConnectionClosed Then
                ImpFile.OpenADO()
            End If
        End Try

        Return msg
    End Function

    ''' <summary>
    ''' Builds one report line by left-justifying each cell to its width and ending it with "|"; a
    ''' cell flagged in indentCols gets six leading spaces, which count against that cell's width.
    ''' Arrays of different lengths produce an empty string, so the row vanishes from the report.
    ''' </summary>
    Private Function RowText(ByVal colwidth As Short(),
                             ByVal colText As String(),
                             Optional ByVal indentCols As Boolean() = Nothing) _
                             As String
        Dim msg As String
        Dim idx As Integer

        msg = String.Empty

        'test if arrays are the same size
        If colwidth.Length <> colText.Length Then
            Return String.Empty
        End If

        If indentCols Is Nothing Then

            ' With no flags given, a new all-False array is created; VB's upper bound makes it one
            ' element longer than colText, which the loop below never reads.
            ReDim indentCols(colText.Length)
            For idx = 0 To indentCols.Length - 1
                indentCols(idx) = False
            Next

        End If

        For idx = 0 To colText.Length - 1
            If indentCols(idx) Then
                colText(idx) = New String(" "c, 6) & colText(idx)
            End If
            msg = msg & modStandardUtils.LeftJustify(colText(idx), colwidth(idx))
        Next

        Return msg & "|"
    End Function
    ''' <summary>
    ''' Runs a count query on the given connection and returns the first column of the first row
    ''' converted by FVI, or 0 when no row comes back.
    ''' </summary>
    Private Function GetSingleRecordLong(ByRef db As DBOLE, ByVal SQL As String) As Integer
        Using cmd = New OleDbCommand(SQL, db.connection)
            Using dr As OleDbDataReader = cmd.ExecuteReader()
                If dr.Read Then
                    Return FVI(dr, 0)
                End If
            End Using
        End Using
        Return 0
    End Function
    ''' <summary>
    ''' Returns columns + 1 segments of SPACING characters, each followed by a space, to underline a
    ''' row of one label cell plus that many count cells; columns 3 gives 4 segments, 52 characters,
    ''' and -1 gives an empty string.
    ''' </summary>
    Private Function MakeLine(ByRef columns As Integer, ByRef chr_Renamed As Char) As String
        Dim msg As String
        msg = String.Empty
        For zz = 0 To columns
            msg = msg & New String(chr_Renamed, SPACING) & " "
        Next
        Return msg
    End Function
End Module
