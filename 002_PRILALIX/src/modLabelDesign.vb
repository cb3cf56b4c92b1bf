''' <summary>
''' Holds millimetre layouts for printed mailing labels and the setters that fill them with fixed
''' coordinates for letter and legal pages. LabelDesign describes how labels tile a PdfSharp page,
''' and ContainerLabelDesign or the older ContainerLabelDesignOld add per-label positions for logos,
''' barcodes, address lines, counts, captions, rules and boxes. A caller creates a
''' ContainerLabelDesign, whose constructor sizes its caption, rule and box arrays, and then calls
''' one layout setter; the legal container, legal pallet and three-up setters first run the matching
''' letter setter and then overwrite only page-level values. The letter container and pallet setters
''' finish by calling a static-text setter with an empty province, which writes the bilingual
''' captions English-first; calling it again with "QC" afterwards reverses each pair. Any field a
''' setter does not write keeps whatever value it held before.
''' </summary>
Module modLabelDesign

    ''' <summary>
    ''' A structure, so it is copied on assignment, and the SimpleMachineable setters must take it
    ''' ByRef for their writes to reach the caller. It pairs a page layout with whole-millimetre
    ''' positions; of its position fields, only the Line3 and Line4 pairs are left unwritten by the
    ''' setters here and stay zero on a fresh value.
    ''' </summary>
    Public Structure ContainerLabelDesignOld
        Public labelDesign As LabelDesign
        Public logoXMM As Short
        Public logoYMM As Short
        Public logoXLengthMM As Double
        Public logoYLengthMM As Double
        Public AddressBoxLengthMM As Short
        Public AddressBoxHeightMM As Short
        Public AddressBoxOffsetXMM As Short
        Public AddressBoxOffsetYMM As Short
        ''' <summary>
        ''' The common setter gives each of the four English/French pairs its own row: English at x
        ''' 1 and French at x 46, with rows 6 mm apart at y 31, 37, 43 and 49.
        ''' </summary>
        Public MailTypeEnglish1XMM As Short
        Public MailTypeEnglish1YMM As Short
        Public MailTypeFrench1XMM As Short
        Public MailTypeFrench1YMM As Short
        Public MailTypeEnglish2XMM As Short
        Public MailTypeEnglish2YMM As Short
        Public MailTypeFrench2XMM As Short
        Public MailTypeFrench2YMM As Short
        Public MailTypeEnglish3XMM As Short
        Public MailTypeEnglish3YMM As Short
        Public MailTypeFrench3XMM As Short
        Public MailTypeFrench3YMM As Short
        Public MailTypeEnglish4XMM As Short
        Public MailTypeEnglish4YMM As Short
        Public MailTypeFrench4XMM As Short
        Public MailTypeFrench4YMM As Short
        Public DestinationPlantXMM As Short
        Public DestinationPlantYMM As Short
        Public Line1XMM As Short
        Public Line1YMM As Short
        Public Line2XMM As Short
        Public Line2YMM As Short
        Public Line3XMM As Short
        Public Line3YMM As Short
        Public Line4XMM As Short
        Public Line4YMM As Short
        Public ExtraInfoXMM As Short
        Public ExtraInfoYMM As Short
        Public TimeCommittedBoxXMM As Short
        Public TimeCommittedBoxYMM As Short
        Public PublicationNameBoxXMM As Short
        Public PublicationNameBoxYMM As Short
        Public PublicationNameXMM As Short
        Public PublicationNameYMM As Short
        Public SISXMM As Short
        Public SISYMM As Short
    End Structure


    ''' <summary>
    ''' Page-level tiling shared by every layout: orientation and paper size for PdfSharp, a grid of
    ''' labelsAcross by labelsDown, page margins, and the size and inner margins of one label. The
    ''' job name and the input file name each have two placements with a rotation angle; the letter
    ''' and legal setters use 270 for all of these angles, and the three-up setter uses 0.
    ''' </summary>
    Public Structure LabelDesign
        Public Orientation As PdfSharp.PageOrientation
        Public pageSize As PdfSharp.PageSize
        ''' <summary>
        ''' These two counts are multiplied by ContainerLabelDesign.labelsOnPage to get how many
        ''' labels one page holds.
        ''' </summary>
        Public labelsAcross As Short
        Public labelsDown As Short
        ''' <summary>
        ''' Only the page margins are Double; label size and inner margins are Short, so they hold
        ''' whole millimetres and a fractional value written to them would not keep its fraction.
        ''' </summary>
        Public pageLeftMarginMM As Double
        Public pageTopMarginMM As Double
        Public heightMM As Short
        Public widthMM As Short
        Public leftMarginMM As Short
        Public rightMarginMM As Short
        Public topMarginMM As Short
        Public bottomMarginMM As Short
        ''' <summary>
        ''' The second placements are sometimes set to negative coordinates (-10, -10) by the
        ''' three-up and pallet setters, to the left of and above the page origin, while the letter
        ''' and legal setters put them near the far side of the page.
        ''' </summary>
        Public pageJobNameLocation1MM As Point
        Public pageJobNameRotation1Angle As Short
        Public pageJobNameLocation2MM As Point
        Public pageJobNameRotation2Angle As Short
        Public pageInputFileNameLocation1MM As Point
        Public pageInputFileNameRotation1Angle As Short
        Public pageInputFileNameLocation2MM As Point
        Public pageInputFileNameRotation2Angle As Short
    End Structure
    ''' <summary>
    ''' One caption or letter drawn on a label: the string in val_Renamed, its position in
    ''' millimetres, and font settings. Because it is a structure, the setters write through array
    ''' elements in place; copying an element into a local variable and changing the copy would
    ''' leave the array entry as it was.
    ''' </summary>
    Public Structure LabelText
        Public val_Renamed As String
        Public x As Double
        Public y As Double
        Public FontName As String
        ''' <summary>
        ''' The setters use sizes from 4 for small captions up to 96 for the large letter on the
        ''' pallet label.
        ''' </summary>
        Public FontSize As Short
        Public FontBold As Boolean
        Public FontItalic As Boolean
        Public rightJustification As Boolean
    End Structure

    ''' <summary>
    ''' A corner position plus two lengths in millimetres. The lines arrays reuse it for straight
    ''' rules: a yLen of 0 describes a horizontal segment of length xLen, and an xLen of 0 a
    ''' vertical one of length yLen, e.g. lines(3) on the container label runs from y 57 to 61.5 at
    ''' x 31.5.
    ''' </summary>
    Public Structure LabelRectangle
        Public x As Double
        Public y As Double
        Public xLen As Double
        Public yLen As Double
    End Structure
    ''' <summary>
    ''' A class rather than a structure, so every holder of the same object sees a setter's changes;
    ''' the ByRef on the setters is not what makes those writes visible. Position fields mix Short
    ''' for whole millimetres with Double where a layout places items at half or quarter
    ''' millimetres, such as PieceInfoYMM at 58.25.
    ''' </summary>
    Public Class ContainerLabelDesign
        ''' <summary>
        ''' Held as a field, so statements such as inLabel.labelDesign.widthMM = 152 change the
        ''' structure inside the object in place; through a property returning the structure they
        ''' would change a copy.
        ''' </summary>
        Public labelDesign As LabelDesign
        Public logoXMM As Short
        Public logoYMM As Short
        Public logoXLengthMM As Double
        Public logoYLengthMM As Double
        Public depoBannerXMM As Short
        Public depoBannerYMM As Short
        Public depoBannerXLengthMM As Short
        Public depoBannerYLengthMM As Short
        Public barcodeXMM As Short
        Public barcodeYMM As Short
        Public barcode2DXMM As Short
        Public barcode2DYMM As Short
        ''' <summary>
        ''' Only the pallet setter writes the _1 and _2 pairs, at x 1 and 180, both at y 122; the
        ''' container setters leave them as they were, zero on a new object.
        ''' </summary>
        Public barcode2DXMM_1 As Short
        Public barcode2DYMM_1 As Short
        Public barcode2DXMM_2 As Short
        Public barcode2DYMM_2 As Short
        Public barcodeTextXMM As Short
        Public barcodeTextYMM As Short
        Public barcode2DTextXMM As Double
        Public barcode2DTextYMM As Double
        Public MailType1XMM As Short
        Public MailType1YMM As Short
        Public MailType2XMM As Short
        Public MailType2YMM As Short
        ''' <summary>
        ''' Both the container and pallet letter setters write the same postal code values: x 100,
        ''' right edges 149, and y 1, 3 and 14.
        ''' </summary>
        Public PostalCodeXMM As Short
        Public PostalCodeRightXMM As Short
        Public PostalCodeYMM As Short
        Public PostalCodeFSARightXMM As Short
        Public PostalCodeFSAYMM As Short
        Public PostalCodeLDURightXMM As Short
        Public PostalCodeLDUYMM As Short
        Public Line1XMM As Short
        Public Line1YMM As Short
        Public Line2XMM As Short
        Public Line2YMM As Short
        ''' <summary>
        ''' The RR variants are set beside the plain y values: Line2RRYMM equals Line2YMM in both
        ''' layouts, while line3RRYMM is 1 mm smaller than Line3YMM on the container label (20
        ''' against 21) and 4 mm smaller on the pallet label (56 against 60).
        ''' </summary>
        Public Line2RRYMM As Short
        Public Line3XMM As Short
        Public Line3YMM As Short
        Public line3RRYMM As Short
        Public PieceInfoXMM As Double
        Public PieceInfoYMM As Double
        Public BundleInfoXMM As Double
        Public BundleInfoYMM As Double
        Public TrayInfoXMM As Double
        Public TrayInfoYMM As Double
        Public PalletInfoXMM As Double
        Public PalletInfoYMM As Double
        ''' <summary>
        ''' Written only by the pallet setter; a container layout leaves these at their prior
        ''' values.
        ''' </summary>
        Public CurrentPalletInfoXMM As Double
        Public CurrentPalletInfoYMM As Double
        Public ExtraInfoXMM As Double
        Public ExtraInfoYMM As Double
        Public JobNameXMM As Short
        Public JobNameYMM As Short
        Public CPCCustomerNumberXMM As Short
        Public CPCCustomerNumberYMM As Short
        Public RangeFirstPCXMM As Short
        Public RangeFirstPCYMM As Short
        Public RangeLastPCXMM As Short
        Public RangeLastPCYMM As Short
        Public TimeCommittedImageXMM As Short
        Public TimeCommittedImageYMM As Short
        Public MachineableFlagXMM As Short
        Public MachineableFlagYMM As Short
        Public processStreamBox As LabelRectangle
        ''' <summary>
        ''' Three entries: index 0 holds the large letter, and indexes 1 and 2 the bilingual caption
        ''' pair whose order the static-text setters choose.
        ''' </summary>
        Public timeCommittedText() As LabelText
        Public timeCommittedBox As LabelRectangle
        ''' <summary>
        ''' Sixteen entries: 0 to 9 are five bilingual pairs that both layouts position, and 10 to
        ''' 15 are positioned and filled with text only by the pallet layout; the container
        ''' static-text setter empties them.
        ''' </summary>
        Public staticText() As LabelText
        ''' <summary>
        ''' Seven entries; the container layout fills 0 to 3 and the pallet layout fills all of 0 to
        ''' 6.
        ''' </summary>
        Public lines() As LabelRectangle
        Public boxes() As LabelRectangle

        ''' <summary>
        ''' The layout setters index straight into all four arrays, so they depend on this call
        ''' having sized them.
        ''' </summary>
        Public Sub New()
            Call Initialize()
        End Sub

        ''' <summary>
        ''' ReDim n gives n + 1 elements, so the arrays hold 3, 16, 7 and 3 entries. Calling this
        ''' again discards every caption, rule and box already set, while labelDesign and the scalar
        ''' position fields keep their values.
        ''' </summary>
        Public Sub Initialize()
            ReDim timeCommittedText(2)
            ' Each element starts as a default structure, with Nothing strings, zero numbers and
            ' False flags, so an entry no setter fills has no caption and sits at (0, 0).
            For i = 0 To 2
                timeCommittedText(i) = New LabelText
            Next
            ReDim staticText(15)
            For i = 0 To 15
                staticText(i) = New LabelText
            Next
            ReDim lines(6)
            For i = 0 To 6
                lines(i) = New LabelRectangle
            Next
            ReDim boxes(2)
            For i = 0 To 2
                boxes(i) = New LabelRectangle
            Next

        End Sub

        ''' <summary>
        ''' Multiplies the two grid counts from labelDesign: the legal container layout's 2 across
        ''' by 3 down gives 6, the letter container layout's 1 by 4 gives 4, and zero in either
        ''' count gives 0. Both operands are Short, so the product is computed as Short and only
        ''' then widened to Integer.
        ''' </summary>
        Public Function labelsOnPage() As Integer
            Return (labelDesign.labelsAcross * labelDesign.labelsDown)
        End Function

    End Class
    ''' <summary>
    ''' Fills only a LabelDesign and leaves its job name and input file placements unchanged. ByRef
    ''' is needed because LabelDesign is a structure, so ByVal writes would go to a copy. Three 87
    ''' mm columns after the 17 mm left margin reach 278 mm across the landscape page.
    ''' </summary>
    Public Sub SetBundleLabelDesign(ByRef inLabel As LabelDesign)
        inLabel.Orientation = PdfSharp.PageOrientation.Landscape
        inLabel.pageSize = PdfSharp.PageSize.Letter
        inLabel.labelsAcross = 3
        inLabel.labelsDown = 3
        inLabel.pageLeftMarginMM = 17
        inLabel.pageTopMarginMM = 0.0#
        inLabel.heightMM = 97
        inLabel.widthMM = 87
        inLabel.leftMarginMM = 2
        inLabel.rightMarginMM = 2
        inLabel.topMarginMM = 2
        inLabel.bottomMarginMM = 2
    End Sub

    ''' <summary>
    ''' Starts from the full letter container layout, so every position, caption, rule and box
    ''' inside a label is the letter one, and only the page tiling and margin-text placements below
    ''' differ. The call must come first because the letter setter writes orientation, size, grid
    ''' and margins that this method then replaces. Two 152 mm columns after the 25.8 mm margin
    ''' reach 329.8 mm, and three 67 mm rows after 7.45 mm reach 208.45 mm.
    ''' </summary>
    Public Sub SetContainerLabelDesignLegal2D(ByRef inLabel As ContainerLabelDesign)
        Call SetContainerLabelDesignLetter2D(inLabel)
        inLabel.labelDesign.Orientation = PdfSharp.PageOrientation.Landscape
        inLabel.labelDesign.pageSize = PdfSharp.PageSize.Legal
        inLabel.labelDesign.labelsAcross = 2
        inLabel.labelDesign.labelsDown = 3
        inLabel.labelDesign.pageLeftMarginMM = 25.8
        inLabel.labelDesign.pageTopMarginMM = 7.45
        inLabel.labelDesign.heightMM = 67
        inLabel.labelDesign.widthMM = 152
        ' Inner margins change from the letter values of 0 left and 1 top to 1 and 3; the right
        ' and bottom margins are the same as the letter ones.
        inLabel.labelDesign.leftMarginMM = 1
        inLabel.labelDesign.rightMarginMM = 1
        inLabel.labelDesign.topMarginMM = 3
        inLabel.labelDesign.bottomMarginMM = 2
        inLabel.labelDesign.pageJobNameRotation1Angle = 270
        inLabel.labelDesign.pageJobNameLocation1MM = New Point(10, 15)
        inLabel.labelDesign.pageJobNameRotation2Angle = 270
        ' On the wider landscape legal page the second copies move from the letter setter's x 190
        ' and 194 to 336 and 340, while the first copies stay at x 10 and 14.
        inLabel.labelDesign.pageJobNameLocation2MM = New Point(336, 15)
        inLabel.labelDesign.pageInputFileNameRotation1Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation1MM = New Point(14, 15)
        inLabel.labelDesign.pageInputFileNameRotation2Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation2MM = New Point(340, 15)
    End Sub

    ''' <summary>
    ''' Reuses the letter container layout as a landscape single column of three labels, each 269 mm
    ''' wide instead of 152. pageSize and heightMM are not rewritten, so the page stays Letter and
    ''' each label stays 67 mm tall, as the letter setter left them; 4 + 269 = 273 mm across and 3 ×
    ''' 67 = 201 mm down. Positions inside a label are still the letter ones and do not grow with
    ''' the width.
    ''' </summary>
    Public Sub SetContainerLabelDesignLetter2D3up(ByRef inLabel As ContainerLabelDesign)
        Call SetContainerLabelDesignLetter2D(inLabel)
        inLabel.labelDesign.Orientation = PdfSharp.PageOrientation.Landscape
        inLabel.labelDesign.labelsAcross = 1
        inLabel.labelDesign.labelsDown = 3
        inLabel.labelDesign.pageLeftMarginMM = 4
        inLabel.labelDesign.pageTopMarginMM = 0.0#

        ' With rotation 0 the first job name and file name sit unrotated at y 202 and 207, past
        ' the 201 mm the three rows fill from a zero top margin.
        inLabel.labelDesign.pageJobNameRotation1Angle = 0
        inLabel.labelDesign.pageJobNameLocation1MM = New Point(35, 202)
        inLabel.labelDesign.pageJobNameRotation2Angle = 0
        ' Both second copies get negative coordinates, to the left of and above the page origin.
        inLabel.labelDesign.pageJobNameLocation2MM = New Point(-10, -10)
        inLabel.labelDesign.pageInputFileNameRotation1Angle = 0
        inLabel.labelDesign.pageInputFileNameLocation1MM = New Point(35, 207)
        inLabel.labelDesign.pageInputFileNameRotation2Angle = 0
        inLabel.labelDesign.pageInputFileNameLocation2MM = New Point(-10, -10)
        ' Written last; nothing between the letter call and here reads widthMM, so its position in
        ' the sequence does not change the result.
        inLabel.labelDesign.widthMM = 269

    End Sub
    ''' <summary>
    ''' The base container layout: portrait letter, one column of four 67 mm labels, then every
    ''' per-label position, caption, rule and box. Four rows take 268 mm and end at 273.2 mm with
    ''' the 5.2 mm top margin. Fields it does not write, such as Line1XMM, Line1YMM, the barcode2D
    ''' _1 and _2 pairs, CurrentPalletInfo, lines(4) to (6) and the x, y and font of staticText(10)
    ''' to (15), keep whatever an earlier setter left.
    ''' </summary>
    Public Sub SetContainerLabelDesignLetter2D(ByRef inLabel As ContainerLabelDesign)
        inLabel.labelDesign.Orientation = PdfSharp.PageOrientation.Portrait
        inLabel.labelDesign.pageSize = PdfSharp.PageSize.Letter
        inLabel.labelDesign.labelsAcross = 1
        inLabel.labelDesign.labelsDown = 4
        inLabel.labelDesign.pageLeftMarginMM = 32.2
        inLabel.labelDesign.pageTopMarginMM = 5.2
        inLabel.labelDesign.heightMM = 67
        inLabel.labelDesign.widthMM = 152
        inLabel.labelDesign.leftMarginMM = 0
        inLabel.labelDesign.rightMarginMM = 1
        inLabel.labelDesign.topMarginMM = 1
        inLabel.labelDesign.bottomMarginMM = 2
        inLabel.labelDesign.pageJobNameRotation1Angle = 270
        inLabel.labelDesign.pageJobNameLocation1MM = New Point(10, 15)
        inLabel.labelDesign.pageJobNameRotation2Angle = 270
        inLabel.labelDesign.pageJobNameLocation2MM = New Point(190, 15)
        inLabel.labelDesign.pageInputFileNameRotation1Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation1MM = New Point(14, 15)
        inLabel.labelDesign.pageInputFileNameRotation2Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation2MM = New Point(194, 15)

        inLabel.logoXMM = 4
            inLabel.logoYMM = 5
            inLabel.logoXLengthMM = 29.5
            inLabel.logoYLengthMM = 7
        ' The banner starts at x 37, 3.5 mm right of where the logo ends (4 + 29.5 = 33.5); both
        ' are 7 mm tall from y 5.
        inLabel.depoBannerXMM = 37
        inLabel.depoBannerYMM = 5
        inLabel.depoBannerXLengthMM = 83
        inLabel.depoBannerYLengthMM = 7

        inLabel.barcodeTextXMM = 18
            inLabel.barcodeTextYMM = 52   ' multiply by 2.30 for lower right corner
        inLabel.barcode2DTextXMM = 18
            inLabel.barcode2DTextYMM = 62.5
            inLabel.barcodeXMM = -1 ' Don't print barcode
            inLabel.barcodeYMM = -1
        ' The 2D code's corner at x 123 is 3 mm right of the processing-stream box's right edge at
        ' 91 + 29 = 120, and its y of 31 matches that box's top.
        inLabel.barcode2DXMM = 123
            inLabel.barcode2DYMM = 31
            inLabel.MailType1XMM = 18
            inLabel.MailType1YMM = 33   ' For english version
            inLabel.MailType2XMM = 18
            inLabel.MailType2YMM = 39   ' For french version
            inLabel.PostalCodeXMM = 100
            inLabel.PostalCodeRightXMM = 149
            inLabel.PostalCodeYMM = 1
            inLabel.PostalCodeFSARightXMM = 149
            inLabel.PostalCodeFSAYMM = 3
            inLabel.PostalCodeLDURightXMM = 149
            inLabel.PostalCodeLDUYMM = 14

            ' Set line 2 info
            inLabel.Line2XMM = 4                       ' Address line 2
            inLabel.Line2YMM = 13                       ' Address line 2
            inLabel.Line2RRYMM = 13                       ' Address line 2

        ' Set line 3 info
            inLabel.Line3XMM = 4                       ' Address line 3
            inLabel.Line3YMM = 21
            inLabel.line3RRYMM = 20

        ' Set info about number of bundles and pieces in label
        '	; "%1333PiecesSPInf"  
        '   p_bl_sort_info_plus_count 
        '    ; #normalFont    
        '    ; %5"Bun/Pcs"
        '	; %2238 37	102[ rjf ]p_bundles
        '	; %2238 37	109[ rjf ]p_pieces
        inLabel.PieceInfoXMM = 119
            inLabel.PieceInfoYMM = 58.25
            inLabel.BundleInfoXMM = 105
            inLabel.BundleInfoYMM = 58.25
            ' This is for shipping unit/packet
            inLabel.TrayInfoXMM = 130
            inLabel.TrayInfoYMM = 62
            ' This is not used for pallet on pallet plates
            inLabel.PalletInfoXMM = 110
            inLabel.PalletInfoYMM = 62

        '    * Same stuff for currentpallet (s4)
        ' Extra info
        ' "%726" 16 106 "ID script : &5| p_extrainfo
        ' !! There is a change in each "ID script : &" case (box 4)
        inLabel.ExtraInfoXMM = 18
            inLabel.ExtraInfoYMM = 46.5   '  102

        ' Job name (box 4)
        '//%2238 17 127[ rb ]p_jobname    ;justified right bottom
        inLabel.JobNameXMM = 33
            inLabel.JobNameYMM = 57     ' 125( high phone means up and left a bit,low phone means down and right a bit)

        ' CPC customer number (box 4)
        '%2237 17 127[ rb ]p_cpc_customer_number    ;justified right bottompostiion
        inLabel.CPCCustomerNumberXMM = 18
            inLabel.CPCCustomerNumberYMM = 57

        ' First pc in range (3)
        '	,X, %828,170,260 True, Height*2,%5
        'p_recipient_break_num

        inLabel.RangeFirstPCXMM = 101
            inLabel.RangeFirstPCYMM = 50  ' breai_num starts with an = sign (second line of code)

        ' Last pc in range (3)
        '	,X, %828,170,260 True, Height*2,%5
        ' | p_last_break_num

        inLabel.RangeLastPCXMM = 101
            inLabel.RangeLastPCYMM = 53

        ' Trace field cxn
        ' Barcode = 191
        inLabel.TimeCommittedImageXMM = 107
            inLabel.TimeCommittedImageYMM = 30


            ' Spans x 91 to 120 and y 31 to 46.5, the same x range as boxes(0) and the same y band
            ' as timeCommittedBox.
            inLabel.processStreamBox.x = 91 ' Set the coordinates for the processing stream rectangle
            inLabel.processStreamBox.y = 31
            inLabel.processStreamBox.xLen = 29
            inLabel.processStreamBox.yLen = 15.5

            ' machinable flag.
            inLabel.MachineableFlagXMM = 105
            inLabel.MachineableFlagYMM = 29

            ' Set the time committed letter and text position
            inLabel.timeCommittedText(0).val_Renamed = "J" ' Enter data row i
            inLabel.timeCommittedText(0).x = 74
            inLabel.timeCommittedText(0).y = 30
            inLabel.timeCommittedText(0).FontName = "ARIALBD"
            inLabel.timeCommittedText(0).FontSize = 64
            inLabel.timeCommittedText(0).FontBold = True
            inLabel.timeCommittedText(0).FontItalic = False
            inLabel.timeCommittedText(0).rightJustification = False
            ' The static-text call at the end rewrites indexes 1 and 2; with an empty province
            ' they end as "Time committed" and "À délai convenu", the same order as written here.
            inLabel.timeCommittedText(1).val_Renamed = "Time committed" ' Enter data row i
            inLabel.timeCommittedText(1).x = 84
            inLabel.timeCommittedText(1).y = 45
            inLabel.timeCommittedText(1).FontName = "ARIAL"
            inLabel.timeCommittedText(1).FontSize = 5
            inLabel.timeCommittedText(1).FontBold = False
            inLabel.timeCommittedText(1).FontItalic = False
            inLabel.timeCommittedText(1).rightJustification = False
            inLabel.timeCommittedText(2).val_Renamed = "À délai convenu" ' Enter data row i
            inLabel.timeCommittedText(2).x = 86
            inLabel.timeCommittedText(2).y = 45
            inLabel.timeCommittedText(2).FontName = "ARIAL"
            inLabel.timeCommittedText(2).FontSize = 5
            inLabel.timeCommittedText(2).FontBold = False
            inLabel.timeCommittedText(2).FontItalic = False
            inLabel.timeCommittedText(2).rightJustification = False

            ' A 15.5 mm square from x 73 to 88.5 and y 31 to 46.5; the two captions at y 45 and x
            ' 84 and 86 lie inside it.
            inLabel.timeCommittedBox.x = 73
            inLabel.timeCommittedBox.y = 31
            inLabel.timeCommittedBox.xLen = 15.5
            inLabel.timeCommittedBox.yLen = 15.5

            ' Set the static line text
            inLabel.staticText(0).val_Renamed = "ID du contenu" ' Enter data row i
            inLabel.staticText(0).x = 16
            inLabel.staticText(0).y = 51
            inLabel.staticText(0).FontName = "ARIAL"
            inLabel.staticText(0).FontSize = 4
            inLabel.staticText(0).FontBold = False
            inLabel.staticText(0).FontItalic = False
            ' Indexes 0 to 3 are flagged for right justification at x 16, 2 mm left of where the
            ' horizontal rules begin at x 18.
            inLabel.staticText(0).rightJustification = True
            inLabel.staticText(1).val_Renamed = "Content ID" ' Enter data row i
            inLabel.staticText(1).x = 16
            inLabel.staticText(1).y = 53
            inLabel.staticText(1).FontName = "ARIAL"
            inLabel.staticText(1).FontSize = 4
            inLabel.staticText(1).FontBold = False
            inLabel.staticText(1).FontItalic = False
            inLabel.staticText(1).rightJustification = True
            inLabel.staticText(2).val_Renamed = "No de client"
            inLabel.staticText(2).x = 16
            inLabel.staticText(2).y = 57
            inLabel.staticText(2).FontName = "ARIAL"
            inLabel.staticText(2).FontSize = 4
            inLabel.staticText(2).FontBold = False
            inLabel.staticText(2).FontItalic = False
            inLabel.staticText(2).rightJustification = True
            inLabel.staticText(3).val_Renamed = "Customer no." ' Enter data row i
            inLabel.staticText(3).x = 16
            inLabel.staticText(3).y = 59
            inLabel.staticText(3).FontName = "ARIAL"
            inLabel.staticText(3).FontSize = 4
            inLabel.staticText(3).FontBold = False
            inLabel.staticText(3).FontItalic = False
            inLabel.staticText(3).rightJustification = True
            ' Indexes 4 to 7 sit at x 91.5, 0.5 mm inside the left edge of the boxes at 91; 4 and
            ' 5 fall in the boxes(0) band from 49.5 to 57, and 6 and 7 in the boxes(1) band from
            ' 57 to 61.5.
            inLabel.staticText(4).val_Renamed = "Intervalle" ' Enter data row i
            inLabel.staticText(4).x = 91.5
            inLabel.staticText(4).y = 52
            inLabel.staticText(4).FontName = "ARIAL"
            inLabel.staticText(4).FontSize = 4
            inLabel.staticText(4).FontBold = False
            inLabel.staticText(4).FontItalic = False
            inLabel.staticText(4).rightJustification = False
            inLabel.staticText(5).val_Renamed = "Range" ' Enter data row i
            inLabel.staticText(5).x = 91.5
            inLabel.staticText(5).y = 54
            inLabel.staticText(5).FontName = "ARIAL"
            inLabel.staticText(5).FontSize = 4
            inLabel.staticText(5).FontBold = False
            inLabel.staticText(5).FontItalic = False
            inLabel.staticText(5).rightJustification = False
            inLabel.staticText(6).val_Renamed = "Liasses" ' Enter data row i
            inLabel.staticText(6).x = 91.5
            inLabel.staticText(6).y = 57.5
            inLabel.staticText(6).FontName = "ARIAL"
            inLabel.staticText(6).FontSize = 4
            inLabel.staticText(6).FontBold = False
            inLabel.staticText(6).FontItalic = False
            inLabel.staticText(6).rightJustification = False
            inLabel.staticText(7).val_Renamed = "Bundles" ' Enter data row i
            inLabel.staticText(7).x = 91.5
            inLabel.staticText(7).y = 59.5
            inLabel.staticText(7).FontName = "ARIAL"
            inLabel.staticText(7).FontSize = 4
            inLabel.staticText(7).FontBold = False
            inLabel.staticText(7).FontItalic = False
            inLabel.staticText(7).rightJustification = False

            ' x 106 is 0.5 mm inside boxes(2), which starts at 105.5.
            inLabel.staticText(8).val_Renamed = "Pièces" ' Enter data row i
            inLabel.staticText(8).x = 106
            inLabel.staticText(8).y = 57.5
            inLabel.staticText(8).FontName = "ARIAL"
            inLabel.staticText(8).FontSize = 4
            inLabel.staticText(8).FontBold = False
            inLabel.staticText(8).FontItalic = False
            inLabel.staticText(8).rightJustification = False
            inLabel.staticText(9).val_Renamed = "Pieces" ' Enter data row i
            inLabel.staticText(9).x = 106
            inLabel.staticText(9).y = 59.5
            inLabel.staticText(9).FontName = "ARIAL"
            inLabel.staticText(9).FontSize = 4
            inLabel.staticText(9).FontBold = False
            inLabel.staticText(9).FontItalic = False
            inLabel.staticText(9).rightJustification = False

            ' Only the text of indexes 10 to 15 is set; their positions and fonts stay at whatever
            ' they held, zero on a new object.
            inLabel.staticText(10).val_Renamed = ""
            inLabel.staticText(11).val_Renamed = ""
            inLabel.staticText(12).val_Renamed = ""
            inLabel.staticText(13).val_Renamed = ""
            inLabel.staticText(14).val_Renamed = ""
            inLabel.staticText(15).val_Renamed = ""

            ' Passing "" selects the branch other than "QC", so every pair ends English-first. A
            ' caller that wants French first calls SetContainerLabelStaticText with "QC" after
            ' this method; calling it before would have no lasting effect because this call
            ' rewrites every caption.
            Call SetContainerLabelStaticText(inLabel, "")

            ' set up lines to draw boxes on the label.

            inLabel.lines(0).x = 18
            inLabel.lines(0).y = 49.5
            inLabel.lines(0).xLen = 70
            inLabel.lines(0).yLen = 0

            inLabel.lines(1).x = 18
            inLabel.lines(1).y = 57
            inLabel.lines(1).xLen = 70
            inLabel.lines(1).yLen = 0

            inLabel.lines(2).x = 18
            inLabel.lines(2).y = 61.5
            inLabel.lines(2).xLen = 70
            inLabel.lines(2).yLen = 0

            ' The vertical divider at x 31.5 joins lines(1) and lines(2), spanning 57 to 61.5.
            inLabel.lines(3).x = 31.5
            inLabel.lines(3).y = 57
            inLabel.lines(3).xLen = 0
            inLabel.lines(3).yLen = 4.5

            ' Set up boxes to around interval, lashes and pieces fields
            inLabel.boxes(0).x = 91
            inLabel.boxes(0).y = 49.5
            inLabel.boxes(0).xLen = 29
            inLabel.boxes(0).yLen = 7.5

            inLabel.boxes(1).x = 91
            inLabel.boxes(1).y = 57
            inLabel.boxes(1).xLen = 14.5
            inLabel.boxes(1).yLen = 4.5

            inLabel.boxes(2).x = 105.5
            inLabel.boxes(2).y = 57
            inLabel.boxes(2).xLen = 14.5
            inLabel.boxes(2).yLen = 4.5

        End Sub

        ''' <summary>
        ''' Runs the full letter pallet layout first, then changes only the page: landscape legal,
        ''' still one label, with the label reduced from 290 by 145 mm to 200 by 125. Positions
        ''' inside the label stay the letter ones; boxes(0) and processStreamBox end at 150 + 50 =
        ''' 200, the new width. The margin-text placements are inherited unchanged.
        ''' </summary>
        Public Sub SetPalletLabelDesignLegal2D(ByRef inLabel As ContainerLabelDesign)
        Call SetPalletLabelDesignLetter2D(inLabel)
        inLabel.labelDesign.Orientation = PdfSharp.PageOrientation.Landscape
        inLabel.labelDesign.pageSize = PdfSharp.PageSize.Legal
        inLabel.labelDesign.labelsAcross = 1
        inLabel.labelDesign.labelsDown = 1
        inLabel.labelDesign.pageLeftMarginMM = 0.0#
        inLabel.labelDesign.pageTopMarginMM = 0.0#
        inLabel.labelDesign.heightMM = 125
        inLabel.labelDesign.widthMM = 200
        inLabel.labelDesign.leftMarginMM = 1
        inLabel.labelDesign.rightMarginMM = 1
        inLabel.labelDesign.topMarginMM = 3
        inLabel.labelDesign.bottomMarginMM = 2
    End Sub

    ''' <summary>
    ''' This is the single-label pallet layout, and the legal pallet setter builds on it.
    ''' pageInputFileNameRotation2Angle is not set here, so it keeps whatever value the
    ''' object held before the call.
    ''' </summary>
    Public Sub SetPalletLabelDesignLetter2D(ByRef inLabel As ContainerLabelDesign)
        ' This layout fills every index of staticText and lines, so the object needs the 16 and 7
        ' entries that Initialize creates.
        inLabel.labelDesign.Orientation = PdfSharp.PageOrientation.Portrait
        inLabel.labelDesign.pageSize = PdfSharp.PageSize.Letter
        inLabel.labelDesign.labelsAcross = 1
        inLabel.labelDesign.labelsDown = 1
        inLabel.labelDesign.pageLeftMarginMM = 0.0#
        inLabel.labelDesign.pageTopMarginMM = 0.0#
        inLabel.labelDesign.heightMM = 145
        inLabel.labelDesign.widthMM = 290
        inLabel.labelDesign.leftMarginMM = 1
        inLabel.labelDesign.rightMarginMM = 1
        inLabel.labelDesign.topMarginMM = 3
        inLabel.labelDesign.bottomMarginMM = 2

        inLabel.labelDesign.pageJobNameRotation1Angle = 270
        ' The first job name and file name copies are 4 mm apart at x 159 and 163; the second job
        ' name copy goes to (-10, -10) and the second file name to (-10, 10), both with a negative
        ' x.
        inLabel.labelDesign.pageJobNameLocation1MM = New Point(159, 15)
        inLabel.labelDesign.pageJobNameRotation2Angle = 270
        inLabel.labelDesign.pageJobNameLocation2MM = New Point(-10, -10)
        inLabel.labelDesign.pageInputFileNameLocation1MM = New Point(163, 15)
        inLabel.labelDesign.pageInputFileNameRotation1Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation2MM = New Point(-10, 10)

        inLabel.logoXMM = 2
            inLabel.logoYMM = 5
            inLabel.logoXLengthMM = 28
            inLabel.logoYLengthMM = 7

        ' The banner spans x 59 to 198 and is 12 mm tall from y 2, taller than the 7 mm container
        ' banner.
        inLabel.depoBannerXMM = 59
        inLabel.depoBannerYMM = 2
        inLabel.depoBannerXLengthMM = 139
        inLabel.depoBannerYLengthMM = 12


        inLabel.barcodeTextXMM = 22
            inLabel.barcodeTextYMM = 104 ' multiply by 2.30 for lower right corner
        inLabel.barcode2DTextXMM = 23
            inLabel.barcode2DTextYMM = 121
            inLabel.barcodeXMM = -1    ' Don't print barcode
            inLabel.barcodeYMM = -1
        ' The main 2D code is at (168, 19); the _1 and _2 codes share y 122 at x 1 and 180, near
        ' opposite ends of the label.
        inLabel.barcode2DXMM = 168
            inLabel.barcode2DYMM = 19
            inLabel.barcode2DXMM_1 = 1
            inLabel.barcode2DYMM_1 = 122
            inLabel.barcode2DXMM_2 = 180
            inLabel.barcode2DYMM_2 = 122
            inLabel.MailType1XMM = 20
            inLabel.MailType1YMM = 76   ' For english version
            inLabel.MailType2XMM = 20
            inLabel.MailType2YMM = 86   ' For french version
            inLabel.PostalCodeXMM = 100
            inLabel.PostalCodeRightXMM = 149
            inLabel.PostalCodeYMM = 1
            inLabel.PostalCodeFSARightXMM = 149
            inLabel.PostalCodeFSAYMM = 3
            inLabel.PostalCodeLDURightXMM = 149
            inLabel.PostalCodeLDUYMM = 14

            ' Set line 1 info
            inLabel.Line1XMM = 1
            inLabel.Line1YMM = 7                        ' Address line 1

        ' Set line 2 info
        ' Note: the y value is the center of the line
        ' The x value is the left edge
            inLabel.Line2XMM = 4                       ' Address line 2
            inLabel.Line2YMM = 50                       ' Address line 2
            inLabel.Line2RRYMM = 50                       ' Address line 2
            ' Set line 3 info
            inLabel.Line3XMM = 4                       ' Address line 3
            inLabel.Line3YMM = 60
            inLabel.line3RRYMM = 56

        ' Set info about number of bundles and pieces in the container

        ' For USPS PDQ
        '	; "%1333PiecesSPInf" 7|p_num_pallet p_rep_break_cnts p_rep_pc_cnts 
        '    ; #normalFont  
        '    ; %5" Bun/Pcs"
        '	; %2238 172	118[ rjf ]p_rep_break_cnts
        '	; %2238 172	124[ rjf ]p_rep_pc_cnts

            inLabel.PieceInfoXMM = 199
            inLabel.PieceInfoYMM = 114
            inLabel.BundleInfoXMM = 174
            inLabel.BundleInfoYMM = 114

            ' Set info about shipping units and pallets in the container
            inLabel.CurrentPalletInfoXMM = 84
            inLabel.CurrentPalletInfoYMM = 125.5
            inLabel.PalletInfoXMM = 128
            inLabel.PalletInfoYMM = 125.5
            inLabel.TrayInfoXMM = 175
            inLabel.TrayInfoYMM = 125.5
            ' Extra info
            ' "%726" 22 97 "ID script : &5| p_extrainfo
            inLabel.ExtraInfoXMM = 24
            inLabel.ExtraInfoYMM = 97
            ' Job name (box 4)
            '//%2238 17 127[ rb ]p_jobname    ;justified right bottom
            inLabel.JobNameXMM = 53
            inLabel.JobNameYMM = 113     ' 125( high phone means up and left a bit,low phone means down and right a bit)

        ' CPC customer number (box 4)
        '%2237 17 127[ rb ]p_cpc_customer_number    ;justified right bottompostiion
        inLabel.CPCCustomerNumberXMM = 23
            inLabel.CPCCustomerNumberYMM = 113

            ' First pc in range (5 on pallet label)
            '	, x, %1128,45,155 True, Height*2.3,%5
            'p_recipient_break_num
            inLabel.RangeFirstPCXMM = 168
            inLabel.RangeFirstPCYMM = 102

            ' Last pc in range (5 on pallet label)
            '	,%1528,45,155 True, Height*2.3,%5
            ' | p_last_break_num

            inLabel.RangeLastPCXMM = 168
            inLabel.RangeLastPCYMM = 107

            ' Trace field cxn
            ' Barcode = 191
            inLabel.TimeCommittedImageXMM = 0
            inLabel.TimeCommittedImageYMM = 0

            ' Processing stream 
            inLabel.processStreamBox.x = 150 ' Set the coordinates for the processing stream rectangle
            inLabel.processStreamBox.y = 73
            inLabel.processStreamBox.xLen = 50
            inLabel.processStreamBox.yLen = 24

            ' machinable flag.
            inLabel.MachineableFlagXMM = 176
            inLabel.MachineableFlagYMM = 71

            ' Set the time committed letter and text position
            inLabel.timeCommittedText(0).val_Renamed = "J" ' Enter data row i
            inLabel.timeCommittedText(0).x = 127
            inLabel.timeCommittedText(0).y = 72
            inLabel.timeCommittedText(0).FontName = "ARIALBD"
            inLabel.timeCommittedText(0).FontSize = 96
            inLabel.timeCommittedText(0).FontBold = True
            inLabel.timeCommittedText(0).FontItalic = False
            inLabel.timeCommittedText(0).rightJustification = False
            ' As on the container label, the static-text call at the end rewrites indexes 1 and 2,
            ' and with an empty province they keep this order.
            inLabel.timeCommittedText(1).val_Renamed = "Time committed" ' Enter data row i
            inLabel.timeCommittedText(1).x = 143
            inLabel.timeCommittedText(1).y = 94
            inLabel.timeCommittedText(1).FontName = "ARIAL"
            inLabel.timeCommittedText(1).FontSize = 7
            inLabel.timeCommittedText(1).FontBold = False
            inLabel.timeCommittedText(1).FontItalic = False
            inLabel.timeCommittedText(1).rightJustification = False
            inLabel.timeCommittedText(2).val_Renamed = "À délai convenu" ' Enter data row i
            inLabel.timeCommittedText(2).x = 146
            inLabel.timeCommittedText(2).y = 94
            inLabel.timeCommittedText(2).FontName = "ARIAL"
            inLabel.timeCommittedText(2).FontSize = 7
            inLabel.timeCommittedText(2).FontBold = False
            inLabel.timeCommittedText(2).FontItalic = False
            inLabel.timeCommittedText(2).rightJustification = False

            inLabel.timeCommittedBox.x = 125
            inLabel.timeCommittedBox.y = 73
            inLabel.timeCommittedBox.xLen = 24
            inLabel.timeCommittedBox.yLen = 24

            ' Set the static line text
            inLabel.staticText(0).val_Renamed = "ID su contenu" ' Enter data row i
            inLabel.staticText(0).x = 16
            inLabel.staticText(0).y = 104
            inLabel.staticText(0).FontName = "ARIAL"
            inLabel.staticText(0).FontSize = 6
            inLabel.staticText(0).FontBold = False
            inLabel.staticText(0).FontItalic = False
            inLabel.staticText(0).rightJustification = True
            inLabel.staticText(1).val_Renamed = "Content ID" ' Enter data row i
            inLabel.staticText(1).x = 16
            inLabel.staticText(1).y = 107
            inLabel.staticText(1).FontName = "ARIAL"
            inLabel.staticText(1).FontSize = 6
            inLabel.staticText(1).FontBold = False
            inLabel.staticText(1).FontItalic = False
            inLabel.staticText(1).rightJustification = True
            inLabel.staticText(2).val_Renamed = "No de client"
            inLabel.staticText(2).x = 16
            inLabel.staticText(2).y = 113
            inLabel.staticText(2).FontName = "ARIAL"
            inLabel.staticText(2).FontSize = 6
            inLabel.staticText(2).FontBold = False
            inLabel.staticText(2).FontItalic = False
            inLabel.staticText(2).rightJustification = True
            inLabel.staticText(3).val_Renamed = "Customer no." ' Enter data row i
            inLabel.staticText(3).x = 16
            inLabel.staticText(3).y = 116
            inLabel.staticText(3).FontName = "ARIAL"
            inLabel.staticText(3).FontSize = 6
            inLabel.staticText(3).FontBold = False
            inLabel.staticText(3).FontItalic = False
            inLabel.staticText(3).rightJustification = True
            ' The caption pairs use size 6 for 0 to 3, 8 for 4 and 5, and 7 for 6 to 9, all
            ' smaller than the 12 used for 10 to 15.
            inLabel.staticText(4).val_Renamed = "Intervalle" ' Enter data row i
            inLabel.staticText(4).x = 150
            inLabel.staticText(4).y = 104
            inLabel.staticText(4).FontName = "ARIAL"
            inLabel.staticText(4).FontSize = 8
            inLabel.staticText(4).FontBold = False
            inLabel.staticText(4).FontItalic = False
            inLabel.staticText(4).rightJustification = False
            inLabel.staticText(5).val_Renamed = "Range" ' Enter data row i
            inLabel.staticText(5).x = 150.5
            inLabel.staticText(5).y = 107
            inLabel.staticText(5).FontName = "ARIAL"
            inLabel.staticText(5).FontSize = 8
            inLabel.staticText(5).FontBold = False
            inLabel.staticText(5).FontItalic = False
            inLabel.staticText(5).rightJustification = False
            inLabel.staticText(6).val_Renamed = "Liasses" ' Enter data row i
            inLabel.staticText(6).x = 150.5
            inLabel.staticText(6).y = 113
            inLabel.staticText(6).FontName = "ARIAL"
            inLabel.staticText(6).FontSize = 7
            inLabel.staticText(6).FontBold = False
            inLabel.staticText(6).FontItalic = False
            inLabel.staticText(6).rightJustification = False
            inLabel.staticText(7).val_Renamed = "Bundles" ' Enter data row i
            inLabel.staticText(7).x = 150.5
            inLabel.staticText(7).y = 116
            inLabel.staticText(7).FontName = "ARIAL"
            inLabel.staticText(7).FontSize = 7
            inLabel.staticText(7).FontBold = False
            inLabel.staticText(7).FontItalic = False
            inLabel.staticText(7).rightJustification = False

            inLabel.staticText(8).val_Renamed = "Pièces" ' Enter data row i
            inLabel.staticText(8).x = 175.5
            inLabel.staticText(8).y = 113
            inLabel.staticText(8).FontName = "ARIAL"
            inLabel.staticText(8).FontSize = 7
            inLabel.staticText(8).FontBold = False
            inLabel.staticText(8).FontItalic = False
            inLabel.staticText(8).rightJustification = False
            inLabel.staticText(9).val_Renamed = "Pieces" ' Enter data row i
            inLabel.staticText(9).x = 175.5
            inLabel.staticText(9).y = 116
            inLabel.staticText(9).FontName = "ARIAL"
            inLabel.staticText(9).FontSize = 7
            inLabel.staticText(9).FontBold = False
            inLabel.staticText(9).FontItalic = False
            inLabel.staticText(9).rightJustification = False

            ' Indexes 10 to 15 sit at y 127 and 132, between the rules lines(4) at 127 and
            ' lines(5) at 138, with the even index of each pair at the smaller y.
            inLabel.staticText(10).val_Renamed = "Unité d'expédition" ' Enter data row i
            inLabel.staticText(10).x = 24
            inLabel.staticText(10).y = 127

            inLabel.staticText(10).FontName = "ARIAL"
            inLabel.staticText(10).FontSize = 12
            inLabel.staticText(10).FontBold = False
            inLabel.staticText(10).FontItalic = False
            inLabel.staticText(10).rightJustification = False
            inLabel.staticText(11).val_Renamed = "Shipping unit" ' Enter data row i
            inLabel.staticText(11).x = 24
            inLabel.staticText(11).y = 132
            inLabel.staticText(11).FontName = "ARIAL"
            inLabel.staticText(11).FontSize = 12
            inLabel.staticText(11).FontBold = False
            inLabel.staticText(11).FontItalic = False
            inLabel.staticText(11).rightJustification = False
            inLabel.staticText(12).val_Renamed = "de" ' Enter data row i
            inLabel.staticText(12).x = 95
            inLabel.staticText(12).y = 127

            inLabel.staticText(12).FontName = "ARIAL"
            inLabel.staticText(12).FontSize = 12
            inLabel.staticText(12).FontBold = False
            inLabel.staticText(12).FontItalic = False
            inLabel.staticText(12).rightJustification = False
            inLabel.staticText(13).val_Renamed = "of" ' Enter data row i
            inLabel.staticText(13).x = 95
            inLabel.staticText(13).y = 132
            inLabel.staticText(13).FontName = "ARIAL"
            inLabel.staticText(13).FontSize = 12
            inLabel.staticText(13).FontBold = False
            inLabel.staticText(13).FontItalic = False
            inLabel.staticText(13).rightJustification = False
            ' Indexes 14 and 15 are rewritten by the call below, so with an empty province they
            ' end as "Containers" and "Conteneurs" rather than the two strings set here.
            inLabel.staticText(14).val_Renamed = "Corbeilles" ' Enter data row i
            inLabel.staticText(14).x = 135
            inLabel.staticText(14).y = 127

            inLabel.staticText(14).FontName = "ARIAL"
            inLabel.staticText(14).FontSize = 12
            inLabel.staticText(14).FontBold = False
            inLabel.staticText(14).FontItalic = False
            inLabel.staticText(14).rightJustification = False
            inLabel.staticText(15).val_Renamed = "Trays" ' Enter data row i
            inLabel.staticText(15).x = 135
            inLabel.staticText(15).y = 132
            inLabel.staticText(15).FontName = "ARIAL"
            inLabel.staticText(15).FontSize = 12
            inLabel.staticText(15).FontBold = False
            inLabel.staticText(15).FontItalic = False
            inLabel.staticText(15).rightJustification = False

            ' The pallet static-text setter fills indexes 10 to 15; the container one would empty
            ' them.
            Call SetPalletLabelStaticText(inLabel, "")

            ' set up lines to draw boxes on the label.

            inLabel.lines(0).x = 23
            inLabel.lines(0).y = 102
            inLabel.lines(0).xLen = 125
            inLabel.lines(0).yLen = 0

            inLabel.lines(1).x = 23
            inLabel.lines(1).y = 113
            inLabel.lines(1).xLen = 125
            inLabel.lines(1).yLen = 0

            inLabel.lines(2).x = 23
            inLabel.lines(2).y = 120
            inLabel.lines(2).xLen = 125
            inLabel.lines(2).yLen = 0

            ' The vertical divider at x 51.5 joins lines(1) and lines(2), spanning 113 to 120.
            inLabel.lines(3).x = 51.5
            inLabel.lines(3).y = 113
            inLabel.lines(3).xLen = 0
            inLabel.lines(3).yLen = 7

            ' lines(4) and (5) frame the shipping-unit band from x 23 to 175 at y 127 and 138, and
            ' lines(6) divides it at x 132.
            inLabel.lines(4).x = 23
            inLabel.lines(4).y = 127
            inLabel.lines(4).xLen = 152
            inLabel.lines(4).yLen = 0

            inLabel.lines(5).x = 23
            inLabel.lines(5).y = 138
            inLabel.lines(5).xLen = 152
            inLabel.lines(5).yLen = 0

            inLabel.lines(6).x = 132
            inLabel.lines(6).y = 127
            inLabel.lines(6).xLen = 0
            inLabel.lines(6).yLen = 11

            ' Set up boxes to around interval, lashes and pieces fields
            inLabel.boxes(0).x = 150
            inLabel.boxes(0).y = 102
            inLabel.boxes(0).xLen = 50
            inLabel.boxes(0).yLen = 11

            inLabel.boxes(1).x = 150
            inLabel.boxes(1).y = 113
            inLabel.boxes(1).xLen = 25
            inLabel.boxes(1).yLen = 7

            inLabel.boxes(2).x = 175
            inLabel.boxes(2).y = 113
            inLabel.boxes(2).xLen = 25
            inLabel.boxes(2).yLen = 7

        End Sub


        ''' <summary>
        ''' Chooses the order of each bilingual pair: prov equal to "QC" puts the French text at the
        ''' even index and English at the odd one, and any other value, including "" and Nothing,
        ''' does the reverse. Only val_Renamed is written, so positions and fonts from the layout
        ''' setter stay. It also empties staticText(10) to (15), so running it on an object laid out
        ''' as a pallet label removes the pallet captions; timeCommittedText(0) is not touched.
        ''' </summary>
        Public Sub SetContainerLabelStaticText(ByRef inLabel As ContainerLabelDesign, ByRef prov As String)

            ' prov is ByRef but never assigned here, so the caller's variable is left as it was,
            ' and a literal such as "" can be passed.
            If prov = "QC" Then
                inLabel.staticText(0).val_Renamed = "ID du contenu"
                inLabel.staticText(1).val_Renamed = "Content ID"
                inLabel.staticText(2).val_Renamed = "No de client"
                inLabel.staticText(3).val_Renamed = "Customer no."
                inLabel.staticText(4).val_Renamed = "Intervalle"
                inLabel.staticText(5).val_Renamed = "Range"
                inLabel.staticText(6).val_Renamed = "Liasses"
                inLabel.staticText(7).val_Renamed = "Bundles"
                inLabel.staticText(8).val_Renamed = "Pièces"
                inLabel.staticText(9).val_Renamed = "Pieces"
                inLabel.staticText(10).val_Renamed = ""
                inLabel.staticText(11).val_Renamed = ""
                inLabel.staticText(12).val_Renamed = ""
                inLabel.staticText(13).val_Renamed = ""
                inLabel.staticText(14).val_Renamed = ""
                inLabel.staticText(15).val_Renamed = ""

                ' The time-committed pair follows the same rule, with French at index 1 when prov
                ' is "QC".
                inLabel.timeCommittedText(1).val_Renamed = "À délai convenu" ' Enter data row i
                inLabel.timeCommittedText(2).val_Renamed = "Time committed" ' Enter data row i
            Else
                inLabel.staticText(0).val_Renamed = "Content ID"
                inLabel.staticText(1).val_Renamed = "ID du contenu"
                inLabel.staticText(2).val_Renamed = "Customer no."
                inLabel.staticText(3).val_Renamed = "No de client"
                inLabel.staticText(4).val_Renamed = "Range"
                inLabel.staticText(5).val_Renamed = "Intervalle"
                inLabel.staticText(6).val_Renamed = "Bundles"
                inLabel.staticText(7).val_Renamed = "Liasses"
                inLabel.staticText(8).val_Renamed = "Pieces"
                inLabel.staticText(9).val_Renamed = "Pièces"
                inLabel.staticText(10).val_Renamed = ""
                inLabel.staticText(11).val_Renamed = ""
                inLabel.staticText(12).val_Renamed = ""
                inLabel.staticText(13).val_Renamed = ""
                inLabel.staticText(14).val_Renamed = ""
                inLabel.staticText(15).val_Renamed = ""

                inLabel.timeCommittedText(1).val_Renamed = "Time committed" ' Enter data row i
                inLabel.timeCommittedText(2).val_Renamed = "À délai convenu" ' Enter data row i
            End If

        End Sub
        ''' <summary>
        ''' Uses the same pairing rule as the container setter, extended to the pallet-only captions
        ''' at 10 to 15. Every caption text at 0 to 15 and in timeCommittedText(1) and (2) is
        ''' overwritten, so only the x, y and font fields written by the layout setters survive a
        ''' call. timeCommittedText(0) is never touched.
        ''' </summary>
        Public Sub SetPalletLabelStaticText(ByRef inLabel As ContainerLabelDesign, ByRef prov As String)

            ' In either branch indexes 14 and 15 get "Conteneurs" and "Containers", which replace
            ' the two strings the pallet layout writes just before calling this.
            If prov = "QC" Then
                inLabel.staticText(0).val_Renamed = "ID du contenu"
                inLabel.staticText(1).val_Renamed = "Content ID"
                inLabel.staticText(2).val_Renamed = "No de client"
                inLabel.staticText(3).val_Renamed = "Customer no."
                inLabel.staticText(4).val_Renamed = "Intervalle"
                inLabel.staticText(5).val_Renamed = "Range"
                inLabel.staticText(6).val_Renamed = "Liasses"
                inLabel.staticText(7).val_Renamed = "Bundles"
                inLabel.staticText(8).val_Renamed = "Pièces"
                inLabel.staticText(9).val_Renamed = "Pieces"
                inLabel.staticText(10).val_Renamed = "Unité d'expédition"
                inLabel.staticText(11).val_Renamed = "Shipping unit"
                inLabel.staticText(12).val_Renamed = "de"
                inLabel.staticText(13).val_Renamed = "of"
                inLabel.staticText(14).val_Renamed = "Conteneurs"
                inLabel.staticText(15).val_Renamed = "Containers"
                inLabel.timeCommittedText(1).val_Renamed = "À délai convenu" ' Enter data row i
                inLabel.timeCommittedText(2).val_Renamed = "Time committed" ' Enter data row i

            Else
                inLabel.staticText(0).val_Renamed = "Content ID"
                inLabel.staticText(1).val_Renamed = "ID du contenu"
                inLabel.staticText(2).val_Renamed = "Customer no."
                inLabel.staticText(3).val_Renamed = "No de client"
                inLabel.staticText(4).val_Renamed = "Range"
                inLabel.staticText(5).val_Renamed = "Intervalle"
                inLabel.staticText(6).val_Renamed = "Bundles"
                inLabel.staticText(7).val_Renamed = "Liasses"
                inLabel.staticText(8).val_Renamed = "Pieces"
                inLabel.staticText(9).val_Renamed = "Pièces"
                inLabel.staticText(10).val_Renamed = "Shipping unit"
                inLabel.staticText(11).val_Renamed = "Unité d'expédition"
                inLabel.staticText(12).val_Renamed = "of"
                inLabel.staticText(13).val_Renamed = "de"
                inLabel.staticText(14).val_Renamed = "Containers"
                inLabel.staticText(15).val_Renamed = "Conteneurs"
                inLabel.timeCommittedText(1).val_Renamed = "Time committed" ' Enter data row i
                inLabel.timeCommittedText(2).val_Renamed = "À délai convenu" ' Enter data row i

            End If

        End Sub

    ''' <summary>
    ''' Writes every per-label position of the older structure except the Line3 and Line4 pairs, and
    ''' nothing in labelDesign, so the Letter and Legal setters can set the page first and then call
    ''' it. ByRef is needed because a ByVal structure would be copied and the writes lost; the
    ''' Letter and Legal setters pass their own ByRef parameter straight through.
    ''' </summary>
    Public Sub SetContainerLabelDesignSimpleMachineableLetterCommon(ByRef inLabel As ContainerLabelDesignOld)
        ' The address box is 97 by 24 mm at offset (48, 3).
        inLabel.AddressBoxHeightMM = 24
        inLabel.AddressBoxLengthMM = 97
        inLabel.AddressBoxOffsetXMM = 48
        inLabel.AddressBoxOffsetYMM = 3
        inLabel.logoXMM = 4
        inLabel.logoYMM = 5
        inLabel.logoXLengthMM = 29.5
        inLabel.logoYLengthMM = 7
        inLabel.MailTypeEnglish1XMM = 1
        inLabel.MailTypeEnglish1YMM = 31
        inLabel.MailTypeFrench1XMM = 46
        inLabel.MailTypeFrench1YMM = 31
        inLabel.MailTypeEnglish2XMM = 1
        inLabel.MailTypeEnglish2YMM = 37
        inLabel.MailTypeFrench2XMM = 46
        inLabel.MailTypeFrench2YMM = 37
        inLabel.MailTypeEnglish3XMM = 1
        inLabel.MailTypeEnglish3YMM = 43
        inLabel.MailTypeFrench3XMM = 46
        inLabel.MailTypeFrench3YMM = 43
        inLabel.MailTypeEnglish4XMM = 1
        inLabel.MailTypeEnglish4YMM = 49
        inLabel.MailTypeFrench4XMM = 46
        inLabel.MailTypeFrench4YMM = 49
        ' The destination plant and the first address line sit 1 mm apart near the top, at y 5 and
        ' 6; the second address line is 8 mm further down at y 14.
        inLabel.DestinationPlantXMM = 55
        inLabel.DestinationPlantYMM = 5
        inLabel.Line1XMM = 50
        inLabel.Line1YMM = 6
        inLabel.Line2XMM = 50
        inLabel.Line2YMM = 14
        inLabel.ExtraInfoXMM = 15
        inLabel.ExtraInfoYMM = 15
        ' The publication name at (63, 47) has a y 5 mm smaller than its box at (55, 52).
        inLabel.TimeCommittedBoxXMM = 90
        inLabel.TimeCommittedBoxYMM = 30
        inLabel.PublicationNameBoxXMM = 55
        inLabel.PublicationNameBoxYMM = 52
        inLabel.PublicationNameXMM = 63
        inLabel.PublicationNameYMM = 47
        inLabel.SISXMM = 134
        inLabel.SISYMM = 39
    End Sub

    ''' <summary>
    ''' Portrait letter with four 67 mm labels in one column; the page margins of 33.33 and 5.7 mm
    ''' differ slightly from the newer letter container layout's 32.2 and 5.2, so four rows end at
    ''' 273.7 mm.
    ''' </summary>
    Public Sub SetContainerLabelDesignSimpleMachineableLetter(ByRef inLabel As ContainerLabelDesignOld)
        inLabel.labelDesign.Orientation = PdfSharp.PageOrientation.Portrait
        inLabel.labelDesign.pageSize = PdfSharp.PageSize.Letter
        inLabel.labelDesign.labelsAcross = 1
        inLabel.labelDesign.labelsDown = 4
        inLabel.labelDesign.pageLeftMarginMM = 33.33
        inLabel.labelDesign.pageTopMarginMM = 5.7
        inLabel.labelDesign.heightMM = 67
        inLabel.labelDesign.widthMM = 152
        inLabel.labelDesign.leftMarginMM = 1
        inLabel.labelDesign.rightMarginMM = 1
        inLabel.labelDesign.topMarginMM = 3
        inLabel.labelDesign.bottomMarginMM = 2
        inLabel.labelDesign.pageJobNameRotation1Angle = 270
        inLabel.labelDesign.pageJobNameLocation1MM = New Point(10, 15)
        inLabel.labelDesign.pageJobNameRotation2Angle = 270
        inLabel.labelDesign.pageJobNameLocation2MM = New Point(190, 15)
        inLabel.labelDesign.pageInputFileNameRotation1Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation1MM = New Point(14, 15)
        inLabel.labelDesign.pageInputFileNameRotation2Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation2MM = New Point(194, 15)

        ' Common leaves labelDesign alone, so the page values set above survive this call.
        Call SetContainerLabelDesignSimpleMachineableLetterCommon(inLabel)
    End Sub

    ''' <summary>
    ''' Uses the same page values as SetContainerLabelDesignLegal2D, including margins and
    ''' margin-text placements, and the same per-label positions as the letter version, because both
    ''' call the common setter.
    ''' </summary>
    Public Sub SetContainerLabelDesignSimpleMachineableLegal(ByRef inLabel As ContainerLabelDesignOld)
        inLabel.labelDesign.Orientation = PdfSharp.PageOrientation.Landscape
        inLabel.labelDesign.pageSize = PdfSharp.PageSize.Legal
        inLabel.labelDesign.labelsAcross = 2
        inLabel.labelDesign.labelsDown = 3
        inLabel.labelDesign.pageLeftMarginMM = 25.8
        inLabel.labelDesign.pageTopMarginMM = 7.45
        inLabel.labelDesign.heightMM = 67
        inLabel.labelDesign.widthMM = 152
        inLabel.labelDesign.leftMarginMM = 1
        inLabel.labelDesign.rightMarginMM = 1
        inLabel.labelDesign.topMarginMM = 3
        inLabel.labelDesign.bottomMarginMM = 2
        inLabel.labelDesign.pageJobNameRotation1Angle = 270
        inLabel.labelDesign.pageJobNameLocation1MM = New Point(10, 15)
        inLabel.labelDesign.pageJobNameRotation2Angle = 270
        inLabel.labelDesign.pageJobNameLocation2MM = New Point(336, 15)
        inLabel.labelDesign.pageInputFileNameRotation1Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation1MM = New Point(14, 15)
        inLabel.labelDesign.pageInputFileNameRotation2Angle = 270
        inLabel.labelDesign.pageInputFileNameLocation2MM = New Point(340, 15)

        Call SetContainerLabelDesignSimpleMachineableLetterCommon(inLabel)
    End Sub
End Module
