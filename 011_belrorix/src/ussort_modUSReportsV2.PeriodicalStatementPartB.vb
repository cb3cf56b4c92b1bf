' Computes the pound-based part of a periodical postage statement, separating advertising weight
' from non-advertising weight and writing each figure into the background report under fixed keys.
' Two grouped queries run over addlist, joined to Pallet and TRAY. The first pass groups by zone,
' entry code and optionally a subscriber value. It prices the advertising pounds and fills
' per-level accumulators for DDU, DSCF, DADC and everything else. The second pass groups by entry
' code only, then shares out each level's non-advertising pounds by copy count, so it must run
' after the first pass has filled those accumulators. The Part B totals go back to the caller
' through the ByRef parameters.
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports System.Math
Imports belrorix.modSTDRecordSetUtils
Imports belrorix.modStandardUtils
Imports belrorix.modUSUtility
Imports belrorix.modInternationalization
Imports belrorix.modDbRoutines
Imports belrorix.modRecordSetUtils
Imports belrorix.modDateUtils

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Returns an empty string on success and the Lt text on any exception. PartBTotal is set to
    ''' advertising plus non-advertising postage, and nonAdvertisingTotal to the non-advertising
    ''' postage. Both outputs are assigned only after both passes finish, so a failure leaves them
    ''' as the caller passed them.
    ''' </summary>
    Private Function PeriodicalClassPostageStatementTablePartB(ByRef PartBTotal As Double, _
                                                               ByRef postageTables As PerPostageTables, ByRef db As DBOLE, _
                                                               ByRef soptions As USSortOptions, ByRef report As BackGroundReport, _
                                                               ByRef nonAdvertisingTotal As Double) As String

        Dim sqlstr As String
        Dim total_copies As Integer
        ' Holds the running count of copies across every first-pass group; it is reported as the
        ' subtotal copy count.
        Dim sum_copies As Integer = 0

        Dim postage As Double
        Dim at_rate As Double
        ' Holds the level key used for pricing and bucketing. It is DDU, DSCF or DADC when the
        ' entry code maps to a level. Otherwise the first pass uses the zone text and the second
        ' pass uses "1".
        Dim pref As String = ""

        Dim pounds As Double
        Dim adv_pounds As Double

        Dim total_pounds As Double = 0
        Dim total_postage As Double = 0
        Dim total_adv_pounds As Double = 0
        Dim subtotal_postage As Double = 0

        ' Per-level accumulators filled in the first pass: nonpaid holds all pounds of the level
        ' and paid holds its advertising pounds. In the second pass, nonpaid minus paid gives the
        ' non-advertising pounds. The dsch pair collects the DSCF level, and the other pair
        ' collects every key that is not DDU, DSCF or DADC.
        Dim ddu_nonpaid_pounds As Double = 0
        Dim ddu_paid_pounds As Double = 0
        Dim dsch_nonpaid_pounds As Double = 0
        Dim dsch_paid_pounds As Double = 0
        Dim dadc_nonpaid_pounds As Double = 0
        Dim dadc_paid_pounds As Double = 0
        Dim other_nonpaid_pounds As Double = 0
        Dim other_paid_pounds As Double = 0

        ' Copy counts per level, used as divisors when the second pass splits a level's pounds
        ' among its groups.
        Dim ddu_copies As Integer = 0
        Dim dsch_copies As Integer = 0
        Dim dadc_copies As Integer = 0
        Dim other_copies As Integer = 0

        Dim entry_level_code As String

        ' Get the ad distribution number.
        Dim ad_pound_distribution As Double

        ' Advertising weight is ignored when the percentage is 10 or less and the publication is
        ' not marked with Le("PROFIT"). For example, 8 percent with the other setting gives 0, so
        ' every pound is priced as non-advertising, while 8 percent with the PROFIT setting keeps
        ' 8.
        If soptions.PercentAdvertising <= 10 And soptions.Profit_nonProfit <> Le("PROFIT") Then
            ad_pound_distribution = 0.0#
        Else
            ad_pound_distribution = soptions.PercentAdvertising
        End If

        ' Records which query shape was built, so "subs" is read only when that column is actually
        ' in the result set.
        Dim hasSubscriberCol As Boolean

        Try

            ' Subscriber grouping needs all three conditions: a field name, that field present in
            ' addlist, and at least one non-blank Yes or No value. The same test is repeated
            ' before the second query, so both passes choose the same shape.
            If Not String.IsNullOrWhiteSpace(soptions.SubscriberField) _
                AndAlso db.DoesFieldExist("addlist", soptions.SubscriberField) _
                AndAlso (Not String.IsNullOrWhiteSpace(soptions.SubscriberNo) OrElse Not String.IsNullOrWhiteSpace(soptions.SubscriberYes)) Then

                ' Counts addressed rows per merged zone, entry code and subscriber value, skipping
                ' rows with no ListOrder and zone IC. Zones 1 and 2 are merged into "12". The
                ' entry code comes from the matching tray, or from the pallet when the tray code
                ' is null or no tray row joins. The subscriber field name is placed inside
                ' brackets in the SQL text.
                sqlstr = "SELECT IIF([a].[Zone]='1' Or [a].[zone]='2','12',[a].[Zone]) AS [zonec], " _
                    & "[a].[" & soptions.SubscriberField & "] as subs, Count(*) AS cnt, " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as [entryCode] " _
                    & "FROM ([addlist] AS [a] LEFT JOIN [Pallet] ON [a].[PALLET] = [Pallet].[Pallet_ID]) " _
                    & "LEFT JOIN [TRAY] ON ([a].[TRAY_NUM] = [TRAY].[TRAY_NUM]) AND ([a].[PALLET] = [TRAY].[Pallet_ID]) " _
                    & "WHERE ((([a].[ListOrder]) Is Not Null) AND (([a].[Zone])<>'IC')) " _
                    & "GROUP BY IIF([a].[Zone]='1' Or [a].[zone]='2','12',[a].[Zone]), " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]), " _
                    & "[a].[" & soptions.SubscriberField & "]"
                hasSubscriberCol = True
            Else
                ' Same grouping and filters as the subscriber query, but without the subscriber
                ' column.
                sqlstr = "SELECT IIF([a].[Zone]='1' Or [a].[zone]='2','12',[a].[Zone]) AS [zonec], " _
                    & "Count(*) AS cnt, " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as [entryCode] " _
                    & "FROM ([addlist] AS [a] LEFT JOIN [Pallet] ON [a].[PALLET] = [Pallet].[Pallet_ID]) " _
                    & "LEFT JOIN [TRAY] ON ([a].[TRAY_NUM] = [TRAY].[TRAY_NUM]) AND ([a].[PALLET] = [TRAY].[Pallet_ID]) " _
                    & "WHERE ((([a].[ListOrder]) Is Not Null) AND (([a].[Zone])<>'IC')) " _
                    & "GROUP BY IIF([a].[Zone]='1' Or [a].[zone]='2','12',[a].[Zone]), " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode])"
                hasSubscriberCol = False
            End If

            Using cmd As New OleDbCommand(sqlstr, db.connection)
                Using reader As OleDbDataReader = cmd.ExecuteReader
                    ' Get Zone totals here!
                    While reader.Read()

                        ' A result of "NONE" means the entry code gives no level, so the group
                        ' falls back to its zone.
                        entry_level_code = EntryCodeToLevel(FVS(reader, "entryCode"))

                        If (entry_level_code <> "NONE") Then
                            pref = entry_level_code
                        Else
                            ' Zone keys such as "12" never equal DDU, DSCF or DADC, so these
                            ' groups always land in the final Else bucket.
                            pref = FVS(reader, "zonec")
                        End If

                        total_copies = FVI(reader, "cnt")
                        sum_copies += total_copies
                        ' Weight per copy is the piece weight plus the PubRA weight, converted by
                        ' OunceToPound to six decimals, multiplied by the copies and rounded to
                        ' whole pounds. For example, if each copy converts to 0.25, then 100
                        ' copies give 25 pounds, and at 40 percent advertising, 10 advertising
                        ' pounds.
                        pounds = SciRound(total_copies * OunceToPound(soptions.PieceWeight + soptions.PubRAWeight, 6), 0)
                        adv_pounds = SciRound(pounds * (ad_pound_distribution / 100.0#), 0)

                        ' Floors both values at one pound. Any positive advertising share charges
                        ' at least 1 advertising pound, and any group with copies weighs at least
                        ' 1 pound. The advertising floor is applied first, so a group that rounded
                        ' to 0 pounds ends with 1 pound that is all advertising.
                        If ad_pound_distribution > 0 And adv_pounds = 0 Then adv_pounds = 1
                        If (pounds = 0 And total_copies > 0) Then pounds = 1

                        total_pounds += pounds
                        total_adv_pounds += adv_pounds

                        ' Only advertising pounds are priced here. This pass passes True to
                        ' GetPoundPrice and the second pass passes False, with the same level key
                        ' rules.
                        at_rate = GetPoundPrice(postageTables, pref, soptions, True)
                        postage = adv_pounds * at_rate
                        ' Each group's postage is rounded to four decimals before it is added, so
                        ' the subtotal is a sum of rounded amounts.
                        postage = SciRound(postage, 4)
                        total_postage += postage


                        ' Collect values after we get the total rates and adjusted weight.
                        If pref = "DDU" Then
                            ' The group adds its pounds, advertising pounds and copies to the DDU
                            ' bucket; these sums drive the DDU share in the second pass.
                            ddu_nonpaid_pounds += pounds
                            ddu_paid_pounds += adv_pounds
                            ddu_copies += total_copies

                            ' Copies whose subscriber value equals SubscriberYes, or equals
                            ' neither configured value, are written as subscriber copies; only a
                            ' SubscriberNo match goes to NON_SUB_OVER. Without the subscriber
                            ' column, every copy counts as a subscriber copy and NON_SUB_OVER gets
                            ' 0.
                            If hasSubscriberCol Then
                                If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                    report.InsertValue(db, "AD_POUND_RATE_DDU_SUB_COPIES", CStr(total_copies), True)
                                ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                    report.InsertValue(db, "AD_POUND_RATE_DDU_NON_SUB_OVER", CStr(total_copies), True)
                                Else
                                    report.InsertValue(db, "AD_POUND_RATE_DDU_SUB_COPIES", CStr(total_copies), True)
                                End If
                            Else
                                report.InsertValue(db, "AD_POUND_RATE_DDU_SUB_COPIES", CStr(total_copies), True)
                                report.InsertValue(db, "AD_POUND_RATE_DDU_NON_SUB_OVER", 0, True)
                            End If

                            report.InsertValue(db, "AD_POUND_RATE_DDU_TOTAL_COPIES", CStr(total_copies), True)
                            ' CStr and Format follow the current culture, so any comma is replaced
                            ' with a dot to keep a dot decimal separator in the stored text.
                            report.InsertValue(db, "AD_POUND_RATE_DDU_TOTAL_POUNDS", Replace(CStr(pounds), ",", "."), True)
                            report.InsertValue(db, "AD_POUND_RATE_DDU_AD_POUNDS", Replace(CStr(adv_pounds), ",", "."), True)
                            ' Four fixed decimals, the same pattern the other levels produce with
                            ' Format.
                            report.InsertValue(db, "AD_POUND_RATE_DDU_POSTAGE", Replace(postage.ToString("#0.0000"), ",", "."), True)

                        ElseIf (pref = "DSCF") Then
                            ' DSCF bucket; same accumulation and subscriber split as DDU, written
                            ' under DSCF keys.
                            dsch_nonpaid_pounds += pounds
                            dsch_paid_pounds += adv_pounds
                            dsch_copies += total_copies

                            If hasSubscriberCol Then
                                If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                    report.InsertValue(db, "AD_POUND_RATE_DSCF_SUB_COPIES", CStr(total_copies), True)
                                ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                    report.InsertValue(db, "AD_POUND_RATE_DSCF_NON_SUB_OVER", CStr(total_copies), True)
                                Else
                                    report.InsertValue(db, "AD_POUND_RATE_DSCF_SUB_COPIES", CStr(total_copies), True)
                                End If
                            Else
                                report.InsertValue(db, "AD_POUND_RATE_DSCF_SUB_COPIES", CStr(total_copies), True)
                                report.InsertValue(db, "AD_POUND_RATE_DSCF_NON_SUB_OVER", 0, True)
                            End If

                            report.InsertValue(db, "AD_POUND_RATE_DSCF_TOTAL_COPIES", CStr(total_copies), True)
                            report.InsertValue(db, "AD_POUND_RATE_DSCF_TOTAL_POUNDS", Replace(CStr(pounds), ",", "."), True)
                            report.InsertValue(db, "AD_POUND_RATE_DSCF_AD_POUNDS", Replace(CStr(adv_pounds), ",", "."), True)
                            report.InsertValue(db, "AD_POUND_RATE_DSCF_POSTAGE", Replace(Format(postage, "#0.0000"), ",", "."), True)

                        ElseIf (pref = "DADC") Then

                            ' DADC bucket; same accumulation and subscriber split as DDU, written
                            ' under DADC keys.
                            dadc_nonpaid_pounds += pounds
                            dadc_paid_pounds += adv_pounds
                            dadc_copies += total_copies

                            If hasSubscriberCol Then
                                If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                    report.InsertValue(db, "AD_POUND_RATE_DADC_SUB_COPIES", CStr(total_copies), True)
                                ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                    report.InsertValue(db, "AD_POUND_RATE_DADC_NON_SUB_OVER", CStr(total_copies), True)
                                Else
                                    report.InsertValue(db, "AD_POUND_RATE_DADC_SUB_COPIES", CStr(total_copies), True)
                                End If
                            Else
                                report.InsertValue(db, "AD_POUND_RATE_DADC_SUB_COPIES", CStr(total_copies), True)
                                report.InsertValue(db, "AD_POUND_RATE_DADC_NON_SUB_OVER", 0, True)
                            End If

                            report.InsertValue(db, "AD_POUND_RATE_DADC_TOTAL_COPIES", CStr(total_copies), True)
                            report.InsertValue(db, "AD_POUND_RATE_DADC_TOTAL_POUNDS", Replace(CStr(pounds), ",", "."), True)
                            report.InsertValue(db, "AD_POUND_RATE_DADC_AD_POUNDS", Replace(CStr(adv_pounds), ",", "."), True)
                            report.InsertValue(db, "AD_POUND_RATE_DADC_POSTAGE", Replace(Format(postage, "#0.0000"), ",", "."), True)

                        Else
                            ' Collects every other key, including all zone fallbacks, and reports
                            ' them under the 1_2 keys.
                            other_nonpaid_pounds += pounds
                            other_paid_pounds += adv_pounds
                            other_copies += total_copies

                            If hasSubscriberCol Then
                                If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                    report.InsertValue(db, "AD_POUND_RATE_1_2_SUB_COPIES", CStr(total_copies), True)
                                ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                    report.InsertValue(db, "AD_POUND_RATE_1_2_NON_SUB_OVER", CStr(total_copies), True)
                                Else
                                    report.InsertValue(db, "AD_POUND_RATE_1_2_SUB_COPIES", CStr(total_copies), True)
                                End If
                            Else
                                report.InsertValue(db, "AD_POUND_RATE_1_2_SUB_COPIES", CStr(total_copies), True)
                                report.InsertValue(db, "AD_POUND_RATE_1_2_NON_SUB_OVER", 0, True)
                            End If

                            report.InsertValue(db, "AD_POUND_RATE_1_2_TOTAL_COPIES", CStr(total_copies), True)
                            report.InsertValue(db, "AD_POUND_RATE_1_2_TOTAL_POUNDS", Replace(CStr(pounds), ",", "."), True)
                            report.InsertValue(db, "AD_POUND_RATE_1_2_AD_POUNDS", Replace(CStr(adv_pounds), ",", "."), True)
                            report.InsertValue(db, "AD_POUND_RATE_1_2_POSTAGE", Replace(Format(postage, "#0.0000"), ",", "."), True)

                        End If
                    End While
                End Using
            End Using

            ' First-pass subtotals, passed with False where the per-group values above are passed
            ' with True. The pound totals are sums of whole pounds, so the four-decimal rounding
            ' leaves them unchanged.
            report.InsertValue(db, "AD_POUND_RATE_SUBTOTAL_TOTAL_COPIES", CStr(sum_copies), False)
            report.InsertValue(db, "AD_POUND_RATE_SUBTOTAL_TOTAL_POUNDS", SciRound(total_pounds, 4), False)
            report.InsertValue(db, "AD_POUND_RATE_SUBTOTAL_AD_POUNDS", SciRound(total_adv_pounds, 4), False)
            report.InsertValue(db, "AD_POUND_RATE_SUBTOTAL_POSTAGE", Replace(CStr(total_postage), ",", "."), False)

            ' The second query drops the zone, so all zones that share an entry code and
            ' subscriber value fall into one group. Its joins and filters match the first query,
            ' so each level met here was also counted there.
            If Not String.IsNullOrWhiteSpace(soptions.SubscriberField) _
                AndAlso db.DoesFieldExist("addlist", soptions.SubscriberField) _
                AndAlso (Not String.IsNullOrWhiteSpace(soptions.SubscriberNo) OrElse Not String.IsNullOrWhiteSpace(soptions.SubscriberYes)) Then

                ' Counts copies per entry code and subscriber value with the same joins and
                ' filters as the first pass.
                sqlstr = "SELECT [a].[" & soptions.SubscriberField & "] as subs, " _
                    & "Count(*) AS cnt, " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as [entryCode] " _
                    & "FROM ([addlist] AS [a] LEFT JOIN [Pallet] ON [a].[PALLET] = [Pallet].[Pallet_ID]) " _
                    & "LEFT JOIN [TRAY] ON ([a].[TRAY_NUM] = [TRAY].[TRAY_NUM]) AND ([a].[PALLET] = [TRAY].[Pallet_ID]) " _
                    & "WHERE (([a].[ListOrder] Is Not Null) AND ([a].[Zone]<>'IC')) " _
                    & "GROUP BY IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]), " _
                    & "[a].[" & soptions.SubscriberField & "]"
                hasSubscriberCol = True
            Else
                ' Counts copies per entry code only, for the case without subscriber grouping.
                sqlstr = "SELECT Count(*) AS cnt, " _
                    & "IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode]) as [entryCode] " _
                    & "FROM ([addlist] AS [a] LEFT JOIN [Pallet] ON [a].[PALLET] = [Pallet].[Pallet_ID]) " _
                    & "LEFT JOIN [TRAY] ON ([a].[TRAY_NUM] = [TRAY].[TRAY_NUM]) AND ([a].[PALLET] = [TRAY].[Pallet_ID]) " _
                    & "WHERE (([a].[ListOrder] Is Not Null) AND ([a].[Zone]<>'IC')) " _
                    & "GROUP BY IIF(isnull([TRAY].[DEntryCode]), [Pallet].[DEntryCode], [TRAY].[DEntryCode])"
                hasSubscriberCol = False
            End If

            Using cmd As New OleDbCommand(sqlstr, db.connection)
                Using reader As OleDbDataReader = cmd.ExecuteReader()
                    ' Get paid and nonpaid totals here!
                    While reader.Read()

                        entry_level_code = EntryCodeToLevel(FVS(reader, "entryCode"))

                        If (entry_level_code <> "NONE") Then
                            pref = entry_level_code
                        Else
                            ' Groups without a level use key "1". That key falls into the other
                            ' bucket, which in the first pass collected every zone-based group.
                            pref = "1"
                        End If
                        total_copies = FVI(reader, "cnt")

                        ' Prices the non-advertising pounds, with False as the last GetPoundPrice
                        ' argument.
                        at_rate = GetPoundPrice(postageTables, pref, soptions, False)

                        ' Do non-ad part - paid and unpaid - postage.
                        If pref = "DDU" Then
                            ' A group's non-advertising postage is its level's non-advertising
                            ' pounds times the group's share of the level's copies, times the
                            ' rate. For example, DDU with 25 pounds, 10 of them advertising,
                            ' leaves 15 pounds; a group holding 60 of 100 DDU copies takes 9
                            ' pounds times the rate.
                            postage = SciRound((ddu_nonpaid_pounds - ddu_paid_pounds) * total_copies / ddu_copies * at_rate, 4)
                        ElseIf (pref = "DSCF") Then
                            postage = SciRound((dsch_nonpaid_pounds - dsch_paid_pounds) * total_copies / dsch_copies * at_rate, 4)
                        ElseIf (pref = "DADC") Then
                            postage = SciRound((dadc_nonpaid_pounds - dadc_paid_pounds) * total_copies / dadc_copies * at_rate, 4)
                        Else
                            postage = SciRound((other_nonpaid_pounds - other_paid_pounds) * total_copies / other_copies * at_rate, 4)
                        End If

                        ' Adds up the non-advertising postage from every group.
                        subtotal_postage += postage

                        ' Two report layouts. With a positive advertising share, the
                        ' non-advertising pounds and postage are written per level. With no
                        ' advertising share, the ALT keys are written with the subscriber split.
                        ' Groups whose postage is zero write nothing in either layout.
                        If ad_pound_distribution > 0 And postage > 0 Then

                            If pref = "DDU" Then
                                ' The pounds written here are the whole level's non-advertising
                                ' pounds, not the group's share, and they are passed with False;
                                ' the postage is passed with True.
                                report.InsertValue(db, "NON_AD_POUND_RATE_DDU_NONAD_POUNDS", SciRound(ddu_nonpaid_pounds - ddu_paid_pounds, 4), False)
                                report.InsertValue(db, "NON_AD_POUND_RATE_DDU_POSTAGE", SciRound(postage, 4), True)

                            ElseIf (pref = "DSCF") Then
                                report.InsertValue(db, "NON_AD_POUND_RATE_DSCF_NONAD_POUNDS", SciRound(dsch_nonpaid_pounds - dsch_paid_pounds, 4), False)
                                report.InsertValue(db, "NON_AD_POUND_RATE_DSCF_POSTAGE", SciRound(postage, 4), True)

                            ElseIf (pref = "DADC") Then
                                report.InsertValue(db, "NON_AD_POUND_RATE_DADC_NONAD_POUNDS", SciRound(dadc_nonpaid_pounds - dadc_paid_pounds, 4), False)
                                report.InsertValue(db, "NON_AD_POUND_RATE_DADC_POSTAGE", SciRound(postage, 4), True)

                            Else
                                report.InsertValue(db, "NON_AD_POUND_RATE_OTHER_NONAD_POUNDS", SciRound(other_nonpaid_pounds - other_paid_pounds, 4), False)
                                report.InsertValue(db, "NON_AD_POUND_RATE_OTHER_POSTAGE", SciRound(postage, 4), True)
                            End If

                        ElseIf postage > 0 Then
                            ' This branch is reached only when the advertising share is 0, so
                            ' advertising pounds were 0 and each level's nonpaid pounds equal its
                            ' full weight.
                            If pref = "DDU" Then
                                ' The subscriber split follows the first pass: a SubscriberNo
                                ' match goes to NON_SUB_OVER, and everything else goes to
                                ' SUB_COPIES.
                                If hasSubscriberCol Then
                                    If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_SUB_COPIES", CStr(total_copies), True)
                                    ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_NON_SUB_OVER", CStr(total_copies), True)
                                    Else
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_SUB_COPIES", CStr(total_copies), True)
                                    End If
                                Else
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_SUB_COPIES", CStr(total_copies), True)
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_NON_SUB_OVER", 0, True)
                                End If

                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_TOTAL_COPIES", CStr(total_copies), True)
                                ' The reported pounds are the group's share of the level weight:
                                ' for example, 30 DDU pounds with 60 of 100 copies gives 18.
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_TOTAL_POUNDS", SciRound(ddu_nonpaid_pounds * total_copies / ddu_copies, 4), True)
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DDU_POSTAGE", SciRound(postage, 4), True)

                            ElseIf (pref = "DSCF") Then
                                If hasSubscriberCol Then
                                    If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_SUB_COPIES", CStr(total_copies), True)
                                    ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_NON_SUB_OVER", CStr(total_copies), True)
                                    Else
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_SUB_COPIES", CStr(total_copies), True)
                                    End If
                                Else
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_SUB_COPIES", CStr(total_copies), True)
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_NON_SUB_OVER", 0, True)
                                End If

                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_TOTAL_COPIES", CStr(total_copies), True)
                                ' DSCF share of the level weight, computed the same way as DDU.
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_TOTAL_POUNDS", SciRound(dsch_nonpaid_pounds * total_copies / dsch_copies, 4), True)
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DSCF_POSTAGE", SciRound(postage, 4), True)

                            ElseIf (pref = "DADC") Then

                                If hasSubscriberCol Then
                                    If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_SUB_COPIES", CStr(total_copies), True)
                                    ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_NON_SUB_OVER", CStr(total_copies), True)
                                    Else
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_SUB_COPIES", CStr(total_copies), True)
                                    End If
                                Else
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_SUB_COPIES", CStr(total_copies), True)
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_NON_SUB_OVER", 0, True)
                                End If

                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_TOTAL_COPIES", CStr(total_copies), True)
                                ' DADC share of the level weight, computed the same way as DDU.
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_TOTAL_POUNDS", SciRound(dadc_nonpaid_pounds * total_copies / dadc_copies, 4), True)
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_DADC_POSTAGE", SciRound(postage, 4), True)

                            Else
                                If hasSubscriberCol Then
                                    If (FVS(reader, "subs") = soptions.SubscriberYes) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_SUB_COPIES", CStr(total_copies), True)
                                    ElseIf (FVS(reader, "subs") = soptions.SubscriberNo) Then
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_NON_SUB_OVER", CStr(total_copies), True)
                                    Else
                                        report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_SUB_COPIES", CStr(total_copies), True)
                                    End If
                                Else
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_SUB_COPIES", CStr(total_copies), True)
                                    report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_NON_SUB_OVER", 0, True)
                                End If

                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_TOTAL_COPIES", CStr(total_copies), True)
                                ' Share of the other bucket's weight, which includes the
                                ' zone-based groups of the first pass.
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_TOTAL_POUNDS", SciRound(other_nonpaid_pounds * total_copies / other_copies, 4), True)
                                report.InsertValue(db, "NON_AD_POUND_RATE_ALT_OTHER_POSTAGE", SciRound(postage, 4), True)

                            End If

                        End If
                    End While
                End Using
            End Using

            ' Line B17 is the advertising postage plus the non-advertising postage. It is written
            ' under the standard keys when advertising was split out, and under the ALT keys
            ' otherwise. Nothing is written when the non-advertising subtotal is not positive.
            If ad_pound_distribution > 0 And subtotal_postage > 0 Then
                report.InsertValue(db, "NON_AD_POUND_RATE_SUBTOTAL_POSTAGE", SciRound(subtotal_postage, 4), False)
                report.InsertValue(db, "POUND_RATE_POSTAGE_TOTAL_B17", SciRound(total_postage + subtotal_postage, 4), False)

            ElseIf subtotal_postage > 0 Then
                report.InsertValue(db, "NON_AD_POUND_PRICE_ALT_SUBTOTAL", SciRound(subtotal_postage, 4), False)
                report.InsertValue(db, "POUND_RATE_POSTAGE_TOTAL_B17_ALT", SciRound(total_postage + subtotal_postage, 4), False)
            End If

            ' Only total IF there was any postage from B13, B14, or B15
            If (total_postage + subtotal_postage) <> 0 Then
                ' The section marker and product line are written only when some postage exists. "
                ' CR# " and the customer reference number are appended only when that number is
                ' non-empty.
                report.InsertValue(db, "SECTION_PART_B", "X", False)
                report.InsertValue(db, "PRODUCT_AND_VERSION_3", soptions.SoftwareCompany & ", " & soptions.SoftwareName & " " & soptions.SoftwareVersion & " Facsimile" & If(soptions.CustomerReferenceNumber = "", "", " CR# " & soptions.CustomerReferenceNumber), False)
            End If

            ' The caller's outputs are set last, after both passes have succeeded.
            nonAdvertisingTotal = subtotal_postage
            'We need this for the total.
            PartBTotal = total_postage + subtotal_postage

        Catch e As Exception
            ' Any exception from the queries, the readers or the report calls ends here. Report
            ' values inserted before the failure are not removed by this code.
            Return Lt("Failed in Periodical Postage Part B")
        End Try

        ' An empty string tells the caller that Part B was produced.
        Return String.Empty
    End Function


End Module
