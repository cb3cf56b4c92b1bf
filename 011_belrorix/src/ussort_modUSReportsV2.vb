' Builds the sort's report set once a mailing has been sorted, and the Mail.dat output.
' CreateAllSortReports runs each report step in a fixed order, posts progress through the
' USSortRep status, and stops at the first step that returns a non-blank message, so an empty
' string means success throughout. The periodical helpers query addlist, BUNDLE, TRAY and PALLET
' over the shared OleDb connection, format fixed-width text and insert each finished report as one
' row of Qualification_Report_Table. CreateMailDat fills a default segment with every pallet when
' none is configured, then writes the Mail.dat files.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports belrorix.clsUSPS_AORs
Imports belrorix.ussort_modConstants

Partial Module ussort_modUSReportsV2

    Public tempReportInfo As reportInfo

    Public pavePath As String
    Public postagePath As String

    ''' <summary>
    ''' Newline-separated messages built up by AddToError; it stays empty until the first message
    ''' arrives.
    ''' </summary>
    Private errorText As String

    Const titleWidth As Short = 25
    Const dataWidth As Short = 15

    Dim periodicalPieceCount As Integer
    Dim discountTotal As Double

    ''' <summary>
    ''' Puts a line break only between messages, so the first message stands alone and two calls
    ''' with "A" then "B" give "A", a newline, then "B".
    ''' </summary>
    Private Sub AddToError(ByRef Message As String)
        If errorText = "" Then
            errorText = Message
        Else
            errorText &= Environment.NewLine & Message
        End If
    End Sub

    ''' <summary>
    ''' Returns String.Empty on success, otherwise the message of the first failing step. Steps
    ''' later in the chain never run after a failure. Progress goes 0, 40, 45, 70, 80, 85, 90, 100.
    ''' The qualification step gets the Qualification_Report_Table name, which the periodical
    ''' summaries below also insert rows into.
    ''' </summary>
    Public Function CreateAllSortReports(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef usr As USSortRep) As String
        Try

            Dim result As String

            ' No report is attempted without a permit number, so a partial report set is never
            ' produced for an unset permit.
            If String.IsNullOrWhiteSpace(soptions.PermitHolder.USPermit.PermitNumber) Then Return Lt("Failed to generate reports - Permit Number Not Defined")

            usr.SetCurrentStatus(Lt("Creating Reports - Qualification Report"), 0)
            result = QualReportFromAddlist(soptions, mdo, db, "Qualification_Report_Table")

            If Not String.IsNullOrWhiteSpace(result) Then Return result

            result = CreateProductionReport(soptions, db)

            If Not String.IsNullOrWhiteSpace(result) Then Return result

            usr.SetCurrentStatus(Lt("Creating Reports - Parameter Report"), 40)

            result = US_ParameterReport(db, soptions, mdo)

            If Not String.IsNullOrWhiteSpace(result) Then Return result

            usr.SetCurrentStatus(Lt("Creating Reports - Postage Statement"), 45)


            ' Picks the postage statement by mail class code. A code other than 100, 101, 102, 103
            ' or 111 creates none, and result keeps the blank value left by the parameter report.
            If soptions.MailClass = 100 OrElse soptions.MailClass = 111 Then
                result = FirstClassPostageStatementTable(soptions, db, mdo.SEG_FullService = "F", mdo)
            ElseIf soptions.MailClass = 101 Then
                result = StandardClassPostageStatementTable(soptions, db, mdo.SEG_FullService = "F", mdo)
            ElseIf soptions.MailClass = 102 Then
                result = PeriodicalClassPostageStatementTable(db, soptions, mdo.SEG_FullService = "F")
            ElseIf soptions.MailClass = 103 Then
                result = BoundPrintedMatterPostageStatementTable(soptions, db)
            End If

            If Not String.IsNullOrWhiteSpace(result) Then Return result

            usr.SetCurrentStatus(Lt("Creating Reports - Periodical Reports"), 70)

            ' The six periodical step messages are concatenated rather than checked one by one, so
            ' all six run even if an earlier one fails, and the combined text is tested once. The
            ' Outside_County_Report table is recreated before the two outside-county reports run.
            If soptions.MailClass = 102 Then
                result &= DoPeriodicalsZoneSummaryReport(db)
                result &= DoBundleChargeSummaryReport(db, soptions)
                result &= DoContainerChargeSummaryReport(db)
                result &= CreateBundleContainerReportTable(db)
                result &= DoOutsideCountyBundleReport(db)
                result &= DoOutsideCountyContainerReport(db)

            End If

            If Not String.IsNullOrWhiteSpace(result) Then Return result

            ' Only parcel piece types with the shipping services option switched on produce the
            ' file. For other mailings, result stays blank from the earlier check.
            If (soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL") And soptions.DoShippingServicesFile Then
                usr.SetCurrentStatus(Lt("Creating Reports - Shipping Service & Package Manifest File"), 80)
                result = GenerateShippingServicesFile(db, soptions, mdo, usr)
            End If

            If Not String.IsNullOrWhiteSpace(result) Then Return result

            If soptions.SimpleVariablePiece Then
                usr.SetCurrentStatus(Lt("Creating Reports - Manifest Report"), 85)
                ' Create the manifest report
                result = CreateManifestReport(soptions, db, "Manifest_Report_Table")
                ' The summary's message is appended to the manifest report's message, so a failure
                ' in either one stops the chain.
                result &= CreateManifestReportSummary(db, "Manifest_Report_Table")

                If Not String.IsNullOrWhiteSpace(result) Then Return result

            End If

            If IsDropShip(soptions) Then
                usr.SetCurrentStatus(Lt("Creating Reports - Drop Shipment Reports"), 90)

                result = CreateDropShipmentReport(soptions, db)

                If Not String.IsNullOrWhiteSpace(result) Then Return result
            End If

            usr.SetCurrentStatus(Lt("Creating Reports - Complete"), 100)

            Return String.Empty

        Catch ex As Exception

            ' Any unexpected exception is returned as number, description and source text in the
            ' same string form as the other errors, instead of being thrown to the caller.
            Return Err.Number & ": " & Err.Description & Environment.NewLine & Err.Source

        End Try

    End Function

    ''' <summary>
    ''' Returns the message from CreateMailDatFiles24100, or a fixed error when no permit number is
    ''' set.
    ''' </summary>
    Public Function CreateMailDat(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef usr As USSortRep) As String

        If String.IsNullOrWhiteSpace(soptions.PermitHolder.USPermit.PermitNumber) Then Return "Failed to generate Mail.dat - Permit Number Not Defined"

        usr.SetCurrentStatus(Lt("Creating Reports - Mail.Dat"), 95)

        ' With no segments configured, segment 1 is built from the sort itself: it gets the
        ' options' mailing date and every pallet. GROUP BY lists each Pallet_ID once.
        If mdo.SegmentList.Count = 0 Then

            Dim mdoSeg1 As New EFileOptions.Segment(1)

            mdoSeg1.MailingDate = soptions.MailingDate

            Using palletCommand As New OleDbCommand("SELECT Pallet_ID FROM PALLET GROUP BY Pallet_ID", db.connection)
                Using reader As OleDbDataReader = palletCommand.ExecuteReader()
                    Do While reader.Read
                        mdoSeg1.PalletList.Add(FVI(reader, "Pallet_ID"))
                    Loop
                End Using
            End Using

            mdo.SegmentList.Add(mdoSeg1)

        End If

        Return CreateMailDatFiles24100(db, soptions, mdo)

    End Function


    Private Function CreateBundleContainerReportTable(ByRef db As DBOLE) As String
        Try

            ' Drops any earlier table and creates a new, empty one each run, so rows from a
            ' previous sort cannot carry over. Any database error is returned as its message.
            If db.DoesTableExist("Outside_County_Report") Then db.Execute("DROP TABLE Outside_County_Report")
            db.Execute("CREATE TABLE Outside_County_Report (id AUTOINCREMENT, Data MEMO, PortraitOrLandscape INT, PRIMARY KEY(id))")
            Return String.Empty

        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Counts addlist records per zone and writes a nine-row zone table into
    ''' Qualification_Report_Table.
    ''' </summary>
    Private Function DoPeriodicalsZoneSummaryReport(ByRef db As DBOLE) As String

        Dim insertData As String
        ' Nine slots. Slot 0 holds zones 1 and 2 together, slots 1 to 7 hold zones 3 to 9 (zone
        ' minus 2), and slot 8 holds IC and ICD. For example, zone "5" with 40 records lands in
        ' zones(3) and prints as "5 40".
        Dim zones(8) As Integer

        Try

            Using zoneCommand As New OleDbCommand("SELECT [Zone], count(*) as total FROM [addlist] GROUP BY [Zone] ORDER BY [Zone]", db.connection)
                Using reader As OleDbDataReader = zoneCommand.ExecuteReader()

                    insertData = "Zone Summary Report" & Environment.NewLine & New String("-", 19) & Environment.NewLine & Environment.NewLine
                    insertData &= "Zone" & Space(3) & "Quantity" & Environment.NewLine

                    Do While reader.Read

                        ' Records with a blank zone are not counted in any row.
                        If Not String.IsNullOrWhiteSpace(FVS(reader, "Zone")) Then

                            Select Case FVS(reader, "Zone").Trim

                                Case "1", "2"

                                    zones(0) += FVI(reader, "total")

                                Case "IC", "ICD"

                                    zones(8) += FVI(reader, "total")

                                Case Else

                                    zones(FVI(reader, "Zone") - 2) = FVI(reader, "total")

                            End Select

                        End If

                    Loop

                End Using
            End Using

            ' The printed label reverses the slot mapping: slot 0 prints "1/2", slot 8 prints
            ' "IC", and slot i prints i + 2.
            For i As Integer = 0 To UBound(zones)

                If i = 0 Then
                    insertData &= "1/2" & Space(4) & zones(i).ToString & Environment.NewLine
                ElseIf i = 8 Then
                    insertData &= "IC" & Space(5) & zones(i).ToString & Environment.NewLine
                Else
                    insertData &= i + 2 & Space(6) & zones(i).ToString & Environment.NewLine

                End If

            Next
            insertData &= New String("-", 19) & Environment.NewLine
            ' Single quotes are doubled so the report text fits inside the SQL string literal. A
            ' PortraitOrLandscape value of 1 is stored with each report row.
            db.Execute("INSERT INTO Qualification_Report_Table (DATA, PortraitOrLandscape) VALUES ('" & insertData.Replace("'", "''") & "', " & 1 & ")")

            Return String.Empty

        Catch ex As Exception

            ' Any failure returns the localized message, and no row is inserted when the failure
            ' comes before the INSERT.
            Return Lt("Failed to produce the Periodical Zone Summary Report")

        End Try
    End Function

    ''' <summary>
    ''' Counts containers at the levels listed in sortContainerLevel and adds the count to
    ''' totalContainers by reference. It returns a formatted line only when the count is nonzero.
    ''' excludedContainers is a pre-quoted SQL list.
    ''' </summary>
    Private Function GetContainerChargeSummaryLine(ByRef db As DBOLE, ByRef tableName As String, ByRef ContainerLevel As String, ByRef sortContainerLevel As String, ByRef totalContainers As Integer, excludedContainers As String) As String

        Dim sqlString As String = ""
        Dim insertData As String = ""

        Try

            ' Only pallets that hold no trays are counted here, and excluded pallets are matched
            ' by Pallet_ID. Trays are matched on a composite key: tray 3 on pallet P1 compares as
            ' 'P1-3'.
            If tableName = "PALLET" Then
                sqlString = "SELECT count(*) as TotalContainers FROM [PALLET] WHERE [PALLET_LEVEL] IN (" & sortContainerLevel & ")" &
                            " and [Pallet_ID] not in (SELECT distinct [Pallet_ID] from [TRAY])" &
                            If(excludedContainers <> "", " and [Pallet_ID] not in (" & excludedContainers & ")", "")
            Else
                sqlString = "SELECT count(*) as TotalContainers FROM [TRAY] WHERE [TRAY_LEVEL] IN (" & sortContainerLevel & ")" &
                            If(excludedContainers <> "", " and [Pallet_ID] & '-' & [tray_num] not in (" & excludedContainers & ")", "")
            End If

            Using containerCommand As New OleDbCommand(sqlString, db.connection)
                Using reader As OleDbDataReader = containerCommand.ExecuteReader()
                    If reader.Read Then
                        If IsNumeric(FVS(reader, "TotalContainers")) Then
                            totalContainers += FVI(reader, "TotalContainers")
                            If FVI(reader, "TotalContainers") <> 0 Then
                                ' Pallet lines put the level in the first 21-character field and
                                ' the count in the 12-wide column. Tray lines put the level in the
                                ' second field and the count in the final 10-wide column, so
                                ' pallet and tray counts line up in separate columns.
                                If tableName = "PALLET" Then
                                    insertData = RightJustify(ContainerLevel, 21) & Space(3) & Space(21) & Space(3) & RightJustify(FVS(reader, "TotalContainers"), 12) & Space(3) & Space(10) & Environment.NewLine
                                Else
                                    insertData = Space(21) & Space(3) & RightJustify(ContainerLevel, 21) & Space(3) & Space(12) & Space(3) & RightJustify(FVS(reader, "TotalContainers"), 10) & Environment.NewLine
                                End If
                            End If
                        End If
                    End If
                End Using
            End Using
            Return insertData
        Catch ex As Exception
            ' Any error returns an empty line, so that level is left out of the report and
            ' totalContainers may stay unchanged.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Counts bundles from QPERD, so it must run while DoBundleChargeSummaryReport's temporary
    ''' table exists. It adds the count to totalBundles by reference and returns a line only when
    ''' the count is nonzero.
    ''' </summary>
    Private Function GetBundleChargeSummaryLine(ByRef db As DBOLE, ByRef trayLevel As String, ByRef BundleLevel As String, ByRef sortContainerLevel As String, ByRef sortBundleLevel As String, ByRef totalBundles As Integer) As String
        Dim insertData As String = ""
        Try
            Dim getBundle As New OleDb.OleDbCommand
            getBundle.Connection = db.connection

            ' QPERD has one row per bundle and distinct zone. Each zone adds its first digit and
            ' IC or ICD adds 100, so a bundle sums under 100 with no IC, exactly 100 with IC only,
            ' and over 100 with IC mixed with other zones. IC-only bundles are dropped, and mixed
            ' bundles are dropped for CRD, 5DG and 5DGS types. Passing 'FIRM' switches matching to
            ' FIRM='FB'. Bundles without a tray are matched by pallet level in the OR branch,
            ' which applies no FIRM test.
            getBundle.CommandText = "SELECT count(*) as TotalBundles FROM (" &
            "SELECT [Pallet_ID], [TRAY_NUM], [BundleNum], sum(IIF([Zone]='IC' or [Zone]='ICD', '100', mid([zone],1,1))) as zoneTotal, [BunType] From QPERD WHERE (" &
            If(InStr(sortBundleLevel, "'FIRM'") <> 0, "[FIRM]='FB'", "[FIRM]<>'FB'") &
            " AND [TRAY_LEVEL] In (" & sortContainerLevel & ") AND [BunType] In (" & sortBundleLevel & ") AND [TRAY_NUM] Is Not Null) OR ([TRAY_LEVEL] Is Null AND [Pallet_Level] In (" & sortContainerLevel & ") AND [BunType] In (" & sortBundleLevel & ")) GROUP BY [Pallet_ID], [TRAY_NUM], [BundleNum], [BunType] HAVING sum(IIF([Zone]='IC' or [Zone]='ICD', '100', mid([zone],1,1)))<>100 and (sum(IIF([Zone]='IC' or [Zone]='ICD', '100', mid([zone],1,1))) < 100 or ([BunType]<>'CRD' and [BunType]<>'5DG' and [BunType] <>'5DGS')) ORDER BY [Pallet_ID], [TRAY_NUM], [BundleNum]) "

            Using reader As OleDbDataReader = getBundle.ExecuteReader()
                If reader.Read Then
                    If IsNumeric(FVS(reader, "TotalBundles")) Then
                        totalBundles += FVI(reader, "TotalBundles")
                        If FVI(reader, "TotalBundles") <> 0 Then
                            insertData = RightJustify(trayLevel, 12) & Space(3) & RightJustify(BundleLevel, 14) & Space(3) & RightJustify(FVS(reader, "TotalBundles"), 12) & Environment.NewLine
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            ' An error returns an empty line, and the running total is left as it was before the
            ' failed query.
            Return ""
        End Try
        Return insertData
    End Function

    ''' <summary>
    ''' Builds QPERD, totals bundle counts by tray level and bundle level into one report row, and
    ''' drops QPERD in Finally so it never outlives the call, even on failure.
    ''' </summary>
    Private Function DoBundleChargeSummaryReport(ByRef db As DBOLE, ByRef soptions As USSortOptions) As String
        Try

            Dim insertData As String
            Dim secondaryMin As Integer
            Dim totalBundles As Integer


            ' Removes any leftover QPERD so the SELECT INTO below can create it afresh.
            If db.DoesTableExist("QPERD") Then db.Execute("DROP TABLE QPERD")

            ' Note: Only EC/SCF/ADC/Mixed ADC rates have Tray Level charge, so only zoom or comparing to Tray_Level if necessary.
            db.Execute("SELECT [Pallet].[Pallet_Level], [BUNDLE].[Pallet_ID], [TRAY].[TRAY_LEVEL], [BUNDLE].[TRAY_NUM], [BUNDLE].[BundleNum], [addlist].[Zone], [BUNDLE].[FIRM], [BUNDLE].[Rate_Level] as BunType " &
                        "INTO QPERD FROM (([addlist] INNER JOIN BUNDLE ON ([addlist].[PALLET] = [BUNDLE].[Pallet_ID]) AND ([addlist].[TRAY_NUM] = [BUNDLE].[TRAY_NUM]) AND ([addlist].[BundleNum] = [BUNDLE].[BundleNum])) LEFT JOIN [TRAY] " &
                        "ON ([BUNDLE].[TRAY_NUM] = [TRAY].[TRAY_NUM]) AND ([BUNDLE].[Pallet_ID] = [TRAY].[Pallet_ID])) LEFT JOIN [Pallet] ON [BUNDLE].[Pallet_ID] = [Pallet].[Pallet_ID] " &
                        "GROUP BY [BUNDLE].[Pallet_ID], [Pallet].[Pallet_Level], [BUNDLE].[TRAY_NUM], [TRAY].[TRAY_LEVEL], [BUNDLE].[BundleNum], [addlist].[Zone], [BUNDLE].[FIRM], [BUNDLE].[Rate_Level] " &
                        "ORDER BY [BUNDLE].[Pallet_ID], [BUNDLE].[TRAY_NUM], [BUNDLE].[BundleNum]")


            If soptions.USContainerTypeCode = "12" Then
                If soptions.Groups(2).Min > 150 Then
                    secondaryMin = 150
                Else
                    secondaryMin = soptions.Groups(1).Min
                End If
            ElseIf soptions.USContainerTypeCode = "T" Then
                If soptions.Groups(2).Min > 24 Then
                    secondaryMin = 24
                Else
                    secondaryMin = soptions.Groups(2).Min
                End If
            Else
                secondaryMin = soptions.Groups(2).Max + 1
            End If

            insertData = "Bundle Charge Summary " & Environment.NewLine & New String("-", 44) & Environment.NewLine & Environment.NewLine
            insertData &= Space(2) & "Tray Level" & Space(5) & "Bundle Level" & Space(3) & "Bundle Total" & Environment.NewLine

            totalBundles = 0
            ' Carrier Route Level
            insertData &= GetBundleChargeSummaryLine(db, "CR/5-Digit", "Firm", "'FSS','5DG','5DGS','CRD','CR5S','CR5','M5D','M5DS','CR3'", "'FIRM'", totalBundles)
            ' Each tray-level band passes the same tray level list to all of its rows and varies
            ' only the bundle level list. The running total collects every row's count.
            insertData &= GetBundleChargeSummaryLine(db, "CR/5-Digit", "Carrier Route", "'FSS','5DG','5DGS','CRD','CR5S','CR5','M5D','M5DS','CR3'", "'ECRWSS','ECRWSHP','ECRWSH','ECRLOT','CRD','CR5','CR3','M5D','M3D'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "CR/5-Digit", "5-Digit", "'FSS','5DG','5DGS','CRD','CR5S','CR5','M5D','M5DS','CR3'", "'5DG','5DGS'", totalBundles)

            ' 3-Digit/SCF
            insertData &= GetBundleChargeSummaryLine(db, "SCF/3-Digit", "Firm", "'FSF','M3D','3DG','3DGS','SCF'", "'FIRM'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "SCF/3-Digit", "Carrier Route", "'FSF','M3D','3DG','3DGS','SCF'", "'ECRWSS','ECRWSHP','ECRWSH','ECRLOT','CRD','CR5','CR3','M5D','M3D'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "SCF/3-Digit", "5-Digit", "'FSF','M3D','3DG','3DGS','SCF'", "'5DG','5DGS'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "SCF/3-Digit", "3-Digit/SCF", "'FSF','M3D','3DG','3DGS','SCF'", "'3DG','3DGS','SCF'", totalBundles)

            ' ADC
            insertData &= GetBundleChargeSummaryLine(db, "ADC", "Firm", "'ADC', 'AADC'", "'FIRM'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "ADC", "Carrier Route", "'ADC', 'AADC'", "'ECRWSS','ECRWSHP','ECRWSH','ECRLOT','CRD','CR5','CR3','M5D','M3D'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "ADC", "5-Digit", "'ADC','AADC'", "'5DG','5DGS'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "ADC", "3-Digit/SCF", "'ADC','AADC'", "'3DG','3DGS','SCF'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "ADC", "ADC", "'ADC','AADC'", "'ADC','AADC'", totalBundles)

            ' Mixed ADC
            insertData &= GetBundleChargeSummaryLine(db, "Mixed ADC", "Firm", "'MADC', 'MAAD','OMX'", "'FIRM'", totalBundles)
            ' The Mixed ADC band has no Carrier Route bundle row.
            insertData &= GetBundleChargeSummaryLine(db, "Mixed ADC", "5-Digit", "'MADC','MAAD','OMX'", "'5DG','5DGS'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "Mixed ADC", "3-Digit/SCF", "'MADC','MAAD','OMX'", "'3DG','3DGS','SCF'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "Mixed ADC", "ADC", "'MADC','MAAD','OMX'", "'ADC','AADC'", totalBundles)
            insertData &= GetBundleChargeSummaryLine(db, "Mixed ADC", "Mixed ADC", "'MADC','MAAD','OMX'", "'MADC','MAAD','OMX'", totalBundles)

            ' The total is right-justified after 32 spaces, which equals the 12 + 3 + 14 + 3
            ' characters before the count column, so it sits under the Bundle Total figures.
            insertData &= New String("-", 44) & Environment.NewLine & Space(32) & RightJustify(totalBundles, 12)

            db.Execute("INSERT INTO Qualification_Report_Table (DATA, PortraitOrLandscape) VALUES ('" & insertData.Replace("'", "''") & "', " & 1 & ")")
            Return String.Empty

        Catch Ex As Exception
            Return Le("The Bundle Charge Summary Report has failed to be created.")
        Finally
            ' Runs on both success and failure, so the next call starts without a QPERD table.
            If db.DoesTableExist("QPERD") Then db.Execute("DROP TABLE QPERD")
        End Try

    End Function
End Module
