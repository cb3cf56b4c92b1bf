' Builds Part A of a standard-class postage statement for automation letters and writes its values
' into the background report. One grouped query counts pieces per entry code, rate code and stored
' piece/pound price. Each group is priced again from the marketing rate table and must match the
' stored prices, or the function stops with an error message. After the loop it records the Part A
' subtotal, the full-service IMB discounts and the SCF pallet discounts, adding them to PartATotal
' and discountTotal. An empty string return means success; any other string is a message for the
' caller.
Imports System.Data.OleDb
Imports System.Management
Imports System.Web.Script.Serialization
Imports ADP_CCRS
Imports Tracking_Client_Setup

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' PartATotal is only added to, never reset, so the caller sets its starting value. Discounts
    ''' go to discountTotal, which is declared outside this function.
    ''' </summary>
    Public Function StandardClassPostageStatementTablePartA(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef PartATotal As Double, isFullService As Boolean) As String
        Dim sqlStr As String
        Dim sqlCmnd As New OleDbCommand With {.Connection = db.connection}
        Dim qty As Integer
        Dim piecePrice As Double
        Dim AUTOStrName As String
        Dim fullEntryLevel As String
        Dim SLEVELCASE As String
        Dim RatesForCurrentSLevel As Double
        Dim standardDiscount As Double
        Dim zeroPriceTotal As Double
        Dim notValidErrorText As String

        Try
            ' The entry code comes from the tray and falls back to the pallet when the tray has
            ' none. Only rows with a non-empty rate code and a non-null listOrder are counted.
            ' Those rows must also carry one of the three automation or carrier-route sort types.
            sqlStr = "SELECT Count(*) AS pieceCount, " _
                         & "IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) as entryCode, " _
                         & "a.RATE_CODE AS sLevel, a.Piece_Price, a.Pound_Price " _
                          & "FROM ((addlist AS a INNER JOIN SubSortDetails AS s ON a.bundleSortNumber = s.sortNumber) " _
                          & "LEFT JOIN TRAY ON (a.PALLET = TRAY.Pallet_ID) And (a.TRAY_NUM = TRAY.TRAY_NUM)) " _
                          & "LEFT JOIN Pallet ON a.PALLET = Pallet.Pallet_ID " _
                          & "WHERE (((s.sortType)=" & SortTypeENUM.STD_LTR_AUTO & " Or (s.sortType)=" & SortTypeENUM.NPF_LTR_AUTO & " Or (s.sortType)=" & SortTypeENUM.ENH_CAR_SORT & ") " _
                          & "And ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null))  AND not listOrder is null " _
                          & "GROUP BY IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode), " _
                          & "a.RATE_CODE, a.Piece_Price, a.Pound_Price " _
                          & "ORDER BY a.RATE_CODE"

            sqlCmnd.CommandText = sqlStr
            Using sqlRdr As OleDbDataReader = sqlCmnd.ExecuteReader
                ' With no matching rows nothing is written to the report, PartATotal is left
                ' unchanged and the function still returns an empty string.
                If sqlRdr.HasRows Then
                    report.InsertValue(db, "PART_A", "X", False)
                    report.InsertValue(db, "PAGE_PART_A", "X", False)

                    While sqlRdr.Read
                        fullEntryLevel = EntryCodeToLevel(FVS(sqlRdr, "EntryCode"))
                        qty = FVI(sqlRdr, "pieceCount")
                        ' This is the stored cost of the whole group, used only for the check
                        ' below. For example, a piece price of 0.20 plus a pound price of 0.05,
                        ' times 100 pieces, gives 25.00.
                        piecePrice = (FVD(sqlRdr, "piece_price") + FVD(sqlRdr, "pound_price")) * qty
                        zeroPriceTotal = 0

                        ' Only NONE, DSCF and DNDC are accepted. Any other entry level returns at
                        ' once, and values already inserted for earlier groups stay in the report.
                        Select Case fullEntryLevel
                            Case "NONE", "DSCF", "DNDC"
                            Case Else
                                Return Le("Invalid entry for automation letters: ") & FVS(sqlRdr, "EntryCode")
                        End Select

                        ' The report key prefix becomes "AUTO_LETTERS_" for NONE or, for example,
                        ' "AUTO_LETTERS_DSCF_" for DSCF.
                        AUTOStrName = "AUTO_LETTERS_" & If(fullEntryLevel = "NONE", "", fullEntryLevel & "_")
                        SLEVELCASE = FVS(sqlRdr, "slevel").ToUpper
                        ' 5B is priced at the 5DG rate, AB at ADC with AADC keys, and MB at MADC
                        ' with MAADC keys. 3B and unknown codes leave zeroPriceTotal at 0, so they
                        ' pass the check below only when their stored price rounds to 0.
                        Select Case SLEVELCASE
                            Case "5B"
                                RatesForCurrentSLevel = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "5DG", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, fullEntryLevel)
                                zeroPriceTotal = RatesForCurrentSLevel * qty
                                report.InsertValue(db, AUTOStrName & "5DG_NO_PIECES", Str(qty), False)
                                report.InsertValue(db, AUTOStrName & "5DG_TOTAL", Str(zeroPriceTotal), False)
                            Case "3B"
                                RatesForCurrentSLevel = 0
                            Case "AB"
                                RatesForCurrentSLevel = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "ADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, fullEntryLevel)
                                zeroPriceTotal = RatesForCurrentSLevel * qty
                                report.InsertValue(db, AUTOStrName & "AADC_NO_PIECES", Str(qty), False)
                                report.InsertValue(db, AUTOStrName & "AADC_TOTAL", Str(zeroPriceTotal), False)
                            Case "MB"
                                RatesForCurrentSLevel = GetStandardPiecePriceNew(marketingTable, "AUTOMATION", "MADC", soptions.PieceType, "REGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, fullEntryLevel)
                                zeroPriceTotal = RatesForCurrentSLevel * qty
                                report.InsertValue(db, AUTOStrName & "MAADC_NO_PIECES", Str(qty), False)
                                report.InsertValue(db, AUTOStrName & "MAADC_TOTAL", Str(zeroPriceTotal), False)
                            Case Else
                        End Select

                        ' Both totals are rounded to two places and compared as strings. A rate of
                        ' 0.25 for 100 pieces gives "25", which matches a stored 25.00. Any
                        ' mismatch jumps to didNotHaveValidData.
                        If CStr(SciRound(zeroPriceTotal, 2)) <> CStr(SciRound(piecePrice, 2)) Then
                            notValidErrorText = Le("Postage Statement part A does not match data!") & Environment.NewLine
                            GoTo didNotHaveValidData
                        End If
                        ' Only totals that passed the check are accumulated.
                        PartATotal += zeroPriceTotal
                        zeroPriceTotal = 0


                        ' In full-service mode, each group adds its piece count times the IMB
                        ' discount to discountTotal and writes the same two report keys again.
                        If isFullService Then
                            standardDiscount = GetStandardDiscount(marketingTable, "IMBDISCOUNT", soptions)
                            discountTotal = discountTotal + qty * standardDiscount

                            report.InsertValue(db, "AUTO_LETTERS_INTELLEGENT_PIECES", Str(qty), True)
                            report.InsertValue(db, "AUTO_LETTERS_INTELLEGENT_TOTAL", Str(qty * standardDiscount), True)
                        End If
                    End While


                    ' The subtotal is rounded to three places, unlike the two-place rounding used
                    ' in the check.
                    report.InsertValue(db, "PART_A_SUBTOTAL", Str(SciRound(PartATotal, 3)), True)

                    ' get the amount of each type of piece.
                    Dim discounts As New PalletDiscounts
                    Dim palletTotal As Double = 0
                    ' Pallet discounts are counted over the same three sort types. Only the 5DG
                    ' and ADC piece counts are priced.
                    discounts = CalculatePalletDiscounts(db, "SCF", SortTypeENUM.STD_LTR_AUTO & "," & SortTypeENUM.NPF_LTR_AUTO & "," & SortTypeENUM.ENH_CAR_SORT, False, "AUTO")

                    ' AUTO/5DG
                    If discounts.Pieces5DG > 0 Then
                        piecePrice = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "5DG", soptions)

                        report.InsertValue(db, "AUTO_LETTERS_SCF_PALLET_DISCOUNT_5DG_PIECES", Str(discounts.Pieces5DG), True)
                        report.InsertValue(db, "AUTO_LETTERS_SCF_PALLET_DISCOUNT_5DG_TOTAL", Str(discounts.Pieces5DG * piecePrice), True)
                        palletTotal = palletTotal + discounts.Pieces5DG * piecePrice
                    End If

                    ' AUTO/AADC
                    If discounts.PiecesADC > 0 Then
                        piecePrice = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "ADC", soptions)

                        report.InsertValue(db, "AUTO_LETTERS_SCF_PALLET_DISCOUNT_AADC_PIECES", Str(discounts.PiecesADC), True)
                        report.InsertValue(db, "AUTO_LETTERS_SCF_PALLET_DISCOUNT_AADC_TOTAL", Str(discounts.PiecesADC * piecePrice), True)
                        palletTotal = palletTotal + discounts.PiecesADC * piecePrice
                    End If
                    ' The pallet total is written even when it is zero. It goes into
                    ' discountTotal, not into PartATotal.
                    report.InsertValue(db, "AUTO_LETTERS_SCF_PALLET_DISCOUNT_TOTAL", Str(palletTotal), True)
                    discountTotal += palletTotal

                    ' This holds the same value as PART_A_SUBTOTAL, because the discounts were
                    ' added to discountTotal instead.
                    report.InsertValue(db, "PART_A_TOTAL", Str(SciRound(PartATotal, 3)), True)
                    ' The customer reference is appended only when it is non-empty.
                    report.InsertValue(db, "PRODUCT_AND_VERSION_2", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
                End If
            End Using

            StandardClassPostageStatementTablePartA = String.Empty
            Exit Function

        Catch ex As Exception
            ' Any exception returns a generic message. Report entries already written and amounts
            ' already added to the totals are kept.
            StandardClassPostageStatementTablePartA = Le("standardClassPostageStatementTablePartA Failed")
            Exit Function
        End Try
' Reached only through the GoTo in the price check, carrying the mismatch message.
didNotHaveValidData:
        Return notValidErrorText
    End Function
End Module
