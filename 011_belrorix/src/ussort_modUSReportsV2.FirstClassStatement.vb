' Builds the First-Class (or Ground Advantage) postage statement as a background report. It loads
' rate tables from the postage database, fills mailer, permit, coding, weight, count, container
' and pallet fields from the job database, then calls the lettered part builders for the rate
' sections. Text returned by any part builder is passed straight back and the totals are skipped.
' Otherwise the rate totals are summed into postage due and reduced by affixed postage and the
' module-level discountTotal. Any exception is turned into a returned message, so success is an
' empty string.
Imports System.Text.RegularExpressions

Partial Module ussort_modUSReportsV2

	''' <summary>
	''' db is the job database whose connection every count query on cmd uses; mdo only supplies the
	''' move-update method, and isFullService is passed through to part A.
	''' </summary>
	Function FirstClassPostageStatementTable(ByRef soptions As USSortOptions, ByRef db As DBOLE, ByRef isFullService As Boolean, ByRef mdo As EFileOptions) As String
		' Each rate starts at zero and is handed to a single part builder; their sum becomes
		' postage due, so any rate whose builder is not called adds nothing.
		Dim rateSingle, rateVariable, rateGroundAdvantage, rateExtraServices As Double
		Dim statementTable As String = ""
		Dim cmd As New OleDb.OleDbCommand
		cmd.Connection = db.connection

		Dim dtFirstClass As New DataTable
		Dim dtGroundAdvantage As New DataTable
		Dim dtExtraServices As New DataTable

		Try
			' The postage database is opened read-only and closed once loading ends, so the report
			' work below reads only the in-memory tables; the mail class decides whether the
			' First-Class or the Ground Advantage rate table is loaded.
			Using dbPost As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "US_Postage.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
				If soptions.MailClass = USPSMailClass.CLASS_FIRST_CLASS Then
					Using tcmd1 As New OleDb.OleDbCommand("SELECT * FROM FirstClass_K", dbPost.connection)
						dtFirstClass.Load(tcmd1.ExecuteReader())
					End Using
				Else
					Using tcmd2 As New OleDb.OleDbCommand("SELECT * FROM GroundAdvantage", dbPost.connection)
						dtGroundAdvantage.Load(tcmd2.ExecuteReader())
					End Using

				End If

				Using tcmd3 As New OleDb.OleDbCommand("SELECT * FROM Extra_Services", dbPost.connection)
					dtExtraServices.Load(tcmd3.ExecuteReader())
				End Using

			End Using

			' The report is keyed by the FirstClass section and the mailing date as yyyy-MM-dd; if
			' it cannot be initialized the error text is returned and nothing is filled.
			Using fcBGR As New BackGroundReport(db, "Postage_Statement_Table", "Postage_Statement_Table", "FirstClass", soptions.MailingDate.ToString("yyyy-MM-dd"))
				If Not fcBGR.IsInitialized Then
					Return Le("Failed to initialize report:First Class Postage Statement - ") & "FirstClass" & Space(1) & soptions.MailingDate.ToString("yyyy-MM-dd")
				End If

				'insert form values for the first class postage statement.
				'Permit Holder Address:
				DoPopulateMailerInformation(fcBGR, db, soptions.PermitHolder, "PERMIT_HOLDER_ADDRESS")
				'Mailing agent's address
				DoPopulateMailerInformation(fcBGR, db, soptions.MailingAgent, "MAILING_AGENT_ADDRESS")
				'Prepared for address:
				DoPopulateMailerInformation(fcBGR, db, soptions.PreparedFor, "ORGANIZATION_ADDRESS")

				fcBGR.InsertValue(db, "PERMIT_HOLDER_CUSTOMER_NO", soptions.PermitHolder.USMailerID.CRID, False)
				fcBGR.InsertValue(db, "MAILING_AGENT_CUSTOMER_NO", soptions.MailingAgent.USMailerID.CRID, False)
				fcBGR.InsertValue(db, "ORGANIZATION_CRID", soptions.PreparedFor.USMailerID.CRID, False)
				fcBGR.InsertValue(db, "CAPS_CUSTOMER_REF_NO", soptions.CAPSAccountNumber, False)
				fcBGR.InsertValue(db, "MAILING_DATE", SetStandardDate(soptions.MailingDate), False)
				fcBGR.InsertValue(db, "POST_OFFICE_OF_MAILING", soptions.OrigCity & " " & soptions.OrigState & " " & soptions.OrigZip, False)
				' Permit number fields are filled only for permit imprint postage.
				If soptions.PostageType = "PERMIT IMPRINT" Then
					fcBGR.InsertValue(db, "PERMIT", soptions.PermitHolder.USPermit.PermitNumber, False)
					fcBGR.InsertValue(db, "PERMIT_BIG", soptions.PermitHolder.USPermit.PermitNumber, False)
				End If

				fcBGR.InsertValue(db, "STATEMENT_SEQ_NO", soptions.ManifestSequence, False)

				' Method 2 or the NCOA option marks NCOA, method 0 marks not applicable, and
				' method 1 or any other value leaves both boxes blank.
				If soptions.MoveUpdateNCOA Or mdo.SEG_MoveUpdateMethod = 2 Then
					fcBGR.InsertValue(db, "MOVE_UPDATE_NCOA", "X", False)
				ElseIf mdo.SEG_MoveUpdateMethod = 0 Then
					fcBGR.InsertValue(db, "MOVE_UPDATE_NA", "X", False)
				ElseIf mdo.SEG_MoveUpdateMethod = 1 Then
					'If it is standard or else if it is not specified we will not make any mark
				End If

				'insert the rest of the coding area
				Dim sCorrection As String, i As Integer
				' A correction date in year 1899 counts as unset and leaves the coding boxes
				' empty; otherwise each digit gets its own box, so day 5 and month 3 become D1
				' "0", D2 "5", M1 "0", M2 "3".
				If Not (Year(soptions.CorrectionDate) = 1899) Then
					sCorrection = Right("00" & soptions.CorrectionDate.Day.ToString(), 2)
					For i = 1 To 2
						fcBGR.InsertValue(db, "CODING_D" & i, Mid(sCorrection, i, 1), False)
					Next
					sCorrection = Right("00" & soptions.CorrectionDate.Month.ToString(), 2)
					For i = 1 To 2
						fcBGR.InsertValue(db, "CODING_M" & i, Mid(sCorrection, i, 1), False)
					Next
					sCorrection = soptions.CorrectionDate.Year.ToString()
					For i = 1 To 4
						fcBGR.InsertValue(db, "CODING_Y" & i, Mid(sCorrection, i, 1), False)
					Next
				End If

				Dim weight As Double
				If soptions.SimpleVariablePiece Then
					fcBGR.InsertValue(db, "WEIGHT_2", "VARIES", False)
				Else
					' The piece weight is written one digit per box; if s is "0.2000", WEIGHT_1
					' gets "0", the "0." is dropped and WEIGHT_-1 to WEIGHT_-4 get 2, 0, 0, 0; for
					' "12.5000" the leading "1" goes to WEIGHT_2 first.
					weight = OunceToPound(soptions.PieceWeight, 4)
					Dim s As String = FixRound(CStr(SciRound(weight, 4)), 4)
					If weight >= 10 Then
						fcBGR.InsertValue(db, "WEIGHT_2", Left(s, 1), False)
						s = Mid(s, 2)
					End If
					fcBGR.InsertValue(db, "WEIGHT_1", Left(s, 1), False)
					s = Mid(s, 3)
					i = 1
					While Len(s) > 0
						fcBGR.InsertValue(db, "WEIGHT_-" & i, Left(s, 1), False)
						s = Mid(s, 2)
						i += 1
					End While
				End If

				'insert various counts
				cmd.CommandText = "SELECT count(*) as cnt FROM addlist WHERE not listOrder is null"
				' Pieces still in the mailing are those whose listOrder is not null.
				Dim insertedPieces As Integer
				Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
					If rdr.Read() Then
						insertedPieces = FVI(rdr, "cnt")
					End If
				End Using
				Dim codedPcs As Integer, untraceablePcs As Integer
				' Only automation or cotrayed jobs over 500 pieces count untraceable pieces
				' (missing ZIP+4 or delivery point); if fewer than 500 traceable ones remain, the
				' whole job counts as untraceable, e.g. 800 pieces with 350 missing leaves 450, so
				' untraceable becomes 800.
				If (soptions.SimpleAutomation Or soptions.SimpleCotrayed) And insertedPieces > 500 Then
					cmd.CommandText = "SELECT count(*) as cnt FROM addlist WHERE Not listOrder Is null And (ZIP_4 Is null Or ZIP_4='' or DELIVERY_POINT is null or DELIVERY_POINT='')"
					Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
						If rdr.Read() Then
							untraceablePcs = FVI(rdr, "cnt")
						End If
					End Using
					If insertedPieces - untraceablePcs < 500 Then
						untraceablePcs = insertedPieces
					End If
				Else
					untraceablePcs = insertedPieces
					insertedPieces = 0
				End If

				Dim SinglePieceCount As Boolean
				' Machinable letters or cards with fewer than 500 untraceable pieces, and not
				' forced to single piece, count only pieces whose RATE_CODE is not PRESORT.
				If Not soptions.UncodedAsSinglePiece AndAlso untraceablePcs < 500 AndAlso (soptions.PieceType = "LETTER" OrElse soptions.PieceType = "CARD") Then
					SinglePieceCount = soptions.Machinable OrElse soptions.SimpleMachinable
				Else
					SinglePieceCount = False
				End If

				If SinglePieceCount Then
					cmd.CommandText = "SELECT count(*) as cnt From addlist where not listorder is null and RATE_CODE<>'PRESORT'"
				Else
					cmd.CommandText = "SELECT count(*) as cnt FROM addlist WHERE not listOrder is null"
				End If

				Dim totalPieces As Double
				Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
					If rdr.Read() Then
						totalPieces = FVI(rdr, "cnt")
					End If
				End Using
				fcBGR.InsertValue(db, "TOTAL_PIECES", totalPieces, True)

				' totalPieces now holds total weight in pounds: variable jobs sum the ounce
				' weights and convert, other jobs multiply the count by the single piece weight.
				If soptions.SimpleVariablePiece Then
					cmd.CommandText = "SELECT SUM(US_WEIGHT_OZ) as total FROM addlist WHERE not listOrder is null"
					Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
						If rdr.Read() Then
							totalPieces = SciRound(FVD(rdr, "total"), 4)
						End If
						totalPieces = OunceToPound(totalPieces, 4)
					End Using
				Else
					If soptions.MailClass = USPSMailClass.CLASS_BOUND_PRINTED_MATTER Then
						totalPieces = SciRound(totalPieces * weight, 4)
					Else
						totalPieces = SciRound(totalPieces * weight, 4)
					End If
				End If

				fcBGR.InsertValue(db, "TOTAL_WEIGHT", totalPieces, True)

				Dim curType As String
				' Tray counts are grouped by size and container type; S and R rows both feed
				' NO_OF_SACKS, and letter tray types are split by TRAY_SIZE, with sizes other than
				' 1 or 2 ignored.
				cmd.CommandText = "SELECT TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE, Count(TRAY.TRAY_NUM) AS cnt FROM Tray GROUP BY TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE ORDER BY TRAY.TRAY_SIZE, TRAY.CONTAINER_TYPE "
				Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
					While rdr.Read()
						curType = FVS(rdr, "CONTAINER_TYPE")
						Select Case curType
							Case "S", "R"
								fcBGR.InsertValue(db, "NO_OF_SACKS", FVS(rdr, "cnt"), True)

							Case "T"
								fcBGR.InsertValue(db, "NO_OF_FLAT_TRAYS", FVS(rdr, "cnt"), True)

							Case "1", "2", "12"
								If FVS(rdr, "TRAY_SIZE") = "1" Then
									fcBGR.InsertValue(db, "NO_OF_1FT_LETTER_TRAYS", FVS(rdr, "cnt"), True)
								ElseIf FVS(rdr, "TRAY_SIZE") = "2" Then
									fcBGR.InsertValue(db, "NO_OF_2FT_LETTER_TRAYS", FVS(rdr, "cnt"), True)
								End If

							Case "E"
								fcBGR.InsertValue(db, "NO_OF_EMM_LETTER_TRAYS", FVS(rdr, "cnt"), True)

						End Select
					End While
				End Using

				' Courtesy pallets are excluded, and the pallet field is written only when at
				' least one remains.
				cmd.CommandText = "SELECT count(*) as cnt FROM Pallet WHERE Courtesy <> 'Y'"
				Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
					If rdr.Read Then
						If FVI(rdr, "cnt") > 0 Then
							fcBGR.InsertValue(db, "NO_OF_PALLETS", FVS(rdr, "cnt"), False)
						End If
					End If
				End Using

				' The signer falls back to the mailing agent's customer name when no contact name
				' is set.
				If soptions.MailingAgent.ContactName <> "" Then
					fcBGR.InsertValue(db, "PRINTED_NAME", soptions.MailingAgent.ContactName, False)
				Else
					fcBGR.InsertValue(db, "PRINTED_NAME", soptions.MailingAgent.CustomerName, False)
				End If
				fcBGR.InsertValue(db, "PRINTED_TELEPHONE", soptions.MailingAgent.Telephone, False)
				If soptions.PieceType = "LETTER" Then
					fcBGR.InsertValue(db, "PROCESS_CATERGORY_LETTERS", "X", False)
				ElseIf soptions.PieceType = "PARCEL" Then
					fcBGR.InsertValue(db, "PROCESS_CATERGORY_PARCELS", "X", False)
				ElseIf soptions.PieceType = "FLAT" Then
					fcBGR.InsertValue(db, "PROCESS_CATERGORY_FLATS", "X", False)
				End If

				fcBGR.InsertValue(db, "PRODUCT_AND_VERSION", soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile", False)
				' discountTotal is shared at module level; it is cleared before the part builders
				' run and is later written as the incentive discount and subtracted from postage
				' due.
				discountTotal = 0
				If soptions.MailClass = USPSMailClass.CLASS_FIRST_CLASS Then
					statementTable &= FirstClassPostageStatementTablePartA(soptions, db, dtFirstClass, fcBGR, rateSingle, isFullService)
					' Part B receives the untraceable count worked out above instead of recounting
					' it.
					statementTable &= FirstClassPostageStatementTablePartB(untraceablePcs, soptions, db, dtFirstClass, fcBGR, rateVariable)

				ElseIf soptions.MailClass = USPSMailClass.CLASS_BOUND_PRINTED_MATTER Then
					statementTable &= FirstClassPostageStatementTablePartC(soptions, db, dtGroundAdvantage, fcBGR, rateGroundAdvantage)

				End If

				' Extra services are added when insurance has a positive value or signature
				' confirmation or tracking is requested.
				If soptions.EsInsurance > 0 Or soptions.EsSignatureConfirmation Or soptions.EsUSPSTracking Then

					statementTable &= FirstClassPostageStatementTablePartS(soptions, db, dtExtraServices, fcBGR, rateExtraServices)

				End If

				' A non-empty result from any part builder is returned at once, so the totals,
				' affixed postage and net due below are never written for that run.
				If statementTable <> "" Then
					Return statementTable
				End If

				Dim postageDue, specialServices As Double
				' Postage due is rounded to cents, e.g. rates of 120.004 and 30.001 give 150.01.
				postageDue = SciRound(rateSingle + rateVariable + rateGroundAdvantage + rateExtraServices, 2)

				fcBGR.InsertValue(db, "TOTAL_POSTAGE", postageDue, True)
				' totalPieces is reused again as the sum of presort pieces across trays, which is
				' the count that affixed postage is charged on.
				cmd.CommandText = "SELECT Sum(PRESORT_PIECES) AS total FROM TRAY"
				Using rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
					If rdr.Read() Then
						totalPieces = FVI(rdr, "total")
					End If
				End Using

				' Precanceled and metered postage both charge pieces times stamp price; a 0.05
				' price marks LOWEST, so 1000 pieces at 0.05 give 50 affixed, with the whole and
				' decimal parts of the price in separate boxes.
				Select Case soptions.PostageType
					Case "NONE"
					Case "PRECANCELED STAMPS"
						specialServices = totalPieces * soptions.StampPrice
						fcBGR.InsertValue(db, "PRECANCELED", "X", False)
						If soptions.StampPrice = 0.05 Then
							fcBGR.InsertValue(db, "LOWEST", "X", False)
						Else
							fcBGR.InsertValue(db, "NEITHER", "X", False)
						End If
						fcBGR.InsertValue(db, "PCS", Floor(totalPieces), True)
						fcBGR.InsertValue(db, "POSTAGE_1", Floor(soptions.StampPrice), False)
						fcBGR.InsertValue(db, "POSTAGE_-1", DecimalValues(soptions.StampPrice), False)
						fcBGR.InsertValue(db, "POSTAGE_AFFIXED", specialServices, True)

					Case "PERMIT IMPRINT"
						fcBGR.InsertValue(db, "PERMIT_IMPRINT", "X", False)

					Case "METERED"
						specialServices = totalPieces * soptions.StampPrice
						fcBGR.InsertValue(db, "METERED", "X", False)
						If soptions.StampPrice = 0.05 Then
							fcBGR.InsertValue(db, "LOWEST", "X", False)
						Else
							fcBGR.InsertValue(db, "NEITHER", "X", False)
						End If
						fcBGR.InsertValue(db, "PCS", Floor(totalPieces), True)
						fcBGR.InsertValue(db, "POSTAGE_1", Floor(soptions.StampPrice), False)
						fcBGR.InsertValue(db, "POSTAGE_-1", DecimalValues(soptions.StampPrice), False)
						fcBGR.InsertValue(db, "POSTAGE_AFFIXED", specialServices, True)

				End Select
				fcBGR.InsertValue(db, "INCENTIVE_DISCOUNT_TOTAL", discountTotal, False)

				' Net due is postage due minus affixed postage and discount, e.g. 300 due with 50
				' affixed and no discount gives 250.
				Dim postageOwing As Double = postageDue - specialServices - discountTotal
				fcBGR.InsertValue(db, "NET_POSTAGE_DUE", postageOwing, True)
				fcBGR.InsertValue(db, "PRODUCT_AND_VERSION_1", soptions.SoftwareCompany + ", " + soptions.SoftwareName + " " + soptions.SoftwareVersion + " Facsimile" + If(soptions.CustomerReferenceNumber <> "", " CR# " + soptions.CustomerReferenceNumber, ""), False)
			End Using
		Catch ex As Exception
			' Exceptions are not rethrown; the caller sees only the message text.
			Return Le("Failed in First Class: ") & ex.Message()
		End Try
		' Reaching this point means no part builder returned text, so the result is the empty
		' string.
		Return statementTable

	End Function

End Module
