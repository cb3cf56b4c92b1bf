' Builds one fixed-width text record for each tray and pallet in a segment and appends it to
' csm.Data, counting each one in csm.RecordCount. It first loads a locale lookup table from the
' Pave.mdb Access database. It then runs one UNION query over the trays and pallets in
' sgmt.PalletList, joined to subsortdetails and to per-tray firm piece totals. Rows come back with
' all trays first and then all pallets, each group in listOrder. The loop carries state from row
' to row (sequence number, current sort number and its locale, previous destination), so the
' output depends on that order.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

Partial Module ussort_modMailDat24
	''' <summary>
	''' csm is changed in place: each row adds a line to csm.Data and one to RecordCount, even when
	''' the row later throws on an unknown container level.
	''' </summary>
	Private Sub GenerateContainerSummaryFile(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef csm As MailDatFilePiece, ByRef sgmt As EFileOptions.Segment)
		Const secName As String = "CSM File"
		' Sets the module-level currentSection to the translated section name before any database
		' work starts.
		currentSection = Lt(secName)
		Dim sort As String = String.Empty
		Dim locale As String = String.Empty
		' Holds the whole DROP_SHIP_ADDRESS lookup, read in memory by every GetLocale call below.
		Dim codr As New DataTable

		' Find out if we are using keyCode or Locale to match.
		Dim SQL As String
		' Opened read-only; it is separate from the db connection that supplies the trays and
		' pallets.
		Using dbr As New DBOLE(modUSSettings.GetUSDataCurrentPath & "\Pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
			' A locale column is used when present. Otherwise keyCode is used from its second
			' character on. Either way codr gets three columns in the same order.
			If dbr.DoesFieldExist("DROP_SHIP_ADDRESS", "locale") Then
				SQL = "SELECT [locale], [zip], [code] FROM [DROP_SHIP_ADDRESS]"
			ElseIf dbr.DoesFieldExist("DROP_SHIP_ADDRESS", "keyCode") Then
				SQL = "SELECT mid([keyCode],2), [zip], [code] FROM [DROP_SHIP_ADDRESS]"
			Else
				Throw New Exception(Lt("DROP_SHIP_ADDRESS table is missing keyCode and locale field, please update data."))
			End If

			' The adapter opens and closes the connection itself and copies every row into codr.
			Using dal As New OleDb.OleDbDataAdapter(SQL, dbr.connection)
				dal.Fill(codr)
			End Using
		End Using

		' Row counter starting at zero. It is incremented before first use, so the first record is
		' sequence 1.
		Dim iSeq As Integer = 0
		' Starts empty, so the first row counts as a new destination unless its cDest is also
		' empty.
		Dim lastDest As String = ""
		' Declared outside the loop, so its value persists from one row to the next.
		Dim iCover As Double
		Dim sQuery As String
		Dim bOver As Boolean
		Dim bSameDest As Boolean

		Dim firmTray As New StringBuilder()

		' Per pallet, tray and non-empty firm, firmPieces is the summed presort pieces minus the
		' number of bundle rows. For example, two bundles of 10 and 6 give 16 - 2 = 14.
		firmTray.Append("(select [pallet_ID], [tray_num], sum([PRESORT_PIECES]) - count(*) as firmPieces, [FIRM] FROM [bundle] ") _
			 .Append("WHERE [FIRM] <> '' ") _
			 .Append("GROUP BY [pallet_id], [tray_num], [FIRM]) AS a")

		' Tray half of the UNION. unionPart 0 makes trays sort before pallets.
		Dim strTray As String = "t.[TRAY_SIZE] as cSize, t.[PRESORT_PIECES] as pieceCount, t.[PKG_DEST] as cDest, " _
								 & "t.[TRAY_LEVEL] as cLevel, s.[SortNumber], t.[CONTAINER_TYPE] as CType, t.[ORDER_REPORT] as listOrder, " _
								 & "t.[TRAY_ZIP] as cZip, t.[TRAY_LINE1] as line1, t.[CIN_VERBIAGE] as cin, t.[CIN_CODE] as cinCode, " _
								 & "t.[barcode], t.[DEntryCode], t.[Pallet_ID] as parentID, a.[FIRM], a.[firmPieces], s.[EntryLevel], " _
								 & "s.[EntryZip], s.[DEntryDDU], s.[DEntrySCF], s.[DEntryADC], s.[DEntryASF], s.[DEntryNDC], 0 as unionPart "

		' Pallet half, matching the tray list column for column so the UNION lines up. Size is
		' fixed at '3', type at 'P', parentID is empty and unionPart is 1.
		Dim strPlt As String = "'3' as cSize, p.[PRESORT_PIECES] as pieceCount, p.[Pallet_Dest] as cDest, " _
								& "p.[Pallet_Level] as cLevel, p.[SortNumber], 'P' as cType, p.[Pallet_ID] as listOrder, " _
								& "p.[Pallet_Dest] as cZip, p.[Pallet_line1] as line1, p.[Pallet_line2] as cin, " _
								& "0 as cinCode, p.[barcode], p.[DEntryCode], '' as parentID, a.[FIRM], a.[firmPieces], " _
								& "s.[EntryLevel], s.[EntryZip], s.[DEntryDDU], s.[DEntrySCF], " _
								& "s.[DEntryADC], s.[DEntryASF], s.[DEntryNDC], 1 as unionPart "

		' PalletList values go into the IN lists as raw text. UNION drops fully identical rows. A
		' pallet with several firm groups matches several rows of a, so it yields one record for
		' each match.
		sQuery = "select " & strTray _
			& " FROM ([tray] AS t INNER JOIN [subsortdetails] AS s ON t.[sortNumber] = s.[sortNumber]) LEFT JOIN " & firmTray.ToString _
			& " ON (t.[TRAY_NUM] = a.[tray_num]) AND (t.[Pallet_ID] = a.[pallet_ID]) " _
			& "WHERE t.[Pallet_ID] in (" & String.Join(",", sgmt.PalletList) _
			& ") " _
			& " UNION " _
			& "select " & strPlt _
			& " FROM ([Pallet] as p INNER JOIN [subsortdetails] AS s ON p.[sortNumber] = s.[sortNumber]) LEFT JOIN " & firmTray.ToString _
			& " ON (p.[pallet_id] = a.[pallet_Id]) WHERE p.[pallet_id] in (" & String.Join(",", sgmt.PalletList) & ") ORDER BY [unionPart], [listOrder]"

		' Runs on the caller's db connection, which must already be open.
		Using cmd As New OleDb.OleDbCommand(sQuery, db.connection)
			Using rst = cmd.ExecuteReader
				While rst.Read
					bOver = False
					bSameDest = False
					iSeq += 1
					csm.RecordCount += 1
					Dim zDestination As String = FVS(rst, "DEntryCode")
					Dim cSize As String = FVS(rst, "cSize")
					Dim cLevel As String = FVS(rst, "cLevel")
					' Upper-casing here affects only sortLvl. The later Select Case blocks read
					' cType as stored.
					Dim [cType] = UCase(FVS(rst, "cType"))
					Dim sortLvl As String
					Select Case [cType]
						Case "S", "R" : sortLvl = "S"
						Case "P" : sortLvl = "P"
						Case Else : sortLvl = "T"
					End Select

					' The locale lookup runs again only when SortNumber differs from the previous
					' row. A sort number that recurs after a gap is looked up again.
					If sort <> FVS(rst, "SortNumber") Then
						sort = FVS(rst, "SortNumber")
						locale = GetLocale(codr, FVS(rst, "EntryZip"), FVS(rst, "EntryLevel"))
						If String.IsNullOrWhiteSpace(locale) AndAlso FVS(rst, "EntryLevel") = "NONE" Then
							' An origin locale of ABC123 becomes LOCABC123. With no origin locale
							' configured, ORIGIN is used.
							If String.IsNullOrWhiteSpace(soptions.OrigLocale) Then
								locale = "ORIGIN"
							Else
								' Values longer than 9 characters are cut to 9; shorter
								' values are kept whole.
								locale = Left("LOC" & soptions.OrigLocale, 9)
							End If
						End If
					End If

					Dim line As String = ""
					If soptions.PieceType = "LETTER" Or soptions.ForceSortType = "TRAY" Then
						' For LETTERS we compute it differently
						' and it can be more than one container...
						' as we are ignoring Firm Pallets
						If cSize = "1" Then
							' Letters or forced trays: cover is the tray count times 100. For
							' example, 450 pieces with a group max of 200 gives Ceiling(2.25) *
							' 100 = 300. Size 1 uses Groups(1); every other size uses Groups(2).
							iCover = Ceiling(FVD(rst, "pieceCount") / soptions.Groups(1).Max) * 100
						Else
							iCover = Ceiling(FVD(rst, "pieceCount") / soptions.Groups(2).Max) * 100
						End If
					Else
						' Other mail collapses cover to 100 or 0. It compares the value left from
						' the previous row, which is zero on the first row.
						If iCover >= soptions.Groups(2).Min Then
							iCover = 100
						Else
							iCover = 0
						End If
					End If

					' Compares against the previous row's cDest. lastDest is updated only after
					' all the overflow checks.
					If lastDest = FVS(rst, "cDest") Then
						bSameDest = True
					End If

					' The flag starts True, and each branch below clears it when the container
					' falls under its threshold.
					bOver = True

					' Container type codes 12 and E get the level- and class-specific thresholds.
					' Every other code goes through the flat-tray test further down.
					If soptions.USContainerTypeCode = "12" Or soptions.USContainerTypeCode = "E" Then
						If cLevel = "MADC" Or cLevel = "MNDC" Or cLevel = "MAAD" Or cLevel = "OMX" Then
							bOver = False
						ElseIf soptions.PieceWeight > 3 And soptions.MailClass = 101 And (cLevel = "CR3" Or cLevel = "CR5" Or cLevel = "CRD") Then
							' Don't overrun them.
						ElseIf soptions.PieceType = "LETTER" And 1 = soptions.Groups(0).Min Then
							' Don't overrun trays in pallets.
						ElseIf soptions.MailClass = 102 And soptions.AllowPeriodicalPresortSixPieceTray Then
							' Periodical six-piece trays: fewer than 6 pieces, not origin, and
							' either a new destination or overflow disallowed.
							If 6 > FVI(rst, "pieceCount") And Not IsOrigin(FVS(rst, "cDest")) And (bSameDest = False Or soptions.AllowOverFlow = False) Then
								bOver = False
							End If

						ElseIf 4 = FVI(rst, "SortNumber") And soptions.MailClass = 102 Then
							' Sort number 4 for class 102 uses a 24-piece threshold under the same
							' origin and destination conditions.
							If 24 > FVI(rst, "pieceCount") And Not IsOrigin(FVS(rst, "cDest")) And (bSameDest = False Or soptions.AllowOverFlow = False) Then
								bOver = False
							End If
						Else
							' Carrier-route tests apply only when sortNumber is 1 and PieceWeight
							' * 16 exceeds 3. For example, a weight of 0.25 gives 4 and enters
							' this branch.
							If 1 = FVI(rst, "sortNumber") And soptions.PieceWeight * 16 > +3 Then
								' CR3 needs twice the Groups(0) minimum; CR5 and CR5S need the
								' minimum itself.
								If cLevel = "CR3" And FVI(rst, "pieceCount") < (2 * soptions.Groups(0).Min) Then
									bOver = False
								ElseIf cLevel = "CR5" And FVI(rst, "pieceCount") < soptions.Groups(0).Min Then
									bOver = False
								ElseIf cLevel = "CR5S" And FVI(rst, "pieceCount") < soptions.Groups(0).Min Then
									bOver = False
								ElseIf cLevel = "CRD" And FVI(rst, "pieceCount") < +24 And soptions.MailClass = 102 And (bSameDest = False Or soptions.AllowOverFlow = False) And Not soptions.AllowPeriodicalSixPieceCarrierRouteTray Then
									bOver = False
								ElseIf cLevel = "CRD" And FVI(rst, "pieceCount") < 6 And soptions.MailClass = 102 And (bSameDest = False Or soptions.AllowOverFlow = False) And soptions.AllowPeriodicalSixPieceCarrierRouteTray Then
									bOver = False
								ElseIf cLevel = "CRD" And iCover < 85 And soptions.MailClass = 102 And (bSameDest = False Or soptions.AllowOverFlow = False) Then
									bOver = False
								End If
							Else
								' All other cases clear the flag only when cover is below 85,
								' pieces are below 150, the destination is not origin, and the
								' destination is new or overflow is disallowed.
								If iCover < 85 And FVI(rst, "pieceCount") < 150 And Not IsOrigin(FVS(rst, "cDest")) And (bSameDest = False Or soptions.AllowOverFlow = False) Then
									bOver = False
								End If
							End If
						End If
					Else
						' Only flat trays whose stored type is exactly T are tested. The merged
						' levels always clear the flag.
						If "T" = FVS(rst, "cType") And soptions.PieceType = "FLAT" Then
							If cLevel = "MADC" Or cLevel = "MNDC" Or cLevel = "MAAD" Or cLevel = "OMX" Then
								bOver = False
							ElseIf soptions.ForceSortType = "TRAY" And (soptions.MailClass = 100 And 2 = FVI(rst, "sortNumber") Or soptions.MailClass = 101) Then
								' Fewer than 90 pieces clears the flag, unless the count equals
								' the Groups(2) maximum.
								If FVI(rst, "pieceCount") < 90 And Not IsOrigin(FVS(rst, "cDest")) And (bSameDest = False Or soptions.AllowOverFlow = False) And Not (soptions.Groups(2).Max = FVI(rst, "pieceCount")) Then
									bOver = False
								End If
							ElseIf soptions.ForceSortType = "TRAY" And soptions.MailClass = 102 Then
								If FVI(rst, "pieceCount") < +24 And Not IsOrigin(FVS(rst, "cDest")) And (bSameDest = False Or soptions.AllowOverFlow = False) And Not (soptions.Groups(2).Max = FVI(rst, "pieceCount")) Then
									bOver = False
								End If
							Else
								' Thickness test: 30 pieces at 0.25 gives (30 + 1) * 0.25 = 7.75,
								' below 8, so the flag clears. Class 100 co-trayed flats skip the
								' same-destination exemption.
								If (FVI(rst, "pieceCount") + 1) * soptions.PieceThickness < 8 And Not IsOrigin(FVS(rst, "cDest")) And (bSameDest = False Or soptions.AllowOverFlow = False Or (soptions.MailClass = 100 And soptions.PieceType = "FLAT" And soptions.CoTraying)) Then
									bOver = False
								End If
							End If
						End If
					End If

					' Saved for the next row's same-destination check.
					lastDest = FVS(rst, "cDest")

					' Maps container level to a code. Some levels get a code only for certain sort
					' levels; otherwise cCode stays empty and the row throws below.
					Dim cCode As String = ""
					If cLevel = "M5DS" Then
						cCode = "Q"

					ElseIf cLevel = "M5D" Then
						cCode = "H"

					ElseIf cLevel = "CRD" Then
						cCode = "A"
					ElseIf cLevel = "CR5S" Then
						cCode = "D"
					ElseIf cLevel = "CR5" Then
						cCode = "B"
					ElseIf cLevel = "CR3" Then
						If sortLvl = "S" Or sortLvl = "T" Then
							cCode = "C"
						End If
					ElseIf cLevel = "FSS" Then
						cCode = "E"
					ElseIf cLevel = "FSF" Then
						cCode = "F"
					ElseIf cLevel = "5DGS" Then
						' And binds tighter than Or here: (automation with machinable or presort)
						' or cotrayed gives N, else machinable-type options give M, else
						' automation gives P.
						If soptions.SimpleAutomation And (soptions.SimpleMachinable Or soptions.SimplePresort) Or soptions.SimpleCotrayed Then
							cCode = "N"
						ElseIf soptions.Machinable Or soptions.SimplePresort Or soptions.SimpleNonMachinable Then
							cCode = "M"
						ElseIf soptions.SimpleAutomation Then
							cCode = "P"
						End If
					ElseIf cLevel = "5DG" Then
						If soptions.SimpleAutomation And (soptions.SimpleMachinable Or soptions.SimplePresort) Or soptions.SimpleCotrayed Then
							cCode = "G"
						ElseIf soptions.Machinable Or soptions.SimplePresort Or soptions.SimpleNonMachinable Then
							cCode = "I"
						ElseIf soptions.SimpleAutomation Then
							cCode = "J"
						End If
					ElseIf cLevel = "M3D" Then
						cCode = "U"
					ElseIf cLevel = "3DGS" Then
						If sortLvl = "T" Then
							cCode = "V"
						End If
					ElseIf cLevel = "3DG" Then
						If sortLvl = "S" Or sortLvl = "T" Then
							If soptions.SimpleAutomation And (soptions.SimpleMachinable Or soptions.SimplePresort) Or soptions.SimpleCotrayed Then
								cCode = "R"
							ElseIf soptions.Machinable Or soptions.SimplePresort Or soptions.SimpleNonMachinable Then
								cCode = "T"
							ElseIf soptions.SimpleAutomation Then
								cCode = "S"
							End If
						Else
							' A 3DG pallet gets U, the same code as M3D.
							cCode = "U"
						End If
					ElseIf cLevel = "OSCF" Then
						If sortLvl = "P" Then
							cCode = "AR"
						End If

					ElseIf cLevel = "SCF" Then
						If sortLvl = "S" Or sortLvl = "T" Or sortLvl = "P" Then
							cCode = "X"
						End If
					ElseIf cLevel = "PSCF" Then
						If sortLvl = "P" Then
							cCode = "Y"
						End If
					ElseIf cLevel = "ADC" Then
						cCode = "Z"
					ElseIf cLevel = "AADC" Then
						If sortLvl = "P" Or sortLvl = "T" Then
							cCode = "AA"
						End If
					ElseIf cLevel = "PADC" Then
						If sortLvl = "P" Then
							cCode = "AI"
						End If
					ElseIf cLevel = "ASF" Then
						If sortLvl = "S" Or sortLvl = "T" Or sortLvl = "P" Then
							cCode = "AD"
						End If
					ElseIf cLevel = "NDC" Then
						If sortLvl = "S" Or sortLvl = "T" Or sortLvl = "P" Then
							cCode = "AE"
						End If
					ElseIf cLevel = "PNDC" Then
						If sortLvl = "P" Then
							cCode = "AF"
						End If
					ElseIf cLevel = "OMX" Then
						cCode = "AH"
					ElseIf cLevel = "MADC" Then
						cCode = "AB"
					ElseIf cLevel = "MAADC" Or cLevel = "MAAD" Then
						If sortLvl = "T" Then
							cCode = "AC"
						End If
					ElseIf cLevel = "MNDC" Then
						If sortLvl = "P" Or sortLvl = "T" Or sortLvl = "S" Then
							cCode = "AG"
						End If
					End If

					If cCode = "" Then
						' An unmapped level aborts the whole file. Lines already added to csm.Data
						' stay there.
						Throw New Exception(Lt("Invalid container level in CSM"))
					End If

					' Record Type
					' Wokshare Container Id
					' Munc Level Sequence
					line &= SpaceFix(mdo.HDR_JobId, 8)
					' Segment ID padded to four digits follows the eight-character job ID.
					line &= ZeroPad(sgmt.ID, 4)

					'Record Type
					' No suffix for containers
					' Record type M = MagLine
					' Record type 1 = Merged NonMachinable Pallet (Odd Lot)
					' Record type 2 = Merged Self Pctg Tray (Odd Lot)
					' Record type 1 = Mailstream Pallet
					' Record Type T = Mailstream Pctg Trays
					' Record Type E = Pctg Letter Trays from our PMOD
					' Record Type F = Pctg Flat Trays 
					' Record Type S = Sleeves 
					' Record Type 8 = Segment Paper Change
					Select Case FVS(rst, "cType")
						' Matches the stored cType. Pallets (P) and lowercase values fall to Case
						' Else and are written as they stand.
						Case "1" : line &= SpaceFix("O", 2)
						Case "2" : line &= SpaceFix("T", 2)
						Case "E" : line &= SpaceFix("E", 2)
						Case "T" : line &= SpaceFix("F", 2)
						Case "R" : line &= SpaceFix("S", 2)
						Case "S" : line &= SpaceFix("S", 2)
						Case Else : line &= SpaceFix(FVS(rst, "cType"), 2)
					End Select
					' Container Type Code
					' Container Level
					' End of Sequence
					line &= cSize & DoubleFix(FVD(rst, "listOrder"), 5, 0, False) _
						& DoubleFix(iSeq, 6, 0, False) & SpaceFix("", 9) & SpaceFix(FVS(rst, "cZip"), 6) & SpaceFix(cCode, 2)

					' DestType
					' DestEntry
					' DestZip

					If FVS(rst, "EntryLevel") = "NONE" Then
						' With no entry level, origin ZIP is written first. The destination fields
						' then follow DEntryCode; a code outside N, B, F, A, S and D adds nothing
						' here.
						line &= SpaceFix(soptions.OrigZip, 6)
						Select Case zDestination
							Case "N" ' Origin
								line &= SpaceFix("O", 2) & SpaceFix(locale, 9) & SpaceFix(soptions.OrigZip, 9)
							Case "B" ' NDC
								' The entry ZIP is resolved first, and its locale is then looked
								' up at the matching D-level.
								Dim tloc As String = GetDestinationEntryZip(FVS(rst, "DEntryNDC"))

								' Record Type
								' Location Zip Code
								' Location City State
								line &= SpaceFix("K", 2) _
									& SpaceFix(GetLocale(codr, tloc, "DNDC"), 9) & SpaceFix(tloc, 9)
							Case "F" ' ASF
								Dim tloc As String = GetDestinationEntryZip(FVS(rst, "DEntryASF"))

								' Record Type
								' Location Zip Code
								' Location City State
								line &= SpaceFix("L", 2) _
									& SpaceFix(GetLocale(codr, tloc, "DASF"), 9) & SpaceFix(tloc, 9)
							Case "A" ' ADC
								Dim tloc As String = GetDestinationEntryZip(FVS(rst, "DEntryADC"))

								' Record Type
								' Location Zip Code
								' Location City State
								line &= SpaceFix("J", 2) _
									& SpaceFix(GetLocale(codr, tloc, "DADC"), 9) & SpaceFix(tloc, 9)
							Case "S" ' SCF
								Dim tloc As String = GetDestinationEntryZip(FVS(rst, "DEntrySCF"))

								' Record Type
								' Location Zip Code
								' Location City State
								line &= SpaceFix("C", 2) _
									& SpaceFix(GetLocale(codr, tloc, "DSCF"), 9) & SpaceFix(tloc, 9)
							Case "D" ' DDU
								Dim tloc As String = GetDestinationEntryZip(FVS(rst, "DEntryDDU"))

								' Record Type
								' Location Zip Code
								' Location City State
								line &= SpaceFix("E", 2) _
									& SpaceFix(GetLocale(codr, tloc, "DDU"), 9) & SpaceFix(tloc, 9)
						End Select
					Else
						' DNDC keeps five ZIP digits; DASF, DADC and DSCF keep three. Any other
						' entry level adds nothing here.
						If FVS(rst, "EntryLevel") = "DNDC" Then
							line &= SpaceFix(Left(FVS(rst, "EntryZip"), 5), 6) & SpaceFix("B", 2) _
											 & SpaceFix(locale, 9) & SpaceFix(FVS(rst, "EntryZip"), 9)

						ElseIf FVS(rst, "EntryLevel") = "DASF" Then
							line &= SpaceFix(Left(FVS(rst, "EntryZip"), 3), 6) & SpaceFix("B", 2) _
											 & SpaceFix(locale, 9) & SpaceFix(FVS(rst, "EntryZip"), 9)

						ElseIf FVS(rst, "EntryLevel") = "DADC" Then
							' Entry ZIPs that start with 07099 keep five digits, unlike other DADC
							' entries.
							If Left(FVS(rst, "EntryZip"), 5) = "07099" Then
								line &= SpaceFix(Left(FVS(rst, "EntryZip"), 5), 6) 'ELZ-3199 Band-Aid on Broken Water Pipe.	Keep this code until we have time to fix the CSM.	Band-Aid is to hide the problem.
							Else
								line &= SpaceFix(Left(FVS(rst, "EntryZip"), 3), 6) ' Always
							End If
							line &= SpaceFix("R", 2) _
											 & SpaceFix(locale, 9) & SpaceFix(FVS(rst, "EntryZip"), 9)
						ElseIf FVS(rst, "EntryLevel") = "DSCF" Then
							line &= SpaceFix(Left(FVS(rst, "EntryZip"), 3), 6) & SpaceFix("S", 2) _
											 & SpaceFix(locale, 9) & SpaceFix(FVS(rst, "EntryZip"), 9)

						End If
					End If
					' Location Zip Code
					' Location City State
					' Orig Entry
					' Orig Entry Zip
					' Parent Sequence Number
					If String.IsNullOrWhiteSpace(FVS(rst, "parentID")) Then
						' Pallets have an empty parentID and get six blanks. Trays get 3 plus the
						' five-digit pallet ID, the same six characters as that pallet's own
						' size-and-listOrder key.
						line &= SpaceFix("", 6)

					Else
						line &= "3" & DoubleFix(FVD(rst, "parentID"), 5, 0, False)
					End If

					'change driver dispatch# from test value to uniquely generated value per job
					line &= SpaceFix(mdo.Truck_DispatchNumber, 20)
					' Blank fields kept to preserve column positions.
					line &= SpaceFix("", 2)
					line &= SpaceFix("", 15)

					'created date
					line &= Replace(GetStandardDateTextFromDate(sgmt.MailingDate), "-", "")

					'Created time
					line &= SpaceFix("", 5)
					' verification Code
					line &= SpaceFix("", 8)
					' TransDateTYpe
					line &= SpaceFix("", 5)
					' TransDateTime
					line &= SpaceFix("", 8)

					'Seal Date (YYYYMMDD)
					line &= SpaceFix("", 1)
					' The segment mailing date with dashes removed fills the date field.
					line &= Replace(GetStandardDateTextFromDate(sgmt.MailingDate), "-", "")
					line &= SpaceFix("", 5)
					line &= SpaceFix("", 8)
					line &= SpaceFix("", 5)
					line &= SpaceFix("", 8)
					line &= SpaceFix("", 5)

					'shipdate
					line &= Replace(GetStandardDateTextFromDate(soptions.MailingDate), "-", "")
					' Ship date comes from the options' mailing date, not the segment's.
					line &= SpaceFix("", 5)

					'Piece Count
					line &= SpaceFix(FVS(rst, "pieceCount"), 8)

					' FB rows subtract the firm pieces. For example, 120 pieces with 14 firm
					' pieces writes 106; other rows repeat the piece count.
					If FVS(rst, "FIRM") = "FB" Then
						line &= SpaceFix((FVD(rst, "pieceCount") - FVD(rst, "firmPieces")).ToString, 8)
					Else
						line &= SpaceFix(FVS(rst, "pieceCount"), 8)
					End If

					'Weight
					Dim dblWts As Double = FVD(rst, "pieceCount") * (soptions.PieceWeight + soptions.PubRAWeight)
					' Weight has a floor of 1. For example, 50 pieces at 0.01 plus 0 gives 0.5,
					' which is raised to 1.
					If dblWts < 1 Then dblWts = 1
					line &= DoubleFix(dblWts, 8, 4, False)

					' The sequence number is written again here, this time in a 12-digit field.
					line &= DoubleFix(iSeq, 12, 0, False) & SpaceFix("R", 1) & SpaceFix("", 1)   ' Pretty much always R now.
					' L only for machinable letters; everything else gets P.
					If soptions.PieceType = "LETTER" And soptions.Machinable Then
						line &= SpaceFix("L", 1)
					Else
						line &= SpaceFix("P", 1)
					End If
					' The same weight is written a second time, after a zero count.
					line &= SpaceFix("", 10) & SpaceFix("", 1) & SpaceFix("", 6) & DoubleFix(0, 8, 0, False) & DoubleFix(dblWts, 8, 4, False)
					' Code by stored cType. R, S, P and any other value get 000.
					Select Case FVS(rst, "cType")
						Case "1" : line &= SpaceFix("004", 3)
						Case "2" : line &= SpaceFix("004", 3)
						Case "E" : line &= SpaceFix("006", 3)
						Case "T" : line &= SpaceFix("011", 3)
						Case Else : line &= SpaceFix("000", 3)
					End Select

					line &= SpaceFix("", 20) _
						& SpaceFix(mdo.CSM_TransportationCarrierID, 15) _
						& SpaceFix(mdo.FAST_ContentID, 9) _
						& SpaceFix(mdo.FAST_SchedulerID, 12) _
						& SpaceFix("N", 1) _
						& SpaceFix("", 3) _
						& SpaceFix("", 8) _
						& SpaceFix("", 5) _
						& SpaceFix("", 12) _
						& SpaceFix(FVS(rst, "Barcode"), 24) _
						& SpaceFix(FVS(rst, "Barcode"), 24)
					' Text over 30 characters continues from character 31 into the second 30-wide
					' field.
					If FVS(rst, "line1").Length > 30 Then
						line &= SpaceFix(Mid(FVS(rst, "line1"), 1, 30), 30) & SpaceFix(Mid(FVS(rst, "line1"), 31), 30)
					Else
						line &= SpaceFix(FVS(rst, "line1"), 30) & SpaceFix("", 30)
					End If
					' The second cin field is 20 wide, not 30.
					If FVS(rst, "cin").Length > 30 Then
						line &= SpaceFix(Mid(FVS(rst, "cin"), 1, 30), 30) & SpaceFix(Mid(FVS(rst, "cin"), 31), 20)
					Else
						line &= SpaceFix(FVS(rst, "cin"), 30) & SpaceFix("", 20)
					End If
					' Line4 pretend
					line &= SpaceFix(soptions.OrigCity & " " & soptions.OrigState, 30) & SpaceFix("", 40) & SpaceFix("", 40) & SpaceFix(FVS(rst, "cinCode"), 4) _
							& SpaceFix("", 20) _
							& SpaceFix("", 1) _
							& SpaceFix(mdo.CSAAgreementID, 10) _
							& SpaceFix("00010101", 8) _
							& SpaceFix("00010101", 8) _
							& SpaceFix("00010101", 8) _
							& SpaceFix("00010101", 8) _
							& SpaceFix("00010101", 8) _
							& SpaceFix("00010101", 8) _
							& SpaceFix("00010101", 8) _
							& SpaceFix("", 6) _
							& SpaceFix("", 1) _
							& SpaceFix("", 8) _
							& SpaceFix("", 8) _
							& SpaceFix("O", 1) _
							& SpaceFix("", 39) _
							& "#"

					' Records are added in query order, so the file order matches iSeq.
					csm.Data.Add(line)
				End While
			End Using
		End Using
	End Sub

End Module
