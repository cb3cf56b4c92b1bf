' Turns campaign report queries into several outputs: a dump of downloaded hit records, text
' tables, a CSV file and a PDF that holds pie charts followed by paged text. Report SQL is run
' against an Access database through OLE DB. Rows are expected to carry a "cnt" count column plus
' descriptive fields. DoPrintQRToPDF drives the chart path: for each report it puts a fresh blank
' bitmap in the PictureBox, and MakeOnePieChart reads values and labels and draws them via
' MakePieChart, NextColor, DrawPiePiece, DrawLabel and PrintSplit. The full response rate report
' is measured against the caller's recordCount rather than against the sum of its own counts.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports QRC.modAcrobatStuff

Partial Module modQRCReport
    ''' <summary>
    ''' Lines per portrait PDF page in the text section; the three-line header from GetReportHeader
    ''' counts toward it.
    ''' </summary>
    Private Const PORTRAIT_LINE_LIMIT As Short = 85
    ''' <summary>
    ''' Pie radius in drawing units; twice this (120) is also the width a label may take before
    ''' PrintSplit wraps it.
    ''' </summary>
    Private Const PIERAD As Short = 60

    ''' <summary>
    ''' Used as both centre coordinates of the pie in the PDF flow, as the distance of the title
    ''' above the centre, and as the left margin for labels and small-slice text.
    ''' </summary>
    Public Const PIEWIDTH As Single = 200
    Public Const PIEPADDING As Short = 10

    ''' <summary>
    ''' Writes one output line per nonblank "|"-separated record of each selected row's downloaded
    ''' report, each prefixed with the trimmed campaign ID and single-quoted name, in the order of
    ''' SelectedRows.
    ''' </summary>
    Public Sub DoExportDump(ByRef grdData As DataGridView, ByVal filename As String)
        Using sw = New StreamWriter(filename, False, Encoding.UTF8)
            sw.WriteLine("'CampaignID','Campaign Name','iAddressID','Hit Count','Initial Date_Time','Device Type'")
            For Each row As DataGridViewRow In grdData.SelectedRows
                Dim campaignID As String = row.Cells(0).Value.ToString().Trim()
                Dim campaignName As String = row.Cells(1).Value.ToString().Trim()
                ' The untrimmed cell text is what gets sent as the campaign ID.
                Dim report As String = DownloadReportData(row.Cells(0).Value.ToString())
                Dim reportLines As String() = Split(report, "|")
                For ii As Integer = 0 To UBound(reportLines)
                    ' Skips empty pieces, such as the one a trailing "|" leaves at the end of the
                    ' split.
                    If String.IsNullOrWhiteSpace(reportLines(ii)) Then Continue For
                    sw.WriteLine(campaignID + ",'" + campaignName + "'," + reportLines(ii))
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Posts the campaign ID as the only parameter and returns the response body as one string; the
    ''' ByRef argument is not changed.
    ''' </summary>
    Public Function DownloadReportData(ByRef campaignID As String) As String
        Using wc = New WebClientEx()
            wc.AddParameters({"campaignID=" + campaignID})
            Return wc.Post(C.QR_URL, Le("QRCReport"), wc.GetParameters(), False)
        End Using
    End Function

    ''' <summary>
    ''' Index is 1-based (reports(Index - 1)). The full response rate report gives one line per row,
    ''' e.g. cnt 30 with recordCount 120 gives "Responded: 30 of 120 (25%)". Any other report gives
    ''' a table of count, share of the summed counts and the remaining fields, closed by a rule and
    ''' the grand total, e.g. counts 5 and 15 give 25% and 75% over a total of 20.
    ''' </summary>
    Public Function ShowReportData(ByVal dbPath As String, ByRef Index As Integer, ByRef reports As List(Of QRReport), ByVal recordCount As Integer) As String
        Dim temp As String = ""
        Try
            Using QRCDB = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                Using da = New OleDbDataAdapter(reports(Index - 1).ReportSQL, QRCDB.connection)
                    Using ds = New DataTable
                        da.Fill(ds)
                        If reports(Index - 1).ReportName = Le("Full Response Rate") Or
                           reports(Index - 1).ReportName = ToFrench("Full Response Rate", False) Then
                            Dim rowCount As Double = recordCount
                            For Each dr As DataRow In ds.Rows
                                temp &= Lt("Responded:") & " " & FVS(dr, "cnt") & Lt(" of ") &
                                        rowCount & "  (" & Math.Round(FVD(dr, "cnt") / rowCount * 100, 2) & "%)" + Environment.NewLine
                            Next
                        Else
                            Dim rowCount As Double = 0
                            For Each dr As DataRow In ds.Rows
                                rowCount += FVD(dr, "cnt")
                            Next
                            temp = RightJustify(Lt("Unique Responses"), 16) & Space(2) _
                                            & RightJustify(Lt("Percent of Total"), 16) & Space(2) _
                                            & Lt("Fields") + Environment.NewLine
                            For Each dr As DataRow In ds.Rows
                                Dim sLine As String = String.Empty
                                ' Column 0 is left out, so the fields shown are columns 1 onward
                                ' joined with ", "; this assumes the query puts cnt first.
                                For ii As Integer = 1 To ds.Columns.Count - 1
                                    sLine += If(1 = ii, "", ", ") + FVS(dr, ds.Columns(ii).ColumnName)
                                Next
                                sLine = RightJustify(FVS(dr, "cnt"), 16) & Space(2) _
                                            & RightJustify((Math.Round(FVD(dr, "cnt") / rowCount * 100, 2).ToString + "%"), 16) & Space(2) _
                                            & sLine
                                temp &= sLine + Environment.NewLine
                            Next
                            ' The dash rule is 16 wide to sit under the right-justified count
                            ' column, with the grand total below it.
                            temp &= New String("-", 16) + Environment.NewLine
                            temp &= RightJustify(rowCount.ToString, 16)
                        End If
                    End Using
                End Using
            End Using
            ShowReportData = temp
        Catch ex As Exception
            ' On any failure a message is shown and an empty string returned; DoPrintQRToPDF then
            ' still emits a page holding only that report's header.
            iAddressMessage(Err, MessageType.Information, Lt("Failed to generate text report."), Lt("Report Failed"))
            ShowReportData = ""
        End Try
    End Function

    ''' <summary>
    ''' Two passes into one PDF: first a pie chart per report, six to a page in a two-column,
    ''' three-row grid; then the text of each report, paged by PORTRAIT_LINE_LIMIT. The finished
    ''' file is opened with ShowPDF after the writer is disposed.
    ''' </summary>
    Public Sub DoPrintQRToPDF(ByVal dbPath As String, ByRef reportForm As FormQRCReports, ByVal recordCount As Integer, ByRef reports As List(Of QRReport), ByRef pic As PictureBox)
        Dim filename2 As String
        Dim reportData As String
        Dim lines() As String
        Dim lineCount As Integer
        Dim ptPieSize As SizeF
        Dim bmPie As Bitmap = Nothing
        Dim picPath As String
        ' A fixed 400x400 image with the pie centred at (PIEWIDTH, PIEWIDTH) = (200, 200) makes
        ' every chart the same size, so one ptPieSize fits the grid.
        pic.Size = New Size(400, 400)

        filename2 = GenerateUniqueFileName(GetWorkPath(String.Empty), Le("QRReport"), Le(".pdf"), True)
        picPath = GetWorkPath(Le("pieChart"))
        If File.Exists(filename2) Then Kill(filename2)

        Using pdfX = New PDFSharpW(filename2, PDFSharpW.Scale.Inches)
            For ii As Integer = 0 To reports.Count - 1
                ' Clears stale per-index chart files from the work folder; the charts themselves
                ' now go to the PDF through a memory stream.
                If File.Exists(picPath + CStr(ii) + ".bmp") Then Kill(picPath + CStr(ii) + ".bmp")
                If File.Exists(picPath + CStr(ii) + ".png") Then Kill(picPath + CStr(ii) + ".png")
                ' Charts 0-5 share the first page, 6-11 the second, and so on.
                If (ii Mod 6 = 0) Then
                    pdfX.AddPage(Global.PdfSharp.PageSize.Letter, Global.PdfSharp.PageOrientation.Portrait)
                    pdfX.SetFont("COUR", 8, False, False)
                End If

                ' The old bitmap is disposed only after the PictureBox has been given the new one,
                ' so the control never shows a disposed image.
                Dim prevPie As Bitmap = bmPie
                bmPie = New Bitmap(pic.Width, pic.Height)
                Using e As Graphics = Graphics.FromImage(bmPie)
                    e.Clear(Color.White)
                    ' Converts the pixel size to inches to match PDFSharpW.Scale.Inches, e.g. 400
                    ' px at 96 DPI is about 4.167 in.
                    ptPieSize = New SizeF(bmPie.Width / e.DpiX, bmPie.Height / e.DpiY)
                End Using
                pic.Image = bmPie
                If prevPie IsNot Nothing Then prevPie.Dispose()
                MakeOnePieChart(dbPath, pic, recordCount, PIEWIDTH, PIEWIDTH, reports(ii))
                Dim ms As New MemoryStream()
                pic.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)

                ' Even indexes sit at x = 0.25 in and odd ones at x = one chart width; the row is
                ' Floor((ii Mod 6) / 2). E.g. ii = 3 at 96 DPI lands at about (4.167, 4.417).
                pdfX.AddImage(ms, ptPieSize.Width * (ii Mod 2) + 0.25 * ((ii + 1) Mod 2), ptPieSize.Height * Floor((ii Mod 6) / 2) + 0.25)
            Next
            ' Tab indexes start at 1 and pass through ShowReportData's 1-based Index, so this
            ' covers reports(0) through reports(TabPages.Count - 2).
            For ii As Integer = 1 To reportForm.tabQRReports.TabPages.Count - 1
                reportData = ShowReportData(dbPath, ii, reports, recordCount)
                lines = Split(reportData, Environment.NewLine)
                reportData = ""
                lineCount = 0
                For jj As Integer = 0 To lines.Length - 1
                    ' A new page starts whenever lineCount reaches a multiple of 85. Because the
                    ' header counts as 3 lines, each page carries 82 report lines, e.g. 100 lines
                    ' split 82 and 18, each part under its own header.
                    If (lineCount Mod PORTRAIT_LINE_LIMIT) = 0 Then
                        If reportData <> "" Then
                            ' The accumulated text is printed onto the current page before the
                            ' next page is added.
                            pdfX.PrintParagraph(reportData, 0.25, 0.25)
                        End If
                        reportData = GetReportHeader(CType(reports(ii - 1), QRReport))
                        lineCount = 3
                        pdfX.AddPage(Global.PdfSharp.PageSize.Letter, Global.PdfSharp.PageOrientation.Portrait)
                        pdfX.SetFont("Courier New", 8, False, False)
                    End If
                    reportData &= lines(jj) & Environment.NewLine
                    lineCount += 1
                Next
                If Not String.IsNullOrWhiteSpace(reportData) Then
                    pdfX.PrintParagraph(reportData, 0.25, 0.25)
                    reportData = ""
                End If
            Next

            ' The document is finished inside the Using, so the file is complete and closed before
            ' ShowPDF opens it.
            pdfX.EndDoc()
        End Using ' dispose
        ShowPDF(filename2)
    End Sub

    ''' <summary>
    ''' Exports the report for the 1-based currentTab as a quoted CSV, overwriting filename2. The
    ''' first two columns are the count and its percentage of the summed counts; they are followed
    ''' by one column per remaining field.
    ''' </summary>
    Public Sub DoPrintQRToCSV(ByVal dbPath As String, ByVal currentTab As Integer, ByVal filename2 As String, ByVal recordCount As Integer, ByRef reports As List(Of QRReport))
        Dim LineOut As New StringBuilder("")
        Dim totalCount As Double
        Dim columnNames = New HashSet(Of String)()
        Try
            Using QRCDB = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                Using da = New OleDbDataAdapter(reports(currentTab - 1).ReportSQL, QRCDB.connection)
                    Using ds = New DataTable
                        da.Fill(ds)
                        totalCount = 0
                        For Each dr As DataRow In ds.Rows
                            totalCount += FVD(dr, "cnt")
                        Next

                        LineOut.Append("""" + Lt("Unique Responses") + """,""" + Lt("Percent of Total") + """")
                        For ii As Integer = 1 To ds.Columns.Count - 1
                            Dim originalCount = columnNames.Count()
                            ' Column names lose a leading "a." or "q."; if that makes a name
                            ' already used, the raw name is kept instead, e.g. "a.Name" then
                            ' "q.Name" become "Name" and "q.Name".
                            Dim columnName As String = CleanColumnName(ds.Columns(ii).ColumnName)
                            columnNames.Add(columnName)
                            ' If the count hasn't changed, we've added a duplicate!  Use the original column name
                            If (originalCount = columnNames.Count()) Then
                                columnName = ds.Columns(ii).ColumnName
                            End If
                            LineOut.Append(",""" + columnName + """")
                        Next
                        LineOut.Append(Environment.NewLine)
                        For Each dr As DataRow In ds.Rows
                            LineOut.Append("""" & FVS(dr, "cnt") & """,""" & Math.Round(FVD(dr, "cnt") / totalCount * 100, 2).ToString + "%""")
                            For ii As Integer = 1 To ds.Columns.Count - 1
                                ' Field values are written by position, with embedded double
                                ' quotes doubled as CSV quoting requires.
                                LineOut.Append(",""" & FVS(dr, ii).Replace("""", """""") & """")
                            Next
                            LineOut.Append(Environment.NewLine)
                        Next
                    End Using
                End Using
            End Using
            ' Written only after the whole export has been built, so a failure while reading
            ' leaves no partial file behind.
            My.Computer.FileSystem.WriteAllText(filename2, LineOut.ToString(), False)
            iAddressMessage(Nothing, MessageType.Information, Lt("Report export complete"), Lt("iAddress"))
        Catch ex As Exception
            GenericException(ex, Le("IADD:QR56"), Lt("Failed to generate text report."), Lt("Report Failed"))
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Only lowercase "a." and "q." prefixes are removed, e.g. "a.City" becomes "City" while
    ''' "A.City" is returned unchanged.
    ''' </summary>
    Private Function CleanColumnName(columnName As String) As String
        If (columnName.StartsWith("a.") OrElse columnName.StartsWith("q.")) Then
            Return columnName.Substring(2)
        Else
            Return columnName
        End If
    End Function

    ''' <summary>
    ''' Three lines: the name indented one space, a dash underline two characters longer than the
    ''' name, and a blank line. This is why DoPrintQRToPDF sets lineCount to 3 after adding it.
    ''' </summary>
    Private Function GetReportHeader(ByRef report As QRReport) As String
        Return Space(1) & report.ReportName & Environment.NewLine &
            New String("-", Len(report.ReportName) + 2) & Environment.NewLine &
            Environment.NewLine
    End Function

    ''' <summary>
    ''' Builds parallel value and label arrays from the report query and, when the report asks for a
    ''' chart, draws them at (posx, posy). Returns True on success even if no chart is drawn, and
    ''' False after showing a message on any failure.
    ''' </summary>
    Public Function MakeOnePieChart(ByVal dbPath As String, ByRef pic As PictureBox, ByVal recordCount As Integer, ByRef posx As Single, ByRef posy As Single, ByRef report As QRReport) As Boolean
        ' Both arrays start with one element. If no row is read they stay that way: a single zero
        ' value with no label.
        Dim values(0) As Double
        Dim labels(0) As String
        Dim temp As String
        Dim ctr As Integer
        Try
            If report.ReportName = Le("Full Response Rate") Or
               report.ReportName = ToFrench("Full Response Rate", False) Then
                Using QRCDB = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                    Dim cmd = New OleDbCommand() With {
                        .Connection = QRCDB.connection,
                        .CommandText = report.ReportSQL
                    }
                    Using dataReader As OleDbDataReader = cmd.ExecuteReader()
                        If (dataReader.Read()) Then
                            ReDim values(1)
                            ReDim labels(1)
                            values(0) = FVD(dataReader, "cnt")
                            ' The full response rate chart has two slices, e.g. cnt 30 with
                            ' recordCount 120 gives 30 responded and 90 not responded.
                            values(1) = recordCount - FVD(dataReader, "cnt")
                            labels(0) = Lt("Responded")
                            labels(1) = Lt("Not Responded")
                        End If
                    End Using
                End Using
            Else
                Using QRCDB = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                    Using cmd = New OleDbCommand(report.ReportSQL, QRCDB.connection)
                        Using dataReader As OleDbDataReader = cmd.ExecuteReader()
                            ' Starting at -1 makes the first row index 0; each row then grows both
                            ' arrays by one slot with ReDim Preserve.
                            ctr = -1
                            While (dataReader.Read())
                                ctr = ctr + 1
                                temp = ""
                                For ii As Integer = 0 To dataReader.FieldCount - 1
                                    If (Not dataReader.GetName(ii) = "cnt") Then
                                        ' The label joins every non-cnt field with leading spaces;
                                        ' the Trim below removes the first one.
                                        temp &= Space(1) & FVS(dataReader, dataReader.GetName(ii))
                                    End If
                                Next
                                ReDim Preserve values(ctr)
                                ReDim Preserve labels(ctr)
                                values(ctr) = FVD(dataReader, "cnt")
                                labels(ctr) = Trim(temp)
                            End While
                        End Using
                    End Using
                End Using
            End If

            If report.MakePieChart Then
                MakePieChart(pic, posx, posy, values, labels, report.ReportName)
            End If
            Return True
        Catch ex As Exception
            iAddressMessage(Err, MessageType.Operational, Lt("Failed to generate pie charts"), Lt("Reports Error"))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws a titled pie centred at (x, y) into pic.Image. Nothing is drawn if the arrays differ
    ''' in length. More than 11 values produce a message instead of slices. Slices under 0.5% are
    ''' listed as text at the upper left instead of being drawn.
    ''' </summary>
    Public Sub MakePieChart(ByRef pic As PictureBox, ByVal x As Single, ByVal y As Single, ByRef values() As Double, ByRef labels() As String, ByRef title As String)
        Dim count As Double = 0
        Dim percentage As Double = 0
        Dim linePercentage As Double
        Dim iColor As Integer
        Dim smallPctStackCount As Integer = 1
        Dim gPrint As GphPrinter

        If (UBound(values) <> UBound(labels)) Then Return
        For ii As Integer = 0 To UBound(values)
            count += values(ii)
        Next
        gPrint = New GphPrinter
        Using g = Graphics.FromImage(pic.Image)
            gPrint.SetRealObject(g)
            gPrint.Setfont("COUR", 10, False, False)

            ' The title goes PIEWIDTH above the centre and is skipped if that would fall above the
            ' image; in the PDF flow y = 200, so it sits at the top edge.
            If (y - PIEWIDTH >= 0) Then
                gPrint.PrintText(title, x - gPrint.TEXTWIDTH(title) / 2, y - PIEWIDTH)
            End If
            If (UBound(values) > 10) Then
                ' The printed count is UBound + 1, the actual number of values.
                gPrint.PrintText(Lt("Too many segments:") & Space(1) & (UBound(values) + 1).ToString, x - PIEWIDTH, y)
            Else
                For ii As Integer = 0 To UBound(values)
                    ' A value smaller than 0.5% of the total is too thin to draw as a slice.
                    If values(ii) / count >= 0.005 Then
                        iColor = NextColor(iColor)
                        linePercentage = percentage + (values(ii) / count) * 100
                        'This corrects for rounding errors
                        linePercentage = Math.Round(linePercentage * 2, 0) / 2
                        ' A start of 0 becomes 0.001 and an end of 100 becomes 99.999. A lone
                        ' slice covering the whole pie therefore carries both values, and
                        ' DrawPiePiece draws it as a full circle.
                        DrawPiePiece(gPrint, x, y, If(percentage = 0, 0.001, percentage), If(linePercentage = 100, 99.999, linePercentage), iColor, labels(ii))
                        percentage = linePercentage
                    Else
                        'Need to stack the smaller sections at bottom
                        If (y - PIEWIDTH + smallPctStackCount * gPrint.TEXTHEIGHT(labels(ii)) >= 0) Then
                            gPrint.PrintText(Math.Round((values(ii) / count) * 100, 2) & "% - " & labels(ii),
                                        x - PIEWIDTH, y - PIEWIDTH + smallPctStackCount * gPrint.TEXTHEIGHT(labels(ii)))
                        End If
                        smallPctStackCount += 1
                    End If
                Next
            End If
        End Using
        ' Forces the control to repaint now, so the image that DoPrintQRToPDF saves right after
        ' reflects the new drawing.
        pic.Invalidate()
        pic.Update()
    End Sub

    ''' <summary>
    ''' Steps through a fixed colour cycle by splitting the previous value into red (low byte),
    ''' green and blue (high byte) and choosing the next channel pattern. From 0 it gives (175,0,0),
    ''' (0,175,0), (0,0,175), (175,175,0), (175,0,175), (0,175,175) and (175,175,175), then restarts
    ''' at intensity 100, then 25, then -50 + 255 = 205.
    ''' </summary>
    Private Function NextColor(ByRef currentColor As Integer) As Integer
        Dim Red As Integer
        Dim Green As Integer
        Dim Blue As Integer

        Blue = Floor(currentColor / 65536)
        currentColor = currentColor - (Blue * 65536)
        Green = Floor(currentColor / 256)
        currentColor = currentColor - (Green * 256)
        Red = currentColor
        Dim defColor As Integer
        ' The intensity is taken from the highest-order nonzero channel: blue over green over red.
        If Red > 0 Then defColor = Red
        If Green > 0 Then defColor = Green
        If Blue > 0 Then defColor = Blue
        If Red = 0 And Green = 0 And Blue = 0 Then 'Black to Red
            defColor = 175
            Red = 1
        ElseIf Red > 0 And Green = 0 And Blue = 0 Then 'Red to Green
            Red = 0
            Green = 1
        ElseIf Red = 0 And Green > 0 And Blue = 0 Then 'Green to Blue
            Green = 0
            Blue = 1
        ElseIf Red = 0 And Green = 0 And Blue > 0 Then 'Blue to Yellow
            Blue = 0
            Red = 1
            Green = 1
        ElseIf Red > 0 And Green > 0 And Blue = 0 Then 'Yellow to Purple
            Red = 1
            Green = 0
            Blue = 1
        ElseIf Red > 0 And Green = 0 And Blue > 0 Then ' Purple to Orange
            Red = 0
            Green = 1
            Blue = 1
        ElseIf Red = 0 And Green > 0 And Blue > 0 Then 'Orange to White
            Red = 1
            Green = 1
            Blue = 1
        ElseIf Red > 0 And Green > 0 And Blue > 0 Then '     'White to Black
            defColor = defColor - 75
            If Not (defColor > 0) Then defColor = defColor + 255
            Red = 1
            Green = 0
            Blue = 0
        End If
        ' Each channel is either 0 or the shared intensity, so RGB here gives the OLE colour that
        ' DrawPiePiece converts with ColorTranslator.FromOle.
        NextColor = RGB(Red * defColor, Green * defColor, Blue * defColor)
    End Function

    ''' <summary>
    ''' Converts percentages to degrees (3.6 per percent) and finds the mid-angle in radians for the
    ''' label. E.g. 25%-50% gives start 90, sweep 90 and a mid-angle of 135 degrees, about 2.356
    ''' rad.
    ''' </summary>
    Private Sub DrawPiePiece(ByRef gPrint As GphPrinter, ByRef x As Single, ByRef y As Single, ByRef percentStart As Double, ByRef percentEnd As Double, ByRef lColor As Integer, ByRef labelText As String)
        Dim startDegree As Single
        Dim degrees As Single
        Dim rAngle As Double

        startDegree = 3.6 * percentStart
        degrees = (3.6 * percentEnd) - startDegree
        rAngle = (startDegree + (degrees / 2)) * 0.0174532925199444 ' (PI div 180)
        ' Only the sentinel pair set by MakePieChart, a single slice covering everything, is drawn
        ' as a full circle.
        If percentStart = 0.001 And percentEnd = 99.999 Then
            gPrint.AddCircle(x, y, PIERAD, 1, Color.Black, ColorTranslator.FromOle(lColor))
        Else
            gPrint.AddPie(x, y, PIERAD, startDegree, degrees, 2, Color.Black, ColorTranslator.FromOle(lColor))
        End If
        DrawLabel(gPrint, x, y, rAngle, labelText)
    End Sub

    ''' <summary>
    ''' Draws a leader line along the slice's mid-angle from 2/3 to 4/3 of the radius, then places
    ''' the text at the outer end. The text is shifted up and left by a fraction of its size so it
    ''' sits outside the pie. At angle 0 the text starts at x + 80, vertically centred; at 180
    ''' degrees it ends at x - 80.
    ''' </summary>
    Private Sub DrawLabel(ByRef gPrint As GphPrinter, ByRef x As Single, ByRef y As Single, ByRef rAngle As Double, ByRef labelText As String)
        Dim lineDelta_x As Single
        Dim lineDelta_y As Single
        Dim newX As Double
        Dim newY As Double
        Dim x_percent As Double
        Dim y_percent As Double

        If labelText = "" Then Return
        lineDelta_x = PIERAD / 3 * 2 * Math.Cos(rAngle)
        lineDelta_y = PIERAD / 3 * 2 * Math.Sin(rAngle)
        gPrint.Line(lineDelta_x + x, lineDelta_y + y, lineDelta_x * 2 + x, lineDelta_y * 2 + y, Color.Black)
        ' The fraction runs from 0 to 1 as the line end moves from below to above the pie, e.g.
        ' 0.5 when level with the centre; it is clamped to that range.
        y_percent = ((PIERAD - lineDelta_y * 2) / (PIERAD * 2))
        If y_percent > 1 Then y_percent = 1
        If y_percent < 0 Then y_percent = 0
        newY = y + lineDelta_y * 2 - gPrint.TEXTHEIGHT(labelText) * y_percent
        ' Labels that would start above the image are dropped entirely.
        If newY < 0 Then Return
        x_percent = ((PIERAD - lineDelta_x * 2) / (PIERAD * 2))
        If x_percent > 1 Then x_percent = 1
        If x_percent < 0 Then x_percent = 0
        newX = x + lineDelta_x * 2 - gPrint.TEXTWIDTH(labelText) * x_percent
        ' Text that would run past the left margin is pinned to x - PIEWIDTH and, if wider than
        ' the pie, wrapped by PrintSplit.
        If newX < x - PIEWIDTH Then
            newX = x - PIEWIDTH
            If gPrint.TEXTWIDTH(labelText) > (PIERAD * 2) Then
                PrintSplit(gPrint, newX, newY, labelText)
            Else
                gPrint.PrintText(labelText, newX, newY)
            End If
        Else
            gPrint.PrintText(labelText, newX, newY)
        End If
    End Sub

    Private Sub PrintSplit(ByRef gPrint As GphPrinter, ByVal x As Double, ByVal y As Double, ByRef labelText As String)
        Dim temp As String = ""
        Dim parts() As String = Split(labelText, " ")
        Dim length As Integer
        Dim ii As Integer = 0

        Do While ii <= UBound(parts)
            ' When the next word would overflow, a partly filled line is printed without advancing
            ' ii, so the same word is tried again on a fresh line.
            If gPrint.TEXTWIDTH(temp & parts(ii)) > (PIERAD * 2) Then
                If temp = "" Then
                    temp = parts(ii)
                    Do While gPrint.TEXTWIDTH(temp) > (PIERAD * 2)
                        length = Len(temp)                'Length of what's left
                        For jj As Integer = length To 1 Step -1
                            If gPrint.TEXTWIDTH(Mid(temp, 1, jj) & "-") < (PIERAD * 2) Then
                                gPrint.PrintText(Mid(temp, 1, jj) & "-", x, y)
                                y = y + gPrint.TEXTHEIGHT("X") * 1.5
                                temp = Mid(temp, jj + 1)
                                Exit For
                            End If
                        Next
                    Loop
                    ' The part of a long word left after hyphenation stays in temp and begins the
                    ' next line.
                    ii = ii + 1
                Else
                    gPrint.PrintText(temp, x, y)
                    y = y + gPrint.TEXTHEIGHT("X") * 1.5
                    temp = ""
                End If
            Else
                temp = Trim(temp & Space(1) & parts(ii))
                ii = ii + 1
            End If
        Loop
        If temp <> "" Then gPrint.PrintText(temp, x, y)
    End Sub

End Module
