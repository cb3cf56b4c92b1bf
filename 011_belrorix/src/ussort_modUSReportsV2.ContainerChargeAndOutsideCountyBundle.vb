' Builds two fixed-width text reports from an OLE DB database and stores each as rows in a report
' table for later printing. The container charge summary first gathers quoted lists of pallet-tray
' keys and pallet ids for IC/ICD zone containers at certain levels. It then calls
' GetContainerChargeSummaryLine once per level group, passing the running tray or pallet counter,
' which is printed as a total afterwards. The outside county bundle report gets a sum column for
' each rate field present in Qual_Report_Body from GetQualRateFields, reads grouped bundle rows,
' and writes a page to Outside_County_Report every 70 detail lines plus a final partial page. Each
' report function returns an empty string on success and the result of Le with a failure message
' on any exception.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports belrorix.modSTDRecordSetUtils
Imports belrorix.modStandardUtils
Imports belrorix.modPrinting
Imports belrorix.modUSReports

Partial Module ussort_modUSReportsV2
#Region "Report Utility Functions"

    ''' <summary>
    ''' Builds the Container Charge Summary report with tray and pallet totals per level.
    ''' </summary>
    Private Function DoContainerChargeSummaryReport(ByRef db As DBOLE) As String
        Dim sPrint As String
        Dim iTrayCount As Integer
        Dim iPalletCount As Integer
        ' sMinorX collects quoted "pallet-tray" keys for tray lines, and sMinorP collects quoted
        ' pallet ids for pallet lines; both are handed to every matching summary line call.
        Dim sMinorX As String
        Dim sMinorP As String

        Try

            sMinorX = ""
            sMinorP = ""
            ' The key joins pallet and tray number with a dash, so pallet 12 tray 3 gives 12-3;
            ' GROUP BY makes each pair appear once even when addlist holds many rows for it.
            Dim sql_str As String = "SELECT a.[pallet] & '-' & a.[tray_num] as c FROM [addlist] a, [tray] t, [pallet] p " &
                "WHERE a.[pallet] = p.[pallet_id] and a.[pallet] = t.[pallet_id] and a.[tray_num] = t.[tray_num] " &
                "and a.[zone] in ('IC', 'ICD') and (t.[tray_level] in ('5DG','5DGS','CRD','CR5','CR5S','M5D','M5DS')) " &
                "GROUP BY a.[pallet], a.[tray_num]"
            Using cmdX As New OleDbCommand(sql_str, db.connection)
                Using rstX As OleDbDataReader = cmdX.ExecuteReader()
                    While rstX.Read()
                        ' Each key is wrapped in single quotes and followed by a comma, so two
                        ' rows give '12-3','12-4', and the trailing comma is removed after the
                        ' loop.
                        sMinorX = sMinorX & "'" & FVS(rstX, "c") & "',"
                    End While
                End Using
            End Using

            ' The trim only runs when at least one row was read, so an empty result stays an empty
            ' string instead of failing on a negative length.
            If Not String.IsNullOrWhiteSpace(sMinorX) Then
                sMinorX = Mid$(sMinorX, 1, Len(sMinorX) - 1)
            End If

            ' This query filters on pallet_level from the pallet table, while the tray query above
            ' filters on tray_level, so the two lists can pick different containers for the same
            ' level codes.
            sql_str =
                "SELECT a.[pallet] as c FROM [addlist] a, [pallet] p " &
                "WHERE a.[pallet] = p.[pallet_id] and a.[zone] in ('IC', 'ICD') " &
                "and (p.[pallet_level] in ('5DG','5DGS','CRD','CR5','CR5S','M5D','M5DS')) " &
                "GROUP BY a.[pallet]"
            Using cmdX As New OleDbCommand(sql_str, db.connection)
                Using rstX As OleDbDataReader = cmdX.ExecuteReader()
                    While rstX.Read()
                        sMinorP = sMinorP & "'" & FVS(rstX, "c") & "',"
                    End While
                End Using
            End Using
            If Not String.IsNullOrWhiteSpace(sMinorP) Then
                sMinorP = Mid$(sMinorP, 1, Len(sMinorP) - 1)
            End If

            ' The 73-dash rule matches the width of the column header below:
            ' 9+12+3+11+10+3+12+3+10 characters.
            sPrint = "Container Charge Summary " & Environment.NewLine _
                & New String("-", 73) & Environment.NewLine & Environment.NewLine
            sPrint = sPrint & Space(9) & "Pallet Level" & Space(3) & Space(11) &
                "Tray Level" & Space(3) & "Pallet Total" &
                Space(3) & "Tray Total" & Environment.NewLine
            ' Both counters start at zero before the eight calls; every TRAY call shares
            ' iTrayCount and every PALLET call shares iPalletCount, which are printed as the
            ' totals.
            iTrayCount = 0
            iPalletCount = 0
            ' Tray and pallet lines for the same group use different level lists, and some codes
            ' recur across groups (FSS is in the tray 3-Digit/SCF list and the pallet
            ' 5-Digit/Carrier Route list).
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "TRAY", "5-Digit/Carrier Route",
                    "'5DG','5DGS','CRD','CR5','CR5S','CR3','CR3S','M5D','M5DS'", iTrayCount, sMinorX)
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "PALLET", "5-Digit/Carrier Route",
                    "'FSS','5DG','5DGS','CRD','CR5','CR5S','CR3','CR3S','M5D','M5DS'", iPalletCount, sMinorP)
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "TRAY", "3-Digit/SCF",
                    "'FSS','FSF','3DG','3DGS','SCF','M3D','M3DS'", iTrayCount, sMinorX)
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "PALLET", "3-Digit/SCF",
                    "'FSF','3DG','3DGS','SCF','PSCF','M3D','M3DS'", iPalletCount, sMinorP)
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "TRAY", "ADC",
                    "'ADC','AADC'", iTrayCount, sMinorX)
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "PALLET", "ADC",
                    "'ADC','PADC'", iPalletCount, sMinorP)
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "TRAY", "Mixed ADC",
                    "'MADC','MAAD','OMX'", iTrayCount, sMinorX)
            sPrint = sPrint & GetContainerChargeSummaryLine(db, "PALLET", "Mixed ADC",
                    "'MADC','MAAD','OMX'", iPalletCount, sMinorP)

            sPrint = sPrint & New String("-", 73) & Environment.NewLine
            ' The pallet total starts at column 48, which is where the Pallet Total heading begins
            ' (9+12+3+11+10+3), and the 12 and 10 widths match the two heading widths.
            sPrint = sPrint & Space(48) & RightJustify(iPalletCount, 12) &
                             Space(3) & RightJustify(iTrayCount, 10) & Environment.NewLine

            ' The whole summary is saved as one row in portrait orientation; because this insert
            ' is the last step, an exception earlier leaves no row written.
            Using cmdInsert As New OleDbCommand("INSERT INTO Qualification_Report_Table (DATA, PortraitOrLandscape) VALUES " &
                                                 "(@Data, @PortraitOrLandscape)", db.connection)
                cmdInsert.Parameters.AddWithValue("@Data", sPrint)
                cmdInsert.Parameters.AddWithValue("@PortraitOrLandscape", VB6Printing.vbPRORPortrait)
                cmdInsert.ExecuteNonQuery()
            End Using

            ' An empty return value tells the caller the report was created.
            DoContainerChargeSummaryReport = String.Empty
        Catch ex As Exception
            ' Any exception from the queries, the summary line calls or the insert is caught here
            ' and turned into this message instead of being rethrown.
            DoContainerChargeSummaryReport = Le("The Container Charge Summary Report has failed to be created.")
        End Try

    End Function

    ''' <summary>
    ''' Number of spaces placed between columns in the outside county report's two header rows.
    ''' </summary>
    Const iSpaceBetweenPacLevelAndPacZip = 3

    ''' <summary>
    ''' Reads bundle rows grouped per pallet, tray and bundle, prints one line per row with the
    ''' container shown only when it changes, and inserts each 70-line page with header, cumulative
    ''' total and footer.
    ''' </summary>
    Private Function DoOutsideCountyBundleReport(ByRef db As DBOLE) As String
        Dim sHeader As String
        Dim sPrint As String
        Dim sFooter As String
        Dim ilastTray As Integer
        Dim iLastPallet As Integer
        Dim iLinesPrinted As Integer
        Dim lngTotalAllCounts As Integer
        Dim lngTotalCount As Integer
        Dim lngBundleNum As Integer
        Dim lngPallID As Integer
        Dim sRates As String
        Dim lngPacLevelLen As Integer
        ' Counts detail lines only; the header, rule, total and footer added to each page are not
        ' counted.
        Dim Lines_Per_Page As Short = 70

        ' Each flag is set by the same field check that makes GetQualRateFields add the matching
        ' q-prefixed sum column, so the row loop reads only columns the query selects.
        Dim bShowMD As Boolean
        Dim bShow3D As Boolean
        Dim bShow5D As Boolean
        Dim bShowAD As Boolean
        Dim bShowCR As Boolean
        Dim bShowMB As Boolean
        Dim bShow3B As Boolean
        Dim bShow5B As Boolean
        Dim bShowAB As Boolean
        Dim bShowWS As Boolean
        Dim bShowBB As Boolean
        Dim bShowBS As Boolean
        Dim bShowHD As Boolean
        Dim bShowFB As Boolean

        sRates = String.Empty
        bShowMD = False
        bShow3D = False
        bShow5D = False
        bShowAD = False
        bShowCR = False
        bShowMB = False
        bShow3B = False
        bShow5B = False
        bShowAB = False
        bShowWS = False
        bShowBB = False
        bShowBS = False
        bShowHD = False
        bShowFB = False

        Try
            ' One insert command is reused for every page, so its parameters are cleared before
            ' each execution.
            Using cmdInsert As New OleDbCommand("INSERT INTO Outside_County_Report (Data,PortraitOrLandscape) VALUES " &
                                                     "(@Data, @PortraitOrLandscape)", db.connection)
                ' The LEFT JOIN to TRAY keeps rows with no matching tray, the INNER JOIN to Pallet
                ' drops rows with no pallet, rows with BundleNum 0 or zone IC are excluded, and
                ' grouping makes each output row carry the rate sums for one bundle.
                Using cmdX As New OleDbCommand("SELECT Qual_Report_Body.[PALLET_ID], Qual_Report_Body.[TRAY_NUM], " &
                    "Qual_Report_Body.[BundleNum], [TRAY].[CONTAINER_TYPE], Qual_Report_Body.[TRAY_LEVEL], " &
                    "[Pallet].[Pallet_Level], Qual_Report_Body.[Bundle_Dest], Qual_Report_Body.[BunType], " &
                    GetQualRateFields(db) &
                    " FROM (Qual_Report_Body LEFT JOIN [TRAY] ON (Qual_Report_Body.[TRAY_NUM] = [TRAY].[TRAY_NUM]) " &
                    "AND (Qual_Report_Body.[PALLET_ID] = [TRAY].[Pallet_ID]) AND " &
                    "(Qual_Report_Body.[containerSortNumber] = [TRAY].[sortNumber])" &
                    ") INNER JOIN [Pallet] ON Qual_Report_Body.[PALLET_ID] = [Pallet].[Pallet_ID] WHERE Qual_Report_Body.[BundleNum] <>0 and " &
                    "Qual_Report_Body.[Zone]<>'IC' GROUP BY Qual_Report_Body.[PALLET_ID], Qual_Report_Body.[TRAY_NUM], " &
                    "Qual_Report_Body.[BundleNum], [TRAY].[CONTAINER_TYPE], Qual_Report_Body.[TRAY_LEVEL], [Pallet].[Pallet_Level], " &
                    "Qual_Report_Body.[Bundle_Dest], Qual_Report_Body.[BunType]", db.connection)
                    Using rstX As OleDbDataReader = cmdX.ExecuteReader()
                        ' At this point sRates gathers every rate code that exists as a field,
                        ' only to size the Rate Category column; it is reused per row later.
                        If db.DoesFieldExist("Qual_Report_Body", "5D") Then
                            bShow5D = True
                            sRates = sRates & "5D/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "3D") Then
                            bShow3D = True
                            sRates = sRates & "3D/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "AD") Then
                            bShowAD = True
                            sRates = sRates & "AD/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "MD") Then
                            bShowMD = True
                            sRates = sRates & "MD/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "CR") Then
                            bShowCR = True
                            sRates = sRates & "CR/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "5B") Then
                            bShow5B = True
                            sRates = sRates & "5B/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "3B") Then
                            bShow3B = True
                            sRates = sRates & "3B/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "AB") Then
                            bShowAB = True
                            sRates = sRates & "AB/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "MB") Then
                            bShowMB = True
                            sRates = sRates & "MB/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "WS") Then
                            bShowWS = True
                            sRates = sRates & "WS/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "HD") Then
                            bShowHD = True
                            sRates = sRates & "HD/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "FB") Then
                            bShowFB = True
                            sRates = sRates & "FB/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "BB") Then
                            bShowBB = True
                            sRates = sRates & "BB/"
                        End If
                        If db.DoesFieldExist("Qual_Report_Body", "BS") Then
                            bShowBS = True
                            sRates = sRates & "BS/"
                        End If

                        ' Drops the trailing slash, so three codes give "5D/3D/AD".
                        If Len(sRates) > 0 Then sRates = Left(sRates, Len(sRates) - 1)

                        ' Extra width beyond the 9-character Rate Category column: three codes
                        ' give 8 characters, so 8-9 = -1, which is clamped to 0; all fourteen
                        ' codes give 41 characters, so the column and every rule grow by 32 to 112
                        ' dashes.
                        lngPacLevelLen = sRates.Length
                        lngPacLevelLen = lngPacLevelLen - 9

                        If lngPacLevelLen < 0 Then
                            lngPacLevelLen = 0
                        End If

                        ' Every detail line ends with an asterisk, which this footer note
                        ' explains.
                        sFooter = "* Bundle surcharges are applicable to these bundles" & Environment.NewLine

                        ' Both header rules use the same 80 plus extra width as the rules on every
                        ' page's total line.
                        sHeader = "Outside County Bundle Report" & Environment.NewLine _
                            & New String("-", 80 + lngPacLevelLen) & Environment.NewLine & Environment.NewLine
                        sHeader = sHeader & Space(8) & Space(iSpaceBetweenPacLevelAndPacZip) &
                                "Container" & Space(iSpaceBetweenPacLevelAndPacZip) & "Container   " & Space(iSpaceBetweenPacLevelAndPacZip) &
                                "Bundle   " & Space(iSpaceBetweenPacLevelAndPacZip) & "Bundle" & Space(iSpaceBetweenPacLevelAndPacZip) &
                                            "Rate     " & Space(lngPacLevelLen) & Space(iSpaceBetweenPacLevelAndPacZip) & "Number of" & Environment.NewLine
                        sHeader = sHeader & "C#      " & Space(iSpaceBetweenPacLevelAndPacZip) & "  Type   " & Space(iSpaceBetweenPacLevelAndPacZip) &
                            "Pesort Level" & Space(iSpaceBetweenPacLevelAndPacZip) & "Zipcode  " & Space(iSpaceBetweenPacLevelAndPacZip) &
                                "Level " & Space(iSpaceBetweenPacLevelAndPacZip) & "Category " & Space(lngPacLevelLen) & Space(iSpaceBetweenPacLevelAndPacZip) &
                                "Copies   " & Environment.NewLine

                        sHeader = sHeader & New String("-", 80 + lngPacLevelLen) & Environment.NewLine
                        ' These hold the previous row's pallet and tray so a container is printed
                        ' only on its first bundle line, with 38 blank columns for later bundles.
                        ilastTray = 0
                        iLastPallet = 0
                        lngTotalAllCounts = 0
                        iLinesPrinted = 0
                        sPrint = ""

                        Do While rstX.Read
                            ' The count and the rate-code list are rebuilt for each row.
                            lngTotalCount = 0
                            sRates = String.Empty
                            If bShow5D Then
                                ' Only non-zero sums add to the row: a bundle with q5D 10 and qCR
                                ' 4 gets a count of 14 and the codes "5D/CR".
                                If FVI(rstX, "q5D") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "q5D")
                                    sRates = sRates & "5D/"
                                End If
                            End If
                            If bShow3D Then
                                If FVI(rstX, "q3D") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "q3D")
                                    sRates = sRates & "3D/"
                                End If
                            End If
                            If bShowAD Then
                                If FVI(rstX, "qAD") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qAD")
                                    sRates = sRates & "AD/"
                                End If
                            End If
                            If bShowMD Then
                                If FVI(rstX, "qMD") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qMD")
                                    sRates = sRates & "MD/"
                                End If
                            End If
                            If bShowCR Then
                                If FVI(rstX, "qCR") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qCR")
                                    sRates = sRates & "CR/"
                                End If
                            End If
                            If bShow5B Then
                                If FVI(rstX, "q5B") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "q5B")
                                    sRates = sRates & "5B/"
                                End If
                            End If
                            If bShow3B Then
                                If FVI(rstX, "q3B") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "q3B")
                                    sRates = sRates & "3B/"
                                End If
                            End If
                            If bShowAB Then
                                If FVI(rstX, "qAB") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qAB")
                                    sRates = sRates & "AB/"
                                End If
                            End If
                            If bShowMB Then
                                If FVI(rstX, "qMB") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qMB")
                                    sRates = sRates & "MB/"
                                End If
                            End If
                            If bShowWS Then
                                If FVI(rstX, "qWS") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qWS")
                                    sRates = sRates & "WS/"
                                End If
                            End If
                            If bShowHD Then
                                If FVI(rstX, "qHD") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qHD")
                                    sRates = sRates & "HD/"
                                End If
                            End If
                            If bShowFB Then
                                If FVI(rstX, "qFB") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qFB")
                                    sRates = sRates & "FB/"
                                End If
                            End If
                            If bShowBB Then
                                If FVI(rstX, "qBB") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qBB")
                                    sRates = sRates & "BB/"
                                End If
                            End If
                            If bShowBS Then
                                If FVI(rstX, "qBS") <> 0 Then
                                    lngTotalCount = lngTotalCount + FVI(rstX, "qBS")
                                    sRates = sRates & "BS/"
                                End If
                            End If

                            If Len(sRates) > 0 Then sRates = Left(sRates, Len(sRates) - 1)

                            ' Every row counts as one printed line for paging, whether or not its
                            ' container columns are blank.
                            iLinesPrinted = iLinesPrinted + 1
                            ' A tray number of zero marks a row that belongs to the pallet itself
                            ' rather than to a tray on it.
                            lngBundleNum = FVI(rstX, "TRAY_NUM")
                            lngPallID = FVI(rstX, "Pallet_ID")
                            If lngBundleNum = 0 Then
                                ' A new pallet prints its id, the type text for "P" and its pallet
                                ' level; ilastTray is reset so the pallet's first tray prints as
                                ' well.
                                If iLastPallet <> FVI(rstX, "Pallet_ID") Then
                                    iLastPallet = FVI(rstX, "Pallet_ID")
                                    ilastTray = 0

                                    'Print pallet id, pallet type, and pallet level
                                    sPrint = sPrint & LeftJustify(FVS(rstX, "Pallet_ID"), 8) & Space(3) &
                                        RightJustify(USTrayTypeToString("P"), 9) & Space(3) &
                                        RightJustify(FVS(rstX, "Pallet_Level"), 12) & Space(3)
                                Else
                                    'write the spaces of the pallets
                                    sPrint = sPrint & Space(38)
                                End If
                            Else
                                ' The pallet is compared too because tray numbers repeat across
                                ' pallets: pallet 12 tray 3 followed by pallet 13 tray 3 must
                                ' print both containers.
                                If ilastTray <> lngBundleNum Or iLastPallet <> lngPallID Then
                                    iLastPallet = lngPallID
                                    ilastTray = lngBundleNum
                                    ' The container cells are 8+3+9+3+12+3 = 38 characters wide,
                                    ' which is why the repeat case pads with exactly 38 spaces.
                                    sPrint = sPrint & LineUpOnCharacter("" & iLastPallet & "-" & ilastTray, "-", 4, 8) & Space(3) &
                                        RightJustify(USTrayTypeToString(FVS(rstX, "CONTAINER_TYPE")), 9) & Space(3) &
                                        LeftJustify(FVS(rstX, "TRAY_LEVEL"), 12) & Space(3)
                                Else
                                    'write the spaces of the pallets and trays
                                    sPrint = sPrint & Space(38)
                                End If
                            End If
                            ' The rate codes column widens by the same extra width as the header,
                            ' so the counts stay under the Number of Copies heading.
                            sPrint = sPrint & LeftJustify(FVS(rstX, "Bundle_Dest"), 9) & Space(3) &
                                              LeftJustify(FVS(rstX, "BunType"), 6) & Space(3) &
                                              LeftJustify(sRates, 9 + lngPacLevelLen) & Space(3) &
                                              RightJustify(lngTotalCount, 9) & "*" & Environment.NewLine

                            ' The grand total is never reset between pages, so each page's total
                            ' line shows the running total of all rows up to that page.
                            lngTotalAllCounts = lngTotalAllCounts + lngTotalCount

                            ' A full page becomes one inserted row: header, detail lines, a rule,
                            ' the running total right-aligned to end at column 80 plus extra
                            ' width, and the footer.
                            If iLinesPrinted >= Lines_Per_Page Then
                                sPrint = sHeader & sPrint & New String("-", 80 + lngPacLevelLen) & Environment.NewLine &
                                    Space(70 + lngPacLevelLen) & RightJustify(lngTotalAllCounts, 10) & Environment.NewLine & sFooter

                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@Data", sPrint)
                                cmdInsert.Parameters.AddWithValue("@PortraitOrLandscape", VB6Printing.vbPRORPortrait)
                                cmdInsert.ExecuteNonQuery()

                                ' Clearing the buffer and counter starts the next page; the check
                                ' after the loop relies on an empty buffer to skip a blank final
                                ' page.
                                sPrint = ""
                                iLinesPrinted = 0
                            End If

                        Loop
                    End Using
                End Using

                ' The last page is written only when it holds rows, so a row count that is an
                ' exact multiple of 70, or no rows at all, adds no empty page.
                If sPrint <> "" Then
                ' The final partial page uses the same layout, and its total line shows the grand
                ' total over all rows.
                sPrint = sHeader & sPrint & New String("-", 80 + lngPacLevelLen) & Environment.NewLine &
                    Space(70 + lngPacLevelLen) & RightJustify(lngTotalAllCounts, 10) & Environment.NewLine & sFooter

                cmdInsert.Parameters.Clear()
                cmdInsert.Parameters.AddWithValue("@Data", sPrint)
                cmdInsert.Parameters.AddWithValue("@PortraitOrLandscape", VB6Printing.vbPRORPortrait)
                cmdInsert.ExecuteNonQuery()
                End If
            End Using
            ' An empty return value means all pages were inserted.
            DoOutsideCountyBundleReport = ""
        Catch ex As Exception
            ' Pages inserted before the failure stay in Outside_County_Report; only the message
            ' reports the failure.
            DoOutsideCountyBundleReport = Le("The Outside County Bundle Report has failed to be created.")
        End Try
    End Function

    ''' <summary>
    ''' Builds the aggregate part of the bundle query's select list: one sum per rate field that
    ''' exists in Qual_Report_Body, aliased with a q prefix and joined by ", ", or an empty string
    ''' when none exists.
    ''' </summary>
    Private Function GetQualRateFields(ByRef db As DBOLE) As String
        GetQualRateFields = String.Empty

        ' The field checks run in the same order as the flag checks in the bundle report, though
        ' the columns are read by alias and not by position.
        If db.DoesFieldExist("Qual_Report_Body", "5D") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[5D]) as q5D, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "3D") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[3D]) as q3D, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "AD") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[AD]) as qAD, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "MD") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[MD]) as qMD, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "CR") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[CR]) as qCR, "
        End If

        If db.DoesFieldExist("Qual_Report_Body", "5B") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[5B]) as q5B, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "3B") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[3B]) as q3B, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "AB") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[AB]) as qAB, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "MB") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[MB]) as qMB, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "WS") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[WS]) as qWS, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "HD") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[HD]) as qHD, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "FB") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[FB]) as qFB, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "BB") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[BB]) as qBB, "
        End If
        If db.DoesFieldExist("Qual_Report_Body", "BS") Then
            GetQualRateFields = GetQualRateFields & "sum(Qual_Report_Body.[BS]) as qBS, "
        End If

        ' Removes the final ", " (two characters), so only 5D and CR give
        ' "sum(Qual_Report_Body.[5D]) as q5D, sum(Qual_Report_Body.[CR]) as qCR".
        If Len(GetQualRateFields) > 0 Then
            GetQualRateFields = Left(GetQualRateFields, Len(GetQualRateFields) - 2)
        End If

    End Function

#End Region

End Module
