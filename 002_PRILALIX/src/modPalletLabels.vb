' Builds a PDF of pallet labels from the sort details and a data table of pallet rows, through the
' PDFSharpW wrapper set to millimetre units. CreatePalletLabels is the entry point: it stores the
' report object and sort details in module fields, clears the output path with DeleteFile, and
' then takes one of two paths. The machineable-only path prints large centred service, option and
' city text on a set number of pages. The 2D path runs a setup that fills a shared LabelDetails
' and ContainerLabelDesign, then for each row refills the row fields and draws the full label on
' two pages. Every other routine reads those module fields, so they rely on CreatePalletLabels
' having assigned them first.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports pdf = PdfSharp.Pdf
Imports drawing2d = PdfSharp.Drawing
Imports PRILALIX.modCALCPreportUtil
Imports PdfSharp.Drawing

Module modPalletLabels

    ''' <summary>
    ''' Module-level state for a single run. canLCPRPT and sortDetails are assigned by
    ''' CreatePalletLabels, and the label and design objects by PrintPallet2DLabelsInternalSetup.
    ''' Two runs at once would overwrite each other's values.
    ''' </summary>
    Private printDoc As Printing.PrintDocument
    Private printNumPages As Short
    Private printCurrentPage As Integer
    Private printNumPallets As Integer
    Private printPalletDuplicate As Short
    ''' <summary>
    ''' Holds one LabelDetails for the whole run. Job-wide fields are set once in setup, and each
    ''' page overwrites only the row-specific fields.
    ''' </summary>
    Private printLabelDetails As LabelDetails
    Private printPalletLabelDesign As ContainerLabelDesign
    Private canLCPRPT As CANLCPRPT
    Private sortDetails As CASortDetails

    ''' <summary>
    ''' Returns an empty string on success or when no label file is configured; otherwise it returns
    ''' a user-facing error message. dt is read only on the 2D path.
    ''' </summary>
    Function CreatePalletLabels(ByRef _canLCPRPT As CANLCPRPT, ByRef _sortDetails As CASortDetails, ByRef dt As DataTable) As String

        Dim MachineablePDFPrinter As PDFSharpW = Nothing
        Dim avError As String = ""

        ' These must be assigned before either label builder runs, because the builders read the
        ' module fields rather than parameters.
        canLCPRPT = _canLCPRPT
        sortDetails = _sortDetails
        ' A blank or whitespace-only path means pallet labels are not wanted, so nothing is
        ' created and no error is reported.
        If String.IsNullOrWhiteSpace(sortDetails.PalletLabelFile) Then
            Return ""
        End If
        Try


            ' The file is cleared before the writer opens it. If DeleteFile returns False,
            ' generation stops and the message names the path.
            If Not DeleteFile(sortDetails.PalletLabelFile) Then
                Return "Unable to generate Pallet Labels. The file may be locked." + System.Environment.NewLine + sortDetails.PalletLabelFile
            End If
            MachineablePDFPrinter = New PDFSharpW(sortDetails.PalletLabelFile, PDFSharpW.Scale.Millimeters)

            If sortDetails.MachineableLabelsOnly Then
                avError = CreatePalletLabelsMachineable(MachineablePDFPrinter)
            Else '1 or 14
                avError = CreatePallet2DLabelsInternal(MachineablePDFPrinter, dt)
            End If
        Catch ex As Exception
            ' Exceptions are logged and not rethrown; the caller receives the exception message
            ' in avError.
            D.FileLog(C.LOG_FILE_CA_LABEL, ex)
            avError = "Unable to generate Pallet Labels." + System.Environment.NewLine + ex.Message
        Finally
            ' The writer is closed on success and on failure alike, so a partly written PDF is
            ' still closed. It stays Nothing only if the constructor itself threw.
            If MachineablePDFPrinter IsNot Nothing Then
                MachineablePDFPrinter.Close()
            End If
        End Try

        Return avError

    End Function


    ''' <summary>
    ''' Only the first page gets the configured paper size and landscape orientation. The later
    ''' pages use the parameterless AddPage overload.
    ''' </summary>
    Function CreatePalletLabelsMachineable(ByRef pdfPrinter As PDFSharpW) As String

        pdfPrinter.AddPage(PDFSharpW.ConvertPageSize(sortDetails.PalletPaperSize), PdfSharp.PageOrientation.Landscape)

        ' The page count comes straight from MachineableLabelsOnlyNumberOfPallets. With a count of
        ' 0, the loop runs from 0 to -1 and never executes, which leaves the single page added
        ' above with nothing drawn on it.
        printNumPages = sortDetails.MachineableLabelsOnlyNumberOfPallets
        For printCurrentPage = 0 To printNumPages - 1
            ' Page 0 was already added before the loop, so a new page is added only for the second
            ' and later pallets.
            If printCurrentPage > 0 Then
                pdfPrinter.AddPage()
            End If
            PrintPalletLabelsMachineablePage(pdfPrinter)
        Next
        Return ""

    End Function

    ''' <summary>
    ''' Uses the same 60 pt bold font for the service name (y 20) and the service option (y 50),
    ''' then 74 pt for the city and province (y 150). The routine names say the font shrinks when
    ''' the text is too wide for the 10 to 270 span.
    ''' </summary>
    Private Sub PrintPalletLabelsMachineablePage(ByRef pdfPrinter As PDFSharpW)


        pdfPrinter.SetFont("ARIALBD", 60, False, False)

        pdfPrinter.PrintCenteredTextReduceFontIfNeeded(GetServiceName(sortDetails.mailType, sortDetails.ProvinceOfDeposit), 10, 270, 20)
        pdfPrinter.PrintCenteredTextReduceFontIfNeeded(GetServiceOption(sortDetails.mailType, sortDetails.mailSize, sortDetails.ProvinceOfDeposit), 10, 270, 50)


        pdfPrinter.SetFont("ARIALBD", 74, False, False)

        pdfPrinter.PrintCenteredTextReduceFontIfNeeded(sortDetails.CityOfDeposit & " " & sortDetails.ProvinceOfDeposit, 10, 270, 150)

    End Sub

    ''' <summary>
    ''' Maps mail type codes 11, 13 and 12 to a service name, in French when the province is "QC"
    ''' and in English otherwise. Any other code gives an empty string, which prints as a blank
    ''' line.
    ''' </summary>
    Function GetServiceName(ByRef mailType As Short, ByRef prov As String) As String
        Select Case mailType
            Case 11
                If "QC" = prov Then
                    GetServiceName = "COURRIER PERSONALISÉ"
                Else
                    GetServiceName = "PERSONALIZED MAIL"
                End If
            Case 13
                If "QC" = prov Then
                    GetServiceName = "POSTE-LETTRES"
                Else
                    GetServiceName = "LETTERMAIL"
                End If
            Case 12
                If "QC" = prov Then
                    GetServiceName = "POSTE-PUBLICATIONS"
                Else
                    GetServiceName = "PUBLICATION MAIL"
                End If
            Case Else
                GetServiceName = ""
        End Select

    End Function

    ''' <summary>
    ''' Picks the option text only from mailSize and the province: 1002 gives oversize and 1001
    ''' gives standard, in French for "QC". Any other size leaves the empty default.
    ''' </summary>
    Function GetServiceOption(ByRef mailType As Short, ByRef mailSize As Short, ByRef prov As String) As String
        GetServiceOption = ""
        If "QC" = prov Then
            If (1002 = mailSize) Then
                GetServiceOption = "SURD MÉCANISABLE"
            ElseIf (1001 = mailSize) Then
                GetServiceOption = "STD MÉCANISABLE"
            End If
        Else
            If (1002 = mailSize) Then
                GetServiceOption = "O/S MACHINEABLE"
            ElseIf (1001 = mailSize) Then
                GetServiceOption = "STD MACHINEABLE"
            End If
        End If

    End Function


    ''' <summary>
    ''' Each data row is one pallet. Setup runs once, then every row produces two identical pages.
    ''' An empty table returns "" before setup, so no page is added to the PDF.
    ''' </summary>
    Function CreatePallet2DLabelsInternal(ByRef pdfPrinter As PDFSharpW, ByRef dt As DataTable) As String

        Dim unusedLastPC As Boolean = True
        Dim i As Integer
        Dim percentComplete As Short
        Dim x As Short

        ' This count also becomes totalPallets on every label, so the printed total always equals
        ' the number of rows.
        printNumPallets = dt.Rows.Count
        If printNumPallets = 0 Then Return ""

        PrintPallet2DLabelsInternalSetup()
        pdfPrinter.SetfontExtended("ARIAL", 10, True, False, False, False, Color.Black)
        For i = 0 To dt.Rows.Count - 1
            ' The inner loop adds a fresh page on each pass and redraws the label, which gives two
            ' copies of each pallet label.
            For x = 1 To 2 'print Pallet labels twice
                pdfPrinter.AddPage(PDFSharpW.ConvertPageSize(sortDetails.PalletPaperSize), PdfSharp.PageOrientation.Landscape)
                PrintPallet2DLabelsInternalPage(pdfPrinter, dt.Rows(i))
            Next
            ' The value is computed before i advances. With 4 rows, the reported values are 0, 25,
            ' 50 and 75. The division gives a Double, which is narrowed to Short under Option
            ' Strict Off; for example, 1 of 3 gives 33.33, stored as 33.
            percentComplete = i / printNumPallets * 100
            canLCPRPT.SetCurrentStatus("Creating Pallet Labels", percentComplete)
        Next
        Return ""

    End Function

    ''' <summary>
    ''' Fills the row-specific fields of the shared printLabelDetails, then draws the label at an
    ''' offset of (35, 12) mm. Every branch assigns line1 to line3 and both SequencedDelivery
    ''' values, so no text carries over from the previous row.
    ''' </summary>
    Private Sub PrintPallet2DLabelsInternalPage(ByRef pdfPrinter As PDFSharpW, ByRef dr As DataRow)

        ' Paper size code 5 is the one that selects the legal design in setup. For it, a frame
        ' plus job name and customer name are printed rotated 90 degrees at x 290 to 326 mm, to
        ' the right of the label area.
        If sortDetails.PalletPaperSize = 5 Then
            pdfPrinter.LineBox(279, 0, 0, 216, Color.Black)
            pdfPrinter.SetFont("ARIAL", 12, False, False)
            pdfPrinter.PrintRotatedTextH("Job Name:", 290, 210, 10, 90)
            pdfPrinter.PrintRotatedTextH("Customer:", 314, 210, 10, 90)
            pdfPrinter.SetFont("ARIAL", 16, True, False)
            pdfPrinter.PrintRotatedTextH(sortDetails.JOBNAME, 302, 200, 10, 90)
            pdfPrinter.PrintRotatedTextH(sortDetails.CustomerName, 326, 200, 10, 90)
        End If
        pdfPrinter.SetFont("ARIAL", 20, True, False)


        printLabelDetails.totalContainers = dr.Item("TotalContainers").ToString
        printLabelDetails.totalBundles = dr.Item("TotalBundles").ToString
        printLabelDetails.totalPieces = dr.Item("TotalPieces").ToString
        printLabelDetails.totalPallets = printNumPallets
        printLabelDetails.currentPallet = dr.Item("MonoPal").ToString
        printLabelDetails.rangeFirstPC = dr.Item("FirstPC").ToString
        printLabelDetails.rangeLastPC = dr.Item("LastPC").ToString

        ' Six-character codes get a space after the third character; for example, "A1B2C3" becomes
        ' "A1B 2C3". Any other length is printed as stored.
        If 6 = printLabelDetails.rangeFirstPC.Length Then
            printLabelDetails.rangeFirstPC = Left(printLabelDetails.rangeFirstPC, 3) & " " & Mid(printLabelDetails.rangeFirstPC, 4)
        End If
        If 6 = printLabelDetails.rangeLastPC.Length Then
            printLabelDetails.rangeLastPC = Left(printLabelDetails.rangeLastPC, 3) & " " & Mid(printLabelDetails.rangeLastPC, 4)
        End If

        Dim prov As String = dr.Item("PROV").ToString

        ' The province from the row, not from sortDetails, decides the language order on each
        ' label. "QC" puts the French service name and the French/English logo first.
        SetMailTypeLabels(sortDetails, printLabelDetails, prov)
        If "QC" = prov Then
            printLabelDetails.MailType1 = dr.Item("ServiceNameFR").ToString()
            printLabelDetails.MailType2 = dr.Item("ServiceName").ToString()
            printLabelDetails.logoPictureBMP = GetCanadaPostLogoFRENContainerPicBMP()
        Else
            printLabelDetails.MailType1 = dr.Item("ServiceName").ToString()
            printLabelDetails.MailType2 = dr.Item("ServiceNameFR").ToString()
            printLabelDetails.logoPictureBMP = GetCanadaPostLogoENFRContainerPicBMP()
        End If

        ' The comparison is upper-cased, so "res" also counts as a residue row. Residue rows have
        ' no postal-code line1.
        If "RES" <> dr.Item("FieldType").ToString.ToUpper Then
            Dim sDAPTemp As String = dr.Item("PC").ToString.ToUpper
            If 6 = sDAPTemp.Length Then
                printLabelDetails.line1 = Left(sDAPTemp, 3) & " " & Mid(sDAPTemp, 4)
            Else
                printLabelDetails.line1 = sDAPTemp
            End If
            printLabelDetails.line2 = dr.Item("Line2").ToString
            printLabelDetails.line3 = dr.Item("Line3").ToString
        Else
            printLabelDetails.line1 = ""
            ' For mail types 11, 12 and 13, a residue label shows only the row's LINE2 text. Other
            ' types get a bilingual residue caption, with the French word first when the province
            ' is "QC".
            If (11 = sortDetails.mailType) Or (13 = sortDetails.mailType) Or (12 = sortDetails.mailType) Then
                printLabelDetails.line2 = dr.Item("LINE2").ToString
                printLabelDetails.line3 = ""
            Else
                If ("QC" = prov) Then
                    printLabelDetails.line2 = "RÉSIDU " & dr.Item("LINE2").ToString
                    printLabelDetails.line3 = "RESIDUE"
                Else
                    printLabelDetails.line2 = "RESIDUE " & dr.Item("LINE2").ToString
                    printLabelDetails.line3 = "RÉSIDU"
                End If
            End If


        End If
        printLabelDetails.barcode2D = dr.Item("BARCODE2D").ToString
        printLabelDetails.barcode2DText = GenerateHumanReadable2DBarCode(printLabelDetails.barcode2D)
        printLabelDetails.barcodeText = GenerateHumanReadableBarCode(dr.Item("BARCODE").ToString)


        ' The static text set here also depends on the row's province, so it is reset on every
        ' page.
        SetPalletLabelStaticText(printPalletLabelDesign, prov)

        ' A non-blank SpecificDepotPC takes precedence over the flag in the 2D barcode. Mid is
        ' 1-based and returns "" when the barcode has fewer than 52 characters, which falls
        ' through to the empty banner.
        If (Not String.IsNullOrWhiteSpace(printLabelDetails.SpecificDepotPC)) Then

            If ("QC" = prov) Then
                printLabelDetails.SequencedDelivery1 = "LOCM"
                printLabelDetails.SequencedDelivery2 = "MLOCR"
            Else
                printLabelDetails.SequencedDelivery1 = "MLOCR"
                printLabelDetails.SequencedDelivery2 = "LOCM"

            End If
        ElseIf ("1" = Mid(printLabelDetails.barcode2D, 52, 1)) Then
            'Its deflected
            If ("QC" = prov) Then
                printLabelDetails.SequencedDelivery1 = "Dépôt séquencé"
                printLabelDetails.SequencedDelivery2 = "Sequenced depot"
            Else
                printLabelDetails.SequencedDelivery1 = "Sequenced depot"
                printLabelDetails.SequencedDelivery2 = "Dépôt séquencé"
            End If
        Else
            printLabelDetails.SequencedDelivery1 = ""
            printLabelDetails.SequencedDelivery2 = ""
        End If
        ' Print2DPalletLabel shows the depot banner only when SequencedDelivery1 is non-blank, so
        ' the final Else branch suppresses it.
        Print2DPalletLabel(pdfPrinter, 35, 12, printLabelDetails, printPalletLabelDesign)

    End Sub

    ''' <summary>
    ''' Creates the design and label objects that every page of the run reuses. The design is chosen
    ''' once from the paper size, so all pages share one layout.
    ''' </summary>
    Private Function PrintPallet2DLabelsInternalSetup() As String


        printPalletLabelDesign = New ContainerLabelDesign()
        If 5 = sortDetails.PalletPaperSize Then
            SetPalletLabelDesignLegal2D(printPalletLabelDesign)
        Else
            SetPalletLabelDesignLetter2D(printPalletLabelDesign)
        End If

        printLabelDetails = New LabelDetails()
        printLabelDetails.jobName = sortDetails.JOBNAME
        printLabelDetails.customerNumber = sortDetails.CPCCustomerNumber
        printLabelDetails.CustomText = sortDetails.CustomText
        If sortDetails.timeCommitted Then
            printLabelDetails.timeCommitted = True
        Else
            printLabelDetails.timeCommitted = False
        End If


        ' A value is returned here, but CreatePallet2DLabelsInternal discards it. An empty path is
        ' already rejected by CreatePalletLabels before this point.
        If sortDetails.PalletLabelFile = "" Then
            Return "Pallet Label File not specified"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Every position is the design's offset, relative to the label, plus the x,y origin passed in,
    ''' so moving the origin moves the whole label. Drawing order matters: fills come before the
    ''' white text on them, and the frame lines and boxes are drawn last on top.
    ''' </summary>
    Sub Print2DPalletLabel(ByRef pdfPrinter As PDFSharpW, ByRef x As Double, ByRef y As Double, ByRef inLabelDetails As LabelDetails, ByRef inContainerLabelDesign As ContainerLabelDesign)


        With inContainerLabelDesign

            pdfPrinter.AddImage(inLabelDetails.logoPictureBMP.ImageStream, x + .logoXMM, y + .logoYMM, .logoXLengthMM, .logoYLengthMM)

            ' The banner is a black filled box with white bold text. The first text is aligned
            ' left at the banner's left edge and the second is aligned right at its right edge.
            If (Not inLabelDetails.SequencedDelivery1.Trim.Length = 0) Then
                pdfPrinter.LineBoxFill(x + .depoBannerXMM, y + .depoBannerYMM, .depoBannerXLengthMM, .depoBannerYLengthMM, Color.Black)
                pdfPrinter.SetfontExtended("ARIALBD", 20, False, False, False, False, Color.White)
                pdfPrinter.PrintTextH(inLabelDetails.SequencedDelivery1, x + .depoBannerXMM, y + .depoBannerYMM, 7.919869)
                pdfPrinter.PrintRightTextH(inLabelDetails.SequencedDelivery2, x + .depoBannerXMM + .depoBannerXLengthMM, y + .depoBannerYMM, 7.919869)
            End If

            pdfPrinter.SetfontExtended("ARIAL", 12, False, False, False, False, Color.Black)
            pdfPrinter.PrintTextH(inLabelDetails.customerNumber, x + .CPCCustomerNumberXMM, y + .CPCCustomerNumberYMM, STATIC_FONT_SIZE_ARIAL12)
            ' The job name is right-aligned against x + 148, and the routine name says it is
            ' trimmed to fit the space that starts at JobNameXMM.
            pdfPrinter.PrintRightTextTrimIfNeededH(inLabelDetails.jobName, x + .JobNameXMM, x + 148, y + .JobNameYMM, STATIC_FONT_SIZE_ARIAL12)
            If ("RESIDUE" = inLabelDetails.line1) Then
                pdfPrinter.SetFont("ARIALBD", 60, False, False)
                pdfPrinter.PrintTextH(inLabelDetails.line1, x + .Line1XMM, y + .Line1YMM, 34)
            Else
                pdfPrinter.SetFont("ARIALBD", 60, False, False)
                pdfPrinter.PrintTextH(inLabelDetails.line1, x + .Line1XMM, y + .Line1YMM, 35)
            End If
            ' RR and RDF sort levels use fixed 20 pt and 46 pt fonts at their own Y positions. All
            ' other levels use 28 pt, reduced as needed to fit a 190 mm width.
            If (inLabelDetails.SortLevel = "RR") Or (inLabelDetails.SortLevel = "RDF") Then
                pdfPrinter.SetFont("ARIALBD", 20, False, False)
                pdfPrinter.PrintTextH(inLabelDetails.line2, x + .Line2XMM, y + .Line2RRYMM, STATIC_FONT_SIZE_ARIAL_BOLD20)
                pdfPrinter.SetFont("ARIALBD", 46, False, False)
                pdfPrinter.PrintTextH(inLabelDetails.line3, x + .Line3XMM, y + .line3RRYMM, 11.34182)

            Else
                pdfPrinter.SetFont("ARIALBD", 28, False, False)
                pdfPrinter.PrintLeftTextReduceFontIfNeeded(inLabelDetails.line2, x + .Line2XMM, x + .Line2XMM + 190, y + .Line2YMM)
                pdfPrinter.PrintLeftTextReduceFontIfNeeded(inLabelDetails.line3, x + .Line3XMM, x + .Line3XMM + 190, y + .Line3YMM)
            End If

            pdfPrinter.SetFont("ARIALBD", 15, False, False)

            ' A trailing " SH" is drawn separately in a larger bold font, 1 mm higher. For "ABC
            ' SH", "ABC" is printed at 15 pt, its width is measured while the 15 pt font is still
            ' set, and " SH" is placed 1 mm past that width.
            If Right(inLabelDetails.MailType1, 3) = " SH" Then
                Dim l As Double = 1
                Dim cxMailType1 = x + .MailType1XMM
                pdfPrinter.PrintTextH(Left(inLabelDetails.MailType1, inLabelDetails.MailType1.Length - 3), cxMailType1, y + .MailType1YMM, STATIC_FONT_SIZE_ARIAL_BOLD15)
                cxMailType1 = pdfPrinter.TEXTWIDTH(Left(inLabelDetails.MailType1, inLabelDetails.MailType1.Length - 3)) + cxMailType1 + l
                pdfPrinter.SetFont("ARIALBD", 18, True, False)
                pdfPrinter.PrintTextH(Right(inLabelDetails.MailType1, 3), cxMailType1, y + .MailType1YMM - 1, STATIC_FONT_SIZE_ARIAL_BOLD18)
                ' This restores the 15 pt font, because MailType2 below is printed assuming that
                ' size.
                pdfPrinter.SetFont("ARIALBD", 15, False, False)
            Else
                pdfPrinter.PrintTextH(inLabelDetails.MailType1, x + .MailType1XMM, y + .MailType1YMM, STATIC_FONT_SIZE_ARIAL_BOLD15)
            End If
            If Right(inLabelDetails.MailType2, 3) = " SH" Then
                Dim l As Double = 1
                Dim cxMailType2 = x + .MailType2XMM
                pdfPrinter.PrintTextH(Left(inLabelDetails.MailType2, inLabelDetails.MailType2.Length - 3), x + .MailType2XMM, y + .MailType2YMM, STATIC_FONT_SIZE_ARIAL_BOLD15)
                cxMailType2 = pdfPrinter.TEXTWIDTH(Left(inLabelDetails.MailType2, inLabelDetails.MailType2.Length - 3)) + cxMailType2 + l
                pdfPrinter.SetFont("ARIALBD", 18, True, False)
                pdfPrinter.PrintTextH(Right(inLabelDetails.MailType2, 3), cxMailType2, y + .MailType2YMM - 1, STATIC_FONT_SIZE_ARIAL_BOLD18)
                pdfPrinter.SetFont("ARIALBD", 15, False, False)
            Else
                pdfPrinter.PrintTextH(inLabelDetails.MailType2, x + .MailType2XMM, y + .MailType2YMM, STATIC_FONT_SIZE_ARIAL_BOLD15)
            End If
            ' The second rotated caption has no SetFont of its own, so it reuses the font of
            ' timeCommittedText(1).
            If (inLabelDetails.timeCommitted) Then
                pdfPrinter.LineBox(x + .timeCommittedBox.x, y + .timeCommittedBox.y, .timeCommittedBox.xLen, .timeCommittedBox.yLen, Color.Black)
                pdfPrinter.SetFont(.timeCommittedText(0).FontName, .timeCommittedText(0).FontSize, .timeCommittedText(0).FontBold, .timeCommittedText(0).FontItalic)
                pdfPrinter.PrintTextH(.timeCommittedText(0).val_Renamed, x + .timeCommittedText(0).x, y + .timeCommittedText(0).y, 25)
                pdfPrinter.SetFont(.timeCommittedText(1).FontName, .timeCommittedText(1).FontSize, .timeCommittedText(1).FontBold, .timeCommittedText(1).FontItalic)
                pdfPrinter.PrintRotatedTextH(.timeCommittedText(1).val_Renamed, x + .timeCommittedText(1).x, y + .timeCommittedText(1).y, 2.786947, 90)
                pdfPrinter.PrintRotatedTextH(.timeCommittedText(2).val_Renamed, x + .timeCommittedText(2).x, y + .timeCommittedText(2).y, 2.786947, 90)

            End If

            pdfPrinter.SetFont("ARIAL", 16, False, False)
            pdfPrinter.PrintTextH(inLabelDetails.barcodeText, x + .barcodeTextXMM, y + .barcodeTextYMM, STATIC_FONT_SIZE_ARIAL16)
            pdfPrinter.SetFont("ARIAL", 9, False, False)
            pdfPrinter.PrintTextH(inLabelDetails.barcode2DText, x + .barcode2DTextXMM, y + .barcode2DTextYMM, STATIC_FONT_SIZE_ARIAL9)
            ' The same barcode data is drawn three times: once at a module size of 1.3 and twice
            ' at 0.625, at separate design positions.
            draw2DDataMatrix(pdfPrinter, "X12", inLabelDetails.barcode2D, 1.3, x + .barcode2DXMM, y + .barcode2DYMM, 26)
            draw2DDataMatrix(pdfPrinter, "X12", inLabelDetails.barcode2D, 0.625, x + .barcode2DXMM_1, y + .barcode2DYMM_1, 26)
            draw2DDataMatrix(pdfPrinter, "X12", inLabelDetails.barcode2D, 0.625, x + .barcode2DXMM_2, y + .barcode2DYMM_2, 26)

            pdfPrinter.SetFont("ARIALBD", 15, False, False)
            pdfPrinter.PrintTextH(inLabelDetails.rangeFirstPC, x + .RangeFirstPCXMM, y + .RangeFirstPCYMM, 5.891395)
            pdfPrinter.PrintTextH(inLabelDetails.rangeLastPC, x + .RangeLastPCXMM, y + .RangeLastPCYMM, 5.891395)
            pdfPrinter.SetFont("ARIALBD", 26, False, False)
            pdfPrinter.PrintRightTextH(inLabelDetails.currentPallet, x + .CurrentPalletInfoXMM, y + .CurrentPalletInfoYMM, 11)
            pdfPrinter.PrintRightTextH(inLabelDetails.totalPallets, x + .PalletInfoXMM, y + .PalletInfoYMM, 11)
            pdfPrinter.PrintRightTextH(inLabelDetails.totalContainers, x + .TrayInfoXMM, y + .TrayInfoYMM, 11)
            pdfPrinter.SetFont("ARIAL", 14, False, False)
            pdfPrinter.PrintRightTextH(inLabelDetails.totalBundles, x + .BundleInfoXMM, y + .BundleInfoYMM, STATIC_FONT_SIZE_ARIAL14)
            pdfPrinter.PrintRightTextH(inLabelDetails.totalPieces, x + .PieceInfoXMM, y + .PieceInfoYMM, STATIC_FONT_SIZE_ARIAL14)

            pdfPrinter.SetFont("ARIAL", 10, False, False)


            pdfPrinter.PrintTextH(inLabelDetails.CustomText, x + .ExtraInfoXMM, y + .ExtraInfoYMM, STATIC_FONT_SIZE_ARIAL10)
            Dim i As Integer
            ' Each static text entry carries its own font and alignment. The right-justified ones
            ' are aligned at their x coordinate.
            For i = 0 To (.staticText.Length - 1)
                pdfPrinter.SetFont(.staticText(i).FontName, .staticText(i).FontSize, .staticText(i).FontBold, .staticText(i).FontItalic)
                If .staticText(i).rightJustification Then
                    pdfPrinter.PrintRightText(.staticText(i).val_Renamed, x + .staticText(i).x, y + .staticText(i).y)
                Else
                    pdfPrinter.PrintText(.staticText(i).val_Renamed, x + .staticText(i).x, y + .staticText(i).y)
                End If

            Next
            ' UBound is used, so the design's lines and boxes arrays must hold at least one
            ' element, with index 0 the first drawn.
            For i = 0 To UBound(.lines)
                pdfPrinter.LineBoxPenWidth(x + .lines(i).x, y + .lines(i).y, .lines(i).xLen, .lines(i).yLen, 3, Color.Black, Color.Black)
            Next


            PrintPalletLabel2DProcessingStreamBox(pdfPrinter, x, y, inLabelDetails, inContainerLabelDesign)
            pdfPrinter.SetfontExtended("ARIALBD", 28, False, False, False, False, Color.Black)
            For i = 0 To UBound(.boxes)
                pdfPrinter.LineBoxPenWidth(x + .boxes(i).x, y + .boxes(i).y, .boxes(i).xLen, .boxes(i).yLen, 5, Color.Black, Color.Transparent)
            Next

        End With

    End Sub

    ''' <summary>
    ''' The process stream colour, stored as an OLE colour value, decides the box style. White text
    ''' gets a solid black box so it stays readable; any other colour gets a 5-wide outline.
    ''' </summary>
    Sub PrintPalletLabel2DProcessingStreamBox(ByRef pdfPrinter As PDFSharpW, ByRef x As Double, ByRef y As Double, ByRef inLabelDetails As LabelDetails, ByRef inContainerLabelDesign As ContainerLabelDesign)
        With inContainerLabelDesign
            If (System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White) = inLabelDetails.processStreamFontColor) Then
                pdfPrinter.LineBoxFill(x + .processStreamBox.x, y + .processStreamBox.y, .processStreamBox.xLen, .processStreamBox.yLen, Color.Black)
            Else
                pdfPrinter.LineBoxPenWidth(x + .processStreamBox.x, y + .processStreamBox.y, .processStreamBox.xLen, .processStreamBox.yLen, 5, Color.Black, Color.Transparent)
            End If

            pdfPrinter.SetfontExtended("ARIALBD", 28, True, False, False, False, PDFSharpW.ColorFromOle(inLabelDetails.processStreamFontColor))
            ' A single "STD" label is shifted 5 mm down. Any other stream prints two lines, 11 mm
            ' apart, starting at the box top.
            If ("STD" = inLabelDetails.processStream1) Then
                pdfPrinter.PrintTextH(inLabelDetails.processStream1, x + .processStreamBox.x, y + .processStreamBox.y + 5, 14)
            Else
                pdfPrinter.PrintTextH(inLabelDetails.processStream1, x + .processStreamBox.x, y + .processStreamBox.y, 14)
                pdfPrinter.PrintTextH(inLabelDetails.processStream2, x + .processStreamBox.x, y + .processStreamBox.y + 11, 14)
            End If


            ' The 64 pt "M" uses the same colour as the stream text, so white text also makes a
            ' white "M".
            If inLabelDetails.processStreamMachineable Then
                pdfPrinter.SetfontExtended("ARIALBD", 64, False, False, False, False, PDFSharpW.ColorFromOle(inLabelDetails.processStreamFontColor))

                pdfPrinter.PrintTextH("M", x + .MachineableFlagXMM, y + .MachineableFlagYMM, 28)
            End If

        End With

    End Sub

End Module
