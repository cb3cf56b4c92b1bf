' Fills two sections of a Standard-class postage statement from the sorted address list: Part J,
' irregular parcel postage by rate level and entry point, and Part S, extra service fees. Each
' figure is written into a BackGroundReport under a named key. Both functions read the address
' list through the DBOLE connection, get prices from the rate-table lookup helpers, and add their
' results to a running total that the caller passes by reference. Each returns an empty string on
' success or error text on failure, so a caller can chain several parts. Part J also checks its
' recomputed charges against the prices already stored on the address records.
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Reprices each group of addressed pieces from marketingTable and writes the piece counts,
    ''' pound figures and charges for the group's rate level and entry code into report. partJtotal
    ''' is increased, not reset, so the caller decides where the running total starts. The function
    ''' returns a mismatch message as soon as a group's recomputed charge differs from the charge
    ''' stored on its records. The report keys written up to that point stay in place.
    ''' </summary>
    Public Function StandardClassPostageStatementTablePartJ(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef marketingTable As DataTable, ByRef report As BackGroundReport, ByRef partJtotal As Double) As String
        Try
            Dim totalcharges, totalUnderWeightCharges, underweightPieceCharge, underweightTotalCharges, individualtotalcharges As Double
            Dim overweightPieceCharge, overweightTotalCharges, carrierCost, tempFinalCost As Double
            Dim totalPieceNum As Integer
            Dim pieceCount As Integer
            Dim sLevel, entryCode, keyName As String
            Dim individualPalletUnderweightCharge, individualPalletOverweightPoundCharge, individualPalletOverweightPieceCharge As Double
            Dim individualTotalPieceCharges, individualTotalPoundCharges As Double
            Dim pound_price, overweight_pound_price, piece_price, overweight_piece_price, underweight_pound As Double
            Dim companyinfo As CompanyInfoClass
            Dim m_options As USSortOptions
            Dim unitLbs As Double
            Dim OverweightPiecesWeight, OverweightPiecesNumber As Double
            ' Groups rows by rate code, stored piece and pound price, and entry code, so one row
            ' equals one pricing bucket with its piece count. The entry code comes from the tray
            ' when the tray has one and otherwise from the pallet. Both joins are LEFT joins, so
            ' records with no tray still count. Records with an empty or null rate code, or with a
            ' null listOrder, are left out.
            Using command As OleDbCommand = New OleDbCommand("SELECT Count(*) AS pieceCount, a.RATE_CODE AS sLevel, a.Piece_Price, a.Pound_Price, IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) as entryCode FROM ((addlist AS a INNER JOIN SubSortDetails AS s ON a.bundleSortNumber = s.sortNumber) LEFT JOIN TRAY ON (a.PALLET = TRAY.Pallet_ID) AND (a.TRAY_NUM = TRAY.TRAY_NUM)) LEFT JOIN Pallet ON a.PALLET = Pallet.Pallet_ID WHERE ((a.RATE_CODE)<>'' And Not (a.RATE_CODE) Is Null) AND not listOrder is null GROUP BY a.RATE_CODE, a.Piece_Price, a.Pound_Price, IIF(isnull(TRAY.DEntryCode), Pallet.DEntryCode, TRAY.DEntryCode) ORDER BY a.RATE_CODE", db.connection)
                Using sqlreader As OleDbDataReader = command.ExecuteReader
                    If sqlreader.HasRows Then
                        ' unitLbs is computed once, outside the loop, because soptions.PieceWeight
                        ' is the same for every group. For the same reason, every group takes the
                        ' same branch of the 3.3 test below.
                        unitLbs = OunceToPound(soptions.PieceWeight, 6)
                        While sqlreader.Read
                            pieceCount = FVI(sqlreader, "pieceCount")
                            ' This is the charge the address records already carry: the stored
                            ' piece price plus the stored pound price, times the group count. For
                            ' example, (0.40 + 0.10) × 100 = 50.00. It is used only for the
                            ' consistency check after the Select.
                            individualPalletOverweightPieceCharge = (FVD(sqlreader, "piece_price") + FVD(sqlreader, "pound_price")) * pieceCount
                            ' The raw entry code is mapped through EntryCodeToLevel. The result
                            ' becomes both part of the report key and the entry argument for the
                            ' price lookups.
                            entryCode = EntryCodeToLevel(FVS(sqlreader, "EntryCode"))
                            ' A rate code that matches no Case keeps this zero. Such a group then
                            ' passes the check below only if its stored charge also rounds to
                            ' zero.
                            individualPalletUnderweightCharge = 0
                            ' For light pieces, only a per-piece price applies. The key prefix
                            ' carries the entry code, so each rate level and entry code pair gets
                            ' its own set of report fields.
                            If soptions.PieceWeight <= 3.3 Then 'Underlimit
                                keyName = "IRREG_PARCEL_UNDER_" & entryCode & "_"
                                ' The rate codes 5D and 5B are both priced and reported under the
                                ' 5DG level. SCF, NDC and MNDC map to themselves.
                                Select Case FVS(sqlreader, "slevel").ToUpper
                                    Case "5D", "5B"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        ' An example: 100 pieces at a looked-up piece price of
                                        ' 0.30 give 30.00. For these rates the subtotal and the
                                        ' total are the same value.
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        individualPalletUnderweightCharge = overweightTotalCharges
                                        ' Str puts a leading space in front of non-negative
                                        ' numbers, so these report values are stored as, for
                                        ' example, " 100".
                                        report.InsertValue(db, keyName & "5DG_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "5DG_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "5DG_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                    Case "SCF"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "SCF", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        individualPalletUnderweightCharge = overweightTotalCharges
                                        report.InsertValue(db, keyName & "SCF_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "SCF_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "SCF_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                    Case "NDC"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        individualPalletUnderweightCharge = overweightTotalCharges
                                        report.InsertValue(db, keyName & "NDC_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "NDC_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "NDC_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                    Case "MNDC"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        individualPalletUnderweightCharge = overweightTotalCharges + OverweightPiecesNumber
                                        report.InsertValue(db, keyName & "MNDC_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "MNDC_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "MNDC_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                End Select
                            Else 'Over limit
                                ' For heavy pieces, the charge is a piece part plus a pound part.
                                ' The piece price is looked up with the entry "ALL", while the
                                ' pound price uses the group's entry code.
                                keyName = "IRREG_PARCEL_OVER_" & entryCode & "_"
                                Select Case FVS(sqlreader, "slevel").ToUpper
                                    Case "5B", "5D"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                        overweight_pound_price = GetStandardPoundPriceNew(marketingTable, "PRESORT", "5DG", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        ' Worked example: if unitLbs is 0.5 and the group has 100
                                        ' pieces, the pounds are 50. At a pound price of 1.00 that
                                        ' is 50.00. Add 100 × a 0.20 piece price (20.00) and the
                                        ' group total is 70.00.
                                        OverweightPiecesWeight = unitLbs * pieceCount
                                        OverweightPiecesNumber = OverweightPiecesWeight * overweight_pound_price
                                        individualPalletUnderweightCharge = overweightTotalCharges + OverweightPiecesNumber
                                        report.InsertValue(db, keyName & "5DG_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "5DG_PIECES_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "5DG_POUNDS", Str(OverweightPiecesWeight), False)
                                        report.InsertValue(db, keyName & "5DG_POUNDS_SUB_TOTAL", Str(OverweightPiecesNumber), False)
                                        report.InsertValue(db, keyName & "5DG_SUB_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        ' SUB_TOTAL and TOTAL get the same combined value. Only
                                        ' the piece and pound subtotals differ.
                                        report.InsertValue(db, keyName & "5DG_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                    Case "SCF"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "SCF", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                        overweight_pound_price = GetStandardPoundPriceNew(marketingTable, "PRESORT", "SCF", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        OverweightPiecesWeight = unitLbs * pieceCount
                                        OverweightPiecesNumber = OverweightPiecesWeight * overweight_pound_price
                                        individualPalletUnderweightCharge = overweightTotalCharges + OverweightPiecesNumber
                                        report.InsertValue(db, keyName & "SCF_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "SCF_PIECES_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "SCF_POUNDS", Str(OverweightPiecesWeight), False)
                                        report.InsertValue(db, keyName & "SCF_POUNDS_SUB_TOTAL", Str(OverweightPiecesNumber), False)
                                        report.InsertValue(db, keyName & "SCF_SUB_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        report.InsertValue(db, keyName & "SCF_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                    Case "NDC"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                        overweight_pound_price = GetStandardPoundPriceNew(marketingTable, "PRESORT", "NDC", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        OverweightPiecesWeight = unitLbs * pieceCount
                                        OverweightPiecesNumber = OverweightPiecesWeight * overweight_pound_price
                                        individualPalletUnderweightCharge = overweightTotalCharges + OverweightPiecesNumber
                                        report.InsertValue(db, keyName & "NDC_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "NDC_PIECES_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "NDC_POUNDS", Str(OverweightPiecesWeight), False)
                                        report.InsertValue(db, keyName & "NDC_POUNDS_SUB_TOTAL", Str(OverweightPiecesNumber), False)
                                        report.InsertValue(db, keyName & "NDC_SUB_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        report.InsertValue(db, keyName & "NDC_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                    Case "MNDC"
                                        overweight_piece_price = GetStandardPiecePriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, "ALL")
                                        overweight_pound_price = GetStandardPoundPriceNew(marketingTable, "PRESORT", "MNDC", "PARCEL", "IRREGULAR", soptions.Profit_nonProfit, soptions.MailingDate, soptions.PieceWeight, entryCode)
                                        overweightTotalCharges = overweight_piece_price * pieceCount
                                        OverweightPiecesWeight = unitLbs * pieceCount
                                        OverweightPiecesNumber = OverweightPiecesWeight * overweight_pound_price
                                        individualPalletUnderweightCharge = overweightTotalCharges + OverweightPiecesNumber
                                        report.InsertValue(db, keyName & "MNDC_NO_PIECES", Str(pieceCount), False)
                                        report.InsertValue(db, keyName & "MNDC_PIECES_SUB_TOTAL", Str(overweightTotalCharges), False)
                                        report.InsertValue(db, keyName & "MNDC_POUNDS", Str(OverweightPiecesWeight), False)
                                        report.InsertValue(db, keyName & "MNDC_POUNDS_SUB_TOTAL", Str(OverweightPiecesNumber), False)
                                        report.InsertValue(db, keyName & "MNDC_SUB_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        report.InsertValue(db, keyName & "MNDC_TOTAL", Str(individualPalletUnderweightCharge), False)
                                        partJtotal = partJtotal + individualPalletUnderweightCharge
                                End Select
                            End If
                            ' Both sides are rounded to two places and compared as strings, so
                            ' differences beyond the cents do not count. The first mismatched
                            ' group ends the whole function.
                            If CStr(SciRound(individualPalletUnderweightCharge, 2)) <> CStr(SciRound(individualPalletOverweightPieceCharge, 2)) Then
                                Return "Postage Statement part J not match data!" & Environment.NewLine
                            End If
                            individualPalletUnderweightCharge = 0
                        End While
                        ' The Part J markers and total are written only when the running total,
                        ' including whatever the caller passed in, is positive. With no rows, or
                        ' an all-zero total, those keys are not written.
                        If partJtotal > 0 Then
                            report.InsertValue(db, "PART_J", "X", False)
                            report.InsertValue(db, "PAGE_PART_J", "X", False)
                            ' The grand total is rounded to three places. The last argument is
                            ' True only here, unlike every other InsertValue in Part J.
                            report.InsertValue(db, "PART_J_TOTAL", Str(SciRound(partJtotal, 3)), True)
                        End If
                    End If
                End Using
            End Using
            ' This product and version line is written even when the query returned no rows.
            report.InsertValue(db, "PRODUCT_AND_VERSION_12", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
            ' An empty string tells the caller this part succeeded.
            Return String.Empty
        Catch ex As Exception
            ' Any exception, whether from the query, a price lookup or a report insert, is reduced
            ' to this message text. The exception details are not returned.
            Return Lt("standardClassPostageStatementTablePartJ Failed")
        End Try
    End Function
    ''' <summary>
    ''' Adds extra-service fees for parcel mailings to PartSTotal and writes the fee, count,
    ''' subtotal, discount and total keys for each service that applies. Mailings whose PieceType is
    ''' neither PARCEL nor IRREGULARPARCEL skip all work and return success.
    ''' </summary>
    Public Function StandardClassPostageStatementTablePartS(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef extraServiceTable As DataTable, ByRef report As BackGroundReport, ByRef PartSTotal As Double) As String
        Try
            Dim uspsTrackingCost, insuranceCost, CodCost, CertifiedCost, Part3InsuranceCost, registerCost, SpecialHandlingCost, ValueAddedFee As Double
            Dim totalPieceNum, managedtraynum, mixedtraynum, skiptraynum, cnt As Integer
            Dim newspaperfee, specialhandlefee, sealfee, certificatefee, CODfee As Double
            Dim partE, chargeforaddress As Double
            Dim palletCount As Integer
            Dim INDPallet, psTenOrOverTray, psLessTen, noPsTen, noPsOverTen, psTen, overtenCount As Integer
            Dim skin_count, lessThanTen, overTen As New Integer
            Dim tempSkinnedPallet As String
            Dim companyinfo As CompanyInfoClass
            Dim m_options As USSortOptions
            Dim sqlreader2 As OleDb.OleDbDataReader
            Dim rstUSPS_EXCPT_LABEL As OleDb.OleDbDataReader
            Dim command2 As OleDb.OleDbCommand
            Dim uspsPriceCommand As OleDb.OleDbCommand
            Dim EESpriceKey As Double
            If soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                ' The query returns a single row holding the number of addressed records, meaning
                ' those with a non-null listOrder. Every fee below is charged per record.
                Using command As OleDbCommand = New OleDbCommand("SELECT count(*) as cnt From addlist WHERE not listOrder is null", db.connection)
                    Using sqlreader As OleDbDataReader = command.ExecuteReader
                        If sqlreader.HasRows Then
                            insuranceCost = 0
                            uspsTrackingCost = 0
                            While sqlreader.Read
                                cnt = FVI(sqlreader, "cnt")
                                ' Tracking is charged only when it is enabled and the insurance
                                ' amount is at most 500. An insurance amount of 600, for example,
                                ' drops the tracking fee but still charges insurance.
                                If soptions.EsUSPSTracking And soptions.EsInsurance <= 500 Then  'USPS TRACKING
                                    EESpriceKey = GetUSExtraServicesPrice(extraServiceTable, "USPS TRACKING", "USPS MKT MAIL", soptions.MailingDate)
                                    ' A lookup result of zero or less, such as when no price is
                                    ' found for the mailing date, writes no tracking keys and
                                    ' leaves the cost at zero.
                                    If EESpriceKey > 0 Then
                                        ' Example: 200 records at a 0.25 fee gives 50.00. Unlike
                                        ' Part J, the values here go through CStr, so they carry
                                        ' no leading space.
                                        uspsTrackingCost = EESpriceKey * cnt
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_FEE", CStr(EESpriceKey), False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_NUMBER", CStr(cnt), False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_SUB_TOTAL", CStr(uspsTrackingCost), False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_DISCOUNT_TOTAL", "0", False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_TOTAL", CStr(uspsTrackingCost), False)
                                        uspsTrackingCost = EESpriceKey * cnt
                                    End If
                                End If
                                If soptions.EsInsurance > 0 Then 'insurance
                                    ' The declared insurance amount is first put through
                                    ' QualifyInsurance, and that result selects the price row in
                                    ' extraServiceTable for the mailing date.
                                    EESpriceKey = GetInsurancePrice(extraServiceTable, QualifyInsurance(soptions.EsInsurance), soptions.MailingDate)
                                    If EESpriceKey > 0 Then
                                        insuranceCost = EESpriceKey * cnt
                                        report.InsertValue(db, "SERVICE_INSURANCE_FEE", CStr(EESpriceKey), False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_NUMBER", CStr(cnt), False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_SUB_TOTAL", CStr(insuranceCost), False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_DISCOUNT_TOTAL", "0", False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_TOTAL", CStr(insuranceCost), False)
                                    End If
                                End If
                                ' Each component is rounded to four places before being added to
                                ' the caller's running total. Example: 50.00 tracking plus 400.00
                                ' insurance adds 450.00.
                                PartSTotal = SciRound(uspsTrackingCost + CertifiedCost + insuranceCost, 4) + PartSTotal
                            End While
                        End If
                    End Using
                End Using
                ' The test uses the whole accumulated total, so a nonzero amount passed in by the
                ' caller also causes the Part S keys to be written.
                If PartSTotal <> 0 Then
                    report.InsertValue(db, "SERVICE_PART_S_TOTAL", CStr(PartSTotal), False)
                    report.InsertValue(db, "PAGE_PART_S", "X", False)
                    report.InsertValue(db, "PART_S", "X", False)
                    ' Unlike Part J, the product and version line for this page is written only
                    ' when the Part S total is nonzero.
                    report.InsertValue(db, "PRODUCT_AND_VERSION_11", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
                End If
            End If
            ' Success is an empty string, including for non-parcel mailings, which do no work.
            Return String.Empty
        Catch ex As Exception
            ' This reports failure through Le, while Part J uses Lt.
            Return Le("standardClassPostageStatementTablePartS Failed")
        End Try
    End Function
End Module
