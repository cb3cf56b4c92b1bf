' Stand-in for the PDF printing library FLGPDFPrinter (class PdfPrinter), which sends a PDF file to a
' printer. No printer can be had here, so printing goes to files: each copy of the PDF is written
' into the spool folder (PrintFolder: %TEMP%/FLGPDFPrinter, or the folder in the environment variable
' FLGPDFPRINTER_FOLDER), named after the printer, the time, the copy and the file.
Imports System.Drawing.Printing
Imports System.IO

Namespace Global.FLGPDFPrinter

    Public Class PdfPrinter

        Private ReadOnly printerSettings As PrinterSettings
        Private ReadOnly pageSettings As PageSettings

        Public Sub New(printerSettings As PrinterSettings, pageSettings As PageSettings)
            Me.printerSettings = printerSettings
            Me.pageSettings = pageSettings
        End Sub

        ''' <summary>The folder that receives the printed files.</summary>
        Public Shared ReadOnly Property PrintFolder As String
            Get
                Dim folder As String = Environment.GetEnvironmentVariable("FLGPDFPRINTER_FOLDER")
                If String.IsNullOrWhiteSpace(folder) Then folder = Path.Combine(Path.GetTempPath(), "FLGPDFPrinter")
                Return folder
            End Get
        End Property

        ''' <summary>Prints <paramref name="copies"/> copies of the PDF file; returns the files written.</summary>
        Public Function Print(pdfFileName As String, copies As Integer, options As Object) As String()
            If Not File.Exists(pdfFileName) Then Throw New FileNotFoundException("PDF file to print not found.", pdfFileName)
            Directory.CreateDirectory(PrintFolder)
            Dim printer As String = If(printerSettings Is Nothing OrElse String.IsNullOrWhiteSpace(printerSettings.PrinterName), "printer", printerSettings.PrinterName)
            For Each c As Char In Path.GetInvalidFileNameChars()
                printer = printer.Replace(c, "_"c)
            Next
            Dim stamp As String = Date.Now.ToString("yyyyMMddHHmmssfff")
            Dim written As New List(Of String)
            For copy As Integer = 1 To Math.Max(1, copies)
                Dim target As String = Path.Combine(PrintFolder, printer & "_" & stamp & "_" & copy & "_" & Path.GetFileName(pdfFileName))
                File.Copy(pdfFileName, target, True)
                written.Add(target)
            Next
            Return written.ToArray()
        End Function

    End Class

End Namespace
