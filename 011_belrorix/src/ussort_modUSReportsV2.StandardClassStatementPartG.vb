' Builds Part G of a standard-class postage statement for parcels by reading grouped piece counts
' from the sort database and writing labeled values into a background report. One function queries
' the address list joined to tray, pallet and sub-sort data, then prices each group from the
' marketing rate table. Pieces heavier than 3.3 are priced with a piece charge plus a pound
' charge; lighter pieces get a piece charge only. Each computed group total is checked against the
' postage already stored on the address rows. Matching totals are summed into the caller's running
' Part G total.
Imports belrorix.LockBoxExportDefs
Imports belrorix.modConstants
Imports belrorix.modGlobals
Imports belrorix.modInternationalization
Imports belrorix.modSTDRecordSetUtils
Imports belrorix.modStandardUtils
Imports belrorix.modText
Imports belrorix.modTextHTML
Imports belrorix.modUSUtility
Imports belrorix.ussort_modUSReportsV2
Partial Module ussort_modUSReportsV2
    ''' <summary>
    ''' Returns an empty string on success, a mismatch message when a computed group total disagrees
    ''' with stored postage, or a localized failure text on any exception. partGtotal is ByRef and
    ''' is added to rather than reset, so the caller must initialise it before the call.
    ''' </summary>
    Public Function StandardClassPostageStatementTablePartG(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef partGtotal As Double) As String
        Dim pieceCount As Integer
        Dim standardPiecePrice As Double
        Dim sLevel As String
        Dim total5DParcelGpieces As Double

        Dim pieceWeightPound As Double, standardPoundPrice As Double, subTotalPounds As Double, subTotalPieces As Double, subTotal As Double
        Dim allPaidPostage As Double
        Dim lbPrefix As String
        Dim entryCode As String
        Dim cmd As New OleDb.OleDbCommand With {
    .Connection = db.connection
}
        Dim firstClassPiecesReader As OleDb.OleDbDataReader
        Try
            ' Each result row is one group of pieces sharing a rate code, stored piece and pound
            ' prices, and an entry code. The entry code is taken from the tray and falls back to
            ' the pallet when the tray has none. Rows with an empty or null RATE_CODE or a null
            ' listOrder are excluded, and the INNER JOIN keeps only pieces whose bundle sort
            ' number exists in SubSortDetails.
            cmd.CommandText = "SELECT Count(*) AS pieceCount, a.RATE_CODE AS sLevel, " _
& "a.Piece_Price, a.Pound_Price, " _
& "IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) as entryCode " _
& "FROM ((addlist AS a LEFT JOIN TRAY ON (a.PALLET = TRAY.Pallet_ID) AND (a.TRAY_NUM = TRAY.TRAY_NUM)) LEFT JOIN Pallet ON a.PALLET = Pallet.Pallet_ID) INNER JOIN SubSortDetails AS s ON a.bundleSortNumber = s.sortNumber " _
& "WHERE (((a.bundleSortNumber)=[s].[SortNumber]) AND ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null))  AND not listOrder is null " _
& "GROUP BY  a.RATE_CODE, a.Piece_Price, a.Pound_Price, IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) " _
& "ORDER BY a.RATE_CODE"
            firstClassPiecesReader = cmd.ExecuteReader()
            Try
                ' When the query returns nothing, no Part G fields are written and the function
                ' still returns an empty string.
                If firstClassPiecesReader.HasRows Then
                    report.InsertValue(db, "PART_G", "X")
                    report.InsertValue(db, "PAGE_PART_G", "X")
                    '1. build bundle summary information
                    ' total pieces subtotal (summary)
                    ' total pounds
                    ' subtotal pound
                    ' total
                    pieceWeightPound = ounceToPound(soptions.PieceWeight, 6)
                    ' pieceWeightPound is computed once before the loop because every group shares
                    ' the single piece weight from the options.
                    While firstClassPiecesReader.Read
                        pieceCount = FVI(firstClassPiecesReader, "pieceCount")
                        ' Postage already assigned to these pieces, used at the end of the loop as
                        ' the reference for the recomputed total; for example, 0.30 piece plus
                        ' 0.25 pound times 100 pieces gives 55.
                        allPaidPostage = (FVD(firstClassPiecesReader, "piece_price") + FVD(firstClassPiecesReader, "pound_price")) * pieceCount
                        entryCode = FVS(firstClassPiecesReader, "EntryCode")
                        ' The report label prefix uses this level derived from the entry code,
                        ' while the Select below branches on the RATE_CODE column aliased as
                        ' slevel, so the two can differ.
                        sLevel = EntryCodeToLevel(entryCode)
                        ' Reset so a rate code that matches no Case leaves the group total at
                        ' zero, and the comparison against paid postage then decides the outcome.
                        total5DParcelGpieces = 0
                        ' The same weight test applies to every group, so all rows in one run go
                        ' through either the OVER or the UNDER branch.
                        If soptions.PieceWeight > 3.3 Then
                            lbPrefix = "MKTG_PARCEL_OVER_" & sLevel & "_"
                            ' 5D and 5B share one case and are both priced and labeled as 5DG.
                            Select Case FVS(firstClassPiecesReader, "slevel").ToUpper
                                Case "5D", "5B"
                                    ' In this branch the piece price is looked up with "ALL" as
                                    ' the last argument, and only the pound price uses the entry
                                    ' level.
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                    standardPoundPrice = getStandardPoundPriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    ' Example: 100 pieces, pieceWeightPound 0.25, piece price 0.30
                                    ' and pound price 1.00 give 30 for pieces, 25 pounds, 25 for
                                    ' pounds and a group total of 55.
                                    subTotalPieces = standardPiecePrice * pieceCount
                                    subTotalPounds = pieceWeightPound * pieceCount
                                    subTotal = subTotalPounds * standardPoundPrice
                                    total5DParcelGpieces = subTotalPieces + subTotal
                                    ' Str renders a non-negative number with a leading space;
                                    ' SUB_TOTAL and TOTAL receive the same value because no
                                    ' discounts or fees are applied here.
                                    report.InsertValue(db, lbPrefix & "5DG_NO_PIECES", Str(pieceCount))
                                    report.InsertValue(db, lbPrefix & "5DG_PIECES_SUB_TOTAL", Str(subTotalPieces))
                                    report.InsertValue(db, lbPrefix & "5DG_POUNDS", Str(subTotalPounds))
                                    report.InsertValue(db, lbPrefix & "5DG_POUNDS_SUB_TOTAL", Str(subTotal))
                                    report.InsertValue(db, lbPrefix & "5DG_SUB_TOTAL", Str(total5DParcelGpieces))
                                    report.InsertValue(db, lbPrefix & "5DG_TOTAL", Str(total5DParcelGpieces))
                                Case "SCF"
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "SCF", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                    standardPoundPrice = getStandardPoundPriceNew(marketingTable, "PRESORT", "SCF", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    subTotalPieces = standardPiecePrice * pieceCount
                                    subTotalPounds = pieceWeightPound * pieceCount
                                    subTotal = subTotalPounds * standardPoundPrice
                                    total5DParcelGpieces = subTotalPieces + subTotal
                                    report.InsertValue(db, lbPrefix & "SCF_NO_PIECES", Str(pieceCount))
                                    report.InsertValue(db, lbPrefix & "SCF_PIECES_SUB_TOTAL", Str(subTotalPieces))
                                    report.InsertValue(db, lbPrefix & "SCF_POUNDS", Str(subTotalPounds))
                                    report.InsertValue(db, lbPrefix & "SCF_POUNDS_SUB_TOTAL", Str(subTotal))
                                    report.InsertValue(db, lbPrefix & "SCF_SUB_TOTAL", Str(total5DParcelGpieces))
                                    report.InsertValue(db, lbPrefix & "SCF_TOTAL", Str(total5DParcelGpieces))
                                Case "NDC"
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                    standardPoundPrice = getStandardPoundPriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    subTotalPieces = standardPiecePrice * pieceCount
                                    subTotalPounds = pieceWeightPound * pieceCount
                                    subTotal = subTotalPounds * standardPoundPrice
                                    total5DParcelGpieces = subTotalPieces + subTotal
                                    report.InsertValue(db, lbPrefix & "NDC_NO_PIECES", Str(pieceCount))
                                    report.InsertValue(db, lbPrefix & "NDC_PIECES_SUB_TOTAL", Str(subTotalPieces))
                                    report.InsertValue(db, lbPrefix & "NDC_POUNDS", Str(subTotalPounds))
                                    report.InsertValue(db, lbPrefix & "NDC_POUNDS_SUB_TOTAL", Str(subTotal))
                                    report.InsertValue(db, lbPrefix & "NDC_SUB_TOTAL", Str(total5DParcelGpieces))
                                    report.InsertValue(db, lbPrefix & "NDC_TOTAL", Str(total5DParcelGpieces))
                                Case "MNDC"
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                    standardPoundPrice = getStandardPoundPriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    subTotalPieces = standardPiecePrice * pieceCount
                                    subTotalPounds = pieceWeightPound * pieceCount
                                    subTotal = subTotalPounds * standardPoundPrice
                                    total5DParcelGpieces = subTotalPieces + subTotal
                                    report.InsertValue(db, lbPrefix & "MNDC_NO_PIECES", Str(pieceCount))
                                    report.InsertValue(db, lbPrefix & "MNDC_PIECES_SUB_TOTAL", Str(subTotalPieces))
                                    report.InsertValue(db, lbPrefix & "MNDC_POUNDS", Str(subTotalPounds))
                                    report.InsertValue(db, lbPrefix & "MNDC_POUNDS_SUB_TOTAL", Str(subTotal))
                                    report.InsertValue(db, lbPrefix & "MNDC_SUB_TOTAL", Str(total5DParcelGpieces))
                                    report.InsertValue(db, lbPrefix & "MNDC_TOTAL", Str(total5DParcelGpieces))
                            End Select
                        Else
                            ' Under the weight threshold there is no pound charge, so the group
                            ' total is just the piece price times the count.
                            lbPrefix = "MKTG_PARCEL_UNDER_" & sLevel & "_"
                            Select Case FVS(firstClassPiecesReader, "slevel").ToUpper
                                Case "5D", "5B"
                                    ' Unlike the OVER branch, the piece price lookup here receives
                                    ' the entry level as its last argument.
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    total5DParcelGpieces = standardPiecePrice * pieceCount
                                    report.InsertValue(db, lbPrefix & "5DG_NO_PIECES", pieceCount)
                                    report.InsertValue(db, lbPrefix & "5DG_SUB_TOTAL", total5DParcelGpieces)
                                    ' The discount and fee fields are written as literal zeros so
                                    ' that every line of the form is filled.
                                    report.InsertValue(db, lbPrefix & "5DG_DISCOUNT_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "5DG_FEE_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "5DG_TOTAL", total5DParcelGpieces)
                                Case "SCF"
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "SCF", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    total5DParcelGpieces = standardPiecePrice * pieceCount
                                    report.InsertValue(db, lbPrefix & "SCF_NO_PIECES", pieceCount)
                                    report.InsertValue(db, lbPrefix & "SCF_SUB_TOTAL", total5DParcelGpieces)
                                    report.InsertValue(db, lbPrefix & "SCF_DISCOUNT_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "SCF_FEE_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "SCF_TOTAL", total5DParcelGpieces)
                                Case "NDC"
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    total5DParcelGpieces = standardPiecePrice * pieceCount
                                    report.InsertValue(db, lbPrefix & "NDC_NO_PIECES", pieceCount)
                                    report.InsertValue(db, lbPrefix & "NDC_SUB_TOTAL", total5DParcelGpieces)
                                    report.InsertValue(db, lbPrefix & "NDC_DISCOUNT_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "NDC_FEE_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "NDC_TOTAL", total5DParcelGpieces)
                                Case "MNDC"
                                    standardPiecePrice = getStandardPiecePriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "PRESORTED", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sLevel)
                                    total5DParcelGpieces = standardPiecePrice * pieceCount
                                    ' Only the MNDC case wraps its values in Str; the other UNDER
                                    ' cases pass the numbers directly to InsertValue.
                                    report.InsertValue(db, lbPrefix & "MNDC_NO_PIECES", Str(pieceCount))
                                    report.InsertValue(db, lbPrefix & "MNDC_SUB_TOTAL", Str(total5DParcelGpieces))
                                    report.InsertValue(db, lbPrefix & "MNDC_DISCOUNT_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "MNDC_FEE_TOTAL", "0")
                                    report.InsertValue(db, lbPrefix & "MNDC_TOTAL", Str(total5DParcelGpieces))
                            End Select
                        End If
                        ' all bundles should have paid postage
                        If Not compareWithPrecisionFlexibility(total5DParcelGpieces, allPaidPostage, 2) Then
                            ' A mismatch for any single group aborts the whole part. partGtotal
                            ' keeps the totals of the groups already accepted, and the Finally
                            ' block still disposes the reader on this early exit.
                            StandardClassPostageStatementTablePartG = "Postage Statement part G does not match data!" & Environment.NewLine
                            Exit Function
                        End If
                        ' This accumulates into the caller's variable, so groups processed by
                        ' earlier calls with the same variable are included.
                        partGtotal += total5DParcelGpieces
                        ' This reset is repeated at the top of the next iteration, so the next
                        ' group always starts from zero.
                        total5DParcelGpieces = 0
                    End While
                    ' The grand total is rounded to three places before it is written. The extra
                    ' True argument is passed only for this field.
                    report.InsertValue(db, "PART_G_TOTAL", Str(SciRound(partGtotal, 3)), True)
                    ' Builds the software identification line, appending "CR# " and the customer
                    ' reference only when one is set.
                    report.InsertValue(db, "PRODUCT_AND_VERSION_10", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber = "", "", " " & "CR# " & soptions.CustomerReferenceNumber))
                End If
            Finally
                ' The reader is released here on normal completion, on the mismatch exit and when
                ' an exception propagates to the outer Catch.
                If firstClassPiecesReader IsNot Nothing Then firstClassPiecesReader.Dispose()
            End Try
            ' This is reached only when every group matched or there were no rows, because the
            ' mismatch path has already exited.
            StandardClassPostageStatementTablePartG = ""
        Catch ex As Exception
            ' Any exception, including a failure in ExecuteReader before the inner Try is entered,
            ' is turned into this returned text instead of being rethrown.
            StandardClassPostageStatementTablePartG = Le("standardClassPostageStatementTablePartG Failed")
        End Try
    End Function

End Module
