' Builds the bundle (Part D) and pallet (Part E) sections of a periodical postage statement. It
' counts bundles and pallets in the sort database, prices them from the periodical postage tables
' for the mailing date, and writes counts, postage and totals into the report. Part D first builds
' the work table QPERD, then adds up the charges returned by one handler call per container/bundle
' level pair, and drops QPERD at the end. Part EC does the same with one pallet handler call per
' pallet level. Both top-level functions return an empty string on success or a localized message
' on failure, and pass their total out ByRef.
Imports System.Data.OleDb
Imports belrorix.modReports
Imports belrorix.modSTDRecordSetUtils
Imports belrorix.modStandardUtils
Imports belrorix.modUSPostage


Partial Module ussort_modUSReportsV2

	''' <summary>
	''' Returns an empty string on success, with partDTotal holding the unrounded sum of every line
	''' item; on any failure it returns the localized message instead and leaves partDTotal
	''' unassigned.
	''' </summary>
	Private Function PeriodicalClassPostageStatementTablePartD(ByRef partDTotal As Double, ByRef postageTables As modUSPostage.PerPostageTables, ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef report As BackGroundReport) As String

		Dim runningTotal As Double = 0
        ' This runs before the Try block, so the section is marked even when the line items later
        ' fail.
        report.InsertValue(db, "SECTION_PART_D", "X", False)
		Try

			' Access SELECT ... INTO cannot create a table that already exists, so a leftover
			' QPERD, such as one left by an earlier failed run, is dropped first.
			If db.DoesTableExist("QPERD") Then db.Execute("DROP TABLE QPERD")
			' Writes one row per bundle and zone, taken from addlist rows with a non-null
			' listOrder. An FSS bundle is relabelled: CRD on an FSS pallet, 3DG on an FSF pallet,
			' otherwise CRD in an FSS tray and 3DG in any other tray. The line-item handlers below
			' read only this table, so it must be built before they run.
			Using command = New OleDbCommand("SELECT [Pallet].[Pallet_Level], [BUNDLE].[Pallet_ID], [TRAY].[TRAY_LEVEL], [BUNDLE].[TRAY_NUM], [BUNDLE].[BundleNum], [addlist].[Zone], [BUNDLE].[FIRM], iif ([BUNDLE].[BunType] = 'FSS', IIF([Pallet].[Pallet_Level]='FSS', 'CRD', IIF([Pallet].[Pallet_Level]='FSF','3DG',IIF([TRAY].[TRAY_LEVEL]='FSS','CRD','3DG'))), [BUNDLE].[BunType]) as [BunType] INTO QPERD FROM (([addlist] INNER JOIN [BUNDLE] ON ([addlist].[PALLET] = [BUNDLE].[Pallet_ID]) AND ([addlist].[TRAY_NUM] = [BUNDLE].[TRAY_NUM]) AND ([addlist].[BundleNum] = [BUNDLE].[BundleNum])) LEFT JOIN [TRAY] ON ([BUNDLE].[TRAY_NUM] = [TRAY].[TRAY_NUM]) AND ([BUNDLE].[Pallet_ID] = [TRAY].[Pallet_ID])) LEFT JOIN [Pallet] ON [BUNDLE].[Pallet_ID] = [Pallet].[Pallet_ID] WHERE NOT [listOrder] is null GROUP BY [BUNDLE].[Pallet_ID], [Pallet].[Pallet_Level], [BUNDLE].[TRAY_NUM], [TRAY].[TRAY_LEVEL], [BUNDLE].[BundleNum], [addlist].[Zone], [BUNDLE].[FIRM], [BUNDLE].[BunType] ORDER BY [BUNDLE].[Pallet_ID], [BUNDLE].[TRAY_NUM], [BUNDLE].[BundleNum]", db.connection)
				command.ExecuteNonQuery()
			End Using

			' -MADC TOTALS
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'MAAD', 'MADC','OMX'", "'MAAD', 'MADC','OMX'", "MADC", "MADC", "BUNDLE_RATES_MADC_MADC_BUNDLES", "BUNDLE_RATES_MADC_MADC_POSTAGE", soptions)
			' -Handle MADC to ADC line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'MAAD', 'MADC','OMX'", "'AADC', 'ADC'", "MADC", "ADC", "BUNDLE_RATES_MADC_ADC_BUNDLES", "BUNDLE_RATES_MADC_ADC_POSTAGE", soptions)
			' - Handle MADC to 3D line Item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'MAAD', 'MADC','OMX'", "'3DG','3DGS','SCF'", "MADC", "3DG", "BUNDLE_RATES_MADC_3D_BUNDLES", "BUNDLE_RATES_MADC_3D_POSTAGE", soptions)
			' -Handle MADC to 5D line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'MAAD', 'MADC','OMX'", "'5DG','5DGS'", "MADC", "5DG", "BUNDLE_RATES_MADC_5D_BUNDLES", "BUNDLE_RATES_MADC_5D_POSTAGE", soptions)
			' -Handle MADC to CR line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'MAAD', 'MADC','OMX'", "'CRD','CR5','CR3','M5D','M3D'", "MADC", "CR", "BUNDLE_RATES_MADC_CR_BUNDLES", "BUNDLE_RATES_MADC_CR_POSTAGE", soptions)
			' -Handle MADC to FIRM line item
			runningTotal += HandlePeriodicalPartDLineFirmItem(db, report, postageTables, "'MAAD', 'MADC','OMX'", "MADC", "BUNDLE_RATES_MADC_FIRM_BUNDLES", "BUNDLE_RATES_MADC_FIRM_POSTAGE", soptions)

			' -ADC TOTALS
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'AADC', 'ADC'", "'AADC', 'ADC'", "ADC", "ADC", "BUNDLE_RATES_ADC_ADC_BUNDLES", "BUNDLE_RATES_ADC_ADC_POSTAGE", soptions)
			' -Handle ADC to 3D line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'AADC', 'ADC'", "'3DG','3DGS','SCF'", "ADC", "3DG", "BUNDLE_RATES_ADC_3D_BUNDLES", "BUNDLE_RATES_ADC_3D_POSTAGE", soptions)
			' -Handle ADC to 5D line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'AADC', 'ADC'", "'5DG','5DGS'", "ADC", "5DG", "BUNDLE_RATES_ADC_5D_BUNDLES", "BUNDLE_RATES_ADC_5D_POSTAGE", soptions)
			' -Handle ADC to CR line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'AADC', 'ADC'", "'CRD','CR5','CR3','M5D','M3D'", "ADC", "CR", "BUNDLE_RATES_ADC_CR_BUNDLES", "BUNDLE_RATES_ADC_CR_POSTAGE", soptions)
			' -Handle ADC to FIRM line item
			runningTotal += HandlePeriodicalPartDLineFirmItem(db, report, postageTables, "'AADC', 'ADC'", "ADC", "BUNDLE_RATES_ADC_FIRM_BUNDLES", "BUNDLE_RATES_ADC_FIRM_POSTAGE", soptions)

			' -3D TOTALS
			' -Handle 3D to 3D line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'FSF','3DG','3DGS','SCF','M3D'", "'3DG','3DGS','SCF'", "3DG", "3DG", "BUNDLE_RATES_SCF_3D_BUNDLES", "BUNDLE_RATES_SCF_3D_POSTAGE", soptions)
			'-Handle 3D to 5D line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'FSF','3DG','3DGS','SCF','M3D'", "'5DG','5DGS'", "3DG", "5DG", "BUNDLE_RATES_SCF_5D_BUNDLES", "BUNDLE_RATES_SCF_5D_POSTAGE", soptions)
			'-Handle 3D to CR line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'FSF','3DG','3DGS','SCF','M3D'", "'CRD','CR5','CR3','M5D','M3D'", "3DG", "CR", "BUNDLE_RATES_SCF_CR_BUNDLES", "BUNDLE_RATES_SCF_CR_POSTAGE", soptions)
			'-Handle 3D to FIRM line item
			runningTotal += HandlePeriodicalPartDLineFirmItem(db, report, postageTables, "'FSF','3DG','3DGS','SCF','M3D'", "3DG", "BUNDLE_RATES_SCF_FIRM_BUNDLES", "BUNDLE_RATES_SCF_FIRM_POSTAGE", soptions)

			' -5DTOTALS
			'-Handle 5D to 5D line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'FSS','5DG','5DGS','CRD','CR5S','CR5','M5D','M5DS','CR3'", "'5DG','5DGS'", "5DG", "5DG", "BUNDLE_RATES_5D_5D_BUNDLES", "BUNDLE_RATES_5D_5D_POSTAGE", soptions)
			'-Handle 5D to CR line item
			runningTotal += HandlePeriodicalPartDLineItem(db, report, postageTables, "'FSS','5DG','5DGS','CRD','CR5S','CR5','M5D','M5DS','CR3'", "'CRD','CR5','CR3','M5D','M3D'", "5DG", "CR", "BUNDLE_RATES_5D_CR_BUNDLES", "BUNDLE_RATES_5D_CR_POSTAGE", soptions)
			'-Handle 5D to FIRM line item
			runningTotal += HandlePeriodicalPartDLineFirmItem(db, report, postageTables, "'FSS','5DG','5DGS','CRD','CR5S','CR5','M5D','M5DS','CR3'", "5DG", "BUNDLE_RATES_5D_FIRM_BUNDLES", "BUNDLE_RATES_5D_FIRM_POSTAGE", soptions)


			'finished entering report lines
            report.InsertValue(db, "BUNDLE_RATES_PART_D_TOTAL", SciRound(runningTotal, 4), True)
            ' The text is company, name and version plus " Facsimile", with " CR# " and the
            ' reference appended only when a customer reference number is set.
            report.InsertValue(db, "PRODUCT_AND_VERSION_5", soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile" + If(soptions.CustomerReferenceNumber <> "", " CR# " + soptions.CustomerReferenceNumber, ""), False)

			' QPERD is dropped only on the success path; after a failure it stays until the drop
			' at the start of the next run.
			If db.DoesTableExist("QPERD") Then db.Execute("DROP TABLE QPERD")
			' The caller gets the unrounded sum, while the report field above holds it rounded to
			' four decimals.
			partDTotal = runningTotal
			PeriodicalClassPostageStatementTablePartD = String.Empty

		Catch excep As exception
			PeriodicalClassPostageStatementTablePartD = Le("Failed in periodical part D")
		End Try
	End Function

	''' <summary>
	''' Prices one non-FIRM bundle line. It counts qualifying bundles in QPERD whose container level
	''' and bundle type are in the given quoted lists, multiplies the count by the bundle rate for
	''' the price levels, writes the count and charge to the two named fields, and returns the
	''' charge.
	''' </summary>
	Private Function HandlePeriodicalPartDLineItem(ByRef db As DBOLE, ByRef report As BackGroundReport, ByRef postageTables As modUSPostage.PerPostageTables, sortContainerLevel As String, sortBundleLevel As String, priceContainerLevel As String, priceBundleLevel As String, reportBundles As String, reportPostage As String, ByRef soptions As USSortOptions) As Double

		Dim pricePieceRate, bundleQty, pricePieceCharge As String

		Try
			' The charge stays empty when no row comes back, the count is not numeric or the count
			' is zero; then no report field is written.
			pricePieceCharge = ""
			' The level lists are spliced into IN (...), so callers must pass quoted,
			' comma-separated values. zoneTotal adds the first character of each zone and counts
			' IC or ICD as 100. A bundle is skipped when the total is exactly 100. It is also
			' skipped when the total is over 100 and its type is CRD, 5DG or 5DGS. For example,
			' zones IC and 3 give 103, which drops a CRD bundle but keeps a 3DG one. FIRM 'FB' is
			' excluded on both the tray and the pallet branch.
			Using command As New OleDbCommand("SELECT count(*) as TotalBundles FROM (SELECT [Pallet_ID], [TRAY_NUM], [BundleNum], sum(IIF([Zone]='IC' or [Zone]='ICD', '100', mid([zone],1,1))) as zoneTotal, [BunType] From QPERD WHERE ([FIRM]<>'FB' AND [TRAY_LEVEL] In (" & sortContainerLevel & ") AND [BunType] In (" & sortBundleLevel & ") AND [TRAY_NUM] Is Not Null) OR ([TRAY_LEVEL] Is Null AND ([FIRM] Is Null OR [FIRM]<>'FB') AND [Pallet_Level] In (" & sortContainerLevel & ") AND [BunType] In (" & sortBundleLevel & ")) GROUP BY [Pallet_ID], [TRAY_NUM], [BundleNum], [BunType] HAVING  sum(IIF([Zone]='IC' or [Zone]='ICD', '100', mid([zone],1,1)))<>100 and (sum(IIF([Zone]='IC' or [Zone]='ICD', '100', mid([zone],1,1))) < 100 or ([BunType]<>'CRD' and [BunType]<>'5DG' and [BunType] <>'5DGS')) ORDER BY [Pallet_ID], [TRAY_NUM], [BundleNum])", db.connection)
				' The outer count(*) counts the grouped subquery rows, so each bundle counts once
				' however many zone rows it has in QPERD.
				Using dr0 As OleDbDataReader = command.ExecuteReader()
					If dr0.Read Then
						bundleQty = FVS(dr0, "TotalBundles")
						If IsNumeric(bundleQty) Then
							If CDbl(bundleQty) > 0 Then
								' The rate is looked up only when there is something to price.
								pricePieceRate = GetPeriodicalBundleRates(postageTables, priceContainerLevel, priceBundleLevel, soptions.MailingDate)
								' This can be a fraction, always round to four decimal points.
								pricePieceCharge = SciRound((bundleQty) * pricePieceRate, 4)
								' Handle Store Reporting of Data
								report.InsertValue(db, reportBundles, (bundleQty), True)
								' Example: 12 bundles at a rate of 0.0575 give 0.69, stored as the
								' postage value.
								report.InsertValue(db, reportPostage, (pricePieceCharge), True)
							End If
						End If
					End If
				End Using
			End Using
			' The string charge is turned back into a number for the caller's running total.
			HandlePeriodicalPartDLineItem = GetAnyNumber(pricePieceCharge)

		Catch excep As exception
			' Wrapping rather than returning a message lets the exception reach the Part D catch,
			' which turns it into the section's failure message.
			Throw New exception(Le("Failed in periodical part d line item."), excep)
		End Try

	End Function

	''' <summary>
	''' Prices the FIRM bundle line for one container level. Unlike the other line items, it counts
	''' FB bundles straight from BUNDLE, joined to TRAY and Pallet, rather than from QPERD, so the
	''' addlist listOrder filter does not apply here.
	''' </summary>
	Private Function HandlePeriodicalPartDLineFirmItem(ByRef db As DBOLE, ByRef report As BackGroundReport, ByRef postageTables As modUSPostage.PerPostageTables, sortContainerLevel As String, priceContainerLevel As String, reportBundles As String, reportPostage As String, ByRef soptions As USSortOptions) As Double

		Dim pricePieceRate, bundleQty, pricePieceCharge As String
		Dim totalBunds As Integer

		Try
			totalBunds = 0
			' Bundles in a tray match on the tray level and need a matching tray row; bundles
			' without a tray match on the pallet level. Grouping by tray id can return several
			' rows, which are summed below.
			Using command As New OleDbCommand("SELECT Count(*) AS TotalBundles, [BUNDLE].[FIRM], [TRAY].[TRAY_LEVEL], [TRAY].[id], [Pallet].[Pallet_Level] FROM ([BUNDLE] LEFT JOIN [TRAY] ON ([BUNDLE].[Pallet_ID] = [TRAY].[Pallet_ID]) AND ([BUNDLE].[TRAY_NUM] = [TRAY].[TRAY_NUM])) LEFT JOIN [Pallet] ON [BUNDLE].[Pallet_ID] = [Pallet].[Pallet_ID] GROUP BY [BUNDLE].[FIRM], [TRAY].[TRAY_LEVEL], [TRAY].[id], [Pallet].[Pallet_Level] HAVING [BUNDLE].[FIRM]='FB' AND (([TRAY].[TRAY_LEVEL] In (" & sortContainerLevel & ") AND [TRAY].[id] Is Not Null) OR ([TRAY].[TRAY_LEVEL] Is Null AND [Pallet].[Pallet_Level] In (" & sortContainerLevel & ")))", db.connection)
				Using dr0 As OleDbDataReader = command.ExecuteReader()
					While dr0.Read
						bundleQty = FVS(dr0, "TotalBundles")
						If IsNumeric(bundleQty) Then
							' Floor drops any fraction in each group count before it is added.
							totalBunds = totalBunds + Floor(GetAnyNumber(bundleQty))
						End If
					End While
					If totalBunds > 0 Then
						' "FIRM" is passed as the bundle level, so the rate comes from the FIRM
						' column for this container level.
						pricePieceRate = GetPeriodicalBundleRates(postageTables, priceContainerLevel, "FIRM", soptions.MailingDate)
						' This can be a fraction, always round to four decimal points.
						pricePieceCharge = SciRound((totalBunds) * pricePieceRate, 4)
						' Handle Store Reporting of Data
						report.InsertValue(db, reportBundles, CStr(totalBunds), True)
						report.InsertValue(db, reportPostage, (pricePieceCharge), True)
						' The string charge is converted implicitly to Double for the return
						' value.
						HandlePeriodicalPartDLineFirmItem = pricePieceCharge
						Exit Function
					End If
				End Using
			End Using

			' Reached only when no FB bundles matched, so no fields are written and the line adds
			' zero.
			HandlePeriodicalPartDLineFirmItem = 0

		Catch excep As exception
			Throw New exception(Le("Failed in handle periodical part d line firm item."), excep)
		End Try
	End Function

	''' <summary>
	''' Prices the pallet section for five pallet-level groups. It writes the section mark and total
	''' only when the sum is non-zero, and otherwise returns with partECtotal set to zero.
	''' </summary>
	Private Function PeriodicalClassPostageStatementTablePartEC(ByRef partECtotal As Double, ByRef postageTables As modUSPostage.PerPostageTables, ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef report As BackGroundReport) As String

		Dim runningTotal As Double = 0

		Try

			' Each call receives the quoted level list spliced into IN (...), the price level, and
			' the prefix that names its report fields.
			runningTotal += HandlePeriodicalPartECLineItem(db, report, postageTables, "'MADC', 'OMX'", "MADC", "PALLET_RATE_MADC", soptions)
			runningTotal += HandlePeriodicalPartECLineItem(db, report, postageTables, "'ADC'", "ADC", "PALLET_RATE_ADC", soptions)
			runningTotal += HandlePeriodicalPartECLineItem(db, report, postageTables, "'FSF','3DG','SCF'", "3DG", "PALLET_RATE_3D", soptions)
			runningTotal += HandlePeriodicalPartECLineItem(db, report, postageTables, "'5DG','5DGS'", "5DG", "PALLET_RATE_5D", soptions)
            runningTotal += HandlePeriodicalPartECLineItem(db, report, postageTables, "'FSS','CRD','CR5S','CR5','M5D','M5DS','CR3'", "CR", "PALLET_RATE_CR", soptions)

			' A zero total leaves SECTION_PART_E3 and the total unmarked, so an empty pallet
			' section does not appear on the statement.
			If runningTotal <> 0 Then
                report.InsertValue(db, "SECTION_PART_E3", "X", False)
                report.InsertValue(db, "PALLET_PART_E_TOTAL", SciRound(runningTotal, 4), True)
                report.InsertValue(db, "PRODUCT_AND_VERSION_8", soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile" + If(soptions.CustomerReferenceNumber <> "", " CR# " + soptions.CustomerReferenceNumber, ""), False)
			End If

			partECtotal = runningTotal
			PeriodicalClassPostageStatementTablePartEC = String.Empty

		Catch excep As exception
			' As in Part D, partECtotal is not assigned when a handler throws.
			PeriodicalClassPostageStatementTablePartEC = Le("Failed in periodical part EC")
		End Try

	End Function

	''' <summary>
	''' Prices one pallet-level group. It collects the IDs of the pallets at the level, removes the
	''' pallets excluded by a second query, counts the rest per destination entry code, and prices
	''' each count at the rate for that entry level.
	''' </summary>
	Private Function HandlePeriodicalPartECLineItem(ByRef db As DBOLE, ByRef report As BackGroundReport, ByRef postageTables As modUSPostage.PerPostageTables, sortPalletLevel As String, pricePalletLevel As String, fieldNameStart As String, ByRef soptions As USSortOptions) As Double

		Dim eachPalletType As String
		Dim payType As String
		Dim palletQty As Integer
		Dim pricePallet As Double
		Dim postageValue As Double
		Dim runningTotal As Double = 0

		Try
			Using command As New OleDbCommand("SELECT [Pallet_ID] FROM [Pallet] WHERE [Pallet_Level] IN (" & sortPalletLevel & ")", db.connection)
				Using dr0 As OleDbDataReader = command.ExecuteReader()
					eachPalletType = String.Empty
					While dr0.Read
						' Each ID is wrapped in its own pipes, for example "|7||17|". The removal
						' below can then match "|7|" without touching "|17|".
						eachPalletType &= "|" & FVS(dr0, "Pallet_ID") & "|"
					End While
				End Using
			End Using

			' Get any Entry Containers
			Using command As New OleDbCommand("SELECT [addlist].[pallet] as [pid] FROM [addlist], [PALLET] WHERE (([PALLET].[Pallet_LEVEL] = 'CRD' or [PALLET].[pallet_LEVEL] = 'CR5' or [PALLET].[pallet_LEVEL] = 'CR5S' or [PALLET].[pallet_LEVEL]= '5DG' or [PALLET].[pallet_LEVEL]='5DGS') and [addlist].[zone]='IC') and [addlist].[pallet] = [PALLET].[pallet_id] and not [addlist].[listOrder] is null GROUP BY [addlist].[pallet] UNION SELECT [Pallet_ID] as [pid] FROM [TRAY] GROUP BY [Pallet_ID] UNION SELECT [addlist].[pallet] as pid FROM [addlist], [pallet] WHERE ([pallet].[pallet_level] = 'FSS' or [pallet].[pallet_level]='FSF') AND [addlist].[pallet] = [pallet].[pallet_id] AND ([addlist].[zone] = 'IC') and not [listOrder] is null GROUP BY [addlist].[pallet], [pallet].[presort_pieces] HAVING count(*) = [pallet].[presort_pieces] ", db.connection)
				Using dr As OleDbDataReader = command.ExecuteReader()
					While dr.Read
						' Removing an ID takes its whole "|id|" token with it, so the neighbouring
						' tokens stay intact.
						eachPalletType = Replace(eachPalletType, "|" & FVS(dr, "pid") & "|", "")
					End While
				End Using
			End Using

			' Remove Any That We Have Already Processed
			If Len(eachPalletType) <> 0 Then
				' Trace: "|7||9||12|" → Mid strips the outer pipes to "7||9||12" → "||" becomes
				' "|" → "|" becomes ",", giving "7,9,12". The IDs are spliced into IN (...)
				' without quotes.
				eachPalletType = Replace(Replace(Mid$(eachPalletType, 2, Len(eachPalletType) - 2), "||", "|"), "|", ",")
				Using command2 As New OleDbCommand("SELECT count(*) as TotalPallets, p.DEntryCode FROM Pallet p WHERE Pallet_ID IN (" & eachPalletType & ") GROUP BY p.DEntryCode", db.connection)
					Using dr0 As OleDbDataReader = command2.ExecuteReader()
						While dr0.Read
							palletQty = FVI(dr0, "TotalPallets")
							' Pallets are priced per destination entry code, and the level from
							' EntryCodeToLevel both picks the rate and chooses the field suffix
							' below.
							payType = EntryCodeToLevel(FVS(dr0, "DEntryCode"))
							If palletQty > 0 Then
								pricePallet = GetPeriodicalPalletRates(postageTables, pricePalletLevel, payType, soptions.MailingDate)
								' Example: 3 pallets at a rate of 10.25 give 30.75, rounded to
								' four decimals.
								postageValue = SciRound((palletQty * pricePallet), 4)
								runningTotal += postageValue
								' A pay type outside these five cases still adds its postage to
								' the running total but writes no field.
								Select Case payType
									Case "NONE"
										report.InsertValue(db, fieldNameStart & "_DMU_PALLETS", CStr(palletQty), True)
										report.InsertValue(db, fieldNameStart & "_DMU_POSTAGE", CStr(postageValue), True)
									Case "DDU"
										report.InsertValue(db, fieldNameStart & "_DDU_PALLETS", CStr(palletQty), True)
										report.InsertValue(db, fieldNameStart & "_DDU_POSTAGE", CStr(postageValue), True)
									Case "DSCF"
										report.InsertValue(db, fieldNameStart & "_DEST_SCF_PALLETS", CStr(palletQty), True)
										report.InsertValue(db, fieldNameStart & "_DEST_SCF_POSTAGE", CStr(postageValue), True)
									Case "DADC"
										report.InsertValue(db, fieldNameStart & "_DEST_ADC_PALLETS", CStr(palletQty), True)
										report.InsertValue(db, fieldNameStart & "_DEST_ADC_POSTAGE", CStr(postageValue), True)
									Case "DNDC"
										report.InsertValue(db, fieldNameStart & "_DEST_NDC_PALLETS", CStr(palletQty), True)
										report.InsertValue(db, fieldNameStart & "_DEST_NDC_POSTAGE", CStr(postageValue), True)
								End Select
							End If
						End While
					End Using
				End Using
			End If

			' The result is the sum of the rounded per-entry-code postage values, and zero when no
			' pallets remain.
			HandlePeriodicalPartECLineItem = runningTotal

		Catch excep As exception
			' The error is reported here under its own code, then rethrown so the Part EC catch
			' also returns its failure message.
			GenericException(excep, "IADD:2315", Lt("An error occurred reporting pallet pricing for periodical mail"), Lt("Pricing Failure"))
			Throw New exception("Failed in periodical part EC line item.", excep)
		End Try

	End Function
End Module
