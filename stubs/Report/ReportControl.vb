' Stand-in for the COM report control "Report.ReportControl" that the program makes with
' CreateObject and hands a report to: Do_Report(words), where words is
' <report><TotalPageNum>n</TotalPageNum><title>..</title><data><pagenum>p</pagenum><x>x</x><y>y</y>
' <value>text</value><fontsize>s</fontsize></data>...</report>. It writes the report as a PDF (one
' page per page number, each text at its x/y in points, a monospaced font of its size) into
' ReportFolder (%TEMP%/Report, or the folder in the environment variable REPORT_FOLDER).
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Namespace Global.Report

    <ProgId("Report.ReportControl")>
    Public Class ReportControl

        ''' <summary>The PDF file of the last report.</summary>
        Public Property LastReportFile As String = ""

        Public Shared ReadOnly Property ReportFolder As String
            Get
                Dim folder As String = Environment.GetEnvironmentVariable("REPORT_FOLDER")
                If String.IsNullOrWhiteSpace(folder) Then folder = Path.Combine(Path.GetTempPath(), "Report")
                Return folder
            End Get
        End Property

        ''' <summary>Writes the report; 0 when it was written, -1 when the text holds no report.</summary>
        Public Function Do_Report(words As String) As Short
            If words Is Nothing OrElse words.IndexOf("<report>", StringComparison.OrdinalIgnoreCase) < 0 Then Return -1
            Dim title As String = Tag(words, "title")
            Dim items = Regex.Matches(words, "<data>(.*?)</data>", RegexOptions.Singleline Or RegexOptions.IgnoreCase).Cast(Of Match)().
                Select(Function(m) New With {
                    .Page = Number(Tag(m.Groups(1).Value, "pagenum"), 1),
                    .X = Number(Tag(m.Groups(1).Value, "x"), 0),
                    .Y = Number(Tag(m.Groups(1).Value, "y"), 0),
                    .Text = Tag(m.Groups(1).Value, "value"),
                    .Size = Number(Tag(m.Groups(1).Value, "fontsize"), 10)}).ToList()
            Dim pages = items.Select(Function(i) i.Page).Distinct().OrderBy(Function(p) p).ToList()
            If pages.Count = 0 Then pages.Add(1)

            Directory.CreateDirectory(ReportFolder)
            Dim name As String = If(title = "", "Report", title)
            For Each c As Char In Path.GetInvalidFileNameChars()
                name = name.Replace(c, "_"c)
            Next
            Dim file As String = Path.Combine(ReportFolder, name & "_" & Date.Now.ToString("yyyyMMddHHmmssfff") & ".pdf")
            Using document As New PdfDocument()
                For Each p As Double In pages
                    Dim page As PdfPage = document.AddPage()
                    Using g As XGraphics = XGraphics.FromPdfPage(page)
                        For Each item In items.Where(Function(i) i.Page = p)
                            Dim font As New XFont("Courier New", If(item.Size > 0, item.Size, 10), XFontStyle.Regular)
                            Dim lineHeight As Double = g.MeasureString("X", font).Height
                            Dim y As Double = item.Y + 20
                            For Each line As String In item.Text.Replace(vbCrLf, vbLf).Split(ChrW(10))
                                g.DrawString(line.TrimEnd(ChrW(13)), font, XBrushes.Black, item.X + 20, y, XStringFormats.TopLeft)
                                y += lineHeight
                            Next
                        Next
                    End Using
                Next
                document.Save(file)
            End Using
            LastReportFile = file
            Return 0
        End Function

        Private Shared Function Tag(text As String, name As String) As String
            Dim m As Match = Regex.Match(text, "<" & name & ">(.*?)</" & name & ">", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Return If(m.Success, m.Groups(1).Value, "")
        End Function

        Private Shared Function Number(text As String, fallback As Double) As Double
            Dim v As Double
            If Double.TryParse(text.Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v) Then Return v
            Return fallback
        End Function

    End Class

End Namespace
