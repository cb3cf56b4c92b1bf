''' <summary>
''' Builds plain-text manifest reports from the database and stores each finished page as a row in a
''' destination table named by the caller. CreateManifestReport collects the rate codes present in
''' the address list and puts them in a fixed display order. It then passes them to
''' GenerateManifestReport, which walks the joined qualification rows and formats one fixed-width
''' line per row. WriteManifestToTable appends each line, breaks pages at the module-level line
''' limit and inserts full pages. DisplayManifestHeader and GenerateManifestPageFooter supply the
''' text that opens and closes each page. CreateManifestReportSummary separately groups pieces by
''' rounded weight and rate, appends CreateManifestPriceSummary's per-rate totals, and inserts the
''' whole summary as one row.
''' </summary>
Module modReportManifest

    ''' <summary>
    ''' Line limit per page. GenerateManifestReport sets it to 70 before any line is written, and
    ''' WriteManifestToTable reads it, so it must be set before that method is called.
    ''' </summary>
    Dim pagebreakcount As Short

    ''' <summary>
    ''' Builds the detail manifest and returns an empty string in every case. A failure is reported
    ''' only through the message box shown when GenerateManifestReport returns False.
    ''' </summary>
    Public Function CreateManifestReport(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef desttable As String) As String

        Dim sql As String

        'pull a distinct list of rates used in the report
        Dim orderedRatesList As New List(Of String)
        Dim unorderedRateList As New List(Of String)

        ' Mail classes 102 and 103 read codes alone, in descending order; other classes also
        ' select price and order by it. Either way, the list is rebuilt below in a fixed order, so
        ' this ORDER BY does not decide the report's column order.
        If soptions.MailClass = 102 Or soptions.MailClass = 103 Then
            sql = "SELECT DISTINCT [rate_code] FROM [Addlist] where [rate_Code] <> '' ORDER BY [rate_code] DESC"
        Else
            sql = "SELECT DISTINCT [rate_code], [price] FROM [Addlist] where [rate_Code] <> ''  " & _
                  " order by [price]"
        End If

        Using rsRate As New OleDb.OleDbCommand(sql, db.connection)
            Using rdr As OleDb.OleDbDataReader = rsRate.ExecuteReader

                Do While rdr.Read
                    unorderedRateList.Add(FVS(rdr, "Rate_Code"))
                Loop

            End Using
        End Using

        ' Copies the codes into a fixed column order, keeping only codes found in the data. For
        ' example, if the data has {"5D", "WSH", "XYZ"}, the result is {"WSH", "5D"}. A code
        ' missing from this sequence gets no column at all.
        If unorderedRateList.Contains("WSH") Then orderedRatesList.Add("WSH")
        If unorderedRateList.Contains("WSS") Then orderedRatesList.Add("WSS")
        If unorderedRateList.Contains("LOT") Then orderedRatesList.Add("LOT")
        If unorderedRateList.Contains("WS") Then orderedRatesList.Add("WS")
        If unorderedRateList.Contains("HD") Then orderedRatesList.Add("HD")
        If unorderedRateList.Contains("CR") Then orderedRatesList.Add("CR")
        If unorderedRateList.Contains("5B") Then orderedRatesList.Add("5B")
        If unorderedRateList.Contains("3B") Then orderedRatesList.Add("3B")
        If unorderedRateList.Contains("AB") Then orderedRatesList.Add("AB")
        If unorderedRateList.Contains("MB") Then orderedRatesList.Add("MB")
        If unorderedRateList.Contains("BB") Then orderedRatesList.Add("BB")
        If unorderedRateList.Contains("5D") Then orderedRatesList.Add("5D")
        If unorderedRateList.Contains("3D") Then orderedRatesList.Add("3D")
        If unorderedRateList.Contains("AD") Then orderedRatesList.Add("AD")
        If unorderedRateList.Contains("MD") Then orderedRatesList.Add("MD")
        If unorderedRateList.Contains("BS") Then orderedRatesList.Add("BS")
        If unorderedRateList.Contains("PRESORT") Then orderedRatesList.Add("PRESORT")
        If unorderedRateList.Contains("SP") Then orderedRatesList.Add("SP")
        If unorderedRateList.Contains("SCF") Then orderedRatesList.Add("SCF")
        If unorderedRateList.Contains("NDC") Then orderedRatesList.Add("NDC")
        If unorderedRateList.Contains("MNDC") Then orderedRatesList.Add("MNDC")

        If GenerateManifestReport(db, soptions, desttable, orderedRatesList) = False Then
            MsgBox("Problem creating Manifest Report for printing", MsgBoxStyle.OkOnly, "iAddress™")
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Reads QUAL_REPORT_BODY rows in container order and builds one report line per row. Each line
    ''' is written one row late, so it can be completed once the next row is known. A new page and
    ''' footer start at every container change and every 70 lines. Returns False when the query
    ''' yields no rows or any step throws.
    ''' </summary>
    Private Function GenerateManifestReport(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef desttable As String, ByRef rates As List(Of String)) As Boolean
        'THIS FUNCITON IS NOT SMART ENOUGH TO DIETECT AND FIX DATA ISSUES !!!!!!!!!!!
        '   should have been run through "update all metrics" to ensure the
        '   data is "database" correct.
        Dim sql As String
        Dim trayDest As String
        Dim ratesHeading As String = String.Empty
        Dim currentHeader As String = String.Empty
        Dim pageheader As String
        Dim tsize As String
        Dim lastPiece As String = String.Empty
        Dim pageLines As Short
        Dim pageNum As Short = 1
        Dim sortError As Short = 1
        Dim lastTrayKey As String = String.Empty
        Dim rowPending As Boolean = False
        Dim bundleCount As Integer = 0
        Dim pageBundleCount As Integer
        Dim bunNumInt As Integer
        Dim rateTotals As Integer = 0
        Dim pageRateTotals As Integer
        Dim ratesTotals() As Integer
        Dim subtotalpriceSum As Double
        Dim grouppriceSum As Double = 0
        Dim bBundleNumDisplayed As Boolean
        Dim bundleSortDone As Boolean
        Dim bOversizedTray As Boolean
        Dim trayNumDone As Boolean
        Dim destOverflowRateSizeLevel As String
        Dim currentBundleNotation As String
        Dim bunDest As String
        Dim reducedoverflow As String
        Dim overflowColumn As String
        Dim bunType As String
        Dim pieceDest As String
        Dim bundleInfo As String = String.Empty
        Dim trayInfo As String = String.Empty
        ' Must be set before the first WriteManifestToTable call, which compares the page's line
        ' count against it.
        pagebreakcount = 70

        ''''''''''''''''''''''''''
        ReDim ratesTotals(rates.Count)
        Dim bundleNotation As String
        Dim tInfo As String
        Dim ratesInOrder As String()
        ' One six-character text cell per rate column for the current line. A Nothing entry means
        ' the cell has not been filled yet.
        ReDim ratesInOrder(rates.Count)
        Dim containerSortNumber As Short
        Dim crttyp As Short
        'build rates heading
        For n As Integer = 0 To rates.Count - 1
            ratesHeading &= IIf(rates(n) = "PRESORT", "  PRE", RightJustify(Left(rates(n), 5), 5)) & Space(1)
            ratesTotals(n) = 0
        Next

        ''''''''''''''''''''''''''

        Try

            ' The LEFT JOIN keeps body rows that have no matching TRAY row; their tray level
            ' columns come back null. The ORDER BY keeps rows for the same pallet sort number
            ' together. The loop relies on this, because it ends a page whenever
            ' ContainerSortNumber changes between consecutive rows.
            sql = "SELECT q.*, s.[sortType], '1' AS pLevel, '1' AS pDest, t.[TRAY_LEVEL_CODE], t.[TRAY_LEVEL] " & _
                  "FROM (([QUAL_REPORT_BODY] AS q INNER JOIN [Pallet] AS p ON q.[PALLET_ID] = p.[Pallet_ID]) " & _
                  "INNER JOIN [SUBSORTDETAILS] AS s ON q.[ContainerSortNumber] = s.[sortNumber]) " & _
                  "LEFT JOIN [TRAY] AS t ON (q.[ContainerSortNumber] = t.[sortNumber]) AND (q.[TRAY_NUM] = t.[TRAY_NUM]) AND (q.[PALLET_ID] = t.[Pallet_ID]) " & _
                  "ORDER BY p.[Pallet_Level_Code], p.[sortNumber], p.[Pallet_Dest], q.[ORDER_REPORT], q.[AUTO_ID]"

            Using rsBodyQualified As New OleDb.OleDbCommand(sql, db.connection)
                Using rdr As OleDb.OleDbDataReader = rsBodyQualified.ExecuteReader

                    ' The first Read doubles as the empty check. When it fails, no page is
                    ' inserted and the caller shows its error message.
                    If rdr.Read = False Then
                        'this actually means there were no records in the qualification body table to prepare the ps REPORT
                        GenerateManifestReport = False
                        Exit Function
                    End If

                    '----------------------------------------
                    ' Process the Manifest
                    '----------------------------------------
                    pageheader = DisplayManifestHeader(soptions, rates)

                    ' sortError records the last step reached, and the Catch block shows it with
                    ' the error text.
                    sortError = 3

                    ' Process each record
                    sortError = 4
                    pageLines = 0
                    pageBundleCount = 0
                    pageRateTotals = 0
                    currentHeader = pageheader

                    '''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''

                    Dim tempstr As String
                    ' Primes the loop state from the first row. Several of these are reassigned on
                    ' every pass anyway.
                    reducedoverflow = FVS(rdr, "BunType")
                    bunDest = FVS(rdr, "bundle_dest")
                    overflowColumn = FVS(rdr, "reducedOverflow")
                    bunNumInt = FVI(rdr, "BundleNum")
                    bundleNotation = FVS(rdr, "PIECE_FIRST_ID") & "-"
                    subtotalpriceSum = 0
                    bundleSortDone = False

                    ' Each pass handles the row the reader currently sits on. At the bottom, the
                    ' loop reads ahead to decide whether the container ended or the data ran out.
                    Do While True 'we loop out at the bottom
                        'next comes a loop for getting all items in a tray until the tray number changes, this would be the primary loop

                        'get all the data that controls the flow and formatting the report
                        overflowColumn = FVS(rdr, "reducedOverflow")

                        trayNumDone = False

                        sortError = 5

                        'get all this information
                        tsize = FVS(rdr, "TRAY_SIZE")
                        tInfo = FVS(rdr, "t.TRAY_LEVEL")

                        containerSortNumber = FVShort(rdr, "ContainerSortNumber")
                        crttyp = FVShort(rdr, "sortType")

                        trayDest = ""

                        ' Picks the destination shown for the row. The piece destination is used
                        ' when the row is not a reduced overflow and has one; otherwise the bundle
                        ' destination; otherwise the tray destination, with the tray level
                        ' standing in for the bundle type.
                        If overflowColumn = "N" And Not String.IsNullOrWhiteSpace(FVS(rdr, "piece_Dest")) Then
                            pieceDest = FVS(rdr, "piece_Dest")
                            bunType = FVS(rdr, "bunType")
                        Else
                            If Not String.IsNullOrWhiteSpace(FVS(rdr, "bundle_dest")) Then
                                pieceDest = FVS(rdr, "bundle_dest")
                                bunType = FVS(rdr, "bunType")
                            Else
                                pieceDest = FVS(rdr, "tray_dest")
                                bunType = tInfo
                            End If
                        End If

                        reducedoverflow = bunType
                        currentBundleNotation = ""
                        ' Completes the previous row's piece range before that row is written. For
                        ' example, first id "1001" plus last id "1050" gives "1001-1050".
                        bundleNotation = bundleNotation & lastPiece

                        ' No row is pending when this is the first row, or when the previous row
                        ' was already written at a container break, and writing it here would
                        ' print it twice.
                        If rowPending Then
                            ' Writes the row built on the previous pass, which is now complete.
                            ' The current row is built into the same variables below and stays
                            ' pending until the next pass, the container break or the final write
                            ' after the loop.
                            Call WriteManifestToTable(db, soptions, desttable, pageNum, pageLines, currentHeader, ratesInOrder, trayInfo, bundleInfo, bundleNotation, rates, ratesTotals, subtotalpriceSum, grouppriceSum)
                        End If
                        rowPending = True


                        'this is the header part of the data block
                        trayInfo = Space(22)
                        ' Blank defaults of 22 and 15 characters keep the columns aligned on rows
                        ' that continue the same tray or bundle.
                        bundleInfo = Space(15)

                        'this is the piece info part of the data block.
                        bundleNotation = FVS(rdr, "PIECE_FIRST_ID") & "-"

                        'this is the info part of the data block
                        subtotalpriceSum = 0

                        ' subtotalpriceSum was just reset, so it holds only this row's PRICE_SUM
                        ' and is printed as the row's batch postage. grouppriceSum is never reset,
                        ' so it gives the running cumulative column. For example, rows priced 1.20
                        ' and 0.80 print cumulative values 1.200 and 2.000.
                        subtotalpriceSum = subtotalpriceSum + FVD(rdr, "PRICE_SUM")
                        grouppriceSum = grouppriceSum + FVD(rdr, "PRICE_SUM")

                        'counter info part of data block.
                        ' The key starts empty, so the first row always opens a tray.
                        Dim trayKey As String = containerSortNumber & "|" & FVS(rdr, "Pallet_ID") & "|" & FVI(rdr, "tray_num")
                        ' A tray is identified by sort number, pallet and tray number together, so
                        ' the same tray number on another pallet still counts as a new tray. Only
                        ' the first row of a tray fills trayInfo; later rows keep the blank
                        ' 22-character default.
                        If lastTrayKey <> trayKey Then
                            lastTrayKey = trayKey
                            trayNumDone = True

                            ' Resetting bundleCount makes the first bundle of a new tray print its
                            ' number, even when it matches the last bundle number of the previous
                            ' tray.
                            bundleCount = 0
                            rateTotals = 0

                            trayInfo = LeftJustify(FVS(rdr, "Pallet_ID") & "-" & FVS(rdr, "Tray_Num"), 6)

                            ' Only container type code "12" adds the five-character tray size
                            ' field, so trayInfo is wider in that case than the 17 characters it
                            ' has otherwise.
                            If soptions.USContainerTypeCode = "12" Then
                                'TRAY_SIZE

                                trayInfo = trayInfo & Space(1) & LeftJustify(tsize, 4)

                                ' InStr returns the 1-based position of "S", or 0 when it is
                                ' absent, so any level containing an S sets the flag.
                                If InStr(tInfo, "S") Then bOversizedTray = True Else bOversizedTray = False

                            End If

                            trayInfo = trayInfo & LeftJustify(tInfo, 5) & LeftJustify(FVS(rdr, "tray_dest"), 6)

                            bunDest = currentBundleNotation & FVS(rdr, "piece_dest")

                            If bunDest = currentBundleNotation Then bunDest = currentBundleNotation & FVS(rdr, "bundle_dest")

                            bunNumInt = FVI(rdr, "BundleNum")
                        End If
                        '''''''''''''''''''''''''''''''''''''
                        '''''''''''''''''''''''''''''''''''''

                        sortError = 6
                        'destOverflowRateSizeLevel is compiled for screen and report display of common information.

                        destOverflowRateSizeLevel = String.Empty

                        ' Len returns 0 for an empty destination, which leaves the field empty.
                        ' currentBundleNotation was set to "" above, so the prefix letter starts
                        ' the field.
                        If Len(pieceDest) Then
                            ' The prefix letter depends on the bundle type. For example, type
                            ' "ADC" with destination "123" gives "A123", and a type not listed
                            ' here gives just "123".
                            If (bunType = "5DGS" Or bunType = "3DGS" Or bunType = "M5DS" Or bunType = "CR5S") Then
                                destOverflowRateSizeLevel = currentBundleNotation & "S" & pieceDest

                            ElseIf bunType = "ADC" Or bunType = "AADC" Then
                                destOverflowRateSizeLevel = currentBundleNotation & "A" & pieceDest

                            ElseIf bunType = "MADC" Or bunType = "MAADC" Or bunType = "MAAD" Then
                                destOverflowRateSizeLevel = currentBundleNotation & "M" & pieceDest

                            ElseIf bunType = "OMX" Then
                                destOverflowRateSizeLevel = currentBundleNotation & "O" & pieceDest

                            Else
                                destOverflowRateSizeLevel = currentBundleNotation & pieceDest
                            End If
                        End If

                        ' Rows flagged as reduced overflow are marked with a trailing asterisk, so
                        ' "A123" becomes "A123*".
                        If "Y" = FVS(rdr, "ReducedOverflow") Then destOverflowRateSizeLevel = destOverflowRateSizeLevel & "*"


                        ' A row whose bundle number is blank shows its bundle type in place of a
                        ' number.
                        If Not String.IsNullOrWhiteSpace(FVS(rdr, "bundleNum")) Then
                            Dim bundleNum As Integer = FVI(rdr, "bundleNum")
                            tempstr = bundleNum.ToString
                            ' Only the first row of a bundle shows the number. A later row of the
                            ' same bundle still sees the 15 blanks set above, so it takes the
                            ' branch below that shows the destination without the number.
                            If bundleCount <> bundleNum Then
                                bundleInfo = RightJustify(tempstr, 6) & Space(1) & LeftJustify(destOverflowRateSizeLevel, 8)
                                bBundleNumDisplayed = False
                                bundleCount = bundleNum
                            ElseIf String.IsNullOrWhiteSpace(bundleInfo) Then
                                bundleInfo = Space(7) & LeftJustify(destOverflowRateSizeLevel, 8)
                            End If
                        Else
                            bundleInfo = LeftJustify(bunType, 7) & LeftJustify(destOverflowRateSizeLevel, 8)
                        End If


                        ' For each rate column, a zero value leaves the cell blank (six spaces) if
                        ' it is still empty. A non-zero value goes into the cell, into this tray's
                        ' rateTotals and into ratesTotals, which feeds the page footer.
                        For r As Integer = 0 To rates.Count - 1
                            If Not String.IsNullOrWhiteSpace(rates(r)) = True Then
                                If 0.0 = FVD(rdr, rates(r)) Then

                                    If String.IsNullOrEmpty(ratesInOrder(r)) Then
                                        ratesInOrder(r) = Space(6)
                                    End If

                                Else
                                    rateTotals = rateTotals + FVI(rdr, rates(r))

                                    If String.IsNullOrEmpty(ratesInOrder(r)) Then
                                        ratesInOrder(r) = RightJustify(FVS(rdr, rates(r)), 6)
                                    Else
                                        ' When the cell already holds a number, the new value is
                                        ' added to it numerically and re-justified. For example, a
                                        ' cell showing "     3" plus a value of 2 becomes "
                                        ' 5".
                                        ratesInOrder(r) = RightJustify(GetAnyNumber(ratesInOrder(r)) + FVS(rdr, rates(r)), 6)
                                    End If

                                    ratesTotals(r) += FVI(rdr, rates(r))
                                End If
                            End If
                        Next

                        sortError = 9

                        ' Saved before the reader moves on, because it closes this row's piece
                        ' range when the row is written.
                        lastPiece = FVS(rdr, "PIECE_LAST_ID")

                        ' Reading ahead here lets the code see the next row's container while the
                        ' current row is still pending. When Read returns False, the data is
                        ' exhausted.
                        If rdr.Read Then
                            'the next record is in another container, so this is the end of this container
                            If containerSortNumber <> FVI(rdr, "ContainerSortNumber") Then
                                ' Container break. The current row is completed and written now,
                                ' then the page is closed with the totals for this container and
                                ' inserted. The page state is reset so the next container starts
                                ' on a fresh page.
                                bundleNotation = bundleNotation & lastPiece
                                Call WriteManifestToTable(db, soptions, desttable, pageNum, pageLines, currentHeader, ratesInOrder, trayInfo, bundleInfo, bundleNotation, rates, ratesTotals, subtotalpriceSum, grouppriceSum)
                                currentHeader = currentHeader & GenerateManifestPageFooter(ratesTotals)

                                'store the report page in the database
                                Using rsSortReportInsert As New OleDb.OleDbCommand("INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)", db.connection)

                                    ' OleDb matches parameters by position, not by name, so these
                                    ' two must be added in the same order as the placeholders in
                                    ' the INSERT.
                                    rsSortReportInsert.Parameters.AddWithValue("@data", currentHeader)
                                    rsSortReportInsert.Parameters.AddWithValue("@PortraitOrLandscape", VB6Printing.vbPRORPortrait)
                                    rsSortReportInsert.ExecuteNonQuery()

                                End Using

                                pageLines = 0
                                pageNum = pageNum + 1

                                'reset for the new page
                                currentHeader = DisplayManifestHeader(soptions, rates)

                                trayInfo = String.Empty
                                bundleInfo = String.Empty

                                bundleNotation = FVS(rdr, "PIECE_FIRST_ID") & "-"
                                subtotalpriceSum = 0

                                ' The row was just written, so clearing the flag stops the next
                                ' pass from writing it a second time.
                                rowPending = False
                                pageBundleCount = 0
                                pageRateTotals = 0
                                ' Zeroes the footer totals and empties the rate cells, so the next
                                ' container's page starts its counts from nothing.
                                ReDim ratesTotals(rates.Count)
                                ratesInOrder = New String(rates.Count) {}
                            End If
                        Else
                            bundleNotation = bundleNotation & lastPiece
                            Exit Do
                        End If
                    Loop

                    ' Writes the last row, which was still pending when the read-ahead found no
                    ' more data.
                    WriteManifestToTable(db, soptions, desttable, pageNum, pageLines, currentHeader, ratesInOrder, trayInfo, bundleInfo, bundleNotation, rates, ratesTotals, subtotalpriceSum, grouppriceSum)

                End Using

            End Using

            ' Closes and stores the final page. This runs only after the readers are disposed, and
            ' the insert uses the same connection.
            currentHeader = currentHeader & GenerateManifestPageFooter(ratesTotals)

            'store the report page in the database
            Using rsSortReportInsert As New OleDb.OleDbCommand("INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)", db.connection)

                rsSortReportInsert.Parameters.AddWithValue("@data", currentHeader)
                rsSortReportInsert.Parameters.AddWithValue("@PortraitOrLandscape", VB6Printing.vbPRORPortrait)
                rsSortReportInsert.ExecuteNonQuery()

            End Using

            GenerateManifestReport = True

        Catch ex As Exception
            ' Err.Number and Err.Description reflect the caught exception. sortError shows how far
            ' processing had got.
            MsgBox("IAUS:201" & Environment.NewLine & Err.Number & ":" & Err.Description & Environment.NewLine & sortError, MsgBoxStyle.OkOnly, "iAddress™")
            GenerateManifestReport = False
        End Try


    End Function


    ''' <summary>
    ''' Builds the page heading: three title lines, four rows of three 40-character columns with
    ''' permit holder, origin, mailing date and software details, then two column-title lines. The
    ''' spacing of the first title line includes the width of the rate string, so "Batch" and
    ''' "Cumulative" stay over their columns however many rates there are.
    ''' </summary>
    Private Function DisplayManifestHeader(ByRef soptions As USSortOptions, ByVal rates As List(Of String)) As String

        Dim rateString As String = String.Empty

        For Each rateCode In rates
            ' Each rate code gets a six-character title, the same width as the rate cells that
            ' WriteManifestToTable prints.
            rateString = rateString + RightJustify(rateCode, 6)
        Next

        Dim permitCustNameString As String = soptions.PermitHolder.CustomerName

        Dim permitCustAddress As String = soptions.PermitHolder.Address
        Dim permitCustCityStateZip As String = soptions.PermitHolder.City & Space(1) & soptions.PermitHolder.ProvState & Space(2) & soptions.PermitHolder.PCZip

        Dim pstageSaving As String = String.Empty

        Dim head As String = "Floating Batch Manifest" & Environment.NewLine + _
                             "First-Class Mail " & IIf(soptions.SimpleAutomation, "(Automation)", String.Empty) & Environment.NewLine + _
                             "Presorted Letters/Cards" & Environment.NewLine

        ' The mailing date is fixed to month/day/four-digit year, for example 03/07/2024.
        Dim presort_date As String = soptions.MailingDate.ToString("MM/dd/yyyy")

        head = head & LeftJustify(permitCustNameString, 40) & LeftJustify(soptions.OrigCity & Space(1) & soptions.OrigState & Space(2) & soptions.OrigZip, 40) & LeftJustify(presort_date, 40) & Environment.NewLine
        head = head & LeftJustify(permitCustAddress, 40) & LeftJustify(String.Empty, 40) & LeftJustify("FIRST CLASS", 40) & Environment.NewLine
        head = head & LeftJustify(permitCustCityStateZip, 40) & LeftJustify(soptions.PermitHolder.USPermit.PermitNumber, 40) & LeftJustify("LTRS DMM 235.6", 40) & Environment.NewLine
        head = head & LeftJustify(pstageSaving, 40) & LeftJustify("Software Ver: " & soptions.SoftwareName & Space(1) & soptions.SoftwareVersion, 40) & LeftJustify("Manifest Sequence: " & soptions.ManifestSequence, 40) & Environment.NewLine

        head = head & Environment.NewLine
        head = head & Space(14) & "Tray" & Space(9) & "Group" & Space(20) & Space(Len(rateString)) & Space(5) & "Batch" & Space(2) & "Cumulative" & Environment.NewLine
        Dim head2 As String = "Tray" & Space(2) & "Size" & Space(1) & "Level" & Space(1) & "Dest" & Space(2) & "Number" & Space(2) & _
                              "Dest" & Space(4) & "Piece ID #" & Space(3) & rateString & Space(4) & "Postage" & Space(3) & "Postage" & Space(1) & Environment.NewLine

        head = head & head2

        Return head

    End Function

    ''' <summary>
    ''' Appends one formatted line to the page text in repStr and counts it. When the count reaches
    ''' pagebreakcount, it adds a footer, inserts the page and starts a fresh header. pageNum,
    ''' lineCount and repStr are ByRef, so the caller's page state follows these changes.
    ''' </summary>
    Private Sub WriteManifestToTable(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByVal desttable As String, ByRef pageNum As Short, ByRef lineCount As Short, ByRef repStr As String, _
                                     ByVal rates() As String, ByVal line_palletTrayInfo As String, ByVal line_bundleInfo As String, ByVal line_PieceInfo As String, _
                                     ByRef rateCodes As List(Of String), ByRef pageCount() As Integer, _
                                     ByRef priceSum As Double, ByRef priceCuml As Double)

        Dim line As String
        Dim i As Integer

        ' The piece range is aligned on its hyphen within a 15-character field, so ranges of
        ' different lengths line up.
        line = line_palletTrayInfo & line_bundleInfo & LineUpOnCharacter(line_PieceInfo, "-", 8, 15)

        ' rates holds rates.Count + 1 slots, so stopping at UBound - 1 prints exactly one cell per
        ' rate code.
        For i = 0 To UBound(rates) - 1
            line = line & RightJustify(rates(i), 6)
        Next

        ' Format "#.00" drops a leading zero, so 0.5 prints as ".50" and 1.5 as "1.50". The
        ' cumulative column uses three decimals.
        line = line & RightJustify(Format(priceSum, "#.00"), 11) & RightJustify(Format(priceCuml, "#.000"), 11) & Environment.NewLine

        lineCount = lineCount + 1
        repStr = repStr & line

        If (lineCount >= pagebreakcount) Then
            ' A footer at a page break shows the totals built up so far for the current container.
            ' The totals array is reset only at a container break, so a container spread over
            ' several pages shows running totals.
            repStr = repStr & GenerateManifestPageFooter(pageCount)

            'store the report page in the database
            Using rsSortReportInsert As New OleDb.OleDbCommand("INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)", db.connection)
                rsSortReportInsert.Parameters.AddWithValue("@data", repStr)
                rsSortReportInsert.Parameters.AddWithValue("@PortraitOrLandscape", VB6Printing.vbPRORPortrait)

                rsSortReportInsert.ExecuteNonQuery()
            End Using

            lineCount = 0
            pageNum = pageNum + 1

            repStr = DisplayManifestHeader(soptions, rateCodes)
        End If

    End Sub

    ''' <summary>
    ''' Builds a totals line from six-character cells, stopping at UBound - 1 to skip the extra
    ''' trailing slot. For three rates the array is 0..3, and cells 0..2 are printed. The 25 spaces
    ''' plus the 27-character label put the first total at column 52.
    ''' </summary>
    Private Function GenerateManifestPageFooter(ByRef ratesTotals() As Integer) As String
        GenerateManifestPageFooter = String.Empty

        For r As Integer = 0 To UBound(ratesTotals) - 1
            GenerateManifestPageFooter = GenerateManifestPageFooter & RightJustify(CStr(ratesTotals(r)), 6)
        Next

        GenerateManifestPageFooter = Space(25) & LeftJustify("Totals: ", 27) & GenerateManifestPageFooter & Environment.NewLine

    End Function


    '****************************************************************************************
    ' Function : CreateManifestReportSummary
    '
    ' Purpose  : Create the manifest summary report by weight and price
    ' Returns  : string - blank if no errors, otherwise has error message
    '*********************************************************************************'

    Public Function CreateManifestReportSummary(ByRef db As DBOLE, ByRef desttable As String) As String
        Dim sql As String
        Dim totalPieces As Integer = 0
        Dim roundedWeightStart As Short = 0
        Dim AllWeightTotal As Double = 0
        Dim AllPostageTotal As Double = 0
        Dim SubTotalpounds As Double = 0
        Dim SubTotalPostage As Double = 0
        Dim roundedWeight As String = "0"
        Dim target As String = ""

        Try

            ' The inner query rounds ounces up to a whole number. In Access, a True comparison
            ' equals -1, so subtracting it adds one whenever there is a fractional part: 3.2 oz
            ' gives 3 - (-1) = 4, while 3.0 stays 3. Only rows with a list order are counted.
            ' Pounds are ounces divided by 16, and postage is piece price times piece count.
            sql = "SELECT [roundedWeight], [rate_code], [piece_price], count(*) as pieces, sum([us_weight_oz])/16 as " & _
                  "pounds, [piece_price]*[pieces] as postage FROM (select (int([us_weight_oz]/1) - " & _
                  "([us_weight_oz]/1-Int([us_weight_oz]/1)>0)*1) as roundedWeight, [us_weight_oz], [rate_code], " & _
                  "[piece_price], [pound_price] from [addlist] where Not [listorder] Is null) AS a " & _
                  "GROUP BY [roundedWeight], [rate_code], [piece_price], [pound_price] ORDER BY [roundedWeight]"

            Using rsBodyOLE As New OleDb.OleDbCommand(sql, db.connection)
                Using rdrSize As OleDb.OleDbDataReader = rsBodyOLE.ExecuteReader
                    target = target & "Manifest Summary Report" & Environment.NewLine & Environment.NewLine

                    'loops through each weight group and rate, and writes the line
                    Do While rdrSize.Read()
                        ' The grouping key is compared as text, starting at "0". A subtotal is
                        ' printed only once a previous group exists, and then a new "Letters Not
                        ' over" heading starts the next weight.
                        If roundedWeight <> FVS(rdrSize, "roundedWeight") Then
                            If roundedWeight <> "0" Then
                                'write the total line
                                target = target & "TOTAL   " & RightJustify(roundedWeightStart, 22) & RightJustify(Format(SubTotalpounds, "#.0000"), 19) & RightJustify(Format(SubTotalPostage, "#.0000"), 13) & Environment.NewLine & Environment.NewLine

                            End If

                            roundedWeight = FVS(rdrSize, "roundedWeight")
                            ' Weight group 4 is labelled "3.5 oz"; every other group shows its
                            ' whole-ounce value.
                            target = target & "Letters Not over " & IIf(roundedWeight = "4", "3.5 oz", roundedWeight & " oz") & Environment.NewLine & _
                                              "Price  Piece Price      Pieces       Weight (Lbs)      Postage" & Environment.NewLine

                            roundedWeightStart = 0
                            SubTotalpounds = 0
                            SubTotalPostage = 0

                        End If

                        AllWeightTotal = AllWeightTotal + Double.Parse(FVS(rdrSize, "pounds"))
                        SubTotalpounds = SubTotalpounds + Double.Parse(FVS(rdrSize, "pounds"))

                        totalPieces = totalPieces + Short.Parse(FVS(rdrSize, "pieces"))
                        ' roundedWeightStart counts the pieces in the current weight group and is
                        ' printed on that group's TOTAL line. Short.Parse throws when a count
                        ' exceeds 32767, and the Catch turns that into the returned message.
                        roundedWeightStart = roundedWeightStart + Short.Parse(FVS(rdrSize, "pieces"))

                        AllPostageTotal = AllPostageTotal + Double.Parse(FVS(rdrSize, "postage"))
                        SubTotalPostage = SubTotalPostage + Double.Parse(FVS(rdrSize, "postage"))

                        target = target & LeftJustify(FVS(rdrSize, "rate_code"), 7) & _
                                 RightJustify(FVS(rdrSize, "piece_price"), 11) & _
                                 RightJustify(FVS(rdrSize, "pieces"), 12) & _
                                 RightJustify(Format(FVD(rdrSize, "pounds"), "#.0000"), 19) & _
                                 RightJustify(Format(FVD(rdrSize, "postage"), "#.0000"), 13) & _
                                 Environment.NewLine

                    Loop

                    'write the last total line
                    target = target & "TOTAL   " & RightJustify(roundedWeightStart, 22) & RightJustify(Format(SubTotalpounds, "#.0000"), 19) & RightJustify(Format(SubTotalPostage, "#.0000"), 13) & Environment.NewLine & Environment.NewLine

                    ' The price summary follows the weight groups, and the whole summary is
                    ' inserted below as a single row.
                    target = target & Environment.NewLine & Environment.NewLine & CreateManifestPriceSummary(db)

                End Using
            End Using

            Using rsReportOleInsert As New OleDb.OleDbCommand("INSERT INTO " & desttable & " (data, PortraitOrLandscape) values (@data, @PortraitOrLandscape)", db.connection)
                rsReportOleInsert.Parameters.AddWithValue("@data", target)
                rsReportOleInsert.Parameters.AddWithValue("@PortraitOrLandscape", VB6Printing.vbPRORPortrait)

                rsReportOleInsert.ExecuteNonQuery()
            End Using

            ' An empty string means success. On failure, the caller receives the text produced by
            ' Lt.
            CreateManifestReportSummary = String.Empty

        Catch ex As Exception
            CreateManifestReportSummary = Lt("Error during manifest report: " & ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' Sums pieces and piece-plus-pound prices for each rate code over every address list row,
    ''' without the list order filter the weight query uses. Rows with a blank code are left out of
    ''' both the lines and the totals. Errors come back as text in place of the summary.
    ''' </summary>
    Public Function CreateManifestPriceSummary(ByRef db As DBOLE) As String
        Dim target As String
        Dim totalPieces As Integer = 0
        Dim AllPostageTotal As Double = 0

        Try

            Dim sql As String = "select [rate_code] as code, count(*) as pieces, (sum([piece_price]) + sum([pound_price])) as priceSumSum " & _
                                "from [addlist] group by [rate_code]"

            Using rsBodyOLE As New OleDb.OleDbCommand(sql, db.connection)
                Using rdrSize As OleDb.OleDbDataReader = rsBodyOLE.ExecuteReader


                    target = "Manifest Price Summary" & Environment.NewLine & _
                             "Price      Pieces   Postage" & Environment.NewLine


                    'loops through each rate code and writes the line
                    Do While rdrSize.Read()

                        ' Blank codes are skipped before anything is accumulated, so the TOTAL
                        ' line matches the sum of the printed lines.
                        If Not String.IsNullOrWhiteSpace(FVS(rdrSize, "code")) Then

                            totalPieces += FVD(rdrSize, "pieces")
                            AllPostageTotal += FVD(rdrSize, "priceSumSum")

                            target = target & LeftJustify(FVS(rdrSize, "code"), 8) & _
                                             RightJustify(FVS(rdrSize, "pieces"), 10) & _
                                             LineUpOnCharacter(Format(FVD(rdrSize, "priceSumSum"), "#.000"), ".", 8, 10) & _
                                             Environment.NewLine

                        End If

                    Loop

                    'write the last total line
                    target = target & "TOTAL   " & RightJustify(totalPieces, 10) & LineUpOnCharacter(Format(AllPostageTotal, "#.000"), ".", 9, 10) & Environment.NewLine

                End Using
            End Using

            CreateManifestPriceSummary = target

        Catch ex As Exception
            CreateManifestPriceSummary = Lt("Failed in manifest price summary: " & ex.Message)
        End Try
    End Function

End Module
