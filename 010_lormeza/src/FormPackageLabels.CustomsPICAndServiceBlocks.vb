' Draws a customs package label turned on its side, and the service, payment and customs blocks
' inside it, through an OBJPrinter that is either the Word-backed PICTURE_PRINTER or another
' output such as PDF_SHARP. RenderCustomsPackageLabelPIC drives it all: it sets CustomsLabel and
' the label size first, then for each block draws a LineBox outline and calls a Make routine to
' fill it, using offsets from the shared label object and shipment settings in soptions. The size
' returned by MakePaymentIndicia moves the service icon and return address blocks leftward, and
' the barcode is drawn after every grid line. The helpers branch on GetObjType: the picture
' printer gets upright PrintText, and the other outputs get PrintRotatedText at 90 degrees with
' the axes swapped. Dataify turns pipe-delimited data into a list of non-blank lines.
Imports System.Drawing.Printing
Imports FedexBarcodeApi
Imports Word = Microsoft.Office.Interop.Word

Imports System.Data.OleDb
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports lormeza.modSpreadsheetUtilities
Imports lormeza.modDatabaseUtilities
Imports VB = Microsoft.VisualBasic
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Web.Script.Serialization
Imports System.IO.Compression
Imports CustomPackageLabels

Partial Friend Class FormPackageLabels
    Inherits System.Windows.Forms.Form
    ' Fields persisted across partial class files
    ''' <summary>
    ''' Draws the whole customs label rotated on the page: the label width w runs down the page and
    ''' the height h runs across it, so the outer box gets h as its horizontal size and w as its
    ''' vertical size.
    ''' </summary>
    Private Sub RenderCustomsPackageLabelPIC(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double)
        Dim declarationWidth As Double
        ' Keeps its initial value unless the permit-imprint branch replaces it with the indicia
        ' size; the service icon and return address widths subtract its X, so their positions
        ' depend on that branch.
        Dim barcodeDimensions As New DPoint
        ' Never assigned here, so it keeps the Double default of 0; callees multiply it by the
        ' font size as a vertical offset, which makes those offsets zero on this path.
        Dim adjustY As Double
        Dim nextX As Double
        Dim height As Double
        ' print the main line box

        label.CustomsLabel = True
        ' Runs before LabelWidth and LabelHeight are read on the next lines, so w and h come from
        ' the sizing it sets.
        SetLabelSize(True)
        Dim w As Double = label.LabelWidth ' 6.5"; top (t) is 3.5" 16.75-3.5, left(l) is 1.75
        Dim h As Double = label.LabelHeight ' 4"; barcodeDimensions left is 4.625"

        obj.SetScaleMode(5) ' inches

        ' Do main outer border
        obj.LineBox(l, t, h, w, ColorTranslator.ToOle(Color.Black))

        ' Do inner label border
        obj.LineBox(l + label.CUSTOMS_WIDTH, t, h - label.CUSTOMS_WIDTH, w - label.WAIVER_HEIGHT, ColorTranslator.ToOle(Color.Black))

        ' Do cell for Service Icon and Return Address
        obj.LineBox(l, t, label.CUSTOMS_WIDTH, w - label.WAIVER_HEIGHT, ColorTranslator.ToOle(Color.Black))

        ' Only permit-imprint postage gets text indicia; the right edge is passed as r and the
        ' text is laid out leftward by its measured width, then the box is grown by CLEARSPACE on
        ' every side.
        If soptions.PostageType = "PERMIT IMPRINT" Then
            ' Service type indication and block
            barcodeDimensions = MakePaymentIndicia(obj, t + label.POSTAGE_PAYMENT_MARGIN_TOP, l + h - label.POSTAGE_PAYMENT_MARGIN_RIGHT, adjustY)
            ' draw the box around the Postage PAYMENT STATUS
            obj.LineBox(l + h - label.POSTAGE_PAYMENT_MARGIN_RIGHT - label.CLEARSPACE - barcodeDimensions.X, t + label.POSTAGE_PAYMENT_MARGIN_TOP - label.CLEARSPACE, barcodeDimensions.X + 2 * label.CLEARSPACE, barcodeDimensions.Y + 2 * label.CLEARSPACE, ColorTranslator.ToOle(Color.Black))
        End If

        If label.DoServiceIconBlock Then
            ' The block starts left of the indicia at l + h - margin - indicia width - icon width
            ' and spans to the right edge; e.g. h=4, margin 0.1, indicia 1.2, icon 0.8 gives a box
            ' at l+1.9 that is 2.1 wide and ends at l+4.
            obj.LineBox(l + h - label.POSTAGE_PAYMENT_MARGIN_RIGHT - barcodeDimensions.X - label.SERVICE_ICON_BLOCK_WIDTH, t, label.POSTAGE_PAYMENT_MARGIN_RIGHT + barcodeDimensions.X + label.SERVICE_ICON_BLOCK_WIDTH, label.SERVICE_ICON_BLOCK_HEIGHT, ColorTranslator.ToOle(Color.Black))
            MakeServiceIconBlock(obj, t, l + h - label.POSTAGE_PAYMENT_MARGIN_RIGHT - barcodeDimensions.X - label.SERVICE_ICON_BLOCK_WIDTH, adjustY)
        End If

        ' Customs From box and label
        obj.LineBox(l + label.CUSTOMS_WIDTH, t, label.CUSTOMS_FROM_WIDTH, label.SERVICE_ICON_BLOCK_HEIGHT, ColorTranslator.ToOle(Color.Black))
        ' The From marker sits in its own narrow box just right of the customs column.
        MakeCustomsFrom(obj, t, l + label.CUSTOMS_WIDTH)

        If label.DoReturnAddress Then
            ' The box starts NUDGE left of the return address margin and ends exactly where the
            ' service icon block begins; the text width passed to MakeReturnAddress leaves out the
            ' NUDGE, so the text area is NUDGE narrower than its box.
            obj.LineBox(l + label.RETURN_ADDRESS_MARGIN_LEFT - label.NUDGE, t, h - label.POSTAGE_PAYMENT_MARGIN_RIGHT - barcodeDimensions.X - label.SERVICE_ICON_BLOCK_WIDTH - label.RETURN_ADDRESS_MARGIN_LEFT + label.NUDGE, label.SERVICE_ICON_BLOCK_HEIGHT, ColorTranslator.ToOle(Color.Black))
            MakeReturnAddress(obj, t + label.RETURN_ADDRESS_MARGIN_TOP, l + label.RETURN_ADDRESS_MARGIN_LEFT - label.NUDGE, h - label.POSTAGE_PAYMENT_MARGIN_RIGHT - barcodeDimensions.X - label.SERVICE_ICON_BLOCK_WIDTH - label.RETURN_ADDRESS_MARGIN_LEFT, adjustY)
        End If

        ' Customs To box and label
        obj.LineBox(l + label.CUSTOMS_WIDTH, t + label.DELIVERY_ADDRESS_MARGIN_TOP, label.CUSTOMS_TO_WIDTH, label.DELIVERY_ADDRESS_HEIGHT, ColorTranslator.ToOle(Color.Black))
        ' The To box shares the delivery address row and sits at its left, next to the customs
        ' column.
        MakeCustomsTo(obj, t + label.DELIVERY_ADDRESS_MARGIN_TOP, l + label.CUSTOMS_WIDTH)

        'CustomsBoxForDeliveryAddress
        obj.LineBox(l + label.DELIVERY_ADDRESS_MARGIN_LEFT, t + label.DELIVERY_ADDRESS_MARGIN_TOP, h - label.DELIVERY_ADDRESS_MARGIN_LEFT, label.DELIVERY_ADDRESS_HEIGHT, ColorTranslator.ToOle(Color.Black))

        ' Actual Delivery Address
        MakeDeliveryAddress(obj, t + label.DELIVERY_ADDRESS_MARGIN_TOP, l + label.DELIVERY_ADDRESS_MARGIN_LEFT, label.DELIVERY_ADDRESS_HEIGHT)
        ' new transportation instructions on May 4, 2022, '
        ' this is put here to support the US postal rate changes effective May 15th, 2022 and letting us adjust accordingly
        MakeTransportationInstructions(obj, t + label.DELIVERY_ADDRESS_MARGIN_TOP + label.DELIVERY_ADDRESS_HEIGHT, l + label.CUSTOMS_WIDTH, w - label.MILITARY_MAIL_DECLARATION_HEIGHT - label.WAIVER_HEIGHT - label.DELIVERY_ADDRESS_MARGIN_TOP - label.DELIVERY_ADDRESS_HEIGHT)
        ' The declaration spans everything right of the customs column, the full label height h
        ' minus CUSTOMS_WIDTH.
        declarationWidth = h - label.CUSTOMS_WIDTH
        obj.LineBox(l + label.CUSTOMS_WIDTH, t + w - label.MILITARY_MAIL_DECLARATION_HEIGHT - label.WAIVER_HEIGHT, declarationWidth, label.MILITARY_MAIL_DECLARATION_HEIGHT, ColorTranslator.ToOle(Color.Black))
        MakeInternationalDeclarationSection(obj, t + w - label.MILITARY_MAIL_DECLARATION_HEIGHT - label.WAIVER_HEIGHT, l + label.CUSTOMS_WIDTH, label.MILITARY_MAIL_DECLARATION_HEIGHT, declarationWidth)
        ' VERTICAL BLOCK
        nextX = l + label.BARCODE_HEIGHT
        ' The customs form column starts at nextX, right of the strip that holds the barcode; each
        ' section's height is the gap between two consecutive top offsets, so the boxes stack with
        ' no gaps as long as those offsets increase.
        obj.LineBox(nextX, t, label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_DECLARATION_HEIGHT, ColorTranslator.ToOle(Color.Black))
        ' TITLE OF CUSTOMS IS SET ON THE SIDE DEPENDING ON LABEL SIZE
        MakeCustomsTitle(obj, nextX, t)
        ' COUNTRY OF ORIGIN
        obj.LineBox(nextX, t + label.CUSTOMS_DECLARATION_HEIGHT, label.CUSTOMS_ORIGIN_WIDTH, label.CUSTOMS_ITEMCATEGORY_TOP - label.CUSTOMS_DECLARATION_HEIGHT, ColorTranslator.ToOle(Color.Black))
        ' Origin and date of mailing share one row: origin takes CUSTOMS_ORIGIN_WIDTH and the date
        ' box gets the rest of the declaration width.
        MakeCustomsOriginPost(obj, nextX + label.NUDGE, t + label.CUSTOMS_DECLARATION_HEIGHT)
        ' DATE OF MAILING
        obj.LineBox(nextX + label.CUSTOMS_ORIGIN_WIDTH, t + label.CUSTOMS_DECLARATION_HEIGHT, label.CUSTOMS_DECLARATION_WIDTH - label.CUSTOMS_ORIGIN_WIDTH, label.CUSTOMS_ITEMCATEGORY_TOP - label.CUSTOMS_DECLARATION_HEIGHT, ColorTranslator.ToOle(Color.Black))
        MakeCustomsDateOfMailing(obj, nextX + label.CUSTOMS_ORIGIN_WIDTH + label.NUDGE, t + label.CUSTOMS_DECLARATION_HEIGHT)
        ' ITEM CATEGORY
        obj.LineBox(nextX, t + label.CUSTOMS_ITEMCATEGORY_TOP, label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_EXEMPTIONS_TOP - label.CUSTOMS_ITEMCATEGORY_TOP, ColorTranslator.ToOle(Color.Black))
        ' Text inside the sections is indented by NUDGE from the box edge.
        MakeCustomsItemCategory(obj, nextX + label.NUDGE, t + label.CUSTOMS_ITEMCATEGORY_TOP)
        ' A/B/C/D/E/F OPTIONS AND CHECK BOXES
        obj.LineBox(nextX, t + label.CUSTOMS_EXEMPTIONS_TOP, label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_DESCRIPTION_TOP - label.CUSTOMS_EXEMPTIONS_TOP, ColorTranslator.ToOle(Color.Black))
        MakeCustomsExecptions(obj, nextX + label.NUDGE, t + label.CUSTOMS_EXEMPTIONS_TOP)
        ' CONTAINER HEADER TITLE
        obj.LineBox(nextX, t + label.CUSTOMS_DESCRIPTION_TOP, label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_DESCRIPTION_TITLE_HEIGHT, ColorTranslator.ToOle(Color.Black))
        ' Both boxes start at the same top: the first outlines only the title strip, and this one
        ' outlines the whole description area down to the chart.
        obj.LineBox(nextX, t + label.CUSTOMS_DESCRIPTION_TOP, label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_CHART_TOP - label.CUSTOMS_DESCRIPTION_TOP, ColorTranslator.ToOle(Color.Black))
        MakeCustomsDescription(obj, nextX + label.NUDGE, t + label.CUSTOMS_DESCRIPTION_TOP)


        obj.LineBox(nextX, t + label.CUSTOMS_CHART_TOP, label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP, ColorTranslator.ToOle(Color.Black))
        ' The chart gets nextX with no NUDGE, so it can place its own grid against the box edge.
        MakeCustomsChartPIC(obj, nextX, t + label.CUSTOMS_CHART_TOP)
        'LINEAR CUSTOMS BOX FOR LEGAL
        obj.LineBox(nextX, t + label.CUSTOMS_LEGAL_TOP, label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_SIGNATURE - label.CUSTOMS_LEGAL_TOP, ColorTranslator.ToOle(Color.Black))
        ' The legal text is indented by twice NUDGE.
        MakeCustomsLegal(obj, nextX + label.NUDGE * 2, t + label.CUSTOMS_LEGAL_TOP)
        ' agreement, signature and date
        obj.LineBox(nextX, t + label.CUSTOMS_SIGNATURE, label.CUSTOMS_DECLARATION_WIDTH, w - label.CUSTOMS_SIGNATURE - label.WAIVER_HEIGHT, ColorTranslator.ToOle(Color.Black))
        MakeCustomsSignature(obj, nextX + label.NUDGE, t + label.CUSTOMS_SIGNATURE)
        ' ' put the barcode on last so it's on top (otherwise grid lines write over it and the barcode goes unscannable)
        If Not String.IsNullOrWhiteSpace(FVS(dataRow, "BARCODE")) Then
            ' Runs only when the row has a non-blank BARCODE; the barcode is anchored at the top
            ' of the waiver strip, the bottom of the label body, and inset by
            ' BARCODE_CLEAR_SPACE_Y from the left.
            height = MakeBarcodeBarcode(obj, t + w - label.WAIVER_HEIGHT, l + label.BARCODE_CLEAR_SPACE_Y)
            MakeBarcodeReadable(obj, t + w - label.WAIVER_HEIGHT, l + label.BARCODE_HEIGHT - label.NUDGE, adjustY)
            ' make identification bar - optionally added to address as an easy way to identify parcel after the sortation - it can be made thick so that sorting machines can put aside damaged and unsortable parcels for manual removal.
        End If
        ' The pen width is halved and divided by 96 to treat it as 1/96-inch units, which puts the
        ' thick line's left edge on l; e.g. a pen of 24 gives a centre 0.125" in.
        obj.PenWidth(l + label.IDENTIFICATION_BAR_WIDTH_PEN / 2 / 96, t, l + label.IDENTIFICATION_BAR_WIDTH_PEN / 2 / 96, t + w - label.WAIVER_HEIGHT, label.IDENTIFICATION_BAR_WIDTH_PEN, ColorTranslator.ToOle(Color.Black))
        ' A second thick line marks the left edge of the customs form column at l +
        ' BARCODE_HEIGHT.
        obj.PenWidth(l + label.BARCODE_HEIGHT, t, l + label.BARCODE_HEIGHT, t + w - label.WAIVER_HEIGHT, label.IDENTIFICATION_BAR_WIDTH_PEN, ColorTranslator.ToOle(Color.Black))
        ' Waiver text goes last, across the full rotated width h, below every other block.
        DoWaiverInformation(obj, t + w - label.WAIVER_HEIGHT, l, h)
        ' make waiver info
    End Sub
    ''' <summary>
    ''' Spells F, R, O, M one letter per text height inside the From box, stacked upright for Word
    ''' and advanced along l for rotated output.
    ''' </summary>
    Private Sub MakeCustomsFrom(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double)
        Dim x As Double
        Dim adjustY As Double
        ' Output type PDF_SHARP uses the separate bold face, and the others use FONT with the bold flag.
        If obj.GetObjType = OBJPrinter.PDF_SHARP Then
            obj.Setfont(label.FontBold, 8, True, False)
        Else
            obj.Setfont(label.FONT, 8, True, False)
        End If
        ' One line height of the font, used as the step between letters.
        adjustY = obj.TEXTHEIGHT("F") ' 0.07
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then  ' WORD
            ' Centred across the box using the width of M, the widest of the four letters; the
            ' first letter sits one line down.
            x = l + (label.CUSTOMS_FROM_WIDTH - obj.TEXTWIDTH("M")) / 2
            obj.PrintText("F", x, t + adjustY * 1.0)
            obj.PrintText("R", x, t + adjustY * 2)
            obj.PrintText("O", x, t + adjustY * 3)
            obj.PrintText("M", x, t + adjustY * 4)
        Else
            ' In the rotated branch the fixed coordinate comes from t nudged back, and the letters
            ' start two line heights in along l.
            x = t - label.NUDGE
            obj.PrintRotatedText("F", l + adjustY * 2, x, 90)
            obj.PrintRotatedText("R", l + adjustY * 3, x, 90)
            obj.PrintRotatedText("O", l + adjustY * 4, x, 90)
            obj.PrintRotatedText("M", l + adjustY * 5, x, 90)
        End If
    End Sub
    ''' <summary>
    ''' Centres "TO" in its box at 16 pt; the rotated branch swaps which box size centres which text
    ''' size, adding the height offset to the first coordinate and subtracting the width offset from
    ''' the second.
    ''' </summary>
    Private Sub MakeCustomsTo(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double)
        obj.Setfont(label.FontBold, 16, True, False)
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then  ' WORD
            obj.PrintTextH("TO", l + (label.CUSTOMS_TO_WIDTH - obj.TEXTWIDTH("TO")) / 2, t + (label.DELIVERY_ADDRESS_HEIGHT - obj.TEXTHEIGHT("TO")) / 2, 0.25)
        Else
            obj.PrintRotatedText("TO", l + (label.DELIVERY_ADDRESS_HEIGHT - obj.TEXTHEIGHT("TO")) / 2, t - (label.CUSTOMS_TO_WIDTH - obj.TEXTWIDTH("TO")) / 2, 90)
        End If
    End Sub
    ''' <summary>
    ''' Draws either a service letter or a cross in the service icon block, with separate rules for
    ''' customs and non-customs labels.
    ''' </summary>
    Private Sub MakeServiceIconBlock(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef adjustY As Double)
        Dim a As String = String.Empty ' the character to indicate service type and block drawing
        ' One device pixel in inches (1/DPI), used to inset lines so they stay inside the border;
        ' at 300 dpi it is about 0.0033".
        Dim adjustX As Double = 1 / obj.GetDpiX()
        If label.CustomsLabel Then
            obj.Setfont(label.FONT, 45, True, False)
            ' True when the class is Priority, First-Class or Priority Mail Express (the Not of
            ' three inequalities), or Ground Advantage; these get a letter. Media Mail makes all
            ' three inequalities true and is not Ground Advantage, so it gets the cross.
            If Not (soptions.MailClass <> ShipmentOptions.PRIORITY_MAIL And soptions.MailClass <> ShipmentOptions.FIRSTCLASS_MAIL And soptions.MailClass <> ShipmentOptions.PriorityMailExpress) Or soptions.MailClass = ShipmentOptions.GROUNDADVANTAGE Then
                ' PAYMENT STATUS - SERVICE TYPE small top right corner P or F
                If soptions.MailClass = ShipmentOptions.PRIORITY_MAIL Then
                    a = "P"
                ElseIf soptions.MailClass = ShipmentOptions.FIRSTCLASS_MAIL Then
                    a = "F"
                ElseIf soptions.MailClass = ShipmentOptions.GROUNDADVANTAGE Then
                    a = "G"
                ElseIf soptions.MailClass = ShipmentOptions.PriorityMailExpress Then
                    a = "E"
                End If
                If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then ' WORD
                    ' Upright text is inset by CLEARSPACE and moved down by font size times
                    ' adjustY.
                    obj.PrintText(a, l + label.CLEARSPACE, t + obj.GetFontSize * adjustY)
                Else
                    obj.PrintRotatedText(a, l, t, 90)
                End If
            Else
                ' PAYMENT STATUS - SERVICE TYPE BOX
                If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then ' WORD
                    ' Two diagonals form an X across the block less CLEARSPACE, and the third line
                    ' closes the right edge at that same width.
                    obj.PenWidth(l + adjustX, t + adjustX, l + label.SERVICE_ICON_BLOCK_WIDTH - label.CLEARSPACE - adjustX, t + label.SERVICE_ICON_BLOCK_HEIGHT - adjustX, 2, ColorTranslator.ToOle(Color.Black))
                    obj.PenWidth(l + label.SERVICE_ICON_BLOCK_WIDTH - label.CLEARSPACE - adjustX, t + adjustX, l + adjustX, t + label.SERVICE_ICON_BLOCK_HEIGHT - adjustX, 2, ColorTranslator.ToOle(Color.Black))
                    obj.PenWidth(l + label.SERVICE_ICON_BLOCK_WIDTH - label.CLEARSPACE, t, l + label.SERVICE_ICON_BLOCK_WIDTH - label.CLEARSPACE, t + label.SERVICE_ICON_BLOCK_HEIGHT, 2, ColorTranslator.ToOle(Color.Black))
                Else ' PDF
                    ' Same cross in rotated axes: the block width runs backward from t and its
                    ' height forward along l.
                    obj.PenWidth(l + adjustX, t - adjustX, l + label.SERVICE_ICON_BLOCK_HEIGHT - adjustX, t - label.SERVICE_ICON_BLOCK_WIDTH + label.CLEARSPACE + adjustX, 2, ColorTranslator.ToOle(Color.Black))
                    obj.PenWidth(l + adjustX, t - label.SERVICE_ICON_BLOCK_WIDTH + label.CLEARSPACE, l + label.SERVICE_ICON_BLOCK_HEIGHT - adjustX, t - adjustX, 2, ColorTranslator.ToOle(Color.Black))
                    obj.PenWidth(l, t - label.SERVICE_ICON_BLOCK_WIDTH + label.CLEARSPACE, l + label.SERVICE_ICON_BLOCK_HEIGHT, t - label.SERVICE_ICON_BLOCK_WIDTH + label.CLEARSPACE, 2, ColorTranslator.ToOle(Color.Black))

                End If
            End If
        Else
            ' Non-customs labels use a 72 pt letter; only the non-Word output adds
            ' SERVICE_ICON_MARGIN_LEFT to x.
            obj.Setfont(label.FONT, 72, True, False)
            Dim x, y As Double
            If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then ' WORD
                x = l
                ' PAYMENT STATUS - SERVICE TYPE small top right corner P or F P I or M
                y = MinZero(t + label.SERVICE_ICON_MARGIN_TOP + obj.GetFontSize * 1.75 * adjustY)
            Else
                x = l + label.SERVICE_ICON_MARGIN_LEFT
                y = MinZero(t + label.SERVICE_ICON_MARGIN_TOP + obj.GetFontSize * 1.75 * adjustY)
            End If
            ' SERVICE TYPE ICON in box
            Select Case soptions.MailClass
                Case ShipmentOptions.PRIORITY_MAIL
                    obj.PrintText("P", x, y)
                Case ShipmentOptions.FIRSTCLASS_MAIL
                    obj.PrintText("F", x, y)
                Case ShipmentOptions.GROUNDADVANTAGE
                    obj.PrintText("G", x, y)
                Case ShipmentOptions.PriorityMailExpress
                    obj.PrintText("E", x, y)
                ' These classes get a cross over the full block width, with no CLEARSPACE; classes
                ' in neither list draw nothing.
                Case ShipmentOptions.FIRSTCLASS_PKG, ShipmentOptions.MEDIA_MAIL, ShipmentOptions.PARCEL_POST, ShipmentOptions.LIBRARY_MAIL, ShipmentOptions.BOUND_PRINTED_MATTER
                    obj.PenWidth(l + adjustX, t + adjustX, l + label.SERVICE_ICON_BLOCK_WIDTH - adjustX, t + label.SERVICE_ICON_BLOCK_HEIGHT - adjustX, 2, ColorTranslator.ToOle(Color.Black))
                    obj.PenWidth(l + label.SERVICE_ICON_BLOCK_WIDTH - adjustX, t + adjustX, l + adjustX, t + label.SERVICE_ICON_BLOCK_HEIGHT - adjustX, 2, ColorTranslator.ToOle(Color.Black))
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Builds the indicia lines for the mail class, measures the widest, prints each line centred
    ''' in a column ending at r, and returns that width and the total height for the caller's box.
    ''' </summary>
    Private Function MakePaymentIndicia(ByRef obj As OBJPrinter, ByRef t As Double, ByRef r As Double, ByRef adjustY As Double) As DPoint
        ' as per Bulk mail manual issued July 2021; using text to replace service icon and return address on labels avoids confusion between postage indicia and actual postmark, also frees up space for actual service x-ray and delivery address. '
        Dim outstrs As New List(Of String)
        Dim size As New DPoint(0, 0)
        obj.Setfont(label.FONT, 6, True, False)
        ' PAYMENT STATUS - SERVICE TYPE small top right corner P or F P I or M
        If Not (soptions.MailClass <> ShipmentOptions.PRIORITY_MAIL And soptions.MailClass <> ShipmentOptions.FIRSTCLASS_MAIL And soptions.MailClass <> ShipmentOptions.MEDIA_MAIL And soptions.MailClass <> ShipmentOptions.PARCEL_POST And soptions.MailClass <> ShipmentOptions.BOUND_PRINTED_MATTER) Or soptions.MailClass = ShipmentOptions.GROUNDADVANTAGE Then
            ' for first class package there will be no text so postmark can be used to stamp.
            size.Y = obj.TEXTHEIGHT("ÉQ") * 4
            If soptions.MailClass = ShipmentOptions.FIRSTCLASS_MAIL Then
                outstrs.Add("FIRST-CLASS PACKAGE")
            ElseIf soptions.MailClass = ShipmentOptions.GROUNDADVANTAGE Then
                outstrs.Add("USPS GROUND ADVANTAGE")
            ElseIf soptions.MailClass = ShipmentOptions.PRIORITY_MAIL Then
                outstrs.Add("PRIORITY MAIL")
            ElseIf soptions.MailClass = ShipmentOptions.PriorityMailExpress Then
                outstrs.Add("PRIORITY MAIL EXPRESS")
            ElseIf soptions.MailClass = ShipmentOptions.CriticalMail Then
                outstrs.Add("CRITICAL MAIL")
            ElseIf soptions.MailClass = ShipmentOptions.MEDIA_MAIL Then
                ' UCase makes the test case-insensitive; any value other than PROFIT, including
                ' empty, takes the nonprofit wording.
                If UCase(soptions.Profit_nonProfit) <> "PROFIT" Then
                    If soptions.ContentMarketing Then
                        outstrs.Add("PRST Nonprofit MKTG Mail")
                    Else
                        outstrs.Add("Nonprofit MKTG Mail")
                    End If
                Else ' PROFIT
                    outstrs.Add("PRSRT MKT")
                End If
            ElseIf soptions.MailClass = ShipmentOptions.PARCEL_POST Then
                outstrs.Add("PARCEL SELECT")
            ElseIf soptions.MailClass = ShipmentOptions.BOUND_PRINTED_MATTER Then
                ' Presorted is added only when the table has at least 300 rows; with 299 only the
                ' class line is printed.
                If dataTable.Rows.Count >= 300 Then
                    outstrs.Add("PRESORTED")
                End If
                outstrs.Add("BOUND PRINTED MATTER")
            End If
            ' The leading space counts in the measured width of this line.
            outstrs.Add(" U.S. POSTAGE PAID")
            outstrs.Add(soptions.PermitHolder.CustomerName)
            ' eVS takes the place of the city/state and permit lines, so a Priority label with a
            ' permit has five lines and with eVS four.
            If soptions.DoShippingServicesFile Then
                outstrs.Add("eVS")
            Else
                outstrs.Add(soptions.OrigCity & ", " & soptions.OrigState)
                outstrs.Add("PERMIT NO. " & soptions.PermitHolder.USPermit.PermitNumber)
            End If
        End If
        ' size.X ends as the widest line, the column width used for centring and for the caller's
        ' box.
        For pos As Integer = 0 To outstrs.Count - 1
            If obj.TEXTWIDTH(outstrs(pos)) > size.X Then
                size.X = obj.TEXTWIDTH(outstrs(pos))
            End If
        Next
        For pos As Integer = 0 To outstrs.Count - 1
            If Not label.CustomsLabel Or obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then ' WORD
                obj.PrintText(outstrs(pos), r - size.X + (size.X - obj.TEXTWIDTH(outstrs(pos))) / 2, t + obj.TEXTHEIGHT("ÉQ") * pos + obj.GetFontSize * adjustY)
            Else
                ' Rotated lines move along r by one line height each, and the centring offset is
                ' applied along t instead.
                obj.PrintRotatedText(outstrs(pos), r + obj.TEXTHEIGHT("ÉQ") * pos, t + size.X - (size.X - obj.TEXTWIDTH(outstrs(pos))) / 2, 90)
            End If
        Next
        ' Height is the line count times one line height, so zero when no lines were built.
        size.Y = outstrs.Count * obj.TEXTHEIGHT("ÉQ")
        Return size
    End Function
    ''' <summary>
    ''' Centres the mail class name at 14 pt across LabelWidth less SERVICE_BANNER_CLEARANCE on each
    ''' side, with an 8 pt trade mark after it for some classes; unmatched classes leave the text
    ''' empty.
    ''' </summary>
    Private Sub MakeServiceBanner(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double, ByRef adjustY As Double)
        Dim s As String = ""
        Dim trade As String = ""
        ' place service banner in a horizontal box by itself and centered'
        obj.Setfont(label.FONT, 14, True, False)
        ' PAYMENT STATUS - SERVICE TYPE CENTERED BOX
        Select Case soptions.MailClass
            Case ShipmentOptions.PRIORITY_MAIL
                s = "USPS PRIORITY MAIL"
            Case ShipmentOptions.FIRSTCLASS_MAIL
                s = "USPS FIRST-CLASS PKG"
                trade = "TM"
            Case ShipmentOptions.GROUNDADVANTAGE
                s = "USPS GROUND ADVANTAGE"
                trade = "TM"
            Case ShipmentOptions.MEDIA_MAIL
                If UCase(soptions.Profit_nonProfit) <> "PROFIT" Then
                    If soptions.ContentMarketing Then
                        s = "Presorted USPS Nonprofit MKTG"
                    Else
                        s = "USPS Nonprofit MKTG Mail"
                    End If
                Else ' PROFIT
                    s = "Presorted USPS Marketing"
                End If
            Case ShipmentOptions.PARCEL_POST
                s = "USPS PARCEL SELECT"
            Case ShipmentOptions.BOUND_PRINTED_MATTER
                s = "USPS BOUND PRINTED MATTER"
            Case ShipmentOptions.FIRSTCLASS_PKG
            Case ShipmentOptions.LIBRARY_MAIL
            Case ShipmentOptions.PriorityMailExpress
            Case 102
        End Select
        obj.PrintText(s, l + label.SERVICE_BANNER_CLEARANCE + (label.LabelWidth - label.SERVICE_BANNER_CLEARANCE * 2 - obj.TEXTWIDTH(s)) / 2, t + label.SERVICE_BANNER_CLEARANCE + obj.GetFontSize * adjustY)
        If Not String.IsNullOrWhiteSpace(trade) Then
            ' Half of (available width + text width) is the right end of the centred text; e.g.
            ' available 3.8 and text 2.0 put the text from 0.9 to 2.9, so TM starts at 2.9.
            Dim x As Double = l + label.SERVICE_BANNER_CLEARANCE + (label.LabelWidth - label.SERVICE_BANNER_CLEARANCE * 2 + obj.TEXTWIDTH(s)) / 2
            obj.Setfont(label.FONT, 8, True, False)
            obj.PrintText(trade, x, t + label.SERVICE_BANNER_CLEARANCE + obj.GetFontSize * adjustY)
        End If
    End Sub
    ''' <summary>
    ''' Splits on "|", passes each part through Fieldify, drops parts that are blank after trimming,
    ''' and sends the rest through Chop with sizeLimit only when obj is given.
    ''' </summary>
    Private Function Dataify(ByVal allData As String, ByRef obj As OBJPrinter, ByVal sizeLimit As Double) As List(Of String)
        Dim arr As New List(Of String)
        Dim parts As String()
        ' take out field names in case they exist (cleaner and makes lookups a little quicker'
        parts = Split(allData, "|")
        For i = 0 To parts.Length - 1
            parts(i) = Fieldify(parts(i))
            ' A non-zero trimmed length counts as True; the part added is the untrimmed value, and
            ' "A||B" gives two entries.
            If parts(i).Trim.Length Then
                If obj IsNot Nothing Then
                    arr.Add(Chop(obj, parts(i), sizeLimit))
                Else
                    arr.Add(parts(i))
                End If
            End If
        Next
        Return arr
    End Function
End Class
