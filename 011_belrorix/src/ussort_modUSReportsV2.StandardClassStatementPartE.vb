' Builds Part E of a Standard Class postage statement for single-line presorted flats. One grouped
' query counts pieces per combination of rate code, stored piece and pound prices, pallet level
' and entry code. Each group is priced from marketingTable, its fields are written to the report
' and its subtotal is added to the caller's partEtotal. The stored prices are then checked against
' the computed ones. The function returns an empty string on success, or a message on the first
' price mismatch or on any exception.
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2


    'PART E.
    Public Function StandardClassPostageStatementTablePartE(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef partEtotal As Double) As String

        Dim sReturn As String
        Dim rstTable1 As DataTable
        Dim rstTable2 As DataTable
        Dim rstTable As DataTable
        Dim iNoPieces As Integer
        Dim iPieceWeight As Integer

        Dim iNoMailings As Integer
        Dim sSQLCommand As String

        Dim cPiecePrice As Double
        Dim cPoundPrice As Double
        Dim cSubTotal As Double
        Dim cTotal As Double
        Dim cPoundageSubTotal As Double
        Dim cDispatchSubTotal As Double
        Dim cSubTotalPounds As Double
        Dim cPieceCharges As Double
        Dim cPoundageCharges As Double
        Dim PoundPerPiece As Double
        Dim MailerNumber As Integer
        Dim MailerTotal As Integer
        Dim MailerID As String

        Dim bSpoil As Boolean
        Dim lastMailerNumber As Integer
        Dim sLevel As String
        Dim sPalletLevel As String

        Dim sPrefix As String

        Dim pieces As Double
        Dim weight As Double
        Dim JobNumber As Integer
        Dim Signature As Integer
        Dim badrec As Integer
        Dim k As Integer

        Dim cTotalPieceCharges As Double
        Dim cTotalPoundCharges As Double

        Dim maxRegPieces As Integer
        Dim regPieces As Integer

        Dim noNPRPieces As Integer

        Dim weightFlag As Boolean

        PoundPerPiece = modStandardUtils.OunceToPound(soptions.PieceWeight, 6)

        Try

            ' Each result row is one group, and totalPieces is its piece count. The column alias
            ' sLevel holds RATE_CODE, not the pallet level. entryCode takes the tray's DEntryCode
            ' and falls back to the pallet's when the tray has none. Rows with a blank or null
            ' rate code, or a null listOrder, are excluded. Rows whose PALLET has no Pallet match
            ' also drop out, because the WHERE clause compares a.PALLET to p.Pallet_ID.
            Using cmdSelect As New OleDbCommand("SELECT a.RATE_CODE AS sLevel, a.Piece_Price, a.Pound_Price, Count(*) AS totalPieces, p.Pallet_Level, IIF(isnull(TRAY.DEntryCode), p.DEntryCode, TRAY.DEntryCode) as entryCode " &
                                         "FROM ((addlist AS a LEFT JOIN TRAY ON (a.PALLET = TRAY.Pallet_ID) AND (a.TRAY_NUM = TRAY.TRAY_NUM)) LEFT JOIN Pallet AS p ON a.PALLET = p.Pallet_ID) INNER JOIN SubSortDetails AS s ON a.bundleSortNumber = s.sortNumber WHERE (((s.sortType)=" & PresortSortType_e.Single_Line & " Or (s.sortType)=" & PresortSortType_e.Single_Line_Bundles & " Or (s.sortType)=" & PresortSortType_e.Single_Line_Tray & " Or (s.sortType)=" & PresortSortType_e.Single_Line_Sack & ") AND ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null) AND ((a.PALLET)=[p].[Pallet_ID]))  AND not listOrder is null " &
                                         "GROUP BY a.RATE_CODE, a.Piece_Price, a.Pound_Price, p.Pallet_Level, IIF(isnull(TRAY.DEntryCode), p.DEntryCode, TRAY.DEntryCode)", db.connection)
                ' The reader is disposed by its Using block even when a price mismatch returns
                ' from inside the loop.
                Using rst As OleDbDataReader = cmdSelect.ExecuteReader()
                    Do While rst.Read

                        With rst

                            iNoPieces = FVI(rst, "totalPieces")

                            ' This reads the Pallet_Level column; the rate code used by the Select
                            ' Case below comes from the column aliased "sLevel".
                            sLevel = FVS(rst, "Pallet_Level")

                            ' The level from the entry code selects both the price row and the
                            ' report field names; the value "NONE" leaves the level segment out of
                            ' the field prefix.
                            sPalletLevel = EntryCodeToLevel(FVS(rst, "entryCode"))

                            ' Reset so that a rate code outside the four handled cases adds
                            ' nothing and skips the price checks.
                            cSubTotal = 0D

                            ' Pieces heavier than 4 are charged a piece price plus a poundage
                            ' charge, and both parts are reported. At 4 or below, only the piece
                            ' price applies.
                            If soptions.PieceWeight > 4 Then

                                ' For pallet level X the prefix is "NON_AUTO_FLATS_OVER_X_", so
                                ' the piece count lands in "NON_AUTO_FLATS_OVER_X_5DG_NO_PIECES".
                                sPrefix = "NON_AUTO_FLATS_OVER_" & If(sPalletLevel <> "NONE", sPalletLevel & "_", "")

                                ' Rate codes 5D, 3D, AD and MD map to the price keys 5DG, 3DG, ADC
                                ' and MADC; any other code falls through and leaves cSubTotal at
                                ' zero.
                                Select Case FVS(rst, "sLevel").ToUpper()

                                    Case "5D"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "5DG", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        cPoundPrice = GetStandardPoundPriceNew(marketingTable, "PRESORT", "5DG", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        ' Worked example: 100 pieces at a piece price of 0.2 and a
                                        ' pound price of 1.0, weighing 0.375 lb each, give piece
                                        ' charges of 20, 37.5 lb, poundage of 37.5 and a subtotal
                                        ' of 57.5. Each step is rounded to 4 places by SciRound
                                        ' before the next one uses it.
                                        cPieceCharges = SciRound(cPiecePrice * iNoPieces, 4)
                                        cSubTotalPounds = SciRound(PoundPerPiece * iNoPieces, 4)
                                        cPoundageCharges = SciRound(cSubTotalPounds * cPoundPrice, 4)
                                        cSubTotal = SciRound(cPieceCharges + cPoundageCharges, 4)

                                        ' Str formats numbers with a period decimal separator and
                                        ' a leading space for non-negative values, so the report
                                        ' receives strings such as " 100".
                                        report.InsertValue(db, sPrefix & "5DG_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "5DG_PIECES_SUB_TOTAL", Str(cPieceCharges), True)
                                        report.InsertValue(db, sPrefix & "5DG_POUNDS", Str(cSubTotalPounds), True)
                                        report.InsertValue(db, sPrefix & "5DG_POUNDS_SUB_TOTAL", Str(cPoundageCharges), True)
                                        report.InsertValue(db, sPrefix & "5DG_TOTAL", Str(cSubTotal), True)

                                    Case "3D"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "3DG", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        cPoundPrice = GetStandardPoundPriceNew(marketingTable, "PRESORT", "3DG", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        cPieceCharges = SciRound(cPiecePrice * iNoPieces, 4)
                                        cSubTotalPounds = SciRound(PoundPerPiece * iNoPieces, 4)
                                        cPoundageCharges = SciRound(cSubTotalPounds * cPoundPrice, 4)
                                        cSubTotal = SciRound(cPieceCharges + cPoundageCharges, 4)

                                        report.InsertValue(db, sPrefix & "3DG_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "3DG_PIECES_SUB_TOTAL", Str(cPieceCharges), True)
                                        report.InsertValue(db, sPrefix & "3DG_POUNDS", Str(cSubTotalPounds), True)
                                        report.InsertValue(db, sPrefix & "3DG_POUNDS_SUB_TOTAL", Str(cPoundageCharges), True)
                                        report.InsertValue(db, sPrefix & "3DG_TOTAL", Str(cSubTotal), True)

                                    Case "AD"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "ADC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        cPoundPrice = GetStandardPoundPriceNew(marketingTable, "PRESORT", "ADC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        cPieceCharges = SciRound(cPiecePrice * iNoPieces, 4)
                                        cSubTotalPounds = SciRound(PoundPerPiece * iNoPieces, 4)
                                        cPoundageCharges = SciRound(cSubTotalPounds * cPoundPrice, 4)
                                        cSubTotal = SciRound(cPieceCharges + cPoundageCharges, 4)

                                        report.InsertValue(db, sPrefix & "ADC_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "ADC_PIECES_SUB_TOTAL", Str(cPieceCharges), True)
                                        report.InsertValue(db, sPrefix & "ADC_POUNDS", Str(cSubTotalPounds), True)
                                        report.InsertValue(db, sPrefix & "ADC_POUNDS_SUB_TOTAL", Str(cPoundageCharges), True)
                                        report.InsertValue(db, sPrefix & "ADC_TOTAL", Str(cSubTotal), True)

                                    Case "MD"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "MADC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        cPoundPrice = GetStandardPoundPriceNew(marketingTable, "PRESORT", "MADC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)
                                        cPieceCharges = SciRound(cPiecePrice * iNoPieces, 4)
                                        cSubTotalPounds = SciRound(PoundPerPiece * iNoPieces, 4)
                                        cPoundageCharges = SciRound(cSubTotalPounds * cPoundPrice, 4)
                                        cSubTotal = SciRound(cPieceCharges + cPoundageCharges, 4)

                                        report.InsertValue(db, sPrefix & "MADC_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "MADC_PIECES_SUB_TOTAL", Str(cPieceCharges), True)
                                        report.InsertValue(db, sPrefix & "MADC_POUNDS", Str(cSubTotalPounds), True)
                                        report.InsertValue(db, sPrefix & "MADC_POUNDS_SUB_TOTAL", Str(cPoundageCharges), True)
                                        report.InsertValue(db, sPrefix & "MADC_TOTAL", Str(cSubTotal), True)

                                End Select

                            Else

                                ' Lighter pieces use the prefix without "OVER_", so their fields
                                ' are kept apart from the heavier rates.
                                sPrefix = "NON_AUTO_FLATS_" & If(sPalletLevel <> "NONE", sPalletLevel & "_", "")

                                Select Case FVS(rst, "sLevel").ToUpper()

                                    Case "5D"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "5DG", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)

                                        ' The light-piece subtotal is unrounded: 100 pieces at 0.2
                                        ' give 20, with no poundage component.
                                        cSubTotal = iNoPieces * cPiecePrice

                                        report.InsertValue(db, sPrefix & "5DG_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "5DG_TOTAL", Str(cSubTotal), True)

                                    Case "3D"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "3DG", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)

                                        cSubTotal = iNoPieces * cPiecePrice

                                        report.InsertValue(db, sPrefix & "3DG_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "3DG_TOTAL", Str(cSubTotal), True)

                                    Case "AD"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "ADC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)

                                        cSubTotal = iNoPieces * cPiecePrice

                                        report.InsertValue(db, sPrefix & "ADC_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "ADC_TOTAL", Str(cSubTotal), True)

                                    Case "MD"

                                        cPiecePrice = GetStandardPiecePriceNew(marketingTable, "PRESORT", "MADC", "FLAT", "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, sPalletLevel)

                                        cSubTotal = iNoPieces * cPiecePrice

                                        report.InsertValue(db, sPrefix & "MADC_NO_PIECES", Str(iNoPieces), True)
                                        report.InsertValue(db, sPrefix & "MADC_TOTAL", Str(cSubTotal), True)

                                End Select

                            End If

                            ' Groups that price to zero, or have an unhandled rate code, skip both
                            ' price checks.
                            If (cSubTotal > 0D) Then

                                ' The piece price stored on the address records must match the
                                ' rate-table price. The first mismatch returns at once, so the
                                ' report keeps the fields inserted so far, and partEtotal keeps
                                ' the subtotals of earlier groups but not this one.
                                If Not SafeCompare(FVD(rst, "piece_price"), cPiecePrice, 6) Then

                                    Return Le("Postage Statement part E piece price does not match. (RC: ") & FVS(rst, "slevel").ToUpper() & Le(") expected: ") & SciRound(cPiecePrice, 6) & Le("  listed: (") & SciRound(FVD(rst, "piece_price"), 6) & Le(")") & Environment.NewLine

                                End If


                                ' The stored pound_price is compared as a per-piece poundage
                                ' amount, the pound rate times the weight in pounds. For example,
                                ' a rate of 1.0 per pound at 6 oz gives an expected 0.375.
                                If Not SafeCompare(FVD(rst, "pound_price"), cPoundPrice * (soptions.PieceWeight / 16D), 6) Then

                                    ' The expected value shown uses PoundPerPiece rather than
                                    ' PieceWeight / 16, so it can differ in the last places from
                                    ' the value actually compared.
                                    Return Le("Postage Statement part E pound price does not match. (RC: ") & FVS(rst, "slevel").ToUpper() & Le(") expected: ") & SciRound(cPoundPrice * PoundPerPiece, 6) & Le("  listed: (") & SciRound(FVD(rst, "pound_price"), 6) & Le(")") & Environment.NewLine

                                End If

                            End If

                            ' This adds to whatever the caller passed in, so partEtotal is not
                            ' reset here and can total several calls.
                            partEtotal += cSubTotal
                            cSubTotal = 0D

                        End With

                    Loop
                End Using
            End Using

            ' The Part E markers, total and software line are written only when the accumulated
            ' total, including any amount the caller passed in, is nonzero.
            If partEtotal <> 0D Then

                report.InsertValue(db, "PART_E", "X", False)  ' only add these if there is an amount in part E 
                report.InsertValue(db, "PAGE_PART_E", "X", False)
                ' The reported total is rounded to 4 places, while partEtotal itself stays
                ' unrounded for the caller.
                report.InsertValue(db, "PART_E_TOTAL", Str(SciRound(partEtotal, 4)), True)

                ' The line reads as the software company, product name and version followed by "
                ' Facsimile", with " CR# " and the customer reference appended only when one is
                ' set.
                report.InsertValue(db, "PRODUCT_AND_VERSION_7", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)

            End If

            ' An empty string tells the caller that Part E completed without a mismatch or error.
            sReturn = String.Empty

        Catch ex As Exception

            ' Any exception, including a database or pricing-lookup failure, is reduced to this
            ' fixed message; fields already inserted and amounts already added to partEtotal
            ' remain.
            sReturn = Le("standardClassPostageStatementTablePartE Failed")

        End Try

        Return sReturn

    End Function


End Module
