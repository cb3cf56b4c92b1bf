' Builds two plain-text reports and stores each as memo text in a database table, using commands
' on the connection of the passed DBOLE. DoOutsideCountyContainerReport reads every pallet,
' left-joined to its trays, formats one fixed-width row per container, and inserts one
' Outside_County_Report row per page of up to 70 rows. US_ParameterReport empties
' US_Mailing_Summary_Report_Table and then calls CreateSortOptionsPieceDimesionsReport. That
' function turns the sort options into a parameter summary, adds pallet and tray counts read from
' the Pallet and Tray tables, and stores the result as row id 1. GroundAdvantagePricingParameters
' and AddNoDupe supply parts of that summary text.
Imports belrorix.modPrinting.VB6Printing

Partial Module ussort_modUSReportsV2

	''' <summary>
	''' Returns an empty string on success, or the Le message if anything in the Try throws. Pages
	''' inserted before a failure stay in the table.
	''' </summary>
	Private Function DoOutsideCountyContainerReport(ByRef db As DBOLE) As String

		' A page closes as soon as it holds 70 rows, so 140 rows give exactly two pages and 141
		' rows give a third page with one row.
		Const recordsPerPage As Int16 = 70
		Dim footer As String
		Dim header As String
		Dim strReport As String

		Try

			' One insert command is reused for every page, so its parameters are cleared before
			' each page is added.
			Using insCommand As New OleDb.OleDbCommand("INSERT INTO Outside_County_Report (Data,PortraitOrLandscape) VALUES (@Data,@PortraitOrLandscape)", db.connection)

				' The LEFT JOIN keeps pallets that have no trays; those rows come back with a null
				' tray number. Grouping on every selected column removes duplicate rows, and each
				' row gets the constant entry value 'origin'.
				Using qsCommand As New OleDb.OleDbCommand("SELECT [Pallet].[Pallet_ID], [Pallet].[Pallet_Level], [TRAY].[TRAY_NUM], [TRAY].[TRAY_LEVEL], [TRAY].[Container_Type], 'origin' as entry FROM [Pallet] LEFT JOIN [TRAY] ON [Pallet].[Pallet_ID] = [TRAY].[Pallet_ID] GROUP BY [Pallet].[Pallet_ID], [Pallet].[Pallet_Level], [TRAY].[TRAY_NUM], [TRAY].[TRAY_LEVEL], [TRAY].[Container_Type]", db.connection)
					Using dataReader As OleDb.OleDbDataReader = qsCommand.ExecuteReader

						' The footer explains the asterisk that ends every data row.
						footer = "* Container surcharges are applicable to these containers" & Environment.NewLine

						header = "Outside County Container Report" & Environment.NewLine
						header &= New String("-", 48) & Environment.NewLine & Environment.NewLine

						' Each heading is 9 characters followed by 3 spaces, which matches the
						' 9/9/9/11 field widths used for the rows below.
						header &= "Container" & Space(3) & "Container" & Space(3) & "Container" & Space(3) & "Container  " & Environment.NewLine
						header &= "Number   " & Space(3) & "Type     " & Space(3) & "Level    " & Space(3) & "Entry Level" & Environment.NewLine & New String("-", 48) & Environment.NewLine

						Dim recordCount As Integer = 0
						strReport = ""

						Do While dataReader.Read
							recordCount += 1 'Increment record count.

							' No tray number means the pallet had no joined trays, so the row
							' describes the pallet itself, with its type built from the code "P".
							If String.IsNullOrWhiteSpace(FVS(dataReader, "TRAY_NUM")) Then
								strReport = strReport & LeftJustify(FVS(dataReader, "Pallet_ID"), 9)
								strReport = strReport & Space(3)
								strReport = strReport & LeftJustify(USTrayTypeToString("P"), 9)
								strReport = strReport & Space(3)
								strReport = strReport & RightJustify(FVS(dataReader, "Pallet_Level"), 9)
								strReport = strReport & Space(3)
								strReport = strReport & RightJustify(FVS(dataReader, "entry"), 11)
								strReport = strReport & "*"
								strReport = strReport & Environment.NewLine
							Else
								' The container id is the pallet id and tray number joined by a
								' hyphen; LineUpOnCharacter aligns it on that hyphen within the
								' first column.
								strReport = strReport & LineUpOnCharacter(FVS(dataReader, "Pallet_ID") & "-" & FVS(dataReader, "Tray_Num"), "-", 4, 9)
								strReport = strReport & Space(3)
								strReport = strReport & LeftJustify(USTrayTypeToString(FVS(dataReader, "Container_Type")), 9)
								strReport = strReport & Space(3)
								strReport = strReport & RightJustify(FVS(dataReader, "Tray_Level"), 9)
								strReport = strReport & Space(3)
								strReport = strReport & RightJustify(FVS(dataReader, "entry"), 11)
								strReport = strReport & "*"
								strReport = strReport & Environment.NewLine
							End If

							'Ship this page to file as a memo.
							If recordCount >= recordsPerPage Then
								' A full page is wrapped with the header, a divider and the
								' footer, and then written as a portrait page. With exactly 140
								' rows both pages are written here, strReport ends empty, and the
								' final write after the loop is skipped.
								strReport = header & strReport
								strReport = strReport & New String("-", 48) & Environment.NewLine
								strReport = strReport & footer
								insCommand.Parameters.Clear()
								insCommand.Parameters.AddWithValue("@Data", strReport)
								insCommand.Parameters.AddWithValue("@PortraitOrLandscape", vbPRORPortrait)
								insCommand.ExecuteNonQuery()

								' Resetting both the text and the counter starts the next page
								' empty.
								strReport = ""
								recordCount = 0
							End If

						Loop

					End Using
				End Using

				'Ship this page to file as a memo.
				If strReport <> "" Then
				' Writes the last, partly filled page. It runs only when at least one row was
				' added after the last full page.
				strReport = header & strReport
				strReport = strReport & New String("-", 53) & Environment.NewLine
				strReport = strReport & footer
				insCommand.Parameters.Clear()
				insCommand.Parameters.AddWithValue("@Data", strReport)
				insCommand.Parameters.AddWithValue("@PortraitOrLandscape", vbPRORPortrait)
				insCommand.ExecuteNonQuery()
				End If

			End Using

			'The report was a success.
			Return String.Empty
		Catch ex As Exception
			' Any failure, including a failed insert, is turned into this message instead of being
			' thrown.
			Return Le("The Outside County Container Report has failed to be created.")
		End Try

	End Function

	''' <summary>
	''' Clears every row from the summary table before the report is rebuilt. Returns an empty
	''' string on success, or the Lt message when the builder returns False.
	''' </summary>
	Public Function US_ParameterReport(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As String

		Using Command As New OleDb.OleDbCommand("DELETE FROM US_Mailing_Summary_Report_Table", db.connection)
			Command.ExecuteNonQuery()
		End Using

		If Not CreateSortOptionsPieceDimesionsReport(db, soptions, mdo) Then Return Lt("Problem creating mailing Summary")
		Return ""
	End Function

	''' <summary>
	''' Returns True once the summary row is stored, and False when a count query or the final write
	''' throws. Only those database steps are inside Try blocks, so errors elsewhere reach the
	''' caller.
	''' </summary>
	Private Function CreateSortOptionsPieceDimesionsReport(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As Boolean
		Dim header As String
		Dim strtemp As String
		Dim coment As String

		Dim class1 As String
		Dim wei As String
		Dim hei As String
		Dim thick As String
		Dim lei As String
		Dim MailDat As String = ""

		Dim TrayType As String = ""
		Dim HaveSacks As Boolean
		Dim pFullServiceTemp As String
		' The container type code decides the TrayType text and which tray counts are listed
		' further down.
		pFullServiceTemp = soptions.USContainerTypeCode
		' True when any of the three pallet options is set. It selects the pallet layout and the
		' pallet count section.
		HaveSacks = soptions.Pallets Or soptions.BundlesOnPallets Or soptions.PiecesOnPallets
		Dim voPOEC As String
		MailDat = ""


		' Both underlines are as long as "Statement of Mailing Report", which is 27 dashes.
		header = "Parameter Report" & Environment.NewLine & New String("-", Len("Statement of Mailing Report")) & Environment.NewLine & New String("-", Len("Statement of Mailing Report")) & Environment.NewLine & Environment.NewLine

		header = header & "Program = " & soptions.SoftwareName & " " & soptions.SoftwareVersion & Environment.NewLine

		header = header & "Date = " & soptions.MailingDate.ToString("MM/dd/yyyy") & Environment.NewLine

		header = header & "Label List Effective Date: " & soptions.PaveStartDate.ToString("MM/dd/yyyy") & " - " & soptions.PaveEndDate.ToString("MM/dd/yyyy")

		header = header & Environment.NewLine & Environment.NewLine & "Summary" & Environment.NewLine & New String("-", Len("Summary"))

		' Only the letter and Ground Advantage constants, 101 and 102 are named; every other class
		' value is reported as Bound Printed Matter.
		Select Case soptions.MailClass
			Case vbPCMCLetter, vbPCMCGroundAdvantage
				class1 = "First Class "
			Case 101
				class1 = "Marketing "
			Case 102
				class1 = "Periodical "
			Case Else
				class1 = "Bound Printed Matter "
		End Select

		' strtemp collects slash-prefixed presort tokens, and AddNoDupe keeps each token from
		' appearing twice. For example, carrier route plus SimpleAutomation gives "/CR/AUTO",
		' which becomes "CR/AUTO" once the first character is cut.
		strtemp = ""
		If soptions.SimpleCarrierRoute Or soptions.SimpleCarrierRouteAutomation Or soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable Then
			coment = "/CR"
			strtemp = AddNoDupe(strtemp, coment)
		End If
		If soptions.Merged And soptions.SimpleCotrayed Then
			coment = "/CR"
			strtemp = AddNoDupe(strtemp, coment)
			coment = "/AUTO"
			strtemp = AddNoDupe(strtemp, coment)
			' PRESORT is chosen unless the mail class is letter and the piece type is LETTER; only
			' that combination gets MACH.
			If Not (soptions.MailClass = vbPCMCLetter) Or (soptions.PieceType <> "LETTER") Then
				coment = "/PRESORT"
				strtemp = AddNoDupe(strtemp, coment)
			Else
				coment = "/MACH"
				strtemp = AddNoDupe(strtemp, coment)
			End If
		ElseIf soptions.SimpleCotrayed Then
			coment = "/AUTO"
			strtemp = AddNoDupe(strtemp, coment)
			If Not (soptions.MailClass = vbPCMCLetter) Or (soptions.PieceType <> "LETTER") Then
				coment = "/PRESORT"
				strtemp = AddNoDupe(strtemp, coment)
			Else
				coment = "/MACH"
				strtemp = AddNoDupe(strtemp, coment)
			End If
		End If
		If soptions.SimpleAutomation Then
			coment = "/AUTO"
			strtemp = AddNoDupe(strtemp, coment)
		End If
		If soptions.SimplePresort Then
			' For letter-class LETTER pieces, SimplePresort adds no token.
			If Not (soptions.MailClass = vbPCMCLetter) Or (soptions.PieceType <> "LETTER") Then
				coment = "/PRESORT"
				strtemp = AddNoDupe(strtemp, coment)
			End If
		End If
		If soptions.SimpleMachinable Then
			coment = "/MACH"
			strtemp = AddNoDupe(strtemp, coment)
		End If
		' This assignment replaces every token collected so far, so the level shown is just
		' "NONMACH".
		If soptions.SimpleNonMachinable Or soptions.FlatDoesntQualifyMachinable Then strtemp = "/NONMACH"
		' Mid from position 2 drops the leading slash; an empty string stays empty.
		strtemp = Mid(strtemp, 2)

		' The full-service block is built here but added to the report only later, under the same
		' condition.
		If soptions.DoMailDat And mdo.SEG_FullService = "F" Then 'this information is needed for Mail.dat
			MailDat = MailDat & "Full Service" & Environment.NewLine
			MailDat = MailDat & "Serial Start: " & soptions.SerialStart & Environment.NewLine
			MailDat = MailDat & "Serial End:   " & soptions.SerialEnd & Environment.NewLine
		End If

		' TrayType starts empty, so each branch in effect just sets it. S and R mean sacks; 1, 2,
		' 12, E and E1 mean trays; T means flat trays; N means neither.
		If pFullServiceTemp = "S" Or pFullServiceTemp = "R" Then
			TrayType = TrayType & "SACKS"
		ElseIf pFullServiceTemp = "1" Or pFullServiceTemp = "2" Or pFullServiceTemp = "12" Or pFullServiceTemp = "E" Or pFullServiceTemp = "E1" Then
			TrayType = TrayType & "TRAYS"
		ElseIf pFullServiceTemp = "T" Then
			TrayType = TrayType & "FLAT TRAYS"
		ElseIf pFullServiceTemp = "N" Then
			TrayType = TrayType & "NO TRAYS/SACKS"
		Else
			TrayType = "UNKNOWN"
		End If

		' With variable pieces, all four dimensions print as VARIES instead of the option values.
		If soptions.SimpleVariablePiece Then
			wei = "VARIES"
			hei = "VARIES"
			thick = "VARIES"
			lei = "VARIES"
		Else
			wei = soptions.PieceWeight
			hei = soptions.PieceHeight
			thick = soptions.PiecePriceThickness
			lei = soptions.PieceLength
		End If

		' Only parcels show a parcel type. It is right-justified to 38 characters plus 2 spaces,
		' which fills the 40-character left column pair.
		If soptions.PieceType = "PARCEL" Then
			voPOEC = soptions.ParcelType
		Else
			voPOEC = ""
		End If

		' Each line holds two label/value pairs, 25 plus 15 characters each. The Ground Advantage
		' block is appended last and is empty for every other class.
		coment = LeftJustify("Class of Mail", 25) & LeftJustify(class1, 15) & LeftJustify("Piece Weight", 25) & LeftJustify(wei, 15) & Environment.NewLine & LeftJustify("Presort Level", 25) & LeftJustify(strtemp, 15) & LeftJustify("Piece Thickness", 25) & LeftJustify(thick, 15) & Environment.NewLine _
			& LeftJustify("Processing Category", 25) & LeftJustify(soptions.PieceType, 15) & LeftJustify("Piece Length", 25) & LeftJustify(lei, 15) & Environment.NewLine _
			& RightJustify(voPOEC, 38) & Space(2) & LeftJustify("Piece Height", 25) & LeftJustify(hei, 15) & Environment.NewLine _
			& GroundAdvantagePricingParameters(soptions)


		If HaveSacks Then
			' With pallets, PALLETS fills the container value, and TrayType goes on the next line
			' under the value column after 25 spaces.
			coment = coment & LeftJustify("Container Type", 25) & LeftJustify("PALLETS", 15) & LeftJustify("Carrier Route", 25) & LeftJustify(soptions.CarrierRouteSequence, 15) & Environment.NewLine _
					& Space(25) & LeftJustify(TrayType, 15) & LeftJustify("Point of Entry", 25) & LeftJustify(soptions.OrigCity & " " & soptions.OrigState, 15) & Environment.NewLine
		Else
			' The 40 spaces skip the left label/value pair, so Point of Entry lines up with the
			' right-hand pair.
			coment = coment & LeftJustify("Container Type", 25) & LeftJustify(TrayType, 15) & LeftJustify("Carrier Route", 25) & LeftJustify(soptions.CarrierRouteSequence, 15) & Environment.NewLine _
					& Space(40) & LeftJustify("Point of Entry", 25) & LeftJustify(soptions.OrigCity & " " & soptions.OrigState, 15) & Environment.NewLine
		End If
		coment = coment & LeftJustify("Add Percentage", 25) & LeftJustify(soptions.PercentAdvertising, 15) & LeftJustify("Point of Entry Zip", 25) & LeftJustify(soptions.OrigZip, 15) & Environment.NewLine
		If soptions.AllowOverFlow = False Then
			coment = coment & "Turn overflow trays off" & Environment.NewLine
		End If


		If soptions.DoMailDat And mdo.SEG_FullService = "F" Then coment = coment & Environment.NewLine & MailDat & Environment.NewLine

		If soptions.SimpleCarrierRoute Or soptions.SimpleCarrierRouteAutomation Or soptions.SimpleCarrierRouteMachinable Or soptions.SimpleCarrierRouteNonMachinable Then
			coment = coment & Environment.NewLine & "Carrier Route Sequenced by " & soptions.CarrierRouteSequence & Environment.NewLine
		End If

		'****************************************
		'Added 12/31/2011 to calculate pallets
		'****************************************
		Using palletCmd As New OleDb.OleDbCommand With {.Connection = db.connection}
			' Sacks versus trays on pallets depends on the same S/R codes as TrayType. When no
			' branch matches, no pallet type line is written.
			If HaveSacks Then
				If soptions.Pallets = True And soptions.BundlesOnPallets = False Then
					If pFullServiceTemp = "R" Or pFullServiceTemp = "S" Then
						coment = coment & Environment.NewLine & "Pallet Type: Sacks on Pallets" & Environment.NewLine
					Else
						coment = coment & Environment.NewLine & "Pallet Type: Trays on Pallets" & Environment.NewLine
					End If
				ElseIf ((soptions.MailClass = vbPCMCGroundAdvantage) OrElse soptions.PiecesOnPallets = True) AndAlso soptions.PieceType = "PARCEL" Then
					coment = coment & Environment.NewLine & "Pallet Type: Packages on Pallets" & Environment.NewLine
				ElseIf soptions.BundlesOnPallets = True Then
					coment = coment & Environment.NewLine & "Pallet Type: Bundles on Pallets" & Environment.NewLine
				End If

				Try
					' A COUNT query returns a single row, so Read succeeds whenever the query
					' runs.
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Pallet "
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & Environment.NewLine
							coment = coment & "Pallet Length = 48 inches" & Environment.NewLine
							coment = coment & "Pallet Width  = 40 inches" & Environment.NewLine
							coment = coment & "Number of Pallets = " & FVS(palletDr, "cnt") & Environment.NewLine

							' Linear feet take priority over weight, and the default is 2200
							' pounds. The piece limit is pounds × 16 ÷ PieceWeight, so PieceWeight
							' is taken as ounces. For example, 2200 × 16 = 35200, and at 3.2
							' ounces per piece that gives 11000 pieces.
							If soptions.PalletMaxLinearFeet <> 0 Then
								coment = coment & "Full Pallet set at " & soptions.PalletMaxLinearFeet & " linear feet" & Environment.NewLine
								coment = coment & "Maximum Pieces on a pallet = Set By Tray" & Environment.NewLine
							ElseIf soptions.PalletMaxWeight <> 0 Then
								coment = coment & "Full Pallet set at " & soptions.PalletMaxWeight & " pounds" & Environment.NewLine
								coment = coment & "Maximum Pieces on a pallet = " & Floor(soptions.PalletMaxWeight * 16 / soptions.PieceWeight) & Environment.NewLine
							Else
								coment = coment & "Full Pallet set at 2200 pounds" & Environment.NewLine
								coment = coment & "Maximum Pieces on a pallet = " & Floor(2200 * 16 / soptions.PieceWeight) & Environment.NewLine
							End If
						End If
					End Using
				Catch ex As Exception
					' Returning here writes no summary row, and the caller has already emptied the
					' table.
					Return False
				End Try
			End If

			'put in basic bundle info.
			coment = coment & Environment.NewLine & "Bundle Max: " & soptions.Groups(0).Max & " pieces"
			coment = coment & Environment.NewLine & "Bundle Min: " & soptions.Groups(0).Min & " pieces" & Environment.NewLine

			coment = coment & Environment.NewLine & "Container Type: " & TrayType & Environment.NewLine

			Try
				' Codes with no branch here, such as N or an unknown code, add only the Container
				' Type line above.
				If pFullServiceTemp = "R" Or pFullServiceTemp = "S" Then
					'****************************************
					'Added 12/31/2011 to determine number of sacks
					'****************************************
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Tray"
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & "Number of Sacks = " & FVS(palletDr, "cnt") & Environment.NewLine
							coment = coment & "Maximum Pieces in a Sack = " & soptions.Groups(1).Max & Environment.NewLine
							coment = coment & "Minimum Pieces in a Sack = " & soptions.Groups(1).Min & Environment.NewLine
						End If
					End Using
				ElseIf pFullServiceTemp = "T" Then
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Tray "
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & "Flat Tray Length = 14.75 inches" & Environment.NewLine
							coment = coment & "Flat Tray Height (Top of Tray) = 11.25 inches" & Environment.NewLine
							coment = coment & "Flat Tray Height (Bottom of Hand hold) = 8 inches" & Environment.NewLine
							coment = coment & "Number of Flat Tray = " & FVS(palletDr, "cnt") & Environment.NewLine

							coment = coment & Environment.NewLine & "Full Tray Default set at physically full." & Environment.NewLine
							coment = coment & "Maximum Pieces in a Flat Tray = " & soptions.Groups(1).Max & Environment.NewLine
							coment = coment & "Minimum Pieces in a Flat Tray  = " & soptions.Groups(1).Min & Environment.NewLine
						End If
					End Using
				ElseIf pFullServiceTemp = "E" Then
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Tray "
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & "EMM Tray Length = 21.75 inches" & Environment.NewLine
							coment = coment & "EMM Tray Width  = 11.50 inches" & Environment.NewLine
							coment = coment & "Number of EMM Trays = " & FVS(palletDr, "cnt") & Environment.NewLine

							coment = coment & Environment.NewLine & "Full Tray Default set at 85%" & Environment.NewLine
							coment = coment & "Maximum Pieces in a EMM Tray = " & soptions.Groups(2).Max & Environment.NewLine
							coment = coment & "Minimum Pieces in a EMM Tray  = " & soptions.Groups(2).Min & Environment.NewLine
						End If
					End Using
				ElseIf pFullServiceTemp = "E1" Then
					' E1 lists both the 1-foot trays (TRAY_SIZE 1) and the EMM trays (TRAY_SIZE
					' 0), each with its own count.
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Tray WHERE TRAY_SIZE = 1"
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & "1 Foot Tray Length = 10.25 inches" & Environment.NewLine
							coment = coment & "Number of 1 Foot Trays = " & FVS(palletDr, "cnt") & Environment.NewLine

							coment = coment & "Full Tray Default set at 85%" & Environment.NewLine
							coment = coment & "Maximum Pieces in a 1 Foot Tray = " & soptions.Groups(1).Max & Environment.NewLine
							coment = coment & "Minimum Pieces in a 1 Foot Tray = " & soptions.Groups(1).Min & Environment.NewLine
						End If
					End Using
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Tray WHERE TRAY_SIZE = 0"
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & "EMM Tray Length = 21.75 inches" & Environment.NewLine
							coment = coment & "EMM Tray Width  = 11.50 inches" & Environment.NewLine
							coment = coment & "Number of EMM Trays = " & FVS(palletDr, "cnt") & Environment.NewLine

							coment = coment & Environment.NewLine & "Full Tray Default set at 85%" & Environment.NewLine
							coment = coment & "Maximum Pieces in a EMM Tray = " & soptions.Groups(2).Max & Environment.NewLine
							coment = coment & "Minimum Pieces in a EMM Tray  = " & soptions.Groups(2).Min & Environment.NewLine
						End If
					End Using
				ElseIf pFullServiceTemp = "1" Or pFullServiceTemp = "2" Or pFullServiceTemp = "12" Then
					' Codes 1, 2 and 12 all list both 1-foot and 2-foot counts, whichever of the
					' three is set.
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Tray WHERE TRAY_SIZE = 1"
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & "1 Foot Tray Length = 10.25 inches" & Environment.NewLine
							coment = coment & "Number of 1 Foot Trays = " & FVS(palletDr, "cnt") & Environment.NewLine

							coment = coment & "Full Tray Default set at 85%" & Environment.NewLine
							coment = coment & "Maximum Pieces in a 1 Foot Tray = " & soptions.Groups(1).Max & Environment.NewLine
							coment = coment & "Minimum Pieces in a 1 Foot Tray = " & soptions.Groups(1).Min & Environment.NewLine
						End If
					End Using
					palletCmd.CommandText = "SELECT COUNT(*) AS cnt FROM Tray WHERE TRAY_SIZE = 2"
					Using palletDr As OleDb.OleDbDataReader = palletCmd.ExecuteReader
						If palletDr.Read Then
							coment = coment & Environment.NewLine & "2 Foot Tray Length = 21 inches" & Environment.NewLine
							coment = coment & "Number of 2 Foot Trays = " & FVS(palletDr, "cnt") & Environment.NewLine

							coment = coment & "Full Tray Default set at 85%" & Environment.NewLine
							coment = coment & "Maximum Pieces in a 2 Foot Tray = " & soptions.Groups(2).Max & Environment.NewLine
							coment = coment & "Minimum Pieces in a 2 Foot Tray = " & soptions.Groups(2).Min & Environment.NewLine
						End If
					End Using
				End If
			Catch ex As Exception
				Return False
			End Try

			strtemp = header & Environment.NewLine & coment

			Try
				'insert the report in the summary report table.
				palletCmd.CommandText = "DELETE FROM US_Mailing_Summary_Report_Table WHERE id = 1"
				palletCmd.ExecuteNonQuery()
				palletCmd.CommandText = "INSERT INTO US_Mailing_Summary_Report_Table(id, Data) VALUES (1, @Data)"
				' The command was used for the count queries first, so its parameter list is
				' cleared before the memo is bound.
				palletCmd.Parameters.Clear()
				palletCmd.Parameters.AddWithValue("@Data", strtemp)
				palletCmd.ExecuteNonQuery()
			Catch ex As Exception
				Return False
			End Try
		End Using
		Return True
	End Function

	''' <summary>
	''' Returns an empty string for every class except Ground Advantage. Otherwise it returns one
	''' pricing line followed by any fee lines.
	''' </summary>
	Private Function GroundAdvantagePricingParameters(ByRef soptions As USSortOptions) As String

		If vbPCMCGroundAdvantage <> soptions.MailClass Then Return String.Empty
		Dim weight_lbs As Double = 0
		Dim isOversized As Boolean = False
		Dim fee_cubic As Boolean
		Dim exceeds_length_fee_amount As Integer
		Dim exceeds_dim_per_zone_cubic As Boolean
		Dim cubic_pricing_tier As String

		cubic_pricing_tier = Floor(GetAnyNumber(soptions.CubicType) * 100).ToString

		' The lookup runs only when CubicType reads as zero. Otherwise the ByRef outputs keep
		' their starting values: weight 0, not oversized and no fees.
		If GetAnyNumber(soptions.CubicType) = 0 Then
			FindGroundAdvantageAdditionalInfo(soptions, fee_cubic, weight_lbs, isOversized, exceeds_length_fee_amount, exceeds_dim_per_zone_cubic)
		End If
		Dim checkString As String
		' A weight of 1 with a piece under 16 ounces is priced in ounces, rounded up. For example,
		' 4.3 gives 5 OUNCES, and 15.2 rounds up to 16 and is shown as 15.99.
		If weight_lbs = 1 And soptions.PieceWeight < 16 Then
			If isOversized Then
				checkString = "OVERSIZED"
				weight_lbs = 0
			Else
				checkString = "OUNCES"
				weight_lbs = Ceiling(soptions.PieceWeight)
				If weight_lbs = 16 Then
					weight_lbs = 15.99
				End If
			End If
			fee_cubic = False
		Else
			' Outside the ounce case, the weight from the lookup is printed as POUNDS unless the
			' piece is oversized.
			If isOversized Then
				checkString = "OVERSIZED"
				weight_lbs = 0
			Else
				checkString = "POUNDS"
			End If
		End If
		Dim feeMessage As String = ""
		If exceeds_length_fee_amount > 0 Then feeMessage &= "Excess Length Fee Added" & Environment.NewLine
		If exceeds_dim_per_zone_cubic Then feeMessage &= "Exceeds 2 Cubic Feet Fee Added" & Environment.NewLine

		Dim listing As String
		' The three forms are: the oversized tier, dimensional pricing with the weight and its
		' unit, or the cubic tier showing the raw CubicType. Fee lines follow in every form.
		If GetAnyNumber(soptions.CubicType) = 0 Then
			If isOversized Then
				listing = "Oversized Pricing Tier" & Environment.NewLine &
						  feeMessage
			Else
				listing = "Dimensional Pricing using weight:" & Space(1) & weight_lbs & Space(1) &
						  checkString & Environment.NewLine &
						  feeMessage
			End If
		Else
			listing = "Cubic Pricing Tier" & Space(1) & soptions.CubicType & Environment.NewLine &
					  feeMessage
		End If


		Return listing
	End Function

	''' <summary>
	''' The check is a substring search for the trimmed value, so Source "/CR/AUTO" with Value
	''' "/AUTO" is returned unchanged, while "/MACH" would be appended.
	''' </summary>
	Private Function AddNoDupe(ByRef Source As String, ByRef Value As String) As String
		'this funbction returns the source with the value added if it is not already there.

		If InStr(Source, Trim(Value)) = 0 Then
			Return Source & Value
		Else
			Return Source
		End If

	End Function

End Module
