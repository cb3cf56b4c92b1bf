' Builds, as one ZPL string, a label format for a CN22 customs package label that a Zebra printer
' stores under the name FLGPKGCSTM. The left area holds service icon, permit, return address and
' delivery address boxes; the right area is the customs declaration with a contents chart, legal
' text and signature box. Every literal fragment goes through Le and every font size through Zf,
' and each command is followed by a newline. Seven ^FN placeholders are filled when the stored
' format is recalled, but the mailing date is read from soptions while building, so soptions must
' already hold it.
Imports System.Runtime.InteropServices
Imports FLGPDFPrinter

Partial Class FormPackageLabels
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Appends commands in a fixed top-to-bottom order between ^XA and ^XZ, so any new block must
    ''' be added before the final ^XZ. Boxes are sized so each one starts where the previous one
    ''' ends along both axes.
    ''' </summary>
    Private Function GetCustomsPackageTemplate() As String
        Dim template As String

        template = Le("^XA") & Environment.NewLine
        ' ^DF makes the printer save this format instead of printing it. The name must match
        ' whatever later recalls it, because the ^FN1 to ^FN7 fields are only filled at recall.
        template += Le("^DFFLGPKGCSTM^FS") & Environment.NewLine
        ' ^CF0 sets font 0 as the default, so fields without their own ^A command still use the
        ' same typeface.
        template += Le("^CF0") & Environment.NewLine & Environment.NewLine

        'Service Icon block
        template += Le("^FX Service icon block ^FS") & Environment.NewLine
        template += Le("^FO0,0") & Environment.NewLine
        ' The label is drawn rotated: all text uses ^A0B, so x runs across the printed lines and y
        ' runs along them. The outer strips follow each other in x: 0+178=178 for delivery,
        ' 178+229=407 for transportation, 407+95=502 for the military section, and 502+291=793 for
        ' the waiver.
        template += Le("^GB178,348,1^FS") & Environment.NewLine
        template += Le("^FX Service Icon ^FS") & Environment.NewLine
        template += Le("^FO35,270") & Environment.NewLine
        ' The height argument for the service icon field goes through Zf like every other font
        ' size, with width 0 so the width follows the height.
        template += Le("^A0B,") & Zf(178) & Le(",0") & Environment.NewLine
        template += Le("^FN1^FS") & Environment.NewLine

        'Permit Text Block
        template += Le("^FX Permit Text Block and box ^FS") & Environment.NewLine
        template += Le("^FO20,20") & Environment.NewLine
        ' The permit box starts at 20,20 with a 3-dot border, so it sits inside the 178x348
        ' service icon box rather than next to it.
        template += Le("^GB113,232,3^FS") & Environment.NewLine
        template += Le("^FO30,20") & Environment.NewLine
        template += Le("^A0B,") & Zf(22) & Le(",0") & Environment.NewLine
        ' The field block width of 232 equals the permit box's 232-dot height, so rotated text
        ' wraps to the box edge, with up to 5 centered lines.
        template += Le("^FB232,5,,C") & Environment.NewLine
        template += Le("^FN2^FS") & Environment.NewLine & Environment.NewLine

        ' Return address block
        template += Le("^FX Return address block ^FS") & Environment.NewLine
        template += Le("^FO0,348") & Environment.NewLine
        ' The return address block starts at y=348, where the service icon box ends, and runs 267
        ' dots to y=615, where the FROM strip begins.
        template += Le("^GB178,267,1^FS") & Environment.NewLine
        template += Le("^FX Return Address ^FS") & Environment.NewLine
        template += Le("^FO20,350") & Environment.NewLine
        template += Le("^A0B,") & Zf(28) & Le(",0") & Environment.NewLine
        ' ^FN3 is right-justified on at most 2 lines. ^FN4 below it at x=60 is left-justified on
        ' up to 5 lines, and both use a 265-dot width that fits the 267-dot block.
        template += Le("^FB265,2,,R") & Environment.NewLine
        template += Le("^FN3^FS") & Environment.NewLine
        template += Le("^FO60,348") & Environment.NewLine
        template += Le("^A0B,") & Zf(28) & Le(",0") & Environment.NewLine
        template += Le("^FB265,5,,L") & Environment.NewLine
        template += Le("^FN4^FS") & Environment.NewLine & Environment.NewLine

        'Customs FROM Block
        template += Le("^FX Customs FROM block ^FS") & Environment.NewLine
        template += Le("^FO0,615") & Environment.NewLine
        template += Le("^GB178,32,1^FS") & Environment.NewLine
        ' Each letter of FROM is a separate field, with x stepping by 25 (40, 65, 90, 115),
        ' because the strip is only 32 dots deep along y and cannot fit the word as one rotated
        ' line.
        template += Le("^FO40,620^A0B,") & Zf(40) & Le(",") & Zf(40) & Le("^FDF^FS") & Environment.NewLine
        template += Le("^FO65,620^A0B,") & Zf(40) & Le(",") & Zf(40) & Le("^FDR^FS") & Environment.NewLine
        template += Le("^FO90,620^A0B,") & Zf(40) & Le(",") & Zf(40) & Le("^FDO^FS") & Environment.NewLine
        template += Le("^FO115,620^A0B,") & Zf(40) & Le(",") & Zf(40) & Le("^FDM^FS") & Environment.NewLine & Environment.NewLine

        'Customs TO Block
        template += Le("^FX Customs TO block ^FS") & Environment.NewLine
        ' The TO box spans y=559 to 559+88=647, meeting the customs area at y=647. The delivery
        ' box beside it spans y=0 to 559.
        template += Le("^FO178,559") & Environment.NewLine
        template += Le("^GB229,88,1^FS") & Environment.NewLine
        template += Le("^FO270,570^A0B,") & Zf(75) & Le(",") & Zf(75) & Le("^FDTO^FS") & Environment.NewLine & Environment.NewLine

        ' Delivery Address block
        template += Le("^FX Delivery Address block ^FS") & Environment.NewLine
        template += Le("^FO178,0") & Environment.NewLine
        template += Le("^GB229,559,1^FS") & Environment.NewLine

        template += Le("^FO270,0") & Environment.NewLine
        template += Le("^A0B,") & Zf(28) & Le(",0") & Environment.NewLine
        ' The 525-dot block width stays inside the 559-dot delivery box, allowing up to 5
        ' left-justified lines for ^FN5.
        template += Le("^FB525,5,,L") & Environment.NewLine
        template += Le("^FN5^FS") & Environment.NewLine & Environment.NewLine

        'Transportation Instruction Block
        template += Le("^FX Transportation Instruction Block ^FS") & Environment.NewLine
        template += Le("^FO407,0") & Environment.NewLine
        template += Le("^GB95,647,1^FS") & Environment.NewLine & Environment.NewLine

        ' Military Mail Declaration Section
        template += Le("^FX Military Mail Declaration Section ^FS") & Environment.NewLine
        template += Le("^FO502,0") & Environment.NewLine
        template += Le("^GB291,647,1^FS") & Environment.NewLine & Environment.NewLine

        ' Customs Title
        template += Le("^FX Customs Title ^FS") & Environment.NewLine
        ' The customs area starts at y=647 and is 330 dots tall, ending at y=977 where the upper
        ' barcode border line is drawn. Its rows follow each other in x: 0, 50, 89, 121, 153, 173,
        ' 356, 590, 609, 723, and end at 793.
        template += Le("^FO0,647") & Environment.NewLine
        template += Le("^GB50,330,1^FS") & Environment.NewLine
        template += Le("^FO18,690^A0B,") & Zf(24) & Le(",0^FDCN22 - CUSTOMS DECLARATION^FS") & Environment.NewLine & Environment.NewLine

        ' Origin Post
        template += Le("^FX Origin Post ^FS") & Environment.NewLine
        template += Le("^FO50,812") & Environment.NewLine
        template += Le("^GB39,165,1^FS") & Environment.NewLine
        template += Le("^FO55,910^A0B,") & Zf(18) & Le(",0^FDOrigin Post:^FS") & Environment.NewLine
        template += Le("^FO75,875^A0B,") & Zf(18) & Le(",0^FDUS Postal Service^FS") & Environment.NewLine

        ' Mailing Date
        template += Le("^FX Mailing Date ^FS") & Environment.NewLine
        template += Le("^FO50,647") & Environment.NewLine
        template += Le("^GB39,165,1^FS") & Environment.NewLine
        template += Le("^FO55,725^A0B,") & Zf(18) & Le(",0^FDDate of Mailing:^FS") & Environment.NewLine
        ' soptions.MailingDate is joined in directly without passing through Le, so the date is
        ' fixed at build time rather than being an ^FN field.
        template += Le("^FO75,725^A0B,") & Zf(18) & Le(",0^FD") & soptions.MailingDate & Le("^FS") & Environment.NewLine & Environment.NewLine

        ' Category of Item
        template += Le("^FX Category of Item ^FS") & Environment.NewLine
        template += Le("^FO89,647") & Environment.NewLine
        template += Le("^GB32,330,1^FS") & Environment.NewLine
        template += Le("^FO95,860^A0B,") & Zf(22) & Le(",0^FDCategory of Item:^FS") & Environment.NewLine
        ' ^FN6 is limited to one 200-dot line, so a longer category is not wrapped onto a second
        ' line.
        template += Le("^FO95,647^A0B,") & Zf(22) & Le(",0^FB200,1,,L^FN6^FS") & Environment.NewLine & Environment.NewLine

        ' Exemptions
        template += Le("^FX Exemptions ^FS") & Environment.NewLine
        template += Le("^FO121,647") & Environment.NewLine
        template += Le("^GB32,330,1^FS") & Environment.NewLine
        template += Le("^FO130,720^A0B,") & Zf(22) & Le(",0^FDAES/ITN/Exemptions: NOEEI 30.37(a)^FS") & Environment.NewLine & Environment.NewLine

        ' Details Title
        template += Le("^FX Details Title ^FS") & Environment.NewLine
        template += Le("^FO153,647") & Environment.NewLine
        template += Le("^GB20,330,1^FS") & Environment.NewLine
        template += Le("^FO160,805^A0B,") & Zf(18) & Le(",0^FDDetailed description of contents^FS") & Environment.NewLine & Environment.NewLine

        ' Details Description
        template += Le("^FX Details Description ^FS") & Environment.NewLine
        template += Le("^FO173,647") & Environment.NewLine
        template += Le("^GB183,330,1^FS") & Environment.NewLine
        ' Up to 9 lines in a 328-dot block fit the 330-dot details box for the contents
        ' description in ^FN7.
        template += Le("^FO190,648^A0B,") & Zf(22) & Le(",0^FB328,9,,L^FN7^FS") & Environment.NewLine & Environment.NewLine

        ' Chart Title
        template += Le("^FX Chart Title ^FS") & Environment.NewLine
        template += Le("^FO356,647") & Environment.NewLine
        template += Le("^GB32,330,1^FS") & Environment.NewLine
        template += Le("^FO365,945^A0B,") & Zf(22) & Le(",0^FDQty^FS") & Environment.NewLine
        template += Le("^FO360,870^A0B,") & Zf(20) & Le(",0^FDWgt^FS") & Environment.NewLine
        template += Le("^FO375,862^A0B,") & Zf(20) & Le(",0^FD(lb/oz)^FS") & Environment.NewLine
        template += Le("^FO360,790^A0B,") & Zf(20) & Le(",0^FDValue^FS") & Environment.NewLine
        template += Le("^FO375,790^A0B,") & Zf(20) & Le(",0^FD(US$)^FS") & Environment.NewLine
        template += Le("^FO360,700^A0B,") & Zf(20) & Le(",0^FDHS Tariff #:^FS") & Environment.NewLine
        template += Le("^FO375,683^A0B,") & Zf(20) & Le(",0^FDOrigin Country^FS") & Environment.NewLine & Environment.NewLine

        ' Chart Columns
        template += Le("^FX Chart Columns ^FS") & Environment.NewLine
        template += Le("^FX Qty Column ^FS") & Environment.NewLine
        ' The column boxes follow each other in y: tariff 647+126=773, value 773+64=837, weight 2
        ' 837+45=882, weight 1 882+45=927, qty 927+50=977. The qty, value and tariff columns start
        ' at x=356 so they include the title row; the weight columns start at x=388, below it.
        template += Le("^FO356,927") & Environment.NewLine
        template += Le("^GB253,50,1^FS") & Environment.NewLine
        template += Le("^FX Wgt Column 1 ^FS") & Environment.NewLine
        template += Le("^FO388,882") & Environment.NewLine
        template += Le("^GB221,45,1^FS") & Environment.NewLine
        template += Le("^FX Wgt Column 2 ^FS") & Environment.NewLine
        template += Le("^FO388,837") & Environment.NewLine
        template += Le("^GB221,45,1^FS") & Environment.NewLine
        template += Le("^FX Value Column ^FS") & Environment.NewLine
        template += Le("^FO356,773") & Environment.NewLine
        template += Le("^GB253,64,1^FS") & Environment.NewLine
        template += Le("^FX Tariff Column ^FS") & Environment.NewLine
        template += Le("^FO356,647") & Environment.NewLine
        template += Le("^GB253,126,1^FS") & Environment.NewLine
        template += Le("^FX Totals Row ^FS") & Environment.NewLine
        ' The totals row spans x=590 to 609, inside the bottom of the 356+253=609 chart columns,
        ' so it shares their dividing lines.
        template += Le("^FO590,647") & Environment.NewLine
        template += Le("^GB19,330,1^FS") & Environment.NewLine
        template += Le("^FO593,720^A0B,") & Zf(24) & Le(",0^FDTOTAL^FS") & Environment.NewLine & Environment.NewLine

        ' Legal Section
        template += Le("^FX Legal Section ^FS") & Environment.NewLine
        template += Le("^FO609,647") & Environment.NewLine
        template += Le("^GB114,330,1^FS") & Environment.NewLine
        ' The block allows 6 lines, which matches the 6 text lines below separated by five \& line
        ' breaks. An extra sentence would need a larger line count and a taller box.
        template += Le("^FO615,647^A0B,") & Zf(22) & Le(",0^FB328,6,,L") & Environment.NewLine
        template += Le("^FD") & Environment.NewLine
        template += Le("I certify the particulars given in this customs\&") & Environment.NewLine
        template += Le("declaration are correct. This form does not contain\&") & Environment.NewLine
        template += Le("any undeclared dangerous articles, or articles\&") & Environment.NewLine
        template += Le("prohibited by Legislation or by postal or customs\&") & Environment.NewLine
        template += Le("regulations. I have met all applicable export filing\&") & Environment.NewLine
        template += Le("requirements under federal law and regulations.") & Environment.NewLine
        template += Le("^FS") & Environment.NewLine & Environment.NewLine

        ' Signature Section
        template += Le("^FX Signature Section ^FS") & Environment.NewLine
        template += Le("^FO723,647") & Environment.NewLine
        template += Le("^GB70,330,1^FS") & Environment.NewLine
        template += Le("^FO730,790^A0B,") & Zf(22) & Le(",0^FDSender's Signature and Date^FS") & Environment.NewLine & Environment.NewLine

        ' Barcode Border Lines
        template += Le("^FX Barcode Border Line Tag-Bottom") & Environment.NewLine
        ' With height 0 and thickness 15, ^GB draws a solid 793-dot bar. The two bars, at y=977
        ' and y=1203, frame a band that this format leaves empty.
        template += Le("^FO0,1203") & Environment.NewLine
        template += Le("^GB793,0,15^FS") & Environment.NewLine & Environment.NewLine
        template += Le("^FX Barcode Border Line Tag-Top") & Environment.NewLine
        template += Le("^FO0,977") & Environment.NewLine
        template += Le("^GB793,0,15^FS") & Environment.NewLine & Environment.NewLine

        ' Waiver Section
        template += Le("^FX Waiver Section ^FS") & Environment.NewLine
        template += Le("^FO793,0") & Environment.NewLine
        ' The waiver strip runs the full 1218-dot length at x=793 to 812. Its three texts sit at
        ' y=1070, 500 and 10, and each is preceded by its own ^A0B font command.
        template += Le("^GB19,1218,1^FS") & Environment.NewLine
        template += Le("^A0B,") & Zf(17) & Le(",0") & Environment.NewLine
        template += Le("^FO798, 1070") & Environment.NewLine
        template += Le("^FDPS Form 2976 (March 2015)^FS") & Environment.NewLine
        template += Le("^A0B,") & Zf(17) & Le(",0") & Environment.NewLine
        template += Le("^FO798, 500") & Environment.NewLine
        template += Le("^FDDo not duplicate this form without USPS approval.^FS") & Environment.NewLine
        template += Le("^A0B,") & Zf(17) & Le(",0") & Environment.NewLine
        template += Le("^FO798, 10") & Environment.NewLine
        template += Le("^FDThis item may be opened officially.^FS") & Environment.NewLine & Environment.NewLine

        ' ^XZ closes the ^DF format begun after ^XA. Without it the printer would keep reading
        ' following data as part of this format.
        template += Le("^XZ")
        Return template
    End Function


End Class
