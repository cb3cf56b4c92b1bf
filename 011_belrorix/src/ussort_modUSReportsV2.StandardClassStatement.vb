' Builds the Marketing Mail postage statement for a sorted mailing by filling named fields of a
' BackGroundReport. Rate tables are read once from US_Postage.mdb into memory. Header, mailer,
' weight, container and category fields are then filled from the sort options and from the
' addlist, Tray and Pallet tables in db. Next, the per-category part functions are called with
' those rate tables and the open report, and their returned strings are joined into the result.
' The totals handed to them are summed, and affixed postage and discountTotal are subtracted to
' give the net due. Failures come back as message text rather than as exceptions.
Imports System.Data.OleDb
Partial Module ussort_modUSReportsV2
    
    ''' <summary>
    ''' Returns the concatenated text of whichever part functions ran, or an empty string if none
    ''' ran and nothing failed. Any exception, including one from a part function, is caught and
    ''' returned as a message string, so callers must inspect the text rather than rely on an
    ''' exception.
    ''' </summary>
    Public Function StandardClassPostageStatementTable(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef isFullService As Boolean, ByRef mdo As EFileOptions) As String
        '*****************************************************
        'Create Standard Class Mail Postage Statement (PS 3602-NL)
        '*****************************************************
        StandardClassPostageStatementTable = ""
        Dim rsZones As New DataTable
        Dim rsExtra As New DataTable
        ' Only the exact value "PROFIT" selects the commercial report. Any other value, including
        ' an empty one, is treated as nonprofit, matching the nonprofit-number branch further
        ' down.
        Dim pieceType As String = If("PROFIT" = soptions.Profit_nonProfit, "Marketing", "MarketingNonProfit")
        Try
            ' The rate database is opened read-only and closed before the report is built. Both
            ' tables are copied into in-memory DataTables, which the part functions later use
            ' without a live connection.
            Using gwdb As New DBOLE(modUSSettings.GetUSDataCurrentPath & "\US_Postage.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using ocmd As New OleDb.OleDbCommand("SELECT * FROM Marketing", gwdb.connection) : rsZones.Load(ocmd.ExecuteReader) : End Using
                Using ocmd As New OleDb.OleDbCommand("SELECT * FROM Extra_Services", gwdb.connection) : rsExtra.Load(ocmd.ExecuteReader) : End Using
            End Using
            ' The report is keyed by table name, piece type and the SQL form of the mailing date.
            ' If it cannot initialize, the function returns an error line naming the piece type
            ' and the mailing date as yyyy-MM-dd.
            Using report As New BackGroundReport(db, "Postage_Statement_Table", "Postage_Statement_Table", pieceType, modStandardUtils.GetDateSql(soptions.MailingDate))
                If Not report.IsInitialized Then
                    Return Le("Failed to initialize report:Marketing Postage Statement - ") & pieceType & Space(1) & soptions.MailingDate.ToString("yyyy-MM-dd")
                End If

                ' Permit holder, mailing agent and prepared-for parties each fill their own
                ' address block, followed by their CRIDs.
                DoPopulateMailerInformation(report, db, soptions.PermitHolder, "PERMIT_HOLDER_ADDRESS")
                DoPopulateMailerInformation(report, db, soptions.MailingAgent, "MAILING_AGENT_ADDRESS")
                DoPopulateMailerInformation(report, db, soptions.PreparedFor, "ORGANIZATION_ADDRESS")

                report.InsertValue(db, "PERMIT_CRID", soptions.PermitHolder.USMailerID.CRID, False)
                report.InsertValue(db, "AGENT_CRID", soptions.MailingAgent.USMailerID.CRID, False)
                report.InsertValue(db, "PREPAREDFOR_CRID", soptions.PreparedFor.USMailerID.CRID, False)

                report.InsertValue(db, "CAPS_CUST_REF_NO", soptions.CAPSAccountNumber, False)

                ' All three nonprofit-number fields receive the same NonProfitNumber, and only
                ' when the mailing is not "PROFIT".
                If soptions.Profit_nonProfit <> "PROFIT" Then
                    report.InsertValue(db, "PERMIT_NONPROFIT_NUMBER", soptions.NonProfitNumber, False)
                    report.InsertValue(db, "PERMIT_HOLDER_NON_PROFIT_NO", soptions.NonProfitNumber, False)
                    report.InsertValue(db, "ORGANIZATION_NON_PROFIT_NO", soptions.NonProfitNumber, False)
                End If
                report.InsertValue(db, "MAILING_DATE", SetStandardDate(soptions.MailingDate), False)
                report.InsertValue(db, "POST_OFFICE_OF_MAILING_LINE_1", soptions.OrigCity & " " & soptions.OrigState, False)
                report.InsertValue(db, "POST_OFFICE_OF_MAILING_LINE_2", soptions.OrigZip, False)
                report.InsertValue(db, "PERMIT", soptions.PermitHolder.USPermit.PermitNumber, False)
                report.InsertValue(db, "STATEMENT_SEQ_NO", soptions.ManifestSequence, False)
                ' NCOA is ticked when either the option flag is set or the move-update method is
                ' UseNCOALink. "Not applicable" is ticked only when neither holds and the method
                ' is None, so any other method leaves both boxes blank.
                If soptions.MoveUpdateNCOA Or mdo.SEG_MoveUpdateMethod = eMoveUpdateMethodConstant.UseNCOALink Then
                    report.InsertValue(db, "MOVE_UPDATE_NCOA", "X", False)
                Else
                    If mdo.SEG_MoveUpdateMethod = eMoveUpdateMethodConstant.None Then report.InsertValue(db, "MOVE_UPDATE_NA", "X", False)
                End If
                Dim x As Integer, k As String
                ' A correction date in year 1899, the OLE Automation zero date, is treated as
                ' unset and skips the digit boxes. Otherwise each digit goes into its own box,
                ' repeated for the automation, ECR coding and ECR sequencing rows. For example,
                ' day "07" gives D1 "0" and D2 "7".
                If Year(soptions.CorrectionDate) <> 1899 Then
                    k = soptions.CorrectionDate.ToString("dd")
                    For x = 1 To 2
                        report.InsertValue(db, "DATE_AUTO_CODING_D" & CStr(x), Mid(k, x, 1), False)
                        report.InsertValue(db, "DATE_ECR_CODING_D" & CStr(x), Mid(k, x, 1), False)
                        report.InsertValue(db, "DATE_ECR_SEQ_D" & CStr(x), Mid(k, x, 1), False)
                    Next x
                    k = soptions.CorrectionDate.ToString("MM")
                    For x = 1 To 2
                        report.InsertValue(db, "DATE_AUTO_CODING_M" & CStr(x), Mid(k, x, 1), False)
                        report.InsertValue(db, "DATE_ECR_CODING_M" & CStr(x), Mid(k, x, 1), False)
                        report.InsertValue(db, "DATE_ECR_SEQ_M" & CStr(x), Mid(k, x, 1), False)
                    Next x
                    k = soptions.CorrectionDate.ToString("yyyy")
                    For x = 1 To 4
                        report.InsertValue(db, "DATE_AUTO_CODING_Y" & CStr(x), Mid(k, x, 1), False)
                        report.InsertValue(db, "DATE_ECR_CODING_Y" & CStr(x), Mid(k, x, 1), False)
                        report.InsertValue(db, "DATE_ECR_SEQ_Y" & CStr(x), Mid(k, x, 1), False)
                    Next x
                End If
                ' The piece weight is converted from ounces to pounds at four decimals. The same
                ' pieceLbs value is reused for the total-weight calculation below.
                Dim pieceLbs As Double = OunceToPound(soptions.PieceWeight, 4)
                Dim y As String = FixRound(SciRound(pieceLbs, 4), 4)
                ' The position of the decimal point is found in the normalized decimal text, and y
                ' is cut after that position, leaving only the fractional digits. For example,
                ' "0.2500" has its point at position 2, leaving "2500". If no point is found,
                ' InStr gives 0 and Mid keeps all of y.
                Dim lInStrPoint As Integer = InStr(DecToSql(GetAnyDecimal(y, 0D)), ".")
                If lInStrPoint > -1 And lInStrPoint < Len(y) Then y = Mid(y, lInStrPoint + 1)
                lInStrPoint = 1
                ' Each remaining digit fills one weight box in turn. "2500" writes WEIGHT_-1="2",
                ' WEIGHT_-2="5", WEIGHT_-3="0" and WEIGHT_-4="0".
                Do Until Len(y) <= 0
                    report.InsertValue(db, "WEIGHT_-" & lInStrPoint, Left(y, 1), False)
                    y = Mid(y, 2)
                    lInStrPoint = lInStrPoint + 1
                Loop
                ' For sack container codes S or R, one of the two sack boxes is ticked depending
                ' on whether PieceWeight, in its original units, exceeds 1.92.
                If soptions.USContainerTypeCode = "S" OrElse soptions.USContainerTypeCode = "R" Then
                    If soptions.PieceWeight > 1.92 Then
                        report.InsertValue(db, "SACK_BASED_ON_15", "X", False)
                    Else
                        report.InsertValue(db, "SACK_BASED_ON_125", "X", False)
                    End If
                End If

                Dim totalP As Double, totalW As Double
                ' Only addlist rows with a listOrder are counted as mailed pieces. Total weight is
                ' pieces times pounds per piece: 1000 pieces at 0.25 lb give 250.
                Using ocmd As New OleDb.OleDbCommand("SELECT count(*) as cnt FROM addlist WHERE Not listOrder Is null", db.connection)
                    Using rs As OleDbDataReader = ocmd.ExecuteReader
                        If rs.Read Then
                            totalP = FVD(rs, "cnt")
                            report.InsertValue(db, "TOTAL_PIECES", totalP, True)
                            totalW = SciRound(totalP * pieceLbs, 4)
                            report.InsertValue(db, "TOTAL_WEIGHT", totalW, True)
                        End If
                    End Using
                End Using

                Dim containertype As String
                ' Containers are counted per tray size and container type. Each grouped row writes
                ' its count to one field, so the S and R rows both target NO_OF_SACKS. Letter
                ' trays are split by TRAY_SIZE, and sizes other than "1" or "2" are not written.
                Using ocmd As New OleDb.OleDbCommand("SELECT TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE, Count(TRAY.TRAY_NUM) AS cnt FROM Tray GROUP BY TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE ORDER BY TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE ", db.connection)
                    Using rs As OleDbDataReader = ocmd.ExecuteReader
                        Do While rs.Read
                            containertype = FVS(rs, "CONTAINER_TYPE")
                            Select Case containertype
                                Case "S", "R"
                                    report.InsertValue(db, "NO_OF_SACKS", FVS(rs, "cnt"), True)
                                Case "T"
                                    report.InsertValue(db, "NO_OF_FLAT_TRAYS", FVS(rs, "cnt"), True)
                                Case "12", "1", "2"
                                    If FVS(rs, "TRAY_SIZE") = "1" Then
                                        report.InsertValue(db, "NO_OF_1FT_LETTER_TRAYS", FVS(rs, "cnt"), True)
                                    ElseIf FVS(rs, "TRAY_SIZE") = "2" Then
                                        report.InsertValue(db, "NO_OF_2FT_LETTER_TRAYS", FVS(rs, "cnt"), True)
                                    End If
                                Case "E"
                                    report.InsertValue(db, "NO_OF_EMM_LETTER_TRAYS", FVS(rs, "cnt"), True)
                            End Select
                        Loop
                    End Using
                End Using
                ' Pallets are counted only when some pallet option is enabled; otherwise the
                ' pallet field is left untouched.
                If soptions.BundlesOnPallets Or soptions.Pallets Or soptions.PiecesOnPallets Then
                    Using ocmd As New OleDb.OleDbCommand("SELECT count(*) as cnt from Pallet", db.connection)
                        Using rs As OleDbDataReader = ocmd.ExecuteReader
                            If rs.Read Then
                                report.InsertValue(db, "NO_OF_PALLETS", FVS(rs, "cnt"), False)
                            Else
                                report.InsertValue(db, "NO_OF_PALLETS", "0", False)
                            End If
                        End Using
                    End Using
                End If

                '**************************
                'Processing Category
                '**************************
                If soptions.PieceType = "LETTER" Then
                    ' Exactly one processing-category box is ticked. Parcels and irregular parcels
                    ' go to the marketing-parcels box when ContentMarketing is set; without it,
                    ' the piece type chooses machinable or irregular.
                    report.InsertValue(db, "PROCESSING_CATERGORY_LETTERS", "X", False)
                ElseIf soptions.PieceType = "FLAT" Then
                    report.InsertValue(db, "PROCESSING_CATERGORY_FLATS", "X", False)
                ElseIf (soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL") And soptions.ContentMarketing Then
                    report.InsertValue(db, "PROCESSING_CATERGORY_MARKETING_PARCELS", "X", False)
                ElseIf (soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL") And Not (soptions.ContentMarketing) Then
                    If soptions.PieceType = "PARCEL" Then
                        report.InsertValue(db, "PROCESSING_CATEGORY_MACHINABLE_PARCELS", "X", False)
                    Else
                        report.InsertValue(db, "PROCESSING_CATEGORY_IRREGULAR_PARCELS", "X", False)
                    End If
                End If

                '**************************
                'Name - Printed Name
                '**************************
                If soptions.MailingAgent.ContactName <> "" Then
                    ' The agent's contact name is preferred, falling back to the customer name
                    ' when the contact name is empty.
                    report.InsertValue(db, "PRINTED_NAME", soptions.MailingAgent.ContactName, False)
                Else
                    report.InsertValue(db, "PRINTED_NAME", soptions.MailingAgent.CustomerName, False)
                End If

                '**************************
                'Name - Telephone
                '**************************
                report.InsertValue(db, "PRINTED_TELEPHONE", soptions.MailingAgent.Telephone, False)

                ' These totals start at zero. Any total not passed to a part function below stays
                ' zero, so the sum on the total-postage line adds only the categories that ran.
                Dim totalpostage1a, totalpostage1b, totalpostage1c As Double
                Dim totalPostage1d, totalPostage2e As Double
                Dim totalPostage2f, totalpostage2g, totalpostage2h, totalpostage2i As Double
                Dim totalpostage2j As Double

                '**************************
                'standard class
                '**************************
                If soptions.PieceType = "LETTER" Then
                    ' For letters, each part runs only when one of its sort options is set.
                    ' SimpleCotrayed enables both parts A and B, and the four carrier-route
                    ' options share part C.
                    If soptions.SimpleAutomation Or soptions.SimpleCotrayed Then StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartA(soptions, db, rsZones, report, totalpostage1a, isFullService)
                    If soptions.SimpleMachinable Or soptions.SimpleNonMachinable Or soptions.SimpleCotrayed Then StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartB(soptions, db, rsZones, report, totalpostage1b)
                    If soptions.SimpleCarrierRoute Or soptions.SimpleCarrierRouteAutomation Or soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable Then StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartC(soptions, db, rsZones, report, totalpostage1c, isFullService)
                End If

                ' Flats follow the same pattern with parts D, E and F. SimpleCotrayed enables both
                ' D and E.
                If soptions.PieceType = "FLAT" Then
                    If soptions.SimpleAutomation Or soptions.SimpleCotrayed Then StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartD(soptions, db, rsZones, report, totalPostage1d, isFullService)
                    If soptions.SimplePresort Or soptions.SimpleCotrayed Then StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartE(soptions, db, rsZones, report, totalPostage2e)
                    If soptions.SimpleCarrierRoute Or soptions.SimpleCarrierRouteAutomation Or soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable Then StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartF(soptions, db, rsZones, report, totalPostage2f, isFullService)
                End If

                ' The parcel branch uses the same conditions as the processing-category block, so
                ' the part chosen here always matches the ticked category: G for content
                ' marketing, HI for machinable, J for irregular.
                If (soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL") And soptions.ContentMarketing Then
                    StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartG(soptions, db, rsZones, report, totalpostage2g)
                ElseIf (soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL") And Not (soptions.ContentMarketing) Then
                    If soptions.PieceType = "PARCEL" Then
                        StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartHI(soptions, db, rsZones, report, totalpostage2h)
                    ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                        StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartJ(soptions, db, rsZones, report, totalpostage2j)
                    End If
                End If

                ' Extra services are priced from the Extra_Services table and not from the
                ' Marketing rates. They run for any piece type when insurance is positive or
                ' signature confirmation or tracking is requested.
                If soptions.EsInsurance > 0 Or soptions.EsSignatureConfirmation Or soptions.EsUSPSTracking Then
                    StandardClassPostageStatementTable = StandardClassPostageStatementTable & StandardClassPostageStatementTablePartS(soptions, db, rsExtra, report, totalpostage2i)
                End If

                ' The category totals are summed and rounded to cents. TOTAL_POSTAGE is written
                ' only when the result is positive, so an all-zero statement leaves the field
                ' blank.
                Dim totalPostage3 As Double = SciRound(totalpostage1a + totalpostage1b + totalpostage1c + totalPostage1d + totalPostage2e + totalPostage2f + totalpostage2g + totalpostage2j + totalpostage2h + totalpostage2i, 2)
                If totalPostage3 > 0 Then report.InsertValue(db, "TOTAL_POSTAGE", totalPostage3, True)

                Dim trayPresortPieces As Double
                ' Affixed postage is based on the presort pieces summed over all trays, not on the
                ' addlist count. The value starts at zero so that an empty result still gives
                ' zero.
                Using ocmd As New OleDb.OleDbCommand("SELECT Sum(PRESORT_PIECES) AS total FROM TRAY", db.connection)
                    Using rs As OleDbDataReader = ocmd.ExecuteReader
                        trayPresortPieces = 0
                        If rs.Read Then trayPresortPieces = FVD(rs, "total")
                    End Using
                End Using
                Dim totalPostage4 As Double
                ' NONE and PERMIT IMPRINT leave totalPostage4 at zero, so nothing is subtracted
                ' for affixed postage. Stamps and meters both multiply tray pieces by StampPrice.
                ' For example, 1000 pieces at 0.05 give 50, and the 0.05 price ticks the
                ' lowest-rate box.
                Select Case soptions.PostageType
                    Case "NONE"
                    Case "PRECANCELED STAMPS"
                        totalPostage4 = trayPresortPieces * soptions.StampPrice
                        report.InsertValue(db, "PRECANCELED_STAMPS", "X", False)
                        If soptions.StampPrice = 5 / 100 Then
                            report.InsertValue(db, "POSTAGE_RATE_LOWEST", "X", False)
                        Else
                            report.InsertValue(db, "POSTAGE_RATE_NEITHER", "X", False)
                        End If
                        ' The piece count is floored to a whole number, and the stamp price is
                        ' split into a dollar part and a cents part for separate boxes.
                        report.InsertValue(db, "POSTAGE_PCS", Floor(trayPresortPieces), True)
                        report.InsertValue(db, "POSTAGE_DOLLARS", Floor(soptions.StampPrice), False)
                        report.InsertValue(db, "POSTAGE_CENTS", DecimalValues(soptions.StampPrice), False)
                        report.InsertValue(db, "POSTAGE_AFFIXED", totalPostage4, True)
                    Case "PERMIT IMPRINT"
                        report.InsertValue(db, "PERMIT_IMPRINT", "X", False)
                    Case "METERED"
                        totalPostage4 = trayPresortPieces * soptions.StampPrice
                        report.InsertValue(db, "METERED", "X", False)
                        If soptions.StampPrice = 5 / 100 Then
                            report.InsertValue(db, "POSTAGE_RATE_LOWEST", "X", False)
                        Else
                            report.InsertValue(db, "POSTAGE_RATE_NEITHER", "X", False)
                        End If
                        report.InsertValue(db, "POSTAGE_PCS", Floor(trayPresortPieces), True)
                        report.InsertValue(db, "POSTAGE_DOLLARS", Floor(soptions.StampPrice), False)
                        report.InsertValue(db, "POSTAGE_CENTS", DecimalValues(soptions.StampPrice), False)
                        report.InsertValue(db, "POSTAGE_AFFIXED", totalPostage4, True)
                End Select
                '**************************
                ' Discount
                '**************************
                report.InsertValue(db, "DISCOUNT", discountTotal, True)

                '**************************
                ' Net Postage Due
                '**************************
                Dim netPostageDue As Double = totalPostage3 - totalPostage4 - discountTotal
                ' Net due is total postage minus affixed postage minus discountTotal, which this
                ' function reads but does not set. For example, 300 total with 50 affixed and no
                ' discount gives 250.
                report.InsertValue(db, "NET_POSTAGE_DUE", netPostageDue, True)

                '**************************
                ' Validation Software
                '**************************
                report.InsertValue(db, "PRODUCT_AND_VERSION_1", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)

            End Using


            ' Reached only after the report's Using block has closed, so the report is disposed
            ' before the accumulated text is returned.
            Return StandardClassPostageStatementTable
        Catch ex As Exception
            ' Prefixes the exception message with a fixed label so the caller can tell which
            ' statement failed.
            Return Le("Failed in Marketing Mail: ") & ex.Message
        End Try
    End Function

End Module
