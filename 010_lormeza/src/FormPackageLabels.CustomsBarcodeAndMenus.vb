' Draws the customs parts of a package label (content chart, certification text, signature
' caption, form and waiver lines) and its barcode block onto an OBJPrinter target. It also runs
' the form's record navigation, label-size and endorsement menus, and print commands. The drawing
' methods check GetObjType: the picPreview target (PICTURE_PRINTER) gets upright or differently
' rotated text, while other targets get text turned 90 degrees. Every navigation handler moves
' currentRow, points the shared dataRow at that row and calls PreviewLabel, which builds a preview
' target and calls RunRender and then PickRenderLabel. The print paths walk dataTable rows by
' temporarily repointing dataRow.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Friend Class FormPackageLabels
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The endorsement text is the key passed to both EndorsementAdd and EndorsementRemove, so each
	''' menu handler must use the same constant for adding and removing.
	''' </summary>
	Private Const ENDORSE_ASR As String = "ADDRESS SERVICE REQUESTED"
	Private Const ENDORSE_FSR As String = "FORWARDING SERVICE REQUESTED"
	Private Const ENDORSE_RSR As String = "RETURN SERVICE REQUESTED"
	Private Const ENDORSE_CSR As String = "CHANGE SERVICE REQUESTED"
	Private Const ENDORSE_CARRIERLEAVE As String = "CARRIER—LEAVE IF NO RESPONSE"

	''' <summary>
	''' Lays the chart out sideways. t is the far edge, and columns step inward from it: Qty, then
	''' Wgt split into two halves, then Value, then the tariff/origin area. Each row steps along x
	''' by one text height.
	''' </summary>
	Private Sub MakeCustomsChartPDF(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
		Dim tx, tt As Double
		Dim i As ParcelContent
		Dim poundsText As String
		Dim va, vv As Double
		Dim wa, wf, dec As Double

		' tx is one line height at 5 pt. Header labels sit at tt, a fixed 20 units before l, and
		' their second lines sit one tx further.
		obj.SetFont(label.FONT, 5, False, False)
		tx = obj.TextHeight("ÉQ")
		tt = l - 20

		'Table
		wf = t - label.CUSTOMS_CHART_QTY_WIDTH / 2
		' wf is the centre of the Qty column. wa and va are the centres of the first and second
		' quarters of the Wgt column. For example, with Qty 10 and Wgt 20, wa = t-15 and va =
		' t-25.
		wa = t - label.CUSTOMS_CHART_QTY_WIDTH - label.CUSTOMS_CHART_WGT_WIDTH / 4
		va = t - label.CUSTOMS_CHART_QTY_WIDTH - (label.CUSTOMS_CHART_WGT_WIDTH * 3 / 4)
		vv = t - label.CUSTOMS_CHART_QTY_WIDTH - label.CUSTOMS_CHART_WGT_WIDTH - label.CUSTOMS_CHART_VALUE_WIDTH / 2
		' dec lies just inside the inner edge of the Value column, so tariff and origin text
		' starts there.
		dec = t - label.CUSTOMS_CHART_QTY_WIDTH - label.CUSTOMS_CHART_WGT_WIDTH - label.CUSTOMS_CHART_VALUE_WIDTH - label.NUDGE

		' The header band is two text lines deep across the whole declaration width.
		obj.LineBox(l, t - label.CUSTOMS_DECLARATION_WIDTH, tx * 2, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))

		' left leg of T
		obj.LineBox(l, t - label.CUSTOMS_CHART_QTY_WIDTH,
					label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP, label.CUSTOMS_CHART_QTY_WIDTH, ColorTranslator.ToOle(Color.Black))

		' At 90 degrees the text runs along y, so moving the start by half its width centres the
		' word on wf.
		obj.PrintRotatedText("Qty", tt + tx / 2, wf + (obj.TEXTWIDTH("Qty") / 2), 90)

		' This box starts after the two header lines and is half the weight width, which splits
		' Wgt into a pound part and an ounce part.
		obj.LineBox(l + (tx * 2), t - label.CUSTOMS_CHART_QTY_WIDTH - label.CUSTOMS_CHART_WGT_WIDTH / 2,
					label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - (tx * 2), label.CUSTOMS_CHART_WGT_WIDTH / 2, ColorTranslator.ToOle(Color.Black))

		' center line of T
		obj.LineBox(l + (tx * 2), t - label.CUSTOMS_CHART_QTY_WIDTH - label.CUSTOMS_CHART_WGT_WIDTH,
					label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - (tx * 2), label.CUSTOMS_CHART_WGT_WIDTH / 2, ColorTranslator.ToOle(Color.Black))

		obj.PrintRotatedText("Wgt", tt, t - label.CUSTOMS_CHART_QTY_WIDTH - (label.CUSTOMS_CHART_WGT_WIDTH / 2) + (obj.TEXTWIDTH("Wgt") / 2), 90)

		obj.PrintRotatedText("(lb/oz)", tt + tx, t - label.CUSTOMS_CHART_QTY_WIDTH -
							 (label.CUSTOMS_CHART_WGT_WIDTH / 2) + obj.TEXTWIDTH("(lb/oz)") / 2, 90)

		obj.LineBox(l,
					t - label.CUSTOMS_CHART_QTY_WIDTH - label.CUSTOMS_CHART_WGT_WIDTH - label.CUSTOMS_CHART_VALUE_WIDTH,
					label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP,
					label.CUSTOMS_CHART_VALUE_WIDTH, ColorTranslator.ToOle(Color.Black))

		obj.PrintRotatedText("Value", tt, vv + obj.TEXTWIDTH("Value") / 2, 90)
		obj.PrintRotatedText("(US$)", tt + tx, vv + obj.TEXTWIDTH("(US$)") / 2, 90)

		obj.LineBox(l, t - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP, label.CUSTOMS_CHART_TARIFF_WIDTH, ColorTranslator.ToOle(Color.Black))
		obj.PrintRotatedText("HS Tariff #:", tt, dec, 90)
		obj.PrintRotatedText("Origin Country", tt + tx, dec, 90)

		' The loop includes the index PackageContentSize() returns. Item i_index is drawn at l +
		' tx*(2+i_index), so item 0 sits right after the two header lines and item 1 at l+3tx.
		For i_index As Integer = 0 To mdo.PackageContentSize()
			i = mdo.PackageContent(i_index)

			' Quantity is printed as a fixed "1" for every item.
			obj.PrintRotatedText("1", l + tx * (2 + i_index), wf + obj.TEXTWIDTH("1") / 2, 90)

			' Ounces are turned into pounds, so 24 oz prints "1.5" in the pound half of the weight
			' column.
			poundsText = CStr(i.Ounces / 16)
			obj.PrintRotatedText(poundsText, l + tx * (2 + i_index), wa + obj.TEXTWIDTH(poundsText) / 2, 90)

			' The ounce half shows "0" because the whole weight is already printed in pounds.
			obj.PrintRotatedText("0", l + tx * (2 + i_index), va + obj.TEXTWIDTH(poundsText) / 2, 90)

			obj.PrintRotatedText(CStr(i.Value), l + tx * (2 + i_index), vv + obj.TEXTWIDTH(CStr(i.Value)) / 2, 90)
			' The article text starts at dec rather than being centred, so long descriptions run
			' across the tariff area.
			obj.PrintRotatedText(i.CustomsCategoryArticle, l + tx * (2 + i_index), dec, 90)
		Next i_index

		' The total row is one tx deep at the far end of the chart. Its x is l plus the chart
		' depth minus tx.
		obj.LineBox(l + label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - tx, t - label.CUSTOMS_DECLARATION_WIDTH, tx, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
		' The TOTAL caption switches to bold, so any later text on this target stays bold until
		' the font is set again.
		obj.SetFont(label.FONT, 5, True, False)
		obj.PrintRotatedText("TOTAL", tt + (label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - tx), dec, 90)
	End Sub

	''' <summary>
	''' Prints six fixed certification lines at 4.5 pt. Lines are spaced by the height of "ÉQ", so
	''' accents and descenders do not overlap.
	''' </summary>
	Private Sub MakeCustomsLegal(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
		Dim x() As String = New String(5) {}
		Dim i As Integer

		obj.SetFont(label.FONT, 4.5, False, False)
		x(0) = "I certify the particulars given in this customs"
		x(1) = "declaration are correct. This form does not contain"
		x(2) = "any undeclared dangerous articles, or articles"
		x(3) = "prohibited by Legislation or by postal or customs"
		x(4) = "regulations. I have met all applicable export filing"
		x(5) = "requirements under federal law and regulations."


		' Type PICTURE_PRINTER is the object this form creates for picPreview; the preview draws upright text,
		' and every other target draws it rotated 90 degrees.
		If obj.GetObjType() = OBJPrinter.PICTURE_PRINTER Then
			For i = 0 To 5
				obj.PrintText(x(i), l, t + (obj.TextHeight("ÉQ") * i))
			Next i
		Else
			' On rotated targets the lines step along x instead of y, which keeps the block
			' readable when the label is turned.
			For i = 0 To 5
				obj.PrintRotatedText(x(i), l + (obj.TextHeight("ÉQ") * i), t, 90)
			Next i
		End If
	End Sub

	''' <summary>
	''' Draws one fixed caption at (l, t): upright on the preview and at 90 degrees on other
	''' targets.
	''' </summary>
	Private Sub MakeCustomsSignature(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
		Dim z As String = "Sender's Signature and Date"

		obj.SetFont(label.FONT, 5, False, False)

		If obj.GetObjType() = OBJPrinter.PICTURE_PRINTER Then
			obj.PrintText(z, l, t)
		Else
			obj.PrintRotatedText(z, l, t, 90)
		End If
	End Sub

	''' <summary>
	''' Spreads three strings across width: one at the start, one centred and one flush to the end.
	''' Note that the parameter order is t before l.
	''' </summary>
	Private Sub DoWaiverInformation(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef width As Double)
		Dim form1, form2, print_ As String

		form1 = "PS Form 2976 (March 2015)"
		form2 = "Do not duplicate this form without USPS approval."
		print_ = "This item may be opened officially."

		obj.SetFont(label.FONT, 5, False, False)

		If obj.GetObjType() = OBJPrinter.PICTURE_PRINTER Then
			obj.PrintText(form1, l + label.NUDGE, t)
			obj.PrintText(form2, l + (width / 2) - obj.TextWidth(form2) / 2, t)
			obj.PrintText(print_, l + width - obj.TextWidth(print_) - label.NUDGE, t)

		Else
			' In rotated layout t marks one end of the strip and t - width the other. Adding or
			' subtracting text widths mirrors the left, centre and right alignment of the upright
			' branch.
			obj.PrintRotatedText(form1, l, t - label.NUDGE, 90)
			obj.PrintRotatedText(form2, l, t - (width / 2) + obj.TextWidth(form2) / 2, 90)
			obj.PrintRotatedText(print_, l, t - width + obj.TextWidth(print_) + label.NUDGE, 90)
		End If
	End Sub

	''' <summary>
	''' Centres the service banner from soptions within BARCODE_SECTION_WIDTH. The y offset grows
	''' with font size, so adjustY 0.5 at 12 pt puts the text at t+6.
	''' </summary>
	Private Sub MakeBarcodeBanner(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef adjustY As Double)
		Dim txt As String

		txt = modIMB.GetIMBServiceTypeBanner(soptions)
		obj.SetFont(label.FONT, 12, True, False)
		obj.PrintText(txt, l + label.BARCODE_SECTION_WIDTH / 2 - obj.TEXTWIDTH(txt) / 2, t + obj.GetFontSize() * adjustY)
	End Sub

	''' <summary>
	''' The barcode data comes from "420" plus ZIP and ZIP_4, together with the row's barcode field,
	''' combined by EncodeIMpbPartsStr.
	''' </summary>
	Private Function MakeBarcodeBarcode(ByRef obj As OBJPrinter, ByVal t As Double, ByVal l As Double) As Double
		Dim barcode As String
		Dim x As Double

		barcode = EncodeIMpbPartsStr(Le("420") +
									 FVS(dataRow, "ZIP") + FVS(dataRow, "ZIP_4"),
									 FVS(dataRow, "barcode"))

		If label.CustomsLabel = True Then
			If obj.GetObjType() = OBJPrinter.PICTURE_PRINTER Then
				obj.SetFont(Le("USPS128C"), 16, False, False)
				' The preview draws the customs barcode at 270 degrees, centred along the label
				' width minus the waiver strip.
				obj.PrintRotatedText(barcode, -t + (label.LabelWidth - label.WAIVER_HEIGHT - obj.TEXTWIDTH(barcode)) / 2, l, 270)
			Else
				' One 12-pt line height is measured before the font changes, so the barcode sits
				' one text line plus the clear space and two nudges past its origin.
				obj.SetFont(label.FONT, 12, False, False)

				x = obj.TextHeight("ÉQ")
				obj.SetFont(Le("USPS128C"), 16, False, False)
				obj.PrintText(barcode, l + label.BARCODE_CLEAR_SPACE_X + (label.NUDGE * 2), t + label.BARCODE_CLEAR_SPACE_Y + x + (label.NUDGE * 2))
			End If
		Else
			obj.SetFont(Le("iAddCode128USPS"), 16, False, False)

			' Only the preview adds the vertical clear space. Other targets draw at t as given.
			If obj.GetObjType() = OBJPrinter.PICTURE_PRINTER Then
				obj.PrintText(barcode, l + label.BARCODE_CLEAR_SPACE_X + label.BARCODE_FONT_OFFSET, t + label.BARCODE_CLEAR_SPACE_Y)
			Else
				obj.PrintText(barcode, l + label.BARCODE_CLEAR_SPACE_X + label.BARCODE_FONT_OFFSET, t)
			End If
		End If

	End Function

	''' <summary>
	''' The human-readable line comes from the row's BARCODE field through ParseHumanReadable and is
	''' drawn bold at 12 pt.
	''' </summary>
	Private Sub MakeBarcodeReadable(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef adjustY As Double)
		Dim human, str As String

		str = FVS(dataRow, "BARCODE")
		human = ParseHumanReadable(str)

		obj.SetFont(label.FONT, 12, True, False)
		If label.CustomsLabel = True Then
			If obj.GetObjType() = OBJPrinter.PICTURE_PRINTER Then
				obj.PrintRotatedText(human, -t + (label.BARCODE_SECTION_WIDTH - obj.TEXTWIDTH(human)) / 2, l - obj.TextHeight(human), 270)
			Else
				' At 180 degrees the text runs backward from its start, so the start is placed
				' half a width past the centre to keep it centred.
				obj.PrintRotatedText(human, l + label.BARCODE_SECTION_WIDTH / 2 + obj.TextWidth(human) / 2, t + obj.TextHeight(human) + label.NUDGE, 180) 'WAS adjustX, not t
			End If
		Else
			' Non-customs labels centre the text upright and offset it like the banner.
			obj.PrintText(human, l + label.BARCODE_SECTION_WIDTH / 2 - obj.TEXTWIDTH(human) / 2, t + obj.GetFontSize() * adjustY)
		End If
	End Sub

	''' <summary>
	''' Replaces each &lt;&lt;field&gt;&gt; in val with that column's value from dataRow. For
	''' example, "To &lt;&lt;CITY&gt;&gt;!" with CITY = "Springfield" gives "To Springfield!". On a
	''' missing "&gt;&gt;" or an unknown field, it returns either error text or an empty string,
	''' depending on returnErrorInformation.
	''' </summary>
	Private Function FillFields(ByRef val As String, ByVal returnErrorInformation As Boolean) As String
		Dim ptr As Integer
		Dim t As String
		Dim fillFields_result As String
		Dim v As String

		t = val
		fillFields_result = ""

		' The loop stops once the remainder is empty or only whitespace, so a trailing run of
		' spaces after the last field is dropped. A null or blank val returns "".
		While Not String.IsNullOrWhiteSpace(t)
			ptr = InStr(t, "<<")

			If ptr <> 0 Then
				' InStr and Mid are 1-based, so ptr-1 characters come before "<<", and ptr+2 skips
				' past it.
				fillFields_result = fillFields_result & Mid(t, 1, ptr - 1)
				t = Mid(t, ptr + 2)

				ptr = InStr(t, ">>")

				If ptr = 0 Then
					If returnErrorInformation = False Then
						FillFields = ""
						Exit Function
					End If
					FillFields = Lt("ERROR missing >>")
					Exit Function
				End If
				' The name between the markers must match a dataTable column before FVS reads it.
				' Text outside markers is copied unchanged.
				If Not DoesFieldExist(dataTable, Mid(t, 1, ptr - 1)) Then
					If returnErrorInformation = True Then
						FillFields = Lt("ERROR") & " " & Le("[") & Mid(t, 1, ptr - 1) & Le("]") & " " & Lt("is not a valid field.")
					Else
						FillFields = ""
					End If
					Exit Function
				End If
				v = FVS(dataRow, Mid(t, 1, ptr - 1))
				fillFields_result = fillFields_result & v

				t = Mid(t, ptr + 2)
			Else
				fillFields_result = fillFields_result & t
				t = ""
			End If
		End While

		FillFields = fillFields_result
	End Function

	Private Sub CmdRSBeginning_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRSBeginning.Click

		If dataTable Is Nothing = False Then
			currentRow = 0
			dataRow = dataTable.Rows(currentRow)
			PreviewLabel()
		End If

	End Sub


	Private Sub CmdRSEnd_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRSEnd.Click

		If dataTable Is Nothing = False Then
			currentRow = dataTable.Rows.Count - 1
			dataRow = dataTable.Rows(currentRow)
			PreviewLabel()
		End If

	End Sub


	Private Sub CmdRSNext_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRSNext.Click

		If (dataTable Is Nothing = False) AndAlso (currentRow < dataTable.Rows.Count - 1) Then
			currentRow += 1
			dataRow = dataTable.Rows(currentRow)
			PreviewLabel()
		End If

	End Sub


	Private Sub CmdRSPrevious_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRSPrevious.Click

		If (dataTable Is Nothing = False) AndAlso (currentRow > 0) Then
			currentRow -= 1
			dataRow = dataTable.Rows(currentRow)
			PreviewLabel()
		End If

	End Sub


	''' <summary>
	''' Jumps ten rows and clamps to the last row: at row 95 of 100, it stops at index 99.
	''' </summary>
	Private Sub CmdRSSkipNext_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRSSkipNext.Click

		If dataTable Is Nothing = False Then
			currentRow += 10
			If currentRow > dataTable.Rows.Count - 1 Then currentRow = dataTable.Rows.Count - 1
			dataRow = dataTable.Rows(currentRow)
			PreviewLabel()
		End If

	End Sub


	Private Sub CmdRSSkipPrevious_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRSSkipPrevious.Click

		If dataTable Is Nothing = False Then
			' Clamps to the first row, so from index 4 it lands on 0.
			currentRow -= 10
			If currentRow < 0 Then currentRow = 0
			dataRow = dataTable.Rows(currentRow)
			PreviewLabel()
		End If

	End Sub

	''' <summary>
	''' Shows the 1-based row number and draws only when the preview is visible. The Using block
	''' disposes the preview target after drawing.
	''' </summary>
	Private Sub PreviewLabel()

		Using objPic As New OBJPrinter(OBJPrinter.PICTURE_PRINTER, picPreview)
			txtPosition.Text = (currentRow + 1).ToString
			If picPreview.Visible = True Then
				RunRender(objPic)
			End If
		End Using
	End Sub

	Public Sub RunRender(ByRef objPic As OBJPrinter)

		' Every render starts a new page and draws the label from origin (0, 0) for the current
		' dataRow.
		txtPosition.Text = currentRow + 1
		objPic.NewPage()
		PickRenderLabel(objPic, 0, 0)

	End Sub


	''' <summary>
	''' Builds a pipe-separated column list: columns A, B and C give "|A|B|C", which Substring(1)
	''' turns into "A|B|C". The preview is redrawn after the dialog closes so edits appear.
	''' </summary>
	Public Sub MnuEditDeliveryaddress_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuEditDeliveryaddress.Click
		Dim fieldList As String = ""
		For Each c As DataColumn In dataTable.Columns
			fieldList = fieldList & "|" & c.ColumnName
		Next
		fieldList = fieldList.Substring(1)
		Using f As FormLabelSetup = New FormLabelSetup()
			f.LoadAddressData(Me, fieldList, label, True)
		End Using
		PreviewLabel()
	End Sub

	Public Sub MnuEditReturnaddress_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuEditReturnaddress.Click
		Dim fieldList As String = String.Empty
		For Each c As DataColumn In dataTable.Columns
			fieldList = fieldList & "|" & c.ColumnName
		Next
		fieldList = fieldList.Substring(1)
		Using f As FormLabelSetup = New FormLabelSetup()
			' This handler differs from the delivery-address one only in the final False argument.
			f.LoadAddressData(Me, fieldList, label, False)
		End Using
		PreviewLabel()
	End Sub


	Private Sub MnuEndorsementAddressServiceRequested_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles mnuEndorsementAddressServiceRequested.CheckedChanged

		' The checked state decides between adding and removing, so the menu check and the
		' endorsement list stay in step.
		If mnuEndorsementAddressServiceRequested.Checked Then
			EndorsementAdd(ENDORSE_ASR)
		Else
			EndorsementRemove(ENDORSE_ASR)
		End If

	End Sub

	Public Sub MnuEndorsementCarrierLeave_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles mnuEndorsementCarrierLeave.CheckedChanged

		If mnuEndorsementCarrierLeave.Checked Then
			EndorsementAdd(ENDORSE_CARRIERLEAVE)
		Else
			EndorsementRemove(ENDORSE_CARRIERLEAVE)
		End If

	End Sub

	Public Sub MnuEndorsementChangeServiceRequested_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles mnuEndorsementChangeServiceRequested.CheckedChanged
		If mnuEndorsementChangeServiceRequested.Checked Then
			EndorsementAdd(ENDORSE_CSR)
		Else
			EndorsementRemove(ENDORSE_CSR)
		End If
	End Sub

	Public Sub MnuEndorsementForwardingServiceRequested_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles mnuEndorsementForwardingServiceRequested.CheckedChanged
		If mnuEndorsementForwardingServiceRequested.Checked Then
			EndorsementAdd(ENDORSE_FSR)
		Else
			EndorsementRemove(ENDORSE_FSR)

		End If

	End Sub

	Public Sub MnuEndorsmentReturnServiceRequested_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles mnuEndorsmentReturnServiceRequested.CheckedChanged
		If mnuEndorsmentReturnServiceRequested.Checked Then
			EndorsementAdd(ENDORSE_RSR)
		Else
			EndorsementRemove(ENDORSE_RSR)

		End If

	End Sub

	Public Sub MnuLabels4x4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuLabels4x4.Click

		' Label height and width are set first, because SetupPage applies them through a preview
		' target.
		label.LabelHeight = 4
		label.LabelWidth = 4

		Using objPic As OBJPrinter = New OBJPrinter(OBJPrinter.PICTURE_PRINTER, picPreview)
			SetupPage(objPic)
		End Using

	End Sub

	Public Sub MnuLabels4x6_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuLabels4x6.Click

		label.LabelHeight = 6
		label.LabelWidth = 4

		Using objPic As OBJPrinter = New OBJPrinter(OBJPrinter.PICTURE_PRINTER, picPreview)
			SetupPage(objPic)
		End Using

	End Sub

	Public Sub MnuLabels6x3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuLabels6x3.Click

		label.LabelHeight = 3
		label.LabelWidth = 6

		Using objPic As OBJPrinter = New OBJPrinter(OBJPrinter.PICTURE_PRINTER, picPreview)
			SetupPage(objPic)
		End Using

	End Sub

	Public Sub MnuPrintContinuousPrinter_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuPrintContinuousPrinter.Click

		Dim PPprinter As New PrintDocument
		Dim msg As String
		Dim Stemp As Integer

		Using PPdialog As New PrintDialog

			PPdialog.AllowPrintToFile = False
			PPdialog.AllowCurrentPage = False
			PPdialog.AllowSelection = False
			PPdialog.AllowSomePages = True
			' The dialog shares PPprinter's settings object, so the user's range choice is read
			' back from PPprinter afterwards.
			PPdialog.PrinterSettings = PPprinter.PrinterSettings
			PPdialog.PrintToFile = False
			If PPdialog.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub

			If PPprinter.PrinterSettings.PrintRange = PrintRange.AllPages Then
				' Pages map to 1-based rows. With any other range choice, PrintStart and PrintEnd
				' keep their earlier values.
				label.PrintStart = 1
				label.PrintEnd = dataTable.Rows.Count
			ElseIf PPprinter.PrinterSettings.PrintRange = PrintRange.SomePages Then
				label.PrintStart = PPprinter.PrinterSettings.FromPage
				label.PrintEnd = PPprinter.PrinterSettings.ToPage
			End If
		End Using

		If label.PrintStart = 0 Or label.PrintEnd = 0 Then
			MsgBox(Lt("Invalid page selection"), MsgBoxStyle.OkOnly, "iAddress™")
			Exit Sub
		End If


		' A reversed range is swapped, so 8 to 3 becomes 3 to 8. It is then clamped to 1 through
		' the row count.
		If label.PrintStart > label.PrintEnd Then
			Stemp = label.PrintStart
			label.PrintStart = label.PrintEnd
			label.PrintEnd = Stemp
		End If

		If label.PrintStart < 1 Then label.PrintStart = 1
		If label.PrintEnd > dataTable.Rows.Count Then label.PrintEnd = dataTable.Rows.Count

		msg = PrintPrinter(PPprinter.PrinterSettings.PrinterName)
		If Not String.IsNullOrWhiteSpace(msg) Then
			IAddressMessage(Nothing, MessageType.mtFatal, msg, "Failure to Print", False)
		End If
	End Sub

	Public Sub MnuPrintForm5052_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuPrintForm5052.Click
		ShowPDF(GetResourcePDF(My.Resources.ps50522013r1))
	End Sub

	''' <summary>
	''' The dialog returns new label settings and a save path. If either is missing, the method
	''' returns with label unchanged.
	''' </summary>
	Public Sub MnuPrintJetPrinter_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuPrintJetPrinter.Click

		Dim saveAs, msg As String

		Dim reg As WinRegistry
		Dim newlabel As PackageLabel

		reg = New WinRegistry

		Using f As PDFLabelDialog = New PDFLabelDialog
			newlabel = f.PrintJetPDF(Me, label, dataTable.Rows.Count, AddDirSep(reg.GetUserOutputPath()) + Le("PackageLabels.pdf"))
			If newlabel Is Nothing Then Return
			If String.IsNullOrWhiteSpace(f.pdfSave) Then Return 'Labels to Print selected, but user cancels save window
			label = newlabel
			saveAs = f.pdfSave

		End Using


		' Menus are locked while printing, and the Finally block restores them, the cursor and the
		' progress bar even if PrintStandard throws.
		Try
			mnuPrint.Enabled = False
			mnuEdit.Enabled = False
			mnuEndorsement.Enabled = False
			mnuLabels.Enabled = False

			Me.Cursor = Cursors.WaitCursor

			pBar.Value = 0
			pBar.Visible = True

			msg = PrintStandard(Nothing, saveAs)

			' An empty message from PrintStandard means success.
			If msg = "" Then
				MsgBox(Lt("Printing Complete"), MsgBoxStyle.Information, Lt("Complete"))
			Else
				GenericError(Err, Lt("Error Printing Package Labels") & Environment.NewLine & msg, MessageType.mtWarning, False)
			End If

		Finally
			mnuPrint.Enabled = True
			mnuEdit.Enabled = True
			mnuEndorsement.Enabled = True
			mnuLabels.Enabled = True

			Me.Cursor = Cursors.Default

			pBar.Value = 0
			pBar.Visible = False
		End Try

	End Sub

	''' <summary>
	''' Sends the customs and regular templates as raw data first, then one label per row. It
	''' returns an empty string on success, or the first error message.
	''' </summary>
	Private Function PrintPrinter(printerName As String) As String

		Try

			Cursor = Cursors.WaitCursor
			If label.PrintStart < 1 Then label.PrintStart = 1

			RawPrinterHelper.SendStringToPrinter(printerName, GetCustomsPackageTemplate())
			RawPrinterHelper.SendStringToPrinter(printerName, GetRegularPackageTemplate(soptions))
			Dim msg As String
			If label.PrintReverse = "Y" Then
				' 1-based PrintStart and PrintEnd become 0-based indexes, and Reverse walks from
				' the last row back to the first.
				For ptr As Integer = label.PrintEnd - 1 To label.PrintStart - 1 Step -1
					dataRow = dataTable.Rows(ptr)
					msg = PickRenderZebraLabel(printerName)
					' The first failing label ends the run, and the remaining rows are not sent.
					If Not String.IsNullOrWhiteSpace(msg) Then
						Return msg
					End If
					' Progress counts rows done from the end. For rows 1 to 4, index 3 gives
					' (3-2)/4 = 25% and index 0 gives 100%.
					pBar.Value = Math.Round(((label.PrintEnd - label.PrintStart - (ptr - label.PrintStart)) / (label.PrintEnd - label.PrintStart + 1)) * 100, 0)
				Next ptr
			Else
				For ptr As Integer = label.PrintStart - 1 To label.PrintEnd - 1
					dataRow = dataTable.Rows(ptr)
					msg = PickRenderZebraLabel(printerName)
					If Not String.IsNullOrWhiteSpace(msg) Then
						Return msg
					End If
					' For rows 1 to 4, index 0 gives (0+2-1)/4 = 25% and index 3 gives 100%.
					pBar.Value = Math.Round(((ptr + 2 - label.PrintStart) / (label.PrintEnd - label.PrintStart + 1)) * 100, 0)
				Next ptr
			End If
			Return String.Empty

		Catch ex As Exception
			Return Lt("Please check the status of your printer.") & Environment.NewLine & Err.Number & ": " & Err.Description
		Finally
			' The loop repoints the shared dataRow, so it is reset to currentRow, which keeps the
			' preview on the row the user was viewing.
			dataRow = dataTable.Rows(currentRow)
			Cursor = Cursors.Default
		End Try

	End Function

End Class
