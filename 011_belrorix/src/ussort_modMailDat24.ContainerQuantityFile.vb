' Builds the container quantity records for one segment and stamps each record's number back into
' the quality report table. A grouped query returns one row per container, zone, rate code and
' bundle destination, covering trays and, when pallet options are on, pallets that hold no trays.
' Each row becomes one fixed-width line appended to cqt.Data. The same query text runs twice: the
' first pass counts how many rows share each container key, and the second writes the records, so
' the per-row share written for mail class 102 can be computed. The module-level
' atLeastOneFullServiceTray flag is raised whenever a full-service code is written, and
' cqt.RecordCount carries on from the value the caller passes in.
Option Strict Off
Option Explicit On

Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Web.VirtualPathUtility
Imports Microsoft.Office.Interop.Excel
Imports System.Diagnostics.Eventing.Reader
Imports System.IO
Imports System.Linq.Expressions
Imports System.Net.WebRequestMethods
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module ussort_modMailDat24

    ''' <summary>
    ''' sgmt.PalletList is joined with commas straight into the IN (...) clauses, so each item must
    ''' already be a valid SQL literal for Pallet_ID. cqt.RecordCount is only ever incremented here,
    ''' never reset.
    ''' </summary>
    Private Sub GenerateContainerQuantityFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef cqt As MailDatFilePiece, sgmt As EFileOptions.Segment)
        ' Cleared before the loop so that, after the call, the flag reflects only the records
        ' written by this call.
        atLeastOneFullServiceTray = False
        currentSection = Lt("CQT File")

        ' Clears CQTID on all rows of QUAL_REPORT_BODY. The later updates build the value with
        ' Jet's & operator, which treats Null as an empty string, so the first appended tag stands
        ' alone rather than making the whole value Null.
        db.Execute("UPDATE QUAL_REPORT_BODY SET CQTID = null")

        ' Column list for the tray half of the query. cnt counts the joined addlist/bundle rows in
        ' each group, and bpkg_dest is the first five characters of the bundle destination. The
        ' aliases are the names every later FVS/FVI/FVD call reads, so renaming one means changing
        ' those reads as well.
        Dim additionalFields As String = "t.[Pallet_ID] as pid, t.[TRAY_NUM] as tid, t.[TRAY_SIZE] as cSize, count(*) AS cnt, t.[PKG_DEST] as cDest, t.[TRAY_LEVEL] as cLevel, s.[SortNumber], s.[sortType], t.[CONTAINER_TYPE] as cType, t.[ORDER_REPORT] as listOrder, t.[TRAY_ZIP] as cZip, t.[TRAY_LINE1] as line1, t.[CIN_VERBIAGE] as cin, t.[DEntryCode], a.[Zone], a.[rate_code], mid(b.[pkg_dest], 1, 5) as bpkg_dest, b.Group_Pack_Indicator as bgpi"
        ' Column list for the pallet-only half. UNION ALL pairs columns by position, so these must
        ' stay in the same order and count as additionalFields. Literals fill the tray-only
        ' columns: tid '0', cSize '3' and cType 'P'. listOrder reuses Pallet_ID, so pallet rows
        ' sort among trays by pallet number.
        Dim additionalFields2 As String = "p.[Pallet_ID] as pid, '0' as tid, '3' as cSize, count(*) AS cnt, p.[Pallet_Dest] as cDest, p.[Pallet_Level] as cLevel, s.[SortNumber], s.[sortType], 'P' as cType, p.[Pallet_ID] as listOrder, p.[Pallet_Dest] as cZip, p.[Pallet_line1] as line1, p.[Pallet_line2] as cin, p.[DEntryCode], a.[Zone], a.[rate_code], mid(b.[pkg_dest], 1, 5) as bpkg_dest, b.Group_Pack_Indicator as bgpi"

        Dim sql As String
        ' Pallet-related options add pallets that carry bundles directly. Without either option,
        ' only trays are read.
        If (soptions.BundlesOnPallets Or soptions.Pallets) Then
            ' The second SELECT skips courtesy pallets and any pallet that appears in TRAY, so a
            ' pallet holding trays is represented only through its tray rows and is not counted
            ' twice.
            sql = "select " & additionalFields & " FROM (([tray] AS t INNER JOIN [subsortdetails] AS s ON t.[sortNumber] = s.[sortNumber]) INNER JOIN [addlist] AS a ON (t.[TRAY_NUM] = a.[TRAY_NUM]) AND (t.[Pallet_ID] = a.[PALLET]) AND (t.[sortNumber] = a.[containerSortNumber])) LEFT JOIN [bundle] as b on (a.[Pallet] = b.[Pallet_ID] And a.[TRAY_NUM] = b.[TRAY_NUM] And a.[bundleNum] = b.[bundleNum]) WHERE t.[Pallet_ID] in (" & String.Join(", ", sgmt.PalletList) & ") GROUP BY t.[Pallet_ID], t.[TRAY_NUM], t.[TRAY_SIZE], t.[PKG_DEST], t.[TRAY_LEVEL], s.[SortNumber], s.[sortType], t.[CONTAINER_TYPE], t.[ORDER_REPORT], t.[TRAY_ZIP], t.[TRAY_LINE1], t.[CIN_VERBIAGE], a.[Zone], a.[rate_code], mid(b.[pkg_dest], 1, 5), b.Group_Pack_Indicator, t.[DEntryCode]" &
                  " UNION ALL " &
                  "SELECT " & additionalFields2 & " FROM (([Pallet] AS p INNER JOIN [subSortDetails] AS s ON p.[sortNumber] = s.[sortNumber]) INNER JOIN [addlist] AS a ON (p.[sortNumber] = a.[containerSortNumber]) And (p.[Pallet_ID] = a.[PALLET])) LEFT JOIN [BUNDLE] AS b ON (a.[BundleNum] = b.[BundleNum]) And (a.[TRAY_NUM] = b.[TRAY_NUM]) And (a.[PALLET] = b.[Pallet_ID]) WHERE p.[Courtesy] <> 'Y' AND p.[Pallet_ID] IN (" & String.Join(", ", sgmt.PalletList) & ") AND NOT p.[Pallet_ID] IN (select [Pallet_ID] FROM [TRAY] GROUP BY [Pallet_ID]) GROUP BY p.[Pallet_ID], p.[Pallet_Dest], p.[Pallet_Level], s.[sortNumber], s.[sortType], p.[Pallet_line1], p.[Pallet_line2], a.[Zone], a.[RATE_CODE], mid(b.[PKG_DEST],1,5), b.Group_Pack_Indicator, p.[DEntryCode]"
        Else
            ' Tray-only form, identical to the first half of the union above.
            sql = "select " & additionalFields & " FROM (([tray] AS t INNER JOIN [subsortdetails] AS s ON t.[sortNumber] = s.[sortNumber]) INNER JOIN [addlist] AS a ON (t.[TRAY_NUM] = a.[TRAY_NUM]) AND (t.[Pallet_ID] = a.[PALLET]) AND (t.[sortNumber] = a.[containerSortNumber])) LEFT JOIN [bundle] as b on (a.[Pallet] = b.[Pallet_ID] and a.[TRAY_NUM] = b.[TRAY_NUM] and a.[bundleNum] = b.[bundleNum]) " &
                  " WHERE t.[Pallet_ID] IN (" & String.Join(", ", sgmt.PalletList) & ") " &
                  " GROUP BY t.[Pallet_ID], t.[TRAY_NUM], t.[TRAY_SIZE], t.[PKG_DEST], t.[TRAY_LEVEL], s.[SortNumber], s.[sortType], t.[CONTAINER_TYPE], t.[ORDER_REPORT], t.[TRAY_ZIP], t.[TRAY_LINE1], t.[CIN_VERBIAGE], a.[Zone], a.[rate_code], mid(b.[pkg_dest], 1, 5), b.Group_Pack_Indicator, t.[DEntryCode]"
        End If
        ' Wrapping the union lets one ORDER BY cover both halves. This order fixes the record
        ' numbers, and therefore the tags written into CQTID. Rows for the same container sort by
        ' their 5-digit bundle destination.
        sql = "SELECT * FROM (" & sql & ") ORDER BY [listOrder], bpkg_dest"

        ' Maps each container key to how many query rows share it. For example, a tray whose
        ' pieces fall into two zone/rate-code groups appears twice and maps to 2.
        Dim trayToReadId As New Dictionary(Of String, Integer)
        ' First pass: reads the whole result only to fill trayToReadId, because the class 102
        ' share written in each record needs the container's total row count before any record is
        ' built.
        Using cmd = New OleDb.OleDbCommand(sql, db.connection)
            Using rs2 = cmd.ExecuteReader
                Do While rs2.Read
                    ' The container key is the cSize text followed by listOrder through DoubleFix
                    ' at width 5 with no decimals. The same expression runs in the second pass, so
                    ' the keys match the dictionary exactly.
                    Dim myTrayID As String = FVS(rs2, "cSize") & DoubleFix(FVD(rs2, "listOrder"), 5, 0, False)
                    If (trayToReadId.ContainsKey(myTrayID)) Then
                        trayToReadId(myTrayID) += 1
                    Else
                        trayToReadId.Add(myTrayID, 1)
                    End If
                Loop
            End Using
        End Using

        ' cmd2 takes the SELECT text now. Inside the loop, sql is overwritten with UPDATE
        ' statements, so the reader query must be captured before the loop starts.
        Using cmd2 = New OleDb.OleDbCommand(sql, db.connection)
            Using rst = cmd2.ExecuteReader
                Do While rst.Read
                    Dim myTrayID As String = FVS(rst, "cSize") & DoubleFix(FVD(rst, "listOrder"), 5, 0, False)
                    ' poolId is assigned only when FirmBundleMin exceeds 1. That option does not
                    ' change during the loop, so otherwise the value stays 0 for every row.
                    Dim poolId As Short

                    ' Advanced before use, so a caller passing 0 gets records numbered 1, 2, 3 in
                    ' the order set by the ORDER BY.
                    cqt.RecordCount = cqt.RecordCount + 1

                    ' Appends a tag of rate code, normalized zone, "-", record number and "|" to
                    ' matching report rows. A two-character zone is reduced to its first
                    ' character, so rate_code "5D", zone "08" and record 12 give "5D0-12|". Rows
                    ' match on pallet and tray plus either that zone or zone 'M' bundles whose
                    ' bundle number has that zone in addlist. Quotes in text values are doubled
                    ' before embedding.
                    sql = "UPDATE QUAL_REPORT_BODY SET CQTID = CQTID & '" & FVS(rst, "RATE_CODE").Replace("'", "''") & If(FVS(rst, "ZONE").Length <> 2, FVS(rst, "ZONE"), Mid(FVS(rst, "ZONE"), 1, 1)).Replace("'", "''") & "-" & cqt.RecordCount & "|' WHERE [PALLET_ID] = " & FVS(rst, "pid") & " AND [TRAY_NUM] = " & FVS(rst, "tid") _
                        & " AND (iif(len([Zone])=2, mid([Zone],1,1), [Zone]) = '" &
                            If(Not String.IsNullOrWhiteSpace(FVS(rst, "zone")), If(FVS(rst, "ZONE").Length <> 2, FVS(rst, "ZONE"), Mid(FVS(rst, "ZONE"), 1, 1)), "").Replace("'", "''") &
                            "' or ([Zone] = 'M' and [BundleNum] in (select [BundleNum] from [addlist] where [Pallet] = " & FVS(rst, "pid") & " And [TRAY_NUM] = " & FVS(rst, "tid") & " And iif(len([Zone])=2, mid([Zone],1,1), [Zone]) = '" &
                                If(Not String.IsNullOrWhiteSpace(FVS(rst, "zone")), If(FVS(rst, "ZONE").Length <> 2, FVS(rst, "ZONE"), Mid(FVS(rst, "ZONE"), 1, 1)), "").Replace("'", "''") & "')) ) "
                    ' For group-pack 'B' rows that have a bundle destination, the tag is further
                    ' limited to report rows whose bundle destination starts with the same five
                    ' characters.
                    If (Not String.IsNullOrWhiteSpace(FVS(rst, "bpkg_dest")) AndAlso FVS(rst, "bgpi") = "B") Then
                        sql = sql & "AND mid([Bundle_Dest],1,5) = '" & FVS(rst, "bpkg_dest").Replace("'", "''") & "'"
                    End If

                    ' The result of Execute is compared with 0. When the narrow update matched
                    ' nothing, a broader update is run: it drops the bundle-destination filter and
                    ' the addlist subquery and accepts any zone 'M' row on that pallet and tray.
                    If (db.Execute(sql)) = 0 Then
                        sql = "UPDATE QUAL_REPORT_BODY SET CQTID = CQTID & '" & FVS(rst, "RATE_CODE").Replace("'", "''") & If(FVS(rst, "ZONE").Length <> 2, FVS(rst, "ZONE"), Mid(FVS(rst, "ZONE"), 1, 1)).Replace("'", "''") & "-" & cqt.RecordCount & "|' WHERE [PALLET_ID] = " & FVS(rst, "pid") & " AND [TRAY_NUM] = " & FVS(rst, "tid") _
                            & " AND (iif(len([Zone])=2, mid([Zone],1,1), [Zone]) = '" &
                                If(Not String.IsNullOrWhiteSpace(FVS(rst, "zone")), If(FVS(rst, "ZONE").Length <> 2, FVS(rst, "ZONE"), Mid(FVS(rst, "ZONE"), 1, 1)), "").Replace("'", "''") &
                                "' or [Zone] = 'M')"
                        db.Execute(sql)
                    End If

                    ' Counts FIRM bundles for the row's container and 5-digit destination. The
                    ' count is written later in place of the quantity for rate code "FB".
                    If (soptions.FirmBundleMin > 1) Then
                        If (FVI(rst, "tid") = 0) Then
                            ' tid 0 marks a pallet-only row from the union, so FIRM bundles are
                            ' counted across the whole pallet rather than within one tray.
                            sql = "SELECT count(*) as cnt FROM [BUNDLE] WHERE [Rate_Level]='FIRM' AND [Pallet_ID]=" & FVS(rst, "pid") & " AND mid([PKG_DEST], 1, 5)='" & FVS(rst, "bpkg_dest").Replace("'", "''") & "' GROUP BY [Pallet_ID], mid([PKG_DEST],1,5)"
                        Else
                            sql = "SELECT count(*) as cnt FROM [BUNDLE] WHERE [Rate_Level]='FIRM' AND [Pallet_ID]=" & FVS(rst, "pid") & " AND [TRAY_NUM] = " & FVS(rst, "tid") & " AND mid([PKG_DEST], 1, 5)='" & FVS(rst, "bpkg_dest").Replace("'", "''") & "' GROUP BY [Pallet_ID], [TRAY_NUM], mid([PKG_DEST],1,5)"
                        End If
                        Using cmd = New OleDb.OleDbCommand(sql, db.connection)
                            Using rst2 = cmd.ExecuteReader
                                ' The GROUP BY yields at most one row. When no FIRM bundle
                                ' matches, no row comes back and poolId is set to 0.
                                If (rst2.Read) Then
                                    poolId = FVShort(rst2, "cnt")
                                Else
                                    poolId = 0
                                End If
                            End Using
                        End Using

                    End If

                    ' The record is assembled as fixed-width fields in order. Any field that
                    ' appends nothing shifts every later field left.
                    Dim cqdata As String = ""
                    ' containerType holds the row's rate code, not the tray's cType. Every
                    ' level-code and full-service choice below switches on this value.
                    Dim containerType As String = FVS(rst, "rate_code")
                    cqdata = cqdata & SpaceFix(mdo.HDR_JobId, 8)   'Job ID Type
                    cqdata = cqdata & ZeroPad(cqt.RecordCount, 8)  'Record Number
                    ' The same container key used for trayToReadId is written as the container
                    ' identifier.
                    cqdata = cqdata & myTrayID
                    ' Letters that are not simple non-machinable, and rows without a bundle
                    ' destination, take the container's own destination. Other rows take the
                    ' 5-digit bundle destination. Or evaluates both sides, which is harmless here.
                    If (String.IsNullOrWhiteSpace(FVS(rst, "bpkg_dest")) Or (soptions.PieceType = "LETTER" And Not soptions.SimpleNonMachinable)) Then
                        cqdata = cqdata & SpaceFix(FVS(rst, "cDest"), 5)   '5-digit dest
                    Else
                        cqdata = cqdata & SpaceFix(FVS(rst, "bpkg_dest"), 5)   '5-digit dest
                    End If
                    ' The segment's ID, zero-padded to 5, is written in the container sequence
                    ' position for every record of the segment.
                    cqdata = cqdata & ZeroPad(sgmt.ID, 5) 'Container Sequence
                    ' For mail class 100 parcels this character comes from the zone. A zone
                    ' starting with "I" gives "N", zone "10" gives "A", and any other zone, such
                    ' as "5", is written through SpaceFix at width 1.
                    If (soptions.MailClass = 100 And soptions.PieceType = "PARCEL") Then
                        If (Mid(FVS(rst, "Zone"), 1, 1) = "I") Then
                            cqdata = cqdata & SpaceFix("N", 1)
                        ElseIf (FVS(rst, "Zone") = "10") Then
                            cqdata = cqdata & SpaceFix("A", 1)
                        Else
                            cqdata = cqdata & SpaceFix(FVS(rst, "Zone"), 1)
                        End If
                    Else
                        ' Comparison is on the upper-cased code, so "b" and "B" both give "V". A
                        ' blank or unrecognized code falls to "N".
                        Select Case FVS(rst, "DEntryCode").ToUpper
                            Case "N"
                                cqdata = cqdata & SpaceFix("N", 1)
                            Case "S"
                                cqdata = cqdata & SpaceFix("S", 1)
                            Case "D"
                                cqdata = cqdata & SpaceFix("D", 1)
                            Case "B", "A"
                                cqdata = cqdata & SpaceFix("V", 1)
                            Case Else
                                cqdata = cqdata & SpaceFix("N", 1)
                        End Select
                    End If

                    ' The raw DEntryCode follows, through SpaceFix at width 1 and without
                    ' upper-casing.
                    cqdata = cqdata & SpaceFix(FVS(rst, "DEntryCode"), 1)

                    ' Two-character container level code. It is chosen by mail class, then piece
                    ' type, then the subsort's sortType, and finally the rate code held in
                    ' containerType.
                    If (soptions.MailClass = 100) Then
                        If (soptions.PieceType = "CARD" Or soptions.PieceType = "LETTER" Or soptions.PieceType = "FLAT") Then
                            ' Or evaluates each FVI call. The four sortType values listed take the
                            ' rate-code table below, and any other value takes the "SP"/"PRESORT"
                            ' table.
                            If (FVI(rst, "sortType") = 2 Or FVI(rst, "sortType") = 5 Or FVI(rst, "sortType") = 6 Or FVI(rst, "sortType") = 3) Then
                                ' presortedCount is module-level state set elsewhere. For sortType
                                ' 3, fewer than 500 gives "S" regardless of rate code.
                                If (FVI(rst, "sortType") = 3 AndAlso presortedCount < 500) Then
                                    cqdata = cqdata & SpaceFix("S", 2)
                                Else
                                    Select Case containerType
                                        Case "5B", "5D"
                                            cqdata = cqdata & SpaceFix("E", 2)
                                        Case "3B", "3D", "SCF"
                                            cqdata = cqdata & SpaceFix("H", 2)
                                        Case "AB", "AD"
                                            ' "AB"/"AD" share one table and differ only by piece
                                            ' type: flats get "L3", cards and letters get "L1".
                                            ' The "MB"/"MD" pair below follows the same pattern
                                            ' with "L4" and "L2".
                                            If (soptions.PieceType = "FLAT") Then
                                                cqdata = cqdata & SpaceFix("L3", 2)
                                            Else
                                                cqdata = cqdata & SpaceFix("L1", 2)
                                            End If
                                        Case "MB", "MD"
                                            If (soptions.PieceType = "FLAT") Then
                                                cqdata = cqdata & SpaceFix("L4", 2)
                                            Else
                                                cqdata = cqdata & SpaceFix("L2", 2)
                                            End If
                                        Case "PRESORT"
                                            cqdata = cqdata & SpaceFix("N", 2)
                                        Case Else

                                    End Select
                                End If
                            Else
                                ' Flats outside the four sortTypes write "S" for "SP" and "N" for
                                ' every other rate code.
                                If (soptions.PieceType = "FLAT") Then
                                    Select Case containerType
                                        Case "SP"
                                            cqdata = cqdata & SpaceFix("S", 2)
                                        Case Else
                                            cqdata = cqdata & SpaceFix("N", 2)
                                    End Select
                                Else    'Letter
                                    Select Case containerType
                                        Case "PRESORT"
                                            cqdata = cqdata & SpaceFix("N", 2)
                                        Case "SP"
                                            cqdata = cqdata & SpaceFix("S", 2)
                                    End Select
                                End If
                            End If
                        ElseIf (soptions.PieceType = "PARCEL") Then
                            ' Class 100 parcels use a table that ignores sortType.
                            Select Case containerType
                                Case "5B", "5D"
                                    cqdata = cqdata & SpaceFix("G", 2)
                                Case "3B", "3D", "SCF"
                                    cqdata = cqdata & SpaceFix("K", 2)  'MEDIAMAIL
                                Case "AB", "AD"
                                    cqdata = cqdata & SpaceFix("L5", 2)  'MEDIAMAIL
                                Case "MB", "MD"
                                    cqdata = cqdata & SpaceFix("L6", 2)  'MEDIAMAIL
                                Case "SP"
                                    cqdata = cqdata & SpaceFix("S", 2)  'MEDIAMAIL
                            End Select
                        End If
                    ElseIf (soptions.MailClass = 101) Then
                        ' Computed once, because the letter branch tests this same set of sortType
                        ' values.
                        Dim isSortType2Or5Or6 As Boolean = (FVI(rst, "sortType") = 2 OrElse FVI(rst, "sortType") = 5 OrElse FVI(rst, "sortType") = 6)
                        If (soptions.PieceType = "LETTER") Then
                            If (isSortType2Or5Or6) Then
                                ' Weight 3.5 or less takes the single-letter codes. Anything
                                ' heavier takes the same letters with a "1" suffix, so "WS" gives
                                ' "A" at 3.5 and "A1" at 3.6.
                                If (soptions.PieceWeight <= 3.5) Then
                                    Select Case containerType
                                        Case "WS", "WSS"
                                            cqdata = cqdata & SpaceFix("A", 2)  'FCLM
                                        Case "CR", "M5D", "CR5", "CRD", "CR5S", "M5DS", "ECR"
                                            cqdata = cqdata & SpaceFix("D", 2)  'FCLM
                                        Case "HDD", "HD"
                                            cqdata = cqdata & SpaceFix("B", 2)  'FCLM
                                        Case "HDP"
                                            cqdata = cqdata & SpaceFix("C", 2)  'FCLM

                                    End Select
                                Else
                                    Select Case containerType
                                        Case "WS", "WSS"
                                            cqdata = cqdata & SpaceFix("A1", 2)  'FCLM
                                        Case "CR", "M5D", "CR5", "CRD", "CR5S", "M5DS", "ECR"
                                            cqdata = cqdata & SpaceFix("D1", 2)  'FCLM
                                        Case "HDD", "HD"
                                            cqdata = cqdata & SpaceFix("B1", 2)  'FCLM
                                        Case "HDP"
                                            cqdata = cqdata & SpaceFix("C1", 2)  'FCLM

                                    End Select
                                End If
                                ' This second table covers only the 5-digit, 3-digit, "A" and "M"
                                ' rate codes, which are disjoint from the table above. At most one
                                ' of the two appends for any row.
                                Select Case containerType
                                    Case "5B", "5D"
                                        cqdata = cqdata & SpaceFix("E", 2)
                                    Case "3B", "3D", "SCF"
                                        cqdata = cqdata & SpaceFix("H", 2)
                                    Case "AB", "AD"
                                        cqdata = cqdata & SpaceFix("L1", 2)
                                    Case "MB", "MD"
                                        cqdata = cqdata & SpaceFix("L2", 2)
                                End Select
                            Else
                                ' For sortTypes 3 and 4, weight 4 or less writes "L7" for 3-digit
                                ' and "A" rate codes and "L8" for "M" rate codes. Other rate codes
                                ' append nothing.
                                If ((FVI(rst, "sortType") = 3 Or FVI(rst, "sortType") = 4) And soptions.PieceWeight <= 4) Then
                                    If (containerType = "3B" OrElse containerType = "3D" OrElse containerType = "AB" OrElse containerType = "AD") Then
                                        cqdata = cqdata & SpaceFix("L7", 2)  'MEDIAMAIL
                                    ElseIf (containerType = "MB" OrElse containerType = "MD") Then
                                        cqdata = cqdata & SpaceFix("L8", 2)  'MEDIAMAIL
                                    End If
                                ElseIf ((FVI(rst, "sortType") = 3 Or FVI(rst, "sortType") = 4) And soptions.PieceWeight > 4) Then
                                    Select Case containerType
                                        Case "5B", "5D"
                                            cqdata = cqdata & SpaceFix("G", 2)
                                        Case "3B", "3D", "SCF"
                                            cqdata = cqdata & SpaceFix("K", 2)
                                        Case "AB", "AD"
                                            cqdata = cqdata & SpaceFix("L5", 2)
                                        Case "MB", "MD"
                                            cqdata = cqdata & SpaceFix("L6", 2)
                                    End Select
                                ElseIf (FVI(rst, "sortType") = 1) Then
                                    If (soptions.PieceWeight <= 3.5) Then
                                        Select Case containerType
                                            Case "WS", "WSS"
                                                cqdata = cqdata & SpaceFix("A", 2)  'FCLM
                                            Case "CR", "M5D", "CR5", "CRD", "CR5S", "M5DS", "ECR"
                                                cqdata = cqdata & SpaceFix("D", 2)  'FCLM
                                            Case "HDD", "HD"
                                                cqdata = cqdata & SpaceFix("B", 2)  'FCLM
                                            Case "HDP"
                                                cqdata = cqdata & SpaceFix("C", 2)  'FCLM

                                        End Select
                                    Else
                                        Select Case containerType
                                            Case "WS", "WSS"
                                                cqdata = cqdata & SpaceFix("A1", 2)  'FCLM
                                            Case "CR", "M5D", "CR5", "CRD", "CR5S", "M5DS", "ECR"
                                                cqdata = cqdata & SpaceFix("D1", 2)  'FCLM
                                            Case "HDD", "HD"
                                                cqdata = cqdata & SpaceFix("B1", 2)  'FCLM
                                            Case "HDP"
                                                cqdata = cqdata & SpaceFix("C1", 2)  'FCLM

                                        End Select
                                    End If
                                End If
                            End If
                        ElseIf (soptions.PieceType = "FLAT") Then
                            If (FVI(rst, "sortType") = 2 Or FVI(rst, "sortType") = 5 Or FVI(rst, "sortType") = 6) Then
                                ' The IMB and non-IMB tables differ in one code only: "HDP" gives
                                ' "C2" with IMB and "C" without. Every other rate code maps the
                                ' same either way.
                                If (soptions.UseIMB) Then
                                    Select Case containerType
                                        Case "WS", "WSS"
                                            cqdata = cqdata & SpaceFix("A", 2)
                                        Case "HDD", "HD"
                                            cqdata = cqdata & SpaceFix("B", 2)
                                        Case "HDP"
                                            cqdata = cqdata & SpaceFix("C2", 2)
                                        Case "CR", "CRD", "CR5", "M5D", "CR5S", "M5DS", "ECR"
                                            ' Carrier-route rate codes get "D2" only for a pallet
                                            ' row (cType "P") at level "CR5" or "CR5S", with
                                            ' bundles on pallets and a container type code other
                                            ' than "T". Every other case gets "D".
                                            If (soptions.USContainerTypeCode <> "T" AndAlso soptions.BundlesOnPallets AndAlso FVS(rst, "cType") = "P" AndAlso (FVS(rst, "cLevel") = "CR5" Or FVS(rst, "cLevel") = "CR5S")) Then
                                                cqdata = cqdata & SpaceFix("D2", 2)
                                            Else
                                                cqdata = cqdata & SpaceFix("D", 2)
                                            End If
                                        Case "5B"
                                            cqdata = cqdata & SpaceFix("E", 2)
                                        Case "5D"
                                            cqdata = cqdata & SpaceFix("G", 2)
                                        Case "3B"
                                            cqdata = cqdata & SpaceFix("H", 2)
                                        Case "3D", "SCF"
                                            cqdata = cqdata & SpaceFix("K", 2)
                                        Case "AB"
                                            cqdata = cqdata & SpaceFix("L3", 2)
                                        Case "AD"
                                            cqdata = cqdata & SpaceFix("L5", 2)
                                        Case "MB"
                                            cqdata = cqdata & SpaceFix("L4", 2)
                                        Case "MD"
                                            cqdata = cqdata & SpaceFix("L6", 2)
                                    End Select
                                Else
                                    Select Case containerType
                                        Case "WS", "WSS"
                                            cqdata = cqdata & SpaceFix("A", 2)
                                        Case "HDD", "HD"
                                            cqdata = cqdata & SpaceFix("B", 2)
                                        Case "HDP"
                                            cqdata = cqdata & SpaceFix("C", 2)
                                        Case "CR", "CRD", "CR5", "M5D", "CR5S", "M5DS", "ECR"
                                            ' Same test as the IMB branch. Mixing And with AndAlso
                                            ' changes only evaluation order here, not the result,
                                            ' since every operand is Boolean.
                                            If ((soptions.USContainerTypeCode <> "T" AndAlso soptions.BundlesOnPallets) And FVS(rst, "cType") = "P" AndAlso (FVS(rst, "cLevel") = "CR5" Or FVS(rst, "cLevel") = "CR5S")) Then
                                                cqdata = cqdata & SpaceFix("D2", 2)
                                            Else
                                                cqdata = cqdata & SpaceFix("D", 2)
                                            End If
                                        Case "5B"
                                            cqdata = cqdata & SpaceFix("E", 2)
                                        Case "3B", "SCF"
                                            cqdata = cqdata & SpaceFix("H", 2)
                                        Case "AB"
                                            cqdata = cqdata & SpaceFix("L3", 2)
                                        Case "MB"
                                            cqdata = cqdata & SpaceFix("L4", 2)
                                        Case "5D"
                                            cqdata = cqdata & SpaceFix("G", 2)
                                        Case "3D"
                                            cqdata = cqdata & SpaceFix("K", 2)
                                        Case "AD"
                                            cqdata = cqdata & SpaceFix("L5", 2)
                                        Case "MD"
                                            cqdata = cqdata & SpaceFix("L6", 2)
                                    End Select
                                End If
                            ElseIf (FVI(rst, "sortType") = 3 Or FVI(rst, "sortType") = 4) Then
                                Select Case containerType
                                    Case "5B", "5D"
                                        cqdata = cqdata & SpaceFix("G", 2)
                                    Case "3B", "3D", "SCF"
                                        cqdata = cqdata & SpaceFix("K", 2)
                                    Case "AB", "AD"
                                        cqdata = cqdata & SpaceFix("L5", 2)
                                    Case "MB", "MD"
                                        cqdata = cqdata & SpaceFix("L6", 2)
                                End Select
                            ElseIf (FVI(rst, "sortType") = 1) Then
                                Select Case containerType
                                    Case "WS", "WSS"
                                        cqdata = cqdata & SpaceFix("A", 2)
                                    Case "HDD", "HD"
                                        cqdata = cqdata & SpaceFix("B", 2)
                                    Case "HDP"
                                        cqdata = cqdata & SpaceFix("C", 2)
                                    Case "CR", "CRD", "CR5", "M5D", "CR5S", "M5DS", "ECR"
                                        If ((soptions.USContainerTypeCode <> "T" AndAlso soptions.BundlesOnPallets) And FVS(rst, "cType") = "P" AndAlso (FVS(rst, "cLevel") = "CR5" Or FVS(rst, "cLevel") = "CR5S")) Then
                                            cqdata = cqdata & SpaceFix("D2", 2)
                                        Else
                                            cqdata = cqdata & SpaceFix("D", 2)
                                        End If
                                End Select
                            End If
                        ElseIf (soptions.PieceType = "PARCEL") Then
                            ' Class 101 parcels ignore sortType. The 5-digit, "A"/NDC and "M"/MNDC
                            ' groups get codes starting with "P".
                            Select Case containerType
                                Case "WS", "WSS"
                                    cqdata = cqdata & SpaceFix("A", 2)
                                Case "HDD", "HD"
                                    cqdata = cqdata & SpaceFix("B", 2)
                                Case "HDP"
                                    cqdata = cqdata & SpaceFix("C", 2)
                                Case "CR", "CRD", "CR5", "M5D", "CR5S", "M5DS", "ECR"
                                    cqdata = cqdata & SpaceFix("D", 2)
                                Case "5B", "5D"
                                    cqdata = cqdata & SpaceFix("PE", 2)
                                Case "AB", "AD", "NDC"
                                    cqdata = cqdata & SpaceFix("PQ", 2)
                                Case "MB", "MD", "MNDC"
                                    cqdata = cqdata & SpaceFix("PR", 2)
                            End Select
                        ElseIf (soptions.PieceType = "IRREGULARPARCEL") Then
                            ' Irregular parcels pick a table by sortType: 3 gives
                            ' "PI"/"PM"/"P7"/"P8" and 4 gives "PG"/"PK"/"P5"/"P6".
                            If (FVI(rst, "sortType") = 3) Then
                                Select Case containerType
                                    Case "5B", "5D"
                                        cqdata = cqdata & SpaceFix("PI", 2)
                                    Case "3B", "3D", "SCF"
                                        cqdata = cqdata & SpaceFix("PM", 2)
                                    Case "AB", "AD", "NDC"
                                        cqdata = cqdata & SpaceFix("P7", 2)
                                    Case "MB", "MD", "MNDC"
                                        cqdata = cqdata & SpaceFix("P8", 2)
                                End Select
                            ElseIf (FVI(rst, "sortType") = 4) Then
                                Select Case containerType
                                    Case "5B", "5D"
                                        cqdata = cqdata & SpaceFix("PG", 2)
                                    Case "3B", "3D", "SCF"
                                        cqdata = cqdata & SpaceFix("PK", 2)
                                    Case "AB", "AD", "NDC"
                                        cqdata = cqdata & SpaceFix("P5", 2)
                                    Case "MB", "MD", "MNDC"
                                        cqdata = cqdata & SpaceFix("P6", 2)
                                End Select
                            End If
                        End If
                    ElseIf (soptions.MailClass = 102) Then
                        ' Tracks whether the sortType 1/6 table already wrote a code, so the
                        ' piece-type tables below never append a second one.
                        Dim containerLevelWritten As Boolean = False
                        ' A sortType 6 row with rate code "5B" finds no match here, leaves
                        ' containerLevelWritten False, and then picks up "E" from the letter/card
                        ' table.
                        If ((FVI(rst, "sortType") = 1 Or FVI(rst, "sortType") = 6)) Then
                            Select Case containerType
                                Case "WS", "WSS"
                                    cqdata = cqdata & SpaceFix("A", 2)  'FCLM
                                    containerLevelWritten = True
                                Case "CR", "M5D", "CR5", "CRD", "CR5S", "M5DS", "ECR"
                                    cqdata = cqdata & SpaceFix("D", 2)  'FCLM
                                    containerLevelWritten = True
                                Case "HDD", "HD"
                                    cqdata = cqdata & SpaceFix("B", 2)  'FCLM
                                    containerLevelWritten = True
                                Case "HDP"
                                    cqdata = cqdata & SpaceFix("C", 2)  'FCLM
                                    containerLevelWritten = True
                                Case "IC", "ICD", "BB", "BS"
                                    cqdata = cqdata & SpaceFix("L", 2)  'FCLM
                                    containerLevelWritten = True
                                Case "FB"
                                    cqdata = cqdata & SpaceFix("FB", 2)  'FCLM
                                    containerLevelWritten = True

                            End Select
                        End If
                        If (Not containerLevelWritten) Then
                            ' Letters and cards split by sortType. 2, 5 and 6 use the
                            ' "E"/"H"/"L1"/"L2" codes, 3 and 4 use "G"/"K"/"L5"/"L6". The
                            ' "IC"/"ICD"/"BB"/"BS" and "FB" codes are the same in both.
                            If ("LETTER" = soptions.PieceType Or "CARD" = soptions.PieceType) Then
                                If (FVI(rst, "sortType") = 2 Or FVI(rst, "sortType") = 5 Or FVI(rst, "sortType") = 6) Then
                                    Select Case containerType
                                        Case "5B", "5D"
                                            cqdata = cqdata & SpaceFix("E", 2)
                                        Case "3B", "3D", "SCF"
                                            cqdata = cqdata & SpaceFix("H", 2)
                                        Case "AB", "AD", "NDC"
                                            cqdata = cqdata & SpaceFix("L1", 2)
                                        Case "MB", "MD", "MNDC"
                                            cqdata = cqdata & SpaceFix("L2", 2)
                                        Case "IC", "ICD", "BB", "BS"
                                            cqdata = cqdata & SpaceFix("L", 2)
                                        Case "FB"
                                            cqdata = cqdata & SpaceFix("FB", 2)
                                        Case Else
                                    End Select
                                ElseIf (FVI(rst, "sortType") = 3 Or FVI(rst, "sortType") = 4) Then
                                    Select Case containerType
                                        Case "5B", "5D"
                                            cqdata = cqdata & SpaceFix("G", 2)
                                        Case "3B", "3D", "SCF"
                                            cqdata = cqdata & SpaceFix("K", 2)
                                        Case "AB", "AD", "NDC"
                                            cqdata = cqdata & SpaceFix("L5", 2)
                                        Case "MB", "MD", "MNDC"
                                            cqdata = cqdata & SpaceFix("L6", 2)
                                        Case "IC", "ICD", "BB", "BS"
                                            cqdata = cqdata & SpaceFix("L", 2)
                                        Case "FB"
                                            cqdata = cqdata & SpaceFix("FB", 2)
                                        Case Else
                                    End Select
                                Else

                                End If
                            ElseIf ("FLAT" = soptions.PieceType) Then
                                ' Flats with sortType 2, 5 or 6 cover both the single-letter
                                ' high-density codes and the split between "B" and "D" rate codes.
                                ' 3-digit and "A"/"M" levels map to different codes by that split.
                                If (FVI(rst, "sortType") = 2 Or FVI(rst, "sortType") = 5 Or FVI(rst, "sortType") = 6) Then
                                    Select Case containerType
                                        Case "WS", "WSS"
                                            cqdata = cqdata & SpaceFix("A", 2)
                                        Case "HDD", "HD"
                                            cqdata = cqdata & SpaceFix("B", 2)
                                        Case "HDP"
                                            cqdata = cqdata & SpaceFix("C", 2)
                                        Case "CR", "M5D", "CR5", "CRD", "CR5S", "M5DS", "ECR"
                                            cqdata = cqdata & SpaceFix("D", 2)
                                        Case "5B"
                                            cqdata = cqdata & SpaceFix("E", 2)
                                        Case "3B", "SCF"
                                            cqdata = cqdata & SpaceFix("H", 2)
                                        Case "AB", "NDC"
                                            cqdata = cqdata & SpaceFix("L3", 2)
                                        Case "MB", "MNDC"
                                            cqdata = cqdata & SpaceFix("L4", 2)
                                        Case "5D"
                                            cqdata = cqdata & SpaceFix("G", 2)
                                        Case "3D"
                                            cqdata = cqdata & SpaceFix("K", 2)
                                        Case "AD"
                                            cqdata = cqdata & SpaceFix("L5", 2)
                                        Case "MD"
                                            cqdata = cqdata & SpaceFix("L6", 2)
                                        Case "IC", "ICD", "BB", "BS"
                                            cqdata = cqdata & SpaceFix("L", 2)
                                        Case "FB"
                                            cqdata = cqdata & SpaceFix("FB", 2)
                                        Case Else
                                    End Select
                                ElseIf (FVI(rst, "sortType") = 3 Or FVI(rst, "sortType") = 4) Then
                                    Select Case containerType
                                        Case "5B", "5D"
                                            cqdata = cqdata & SpaceFix("G", 2)
                                        Case "3B", "3D", "SCF"
                                            cqdata = cqdata & SpaceFix("K", 2)
                                        Case "AB", "AD", "NDC"
                                            cqdata = cqdata & SpaceFix("L5", 2)
                                        Case "MB", "MD", "MNDC"
                                            cqdata = cqdata & SpaceFix("L6", 2)
                                        Case "IC", "ICD", "BB", "BS"
                                            cqdata = cqdata & SpaceFix("L", 2)
                                        Case "FB"
                                            cqdata = cqdata & SpaceFix("FB", 2)
                                        Case Else
                                    End Select
                                Else

                                End If
                            ElseIf ("PARCEL" = soptions.PieceType) Then
                                ' Class 102 parcels use one table regardless of sortType.
                                Select Case containerType
                                    Case "5B", "5D"
                                        cqdata = cqdata & SpaceFix("G", 2)
                                    Case "3B", "3D", "SCF"
                                        cqdata = cqdata & SpaceFix("K", 2)
                                    Case "AB", "AD", "NDC"
                                        cqdata = cqdata & SpaceFix("L5", 2)
                                    Case "MB", "MD", "MNDC"
                                        cqdata = cqdata & SpaceFix("L6", 2)
                                    Case "IC", "ICD", "BB", "BS"
                                        cqdata = cqdata & SpaceFix("L", 2)
                                    Case "FB"
                                        cqdata = cqdata & SpaceFix("FB", 2)
                                    Case Else
                                End Select
                            Else

                            End If
                        End If
                    ElseIf (soptions.MailClass = 103) Then
                        ' Same module-level presortedCount as class 100, but here the threshold is
                        ' 300 and below it every row gets "S".
                        If (presortedCount < 300) Then
                            cqdata = cqdata & SpaceFix("S", 2)
                        Else
                            ' With enough pieces, carrier-route rate codes give "D", "SP" gives
                            ' "S", and every other rate code, "5B"/"5D" included, gives "N".
                            Select Case containerType
                                Case "CRD", "CR", "CR5", "M5D", "CR5S", "M5DS", "ECR"
                                    cqdata = cqdata & SpaceFix("D", 2)
                                Case "5B", "5D"
                                    cqdata = cqdata & SpaceFix("N", 2)
                                Case "SP"
                                    cqdata = cqdata & SpaceFix("S", 2)
                                Case Else
                                    cqdata = cqdata & SpaceFix("N", 2)
                            End Select
                        End If
                    End If


                    ' "B" for parcels, for runs without IMB, and for class 103 flats heavier than
                    ' 20. Every other case writes "O".
                    If (soptions.PieceType = "PARCEL" Or (Not soptions.UseIMB) Or ((soptions.MailClass = 103 And soptions.PieceType = "FLAT" And soptions.PieceWeight > 20))) Then
                        cqdata = cqdata & SpaceFix("B", 1)  ' Machinability Indicator
                    Else
                        cqdata = cqdata & SpaceFix("O", 1)  ' Machinability Indicator
                    End If
                    ' Class 102 writes "S" for this one-character field. Every other class writes
                    ' "O".
                    If (soptions.MailClass = 102) Then
                        cqdata = cqdata & SpaceFix("S", 1)  ' Component Collar
                    Else
                        cqdata = cqdata & SpaceFix("O", 1)  ' Component Collar
                    End If

                    ' Only class 102 looks at the zone here: "IC" or "ICD" gives "I", any other
                    ' zone gives "N".
                    If (soptions.MailClass = 102) Then
                        If (FVS(rst, "zone") = "IC" Or FVS(rst, "zone") = "ICD") Then
                            cqdata = cqdata & SpaceFix("I", 1)
                        Else
                            cqdata = cqdata & SpaceFix("N", 1)
                        End If
                    Else
                        cqdata = cqdata & SpaceFix("O", 1)
                    End If

                    ' cnt is the number of joined rows in the row's group, written through
                    ' SpaceFix at width 8.
                    cqdata = cqdata & SpaceFix(FVS(rst, "cnt"), 8) ' Quantity
                    ' The next 8 characters repeat the quantity, except for rate code "FB", which
                    ' writes the FIRM bundle count in poolId instead. That count is 0 when
                    ' FirmBundleMin is 1 or less.
                    If (FVS(rst, "rate_code") = "FB") Then
                        cqdata = cqdata & SpaceFix(poolId, 8)
                    Else
                        cqdata = cqdata & SpaceFix(FVS(rst, "cnt"), 8)
                    End If    'Full Pool 5-Digit (8)
                    ' "Y" only when class 102, bundles on pallets and co-traying are all set.
                    If (soptions.MailClass = 102 And soptions.BundlesOnPallets And soptions.CoTraying) Then
                        'Pool can be only one in case of co-trayed
                        cqdata = cqdata & SpaceFix("Y", 1)
                    Else
                        cqdata = cqdata & SpaceFix("N", 1)
                    End If
                    If (soptions.MailClass = 102) Then
                        ' The row's share of its container: 1 divided by the number of rows with
                        ' the same key from the first pass, written through DoubleFix with 1 and 6
                        ' as its width and decimals. A container split over 4 rows gives 0.25 on
                        ' each record. trayToReadId always has the key, since both passes run the
                        ' same query.
                        cqdata = cqdata & DoubleFix(1 / (trayToReadId(myTrayID)), 1, 6, False)
                    Else
                        ' Other classes write 0 through the same DoubleFix format, so the field
                        ' keeps its width.
                        cqdata = cqdata & DoubleFix(0, 1, 6, False)
                    End If

                    ' With a full-service setting on the segment, the flag depends on class, piece
                    ' type and rate code. Each branch that writes "F" also raises
                    ' atLeastOneFullServiceTray.
                    If (Not String.IsNullOrWhiteSpace(mdo.SEG_FullService)) Then
                        If (soptions.MailClass = 100) Then
                            Select Case containerType
                                Case "5B", "5D", "3B", "3D", "AB", "AD", "MB", "MD"
                                    cqdata = cqdata & SpaceFix("F", 1)
                                    atLeastOneFullServiceTray = True
                                Case Else
                                    cqdata = cqdata & SpaceFix("B", 1)
                            End Select
                        ElseIf (soptions.MailClass = 101 And soptions.PieceType = "LETTER") Then
                            ' For class 101 letters, "5B"/"AB"/"MB" are full service only with
                            ' sortType 2, 5 or 6. "5D"/"AD"/"MD" always write "O", and "WS", "HD",
                            ' "HDP" and "CR" always write "F".
                            Select Case containerType
                                Case "5B", "AB", "MB"
                                    If (FVI(rst, "sortType") = 2 Or FVI(rst, "sortType") = 5 Or FVI(rst, "sortType") = 6) Then
                                        cqdata = cqdata & SpaceFix("F", 1)
                                        atLeastOneFullServiceTray = True
                                    Else
                                        cqdata = cqdata & SpaceFix("B", 1)
                                    End If
                                Case "5D", "AD", "MD"
                                    cqdata = cqdata & SpaceFix("O", 1)
                                Case "WS", "HD", "HDP", "CR"
                                    cqdata = cqdata & SpaceFix("F", 1)
                                    atLeastOneFullServiceTray = True
                                Case Else
                                    cqdata = cqdata & SpaceFix("B", 1)
                            End Select
                        ElseIf (soptions.MailClass = 101 And soptions.PieceType = "FLAT") Then
                            ' Class 101 flats add the 3-digit codes to both the "F" and "O" groups
                            ' and treat "WS" as "O".
                            Select Case containerType
                                Case "5B", "3B", "AB", "MB"
                                    cqdata = cqdata & SpaceFix("F", 1)
                                    atLeastOneFullServiceTray = True
                                Case "5D", "3D", "AD", "MD"
                                    cqdata = cqdata & SpaceFix("O", 1)
                                Case "HD", "HDP", "CR"
                                    cqdata = cqdata & SpaceFix("F", 1)
                                    atLeastOneFullServiceTray = True
                                Case "WS"
                                    cqdata = cqdata & SpaceFix("O", 1)
                                Case Else
                                    cqdata = cqdata & SpaceFix("B", 1)
                            End Select
                        ElseIf (soptions.MailClass = 103) Then
                            ' Class 103 treats every listed rate code, both the "B" and "D" forms,
                            ' as full service.
                            Select Case containerType
                                Case "5B", "5D", "3B", "3D", "AB", "AD", "MB", "MD", "WS", "HD", "HDP", "CR"
                                    cqdata = cqdata & SpaceFix("F", 1)
                                    atLeastOneFullServiceTray = True
                                Case Else
                                    cqdata = cqdata & SpaceFix("B", 1)
                            End Select
                        ElseIf (soptions.MailClass = 102 And (soptions.PieceType = "LETTER" Or soptions.PieceType = "FLAT")) Then
                            ' Class 102 letters and flats take "F" only for the "B" forms and the
                            ' saturation, high-density and carrier-route codes.
                            Select Case containerType
                                Case "5B", "3B", "AB", "MB", "WS", "HD", "HDP", "CR"
                                    cqdata = cqdata & SpaceFix("F", 1)
                                    atLeastOneFullServiceTray = True
                                Case Else
                                    cqdata = cqdata & SpaceFix("B", 1)
                            End Select
                        End If
                    Else
                        ' Without full service, the field is "O" for simple non-machinable runs
                        ' and "B" otherwise. In this case the flag is never raised.
                        If (soptions.SimpleNonMachinable) Then
                            cqdata = cqdata & SpaceFix("O", 1)
                        Else
                            cqdata = cqdata & SpaceFix("B", 1)
                        End If
                    End If
                    ' Closing fields: an empty entry level at width 1, entry unit "O", 19 reserved
                    ' spaces and the "#" end marker.
                    cqdata = cqdata & SpaceFix("", 1)   'Entry Level
                    cqdata = cqdata & SpaceFix("O", 1)   'Entry Unit
                    cqdata = cqdata & SpaceFix("", 19)   ' Reserved
                    cqdata = cqdata & SpaceFix("#", 1)   ' CRLF

                    ' Each record is stored as one string in cqt.Data, in the order set by the
                    ' query's ORDER BY.
                    cqt.Data.Add(cqdata)
                Loop
            End Using
        End Using

    End Sub

End Module
