' Fills the Periodicals postage statement form for one mailing in a BackGroundReport. It loads the
' postage rate tables from US_Postage.mdb, then writes header fields, container and piece counts,
' digit-by-digit weights, the advertising percentage and the correction date. The per-part helpers
' A through F each fill their own local part total and return error text. Any returned text ends
' the function before the totals section is written. The function returns an empty string on
' success and message text otherwise, and it overwrites soptions.PubRACopies, which the caller and
' the later part helpers can see.
Imports System.Management
Imports System.Data.OleDb

Partial Module ussort_modUSReportsV2
    Public Function PeriodicalClassPostageStatementTable(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByVal isFullService As Boolean) As String
        Try
            ' Rate tables are loaded once here and the same instance is handed to every part
            ' helper below.
            Dim ptables As New modUSPostage.PerPostageTables
            Dim cnt As Integer
            Dim AMTCommercialRatesPerHundredKgs As Double
            Dim formattedadvertising As String = ""
            Dim outside_county_total As Double = 0, totalpounds As Double
            Dim part_a As Double = 0
            Dim part_b As Double = 0, part_c As Double = 0
            Dim part_d As Double = 0
            Dim part_e As Double = 0
            Dim part_ec As Double = 0
            Dim part_f As Double = 0
            Dim other_total As Double = 0
            Dim total_postage As Double = 0
            Dim [cstr] As String
            Dim i As Integer
            Dim st As String
            Dim PartBSquareNewspaperAdjustment As Double

            ' The postage database is opened read-only only long enough to load the tables into
            ' ptables; it is closed before the report is touched.
            Using pdb As New DBOLE(GetUSDataCurrentPath() & "\US_Postage.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ptables.LoadAllTables(pdb)
            End Using

            Using bto As New BackGroundReport(db, "Postage_Statement_Table", "Postage_Statement_Table", "Periodical", GetDateSql(soptions.MailingDate))
                ' If the report cannot be initialized, an error message is returned and no field
                ' is written.
                If bto.IsInitialized = False Then
                    'show message
                    Return Le("Failed to initialize report:Periodical Postage Statement - ") & "Periodical" & Space(1) & soptions.MailingDate.ToString("yyyy-MM-dd")
                End If

                DoPopulateMailerInformation(bto, db, soptions.MailingAgent, "MAILING_AGENT_ADDRESS")
                bto.InsertValue(db, "PRINTER_IMPRINT_NO", soptions.PermitHolder.USPermit.PermitNumber, False)
                bto.InsertValue(db, "ENTRY_POST_OFFICE_NAME", soptions.OrigCity, False)
                bto.InsertValue(db, "ENTRY_POST_OFFICE_STATE_ZIP", soptions.OrigState & " " & soptions.OrigZip, False)
                bto.InsertValue(db, "PUBLICATION_TITLE_ADDRESS_1", soptions.PubOwner, False)
                bto.InsertValue(db, "PUBLICATION_TITLE_ADDRESS_2", soptions.PubTitle, False)
                bto.InsertValue(db, "PUBLICATION_NO", soptions.PubNumber, False)
                bto.InsertValue(db, "EDITION_CODE", soptions.PubEditionCode, False)
                bto.InsertValue(db, "ISSUE_DATE", soptions.PubIssueDate, False)
                bto.InsertValue(db, "ISSUSE_FREQUENCY", soptions.PubIssueFrequency, False)
                bto.InsertValue(db, "PUBLICATION_TITLE_CUSTOMER_NO", soptions.PermitHolder.USMailerID.CRID, False)
                bto.InsertValue(db, "MAILING_AGENT_CUSTOMER_NO", soptions.MailingAgent.USMailerID.CRID, False)
                bto.InsertValue(db, "PUBLICATION_TITLE_CAPS_REF_ID", soptions.CAPSAccountNumber, False)
                bto.InsertValue(db, "STATEMENT_SEQ_NO", soptions.ManifestSequence, False)

                ' Only one rate category box is marked: science of agriculture wins over
                ' classroom, classroom over nonprofit, and everything else falls to regular.
                If YesToBoolean(soptions.ScienceOfAgriculture) Then
                    bto.InsertValue(db, "RATE_CATEGORY_SCIENCE_OF_AGRICULTURE", "X", False)
                ElseIf YesToBoolean(soptions.Classroom) Then
                    bto.InsertValue(db, "RATE_CATEGORY_CLASSROOM", "X", False)
                ElseIf soptions.Profit_nonProfit = "NON_PROFIT" Then
                    bto.InsertValue(db, "RATE_CATEGORY_NONPROFIT", "X", False)
                Else
                    bto.InsertValue(db, "RATE_CATEGORY_REGULAR", "X", False)
                End If

                bto.InsertValue(db, "STATEMENT_SEQUENCE_NO", "1", False)
                bto.InsertValue(db, "CONSOLIDATED_POSTAGE_STATEMENT_YES", "X", False)

                ' Any PieceType other than exactly "LETTER" is marked as flats.
                If soptions.PieceType = "LETTER" Then
                    bto.InsertValue(db, "PROCESSING_CATEGORY_LETTER", "X", False)
                Else
                    bto.InsertValue(db, "PROCESSING_CATEGORY_FLATS", "X", False)
                End If

                bto.InsertValue(db, "MAILING_DATE", SetStandardDate(soptions.MailingDate), False)

                ' A zero tray count writes nothing. Container codes S and R write the count as
                ' sacks; T, E and 12 write it as trays. Any other code leaves both fields empty.
                Using cmd = New OleDbCommand("SELECT count(*) as cnt FROM Tray ", db.connection)
                    Using rd As OleDbDataReader = cmd.ExecuteReader
                        While rd.Read
                            If FVI(rd, "cnt") > 0 Then
                                Select Case soptions.USContainerTypeCode
                                    Case "S", "R"
                                        bto.InsertValue(db, "NO_OF_SACKS", FVS(rd, "cnt"), True)
                                    Case "T"
                                        bto.InsertValue(db, "NO_OF_TRAYS", FVS(rd, "cnt"), True)
                                    Case "E"
                                        bto.InsertValue(db, "NO_OF_TRAYS", FVS(rd, "cnt"), True)
                                    Case "12"
                                        bto.InsertValue(db, "NO_OF_TRAYS", FVS(rd, "cnt"), True)
                                End Select
                            End If
                        End While
                    End Using
                End Using

                ' Unlike the tray count, the pallet count is written even when it is zero.
                Using cmd = New OleDbCommand("SELECT count(*) as cnt FROM Pallet", db.connection)
                    Using rd As OleDbDataReader = cmd.ExecuteReader
                        While rd.Read
                            bto.InsertValue(db, "NO_OF_PALLETS", FVS(rd, "cnt"), True)
                        End While
                    End Using
                End Using

                ' Only addlist rows with a listOrder count as addressed pieces; if no row is read,
                ' cnt keeps its default of 0.
                Using cmd = New OleDbCommand("SELECT count(*) as cnt FROM addlist where not listOrder is null", db.connection)
                    Using rd As OleDbDataReader = cmd.ExecuteReader
                        If rd.Read Then
                            cnt = FVI(rd, "cnt")
                        End If
                        ' The count is stored back into the shared options, so the part helpers
                        ' called later see this value in PubRACopies.
                        soptions.PubRACopies = cnt
                    End Using
                End Using

                bto.InsertValue(db, "NO_OF_ADDRESSED_PIECES", CStr(cnt), True)

                ' This variable is only scratch space here: it holds the ride-along weight, then
                ' the piece weight, then the advertising percentage.
                AMTCommercialRatesPerHundredKgs = soptions.PubRAWeight
                totalpounds = ConvertOuncesToPounds(AMTCommercialRatesPerHundredKgs)
                ' Only the last two integer digits are kept. For example, 3.25 gives "003", then
                ' "03", so PIECE_1 gets the units digit "3" and PIECE_2 the tens digit "0".
                st = Right("00" + CStr(Floor(totalpounds)), 2)
                bto.InsertValue(db, "WEIGHT_OF_RIDE_ALONG_PIECE_1", Mid(st, 2, 1), False)
                bto.InsertValue(db, "WEIGHT_OF_RIDE_ALONG_PIECE_2", Mid(st, 1, 1), False)

                ' A comma decimal separator is turned into a dot so the digit split below works
                ' whatever the current culture is.
                st = Replace(CStr(SciRound(totalpounds, 4)), ",", ".")
                If st.Contains(".") = False Then
                    bto.InsertValue(db, "WEIGHT_OF_RIDE_ALONG_PIECE_-1", "0", False)
                    bto.InsertValue(db, "WEIGHT_OF_RIDE_ALONG_PIECE_-2", "0", False)
                    bto.InsertValue(db, "WEIGHT_OF_RIDE_ALONG_PIECE_-3", "0", False)
                    bto.InsertValue(db, "WEIGHT_OF_RIDE_ALONG_PIECE_-4", "0", False)
                Else
                    ' Fraction digits are padded and cut to exactly four. For example, "3.25"
                    ' gives "25"+"0000", then "2500", so -1 to -4 get 2, 5, 0, 0.
                    st = Left(Mid(st, InStr(st, ".") + 1) & "0000", 4)
                    If Len(st) > 0 Then
                        For j As Integer = 1 To st.Length
                            bto.InsertValue(db, "WEIGHT_OF_RIDE_ALONG_PIECE_-" & CStr(j), Mid(st, j, 1), False)
                        Next
                    End If
                End If


                AMTCommercialRatesPerHundredKgs = soptions.PieceWeight
                totalpounds = ConvertOuncesToPounds(AMTCommercialRatesPerHundredKgs)
                st = Replace(CStr(SciRound(totalpounds, 4)), ",", ".")
                If st.Contains(".") = False Then
                    st = st & ".0000"
                End If
                ' Left-pads so the dot sits at position 3, then right-pads to four decimals. For
                ' example, 0.5 lb becomes "0.5", then "00.5", then "00.5000".
                i = InStr(st, ".") : If i < 3 Then st = New String("0"c, 3 - i) & st
                i = InStr(st, ".") : If Len(st) - i < 4 Then st = st & (New String("0"c, 4 - (Len(st) - i)))

                ' The two leading characters go to WEIGHT_PER_COPY_2 and then _1, leaving ".5000"
                ' in the example.
                For i = 2 To 1 Step -1
                    bto.InsertValue(db, "WEIGHT_PER_COPY_" & CStr(i), Left(st, 1), False)
                    st = Mid(st, 2)
                Next
                If Len(st) > 0 Then
                    ' Drops the dot so that only the fraction digits remain for the _-1 to _-4
                    ' fields.
                    st = Mid(st, 2)
                    i = 1
                    While Len(st) > 0
                        bto.InsertValue(db, "WEIGHT_PER_COPY_-" & CStr(i), Left(st, 1), False)
                        st = Mid(st, 2)
                        i = i + 1
                    End While
                End If


                AMTCommercialRatesPerHundredKgs = soptions.PercentAdvertising
                ' The same padding applies with two decimals. For example, 45.5 becomes "45.50",
                ' giving ADVERTISING_2=4, _1=5, _-1=5, _-2=0; 7 becomes "07.00".
                formattedadvertising = Replace(CStr(SciRound(AMTCommercialRatesPerHundredKgs, 2)), ",", ".")

                i = InStr(formattedadvertising, ".")
                If i = 0 Then formattedadvertising = formattedadvertising & ".00"
                i = InStr(formattedadvertising, ".") : If i < 3 Then formattedadvertising = New String("0"c, 3 - i) & formattedadvertising
                i = InStr(formattedadvertising, ".") : If Len(formattedadvertising) - i < 2 Then formattedadvertising = formattedadvertising & (New String("0"c, 2 - (Len(formattedadvertising) - i)))
                For i = 2 To 1 Step -1
                    bto.InsertValue(db, "ADVERTISING_" & CStr(i), Left(formattedadvertising, 1), False)
                    formattedadvertising = Mid(formattedadvertising, 2)
                Next i
                If Len(formattedadvertising) > 0 Then
                    formattedadvertising = Mid(formattedadvertising, 2)
                    i = 1
                    While Len(formattedadvertising) > 0
                        bto.InsertValue(db, "ADVERTISING_-" & CStr(i), Left(formattedadvertising, 1), False)
                        formattedadvertising = Mid(formattedadvertising, 2)
                        i = i + 1
                    End While
                End If

                Dim d As Short, m As Short, y As Short

                ' A correction date in year 1899 is treated as no date, and the automation
                ' matching boxes stay blank.
                If DateAndTime.Year(soptions.CorrectionDate) <> 1899 Then

                    ' Day, month and four-digit year are each split into one character per form
                    ' box.
                    st = soptions.CorrectionDate.ToString("dd")
                    For d = 1 To 2
                        bto.InsertValue(db, "AUTOMATION_MATCHING_D" & CStr(d), Mid(st, d, 1), False)
                    Next

                    st = soptions.CorrectionDate.ToString("MM")
                    For m = 1 To 2
                        bto.InsertValue(db, "AUTOMATION_MATCHING_M" & CStr(m), Mid(st, m, 1), False)
                    Next

                    st = soptions.CorrectionDate.ToString("yyyy")
                    For y = 1 To 4
                        bto.InsertValue(db, "AUTOMATION_MATCHING_Y" & CStr(y), Mid(st, y, 1), False)
                    Next

                End If

                ' The agent name is only written when present; the preparer name below falls back
                ' to the customer name.
                If soptions.MailingAgent.ContactName <> "" Then
                    bto.InsertValue(db, "AGENT_PRINTED_NAME", soptions.MailingAgent.ContactName, False)
                End If

                If soptions.PreparedFor.ContactName <> "" Then
                    bto.InsertValue(db, "PRINTED_NAME", soptions.PreparedFor.ContactName, False)
                Else
                    bto.InsertValue(db, "PRINTED_NAME", soptions.PreparedFor.CustomerName, False)
                End If

                bto.InsertValue(db, "PRINTED_TELEPHONE", soptions.PreparedFor.Telephone, False)

                ' Each part helper fills its own part total and returns error text. The error
                ' texts are joined with newlines, and once text exists a newline is appended
                ' before every later part even if that part returns nothing.
                [cstr] = PeriodicalClassPostageStatementTablePartA(part_a, ptables, db, soptions, bto, isFullService)
                ' PartBSquareNewspaperAdjustment is passed only to Part B and is assigned nowhere
                ' else here, so it stays 0 unless that call sets it. It feeds the nonprofit
                ' discount below.
                [cstr] = [cstr] & If([cstr] <> "", System.Environment.NewLine, "") & PeriodicalClassPostageStatementTablePartB(part_b, ptables, db, soptions, bto, PartBSquareNewspaperAdjustment)
                [cstr] = [cstr] & If([cstr] <> "", System.Environment.NewLine, "") & PeriodicalClassPostageStatementTablePartC(part_c, ptables, db, soptions, bto, isFullService)
                [cstr] = [cstr] & If([cstr] <> "", System.Environment.NewLine, "") & PeriodicalClassPostageStatementTablePartD(part_d, ptables, db, soptions, bto)
                [cstr] = [cstr] & If([cstr] <> "", System.Environment.NewLine, "") & PeriodicalClassPostageStatementTablePartE(part_e, ptables, db, soptions, bto)
                [cstr] = [cstr] & If([cstr] <> "", System.Environment.NewLine, "") & PeriodicalClassPostageStatementTablePartEC(part_ec, ptables, db, soptions, bto)
                ' The combined E and EC figure is written only when EC has a positive total.
                If part_ec > 0 Then   'total of Part E + Part EC
                    bto.InsertValue(db, "PART_E_CUMUL_TOTAL", CStr(part_e + part_ec), True)
                End If
                ' Part F is computed and marked only for publications with ride-along pieces.
                If soptions.PubRideAlong > 0 Then
                    [cstr] = [cstr] & If([cstr] <> "", System.Environment.NewLine, "") & PeriodicalClassPostageStatementTablePartF(part_f, ptables, db, soptions, bto)
                    bto.InsertValue(db, "PART_F", "X", False)
                End If

                If part_a > 0 Then
                    bto.InsertValue(db, "PART_A", "X", False)
                End If

                If part_b > 0 Then
                    bto.InsertValue(db, "PART_B", "X", False)
                End If

                ' Any part error stops here, after the part marks have been written but before any
                ' total is written.
                If [cstr] <> "" Then
                    Return [cstr]
                End If

                '***** part a ************************
                If part_a > 0 Then
                    ' The part A line is rounded to four places, but the unrounded part_a goes
                    ' into TOTAL_POSTAGE.
                    bto.InsertValue(db, "TOTAL_PART_A", SciRound(part_a, 4), True)
                End If
                '***** part b ************************
                If part_b > 0 Then
                    ' Parts B to E and the outside-county subtotal are written only when part B is
                    ' positive. Otherwise other_total stays 0 and the outside-county total is just
                    ' part F.
                    bto.InsertValue(db, "TOTAL_PART_B", SciRound(part_b, 4), True)
                    '***** part c ************************
                    bto.InsertValue(db, "TOTAL_PART_C", SciRound(part_c, 4), True)
                    '***** part d ************************
                    bto.InsertValue(db, "TOTAL_PART_D", SciRound(part_d, 4), True)
                    '**** part e *************************
                    bto.InsertValue(db, "TOTAL_PART_E", SciRound(part_e + part_ec, 4), True)
                    ''******** total outside the county ******
                    other_total = part_b + part_c + part_d + part_e + part_ec
                    ' other_total is B+C+D+E+EC at this point, before any discount.
                    bto.InsertValue(db, "OUTSIDE_COUNTY_SUB_TOTAL", CStr(other_total), True)
                    ' The discount applies to any Profit_nonProfit value other than "PROFIT",
                    ' including empty. It also applies for science of agriculture, classroom or a
                    ' valid limited circulation, so it can apply even where the rate category
                    ' marked above is regular.
                    If soptions.Profit_nonProfit <> "PROFIT" Or YesToBoolean(soptions.ScienceOfAgriculture) Or YesToBoolean(soptions.Classroom) Or IsValidLimitedCirculation(db, soptions.LimitedCirculation) Then
                        'determine if any preferred
                        bto.InsertValue(db, "NON_PROFIT_DISCOUNT", CStr(PartBSquareNewspaperAdjustment + part_c + part_d + part_e + part_ec), True)
                        ' The discount is 5% of the square-newspaper adjustment plus C, D, E and
                        ' EC. For example, B=100, C=20, D=10, E=5, EC=0 and adjustment 0 give a
                        ' base of 35, a discount of 1.75 and other_total from 135 to 133.25.
                        bto.InsertValue(db, "TOTAL_NON_PROFIT_DISCOUNT", CStr((PartBSquareNewspaperAdjustment + part_c + part_d + part_e + part_ec) * 0.05), True)
                        other_total = other_total - (PartBSquareNewspaperAdjustment + part_c + part_d + part_e + part_ec) * 0.05
                    End If
                    bto.InsertValue(db, "SUBTRACT_PREFERRED_FROM_OUTSIDE_COUNTY", CStr(other_total), True)
                End If

                ' Part F is rounded to three places for its own line; the unrounded value is added
                ' into the outside-county total.
                If part_f > 0 Then
                    bto.InsertValue(db, "TOTAL_PART_F", SciRound(part_f, 3), True)
                End If

                ' Continuing the example with F=0, the outside-county total is 133.25. It is
                ' rounded to cents only at this point.
                outside_county_total = SciRound(other_total + part_f, 2)

                bto.InsertValue(db, "OUTSIDE_COUNTY_TOTAL", CStr(outside_county_total), True)

                ' The total is part A plus the already rounded outside-county total, rounded again
                ' to two places when written.
                total_postage = part_a + outside_county_total

                bto.InsertValue(db, "TOTAL_POSTAGE", SciRound(total_postage, 2), True)

                ' The footer combines the software company, name and version with "Facsimile", and
                ' appends a CR# only when a customer reference number is set.
                bto.InsertValue(db, "PRODUCT_AND_VERSION_1", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)

            End Using

        Catch ex As Exception
            ' Any exception during loading, querying or writing is returned as message text rather
            ' than thrown, so callers see it in the same way as part errors.
            Return Le("Failed in Periodicals: ") & ex.Message
        End Try
        ' An empty string is the success signal for the caller.
        Return String.Empty
    End Function
End Module
