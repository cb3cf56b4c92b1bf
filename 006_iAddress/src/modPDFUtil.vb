' Builds and handles PDF files: it asks the user for an output path, writes plain text as paged
' PDF, merges existing PDFs into one file, and prints a PDF. GetPDFFileName returns a path ending
' in .pdf, which StringToPDF or MergeMultiplePDFIntoSinglePDF can then write to. The one-argument
' PrintPDFFile collects printer settings from the user and hands them to the three-argument
' overload, which does the printing. Under Option Compare Text, string comparisons such as the
' extension check ignore case.
Option Compare Text
Imports System.IO
Imports System.Web
Imports System.Drawing.Printing

Module modPDFUtil

    ''' <summary>
    ''' using the Windows SaveFileDialog, a file name is selected for saving
    ''' -if cancel, returns "" and nothing happens
    ''' </summary>
    Function GetPDFFileName(defaultFName As String, title As String) As String
        Dim sPath As String
        Dim sFname As String
        Dim v As WinRegistry

        v = New WinRegistry
        Try
            Using savePDF As New SaveFileDialog
                ' A blank or whitespace-only title falls back to the default "Save As.." caption.
                If String.IsNullOrWhiteSpace(title) Then savePDF.Title = modInternationalization.Lt("Save As..") Else savePDF.Title = title
                savePDF.InitialDirectory = v.GetUserOutputPath()
                savePDF.FileName = defaultFName
                savePDF.Filter = modInternationalization.Le("PDF File (*.pdf)|*.pdf")
                savePDF.OverwritePrompt = True
                ' On cancel no path is returned, so the caller gets an empty string and nothing is
                ' deleted.
                If DialogResult.Cancel = savePDF.ShowDialog() Then
                    Return String.Empty
                End If
                sPath = savePDF.FileName
                If String.IsNullOrWhiteSpace(sPath) Then Return String.Empty
                ' An existing .pdf at the chosen path is removed at once, after the overwrite
                ' prompt has been accepted, so the next write starts from no file.
                If File.Exists(sPath) AndAlso StripButExtension(sPath) = ".pdf" Then File.Delete(sPath)
            End Using

            'make sure filename has '.pdf' extension
            If StripButExtension(sPath) <> ".pdf" Then
                ' Any other extension gets .pdf appended to the whole path, so "report.txt"
                ' becomes "report.txt.pdf".
                sFname = sPath & modInternationalization.Le(".pdf")
            Else
                sFname = sPath
            End If

            Return sFname
        Catch ex As Exception
            ' Any exception also yields an empty string, so callers see it the same as a cancel.
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' take in a string and write it to a pdf
    ''' </summary>
    Public Sub StringToPDF(ByRef str As String, fullyQualifierFileName As String)
        ' Text is split into pages of at most 66 lines each, so 150 lines become pages of 66, 66
        ' and 18.
        Dim numLinesPerPage As Int16 = 66
        Dim iLineindex As Integer = 0
        Try
            If File.Exists(fullyQualifierFileName) Then File.Delete(fullyQualifierFileName)

            ' Splitting only on Environment.NewLine keeps empty lines as page lines; an empty
            ' input still yields one element, so one blank page is written.
            Dim sArray() As String = str.ToString.Split({Environment.NewLine}, StringSplitOptions.None)

            Dim lines As Integer = 0
            Dim oDoc As New PdfSharp.Pdf.PdfDocument
            Dim oPage As PdfSharp.Pdf.PdfPage

            While iLineindex < sArray.Length
                lines = 0
                Dim text As New System.Text.StringBuilder
                While lines < numLinesPerPage And iLineindex < sArray.Length
                    text.AppendLine(sArray(iLineindex))
                    lines += 1
                    iLineindex += 1
                End While

                oPage = oDoc.AddPage()
                oPage.Size = PdfSharp.PageSize.Letter

                Dim xg As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(oPage)
                ' The monospaced font keeps columns of the text aligned on the page.
                Dim font As New PdfSharp.Drawing.XFont("Courier New", 10, PdfSharp.Drawing.XFontStyle.Bold)
                Dim tf As New PdfSharp.Drawing.Layout.XTextFormatter(xg)
                Dim rect As New PdfSharp.Drawing.XRect(20, 20, 560, 800)
                tf.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left
                ' Each page's lines are drawn into the same fixed rectangle, starting from its
                ' top-left corner.
                tf.DrawString(text.ToString, font, PdfSharp.Drawing.XBrushes.Black, rect, PdfSharp.Drawing.XStringFormats.TopLeft)
            End While
            oDoc.Save(fullyQualifierFileName)
            oDoc.Close()
        Catch ex As Exception
            ' On any failure the partly written file is deleted and the error is swallowed, so
            ' callers only see that the file is missing.
            If File.Exists(fullyQualifierFileName) Then File.Delete(fullyQualifierFileName)
        End Try
    End Sub

    Public Sub MergeMultiplePDFIntoSinglePDF(outputFilePath As String, pdfFiles() As String)
        Dim outputDocument As New PdfSharp.Pdf.PdfDocument
        For Each pdfFile As String In pdfFiles
            ' Paths that do not exist are skipped without an error.
            If File.Exists(pdfFile) Then
                Dim inputDocument As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(pdfFile, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                ' The output takes the version of each imported file in turn, so the last existing
                ' input decides it.
                outputDocument.Version = inputDocument.Version
                For Each page As PdfSharp.Pdf.PdfPage In inputDocument.Pages
                    outputDocument.AddPage(page)
                Next
            End If
        Next
        outputDocument.Options.CompressContentStreams = True
        outputDocument.Options.NoCompression = False
        outputDocument.Save(outputFilePath)
    End Sub
    Public Sub PrintPDFFile(PDFFileName As String)
        Try
            Using printDlg As PrintDialog = New PrintDialog()
            Dim pd As Printing.PrintDocument = New Printing.PrintDocument()
            Dim p As New Printing.PageSettings

            printDlg.AllowPrintToFile = True
            printDlg.AllowSelection = False
            printDlg.AllowSomePages = False

            ' Letter paper is chosen when the default printer lists it; otherwise the page
            ' settings keep their defaults.
            For Each size As Printing.PaperSize In pd.PrinterSettings.PaperSizes
                If size.Kind = Printing.PaperKind.Letter Then
                    p.PaperSize = size
                    Exit For
                End If
            Next
            pd.DefaultPageSettings = p
            If DialogResult.OK = printDlg.ShowDialog() Then
                ' Only an OK result prints, using the printer the user chose and the Letter page
                ' settings.
                modPDFUtil.PrintPDFFile(printDlg.PrinterSettings, p, PDFFileName)
            End If
            End Using
        Catch ex As Exception
            GenericException(ex, "IADD:2375")
        End Try
    End Sub
    Public Sub PrintPDFFile(printerSetting As Printing.PrinterSettings, pageSetting As Printing.PageSettings, PDFFileName As String)
        Dim pdfPrinter As New FLGPDFPrinter.PdfPrinter(printerSetting, pageSetting)
        pdfPrinter.Print(PDFFileName, 1S, Nothing)
    End Sub
End Module
