' Builds a plain-text qualification report from the job's sort tables and stores it page by page
' as rows of a destination table. QualReportFromAddlist finds the rate codes present in Addlist,
' puts them in a fixed column order and passes them to CreateQualReportFromQualReportTable. That
' function runs either the palletized or the tray/sack layout, then optionally a detailed bundle
' listing. Both layouts read QUAL_REPORT_BODY rows in order, merge consecutive rows into one
' display line, and call WriteQualReport to add lines, pallet summaries and page footers. The
' module fields portraitOrLandscape and pagebreakcount are shared, and every PrintPageHeader call
' resets them, so page-fit checks follow the most recent header.
Imports System.Data.OleDb

Module modReportQualification

    ''' <summary>
    ''' Layout flag stored with every inserted page row. PrintPageHeader sets it to 2 when the
    ''' second column-header line is longer than 115 characters, and to 1 otherwise. Each report
    ''' routine reads it at its start to choose the page length, so a routine inherits the layout
    ''' left by the last header printed. Before any header has been printed it is 0, which selects
    ''' the 70-line page.
    ''' </summary>
    Private portraitOrLandscape As Short
    ''' <summary>
    ''' Lines allowed per page: 38 when portraitOrLandscape is 2, and 70 otherwise. It is set at the
    ''' start of each report routine and again inside PrintPageHeader, so after a header is printed
    ''' it matches that header's width. getPalletWeightSummary takes a parameter with the same name,
    ''' which hides this field inside that method.
    ''' </summary>
    Private pagebreakcount As Short
    ''' <summary>
    ''' Pallet-summary label switch. GeneratePalletSummary clears it on each call and sets it to
    ''' "ADC" when the pallet has any AD or MD pieces. The non-automation rows are then labelled
    ''' "Non-Auto AD" / "Non-Auto MD" instead of "Non-Auto NDC" / "Non-Auto MNDC".
    ''' </summary>
    Private AdcNdc As String

    ''' <summary>
    ''' Entry point for the report. Collects the rate codes used in Addlist, orders them, and builds
    ''' the report into desttable. Returns the error text from the builder: empty or whitespace
    ''' means success. Any other value has already been shown to the user through IAddressMessage
    ''' before it is returned.
    ''' </summary>
    Public Function QualReportFromAddlist(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef db As DBOLE, ByRef desttable As String) As String

        Dim findBundleFirms As String
        ' Ordered list of rate codes that become report columns; built from ratesFound by the
        ' fixed sequence of checks below.
        Dim rates As List(Of String) = New List(Of String)
        Dim s As String
        ' A HashSet, so a code returned by several query rows is held once. The queries for some
        ' mail classes return one row per code and price, so one code can appear more than once.
        Dim ratesFound As HashSet(Of String) = New HashSet(Of String)

        'USER-STORY: US56
        If soptions.MailClass = 102 OrElse soptions.MailClass = 103 OrElse soptions.MailClass = 111 Then
            ' For mail classes 102, 103 and 111 only the distinct codes are needed. The ORDER BY
            ' has no effect on the final column order, because the codes are reordered below.
            findBundleFirms = "SELECT DISTINCT rate_code FROM Addlist where rate_Code <> '' ORDER BY rate_code DESC"
        Else
            ' Because price is selected too, DISTINCT works on (rate_code, price) pairs, so one
            ' code priced several ways comes back several times. The HashSet removes those
            ' duplicates. Rows with an empty rate_code are excluded by the WHERE clause in both
            ' queries.
            findBundleFirms = "SELECT DISTINCT rate_code, price FROM Addlist where rate_Code <> ''  " &
                              " order by price"
        End If

        ' Runs on the job's open connection; the Using blocks close the reader and dispose the
        ' command before the report is built on the same connection.
        Using cmd As New OleDbCommand(findBundleFirms, db.connection)
            Using rs2 As OleDbDataReader = cmd.ExecuteReader

                While rs2.Read
                    ratesFound.Add(FVS(rs2, "Rate_Code"))
                End While

            End Using
        End Using

        ' This chain fixes the left-to-right column order whatever order the query returned: WSH,
        ' WSS, LOT, WS, HDP, HD, CR, FB, SB, 5B, 3B, BB, AB, MB, SD, 5D, 3D, BS, AD, MD, PRESORT,
        ' SP, SCF, NDC, MNDC. A code found in Addlist but missing from this list gets no column,
        ' so its pieces are never counted. Example: found {"5D", "CR", "XYZ"} gives rates = ["CR",
        ' "5D"].
        If ratesFound.Contains("WSH") Then
            rates.Add("WSH")
        End If
        If ratesFound.Contains("WSS") Then
            rates.Add("WSS")
        End If

        If ratesFound.Contains("LOT") Then
            rates.Add("LOT")
        End If
        If ratesFound.Contains("WS") Then
            rates.Add("WS")
        End If
        If ratesFound.Contains("HDP") Then
            rates.Add("HDP")
        End If

        If ratesFound.Contains("HD") Then
            rates.Add("HD")
        End If
        If ratesFound.Contains("CR") Then
            rates.Add("CR")
        End If
        If ratesFound.Contains("FB") Then
            rates.Add("FB")
        End If
        If ratesFound.Contains("SB") Then
            rates.Add("SB")
        End If
        If ratesFound.Contains("5B") Then
            rates.Add("5B")
        End If
        If ratesFound.Contains("3B") Then
            rates.Add("3B")
        End If
        If ratesFound.Contains("BB") Then
            rates.Add("BB")
        End If
        If ratesFound.Contains("AB") Then
            rates.Add("AB")
        End If
        If ratesFound.Contains("MB") Then
            rates.Add("MB")
        End If
        If ratesFound.Contains("SD") Then
            rates.Add("SD")
        End If
        If ratesFound.Contains("5D") Then
            rates.Add("5D")
        End If
        If ratesFound.Contains("3D") Then
            rates.Add("3D")
        End If
        If ratesFound.Contains("BS") Then
            rates.Add("BS")
        End If
        If ratesFound.Contains("AD") Then
            rates.Add("AD")
        End If
        If ratesFound.Contains("MD") Then
            rates.Add("MD")
        End If
        If ratesFound.Contains("PRESORT") Then
            rates.Add("PRESORT")
        End If
        If ratesFound.Contains("SP") Then
            rates.Add("SP")
        End If
        If ratesFound.Contains("SCF") Then
            rates.Add("SCF")
        End If
        If ratesFound.Contains("NDC") Then
            rates.Add("NDC")
        End If
        If ratesFound.Contains("MNDC") Then
            rates.Add("MNDC")
        End If

        ' Each entry in the rates array is both a column position and the name of the
        ' QUAL_REPORT_BODY column read for that rate. The same index addresses pageCount,
        ' cumulativeCount, palletCount and line_rateInfo in the layout routines, so the order must
        ' not change after this point.
        s = CreateQualReportFromQualReportTable(db, soptions, mdo, desttable, rates.ToArray)

        ' The builders return an empty string on success. Any other text is a message that is
        ' shown here and also returned to the caller.
        If (Not String.IsNullOrWhiteSpace(s)) Then
            IAddressMessage(Nothing, MessageType.mtError, Lt("Problem creating Qualification Report for printing.") & Environment.NewLine & s, Lt("Report Failure"), False)

        End If

        Return s

    End Function

    ''' <summary>
    ''' Finishes the display line built from the line_* fragments, appends it to the page buffer
    ''' repStr, and closes the page when it is full. Every argument is ByRef, so pageNum, lineCount,
    ''' repStr, lineStr and the count arrays are updated in the caller's variables. Callers pass
    ''' fixed values for some flags; the tray/sack report never sets palletChanged, for example. A
    ''' full page is inserted into desttable, followed by a fresh header and zeroed per-page counts.
    ''' </summary>
    Private Sub WriteQualReport(ByRef db As DBOLE, ByRef cmd As OleDbCommand, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef desttable As String, ByRef trayType As String, ByRef bundles As Boolean,
                        ByRef periodical As Boolean, ByRef pageNum As Short, ByRef lineCount As Short, ByRef pageCount() As Integer, ByRef cumulativeCount() As Integer, ByRef rates() As String,
                        ByRef line_rateInfo() As String, ByRef repStr As String, ByRef rateStr As String, ByRef lineStr As String, ByRef line_palletTrayInfo As String, ByRef line_bundleInfo As String, ByRef line_extraInfo As String, ByRef line_zoneInfo As String, ByRef line_crInfo As String,
                        ByRef runningTotal As Integer, ByRef sortType As Short, ByRef bundlesOnPallets As Boolean, ByRef lastBundlesOnPallets As Boolean, ByRef showPallets As Boolean, ByRef showBundles As Boolean, ByRef showFooterTrays As Boolean,
                        ByRef palletChanged As Boolean, ByRef lastPalletLevel As String, ByRef lastPalletNum As Integer, ByRef palletCount() As Integer, ByRef palletLevelCode As Short)
        Dim footer As String
        Dim ratei As Short
        Dim s As String

        ' Column order of a report line: pallet/tray, bundle and piece destination, zone, extra,
        ' then one 6-character cell per rate, the 8-wide running total, and the carrier-route
        ' statistics. This must stay in step with the column headings built in PrintPageHeader and
        ' the label width in generateQualPageFooter.
        lineStr = line_palletTrayInfo & line_bundleInfo & line_zoneInfo & line_extraInfo

        For ratei = 0 To rates.Length - 1
            lineStr = lineStr & line_rateInfo(ratei)
        Next ratei
        ' runningTotal is the running piece total since the last reset, not the total for this
        ' line, so the rightmost column grows down the page.
        lineStr = lineStr & RightJustify(runningTotal, 8) & line_crInfo & Environment.NewLine
        lineCount += 1

        repStr = repStr & lineStr

        ' Set when the pallet just ended. The pallet totals block is counted as 12 lines. The
        ' five-percent block (empty unless the pallet level is M5DS or M5D) is counted by the line
        ' breaks in its text.
        If (palletChanged) Then
            repStr = repStr & GeneratePalletSummary(db, palletCount, rates, soptions, showBundles, periodical, lastBundlesOnPallets, lastPalletNum)
            lineCount += 12
            s = GenerateFivePercentSummary(db, lastPalletNum, lastPalletLevel, periodical)
            repStr = repStr & s
            lineCount += InStrCnt(s, Environment.NewLine)
        End If

        'At bottom of page:
        If ((lineCount + 5 + If(showPallets, 10, 0)) >= pagebreakcount) Then
            ' Reached when the page has no room left: 5 lines are reserved for the footer, plus 10
            ' more when pallets are shown. Example: with pagebreakcount 70 and no pallets, the
            ' page closes once lineCount reaches 65; with pallets shown, at 55. The page counts
            ' are added into cumulativeCount first, so the footer's Cumulative Total row includes
            ' this page.
            For ratei = 0 To pageCount.Length - 1
                cumulativeCount(ratei) += pageCount(ratei)
            Next ratei
            ' The footer is appended to the same buffer, so the page row holds the body lines and
            ' their totals together.
            footer = generateQualPageFooter(pageCount, cumulativeCount, runningTotal, soptions, bundles, periodical, showPallets, showFooterTrays, showBundles)
            repStr = repStr & footer
            ' The command object is reused for every page, so the old values are cleared. The
            ' parameters are added in the same order as the placeholders in the INSERT statement,
            ' because OleDb binds them by position.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@data", repStr)
            ' Records the layout of the header printed for this page, since that header set the
            ' field.
            cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
            cmd.ExecuteNonQuery()
            ' Page numbering and line counting restart. The header below sets portraitOrLandscape
            ' and pagebreakcount again from its own width.
            lineCount = 0
            pageNum += 1

            ' The tray columns are shown when bundles are not directly on pallets or when pallets
            ' are not shown. palletLevelCode reaches the page's regulation reference through
            ' PrintPageHeader.
            repStr = PrintPageHeader(rateStr, pageNum, soptions, mdo, desttable, trayType, bundles, periodical, sortType, showPallets, (Not bundlesOnPallets) Or (Not showPallets), showBundles, palletLevelCode)

            ' Only the per-page counts are cleared; cumulativeCount keeps adding up until the
            ' caller resets it.
            For ratei = 0 To pageCount.Length - 1
                pageCount(ratei) = 0
            Next ratei

        End If

    End Sub

    ''' <summary>
    ''' Create a report (in textual format) out of a QualReportTable in the Main
    ''' database
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="soptions"></param>
    ''' <param name="mdo"></param>
    ''' <param name="desttable">The output table for the report</param>
    ''' <param name="rates">The rate codes qualified for the report</param>
    ''' <returns>Error string</returns>
    Private Function CreateQualReportFromQualReportTable(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef desttable As String, ByRef rates() As String) As String
        ' Chooses the layout and, for PAVE-sorted jobs, adds the detailed bundle listing. Returns
        ' the first error text produced, or an empty string.
        Dim s As String

        ' Any one of the three pallet options selects the palletized layout. Otherwise the
        ' tray/sack layout runs with palletResidue False, which makes an empty result return an
        ' error message.
        If soptions.Pallets Or soptions.BundlesOnPallets Or soptions.PiecesOnPallets Then
            s = DoPalletizedQualificationReport(db, soptions, mdo, desttable, rates)
        Else
            s = DoTraySackQualificationReport(db, soptions, mdo, desttable, rates, False)
        End If

        ' The bundle listing is added only after the main report succeeded, so at most one error
        ' text is returned.
        If (soptions.IsPaveSort And String.IsNullOrWhiteSpace(s)) Then
            s = CreateDetailedBundleReport(db, soptions, desttable)
        End If


        Return s
    End Function

    ''' <summary>
    ''' Writes a "Detailed Bundle Report" listing every BUNDLE row: container (pallet-tray), bundle
    ''' number, bundle type, destination and piece count. Each page goes in as its own row of
    ''' desttable. Returns an empty string on success, or a failure text after reporting the
    ''' exception through IAddressMessage.
    ''' </summary>
    Private Function CreateDetailedBundleReport(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef desttable As String) As String
        Dim bundleHeaderSz As Short
        Dim repStrB As String

        ' Page length follows the layout left by the last header printed by the main report.
        If (portraitOrLandscape = 2) Then
            pagebreakcount = 38
        Else
            pagebreakcount = 70
        End If

        ' The column heading is 11+8+6+12+8 = 45 characters wide. The data columns below use the
        ' same widths: 11 + (6+2) + 6 + 12 + 8.
        Dim bundleHeaderStr As String = LeftJustify("Container", 11) &
                                        LeftJustify("Bundle", 8) &
                                        LeftJustify("Type", 6) &
                                        LeftJustify("Destination", 12) &
                                        RightJustify("Pieces", 8)

        Try
            ' The destination table name is put into the statement text, while the row content and
            ' layout flag are passed as parameters.
            Using cmd As New OleDbCommand("INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)", db.connection)
                ' Sorting by pallet, tray, bundle and destination keeps each container's bundles
                ' together in the listing.
                Using cmd2 As New OleDbCommand("SELECT [Pallet_ID], [TRAY_NUM], [BundleNum], [PKG_DEST], [BunType], [PRESORT_PIECES] FROM [BUNDLE] ORDER BY [Pallet_ID], [TRAY_NUM], [BundleNum], [PKG_DEST]", db.connection)
                    Using rs As OleDbDataReader = cmd2.ExecuteReader()
                        repStrB = "Detailed Bundle Report" & Environment.NewLine & Environment.NewLine & bundleHeaderStr & Environment.NewLine
                        ' bundleHeaderSz counts the lines on the current page. The title, the
                        ' blank line and the column heading make 3.
                        bundleHeaderSz += 3

                        ' An empty BUNDLE table still produces a page, with a single "NO BUNDLES"
                        ' line under the heading.
                        If Not rs.HasRows Then
                            repStrB = repStrB & "NO BUNDLES" & Environment.NewLine
                        End If

                        While rs.Read()
                            ' The container column is "Pallet-Tray" aligned so the dash sits at
                            ' column 6 of an 11-character field. Example: "12-3" has its dash at
                            ' position 3, so it gets 3 leading and 4 trailing spaces: "   12-3
                            ' ". A value of 11 or more characters makes LineUpOnCharacter return
                            ' an empty string.
                            repStrB = repStrB &
                                      LineUpOnCharacter(FVS(rs, "Pallet_ID") & "-" & FVS(rs, "TRAY_NUM"), "-", 6, 11) &
                                      RightJustify(FVS(rs, "BundleNum"), 6) & Space(2) &
                                      LeftJustify(FVS(rs, "bunType"), 6) &
                                      LeftJustify(FVS(rs, "PKG_DEST"), 12) &
                                      RightJustify(FVS(rs, "PRESORT_PIECES"), 8) & Environment.NewLine
                            bundleHeaderSz += 1

                            ' When a page is full it is inserted, and the next page starts with
                            ' the column heading only. That heading counts as its one line.
                            If bundleHeaderSz >= pagebreakcount Then
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@data", repStrB)
                                cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                                cmd.ExecuteNonQuery()

                                repStrB = bundleHeaderStr & Environment.NewLine
                                bundleHeaderSz = 1
                            End If
                        End While

                        ' The remaining lines are always inserted after the loop, even when the
                        ' last row exactly filled the previous page and only the heading is left.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@data", repStrB)
                        cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            End Using

            Return String.Empty
        Catch ex As Exception
            ' Any exception, whether in a query, an insert or the formatting, is reported through
            ' IAddressMessage. The returned failure text then marks the whole report as failed for
            ' the caller.
            IAddressMessage(Err, MessageType.mtFatal, Lt("Failed to generate bundle report"), Lt("Bundle Report Failure"), False)

            Return Lt("Bundle Report Failure")
        End Try

    End Function

    ''' <summary>
    ''' Create the Qualification report based on tray/sack qualification
    ''' </summary>
    ''' <param name="db">Database that contains the job</param>
    ''' <param name="soptions">Object that contains the customer information</param>
    ''' <param name="mdo"></param>
    ''' <param name="desttable">Database name that should contain the output results</param>
    ''' <param name="rates">List of rate codes that qualified</param>
    ''' <param name="palletResidue">True to Print Pallet Summary Residue</param>
    ''' <returns></returns>
    Private Function DoTraySackQualificationReport(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef desttable As String, ByRef rates() As String, ByRef palletResidue As Boolean) As String
        ' Builds the tray/sack layout. Rows of QUAL_REPORT_BODY are read in report order, and
        ' consecutive rows for the same tray, bundle destination and piece destination are merged
        ' into one display line whose rate cells are summed. A line is written through
        ' WriteQualReport only when the next row starts a new one. In non-merged jobs a change of
        ' container sort number closes a section with its footer and rate summary. After the last
        ' row the final footer and rate summary are inserted.
        Dim bundleLineCount As Short
        Dim trayNum As Integer
        Dim bunNum As Integer
        Dim bundleCnt As Integer
        Dim newBundle As Boolean
        Dim lastReducedOverflow As Boolean
        ' Column heading for the rate cells; also passed to every PrintPageHeader call so
        ' continuation pages repeat it.
        Dim rateStr As String = ""
        Dim repStr As String
        Dim rptSQL As String
        Dim pageNum As Short
        Dim lineCount As Short
        Dim lineStr As String
        Dim page As String
        Dim lastPallet As Integer
        Dim pallet_ID As Integer
        Dim runningTotal As Integer
        Dim bunNumWhole As Integer
        Dim pendingBundle As Boolean
        ' Per-rate piece totals for the page being built, summed into cumulativeCount when the
        ' page or section closes.
        Dim pageCount() As Integer
        Dim traysWithMail As Integer
        Dim traysWithoutMail As Integer
        Dim cumulativeCount() As Integer
        Dim lineCtr As Short
        Dim sortLabel As String
        Dim tray As String
        Dim isPiecesOnPallets As Boolean
        Dim newTray As Boolean
        Dim CRResidentialDelivery As Integer
        Dim CRPiecesBusMailed As Integer
        Dim CRPiecesResMailed As Integer
        Dim CRTotalDelivery As Integer
        Dim zipcodeWholeNbr As String
        Dim bundleDest As String
        Dim lastBunType As String
        Dim computationLine As String
        Dim bundlePiece_dest As String
        Dim containerSortNumber As Short
        Dim sortType As Short
        Dim bndzip As String
        Dim bpdzip As String
        Dim bundles As Boolean
        Dim bunType As String
        Dim bundle_dest As String
        Dim trayLevel As String = ""
        Dim otherTrayLevel As String = ""
        Dim tray_dest As String
        Dim otherPieceDest As String = ""
        Dim reducedOverflow As Boolean
        Dim groupPackageIndicator As String
        Dim line_palletTrayInfo As String = ""
        Dim line_bundleInfo As String = ""
        Dim line_zoneInfo As String = ""
        Dim line_extraInfo As String = ""
        Dim line_crInfo As String = ""
        ' One cell per rate for the display line being built. A cell is blank until a row adds
        ' pieces to it, then holds the running sum for the merged rows.
        Dim line_rateInfo() As String
        ' The one insert statement used for all page rows. The destination table name goes into
        ' the text, and the values are bound as parameters.
        Dim insertstmt As String = "INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)"
        Dim displayBundleNum As String
        Dim curBunNum As Short
        Dim rates_index As Integer

        ' containerSortNumber holds the previous row's value after each pass, and the
        ' end-of-section test compares it with the next row.
        containerSortNumber = 0

        ' Initial page length comes from the layout of the last header printed anywhere in this
        ' module. The first PrintPageHeader call below may change it.
        If (portraitOrLandscape = 2) Then
            pagebreakcount = 38
        Else
            pagebreakcount = 70
        End If

        ' lineCtr is a progress marker only: the Catch block adds it to the error message, so a
        ' failure shows which stage ran last.
        lineCtr = 1
        ' *****  Page number init
        pageNum = 1

        'Array to store the number of trays/sacks with and without mail for each rate
        ReDim pageCount(UBound(rates))
        ' ReDim with UBound gives arrays with as many elements as rates. An empty rates array has
        ' UBound -1, which gives empty arrays and a report with no rate columns.
        ReDim cumulativeCount(UBound(rates))
        ReDim line_rateInfo(UBound(rates))
        ' In this layout only LETTER and FLAT pieces are treated as bundled. The palletized layout
        ' decides through groupOrPackage instead.
        bundles = ((soptions.PieceType = "LETTER") Or (soptions.PieceType = "FLAT"))

        ' create column header for rate info
        For rates_index = 0 To rates.Length - 1

            'add in the column header
            rateStr = rateStr & If(rates(rates_index) = "PRESORT", "  PRE", RightJustify(Left(rates(rates_index), 5), 5)) & Space(1)

            ' Each rate heading is 6 characters: the code cut to 5, right-aligned, plus a space.
            ' PRESORT is shown as "  PRE". Example: "5D" becomes "   5D ". The counters start at
            ' zero for the report.
            pageCount(rates_index) = 0
            cumulativeCount(rates_index) = 0
            line_rateInfo(rates_index) = ""
        Next rates_index

        ' Container codes S and R are labelled "Sack"; every other code, including empty, is
        ' labelled "Tray".
        Select Case UCase(soptions.USContainerTypeCode)
            Case "", "E", "E1", "T", "F"
                sortLabel = "Tray"
            Case "S", "R"
                sortLabel = "Sack"
            Case Else
                sortLabel = "Tray"
        End Select

        ' Mail class 102 adds the zone column and the periodical header and footer widths.
        Dim IsPeriodical As Boolean = (soptions.MailClass = 102)

        Try
            'We have complicated logic based on when we get multiple bundles in one
            'tray/sack.
            If (palletResidue Or bundles) Then
                ' Bundled or pallet-residue reports read only rows whose pallet has
                ' Pallet_Level_Code 9 or higher, and get the pallet's real level and destination.
                ' The sort order keeps the rows of one tray and destination next to each other.
                ' The merging below depends on this, because it compares each row only with the
                ' previous one.
                rptSQL = "SELECT q.*, s.sortType, p.Pallet_Level AS pLevel, p.Pallet_Dest AS pDest, t.TRAY_LEVEL_CODE, t.TRAY_LEVEL FROM ((QUAL_REPORT_BODY AS q INNER JOIN Pallet AS p ON q.PALLET_ID = p.Pallet_ID) INNER JOIN SUBSORTDETAILS AS s " &
                "ON q.ContainerSortNumber = s.sortNumber) LEFT JOIN TRAY AS t ON (q.ContainerSortNumber = t.sortNumber) AND " &
                "(q.TRAY_NUM = t.TRAY_NUM) AND (q.PALLET_ID = t.Pallet_ID) Where (((p.Pallet_Level_Code) >= 9)) ORDER BY p.Pallet_Level_Code, p.sortNumber, p.Pallet_Dest, q.ORDER_REPORT, q.AUTO_ID"
                ' All Sort
            ElseIf Not bundles Then
                ' Unbundled reports read all rows and use the constant '1' for the pallet level
                ' and destination, which this layout does not show. The TRAY join is a LEFT JOIN,
                ' so a body row without a tray record still appears, with an empty tray level.
                rptSQL = "SELECT q.*, s.sortType, '1' AS pLevel, '1' AS pDest, t.TRAY_LEVEL_CODE, t.TRAY_LEVEL FROM ((QUAL_REPORT_BODY AS q INNER JOIN Pallet AS p ON q.PALLET_ID = p.Pallet_ID) INNER JOIN SUBSORTDETAILS AS s " &
                "ON q.ContainerSortNumber = s.sortNumber) LEFT JOIN TRAY AS t ON (q.ContainerSortNumber = t.sortNumber) AND " &
                "(q.TRAY_NUM = t.TRAY_NUM) AND (q.PALLET_ID = t.Pallet_ID) ORDER BY p.Pallet_Level_Code, p.sortNumber, p.Pallet_Dest, q.ORDER_REPORT, q.AUTO_ID"
            Else
                Return ""
            End If

            Using cmd2 As New OleDbCommand(rptSQL, db.connection)

                Using rs As OleDbDataReader = cmd2.ExecuteReader

                    ' An empty result is reported as an error unless the call is for pallet
                    ' residue, which returns silently with no pages written.
                    If Not rs.Read() Then
                        If palletResidue Then
                            Return ""
                        End If
                        Return Lt("There are no sorted records in this job.")
                    End If

                    ' The first header takes its title from the first row's sortType. Pallets are
                    ' hidden, trays shown, and the bundle columns follow the bundled flag.
                    page = PrintPageHeader(rateStr, pageNum, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, Short.Parse(FVS(rs, "sortType")), False, True, bundles, 0)
                    lineCtr = 3
                    lineCtr = 4
                    lineCount = 0
                    runningTotal = 0
                    traysWithMail = 0
                    traysWithoutMail = 0
                    repStr = page
                    ' These "previous row" values are seeded from the first row so that the first
                    ' comparisons do not see a false destination change.
                    lastBunType = FVS(rs, "BunType")
                    bundleDest = FVS(rs, "bundle_dest")
                    bundlePiece_dest = FVS(rs, "Piece_Dest")
                    ' The "0" prefix turns an empty field into 0; "12" becomes "012", which parses
                    ' as 12.
                    bunNumWhole = Integer.Parse("0" & FVS(rs, "BundleNum"))
                    pendingBundle = False
                    ' -1 matches no pallet ID, so the first row always counts as starting a new
                    ' pallet or tray.
                    lastPallet = -1

                    Using cmd As New OleDbCommand(insertstmt, db.connection)
                        ' The reader is already on a row when the loop starts. The next row is
                        ' read at the bottom, so every pass works on the current row and then
                        ' looks ahead.
                        Do
                            newTray = False

                            ' The group/package indicator changes how bundle numbers are read ("G"
                            ' uses BundlePartNum) and which rows show bundle changes ("C" does
                            ' not).
                            groupPackageIndicator = FVS(rs, "group_Pack_Indicator")

                            lineCtr = 5
                            tray = FVS(rs, "TRAY_SIZE")
                            trayLevel = FVS(rs, "t.TRAY_LEVEL")

                            pallet_ID = CInt(FVS(rs, "PALLET_ID"))
                            containerSortNumber = Short.Parse("0" & FVS(rs, "ContainerSortNumber"))
                            sortType = Short.Parse(FVS(rs, "sortType"))
                            ' Only the exact value "Y" marks a reduced-overflow row.
                            reducedOverflow = ("Y" = FVS(rs, "ReducedOverflow"))

                            lineStr = ""

                            ' Three cases: a bundle report takes bundle destination and type from
                            ' the row. A group sort on bundled pieces also keeps the tray
                            ' destination, tray level and piece destination for residue display.
                            ' An unbundled report puts the tray destination and tray level into
                            ' the bundle fields.
                            If groupOrPackage(soptions, sortType) = "Bundle" And bundles Then
                                bundle_dest = FVS(rs, "bundle_dest")
                                bunType = FVS(rs, "bunType")
                            ElseIf groupOrPackage(soptions, sortType) <> "Bundle" And bundles Then
                                bundle_dest = FVS(rs, "bundle_dest")
                                bunType = FVS(rs, "bunType")
                                tray_dest = FVS(rs, "tray_dest")
                                otherTrayLevel = trayLevel
                                otherPieceDest = FVS(rs, "Piece_Dest")
                            Else
                                bundle_dest = FVS(rs, "tray_dest")
                                bunType = trayLevel
                                otherPieceDest = FVS(rs, "Piece_Dest")
                            End If

                            lastBunType = bunType

                            ' zipcodeWholeNbr is cleared on every row, so each "zipcodeWholeNbr &"
                            ' below adds nothing to the destination strings.
                            zipcodeWholeNbr = ""

                            ' A new display line starts when a tray-less row (tray 0) begins a new
                            ' pallet, the tray number changes, the bundle destination changes in
                            ' bundle mode, or the piece destination changes. The line built so far
                            ' is written first, but only if it counted pieces.
                            If (lastPallet <> pallet_ID And Integer.Parse(FVS(rs, "Tray_Num")) = 0) Or trayNum <> Integer.Parse(FVS(rs, "tray_num")) Or (bundleDest <> zipcodeWholeNbr & bundle_dest And bundles And groupOrPackage(soptions, sortType) = "Bundle") Or bundlePiece_dest <> FVS(rs, "Piece_Dest") Then
                                If runningTotal > 0 Then
                                    ' For the tray/sack layout the pallet-summary flags are fixed:
                                    ' pallets hidden, trays shown, palletChanged False. The two
                                    ' bundles-on-pallets flags both reflect whether the current
                                    ' row has tray 0.
                                    WriteQualReport(db, cmd, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, pageNum, lineCount, pageCount, cumulativeCount, rates, line_rateInfo,
                                                    repStr, rateStr, lineStr, line_palletTrayInfo, line_bundleInfo, line_extraInfo, line_zoneInfo, line_crInfo,
                                                    runningTotal, sortType, Integer.Parse(FVS(rs, "TRAY_NUM")) = 0, Integer.Parse(FVS(rs, "TRAY_NUM")) = 0, False, bundles, True, False, "", 0, pageCount, 0)
                                End If

                                ' The fragments are cleared for the new line. ReDim leaves the
                                ' rate cells as Nothing, which VB string comparison treats as
                                ' equal to "", so the rate loop sees them as empty.
                                lastReducedOverflow = False
                                line_palletTrayInfo = ""
                                line_bundleInfo = ""
                                line_extraInfo = ""
                                line_zoneInfo = ""
                                ReDim line_rateInfo(UBound(rates))

                            End If

                            ' The pallet-tray column is filled only on the first row of a tray, or
                            ' on the first row of a reduced-overflow run. Later rows of the same
                            ' tray get blanks of the same width.
                            If (lastPallet <> pallet_ID And Integer.Parse(FVS(rs, "Tray_Num")) = 0) Or trayNum <> Integer.Parse(FVS(rs, "tray_num")) Or (reducedOverflow And Not lastReducedOverflow) Then

                                lastPallet = pallet_ID
                                ' Remembers the tray for the next row's comparison. The "0" prefix
                                ' makes an empty tray number 0.
                                trayNum = Integer.Parse("0" & FVS(rs, "tray_num"))
                                newTray = True

                                ' Resetting bunNum to 0 makes the first bundle number in the tray
                                ' register as a change.
                                bunNum = 0
                                bundleCnt = 0

                                ' "Pallet-Tray" fills a 6-character column, for example "3-12  ".
                                line_palletTrayInfo = LeftJustify(FVS(rs, "Pallet_ID") & "-" & FVS(rs, "Tray_Num"), 6)

                                ' Container type "12" adds a 5-character tray size column (4 +
                                ' space), matching the "Size" heading in PrintPageHeader.
                                If Integer.Parse(FVS(rs, "Tray_Num")) <> 0 And soptions.USContainerTypeCode = "12" Then
                                    line_palletTrayInfo = line_palletTrayInfo & Space(1) & LeftJustify(tray, 4)
                                    If InStr(trayLevel, "S") Then
                                        isPiecesOnPallets = True
                                    Else
                                        isPiecesOnPallets = False
                                    End If
                                End If

                                ' A reduced-overflow tray shows its level with a trailing "*",
                                ' still in the 5-character level column followed by the
                                ' 10-character destination.
                                If (reducedOverflow) Then
                                    'Coded logic for displaying Reduced Overflow
                                    line_palletTrayInfo = line_palletTrayInfo & LeftJustify(trayLevel & "*", 5) &
                                     SpacePad(FVS(rs, "tray_dest"), 10)
                                Else
                                    line_palletTrayInfo = line_palletTrayInfo & LeftJustify(trayLevel, 5) &
                                     SpacePad(FVS(rs, "tray_dest"), 10)
                                End If


                                ' The bundle range starts again at the tray's first bundle. For
                                ' group indicator "G" the number comes from BundlePartNum.
                                bundleDest = zipcodeWholeNbr & FVS(rs, "bundle_dest")
                                If groupPackageIndicator = "G" Then
                                    bunNumWhole = Integer.Parse("0" & FVS(rs, "BundlePartNum"))
                                Else

                                    bunNumWhole = Integer.Parse("0" & FVS(rs, "BundleNum"))
                                End If

                            ElseIf line_palletTrayInfo = "" Then
                                ' A continuation row in the same tray gets blank columns as wide
                                ' as the tray columns it skips: 6, plus 5 for container type "12",
                                ' plus 15.
                                line_palletTrayInfo = ""
                                line_palletTrayInfo = line_palletTrayInfo & Space(6)
                                If Integer.Parse(FVS(rs, "TRAY_NUM")) <> 0 And soptions.USContainerTypeCode = "12" Then
                                    line_palletTrayInfo = line_palletTrayInfo & Space(5)
                                End If
                                line_palletTrayInfo = line_palletTrayInfo & Space(15)
                            End If

                            lineCtr = 6

                            bndzip = ""
                            bpdzip = ""

                            ' Bundle mode: the bundle destination gets a one-letter prefix by
                            ' bundle type. FIRM gives F; 5DGS, 3DGS, M5DS and CR5S give S; ADC or
                            ' AADC with a 3-character destination give A; MADC, MAADC or MAAD with
                            ' a 3-character destination give M; OMX with a 3-character destination
                            ' gives O. Anything else is shown unprefixed. Example: type "AADC"
                            ' with a 5-character destination shows no prefix.
                            If groupOrPackage(soptions, sortType) = "Bundle" And bundles Then

                                'zone information - is Bundle
                                If Len(bundle_dest) <> 0 Then
                                    If (bunType = "FIRM") Then
                                        bndzip = zipcodeWholeNbr & "F" & bundle_dest
                                    ElseIf (bunType = "5DGS" Or bunType = "3DGS" Or bunType = "M5DS" Or bunType = "CR5S") Then
                                        bndzip = zipcodeWholeNbr & "S" & bundle_dest
                                    ElseIf (bunType = "ADC" Or bunType = "AADC") And Len(bundle_dest) = 3 Then
                                        bndzip = zipcodeWholeNbr & "A" & bundle_dest
                                    ElseIf (bunType = "MADC" Or bunType = "MAADC" Or bunType = "MAAD") And Len(bundle_dest) = 3 Then
                                        bndzip = zipcodeWholeNbr & "M" & bundle_dest
                                    ElseIf bunType = "OMX" And Len(bundle_dest) = 3 Then
                                        bndzip = zipcodeWholeNbr & "O" & bundle_dest
                                    Else
                                        bndzip = zipcodeWholeNbr & bundle_dest
                                    End If

                                End If

                                ' A row without a bundle number shows only the type, destination
                                ' and piece destination, with no number column.
                                If Not String.IsNullOrWhiteSpace(FVS(rs, "bundleNum")) Then
                                    displayBundleNum = FVS(rs, "bundleNum")
                                    ' A new bundle number within the current line group. If the
                                    ' bundle destination and piece destination are unchanged and
                                    ' the number differs from the first bundle of the run, the
                                    ' column shows a range. Example: run starts at 4, current
                                    ' bundle 7 gives "4..7". Otherwise this bundle starts a new
                                    ' run and is shown alone.
                                    If (bunNum <> Integer.Parse(FVS(rs, "bundleNum"))) Then
                                        pendingBundle = True

                                        bunNum = Integer.Parse(FVS(rs, "bundleNum"))

                                        If (bundleDest = zipcodeWholeNbr & bundle_dest) And (bunNumWhole <> bunNum) And bundlePiece_dest = FVS(rs, "Piece_Dest") Then
                                            line_bundleInfo = LeftJustify(bunNumWhole & ".." & displayBundleNum, 8) & LeftJustify(bunType, 5) &
                                                     SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                            newBundle = True
                                        Else
                                            bunNumWhole = bunNum
                                            bundleDest = zipcodeWholeNbr & bundle_dest
                                            line_bundleInfo = LeftJustify(displayBundleNum, 8) & LeftJustify(bunType, 5) &
                                                     SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                            newBundle = False
                                        End If

                                    ElseIf bundlePiece_dest <> FVS(rs, "Piece_Dest") And newBundle Then
                                        ' Same bundle number, but the piece destination changed
                                        ' after a range was shown: the run restarts at this bundle
                                        ' and it is shown by itself. The type is left blank when
                                        ' there is no prefixed destination.
                                        bunNumWhole = Integer.Parse(FVS(rs, "bundleNum"))
                                        line_bundleInfo = LeftJustify(displayBundleNum, 8) & IIf(bndzip <> "", LeftJustify(bunType, 5), LeftJustify("", 5)) &
                                                         SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                        newBundle = False

                                    ElseIf line_bundleInfo = "" Then
                                        ' Nothing has been written for this line yet: the 23
                                        ' bundle characters (8 number + 5 type + 10 destination)
                                        ' stay blank and only the piece destination is shown.
                                        line_bundleInfo = Space(23) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                    End If
                                Else
                                    line_bundleInfo = LeftJustify(bunType, 5) &
                                                     SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                End If
                            ElseIf groupOrPackage(soptions, sortType) <> "Bundle" And bundles Then
                                'zone information - not Bundle         ( Residue )
                                If Len(bundle_dest) <> 0 Then
                                    ' Group sort with bundled pieces (residue): the bundle
                                    ' destination is shown without a prefix. The prefix rules are
                                    ' applied to the piece destination instead, except that group
                                    ' indicators "C" and "G" do not get the S prefix.
                                    bndzip = zipcodeWholeNbr & bundle_dest
                                End If

                                If Len(otherPieceDest) <> 0 Then
                                    If (bunType = "FIRM") Then
                                        bpdzip = zipcodeWholeNbr & "F" & otherPieceDest
                                    ElseIf (bunType = "5DGS" Or bunType = "3DGS" Or bunType = "M5DS" Or bunType = "CR5S") And
                                            (groupPackageIndicator <> "C" And groupPackageIndicator <> "G") Then
                                        'Added compare to Group/Package Indicator to determine display for zip
                                        bpdzip = zipcodeWholeNbr & "S" & otherPieceDest
                                    ElseIf (bunType = "ADC" Or bunType = "AADC") And Len(otherPieceDest) = 3 Then
                                        bpdzip = zipcodeWholeNbr & "A" & otherPieceDest
                                    ElseIf (bunType = "MADC" Or bunType = "MAADC" Or bunType = "MAAD") And Len(otherPieceDest) = 3 Then
                                        bpdzip = zipcodeWholeNbr & "M" & otherPieceDest
                                    ElseIf bunType = "OMX" And Len(otherPieceDest) = 3 Then
                                        bpdzip = zipcodeWholeNbr & "O" & otherPieceDest
                                    Else
                                        bpdzip = zipcodeWholeNbr & otherPieceDest
                                    End If

                                End If

                                ' For group indicator "G" the displayed number is the bundle part
                                ' number. A number of 0 is shown as a single space.
                                If Not String.IsNullOrWhiteSpace(FVS(rs, "bundleNum")) Then
                                    If (groupPackageIndicator = "G") Then
                                        curBunNum = Short.Parse(FVS(rs, "BundlePartNum"))
                                    Else
                                        curBunNum = Short.Parse(FVS(rs, "bundleNum"))
                                    End If
                                    displayBundleNum = If(curBunNum = 0, " ", curBunNum)

                                    'ADDED LOGIC "Classification Cut" TO NOT PRINT BUNDLE NUMBER OR TYPE MIXING IN WITH THE PIECE DESTINATION.
                                    If ((bunNum <> Val(CStr(curBunNum))) And (groupPackageIndicator <> "C")) Then
                                        ' Reached only when the number changed and the indicator
                                        ' is not "C", so classification-cut rows never print a
                                        ' bundle number or type. The range rule is the same as in
                                        ' bundle mode, except that the piece-destination column
                                        ' uses the prefixed residue destination.
                                        pendingBundle = True
                                        bunNum = curBunNum

                                        If (bundleDest = zipcodeWholeNbr & bundle_dest) And (bunNumWhole <> bunNum) And bundlePiece_dest = FVS(rs, "Piece_Dest") Then
                                            line_bundleInfo = LeftJustify(bunNumWhole & ".." & displayBundleNum, 8) & LeftJustify(FVS(rs, "bunType"), 5) &
                                                     SpacePad(bndzip, 10) & SpacePad(displayPieceDest(bpdzip, FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                            newBundle = True
                                        Else
                                            bunNumWhole = bunNum
                                            bundleDest = zipcodeWholeNbr & bundle_dest
                                            line_bundleInfo = LeftJustify(displayBundleNum, 8) & LeftJustify(FVS(rs, "bunType"), 5) &
                                                     SpacePad(bndzip, 10) & SpacePad(displayPieceDest(bpdzip, FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                            newBundle = False
                                        End If

                                        ' Writing displaying bundle number if only bunNumWhole is new
                                    ElseIf bundlePiece_dest <> FVS(rs, "Piece_Dest") And newBundle And (groupPackageIndicator <> "C") Then

                                        ' Same bundle, piece destination changed after a range:
                                        ' the run restarts at this number.
                                        bunNumWhole = curBunNum

                                        line_bundleInfo = LeftJustify(displayBundleNum, 8) & IIf(bndzip <> "", LeftJustify(bunType, 5), LeftJustify("", 5)) &
                                                         SpacePad(bndzip, 10) & SpacePad(displayPieceDest(bpdzip, FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)

                                        newBundle = False

                                    ElseIf line_bundleInfo = "" Then
                                        line_bundleInfo = Space(23) & SpacePad(displayPieceDest(bpdzip, FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                    End If
                                Else
                                    ' Without a bundle number, the tray level saved for this row
                                    ' stands in the type column.
                                    line_bundleInfo = LeftJustify(otherTrayLevel, 5) &
                                                     SpacePad(bndzip, 10) & SpacePad(displayPieceDest(bpdzip, FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                                End If
                            Else
                                ' Unbundled reports show only the piece destination, with its
                                ' prefix from displayPieceDest.
                                bpdzip = otherPieceDest
                                line_bundleInfo = SpacePad(displayPieceDest(bpdzip, FVS(rs, "bunType"), trayLevel, bundles, groupPackageIndicator), 10)
                            End If

                            ' Remembered for the next row's break test and for the range checks
                            ' above.
                            bundlePiece_dest = FVS(rs, "Piece_Dest")

                            If IsPeriodical Then

                                ' Zones 1 and 2 share one label, "1/2". Other zones are shown as
                                ' stored. Each is padded to 3 characters with a space on each
                                ' side, which fills the 5 extra header columns added for
                                ' periodicals.
                                If 1 = Integer.Parse(FVS(rs, "zone")) Or 2 = Integer.Parse(FVS(rs, "zone")) Then
                                    line_zoneInfo = Space(1) & SpacePad("1/2", 3) & Space(1)
                                Else
                                    line_zoneInfo = Space(1) & SpacePad(FVS(rs, "zone"), 3) & Space(1)
                                End If

                            Else
                                line_zoneInfo = ""
                            End If

                            lineCtr = 7

                            ' For each rate, the QUAL_REPORT_BODY column with the rate's name
                            ' holds that rate's pieces for this row. An empty or zero value leaves
                            ' a blank 6-character cell. A positive value is added to the cell, so
                            ' merged rows show one sum. Example: two rows of one tray with 5D
                            ' counts 3 and 4 give the cell "    7 ". pageCount and runningTotal
                            ' each grow by 7.
                            For rates_index = 0 To rates.Length - 1
                                If Not (rates(rates_index) = "") Then
                                    If (String.IsNullOrWhiteSpace(FVS(rs, rates(rates_index))) OrElse Integer.Parse(FVS(rs, rates(rates_index))) = 0) Then
                                        If (Trim(line_rateInfo(rates_index)) = "") Then
                                            line_rateInfo(rates_index) = Space(6)

                                        End If
                                    Else
                                        bundleCnt = bundleCnt + Integer.Parse(FVS(rs, rates(rates_index)))
                                        If (line_rateInfo(rates_index) = "") Then
                                            line_rateInfo(rates_index) = RightJustify(FVS(rs, rates(rates_index)), 5) & Space(1)
                                        Else
                                            line_rateInfo(rates_index) = RightJustify(GetAnyNumber(line_rateInfo(rates_index)) + CDbl(FVS(rs, rates(rates_index))), 5) & Space(1)
                                        End If
                                        pageCount(rates_index) += Integer.Parse(FVS(rs, rates(rates_index)))
                                        runningTotal += Integer.Parse(FVS(rs, rates(rates_index)))
                                    End If
                                End If
                            Next rates_index

                            ' Carrier-route statistics appear only for simple carrier-route jobs
                            ' that are not merged and not sequenced as ELOT. This is the same test
                            ' used for the heading and footer widths. Otherwise the column stays
                            ' blank.
                            If soptions.SimpleCarrierRoute And Not soptions.Merged And soptions.CarrierRouteSequence <> "ELOT" Then
                                line_crInfo = Space(48)
                                If Not String.IsNullOrWhiteSpace(FVS(rs, "WS")) Then
                                    If Integer.Parse(FVS(rs, "WS")) <> 0 Then
                                        CRPiecesResMailed = Integer.Parse(FVS(rs, "CRPiecesResMailed"))
                                        CRPiecesBusMailed = Integer.Parse(FVS(rs, "CRPiecesBusMailed"))
                                        CRResidentialDelivery = Integer.Parse(FVS(rs, "CRResidentialDelivery"))
                                        CRTotalDelivery = Integer.Parse(FVS(rs, "CRTotalDelivery"))

                                        ' Statistics are shown only for rows with WS pieces and
                                        ' more than zero residential deliveries. If residential
                                        ' pieces reach 90% of residential deliveries, the
                                        ' residential figures are shown. Otherwise, if residential
                                        ' plus business pieces reach 75% of total deliveries, the
                                        ' totals are shown. Otherwise the 48 blanks stay. Example:
                                        ' 95 of 100 gives "95.0". For 80 of 100 with 10 business
                                        ' pieces over 110 total, 90/110 gives "81.8".
                                        If (CRResidentialDelivery > 0) Then
                                            If (CRPiecesResMailed / CRResidentialDelivery >= 0.9) Then
                                                line_crInfo = Space(1) & RightJustify(CRPiecesResMailed, 9) & Space(1) & Space(10) & Space(1) & RightJustify(CRResidentialDelivery, 8) & Space(1) & RightJustify(Format(CRPiecesResMailed / CRResidentialDelivery * 100, "#00.0"), 6)
                                            ElseIf ((CRPiecesResMailed + CRPiecesBusMailed) / CRTotalDelivery >= 0.75) Then
                                                line_crInfo = Space(1) & RightJustify(CRPiecesResMailed + CRPiecesBusMailed, 9) & Space(1) & RightJustify(CRTotalDelivery, 10) & Space(1) & Space(8) & Space(1) & RightJustify(Format((CRPiecesResMailed + CRPiecesBusMailed) / CRTotalDelivery * 100, "#00.0"), 6)
                                            End If
                                        End If

                                    End If
                                End If
                            Else
                                line_crInfo = ""
                            End If

                            lineCtr = 9
                            ' Kept so that only the first row of a reduced-overflow run rebuilds
                            ' the tray column.
                            lastReducedOverflow = reducedOverflow

                            ' Reads ahead. In co-trayed jobs the loop continues only while the
                            ' last row's sortType is 1, so it ends as soon as another sort type
                            ' has been processed, even if more rows remain.
                            If rs.Read() AndAlso ((Not soptions.CoTraying) Or (soptions.CoTraying And sortType = 1)) Then
                                ' A section ends when, in a non-merged job, the next row has
                                ' another container sort number, or, in a merged job, the run of
                                ' tray-0 rows ends at a numbered tray. The comparison uses the
                                ' previous row's saved values and the newly read row.
                                If (((Not soptions.CoTraying) Or (soptions.CoTraying And sortType = 1)) And Not soptions.Merged And containerSortNumber <> Integer.Parse(FVS(rs, "ContainerSortNumber"))) Or (soptions.Merged And Integer.Parse(FVS(rs, "TRAY_NUM")) <> trayNum And trayNum = 0) Then
                                    ' Generate a page footer and do the inserts
                                    WriteQualReport(db, cmd, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, pageNum, lineCount, pageCount, cumulativeCount, rates, line_rateInfo,
                                         repStr, rateStr, lineStr, line_palletTrayInfo, line_bundleInfo, line_extraInfo, line_zoneInfo, line_crInfo,
                                         runningTotal, sortType, trayNum = 0, trayNum = 0, False, bundles, True, False, "", 0, pageCount, 0)

                                    ' The section's page counts are added to the cumulative totals
                                    ' so its footer reports the whole section.
                                    For rates_index = 0 To pageCount.Length - 1
                                        cumulativeCount(rates_index) += pageCount(rates_index)
                                    Next rates_index

                                    ' do the insert
                                    repStr = repStr & generateQualPageFooter(pageCount, cumulativeCount, runningTotal, soptions, bundles, IsPeriodical, False, True, bundles)
                                    ' The rate summary is limited to the container sort number
                                    ' that just ended. bundleLineCount comes back with the number
                                    ' of lines it takes.
                                    computationLine = Environment.NewLine & GetPageSummaries(db, soptions, rates, cumulativeCount, containerSortNumber, bundleLineCount, False)
                                    ' If the summary does not fit below the footer, the current
                                    ' page is inserted and the summary starts a page of its own.
                                    If bundleLineCount + 1 + lineCount > pagebreakcount Then
                                        cmd.Parameters.Clear()
                                        cmd.Parameters.AddWithValue("@data", repStr)
                                        cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                                        cmd.ExecuteNonQuery()
                                        pageNum += 1
                                        repStr = ""
                                    End If
                                    repStr = repStr & computationLine
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@data", repStr)
                                    cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                                    cmd.ExecuteNonQuery()

                                    lineCount = 0
                                    pageNum += 1
                                    ' The next section's header takes its title from the newly
                                    ' read row's sortType, so each section is titled by its own
                                    ' handling.
                                    repStr = PrintPageHeader(rateStr, pageNum, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, Short.Parse(FVS(rs, "sortType")), False, True, bundles, 0)

                                    line_palletTrayInfo = ""
                                    line_bundleInfo = ""
                                    line_extraInfo = ""
                                    line_zoneInfo = ""
                                    runningTotal = 0
                                    traysWithMail = 0
                                    traysWithoutMail = 0
                                    ' Cumulative counts start again as well, so every section's
                                    ' totals cover that section only.
                                    ReDim cumulativeCount(UBound(rates))
                                    ReDim pageCount(UBound(rates))
                                    ReDim line_rateInfo(UBound(rates))
                                End If
                            Else
                                Exit Do
                            End If
                        Loop

                        ' Writes the last line still being built. Unlike the in-loop writes, it is
                        ' not skipped when runningTotal is zero.
                        WriteQualReport(db, cmd, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, pageNum, lineCount, pageCount, cumulativeCount, rates, line_rateInfo,
                                         repStr, rateStr, lineStr, line_palletTrayInfo, line_bundleInfo, line_extraInfo, line_zoneInfo, line_crInfo,
                                         runningTotal, sortType, trayNum = 0, trayNum = 0, False, bundles, True, False, "", 0, pageCount, 0)
                        lineCtr = 12
                    End Using
                End Using
            End Using

            ' Final page's counts are added into the cumulative totals for the closing footer.
            For rates_index = 0 To pageCount.Length - 1
                cumulativeCount(rates_index) = cumulativeCount(rates_index) + pageCount(rates_index)
            Next rates_index

            lineCtr = 13
            repStr = repStr & generateQualPageFooter(pageCount, cumulativeCount, runningTotal, soptions, bundles, IsPeriodical, False, True, bundles)
            lineCtr = 14

            ' 15 lines are reserved for the closing block. If they are not free, the page so far
            ' is inserted and the summary starts on a new, header-less page.
            If lineCount + 15 > pagebreakcount Then
                For rates_index = 0 To pageCount.Length - 1
                    cumulativeCount(rates_index) += pageCount(rates_index)
                Next rates_index

                Using cmd As New OleDbCommand(insertstmt, db.connection)
                    cmd.Parameters.AddWithValue("@data", repStr)
                    cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                    cmd.ExecuteNonQuery()
                End Using
                lineCount = 0
                pageNum = pageNum + 1
                repStr = ""

            End If

            lineCtr = 15
            ' The closing rate summary covers the last row's container sort number.
            computationLine = Environment.NewLine & GetPageSummaries(db, soptions, rates, cumulativeCount, containerSortNumber, bundleLineCount, False)

            If bundleLineCount + 1 + lineCount > pagebreakcount Then
                Using cmd As New OleDbCommand(insertstmt, db.connection)
                    cmd.Parameters.AddWithValue("@data", repStr)
                    cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                    cmd.ExecuteNonQuery()
                End Using

                pageNum = pageNum + 1
                repStr = ""
            End If

            repStr = repStr & computationLine
            lineCtr = 22

            ' The last page, or the summary alone, is always inserted here.
            Using cmd As New OleDbCommand(insertstmt, db.connection)
                cmd.Parameters.AddWithValue("@data", repStr)
                cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                cmd.ExecuteNonQuery()
            End Using

            lineCtr = 23
            Return ""

        Catch ex As Exception
            '*****THIS ERROR MESSAGE NUMBER WILL NEED TO CHANGE FOR NON-US POSTAL
            'Have already added 100 to error #

            IAddressMessage(Err, MessageType.mtFatal, Le("IAUS:101-") & lineCtr, Lt("Qualification Report Failure"), False)

            ' Failure text for the caller; the details, including the stage marker, were reported
            ' just above.
            Return Lt("Failure")

        End Try

    End Function

    ''' <summary>
    ''' Generate a report that is based on QualReportTable, but has pallets,
    ''' so this report should still display pieces per tray, but also summarize
    ''' it into pallets as well.
    ''' </summary>
    ''' <param name="db">The database to check for the input table</param>
    ''' <param name="soptions">Customer information</param>
    ''' <param name="mdo"></param>
    ''' <param name="desttable">The table in which to write the report</param>
    ''' <param name="rates">The rates applied in this report</param>
    ''' <returns>An error string</returns>
    Private Function DoPalletizedQualificationReport(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef desttable As String, ByRef rates() As String) As String
        ' Builds the palletized layout. It works like the tray/sack report but also tracks
        ' pallets: rows are merged into display lines the same way, palletCount sums the current
        ' pallet, and grandPalletCount sums the whole job. When the pallet changes,
        ' WriteQualReport adds the pallet totals and five-percent block. After the last row it
        ' adds the job-wide rate summary, the grand pallet totals and the pallet weight list.
        Dim bundleLineCount As Short
        Dim trayNum As Integer
        Dim bunNum As Integer
        Dim bundleCnt As Integer
        Dim lineCtr As Short
        Dim newBundle As Boolean
        Dim sortType As Short
        Dim rateStr As String = ""
        Dim repStr As String = ""
        Dim pageNum As Short
        Dim lineCount As Short
        Dim lineStr As String
        Dim page As String
        Dim lastPallet As Integer
        Dim runningTotal As Integer
        Dim lastPalletLevel As String
        Dim palletLevelCode As Short
        Dim bunNumWhole As Integer
        Dim pendingBundle As Boolean
        Dim pageCount() As Integer
        Dim palletCount() As Integer
        Dim grandPalletCount() As Integer
        Dim traysWithMail As Integer
        Dim traysWithoutMail As Integer
        Dim cumulativeCount() As Integer
        Dim tray As String
        Dim sortLabel As String
        Dim trayLevel As String = String.Empty
        Dim IsPeriodical As Boolean
        Dim isPiecesOnPallets As Boolean
        Dim newTray As Boolean
        Dim subtotalNow As Boolean
        Dim bundlesOnPallets As Boolean
        Dim CRResidentialDelivery As Integer
        Dim CRPiecesResMailed As Integer
        Dim CRPiecesBusMailed As Integer
        Dim CRTotalDelivery As Integer
        Dim zipcodeWholeNbr As String
        Dim bundleDest As String
        Dim lastBunType As String
        Dim computationLine As String
        Dim bundlePiece_dest As String
        Dim containerSortNumber As Short
        Dim bndzip As String
        Dim bundles As Boolean
        Dim bundle_dest As String
        Dim bunType As String
        Dim line_palletTrayInfo As String = String.Empty
        Dim line_bundleInfo As String = String.Empty
        Dim line_zoneInfo As String = String.Empty
        Dim line_crInfo As String = String.Empty
        Dim line_extraInfo As String = String.Empty
        Dim line_rateInfo() As String
        ' The two commands are disposed in the Finally block, so every return path, including the
        ' early empty-result return, releases them.
        Dim cmd As OleDbCommand = Nothing
        Dim cmd2 As OleDbCommand = Nothing
        Dim rptSQL As String
        Dim rates_index As Integer
        Dim displayBundleNum As String

        Try
            containerSortNumber = 0
            lineCtr = 0

            If (portraitOrLandscape = 2) Then
                pagebreakcount = 38
            Else
                pagebreakcount = 70
            End If

            lineCtr = 1

            ' *****  Page number init
            pageNum = 1

            'Array to store the number of trays/sacks with and without mail for each rate
            ReDim pageCount(UBound(rates))
            ReDim palletCount(UBound(rates))
            ReDim grandPalletCount(UBound(rates))
            ReDim cumulativeCount(UBound(rates))
            ReDim line_rateInfo(UBound(rates))

            ' Bundled or not is decided through groupOrPackage. sortType is still 0 here, so for
            ' class 102 letters this returns "Group" (only sortType 4 gives "Bundle").
            bundles = (groupOrPackage(soptions, sortType) = "Bundle")

            ' create column header for rate info
            For rates_index = 0 To rates.Length - 1

                'add in the column header
                rateStr = rateStr & If(rates(rates_index) = "PRESORT", "  PRE", RightJustify(Left(rates(rates_index), 5), 5)) & Space(1)

                ' The palletized report has two more counters per rate: palletCount, cleared at
                ' each pallet change, and grandPalletCount, never cleared.
                pageCount(rates_index) = 0
                palletCount(rates_index) = 0
                grandPalletCount(rates_index) = 0
                cumulativeCount(rates_index) = 0
                line_rateInfo(rates_index) = ""
            Next rates_index

            Select Case UCase(soptions.USContainerTypeCode)
                Case "", "E", "E1", "T", "F"
                    sortLabel = "Tray"
                Case "S", "R"
                    sortLabel = "Sack"
                Case Else
                    sortLabel = "Tray"
            End Select

            IsPeriodical = (soptions.MailClass = 102)

            lineCtr = 2

            cmd = New OleDbCommand("INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)", db.connection)

            ' Unlike the tray/sack query, every pallet level is read, and the order adds ORIGIN
            ' DESC, Pallet_ID and tray level code. This keeps each pallet's trays together and its
            ' tray lines in level order, which the pallet-change checks below depend on.
            rptSQL = "SELECT q.*, s.sortType, p.Pallet_Level AS pLevel, p.Pallet_Dest AS pDest, p.Pallet_Level_Code, t.TRAY_LEVEL_CODE, t.TRAY_LEVEL FROM ((QUAL_REPORT_BODY AS q INNER JOIN Pallet AS p ON q.PALLET_ID = p.Pallet_ID) INNER JOIN SUBSORTDETAILS AS s " &
                "ON q.containerSortNumber = s.sortNumber) LEFT JOIN TRAY AS t ON (q.containerSortNumber = t.sortNumber) And (q.TRAY_NUM = t.TRAY_NUM) And (q.PALLET_ID = t.Pallet_ID) " &
                "ORDER BY p.Pallet_Level_Code, p.sortNumber, p.ORIGIN DESC, p.Pallet_Dest,q.Pallet_ID, t.TRAY_LEVEL_CODE, q.ORDER_REPORT, q.AUTO_ID"

            cmd2 = New OleDbCommand(rptSQL, db.connection)

            Using rs As OleDbDataReader = cmd2.ExecuteReader

                ' An empty result is always an error here; there is no silent residue case.
                If Not rs.Read() Then
                    Return Lt("There are no sorted records in this job")
                End If

                ' Pallet columns are shown. Tray columns are shown only when the first row is in a
                ' tray (tray number other than 0).
                page = PrintPageHeader(rateStr, pageNum, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, FVShort(rs, "sortType"), True, FVI(rs, "TRAY_NUM") <> 0, bundles, 0)
                lineCtr = 3
                lineCtr = 4
                lineCount = 0
                runningTotal = 0
                traysWithMail = 0
                traysWithoutMail = 0
                repStr = page
                lastBunType = FVS(rs, "BunType")
                bundleDest = FVS(rs, "bundle_dest")
                bundlePiece_dest = FVS(rs, "Piece_Dest")
                bunNumWhole = FVI(rs, "BundleNum")

                pendingBundle = False
                lastPallet = -1
                lastPalletLevel = ""
                subtotalNow = False
                ' A row with tray number 0 stands for bundles placed directly on the pallet. The
                ' flag tracks which kind the current pallet holds.
                bundlesOnPallets = (FVI(rs, "TRAY_NUM") = 0)

                Do
                    newTray = False

                    lineCtr = 5
                    ' The current row's pallet level code is passed on to the page header, where
                    ' getDMMReference uses it.
                    palletLevelCode = FVShort(rs, "Pallet_Level_Code")
                    tray = FVS(rs, "TRAY_SIZE")
                    trayLevel = FVS(rs, "t.TRAY_LEVEL")

                    containerSortNumber = FVShort(rs, "containerSortNumber")
                    sortType = FVShort(rs, "sortType")

                    lineStr = ""
                    If (bundles) Then 'is Bundled
                        bundle_dest = FVS(rs, "bundle_dest")
                        bunType = FVS(rs, "bunType")
                    Else
                        bundle_dest = FVS(rs, "tray_dest")
                        bunType = trayLevel
                    End If

                    lastBunType = bunType

                    zipcodeWholeNbr = String.Empty

                    ' Same break rules as the tray/sack report, except that a tray change counts
                    ' only when the new tray is not 0, and the bundle destination is compared
                    ' whenever the report is bundled.
                    If (lastPallet <> FVI(rs, "pallet_ID") And FVI(rs, "Tray_Num") = 0) Or (trayNum <> FVI(rs, "tray_num") And FVI(rs, "tray_num") <> 0) Or (bundleDest <> zipcodeWholeNbr & bundle_dest And bundles) Or bundlePiece_dest <> FVS(rs, "Piece_Dest") Then
                        ' The pallet changed and switched between bundles-on-pallet and trays.
                        ' Forcing lineCount to the page length makes WriteQualReport close the
                        ' page, so the next page gets a header for the other layout.
                        If lastPallet <> FVI(rs, "pallet_ID") And runningTotal > 0 And ((FVI(rs, "TRAY_NUM") = 0) <> bundlesOnPallets) Then
                            lineCount = pagebreakcount
                        End If

                        ' The pending line is written with palletChanged set when the pallet ID
                        ' differs, so a finished pallet's totals follow its last line. subtotalNow
                        ' marks that the write happened on this row.
                        If runningTotal > 0 And Not subtotalNow Then
                            WriteQualReport(db, cmd, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, pageNum, lineCount, pageCount, cumulativeCount, rates, line_rateInfo,
                                     repStr, rateStr, lineStr, line_palletTrayInfo, line_bundleInfo, line_extraInfo, line_zoneInfo, line_crInfo,
                                     runningTotal, sortType, FVI(rs, "TRAY_NUM") = 0, trayNum = 0, True, bundles, Not bundlesOnPallets, lastPallet <> FVI(rs, "pallet_ID"), lastPalletLevel, lastPallet, palletCount, palletLevelCode)
                            subtotalNow = True
                        End If

                        If lastPallet <> FVI(rs, "pallet_ID") And runningTotal > 0 Then
                            If lineCount + 3 + IIf(FVI(rs, "TRAY_NUM") <> 0, 12, 0) >= pagebreakcount AndAlso Not subtotalNow Then
                                lineCount = pagebreakcount
                                WriteQualReport(db, cmd, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, pageNum, lineCount, pageCount, cumulativeCount, rates, line_rateInfo,
                                        repStr, rateStr, lineStr, line_palletTrayInfo, line_bundleInfo, line_extraInfo, line_zoneInfo, line_crInfo,
                                        runningTotal, sortType, FVI(rs, "TRAY_NUM") = 0, trayNum = 0, True, bundles, Not bundlesOnPallets, lastPallet <> FVI(rs, "pallet_ID"), lastPalletLevel, lastPallet, palletCount, palletLevelCode)
                                subtotalNow = True
                            End If

                            ' A blank line separates pallets, and the pallet counters restart for
                            ' the next pallet.
                            repStr = repStr & Environment.NewLine

                            For rates_index = 0 To palletCount.Length - 1
                                palletCount(rates_index) = 0
                            Next rates_index
                        End If

                        ' Switches the mode to match the new row. The header for the page forced
                        ' above was already built from the old mode.
                        If (FVI(rs, "TRAY_NUM") = 0) <> bundlesOnPallets Then
                            bundlesOnPallets = (FVI(rs, "TRAY_NUM") = 0)
                        End If

                        line_palletTrayInfo = ""
                        line_bundleInfo = ""
                        line_extraInfo = ""
                        line_zoneInfo = ""
                        ReDim line_rateInfo(UBound(rates))

                    End If

                    ' Cleared on every row, so the guard applies only within one row's break
                    ' handling.
                    subtotalNow = False

                    If (lastPallet <> FVI(rs, "pallet_ID") And FVI(rs, "Tray_Num") = 0) Or trayNum <> FVI(rs, "tray_num") Then

                        ' On the very first tray the mode is taken from that row.
                        If lastPallet = -1 Then
                            bundlesOnPallets = (FVI(rs, "TRAY_NUM") = 0)
                        End If

                        lastPallet = FVI(rs, "pallet_ID")
                        ' The pallet level is kept for the five-percent summary, which runs only
                        ' for levels M5DS and M5D.
                        lastPalletLevel = FVS(rs, "pLevel")
                        trayNum = FVI(rs, "tray_num")
                        newTray = True

                        bunNum = 0
                        bundleCnt = 0

                        ' For the weight report, or for tray-less rows, the column shows the
                        ' pallet ID alone instead of "Pallet-Tray".
                        If FVI(rs, "Tray_Num") <> 0 And "Weight_Report_Table" <> desttable Then
                            line_palletTrayInfo = LeftJustify(FVS(rs, "pallet_ID") & "-" & FVS(rs, "Tray_Num"), 6)
                        Else
                            If FVI(rs, "Tray_Num") = 0 Then
                                line_palletTrayInfo = LeftJustify(FVS(rs, "pallet_ID"), 6)
                            Else
                                line_palletTrayInfo = LeftJustify(FVS(rs, "pallet_ID"), 6)
                            End If
                        End If

                        If FVI(rs, "Tray_Num") <> 0 And soptions.USContainerTypeCode = "12" Then
                            line_palletTrayInfo = line_palletTrayInfo & Space(1) & LeftJustify(tray, 4)
                            If InStr(trayLevel, "S") Then
                                isPiecesOnPallets = True
                            Else
                                isPiecesOnPallets = False
                            End If
                        End If

                        ' Tray rows show pallet level and destination followed by tray level and
                        ' destination (5+10 each). Tray-less rows show only the pallet pair.
                        ' Weight-report tray rows show the bundle destination in 11 characters
                        ' instead.
                        If (FVI(rs, "Tray_Num") <> 0 And "Weight_Report_Table" <> desttable) Then
                            line_palletTrayInfo = line_palletTrayInfo & LeftJustify(FVS(rs, "pLevel"), 5) &
                                     SpacePad(FVS(rs, "pDest"), 10) & LeftJustify(trayLevel, 5) &
                                            SpacePad(FVS(rs, "tray_dest"), 10)
                        Else
                            If (FVI(rs, "Tray_Num") = 0) Then
                                line_palletTrayInfo = line_palletTrayInfo & LeftJustify(FVS(rs, "pLevel"), 5) &
                                    SpacePad(FVS(rs, "pDest"), 10)
                            Else
                                line_palletTrayInfo = line_palletTrayInfo & SpacePad(FVS(rs, "bundle_dest"), 11)
                            End If
                        End If

                        ' The bundle range restarts at this tray's first bundle. This layout
                        ' always uses BundleNum, never a part number.
                        bundleDest = zipcodeWholeNbr & FVS(rs, "bundle_dest")
                        bunNumWhole = FVI(rs, "BundleNum")

                    ElseIf String.IsNullOrWhiteSpace(line_palletTrayInfo) Then
                        ' Continuation rows get blanks as wide as the skipped columns. Mail class
                        ' 100 always gets 30; other classes get 15 for tray-less rows and 30 for
                        ' tray rows.
                        line_palletTrayInfo = Space(6)
                        If FVI(rs, "TRAY_NUM") <> 0 And soptions.USContainerTypeCode = "12" Then
                            line_palletTrayInfo = line_palletTrayInfo & Space(5)
                        End If
                        If soptions.MailClass = 100 Then
                            line_palletTrayInfo = line_palletTrayInfo & Space(30)
                        Else
                            If FVI(rs, "TRAY_NUM") = 0 Then
                                line_palletTrayInfo = line_palletTrayInfo & Space(15)
                            Else
                                line_palletTrayInfo = line_palletTrayInfo & Space(30)
                            End If

                        End If

                    End If

                    lineCtr = 6

                    bndzip = String.Empty

                    ' Bundle-mode prefix rules are the same as in the tray/sack report. The
                    ' group/package indicator passed to displayPieceDest is always "B" here.
                    If bundles Then

                        'zone information - is Bundle
                        If Len(bundle_dest) <> 0 Then
                            If (bunType = "FIRM") Then
                                bndzip = zipcodeWholeNbr & "F" & bundle_dest
                            ElseIf (bunType = "5DGS" Or bunType = "3DGS" Or bunType = "M5DS" Or bunType = "CR5S") Then
                                bndzip = zipcodeWholeNbr & "S" & bundle_dest
                            ElseIf (bunType = "ADC" Or bunType = "AADC") And Len(bundle_dest) = 3 Then
                                bndzip = zipcodeWholeNbr & "A" & bundle_dest
                            ElseIf (bunType = "MADC" Or bunType = "MAADC" Or bunType = "MAAD") And Len(bundle_dest) = 3 Then
                                bndzip = zipcodeWholeNbr & "M" & bundle_dest
                            ElseIf bunType = "OMX" And Len(bundle_dest) = 3 Then
                                bndzip = zipcodeWholeNbr & "O" & bundle_dest
                            Else
                                bndzip = zipcodeWholeNbr & bundle_dest
                            End If
                        End If

                        If Not String.IsNullOrWhiteSpace(FVS(rs, "bundleNum")) Then
                            ' A bundle number of 0 is shown as a single space.
                            displayBundleNum = If(FVI(rs, "bundleNum") <> 0, FVS(rs, "bundleNum"), Space(1))

                            If (bunNum <> FVI(rs, "bundleNum")) Then
                                pendingBundle = True

                                bunNum = FVI(rs, "bundleNum")

                                ' Same range display as the tray/sack report. Example: bundles 2
                                ' through 5 to one destination and piece destination show "2..5".
                                If (bundleDest = zipcodeWholeNbr & bundle_dest) And (bunNumWhole <> bunNum) And bundlePiece_dest = FVS(rs, "Piece_Dest") Then
                                    line_bundleInfo = LeftJustify(bunNumWhole & ".." & displayBundleNum, 8) & LeftJustify(bunType, 5) &
                                                 SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, "B"), 10)
                                    newBundle = True
                                Else
                                    bunNumWhole = bunNum
                                    bundleDest = zipcodeWholeNbr & bundle_dest
                                    line_bundleInfo = LeftJustify(displayBundleNum, 8) & LeftJustify(bunType, 5) &
                                                 SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, "B"), 10)
                                    newBundle = False
                                End If

                            ElseIf bundlePiece_dest <> FVS(rs, "Piece_Dest") And newBundle Then
                                ' Same bundle, new piece destination after a range: the run
                                ' restarts at this bundle.
                                bunNumWhole = FVI(rs, "bundleNum")
                                line_bundleInfo = LeftJustify(displayBundleNum, 8) & LeftJustify(bunType, 5) &
                                                     SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, "B"), 10)
                                newBundle = False

                            ElseIf line_bundleInfo = "" Then
                                line_bundleInfo = Space(23) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, "B"), 10)

                            End If
                        Else
                            line_bundleInfo = LeftJustify(bunType, 5) &
                                                 SpacePad(bndzip, 10) & SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, "B"), 10)
                        End If
                    Else
                        ' Unbundled pallets show only the piece destination.
                        line_bundleInfo = SpacePad(displayPieceDest(FVS(rs, "Piece_Dest"), FVS(rs, "bunType"), trayLevel, bundles, "B"), 10)
                    End If

                    bundlePiece_dest = FVS(rs, "Piece_Dest")

                    If IsPeriodical Then

                        ' Zones 1 and 2 share the label "1/2", exactly as in the tray/sack report.
                        If 1 = FVI(rs, "zone") Or 2 = FVI(rs, "zone") Then
                            line_zoneInfo = Space(1) & SpacePad("1/2", 3) & Space(1)
                        Else
                            line_zoneInfo = Space(1) & SpacePad(FVS(rs, "zone"), 3) & Space(1)
                        End If

                    Else
                        line_zoneInfo = String.Empty
                    End If

                    lineCtr = 7

                    For rates_index = 0 To rates.Length - 1

                        If Not (rates(rates_index) = "") Then
                            ' Here the cell values are parsed with GetAnyNumber when checking for
                            ' zero, and FVI when adding to the counts.
                            If (String.IsNullOrWhiteSpace(FVS(rs, rates(rates_index))) OrElse 0.0 = GetAnyNumber(FVS(rs, rates(rates_index)))) Then
                                If (Trim(line_rateInfo(rates_index)) = "") Then
                                    line_rateInfo(rates_index) = Space(6)

                                End If
                            Else
                                bundleCnt += FVI(rs, rates(rates_index))
                                If (String.IsNullOrWhiteSpace(line_rateInfo(rates_index))) Then
                                    line_rateInfo(rates_index) = RightJustify(FVS(rs, rates(rates_index)), 5) & Space(1)
                                Else
                                    line_rateInfo(rates_index) = RightJustify(GetAnyNumber(line_rateInfo(rates_index)) + GetAnyNumber(FVS(rs, rates(rates_index))), 5) & Space(1)

                                End If

                                ' Each piece count goes into four totals: the page, the current
                                ' pallet, the grand pallet totals and the running total.
                                pageCount(rates_index) += FVI(rs, rates(rates_index))
                                palletCount(rates_index) += FVI(rs, rates(rates_index))
                                grandPalletCount(rates_index) += FVI(rs, rates(rates_index))
                                runningTotal += FVI(rs, rates(rates_index))

                            End If
                        End If
                    Next rates_index

                    'Make sure that we are not trying to display the carrier information
                    If soptions.SimpleCarrierRoute And Not soptions.Merged And soptions.CarrierRouteSequence <> "ELOT" Then
                        ' Same carrier-route conditions and 90% / 75% rules as the tray/sack
                        ' report.
                        line_crInfo = Space(48)
                        If Not String.IsNullOrWhiteSpace(FVS(rs, "WS")) Then
                            If FVI(rs, "WS") <> 0 Then
                                CRPiecesResMailed = FVI(rs, "CRPiecesResMailed")
                                CRPiecesBusMailed = FVI(rs, "CRPiecesBusMailed")
                                CRResidentialDelivery = FVI(rs, "CRResidentialDelivery")
                                CRTotalDelivery = FVI(rs, "CRTotalDelivery")

                                If (CRResidentialDelivery > 0) Then
                                    If (CRPiecesResMailed / CRResidentialDelivery >= 0.9) Then
                                        line_crInfo = Space(1) & RightJustify(CRPiecesResMailed, 9) & Space(1) & Space(10) & Space(1) & RightJustify(CRResidentialDelivery, 8) & Space(1) & RightJustify(Format(CRPiecesResMailed / CRResidentialDelivery * 100, "#00.0"), 6)
                                    ElseIf ((CRPiecesResMailed + CRPiecesBusMailed) / CRTotalDelivery >= 0.75) Then
                                        line_crInfo = Space(1) & RightJustify(CRPiecesResMailed + CRPiecesBusMailed, 9) & Space(1) & RightJustify(CRTotalDelivery, 10) & Space(1) & Space(8) & Space(1) & RightJustify(Format((CRPiecesResMailed + CRPiecesBusMailed) / CRTotalDelivery * 100, "#00.0"), 6)
                                    End If
                                End If

                            End If
                        End If
                    Else
                        line_crInfo = String.Empty
                    End If

                    lineCtr = 9
                Loop While rs.Read

                ' The final write always passes palletChanged True, so the last pallet's totals
                ' and five-percent block are always printed.
                WriteQualReport(db, cmd, soptions, mdo, desttable, sortLabel, bundles, IsPeriodical, pageNum, lineCount, pageCount, cumulativeCount, rates, line_rateInfo,
                                repStr, rateStr, lineStr, line_palletTrayInfo, line_bundleInfo, line_extraInfo, line_zoneInfo, line_crInfo,
                                runningTotal, sortType, trayNum = 0, trayNum = 0, True, bundles, Not bundlesOnPallets, True, lastPalletLevel, lastPallet, palletCount, palletLevelCode)

                lineCtr = 12
            End Using

            ' The last page's counts join the cumulative totals before the closing footer is
            ' built.
            For rates_index = 0 To pageCount.Length - 1
                cumulativeCount(rates_index) = cumulativeCount(rates_index) + pageCount(rates_index)
            Next rates_index
            lineCtr = 13
            ' The closing footer shows the tray columns only when the last row was in a tray.
            repStr = repStr & generateQualPageFooter(pageCount, cumulativeCount, runningTotal, soptions, bundles, IsPeriodical, True, trayNum <> 0, bundles)
            lineCtr = 14
            'IF this will exceed the page size then start a new page....
            If lineCount + 15 > pagebreakcount Then
                ' Room for the closing block (15 lines) is checked. If it is short, the page is
                ' inserted and the summary continues on a new page.
                For rates_index = 0 To pageCount.Length - 1
                    cumulativeCount(rates_index) += pageCount(rates_index)
                Next rates_index

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@data", repStr)
                cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                cmd.ExecuteNonQuery()

                lineCount = 0
                pageNum = pageNum + 1
                repStr = String.Empty

            End If
            lineCtr = 15
            ' palletSummary True makes GetRateSummary count the whole job's pallets rather than
            ' one container sort number.
            computationLine = Environment.NewLine & GetPageSummaries(db, soptions, rates, cumulativeCount, containerSortNumber, bundleLineCount, True)

            ' Another page break if the rate summary itself would overflow the current page.
            If bundleLineCount + 1 + lineCount > pagebreakcount Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@data", repStr)
                cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                cmd.ExecuteNonQuery()

                pageNum = pageNum + 1
                repStr = String.Empty
            End If
            repStr = repStr & computationLine

            lineCtr = 22
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@data", repStr)
            cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
            cmd.ExecuteNonQuery()

            lineCtr = 23
            ' palletNumber 0 produces the "Pallet Grand Totals" block built from the job-wide
            ' counts. It is inserted as its own row.
            repStr = GeneratePalletSummary(db, grandPalletCount, rates, soptions, bundles, IsPeriodical, False, 0)
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@data", repStr)
            cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
            cmd.ExecuteNonQuery()

            ' The per-pallet weight list is added last, in rows of its own.
            Call getPalletWeightSummary(db, soptions, pagebreakcount, desttable)

            Return String.Empty

        Catch ex As Exception
            '*****THIS ERROR MESSAGE NUMBER WILL NEED TO CHANGE FOR NON-US POSTAL
            'Have already added 100 to error #

            lineCtr = IAddressMessage(Err, MessageType.mtFatal, "IAUS:101-" & lineCtr, "Qualification Report Failure", False)
            Return Le("Failed")
        Finally
            ' Disposes the commands on every exit, including after an exception or the
            ' empty-result return.
            If cmd IsNot Nothing Then cmd.Dispose()
            If cmd2 IsNot Nothing Then cmd2.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Adds a one-letter prefix to a 3-character piece destination. Destinations of any other
    ''' length are returned unchanged. For bundled reports, bundle types MADC, MAADC and MAAD give
    ''' "A". Otherwise, a 3DGS bundle in a tray whose level contains "ADC" gives "S", and tray
    ''' levels MADC, MAADC and MAAD give "A". Example: unbundled, bunType "3DGS", tray level "AADC"
    ''' and destination "abc" gives "Sabc". gpIndicator does not affect the result.
    ''' </summary>
    Private Function displayPieceDest(ByRef pieceDest As String, ByRef bunType As String, ByRef trayLevel As String, ByRef isBundled As Boolean, ByRef gpIndicator As String) As String

        Dim destPrefix As String = ""
        If (Len(pieceDest) = 3) Then
            If (isBundled) Then
                Select Case (bunType)
                    Case "MADC", "MAADC", "MAAD"
                        destPrefix = "A"
                    Case Else
                        destPrefix = ""
                End Select
            Else
                ' InStr returns the position, so any tray level containing "ADC" (ADC, AADC,
                ' MADC...) passes this test.
                If (bunType = "3DGS" And InStr(trayLevel, "ADC")) Then
                    destPrefix = "S"
                Else
                    Select Case (trayLevel)
                        Case "MADC", "MAADC", "MAAD"
                            destPrefix = "A"
                        Case Else
                            destPrefix = ""
                    End Select
                End If
            End If
        End If

        Return destPrefix & pieceDest

    End Function

    ''' <summary>
    ''' Passes straight through to GetRateSummary; summaryLineCount is returned through the ByRef
    ''' argument.
    ''' </summary>
    Private Function GetPageSummaries(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef rates() As String, ByRef cumulativeCount() As Integer, ByRef currSortNumber As Short, ByRef summaryLineCount As Short, ByRef palletSummary As Boolean) As String
        GetPageSummaries = GetRateSummary(db, soptions, rates, cumulativeCount, currSortNumber, summaryLineCount, palletSummary)
    End Function

    ''' <summary>
    ''' Builds the rate summary block: one line per rate code with its piece count, then a rule and
    ''' a totals line. FLAT pieces are split into FSS and Other columns by whether OEL contains
    ''' "FSS". summaryLineCount returns the number of lines so callers can check the fit. Example
    ''' for FLAT with two codes: 3 heading lines + 2 code lines + rule + totals = 7.
    ''' </summary>
    Private Function GetRateSummary(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef rates() As String, ByRef cumulativeCount() As Integer, ByRef currSortNumber As Short, ByRef summaryLineCount As Short, ByRef palletSummary As Boolean) As String
        Dim sql As String = ""
        Dim running_total_regular As Integer
        Dim running_total_fss As Integer
        Dim rateSummaryLine As String
        Dim headerLineLn As Integer
        Dim cmd As OleDbCommand
        Dim curr_fss As Integer
        Dim curr_regular As Integer
        Dim currentRate As String = ""

        ' Reset here because callers pass a variable that may hold the previous summary's count.
        summaryLineCount = 0

        ' Three scopes. A pallet summary counts every Addlist row attached to a pallet. Merged or
        ' co-trayed jobs count rows in numbered trays. Otherwise only rows in numbered trays of
        ' the given container sort number, on pallets with level code 11 or 12, are counted.
        If palletSummary Then
            If soptions.MailClass = 102 Then
                ' For mail class 102, FB is counted from the bundle table as one "Other" item per
                ' firm bundle, and FB rows in Addlist are left out below, so firm bundles are
                ' counted as bundles, not pieces.
                sql = sql & "select 'FB' as rate_code, 'Other' as item, count(*) as rccc from bundle b where b.FIRM='FB' union "
            End If

            ' Both SELECTs in the UNION return the same three columns (rate_code, item, rccc),
            ' which the UNION needs.
            sql = sql & "SELECT a.rate_code, iif(instr(OEL, 'FSS') > 0, 'FSS', 'Other') as item, count(*) as rccc " &
                        "FROM addlist a, pallet p " &
                        "WHERE a.Pallet = p.Pallet_ID and a.rate_code <> 'FB' " &
                        "GROUP BY a.rate_code, iif(instr(OEL, 'FSS') > 0, 'FSS', 'Other')"
        ElseIf soptions.Merged Or soptions.CoTraying Then
            ' Same FB substitution, limited to bundles in numbered trays.
            If soptions.MailClass = 102 Then
                sql = sql & "select 'FB' as rate_code, 'Other' as item, count(*) as rccc " &
                        "from bundle b where FIRM='FB' and TRAY_NUM <> 0 union "
            End If
            sql = sql &
                "SELECT rate_code, iif(instr(OEL, 'FSS') > 0, 'FSS', 'Other') as item, count(*) as rccc " &
                "FROM addlist " &
                "WHERE TRAY_NUM <> 0 and rate_code <> 'FB' " &
                "GROUP BY rate_code, iif(instr(OEL, 'FSS') > 0, 'FSS', 'Other')"
        Else
            If soptions.MailClass = 102 Then
                ' The sort number is put into the SQL text as a number; the pallet-level and tray
                ' filters match the Addlist branch below.
                sql = sql &
                    "select 'FB' as rate_code, 'Other' as item, count(*) as rccc " &
                    "from bundle b where FIRM='FB' and " & "containerSortNumber=" & currSortNumber & " AND " & "Pallet_ID in (select pallet_id from pallet where pallet_level_code in (11,12)) AND TRAY_NUM <> 0 " &
                    "Union "
            End If
            sql = sql & "SELECT rate_code, iif(instr(OEL, 'FSS') > 0, 'FSS', 'Other') as item, count(*) as rccc " &
                "FROM addlist " &
                "WHERE rate_Code<>'FB' and " & "containerSortNumber=" & currSortNumber & " AND " & "Pallet in (select pallet_id from pallet where pallet_level_code in (11,12)) AND TRAY_NUM <> 0 " &
                "GROUP BY rate_code, iif(instr(OEL, 'FSS') > 0, 'FSS', 'Other')"
        End If

        cmd = New OleDbCommand()
        cmd.Connection = db.connection
        cmd.CommandText = sql

        Using rs As OleDbDataReader = cmd.ExecuteReader

            rateSummaryLine = ""
            ' Flats get a two-count layout (FSS and Other); every other piece type gets a single
            ' Total Pieces column.
            If soptions.PieceType = "FLAT" Then
                rateSummaryLine = SpacePad("Rate Summary", 15) &
                    RightJustify("FSS pieces", 15) &
                    RightJustify("Other pieces", 15)
                ' The rule under the heading is as long as the trimmed heading, and the same rule
                ' closes the table.
                headerLineLn = rateSummaryLine.Trim.Length
                rateSummaryLine = Environment.NewLine & rateSummaryLine & Environment.NewLine & New String("-"c, headerLineLn) & Environment.NewLine
                ' Leading line break, heading and rule make 3 lines.
                summaryLineCount += 3

                Do While rs.Read

                    ' Control break: a code's line is printed when the next row has a different
                    ' code, and then that code's counts are cleared.
                    If Not (currentRate = FVS(rs, "Rate_Code")) And (Not String.IsNullOrWhiteSpace(currentRate)) Then

                        rateSummaryLine = rateSummaryLine &
                            SpacePad(currentRate, 15) &
                            RightJustify(curr_fss & "", 15) &
                            RightJustify(curr_regular & "", 15) &
                            Environment.NewLine
                        summaryLineCount += 1

                        curr_fss = 0
                        curr_regular = 0
                    End If
                    currentRate = FVS(rs, "Rate_Code")
                    ' Each row replaces the FSS or Other count for its code, while the totals
                    ' accumulate every row.
                    If ("FSS" = FVS(rs, "item")) Then
                        curr_fss = Integer.Parse(FVS(rs, "rccc"))
                        running_total_fss += Integer.Parse(FVS(rs, "rccc"))
                    Else
                        curr_regular = Integer.Parse(FVS(rs, "rccc"))
                        running_total_regular += Integer.Parse(FVS(rs, "rccc"))
                    End If
                Loop

                ' The last code is printed after the loop. With no rows this is a line with an
                ' empty code and zero counts.
                rateSummaryLine = rateSummaryLine & SpacePad(currentRate, 15) &
                    RightJustify(curr_fss & "", 15) &
                    RightJustify(curr_regular & "", 15) & Environment.NewLine
                summaryLineCount += 1

                rateSummaryLine = rateSummaryLine & New String("-"c, headerLineLn) & Environment.NewLine
                summaryLineCount += 1
                'totals with trays/sacks

                rateSummaryLine = rateSummaryLine & SpacePad("Totals", 15) &
                    RightJustify(running_total_fss, 15) &
                    RightJustify(running_total_regular, 15) & Environment.NewLine
                ' Heading, one line per code, rule and totals are all counted, so the caller can
                ' check the page fit.
                summaryLineCount += 1
            Else

                rateSummaryLine = SpacePad("Rate Summary", 15) &
                    RightJustify("Total Pieces", 15)
                headerLineLn = rateSummaryLine.Trim.Length

                rateSummaryLine = Environment.NewLine & rateSummaryLine & Environment.NewLine & New String("-"c, headerLineLn) & Environment.NewLine
                summaryLineCount += 3

                ' Same control break without the FSS split. Each row's count replaces
                ' curr_regular.
                Do While rs.Read

                    If Not (currentRate = FVS(rs, "Rate_Code")) And (Not String.IsNullOrWhiteSpace(currentRate)) Then
                        rateSummaryLine = rateSummaryLine &
                                SpacePad(currentRate, 15) &
                                RightJustify(curr_regular & "", 15) &
                                Environment.NewLine
                        summaryLineCount += 1
                        curr_regular = 0

                    End If
                    currentRate = FVS(rs, "Rate_Code")
                    curr_regular = Integer.Parse(FVS(rs, "rccc"))
                    running_total_regular += Integer.Parse(FVS(rs, "rccc"))
                Loop

                rateSummaryLine = rateSummaryLine & SpacePad(currentRate, 15) &
                        RightJustify(curr_regular & "", 15) & Environment.NewLine
                summaryLineCount += 1

                rateSummaryLine = rateSummaryLine & New String("-"c, headerLineLn) & Environment.NewLine
                summaryLineCount += 1
                'totals with trays/sacks

                rateSummaryLine = rateSummaryLine & SpacePad("Totals", 15) &
                        RightJustify(running_total_regular, 15) & Environment.NewLine
                ' Example: three codes give 3 + 3 + 1 + 1 = 8 lines.
                summaryLineCount += 1
            End If
        End Using

        'Printing out the totals at the bottom of the page
        GetRateSummary = rateSummaryLine

    End Function

    'This section would call the pallet weight summary report.
    Private Sub getPalletWeightSummary(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef pagebreakcount As Short, ByRef desttable As String)

        ' Writes a "Pallet Weight Summary" listing each pallet ID with PRESORT_PIECES times the
        ' piece weight in pounds (OunceToPound with 4 places), formatted "#.000" followed by
        ' "lbs". Pages hold pagebreakcount lines, and each one starts with the 3-line heading and
        ' goes in as its own row of desttable.
        Dim header As String
        Dim RecordCnt As Integer
        Dim cmd As OleDbCommand
        Dim cmd2 As OleDbCommand
        Dim palletWeightQuery As String

        If soptions.MailClass = 100 Then
            palletWeightQuery = "SELECT p.PRESORT_PIECES as cnt, p.Pallet_ID as PALLET FROM Pallet p ORDER by p.Pallet_ID"
        Else
            palletWeightQuery = "SELECT p.PRESORT_PIECES as cnt, p.Pallet_ID as PALLET FROM Pallet p ORDER by p.Pallet_ID"

        End If

        cmd = New OleDbCommand
        cmd.Connection = db.connection
        cmd.CommandText = "INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)"

        cmd2 = New OleDbCommand
        cmd2.Connection = db.connection
        cmd2.CommandText = palletWeightQuery

        ' The pallet query's rows are read while each full page is inserted through the other
        ' command on the same connection.
        Using rs As OleDbDataReader = cmd2.ExecuteReader

            header = getPalletWeightHeader()
            ' The heading takes three lines: title, underline and column labels.
            RecordCnt = 3

            Do While rs.Read

                header = header &
                         RightJustify(FVS(rs, "PALLET"), 6) &
                         RightJustify(Format(Double.Parse(FVS(rs, "cnt")) * OunceToPound(soptions.PieceWeight, 4), "#.000"), 12) &
                         "lbs" & Environment.NewLine

                RecordCnt = RecordCnt + 1

                ' A full page is inserted and a new one starts with the heading.
                If RecordCnt >= pagebreakcount Then
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@data", header)
                    cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
                    cmd.ExecuteNonQuery()
                    header = getPalletWeightHeader()
                    RecordCnt = 3
                End If

            Loop

        End Using

        ' header always holds at least the heading, so the last page is always inserted, even when
        ' no pallets were listed.
        If header <> "" Then
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@data", header)
            cmd.Parameters.AddWithValue("@PortraitOrLandscape", portraitOrLandscape)
            cmd.ExecuteNonQuery()
        End If

    End Sub

    ''' <summary>
    ''' Three-line heading used at the top of every page of the weight summary.
    ''' </summary>
    Private Function getPalletWeightHeader() As String

        getPalletWeightHeader = "Pallet Weight Summary" & Environment.NewLine & "---------------------" & Environment.NewLine &
        "Pallet      Weight   " & Environment.NewLine
    End Function

    ''' <summary>
    ''' Builds the report title from mail class, handling and piece type. Example: class 101,
    ''' pallets not shown, LETTER, not merged, sortType 2 gives "MARKETING MAIL AUTOMATION LETTERS
    ''' ". With pallets shown the handling word is left out and a pallet description is used, such
    ''' as "FLAT BUNDLES ON PALLETS ". An unrecognized class or piece type produces "UNKNOWN ..."
    ''' wording rather than an error.
    ''' </summary>
    Public Function GetHeaderTitle(ByRef soptions As USSortOptions, ByRef sortType As Short, ByRef showPallets As Boolean, ByRef bundlesOnPallets As Boolean) As String
        Dim ht As String = ""
        If soptions.MailClass = 100 Then
            ht = ht & "FIRST CLASS "
        ElseIf soptions.MailClass = 101 Then
            ht = ht & "MARKETING MAIL "
        ElseIf soptions.MailClass = 102 Then
            ht = ht & "PERIODICALS "
        ElseIf soptions.MailClass = 103 Then
            ht = ht & "BOUND PRINTED MATTER "
        ElseIf (soptions.MailClass = 111) Then
            ht = ht & "GROUND ADVANTAGE "

        Else
            ht = ht & "UNKNOWN CLASS MAIL "
        End If

        '
        'generate the top part of the report....
        '
        If Not showPallets Then
            ' The handling word is added only for flats, letters and cards. Checks run in order:
            ' merged, sortType 1, co-trayed, then sortTypes 3, 4 and 2. A merged job is therefore
            ' called MERGED whatever its sortType.
            If soptions.PieceType = "FLAT" Or soptions.PieceType = "LETTER" Or soptions.PieceType = "CARD" Then
                If soptions.Merged Then
                    ht = ht & "MERGED "
                ElseIf sortType = 1 Then
                    ht = ht & "ENHANCED CARRIER ROUTE "
                ElseIf soptions.CoTraying Then
                    If soptions.USContainerTypeCode = "S" Or soptions.USContainerTypeCode = "R" Then
                        ht = ht & "COSACKED "
                    Else
                        ht = ht & "COTRAYED "
                    End If
                ElseIf sortType = 3 Then
                    If soptions.PieceType = "FLAT" Then
                        ht = ht & "NONAUTOMATION "
                    Else 'Letters
                        ht = ht & "NONAUTOMATION MACHINABLE "
                    End If
                ElseIf sortType = 4 Then
                    If soptions.PieceType = "FLAT" Then
                        ht = ht & "NONAUTOMATION "
                    Else 'Letters
                        If (soptions.MailClass = 102) Then
                            ht = ht & "NON BARCODED "
                        Else
                            ht = ht & "NONAUTOMATION NON-MACHINABLE "
                        End If
                    End If
                ElseIf sortType = 2 Then
                    'Could be one of two things
                    If soptions.MailClass = 102 Then
                        ht = ht & "BARCODED "
                    Else
                        ht = ht & "AUTOMATION "
                    End If

                Else
                    ht = ht & "UNKNOWN HANDLING "
                End If
            End If

            If soptions.PieceType = "LETTER" Then
                ht = ht & "LETTERS "
            ElseIf soptions.PieceType = "CARD" Then
                ht = ht & "CARDS "
            ElseIf soptions.PieceType = "FLAT" Then
                If soptions.USContainerTypeCode = "R" Or soptions.USContainerTypeCode = "S" Then
                    ht = ht & "FLATS IN SACKS "
                Else
                    ht = ht & "FLATS "
                End If
            ElseIf soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                ' Parcel wording depends on class. For class 111 it comes from ParcelType, and an
                ' unrecognized ParcelType adds nothing.
                If soptions.MailClass = 101 Then
                    If soptions.ContentMarketing Then
                        ht = ht & "PRESORTED MARKETING PARCELS "
                    Else
                        If soptions.PieceType = "PARCEL" Then
                            ht = ht & "MACHINABLE MARKETING PARCELS "
                        ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                            ht = ht & "IRREGULAR MARKETING PARCELS "
                        End If
                    End If
                ElseIf soptions.MailClass = 111 Then
                    If soptions.ParcelType = "NONRECTANGULAR" Then
                        ht = ht & "NON-RECTANGULAR PARCEL "
                    ElseIf soptions.ParcelType = "RECTANGULAR" Then
                        ht = ht & "RECTANGULAR PARCEL "
                    ElseIf soptions.ParcelType = "SOFTPACK" Then
                        ht = ht & "SOFT PACK PARCEL "
                    ElseIf soptions.ParcelType = "TUBEROLL" Then
                        ht = ht & "TUBE/ROLL PARCEL "
                    End If
                Else
                    If soptions.PieceType = "PARCEL" Then
                        ht = ht & "PRESORTED PARCELS "
                    ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                        ht = ht & "IRREGULAR PARCELS "
                    End If

                End If
            Else
                ht = ht & "UNKNOWN PIECE TYPE "
            End If
        Else
            ' Pallet titles ignore handling. CARD is grouped with LETTER, and flats depend on
            ' whether bundles sit directly on the pallet or in sacks or trays.
            If soptions.PieceType = "LETTER" Or soptions.PieceType = "CARD" Then
                ht = ht & "LETTER TRAYS ON PALLETS "
            ElseIf soptions.PieceType = "FLAT" Then
                If bundlesOnPallets Then
                    ht = ht & "FLAT BUNDLES ON PALLETS "
                Else
                    If soptions.USContainerTypeCode = "S" Or soptions.USContainerTypeCode = "R" Then
                        ht = ht & "FLAT SACKS ON PALLETS "
                    Else
                        ht = ht & "FLAT TRAYS ON PALLETS "
                    End If
                End If
            ElseIf soptions.PieceType = "PARCEL" Then
                ht = ht & "MACHINABLE PARCELS ON PALLETS"
            ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                ht = ht & "IRREGULAR PARCELS BUNDLES ON PALLETS"
            Else
                ht = ht & "UNKNOWN PIECE TYPE ON PALLETS"
            End If
        End If

        Return ht
    End Function

    ''' <summary>
    ''' Builds a page header: title with a note, job lines, two column-heading lines and a rule. The
    ''' column widths match the line fragments and generateQualPageFooter. As a side effect it sets
    ''' portraitOrLandscape and pagebreakcount from the second heading line's width, so every call
    ''' can change the page length for later checks. The rates argument is the rate heading string,
    ''' not the code array.
    ''' </summary>
    Private Function PrintPageHeader(ByRef rates As String, ByRef pgNum As Short, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef desttable As String, ByRef trayType As String, ByRef bundles As Boolean,
                                     ByRef periodical As Boolean, ByRef sortType As Short, ByRef showPallets As Boolean, ByRef showTrays As Boolean, ByRef showBundles As Boolean, ByRef palletLevel As Short) As String

        Dim l1 As String
        Dim l1a As String
        Dim l2 As String
        Dim l3 As String
        Dim l3a As String
        Dim l3b As String
        Dim l4 As String
        Dim l6 As String
        Dim wstr As String
        Dim s As String
        Dim linelength As Short

        '
        'generate the top part of the report....
        '
        s = GetHeaderTitle(soptions, sortType, showPallets, Not showTrays)
        ' The title length sets the dash runs printed under it beside the note text.
        linelength = CShort(s.Length)

        ' The weight report prints a different note beside the title.
        If "Weight_Report_Table" = desttable Then
            s = s & Space(20) & "Please note weight report" & Environment.NewLine & New String("-"c, linelength) & Space(20) & "heaviest to lightest. Tray" & Environment.NewLine & New String("-"c, linelength) & Space(20) & "numbers are in weight order." & Environment.NewLine & Environment.NewLine
        Else
            s = s & Space(20) & "Please note report is in" & Environment.NewLine & New String("-"c, linelength) & Space(20) & "Package Destination Order. Tray" & Environment.NewLine & New String("-"c, linelength) & Space(20) & "numbers are in weight order." & Environment.NewLine & Environment.NewLine
        End If

        l1a = soptions.OrigCity & " " & soptions.OrigState & " " & soptions.OrigZip
        l1 = SpacePad("Report: USPS Qualification Report", 35)

        l2 = "Mailer: " & soptions.PermitHolder.CustomerName

        l3 = SpacePad("Entry: " & l1a, 35)

        ' The mailer ID source is picked by comparing UseWhichIMB with the literal values shown.
        ' Anything else uses the permit holder.
        If soptions.UseWhichIMB = "MAILING_AGENT" Then
            l4 = "MailerID: " & soptions.MailingAgent.USMailerID.MailerID
        ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
            l4 = "MailerID: " & soptions.PreparedFor.USMailerID.MailerID
        Else
            l4 = "MailerID: " & soptions.PermitHolder.USMailerID.MailerID
        End If

        ' The reference depends on palletLevel, which the palletized report takes from the current
        ' row's pallet level code.
        l3a = SpacePad(getDMMReference(soptions, sortType, palletLevel), 35)

        l3b = soptions.MailingDate.ToString("MM/dd/yyyy")

        l6 = "Page: " & CStr(pgNum)

        ' Periodicals print publication title, number and edition instead of mailer, mailer ID and
        ' job name.
        If soptions.MailClass = 102 Then
            wstr = s
            wstr = wstr & l1 & "Publications:" & RightJustify(soptions.PubTitle, 32) & Environment.NewLine
            wstr = wstr & l3 & "Publication Nbr:" & RightJustify(soptions.PubNumber, 29) & Environment.NewLine
            wstr = wstr & l3a & "Edition:" & RightJustify(soptions.PubEditionCode, 37) & Environment.NewLine
            wstr = wstr & SpacePad(l6, 15) & SpacePad("Date: " & l3b, 20) & SpacePad("Cust Ref:" & soptions.CustomerReferenceNumber, 40) & Environment.NewLine & Environment.NewLine
        Else
            wstr = s
            wstr = wstr & l1 & l2 & Environment.NewLine
            wstr = wstr & l3 & l4 & Environment.NewLine
            wstr = wstr & l3a & "Mailing: " & soptions.JobName & Environment.NewLine
            wstr = wstr & SpacePad(l6, 15) & SpacePad("Date: " & l3b, 20) & SpacePad("Cust Ref:" & soptions.CustomerReferenceNumber, 40) & Environment.NewLine & Environment.NewLine
        End If

        ' First heading line: "Pallet" or 6 blanks, 5 for tray size, 15 for pallet columns, 15 for
        ' tray columns, 23 for bundle columns, 10 for piece, 5 for zone. These are the same widths
        ' the footer uses before the rate cells.
        If showPallets Then

            wstr = wstr & "Pallet"
        Else
            wstr = wstr & Space(6)
        End If

        If showTrays And soptions.USContainerTypeCode = "12" Then
            wstr = wstr & Space(5)
        End If

        If showPallets Then
            wstr = wstr & Space(2) & LeftJustify("Pallet", 6) & Space(7)
        End If
        If showTrays Then
            wstr = wstr & Space(3) & LeftJustify(trayType, 4) & Space(8)
        End If
        If showBundles Then
            wstr = wstr & Space(8) & "Bundle/Group   "
        End If
        wstr = wstr & LeftJustify("Piece", 10)
        If periodical Then
            wstr = wstr & Space(5)
        End If

        ' Blanks as long as the rate heading string, so " Running" sits over the running-total
        ' column. Example: three rates give an 18-character string.
        wstr = wstr & Space(rates.Length) & " Running"

        'Do not display carrier route stats with merged jobs, jobs with custom CR sequence, or jobs with custom CR sequence
        If soptions.SimpleCarrierRoute And Not soptions.Merged And soptions.CarrierRouteSequence <> "ELOT" Then
            ' These statistics headings are shown under the same conditions as the carrier-route
            ' data in the report lines.
            wstr = wstr & "  Del Pts  Ttl Active Ttl Res. Percent"
        End If
        wstr = wstr & Environment.NewLine

        ' Second heading line with the level, destination, zone, rate and total labels, built to
        ' the same column widths as the first line.
        s = LeftJustify(trayType, 6)
        If showTrays And soptions.USContainerTypeCode = "12" Then
            s = s & "Size "
        End If
        If showPallets Then
            s = s & LeftJustify("Level", 6) & LeftJustify("Dest", 9)
        End If
        If showTrays Then
            s = s & LeftJustify("Level", 6) & LeftJustify("Dest", 9)
        End If
        If showBundles Then
            s = s & "Bundle  Level Dest" & Space(5)
        End If
        s = s & "Dest" & Space(6)
        If periodical Then
            s = s & " Zone"
        End If
        s = s & rates & "  Total "
        'Do not display carrier route stats with merged jobs or jobs with custom CR sequence
        If soptions.SimpleCarrierRoute And Not soptions.Merged And soptions.CarrierRouteSequence <> "ELOT" Then
            ' Adds the heading labels for the carrier-route statistics columns, about 39
            ' characters.
            s = s & " Mailed to   Dlvys.    Dlvys.    (%)   "
        End If
        wstr = wstr & s & Environment.NewLine

        ' Layout choice: a second line over 115 characters gives layout 2 with 38 lines per page;
        ' otherwise layout 1 with 70. Example: trays and bundles shown, no size, zone or
        ' carrier-route columns: 6+15+23+10 = 54, plus 6 per rate, plus 8. That is 110 with eight
        ' rates (layout 1) and 116 with nine (layout 2).
        If Len(s) > 115 Then
            portraitOrLandscape = 2
            pagebreakcount = 38
        Else
            portraitOrLandscape = 1
            pagebreakcount = 70
        End If

        linelength = CShort(Len(s))

        ' The rule under the headings is as wide as the second heading line.
        wstr = wstr & New String("-"c, linelength) & Environment.NewLine

        PrintPageHeader = wstr

    End Function

    ''' <summary>
    ''' Builds the five-line page footer: rule, page totals, rule, cumulative totals with the
    ''' running total, rule. The five lines match the 5-line reserve in WriteQualReport. The label
    ''' width adds the same column widths as PrintPageHeader, so each total lines up under its rate
    ''' column.
    ''' </summary>
    Private Function generateQualPageFooter(ByRef pageCount() As Integer, ByRef cumulativeCount() As Integer, ByVal runningTotal As Integer, ByRef soptions As USSortOptions, ByRef bundles As Boolean, ByRef periodical As Boolean, ByRef showPallets As Boolean, ByRef showTrays As Boolean, ByRef showBundles As Boolean) As String
        Dim footer As String = ""
        Dim footer2 As String = ""

        Dim linelength As Short
        Dim rateNum As Integer

        '  create footer line for rate info
        linelength = 0

        ' Fixed 6-character container column, then optional tray size (5), pallet (15), tray (15)
        ' and bundle (23) columns, the 10-character piece column, and 5 for zone. Example: trays
        ' and bundles shown, no size, not periodical gives 6+15+23+10 = 54.
        linelength = linelength + 6

        If showTrays And soptions.USContainerTypeCode = "12" Then
            linelength = linelength + 5
        End If
        If showPallets Then
            linelength = linelength + 15
        End If
        If showTrays Then
            linelength = linelength + 15
        End If
        If showBundles Then
            linelength = linelength + 23
        End If
        linelength = linelength + 10
        If periodical Then
            linelength = linelength + 5
        End If

        footer = footer & SpacePad("Page Total", linelength)

        ' One 6-character cell per rate, the same width as the rate cells in the report lines.
        For rateNum = 0 To pageCount.Length - 1
            footer = footer & RightJustify(pageCount(rateNum), 5) & Space(1)
        Next rateNum

        ' Blanks where the running total would be, since the page-total line has no running total.
        footer = footer & Space(8)

        footer2 = footer2 & SpacePad("Cumulative Total", linelength)
        For rateNum = 0 To cumulativeCount.Length - 1
            footer2 = footer2 & RightJustify(cumulativeCount(rateNum), 5) & Space(1)
        Next rateNum

        ' The cumulative line ends with the overall running total in the 8-character running
        ' column.
        footer2 = footer2 & RightJustify(runningTotal, 8)

        Dim ruleWidth As Integer = footer2.Length
        'Increase footer size for carrier route reports
        If soptions.SimpleCarrierRoute And Not soptions.Merged And soptions.CarrierRouteSequence <> "ELOT" Then
            ' The rules are 38 characters longer for the carrier-route statistics columns.
            ruleWidth += 38
        End If
        generateQualPageFooter = New String("-"c, ruleWidth) & Environment.NewLine & footer & Environment.NewLine & New String("-"c, ruleWidth) & Environment.NewLine & footer2 & Environment.NewLine & New String("-"c, ruleWidth) & Environment.NewLine

    End Function

    '*****************************************************************************
    '* Function...: generatePalletSummary
    '* Purpose....: This function returns the pallet summary
    '* Parameters.: db - database reference
    '*            : palletCount - counts of pallets
    '*            : rates - array of rates
    '*            : soptions - sort options object
    '*            : bundles - boolean true/false
    '*            : periodical - boolean true/false
    '*            : bundlesOnPallets - boolean true false
    '*            : palletNumber - integer
    '* Returns....: String
    '*****************************************************************************

    Private Function GeneratePalletSummary(ByRef db As DBOLE, ByRef palletCount() As Integer, ByRef rates() As String, ByRef soptions As USSortOptions, ByRef bundles As Boolean, ByRef periodical As Boolean, ByRef bundlesOnPallets As Boolean, ByRef palletNumber As Integer) As String
        ' Builds the pallet totals block. The per-rate pallet counts are summed into three price
        ' groups: ECR (WS, HD, CR and class-102 firm bundles), automation (5B, 3B, AB, MB, SB) and
        ' non-automation (5D, 3D, AD/NDC, MD/MNDC/PRESORT, FB, SD, plus SP). The groups are
        ' printed side by side, with total pieces and weight. A palletNumber above 0 means one
        ' pallet; 0 means grand totals. Errors return an empty string.
        Dim footer As String = ""
        Dim sql As String
        Dim footer1 As String
        Dim cnt As Integer
        Dim totalPieces As Integer
        Dim totalsLabelWidth As Short
        Dim c As Short
        ' Array bounds are last indexes, so the groups have 3, 5 and 6 buckets.
        Dim CRFlagRates_index(2) As Integer
        Dim AutoFlagRates_index(4) As Integer
        Dim NonAutoFlagRates_index(5) As Integer
        Dim PresortedWithPalletPiecesSoFar As Integer
        ' Up to six printed rows; each row can hold one entry from each of the three group
        ' columns.
        Dim rateLines(5) As String
        AdcNdc = ""
        Dim AutoFlagRates As Short
        ' -1 means the group has no column. Otherwise the value is the group's column (0, 1 or 2)
        ' in the price summary.
        Dim CRFlagRates As Short = -1
        AutoFlagRates = -1
        Dim NonAutoFlagNDCRates As Short = -1
        Dim linelength As Short
        Dim i As Short

        Try
            ' Weight comes from the Pallet table: one pallet's PRESORT_PIECES, or the sum over all
            ' pallets for grand totals.
            If palletNumber > 0 Then
                sql = "SELECT PRESORT_PIECES as total from Pallet where Pallet_ID = " & palletNumber
            Else
                sql = "select sum(presort_pieces) as total from pallet"
            End If

            Dim cmd As New OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = sql

            Using rs As OleDbDataReader = cmd.ExecuteReader
                ' With no row, totalPieces stays 0 and the weight prints as 0.
                If (rs.Read()) Then
                    totalPieces = CInt(GetAnyNumber(FVS(rs, "total")))
                End If
            End Using

            For i = 0 To CRFlagRates_index.Length - 1
                CRFlagRates_index(i) = 0
            Next
            For i = 0 To AutoFlagRates_index.Length - 1
                AutoFlagRates_index(i) = 0
            Next
            For i = 0 To NonAutoFlagRates_index.Length - 1
                NonAutoFlagRates_index(i) = 0
            Next
            For i = 0 To rateLines.Length - 1
                rateLines(i) = ""
            Next

            totalsLabelWidth = 0
            ' The label width follows the footer rules, except that pallet columns are always
            ' counted and tray columns only when bundles are not directly on the pallet.
            totalsLabelWidth = totalsLabelWidth + 6

            If Not bundlesOnPallets And soptions.USContainerTypeCode = "12" Then
                totalsLabelWidth = totalsLabelWidth + 5
            End If
            totalsLabelWidth = totalsLabelWidth + 15    'Pallet Level

            If Not bundlesOnPallets Then
                totalsLabelWidth = totalsLabelWidth + 15    'Tray Level
            End If

            If bundles Then
                totalsLabelWidth = totalsLabelWidth + 23
            End If

            totalsLabelWidth = totalsLabelWidth + 10
            If periodical Then
                totalsLabelWidth = totalsLabelWidth + 5
            End If

            cnt = 0
            ' Builds the per-rate cells for the totals line and files each rate's count into its
            ' group bucket. cnt adds every rate, including codes with no bucket.
            For i = 0 To palletCount.Length - 1
                footer = footer & RightJustify(palletCount(i), 5) & Space(1)
                cnt = cnt + palletCount(i)
                If rates(i) = "WS" Then
                    CRFlagRates_index(0) = CRFlagRates_index(0) + palletCount(i)
                ElseIf rates(i) = "HD" Then
                    CRFlagRates_index(1) = CRFlagRates_index(1) + palletCount(i)
                ElseIf rates(i) = "CR" Then
                    CRFlagRates_index(2) = CRFlagRates_index(2) + palletCount(i)
                ElseIf rates(i) = "5B" Then
                    AutoFlagRates_index(0) = AutoFlagRates_index(0) + palletCount(i)
                ElseIf rates(i) = "3B" Then
                    AutoFlagRates_index(1) = AutoFlagRates_index(1) + palletCount(i)
                ElseIf rates(i) = "AB" Then
                    AutoFlagRates_index(2) = AutoFlagRates_index(2) + palletCount(i)
                ElseIf rates(i) = "MB" Then
                    AutoFlagRates_index(3) = AutoFlagRates_index(3) + palletCount(i)
                ElseIf rates(i) = "SB" Then
                    AutoFlagRates_index(4) = AutoFlagRates_index(4) + palletCount(i)
                ElseIf rates(i) = "5D" Then
                    NonAutoFlagRates_index(0) = NonAutoFlagRates_index(0) + palletCount(i)
                ElseIf rates(i) = "3D" Then
                    NonAutoFlagRates_index(1) = NonAutoFlagRates_index(1) + palletCount(i)
                ElseIf rates(i) = "AD" Or rates(i) = "NDC" Then
                    NonAutoFlagRates_index(2) = NonAutoFlagRates_index(2) + palletCount(i)
                    ' AD or MD pieces on the pallet switch the labels to the ADC wording.
                    If rates(i) = "AD" AndAlso palletCount(i) > 0 Then AdcNdc = "ADC"
                ElseIf rates(i) = "MD" Or rates(i) = "MNDC" Or rates(i) = "PRESORT" Then
                    NonAutoFlagRates_index(3) = NonAutoFlagRates_index(3) + palletCount(i)
                    If rates(i) = "MD" AndAlso palletCount(i) > 0 Then AdcNdc = "ADC"
                ElseIf rates(i) = "FB" Then
                    NonAutoFlagRates_index(4) = NonAutoFlagRates_index(4) + palletCount(i)
                ElseIf rates(i) = "SD" Then
                    NonAutoFlagRates_index(5) = NonAutoFlagRates_index(5) + palletCount(i)
                ElseIf rates(i) = "SP" Then
                    PresortedWithPalletPiecesSoFar = PresortedWithPalletPiecesSoFar + palletCount(i)
                Else
                    'Nothing to do
                End If
            Next i

            ' Column placement: ECR, if present, takes column 0. Automation takes the next column
            ' (0 when ECR is absent, since -1+1 = 0). Non-automation follows the higher of the
            ' two. Example: no ECR, automation and non-automation present gives -1, 0 and 1.
            If (CRFlagRates_index(0) + CRFlagRates_index(1) + CRFlagRates_index(2)) <> 0 Or (soptions.MailClass = 102 And NonAutoFlagRates_index(4) > 0) Then
                CRFlagRates = 0
            End If

            If (AutoFlagRates_index(0) + AutoFlagRates_index(1) + AutoFlagRates_index(2) + AutoFlagRates_index(3) + AutoFlagRates_index(4)) <> 0 Then
                AutoFlagRates = CRFlagRates + 1
            End If

            If (NonAutoFlagRates_index(0) + NonAutoFlagRates_index(1) + NonAutoFlagRates_index(2) + NonAutoFlagRates_index(3) + NonAutoFlagRates_index(4) + NonAutoFlagRates_index(5)) <> 0 Then
                If (AutoFlagRates > CRFlagRates) Then
                    NonAutoFlagNDCRates = AutoFlagRates + 1
                Else
                    NonAutoFlagNDCRates = CRFlagRates + 1
                End If
            End If


            ' A single pallet shows its per-rate cells. The grand-total line blanks them at the
            ' same width, so the layout lines up.
            If palletNumber > 0 Then
                footer1 = SpacePad("Pallet " & palletNumber & " Totals", totalsLabelWidth)
                footer1 = footer1 & footer & Space(8)
            Else
                footer1 = SpacePad("Pallet Grand Totals", totalsLabelWidth)
                footer1 = footer1 & Space(Len(footer)) & Space(8)
            End If

            linelength = CShort(Len(footer1))

            ' The rule widens by 38 characters when carrier-route statistics columns are present.
            If soptions.SimpleCarrierRoute And Not soptions.Merged And soptions.CarrierRouteSequence <> "ELOT" Then
                linelength = linelength + 38
            End If

            footer1 = New String("-"c, linelength) & Environment.NewLine & footer1 & Environment.NewLine

            ' Each group fills rows from 0 downward. addToLine pads a row to reach the group's
            ' column, so entries from different groups share rows side by side.
            c = 0
            If (CRFlagRates_index(0) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Saturation (WS)", 20) & RightJustify(CRFlagRates_index(0), 8), CRFlagRates)
                c = c + 1
            End If
            If (CRFlagRates_index(1) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("High Density (HD)", 20) & RightJustify(CRFlagRates_index(1), 8), CRFlagRates)
                c = c + 1
            End If
            If (CRFlagRates_index(2) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Basic (CR)", 20) & RightJustify(CRFlagRates_index(2), 8), CRFlagRates)
                c = c + 1
            End If

            ' Firm bundles are added to the next free ECR row without moving the row index.
            If soptions.MailClass = 102 And NonAutoFlagRates_index(4) > 0 Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Firm Bundles", 20) & RightJustify(NonAutoFlagRates_index(4), 8), CRFlagRates)

            End If

            c = 0
            If (AutoFlagRates_index(0) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Auto 5B", 16) & RightJustify(AutoFlagRates_index(0), 8), AutoFlagRates)
                c = c + 1
            End If
            If (AutoFlagRates_index(1) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Auto 3B", 16) & RightJustify(AutoFlagRates_index(1), 8), AutoFlagRates)
                c = c + 1
            End If
            If (AutoFlagRates_index(2) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Auto AB", 16) & RightJustify(AutoFlagRates_index(2), 8), AutoFlagRates)
                c = c + 1
            End If
            If (AutoFlagRates_index(3) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Auto MB", 16) & RightJustify(AutoFlagRates_index(3), 8), AutoFlagRates)
                c = c + 1
            End If
            If (AutoFlagRates_index(4) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("FSS Auto (SB)", 16) & RightJustify(AutoFlagRates_index(4), 8), AutoFlagRates)
            End If

            c = 0
            If (NonAutoFlagRates_index(0) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Non-Auto 5-Digit", 20) & RightJustify(NonAutoFlagRates_index(0), 8), NonAutoFlagNDCRates)
                c = c + 1
            End If
            If (NonAutoFlagRates_index(1) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Non-Auto 3-Digit", 20) & RightJustify(NonAutoFlagRates_index(1), 8), NonAutoFlagNDCRates)
                c = c + 1
            End If
            If (NonAutoFlagRates_index(2) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify(IIf(AdcNdc = "ADC", "Non-Auto AD", "Non-Auto NDC"), 20) & RightJustify(NonAutoFlagRates_index(2), 8), NonAutoFlagNDCRates)
                c = c + 1
            End If
            If (NonAutoFlagRates_index(3) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify(IIf(soptions.MailClass = 100, "Non-Auto MD/PRE", IIf(AdcNdc = "ADC", "Non-Auto MD", "Non-Auto MNDC")), 20) & RightJustify(NonAutoFlagRates_index(3), 8), NonAutoFlagNDCRates)
                c = c + 1
            End If
            If (NonAutoFlagRates_index(5) > 0) Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("FSS Non-Auto (SD)", 20) & RightJustify(NonAutoFlagRates_index(5), 8), NonAutoFlagNDCRates)
                c = c + 1
            End If
            If PresortedWithPalletPiecesSoFar > 0 Then
                rateLines(c) = addToLine(rateLines(c), LeftJustify("Single-Piece (SP)", 20) & RightJustify(PresortedWithPalletPiecesSoFar, 8), NonAutoFlagNDCRates)
            End If

            ' The heading row shows "Price Summary / Pieces" only over the columns of groups that
            ' are present.
            If CRFlagRates > -1 Then
                footer1 = footer1 & LeftJustify("Price Summary", 20) & RightJustify("Pieces", 8) & " "
            End If
            If AutoFlagRates > -1 Then
                footer1 = footer1 & LeftJustify("Price Summary", 16) & RightJustify("Pieces", 8) & " "
            End If
            If NonAutoFlagNDCRates > -1 Then
                footer1 = footer1 & LeftJustify("Price Summary", 20) & RightJustify("Pieces", 8)
            End If
            footer1 = footer1 & Environment.NewLine

            ' Rows are printed until the first empty one. Since every group fills from row 0
            ' without gaps, this stops after the longest group.
            For i = 0 To rateLines.Length - 1
                If Len(rateLines(i)) <> 0 Then
                    footer1 = footer1 & rateLines(i) & Environment.NewLine
                Else
                    Exit For
                End If
            Next

            ' Group totals are printed under their columns, in the same column order.
            If CRFlagRates > -1 Then
                footer1 = footer1 & LeftJustify("Total ECR", 20) & RightJustify(CRFlagRates_index(0) + CRFlagRates_index(1) + CRFlagRates_index(2), 8) & " "
            End If
            If AutoFlagRates > -1 Then
                footer1 = footer1 & LeftJustify("Total Auto", 16) & RightJustify(AutoFlagRates_index(0) + AutoFlagRates_index(1) + AutoFlagRates_index(2) + AutoFlagRates_index(3) + AutoFlagRates_index(4), 8) & " "
            End If
            If NonAutoFlagNDCRates > -1 Then
                footer1 = footer1 & LeftJustify("Total Non-Auto", 20) & RightJustify(NonAutoFlagRates_index(0) + NonAutoFlagRates_index(1) + NonAutoFlagRates_index(2) + NonAutoFlagRates_index(3) + NonAutoFlagRates_index(4) + NonAutoFlagRates_index(5), 8) & Environment.NewLine
            End If
            footer1 = footer1 & Environment.NewLine

            ' The piece count is the sum of the rate counts. The weight is the Pallet table's
            ' PRESORT_PIECES times the piece weight in pounds, formatted "#.000".
            If palletNumber > 0 Then
                footer1 = footer1 & "Pallet Total Pieces:  " & cnt & "   Pallet Total Weight:  " & Format(totalPieces * OunceToPound((soptions.PieceWeight), 4), "#.000") & " lbs" & Environment.NewLine
            Else
                footer1 = footer1 & "Grand Total Pieces:  " & cnt & "   Grand Total Weight:  " & Format(totalPieces * OunceToPound((soptions.PieceWeight), 4), "#.000") & " lbs" & Environment.NewLine
            End If

            footer1 = footer1 & New String("-"c, linelength) & Environment.NewLine

            GeneratePalletSummary = footer1

        Catch ex As Exception
            ' Failures are reported through GenericError. The empty result makes WriteQualReport
            ' append nothing for the pallet.
            GenericError(Err, Lt("Failed to generate pallet summary"), MessageType.mtFatal, False)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Places newValue into column toColumn of a price-summary row and adds a trailing space.
    ''' Column 0 starts at character 0, column 1 at 29 (28 + space), and column 2 at 54 (29 + 24 +
    ''' space). These widths match the 20+8 and 16+8 entries built by the caller. Example: an empty
    ''' row with toColumn 1 becomes 29 blanks followed by the entry.
    ''' </summary>
    Private Function addToLine(ByRef current As String, ByRef newValue As String, ByRef toColumn As Short) As String
        ' A group without a column gives an empty result, which replaces whatever the row held.
        If toColumn = -1 Then Return ""
        Dim ret As String = current

        ' An empty row is first padded out to the start of the requested column.
        If String.IsNullOrWhiteSpace(ret) Then
            If toColumn = 1 Then
                ret = Space(28) & " "
            End If
            If toColumn = 2 Then
                ret = Space(28) & " " & Space(24) & " "
            End If
        ElseIf toColumn = 2 And Len(ret) < 54 Then
            ' A row with only a column-0 entry (29 characters) is padded to 54 before a column-2
            ' entry, skipping the empty column 1.
            ret = ret & Space(54 - Len(ret))
        End If

        Return ret & newValue & " "
    End Function

    ''' <summary>
    ''' For pallets at level M5DS or M5D, prints one line per ZIP: pieces at 5D/5B, pieces at CR/FB,
    ''' their sum and the 5D/5B share as a percentage. Other rate codes are ignored. Example: a ZIP
    ''' with 30 pieces at 5D and 70 at CR gives a total of 100 and a share of 30%. Every other
    ''' pallet level returns an empty string.
    ''' </summary>
    Private Function GenerateFivePercentSummary(ByRef db As DBOLE, ByRef lastPalletNum As Integer, ByRef lastPalletLevel As String, ByRef periodical As Boolean) As String

        Dim percentLine As String = ""
        Dim rate_count As Integer = 0
        Dim total_above_cr As Integer = 0
        Dim total_count As Integer = 0
        Dim curr_zip As String = ""

        If lastPalletLevel <> "M5DS" And lastPalletLevel <> "M5D" Then
            Return ""
        End If

        ' Grouping includes OEL, so one ZIP and rate can come back in several rows, which the loop
        ' adds together. Ordering by ZIP keeps each ZIP's rows together for the control break.
        Dim sql As String = "SELECT RATE_CODE, ZIP, count(*) as cnt " & "FROM addlist a WHERE a.PALLET=" & lastPalletNum & " " &
        "GROUP BY RATE_CODE, ZIP, OEL " &
        "ORDER BY ZIP"

        Dim cmd As OleDbCommand

        cmd = New OleDbCommand()
        cmd.Connection = db.connection
        cmd.CommandText = sql

        Using rs As OleDbDataReader = cmd.ExecuteReader

            Do While rs.Read

                ' When the ZIP changes, the previous ZIP's line is printed and its counters
                ' cleared. The first row only records its ZIP.
                If Not (curr_zip = FVS(rs, "ZIP")) Then
                    If curr_zip <> "" Then
                        total_above_cr = rate_count + total_count
                        percentLine = percentLine & "[Total Pieces: " & Str(total_above_cr) & "]" &
                        "   [CR/FB Total: " & Str(total_count) & "]" &
                        "   " &
                        "[5DG Total: " & rate_count & "]" &
                        "   " &
                        "Percent: " & SciRound((rate_count / total_above_cr) * 100, 2) & "%" & Environment.NewLine

                    End If
                    curr_zip = FVS(rs, "ZIP")
                    rate_count = 0
                    total_count = 0
                End If


                ' 5D and 5B count as the 5-digit share; CR and FB count toward the rest of the
                ' total.
                If "5D" = FVS(rs, "RATE_CODE") OrElse "5B" = FVS(rs, "RATE_CODE") Then
                    rate_count = rate_count + Integer.Parse(FVS(rs, "cnt"))
                ElseIf "CR" = FVS(rs, "RATE_CODE") Or "FB" = FVS(rs, "RATE_CODE") Then
                    total_count = total_count + Integer.Parse(FVS(rs, "cnt"))
                Else
                    'nothing at this time.
                End If

            Loop

            ' The last ZIP's line is printed after the loop ends.
            total_above_cr = rate_count + total_count
            percentLine = percentLine & "[Total Pieces: " & Str(total_above_cr) & "]" &
                        "   [CR/FB Total: " & Str(total_count) & "]" &
                        "   " &
                        "[5DG Total: " & rate_count & "]" &
                        "   " &
                        "Percent: " & SciRound((rate_count / total_above_cr) * 100, 2) & "%" & Environment.NewLine
        End Using

        Return percentLine
    End Function

    ''' <summary>
    ''' Tell whether to display either for the Pallet or for a tray on the rate
    ''' qualification report if the type is for a PACKAGE (True) of a GROUP/BUNDLE (False)
    ''' It will return the string "INVALID" as well if a mail class is used not recognized.
    ''' </summary>
    ''' <param name="soptions">Various input options from user</param>
    ''' <param name="sortType">Handling of the tray or container: 1 - carrier route, 2 - automation/barcoded, 3 and 4 - nonautomation</param>
    ''' <returns>Either "Group", "Bundle" or "Invalid"</returns>
    Private Function groupOrPackage(ByRef soptions As USSortOptions, ByRef sortType As Short) As String
        ' Decides by mail class, piece type, presort, machinable and co-trayed options, and for
        ' class 102 letters by sortType. Any combination not listed, such as co-trayed class 100
        ' letters or any class 111 job, falls through to "Invalid". Callers compare with "Bundle"
        ' only, so "Invalid" acts like "Group".
        Select Case soptions.MailClass
            Case 100
                ' Class 100 letters and cards: presorted machinable and unpresorted give Group,
                ' presorted non-machinable gives Bundle. A co-trayed job matches no branch and
                ' falls through to "Invalid".
                If soptions.PieceType = "LETTER" Or
                        soptions.PieceType = "CARD" Then
                    If soptions.Presorted And Not soptions.CoTraying And soptions.Machinable Then
                        Return "Group"
                    ElseIf soptions.Presorted And Not soptions.CoTraying And Not soptions.Machinable Then
                        Return "Bundle"
                    ElseIf Not soptions.Presorted And Not soptions.CoTraying Then
                        Return "Group"
                    End If
                ElseIf soptions.PieceType = "FLAT" Then
                    ' Class 100 flats are bundled unless the sort is forced to TRAY.
                    If soptions.ForceSortType = "TRAY" Then
                        Return "Group"
                    ElseIf soptions.CoTraying Then
                        Return "Bundle"
                    ElseIf soptions.Presorted Then
                        Return "Bundle"
                    ElseIf Not soptions.Presorted Then
                        Return "Bundle"
                    End If
                ElseIf soptions.PieceType = "PARCEL" Then
                    Return "Group"
                End If

            Case 101
                If soptions.PieceType = "LETTER" Then
                    If soptions.Presorted Then
                        If soptions.Machinable Then
                            Return "Group"
                        Else
                            Return "Bundle"
                        End If
                    ElseIf Not soptions.Presorted Then
                        Return "Group"
                    End If
                ElseIf soptions.PieceType = "FLAT" Then
                    If soptions.CoTraying Then
                        Return "Bundle"
                    ElseIf soptions.Presorted Then
                        Return "Bundle"
                    ElseIf Not soptions.Presorted Then
                        Return "Bundle"
                    End If
                ElseIf soptions.PieceType = "PARCEL" Then
                    If soptions.Machinable Then
                        Return "Group"
                    Else
                        Return "Bundle"
                    End If
                End If
            Case 102
                If soptions.PieceType = "FLAT" Then
                    If soptions.CoTraying Then
                        Return "Bundle"
                    ElseIf soptions.Presorted Then
                        Return "Bundle"
                    ElseIf Not soptions.Presorted Then
                        Return "Bundle"
                    End If
                ElseIf soptions.PieceType = "LETTER" Then
                    ' Class 102 letters: sortType 4 gives Bundle; every other value, including 0,
                    ' gives Group.
                    If sortType = 4 Then
                        'Non-Machinable
                        Return "Bundle"
                    Else
                        'Machineable
                        Return "Group"
                    End If
                End If
            ' Class 103: parcels are Group, every other piece type is Bundle.
            Case 103
                If soptions.PieceType = "PARCEL" Then
                    Return "Group"
                Else
                    Return "Bundle"
                End If
        End Select

        Return "Invalid"
    End Function

    ''' <summary>
    ''' Create a string that is designed to give a DMM reference based on all the
    ''' especial properties of the job that we are running.  Note that this reference
    ''' table is ever-growing and can be expanded as our operation progresses.
    ''' </summary>
    ''' <param name="soptions"></param>
    ''' <param name="sortType"></param>
    ''' <param name="whichPallet">Number of the pallet, 0 is for the job</param>
    ''' <returns>Text string of the DMM reference with description</returns>
    Private Function getDMMReference(ByRef soptions As USSortOptions, ByRef sortType As Short, ByRef whichPallet As Short) As String
        ' Builds the regulation reference text printed in the page header: a class label followed
        ' by a reference chosen from the class, pallet options, piece type and sort flags. The
        ' sort flags come from the Simple* options in priority order: SimpleCotrayed, then
        ' SimpleAutomation, then machinable, non-machinable or presort. A combination that matches
        ' no branch leaves the reference empty, so only the class label is printed.
        Dim DMMRef As String = ""
        Dim IsPallet As Boolean
        Dim palletFlag1 As Boolean
        Dim sort5Digit As Boolean
        Dim sort3Digit As Boolean
        Dim sortADC As Boolean
        Dim sortNDC As Boolean

        ' Pallets or BundlesOnPallets select the pallet references; PiecesOnPallets alone does
        ' not.
        IsPallet = (soptions.Pallets Or soptions.BundlesOnPallets)

        'Figure out what type of sort it is
        If soptions.SimpleCotrayed Then
            ' Exactly one of the three sort flags is set when one of these options is on.
            ' Otherwise all stay False.
            sort5Digit = True
            sort3Digit = False
            sortADC = False
        ElseIf soptions.SimpleAutomation Then
            sort5Digit = False
            sort3Digit = False
            sortADC = True
        ElseIf (soptions.SimpleMachinable Or soptions.SimpleNonMachinable) Or soptions.SimplePresort Then
            sort5Digit = False
            sort3Digit = True
            sortADC = False
        End If

        ' Letters and cards take the NDC flag from SimpleMachinable and the other flag from
        ' SimpleNonMachinable. Flats take them from FlatDoesntQualifyMachinable. Other piece types
        ' leave both False.
        If soptions.PieceType = "LETTER" Or soptions.PieceType = "CARD" Then
            If soptions.SimpleMachinable Then
                sortNDC = True
                palletFlag1 = False
            ElseIf soptions.SimpleNonMachinable Then
                sortNDC = False
                palletFlag1 = True
            End If
        ElseIf soptions.PieceType = "FLAT" Then
            'Flats don't qualify as machinable
            If soptions.FlatDoesntQualifyMachinable Then
                sortNDC = False
                palletFlag1 = True
            Else
                sortNDC = True
                palletFlag1 = False
            End If
        Else
            'Parcel Logic goes here
        End If

        Select Case soptions.MailClass
            Case 100
                If IsPallet Then
                    If soptions.PieceType = "LETTER" Or
                        soptions.PieceType = "CARD" Or
                        soptions.PieceType = "FLAT" Then

                        DMMRef = Le("705.8.10.1")
                    Else
                        DMMRef = Le("Single Piece")
                    End If
                Else
                    If soptions.PieceType = "LETTER" Or
                        soptions.PieceType = "CARD" Then
                        If sortADC Then
                            DMMRef = Le("235.6")
                        ElseIf sortNDC Then
                            DMMRef = Le("235.5.2")
                        ElseIf palletFlag1 Then
                            DMMRef = Le("235.5.3")
                        End If
                    ElseIf soptions.PieceType = "FLAT" Then
                        'pieceType such that this will be of an NDC sort type
                        If sort5Digit Then
                            DMMRef = Le("705.9.1")
                        ElseIf sort3Digit Then
                            DMMRef = Le("235.7.5")
                        ElseIf sortADC Then
                            If soptions.ForceSortType = "TRAY" Then
                                DMMRef = Le("235.8.6")
                            Else
                                DMMRef = Le("235.8.5")
                            End If

                        End If
                    ElseIf soptions.PieceType = "PARCEL" Then
                        'Parcels
                        DMMRef = Le("285.2.0")
                    Else
                        DMMRef = Le("Unknown Reference")
                    End If
                End If
                Return Le("First Class, DMM ") & DMMRef
            Case 101
                If IsPallet Then
                    ' For class 101 pallets, a level code of 11 or higher takes priority over the
                    ' reallocation and merged options.
                    If whichPallet >= 11 Then
                        DMMRef = Le("705.8.10")
                    ElseIf soptions.PalletReallocationToSCF And Not soptions.SuppressOptional3DGPallet Then
                        DMMRef = Le("705.8.11.3")

                    ElseIf soptions.PalletReallocationToSCF And soptions.SuppressOptional3DGPallet Then
                        DMMRef = Le("705.8.11.4")

                    ElseIf soptions.PalletReallocationToASFBMC Then
                        DMMRef = Le("705.8.13")

                    ElseIf soptions.Merged Then
                        If (soptions.CityState And soptions.FivePercent) Then
                            DMMRef = Le("705.13.2.4")
                        ElseIf (soptions.CityState) Then
                            DMMRef = Le("705.10.2.5")
                        ElseIf (soptions.FivePercent) Then
                            DMMRef = Le("705.12.2.4")

                        End If

                    Else
                        If soptions.PieceType = "LETTER" Or
                                soptions.PieceType = "CARD" Or
                                soptions.PieceType = "FLAT" Then

                            DMMRef = Le("705.8.10.3")
                        Else
                            If soptions.ContentMarketing Then
                                DMMRef = Le("705.8.10.6")
                            Else
                                If soptions.PieceType = "IRREGULARPARCEL" Then
                                    If soptions.BundlesOnPallets Or soptions.PiecesOnPallets Then
                                        DMMRef = Le("705.8.10.8")
                                    Else
                                        DMMRef = Le("705.8.10.3")
                                    End If
                                Else
                                    DMMRef = Le("705.8.10.7")
                                End If
                            End If


                        End If
                    End If
                Else
                    If soptions.PieceType = "LETTER" Or
                        soptions.PieceType = "CARD" Then

                        ' ELOT or WALK sequencing counts here only for sortType 1, and the
                        ' reference then depends on whether PieceWeight is above 3.
                        If (soptions.CarrierRouteSequence = "ELOT" Or soptions.CarrierRouteSequence = "WALK") And sortType = 1 Then

                            If (soptions.PieceWeight > 3) Then
                                DMMRef = Le("245.6.6")
                            Else
                                DMMRef = Le("245.6.7")
                            End If
                        ElseIf sortADC And soptions.AllowOverFlow Then
                            DMMRef = Le("245.7.5")
                        ElseIf sortADC And Not soptions.AllowOverFlow Then
                            DMMRef = Le("245.7.5")
                        ElseIf sort3Digit And sortNDC Then
                            DMMRef = Le("245.5.3")
                        ElseIf sort3Digit And palletFlag1 Then
                            DMMRef = Le("245.5.4")
                        End If
                    ElseIf soptions.PieceType = "FLAT" Then
                        If sortADC Then
                            DMMRef = Le("245.10.4")
                        ElseIf sort3Digit Then
                            DMMRef = Le("245.8.5") 'This refers to Bag Packing Commecially
                        ElseIf soptions.Merged Then
                            DMMRef = Le("705.10.2.4")
                        ElseIf sort5Digit Then
                            DMMRef = Le("705.9.3")
                        ElseIf soptions.CarrierRouteSequence = "ELOT" Then
                            DMMRef = Le("245.9.7")
                        ElseIf soptions.CarrierRouteSequence = "WALK" Then
                            DMMRef = Le("245.9.7")
                        End If
                    ElseIf soptions.PieceType = "IRREGULARPARCEL" Or soptions.PieceType = "PARCEL" Then
                        DMMRef = Le("245.11.3/4")
                    End If
                End If
                Return Le("Marketing Mail, DMM ") & DMMRef
            Case 102
                ' Class 102 pallet references are checked in this order: SCF reallocation (with or
                ' without the optional pallet), ADC reallocation, merged, then the default.
                If IsPallet Then
                    If soptions.PalletReallocationToSCF And Not soptions.SuppressOptional3DGPallet Then
                        DMMRef = Le("705.8.11.3")

                    ElseIf soptions.PalletReallocationToSCF And soptions.SuppressOptional3DGPallet Then
                        DMMRef = Le("705.8.11.4")

                    ElseIf soptions.PalletReallocationToADC Then
                        DMMRef = Le("705.8.12")

                    ElseIf soptions.Merged Then
                        If (soptions.CityState And soptions.FivePercent) Then
                            DMMRef = Le("705.13.1.5")
                        ElseIf (soptions.CityState) Then
                            DMMRef = Le("705.10.1.5")
                        ElseIf (soptions.FivePercent) Then
                            DMMRef = Le("705.12.1.5")
                        Else
                            DMMRef = Le("705.8.10.2")

                        End If
                    Else
                        DMMRef = Le("705.8.10.2")

                    End If
                Else
                    If soptions.PieceType = "LETTER" Then
                        If soptions.CarrierRouteSequence = "ELOT" Then
                            DMMRef = Le("207.23.3")
                        ElseIf soptions.CarrierRouteSequence = "WALK" Then
                            DMMRef = Le("207.23.3")
                        ElseIf sortADC Then
                            DMMRef = Le("207.24")
                        ElseIf sort3Digit Then
                            DMMRef = Le("207.22.5")

                        End If
                    ElseIf soptions.PieceType = "FLAT" Then
                        ' Class 102 flats use one set of references when the sort is forced to
                        ' TRAY and another otherwise.
                        If soptions.ForceSortType = "TRAY" Then
                            If sort5Digit Then
                                DMMRef = Le("705.9.2")
                            ElseIf sortADC Then
                                DMMRef = Le("207.25.4")
                            ElseIf sort3Digit Then
                                DMMRef = Le("207.22.7")

                            End If
                        Else
                            If soptions.Merged Then
                                DMMRef = Le("705.10.1.4")
                            ElseIf soptions.CarrierRouteSequence = "ELOT" Then
                                DMMRef = Le("207.23.4")
                            ElseIf soptions.CarrierRouteSequence = "WALK" Then
                                DMMRef = Le("207.23.4")
                            ElseIf sort5Digit Then
                                DMMRef = Le("705.9.2")
                            ElseIf sortADC Then
                                DMMRef = Le("207.25.3")
                            ElseIf sort3Digit Then
                                DMMRef = Le("207.22.6")

                            End If
                        End If
                    Else
                        'It is likely that no reference works for this...
                    End If
                End If


                Return Le("Periodicals, DMM ") & DMMRef
            Case 103
                If IsPallet Then

                    If soptions.PieceType = "FLAT" Then
                        DMMRef = Le("705.8.10.4")
                    ElseIf soptions.PieceType = "PARCEL" Then
                        DMMRef = Le("705.8.10.6")
                    ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                        DMMRef = Le("705.8.10.5")

                    End If
                Else
                    If soptions.PieceType = "FLAT" Then
                        If sort5Digit Then
                            DMMRef = Le("705.9.1")
                        ElseIf sort3Digit Then
                            DMMRef = Le("265.5.5")
                        ElseIf sortADC Then
                            DMMRef = Le("265.7.4")

                        End If
                    ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                        ' Class 103 irregular parcels choose their reference by whether
                        ' PieceWeight is under 160.
                        If soptions.PieceWeight < 160.0 Then
                            DMMRef = Le("265.8.2.4")
                        Else
                            DMMRef = Le("265.8.3.3")

                        End If
                    ElseIf soptions.PieceType = "PARCEL" Then
                        DMMRef = Le("265.4.2")
                    Else
                        DMMRef = Le("Unknown Reference")

                    End If
                End If

                Return Le("Bound Printed Matter, DMM ") & DMMRef
            ' A mail class other than 100 to 103 gets an unknown-reference text.
            Case Else
                Return Le("Unknown DMM Reference")
        End Select

    End Function

    ''' <summary>
    ''' Pads inValue to lengthOfOutput characters so that the first occurrence of charsToMatch falls
    ''' at 1-based column position. Example: "12-3" with "-", position 6 and length 11 gives "
    ''' 12-3    ". Values that cannot be lined up fall back to right or left alignment.
    ''' </summary>
    Public Function LineUpOnCharacter(ByVal inValue As String, ByVal charsToMatch As String, ByVal position As Short, ByVal lengthOfOutput As Short) As String
        ' Input as long as the output, or longer, gives an empty string.
        If Len(inValue) >= lengthOfOutput Then Return ""

        Dim findC As Short
        ' InStr returns the 1-based position of the first match, or 0 when there is none.
        findC = CShort(InStr(inValue, charsToMatch))

        ' No match: values up to position characters long are right-aligned to end at position and
        ' padded after it. Longer values are right-aligned across the whole width.
        If findC = 0 Then
            If Len(inValue) > position Then
                LineUpOnCharacter = RightJustify(inValue, lengthOfOutput)
            Else
                LineUpOnCharacter = RightJustify(inValue, position) &
                                Space(CShort(lengthOfOutput - position))
            End If
        ElseIf findC > position Then
            ' The match is already past the target column, so the value is left-aligned and
            ' padded.
            LineUpOnCharacter = inValue & Space(lengthOfOutput - Len(inValue))
        ElseIf Len(inValue) - findC + position > lengthOfOutput Then
            ' Shifting the match to the target column would push the value past lengthOfOutput, so
            ' it is right-aligned instead. Example: "1234-56789" with position 6 and length 11
            ' needs 10-5+6 = 11, which fits; one more character would not.
            LineUpOnCharacter = RightJustify(inValue, lengthOfOutput)
        Else
            ' Adds position − findC leading blanks, then pads the rest to the full width.
            LineUpOnCharacter = Space(CShort(position - findC)) &
                            inValue & Space(lengthOfOutput - Len(inValue) - CShort(position - findC))
        End If
    End Function
End Module
