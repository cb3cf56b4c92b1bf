' Produces the certification outputs for a sorted mailing job from its database tables: a
' plain-text test report and a fixed-column export table. CertificationTestReport comes in an ADO
' form and an OLE DB form. Each writes any sort error text, then summaries of zero-priced records,
' mail stream splits and the distinct pallet, tray and bundle levels; when UseNewCerts is set it
' first fills missing split indicators with XX. CertificationExport picks one of five joined
' queries from the sort options, copies the rows into a rebuilt CertExportTable while reformatting
' and numbering them, appends the unsorted addlist records, and then checks the row counts.
' GetImportFirstLine reads from the path held in certInputFile, so that field must be set before
' the call. Option Compare Text makes the module's string comparisons, InStr and Select Case
' ignore letter case.
Option Compare Text

Module modPAVECertifcation
    ''' <summary>
    ''' When True, the test reports fill missing MailStreamSplitIndicator values with XX, and for
    ''' pallet jobs the export takes CIN verbiage from the pallet's second line.
    ''' </summary>
    Public UseNewCerts As Boolean
    Public useNewVBSort As Boolean
    ''' <summary>
    ''' Path read by GetImportFirstLine; it must be assigned before that call.
    ''' </summary>
    Public certInputFile As String

    ''' <summary>
    ''' Returns the value GetLine reads from the file named by certInputFile, or an empty string
    ''' when opening or reading fails. On error 70 (permission denied) it waits about two seconds
    ''' and starts again at L0, at most three times, so there are four attempts in all before it
    ''' gives up.
    ''' </summary>
    Public Function GetImportFirstLine() As String
        On Error GoTo L2

        'Multiple instances of iAddress can cause readonly issues, this code works around the issue when it is seen by re-trying

        Dim LineCount As Short
        Dim file As Short
        Dim fileName As String

        ' LineCount counts retries, not lines; it is the limit for the error-70 loop.
        LineCount = 0
        fileName = certInputFile
L0:
        ' A new file number is taken on each attempt, because a retry re-enters here.
        file = FreeFile()
        FileOpen(file, fileName, OpenMode.Input)

        GetImportFirstLine = GetLine(file)
L1:
        ' Reached on success and also through Resume L1 after a failure, so both paths leave
        ' through the close step.
        FileClose(file)

        Exit Function

L2:
        ' Only error 70 is retried. With LineCount at 0, 1 and 2 the condition holds, so the third
        ' retry is the last one; any other error goes straight to the empty result.
        If Err.Number = 70 And LineCount < 3 Then
            LineCount = LineCount + 1
            ' DoEvents lets the window process pending messages before the two-second pause, so
            ' the interface does not freeze completely during a retry.
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(2000)
            Resume L0
        End If

        ' An empty result tells the caller the read failed; Resume L1 then leaves the handler
        ' through the close step instead of exiting from inside it.
        GetImportFirstLine = ""
        Resume L1

    End Function


    ''' <summary>
    ''' Writes the ADO form of the certification test report and overwrites filename. Each section
    ''' first checks that its table, and where needed its field, exists; if not, it prints a
    ''' one-line explanation instead of querying, so a job with only some tables still gets every
    ''' section line. When UseNewCerts is set it changes data: null split indicators in Pallet, TRAY
    ''' and Bundle become XX. Errors are not trapped here and go to the caller.
    ''' </summary>
    Public Sub CertificationTestReport(ByRef db As DBADO, ByRef filename As String, ByRef errorMsg As String)
        Dim outfile As Short
        outfile = FreeFile()
        ' OpenMode.Output truncates an existing file, so each call writes a new report rather than
        ' appending.
        FileOpen(outfile, filename, OpenMode.Output)
        ' The sort error block appears only when errorMsg has non-blank text, framed by two banner
        ' lines and followed by two empty lines.
        If errorMsg.Trim.Length > 0 Then
            PrintLine(outfile, "---------------- SORT ERROR ----------------")
            PrintLine(outfile, errorMsg)
            PrintLine(outfile, "---------------- SORT ERROR ----------------")
            PrintLine(outfile, "")
            PrintLine(outfile, "")

        End If

        Dim rs As ADODB.Recordset

        If db.DoesTableExist("addlist") Then
            ' count(*) returns one row even when addlist is empty, so this line normally reports a
            ' number, 0 when no price is zero.
            rs = db.OpenRecordSet("select count(*) as CC from addlist where price=0")
            rs.MoveFirst()
            If rs.EOF Then
                PrintLine(outfile, "Price Check: Query Failure <check addlist>")
            Else
                PrintLine(outfile, "Price Check: " & FVADODB(rs!CC) & " zero prices.")
            End If

            rs.Close()
        Else
            PrintLine(outfile, "Price Check: Addlist does not exist")
        End If

        ' This runs before the split query below, so rows that had no indicator are listed under
        ' XX rather than as a blank entry.
        If UseNewCerts = True Then
            If db.DoesTableExist("Pallet") Then
                db.Execute("update Pallet set MailStreamSplitIndicator = ""XX"" where MailStreamSplitIndicator is null")
            End If
            If db.DoesTableExist("TRAY") Then
                db.Execute("update TRAY set MailStreamSplitIndicator = ""XX"" where MailStreamSplitIndicator is null")
            End If
            If db.DoesTableExist("Bundle") Then
                db.Execute("update Bundle set MailStreamSplitIndicator = ""XX"" where MailStreamSplitIndicator is null")
            End If

        End If
        ' Each value is appended with a leading comma and space, which the Mid call below removes
        ' from the start.
        Dim msplits As String = ""
        ' Both tables must exist for the split line. The field checks inside still skip a table
        ' that lacks the indicator column.
        If db.DoesTableExist("Tray") And db.DoesTableExist("Pallet") Then
            If db.DoesFieldExist("Tray", "MailStreamSplitIndicator") Then
                ' Tray values are appended without checking; GROUP BY already makes them distinct
                ' within Tray.
                rs = db.OpenRecordSet("SELECT TRAY.MailStreamSplitIndicator AS SI From Tray GROUP BY MailStreamSplitIndicator")
                Do While rs.EOF = False
                    msplits = msplits & ", " & FVADODB(rs!SI)
                    rs.MoveNext()
                Loop
                rs.Close()
            End If
            If db.DoesFieldExist("Pallet", "MailStreamSplitIndicator") Then
                rs = db.OpenRecordSet("SELECT Pallet.MailStreamSplitIndicator AS SI From Pallet GROUP BY MailStreamSplitIndicator")
                Do While rs.EOF = False
                    ' A Pallet value is added only when it does not already appear anywhere in the
                    ' text built so far, which merges values shared with Tray. Example: Tray gives
                    ' A and B and Pallet gives B and C, so msplits becomes ", A, B, C" and the
                    ' printed line reads A, B, C.
                    If InStr(msplits, FVADODB(rs!SI)) = 0 Then
                        msplits = msplits & ", " & FVADODB(rs!SI)
                    End If
                    rs.MoveNext()
                Loop
                rs.Close()
            End If
            ' Mid from position 3 drops the leading comma and space that the first append put in
            ' front of the first value.
            PrintLine(outfile, "Mail Splits: " & Mid(msplits, 3))
        Else
            PrintLine(outfile, "Mail Splits: Tray and/or Pallet table does not exist")
        End If

        ' Builds the same comma-joined list as msplits, for the distinct pallet levels.
        Dim pallets As String = ""
        If db.DoesTableExist("Pallet") Then
            If db.DoesFieldExist("Pallet", "Pallet_Level") Then

                rs = db.OpenRecordSet("SELECT Pallet_Level From Pallet GROUP BY Pallet_Level")

                Do While rs.EOF = False
                    pallets = pallets & ", " & FVADODB(rs!Pallet_Level)
                    rs.MoveNext()
                Loop
                rs.Close()

                ' Space(4) pads the list before Mid drops the first two characters. With levels 1
                ' and 2 the text ", 1, 2    " prints as "1, 2    "; with no rows, only blanks
                ' follow the label.
                PrintLine(outfile, "Pallet Levels: " & Mid(pallets & Space(4), 3))
            Else

                PrintLine(outfile, "Pallet Levels: Pallet_Level field does not exist in table Pallet")
            End If
        Else
            PrintLine(outfile, "Pallet Levels: Pallet table does not exist")
        End If

        Dim trays As String = ""
        If db.DoesTableExist("Tray") Then
            If db.DoesFieldExist("Tray", "Tray_Level") Then
                rs = db.OpenRecordSet("SELECT Tray_Level From Tray GROUP BY Tray_Level")

                Do While rs.EOF = False
                    trays = trays & ", " & FVADODB(rs!Tray_Level)
                    rs.MoveNext()
                Loop
                rs.Close()

                PrintLine(outfile, "Tray Levels: " & Mid(trays & Space(4), 3))
            Else

                PrintLine(outfile, "Tray Levels: Field Tray_Level does not exist in table Tray")
            End If
        Else
            PrintLine(outfile, "Tray Levels: Tray tables does not exist")
        End If

        Dim bundles As String = "s"
        If db.DoesTableExist("bundle") Then
            If db.DoesFieldExist("bundle", "bunType") Then
                ' Distinct bunType values from bundle, appended in the same comma-joined way as
                ' the pallet and tray levels.
                rs = db.OpenRecordSet("SELECT bunType From bundle GROUP BY bunType")

                Do While rs.EOF = False
                    bundles = bundles & ", " & FVADODB(rs!bunType)
                    rs.MoveNext()
                Loop
                rs.Close()

                PrintLine(outfile, "Bundle Levels: " & Mid(bundles & Space(4), 3))
            Else

                PrintLine(outfile, "Bundle Levels: Field bunType does not exist in table bundle")
            End If
        Else
            PrintLine(outfile, "Bundle Levels: bundle table does not exist")
        End If

        ' Closing the file number flushes the written lines to disk.
        FileClose(outfile)

    End Sub

    ''' <summary>
    ''' OLE DB form of the same report, with the same sections, the same XX update under UseNewCerts
    ''' and the same texts. It writes through a StreamWriter in ASCII with append off, so an
    ''' existing file is replaced, and the Using block closes the writer even when a query throws.
    ''' Only ArgumentException is caught and discarded, such as one raised by the StreamWriter for
    ''' an empty or malformed path; other exceptions reach the caller.
    ''' </summary>
    Public Sub CertificationTestReport(ByRef db As DBOLE, filename As String, errorMsg As String)

        Try
            Using outfile As New System.IO.StreamWriter(filename, False, System.Text.Encoding.ASCII)
                ' IsNullOrWhiteSpace also accepts Nothing, so a null errorMsg just leaves out the
                ' error block.
                If Not String.IsNullOrWhiteSpace(errorMsg) Then

                    outfile.WriteLine("---------------- SORT ERROR ----------------")
                    outfile.WriteLine(errorMsg)
                    outfile.WriteLine("---------------- SORT ERROR ----------------")
                    outfile.WriteLine("")
                    outfile.WriteLine("")

                End If

                ' The count query runs on the shared db.connection, and each command and reader is
                ' disposed by its Using block before the next query.
                If db.DoesTableExist("addlist") Then
                    Using cmd As New OleDb.OleDbCommand("select count(*) as CC from addlist where price=0", db.connection)

                        Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                            ' The aggregate query returns a single row, so the failure text is
                            ' written only when the reader returns none.
                            If rs.Read = True Then
                                outfile.WriteLine("Price Check:" & Space(1) & FVS(rs, "CC") & Space(1) & "zero prices.")
                            Else
                                outfile.WriteLine("Price Check: Query Failure <check addlist>")
                            End If
                        End Using

                    End Using
                Else
                    outfile.WriteLine("Price Check: Addlist does not exist")
                End If

                If UseNewCerts = True Then
                    If db.DoesTableExist("Pallet") Then
                        ' Single-quoted literals are used here, while the ADO form doubles the
                        ' double quotes; both set the same XX value.
                        db.Execute("update Pallet set MailStreamSplitIndicator = 'XX' where MailStreamSplitIndicator is null")
                    End If
                    If db.DoesTableExist("TRAY") Then
                        db.Execute("update TRAY set MailStreamSplitIndicator = 'XX' where MailStreamSplitIndicator is null")
                    End If
                    If db.DoesTableExist("Bundle") Then
                        db.Execute("update Bundle set MailStreamSplitIndicator = 'XX' where MailStreamSplitIndicator is null")
                    End If

                End If
                Dim msplits As String = String.Empty
                ' AndAlso skips the Pallet check when Tray is missing; if either table is missing,
                ' the fallback line is printed.
                If db.DoesTableExist("Tray") AndAlso db.DoesTableExist("Pallet") Then
                    If db.DoesFieldExist("Tray", "MailStreamSplitIndicator") Then
                        Using cmd As New OleDb.OleDbCommand("SELECT TRAY.MailStreamSplitIndicator AS SI FROM Tray GROUP BY MailStreamSplitIndicator", db.connection)
                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                                Do While rs.Read = True
                                    msplits = msplits & ", " & FVS(rs, "SI")
                                Loop
                            End Using

                        End Using
                    End If
                    If db.DoesFieldExist("Pallet", "MailStreamSplitIndicator") Then
                        Using cmd As New OleDb.OleDbCommand("SELECT Pallet.MailStreamSplitIndicator AS SI FROM Pallet GROUP BY MailStreamSplitIndicator", db.connection)
                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                                Do While rs.Read = True
                                    ' String.Contains compares ordinally and case-sensitively,
                                    ' unlike InStr under Option Compare Text in the ADO form, so
                                    ' values that differ only in case are both listed here.
                                    If Not msplits.Contains(FVS(rs, "SI")) Then
                                        msplits = msplits & ", " & FVS(rs, "SI")
                                    End If
                                Loop
                            End Using
                        End Using
                    End If
                    outfile.WriteLine("Mail Splits:" & Space(1) & Mid(msplits, 3))
                Else
                    outfile.WriteLine("Mail Splits: Tray and/or Pallet table does not exist")
                End If

                ' Pallet, tray and bundle levels follow the same pattern as the ADO report, each
                ' as a comma-joined list trimmed by Mid.
                Dim pallets As String = ""
                If db.DoesTableExist("Pallet") Then
                    If db.DoesFieldExist("Pallet", "Pallet_Level") Then

                        Using cmd As New OleDb.OleDbCommand("SELECT Pallet_Level From Pallet GROUP BY Pallet_Level", db.connection)
                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                                Do While rs.Read = True
                                    pallets = pallets & ", " & FVS(rs, "Pallet_Level")
                                Loop
                            End Using
                        End Using

                        ' Same trimming as the ADO report: the leading comma and space are removed
                        ' and four spaces of padding stay after the list.
                        outfile.WriteLine("Pallet Levels: " & Mid(pallets & Space(4), 3))
                    Else

                        outfile.WriteLine("Pallet Levels: Pallet_Level field does not exist in table Pallet")
                    End If
                Else
                    outfile.WriteLine("Pallet Levels: Pallet table does not exist")
                End If

                Dim trays As String = String.Empty
                If db.DoesTableExist("Tray") Then
                    If db.DoesFieldExist("Tray", "Tray_Level") Then
                        Using cmd As New OleDb.OleDbCommand("SELECT Tray_Level From Tray GROUP BY Tray_Level", db.connection)
                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                                Do While rs.Read = True
                                    trays = trays & ", " & FVS(rs, "Tray_Level")
                                Loop
                            End Using
                        End Using

                        outfile.WriteLine("Tray Levels: " & Mid(trays & Space(4), 3))
                    Else

                        outfile.WriteLine("Tray Levels: Field Tray_Level does not exist in table Tray")
                    End If
                Else
                    outfile.WriteLine("Tray Levels: Tray tables does not exist")
                End If

                Dim bundles As String = "s"
                If db.DoesTableExist("bundle") Then
                    If db.DoesFieldExist("bundle", "bunType") Then

                        Using cmd As New OleDb.OleDbCommand("SELECT bunType From bundle GROUP BY bunType", db.connection)
                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader

                                Do While rs.Read = True
                                    bundles = bundles & ", " & FVS(rs, "bunType")
                                Loop

                            End Using
                        End Using

                        outfile.WriteLine("Bundle Levels: " & Mid(bundles & Space(4), 3))
                    Else

                        outfile.WriteLine("Bundle Levels: Field bunType does not exist in table bundle")
                    End If
                Else
                    outfile.WriteLine("Bundle Levels: bundle table does not exist")
                End If
            End Using
        Catch aex As ArgumentException
            'Do Not Throw

        End Try
    End Sub

    ''' <summary>
    ''' Builds CertExportTable from the sorted job. Returns an empty string on success, or an error
    ''' text tagged with errPhase on failure. It changes the job's data permanently: null pallet ids
    ''' become 99999, and CertExportTable is dropped and recreated. Phases: 0 chooses column
    ''' expressions; 1 builds and runs the main query and creates the table; 2 copies sorted rows; 3
    ''' appends unsorted rows; 4 and 5 count. Count mismatches only show a message box and do not
    ''' change the returned text.
    ''' </summary>
    Public Function CertificationExport(ByRef db As DBOLE, ByRef soptions As USSortOptions) As String
        Dim errMsg As String
        ' Records how far the export got. Its value goes into the returned error text, so a
        ' failure can be traced to a stage.
        Dim errPhase As String = "0"
        Dim CertificationSQL As String
        Dim TrayOrderCol As String
        Dim firmResNameCol As String
        Dim CINVerbiageCol As String
        Dim BunTypeCol As String

        Try

            ' The inner Try turns any failure into errMsg; the outer Try's Finally calls UnsetPBar
            ' on both paths.
            Try
                ' Only for mail class 102 flats in containers coded T: pieces in FSS or FSF trays
                ' report bundle type 5DGS whatever their own BunType is.
                If soptions.MailClass = 102 And soptions.PieceType = "FLAT" And soptions.USContainerTypeCode = "T" Then
                    BunTypeCol = "iif([TRAY].[TRAY_LEVEL]='FSS' or [TRAY].[TRAY_LEVEL]='FSF', '5DGS', [Qual_Report_Body].[BunType]) as BunType"
                ElseIf soptions.PieceType = "LETTER" Then
                    'added condition to underline the logic that for some USPS categories, we no longer record the 5DGS BunType for reduced overflow CONSPLIT pieces to the Tray_Level per our 5DGS improvement, but other categories we will still want to use TRAY_LEVEL instead if they are not 5DGS bundled. In the report they should be left blank or fall into another BunType.

                    'When the letter piece is group packed, the BunType is empty or null and ReducedOverflow is 'N', the tray's level is used.
                    BunTypeCol = "iif(([Qual_Report_Body].[Group_Pack_Indicator]='G' or [Qual_Report_Body].[Group_Pack_Indicator]='C') and ([Qual_Report_Body].[BunType] = '' or [Qual_Report_Body].[BunType] is null) and [Qual_Report_Body].[ReducedOverflow] ='N', [TRAY].[TRAY_LEVEL], [Qual_Report_Body].[BunType]) as BunType"


                Else
                    ' In all other cases the stored BunType is passed through unchanged.
                    BunTypeCol = "[Qual_Report_Body].[BunType] as BunType"
                End If

                ' For pallet jobs under UseNewCerts, the pallet's second line replaces the tray's
                ' CIN verbiage when it is non-null, non-empty and the pallet's Courtesy flag is N;
                ' otherwise the tray value is used.
                If (soptions.BundlesOnPallets Or soptions.Pallets) And UseNewCerts Then
                    CINVerbiageCol = "iif(NOT [Pallet].[Pallet_Line2] IS NULL and [Pallet].[Pallet_Line2]<>'' and [Pallet].[Courtesy]='N', [Pallet].[Pallet_Line2], [TRAY].[CIN_Verbiage]) as CIN_Verbiage"
                Else
                    CINVerbiageCol = "[TRAY].[CIN_Verbiage]"

                End If
                ' Null pallet ids are set to 99999 in addlist, BUNDLE and TRAY because every query
                ' below joins on pallet id equality, and a null never matches, so those pieces
                ' would drop out. The change is written to the job tables and remains after the
                ' export.
                db.Execute("update addlist set PALLET=99999 where pallet is null")
                db.Execute("update BUNDLE set PALLET_ID=99999 where PALLET_ID is null")
                db.Execute("update TRAY set PALLET_ID=99999 where PALLET_ID is null")
                ' ORDER_REPORT drives tray numbering and ordering when TRAY has that field, except
                ' for simple variable piece jobs, which use TRAY_NUM. So in the simple variable
                ' piece branch TrayOrderCol is always [TRAY_NUM].
                If db.DoesFieldExist("TRAY", "ORDER_REPORT") AndAlso Not soptions.SimpleVariablePiece Then  ' might need to come up with another way of checking for this.
                    TrayOrderCol = "[ORDER_REPORT]"
                Else
                    TrayOrderCol = "[TRAY_NUM]"
                End If

                ' Both choices are aliased FirmResident, so later code finds the column under one
                ' name whichever source is used.
                If db.DoesFieldExist("addlist", "F2") Then
                    firmResNameCol = "[addlist].[F2] AS FirmResident"
                Else
                    firmResNameCol = "[NAME1] AS FirmResident"
                End If

                errPhase = "1"
                ' The five branches are tried in order and the first match wins: bundles on
                ' pallets, pallets, mail class 101 with co-traying, simple variable piece, then
                ' the default. All five select their columns in the same order, and
                ' CertExportTable takes its columns from whichever query runs.
                If soptions.BundlesOnPallets Then
                    ' Bundles-on-pallets branch: addlist joins Qual_Report_Body on pallet, bundle
                    ' part and tray, inner joins Pallet and left joins Tray, so a piece with no
                    ' matching tray still appears with empty tray columns. Pallet and tray numbers
                    ' are zero-padded to six places (pallet 42 gives 000042), and group-packed
                    ' rows (G or C) report BundlePartNum as their bundle number.
                    CertificationSQL = " SELECT [addlist].[F1] AS SequenceNumber, " & firmResNameCol & ", [addlist].[ADD], [addlist].[CITY], " &
                    " [addlist].[STATE], [addlist].[ZIP], [addlist].[ZIP_4], [addlist].[DELIVERY_POINT], " &
                    " [addlist].[CARRIER_ROUTE], Left([addlist].[ELOT],4) AS ElotSeq, Mid([addlist].[elot],5) AS ElotASC, [addlist].[WALK] AS WalkSeq, " &
                    " [addlist].[RESBUS] AS BusRes, [addlist].[COUNTY_CODE] AS PieceEntry, [addlist].[F14] AS MailClassification, [addlist].[F15] AS CustCode, " &
                    " [addlist].[F16] AS PostPayment, [addlist].[F17] AS AmountAffiex, [addlist].[F18] AS MailPieceCode, [JOB_SORT_DETAILS].[PieceWeight], " &
                    " [JOB_SORT_DETAILS].[PieceThick], [JOB_SORT_DETAILS].[PieceLength], [JOB_SORT_DETAILS].[PieceHeight], ' ' AS BarcodeVerifier, " &
                    " ' ' AS Filler, [JOB_SORT_DETAILS].[OriginZip], right('000000' & [addlist].[PALLET], 6) AS PalletID, [Pallet].[Pallet_line1] AS PalletLine1, " &
                    " [Pallet].[Pallet_Level] AS PalletSortLevel, [Pallet].[Pallet_Dest] AS PalletZip, right('000000' & [Tray]." & TrayOrderCol & ",6) as tray_num, [Tray].[TRAY_LINE1], " &
                    " [Tray].[CONTAINER_TYPE], [Tray].[TRAY_LEVEL], [Tray].[PKG_DEST] as Tray_Pkg_Dest, ' ' as Cin_Code, " &
                    " [Tray].[Tray_process_code], " & CINVerbiageCol & ", iif([Qual_Report_Body].[Group_Pack_Indicator] = 'C', 'B', [Qual_Report_Body].[Group_Pack_Indicator]), iif([Qual_Report_Body].[Group_Pack_Indicator]='G' or [Qual_Report_Body].[group_Pack_Indicator]='C', [Qual_Report_Body].[BundlePartNum], [Qual_Report_Body].[BundleNum]) as BundleNum, " & BunTypeCol & ", [Qual_Report_Body].[Bundle_Dest]," &
                    " [addlist].[ZIP] as schemed_zips, [addlist].[RATE_CODE], " &
                    " [addlist].[Zone] AS ZoneAns, ' ' AS DestinationEntryAns, [Qual_Report_Body].[MailStreamSplitIndicator], [addlist].[OEL] AS OEL, " &
                    " ' ' AS KeyLine, ' ' AS FirstManifest, ' ' AS LastManifest, ' ' AS PostagePaymentMethod, " &
                    " [addlist].[Price], 'N' AS ParcelBarcodeDiscount, ' ' AS ManifestBatchPostage, right('0000000' & ([addlist].[ListOrder]), 7) as Lorder, " &
                    " ' ' AS LineFeed "
                    'linefeed is not gonna show up in the actual export, it is added in the script to be converted to CR LF

                    CertificationSQL = CertificationSQL & " FROM (([Qual_Report_Body] INNER JOIN ([addlist] INNER JOIN [JOB_SORT_DETAILS] ON [addlist].[JobDetailsID] = [JOB_SORT_DETAILS].[ID]) " &
                        " ON ([Qual_Report_Body].[Pallet_ID] = [addlist].[PALLET]) AND ([Qual_Report_Body].[BundlePartNum] = [addlist].[QUALID]) AND ([Qual_Report_Body].[TRAY_NUM] = [addlist].[TRAY_NUM])) INNER JOIN [Pallet] ON [addlist].[Pallet] = [Pallet].[Pallet_ID]) LEFT JOIN [Tray] ON ([addlist].[TRAY_NUM] = [Tray].[TRAY_NUM]) AND " &
                        " ([addlist].[Pallet] = [Tray].[Pallet_ID]) " &
                        " ORDER BY [addlist].[PALLET], [Tray]." & TrayOrderCol & ", [Qual_Report_Body].[BundlePartNum], [Qual_Report_Body].[BundlePartNum], [addlist].[ListOrder], [addlist].[iAddressID]"
                ElseIf soptions.Pallets Then

                    ' Pallets branch: only G rows use BundlePartNum. G rows take the tray's
                    ' PKG_DEST as destination when the tray level is FSS or FSF, and Piece_Dest
                    ' otherwise; every other row keeps Bundle_Dest.
                    CertificationSQL = " SELECT [addlist].[F1] AS SequenceNumber, " & firmResNameCol & ", [addlist].[ADD], [addlist].[CITY], " &
                    " [addlist].[STATE], [addlist].[ZIP], [addlist].[ZIP_4], [addlist].[DELIVERY_POINT], " &
                    " [addlist].[CARRIER_ROUTE], Left([addlist].[ELOT],4) AS ElotSeq, Mid([addlist].[elot],5) AS ElotASC, [addlist].[WALK] AS WalkSeq, " &
                    " [addlist].[RESBUS] AS BusRes, [addlist].[COUNTY_CODE] AS PieceEntry, [addlist].[F14] AS MailClassification, [addlist].[F15] AS CustCode, " &
                    " [addlist].[F16] AS PostPayment, [addlist].[F17] AS AmountAffiex, [addlist].[F18] AS MailPieceCode, [JOB_SORT_DETAILS].[PieceWeight], " &
                    " [JOB_SORT_DETAILS].[PieceThick], [JOB_SORT_DETAILS].[PieceLength], [JOB_SORT_DETAILS].[PieceHeight], ' ' AS BarcodeVerifier, " &
                    " ' ' AS Filler, [JOB_SORT_DETAILS].[OriginZip], right('000000' & [addlist].[PALLET], 6) AS PalletID, [Pallet].[Pallet_line1] AS PalletLine1, " &
                    " [Pallet].[Pallet_Level] AS PalletSortLevel, [Pallet].[Pallet_Dest] AS PalletZip, right('000000' & [Tray]." & TrayOrderCol & ",6) as tray_num, [Tray].[TRAY_LINE1], " &
                    " [Tray].[CONTAINER_TYPE], [Tray].[TRAY_LEVEL], [Tray].[PKG_DEST] as Tray_Pkg_Dest, ' ' as Cin_Code, " &
                    " [Tray].[Tray_process_code], " & CINVerbiageCol & ", iif([Qual_Report_Body].[Group_Pack_Indicator] = 'C', 'B', [Qual_Report_Body].[Group_Pack_Indicator]), iif([Qual_Report_Body].[Group_Pack_Indicator]='G', [Qual_Report_Body].[BundlePartNum], [Qual_Report_Body].[BundleNum]) as BundleNum, " & BunTypeCol & ", iif([Qual_Report_Body].[group_Pack_Indicator]='G', iif([Tray].[TRAY_LEVEL]='FSS' or [Tray].[TRAY_LEVEL]='FSF', [Tray].[PKG_DEST], [Qual_Report_Body].[Piece_Dest]), [Qual_Report_Body].[Bundle_Dest])," &
                    " [addlist].[ZIP] as schemed_zips, [addlist].[RATE_CODE], " &
                    " [addlist].[Zone] AS ZoneAns, ' ' AS DestinationEntryAns, [Qual_Report_Body].[MailStreamSplitIndicator], [addlist].[OEL] AS OEL, " &
                    " ' ' AS KeyLine, ' ' AS FirstManifest, ' ' AS LastManifest, ' ' AS PostagePaymentMethod, " &
                    " [addlist].[Price], 'N' AS ParcelBarcodeDiscount, ' ' AS ManifestBatchPostage, right('0000000' & ([addlist].[ListOrder]), 7) as Lorder, " &
                    " ' ' AS LineFeed "
                    ' Same joins as the bundles-on-pallets branch. Rows are ordered by pallet,
                    ' tray order column, bundle part and list order, and iAddressID breaks ties.
                    CertificationSQL = CertificationSQL & " FROM (([Qual_Report_Body] INNER JOIN ([addlist] INNER JOIN [JOB_SORT_DETAILS] ON [addlist].[JobDetailsID] = [JOB_SORT_DETAILS].[ID]) " &
                        " ON ([Qual_Report_Body].[Pallet_ID] = [addlist].[PALLET]) AND ([Qual_Report_Body].[BundlePartNum] = [addlist].[QUALID]) AND ([Qual_Report_Body].[TRAY_NUM] = [addlist].[TRAY_NUM])) INNER JOIN [Pallet] ON [addlist].[Pallet] = [Pallet].[Pallet_ID]) LEFT JOIN [Tray] ON ([addlist].[TRAY_NUM] = [Tray].[TRAY_NUM]) AND " &
                        " ([addlist].[Pallet] = [Tray].[Pallet_ID]) " &
                        " ORDER BY [addlist].[PALLET], [Tray]." & TrayOrderCol & ", [Qual_Report_Body].[BundlePartNum], [Qual_Report_Body].[BundlePartNum], [addlist].[ListOrder], [addlist].[iAddressID]"

                ElseIf soptions.MailClass = 101 And soptions.CoTraying Then
                    ' Co-traying branch for mail class 101: Tray is inner joined, so only pieces
                    ' with a tray row appear. Pallet columns are blank. The tray column is
                    ' ORDER_REPORT zero-padded to six characters whatever TrayOrderCol holds, so 7
                    ' gives 000007. The tray's CIN_Verbiage is always used here instead of
                    ' CINVerbiageCol.
                    CertificationSQL = " SELECT [addlist].[F1] AS SequenceNumber, " & firmResNameCol & ", [addlist].[ADD], [addlist].[CITY], " &
                    " [addlist].[STATE], [addlist].[ZIP], [addlist].[ZIP_4], [addlist].[DELIVERY_POINT], " &
                    " [addlist].[CARRIER_ROUTE], Left([addlist].[ELOT],4) AS ElotSeq, Mid([addlist].[elot],5) AS ElotASC, [addlist].[WALK] AS WalkSeq, " &
                    " [addlist].[RESBUS] AS BusRes, [addlist].[COUNTY_CODE] AS PieceEntry, [addlist].[F14] AS MailClassification, [addlist].[F15] AS CustCode, " &
                    " [addlist].[F16] AS PostPayment, [addlist].[F17] AS AmountAffiex, [addlist].[F18] AS MailPieceCode, [JOB_SORT_DETAILS].[PieceWeight], " &
                    " [JOB_SORT_DETAILS].[PieceThick], [JOB_SORT_DETAILS].[PieceLength], [JOB_SORT_DETAILS].[PieceHeight], ' ' AS BarcodeVerifier, " &
                    " ' ' AS Filler, [JOB_SORT_DETAILS].[originZip], ' ' AS PalletID, ' ' AS PalletLine1, " &
                    " ' ' AS PalletSortLevel, ' ' AS PalletZip, String(6 - len([Tray].[ORDER_REPORT]), '0') & [Tray].[ORDER_REPORT], [Tray].[TRAY_LINE1], " &
                    " [Tray].[CONTAINER_TYPE], [Tray].[TRAY_LEVEL], [Tray].[PKG_DEST] as Tray_Pkg_Dest, [Tray].[Cin_Code], " &
                    " [Tray].[Tray_process_code], [Tray].[CIN_Verbiage], iif([Qual_Report_Body].[Group_Pack_Indicator] = 'C', 'B', [Qual_Report_Body].[Group_Pack_Indicator]), [Qual_Report_Body].[BundlePartNum] as BundleNum, " & BunTypeCol & ", [Qual_Report_Body].[Bundle_Dest]," &
                    " [addlist].[ZIP] as schemed_zips, [addlist].[Rate_Code], " &
                    " [addlist].[Zone] AS ZoneAns, ' ' as DestinationEntryAns, [Qual_Report_Body].[MailStreamSplitIndicator], [addlist].[OEL] as OEL, " &
                    " ' ' AS KeyLine, ' ' AS FirstManifest, " &
                    " ' ' AS LastManifest, ' '  as PostagePaymentMethod, " &
                    " [addlist].[price], 'N' as ParcelBarcodeDiscount, ' ' as ManifestBatchPostage, right('0000000' & ([addlist].[ListOrder]), 7) as Lorder, " &
                    " ' ' AS LineFeed "
                    ' Tray, addlist and Qual_Report_Body must agree on tray number and pallet id,
                    ' which depends on the 99999 fill above for rows that had no pallet.
                    CertificationSQL = CertificationSQL & " FROM [Qual_Report_Body] INNER JOIN ([Tray] INNER JOIN ([addlist] INNER JOIN [JOB_SORT_DETAILS] ON [addlist].[JobDetailsID] = [JOB_SORT_DETAILS].[ID]) ON [Tray].[TRAY_NUM]  = [addlist].[TRAY_NUM] and ([Tray].[PALLET_ID] = [addlist].[PALLET])) ON ([Qual_Report_Body].[BundlePartNum] = [addlist].[QUALID]) AND ([Qual_Report_Body].[TRAY_NUM] = [addlist].[TRAY_NUM]) " &
                    " and ([Qual_Report_Body].[PALLET_ID] = [addlist].[PALLET]) ORDER BY [Tray].[pallet_id], [Tray].[ORDER_REPORT], [Qual_Report_Body].[BundlePartNum], [Qual_Report_Body].[BundlePartNum], [addlist].[ListOrder], [addlist].[iAddressID]"

                ElseIf soptions.SimpleVariablePiece Then

                    ' Simple variable piece branch: weight, thickness, length and height come from
                    ' addlist instead of JOB_SORT_DETAILS, and C group packing is reported as G.
                    ' Keyline, first and last manifest ids and the price_sum batch postage are
                    ' filled from the job. The destination is Piece_Dest only for G rows whose
                    ' ReducedOverflow is N.
                    CertificationSQL = " SELECT [addlist].[F1] AS SequenceNumber, " & firmResNameCol & ", [addlist].[ADD], [addlist].[CITY], " &
                    " [addlist].[STATE], [addlist].[ZIP], [addlist].[ZIP_4], [addlist].[DELIVERY_POINT], " &
                    " [addlist].[CARRIER_ROUTE], Left([addlist].[ELOT],4) AS ElotSeq, Mid([addlist].[elot],5) AS ElotASC, [addlist].[WALK] AS WalkSeq, " &
                    " [addlist].[RESBUS] AS BusRes, [addlist].[COUNTY_CODE] AS PieceEntry, [addlist].[F14] AS MailClassification, [addlist].[F15] AS CustCode, " &
                    " [addlist].[F16] AS PostPayment, [addlist].[F17] AS AmountAffiex, [addlist].[F18] AS MailPieceCode, [addlist].[us_weight_oz] as PieceWeight, " &
                    " [addlist].[us_thickness_in] as PieceThick, [addlist].[F21] as PieceLength, [addlist].[F22] as PieceHeight, ' ' AS BarcodeVerifier, " &
                    " ' ' AS Filler, [JOB_SORT_DETAILS].[originZip], ' ' AS PalletID, ' ' AS PalletLine1, " &
                    " ' ' AS PalletSortLevel, ' ' AS PalletZip, String(6 - len([Tray]." & TrayOrderCol & "), '0') & [Tray].[TRAY_NUM], [Tray].[TRAY_LINE1], " &
                    " [Tray].[CONTAINER_TYPE], [Tray].[TRAY_LEVEL], [Tray].[PKG_DEST] as Tray_Pkg_Dest, [Tray].[Cin_Code], " &
                    " [Tray].[Tray_process_code], " & CINVerbiageCol & ", iif([Qual_Report_Body].[Group_Pack_Indicator] = 'C', 'G', [Qual_Report_Body].[Group_Pack_Indicator]), [Qual_Report_Body].[BundlePartNum] as BundleNum, " & BunTypeCol & ", iif([Qual_Report_Body].[group_Pack_Indicator]='G' AND [Qual_Report_Body].[ReducedOverflow]='N', [Qual_Report_Body].[Piece_Dest], [Qual_Report_Body].[Bundle_Dest])," &
                    " [addlist].[ZIP] as schemed_zips, [addlist].[Rate_Code], " &
                    " [addlist].[Zone] AS ZoneAns, ' ' as DestinationEntryAns, " &
                    " [Qual_Report_Body].[MailStreamSplitIndicator], [addlist].[OEL] as OEL, " &
                    " [addlist].[keyline] AS KeyLine, [Qual_Report_Body].[piece_first_id] AS FirstManifest, [Qual_Report_Body].[piece_last_id] AS LastManifest, ' '  as PostagePaymentMethod, " &
                    " [addlist].[price], 'N' as ParcelBarcodeDiscount, [Qual_Report_Body].[price_sum] as ManifestBatchPostage, right('0000000' & ([addlist].[ListOrder]), 7) as Lorder, " &
                    " ' ' AS LineFeed "
                    ' Ordering starts with Qual_Report_Body's ORDER_REPORT before pallet and tray,
                    ' unlike the other branches.
                    CertificationSQL = CertificationSQL & " FROM [Qual_Report_Body] INNER JOIN ([Tray] INNER JOIN ([addlist] INNER JOIN [JOB_SORT_DETAILS] ON [addlist].[JobDetailsID] = [JOB_SORT_DETAILS].[ID]) ON [Tray].[TRAY_NUM]  = [addlist].[TRAY_NUM] and ([Tray].[PALLET_ID] = [addlist].[PALLET])) ON ([Qual_Report_Body].[BundlePartNum] = [addlist].[QUALID]) AND ([Qual_Report_Body].[TRAY_NUM] = [addlist].[TRAY_NUM]) and ([Qual_Report_Body].[PALLET_ID] = [addlist].[PALLET]) " &
                    " ORDER BY [Qual_Report_Body].[ORDER_REPORT], [Tray].[pallet_id], [Tray]." & TrayOrderCol & ", [Qual_Report_Body].[BundlePartNum], [Qual_Report_Body].[BundlePartNum], [addlist].[ListOrder], [addlist].[iAddressID]"

                Else
                    ' Default branch: pallet columns are blank and the tray order column is padded
                    ' to six. BundleNum uses BundlePartNum for G or C packing and for AADC and
                    ' MAAD tray levels. Rows that are G, C with ReducedOverflow N, or AADC or MAAD
                    ' use the tray's PKG_DEST when the tray level is FSS or FSF or bunType ends in
                    ' S, and Piece_Dest otherwise. All other rows use Bundle_Dest.
                    CertificationSQL = " SELECT [addlist].[F1] AS SequenceNumber, " & firmResNameCol & ", [addlist].[ADD], [addlist].[CITY], " &
                        " [addlist].[STATE], [addlist].[ZIP], [addlist].[ZIP_4], [addlist].[DELIVERY_POINT], " &
                        " [addlist].[CARRIER_ROUTE], Left([addlist].[ELOT],4) AS ElotSeq, Mid([addlist].[elot],5) AS ElotASC, [addlist].[WALK] AS WalkSeq, " &
                        " [addlist].[RESBUS] AS BusRes, [addlist].[COUNTY_CODE] AS PieceEntry, [addlist].[F14] AS MailClassification, [addlist].[F15] AS CustCode, " &
                        " [addlist].[F16] AS PostPayment, [addlist].[F17] AS AmountAffiex, [addlist].[F18] AS MailPieceCode, [JOB_SORT_DETAILS].[PieceWeight], " &
                        " [JOB_SORT_DETAILS].[PieceThick], [JOB_SORT_DETAILS].[PieceLength], [JOB_SORT_DETAILS].[PieceHeight], ' ' AS BarcodeVerifier, " &
                        " ' ' AS Filler, [JOB_SORT_DETAILS].[originZip], ' ' AS PalletID, ' ' AS PalletLine1, " &
                        " ' ' AS PalletSortLevel, ' ' AS PalletZip, String(6 - len([Tray]." & TrayOrderCol & "), '0') & [Tray]." & TrayOrderCol & ", [Tray].[TRAY_LINE1], " &
                        " [Tray].[CONTAINER_TYPE], [Tray].[TRAY_LEVEL], [Tray].[PKG_DEST] as Tray_Pkg_Dest, [Tray].[Cin_Code], " &
                        " [Tray].[Tray_process_code], " & CINVerbiageCol & ", iif([Qual_Report_Body].[Group_Pack_Indicator] = 'C', 'B', [Qual_Report_Body].[Group_Pack_Indicator]), iif([Qual_Report_Body].[group_Pack_Indicator]='G' or [Qual_Report_Body].[TRAY_LEVEL]='AADC' or [Qual_Report_Body].[TRAY_LEVEL]='MAAD' or [Qual_Report_Body].[group_Pack_Indicator]='G' or [Qual_Report_Body].[group_Pack_Indicator]='C', [Qual_Report_Body].[BundlePartNum], [Qual_Report_Body].[BundleNum]) as BundleNum, " & BunTypeCol & ", iif([Qual_Report_Body].[group_Pack_Indicator]='G' or ([Qual_Report_Body].[group_Pack_Indicator]='C' and [Qual_Report_Body].[ReducedOverflow] = 'N') or [Qual_Report_Body].[TRAY_LEVEL]='AADC' or [Qual_Report_Body].[TRAY_LEVEL]='MAAD', iif([Tray].[TRAY_LEVEL]='FSS' or [Tray].[TRAY_LEVEL]='FSF' or right([bunType], 1) = 'S', [Tray].[PKG_DEST], [Qual_Report_Body].[Piece_Dest]), [Qual_Report_Body].[Bundle_Dest])," &
                        " [addlist].[ZIP] as schemed_zips, [addlist].[Rate_Code], " &
                        " [addlist].[Zone] AS ZoneAns, ' ' as DestinationEntryAns, " &
                        " [Qual_Report_Body].[MailStreamSplitIndicator], [addlist].[OEL] as OEL, " &
                        " ' ' AS KeyLine, ' ' AS FirstManifest, ' ' AS LastManifest, ' '  as PostagePaymentMethod, " &
                        " [addlist].[price], 'N' as ParcelBarcodeDiscount, ' ' as ManifestBatchPostage, right('0000000' & ([addlist].[ListOrder]), 7) as Lorder, " &
                        " ' ' AS LineFeed " 'linefeed is not gonna show up in the actual export, it is added in the script to be converted to CR LF
                    ' Same inner joins as the co-traying branch, ordered by pallet, tray order
                    ' column, bundle part, list order and iAddressID.
                    CertificationSQL = CertificationSQL & " FROM [Qual_Report_Body] INNER JOIN ([Tray] INNER JOIN ([addlist] INNER JOIN [JOB_SORT_DETAILS] ON [addlist].[JobDetailsID] = [JOB_SORT_DETAILS].[ID]) ON [Tray].[TRAY_NUM]  = [addlist].[TRAY_NUM] and ([Tray].[PALLET_ID] = [addlist].[PALLET])) ON ([Qual_Report_Body].[BundlePartNum] = [addlist].[QUALID]) AND ([Qual_Report_Body].[TRAY_NUM] = [addlist].[TRAY_NUM]) and ([Qual_Report_Body].[PALLET_ID] = [addlist].[PALLET]) " &
                        " ORDER BY [Tray].[pallet_id], [Tray]." & TrayOrderCol & ", [Qual_Report_Body].[BundlePartNum], [addlist].[ListOrder], [addlist].[iAddressID]"

                End If

                ' nextLorder numbers every exported row in sequence, continuing from the sorted
                ' rows into the unsorted ones.
                Dim nextLorder As Integer
                Dim TrayStr As String
                Using dt As New DataTable
                    Using da As New OleDb.OleDbDataAdapter(CertificationSQL, db.connection)
                        ' The whole result is loaded into memory before the target table is
                        ' touched, so the table's columns can be taken from dt.
                        da.Fill(dt)
                    End Using

                    ' CertExportTable is rebuilt on every run, so earlier contents are discarded.
                    If db.DoesTableExist("CertExportTable") Then
                        db.Execute("Drop table CertExportTable")
                    End If
                    CertificationSQL = "CREATE TABLE CertExportTable ("
                    ' Every column becomes varChar(255) with the same order and name as in dt, so
                    ' later code can copy values by column index. For example, with SequenceNumber
                    ' and FirmResident first, the statement begins CREATE TABLE CertExportTable
                    ' ([SequenceNumber] varChar(255),[FirmResident] varChar(255).
                    For c As Integer = 0 To dt.Columns.Count - 1
                        CertificationSQL = CertificationSQL & If(c = 0, "[", ",[") & dt.Columns(c).ColumnName & "] varChar(255)"
                    Next
                    CertificationSQL = CertificationSQL & ")"
                    db.Execute(CertificationSQL)
                    ' The unique index requires every row to carry a distinct Lorder; the counter
                    ' below supplies one per row. AddWithKey below reads the index as key
                    ' information.
                    db.Execute("CREATE UNIQUE INDEX Lorder ON CertExportTable (Lorder)")
                    ' Numbering starts at the smallest ListOrder in addlist. The aggregate returns
                    ' one row, so the fallback of 1 is used only if no row is read.
                    Using cmd As New OleDb.OleDbCommand("SELECT min(ListOrder) as orderMin FROM addlist", db.connection)
                        Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                            If rs.Read = True Then
                                nextLorder = FVI(rs, "orderMin")
                            Else
                                nextLorder = 1
                            End If
                        End Using

                    End Using
                    errPhase = "2"
                    ' The adapter reads the new, empty table to get its schema. The command
                    ' builder generates the insert statement and puts names in brackets, so column
                    ' names that are reserved words still work.
                    Using objDA As New OleDb.OleDbDataAdapter("SELECT * FROM CertExportTable", db.connection)
                        objDA.MissingSchemaAction = MissingSchemaAction.AddWithKey
                        Using objData As New DataTable
                            Using objCB As New OleDb.OleDbCommandBuilder(objDA) With {.QuotePrefix = "[", .QuoteSuffix = "]"}
                                objDA.Fill(objData)
                                SetPBar("Populating Certification Export Table")
                                ' Each query row is copied column by column into a new
                                ' CertExportTable row, and the reformatting for each column is
                                ' chosen by its name.
                                For Each curRow As DataRow In dt.Rows
                                    Dim newRow As DataRow = objData.NewRow()
                                    For c As Integer = 0 To dt.Columns.Count - 1

                                        ' Container_Type is handled even when blank. With bundles
                                        ' on pallets, a blank value becomes P and other values
                                        ' stay. With pallets, P is put in front, so a value X
                                        ' becomes PX. Otherwise the value passes through.
                                        If UCase(dt.Columns(c).ColumnName) = UCase("Container_Type") Then
                                            TrayStr = FVS(curRow, c)

                                            If soptions.BundlesOnPallets = True Then
                                                If String.IsNullOrWhiteSpace(TrayStr) Then
                                                    TrayStr = "P"
                                                End If
                                            ElseIf soptions.Pallets Then
                                                TrayStr = "P" & TrayStr
                                            End If

                                            newRow(c) = TrayStr
                                        Else
                                            ' Blank values are stored as empty strings and skip
                                            ' all formatting. The query's Lorder expression is
                                            ' seven characters even when ListOrder is null, so the
                                            ' Lorder case below always runs.
                                            If Not String.IsNullOrWhiteSpace(FVS(curRow, c)) Then
                                                Select Case UCase(dt.Columns(c).ColumnName)

                                                    Case UCase("PieceWeight")
                                                        ' The weight is converted by ConvertOuncesToPounds,
                                                        ' rounded to four decimal places, then passed to
                                                        ' FormatRemoveDecimal with 2 and 4.
                                                        Dim PieceWeight As Double = FVD(curRow, c)
                                                        PieceWeight = Math.Round(ConvertOuncesToPounds(PieceWeight), 4)
                                                        TrayStr = PieceWeight.ToString
                                                        TrayStr = FormatRemoveDecimal(TrayStr, 2, 4)
                                                        newRow(c) = TrayStr
                                                    Case UCase("PieceThick")
                                                        TrayStr = FVS(curRow, c)
                                                        'added use removeDecimal function to avoid incorrect format.
                                                        TrayStr = FormatRemoveDecimal(TrayStr, 2, 4)
                                                        newRow(c) = TrayStr
                                                    Case UCase("PieceHeight")
                                                        'PieceHeight is formatted for SIMPLE VARIABLE PIECE already at string newPiece.piecelength and newPiece.piecheight in SRQual.vb, in other category PieceHeight should be kept original values in addlist.
                                                        TrayStr = FVS(curRow, c)

                                                        If Not soptions.SimpleVariablePiece Then
                                                            TrayStr = FormatRemoveDecimal(TrayStr, 2, 4)
                                                        End If
                                                        newRow(c) = TrayStr
                                                    Case UCase("Qual_piece_postage")
                                                        TrayStr = FVS(curRow, c)
                                                        TrayStr = FormatRemoveDecimal(TrayStr, 3, 4)
                                                        newRow(c) = TrayStr
                                                    Case UCase("ManifestBatchPostage")
                                                        TrayStr = FVS(curRow, c)
                                                        'Added format for SIMPLE VARIABLE PIECE
                                                        If soptions.SimpleVariablePiece = True Then
                                                            ' Batch postage is reformatted only for simple
                                                            ' variable piece jobs, the only branch that selects
                                                            ' a value for it. The other branches select a single
                                                            ' space, which the blank check above turns into an
                                                            ' empty string.
                                                            TrayStr = FormatRemoveDecimal(TrayStr, 4, 3)
                                                        End If
                                                        newRow(c) = TrayStr
                                                    Case UCase("price")
                                                        TrayStr = FVS(curRow, c)
                                                        ' Price uses the same 3 and 4 arguments to
                                                        ' FormatRemoveDecimal as PieceLength does for jobs
                                                        ' that are not simple variable piece.
                                                        TrayStr = FormatRemoveDecimal(TrayStr, 3, 4)
                                                        newRow(c) = TrayStr
                                                    Case UCase("PieceLength")
                                                        TrayStr = FVS(curRow, c)
                                                        If Not soptions.SimpleVariablePiece Then
                                                            TrayStr = FormatRemoveDecimal(TrayStr, 3, 4)
                                                        End If
                                                        newRow(c) = TrayStr
                                                    Case UCase("ListOrder"),
                                                         UCase("Lorder")
                                                        ' The query's Lorder value is replaced by the
                                                        ' running counter padded to seven digits, so 42
                                                        ' gives 0000042, and this keeps the unique index
                                                        ' satisfied. A counter above 9999999 makes the
                                                        ' padding count negative, New String throws, and the
                                                        ' export fails in phase 2.
                                                        TrayStr = New String("0"c, 7 - Len(nextLorder.ToString)) & nextLorder.ToString
                                                        nextLorder = nextLorder + 1
                                                        newRow(c) = TrayStr
                                                    Case UCase("TRAY_NUM")
                                                        TrayStr = FVS(curRow, c)
                                                        ' Left-pads to six characters, so 12 gives 000012. A
                                                        ' value longer than six characters makes New String
                                                        ' throw and fails the export in this phase. The
                                                        ' pallet branches alias their tray column tray_num,
                                                        ' and this case matches it regardless of case.
                                                        TrayStr = New String("0"c, 6 - Len(TrayStr)) & TrayStr
                                                        newRow(c) = TrayStr
                                                    Case UCase("BundleNum")
                                                        TrayStr = FVS(curRow, c)
                                                        TrayStr = New String("0"c, 6 - Len(TrayStr)) & TrayStr
                                                        newRow(c) = TrayStr
                                                    Case UCase("ZoneAns")
                                                        ' Zone 1&2 is written as 1/2; other zones pass
                                                        ' through.
                                                        newRow(c) = If(FVS(curRow, c) = "1&2", "1/2", FVS(curRow, c))
                                                    Case UCase("OEL")
                                                        TrayStr = FVS(curRow, c)
                                                        ' Strips every leading asterisk: **AB becomes AB and
                                                        ' *** becomes an empty string, while asterisks after
                                                        ' the first other character stay.
                                                        While Len(TrayStr) > 0 AndAlso Left(TrayStr, 1) = "*"
                                                            TrayStr = Mid(TrayStr, 2)
                                                        End While
                                                        newRow(c) = TrayStr
                                                    Case Else
                                                        newRow(c) = FVS(curRow, c)
                                                End Select
                                            Else
                                                newRow(c) = String.Empty
                                            End If
                                        End If
                                    Next
                                    ' Rows collect in objData and reach the database only when
                                    ' Update is called.
                                    objData.Rows.Add(newRow)
                                    ' Pending rows are sent whenever the counter reaches a
                                    ' multiple of 1000, which limits how many unsaved rows build
                                    ' up; Update inserts the rows added since the last call.
                                    If nextLorder Mod 1000 = 0 Then
                                        objDA.UpdateCommand = objCB.GetUpdateCommand
                                        objDA.Update(objData)
                                    End If
                                    ' Progress is the counter against the number of query rows; a
                                    ' counter of 500 with 1000 rows reports 50.
                                    MovePBar((nextLorder / dt.Rows.Count) * 100)
                                Next
                                ' Final flush for the rows added since the last multiple of 1000.
                                objDA.UpdateCommand = objCB.GetUpdateCommand
                                objDA.Update(objData)
                                MovePBar(100)
                            End Using
                        End Using
                    End Using
                End Using

                errPhase = "3"

                ' Phase 3 picks up addlist records that were never sorted, meaning ListOrder is
                ' null. Only the leading piece columns are selected, under names matching
                ' CertExportTable columns so they can be copied by name; no value is written to
                ' any later column.
                CertificationSQL = "SELECT [addlist].[F1] AS SequenceNumber, " & firmResNameCol & ", [addlist].[ADD], [addlist].[CITY], [addlist].[STATE] as State, [addlist].[ZIP], [addlist].[ZIP_4], [addlist].[DELIVERY_POINT], [addlist].[CARRIER_ROUTE], left([addlist].[ELOT],4) AS ElotSeq, mid([addlist].[elot],5) AS ElotASC, [addlist].[WALK] AS WalkSeq, [addlist].[RESBUS] AS BUSRES, [addlist].[COUNTY_CODE] AS PieceEntry, [addlist].[F14] AS MailClassification, [addlist].[F15] AS CustCode, [addlist].[F16] AS PostPayment, [addlist].[F17] AS AmountAffiex, [addlist].[F18] AS MailPieceCode, [JOB_SORT_DETAILS].[PieceWeight], [JOB_SORT_DETAILS].[PieceThick], [JOB_SORT_DETAILS].[PieceLength], [JOB_SORT_DETAILS].[PieceHeight], ' ' AS BarcodeVerifier, ' ' AS Filler, [JOB_SORT_DETAILS].[originZip], ' ' AS PalletID FROM [addlist],[Job_Sort_Details] WHERE [addlist].[JobDetailsID] = [Job_Sort_Details].[ID] AND ISNULL([listorder])"
                SetPBar(Lt("Adding unsorted Records"))
                MovePBar(0)
                Using dt2 As New DataTable
                    Using da As New OleDb.OleDbDataAdapter(CertificationSQL, db.connection)
                        da.Fill(dt2)
                    End Using

                    Using objDA As New OleDb.OleDbDataAdapter("SELECT * FROM CertExportTable", db.connection)
                        objDA.MissingSchemaAction = MissingSchemaAction.AddWithKey
                        Using objData As New DataTable

                            Using objCB As New OleDb.OleDbCommandBuilder(objDA) With {.QuotePrefix = "[", .QuoteSuffix = "]"}
                                objDA.Fill(objData)
                                ' Values are copied as read, without the weight, price or padding
                                ' conversions of phase 2, and blank values are not written at all.
                                For Each curRow As DataRow In dt2.Rows
                                    Dim newRow As DataRow = objData.NewRow()
                                    For c As Integer = 0 To dt2.Columns.Count - 1
                                        If Not String.IsNullOrWhiteSpace(FVS(curRow, c)) Then
                                            newRow(dt2.Columns(c).ColumnName) = FVS(curRow, c)
                                        End If
                                    Next
                                    ' Numbering continues where the sorted rows ended, so unsorted
                                    ' rows come after them: if the last sorted row got 0001000,
                                    ' the first unsorted one gets 0001001.
                                    TrayStr = New String("0"c, 7 - Len(nextLorder.ToString)) & nextLorder.ToString
                                    nextLorder = nextLorder + 1
                                    newRow("lorder") = TrayStr
                                    ' Unsorted records carry no split from the sort, so they are
                                    ' marked XX, like the null indicators in the test report.
                                    newRow("MailStreamSplitIndicator") = "XX"
                                    objData.Rows.Add(newRow)
                                    objDA.UpdateCommand = objCB.GetUpdateCommand
                                    ' Here Update runs after each added row, not in batches.
                                    objDA.Update(objData)
                                    MovePBar((dt2.Rows.IndexOf(curRow) / dt2.Rows.Count) * 100)
                                Next

                                MovePBar(100)
                            End Using
                        End Using
                    End Using
                End Using

                errPhase = "4"
                Dim certRCNT1 As Integer
                Dim certRCNT2 As Integer

                ' Two counts over addlist: records with a ListOrder, then records without one.
                CertificationSQL = "SELECT count([iaddressID]) AS cc FROM [addlist] WHERE not [listOrder] is null" &
                " UNION ALL" &
                " SELECT count([iAddressID]) AS cc FROM [addlist] WHERE [listOrder] is null"

                Using cmd As New OleDb.OleDbCommand(CertificationSQL, db.connection)
                    Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                        ' The first row read is taken as the sorted count and the second as the
                        ' unsorted count; if a row is missing, that count stays 0.
                        If rs.Read = True Then
                            certRCNT1 = FVI(rs, "cc")
                        End If

                        If rs.Read = True Then
                            certRCNT2 = FVI(rs, "cc")
                        End If
                    End Using
                End Using
                errPhase = "5"

                Dim certRCNT3 As Integer
                Using cmd As New OleDb.OleDbCommand("SELECT count(*) AS cc FROM CertExportTable", db.connection)

                    Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader

                        If rs.Read = True Then
                            certRCNT3 = FVI(rs, "cc")
                        End If

                    End Using
                End Using

                ' The export should hold sorted plus unsorted records: 900 sorted and 100 unsorted
                ' expect 1000 rows. Too few and too many rows each get their own message. When the
                ' total matches but unsorted outnumbers sorted, as with 400 and 600, the third
                ' warning appears. None of these change the returned value.
                If certRCNT3 < certRCNT1 + certRCNT2 Then
                    MsgBox(Lt("certExport table is missing records."), MsgBoxStyle.Critical, "iAddress™")
                ElseIf certRCNT3 > certRCNT1 + certRCNT2 Then
                    MsgBox(Lt("certExport table has too many records."), MsgBoxStyle.Critical, "iAddress™")
                ElseIf certRCNT2 > certRCNT1 Then
                    MsgBox(Lt("The certification export represents less than half of the total records."), MsgBoxStyle.Critical, "iAddress™")
                End If
                ' Success clears errMsg; reaching here means every phase ran, even if a count
                ' warning was shown.
                errMsg = String.Empty
            Catch ex As Exception
                ' The phase number is placed in parentheses before the exception message, so the
                ' caller can tell at which stage the export stopped.
                errMsg = Lt("Error in certification export") & Le("(" & errPhase & "):") & Space(1) & ex.Message

            End Try
        Finally
            ' Runs on success and on failure alike, whichever stage was reached.
            UnsetPBar()
        End Try
        Return errMsg
    End Function


End Module
