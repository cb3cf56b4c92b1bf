' Checks merged containers and tray processing codes for a sort and returns any problems as text,
' one per line, or an empty string when nothing is flagged. CheckMergedContainers picks one of two
' branches from the options. With city-state data, it walks M5D trays in pallet, tray and ZIP
' order and reports each tray where none of the ZIPs appear in the city-state detail records.
' Otherwise, for class 102 flats, it totals pieces per ZIP and reports ZIPs light enough to have
' been merged. CheckValidTrayProcessingCode compares a tray's code with the one derived from piece
' type, handling and class. Option Compare Text makes the = string tests here case-insensitive.
Option Compare Text

Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Drawing.Printing
Imports IMB
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports ThoughtWorks.QRCode.Codec.QRCodeEncoder
Imports System.Drawing.Imaging
Imports System.Text.Encoding
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization
Imports System.Security.AccessControl
Imports System.Net.Mail
Imports Componend
Imports IADDRESS64
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security.Cryptography.X509Certificates
Imports FLG_PDF_Printer

Partial Module USSortVerify

    Public Function CheckMergedContainers(ByRef soptions As USSortOptions, ByRef dtm As DTManager, ByRef cacheLabelList As CacheLabelList) As String
        Dim error_list As New StringBuilder("")
        Dim currentPallet, currentTray As Integer

        '--- Check Merged Intact Container 
        If soptions.CityState Then
            ' Starting True keeps the first tray change from reporting the initial pallet 0, tray
            ' 0 state.
            Dim foundNonACMCMFlatInMovedContainer As Boolean = True

            ' Gives one row per distinct ZIP in each tray, ordered so that all rows of a tray are
            ' adjacent, which the break logic in the loop depends on.
            Dim query = From a In dtm.Addlist
                        Join t In dtm.Tray On New With {Key .Tray_Num = a.Field(Of Integer)("TRAY_NUM"), Key .Pallet = a.Field(Of Integer)("PALLET")} Equals New With {Key .Tray_Num = t.Field(Of Integer)("TRAY_NUM"), Key .Pallet = t.Field(Of Integer)("Pallet_ID")}
                        Where t.Field(Of String)("TRAY_LEVEL").Substring(0, 3) = "M5D"
                        Group By palletID = a.Field(Of Integer)("PALLET"), trayNum = a.Field(Of Integer)("TRAY_NUM"), zip = a.Field(Of String)("ZIP") Into Group
                        Order By palletID, trayNum, zip
                        Select New MergeContainersResult With {.Zip = zip, .TrayNum = trayNum, .PalletID = palletID}

            For Each sq In query
                ' ZIPs mapped through the L001 reverse list are searched, or the ZIP itself when
                ' no mapping exists.
                Dim zips = cacheLabelList.FindAllReverseLabelListZipMappingList("L001", sq.Zip)
                If zips.Count = 0 Then
                    zips.Add(sq.Zip)
                End If

                Dim flat = (From row In dtm.CityState_DetailRecords
                            Where zips.Contains(row.Field(Of String)("ZIP"))
                            Select row).Count

                ' Judges the previous tray before the flag resets. Example: rows 1-3 ZIP A with no
                ' match, 1-3 ZIP B with a match, then 1-4 ZIP C with no match. At 1-4 the flag is
                ' True from B, so no error is reported for 1-3. C then leaves the flag False.
                If currentPallet <> sq.PalletID OrElse currentTray <> sq.TrayNum Then
                    If foundNonACMCMFlatInMovedContainer = False Then
                        error_list.AppendLine($"Tray {currentPallet}-{currentTray} has no zip codes that are A or C but is a merged 5DG tray. DMM 705.10.1.4")
                    End If

                    currentPallet = sq.PalletID
                    currentTray = sq.TrayNum
                    foundNonACMCMFlatInMovedContainer = False
                End If

                If flat > 0 Then
                    foundNonACMCMFlatInMovedContainer = True
                End If
            Next

            ' Reports the last tray, 1-4 in the example above. An empty query leaves the flag
            ' True, so nothing is reported.
            If foundNonACMCMFlatInMovedContainer = False Then
                error_list.AppendLine($"Tray {currentPallet}-{currentTray} has no zip codes that are A or C but is a merged 5DG tray. DMM 705.10.1.4")
            End If
        ElseIf soptions.FivePercent = False AndAlso soptions.MailClass = 102 AndAlso soptions.FlatDoesntQualifyMachinable Then
            ' Groups by ZIP and by carrier-route presence, so each ZIP yields one or two count
            ' rows. The array Contains uses default string equality, not Option Compare Text.
            Dim query = From a In dtm.Addlist
                        Join p In dtm.Pallet On a.Field(Of Integer)("PALLET") Equals p.Field(Of Integer)("Pallet_ID")
                        Where (a.Field(Of String)("ZIP_4") = "" OrElse a.Field(Of String)("CARRIER_ROUTE") IsNot Nothing) AndAlso
                              Not New String() {"M5D", "M5DS", "CR5", "CR5S", "5DGS"}.Contains(p.Field(Of String)("Pallet_Level"))
                        Group a By ZIP = a.Field(Of String)("ZIP"), hasCR = If(a.Field(Of String)("CARRIER_ROUTE") IsNot Nothing, 1, 0) Into grp = Group
                        Select New MergeContainersResult2 With {.ZIP = ZIP, .HasCR = hasCR, .Cnt = grp.Count}

            ' Piece limit, for example weight 2 gives 4000. A zero weight gives Infinity, so every
            ' ZIP passes.
            Dim moveContainerFlatLessThan5000 As Double = 8000 / soptions.PieceWeight

            ' hasBoth counts the rows for a ZIP, so 2 means pieces both with and without a carrier
            ' route. Example: 1500 plus 1000 gives 2500, which is under 4000, so the ZIP is
            ' reported. HasCR in the result carries that row count.
            Dim queryMovedLessThan5000Flat = query.GroupBy(Function(row) row.ZIP, Function(row) row, Function(ZIP, a) New With {ZIP, .grp = a}) _
                .Select(Function(a) New With {a, .hasBoth = a.grp.Count}) _
                .Select(Function(a) New With {a, .totalPieces = a.a.grp.Sum(Function(g) g.Cnt)}) _
                .Where(Function(a) a.a.hasBoth > 1 AndAlso a.totalPieces < moveContainerFlatLessThan5000) _
                .Select(Function(a) New MergeContainersResult2 With {.ZIP = a.a.a.ZIP, .HasCR = a.a.hasBoth, .Cnt = a.totalPieces})

            For Each a In queryMovedLessThan5000Flat
                error_list.AppendLine($"Pieces with zip code {a.ZIP} could have been merged under DMM 705.8.10.2.")
            Next


        End If
        Return error_list.ToString
    End Function

    Private Function CheckValidTrayProcessingCode(ByRef soptions As USSortOptions, sortNumber As Integer, trayNum As String, trayProcessingCode As String, ByRef st_sortInfo() As SortInfo) As String
        Dim ErrorString As String = String.Empty
        Dim expected_tray_processing_code As String

        ' Letters and cards expect 01 unless handling is 4 outside class 102.
        If (soptions.PieceType = "LETTER" OrElse soptions.PieceType = "CARD") AndAlso Not (st_sortInfo(sortNumber).Handling = 4 AndAlso soptions.MailClass <> 102) Then
            expected_tray_processing_code = "01"
        ElseIf (st_sortInfo(sortNumber).Handling <> 1 AndAlso soptions.FlatDoesntQualifyMachinable = False AndAlso soptions.PieceType = "FLAT") OrElse (st_sortInfo(sortNumber).Handling = 5 AndAlso soptions.PieceType = "FLAT") OrElse (st_sortInfo(sortNumber).Handling = 1 AndAlso soptions.PieceType = "LETTER") Then
            expected_tray_processing_code = "01"
        Else
            expected_tray_processing_code = "07"
        End If
        If expected_tray_processing_code <> trayProcessingCode Then
            ' The trailing vbCrLf lets callers concatenate results from several trays.
            ErrorString = $"Invalid tray_process_code tray number={trayNum} expected code={expected_tray_processing_code} output code={trayProcessingCode}" & vbCrLf
        End If
        Return ErrorString
    End Function

End Module
