' Renders bundle labels from a DataTable into a PDF, up to six per page, with a header showing
' page number, job name and input file name. CreateBundleLabels stores the sort details and status
' reporter in module fields, removes the old file and opens the PDF writer.
' CreateBundleLabelsInternal then counts the rows, sets the page count through BundleLabelSetup
' and calls PrintPage once per page. PrintPage reads the shared page counters and places each
' label using the label design's margins, size and labels-across count. Rows run in order six to a
' page, or in stackable mode are dealt across pages so that each label position holds a contiguous
' run of rows.
Option Strict On
Option Explicit On

Imports System.Drawing.Printing

Module modBundleLabels

    '3mm ticks
    Const hashMarkWidth As Int16 = 3

    Private printDoc As PrintDocument
    ''' <summary>
    ''' Filled by SetBundleLabelDesign in BundleLabelSetup; its page size, margins and label
    ''' dimensions drive all placement in PrintPage, in the writer's millimetre units.
    ''' </summary>
    Private printLabelDesign As modLabelDesign.LabelDesign
    ''' <summary>
    ''' Shared between CreateBundleLabelsInternal and PrintPage, so PrintPage is only meaningful
    ''' inside the page loop after BundleLabelSetup has run.
    ''' </summary>
    Private printNumBundles As Int32
    Private printNumPages As Int32
    Private printCurrentPage As Int32
    Private sortDetails As CASortDetails
    Private canLCPRPT As CANLCPRPT

    ''' <summary>
    ''' Returns an empty string on success or when no output file is set, otherwise an error text.
    ''' Any exception is logged and its message returned, and the writer is closed in Finally
    ''' whenever it was created.
    ''' </summary>
    Function CreateBundleLabels(ByRef _canLCPRPT As CANLCPRPT, ByRef _sortDetails As CASortDetails, ByRef dt As DataTable) As String
        sortDetails = _sortDetails
        canLCPRPT = _canLCPRPT

        If String.IsNullOrWhiteSpace(sortDetails.BundleLabelFile) Then
            Return ""
        End If

        Dim pdfPrinter As PDFSharpW = Nothing

        Try
            'Remove old PDF files before beginning
            If DeleteFile(sortDetails.BundleLabelFile) = False Then
                Return "Unable to generate bundle Labels. The file may be locked." & Environment.NewLine & sortDetails.BundleLabelFile
            Else
                ' Millimetre scale means every coordinate passed to the writer below is in mm.
                pdfPrinter = New PDFSharpW(sortDetails.BundleLabelFile, PDFSharpW.Scale.Millimeters)

                Return CreateBundleLabelsInternal(pdfPrinter, dt)
            End If
        Catch e As Exception
            Call FileLog(C.LOG_FILE_CA_LABEL, e)
            Return e.Message
        Finally
            If (pdfPrinter IsNot Nothing) Then
                pdfPrinter.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets the page count to the ceiling of bundles over six, so printNumBundles must be set
    ''' first. With 13 bundles, 13 Mod 6 = 1, so Floor(13/6)+1 = 3 pages; 12 bundles give exactly 2.
    ''' </summary>
    Private Function BundleLabelSetup(ByRef sortDetails As CASortDetails, dt As DataTable) As Boolean
        SetBundleLabelDesign(printLabelDesign)

        If printNumBundles Mod 6 > 0 Then
            printNumPages = CInt(Floor(printNumBundles / 6) + 1)
        Else
            printNumPages = System.Convert.ToInt32(printNumBundles / 6)
        End If

        Return True
    End Function

    Function CreateBundleLabelsInternal(ByRef pdfPrinter As PDFSharpW, dt As DataTable) As String

        printNumBundles = dt.Rows.Count

        ' With no rows, the writer is closed and the file just created is deleted, so no empty PDF
        ' is left behind.
        If printNumBundles = 0 Then
            pdfPrinter.Close()

            If IO.File.Exists(sortDetails.BundleLabelFile) Then
                IO.File.Delete(sortDetails.BundleLabelFile)
            End If

            Return ""
        End If

        BundleLabelSetup(sortDetails, dt)

        ' Only the first page gets the design's size and orientation; later pages are added with
        ' no arguments.
        pdfPrinter.AddPage(printLabelDesign.pageSize, printLabelDesign.Orientation)

        printCurrentPage = 0

        While printCurrentPage < printNumPages
            If printCurrentPage <> 0 Then
                pdfPrinter.AddPage()
            End If

            PrintPage(pdfPrinter, dt)

            printCurrentPage += 1
        End While

        Return ""
    End Function


    Private Sub PrintPage(ByRef pdfPrinter As PDFSharpW, dt As DataTable)
        Dim mailNumber As String
        Dim xCoord, yCoord As Double
        Dim labelCounter As Int16
        Dim exitOut As Boolean = False
        Dim rowIndex As Int32

        ' In stackable mode, page p starts at row p and steps by the page count. With 13 rows over
        ' 3 pages, page 0 prints rows 0,3,6,9,12 and page 1 prints 1,4,7,10. Otherwise page p
        ' prints rows 6p to 6p+5.
        If sortDetails.BundleLabelsStackable Then
            rowIndex = printCurrentPage
        Else
            rowIndex = printCurrentPage * 6
        End If

        pdfPrinter.SetFont("ARIALBD", 11, True, False)
        pdfPrinter.PrintText(printCurrentPage + 1 & " / " & printNumPages, 25, 195)

        pdfPrinter.SetFont("ARIAL", 7, False, False)
        pdfPrinter.PrintText(sortDetails.JOBNAME, 25, 200)

        pdfPrinter.PrintText(sortDetails.InputFileName, 25, 204)
        FileLog(C.LOG_FILE_CA_LABEL, "modBundlables InputFileName=" & sortDetails.InputFileName)

        For labelCounter = 0 To 5 Step 1
            If rowIndex >= dt.Rows.Count Then
                Exit For
            End If

            ' Set at the end of the loop once the stacked labels' rows have run out.
            If exitOut Then
                Exit For
            End If

            ' Labels fill left to right, then down. With a labelsAcross of 2, counter 3 lands in
            ' column 1, row 1.
            xCoord = printLabelDesign.pageLeftMarginMM + (printLabelDesign.widthMM * (labelCounter Mod printLabelDesign.labelsAcross))
            yCoord = printLabelDesign.pageTopMarginMM + (printLabelDesign.heightMM * Floor((labelCounter / printLabelDesign.labelsAcross)))


            ' Only an exact "0" in MONOPAL drops the prefix. For example, MONOPAL 4, contain 12
            ' and bundle 3 give "P 4 / 12 / 3", while an empty MONOPAL still gets "P".
            If dt.Rows(rowIndex)("MONOPAL").ToString.Equals("0") = False Then
                mailNumber = ("P " + dt.Rows(rowIndex)("MONOPAL").ToString + " / " + dt.Rows(rowIndex)("contain").ToString + " / " + dt.Rows(rowIndex)("bundle").ToString).Trim
            Else
                mailNumber = (dt.Rows(rowIndex)("contain").ToString + " / " + dt.Rows(rowIndex)("bundle").ToString).Trim
            End If

            ' Residue bundles print city and province plus a RESIDUE line; all others print the
            ' postal code, then city, province and DFN. All text is centred across the label width
            ' and shrunk to fit.
            If dt.Rows(rowIndex)("BUNTYPE").ToString.Equals("RES") Then
                pdfPrinter.SetFont("ARIALBD", 14, True, False)
                pdfPrinter.PrintCenteredTextReduceFontIfNeeded(Trim(dt.Rows(rowIndex)("city").ToString & " " & dt.Rows(rowIndex)("prov").ToString), xCoord, xCoord + printLabelDesign.widthMM, yCoord + 15)  'town/city/prov

                pdfPrinter.PrintCenteredTextReduceFontIfNeeded("RESIDUE", xCoord, xCoord + printLabelDesign.widthMM, yCoord + 22)
            Else
                pdfPrinter.SetFont("ARIALBD", 14, True, False)
                pdfPrinter.PrintCenteredTextReduceFontIfNeeded(dt.Rows(rowIndex)("pc").ToString, xCoord, xCoord + printLabelDesign.widthMM, yCoord + 15)  'pc
                pdfPrinter.PrintCenteredTextReduceFontIfNeeded((dt.Rows(rowIndex)("city").ToString & " " & dt.Rows(rowIndex)("prov").ToString & " " & dt.Rows(rowIndex)("DFN").ToString).Trim, xCoord, xCoord + printLabelDesign.widthMM, yCoord + 22)  'town/city/prov
            End If

            'Service Option
            pdfPrinter.SetFont("ARIALBD", 14, True, False)
            pdfPrinter.PrintCenteredTextReduceFontIfNeeded(dt.Rows(rowIndex)("SERVICE_OPTION").ToString, xCoord, xCoord + printLabelDesign.widthMM, yCoord + 29)

            'Mail number 
            pdfPrinter.SetFont("ARIALBD", 8, True, False)
            pdfPrinter.PrintCenteredTextReduceFontIfNeeded(mailNumber, xCoord, xCoord + printLabelDesign.widthMM, yCoord + 45)

            'Serialized seal
            pdfPrinter.LineBoxFill(xCoord + 2, yCoord + 65, printLabelDesign.widthMM - 2, 20, Color.FromArgb(128, 128, 128))

            ' Each of the four corners gets a pair of 3 mm strokes, one with zero height and one
            ' with zero width.
            pdfPrinter.LineBox(xCoord, yCoord, hashMarkWidth, 0, System.Drawing.Color.Black)
            pdfPrinter.LineBox(xCoord, yCoord, 0, hashMarkWidth, System.Drawing.Color.Black)
            pdfPrinter.LineBox(xCoord + printLabelDesign.widthMM - hashMarkWidth, yCoord, hashMarkWidth, 0, System.Drawing.Color.Black)
            pdfPrinter.LineBox(xCoord + printLabelDesign.widthMM, yCoord, 0, hashMarkWidth, System.Drawing.Color.Black)
            pdfPrinter.LineBox(xCoord, yCoord + printLabelDesign.heightMM, hashMarkWidth, 0, System.Drawing.Color.Black)
            pdfPrinter.LineBox(xCoord, yCoord + printLabelDesign.heightMM - hashMarkWidth, 0, hashMarkWidth, System.Drawing.Color.Black)
            pdfPrinter.LineBox(xCoord + printLabelDesign.widthMM - hashMarkWidth, yCoord + printLabelDesign.heightMM, hashMarkWidth, 0, System.Drawing.Color.Black)
            pdfPrinter.LineBox(xCoord + printLabelDesign.widthMM, yCoord + printLabelDesign.heightMM - hashMarkWidth, 0, hashMarkWidth, System.Drawing.Color.Black)

            If sortDetails.BundleLabelsStackable Then
                ' Picks the row for the next position, and stops once that row would reach the row
                ' count. On page 1 of 3 with 13 rows, after position 3 the candidate 4*3+1 = 13 is
                ' not below 13, so the page ends with four labels.
                If printNumBundles > (labelCounter + 1) * printNumPages + printCurrentPage Then
                    rowIndex = (labelCounter + 1) * printNumPages + printCurrentPage
                Else
                    'we ran out, stop collecting data for the bundle labels.
                    rowIndex = dt.Rows.Count
                    exitOut = True
                End If
            Else
                ' In consecutive mode the For loop's row check alone ends the last, partial page.
                rowIndex += 1
            End If


        Next

        ' The status is only updated when there is more than one page.
        If printNumPages - 1 > 0 Then
            ' CShort rounds the percentage. For page index 1 of 3, 2/3*100 = 66.67 is reported as
            ' 67.
            canLCPRPT.SetCurrentStatus("Creating Bundle labels", CShort(CDbl(printCurrentPage + 1) / CDbl(printNumPages) * 100))
        End If

    End Sub

End Module
