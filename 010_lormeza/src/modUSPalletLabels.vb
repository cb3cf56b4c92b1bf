Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports FLGPDFPrinter

Module modUSPalletLabels

	Const intFontSizeBig As Integer = 48
	''' <summary>
	''' Code 128 checksum with weights. It starts from 104, the Start B value, and skips the first
	''' character, which is the start symbol. Each later symbol value is multiplied by its position.
	''' </summary>
	Private Function CalculateCheckCharC128B(ByRef toEncode As String) As Short
		Dim iWeight As Integer
		Dim iSum As Integer = 104 ' starting C128B index

		' A string of one character or less gives 104 Mod 103 = 1.
		If toEncode.Length <= 1 Then Return CShort(iSum Mod 103)

		For i = 2 To toEncode.Length
			iWeight = i - 1
			' Font characters 195 and up stand for values 95 to 106 (code minus 100). Chr(194)
			' stands for value 0, so it adds nothing and is skipped.
			If Asc(Mid(toEncode, i, 1)) >= &HC3 Then
				iSum += (Asc(Mid(toEncode, i, 1)) - 100) * iWeight
			Else
				If Asc(Mid(toEncode, i, 1)) = &HC2 Then Continue For
				iSum += (Asc(Mid(toEncode, i, 1)) - 32) * iWeight
			End If
		Next

		Return CShort(iSum Mod 103)
	End Function

	' Build a GS1-128 code/string for encoding
	'	Assumes passed string has no white space and only contains numerals
	'   USPS 11 digits GS1-128: 420 ZZZZZ AIIIGGGPD
	'		420  - (3 chars, literal)			USPS data indicator
	'		ZZZZZ - (5 chars, One Space 						Always is 00493<space>, 2nd part is DPC code of Facility being Manifested TO
	'		AIIIGGGPD -	(9, no spaces, but using a text align of below stuff to the 420 (starts on C128 char 5 with 9 more chars)
	'			AIII	-	 A - Appl type code 3=routing and tracking, 9=tracking
	'							III - Service Type (apppl=3, mail=9), origin ZIP of facility creating pallet
	'			GGG	-		 1st 3 digits of Destination DPC			
	'			PD	-			P - 1 digit:
	'								Barcode = 0
	'								Postnet = 6
	'								No Barcode = 9
	'							D  - last digit of destination dpc
	'	C128B
	'	
	Public Function GenBarcodeGS1Pallet(ByRef toEncode As String) As String
		Dim retVal, appStr As String
		Dim cCheckChar As Short
		Dim appIDChar As String
		Dim chunk As String

		appIDChar = String.Empty
		' From the fourth character on, each pair of digits becomes one Code C symbol. An odd
		' count leaves a final one-digit chunk.
		For i = 4 To Len(toEncode) Step 2
			chunk = Mid(toEncode, i, 2)
			' Pair values map to font characters as follows: 0 goes to Chr(194), 1 to 94 add 32,
			' and 95 to 99 add 100. For example, "42" becomes Chr(74).
			If GetAnyInteger(chunk) >= 95 Then
				appIDChar = appIDChar + Chr(GetAnyInteger(chunk) + 100)
			Else
				If GetAnyInteger(chunk) = 0 Then
					appIDChar = appIDChar + Chr(194)
				Else
					appIDChar = appIDChar + Chr(GetAnyInteger(chunk) + 32)
				End If
			End If
		Next

		' By the checksum mapping, 204, 202 and 199 count as values 104 (Start B), 102 (FNC1) and
		' 99 (Code C). The first three digits are therefore encoded in set B before the switch to
		' C.
		appStr = Chr(204)
		appStr = appStr & Chr(202)
		appStr = appStr & Left(toEncode, 3)
		appStr = appStr & Chr(199)
		appStr = appStr & appIDChar

		' For example, the prefix adds 102*1 + 20*2 + 18*3 + 16*4 + 99*5 to the starting 104.
		cCheckChar = CalculateCheckCharC128B(appStr)
		If cCheckChar >= 95 Then
			' The check value gets the same character mapping as the data pairs. Chr(206) counts
			' as 106, the Stop value.
			retVal = appStr + Chr(cCheckChar + 100) + Chr(206)
		ElseIf cCheckChar = 0 Then
			retVal = appStr + Chr(194) + Chr(206)
		Else
			retVal = appStr + Chr(cCheckChar + 32) + Chr(206)
		End If

		Return retVal
	End Function

	Public Function DoSavePalletLabelsToPDFFS(dbPath As String, ByRef filename As String, ByRef automate As Boolean,
								ByRef PaperSize As Short) As String
		' filename is output pdf file name, dbpath is the db file name to process
		' PaperSize 1 = 4wx6h label, 5 = 8.5x11

		Dim sSQLSt As String
		Dim tText2, masterText As String
		Dim lineY As Double
		Dim custRow As DataRow
		Dim row, i As Integer
		Dim nCopies As Short = 2 ' how many of each label
		Dim bc As String
		Try
			' A blank filename fails before the database is opened.
			If String.IsNullOrWhiteSpace(filename) Then
				Return "Failed"
			End If

			Using db As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

				' build the select statement
				If PaperSize = 1 Or PaperSize = 5 Then
					' LEFT JOINs keep pallets that have no loose bundles or no trays. Only bundles
					' with TRAY_NUM = 0 are counted, so bundles inside trays are left out. GROUP
					' BY folds the duplicate rows the SubSortDetails join can produce.
					sSQLSt = "SELECT Pallet.Pallet_ID, Pallet.Pallet_line1, Pallet.Pallet_line2, Pallet.Pallet_Level, Pallet.Pallet_Dest, Pallet.PRESORT_PIECES, " &
								"b.cnt AS bCnt, t.cnt AS tCnt, Pallet.Barcode, " &
								"s.sortNumber, s.EntryLevel, s.EntryZip, s.EntryFacility " &
								"FROM ((Pallet LEFT JOIN (SELECT Pallet_ID, count(*) as cnt FROM BUNDLE WHERE TRAY_NUM=0 GROUP BY Pallet_ID) b " &
								"ON Pallet.Pallet_ID = b.Pallet_ID) " &
								"LEFT JOIN (SELECT Pallet_ID, count(*) as cnt FROM TRAY GROUP BY Pallet_ID) t " &
								"ON Pallet.Pallet_ID = t.Pallet_ID) " &
								"LEFT JOIN SubSortDetails s on s.sortNumber=Pallet.sortNumber " &
								"GROUP BY s.sortNumber, s.EntryLevel, s.EntryZip, s.EntryFacility, Pallet.Pallet_ID, Pallet.Pallet_line1, Pallet.Pallet_line2, Pallet.Pallet_Level, Pallet.Pallet_Dest, Pallet.PRESORT_PIECES, Pallet.Barcode, b.cnt, t.cnt"
				Else
					Return "Failed"
				End If

				Using da As New OleDb.OleDbDataAdapter(sSQLSt, db.connection)
					Using wsData As New DataTable
						da.Fill(wsData)
						' With no rows, no document is started, yet the filename is still
						' returned.
						If (wsData.Rows.Count > 0) Then
							Using Printer As New OBJPrinter(OBJPrinter.PDF_SHARP, Nothing, filename)
								Printer.SetScaleMode(5) ' scale mode of 5 is "points"

								Printer.StartPage(PaperSize, 2)
								row = 0

								Do
									custRow = wsData.Rows(row)
									' first print out the original that is on the inside of package
									' 2 labels per 4x6 custom pallet
									For i = 1 To nCopies

										'hacked specifically to custom label - but needs to be flexible for other USPS Presort needs (where line 1 and 2 violate USPS def'n of pallet labels by +=40 chars
										Printer.Setfont("ARIAL", intFontSizeBig, True, False)
										' Only the text up to the last space is printed, which
										' drops the final word. A line with no space prints as
										' empty.
										Printer.PrintText(Left(custRow.FVS("Pallet_line1"), InStrRev(custRow.FVS("Pallet_Line1"), Space(1))), 0.25, 0.25)
										'next set the Rt aligned categories on 2nd line
										Printer.PrintRightJustifiedText(custRow.FVS("Pallet_Dest"), 10.75, 0.787402)
										Printer.PrintText(custRow.FVS("Pallet_line2"), 0.25, 1.37795)
										If "NONE" = custRow.FVS("EntryLevel") Then
											Printer.PrintText(soptions.OrigCity & Space(1) & soptions.OrigState, 0.25, 1.9685)
										Else
											Printer.PrintText(custRow.FVS("EntryFacility") & Space(1) & custRow.FVS("EntryZip"), 0.25, 1.9685)
											' The 16-point ORGN line is followed by a switch back
											' to the big font, because the later lines rely on 48
											' point.
											Printer.Setfont("ARIAL", 16, True, False)
											Printer.PrintRightJustifiedText("ORGN:" & soptions.OrigCity & Space(1) & soptions.OrigState, 10.75, 2.7)
											Printer.Setfont("ARIAL", intFontSizeBig, True, False)
										End If

										If Not String.IsNullOrWhiteSpace(custRow.FVS("Barcode")) Then
                      ' draw boxes around barcode and human-text below it
                      Printer.LineBoxFill(0.25, 3.54331, 4, 0.15, 0) ' need extra room for 2 rows so extended
                      Printer.PrintCenteredReduceFontIfNeeded("USPS SCAN REQUIRED", 4.3, 6.7, 3.5, "ARIALBD", 14, True, False) ' must come before Col 1 so the spray barcode on top of it
                      Printer.LineBoxFill(6.75, 3.54331, 4, 0.15, 0) ' box for the human-text beneath barcodes

                      Printer.Setfont("iAddCode128USPS", 128, False, False)
											bc = custRow.FVS("Barcode")
											masterText = GenBarcodeGS1Pallet(bc) ' loops thru an incomming barcode val (IntelliAddress format) and converts it to Chr values for C128 encoding
											Printer.PrintTextH(masterText, 3, 3.95, 1.25) ' left, baseline, size
											' getting rid of GS1 terms and calling app id in human-text
											tText2 = Left(bc, 2) & "  " & Mid(bc, 3, 1) & "  "
											If 6 = soptions.PermitHolder.USMailerID.MailerID.Length Then
												tText2 = tText2 & Mid(bc, 4, 6) & Space(2) & Right(bc, 12)
											Else
												tText2 = tText2 & Mid(bc, 4, 9) & Space(2) & Right(bc, 9)
											End If

                      Printer.PrintCenteredReduceFontIfNeeded(tText2, 0.5, 10.5, 5.5, "ARIALBD", 12, True, False)
                      Printer.LineBoxFill(0.25, 5.75, 10.5, 0.15, 0) ' box for the human-text beneath barcodes
                    End If

										' print out label for the outside of bag
										If PaperSize = 5 Then
											' labels will be printed rotated :(
											lineY = 11.76
											' job name
											If Not String.IsNullOrWhiteSpace(JOBNAME) Then
												Printer.PrintRotatedText("Job: " & JOBNAME, lineY, 8.25, 90)
												lineY += 0.3
											End If

											' pallet line
											Printer.PrintRotatedText("Pallet: " & custRow.FVS("Pallet_ID") _
																			 & "/" & wsData.Rows.Count.ToString, lineY, 8.25, 90)
											lineY += 0.3

											' Zero counts are skipped, and lineY advances only for
											' lines that are printed, so no gaps appear.
											If custRow.FVI("tCnt") <> 0 Then
												Printer.PrintRotatedText("Total Container on Pallet: " & custRow.FVS("tCnt"), lineY, 8.25, 90)
												lineY += 0.3
											End If

											If custRow.FVI("bCnt") <> 0 Then
												Printer.PrintRotatedText("Total Bundles on Pallet:   " & custRow.FVS("bCnt"), lineY, 8.25, 90)
												lineY += 0.3
											End If

											If custRow.FVI("PRESORT_PIECES") <> 0 Then
												Printer.PrintRotatedText("Total Pieces on Pallet:    " & custRow.FVS("PRESORT_PIECES"), lineY, 8.25, 90)
												lineY += 0.3
											End If
										Else ' paperSize == 1
											lineY = 6.25
											' job name
											If Not String.IsNullOrWhiteSpace(JOBNAME) Then
												Printer.PrintTextH("Job: " & JOBNAME, 0.25, lineY, 0.4)
											End If

											' configuration of pallet number part of label
											Printer.PrintRightJustifiedTextH("Pallet: " & custRow.FVS("Pallet_ID") _
																			 & "\" & wsData.Rows.Count.ToString, 9.25, lineY, 0.40)
											lineY += 0.45

											If custRow.FVI("tCnt") <> 0 Then
												Printer.PrintTextH("Total Container on Pallet: " & custRow.FVS("tCnt"), 0.25, lineY, 0.25)
												lineY += 0.3
											End If

											If custRow.FVI("bCnt") <> 0 Then
												Printer.PrintTextH("Total Bundles on Pallet:   " & custRow.FVS("bCnt"), 0.25, lineY, 0.25)
												lineY += 0.3
											End If

											If custRow.FVI("PRESORT_PIECES") <> 0 Then
												Printer.PrintTextH("Total Pieces on Pallet:    " & custRow.FVS("PRESORT_PIECES"), 0.25, lineY, 0.25)
												lineY += 0.3
											End If
										End If

										' Together with the row check below, each row gets nCopies
										' pages and no blank page follows the last label.
										If i < nCopies Then Printer.NewPage()
									Next   ' end of for loop for copy #'s
									row = row + 1
									If row < wsData.Rows.Count Then
										Printer.NewPage()
									End If
								Loop Until row >= wsData.Rows.Count

								' closes out the PDF doc/file
								Printer.EndDoc()
							End Using
						End If
					End Using
				End Using
			End Using
		Catch ex As Exception
			' Any exception returns "Failed", even after part of the document has been written.
			Return Le("Failed")
		End Try
		Return filename
	End Function

	Public Function DoSavePalletLabelsToPDFBasic(dbPath As String, ByRef filename As String, ByRef automate As Boolean,
																	ByRef PaperSize As Short) As String
		' filename is output pdf file name, dbpath is the db file name to process
		' PaperSize 1 = 4wx6h label, 5 = 8.5x11

		Dim sSQLSt As String
		Dim first As Boolean = True

		Using Printer As New OBJPrinter
			If IsDBNull(Printer) OrElse String.IsNullOrWhiteSpace(filename) Then
				Return Lt("Print object failed to load or filename is blank")
			End If

			Dim objParam = New OBJPrinterParam With {
					.objType = OBJPrinter.PDF_SHARP,
					.fileName = filename
			}

			If Not Printer.Constructor(objParam) Then
				Return Lt("Print object failed to construct")
			End If

			Printer.SetScaleMode(5) 'scale mode of 5 is "points"

			Using db As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

				' build the select statement
				If PaperSize = 1 Then
					' Size 1 selects no tCnt or bCnt, and those fields are read only for size 5.
					sSQLSt = "SELECT * FROM Pallet"
				ElseIf PaperSize = 5 Then
					' Both halves use INNER JOINs, so a pallet with neither loose bundles nor
					' trays is omitted. A pallet with both comes out as two rows, each with one
					' count set to '0', and so prints on two pages.
					sSQLSt = "SELECT Pallet.Pallet_ID, Pallet.Pallet_line1, Pallet.Pallet_line2, Pallet.Pallet_Level, Pallet.Pallet_Dest, Pallet.PRESORT_PIECES, " &
								"Count(BUNDLE.BundleNum) AS bCnt, '0' as tCnt " &
								"FROM Pallet INNER JOIN BUNDLE ON Pallet.Pallet_ID = BUNDLE.Pallet_ID Where " &
								"(((BUNDLE.TRAY_NUM) = 0)) " &
								"GROUP BY Pallet.Pallet_ID, Pallet.Pallet_line1, Pallet.Pallet_line2, Pallet.Pallet_Level, Pallet.Pallet_Dest, Pallet.PRESORT_PIECES " &
								vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "  " &
								"UNION SELECT Pallet.Pallet_ID, Pallet.Pallet_line1, Pallet.Pallet_line2, Pallet.Pallet_Level, Pallet.Pallet_Dest, Pallet.PRESORT_PIECES, " &
								"'0' as bCnt, Count(TRAY.TRAY_NUM) AS tCnt " &
								"FROM Pallet INNER JOIN TRAY ON Pallet.Pallet_ID = TRAY.Pallet_ID " &
								"GROUP BY Pallet.Pallet_ID, Pallet.Pallet_line1, Pallet.Pallet_line2, Pallet.Pallet_Level, Pallet.Pallet_Dest, Pallet.PRESORT_PIECES"
				Else
					Return Lt("Unknown paper size for US pallet labels: ") & PaperSize.ToString
				End If

				Using cmd As New OleDb.OleDbCommand(sSQLSt, db.connection)
					Using reader As OleDb.OleDbDataReader = cmd.ExecuteReader
						Printer.StartPage(PaperSize, 2)
						Do While reader.Read()
							' A new page is started before every row except the first, so no blank
							' page is left at the end.
							If Not first Then Printer.NewPage()
							first = False

							' first print out the original that is on the inside of package
							' 2 labels per 4x6 custom pallet
							Printer.Setfont("ARIAL", 48, True, False)
							Printer.PrintText(Left(reader.FVS("Pallet_line1"), InStrRev(reader.FVS("Pallet_Line1"), Space(1))), 10, 5)
							' next set the Rt aligned categories on 2nd line
							Printer.PrintRightJustifiedText(reader.FVS("Pallet_Dest"), 271, 20)
							Printer.PrintText(reader.FVS("Pallet_line2"), 10, 35)
							Printer.PrintText(soptions.OrigCity & Space(1) & soptions.OrigState, 10, 50)

							If PaperSize = 5 Then
								Printer.PrintText("Pallet: " & reader.FVS("Pallet_ID"), 10, 290)
								Printer.PrintText("Total Container on Pallet: " & reader.FVS("tCnt"), 10, 302)
								Printer.PrintText("Total Bundles on Pallet:   " & reader.FVS("bCnt"), 10, 314)
								Printer.PrintText("Total Pieces on Pallet:    " & reader.FVS("PRESORT_PIECES"), 10, 326)
							End If
						Loop
					End Using
				End Using
			End Using
		End Using

		' Success returns an empty string, unlike the PDFsharp variant, which returns the
		' filename.
		Return String.Empty
	End Function
End Module
