' Produces and prints PDF output. GetPDFFileName asks the user for a target path, StringToPDF lays
' plain text out as monospaced A4 pages with PDFsharp, MergeMultiplePDFIntoSinglePDF concatenates
' existing PDFs, and PrintPDFFile shows a print dialog and hands the chosen settings to
' PdfPrinter.
Option Explicit On

Imports System.IO
Imports System.Text
Imports lormeza.D
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf.IO
Imports FLGPDFPrinter


Module modPDFUtil


    ''' <summary>
    ''' Returns an empty string when the dialog is cancelled or yields no name. Otherwise it returns
    ''' the chosen path, with .pdf appended when StripButExtension gives any other extension.
    ''' </summary>
    Public Function GetPDFFileName(ByVal defaultFName As String, ByVal title As String) As String
        Dim winreg As WinRegistry = New WinRegistry
        Dim filename As String
        Using dialog As SaveFileDialog = New SaveFileDialog
            If (String.IsNullOrWhiteSpace(title)) Then
                dialog.Title = Lt("Save As..")
            Else
                dialog.Title = title
            End If
            dialog.InitialDirectory = winreg.GetUserOutputPath()
            dialog.FileName = defaultFName
            dialog.Filter = Le("PDF File (*.pdf)|*.pdf")
            dialog.OverwritePrompt = True
            If DialogResult.Cancel = dialog.ShowDialog Then
                Return String.Empty
            End If

            filename = dialog.FileName
            If String.IsNullOrWhiteSpace(filename) Then
                Return String.Empty
            End If
            ' The dialog has already confirmed overwriting, so an old .pdf file is removed now and
            ' the caller gets a path with nothing on it. A file of another extension stays, as the
            ' caller gets that name with .pdf appended.
            If File.Exists(filename) AndAlso StripButExtension(filename) = ".pdf" Then
                File.Delete(filename)
            End If
        End Using
        If (StripButExtension(filename) <> ".pdf") Then
            Return filename + Le(".pdf")
        Else
            Return filename
        End If


    End Function

    ''' <summary>
    ''' Splits on Environment.NewLine and draws 66 lines per page in 10-point Courier New, inside a
    ''' 560 by 800 box at 20,20, which fits an A4 page measured in points. Example: 150 lines give
    ''' pages of 66, 66 and 18 lines. An empty string still gives one blank page, because Split
    ''' returns one empty part.
    ''' </summary>
    Public Sub StringToPDF(ByRef str As String, ByVal fullyQualifierFileName As String)
        Dim rowsPerPage As Short = 66
        Dim rowCounter As Integer = 0
        Try
            ' An existing file is removed first, and the catch deletes whatever file is at the
            ' path before rethrowing.
            If File.Exists(fullyQualifierFileName) Then
                File.Delete(fullyQualifierFileName)
            End If
            Dim lines = str.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.None)

            Dim oDoc As New PdfDocument
            Dim i As Integer
            Dim sb As New StringBuilder
            Do While rowCounter < lines.Length

                i = 0
                sb.Clear()

                Do While i < rowsPerPage And rowCounter < lines.Length
                    sb.AppendLine(lines(rowCounter))
                    i += 1
                    rowCounter += 1
                Loop
                Dim oFont As New XFont("Courier New", 10, XFontStyle.Regular)
                Dim oPage As PdfPage = oDoc.AddPage()
                oPage.Size = PageSize.A4
                Dim oGraphic As XGraphics = XGraphics.FromPdfPage(oPage)
                Dim oTf As XTextFormatter = New XTextFormatter(oGraphic)
                Dim myRect = New XRect(20, 20, 560, 800)
                oTf.Alignment = XParagraphAlignment.Left

                oTf.DrawString(sb.ToString, oFont, XBrushes.Black, myRect)
            Loop

            oDoc.Save(fullyQualifierFileName)
            oDoc.Close()

        Catch ex As Exception
            If File.Exists(fullyQualifierFileName) Then
                File.Delete(fullyQualifierFileName)
            End If
            Throw
        End Try
    End Sub

    Public Sub MergeMultiplePDFIntoSinglePDF(ByVal outputFilePath As String, ByVal pdfFiles() As String)
        Dim outputPDFDocument As PdfDocument = New PdfDocument()

        ' Paths that don't exist are skipped without notice, and pages are appended in array
        ' order.
        For Each file As String In pdfFiles
            If System.IO.File.Exists(file) Then 'Check if file exists before attempting merge.
                ' Import mode is what lets pages from this document be added to another document.
                ' The output takes the version of the last input opened.
                Dim inputPDFDocument As PdfDocument = PdfReader.Open(file, PdfDocumentOpenMode.Import)
                outputPDFDocument.Version = inputPDFDocument.Version
                For Each page As PdfPage In inputPDFDocument.Pages
                    outputPDFDocument.AddPage(page)
                Next
            End If
        Next

        outputPDFDocument.Options.CompressContentStreams = True
        outputPDFDocument.Options.NoCompression = False
        outputPDFDocument.Save(outputFilePath)
    End Sub

    Public Sub PrintPDFFile(ByVal PDFFileName As String)
        Try
            ' The PrintDocument serves to find the default printer's first Letter paper size; if
            ' there is none, the PageSettings keep their default paper. Printing happens only on
            ' OK, and any exception goes to GenericException with the tag IADD:2375.
            Using Print As New System.Windows.Forms.PrintDialog
            Dim pd As System.Drawing.Printing.PrintDocument
            Dim DefaultPageSettings As System.Drawing.Printing.PageSettings
            pd = New System.Drawing.Printing.PrintDocument
            DefaultPageSettings = New System.Drawing.Printing.PageSettings

            Print.AllowPrintToFile = True
            Print.AllowSelection = False
            Print.AllowSomePages = False
            For Each s In pd.PrinterSettings.PaperSizes
                Dim sz As System.Drawing.Printing.PaperSize = s
                If sz.Kind = System.Drawing.Printing.PaperKind.Letter Then
                    DefaultPageSettings.PaperSize = s
                    Exit For
                End If
            Next
            pd.DefaultPageSettings = DefaultPageSettings
            Dim res As System.Windows.Forms.DialogResult = Print.ShowDialog()

            If (res = System.Windows.Forms.DialogResult.OK) Then
                PrintPDFFile(Print.PrinterSettings, DefaultPageSettings, PDFFileName)
            End If
            End Using
        Catch ex As Exception
            GenericException(ex, "IADD:2375")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a PdfPrinter from the given printer and page settings and prints the file. Exceptions
    ''' are not caught here.
    ''' </summary>
    Public Sub PrintPDFFile(printerSetting As System.Drawing.Printing.PrinterSettings, pageSetting As System.Drawing.Printing.PageSettings, ByVal PDFFileName As String)
        Dim printer As New PdfPrinter(printerSetting, pageSetting)

        printer.Print(PDFFileName, 1, Nothing)

    End Sub

End Module
