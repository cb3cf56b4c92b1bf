' Fills the Part B fields of a postage statement report for non-automation letter mail. One
' grouped query over the address list returns piece counts per rate code, stored prices, sort type
' and entry code. Each group is priced again from marketingTable and written to the report under
' keys built from the sort type, weight band, entry level and rate code. Each repriced total must
' match the stored piece-plus-pound price times the count to two decimals, or the function stops
' with an error string. Matching totals build up in the caller's PartBTotal, SCF pallet discounts
' are added to it and to the shared discountTotal, and the final total and a software
' identification line are then written.
Imports System.Data.OleDb
Imports lcpuscore.lcpuscore

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' PartBTotal is passed ByRef and is added to, never reset, so the caller's starting value is
    ''' part of the subtotal and total written here. On an error return it may already hold sums
    ''' from rows handled before the failure. db supplies the OLE DB connection for the query and is
    ''' also the target of every report.InsertValue call.
    ''' </summary>
    Public Function StandardClassPostageStatementTablePartB(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef PartBTotal As Double) As String


        ' The command borrows the connection already held by db; nothing here opens or closes it.
        Dim cmd As New OleDbCommand
        cmd.Connection = db.connection
        Dim entryCode As String
        Dim sLevel As String
        Dim pieceCount As Integer
        Dim price As Double
        Dim calculatedValue As Double
        ' total is zeroed after each row that passes the check, so a row whose sort type or rate
        ' code matches no branch below is checked with total equal to 0.
        Dim total As Double
        Dim pounds As Double
        Dim perPound As Double
        Dim poundPrice As Double
        Dim poundsSubTotal As Double
        Dim piecesSubTotal As Double
        Dim classifcation As String

        Try
            ' Groups addressed pieces by rate code, stored piece and pound prices, sort type and
            ' entry code, and counts pieces per group. The entry code comes from the piece's tray
            ' when the tray has one, otherwise from its pallet. The tray join matches on both tray
            ' number and pallet ID. Only the four listed sort types, rows with a non-empty rate
            ' code and rows with a listOrder value are included. The rate code is exposed under
            ' the alias sLevel, which is what FVS(r, "slevel") reads below.
            cmd.CommandText = "SELECT a.RATE_CODE AS sLevel, a.Piece_Price, " &
                              "a.Pound_Price, Count(*) AS pieceCount, " &
                              "s.sortType AS typeOfSort, " &
                              "IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, " &
                              "TRAY.DEntryCode) as entryCode " &
                              "FROM ((addlist AS a INNER JOIN SubSortDetails AS s ON " &
                              "a.bundleSortNumber = s.sortNumber) LEFT JOIN Pallet ON " &
                              "a.PALLET = Pallet.Pallet_ID) LEFT JOIN TRAY ON " &
                              "(a.TRAY_NUM = TRAY.TRAY_NUM) And (a.PALLET = TRAY.Pallet_ID) " &
                              "WHERE (((s.sortType)=" & sortType.Letters & " Or " &
                              "(s.sortType)=" & sortType.NonMachinableLetters & " Or " &
                              "(s.sortType)=" & sortType.AutoFlats &
                              " Or (s.sortType)=" & sortType.FlatNotCheckedMailable &
                              ") And ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null)) and " &
                              "not listOrder is null GROUP BY a.RATE_CODE, a.Piece_Price, " &
                              "a.Pound_Price, s.sortType, " &
                              "IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode)"
            ' The Using block disposes the reader even when the mismatch check returns from inside
            ' the loop.
            Using r As OleDbDataReader = cmd.ExecuteReader
                If r.HasRows Then
                    ' The two Part B markers are set only when the query returns at least one
                    ' group; the pallet discount section below runs either way.
                    report.InsertValue(db, "PART_B", "X", False)
                    report.InsertValue(db, "PAGE_PART_B", "X", False)
                    ' Per-piece weight in pounds, converted from soptions.PieceWeight with
                    ' OunceToPound and used only by the over-4-ounce branch; a 6 ounce piece gives
                    ' 0.375.
                    Dim weightInPounds As Double = OunceToPound(soptions.PieceWeight, 6)
                    Do While r.Read
                        pieceCount = FVI(r, "pieceCount")
                        ' The stored prices give the reference value each repriced total is
                        ' checked against. With 1000 pieces, a piece price of 0.20 and a pound
                        ' price of 0.05, calculatedValue is 1000 × 0.25 = 250.
                        price = FVD(r, "piece_price") + FVD(r, "pound_price")
                        calculatedValue = price * pieceCount
                        entryCode = FVS(r, "EntryCode")
                        ' This local sLevel is the level derived from the entry code and feeds the
                        ' report keys and price lookups. The Select Case statements below switch
                        ' instead on the query column named sLevel, which holds the rate code.
                        sLevel = EntryCodeToLevel(entryCode)

                        ' Machinable letters are priced per piece only: the count times the piece
                        ' price looked up for ADC (rate code AB) or MADC (rate code MB). Any other
                        ' rate code under this sort type writes nothing and leaves total as it
                        ' was.
                        If FVI(r, "typeOfSort") = sortType.Letters Then
                            ' The key prefix ends with the entry level and an underscore unless
                            ' the level is NONE. For rate code AB at level NONE the piece key is
                            ' NON_AUTO_MACHINABLE_LETTERS_AADC_NO_PIECES.
                            classifcation = "NON_AUTO_MACHINABLE_LETTERS_" & If(sLevel = "NONE", "", sLevel & "_")
                            ' ToUpper lets rate codes stored in lower case match the upper-case
                            ' Case labels.
                            Select Case FVS(r, "slevel").ToUpper
                                Case "AB" 'ADC Machinable (AB)
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                                                         "PRESORT",
                                                                         "ADC",
                                                                         soptions.PieceType,
                                                                         "MACH",
                                                                         soptions.Profit_nonProfit,
                                                                         soptions.MailingDate,
                                                                         soptions.PieceWeight,
                                                                         sLevel)
                                    total = pieceCount * perPound
                                    ' Str gives non-negative numbers a leading space, so report
                                    ' values written this way carry that space, unlike the CStr
                                    ' rate values.
                                    report.InsertValue(db, classifcation & "AADC_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "AADC_TOTAL", Str(total), False)
                                Case "MB"
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                                                         "PRESORT",
                                                                         "MADC",
                                                                         soptions.PieceType,
                                                                         "MACH",
                                                                         soptions.Profit_nonProfit,
                                                                         soptions.MailingDate,
                                                                         soptions.PieceWeight,
                                                                         sLevel)
                                    total = pieceCount * perPound
                                    report.InsertValue(db, classifcation & "MAADC_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "MAADC_TOTAL", Str(total), False)
                            End Select
                        ElseIf FVI(r, "typeOfSort") = sortType.NonMachinableLetters And soptions.PieceWeight <= 4 Then
                            ' Nonmachinable letters at 4 ounces or less are priced for 5-digit,
                            ' 3-digit, ADC and MADC rate codes. The 3D, AD and MD cases also write
                            ' the looked-up rate, while 5D writes only count and total.
                            classifcation = "NON_AUTO_NONMACHINABLE_LETTERS_" & If(sLevel = "NONE", "", sLevel & "_")
                            Select Case FVS(r, "slevel").ToUpper
                                Case "5D"
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                                                             "PRESORT",
                                                                             "5DG",
                                                                             soptions.PieceType,
                                                                             "NONMACH",
                                                                             soptions.Profit_nonProfit,
                                                                             soptions.MailingDate,
                                                                             soptions.PieceWeight,
                                                                             sLevel)
                                    total = pieceCount * perPound
                                    report.InsertValue(db, classifcation & "5DG_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "5DG_TOTAL", Str(total), False)
                                Case "3D"
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                                                             "PRESORT",
                                                                             "3DG",
                                                                             soptions.PieceType,
                                                                             "NONMACH",
                                                                             soptions.Profit_nonProfit,
                                                                             soptions.MailingDate,
                                                                             soptions.PieceWeight,
                                                                             sLevel)
                                    total = pieceCount * perPound
                                    report.InsertValue(db, classifcation & "3DG_RATE", CStr(perPound), False)
                                    report.InsertValue(db, classifcation & "3DG_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "3DG_TOTAL", Str(total), False)
                                Case "AD" 'ADC Nonmachinable (AD) poundPrice + piece price
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                                                             "PRESORT",
                                                                             "ADC",
                                                                             soptions.PieceType,
                                                                             "NONMACH",
                                                                             soptions.Profit_nonProfit,
                                                                             soptions.MailingDate,
                                                                             soptions.PieceWeight,
                                                                             sLevel)
                                    ' The ADC and MADC cases add a pound charge to the piece
                                    ' charge: pieces times weight in pounds (PieceWeight / 16)
                                    ' times poundPrice. For example, 100 pieces at 4 ounces make
                                    ' 25 pounds.
                                    total = (pieceCount * (soptions.PieceWeight / 16)) * poundPrice + (pieceCount * perPound)
                                    report.InsertValue(db, classifcation & "ADC_RATE", CStr(perPound), False)
                                    report.InsertValue(db, classifcation & "ADC_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "ADC_TOTAL", Str(total), False)
                                Case "MD" 'messy ADC Nonmachinable (MD) rate structure
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                                                             "PRESORT",
                                                                             "MADC",
                                                                             soptions.PieceType,
                                                                             "NONMACH",
                                                                             soptions.Profit_nonProfit,
                                                                             soptions.MailingDate,
                                                                             soptions.PieceWeight,
                                                                             sLevel)
                                    total = (pieceCount * (soptions.PieceWeight / 16)) * poundPrice + (pieceCount * perPound)
                                    report.InsertValue(db, classifcation & "MADC_RATE", CStr(perPound), False)
                                    report.InsertValue(db, classifcation & "MADC_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "MADC_TOTAL", Str(total), False)
                            End Select
                        ElseIf FVI(r, "typeOfSort") = sortType.NonMachinableLetters And soptions.PieceWeight > 4 Then
                            ' Nonmachinable letters over 4 ounces are priced as a piece charge
                            ' plus a pound charge. Both rates, the pounds and both subtotals are
                            ' written alongside the count and total, and the key prefix gains
                            ' OVER_ before the level.
                            classifcation = "NON_AUTO_NONMACHINABLE_LETTERS_OVER_" & If(sLevel = "NONE", "", sLevel & "_")
                            Select Case FVS(r, "slevel").ToUpper
                                Case "5D"
                                    ' In this branch the piece price lookup passes ALL as its last
                                    ' argument, while the matching pound price lookup passes the
                                    ' entry level.
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                                                             "PRESORT",
                                                                             "5DG",
                                                                             soptions.PieceType,
                                                                             "NONMACH",
                                                                             soptions.Profit_nonProfit,
                                                                             soptions.MailingDate,
                                                                             soptions.PieceWeight,
                                                                             "ALL")
                                    poundPrice = GetStandardPoundPriceNew(marketingTable,
                                            "PRESORT",
                                            "5DG",
                                            soptions.PieceType,
                                            "NONMACH",
                                            soptions.Profit_nonProfit,
                                            soptions.MailingDate,
                                            soptions.PieceWeight,
                                            sLevel)
                                    ' Worked example: 1000 pieces at 6 ounces give pounds = 0.375
                                    ' × 1000 = 375. With a piece rate of 0.10 and a pound rate of
                                    ' 0.40, piecesSubTotal is 100, poundsSubTotal is 150 and total
                                    ' is 250, which must equal the stored calculatedValue.
                                    piecesSubTotal = perPound * pieceCount
                                    pounds = weightInPounds * pieceCount
                                    poundsSubTotal = pounds * poundPrice
                                    total = piecesSubTotal + poundsSubTotal
                                    ' Each over-weight rate code writes seven values: piece rate,
                                    ' piece count, piece subtotal, pound rate, pounds, pound
                                    ' subtotal and total.
                                    report.InsertValue(db, classifcation & "5DG_PIECE_RATE", CStr(perPound), False)
                                    report.InsertValue(db, classifcation & "5DG_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "5DG_PIECES_SUB_TOTAL", Str(piecesSubTotal), False)
                                    report.InsertValue(db, classifcation & "5DG_POUND_RATE", CStr(poundPrice), False)
                                    report.InsertValue(db, classifcation & "5DG_POUNDS", Str(pounds), False)
                                    report.InsertValue(db, classifcation & "5DG_POUNDS_SUB_TOTAL", Str(poundsSubTotal), False)
                                    report.InsertValue(db, classifcation & "5DG_TOTAL", Str(total), False)
                                Case "3D"
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                            "PRESORT",
                                            "3DG",
                                            soptions.PieceType,
                                            "NONMACH",
                                            soptions.Profit_nonProfit,
                                            soptions.MailingDate,
                                            soptions.PieceWeight,
                                            "ALL")
                                    poundPrice = GetStandardPoundPriceNew(marketingTable,
                                            "PRESORT",
                                            "3DG",
                                            soptions.PieceType,
                                            "NONMACH",
                                            soptions.Profit_nonProfit,
                                            soptions.MailingDate,
                                            soptions.PieceWeight,
                                            sLevel)
                                    piecesSubTotal = perPound * pieceCount
                                    pounds = weightInPounds * pieceCount
                                    poundsSubTotal = pounds * poundPrice
                                    total = piecesSubTotal + poundsSubTotal
                                    report.InsertValue(db, classifcation & "3DG_PIECE_RATE", CStr(perPound), False)
                                    report.InsertValue(db, classifcation & "3DG_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "3DG_PIECES_SUB_TOTAL", Str(piecesSubTotal), False)
                                    report.InsertValue(db, classifcation & "3DG_POUND_RATE", CStr(poundPrice), False)
                                    report.InsertValue(db, classifcation & "3DG_POUNDS", Str(pounds), False)
                                    report.InsertValue(db, classifcation & "3DG_POUNDS_SUB_TOTAL", Str(poundsSubTotal), False)
                                    report.InsertValue(db, classifcation & "3DG_TOTAL", Str(total), False)
                                Case "AD"
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                            "PRESORT",
                                            "ADC",
                                            soptions.PieceType,
                                            "NONMACH",
                                            soptions.Profit_nonProfit,
                                            soptions.MailingDate,
                                            soptions.PieceWeight,
                                            "ALL")
                                    poundPrice = GetStandardPoundPriceNew(marketingTable,
                                            "PRESORT",
                                            "ADC",
                                            soptions.PieceType,
                                            "NONMACH",
                                            soptions.Profit_nonProfit,
                                            soptions.MailingDate,
                                            soptions.PieceWeight,
                                            sLevel)
                                    piecesSubTotal = perPound * pieceCount
                                    pounds = weightInPounds * pieceCount
                                    poundsSubTotal = pounds * poundPrice
                                    total = piecesSubTotal + poundsSubTotal
                                    report.InsertValue(db, classifcation & "ADC_PIECE_RATE", CStr(perPound), False)
                                    report.InsertValue(db, classifcation & "ADC_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "ADC_PIECES_SUB_TOTAL", Str(piecesSubTotal), False)
                                    report.InsertValue(db, classifcation & "ADC_POUND_RATE", CStr(poundPrice), False)
                                    report.InsertValue(db, classifcation & "ADC_POUNDS", Str(pounds), False)
                                    report.InsertValue(db, classifcation & "ADC_POUNDS_SUB_TOTAL", Str(poundsSubTotal), False)
                                    report.InsertValue(db, classifcation & "ADC_TOTAL", Str(total), False)
                                Case "MD"
                                    perPound = GetStandardPiecePriceNew(marketingTable,
                                            "PRESORT",
                                            "MADC",
                                            soptions.PieceType,
                                            "NONMACH",
                                            soptions.Profit_nonProfit,
                                            soptions.MailingDate,
                                            soptions.PieceWeight,
                                            "ALL")
                                    poundPrice = GetStandardPoundPriceNew(marketingTable,
                                            "PRESORT",
                                            "MADC",
                                            soptions.PieceType,
                                            "NONMACH",
                                            soptions.Profit_nonProfit,
                                            soptions.MailingDate,
                                            soptions.PieceWeight,
                                            sLevel)
                                    piecesSubTotal = perPound * pieceCount
                                    pounds = weightInPounds * pieceCount
                                    poundsSubTotal = pounds * poundPrice
                                    total = piecesSubTotal + poundsSubTotal
                                    report.InsertValue(db, classifcation & "MADC_PIECE_RATE", CStr(perPound), False)
                                    report.InsertValue(db, classifcation & "MADC_NO_PIECES", Str(pieceCount), False)
                                    report.InsertValue(db, classifcation & "MADC_PIECES_SUB_TOTAL", Str(piecesSubTotal), False)
                                    report.InsertValue(db, classifcation & "MADC_POUND_RATE", CStr(poundPrice), False)
                                    report.InsertValue(db, classifcation & "MADC_POUNDS", Str(pounds), False)
                                    report.InsertValue(db, classifcation & "MADC_POUNDS_SUB_TOTAL", Str(poundsSubTotal), False)
                                    report.InsertValue(db, classifcation & "MADC_TOTAL", Str(total), False)
                            End Select

                        End If
                        ' Both values are rounded with SciRound to two decimals and compared as
                        ' strings, so differences under a cent pass. Any mismatch abandons the
                        ' whole statement and returns the Le message with a newline, leaving later
                        ' rows and the discount section unprocessed.
                        If CStr(SciRound(total, 2)) <> CStr(SciRound(calculatedValue, 2)) Then
                            Return Le("Postage Statement part B does not match data!") + Environment.NewLine
                        Else
                            ' Only rows that pass the check add to PartBTotal. Resetting total
                            ' stops this row's amount from being counted again by a later row that
                            ' matches no pricing case and so leaves total untouched.
                            PartBTotal += total
                            total = 0
                        End If
                    Loop
                End If
            End Using

            ' The subtotal is the group sum before pallet discounts, plus whatever PartBTotal held
            ' on entry, rounded to three decimals and skipped when zero.
            If PartBTotal <> 0 Then
                report.InsertValue(db, "PART_B_SUBTOTAL", Str(SciRound(PartBTotal, 3)), True)
            End If

            ' This New instance is discarded; the result of CalculatePalletDiscounts replaces it.
            Dim palletDiscounts As New PalletDiscounts
            Dim palletDiscountTotal As Double = 0

            ' Pallet discounts are requested for SCF pallets over the same four sort types as the
            ' query, passed as a comma-separated list of their numeric values.
            palletDiscounts =
                CalculatePalletDiscounts(db,
                                         "SCF",
                                         sortType.Letters & "," & sortType.NonMachinableLetters & "," & sortType.AutoFlats & "," & sortType.FlatNotCheckedMailable,
                                         False,
                                         "NONAUTO")

            ' Each discount level is written and added only when it has pieces. Its amount is the
            ' piece count times the per-piece SCF_PALLET discount price for that level. For
            ' example, 2000 5DG pieces at 0.005 add 10 to palletDiscountTotal.
            If palletDiscounts.Pieces5DG > 0 Then
                perPound = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "5DG", soptions)
                report.InsertValue(db,
                                   "NON_AUTO_LETTERS_SCF_PALLET_DISCOUNT_5DG_PIECES",
                                   Str(palletDiscounts.Pieces5DG),
                                   True)

                report.InsertValue(db,
                                   "NON_AUTO_LETTERS_SCF_PALLET_DISCOUNT_5DG_TOTAL",
                                   Str(palletDiscounts.Pieces5DG * perPound),
                                   True)
                palletDiscountTotal += palletDiscounts.Pieces5DG * perPound
            End If

            If palletDiscounts.Pieces3DG > 0 Then
                perPound = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "3DG", soptions)
                report.InsertValue(db,
                                   "NON_AUTO_LETTERS_SCF_PALLET_DISCOUNT_3DG_PIECES",
                                   Str(palletDiscounts.Pieces3DG),
                                   True)

                report.InsertValue(db,
                                   "NON_AUTO_LETTERS_SCF_PALLET_DISCOUNT_3DG_TOTAL",
                                   Str(palletDiscounts.Pieces3DG * perPound),
                                   True)
                palletDiscountTotal += palletDiscounts.Pieces3DG * perPound
            End If

            ' The ADC discount count is written under keys that say AADC.
            If palletDiscounts.PiecesADC > 0 Then
                perPound = GetStandardDiscountPrice(marketingTable, "SCF_PALLET", "ADC", soptions)
                report.InsertValue(db,
                                   "NON_AUTO_LETTERS_SCF_PALLET_DISCOUNT_AADC_PIECES",
                                   Str(palletDiscounts.PiecesADC),
                                   True)

                report.InsertValue(db,
                                   "NON_AUTO_LETTERS_SCF_PALLET_DISCOUNT_AADC_TOTAL",
                                   Str(palletDiscounts.PiecesADC * perPound),
                                   True)
                palletDiscountTotal += palletDiscounts.PiecesADC * perPound
            End If

            ' The discount total is written and applied only when positive, so a zero or negative
            ' sum changes neither PartBTotal nor discountTotal.
            If palletDiscountTotal > 0 Then
                report.InsertValue(db,
                                   "AUTO_LETTERS_SCF_PALLET_DISCOUNT_TOTAL",
                                   Str(palletDiscountTotal), True)
                PartBTotal += palletDiscountTotal

                ' discountTotal is module-level state, so this adds to whatever earlier calls or
                ' other statement parts have already put there.
                discountTotal += palletDiscountTotal
            End If

            ' When PartBTotal is zero after discounts, neither the final total nor the software
            ' line is written.
            If PartBTotal <> 0 Then
                report.InsertValue(db, "PART_B_TOTAL", Str(SciRound(PartBTotal, 3)), True)
                ' The software line is company, name and version followed by Facsimile. CR# and
                ' the customer reference number are appended only when that number is not empty.
                report.InsertValue(db,
                                   "PRODUCT_AND_VERSION_3",
                                   soptions.SoftwareCompany + ", " +
                                   soptions.SoftwareName + " " +
                                   soptions.SoftwareVersion + " Facsimile" +
                                   If(soptions.CustomerReferenceNumber <> "",
                                      " CR# " + soptions.CustomerReferenceNumber,
                                      ""),
                                   False)
            End If
            ' An empty string tells the caller the statement part was built with no mismatch or
            ' exception.
            Return ""
        Catch ex As Exception
            ' Any exception, whether from the query, a price lookup or InsertValue, becomes this
            ' fixed message, and the exception detail is not kept.
            Return Le("standardClassPostageStatementTablePartB Failed")
        End Try
    End Function


End Module
