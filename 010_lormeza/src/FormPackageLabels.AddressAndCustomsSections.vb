' Draws the text and graphic sections of a package label through an OBJPrinter: return address,
' endorsements, delivery address, carrier route code, transportation icons and the CN22 customs
' declaration parts. Each method picks its own font with Setfont before drawing, so font state
' does not carry between calls. Each method reads shared form state (label, soptions, mdo,
' dataRow) and places output relative to the left/top coordinates the caller passes in.
' PICTURE_PRINTER output is drawn upright, while other printer types mostly get the same content
' rotated 90 degrees with the axes swapped. A few methods write measured heights back onto label
' for the caller's later layout.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports FLGPDFPrinter

Partial Friend Class FormPackageLabels
    Inherits System.Windows.Forms.Form

    ' insert the label fields where the tag exists in the text.
    ' an open and close tag are the field name inclosed within double less-than
    ' and double greater-than symbols. ex <<fieldname>>
    ' the field name MUST be the name of a column name in the dataset.
    ' example: <<first_name>> <<last_name>>
    ' requires a current datarow in the package dataset.
    Private Function Fieldify(ByVal line As String) As String
        ' result holds the text already processed, and line is cut down to the unscanned remainder
        ' after each tag, so every InStr search starts fresh from the beginning of what is left.
        Dim result As String = String.Empty

        Dim start As Integer = InStr(line, "<<")
        While start > 0
            ' The search for ">>" starts just past the "<<". For "Hi <<first_name>>!", start is 4
            ' and ends is 16, so the field name is Mid(line, 6, 10) = "first_name", "Hi " is kept,
            ' and line becomes "!".
            Dim ends As Integer = InStr(start + 2, line, ">>")
            If ends <> 0 Then
                Dim fieldname As String = Mid(line, start + 2, ends - start - 2) ' + 2 to skip past the beginning tag and - 2 to eliminate the two tags.
                result = result & If(start > 1, Mid(line, 1, start - 1), String.Empty)
                If DoesFieldExist(dataTable, fieldname) Then
                    result = result & FVS(dataRow, fieldname)
                Else
                    ' A tag whose name is not a column of dataTable is copied through unchanged,
                    ' including both "<<" and ">>", so the printed text shows the literal tag.
                    result = result & Mid(line, start, (ends - start) + 2)
                End If

                ' Drops everything up to and including ">>", so text after the tag is scanned for
                ' further tags on the next pass.
                line = Mid(line, ends + 2)
            Else
                ' no ending tag so throw a <
                result = result & Mid(line, 1, start + 1)
                ' Only the unmatched "<<" is consumed here, so a later "<<" in the same text can
                ' still form a valid tag.
                line = Mid(line, start + 2)
            End If

            start = InStr(line, "<<")

        End While

        ' Whatever remains holds no further "<<" and is appended verbatim.
        Return result & line
    End Function

    ''' <summary>
    ''' The caller relies on label.ReturnAddressHeight, set at the end, to know the vertical space
    ''' the return address lines take. The font size comes from label.ReturnAddressFontSize.
    ''' </summary>
    Private Function MakeReturnAddress(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef sizeLimit As Double, ByRef adjustY As Double) As Double
        obj.Setfont(label.FONT, GetAnyShort(label.ReturnAddressFontSize))

        ' The default is stored back into label.ReturnAddress, so later calls reuse it instead of
        ' loading it again.
        If String.IsNullOrWhiteSpace(label.ReturnAddress) Then
            label.ReturnAddress = SetDefaultReturnAddress()
        End If

        Dim results As List(Of String) = Dataify(label.ReturnAddress, obj, sizeLimit)

        ' On customs labels the upright layout right-aligns the MID so it ends at l + sizeLimit,
        ' one line height above t. The phone goes two lines above t, with its icon sized to one
        ' "X" width placed just left of the number.
        If label.CustomsLabel Then

            ' Only type PICTURE_PRINTER prints upright; every other type takes the rotated branch.
            If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
                ' print the mailer id
                obj.PrintText("MID: " & soptions.PreparedFor.USMailerID.MailerID, l + sizeLimit - obj.TEXTWIDTH("MID: " & soptions.PreparedFor.USMailerID.MailerID), t + (obj.TEXTHEIGHT("ÉQ") * -1) + (obj.GetFontSize * adjustY))
                If soptions.PreparedFor.Telephone <> "" Then
                    ' print the phone number
                    obj.AddResourceImageDPI("US_Phone", ".jpg", l + sizeLimit - obj.TEXTWIDTH(soptions.PreparedFor.Telephone & "X"),
                                            t + (obj.TEXTHEIGHT("ÉQ") * -2) + (obj.GetFontSize * adjustY),
                                            obj.TEXTWIDTH("X"), obj.TEXTHEIGHT("ÉQ"), 700)
                    obj.PrintText(soptions.PreparedFor.Telephone, l + sizeLimit - obj.TEXTWIDTH(soptions.PreparedFor.Telephone), t + (obj.TEXTHEIGHT("ÉQ") * -2) + (obj.GetFontSize * adjustY))
                End If
                ' print the return address
                For n As Integer = 0 To results.Count - 1
                    ' Each address line is uppercased and stepped down one "ÉQ" line height from
                    ' t. GetFontSize * adjustY adds an offset that scales with the font size.
                    obj.PrintText(UCase(results(n)), l, t + (obj.TEXTHEIGHT("ÉQ") * n) + (obj.GetFontSize * adjustY))
                Next
            Else ' should be OBJFLG4S
                ' print the mailer id rotated
                obj.PrintRotatedText("MID: " & soptions.PreparedFor.USMailerID.MailerID, l - obj.TEXTHEIGHT("ÉQ") * 3, t - sizeLimit + obj.TEXTWIDTH("MID: " & soptions.PreparedFor.USMailerID.MailerID) + label.NUDGE, 90)

                ' In the rotated layout the MID sits three line heights left of l and the phone
                ' four. Each string is placed at t - sizeLimit plus its own width plus NUDGE, so
                ' strings of different lengths line up on the same end.
                If soptions.PreparedFor.Telephone <> "" Then
                    ' print the phone number
                    obj.AddResourceImageDPI("US_Phone_90", ".jpg", l - (obj.TEXTHEIGHT("ÉQ") * 4),
                                            t - sizeLimit + obj.TEXTWIDTH(soptions.PreparedFor.Telephone & "X") + label.NUDGE,
                                            obj.TEXTWIDTH("X"), obj.TEXTHEIGHT("ÉQ"), 700)
                    obj.PrintRotatedText(soptions.PreparedFor.Telephone, l - (obj.TEXTHEIGHT("ÉQ") * 4), t - sizeLimit + obj.TEXTWIDTH(soptions.PreparedFor.Telephone) + label.NUDGE, 90)
                End If


                ' The first rotated address line is placed one line height left of l (n - 1 = -1),
                ' and each following line moves one line height to the right.
                For n As Integer = 0 To results.Count - 1
                    ' print the return address rotated
                    obj.PrintRotatedText(UCase(results(n)), l + (obj.TEXTHEIGHT("ÉQ") * (n - 1)), t, 90)
                Next
            End If
        Else
            For n As Integer = 0 To results.Count - 1    ' print the return address
                obj.PrintText(UCase(results(n)), l, t + (obj.TEXTHEIGHT("ÉQ") * n) + (obj.GetFontSize * adjustY))
            Next
        End If
        ' Height is line count times the "ÉQ" line height. For example, 4 lines at 0.15 give 0.6.
        label.ReturnAddressHeight = obj.TEXTHEIGHT("ÉQ") * results.Count
    End Function
    ''' <summary>
    ''' Endorsement rows are separated by "|" in the endorsements text and always print at size 8,
    ''' one row per line from t downward.
    ''' </summary>
    Private Sub MakeEndorsement(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef adjustY As Double)

        Dim rows As New List(Of String)
        obj.Setfont(label.FONT, 8)
        ' Split returns one empty element for an empty string, so the recorded EndorsementHeight
        ' is at least one line even when there is no endorsement.
        rows.AddRange(Split(endorsements, "|"))
        For i As Integer = 0 To rows.Count - 1
            obj.PrintText(rows(i), l, (t + (obj.TEXTHEIGHT("ÉQ") * i)) + (obj.GetFontSize * adjustY))
        Next
        label.EndorsementHeight = obj.TEXTHEIGHT("ÉQ") * rows.Count

    End Sub
    ''' <summary>
    ''' Vertically centers the "|"-separated delivery address lines inside addressHeight. When no
    ''' stored address exists, it falls back to LoadDefaultDeliveryAddress, which is also saved to
    ''' label.
    ''' </summary>
    Private Sub MakeDeliveryAddress(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef addressHeight As Double)

        Dim txt As String
        Dim txtSplit As String

        Dim textBlockHeight As Double

        ' adjustX is the output line index. It starts at -1 because it is incremented before each
        ' printed line, so the first line lands at index 0.
        Dim adjustX As Integer = -1

        obj.Setfont(label.FONT, GetAnyShort(label.DeliveryAddressFontSize))

        If String.IsNullOrWhiteSpace(label.DeliveryAddress) Then
            label.DeliveryAddress = LoadDefaultDeliveryAddress()
        End If

        Dim addresses() As String = Split(label.DeliveryAddress, "|")
        ' Centering offset is the spare height split in half. With addressHeight 1.0, a 0.15 line
        ' height and 4 entries, it is (1.0 - 0.6) / 2 = 0.2. Wrapped continuation lines are not
        ' counted here, so they extend the block downward.
        textBlockHeight = (addressHeight - (obj.TEXTHEIGHT("ÉQ") * addresses.Length)) / 2.0#
        For i As Integer = 0 To addresses.Length - 1
            ' Each entry has its field tags filled. The second argument tells FillFields whether
            ' the target is the picture printer.
            txt = FillFields(addresses(i), obj.GetObjType = OBJPrinter.PICTURE_PRINTER)
            ' Entries that fill to blank are skipped entirely and do not advance adjustX, so they
            ' leave no empty gap.
            If Not String.IsNullOrWhiteSpace(txt) Then
                ' From the USPS Spec 2016 PDF page 11
                ' The address can be preceded, but not followed, by other printed matter such as
                ' (a) a company, firm, or organization name (max two lines),
                ' (b) a delivery instruction (max two lines), or
                ' (c) attention information (max one line).
                If label.CustomsLabel And obj.GetObjType = OBJPrinter.PDF_SHARP Then
                    ' Customs labels on PDF_SHARP print each entry as one rotated line with no
                    ' width check or wrapping.
                    adjustX = adjustX + 1
                    obj.PrintRotatedText(txt, l + textBlockHeight + (obj.TEXTHEIGHT("ÉQ") * adjustX), t - label.NUDGE, 90)
                Else
                    Do While Not String.IsNullOrWhiteSpace(txt)
                        adjustX = adjustX + 1

                        txtSplit = txt
                        ' Trims one character at a time from the end until the text is narrower
                        ' than LabelWidth - NUDGE. The longest fitting prefix is printed, so
                        ' breaks can fall mid-word.
                        For tstr As Integer = txtSplit.Length To 1 Step -1
                            txtSplit = Strings.Left(txtSplit, tstr)
                            If obj.TEXTWIDTH(txtSplit) < label.LabelWidth - label.NUDGE Then
                                obj.PrintText(txtSplit, l + (label.NUDGE), (t + textBlockHeight) + (obj.TEXTHEIGHT("ÉQ") * adjustX))
                                Exit For
                            End If
                        Next

                        ' The printed prefix is removed and the remainder trimmed, and the loop
                        ' continues until nothing remains, giving one output line per fitted
                        ' piece.
                        txt = Mid(txt, txtSplit.Length + 1).Trim
                    Loop
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Prints the CARRIER_ROUTE value at size 10 inside a rectangle that extends
    ''' ROUTE_CODE_CLEAR_ZONE past the text on the left and right. Nothing is drawn when the value
    ''' is blank.
    ''' </summary>
    Private Sub MakeRouteCode(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef adjustY As Double)
        Dim routecode As String
        obj.Setfont(label.FONT, 10)

        routecode = FVS(dataRow, "CARRIER_ROUTE")

        If Not String.IsNullOrWhiteSpace(routecode.Trim) Then
            If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then

                ' The picture printer draws the frame as four pen strokes of width 1.5: top, left,
                ' bottom, right. The top and bottom edges sit a fixed small amount outside the
                ' text height.
                obj.PenWidth(l - label.ROUTE_CODE_CLEAR_ZONE, t - 0.003472222222222222, l + label.ROUTE_CODE_CLEAR_ZONE + obj.TEXTWIDTH(routecode), t - 0.003472222222222222, 1.5, ColorTranslator.ToOle(Color.Black))
                obj.PenWidth(l - label.ROUTE_CODE_CLEAR_ZONE, t - 0.003472222222222222, l - label.ROUTE_CODE_CLEAR_ZONE, t + 0.003472222222222222 + obj.TEXTHEIGHT(routecode), 1.5, ColorTranslator.ToOle(Color.Black))
                obj.PenWidth(l - label.ROUTE_CODE_CLEAR_ZONE, t + 0.003472222222222222 + obj.TEXTHEIGHT(routecode), l + label.ROUTE_CODE_CLEAR_ZONE + obj.TEXTWIDTH(routecode), t + 0.003472222222222222 + obj.TEXTHEIGHT(routecode), 1.5, ColorTranslator.ToOle(Color.Black))
                obj.PenWidth(l + label.ROUTE_CODE_CLEAR_ZONE + obj.TEXTWIDTH(routecode), t - 0.003472222222222222, l + label.ROUTE_CODE_CLEAR_ZONE + obj.TEXTWIDTH(routecode), t + 0.003472222222222222 + obj.TEXTHEIGHT(routecode), 1.5, ColorTranslator.ToOle(Color.Black))
            ElseIf obj.GetObjType = OBJPrinter.PDF_SHARP Then
                ' PDF_SHARP draws the same frame as four filled black bars. Each bar's thickness
                ' is twice the vertical offset used for the top and bottom edges.
                obj.LineBoxFill(l - label.ROUTE_CODE_CLEAR_ZONE, t - 0.003472222222222222, obj.TEXTWIDTH(routecode) + (label.ROUTE_CODE_CLEAR_ZONE * 2), 0.006944444444444444, ColorTranslator.ToOle(Color.Black))
                obj.LineBoxFill(l - label.ROUTE_CODE_CLEAR_ZONE, t - 0.003472222222222222, 0.006944444444444444, obj.TEXTHEIGHT(routecode), ColorTranslator.ToOle(Color.Black))
                obj.LineBoxFill(l - label.ROUTE_CODE_CLEAR_ZONE, t + 0.003472222222222222 + obj.TEXTHEIGHT(routecode), obj.TEXTWIDTH(routecode) + (label.ROUTE_CODE_CLEAR_ZONE * 2), 0.006944444444444444, ColorTranslator.ToOle(Color.Black))
                obj.LineBoxFill(l + label.ROUTE_CODE_CLEAR_ZONE + obj.TEXTWIDTH(routecode), t - 0.003472222222222222, 0.006944444444444444, obj.TEXTHEIGHT(routecode), ColorTranslator.ToOle(Color.Black))
            End If
            ' The text itself starts at l, inside the clear zone, and is adjusted vertically by
            ' the font-size-scaled adjustY offset.
            obj.PrintText(routecode, l, t + (obj.GetFontSize * adjustY))
        End If

    End Sub
    Private Sub MakeTransportationInstructions(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef H As Double)

        ' ALL TRANSPORTATION Instructions need to be managed (resource imaged)

        Dim transportations As New List(Of ResourcePicture)
        Dim ResourceDPI As Short = 250
        ' Every icon is drawn as a square of side 1.25 / 6 at ResourceDPI.
        Dim RESOURCEHEIGHTWIDTH As Double = 1.25 / 6.0#
        Dim imageExt As String
        Dim datum As Double
        Dim label_code As String
        ' The "_90" (rotated) image set is chosen only for PDF_SHARP. Other non-picture types
        ' still use the rotated positioning below, but with the upright images.
        If obj.GetObjType = OBJPrinter.PDF_SHARP Then
            ' The "_90" image set is chosen only for type PDF_SHARP.
            imageExt = "_90"
        Else
            imageExt = ""
        End If
        obj.Setfont(label.FONT, 6)

        ' PieceWeight is divided by 16 and rounded to two places by SciRound. For example, 40
        ' gives "2.5 lbs". This text goes only under the first icon, and the weight icon is always
        ' added first.
        datum = soptions.PieceWeight / 16.0#
        label_code = SciRound(datum, 2) & " lbs"
        transportations.Add(New ResourcePicture("US_Weight" & imageExt, ".jpg"))
        ' The signature icon appears when signature confirmation is requested or insurance exceeds
        ' 500.
        If soptions.EsSignatureConfirmation Or soptions.EsInsurance > 500 Then
            transportations.Add(New ResourcePicture("US_Signature" & imageExt, ".jpg"))
        End If
        ' The scan-barcode icon appears when tracking is requested or the mail class is anything
        ' other than Standard_Mail.
        If soptions.EsUSPSTracking Or soptions.MailClass <> MailClassES.Standard_Mail Then
            transportations.Add(New ResourcePicture("US_Scan_barcode" & imageExt, ".jpg"))
        End If

        For i As Integer = 0 To transportations.Count - 1
            Dim p As Double
            If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
                ' Icons are spaced evenly across DELIVERY_ADDRESS_WIDTH + CUSTOMS_TO_WIDTH at span
                ' / (count + 1) * (i + 1). With a 3.0 span and 3 icons they land at 0.75, 1.5 and
                ' 2.25. Each icon is centered vertically in H.
                p = l + (((label.DELIVERY_ADDRESS_WIDTH + label.CUSTOMS_TO_WIDTH) / (transportations.Count + 1)) * (i + 1))
                obj.AddResourceImageDPI(transportations(i).ImageName, transportations(i).ImageExtension, p, t + (H / 2) - (RESOURCEHEIGHTWIDTH / 2), RESOURCEHEIGHTWIDTH, RESOURCEHEIGHTWIDTH, ResourceDPI)
                If i = 0 Then
                    obj.PrintText(label_code, p + (RESOURCEHEIGHTWIDTH / 2) - (obj.TEXTWIDTH(label_code) / 2), t + (H / 2) + obj.TEXTHEIGHT(label_code))
                End If
            Else
                ' In the rotated layout the same spacing runs downward from t, so positions are
                ' subtracted, and the icons are centered across H horizontally instead.
                p = t - (((label.DELIVERY_ADDRESS_WIDTH + label.CUSTOMS_TO_WIDTH) / (transportations.Count + 1)) * (i + 1))
                obj.AddResourceImageDPI(transportations(i).ImageName, transportations(i).ImageExtension, l - label.NUDGE + (H / 2) - (RESOURCEHEIGHTWIDTH / 2), p, RESOURCEHEIGHTWIDTH, RESOURCEHEIGHTWIDTH, ResourceDPI)
                If i = 0 Then
                    obj.PrintRotatedText(label_code, l + (H / 2) + obj.TEXTHEIGHT(label_code), p + (RESOURCEHEIGHTWIDTH) - (RESOURCEHEIGHTWIDTH / 2) + (obj.TEXTWIDTH(label_code) / 2), 90)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Centers a 10-point exemption line in the width-by-height block. Only a state that
    ''' IsUSMilitaryMail accepts gets text. Otherwise an empty string is printed, so the block stays
    ''' blank.
    ''' </summary>
    Private Sub MakeInternationalDeclarationSection(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef height As Double, ByRef width As Double)
        Dim excemption As String
        obj.Setfont(label.FONT, 10)

        Dim state As String
        state = FVS(dataRow, "STATE")
        If IsUSMilitaryMail(state) Then
            excemption = "Overseas Military/Diplomatic Mail"
        Else
            excemption = String.Empty
        End If

        ' Upright centering uses width across and height down. The rotated branch swaps the two,
        ' centering across height and along width measured downward from t.
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            ' print the exception in the exact center of the block.
            obj.PrintText(excemption, l + ((width - obj.TEXTWIDTH(excemption)) / 2), t + ((height - obj.TEXTHEIGHT(excemption)) / 2))
        Else
            ' print the exception in the exact center of the block, rotated 90 degs.
            obj.PrintRotatedText(excemption, l + ((height - obj.TEXTHEIGHT(excemption)) / 2), t - ((width - obj.TEXTWIDTH(excemption)) / 2), 90)
        End If

    End Sub
    ''' <summary>
    ''' Centers the "CN22-CUSTOMS DECLARATION" title in a CUSTOMS_DECLARATION_WIDTH by
    ''' CUSTOMS_DECLARATION_HEIGHT box, swapping axes for the rotated layout.
    ''' </summary>
    Private Sub MakeCustomsTitle(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
        obj.Setfont(label.FONT, 6, True, False)
        Dim cust_name As String = "CN22-CUSTOMS DECLARATION"

        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            obj.PrintText(cust_name, l + (label.CUSTOMS_DECLARATION_WIDTH / 2) - (obj.TEXTWIDTH(cust_name) / 2), t + (label.CUSTOMS_DECLARATION_HEIGHT / 2) - (obj.TEXTHEIGHT(cust_name) / 2))
        Else
            obj.PrintRotatedText(cust_name, l + (label.CUSTOMS_DECLARATION_HEIGHT / 2) - (obj.TEXTHEIGHT(cust_name) / 2),
                                 t - (label.CUSTOMS_DECLARATION_WIDTH / 2) + (obj.TEXTWIDTH(cust_name) / 2), 90)
        End If
    End Sub
    ''' <summary>
    ''' The caption and value go on two lines. The value line is offset by the caption's text
    ''' height, downward when upright or rightward when rotated, and switches to the Setfont variant
    ''' with the extra True flag.
    ''' </summary>
    Private Sub MakeCustomsOriginPost(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            obj.Setfont(label.FONT, 5)
            obj.PrintText("Origin Post", l, t)
            obj.Setfont(label.FONT, 5, True)
            obj.PrintText("US Postal Service", l, t + obj.TEXTHEIGHT("Origin Post"))
        Else
            obj.Setfont(label.FONT, 5)
            obj.PrintRotatedText("Origin Post", l, t, 90)
            obj.Setfont(label.FONT, 5, True)
            obj.PrintRotatedText("US Postal Service", l + obj.TEXTHEIGHT("Origin Post"), t, 90)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same caption-then-value pattern, with the value taken from soptions.MailingDate.
    ''' </summary>
    Private Sub MakeCustomsDateOfMailing(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            obj.Setfont(label.FONT, 5)
            obj.PrintText("Date of Mailing", l, t)
            obj.Setfont(label.FONT, 5, True)
            obj.PrintText(soptions.MailingDate, l, t + obj.TEXTHEIGHT("Date of Mailing"))
        Else
            obj.Setfont(label.FONT, 5)
            obj.PrintRotatedText("Date of Mailing", l, t, 90)
            obj.Setfont(label.FONT, 5, True)
            obj.PrintRotatedText(soptions.MailingDate, l + obj.TEXTHEIGHT("Date of Mailing"), t, 90)
        End If
    End Sub
    ''' <summary>
    ''' Single size-5 line combining a fixed caption with mdo.DescriptionOfPackage.
    ''' </summary>
    Private Sub MakeCustomsItemCategory(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
        obj.Setfont(label.FONT, 5)
        Dim item As String = "Category of Item: " & mdo.DescriptionOfPackage

        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            obj.PrintText(item, l, t)
        Else
            obj.PrintRotatedText(item, l, t, 90)
        End If
    End Sub
    ''' <summary>
    ''' Single size-5 line with fixed exemption text that does not depend on the package.
    ''' </summary>
    Private Sub MakeCustomsExecptions(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
        obj.Setfont(label.FONT, 5)
        Dim item As String = "AES/ITN/Exemptions: NOEEI 30.37(a)"

        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            obj.PrintText(item, l, t)
        Else
            obj.PrintRotatedText(item, l, t, 90)
        End If

    End Sub
    ''' <summary>
    ''' The comments text is offset from the caption by CUSTOMS_DESCRIPTION_TITLE_HEIGHT rather than
    ''' by a measured text height.
    ''' </summary>
    Private Sub MakeCustomsDescription(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
        Dim txt As String = "Detailed description of contents"
        obj.Setfont(label.FONT, 5)
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            obj.PrintText(txt, l, t)
            obj.PrintText(mdo.ContentComments, l, t + label.CUSTOMS_DESCRIPTION_TITLE_HEIGHT)
        Else
            obj.PrintRotatedText(txt, l, t, 90)
            obj.PrintRotatedText(mdo.ContentComments, l + label.CUSTOMS_DESCRIPTION_TITLE_HEIGHT, t, 90)
        End If
    End Sub
    ''' <summary>
    ''' Draws the customs contents table upright only, with no rotated branch. Its columns are qty,
    ''' weight (split into lb and oz halves), value and tariff/origin, spanning CUSTOMS_LEGAL_TOP -
    ''' CUSTOMS_CHART_TOP in height.
    ''' </summary>
    Private Sub MakeCustomsChartPIC(ByRef obj As OBJPrinter, ByRef l As Double, ByRef t As Double)
        obj.Setfont(label.FONT, 5)
        Dim TOP As Double = obj.TEXTHEIGHT("ÉQ")
        Dim oldT = t

        ' The header band is two "ÉQ" line heights tall, holding two-line captions such as "Wgt"
        ' above "(lb/oz)".
        obj.LineBox(l, t, label.CUSTOMS_DECLARATION_WIDTH, TOP * 2, ColorTranslator.ToOle(Color.Black))
        obj.LineBox(l, t, label.CUSTOMS_CHART_QTY_WIDTH, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP, ColorTranslator.ToOle(Color.Black))
        obj.PrintText("Qty", l + (label.CUSTOMS_CHART_QTY_WIDTH / 2) - (obj.TEXTWIDTH("Qty") / 2), oldT + (TOP / 2))
        ' The weight column is split into two equal boxes below the header, one for pounds and one
        ' for ounces.
        obj.LineBox(l + label.CUSTOMS_CHART_QTY_WIDTH, t + (TOP * 2), label.CUSTOMS_CHART_WGT_WIDTH / 2, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - (TOP * 2), ColorTranslator.ToOle(Color.Black))
        obj.LineBox(l + label.CUSTOMS_CHART_QTY_WIDTH + (label.CUSTOMS_CHART_WGT_WIDTH / 2), t + (TOP * 2), label.CUSTOMS_CHART_WGT_WIDTH / 2, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - (TOP * 2), ColorTranslator.ToOle(Color.Black))
        obj.PrintText("Wgt", l + label.CUSTOMS_CHART_QTY_WIDTH + (label.CUSTOMS_CHART_WGT_WIDTH / 2) - (obj.TEXTWIDTH("Wgt") / 2), oldT)
        obj.PrintText("(lb/oz)", l + label.CUSTOMS_CHART_QTY_WIDTH + (label.CUSTOMS_CHART_WGT_WIDTH / 2) - (obj.TEXTWIDTH("(lb/oz)") / 2), oldT + TOP)
        obj.LineBox(l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH, t, label.CUSTOMS_CHART_VALUE_WIDTH, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP, ColorTranslator.ToOle(Color.Black))
        obj.PrintText("Value", l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + ((label.CUSTOMS_CHART_VALUE_WIDTH / 2) - (obj.TEXTWIDTH("Value") / 2)), oldT)
        obj.PrintText("(US$)", l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + ((label.CUSTOMS_CHART_VALUE_WIDTH / 2) - (obj.TEXTWIDTH("(US$)") / 2)), oldT + TOP)
        obj.LineBox(l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + label.CUSTOMS_CHART_VALUE_WIDTH, t, label.CUSTOMS_CHART_TARIFF_WIDTH, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP, ColorTranslator.ToOle(Color.Black))
        obj.PrintText("HS Tariff #:", l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + label.CUSTOMS_CHART_VALUE_WIDTH + label.NUDGE, oldT)
        obj.PrintText("Origin Country", l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + label.CUSTOMS_CHART_VALUE_WIDTH + label.NUDGE, oldT + TOP)

        Dim txt As String
        Dim content As ParcelContent
        ' The loop runs to PackageContentSize inclusive, so that value is treated as the last
        ' index. Row n sits at oldT + TOP * (2 + n), just below the two header lines.
        For n As Integer = 0 To mdo.PackageContentSize

            content = mdo.PackageContent(n)
            ' Quantity is always printed as "1" for each content row.
            obj.PrintText("1", l + (label.CUSTOMS_CHART_QTY_WIDTH / 2) - (obj.TEXTWIDTH("1") / 2), oldT + (TOP * (2 + n)))

            ' Ounces are split into whole pounds and the leftover ounces. For example, 37 ounces
            ' print as 2 in the lb half and 5 in the oz half.
            txt = Floor(content.Ounces / 16)
            obj.PrintText(txt, l + label.CUSTOMS_CHART_QTY_WIDTH + (label.CUSTOMS_CHART_WGT_WIDTH / 4) - (obj.TEXTWIDTH(txt) / 2), oldT + (TOP * (2 + n)))

            txt = content.Ounces - (Floor(content.Ounces / 16) * 16)
            obj.PrintText(txt, l + label.CUSTOMS_CHART_QTY_WIDTH + (label.CUSTOMS_CHART_WGT_WIDTH * 3 / 4) - (obj.TEXTWIDTH(txt) / 2), oldT + (TOP * (2 + n)))

            obj.PrintText(content.Value, l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + ((label.CUSTOMS_CHART_VALUE_WIDTH / 2) - (obj.TEXTWIDTH(content.Value) / 2)), oldT + (TOP * (2 + n)))

            obj.PrintText(content.CustomsCategoryArticle, l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + label.CUSTOMS_CHART_VALUE_WIDTH + label.NUDGE, oldT + (TOP * (2 + n)))

        Next

        ' The total row is a one-line box at the bottom of the chart. Only the "TOTAL" caption is
        ' printed there, in bold in the tariff column.
        obj.LineBox(l, t + label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - TOP, label.CUSTOMS_DECLARATION_WIDTH, TOP, ColorTranslator.ToOle(Color.Black))
        obj.Setfont(label.FONT, 5, True)
        obj.PrintText("TOTAL", l + label.CUSTOMS_CHART_QTY_WIDTH + label.CUSTOMS_CHART_WGT_WIDTH + label.CUSTOMS_CHART_VALUE_WIDTH + label.NUDGE, oldT + label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP - TOP)
    End Sub

End Class
