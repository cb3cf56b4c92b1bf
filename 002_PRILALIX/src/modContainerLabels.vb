' Builds a PDF of container labels for a sort job and writes it to the file named in the sort
' details. CreateContainerLabels stores the report and sort details in module fields and opens a
' PDFSharpW in millimetres. It then takes one of two paths: a machineable-only path that prints a
' requested count of identical simple labels, or a data path that prints one 2D-barcode label per
' DataTable row. Each path runs a Setup routine that picks a label design, adds margin offsets and
' computes the page count into shared fields, then loops pages through a Page routine that reads
' those fields. Setup must therefore run before the page loop. Each Page routine fills a
' label-details structure for each label, hands it to a drawing routine, and reports progress to
' the report object.
Imports System.Drawing.Printing
Module modContainerLabels

    ''' <summary>
    ''' Zero-based index of the page being drawn. It is the loop variable of both page loops, and
    ''' the Page routines read it to find their first container or row and to compute progress.
    ''' </summary>
    Private printCurrentPage As Integer
    ''' <summary>
    ''' Number of pages, set by the Setup routines as the ceiling of containers divided by labels
    ''' per page.
    ''' </summary>
    Private printNumPages As Integer
    ''' <summary>
    ''' In the machineable path, this is the requested container count, possibly rounded up to fill
    ''' the page. In the data path, it is the DataTable row count, and the stackable row arithmetic
    ''' compares against it.
    ''' </summary>
    Private printNumContainers As Integer
    ''' <summary>
    ''' X position, in millimetres, of the right edge of the machineable label grid. The page number
    ''' is centred in the 30 mm strip to its right. PrintContainerLabelsPage declares a local of the
    ''' same name, so this field serves only the machineable path.
    ''' </summary>
    Private printRightEnd As Double
    ''' <summary>
    ''' Both are assigned by CreateContainerLabels and read throughout the Setup and Page routines,
    ''' so they must be set before either public print function runs.
    ''' </summary>
    Private mainReport As CANLCPRPT
    Private sortDetails As CASortDetails

    ''' <summary>
    ''' Design and per-label details for the machineable-only path.
    ''' </summary>
    Private printContainerLabelDesignOld As modLabelDesign.ContainerLabelDesignOld
    Private printLabelDetailsOld As LabelDetailsOld

    ''' <summary>
    ''' Design and per-label details for the 2D data path. Both are reused across labels, so each
    ''' label overwrites the previous label's values in place.
    ''' </summary>
    Private printContainerLabelDesign As modLabelDesign.ContainerLabelDesign
    Private printLabelDetails As LabelDetails

    Private Const NetNudge As Double = 4

    ''' <summary>
    ''' Returns an empty string on success or when there is nothing to print; otherwise it returns a
    ''' message for the caller to show.
    ''' </summary>
    Public Function CreateContainerLabels(ByRef _canLCPRPT As CANLCPRPT, ByRef _sortDetails As CASortDetails, ByRef dt As DataTable) As String

        Dim pdfPrinter As PDFSharpW = Nothing

        sortDetails = _sortDetails
        mainReport = _canLCPRPT

        ' Because AndAlso short-circuits, dt is only inspected when MachineableLabelsOnly is
        ' False, which is the only case in which its rows are printed.
        If (sortDetails.MachineableLabelsOnly = False) AndAlso (dt.Rows.Count = 0) Then
            Return ""
        End If
        ' A blank target path returns quietly without touching any file.
        If String.IsNullOrWhiteSpace(sortDetails.ContainerLabelFile) Then
            Return ""
        End If

        Dim err As String = ""
        Try
            ' Removes any earlier output first. A file that cannot be deleted (for example, one
            ' held open elsewhere) stops the run with a message that includes the path.
            If DeleteFile(sortDetails.ContainerLabelFile) = False Then
                Return "Unable to generate Container Labels. The file may be locked." + Environment.NewLine + sortDetails.ContainerLabelFile
            End If
            pdfPrinter = New PDFSharpW(sortDetails.ContainerLabelFile, PDFSharpW.Scale.Millimeters)
            If (pdfPrinter Is Nothing) Then
                Return "FAILED TO PRINT"
            End If

            ' Both routines receive zero left and top margins. The Setup routines add these on top
            ' of the design's own margins and the sort details' offsets.
            If sortDetails.MachineableLabelsOnly Then
                err = PrintContainerLabelsSimpleMachineable(pdfPrinter, 0, 0, 0.1563, 7 / 8)
            Else
                err = PrintContainerLabels(pdfPrinter, dt, 0, 0, 0.1563, 7 / 8)
            End If
        Catch ex As Exception
            Return ex.Message
        Finally
            If pdfPrinter IsNot Nothing Then
                pdfPrinter.Close()
            End If
        End Try
        ' Holds the empty string or the error text returned by whichever print routine ran.
        Return err
    End Function

    ''' <summary>
    ''' The first page is added with the design's page size and orientation. Later pages use the
    ''' parameterless AddPage, and only between pages, so no trailing blank page is produced. If the
    ''' count works out to zero pages, the loop does not run and the document holds the single empty
    ''' first page.
    ''' </summary>
    Public Function PrintContainerLabelsSimpleMachineable(ByRef pdfPrinter As PDFSharpW, ByRef leftMargin As Double, ByRef topMargin As Double, ByRef rightMargin As Double, ByRef bottomMargin As Double) As String

        If pdfPrinter Is Nothing Then
            Return "Failed to create output object"
        End If
        PrintContainerLabelsSimpleMachinableSetup(leftMargin, topMargin, rightMargin, bottomMargin)
        pdfPrinter.AddPage(printContainerLabelDesignOld.labelDesign.pageSize, printContainerLabelDesignOld.labelDesign.Orientation)
        For printCurrentPage = 0 To printNumPages - 1
            PrintContainerLabelsSimpleMachineablePage(pdfPrinter)
            If printCurrentPage < (printNumPages - 1) Then
                pdfPrinter.AddPage()
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The legal-size design is used when ContainerLabelsLegal is set, and the letter design
    ''' otherwise. The job's offsets and the passed margins are added to the design's built-in top
    ''' and left margins.
    ''' </summary>
    Private Sub PrintContainerLabelsSimpleMachinableSetup(leftMargin As Double, topMargin As Double, rightMargin As Double, bottomMargin As Double)

        If sortDetails.ContainerLabelsLegal Then
            SetContainerLabelDesignSimpleMachineableLegal(printContainerLabelDesignOld)
        Else
            SetContainerLabelDesignSimpleMachineableLetter(printContainerLabelDesignOld)
        End If
        printContainerLabelDesignOld.labelDesign.pageTopMarginMM = printContainerLabelDesignOld.labelDesign.pageTopMarginMM + sortDetails.containerTopMarginOffset + topMargin
        printContainerLabelDesignOld.labelDesign.pageLeftMarginMM = printContainerLabelDesignOld.labelDesign.pageLeftMarginMM + sortDetails.containerLeftMarginOffset + leftMargin

        ' With fill-page set, the count is rounded up to the next multiple of 4. For example, 10
        ' gives Floor(2.5) = 2, then (2 + 1) * 4 = 12. A count already divisible by 4, or any
        ' count without fill-page, is used unchanged.
        If sortDetails.MachineableLabelsOnlyFillPage And sortDetails.MachineableLabelsOnlyNumberOfContainers Mod 4 <> 0 Then
            printNumContainers = ((Floor(sortDetails.MachineableLabelsOnlyNumberOfContainers / 4) + 1) * 4)
        Else
            printNumContainers = sortDetails.MachineableLabelsOnlyNumberOfContainers
        End If

        Dim tempStr As String
        ' The eight mail-type fields of printLabelDetailsOld are handed to SetMailTypeLabelsOLD
        ' together with the job's mail type and size.
        SetMailTypeLabelsOLD(sortDetails.mailType, sortDetails.mailSize, printLabelDetailsOld.MailTypeEnglish1, printLabelDetailsOld.MailTypeFrench1, printLabelDetailsOld.MailTypeEnglish2, printLabelDetailsOld.MailTypeFrench2,
            printLabelDetailsOld.MailTypeEnglish3, printLabelDetailsOld.MailTypeFrench3, printLabelDetailsOld.MailTypeEnglish4, printLabelDetailsOld.MailTypeFrench4)
        ' For Quebec deposits, each English/French pair is swapped so the French text lands in the
        ' positions the design gives to the English text.
        If sortDetails.ProvinceOfDeposit = "QC" Then
            tempStr = printLabelDetailsOld.MailTypeEnglish1
            printLabelDetailsOld.MailTypeEnglish1 = printLabelDetailsOld.MailTypeFrench1
            printLabelDetailsOld.MailTypeFrench1 = tempStr
            tempStr = printLabelDetailsOld.MailTypeEnglish2
            printLabelDetailsOld.MailTypeEnglish2 = printLabelDetailsOld.MailTypeFrench2
            printLabelDetailsOld.MailTypeFrench2 = tempStr
            tempStr = printLabelDetailsOld.MailTypeEnglish3
            printLabelDetailsOld.MailTypeEnglish3 = printLabelDetailsOld.MailTypeFrench3
            printLabelDetailsOld.MailTypeFrench3 = tempStr
            tempStr = printLabelDetailsOld.MailTypeEnglish4
            printLabelDetailsOld.MailTypeEnglish4 = printLabelDetailsOld.MailTypeFrench4
            printLabelDetailsOld.MailTypeFrench4 = tempStr
        End If
        ' Pages are the ceiling of containers over labels per page. For example, 12 containers at
        ' 8 per page give 12 Mod 8 = 4 > 0, so Floor(1.5) + 1 = 2 pages; 16 containers give
        ' exactly 2.
        Dim labelsOnPage As Short
        labelsOnPage = printContainerLabelDesignOld.labelDesign.labelsAcross * printContainerLabelDesignOld.labelDesign.labelsDown
        If printNumContainers Mod labelsOnPage > 0 Then
            printNumPages = Floor(printNumContainers / labelsOnPage) + 1
        Else
            printNumPages = CType(printNumContainers / labelsOnPage, Integer)
        End If

        If sortDetails.timeCommitted Then
            printLabelDetailsOld.timeCommitted = True
        Else
            printLabelDetailsOld.timeCommitted = False
        End If

        ' The right end is computed once here from the left margin plus the label width times
        ' labels across, and every page reuses it.
        printRightEnd = printContainerLabelDesignOld.labelDesign.pageLeftMarginMM + (printContainerLabelDesignOld.labelDesign.widthMM * printContainerLabelDesignOld.labelDesign.labelsAcross)
    End Sub
    Private Sub PrintContainerLabelsSimpleMachineablePage(ByRef pdfPrinter As PDFSharpW)
        Dim x As Double
        Dim y As Double
        ' Containers before this page are page index times labels per page. The counter is
        ' incremented before each label, so it holds the 1-based container number; with 4 per
        ' page, page index 2 starts at 8 and its first label is container 9.
        Dim containerCounter As Integer = printCurrentPage * printContainerLabelDesignOld.labelDesign.labelsAcross * printContainerLabelDesignOld.labelDesign.labelsDown
        pdfPrinter.SetFont(New Font("ARIALBD", 11, FontStyle.Bold))
        ' Prints "page / total" (for example "3 / 5") centred in the strip right of the label
        ' grid, shrinking the font if the text does not fit.
        pdfPrinter.PrintCenteredTextReduceFontIfNeeded(CStr(printCurrentPage + 1) & " / " & CStr(printNumPages), printRightEnd, printRightEnd + (30), 8, -1)

        D.FileLog(C.LOG_FILE_CA_LABEL, "modContainerlabels InputFileName=" + sortDetails.InputFileName)

        pdfPrinter.SetFont(New Font("ARIAL", 7, FontStyle.Regular))
        ' Job name and input file name are printed rotated at the design's first position. The
        ' second pair is printed only when the second job-name X is non-negative, so a negative X
        ' in the design switches it off.
        pdfPrinter.PrintRotatedText(sortDetails.JOBNAME, printContainerLabelDesignOld.labelDesign.pageJobNameLocation1MM.X, printContainerLabelDesignOld.labelDesign.pageJobNameLocation1MM.Y, printContainerLabelDesignOld.labelDesign.pageJobNameRotation1Angle)
        pdfPrinter.PrintRotatedText(sortDetails.InputFileName, printContainerLabelDesignOld.labelDesign.pageInputFileNameLocation1MM.X, printContainerLabelDesignOld.labelDesign.pageInputFileNameLocation1MM.Y, printContainerLabelDesignOld.labelDesign.pageInputFileNameRotation1Angle)
        If printContainerLabelDesignOld.labelDesign.pageJobNameLocation2MM.X >= 0 Then
            pdfPrinter.PrintRotatedText(sortDetails.JOBNAME, printContainerLabelDesignOld.labelDesign.pageJobNameLocation2MM.X, printContainerLabelDesignOld.labelDesign.pageJobNameLocation2MM.Y, printContainerLabelDesignOld.labelDesign.pageJobNameRotation2Angle)
            pdfPrinter.PrintRotatedText(sortDetails.InputFileName, printContainerLabelDesignOld.labelDesign.pageInputFileNameLocation2MM.X, printContainerLabelDesignOld.labelDesign.pageInputFileNameLocation2MM.Y, printContainerLabelDesignOld.labelDesign.pageInputFileNameRotation2Angle)
        End If
        ' These values are identical on every label, so they are set once per page rather than per
        ' label.
        printLabelDetailsOld.ld.jobName = sortDetails.JOBNAME
        printLabelDetailsOld.ld.customerNumber = sortDetails.CPCCustomerNumber
        printLabelDetailsOld.ld.CustomText = sortDetails.CustomText
        Dim lastPageLabel As Boolean = False
        For labelY = 0 To printContainerLabelDesignOld.labelDesign.labelsDown - 1
            ' Each row sits one label height below the previous one, and x always stays at the
            ' left margin, so this path places one label per row.
            y = printContainerLabelDesignOld.labelDesign.pageTopMarginMM + (printContainerLabelDesignOld.labelDesign.heightMM * labelY)
            x = printContainerLabelDesignOld.labelDesign.pageLeftMarginMM
            containerCounter += 1
            ' Rows past the last container are left blank. This is how the final page, or the
            ' fill-page padding beyond the real count, ends early.
            If printNumContainers >= containerCounter Then
                If lastPageLabel Then
                    Exit For
                End If
                SetMailTypeLabels(sortDetails, printLabelDetailsOld.ld, sortDetails.ProvinceOfDeposit)
                printLabelDetailsOld.ld.line1 = sortDetails.CityOfDeposit + " " + sortDetails.ProvinceOfDeposit
                printLabelDetailsOld.ld.line2 = sortDetails.PCOfDeposit
                printLabelDetailsOld.ld.leftMargin = 0.25
                printLabelDetailsOld.ld.topMargin = 0.1
                PrintLabelSimpleMachineable(pdfPrinter, x, y, printLabelDetailsOld, printContainerLabelDesignOld)
            End If
        Next
        ' This guard avoids dividing by zero when there is only one page, so single-page jobs
        ' report no progress here. Example: 5 pages and page index 1 give 1 / 4 * 100 = 25.
        If printNumPages - 1 > 0 Then 'Prevent divisible by zero
            ' Progress is reported after the page is drawn, so the last page index reports 100.
            mainReport.SetCurrentStatus("Creating Container Labels", CType((printCurrentPage / (printNumPages - 1)) * 100, Short))
        End If
    End Sub

    ''' <summary>
    ''' printNumContainers must be set before Setup, because Setup derives the page count from it.
    ''' Any failure during setup or drawing is returned as "FAILED TO PRINT : " followed by the
    ''' exception text, rather than being thrown.
    ''' </summary>
    Public Function PrintContainerLabels(ByRef pdfPrinter As PDFSharpW, ByRef dt As DataTable, ByRef leftMargin As Double, ByRef topMargin As Double, ByRef rightMargin As Double, ByRef bottomMargin As Double) As String

        Try
            printNumContainers = dt.Rows.Count
            PrintContainerLabelsSetup(leftMargin, topMargin, rightMargin, bottomMargin)
            pdfPrinter.AddPage(printContainerLabelDesign.labelDesign.pageSize, printContainerLabelDesign.labelDesign.Orientation)
            For printCurrentPage = 0 To printNumPages - 1
                PrintContainerLabelsPage(pdfPrinter, dt)
                If printCurrentPage < (printNumPages - 1) Then
                    pdfPrinter.AddPage()
                End If
            Next

        Catch ex As Exception
            Return ("FAILED TO PRINT : " & ex.Message)
        Finally
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' A fresh design object is created on every call. Legal size takes priority over landscape;
    ''' landscape letter uses the 3-up design, and portrait letter uses the standard one.
    ''' </summary>
    Private Sub PrintContainerLabelsSetup(ByRef leftMargin As Double, ByRef topMargin As Double, ByRef rightMargin As Double, ByRef bottomMargin As Double)
        printContainerLabelDesign = New modLabelDesign.ContainerLabelDesign
        If sortDetails.ContainerLabelsLegal Then
            SetContainerLabelDesignLegal2D(printContainerLabelDesign)
        Else
            If sortDetails.ContainerLabelsLandscape Then
                SetContainerLabelDesignLetter2D3up(printContainerLabelDesign)
            Else
                SetContainerLabelDesignLetter2D(printContainerLabelDesign)
            End If
        End If

        printContainerLabelDesign.labelDesign.pageTopMarginMM = printContainerLabelDesign.labelDesign.pageTopMarginMM + sortDetails.containerTopMarginOffset + topMargin
        printContainerLabelDesign.labelDesign.pageLeftMarginMM = printContainerLabelDesign.labelDesign.pageLeftMarginMM + sortDetails.containerLeftMarginOffset + leftMargin

        ' Mail type labels are initialised here with no province. Each label calls
        ' SetMailTypeLabels again with its own row's province.
        SetMailTypeLabels(sortDetails, printLabelDetails, "")
        Dim labelsOnPage As Short
        labelsOnPage = printContainerLabelDesign.labelDesign.labelsAcross * printContainerLabelDesign.labelDesign.labelsDown
        ' Same ceiling division as the machineable setup, this time over the 2D design's labels
        ' per page.
        If printNumContainers Mod labelsOnPage > 0 Then
            printNumPages = Floor(printNumContainers / labelsOnPage) + 1
        Else
            printNumPages = CType(printNumContainers / labelsOnPage, Integer)
        End If

        If sortDetails.timeCommitted Then
            printLabelDetails.timeCommitted = True
        Else
            printLabelDetails.timeCommitted = False
        End If
    End Sub

    ''' <summary>
    ''' Draws one page of 2D labels, reading rows from dt starting at an index that depends on
    ''' stackable mode. Each row's columns become the printLabelDetails fields before the label is
    ''' drawn.
    ''' </summary>
    Private Sub PrintContainerLabelsPage(ByRef pdfPrinter As PDFSharpW, ByRef dt As DataTable)
        Dim x As Double
        Dim y As Double
        Dim prov As String
        Dim pc As String
        Dim labelLastPage As Boolean = False
        Dim dtIndex As Integer

        ' This local hides the module field and is computed from the 2D design instead.
        Dim printRightEnd As Double
        printRightEnd = printContainerLabelDesign.labelDesign.pageLeftMarginMM + (printContainerLabelDesign.labelDesign.widthMM * printContainerLabelDesign.labelDesign.labelsAcross)
        Dim containerCounter As Integer = 0
        ' In stackable mode, rows are dealt across pages: the slot s (row-major) on page p takes
        ' row s * printNumPages + p, so the same slot on successive pages holds consecutive rows.
        ' For example, with 3 pages, page 0 takes rows 0, 3, 6 and page 1 takes rows 1, 4, 7.
        ' Otherwise rows are taken in order, a page at a time.
        If sortDetails.ContainerLabelsStackable Then
            dtIndex = printCurrentPage
        Else
            dtIndex = printCurrentPage * printContainerLabelDesign.labelsOnPage
        End If
        pdfPrinter.SetFont("ARIALBD", 11, True)
        pdfPrinter.PrintCenteredTextReduceFontIfNeeded(CStr(printCurrentPage + 1) & " / " & CStr(printNumPages), printRightEnd, printRightEnd + (30), 8)

        D.FileLog(C.LOG_FILE_CA_LABEL, "modContainerlables2 InputFileName=" + sortDetails.InputFileName)

        pdfPrinter.SetFont("ARIAL", 7, False)
        pdfPrinter.PrintRotatedText(sortDetails.JOBNAME, printContainerLabelDesign.labelDesign.pageJobNameLocation1MM.X, printContainerLabelDesign.labelDesign.pageJobNameLocation1MM.Y, printContainerLabelDesign.labelDesign.pageJobNameRotation1Angle)
        pdfPrinter.PrintRotatedText(sortDetails.InputFileName, printContainerLabelDesign.labelDesign.pageInputFileNameLocation1MM.X, printContainerLabelDesign.labelDesign.pageInputFileNameLocation1MM.Y, printContainerLabelDesign.labelDesign.pageInputFileNameRotation1Angle)
        If printContainerLabelDesign.labelDesign.pageJobNameLocation2MM.X >= 0 Then
            pdfPrinter.PrintRotatedText(sortDetails.JOBNAME, printContainerLabelDesign.labelDesign.pageJobNameLocation2MM.X, printContainerLabelDesign.labelDesign.pageJobNameLocation2MM.Y, printContainerLabelDesign.labelDesign.pageJobNameRotation2Angle)
            pdfPrinter.PrintRotatedText(sortDetails.InputFileName, printContainerLabelDesign.labelDesign.pageInputFileNameLocation2MM.X, printContainerLabelDesign.labelDesign.pageInputFileNameLocation2MM.Y, printContainerLabelDesign.labelDesign.pageInputFileNameRotation2Angle)
        End If
        printLabelDetails.jobName = sortDetails.JOBNAME
        printLabelDetails.customerNumber = sortDetails.CPCCustomerNumber
        printLabelDetails.CustomText = sortDetails.CustomText
        labelLastPage = False
        ' Labels are laid out row by row, with y stepping by label height and x stepping by label
        ' width.
        For labelY = 0 To printContainerLabelDesign.labelDesign.labelsDown - 1
            y = printContainerLabelDesign.labelDesign.pageTopMarginMM + (printContainerLabelDesign.labelDesign.heightMM * labelY)
            For labelX = 0 To printContainerLabelDesign.labelDesign.labelsAcross - 1
                x = printContainerLabelDesign.labelDesign.pageLeftMarginMM + (printContainerLabelDesign.labelDesign.widthMM * labelX)
                containerCounter += 1
                ' Exit For only leaves the inner column loop. The outer loop continues, but every
                ' later row hits this same check immediately, so nothing more is drawn on the
                ' page.
                If dtIndex >= dt.Rows.Count Then
                    Exit For
                End If
                ' Set once the stackable arithmetic runs past the last row, and stops the
                ' remaining slots in the same way as the check above.
                If labelLastPage Then
                    Exit For
                End If
                ' FieldType becomes the sort level, which PrintLabel2D checks for "RR" and "RDF"
                ' to choose its line layout.
                printLabelDetails.SortLevel = dt.Rows(dtIndex).Item("FieldType").ToString
                prov = dt.Rows(dtIndex).Item("PROV").ToString
                ' Quebec rows put the French service option first; all other rows put the English
                ' one first.
                If prov = "QC" Then
                    printLabelDetails.MailType1 = dt.Rows(dtIndex).Item("ServiceOptionFR").ToString
                    printLabelDetails.MailType2 = dt.Rows(dtIndex).Item("ServiceOptionEN").ToString
                Else
                    printLabelDetails.MailType1 = dt.Rows(dtIndex).Item("ServiceOptionEN").ToString
                    printLabelDetails.MailType2 = dt.Rows(dtIndex).Item("ServiceOptionFR").ToString
                End If
                ' The design's static text is rebuilt for each label from the row's province
                ' before the label is drawn.
                SetContainerLabelStaticText(printContainerLabelDesign, prov)
                SetMailTypeLabels(sortDetails, printLabelDetails, prov)
                printLabelDetails.line1 = ""
                pc = dt.Rows(dtIndex).Item("PC").ToString
                If pc = "O0O0O0" Then
                    printLabelDetails.FSA = ""
                    printLabelDetails.LDU = ""
                    If sortDetails.mailType = 11 Or sortDetails.mailType = 13 Or sortDetails.mailType = 12 Then
                        printLabelDetails.line2 = dt.Rows(dtIndex).Item("LINE2").ToString
                        printLabelDetails.line3 = ""
                    Else
                        If prov = "QC" Then
                            printLabelDetails.line2 = "RÉSIDU " + dt.Rows(dtIndex).Item("LINE2").ToString
                            printLabelDetails.line3 = "RESIDUE"
                        Else
                            printLabelDetails.line2 = "RESIDUE " + dt.Rows(dtIndex).Item("LINE2").ToString
                            printLabelDetails.line3 = "RÉSIDU"
                        End If
                    End If
                Else
                    ' A normal code is split into its first three characters and the rest. For
                    ' example, "A1B2C3" becomes "A1B" and "2C3".
                    printLabelDetails.FSA = Left(dt.Rows(dtIndex).Item("PC").ToString, 3)
                    printLabelDetails.LDU = Mid(dt.Rows(dtIndex).Item("PC").ToString, 4)
                    printLabelDetails.line2 = dt.Rows(dtIndex).Item("LINE2").ToString
                    printLabelDetails.line3 = dt.Rows(dtIndex).Item("LINE3").ToString
                End If
                printLabelDetails.totalBundles = dt.Rows(dtIndex).Item("TotalBundle").ToString
                printLabelDetails.totalPieces = dt.Rows(dtIndex).Item("TotalPieces").ToString
                printLabelDetails.bundles = "Bun:" + dt.Rows(dtIndex).Item("TotalBundle").ToString
                printLabelDetails.pieces = "Pcs:" + dt.Rows(dtIndex).Item("TotalPieces").ToString
                printLabelDetails.Pallet = ""
                ' The pallet line is shown only when MONOPAL is not the text "0", so an empty
                ' MONOPAL still produces "Pallet:" with nothing after it.
                If dt.Rows(dtIndex).Item("MONOPAL").ToString.Equals("0") = False Then
                    printLabelDetails.Pallet = "Pallet:" + dt.Rows(dtIndex).Item("MONOPAL").ToString
                End If
                printLabelDetails.Tray = "C# " + dt.Rows(dtIndex).Item("CONTAIN").ToString
                ' Both human-readable helpers return an empty string unless the value has exactly
                ' the expected length: 29 for the barcode and 64 for the 2D code.
                printLabelDetails.barcodeText = GenerateHumanReadableBarCode(dt.Rows(dtIndex).Item("BARCODE").ToString())
                printLabelDetails.barcode2D = dt.Rows(dtIndex).Item("BARCODE2D").ToString
                printLabelDetails.barcode2DText = GenerateHumanReadable2DBarCode(printLabelDetails.barcode2D)

                printLabelDetails.SpecificDepotPC = dt.Rows(dtIndex).Item("DEPOTPC").ToString
                ' For mail types 11, 12 and 13, the range box shows the MACH./MEC. pair ordered by
                ' the province's language. Otherwise it shows the row's first and last postal
                ' codes, with a space inserted after the third character of any 6-character value
                ' ("A1B2C3" becomes "A1B 2C3").
                If sortDetails.mailType = 11 Or sortDetails.mailType = 13 Or sortDetails.mailType = 12 Then
                    If prov = "QC" Then
                        printLabelDetails.rangeFirstPC = "MEC."
                        printLabelDetails.rangeLastPC = "MACH."
                    Else
                        printLabelDetails.rangeFirstPC = "MACH."
                        printLabelDetails.rangeLastPC = "MEC."
                    End If
                Else
                    printLabelDetails.rangeFirstPC = dt.Rows(dtIndex).Item("FirstPC").ToString
                    printLabelDetails.rangeLastPC = dt.Rows(dtIndex).Item("LastPC").ToString
                    If printLabelDetails.rangeFirstPC.Length = 6 Then
                        printLabelDetails.rangeFirstPC = Left(printLabelDetails.rangeFirstPC, 3) + " " + Mid(printLabelDetails.rangeFirstPC, 4)
                    End If
                    If printLabelDetails.rangeLastPC.Length = 6 Then
                        printLabelDetails.rangeLastPC = Left(printLabelDetails.rangeLastPC, 3) + " " + Mid(printLabelDetails.rangeLastPC, 4)
                    End If
                End If

                ' The banner text is chosen as follows: a depot postal code gives LOCM/MLOCR, and
                ' otherwise character 52 of the 2D code equal to "1" gives the sequenced-depot
                ' wording. Mid returns an empty string for a shorter code, so no banner is set
                ' then. PrintLabel2D draws the banner only when SequencedDelivery1 is not blank.
                If String.IsNullOrWhiteSpace(printLabelDetails.SpecificDepotPC) = False Then
                    If prov = "QC" Then
                        printLabelDetails.SequencedDelivery1 = "LOCM"
                        printLabelDetails.SequencedDelivery2 = "MLOCR"
                    Else
                        printLabelDetails.SequencedDelivery1 = "MLOCR"
                        printLabelDetails.SequencedDelivery2 = "LOCM"
                    End If
                Else
                    If Mid(printLabelDetails.barcode2D, 52, 1) = "1" Then
                        If prov = "QC" Then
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
                End If
                printLabelDetails.leftMargin = 0.25
                printLabelDetails.topMargin = 0.1
                PrintLabel2D(pdfPrinter, x, y, printLabelDetails, printContainerLabelDesign)

                ' In stackable mode, the next row is (slot + 1) * printNumPages + page. For
                ' example, with 3 pages on page 1 after slot 0, the next row is 1 * 3 + 1 = 4.
                ' When that reaches the container count, the index is pushed past the end and the
                ' page is flagged as finished.
                If sortDetails.ContainerLabelsStackable Then
                    If printNumContainers > ((labelY * printContainerLabelDesign.labelDesign.labelsAcross + labelX + 1) * printNumPages) + printCurrentPage Then
                        dtIndex = ((labelY * printContainerLabelDesign.labelDesign.labelsAcross + labelX + 1) * printNumPages) + printCurrentPage
                    Else
                        dtIndex = dt.Rows.Count
                        labelLastPage = True
                    End If
                Else
                    dtIndex += 1
                End If
            Next
        Next
        If printNumPages - 1 > 0 Then 'Prevent divisible by zero
            mainReport.SetCurrentStatus("Creating Container Labels", CType((printCurrentPage / (printNumPages - 1)) * 100, Short))
        End If
    End Sub
    Public Sub PrintLabel2DProcessingStreamBox(ByRef pdfPrinter As PDFSharpW, ByRef x As Double, ByRef y As Double, ByRef inLabelDetails As LabelDetails, ByRef inContainerLabelDesign As ContainerLabelDesign)
        With inContainerLabelDesign
            If inLabelDetails.processStream1 = "STD" Then
                pdfPrinter.SetfontExtended("ARIALBD", 24, True, False, False, False, ColorTranslator.FromOle(inLabelDetails.processStreamFontColor))
                pdfPrinter.PrintText(inLabelDetails.processStream1, x + .processStreamBox.x, y + .processStreamBox.y + 3)

            Else
                pdfPrinter.SetfontExtended("ARIALBD", 20, True, False, False, False, ColorTranslator.FromOle(inLabelDetails.processStreamFontColor))
                pdfPrinter.PrintText(inLabelDetails.processStream1, x + .processStreamBox.x, y + .processStreamBox.y)
                pdfPrinter.PrintText(inLabelDetails.processStream2, x + .processStreamBox.x, y + .processStreamBox.y + 7)

            End If
            If inLabelDetails.processStreamMachineable Then
                pdfPrinter.SetfontExtended("ARIALBD", 50, True, False, False, False, ColorTranslator.FromOle(inLabelDetails.processStreamFontColor))
                pdfPrinter.PrintText("M", x + .MachineableFlagXMM, y + .MachineableFlagYMM)

            End If
        End With
    End Sub


    ''' <summary>
    ''' Draws one complete 2D label whose top-left corner is at x, y in millimetres. Every design
    ''' coordinate is an offset from that corner.
    ''' </summary>
    Public Sub PrintLabel2D(ByRef pdfPrinter As PDFSharpW, ByRef x As Double, ByRef y As Double, ByRef inLabelDetails As LabelDetails, ByRef inContainerLabelDesign As ContainerLabelDesign)
        With inContainerLabelDesign
            pdfPrinter.AddImage(inLabelDetails.logoPictureBMP.ImageStream, x + .logoXMM, y + .logoYMM, .logoXLengthMM, .logoYLengthMM)
            ' The depot banner is a black filled bar with white text: the first text is
            ' left-aligned, the second right-aligned, and the depot postal code, when present,
            ' centred between them.
            If String.IsNullOrWhiteSpace(inLabelDetails.SequencedDelivery1) = False Then
                pdfPrinter.LineBoxFill(x + .depoBannerXMM, y + .depoBannerYMM, .depoBannerXLengthMM, .depoBannerYLengthMM, Drawing.Color.Black)
                pdfPrinter.SetfontExtended("ARIALBD", 12, True, False, False, False, Drawing.Color.White)
                pdfPrinter.PrintTextH(inLabelDetails.SequencedDelivery1, x + .depoBannerXMM, y + .depoBannerYMM, STATIC_FONT_SIZE_ARIAL_BOLD12)
                pdfPrinter.PrintRightTextH(inLabelDetails.SequencedDelivery2, x + .depoBannerXMM + .depoBannerXLengthMM, y + .depoBannerYMM, STATIC_FONT_SIZE_ARIAL_BOLD12)
                If inLabelDetails.SpecificDepotPC.Length > 0 Then
                    pdfPrinter.PrintCenteredTextReduceFontIfNeededH(inLabelDetails.SpecificDepotPC, x + .depoBannerXMM, x + .depoBannerXMM + .depoBannerXLengthMM, y + .depoBannerYMM, STATIC_FONT_SIZE_ARIAL_BOLD12)
                End If
            End If
            pdfPrinter.SetfontExtended("ARIAL", 9, False, False, False, False, Drawing.Color.Black)
            pdfPrinter.PrintTextH(inLabelDetails.customerNumber, x + .CPCCustomerNumberXMM, y + .CPCCustomerNumberYMM, STATIC_FONT_SIZE_ARIAL9)
            ' The job name is right-aligned and trimmed to fit between the design's job-name X and
            ' 90 mm from the label's left edge.
            pdfPrinter.PrintRightTextTrimIfNeededH(inLabelDetails.jobName, x + .JobNameXMM, x + 90, y + .JobNameYMM, STATIC_FONT_SIZE_ARIAL9)

            If inLabelDetails.SortLevel = "RR" Or inLabelDetails.SortLevel = "RDF" Then
                pdfPrinter.SetFont("ARIALBD", 16, True)
                pdfPrinter.PrintTextH(inLabelDetails.line2, x + .Line2XMM, y + .Line2RRYMM, STATIC_FONT_SIZE_ARIAL_BOLD16)
                pdfPrinter.SetFont("ARIALBD", 28, True)
                pdfPrinter.PrintLeftTextReduceFontIfNeeded(inLabelDetails.line3, x + .Line3XMM, x + .barcode2DXMM, y + .line3RRYMM)

            Else
                pdfPrinter.SetFont("ARIALBD", 24, True)
                pdfPrinter.PrintLeftTextReduceFontIfNeeded(inLabelDetails.line2, x + .Line2XMM, x + .barcode2DXMM, y + .Line2YMM)
                pdfPrinter.PrintLeftTextReduceFontIfNeeded(inLabelDetails.line3, x + .Line3XMM, x + .barcode2DXMM, y + .Line3YMM)
            End If
            pdfPrinter.SetFont("ARIALBD", 28, True)
            pdfPrinter.PrintRightTextH(inLabelDetails.FSA, x + .PostalCodeFSARightXMM, y + .PostalCodeFSAYMM, STATIC_FONT_SIZE_ARIAL_BOLD28)
            pdfPrinter.PrintRightTextH(inLabelDetails.LDU, x + .PostalCodeLDURightXMM, y + .PostalCodeLDUYMM, STATIC_FONT_SIZE_ARIAL_BOLD28)

            pdfPrinter.SetFont("ARIAL", 11, False)
            Dim barcode2DFontSize As Double
            Dim tempX As Double
            ' When either mail type ends in " SH", both lines are split into everything but the
            ' last three characters, printed regular, and those three characters, printed in 15 pt
            ' bold. The bold part starts 4 mm plus 1 mm past the measured width of the regular
            ' part and sits 1 mm higher.
            If Right(inLabelDetails.MailType1, 3) = " SH" Or Right(inLabelDetails.MailType2, 3) = " SH" Then
                barcode2DFontSize = 1
                tempX = x + .MailType1XMM
                pdfPrinter.PrintTextH(Left(inLabelDetails.MailType1, inLabelDetails.MailType1.Length - 3), tempX, y + .MailType1YMM, 4.533199)
                tempX = pdfPrinter.TEXTWIDTH(Left(inLabelDetails.MailType1, inLabelDetails.MailType1.Length - 3)) + tempX + 4
                pdfPrinter.SetFont("ARIALBD", 15, True)
                pdfPrinter.PrintTextH(Right(inLabelDetails.MailType1, 3), tempX + barcode2DFontSize, y + .MailType1YMM - 1, STATIC_FONT_SIZE_ARIAL_BOLD15)

                ' The font is reset to regular 11 pt before measuring the second line, so
                ' TEXTWIDTH measures the same font the text is printed in.
                pdfPrinter.SetFont("ARIAL", 11, False)
                tempX = x + .MailType2XMM
                pdfPrinter.PrintTextH(Left(inLabelDetails.MailType2, inLabelDetails.MailType2.Length - 3), tempX, y + .MailType2YMM, 4.533199)
                tempX = pdfPrinter.TEXTWIDTH(Left(inLabelDetails.MailType2, inLabelDetails.MailType2.Length - 3)) + tempX + 4
                pdfPrinter.SetFont("ARIALBD", 15, True)
                pdfPrinter.PrintTextH(Right(inLabelDetails.MailType2, 3), tempX + barcode2DFontSize, y + .MailType2YMM - 1, STATIC_FONT_SIZE_ARIAL_BOLD15)
            Else
                pdfPrinter.PrintTextH(inLabelDetails.MailType1, x + .MailType1XMM, y + .MailType1YMM, 4.533199)
                pdfPrinter.PrintTextH(inLabelDetails.MailType2, x + .MailType2XMM, y + .MailType2YMM, 4.533199)
            End If
            pdfPrinter.SetFont("ARIAL", 9, False)
            pdfPrinter.PrintTextH(inLabelDetails.barcodeText, x + .barcodeTextXMM, y + .barcodeTextYMM, STATIC_FONT_SIZE_ARIAL9)
            pdfPrinter.SetFont("ARIAL", 5, False)
            pdfPrinter.PrintTextH(inLabelDetails.barcode2DText, x + .barcode2DTextXMM, y + .barcode2DTextYMM, STATIC_FONT_SIZE_ARIAL5)
            draw2DDataMatrix(pdfPrinter, "X12", inLabelDetails.barcode2D, 1, x + .barcode2DXMM, y + .barcode2DYMM, 26)
            pdfPrinter.SetFont("ARIALBD", 10, True)
            pdfPrinter.PrintTextH(inLabelDetails.rangeFirstPC, x + .RangeFirstPCXMM, y + .RangeFirstPCYMM, 3.986393)
            pdfPrinter.PrintTextH(inLabelDetails.rangeLastPC, x + .RangeLastPCXMM, y + .RangeLastPCYMM, 3.986393)
            pdfPrinter.SetFont("ARIAL", 11, False)
            pdfPrinter.PrintTextH(inLabelDetails.Tray, x + .TrayInfoXMM, y + .TrayInfoYMM, STATIC_FONT_SIZE_ARIAL11)
            pdfPrinter.PrintTextH(inLabelDetails.Pallet, x + .PalletInfoXMM, y + .PalletInfoYMM, STATIC_FONT_SIZE_ARIAL11)
            pdfPrinter.SetFont("ARIALBD", 8, True)
            pdfPrinter.PrintRightTextH(inLabelDetails.totalBundles, x + .BundleInfoXMM, y + .BundleInfoYMM, STATIC_FONT_SIZE_ARIAL_BOLD8)
            pdfPrinter.PrintRightTextH(inLabelDetails.totalPieces, x + .PieceInfoXMM, y + .PieceInfoYMM, STATIC_FONT_SIZE_ARIAL_BOLD8)
            pdfPrinter.SetFont("ARIAL", 7, True)
            pdfPrinter.PrintTextH(inLabelDetails.CustomText, x + .ExtraInfoXMM, y + .ExtraInfoYMM, STATIC_FONT_SIZE_ARIAL7)

            ' Time-committed labels get an outlined box with three design texts. The first is
            ' printed level; the other two are rotated 90 degrees.
            If inLabelDetails.timeCommitted Then
                pdfPrinter.LineBox(x + .timeCommittedBox.x, y + .timeCommittedBox.y, .timeCommittedBox.xLen, .timeCommittedBox.yLen, Drawing.Color.Black)
                pdfPrinter.SetFont(.timeCommittedText(0).FontName, .timeCommittedText(0).FontSize, .timeCommittedText(0).FontBold, .timeCommittedText(0).FontItalic)
                pdfPrinter.PrintTextH(.timeCommittedText(0).val_Renamed, x + .timeCommittedText(0).x, y + .timeCommittedText(0).y, 18)
                pdfPrinter.SetFont(.timeCommittedText(1).FontName, .timeCommittedText(1).FontSize, .timeCommittedText(1).FontBold, .timeCommittedText(1).FontItalic)
                pdfPrinter.PrintRotatedTextH(.timeCommittedText(1).val_Renamed, x + .timeCommittedText(1).x, y + .timeCommittedText(1).y, 1.993196, 90)
                pdfPrinter.PrintRotatedTextH(.timeCommittedText(2).val_Renamed, x + .timeCommittedText(2).x, y + .timeCommittedText(2).y, 1.993196, 90)
            End If

            ' Static text comes from the design array that SetContainerLabelStaticText refreshed
            ' for this label, each entry carrying its own font and justification.
            For i = 0 To UBound(.staticText)
                pdfPrinter.SetFont(.staticText(i).FontName, .staticText(i).FontSize, .staticText(i).FontBold, .staticText(i).FontItalic)
                If .staticText(i).rightJustification Then
                    pdfPrinter.PrintRightText(.staticText(i).val_Renamed, x + .staticText(i).x, y + .staticText(i).y)
                Else
                    pdfPrinter.PrintText(.staticText(i).val_Renamed, x + .staticText(i).x, y + .staticText(i).y)
                End If
            Next
            For i = 0 To UBound(.lines)
                pdfPrinter.LineBoxPenWidth(x + .lines(i).x, y + .lines(i).y, .lines(i).xLen, .lines(i).yLen, 3, Drawing.Color.Black, Drawing.Color.Transparent)
            Next

            ' A white process-stream font gets a solid black box behind it; any other colour gets
            ' a black outline with a white fill. The box is drawn before
            ' PrintLabel2DProcessingStreamBox, so the text lands on top of it.
            If ColorTranslator.ToOle(Color.White) = inLabelDetails.processStreamFontColor Then
                pdfPrinter.LineBoxFill(x + .processStreamBox.x, y + .processStreamBox.y, .processStreamBox.xLen, .processStreamBox.yLen, Drawing.Color.Black)
            Else
                pdfPrinter.LineBoxPenWidth(x + .processStreamBox.x, y + .processStreamBox.y, .processStreamBox.xLen, .processStreamBox.yLen, 2.5, Drawing.Color.Black, Drawing.Color.White)
            End If

            PrintLabel2DProcessingStreamBox(pdfPrinter, x, y, inLabelDetails, inContainerLabelDesign)

            pdfPrinter.SetfontExtended("ARIALBD", 20, False, False, False, False, Drawing.Color.Black)
            For i = 0 To .boxes.Length - 1
                pdfPrinter.LineBox(x + .boxes(i).x, y + .boxes(i).y, .boxes(i).xLen, .boxes(i).yLen, Drawing.Color.Black)
            Next

            pdfPrinter.SetFont("ARIAL", 9, False)
            ' Corner marks made of two 3 mm strokes are drawn at each of the label's four corners
            ' to show its edges.
            pdfPrinter.LineBox(x, y, 3, 0, Drawing.Color.Black)
            pdfPrinter.LineBox(x, y, 0, 3, Drawing.Color.Black)
            pdfPrinter.LineBox(x + .labelDesign.widthMM - 3, y, 3, 0, Drawing.Color.Black)
            pdfPrinter.LineBox(x + .labelDesign.widthMM, y, 0, 3, Drawing.Color.Black)
            pdfPrinter.LineBox(x, y + .labelDesign.heightMM, 3, 0, Drawing.Color.Black)
            pdfPrinter.LineBox(x, y + .labelDesign.heightMM - 3, 0, 3, Drawing.Color.Black)
            pdfPrinter.LineBox(x + .labelDesign.widthMM - 3, y + .labelDesign.heightMM, 3, 0, Drawing.Color.Black)
            pdfPrinter.LineBox(x + .labelDesign.widthMM, y + .labelDesign.heightMM - 3, 0, 3, Drawing.Color.Black)

        End With
    End Sub
    ''' <summary>
    ''' Builds a weighted checksum over the encoded string. The sum starts at 104, and the first
    ''' character is skipped. Each later character at position i adds its value times i - 1: codes
    ''' of 195 and up count as code - 100, code 194 adds nothing, and other codes count as code -
    ''' 32. The result is the total Mod 103. For example, "XAB" gives 104 + 33 * 1 + 34 * 2 = 205,
    ''' and 205 Mod 103 = 102.
    ''' </summary>
    Private Function CalculateCheckChar(ByRef toEncode As String) As Int16
        Dim i As Integer
        Dim j As Integer
        Dim checksum As Integer = 0
        checksum = 104
        For i = 1 To toEncode.Length
            If i = 1 Then
            Else
                j = i - 1
                If Asc(Mid(toEncode, i, 1)) >= 195 Then
                    checksum += (Asc(Mid(toEncode, i, 1)) - 100) * j
                Else
                    If Asc(Mid(toEncode, i, 1)) <> 194 Then
                        checksum += (Asc(Mid(toEncode, i, 1)) - 32) * j
                    End If
                End If
            End If
        Next
        Return CInt(checksum Mod 103)
    End Function

    ''''' <summary>
    ''''' Generates the barcode using the input character string.
    ''''' </summary>
    ''''' <returns>The barcode.</returns>
    Public Function GenerateBarCode(ByRef toEncode As String) As String
        ' Keeps the first four characters, then packs each two-digit pair from position 5 into one
        ' character. Values of 95 and up map to value + 100, 0 maps to character 194, and others
        ' map to value + 32; for example, "12" becomes character 44. The result is framed by
        ' character 204 with 199 after the first four characters, then the check value is mapped
        ' the same way and followed by character 206. CalculateCheckChar reverses these same
        ' mappings, which is why 194 adds zero there.
        Dim tempBarCode As String
        Dim checkChar As Int16
        Dim i As Integer
        Dim tempStr2 As String
        Dim tempStr As String

        tempStr2 = ""
        For i = 5 To toEncode.Length Step 2
            tempStr = Mid(toEncode, i, 2)
            If Val(tempStr) >= 95 Then
                tempStr2 = tempStr2 + Chr(CInt(Val(tempStr) + 100))
            Else
                If Val(tempStr) = 0 Then
                    tempStr2 = tempStr2 + Chr(&HC2)
                Else
                    tempStr2 = tempStr2 + Chr(CInt(Val(tempStr) + 32))
                End If
            End If
        Next
        tempBarCode = Chr(204) + Left(toEncode, 4) + Chr(199) + tempStr2
        checkChar = CalculateCheckChar(tempBarCode)
        If checkChar >= 95 Then
            Return tempBarCode + Chr(checkChar + 100) + Chr(206)
        Else
            If checkChar = 0 Then
                Return tempBarCode + Chr(&HC2) + Chr(206)
            Else
                Return tempBarCode + Chr(checkChar + 32) + Chr(206)
            End If
        End If
    End Function
    Public Function GenerateHumanReadableBarCode(ByRef inVal As String) As String
        'Full serial number is 29 characters long.
        If inVal.Length <> 29 Then
            Return ""
        End If
        ' Splits the 29 characters into groups of 1, 1, 6, 3, 4, 4, 1, 4, 1 and 4, separated by
        ' spaces.
        Return Left(inVal, 1) + " " + Mid(inVal, 2, 1) + " " + Mid(inVal, 3, 6) + " " + Mid(inVal, 9, 3) + " " + Mid(inVal, 12, 4) + " " + Mid(inVal, 16, 4) + " " + Mid(inVal, 20, 1) + " " +
               Mid(inVal, 21, 4) + " " + Mid(inVal, 25, 1) + " " + Mid(inVal, 26, 4)
    End Function
    Public Function GenerateHumanReadable2DBarCode(ByRef inVal As String) As String
        'Total length is 64
        If inVal.Length <> 64 Then
            Return ""
        End If

        ' Splits the 64 characters into 20 dash-separated groups. Character 52 stands alone as its
        ' own group; it is the character PrintContainerLabelsPage checks for the sequenced-depot
        ' banner.
        Return Left(inVal, 3) + "-" + Mid(inVal, 4, 1) + "-" + Mid(inVal, 5, 1) + "-" + Mid(inVal, 6, 3) + "-" + Mid(inVal, 9, 8) + "-" + Mid(inVal, 17, 1) + "-" + Mid(inVal, 18, 4) + "-" +
               Mid(inVal, 22, 1) + "-" + Mid(inVal, 23, 1) + "-" + Mid(inVal, 24, 6) + "-" + Mid(inVal, 30, 7) + "-" + Mid(inVal, 37, 4) + "-" + Mid(inVal, 41, 1) + "-" +
               Mid(inVal, 42, 1) + "-" + Mid(inVal, 43, 1) + "-" + Mid(inVal, 44, 1) + "-" + Mid(inVal, 45, 1) + "-" + Mid(inVal, 46, 6) + "-" + Mid(inVal, 52, 1) + "-" + Mid(inVal, 53, 12)
    End Function
    Public Sub PrintLabelSimpleMachineable(ByRef pdfPrinter As PDFSharpW, ByRef x As Double, ByRef y As Double, ByRef inLabelDetails As LabelDetailsOld, ByRef inContainerLabelDesign As ContainerLabelDesignOld)

        pdfPrinter.AddImage(inLabelDetails.ld.logoPictureBMP.ImageStream, x + inContainerLabelDesign.logoXMM, y + inContainerLabelDesign.logoYMM, inContainerLabelDesign.logoXLengthMM, inContainerLabelDesign.logoYLengthMM)
        pdfPrinter.LineBox(x + inContainerLabelDesign.AddressBoxOffsetXMM, y + inContainerLabelDesign.AddressBoxOffsetYMM, inContainerLabelDesign.AddressBoxLengthMM, inContainerLabelDesign.AddressBoxHeightMM, Drawing.Color.Black)
        pdfPrinter.SetFont("ARIALBD", 5, True)
        pdfPrinter.PrintText("Destination Plant:             Établissement de destination:", x + 2 + inContainerLabelDesign.AddressBoxOffsetXMM, y + 1 + inContainerLabelDesign.AddressBoxOffsetYMM)

        pdfPrinter.SetFont("ARIALBD", 24, True)
        pdfPrinter.PrintLeftTextReduceFontIfNeeded(inLabelDetails.ld.line1, x + inContainerLabelDesign.AddressBoxOffsetXMM, x + inContainerLabelDesign.AddressBoxOffsetXMM + inContainerLabelDesign.AddressBoxLengthMM, y + inContainerLabelDesign.Line1YMM)
        pdfPrinter.SetFont("ARIALBD", 36, True)
        pdfPrinter.PrintText(Left(inLabelDetails.ld.line2, 3) + " " + Right(inLabelDetails.ld.line2, 3), x + inContainerLabelDesign.Line2XMM, y + inContainerLabelDesign.Line2YMM)

        pdfPrinter.SetFont("ARIALBD", 16, True)
        pdfPrinter.PrintText(inLabelDetails.MailTypeEnglish1, x + inContainerLabelDesign.MailTypeEnglish1XMM, y + inContainerLabelDesign.MailTypeEnglish1YMM)
        pdfPrinter.PrintText(inLabelDetails.MailTypeFrench1, x + inContainerLabelDesign.MailTypeFrench1XMM, y + inContainerLabelDesign.MailTypeFrench1YMM)
        pdfPrinter.PrintText(inLabelDetails.MailTypeEnglish2, x + inContainerLabelDesign.MailTypeEnglish2XMM, y + inContainerLabelDesign.MailTypeEnglish2YMM)
        pdfPrinter.PrintText(inLabelDetails.MailTypeFrench2, x + inContainerLabelDesign.MailTypeFrench2XMM, y + inContainerLabelDesign.MailTypeFrench2YMM)

        pdfPrinter.PrintText(inLabelDetails.MailTypeEnglish3, x + inContainerLabelDesign.MailTypeEnglish3XMM, y + inContainerLabelDesign.MailTypeEnglish3YMM)
        pdfPrinter.PrintText(inLabelDetails.MailTypeFrench3, x + inContainerLabelDesign.MailTypeFrench3XMM, y + inContainerLabelDesign.MailTypeFrench3YMM)
        pdfPrinter.PrintText(inLabelDetails.MailTypeEnglish4, x + inContainerLabelDesign.MailTypeEnglish4XMM, y + inContainerLabelDesign.MailTypeEnglish4YMM)
        pdfPrinter.PrintText(inLabelDetails.MailTypeFrench4, x + inContainerLabelDesign.MailTypeFrench4XMM, y + inContainerLabelDesign.MailTypeFrench4YMM)

        pdfPrinter.PrintText(inLabelDetails.ld.CustomText, x + inContainerLabelDesign.ExtraInfoXMM, y + inContainerLabelDesign.ExtraInfoYMM)
        ' Without time commitment, the 43 by 28 mm area is either filled black or just outlined,
        ' depending on FillBox. With time commitment, an image fills that area instead. A 55 by 28
        ' mm outline is then drawn around it in every case.
        If inLabelDetails.timeCommitted = False Then
            If inLabelDetails.FillBox Then
                pdfPrinter.LineBoxFill(x + inContainerLabelDesign.TimeCommittedBoxXMM, y + inContainerLabelDesign.TimeCommittedBoxYMM, 43, 28, Drawing.Color.Black, Drawing.Color.Black)
            Else
                pdfPrinter.LineBox(x + inContainerLabelDesign.TimeCommittedBoxXMM, y + inContainerLabelDesign.TimeCommittedBoxYMM, 43, 28, Drawing.Color.Black)
            End If
        Else
            pdfPrinter.AddImage(GetTimeCommittedBMP.ImageStream, x + inContainerLabelDesign.TimeCommittedBoxXMM, y + inContainerLabelDesign.TimeCommittedBoxYMM, 43, 28)
        End If
        pdfPrinter.LineBox(x + inContainerLabelDesign.TimeCommittedBoxXMM, y + inContainerLabelDesign.TimeCommittedBoxYMM, 55, 28, Drawing.Color.Black)

        pdfPrinter.SetFont("MS Sans Serif", 16, False)
        pdfPrinter.PrintText("SIS", x + inContainerLabelDesign.SISXMM, y + inContainerLabelDesign.SISYMM)

        pdfPrinter.LineBox(x, y, 3, 0, Drawing.Color.Black)
        pdfPrinter.LineBox(x, y, 0, 3, Drawing.Color.Black)
        pdfPrinter.LineBox(x + inContainerLabelDesign.labelDesign.widthMM - 3, y, 3, 0, Drawing.Color.Black)
        pdfPrinter.LineBox(x + inContainerLabelDesign.labelDesign.widthMM, y, 0, 3, Drawing.Color.Black)
        pdfPrinter.LineBox(x, y + inContainerLabelDesign.labelDesign.heightMM, 3, 0, Drawing.Color.Black)
        pdfPrinter.LineBox(x, y + inContainerLabelDesign.labelDesign.heightMM - 3, 0, 3, Drawing.Color.Black)
        pdfPrinter.LineBox(x + inContainerLabelDesign.labelDesign.widthMM - 3, y + inContainerLabelDesign.labelDesign.heightMM, 3, 0, Drawing.Color.Black)
        pdfPrinter.LineBox(x + inContainerLabelDesign.labelDesign.widthMM, y + inContainerLabelDesign.labelDesign.heightMM - 3, 0, 3, Drawing.Color.Black)
    End Sub

    ''' <summary>
    ''' Per-label values filled by PrintContainerLabelsPage and read by PrintLabel2D. Because it is
    ''' a Structure held in a module field and overwritten in place, any field a page routine does
    ''' not assign for a label keeps the previous label's value.
    ''' </summary>
    Structure LabelDetails
        Dim Tray As String
        Dim line1 As String
        Dim line2 As String
        Dim line3 As String
        Dim FSA As String
        Dim LDU As String
        Dim SortLevel As String
        Dim logoPictureBMP As ResourceImage
        Dim MailType1 As String
        Dim MailType2 As String
        Dim barcodeText As String
        Dim barcode2D As String
        Dim barcode2DText As String
        Dim pieces As String
        Dim bundles As String
        Dim currentPallet As String
        Dim Pallet As String
        Dim totalBundles As String
        Dim totalContainers As String
        Dim totalPieces As String
        Dim totalPallets As String
        Dim customerNumber As String
        Dim CustomText As String
        Dim SequencedDelivery1 As String
        Dim SequencedDelivery2 As String
        Dim SpecificDepotPC As String
        Dim jobName As String
        Dim timeCommitted As Boolean
        Dim rangeFirstPC As String
        Dim rangeLastPC As String
        Dim processStreamFontColor As Int32
        Dim processStream1 As String
        Dim processStream2 As String
        Dim processStreamMachineable As Boolean
        Dim leftMargin As Double
        Dim topMargin As Double
    End Structure
    ''' <summary>
    ''' Wraps LabelDetails for the machineable path and adds four English/French mail-type pairs.
    ''' Its own timeCommitted, not the one inside ld, is what PrintLabelSimpleMachineable reads.
    ''' </summary>
    Structure LabelDetailsOld
        Dim ld As LabelDetails
        Dim MailTypeEnglish1 As String
        Dim MailTypeFrench1 As String
        Dim MailTypeEnglish2 As String
        Dim MailTypeFrench2 As String
        Dim MailTypeEnglish3 As String
        Dim MailTypeFrench3 As String
        Dim MailTypeEnglish4 As String
        Dim MailTypeFrench4 As String
        Dim timeCommitted As Boolean
        Dim FillBox As Boolean

    End Structure
End Module
