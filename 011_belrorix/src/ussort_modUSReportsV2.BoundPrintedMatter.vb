' Builds the Bound Printed Matter postage statement by filling named fields of a BackGroundReport
' from the sort options and the sorted job's tables. The main function loads the extra-services
' and BPM rate tables from the US postage database into memory. It then writes the mailer, permit,
' weight, piece and container fields, and hands the rate table to the Part A calculator and the
' extra-services table to the Part S calculator. Their totals feed the total postage, the metered
' postage affixed and the net postage due, and any failure comes back as a message string, with an
' empty string meaning success.
Imports belrorix.modSTDDataUtils
Imports belrorix.modSTDRecordSetUtils
Imports belrorix.modStandardUtils
Imports belrorix.modUSSettings
Imports belrorix.modUSSortUtils
Imports System.Data.OleDb
Imports belrorix.modInternationalization


Partial Module ussort_modUSReportsV2

#Region "BPM Postage Statement - parts A, S"
    ''' <summary>
    ''' Returns an empty string when the statement was filled, otherwise an error text. soptions is
    ''' ByRef and its PieceWeight is overwritten below, so the caller sees the rounded weight after
    ''' this runs.
    ''' </summary>
    Private Function BoundPrintedMatterPostageStatementTable(ByRef soptions As USSortOptions, ByRef db As DBOLE) As String

        Dim tpcs As Double
        Dim weight As Double
        Dim weightEntry As String
        Dim ii As Integer
        Dim tempDate As String
        Dim partA As Double
        Dim FirstClassPostage1 As Double
        Dim ProcessingFeePartA As Double 'effective 10/01/2022
        Dim IncentivePayment As Double
        Dim partS As Double
        Dim partAAndS As Double
        Dim stampsAndMeteringToApply As Double
        Dim pieces As Integer
        Dim extraServices As New DataTable
        Dim bpmPostageTable As New DataTable
        Try
            ' Both tables are copied into DataTables so the read-only postage database can be
            ' closed before the report work starts; the Part A and Part S calculators read only
            ' these in-memory copies.
            Using dbUS As New DBOLE(GetUSDataCurrentPath() & "\US_Postage.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using cmd As New OleDbCommand("SELECT * FROM Extra_Services", dbUS.connection)
                    extraServices.Load(cmd.ExecuteReader)
                End Using
                Using cmd As New OleDbCommand("SELECT * FROM BoundPrintedMatter_K", dbUS.connection)
                    bpmPostageTable.Load(cmd.ExecuteReader)
                End Using
            End Using

            Using report As New BackGroundReport(db, "Postage_Statement_Table", "Postage_Statement_Table", "PackageServices", GetDateSql(soptions.MailingDate))
                If report.IsInitialized = False Then
                    Return Le("Failed to initialize reports")
                End If

                If report.IsInitialized = False Then
                    Return Le("Failed to initialize report:Package Services Postage Statement - ") & "PackageServices" & Space(1) & soptions.MailingDate.ToString("yyyy-MM-dd")
                End If

                ' Rounds the piece weight to the nearest hundredth of a pound but keeps it in
                ' ounces, e.g. 10 oz gives 100*10/16 = 62.5, plus 0.5 floors to 63, and 0.63*16 =
                ' 10.08 oz.
                soptions.PieceWeight = Floor(100 * soptions.PieceWeight / 16 + 0.5) / 100 * 16

                ' Mailer Info
                DoPopulateMailerInformation(report, db, soptions.PermitHolder, "PERMIT_HOLDER_ADDRESS")
                DoPopulateMailerInformation(report, db, soptions.MailingAgent, "MAILING_AGENT_ADDRESS")
                DoPopulateMailerInformation(report, db, soptions.PreparedFor, "ORGANIZATION_ADDRESS")

                report.InsertValue(db, "PERMIT_HOLDER_CUSTOMER_NO", soptions.PermitHolder.USMailerID.CRID, False)
                report.InsertValue(db, "MAILING_AGENT_CUSTOMER_NO", soptions.MailingAgent.USMailerID.CRID, False)
                report.InsertValue(db, "ORGANIZATION_CUSTOMER_NO", soptions.PreparedFor.USMailerID.CRID, False)

                report.InsertValue(db, "CAPS_CUSTOMER_REF_NO", soptions.CAPSAccountNumber, False)
                report.InsertValue(db, "STATEMENT_SEQ_NO", soptions.ManifestSequence, False)

                report.InsertValue(db, "POST_OFFICE_OF_MAILING_LINE_2", soptions.OrigZip, False)
                report.InsertValue(db, "POST_OFFICE_OF_MAILING_LINE_1", soptions.OrigCity & "  " & soptions.OrigState, False)

                ' Only permit imprint and metered mark a box; NONE, precanceled stamps and any
                ' other value leave both boxes blank.
                Select Case soptions.PostageType
                    Case "NONE"
                    Case "PRECANCELED STAMPS"
                    Case "PERMIT IMPRINT"
                        report.InsertValue(db, "PERMIT_IMPRINT", "X", False)
                    Case "METERED"
                        report.InsertValue(db, "METERED", "X", False)
                End Select

                report.InsertValue(db, "PERMIT", soptions.PermitHolder.USPermit.PermitNumber, False)

                ' Only these three piece types tick a processing category; any other type leaves
                ' all three blank.
                If soptions.PieceType = "FLAT" Then
                    report.InsertValue(db, "PROCESSING_CATEGORY_FLATS", "X", False)
                ElseIf soptions.PieceType = "PARCEL" Then
                    report.InsertValue(db, "PROCESSING_CATEGORY_PARCELS_MACHINABLE", "X", False)
                ElseIf soptions.PieceType = "IRREGULARPARCEL" Then
                    report.InsertValue(db, "PROCESSING_CATEGORY_PARCELS_NONMACHINABLE", "X", False)
                End If

                report.InsertValue(db, "MAILING_DATE", SetStandardDate(soptions.MailingDate), False)

                ' piece weight is in oz, the statement wants lbs
                weight = OunceToPound(soptions.PieceWeight, 4)
                ' Builds a fixed "NN.NNNN" string for the digit boxes: a comma decimal separator
                ' from the current culture becomes a dot, a whole number gets ".0000", the left
                ' side is zero-padded to two digits and the right to four. For example 0.63
                ' becomes "0.63", then "00.63", then "00.6300".
                weightEntry = Replace(CStr(SciRound(weight, 4)), ",", ".")
                ii = InStr(weightEntry, ".")
                If ii = 0 Then
                    weightEntry = weightEntry & ".0000"
                End If
                ii = InStr(weightEntry, ".")
                If ii < 3 Then
                    weightEntry = New String("0"c, 3 - ii) & weightEntry
                End If
                ii = InStr(weightEntry, ".")
                If Len(weightEntry) - ii < 4 Then
                    weightEntry = weightEntry & New String("0"c, 4 - (Len(weightEntry) - ii))
                End If
                ' Writes the two whole-pound digits, tens first, so "00.6300" gives WEIGHT_2 = "0"
                ' and WEIGHT_1 = "0", leaving ".6300".
                For ii = 2 To 1 Step -1
                    report.InsertValue(db, "WEIGHT_" & ii, Left(weightEntry, 1), False)
                    weightEntry = Mid(weightEntry, 2)
                Next
                ' Drops the decimal point and writes each remaining digit to WEIGHT_-1, WEIGHT_-2
                ' and so on, so ".6300" fills them with 6, 3, 0 and 0.
                If Len(weightEntry) > 0 Then
                    weightEntry = Mid(weightEntry, 2)
                    ii = 1
                    While Len(weightEntry) > 0
                        report.InsertValue(db, "WEIGHT_-" & ii, Left(weightEntry, 1), False)
                        weightEntry = Mid(weightEntry, 2)
                        ii += 1
                    End While
                End If

                Dim dataReader As OleDbDataReader
                ' Pieces are the address rows that were given a list order; with no row read the
                ' count stays 0. The count also decides the isNonPresorted flag passed to Part A
                ' (under 300).
                Using cmd As New OleDbCommand("SELECT count(*) as total from addlist where not listorder is null", db.connection)
                    Using reader1 As OleDbDataReader = cmd.ExecuteReader
                        If reader1.Read Then
                            dataReader = reader1
                            pieces = FVI(dataReader, "total")
                        Else
                            pieces = 0
                        End If
                    End Using
                End Using

                report.InsertValue(db, "TOTAL_PIECES", CStr(pieces), True)

                ' Total weight is pieces times the per-piece weight in pounds, e.g. 500 pieces at
                ' 0.63 lb gives 315.
                tpcs = SciRound(pieces * weight, 4)
                report.InsertValue(db, "TOTAL_WEIGHT", CStr(tpcs), True)

                Dim trayConType As String
                ' One row per tray size and container type with its tray count, plus one 'P' row
                ' holding the pallet count. The COUNT makes that pallet row appear even when there
                ' are no pallets.
                Using cmd2 As New OleDbCommand("SELECT TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE, Count(TRAY.TRAY_NUM) AS cnt From Tray GROUP BY TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE ORDER BY TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE Union select '0' as TRAY_SIZE, 'P' as CONTAINER_TYPE, count(Pallet.Pallet_ID) as cnt From pallet", db.connection)
                    Using reader As OleDbDataReader = cmd2.ExecuteReader
                        While reader.Read()
                            dataReader = reader
                            trayConType = FVS(dataReader, "CONTAINER_TYPE")
                            Select Case trayConType
                                Case "P"
                                    ' The pallet count is written only when one of the pallet
                                    ' options is on, so a zero count from a non-pallet job is not
                                    ' printed.
                                    If soptions.BundlesOnPallets Or soptions.Pallets Or soptions.PiecesOnPallets Then
                                        dataReader = reader
                                        report.InsertValue(db, "NO_OF_PALLETS", FVS(dataReader, "cnt"), True)
                                    End If
                                Case "S", "R"
                                    dataReader = reader
                                    report.InsertValue(db, "NO_OF_SACKS", FVS(dataReader, "cnt"), True)
                                Case "T"
                                    dataReader = reader
                                    report.InsertValue(db, "NO_OF_FLAT_TRAYS", FVS(dataReader, "cnt"), True)
                                Case "12"
                                Case "E"
                                    'no cost
                            End Select
                        End While
                    End Using
                End Using

                ' A year of 1899 is treated as no correction date. Otherwise each digit of the
                ' day, month and four-digit year goes into its own box, e.g. day 7 formats as
                ' "07", giving D1 = "0" and D2 = "7".
                If Year(soptions.CorrectionDate) <> 1899 Then
                    tempDate = soptions.CorrectionDate.ToString("dd")
                    For ii = 1 To 2
                        report.InsertValue(db, "DATE_BARCODED_CODING_D" & ii, Mid(tempDate, ii, 1), False)
                    Next
                    tempDate = soptions.CorrectionDate.ToString("MM")
                    For ii = 1 To 2
                        report.InsertValue(db, "DATE_BARCODED_CODING_M" & ii, Mid(tempDate, ii, 1), False)
                    Next
                    tempDate = soptions.CorrectionDate.ToString("yyyy")
                    For ii = 1 To 4
                        report.InsertValue(db, "DATE_BARCODED_CODING_Y" & ii, Mid(tempDate, ii, 1), False)
                    Next
                End If

                ' errorText is module-level state. It is cleared here so that any text found in it
                ' after Part A and Part S have run is returned as the result, and the totals are
                ' not written.
                errorText = ""
                partA = BoundPrintedMatterPostageStatementTablePartA(bpmPostageTable, db, soptions, report, pieces < 300)

                ' Part S is computed only when insurance, signature confirmation or tracking is
                ' requested; otherwise partS stays 0 and the PART_S box stays blank.
                If soptions.EsInsurance > 0 Or soptions.EsSignatureConfirmation Or soptions.EsUSPSTracking Then
                    partS = BoundPrintedMatterPostageStatementTablePartS(db, extraServices, soptions, report)
                End If
                If Len(errorText) > 0 Then
                    Return errorText
                End If

                ' Part A, Line 3
                If partA > 0 Then
                    report.InsertValue(db, "PART_A", "X", False)
                End If
                If partS > 0 Then
                    report.InsertValue(db, "PART_S", "X", False)
                End If
                ' The grand total is rounded to cents before being written, e.g. a Part A of
                ' 123.4567 with no Part S prints as 123.46.
                partAAndS = partA + FirstClassPostage1 + ProcessingFeePartA + IncentivePayment + partS
                report.InsertValue(db, "TOTAL_POSTAGE", DecToSql(SciRound(partAAndS, 2)), True)

                ' For metered mail the affixed postage is the summed presort pieces of all trays
                ' times the stamp price, e.g. 1000 pieces at 0.05 gives 50. A price of exactly
                ' 0.05 ticks the lowest-rate box and any other price ticks the neither box.
                If soptions.PostageType = "METERED" Then
                    Using cmd As New OleDbCommand("SELECT Sum(PRESORT_PIECES) AS total FROM TRAY", db.connection)
                        Using reader As OleDbDataReader = cmd.ExecuteReader
                            If reader.Read Then
                                dataReader = reader
                                tpcs = FVD(dataReader, "total")
                            End If
                            stampsAndMeteringToApply = tpcs * soptions.StampPrice
                            If soptions.StampPrice = 0.05 Then
                                report.InsertValue(db, "POSTAGE_RATE_LOWEST", "X", False)
                            Else
                                report.InsertValue(db, "POSTAGE_RATE_NEITHER", "X", False)
                            End If
                            report.InsertValue(db, "POSTAGE_PCS", CStr(Floor(tpcs)), True)
                            report.InsertValue(db, "POSTAGE_DOLLARS", CStr(Floor(soptions.StampPrice)), False)
                            report.InsertValue(db, "POSTAGE_CENTS", DecimalValues(soptions.StampPrice), False)
                            report.InsertValue(db, "POSTAGE_AFFIXED", DecToSql(CDec(stampsAndMeteringToApply)), True)
                        End Using
                    End Using
                End If
                ' Net due is the total less the affixed amount; for non-metered postage the
                ' affixed amount stays 0, so the net equals the total.
                report.InsertValue(db, "NET_POSTAGE_DUE", DecToSql(CDec(partAAndS - stampsAndMeteringToApply)), True)

                ' Signature
                report.InsertValue(db, "PRINTED_NAME", soptions.MailingAgent.ContactName, False)
                report.InsertValue(db, "PRINTED_TELEPHONE", soptions.MailingAgent.Telephone, False)
                report.InsertValue(db, "PRODUCT_AND_VERSION_1", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
            End Using

            Return String.Empty
        Catch ex As Exception
            Return Le("Failed in Bound Printed Matter: ") & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Adds up Part A by handing the rate table to the flats calculator for FLAT, or to the parcels
    ''' calculator for both parcel types. Any other piece type yields 0 and writes nothing.
    ''' </summary>
    Private Function BoundPrintedMatterPostageStatementTablePartA(ByRef bpmPostageTable As DataTable, ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef report As BackGroundReport, isNonPresorted As Boolean) As Double
        Dim stotal As Double = 0
        Dim parcelsTotal As Double = 0
        Try
            If soptions.PieceType = "FLAT" Then
                stotal = BoundPrintedMatterPostageStatementTablePartAFlats(bpmPostageTable, db, soptions, report, isNonPresorted)
            ElseIf soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                parcelsTotal = BoundPrintedMatterPostageStatementTablePartAParcels(bpmPostageTable, db, soptions, report, isNonPresorted)
            End If
            ' The continuation marker, the Part A total (four decimals) and the product line on
            ' that page are written only when some Part A postage was computed.
            If stotal + parcelsTotal > 0 Then
                report.InsertValue(db, "PART_A_CONT_2", "X", False)
                report.InsertValue(db, "PART_A_TOTAL", DecToSql(SciRound(stotal + parcelsTotal, 4)), True)
                report.InsertValue(db, "PRODUCT_AND_VERSION_4", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
            End If
            Return stotal + parcelsTotal
        Catch ex As Exception
            ' Wraps the failure so the caller's catch turns it into its returned message; that
            ' message carries this wrapper's text, not the inner exception's.
            Throw New Exception(Le("Failed in BPM Part A"), ex)
        End Try
    End Function

#End Region
End Module
