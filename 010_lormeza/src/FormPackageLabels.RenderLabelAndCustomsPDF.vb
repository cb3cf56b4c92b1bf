' Draws the two package label layouts of FormPackageLabels onto an OBJPrinter surface: a domestic
' label without customs forms, and a customs label with waiver, declaration and international
' sections. Both take the label's top-left corner (t, l), flag label.CustomsLabel, switch the
' printer to inches and draw the outer box. Each zone is then outlined and handed to a Make*
' helper at a position worked out from measurements on the shared label object and
' modLabelGlobals.soptions. Many zones are measured up from the bottom edge, t + LabelHeight,
' rather than down from t. In both layouts the barcode is drawn only when the current dataRow has
' a non-blank BARCODE field.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.ComponentModel

Partial Friend Class FormPackageLabels
    Inherits Form

#Region "Members"


#End Region

    ''' <summary>
    ''' Draws the domestic layout: outline, then service icon block, permit indicia, service banner,
    ''' return address, endorsement, delivery address, route code, barcode and identification bars.
    ''' Most zones are gated by a Do* flag on label; the indicia depend on the postage type and the
    ''' barcode on the data row.
    ''' </summary>
    Private Sub RenderPackageLabel(ByRef obj As OBJPrinter, ByVal t As Double, ByVal l As Double)
        'Current t should be pointing at the top of the rectangle that is a package label
        't is minimum margin for the right rectangle, and extends to obj.label.labelheight
        'Shipping label is same as package label but none of the customs forms are rendered: delivery label
        Dim scribbleWidth As Double
        Dim BarcodeHeight As Double
        Dim tempPoint As DPoint
        Dim ypos As Double
        ' The customs flag is cleared before any label geometry is read; the customs renderer sets
        ' it to True instead.
        label.CustomsLabel = False 'NO CUSTOMS is this patch
        ' Type PICTURE_PRINTER recalculates the label size before any geometry below is read.
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then SetLabelSize(False)
        'Draw the lable outline
        obj.SetScaleMode(PrinterScaleModes.vbPPInches)
        ' Scale mode is set before the first drawing call, so t, l and every label measurement
        ' below are read as inches.
        obj.LineBox(l, t, label.LabelWidth, label.LabelHeight, ColorTranslator.ToOle(Color.Black))
        'Draw the zones
        If label.DoServiceIconBlock Then
            ' The icon block is anchored at the label's own top-left corner.
            obj.LineBox(l, t, label.SERVICE_ICON_BLOCK_WIDTH, label.SERVICE_ICON_BLOCK_HEIGHT, ColorTranslator.ToOle(Color.Black))
            MakeServiceIconBlock(obj, t, l, 0)
        End If

        ' Indicia are drawn only for the PERMIT IMPRINT postage type; other types leave that
        ' corner empty.
        If modLabelGlobals.soptions.PostageType = "PERMIT IMPRINT" Then
            'Postage payment indicia
            Dim indiciaLift As Double
            'Set a default
            If modLabelGlobals.soptions.MailClass = MailClassES.Bound_Printed_Matter And dataTable.Rows.Count >= 300 Then
                ' Only Bound Printed Matter with 300 or more rows in dataTable raises the indicia
                ' by 0.11806 in (3.00 mm); both conditions must hold.
                indiciaLift = 0.11806 '3.00mm
            Else
                indiciaLift = 0.0
            End If

            ' MakePaymentIndicia draws right-aligned at LabelWidth - POSTAGE_PAYMENT_MARGIN_RIGHT
            ' and returns its size, X as width and Y as height, which the frame below needs.
            tempPoint = MakePaymentIndicia(obj, t + label.POSTAGE_PAYMENT_MARGIN_TOP - indiciaLift, l + label.LabelWidth - label.POSTAGE_PAYMENT_MARGIN_RIGHT, 0)
            ' The frame adds CLEARSPACE on every side: with l = 0, LabelWidth = 4, margin 0.1,
            ' CLEARSPACE 0.05 and X = 1.0, the left edge is 2.85 and the width 1.1, so the frame
            ' ends at 3.95.
            obj.LineBox(l + label.LabelWidth - label.POSTAGE_PAYMENT_MARGIN_RIGHT - label.CLEARSPACE - tempPoint.X, t + label.POSTAGE_PAYMENT_MARGIN_TOP - label.CLEARSPACE - indiciaLift, tempPoint.X + 2 * label.CLEARSPACE, tempPoint.Y + 2 * label.CLEARSPACE, ColorTranslator.ToOle(Color.Black))
        End If

        'Service banner
        If label.DoServiceBanner Then
            ' The banner is drawn first, then boxed across the full label width.
            MakeServiceBanner(obj, t + label.SERVICE_BANNER_MARGIN_TOP, l, 0)
            obj.LineBox(l, t + label.SERVICE_BANNER_MARGIN_TOP, label.LabelWidth, label.SERVICE_BANNER_HEIGHT, ColorTranslator.ToOle(Color.Black))
        End If

        'Return address
        If label.DoReturnAddress Then
            ' Both trailing arguments are 0 here, while the customs layout passes an available
            ' length.
            MakeReturnAddress(obj, t + label.RETURN_ADDRESS_MARGIN_TOP, l + label.RETURN_ADDRESS_MARGIN_LEFT, 0, 0)
        End If

        'Endorsement
        If label.DoEndorsement AndAlso (Not String.IsNullOrWhiteSpace(endorsements)) Then
            ' Both the flag and non-blank endorsements text are needed; an empty or
            ' whitespace-only string skips the endorsement.
            MakeEndorsement(obj, t + label.ENDORSEMENT_MARGIN_TOP, l + label.ENDORSEMENT_MARGIN_LEFT, 0)
        End If

        'Delivery address'
        If label.DoDeliveryAddress Then
            ' Unlike most zones, the delivery address is told its zone height.
            MakeDeliveryAddress(obj, t + label.DELIVERY_ADDRESS_MARGIN_TOP, l + label.DELIVERY_ADDRESS_MARGIN_LEFT, label.DELIVERY_ADDRESS_HEIGHT)
        End If

        If label.DoRouteCode Then
            MakeRouteCode(obj, t + label.ROUTE_CODE_MARGIN_TOP, l + label.ROUTE_CODE_MARGIN_LEFT, 0)
        End If

        'Barcode
        If Not String.IsNullOrWhiteSpace(FVS(dataRow, "BARCODE")) Then
            ' Barcode parts are placed up from the bottom edge t + LabelHeight; the banner is
            ' lifted a further 0.01 in.
            MakeBarcodeBanner(obj, t + label.LabelHeight - label.BARCODE_BANNER_MARGIN_TOP - 0.01, l, 0)
            BarcodeHeight = MakeBarcodeBarcode(obj, t + label.LabelHeight - label.BARCODE_BARCODE_MARGIN_TOP, l)
            MakeBarcodeReadable(obj, t + label.LabelHeight - label.BARCODE_READABLE_MARGIN_TOP, l, 0)
        End If

        'Identification bar
        If obj.GetObjType = OBJPrinter.PICTURE_PRINTER Then
            ' PICTURE_PRINTER gets two pen strokes across BARCODE_SECTION_WIDTH, at BARCODE_TOP
            ' and USER_SECTION_HEIGHT above the bottom edge, with stroke width
            ' IDENTIFICATION_BAR_WIDTH_PEN.
            obj.PenWidth(l, t + label.LabelHeight - label.BARCODE_TOP, l + label.BARCODE_SECTION_WIDTH, t + label.LabelHeight - label.BARCODE_TOP, label.IDENTIFICATION_BAR_WIDTH_PEN, ColorTranslator.ToOle(Color.Black))
            obj.PenWidth(l, t + label.LabelHeight - label.USER_SECTION_HEIGHT, l + label.BARCODE_SECTION_WIDTH, t + label.LabelHeight - label.USER_SECTION_HEIGHT, label.IDENTIFICATION_BAR_WIDTH_PEN, ColorTranslator.ToOle(Color.Black))
        ElseIf obj.GetObjType = OBJPrinter.PDF_SHARP Then 'solid rectangles
            ' PDF_SHARP draws the same bars as filled rectangles 2 × IDENTIFICATION_BAR_WIDTH
            ' tall, starting one bar-width above each line so the line runs through their middle;
            ' any other printer type gets no bars.
            obj.LineBoxFill(l, t + label.LabelHeight - label.BARCODE_TOP - label.IDENTIFICATION_BAR_WIDTH, label.BARCODE_SECTION_WIDTH, label.IDENTIFICATION_BAR_WIDTH * 2, ColorTranslator.ToOle(Color.Black))
            obj.LineBoxFill(l, t + label.LabelHeight - label.USER_SECTION_HEIGHT - label.IDENTIFICATION_BAR_WIDTH, label.BARCODE_SECTION_WIDTH, label.IDENTIFICATION_BAR_WIDTH * 2, ColorTranslator.ToOle(Color.Black))
        End If

    End Sub

    'Customs label PDF
    Private Sub RenderCustomsPackageLabelPDF(ByRef obj As OBJPrinter, ByRef t As Double, ByRef l As Double)
        'Current t should be pointing at the top of the rectangle that is a package label
        Dim BarcodeHeight As Double
        ' tempPoint is replaced only inside the permit branch, yet the icon block and return
        ' address offsets below add tempPoint.X whether or not indicia were drawn.
        Dim tempPoint As New DPoint
        Dim SPng As Double
        Dim ypos As Double
        Dim scribbleWidth As Double

        ' Set before drawing; this renderer does not call SetLabelSize, so label dimensions are
        ' used as they stand.
        label.CustomsLabel = True 'CUSTOMS

        'Draw the lable outline
        scribbleWidth = 0
        obj.SetScaleMode(PrinterScaleModes.vbPPInches)
        obj.LineBox(l, t, label.LabelWidth, label.LabelHeight, ColorTranslator.ToOle(Color.Black))

        'Waiver information
        obj.LineBox(l, t, label.LabelWidth - label.WAIVER_HEIGHT, label.LabelHeight - label.CUSTOMS_WIDTH, ColorTranslator.ToOle(Color.Black))
        ' The waiver strip, WAIVER_HEIGHT wide at the right, is left out of both boxes: the upper
        ' box covers everything above the CUSTOMS_WIDTH band and the lower box is that band.
        obj.LineBox(l, t + label.LabelHeight - label.CUSTOMS_WIDTH, label.LabelWidth - label.WAIVER_HEIGHT, label.CUSTOMS_WIDTH, ColorTranslator.ToOle(Color.Black))

        'Postage payment indicia
        If modLabelGlobals.soptions.PostageType = "PERMIT IMPRINT" Then
            ' The offsets are swapped against the domestic label: POSTAGE_PAYMENT_MARGIN_RIGHT
            ' moves down from t and POSTAGE_PAYMENT_MARGIN_TOP moves right from l.
            tempPoint = MakePaymentIndicia(obj, t + label.POSTAGE_PAYMENT_MARGIN_RIGHT, l + label.POSTAGE_PAYMENT_MARGIN_TOP, scribbleWidth)
            ' The frame likewise takes tempPoint.Y as its width and tempPoint.X as its height,
            ' plus CLEARSPACE on each side.
            obj.LineBox(l + label.POSTAGE_PAYMENT_MARGIN_TOP - label.CLEARSPACE, t + label.POSTAGE_PAYMENT_MARGIN_RIGHT - label.CLEARSPACE, tempPoint.Y + 2 * label.CLEARSPACE, tempPoint.X + 2 * label.CLEARSPACE, ColorTranslator.ToOle(Color.Black))
        End If

        'Service icon block
        If label.DoServiceIconBlock Then
            ' The icon box runs from t down to POSTAGE_PAYMENT_MARGIN_RIGHT + tempPoint.X +
            ' SERVICE_ICON_BLOCK_WIDTH, and the icon is given that bottom edge as its y.
            obj.LineBox(l, t, label.SERVICE_ICON_BLOCK_HEIGHT, label.POSTAGE_PAYMENT_MARGIN_RIGHT + tempPoint.X + label.SERVICE_ICON_BLOCK_WIDTH, ColorTranslator.ToOle(Color.Black))
            MakeServiceIconBlock(obj, t + label.POSTAGE_PAYMENT_MARGIN_RIGHT + tempPoint.X + label.SERVICE_ICON_BLOCK_WIDTH, l, scribbleWidth)
        End If

        'Return address
        obj.LineBox(l, t + label.LabelHeight - label.CUSTOMS_WIDTH - label.CUSTOMS_FROM_WIDTH, label.SERVICE_ICON_BLOCK_HEIGHT, label.CUSTOMS_FROM_WIDTH, ColorTranslator.ToOle(Color.Black))
        ' The customs 'from' box sits directly above the CUSTOMS_WIDTH band and is
        ' CUSTOMS_FROM_WIDTH tall; its text is given the band's top edge.
        MakeCustomsFrom(obj, t + label.LabelHeight - label.CUSTOMS_WIDTH, l)
        If label.DoReturnAddress Then
            ' The return address box fills the column between the icon block's bottom and the top
            ' of the 'from' box: LabelHeight 6, margin 0.2, X 1.0, icon 0.8, customs 1.0 and from
            ' 0.5 give 6 - 2.0 - 1.5 = 2.5.
            obj.LineBox(l, t + label.POSTAGE_PAYMENT_MARGIN_RIGHT + tempPoint.X + label.SERVICE_ICON_BLOCK_WIDTH, label.SERVICE_ICON_BLOCK_HEIGHT, label.LabelHeight - (label.POSTAGE_PAYMENT_MARGIN_RIGHT + tempPoint.X + label.SERVICE_ICON_BLOCK_WIDTH) - (label.CUSTOMS_WIDTH + label.CUSTOMS_FROM_WIDTH), ColorTranslator.ToOle(Color.Black))
            ' Text is anchored at the column's bottom edge, moved right by one TEXTHEIGHT("ÉQ")
            ' line plus NUDGE, and given the column length less RETURN_ADDRESS_MARGIN_LEFT as its
            ' space.
            MakeReturnAddress(obj, t + label.LabelHeight - label.CUSTOMS_WIDTH - label.CUSTOMS_FROM_WIDTH, l + label.RETURN_ADDRESS_MARGIN_TOP + obj.TEXTHEIGHT("ÉQ") + label.NUDGE, label.LabelHeight - label.POSTAGE_PAYMENT_MARGIN_RIGHT - tempPoint.X - label.SERVICE_ICON_BLOCK_WIDTH - label.CUSTOMS_WIDTH - label.CUSTOMS_FROM_WIDTH - label.RETURN_ADDRESS_MARGIN_LEFT, scribbleWidth)
        End If


        'Delivery address
        obj.LineBox(l + label.DELIVERY_ADDRESS_MARGIN_TOP, t + label.LabelHeight - label.CUSTOMS_WIDTH - label.CUSTOMS_TO_WIDTH, label.DELIVERY_ADDRESS_HEIGHT, label.CUSTOMS_TO_WIDTH, ColorTranslator.ToOle(Color.Black))
        ' The delivery column starts DELIVERY_ADDRESS_MARGIN_TOP right of l; its 'to' box is
        ' CUSTOMS_TO_WIDTH tall above the customs band.
        MakeCustomsTo(obj, t + label.LabelHeight - label.CUSTOMS_WIDTH, l + label.DELIVERY_ADDRESS_MARGIN_TOP)
        ' The delivery box runs down from t for LabelHeight - DELIVERY_ADDRESS_MARGIN_LEFT, and
        ' the address is drawn from that box's bottom edge.
        obj.LineBox(l + label.DELIVERY_ADDRESS_MARGIN_TOP, t, label.DELIVERY_ADDRESS_HEIGHT, label.LabelHeight - label.DELIVERY_ADDRESS_MARGIN_LEFT, ColorTranslator.ToOle(Color.Black))

        MakeDeliveryAddress(obj, t + label.LabelHeight - label.DELIVERY_ADDRESS_MARGIN_LEFT, l + label.DELIVERY_ADDRESS_MARGIN_TOP, label.DELIVERY_ADDRESS_HEIGHT)

        'Transportation instructions
        MakeTransportationInstructions(obj, t + label.LabelHeight - label.CUSTOMS_WIDTH, l + label.DELIVERY_ADDRESS_MARGIN_TOP + label.DELIVERY_ADDRESS_HEIGHT, label.LabelWidth - label.MILITARY_MAIL_DECLARATION_HEIGHT - label.WAIVER_HEIGHT - label.DELIVERY_ADDRESS_MARGIN_TOP - label.DELIVERY_ADDRESS_HEIGHT)

        ' ypos is a height here, not a coordinate: the military declaration column runs from t to
        ' the top of the customs band. The transportation instructions above fill the span between
        ' the delivery column and this column.
        ypos = label.LabelHeight - label.CUSTOMS_WIDTH
        obj.LineBox(l + label.LabelWidth - label.MILITARY_MAIL_DECLARATION_HEIGHT - label.WAIVER_HEIGHT, t, label.MILITARY_MAIL_DECLARATION_HEIGHT, ypos, ColorTranslator.ToOle(Color.Black))

        ' The declaration section receives the column's bottom edge, left edge, width and the same
        ' height.
        MakeInternationalDeclarationSection(obj, t + label.LabelHeight - label.CUSTOMS_WIDTH, l + label.LabelWidth - label.MILITARY_MAIL_DECLARATION_HEIGHT - label.WAIVER_HEIGHT, label.MILITARY_MAIL_DECLARATION_HEIGHT, ypos)

        'Customs declaration label
        ypos = t + label.LabelHeight - label.BARCODE_HEIGHT
        ' ypos now becomes an absolute y, BARCODE_HEIGHT above the bottom edge; every declaration
        ' box below spans CUSTOMS_DECLARATION_WIDTH upward from it.
        obj.LineBox(l, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_DECLARATION_HEIGHT, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))

        ' The title is given ypos itself, with no NUDGE inset.
        MakeCustomsTitle(obj, l, ypos)

        'Top row
        obj.LineBox(l + label.CUSTOMS_DECLARATION_HEIGHT, ypos - label.CUSTOMS_ORIGIN_WIDTH, label.CUSTOMS_ITEMCATEGORY_TOP - label.CUSTOMS_DECLARATION_HEIGHT, label.CUSTOMS_ORIGIN_WIDTH, ColorTranslator.ToOle(Color.Black))
        ' Columns tile left to right: each starts at its *_TOP offset and is as wide as the gap to
        ' the next, with signature ending at the waiver strip. The top row splits into origin, the
        ' lowest CUSTOMS_ORIGIN_WIDTH, and date of mailing above it.
        MakeCustomsOriginPost(obj, l + label.CUSTOMS_DECLARATION_HEIGHT, ypos - label.NUDGE)
        obj.LineBox(l + label.CUSTOMS_DECLARATION_HEIGHT, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_ITEMCATEGORY_TOP - label.CUSTOMS_DECLARATION_HEIGHT, label.CUSTOMS_DECLARATION_WIDTH - label.CUSTOMS_ORIGIN_WIDTH, ColorTranslator.ToOle(Color.Black))
        ' Date text starts NUDGE above the origin box's top, matching the NUDGE inset the other
        ' sections take from ypos.
        MakeCustomsDateOfMailing(obj, l + label.CUSTOMS_DECLARATION_HEIGHT, ypos - label.CUSTOMS_ORIGIN_WIDTH - label.NUDGE)

        'Item category'
        obj.LineBox(l + label.CUSTOMS_ITEMCATEGORY_TOP, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_EXEMPTIONS_TOP - label.CUSTOMS_ITEMCATEGORY_TOP, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
        MakeCustomsItemCategory(obj, l + label.CUSTOMS_ITEMCATEGORY_TOP, ypos - label.NUDGE)

        'Check Exemptions'
        obj.LineBox(l + label.CUSTOMS_EXEMPTIONS_TOP, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_DESCRIPTION_TOP - label.CUSTOMS_EXEMPTIONS_TOP, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
        MakeCustomsExecptions(obj, l + label.CUSTOMS_EXEMPTIONS_TOP, ypos - label.NUDGE)

        'Description'
        obj.LineBox(l + label.CUSTOMS_DESCRIPTION_TOP, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_DESCRIPTION_TITLE_HEIGHT, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
        ' Description draws a narrow title box of CUSTOMS_DESCRIPTION_TITLE_HEIGHT over the left
        ' side of its full column box.
        obj.LineBox(l + label.CUSTOMS_DESCRIPTION_TOP, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_CHART_TOP - label.CUSTOMS_DESCRIPTION_TOP, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
        MakeCustomsDescription(obj, l + label.CUSTOMS_DESCRIPTION_TOP, ypos - label.NUDGE)

        'Chart'
        obj.LineBox(l + label.CUSTOMS_CHART_TOP, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_LEGAL_TOP - label.CUSTOMS_CHART_TOP, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
        ' The chart gets ypos with no inset, while the legal text below is inset by twice NUDGE.
        MakeCustomsChartPDF(obj, l + label.CUSTOMS_CHART_TOP, ypos)

        'Legal'
        obj.LineBox(l + label.CUSTOMS_LEGAL_TOP, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.CUSTOMS_SIGNATURE - label.CUSTOMS_LEGAL_TOP, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
        MakeCustomsLegal(obj, l + label.CUSTOMS_LEGAL_TOP, ypos - label.NUDGE * 2)

        'Signature
        obj.LineBox(l + label.CUSTOMS_SIGNATURE, ypos - label.CUSTOMS_DECLARATION_WIDTH, label.LabelWidth - label.CUSTOMS_SIGNATURE - label.WAIVER_HEIGHT, label.CUSTOMS_DECLARATION_WIDTH, ColorTranslator.ToOle(Color.Black))
        MakeCustomsSignature(obj, l + label.CUSTOMS_SIGNATURE, ypos - label.NUDGE)

        'Barcode
        If Not String.IsNullOrWhiteSpace(FVS(dataRow, "BARCODE")) Then
            ' Only the bars and readable line are drawn, no banner; the readable text starts NUDGE
            ' below the top of the barcode strip.
            BarcodeHeight = MakeBarcodeBarcode(obj, t + label.LabelHeight - label.BARCODE_BARCODE_MARGIN_TOP, l)
            MakeBarcodeReadable(obj, t + label.LabelHeight - label.BARCODE_HEIGHT + label.NUDGE, l, scribbleWidth)
        End If

        'Bars!
        obj.LineBoxFill(l, t + label.LabelHeight - label.IDENTIFICATION_BAR_WIDTH * 2, label.LabelWidth - label.WAIVER_HEIGHT, label.IDENTIFICATION_BAR_WIDTH * 2, ColorTranslator.ToOle(Color.Black))
        ' Two filled bars 2 × IDENTIFICATION_BAR_WIDTH tall span up to the waiver strip, one flush
        ' with the bottom and one BARCODE_HEIGHT - NUDGE higher, bracketing the barcode for every
        ' printer type. The waiver is then drawn from its bottom edge, left edge and full height.
        obj.LineBoxFill(l, t + label.LabelHeight - label.IDENTIFICATION_BAR_WIDTH * 2 - label.BARCODE_HEIGHT + label.NUDGE, label.LabelWidth - label.WAIVER_HEIGHT, label.IDENTIFICATION_BAR_WIDTH * 2, ColorTranslator.ToOle(Color.Black))

        'Waiver'
        DoWaiverInformation(obj, t + label.LabelHeight, l + label.LabelWidth - label.WAIVER_HEIGHT, label.LabelHeight)

    End Sub

End Class
