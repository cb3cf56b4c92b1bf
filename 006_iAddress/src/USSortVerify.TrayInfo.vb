Option Compare Text

Partial Module USSortVerify


	''' <summary>
	''' Every st_sortInfo lookup below is indexed by a tray's sort number, so the array must have an
	''' entry for each sort number that appears in the tray rows. The ozips arguments are searched
	''' as plain strings for 3-digit tray ZIP prefixes, to decide whether a tray is origin.
	''' </summary>
	Public Function IsValidTrayInfo(ByRef dtm As DTManager, ByRef cacheLabelList As CacheLabelList, ByRef soptions As USSortOptions, ozips3DG As String, ozipsADC As String, ozipsNDC As String, st_sortInfo As SortInfo()) As String
		Dim strA = String.Empty
		Dim strValidTrayProcessing = String.Empty
		Dim strOverflow = String.Empty
		Dim strMultiple_1_foot_Trays = String.Empty
		Dim strTwo_foot_Trays = String.Empty
		Dim strSuitablePieces = String.Empty
		Dim strUnderfilled_Trays = String.Empty
		Dim strInvalid_Trays = String.Empty
		Dim strInvalidTrayType = String.Empty
		Dim strReduced_Overflow = String.Empty
		Dim strMergedContainers = String.Empty
		Dim strOpenDestinationFound = String.Empty
		Dim strTray_Line_1_Found = String.Empty
		Dim strCinCodeErrors = String.Empty
		Dim strInvalidTrays = String.Empty
		Dim strTrayLevels = String.Empty
		Dim strCarrierRouteTray = String.Empty
		Dim strRateCodes = String.Empty
		Dim str_Containers_Watch_List = String.Empty
		Dim sErrs As List(Of String)
		' True when the current tray's 3-digit ZIP prefix appears in the origin ZIP list for its
		' level. Many of the underfill checks below waive their minimum when it is set.
		Dim ovr = False
		' True when the current row has the same package destination as the previous row. Combined
		' with AllowOverFlow, it exempts a tray from most underfill findings.
		Dim MFlat = False
		Dim sCarrierRoute = String.Empty
		Dim lastDestination = String.Empty
		Dim lastTrayLevel = String.Empty
		' Number of one-foot ("1") containers in the current run of rows that share both
		' destination and tray level.
		Dim oneFoot As Integer = 0
		Dim destCount As Integer = 1
		' Filled once, from the first row's container type, and appended raw to the returned text.
		Dim varDEntryCode As String = String.Empty
		' Counts low-thickness mixed-level trays (MAAD/MADC/MNDC) within one sort number; a second
		' such tray is reported.
		Dim oneFootEMM As Integer = 0
		' Running presort piece total for consecutive rows with the same package destination. It
		' is compared to a minimum when the destination changes and then reset to 0.
		Dim dr As Integer = 0
		' Starts at -1 so the first sort number seen always resets oneFootEMM.
		Dim lastSortNum = -1
		' Reduced-overflow piece totals keyed by bundle destination, added to the group total in
		' the handling-2 variable-piece checks.
		Dim oneFootList As New Dictionary(Of String, Integer)
		' Flat tub piece totals keyed by FormatHashKey(sortNumber, pkgDest, trayLevel). They are
		' judged only after the loop, so several small tubs to one key are checked together.
		Dim sumUnderfilled As New Dictionary(Of String, Integer)
		Dim goldenSortNumTrayTypes As New Dictionary(Of Integer, Integer)
		' Pieces of 1.92 oz or less cap a tray at 125; heavier pieces give ceiling(240 / weight),
		' e.g. 4 oz gives 60 and 5 oz gives 48. The two rules meet because 125 × 1.92 = 240. The
		' value is used only in the Machinable flat tub check after the loop.
		Dim maxPiecesInTray As Integer = CInt(If(soptions.PieceWeight > 1.92, Math.Ceiling(240 / soptions.PieceWeight), 125))
		Dim oneFLTList As String = String.Empty

		' Sums PIECE_COUNT of the rows flagged ReducedOverflow = "Y", per pallet, tray, bundle,
		' bundle destination and bundle type.
		Dim res = From q In dtm.QualReportBody
				  Where q.Field(Of String)("ReducedOverflow") = "Y"
				  Group By palletID = q.Field(Of Integer)("Pallet_ID"), trayNum = q.Field(Of Integer)("TRAY_NUM"), bundleNum = q.Field(Of Integer)("BundleNum"), bundleDest = q.Field(Of String)("Bundle_Dest"), bunType = q.Field(Of String)("BunType") Into grp = Group
				  Select New VTIOverflowCounts With
				{
				.PalletID = palletID,
				.TrayNum = trayNum,
				.BundleNum = bundleNum,
				.OverflowCount = grp.Sum(Function(g) g.Field(Of Integer)("PIECE_COUNT")),
				.BundleDest = bundleDest,
				.BunType = bunType
				}

		' Folds the per-bundle overflow counts into one total per bundle destination, e.g. bundles
		' of 12 and 8 pieces to one destination give 20.
		For Each x In res
			If (oneFootList.ContainsKey(x.BundleDest)) Then
				oneFootList(x.BundleDest) += x.OverflowCount
			Else
				oneFootList.Add(x.BundleDest, x.OverflowCount)
			End If
		Next

		' For bundles with FIRM = "FB", counts the bundles and sums their presort pieces per
		' bundle sort number, pallet and tray. This query is left joined into the tray rows below.
		Dim res2 = From p In dtm.Bundle
				   Where p.Field(Of String)("FIRM") = "FB"
				   Group By bundleSortNumber = p.Field(Of Integer)("bundleSortNumber"), palletID = p.Field(Of Integer)("Pallet_ID"), trayNum = p.Field(Of Integer)("tray_num") Into grp = Group
				   Select New VTIFirmCounts With {
			.BundleSortNumber = bundleSortNumber,
			.PalletID = palletID,
			.TrayNum = trayNum,
			.FirmBundleTotal = grp.Count(),
				.FirmTotal = grp.Sum(Function(g) g.Field(Of Integer)("PRESORT_PIECES"))
		}

		' Yields one row per tray by grouping on all tray and pallet attributes. The left join to
		' the firm counts puts 0 in both firm totals for trays with no firm bundles. Min and max
		' RATE_CODE show whether a tray mixes rate codes, and TrayThickness sums the piece
		' thicknesses, counting a null thickness as 0. The order by sort number then destination
		' keeps same-destination trays next to each other, which the look-ahead in the loop relies
		' on.
		Dim qGrouped = (From ssd In dtm.SubSortDetails
					   Join a In dtm.Addlist
					   On New With {Key .SortNumber = ssd.Field(Of Integer)("sortNumber")} Equals New With {Key .SortNumber = a.Field(Of Integer)("containerSortNumber")}
					   Join t In dtm.Tray
					   On New With {Key .trayNum = a.Field(Of Integer)("TRAY_NUM"), Key .sortNumber = a.Field(Of Integer)("containerSortNumber"), Key .palletID = a.Field(Of Integer)("PALLET")} Equals New With {Key .trayNum = t.Field(Of Integer)("TRAY_NUM"), Key .sortNumber = t.Field(Of Integer)("sortNumber"), Key .palletID = t.Field(Of Integer)("Pallet_ID")}
					   Join p In dtm.Pallet
					   On New With {Key .palletIDa = a.Field(Of Integer)("PALLET"), Key .palletIDt = t.Field(Of Integer)("Pallet_ID")} Equals New With {Key .palletIDa = p.Field(Of Integer)("Pallet_ID"), Key .palletIDt = p.Field(Of Integer)("Pallet_ID")}
					   Group Join inQ In res2
					   On New With {Key .sortNumber = a.Field(Of Integer)("bundleSortNumber"), Key .palletID = a.Field(Of Integer)("PALLET"), Key .trayNum = a.Field(Of Integer)("TRAY_NUM")} Equals New With {Key .sortNumber = inQ.BundleSortNumber, Key .palletID = inQ.PalletID, Key .trayNum = inQ.TrayNum}
					   Into gj = Group
					   From subr In gj.DefaultIfEmpty
					   Group By sortNumber = t.Field(Of Integer)("sortNumber"),
						   sortType = ssd.Field(Of Integer)("sortType"), ' should prolly group by sortnumber for sort type but none will still work
						   palletID = p.Field(Of Integer)("Pallet_ID"),
						   trayNum = t.Field(Of Integer)("TRAY_NUM"),
						   trayLine1 = t.Field(Of String)("TRAY_LINE1"),
						   pkgDest = t.Field(Of String)("PKG_DEST"),
						   trayLevel = t.Field(Of String)("TRAY_LEVEL"),
						   containerType = t.Field(Of String)("CONTAINER_TYPE"),
						   automation_or_Presort = t.Field(Of String)("Automation_or_Presort"),
						   carrierRoute = t.Field(Of String)("CARRIER_ROUTE"),
						   cinCode = t.Field(Of Integer)("Cin_Code"),
						   cinVerbiage = t.Field(Of String)("CIN_Verbiage"),
						   trayProcessCode = t.Field(Of String)("Tray_process_code"),
						   rateLevel = t.Field(Of String)("Rate_Level"),
						   trayZip = t.Field(Of String)("TRAY_ZIP"),
						   presortPieces = t.Field(Of Integer)("PRESORT_PIECES"),
						   palletLevel = p.Field(Of String)("Pallet_Level"),
						   firmBundleTotal = If(subr Is Nothing, 0, subr.FirmBundleTotal),
						   firmTotal = If(subr Is Nothing, 0, subr.FirmTotal),
						   trayDEntryCode = t.Field(Of String)("DEntryCode"),
						   palletDEntryCode = p.Field(Of String)("DEntryCode")
					   Into grp = Group
					   Order By sortNumber, pkgDest, trayNum
					   Select New VTIMainTrayQuery With {
						   .MaxRate_Code = grp.Max(Function(g) g.a.Field(Of String)("RATE_CODE")),
						   .MinRate_Code = grp.Min(Function(g) g.a.Field(Of String)("RATE_CODE")),
						   .TrayThickness = grp.Sum(Function(g) g.a.Field(Of Integer?)("US_THICKNESS_IN").GetValueOrDefault()),
						   .SortNumber = sortNumber,
						   .SortType = sortType,
						   .TrayNum = trayNum,
						   .T1 = trayLine1,
						   .Pd = pkgDest,
						   .Tl = trayLevel,
						   .ContainerType = containerType,
						   .AutoPresort = automation_or_Presort,
						   .Crrt = carrierRoute,
						   .CinCode = cinCode,
						   .CINVerbiage = cinVerbiage,
						   .TrayProcessCode = trayProcessCode,
						   .Rl = rateLevel,
						   .TrayZip = trayZip,
						   .PresortPieces = presortPieces,
						   .PalletLevel = palletLevel,
						   .PalletID = palletID,
						   .TEntryCode = trayDEntryCode,
						   .PEntryCode = palletDEntryCode,
						   .FirmBundleTotal = firmBundleTotal,
						   .FirmTotal = firmTotal
					   }).ToList()
		' An index loop is used because the destination-group check peeks at the next row.
		For rowIndex As Integer = 0 To qGrouped.Count - 1
			Dim rr = qGrouped.ElementAtOrDefault(rowIndex)
			Dim isTrayUnderfilled = False
			' The sort number serves both as the st_sortInfo index and as the key for the
			' per-sort-number state below.
			Dim actualCinCode = rr.SortNumber
			Dim sortType = rr.SortType
			'sortnumber is ok. Need to group by sortnumber for 3O5 with presorted pieces
			Dim sortedTrayNum = rr.TrayNum.ToString
			Dim tLine1 = rr.T1
			Dim trayLevel = rr.Tl
			Dim PalletLevel = rr.PalletLevel
			Dim PalletID = rr.PalletID.ToString()
			Dim cntrtype = rr.ContainerType
			Dim trayProcessCode = rr.TrayProcessCode
			Dim cinCode = rr.CinCode.ToString()
			Dim cinVerbiage = rr.CINVerbiage
			Dim PkgDestination = rr.Pd
			Dim crrtt = rr.Crrt
			Dim tryLoc = rr.TrayZip
			Dim rate = rr.MinRate_Code
			Dim rateMax = rr.MaxRate_Code
			Dim FirmBundleTotal = rr.FirmBundleTotal
			Dim FirmTotal = rr.FirmTotal
			Dim PresortPieces = rr.PresortPieces
			' Starts as the piece count, but is replaced below by a fill percentage for letter or
			' forced-tray sorts, or by 0 or 100 for the other sorts.
			Dim newDouble_pp = CDbl(PresortPieces)
			Dim TrayThickness = rr.TrayThickness
			Dim mp2 = rr.SortNumber
			Dim key = FormatHashKey(mp2.ToString(), PkgDestination, trayLevel)
			If Not goldenSortNumTrayTypes.ContainsKey(actualCinCode) Then
				goldenSortNumTrayTypes.Add(actualCinCode, sortType)
			End If
			' A tray with a blank entry code inherits its pallet's entry code.
			Dim entryCode = rr.TEntryCode
			If (String.IsNullOrWhiteSpace(entryCode)) Then
				entryCode = rr.PEntryCode
			End If
			' Counts each firm bundle as one piece, e.g. 40 presort pieces with 10 of them in 2
			' firm bundles gives 40 - 10 + 2 = 32.
			Dim newDouble_pieces = CDbl(PresortPieces) - CDbl(FirmTotal) + CDbl(FirmBundleTotal)
			If soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso "OMX" = trayLevel AndAlso "MADC" = PalletLevel AndAlso soptions.Pallets Then
				strOverflow = "Periodical OMX sack is on an MADC pallet, forbidden by DMM 705.8.10.2(k)" & vbNewLine
			End If
			' A run ends only when both the destination and the level differ from the previous
			' row. At that point the previous run's one-foot count is reported if it exceeds 1,
			' and the tracking values move to this row.
			If lastDestination <> PkgDestination AndAlso
										lastTrayLevel <> trayLevel Then
				If oneFoot > 1 Then
					strMultiple_1_foot_Trays &= $"Multiple 1 foot trays have been detected in trays with pkgdest {lastDestination} and tray level {lastTrayLevel}.{vbNewLine}"
				End If
				lastDestination = PkgDestination
				lastTrayLevel = trayLevel
				oneFoot = 0
			End If

			' Because the last values are also refreshed at the end of every row, this matches
			' when the row equals the previous one or a run was just started above. A row that
			' differs in only one field resets the count without counting itself.
			If lastDestination = PkgDestination AndAlso
										lastTrayLevel = trayLevel Then
				destCount += 1
				If cntrtype = "1" Then
					oneFoot += 1
				End If
			Else
				destCount = 1
				oneFoot = 0
			End If

			If varDEntryCode.Length = 0 Then
				varDEntryCode = CheckContainerSize(cntrtype, soptions)
			End If

			' A min rate code that differs from the max means the carrier route tray mixes rate
			' codes.
			If trayLevel = "CRD" AndAlso rate <> rateMax Then
				strRateCodes = "Multiple rate codes detected in a Carrier Route Tray." & vbNewLine
			End If

			' The level list is tested with a substring match on a pipe-delimited string.
			If soptions.AllowPeriodicalSixPieceCarrierRouteTray AndAlso soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso Not "|M5DS|CR5S|M3DS|CR3S|".Contains(trayLevel) Then
				If 6 = soptions.Groups(1).Min OrElse 6 = soptions.Groups(2).Min Then
					strCarrierRouteTray = "A merged/carrier route tray of 5-digit or 3-digit pieces was created with a 6 piece bundle min." & vbNewLine
				End If
			End If
			' With variable pieces, a two-foot tray is unnecessary when its summed thickness fits
			' the 10.25 inch one-foot limit used below. Otherwise it is unnecessary when its piece
			' count fits within Groups(1).Max.
			If cntrtype = "2" Then
				If soptions.SimpleVariablePiece Then
					If TrayThickness <= 10.25 Then
						strTwo_foot_Trays = "A two foot tray was created where a one foot tray would have sufficed." & vbNewLine
					End If
				ElseIf (newDouble_pp <= soptions.Groups(1).Max) Then
					strTwo_foot_Trays = "A two foot tray was created where a one foot tray would have sufficed." & vbNewLine
				End If
			End If

			' For trays, the fill is expressed as a percent of the container's maximum, e.g. 300
			' pieces with a max of 400 gives ceiling(75) = 75. isTrayUnderfilled is actually set
			' when the tray is near full: 390 pieces plus a Groups(0).Min of 20 exceeds 400, which
			' exempts the tray from the 85 percent test.
			If soptions.PieceType = "LETTER" OrElse soptions.ForceSortType = "TRAY" Then
				If ("1" = cntrtype) Then
					newDouble_pp = Math.Ceiling((CDbl(PresortPieces) / soptions.Groups(1).Max) * 100)
					isTrayUnderfilled = (PresortPieces + soptions.Groups(0).Min) > soptions.Groups(1).Max
				Else
					newDouble_pp = Math.Ceiling((CDbl(PresortPieces) / soptions.Groups(2).Max) * 100)
					isTrayUnderfilled = (PresortPieces + soptions.Groups(0).Min) > soptions.Groups(2).Max
				End If
			Else
				' Non-tray sorts reduce the fill to all or nothing, so a later "< 85" test passes
				' exactly when the count reaches Groups(2).Min.
				If (newDouble_pp >= soptions.Groups(2).Min) Then
					newDouble_pp = 100
				Else
					newDouble_pp = 0
				End If
			End If

			' Recomputed for every row; strInvalidTrays keeps the latest non-empty result.
			strValidTrayProcessing = CheckValidTrayProcessingCode(soptions, actualCinCode, sortedTrayNum, trayProcessCode, st_sortInfo)
			If Not String.IsNullOrWhiteSpace(strValidTrayProcessing) Then
				strInvalidTrays = strValidTrayProcessing
			End If

			Dim ozips As String
			' The origin ZIP list is chosen by tray level: 3DG and SCF trays use the 3-digit list,
			' NDC trays use the NDC list, and every other level uses the ADC list.
			If "3DG" = trayLevel OrElse "SCF" = trayLevel Then
				ozips = ozips3DG
			ElseIf "NDC" = trayLevel Then
				ozips = ozipsNDC
			Else
				ozips = ozipsADC
			End If
			' Substring throws when TRAY_ZIP is shorter than 3 characters.
			Dim index = ozips.IndexOf(tryLoc.Substring(0, 3))

			ovr = index >= 0
			' For Marketing irregular parcels, the first origin 3DG container under 85 percent for
			' a given ZIP prefix is recorded in the watch list. A second one for the same prefix
			' is reported, as is any non-origin one.
			If soptions.MailClass = USPSMailClass.Machinable_101 AndAlso soptions.PieceType = "IRREGULARPARCEL" AndAlso "3DG" = trayLevel AndAlso newDouble_pp < 85 Then
				If ovr Then
					Dim idx = str_Containers_Watch_List.IndexOf(tryLoc.Substring(0, 3))
					Dim found As Boolean = False
					If idx < 0 Then
						str_Containers_Watch_List &= tryLoc.Substring(0, 3) & Space(1)
					Else
						found = True
					End If
					If found Then
						strReduced_Overflow = "Only ONE 3DG origin container is permitted for Marketing Irregular Parcels." & vbNewLine
					End If
				Else
					strReduced_Overflow = "Only ONE underfilled 3DG container can be made, but it needs to be origin." & vbNewLine
				End If
			End If
			' sCarrierRoute still holds the previous row's destination at this point.
			MFlat = (sCarrierRoute = PkgDestination)
			' The overfill tests use the thickness of all but one piece, e.g. 1100 pieces at 0.01
			' inch give 10.99 > 10.25 for a one-foot tray. In this chain, only "E" containers can
			' reach the 21.75 inch EMM limit.
			If (soptions.PieceType = "LETTER" OrElse soptions.PieceType = "CARD") AndAlso
					(cntrtype = "2" OrElse cntrtype = "1" OrElse cntrtype = "E") Then
				If (cntrtype = "1" AndAlso (PresortPieces - 1) * soptions.PieceThickness > 10.25) Then
					strUnderfilled_Trays = "A one foot tray is overfilled." & vbNewLine
				ElseIf (cntrtype = "2" AndAlso (PresortPieces - 1) * soptions.PieceThickness > 21) Then
					strUnderfilled_Trays = "A two foot tray is overfilled." & vbNewLine
				ElseIf (PresortPieces - 1) * soptions.PieceThickness > 21.75 Then
					strUnderfilled_Trays = "An EMM tray is overfilled." & vbNewLine
				End If


				' Mixed-level trays, heavy Machinable carrier route trays, and letter sorts whose
				' sort number has a bundle minimum of 1 get no underfill check.
				If "MADC" = trayLevel OrElse "MNDC" = trayLevel OrElse "MAAD" = trayLevel OrElse "OMX" = trayLevel OrElse (3 < soptions.PieceWeight AndAlso soptions.MailClass = USPSMailClass.Machinable_101 AndAlso ("CR3" = trayLevel OrElse "CR5" = trayLevel OrElse "CRD" = trayLevel)) OrElse ("LETTER" = soptions.PieceType AndAlso 1 = st_sortInfo(actualCinCode).BundleMin) Then
					'do nothing
				ElseIf soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso soptions.AllowPeriodicalPresortSixPieceTray Then
					' Periodicals six-piece trays pass with at least 6 counted pieces, an origin
					' ZIP, or an allowed same-destination overflow.
					If (6 <= newDouble_pieces OrElse ovr OrElse (MFlat AndAlso soptions.AllowOverFlow)) Then
						'do nothing
					Else
						strUnderfilled_Trays = "A tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					End If
				ElseIf 4 = st_sortInfo(actualCinCode).Handling AndAlso soptions.MailClass = USPSMailClass.Periodicals_102 Then
					' Handling 4 Periodicals trays need 24 counted pieces unless they are origin
					' or an allowed overflow.
					If (24 <= newDouble_pieces OrElse ovr OrElse (MFlat AndAlso soptions.AllowOverFlow)) Then
						'do nothing
					Else
						strUnderfilled_Trays = "A tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					End If
				ElseIf 1 = st_sortInfo(actualCinCode).Handling AndAlso soptions.PieceWeight * 16 > 3 Then
					If "CR3" = trayLevel AndAlso newDouble_pieces < (st_sortInfo(actualCinCode).BundleMin * 2) Then
						strUnderfilled_Trays = "A CR3 tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					ElseIf "CR5" = trayLevel AndAlso newDouble_pieces < st_sortInfo(actualCinCode).BundleMin Then
						strUnderfilled_Trays = "A CR5 tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					ElseIf "CR5S" = trayLevel AndAlso newDouble_pieces < st_sortInfo(actualCinCode).BundleMin Then
						strUnderfilled_Trays = "A CR5 tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					ElseIf "CRD" = trayLevel AndAlso newDouble_pieces < 24 AndAlso soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso
							Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso Not soptions.AllowPeriodicalSixPieceCarrierRouteTray Then
						strUnderfilled_Trays = "A CRD tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					ElseIf "CRD" = trayLevel AndAlso newDouble_pieces < 6 AndAlso soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso
							Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso soptions.AllowPeriodicalSixPieceCarrierRouteTray Then
						strUnderfilled_Trays = "A CRD tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					ElseIf "CRD" = trayLevel AndAlso newDouble_pp < 85 AndAlso soptions.MailClass <> USPSMailClass.Periodicals_102 AndAlso
							Not (MFlat AndAlso soptions.AllowOverFlow) Then
						strUnderfilled_Trays = "A CRD tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					ElseIf "CRD|CR5|CR3|CR5S|".Contains(trayLevel) Then
						strUnderfilled_Trays = "Invalid Carrier Route Tray Type." & vbNewLine
					End If
				Else
					' A tray passes when it is near full, at least 85 percent filled, holding 150
					' or more counted pieces, origin, or an allowed overflow. Otherwise it is
					' reported.
					If (isTrayUnderfilled OrElse Not (newDouble_pp < 85) OrElse Not (150 > newDouble_pieces) OrElse ovr OrElse (MFlat AndAlso soptions.AllowOverFlow)) Then
						'do nothing
					Else
						strUnderfilled_Trays = "A tray was created underfilled that is not origin and not a valid overflow." & vbNewLine
					End If

				End If

			ElseIf (cntrtype = "E" OrElse cntrtype = "T") AndAlso "FLAT" = soptions.PieceType Then

				' Mixed-level flat tubs and EMMs are exempt.
				If "MADC" = trayLevel OrElse "MNDC" = trayLevel OrElse "MAAD" = trayLevel OrElse "OMX" = trayLevel Then
					'Do nothing 
				ElseIf Not ovr AndAlso Not soptions.AllowOverFlow AndAlso soptions.ForceSortType = "TRAY" AndAlso
										(soptions.MailClass = USPSMailClass.Standard_100 AndAlso 2 = st_sortInfo(actualCinCode).Handling OrElse
										(soptions.MailClass = USPSMailClass.Periodicals_102 OrElse soptions.MailClass = USPSMailClass.Machinable_101) AndAlso
										("|CRD|CR5|CR3|CR5S|".Contains(trayLevel) = False OrElse newDouble_pieces < 6)) Then
					' Tubs with no origin ZIP and overflow disabled, in a forced tray sort, are
					' summed per key instead of being judged one by one. By And-before-Or
					' precedence this covers Standard handling 2, and Periodicals or Machinable
					' when the level is not carrier route or holds fewer than 6 pieces.
					If sumUnderfilled.ContainsKey(key) Then
						sumUnderfilled(key) += CInt(newDouble_pieces)
					Else
						sumUnderfilled.Add(key, CInt(newDouble_pieces))
					End If
				ElseIf (CDbl(PresortPieces + 1) * soptions.PieceThickness < 8) AndAlso Not ovr AndAlso
									Not ("|CRD|CR5|CR3|CR5S|".Contains(trayLevel) AndAlso Not (newDouble_pieces < 6)) AndAlso
									Not (MFlat AndAlso soptions.AllowOverFlow AndAlso
									 (soptions.MailClass <> USPSMailClass.Standard_100 OrElse soptions.PieceType <> "FLAT" OrElse Not soptions.CoTraying)) Then
					' Reported when one more piece would still not reach 8 inches, e.g. 30 pieces
					' at 0.25 inch give 31 × 0.25 = 7.75. Carrier route tubs with 6 or more pieces
					' and the listed overflow cases are exempt.
					strUnderfilled_Trays = $"A flat tub was created to {PkgDestination}({trayLevel}) that did not reach the 8 inch minimum of the handles to be a full tray.{vbNewLine}"
				End If

			ElseIf "R" = cntrtype Then
				' 70 lb is 1120 oz, and 0.01 oz is allowed for rounding, e.g. 300 pieces at 4 oz
				' weigh 1200 oz and are reported.
				If (PresortPieces * soptions.PieceWeight) > (70 * 16) + 0.01 Then
					strUnderfilled_Trays = $"A 10 pound sack was created that weighed more than 70 lbs. Pieces: {PresortPieces} Weight: {soptions.PieceWeight} oz Total Weight: {PresortPieces * soptions.PieceWeight}{vbNewLine}"
				End If
				If "MADC" <> trayLevel AndAlso "MNDC" <> trayLevel AndAlso "MAAD" <> trayLevel AndAlso "OMX" <> trayLevel Then
					If "M3D" = trayLevel AndAlso soptions.MailClass = USPSMailClass.Periodicals_102 Then
						If newDouble_pieces < 6 Then
							strUnderfilled_Trays = $"An M3D sack was created with less than 6 pieces.{vbNewLine}"
						End If
					ElseIf "MADC" <> trayLevel AndAlso "CR5S" <> trayLevel AndAlso "CR5" <> trayLevel _
						AndAlso "M5DS" <> trayLevel AndAlso "M5D" <> trayLevel Then
						' A parcel sack is short only when it has fewer than 10 pieces and also
						' weighs under 20 lb (320 oz), e.g. 8 pieces at 50 oz weigh 400 oz and
						' pass.
						If (soptions.MailClass = USPSMailClass.Parcel_103) AndAlso (soptions.PieceType = "PARCEL") Then
							If PresortPieces < 10 AndAlso PresortPieces * soptions.PieceWeight < 320 - 0.01 Then
								strUnderfilled_Trays = $"A sack was created that was less than 10 piece / 20 pound minimum.{vbNewLine}"
							End If
						ElseIf (PresortPieces * soptions.PieceWeight < 160 - 0.01) AndAlso Not ovr AndAlso
								 Not (MFlat AndAlso soptions.AllowOverFlow AndAlso soptions.MailClass = USPSMailClass.Standard_100) Then
							strUnderfilled_Trays = $"A 10 pound sack was created that weighed less than 10 lbs.{vbNewLine}"
						End If
					End If
				End If
			ElseIf "S" = cntrtype Then
				If (PresortPieces * soptions.PieceWeight) > (70 * 16) + 0.01 Then
					strUnderfilled_Trays = $"A 15 pound sack was created that weighed more than 70 lbs. Pieces: {PresortPieces} Weight: {soptions.PieceWeight}oz Total Weight: {PresortPieces * soptions.PieceWeight}{vbNewLine}"
				End If
				If "MADC" <> trayLevel AndAlso "MNDC" <> trayLevel AndAlso "MAAD" <> trayLevel AndAlso "OMX" <> trayLevel Then

					If trayLevel = "M3D" AndAlso soptions.MailClass = USPSMailClass.Periodicals_102 Then
						If newDouble_pieces < 6 Then
							strUnderfilled_Trays = $"An M3D sack was created with less than 6 pieces.{vbNewLine}"
						End If
					Else

						' Checks the weight of all but one piece, so the sack is over 70 lb only
						' if it would still be with one piece removed.
						If (soptions.PieceWeight * (PresortPieces - 1)) > (70 * 16) Then
							strUnderfilled_Trays = $"A 15 pound/125 piece sack was created that weighed more than 70 lbs.{vbNewLine}"
						End If

						If soptions.MailClass = USPSMailClass.Machinable_101 AndAlso "FSF" <> trayLevel AndAlso "MNDC" <> trayLevel AndAlso "MADC" <> trayLevel AndAlso "CR5S" <> trayLevel AndAlso
												"CR5" <> trayLevel AndAlso "M5DS" <> trayLevel AndAlso "M5D" <> trayLevel Then
							' Pieces over 1.92 oz need 15 lb (240 oz) per sack, counting 1 oz of
							' tolerance, e.g. 50 pieces at 4.5 oz give 225 + 1 < 240 and are
							' reported. Lighter pieces need 125 counted pieces instead.
							If ((PresortPieces * soptions.PieceWeight) + 1 < 240) AndAlso soptions.PieceWeight > 1.92 AndAlso Not ovr Then
								If Not (MFlat AndAlso soptions.AllowOverFlow) Then
									strUnderfilled_Trays = $"A 15 pound sack was created that had less than 15 pounds.{vbNewLine}"
								End If
							End If

							If soptions.PieceWeight <= 1.92 AndAlso newDouble_pieces < 125 AndAlso Not ovr Then
								If Not (MFlat AndAlso soptions.AllowOverFlow) Then
									strUnderfilled_Trays = $"A 125 piece sack was created that had less than 125 pieces.{vbNewLine}"
								End If
							End If
						Else
							If soptions.MailClass = USPSMailClass.Periodicals_102 Then
								' Periodicals sacks need 24 counted pieces, apart from CR3, MADC
								' and FSF sacks, origin sacks and allowed overflows.
								If newDouble_pieces < 24 AndAlso Not ovr AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso
										(("CR3" <> trayLevel AndAlso "MADC" <> trayLevel AndAlso "FSF" <> trayLevel)) Then
									strUnderfilled_Trays = $"A sack was created with less than the 24 piece minimum.{vbNewLine}"
								End If
							ElseIf soptions.MailClass = USPSMailClass.Parcel_103 Then
								If "FLAT" = soptions.PieceType Then
									If newDouble_pieces < 20 AndAlso Not ovr AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso
											("CR5S" <> trayLevel AndAlso "CR5" <> trayLevel AndAlso "CR3" <> trayLevel AndAlso "MADC" <> trayLevel) Then
										strUnderfilled_Trays = $"A sack was created with less than the 20 pieces minimum.{vbNewLine}"
									End If
								ElseIf ("PARCEL" = soptions.PieceType) OrElse ("IRREGULARPARCEL" = soptions.PieceType) Then
									' Parcels of 32 oz or more need 320 oz in total; lighter ones
									' need 10 pieces. CR3 and MADC sacks, origin sacks and allowed
									' overflows are exempt.
									If ((soptions.PieceWeight >= 32 AndAlso soptions.PieceWeight * newDouble_pieces < 320) OrElse (soptions.PieceWeight < 32 AndAlso newDouble_pieces < 10)) Then
										If Not ovr AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso
												("CR3" <> trayLevel AndAlso "MADC" <> trayLevel) Then
											strUnderfilled_Trays = $"A sack was created with less than the 20 piece minimum.{vbNewLine}"
										End If
									End If
								End If

							End If


						End If

					End If ' underfilled sack

				End If
			End If

			Dim expectedLine1 = CheckTrayLine1(soptions, cacheLabelList, dtm, trayLevel, "TRAY", st_sortInfo, actualCinCode, PkgDestination, tLine1, EntryCodeToLevel(entryCode))
			If Not String.Compare(expectedLine1, tLine1, True) = 0 Then
				strTray_Line_1_Found = $"Tray Line 1 error did not match expected (p: {PalletID}, t: {sortedTrayNum}) actual: {tLine1}  expected: {expectedLine1}.{vbNewLine}"
			End If

			sErrs = tLine1.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).ToList
			Dim cnt = sErrs.Count
			Dim rvOD = If(cnt > 1, sErrs(cnt - 1), String.Empty)
			Dim rvAdditionalADC = String.Empty
			Dim rvADCLevel = String.Empty
			For i As Integer = 0 To cnt - 3
				Dim rvI = sErrs(i)
				If i = 0 AndAlso
							("AADC" = rvI OrElse
							"ADC" = rvI OrElse
							"NDC" = rvI OrElse
							"RPDC" = rvI OrElse
							"MXD" = rvI OrElse
							"OMX" = rvI) Then
					rvADCLevel = rvI
					Continue For
				End If
				rvAdditionalADC &= rvI & Space(1)
			Next
			sErrs.Clear()
			If rvAdditionalADC.Length > 0 Then
				rvAdditionalADC = rvAdditionalADC.Substring(0, rvAdditionalADC.Length - 1)
			End If
			' A line with a single token leaves rvOD empty, and StartsWith with an empty string
			' passes.
			If Not PkgDestination.StartsWith(rvOD) Then
				strA = "Tray Line 1 is invalid" & vbNewLine
			End If
			' ADC, AADC and NDC trays may show AADC, ADC, NDC, RPDC or no level word. OMX and
			' mixed ADC trays must show MXD or OMX. All other levels must show no recognized level
			' word.
			If "ADC" = trayLevel OrElse "AADC" = trayLevel OrElse "NDC" = trayLevel Then
				If "AADC" <> rvADCLevel AndAlso "ADC" <> rvADCLevel AndAlso
										"NDC" <> rvADCLevel AndAlso "RPDC" <> rvADCLevel AndAlso
										Not String.IsNullOrWhiteSpace(rvADCLevel) Then
					strA = "Tray Line 1 is invalid" & vbNewLine
				End If
			ElseIf "OMX" = trayLevel Then
				If "MXD" <> rvADCLevel AndAlso
										"OMX" <> rvADCLevel Then
					strA = "Tray Line 1 is invalid" & vbNewLine
				End If
			ElseIf "MADC" = trayLevel OrElse "MAAD" = trayLevel OrElse "MAADC" = trayLevel OrElse "MNDC" = trayLevel Then
				If "MXD" <> rvADCLevel AndAlso
										"OMX" <> rvADCLevel Then
					strA = "Tray Line 1 is invalid" & vbNewLine
				End If
			ElseIf Not String.IsNullOrWhiteSpace(rvADCLevel) Then
				strA = "Tray Line 1 is invalid" & vbNewLine
			End If

			' The CIN code check uses the sort number's handling and the tray's highest rate code;
			' its latest non-empty result is kept.
			strCinCodeErrors = USSVValidCINCode.CheckValidCINCode(soptions, st_sortInfo(actualCinCode).Handling,
																cinCode, cinVerbiage, trayLevel, crrtt, dtm, rateMax)
			If Not String.IsNullOrWhiteSpace(strCinCodeErrors) Then
				strInvalid_Trays = strCinCodeErrors
			End If
			' Maps the tray's Automation_or_Presort text to the process code number expected by
			' checkValidTrayType. Sort type 1 forces 1, PRESORT picks 1 or 4 by handling,
			' PRESORTED picks 3 or 4 by SimpleMachinable, and an unknown value stays 0.
			Dim entryCodeValue = rr.AutoPresort
			Dim processCodeValue = 0
			If ("CARRIERROUTE" = entryCodeValue OrElse 1 = sortType) Then
				processCodeValue = 1
			ElseIf "AUTOMATION" = entryCodeValue Then
				processCodeValue = 2
			ElseIf "MACHINABLE" = entryCodeValue Then
				processCodeValue = 3
			ElseIf "NONMACHINABLE" = entryCodeValue Then
				processCodeValue = 4
			ElseIf "PRESORT" = entryCodeValue Then
				If 1 = st_sortInfo(actualCinCode).Handling OrElse
										1 = sortType Then
					processCodeValue = 1
				Else
					processCodeValue = 4
				End If
			ElseIf "COSACKED" = entryCodeValue Then
				processCodeValue = 5
			ElseIf "MERGED" = entryCodeValue Then
				processCodeValue = 6
			ElseIf "PRESORTED" = entryCodeValue Then
				If soptions.SimpleMachinable Then
					processCodeValue = 3
				Else
					processCodeValue = 4
				End If
			End If
			If Not USSVValidTrayType.checkValidTrayType(soptions, processCodeValue, trayLevel, cntrtype) Then
				strInvalidTrayType = "A tray level was created that is invalid for the specified sort." & vbNewLine
			End If
			' Saved for the run detection on the next row.
			lastDestination = PkgDestination
			lastTrayLevel = trayLevel

			Dim isLastRecord = (rowIndex = qGrouped.Count - 1)
			dr = dr + PresortPieces
			' The destination group closes on the last row or when the next row's destination
			' differs. sortinfo then receives the minimum piece count for the group, where 0 means
			' no minimum.
			If (isLastRecord OrElse PkgDestination <> qGrouped.ElementAtOrDefault(rowIndex + 1).Pd) Then
				Dim sortinfo = 0
				' An origin group needs only Groups(0).Min pieces.
				If ovr Then
					sortinfo = soptions.Groups(0).Min
				ElseIf "MADC" = trayLevel OrElse "MNDC" = trayLevel OrElse "MAAD" = trayLevel OrElse "OMX" = trayLevel Then
					sortinfo = 0
				Else
					If ("CR3" = trayLevel OrElse "CR5" = trayLevel OrElse "CRD" = trayLevel) AndAlso
											3 < soptions.PieceWeight AndAlso soptions.MailClass = USPSMailClass.Machinable_101 Then
						sortinfo = 0
					ElseIf 1 = st_sortInfo(actualCinCode).Handling AndAlso (trayLevel = "CR5S" OrElse trayLevel = "CR5") AndAlso
							soptions.MailClass = USPSMailClass.Machinable_101 Then
						sortinfo = 0
					ElseIf 1 = st_sortInfo(actualCinCode).Handling AndAlso soptions.PieceWeight * 16 > 3 AndAlso
					 "CRD" = trayLevel AndAlso ("1" = cntrtype OrElse "2" = cntrtype OrElse "E" = cntrtype) AndAlso
					 soptions.MailClass <> USPSMailClass.Periodicals_102 AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) Then
						' Uses the container's group; when GetAnyInteger yields 0, group 2 is
						' used, and 85 percent is floored, e.g. a max of 400 gives 340.
						Dim i3 = GetAnyInteger(cntrtype)
						If 0 = i3 Then i3 = 2
						sortinfo = Floor(soptions.Groups(i3).Max * 0.85)
					ElseIf "T" = cntrtype AndAlso
						 "FLAT" = soptions.PieceType AndAlso "TRAY" = soptions.ForceSortType _
						AndAlso soptions.MailClass = USPSMailClass.Standard_100 AndAlso 2 = st_sortInfo(actualCinCode).Handling AndAlso
						(Not ovr) AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) Then
						sortinfo = 90
					ElseIf "T" = cntrtype AndAlso
											"FLAT" = soptions.PieceType AndAlso "TRAY" = soptions.ForceSortType _
										AndAlso soptions.MailClass = USPSMailClass.Machinable_101 AndAlso (Not ovr) AndAlso
										Not (MFlat AndAlso soptions.AllowOverFlow) Then
						If "CR5S" = trayLevel OrElse "CR5" = trayLevel Then
							sortinfo = 0

						Else
							' This is the piece count that reaches 15 lb, e.g. 4 oz pieces need 15
							' / 0.25 = 60, while 1 oz pieces would need 240 and are capped at 125.
							sortinfo = Math.Ceiling(15 / (soptions.PieceWeight / 16))
							If sortinfo > 125 Then
								sortinfo = 125
							End If

						End If
					ElseIf "T" = cntrtype AndAlso
								"FLAT" = soptions.PieceType AndAlso "TRAY" = soptions.ForceSortType _
								AndAlso soptions.MailClass = USPSMailClass.Standard_100 AndAlso 2 = st_sortInfo(actualCinCode).Handling AndAlso ovr Then
						sortinfo = 0
					ElseIf "T" = cntrtype AndAlso
								"FLAT" = soptions.PieceType AndAlso "TRAY" = soptions.ForceSortType _
								AndAlso soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso (Not ovr) AndAlso
								Not (MFlat AndAlso soptions.AllowOverFlow) Then
						sortinfo = 24
					ElseIf "T" = cntrtype AndAlso
										"FLAT" = soptions.PieceType Then
						' This is the piece count that reaches the 8 inch tub height, e.g. 0.25
						' inch pieces need 32.
						sortinfo = Math.Ceiling(8 / soptions.PieceThickness)
					ElseIf "1" = cntrtype OrElse "2" = cntrtype Then
						If soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso 1 = st_sortInfo(actualCinCode).Handling Then
							sortinfo = 6
						ElseIf soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso 4 = st_sortInfo(actualCinCode).Handling Then
							sortinfo = 24
						Else


							If soptions.MailClass = USPSMailClass.Standard_100 AndAlso (4 = st_sortInfo(actualCinCode).Handling OrElse 3 = st_sortInfo(actualCinCode).Handling) Then
								' 85 percent of the container's maximum, rounded up, e.g. 400
								' gives 340.
								sortinfo = Math.Ceiling(soptions.Groups(GetAnyInteger(cntrtype)).Max * 0.85)
							ElseIf soptions.MailClass = 101 AndAlso 1 = st_sortInfo(actualCinCode).Handling Then
								If "CR3" = trayLevel Then
									sortinfo = 20
								ElseIf "CR5" = trayLevel Then
									sortinfo = 10
								Else
									sortinfo = Math.Ceiling(soptions.Groups(GetAnyInteger(cntrtype)).Max * 0.85)
								End If
							Else
								sortinfo = 150
							End If
						End If
					ElseIf soptions.MailClass = 103 AndAlso soptions.PieceType = "PARCEL" Then
						If soptions.PieceWeight / 16 > 2 Then
							' Parcels over 2 lb need 20 lb (320 oz) in pieces, e.g. 40 oz pieces
							' need 8; lighter parcels need 10 pieces.
							sortinfo = Math.Ceiling(320 / soptions.PieceWeight)
						Else
							sortinfo = 10
						End If
					ElseIf "R" = cntrtype Then
						' The piece count that reaches 10 lb, e.g. 4 oz pieces need 40.
						sortinfo = Math.Ceiling(10 / (soptions.PieceWeight / 16))
					ElseIf "S" = cntrtype Then
						If soptions.MailClass = USPSMailClass.Machinable_101 Then
							If (1 = st_sortInfo(actualCinCode).Handling _
								AndAlso trayLevel.StartsWith("CR5")) Then
								sortinfo = 10

							ElseIf (6 = st_sortInfo(actualCinCode).Handling _
								AndAlso trayLevel.StartsWith("M5D")) Then
								sortinfo = 10

							ElseIf soptions.PieceWeight < 1.92 Then
								sortinfo = 125
							Else
								sortinfo = Math.Ceiling(15 / (soptions.PieceWeight / 16))
							End If

						ElseIf soptions.MailClass = USPSMailClass.Periodicals_102 Then
							If 1 = st_sortInfo(actualCinCode).Handling AndAlso
							   "|3DG|CR3|".Contains(trayLevel) Then
								sortinfo = 6
							ElseIf 6 = st_sortInfo(actualCinCode).Handling AndAlso
									"|M3D|".Contains(trayLevel) Then
								sortinfo = 6
							Else
								sortinfo = 24
							End If
						ElseIf soptions.MailClass = USPSMailClass.Parcel_103 Then
							If "FLAT" = soptions.PieceType Then
								' Flat sacks need 20 pieces unless 20 pieces would weigh 20 lb or
								' more; then they need the count reaching 20 lb, e.g. 20 oz pieces
								' need ceiling(20 / 1.25) = 16.
								If (20 * soptions.PieceWeight / 16 < 20) Then
									sortinfo = 20
								Else
									sortinfo = Math.Ceiling(20 / (soptions.PieceWeight / 16))
								End If
							End If
						Else
							sortinfo = 2048
						End If

					ElseIf ("FSS" = trayLevel) AndAlso (soptions.MailClass = USPSMailClass.Periodicals_102 OrElse soptions.MailClass = USPSMailClass.Machinable_101) Then
						If soptions.MailClass = USPSMailClass.Periodicals_102 Then
							sortinfo = 24
						ElseIf soptions.MailClass = USPSMailClass.Machinable_101 Then
							sortinfo = Math.Ceiling(15 / (soptions.PieceWeight / 16))
							If sortinfo > 125 Then
								sortinfo = 125
							End If
						End If
					ElseIf "R" <> cntrtype AndAlso "S" <> cntrtype Then
						If soptions.MailClass = USPSMailClass.Machinable_101 Then
							sortinfo = 125
						Else
							sortinfo = 150
						End If

					End If
				End If
				' Variable-piece jobs judge thickness instead of sortinfo. The limits 8.7125,
				' 17.85 and 18.4875 are 85 percent of the 10.25, 21 and 21.75 inch capacities used
				' in the overfill checks.
				If soptions.SimpleVariablePiece Then
					Dim qty = 0
					If oneFootList.ContainsKey(PkgDestination) Then
						qty = oneFootList(PkgDestination)
					End If
					' A new sort number restarts the count, so only a second thin mixed tray in
					' one sort number is reported.
					If actualCinCode <> lastSortNum Then
						lastSortNum = actualCinCode
						oneFootEMM = 0
					End If
					If ("MAAD" = trayLevel) OrElse ("MADC" = trayLevel) OrElse ("MNDC" = trayLevel) Then
						If ("1" = cntrtype AndAlso TrayThickness < 8.7125) OrElse
								   (("2" = cntrtype AndAlso TrayThickness < (21 * 0.85)) OrElse
								   ("E" = cntrtype AndAlso TrayThickness < 18.4875)) Then

							oneFootEMM += 1
							If oneFootEMM >= 2 Then
								strSuitablePieces = $"Failed to create a suitable number of pieces to the destination ({PkgDestination}) [# {sortedTrayNum} 1 foot].{vbNewLine}"
							End If
						End If
					ElseIf "FSF" = trayLevel Then
						If ("1" = cntrtype AndAlso TrayThickness < 8.7125) OrElse
								   (("2" = cntrtype AndAlso TrayThickness < (21 * 0.85)) OrElse
								   ("E" = cntrtype AndAlso TrayThickness < 18.4875)) Then
							' The first thin FSF tray to a destination is recorded in the
							' pipe-delimited list; a second one to the same destination is
							' reported.
							If oneFLTList.Contains($"|{PkgDestination}|") Then
								strSuitablePieces = $"Failed to create a suitable number of pieces to the destination ({PkgDestination}) [# {sortedTrayNum}{cntrtype}].{vbNewLine}"
							Else
								oneFLTList &= $"|{PkgDestination}|"
							End If
						End If
					ElseIf "1" = cntrtype Then
						' Handling 3 judges the current tray's thickness. Handling 2 judges the
						' group's pieces plus the reduced-overflow pieces to the destination
						' against 150.
						If Not ovr AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso
										dr <> 0 AndAlso (3 = st_sortInfo(actualCinCode).Handling AndAlso TrayThickness < 8.7125 OrElse 2 = st_sortInfo(actualCinCode).Handling AndAlso dr + qty < 150) Then
							strSuitablePieces = $"Failed to create a suitable number of pieces to the destination ({PkgDestination}) [# {sortedTrayNum} 1foot].{vbNewLine}"
						End If
					ElseIf "2" = cntrtype Then
						If Not ovr AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso
										dr <> 0 AndAlso (3 = st_sortInfo(actualCinCode).Handling AndAlso TrayThickness < (21 * 0.85) OrElse 2 = st_sortInfo(actualCinCode).Handling AndAlso dr + qty < 150) Then
							strSuitablePieces = $"Failed to create a suitable number of pieces to the destination ({PkgDestination}) [# {sortedTrayNum} 2foot].{vbNewLine}"
						End If
					ElseIf "E" = cntrtype Then
						If Not ovr AndAlso Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso
										dr <> 0 AndAlso (3 = st_sortInfo(actualCinCode).Handling AndAlso TrayThickness < 18.4875 OrElse 2 = st_sortInfo(actualCinCode).Handling AndAlso dr + qty < 150) Then

							strSuitablePieces = $"Failed to create a suitable number of pieces to the destination ({PkgDestination}) [# {sortedTrayNum} EMM].{vbNewLine}"
						End If
					Else
						strSuitablePieces = $"Unknown Container type for variable piece.  Type = {cntrtype}{vbNewLine}"
					End If
				ElseIf (sortinfo > (dr + 1)) AndAlso Not ovr AndAlso
									Not (MFlat AndAlso soptions.AllowOverFlow) AndAlso
									dr <> 0 Then
					If soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso soptions.AllowPeriodicalPresortSixPieceTray Then
						'Do nothing
					Else
						' A group still passes when its thickness reaches 85 percent of its
						' container. A tub passes when one more piece would pass 8 inches,
						' matching the test used for single tubs.
						If "1" = cntrtype AndAlso (dr * soptions.PieceThickness >= 8.7125) Then
							'Do nothing
						ElseIf "2" = cntrtype AndAlso (dr * soptions.PieceThickness >= (21 * 0.85) OrElse (dr * soptions.PieceThickness > 10.25 AndAlso soptions.AllowOverFlow)) Then
							'nop
						ElseIf "E" = cntrtype AndAlso (dr * soptions.PieceThickness >= 18.4875) Then
							'Do nothing
						ElseIf "T" = cntrtype AndAlso dr * soptions.PieceThickness > (8 - soptions.PieceThickness) Then
							'Do nothing
						ElseIf trayLevel <> "FSF" AndAlso trayLevel <> "CR3" AndAlso trayLevel <> "CR5" Then
							strSuitablePieces = $"Failed to create a suitable number of pieces in container '{cntrtype}' {dr} to the destination ({PkgDestination}).{vbNewLine}"
						End If
					End If
				End If
				' Resets the total for the next destination group.
				dr = 0
			End If
			' Remembered for the MFlat test on the next row.
			sCarrierRoute = PkgDestination

		Next


		' Judges the summed flat tubs: Standard needs 90 pieces and Periodicals needs 24.
		' Machinable is judged only for container code "T" when the 8 inch piece count is below
		' both maxPiecesInTray and Groups(2).Min, e.g. 0.25 inch pieces need 32.
		For Each kvp In sumUnderfilled
			If (soptions.MailClass = USPSMailClass.Standard_100) Then
				If (kvp.Value < 90) Then
					strUnderfilled_Trays = $"A flat tray ((3)sortNumber + (9)pkgDest + trayLevel) {kvp.Key} was created underfilled ({kvp.Value}) that Is Not origin And Not a valid overflow.{vbNewLine}"
				End If
			ElseIf (soptions.MailClass = USPSMailClass.Machinable_101) Then
				Dim WorkInt As Integer = GetAnyInteger(kvp.Key.Substring(0, 3))

				Dim maxPieceCount = maxPiecesInTray
				If soptions.Groups(2).Min < maxPiecesInTray Then maxPieceCount = soptions.Groups(2).Min
				If soptions.USContainerTypeCode = "T" AndAlso (8 / soptions.PieceThickness) < maxPieceCount Then
					maxPieceCount = Floor(8 / soptions.PieceThickness)
					If kvp.Value < maxPieceCount Then
						strUnderfilled_Trays = $"A marketing flat tray ((3)sortNumber + (9)pkgDest + trayLevel) {kvp.Key} was created underfilled ({kvp.Value}/{maxPieceCount}) that is not origin and not a valid overflow.{vbNewLine}"
					End If
				End If
			ElseIf soptions.MailClass = USPSMailClass.Periodicals_102 AndAlso kvp.Value < 24 Then
				strUnderfilled_Trays = $"A flat tray ((3)sortNumber + (9)pkgDest + trayLevel) {kvp.Key} was created underfilled ({kvp.Value}) that is not origin and not a valid overflow.{vbNewLine}"

			End If
		Next

		strMergedContainers = CheckMergedContainers(soptions, dtm, cacheLabelList)

		' The open-destination check runs only for letter jobs that allow overflow, in mail class
		' 100 or 101, whose first sort entry has handling 2 or 3.
		If soptions.AllowOverFlow AndAlso soptions.PieceType = "LETTER" AndAlso (3 = st_sortInfo(0).Handling OrElse 2 = st_sortInfo(0).Handling) AndAlso
				 (soptions.MailClass = 100 OrElse soptions.MailClass = 101) Then
			strOpenDestinationFound = CheckReducedOverflow(soptions, dtm, cacheLabelList, st_sortInfo)
		End If
		strTrayLevels = CheckProperTrayLevel(soptions, dtm, cacheLabelList)
		Dim strTray_Pkg_Dests = (strTray_Line_1_Found & strA)

		' Concatenates the categories in a fixed order; empty categories contribute nothing.
		Return strTray_Pkg_Dests & strInvalid_Trays & strInvalidTrayType & strInvalidTrays & strReduced_Overflow &
				strTwo_foot_Trays & strUnderfilled_Trays & strMergedContainers & strCarrierRouteTray & strSuitablePieces &
				 strRateCodes & varDEntryCode & strOpenDestinationFound & strTrayLevels & strMultiple_1_foot_Trays & strOverflow
	End Function

End Module
