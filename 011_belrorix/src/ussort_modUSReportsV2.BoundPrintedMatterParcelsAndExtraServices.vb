' Computes the parcel figures for a Bound Printed Matter postage statement and writes them into a
' BackGroundReport as labelled values. Part A counts addressed pieces in the addlist table,
' grouped by stored prices and by a drop-entry code taken from TRAY or Pallet. It prices each
' group from a BPM postage table and throws if the prices stored on the records disagree. Part S
' counts the same pieces and charges insurance, signature confirmation and tracking fees from an
' extra-service table valid on the mailing date. Both parts return a total rounded to 4 places,
' and the two lookup functions at the end supply the extra-service prices, returning -1 when no
' row matches.
Imports System.Math
Imports belrorix.modStandardUtils
Imports belrorix.modSTDRecordSetUtils
Imports belrorix.modUSUtility
Imports belrorix.MyStringExtensions
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Runs either the non-presorted query or the two presorted queries, never both, so only
    ''' np_total or sp_total plus p_total can become nonzero. Pieces whose listOrder is null are
    ''' left out of every query, and the rounded sum of the three totals is returned.
    ''' </summary>
    Private Function BoundPrintedMatterPostageStatementTablePartAParcels(ByRef bpmPostageTable As DataTable, ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef report As BackGroundReport, isNonPresorted As Boolean) As Double
        Try
            Dim no_pieces As Integer
            Dim np As Double
            Dim p As Double
            Dim sp_rate As Double
            Dim sp As Double
            Dim sp_total As Double = 0
            Dim p_total As Double = 0
            Dim np_total As Double = 0
            Dim p_rate As Double
            Dim piece_weight As Double
            Dim poundsRate As Double
            Dim poundsRateFromDb As Double
            Dim no_pounds As Double
            Dim Qualify As String
            Dim entryLevel As String
            Dim label As String
            'non-presorted
            If isNonPresorted Then
                ' Groups addressed pieces by Zone and stored piece price, so each row read is one
                ' group with its piece count.
                Using bpmNP_cmd As New System.Data.OleDb.OleDbCommand("SELECT a.[Zone], count(*) as No_of_Pieces, a.[piece_price] as Piece_Rate FROM [addlist] a WHERE NOT [listOrder] IS NULL GROUP BY a.[Zone], a.[Piece_Price]", db.connection)
                    Using RS_bpmNP = bpmNP_cmd.ExecuteReader
                        While (RS_bpmNP.Read)
                            ' Qualify is fixed at "12" for every group, so the Zone value returned
                            ' by the query changes neither the looked-up price nor the label.
                            Qualify = "12" 'CZone
                            sp_rate = GetBPMPiecePrice(bpmPostageTable, Qualify, "", "NONPRESORTED", soptions)
                            no_pieces = FVI(RS_bpmNP, "No_of_Pieces")
                            p_rate = FVD(RS_bpmNP, "Piece_Rate")
                            ' The group charge is the pieces times the looked-up rate, rounded to
                            ' 4 places; for example, 10 pieces at 1.2345 give 12.345.
                            np = SciRound((no_pieces * sp_rate), 4)
                            np_total = np_total + np
                            ' This compares the string forms of the two Doubles, so any difference
                            ' in their printed digits throws, whereas the presorted branches
                            ' compare only after rounding.
                            If CStr(p_rate) <> CStr(sp_rate) Then
                                Throw New Exception(Le("BPM Parcel non-presorted Piece Price mismatch Expected: ") & sp_rate & Le(" actual: ") & p_rate)
                            End If
                            'if qualify ='1' or = '2' then label := label +'12'
                            label = "NONPRESORTED_PARCEL_" & If(Qualify = "1" Or Qualify = "2", "12", Qualify)
                            report.InsertValue(db, label & "_PRICE", DecToSql(CType(sp_rate, Decimal)), False)
                            report.InsertValue(db, label & "_NO_PIECES", DecToSql(CType(no_pieces, Decimal)), True)
                            report.InsertValue(db, label & "_SUB_TOTAL", DecToSql(CType(np, Decimal)), True)
                            report.InsertValue(db, label & "_TOTAL", DecToSql(CType(np, Decimal)), True)
                        End While
                    End Using
                End Using
            Else ' presorted, both carrier route and "else" are presorted.
                ' A piece under 16 ounces is charged as a full pound; for example, a PieceWeight
                ' of 10 becomes 16, while 24 stays 24.
                If ((soptions.PieceWeight / 16) < 1) Then
                    piece_weight = 16
                Else
                    piece_weight = soptions.PieceWeight
                End If
                'carrier route
                Using bpmSP_cmd As New System.Data.OleDb.OleDbCommand("SELECT a.[Zone], Count(*) AS No_of_Pieces, a.[Piece_Price] AS Piece_Rate, a.[Pound_Price] AS Pound_Rate, a.[Rate_Level], IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as entryCode " &
                                                                      "FROM ([addlist] AS a LEFT JOIN [TRAY] ON (a.[PALLET] = [TRAY].[Pallet_ID]) And (a.[TRAY_NUM] = [TRAY].[TRAY_NUM])) LEFT JOIN [Pallet] ON a.[PALLET] = [Pallet].[Pallet_ID] " &
                                                                      "WHERE (((a.[RATE_CODE]) In ('WS','HDP','HD','CR')) AND (Not (a.[ListOrder]) Is Null)) " &
                                                                      "GROUP BY a.[Zone], a.[Piece_Price], a.[Pound_Price], a.[Rate_Level], IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode])", db.connection)
                    ' Carrier-route groups are rows with RATE_CODE WS, HDP, HD or CR. Their entry
                    ' code comes from the matching tray and falls back to the pallet's code when
                    ' the tray value is null or no tray row joins.
                    Using RS_bpmSP = bpmSP_cmd.ExecuteReader
                        'Get bpm postage price as of the mailing date
                        While RS_bpmSP.Read
                            Qualify = "12" 'CZone
                            ' The entry level drives both price lookups and the choice of label
                            ' below.
                            entryLevel = EntryCodeToLevel(FVS(RS_bpmSP, "entryCode"))
                            sp_rate = GetBPMPiecePrice(bpmPostageTable, Qualify, entryLevel, "CARRIER_ROUTE", soptions)
                            poundsRate = GetBPMPoundPrice(bpmPostageTable, Qualify, entryLevel, "CARRIER_ROUTE", soptions)

                            no_pieces = FVI(RS_bpmSP, "No_of_Pieces")
                            no_pounds = OunceToPound(piece_weight, 6) * no_pieces 'PieceWeight
                            p_rate = FVD(RS_bpmSP, "Piece_Rate")
                            poundsRateFromDb = FVD(RS_bpmSP, "Pound_Rate")
                            ' The group charge is pieces times piece rate plus pounds times pound
                            ' rate; for example, 10 pieces at 0.5 and 15 pounds at 0.2 give 5 + 3
                            ' = 8.
                            sp = SciRound((((sp_rate * no_pieces) + (poundsRate * no_pounds))), 4)
                            sp_total = sp_total + sp
                            ' The piece-rate check here rounds to 3 places, which is looser than
                            ' the 4 places used for other presorted pieces.
                            If SciRound(p_rate, 3) <> SciRound(sp_rate, 3) Then
                                Throw New Exception(Le("BPM Parcel Carrier Route Piece Price mismatch Expected: ") & sp_rate & Le(" actual: ") & p_rate)
                            End If
                            ' The stored Pound_Price is checked against the pound charge per
                            ' piece, meaning the per-pound rate times the weight in pounds; for
                            ' example, a rate of 0.2 with 24 ounces expects 0.2 × 1.5 = 0.3.
                            If SciRound(poundsRateFromDb, 3) <> SciRound((poundsRate * (piece_weight / 16)), 3) Then
                                Throw New Exception(Le("BPM Parcel Carrier Route Pound Price mismatch Expected: ") & poundsRate * (piece_weight / 16) & Lt(" actual: ") & poundsRateFromDb)
                            End If
                            'if entry_level='NONE' or = DNDC then label := 'ECR_Parcel_none' else label := 'ECR_Parcel';
                            If entryLevel = "NONE" Or entryLevel = "DNDC" Then
                                ' Only the NONE and DNDC levels get a qualifier suffix, giving for
                                ' example ECR_PARCEL_DNDC_12; because Qualify is "12", the Left
                                ' branch always yields "12".
                                label = "ECR_PARCEL_" & entryLevel & "_" & If(Qualify = "1" Or Qualify = "2", "12", Left(Qualify, 1))
                            Else
                                label = "ECR_PARCEL_" & entryLevel
                            End If
                            report.InsertValue(db, label & "_PIECE_PRICE", DecToSql(CType(sp_rate, Decimal)), False)
                            report.InsertValue(db, label & "_NO_PIECES", DecToSql(CType(no_pieces, Decimal)), True)
                            ' The piece and pound subtotals are each rounded on their own, so
                            ' together they can differ from SUB_TOTAL in the fourth decimal place.
                            report.InsertValue(db, label & "_PIECES_SUB_TOTAL", DecToSql(SciRound(sp_rate * no_pieces, 4)), True)
                            report.InsertValue(db, label & "_POUND_PRICE", DecToSql(CType(poundsRate, Decimal)), False)
                            report.InsertValue(db, label & "_NO_POUNDS", DecToSql(CType(no_pounds, Decimal)), True)
                            report.InsertValue(db, label & "_POUNDS_SUB_TOTAL", DecToSql(CType(SciRound(poundsRate * no_pounds, 4), Decimal)), True)
                            report.InsertValue(db, label & "_SUB_TOTAL", DecToSql(CType(sp, Decimal)), True)
                            report.InsertValue(db, label & "_TOTAL", DecToSql(CType(sp, Decimal)), True)
                        End While
                    End Using
                End Using
                'Other presorted
                Using bpmP_cmd As New System.Data.OleDb.OleDbCommand("SELECT a.[Zone], Count(*) AS No_of_Pieces, a.[Piece_Price] AS Piece_Rate, a.[Pound_Price] AS Pound_Rate, IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as entryCode " &
                                                                  "FROM ([addlist] AS a LEFT JOIN [Pallet] ON a.[PALLET] = [Pallet].[Pallet_ID]) LEFT JOIN [TRAY] ON (a.[TRAY_NUM] = [TRAY].[TRAY_NUM]) AND (a.[PALLET] = [TRAY].[Pallet_ID]) " &
                                                                  "WHERE (((a.[RATE_CODE]) Not In ('WS','HDP','HD','CR')) AND (Not (a.[ListOrder]) Is Null)) " &
                                                                  "GROUP BY a.[Zone], a.[Piece_Price], a.[Pound_Price], IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode])", db.connection)
                    ' These are all other addressed pieces, whose RATE_CODE is not one of the four
                    ' carrier-route codes; unlike the carrier-route query, this grouping ignores
                    ' Rate_Level.
                    Using RS_bpmP = bpmP_cmd.ExecuteReader
                        'Get bpm postage price as of the mailing date
                        While (RS_bpmP.Read)
                            Qualify = "12" 'CZone
                            entryLevel = EntryCodeToLevel(FVS(RS_bpmP, "entryCode")) 'Levels = (DBAADC/5-Digit,SCF,DDU)
                            sp_rate = GetBPMPiecePrice(bpmPostageTable, Qualify, entryLevel, "PRESORT", soptions)
                            poundsRate = GetBPMPoundPrice(bpmPostageTable, Qualify, entryLevel, "PRESORT", soptions)
                            no_pieces = FVI(RS_bpmP, "No_of_Pieces")
                            no_pounds = OunceToPound(piece_weight, 6) * no_pieces 'PieceWeight
                            p_rate = FVD(RS_bpmP, "Piece_Rate")
                            poundsRateFromDb = FVD(RS_bpmP, "Pound_Rate")
                            ' The charge uses the same formula as the carrier-route branch but
                            ' adds into p_total.
                            p = SciRound(((no_pieces * sp_rate) + (no_pounds * poundsRate)), 4)

                            'Increment our totals
                            p_total = p_total + p
                            'if entry_level='NONE' or = DSCF then label := 'PRESORTED_Parcel_none' else label := 'PRESORTED_Parcel';
                            If (SciRound(p_rate, 4) <> SciRound(sp_rate, 4)) Then
                                ' In this branch both the piece check and the pound check round to
                                ' 4 places before comparing.
                                Throw New Exception(Le("BPM parcel presorted Piece Price mismatch Expected: ") & sp_rate & Lt(" actual: ") & p_rate)
                            End If
                            If (SciRound(poundsRateFromDb, 4) <> SciRound((poundsRate * (piece_weight / 16)), 4)) Then
                                Throw New Exception(Le("BPM parcel presorted Pound Price mismatch Expected: ") & (poundsRate * (piece_weight / 16)) & Lt(" actual: ") & poundsRateFromDb)
                            End If
                            ' Here NONE and DSCF are the levels that get the "_12" suffix; any
                            ' other level is labelled by its level alone.
                            If entryLevel = "NONE" Or entryLevel = "DSCF" Then
                                label = "PRESORTED_PARCEL_" & entryLevel & "_" & If(Qualify = "1" Or Qualify = "2", "12", Qualify)
                            Else
                                label = "PRESORTED_PARCEL_" & entryLevel
                            End If
                            report.InsertValue(db, label & "_PIECE_PRICE", DecToSql(CType(sp_rate, Decimal)), False)
                            report.InsertValue(db, label & "_NO_PIECES", DecToSql(CType(no_pieces, Decimal)), True)
                            report.InsertValue(db, label & "_POUND_PRICE", DecToSql(CType(poundsRate, Decimal)), False)
                            report.InsertValue(db, label & "_NO_POUNDS", DecToSql(CType(no_pounds, Decimal)), True)
                            report.InsertValue(db, label & "_PIECES_SUB_TOTAL", DecToSql(SciRound(no_pieces * sp_rate, 4)), True)
                            report.InsertValue(db, label & "_POUNDS_SUB_TOTAL", DecToSql(SciRound(no_pounds * poundsRate, 4)), True)
                            report.InsertValue(db, label & "_SUB_TOTAL", DecToSql(CType(p, Decimal)), True)
                            report.InsertValue(db, label & "_TOTAL", DecToSql(CType(p, Decimal)), True)
                        End While
                    End Using
                End Using
            End If

            ' The grand total is written only when positive, but the rounded sum is returned even
            ' when it is zero.
            If sp_total + p_total + np_total > 0 Then report.InsertValue(db, "PART_A_PRESORTED_BPM_PARCEL_TOTAL", DecToSql(SciRound(sp_total + p_total + np_total, 4)), True)
            Return SciRound(sp_total + p_total + np_total, 4)
        Catch ex As Exception
            ' Any failure, including a price mismatch, is rethrown with the original exception
            ' kept as its inner exception.
            Throw New Exception(Le("An error occurred while generating part A of the Bound Printed Matter postage statement."), ex)
        End Try
    End Function

    ''' <summary>
    ''' Only PARCEL and IRREGULARPARCEL pieces get service fees. For other piece types only
    ''' PRODUCT_AND_VERSION_9 is written and 0 is returned.
    ''' </summary>
    Private Function BoundPrintedMatterPostageStatementTablePartS(ByRef db As DBOLE, ByRef extraServiceTable As DataTable, ByRef soptions As USSortOptions, ByRef report As BackGroundReport) As Double
        'SERVICES COST
        Dim tracking As Double
        Dim signature As Double
        Dim insurance As Double
        Dim no_bpm_pcs As Integer
        Dim parcels_RS As System.Data.OleDb.OleDbDataReader
        Dim service_rate As Double
        Dim BPMTotal As Double
        ' Starting at 0 gives the non-parcel path and any skipped service a zero result.
        BPMTotal = 0
        Try
            If soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                ' ********* SELECT SERVICES COST   *********** */
                Using parcels_cmd As New System.Data.OleDb.OleDbCommand("SELECT count(*) as cnt From [addlist] WHERE not [listOrder] is null", db.connection)
                    ' The count query returns a single row, so the loop body runs once with the
                    ' number of pieces that have a listOrder, the same filter Part A uses.
                    parcels_RS = parcels_cmd.ExecuteReader
                    Using parcels_RS
                        If parcels_RS.HasRows Then
                            ' Each fee starts at zero so that a service not requested, or without
                            ' a positive rate, adds nothing to the total.
                            insurance = 0
                            signature = 0
                            tracking = 0
                            While parcels_RS.Read
                                no_bpm_pcs = FVI(parcels_RS, "cnt")
                                'Calculate insurance Fee())
                                If soptions.EsInsurance > 0 Then
                                    ' The requested insurance amount goes through QualifyInsurance
                                    ' to find its pricing row. A lookup that finds nothing gives
                                    ' -1, so the positive-rate test below skips writing it.
                                    service_rate = GetInsurancePrice(extraServiceTable, CStr(QualifyInsurance(soptions.EsInsurance)), soptions.MailingDate)
                                    If service_rate > 0 Then
                                        insurance = service_rate * no_bpm_pcs
                                        report.InsertValue(db, "SERVICE_INSURANCE_FEE", service_rate, False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_NUMBER", no_bpm_pcs, False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_SUB_TOTAL", insurance, False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_DISCOUNT_TOTAL", "0", False)
                                        report.InsertValue(db, "SERVICE_INSURANCE_TOTAL", insurance, False)
                                    End If
                                End If
                                ' ********* SELECT SIGNATURE_CONF RATE   *********** */
                                If soptions.EsSignatureConfirmation And soptions.EsInsurance <= 500 Then
                                    ' Signature confirmation is charged only when its flag is set
                                    ' and the insurance amount is 500 or less, using the "PKG
                                    ' SERVICE E" qualifier.
                                    service_rate = GetUSExtraServicesPrice(extraServiceTable, "SIGNATURE CONFIRMATION", "PKG SERVICE E", soptions.MailingDate)
                                    If service_rate > 0 Then
                                        signature = service_rate * no_bpm_pcs
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_FEE", service_rate, False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_NUMBER", no_bpm_pcs, False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_SUB_TOTAL", signature, False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_DISCOUNT_TOTAL", "0", False)
                                        report.InsertValue(db, "SERVICE_SIGNATURE_CONFIRMATION_TOTAL", signature, False)
                                    End If
                                End If
                                ' ********* SELECT TRACKING RATE   *********** */
                                If soptions.EsUSPSTracking Then
                                    ' Tracking is priced per piece from the "PKG SERVICE" row for
                                    ' USPS TRACKING.
                                    service_rate = GetUSExtraServicesPrice(extraServiceTable, "USPS TRACKING", "PKG SERVICE", soptions.MailingDate)
                                    If service_rate > 0 Then
                                        tracking = service_rate * no_bpm_pcs
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_FEE", service_rate, False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_NUMBER", no_bpm_pcs, False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_SUB_TOTAL", tracking, False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_DISCOUNT_TOTAL", "0", False)
                                        report.InsertValue(db, "SERVICE_USPS_TRACKING_TOTAL", tracking, False)
                                    End If
                                End If
                                ' The three fees are summed and rounded to 4 places; for example,
                                ' insurance 2.5, signature 3.0 and no tracking add 5.5.
                                BPMTotal = SciRound(insurance + signature + tracking, 4) + BPMTotal
                            End While
                        End If
                    End Using
                End Using
                ' The Part S total and its markers are written for every parcel run, even when no
                ' service applied and the total is 0.
                report.InsertValue(db, "SERVICE_PART_S_TOTAL", BPMTotal, False)
                report.InsertValue(db, "PAGE_PART_S", "X", False)
                report.InsertValue(db, "PART_S", "X", False)
                report.InsertValue(db, "PRODUCT_AND_VERSION_6", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
            End If
            report.InsertValue(db, "PRODUCT_AND_VERSION_9", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
        Catch ex As Exception
            Throw New Exception(Le("Failure in BPM part S"), ex)
        End Try

        Return BPMTotal
    End Function

    ''' <summary>
    ''' For amounts up to 600, the price row must have a Qualify equal to CStr of the parsed amount;
    ''' for example, 500 must match "500" exactly.
    ''' </summary>
    Function GetInsurancePrice(ByRef extraServiceTable As DataTable, ByRef s_cost As String, ByRef mailing_date As Date) As Double
        Dim service_rate As Double
        Dim request_cost As Double = GetAnyNumber(s_cost)
        ' If request_cost >600 then prepare rate table for insurance.
        If request_cost > 600 Then
            ' This is the amount above 600 in units of 100, rounded up to a whole unit. For example,
            ' 850 gives 3 units × the ADDITIONAL rate, plus the 600 rate.
            Dim numberOfAdditionalInsurance As Double = Ceiling((request_cost - 600) / 100)
            service_rate = GetUSExtraServicesPrice(extraServiceTable, "INSURANCE", "ADDITIONAL", mailing_date)
            service_rate = service_rate * numberOfAdditionalInsurance
            ' The base price of the 600 row is added to the cost of the additional units.
            service_rate = service_rate + GetUSExtraServicesPrice(extraServiceTable, "INSURANCE", "600", mailing_date)
        Else
            service_rate = GetUSExtraServicesPrice(extraServiceTable, "INSURANCE", CStr(request_cost), mailing_date)
        End If
        GetInsurancePrice = service_rate
    End Function

    ''' <summary>
    ''' Prices are looked up by matching Service_Type and Qualify exactly and requiring that the
    ''' mailing date fall inside the range from ValidFrom to ValidTo. The result is the first
    ''' matching row's price, or -1 when no row matches.
    ''' </summary>
    Function GetUSExtraServicesPrice(ByRef extraServiceTable As DataTable, ByRef serviceType As String, ByRef Qualify As String, ByRef mailing_date As Date) As Double
        Try
            ' The mailing date is formatted as yyyy-MM-dd, a form whose text order matches date
            ' order, and the filter values are concatenated straight into the Select expression.
            Dim tmpList() As DataRow = extraServiceTable.Select("Service_Type='" & serviceType & "' AND Qualify='" & Qualify & "' AND ValidFrom <= '" & mailing_date.ToString("yyyy-MM-dd") & "' AND ValidTo >= '" & mailing_date.ToString("yyyy-MM-dd") & "'")
            If (tmpList.Length > 0) Then
                ' If more than one row matches, the first row returned by Select is used.
                Return GetAnyNumber(CStr(tmpList(0)("price")))
            End If
        Catch ex As Exception
            Throw New Exception("Failed in extra service price", ex)
        End Try
        ' The -1 result means no price was found, and callers check for a rate above 0 before
        ' using it.
        Return -1.0
    End Function

End Module
