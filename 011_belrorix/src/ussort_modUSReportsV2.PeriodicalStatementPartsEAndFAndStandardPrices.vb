' Builds Parts E and F of the periodical postage statement by counting trays or sacks and pricing
' them, then writing the results into a BackGroundReport. It also looks up marketing piece and
' pound prices from an in-memory rate table. The Part E function calls the line-item helper once
' for each of four container-level groups and adds up the postage each call returns. The helper
' runs one grouped query per call and writes count and postage fields for each entry level it
' finds. Part F prices the module-level periodicalPieceCount at one per-piece rate. Totals come
' back through ByRef arguments, and each statement function returns an empty string on success or
' an LE message on failure.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Uses SACK_RATE_ field prefixes when the container type code is "S" or "R" and TRAY_RATE_ for
    ''' any other code. If a line item throws, the remaining items are skipped, partEtotal keeps its
    ''' old value and the LE message is returned.
    ''' </summary>
    Private Function PeriodicalClassPostageStatementTablePartE(ByRef partEtotal As Double, ByRef postageTables As PerPostageTables,
                                                               ByRef db As DBOLE, ByRef soptions As USSortOptions,
                                                               ByRef report As BackGroundReport) As String
        Const rn As String = "periodicalClassPostageStatementTablePartE"
        Dim total As Double
        total = 0
        Try
            ' In each call the first argument is a quoted list of tray levels that is pasted into
            ' the query's IN clause. The second is the price container level passed to the rate
            ' lookup, and the third is the prefix for the report field names.
            If (soptions.USContainerTypeCode = "S") OrElse (soptions.USContainerTypeCode = "R") Then
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'MAAD','MADC','OMX'", "MADC", "SACK_RATE_MADC", soptions)
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'AADC','ADC'", "ADC", "SACK_RATE_ADC", soptions)
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'FSF', 'FSS','M3D','M3DS','3DG','3DGS','SCF'", "3DG", "SACK_RATE_3D", soptions)
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'CRD','CR5','CR5S','M5D','M5DS','5DG','5DGS','CR3'", "5DG", "SACK_RATE_5D", soptions)
                ' Section marks and totals are written only when the summed postage is nonzero, so
                ' a mailing with no priced containers leaves Part E unmarked.
                If total <> 0 Then
                    report.InsertValue(db, "SECTION_PART_E", "X", False)
                    report.InsertValue(db, "SACK_PART_E_TOTAL", CStr(total), True)
                    ' The CR# suffix is appended only when CustomerReferenceNumber is non-empty,
                    ' for example ", Name 1.0 Facsimile CR# 42".
                    report.InsertValue(db, "PRODUCT_AND_VERSION_6", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
                End If
            Else
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'MAAD','MADC','OMX'", "MADC", "TRAY_RATE_MADC", soptions)
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'AADC','ADC'", "ADC", "TRAY_RATE_ADC", soptions)
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'FSF', 'FSS','M3D','M3DS','3DG','3DGS','SCF'", "3DG", "TRAY_RATE_3D", soptions)
                total += HandlePeriodicalPartELineItem(db, report, postageTables, "'CRD','CR5','CR5S','M5D','M5DS','5DG','5DGS','CR3'", "5DG", "TRAY_RATE_5D", soptions)
                If total <> 0 Then
                    report.InsertValue(db, "TRAY_PART_E_TOTAL", CStr(total), True)
                End If
            End If
            ' This runs for both branches, so for sacks the same total is written to both
            ' SACK_PART_E_TOTAL and SACKTRAY_PART_E_TOTAL.
            If total <> 0 Then
                report.InsertValue(db, "SECTION_PART_E2", "X", False)
                report.InsertValue(db, "SACKTRAY_PART_E_TOTAL", CStr(total), True)
                report.InsertValue(db, "PRODUCT_AND_VERSION_7", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)
            End If
            ' Assigned only after every line item and insert has succeeded.
            partEtotal = total
        Catch ex As Exception
            Return LE("Failed in Periodical Part E")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the sum of rounded postage over all entry-code groups for the given levels. Errors
    ''' are reported through GenericException and then rethrown wrapped, so the Part E caller's
    ''' Catch turns them into its return message.
    ''' </summary>
    Private Function HandlePeriodicalPartELineItem(ByRef db As DBOLE, ByRef report As BackGroundReport, ByRef postageTables As PerPostageTables, sortContainerLevel As String, priceContainerLevel As String, fieldNameStart As String, ByRef soptions As USSortOptions) As Double
        Const rn As String = "HandlePeriodicalPartELineItem"
        Dim qtrays As Integer
        Dim currentTrayLevel, SQL, postageBreakout As String
        Dim trayRate, total As Double
        total = 0
        Try
            ' The entry code is taken from the tray, or from its pallet when the tray's code is
            ' null; the LEFT JOIN keeps trays that have no pallet row. Trays numbered 0 are
            ' excluded, as are carrier-route or 5-digit trays with a zone 'IC' addlist row whose
            ' listOrder is set. sortContainerLevel is concatenated as-is, so it must already be a
            ' quoted, comma-separated list.
            SQL = "SELECT Count(*) AS [TotalTrays], IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as [entryCode] FROM [TRAY] LEFT JOIN [Pallet] ON [TRAY].[Pallet_ID] = [Pallet].[Pallet_ID] WHERE (([TRAY].[id] Not In (SELECT [TRAY].[id] FROM [addlist], [TRAY] WHERE (([TRAY].[TRAY_LEVEL] = 'CRD' or [TRAY].[TRAY_LEVEL] = 'CR5' or [TRAY].[TRAY_LEVEL] = 'CR5S' or [TRAY].[TRAY_LEVEL]='5DG' or [TRAY].[TRAY_LEVEL]='5DGS') AND [addlist].[zone]='IC') AND [addlist].[pallet] = [TRAY].[pallet_id] And [addlist].[tray_num] = [TRAY].[tray_num] And Not [listOrder] Is null GROUP BY [TRAY].[id]) ) And ([TRAY].[TRAY_LEVEL] In (" & sortContainerLevel & ")) And ([TRAY].[TRAY_NUM]<>0)) GROUP BY IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode])"

            Using Cmd As New OleDbCommand(SQL, db.connection)
                Using Rst As OleDbDataReader = Cmd.ExecuteReader()
                    While Rst.Read()
                        qtrays = Fvi(Rst, "TotalTrays")
                        ' "NONE" from EntryCodeToLevel means there is no destination entry, and it
                        ' is handled as DMU below.
                        currentTrayLevel = EntryCodeToLevel(Fvs(Rst, "entryCode"))
                        If qtrays > 0 Then
                            postageBreakout = "_DEST"
                            trayRate = GetPeriodicalSackTrayRates(postageTables, soptions, priceContainerLevel, currentTrayLevel, soptions.MailingDate)
                            ' A zero destination rate falls back to the "NONE" rate, and the field
                            ' names switch to _ORIGIN. For example, DSCF trays with no DSCF price
                            ' are charged the NONE rate and reported under ..._ORIGIN_SCF_....
                            If trayRate = 0 AndAlso currentTrayLevel <> "NONE" Then
                                postageBreakout = "_ORIGIN"
                                trayRate = GetPeriodicalSackTrayRates(postageTables, soptions, priceContainerLevel, "NONE", soptions.MailingDate)
                            End If
                            ' For example, 12 trays at 0.25 gives 3.0 before SciRound. The total
                            ' adds each group's rounded value, not a rounded grand sum.
                            Dim pstgTmp As Double = CDbl(qtrays * trayRate)
                            Dim pstg As Double = SciRound(pstgTmp, 4)
                            total += pstg
                            ' Update postage per part in the report
                            If currentTrayLevel <> "NONE" Then
                                ' DDU fields carry no _DEST/_ORIGIN breakout. Levels that fall to
                                ' Case Else still count toward the total but write no fields.
                                Select Case currentTrayLevel
                                    Case "DNDC"
                                        report.InsertValue(db, fieldNameStart & postageBreakout & "_NDC_TRAYS", CStr(qtrays), False)
                                        report.InsertValue(db, fieldNameStart & postageBreakout & "_NDC_POSTAGE", CStr(pstg), False)
                                    Case "DSCF"
                                        report.InsertValue(db, fieldNameStart & postageBreakout & "_SCF_TRAYS", CStr(qtrays), False)
                                        report.InsertValue(db, fieldNameStart & postageBreakout & "_SCF_POSTAGE", CStr(pstg), False)
                                    Case "DADC"
                                        report.InsertValue(db, fieldNameStart & postageBreakout & "_ADC_TRAYS", CStr(qtrays), False)
                                        report.InsertValue(db, fieldNameStart & postageBreakout & "_ADC_POSTAGE", CStr(pstg), False)
                                    Case "DDU"
                                        report.InsertValue(db, fieldNameStart & "_DDU_TRAYS", CStr(qtrays), False)
                                        report.InsertValue(db, fieldNameStart & "_DDU_POSTAGE", CStr(pstg), False)
                                    Case Else
                                End Select
                            Else
                                ' With no destination entry the charge is reported under the DMU
                                ' fields, and postageBreakout is not used.
                                report.InsertValue(db, fieldNameStart & "_DMU_TRAYS", CStr(qtrays), False)
                                report.InsertValue(db, fieldNameStart & "_DMU_POSTAGE", CStr(pstg), False)
                            End If
                        End If
                    End While
                End Using
            End Using
            ' A query that returns no rows, or only zero counts, yields 0.
            Return total
        Catch ex As Exception
            ' The Throw after logging makes the calling statement function stop its remaining line
            ' items.
            GenericException(ex, "IADD:2316", Lt("An error occurred reporting tray/sack pricing for periodical mail"), Lt("Pricing Failure"))

            Throw New Exception(LE("Failed in Periodical part E line item"), ex)

        End Try
    End Function

    ''' <summary>
    ''' Always marks SECTION_PART_F. It then prices periodicalPieceCount, which must be set before
    ''' this call, at the ride-along rate when PubRideAlong is 1 and at the repositionable rate
    ''' otherwise. For example, 1000 copies at 0.02 gives 20.
    ''' </summary>
    Private Function PeriodicalClassPostageStatementTablePartF(ByRef partFtotal As Double, ByRef postageTables As PerPostageTables, ByRef db As DBOLE, ByRef soptions As USSortOptions,
                                                               ByRef report As BackGroundReport) As String
        Const rn As String = "periodicalClassPostageStatementTablePartF"
        Dim piecePostageBreakout As String
        Dim trayRate, partELaborTotal As Double

        Try
            report.InsertValue(db, "SECTION_PART_F", "X", False)
            If soptions.PubRideAlong = 1 Then
                report.InsertValue(db, "RIDE-ALONG_COPIES", CStr(periodicalPieceCount), True)
                piecePostageBreakout = "RIDE-ALONG"
                trayRate = GetPeriodicalPiecePostage(postageTables, "NONE", False, "NONE", piecePostageBreakout, soptions)
                ' The per-piece rate times the copy count gives the only charge in Part F,
                ' whichever branch runs.
                partELaborTotal = trayRate * periodicalPieceCount
                report.InsertValue(db, "RIDE-ALONG_RATE", CStr(trayRate), False)
                report.InsertValue(db, "RIDE-ALONG_POSTAGE", CStr(SciRound(partELaborTotal, 4)), True)
            Else
                report.InsertValue(db, "REPOSITIONABLE_COPIES", CStr(periodicalPieceCount), True)
                piecePostageBreakout = "REPOSITIONABLE"
                trayRate = GetPeriodicalPiecePostage(postageTables, "NONE", False, "NONE", piecePostageBreakout, soptions)
                partELaborTotal = trayRate * periodicalPieceCount
                report.InsertValue(db, "REPOSITIONABLE_RATE", CStr(trayRate), False)
                report.InsertValue(db, "REPOSITIONABLE_POSTAGE", CStr(SciRound(partELaborTotal, 4)), True)

            End If

            ' PART_F_TOTAL repeats the single branch's postage, rounded through SciRound in the
            ' same way.
            report.InsertValue(db, "PART_F_TOTAL", CStr(SciRound(partELaborTotal, 4)), True)
            report.InsertValue(db, "PRODUCT_AND_VERSION_8", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber <> "", " CR# " & soptions.CustomerReferenceNumber, ""), False)

            ' partFtotal receives the unrounded product, while the report fields show the value
            ' passed through SciRound.
            partFtotal = partELaborTotal
        Catch ex As Exception
            Return LE("Failed in periodical part F")
        End Try


        Return String.Empty
    End Function

    ''' <summary>
    ''' The weight argument is replaced by a fixed band value before the lookup. ECR or AUTOMATION
    ''' letters always use 3.5. Other letters and flats use 4.1 above 4 and 4 otherwise, and all
    ''' other piece types use 3.4 above 3.3 and 3.3 otherwise. For example, a 2.7 flat matches
    ''' Weight 4 and a 5.0 parcel matches 3.4.
    ''' </summary>
    Public Function GetStandardPiecePriceNew(ByRef marketingTable As DataTable, auto_Presort As String, level As String, pieceType As String, MACHINABLE As String, _
                                             Profit_nonProfit As String, ByVal mailingDate As DateTime, ByVal inWeight As Double, ByVal entryPoint As String) As Double
        If (auto_Presort = "ECR" Or auto_Presort = "AUTOMATION") And pieceType = "LETTER" Then
            inWeight = 3.5
        Else
            If pieceType = "LETTER" Or pieceType = "FLAT" Then
                If inWeight > 4 Then
                    inWeight = 4.1
                Else
                    inWeight = 4
                End If
            Else
                If inWeight > 3.3 Then
                    inWeight = 3.4
                Else
                    inWeight = 3.3
                End If
            End If
        End If
        Try
            ' Every attribute must match exactly, and the mailing date must fall within validFrom
            ' and validTo, compared as yyyy-MM-dd text. Arguments are pasted into the filter, so a
            ' single quote in any of them breaks the expression and lands in the Catch.
            Dim mRows() As DataRow = marketingTable.Select("Auto_PreSort='" & auto_Presort _
                                                    & "' AND " & " Sort_Level='" & level _
                                                    & "' AND " & " PieceType='" & pieceType _
                                                    & "' AND " & " PieceDimension='" & MACHINABLE _
                                                    & "' AND " & " Profit_or_NonProfit='" & Profit_nonProfit _
                                                     & "' AND " & " Weight = " & DecToSql(CDec(inWeight)) _
                                                     & " AND " & " EntryDiscount = '" & entryPoint _
                                                     & "' AND " & " validFrom <='" & mailingDate.ToString("yyyy-MM-dd") _
                                                     & "' AND " & " validTo >='" & mailingDate.ToString("yyyy-MM-dd") _
                                                    & "' AND " & " PerPiecePerPound='PER_PIECE'")
            ' Only the first matching row's Price is used. When nothing matches the result is 0,
            ' which callers cannot tell apart from a zero price.
            If mRows.Length > 0 Then
                Return mRows(0).Item("Price")
            End If
            Return 0

        Catch ex As Exception
            Throw New Exception(LE("Failed in standard piece price new"), ex)
        End Try

    End Function
    ''' <summary>
    ''' Uses the same weight banding and filter as the piece lookup, but selects PER_POUND rows, and
    ''' the banding runs inside the Try.
    ''' </summary>
    Public Function GetStandardPoundPriceNew(ByRef marketingTable As DataTable, auto_Presort As String, level As String, pieceType As String, MACHINABLE As String, _
                                             Profit_nonProfit As String, ByVal mailingDate As DateTime, ByVal inWeight As Double, ByVal entryPoint As String) As Double
        Try
            If (auto_Presort = "ECR" Or auto_Presort = "AUTOMATION") And pieceType = "LETTER" Then
                inWeight = 3.5
            Else
                If pieceType = "LETTER" Or pieceType = "FLAT" Then
                    If inWeight > 4 Then
                        inWeight = 4.1
                    Else
                        inWeight = 4
                    End If
                Else
                    If inWeight > 3.3 Then
                        inWeight = 3.4
                    Else
                        inWeight = 3.3
                    End If
                End If
            End If
            Dim mRows() As DataRow = marketingTable.Select("Auto_PreSort='" & auto_Presort _
                                                    & "' AND " & " Sort_Level='" & level _
                                                    & "' AND " & " PieceType='" & pieceType _
                                                    & "' AND " & " PieceDimension='" & MACHINABLE _
                                                    & "' AND " & " Profit_or_NonProfit='" & Profit_nonProfit _
                                                    & "' AND " & " Weight =" & DecToSql(CDec(inWeight)) _
                                                    & " AND " & " EntryDiscount='" & entryPoint _
                                                    & "' AND " & " PerPiecePerPound='PER_POUND'" _
                                                     & " AND " & " validFrom <='" & mailingDate.ToString("yyyy-MM-dd") _
                                                     & "' AND " & " validTo >='" & mailingDate.ToString("yyyy-MM-dd") _
                                                    & "'")

            ' As with the piece price, the first match wins and a missing row gives 0.
            If mRows.Length > 0 Then
                Return mRows(0).Item("Price")
            End If
            Return 0
        Catch ex As Exception
            Throw New Exception(LE("Failed in standard pound price new"), ex)
        End Try
    End Function

End Module
