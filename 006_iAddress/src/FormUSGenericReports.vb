' Shows a generated report whose pages are stored one per row, as text in a "data" column, in a
' table of the temporary database. The user can page through it, save it as text or PDF, or print
' it. The caller must call SetWhichReport before the form loads, because the Load handler runs
' ShowReport, which picks the table from whichReport. The single open recordset reportRS is shared
' by every feature, so navigation, SaveReport and printing all move the same cursor. The recordset
' is closed when the form closes.
Option Compare Text

Imports ADODB
Imports System.Drawing.Printing

Friend Class FormUSGenericReports
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The current row of this recordset is the page shown in rtbReport. ShowReport opens it and
	''' the Closing handler closes and releases it.
	''' </summary>
	Dim reportRS As Recordset = Nothing
	Dim whichReport As String
	Dim reportWidth As Integer
	Dim reportHeight As Integer
	Dim framOptionsTop As Integer
	Dim Line1Top As Integer
	
	''' <summary>
	''' The printing fields are filled by CmdPrint_Click and doQualificationPrint and read by the
	''' printDoc event handlers while a print job runs.
	''' </summary>
	Dim printSettings As PrinterSettings
	Dim printFT As PrintFileType
	Dim printFont As System.Drawing.Font
	Dim printColor As System.Drawing.Color
	''' <summary>
	''' Counts the copies already begun; BeginPrint resets it to 1.
	''' </summary>
	Dim printCopies As Short
	
	Private Sub CmdSavePDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSavePDF.Click
		
        Dim defFileName As String
        Dim PDFFileName As String
        Dim oPrinter As OBJPrinter
        Dim oPrntParam As OBJPrinterParam
        Dim defVal As String

        ' Picks a default PDF name from the report kind, ignoring case; any other kind gets
        ' Report.pdf.
        If UCase(whichReport) = UCase("US Statement of Mailing Report") Then
            defFileName = "StatementOfMailingReport.pdf"

        ElseIf UCase(whichReport) = UCase("US Qualification Report") Then
            defFileName = "QualificationReport.pdf"
        ElseIf UCase(whichReport) = UCase("ValidationReport") Then
            defFileName = "ValidationReport.pdf"
        Else
            defFileName = "Report.pdf"
        End If

        ' The PDF holds only rtbReport's text, which is the page currently on screen, not every
        ' row of the recordset.
        defVal = "Save US Report"
        PDFFileName = GetPDFFileName(defFileName, Lt(defVal))
        oPrinter = New OBJPrinter
        oPrntParam = New OBJPrinterParam
        oPrntParam.objType = 7
        oPrntParam.fileName = PDFFileName

        Call oPrinter.Constructor(oPrntParam)
        Call oPrinter.SetScaleMode(5)
        Call oPrinter.StartPage(1, 1)

        ' Set the Font back to the default
        Call oPrinter.Setfont("Courier New", 10, False, False)

        ' Create the body
        Dim body As String
        ' RichTextBox text uses bare LF line ends, and these become CRLF before the text goes to
        ' the paragraph printer.
        body = Replace(rtbReport.Text, vbLf, vbCrLf)
        Call oPrinter.PrintParagraph(body, -1, -1)
        Call oPrinter.EndDoc()

    End Sub

    ''' <summary>
    ''' Accepts only the three known report names, ignoring case, and keeps the caller's spelling.
    ''' For any other name it returns False and leaves whichReport and the caption unchanged.
    ''' </summary>
    Public Function SetWhichReport(ByRef report As String) As Boolean

        If UCase(report) = UCase("US Statement of Mailing Report") Then
            whichReport = report
            SetWhichReport = True
            Me.Text = Lt("Statement of Mailing Report")
        ElseIf UCase(report) = UCase("US Qualification Report") Then
            whichReport = report
            SetWhichReport = True
            Me.Text = Lt("Qualification Report")
        ElseIf UCase(report) = UCase("ValidationReport") Then
            whichReport = report
            SetWhichReport = True
            Me.Text = Lt("Validation Report")
        Else
            SetWhichReport = False
        End If

    End Function

    Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub CmdFirstPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFirstPage.Click
        reportRS.MoveFirst()
        rtbReport.Text = ""
        rtbReport.Text = FVADODB(reportRS.Fields("data"))
    End Sub

    Private Sub CmdLastPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLastPage.Click
        reportRS.MoveLast()
        rtbReport.Text = ""
        rtbReport.Text = FVADODB(reportRS.Fields("data"))
    End Sub

    Private Sub CmdNextPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNextPage.Click
        ' Moving past the last row sets EOF, so the cursor steps back and the click changes
        ' nothing; the last page stays shown and the cursor stays valid.
        If reportRS.EOF = False Then
            reportRS.MoveNext()
            If reportRS.EOF = True Then
                reportRS.MovePrevious()
                Exit Sub
            End If
            rtbReport.Text = ""
            rtbReport.Text = FVADODB(reportRS.Fields("data"))
        End If
    End Sub

    Private Sub CmdPreviousPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPreviousPage.Click
        ' This mirrors Next: stepping before the first row sets BOF, so the cursor moves back to
        ' the first row and the display is left as it is.
        If reportRS.BOF = False Then
            reportRS.MovePrevious()
            If reportRS.BOF = True Then
                reportRS.MoveNext()
                Exit Sub
            End If
            rtbReport.Text = ""
            rtbReport.Text = FVADODB(reportRS.Fields("data"))
        End If
    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        On Error GoTo ErrorHandler
        Dim key As String

        printFT = New PrintFileType
        ' Every report kind reads and writes its print options under this one registry key.
        ' Options are written back only when the printer selection returns True.
        key = "SOFTWARE\Flagship\iAddress\Options\us\Printing\Qualifaction_report"
        GetReportFormPrintOptions(key, printFT)
        If GetFormPrinterSelect().SelectPrinter(printFT) = True Then
            key = "SOFTWARE\Flagship\iAddress\Options\us\Printing\Qualifaction_report"
            SetReportFormPrintOptions(key, printFT)
        End If

        ' Printing goes ahead even when SelectPrinter returns False, using the options just
        ' loaded. Errors 2 and 32755 raised along the way are reported as a cancelled print.
        doQualificationPrint()

        Exit Sub
ErrorHandler:
        If Err.Number = 2 Or Err.Number = 32755 Then
            'printer was not found or user hit cancel
            MsgBox(Lt("Print Cancelled"), MsgBoxStyle.OkOnly, "iAddress™")
        Else
            Call GenericError(Err, "IADD:2174")
        End If
    End Sub


    Public Function SaveReport(ByRef fileName As String) As Boolean

        On Error GoTo ErrorHandler
        Dim datLine As String

        ' The check ignores case, so "out" becomes "out.txt" and "OUT.TXT" stays as it is. Because
        ' fileName is ByRef, the caller sees the extended name.
        If fileName.ToLower.EndsWith(".txt") = False Then
            fileName = fileName & ".txt"
        End If
        Dim lngFilenum As Short = FreeFile()

        FileOpen(lngFilenum, fileName, OpenMode.Output)
        ' Writes every page, one PrintLine per row, starting from the first row. The cursor is
        ' left at EOF: a later Next click then does nothing, and Previous shows the last page.
        reportRS.MoveFirst()
        Do While Not reportRS.EOF
            datLine = FVADODB(reportRS.Fields("data"))
            PrintLine(lngFilenum, datLine)
            reportRS.MoveNext()
        Loop
        FileClose(lngFilenum)
        Return True
        Exit Function
ErrorHandler:
        ' On any error the open file is closed and False is returned, so the caller gets no
        ' exception.
        If lngFilenum > 0 Then FileClose(lngFilenum)
        Return False
    End Function


    Private Sub FormUSGenericReports_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call UpdateCaptions(Me)

        Call ShowReport()
    End Sub

    Private Sub ShowReport()
        Dim sqlStmt As String

        ' Option Compare Text makes these comparisons ignore case, matching SetWhichReport. An
        ' unrecognised name falls back to the qualification table and reads "data" without the EOF
        ' check.
        If whichReport = "US Statement of Mailing Report" Then
            sqlStmt = "SELECT * FROM US_Mailing_Summary_Report_Table"
            reportRS = ImpFile.DbTemp.OpenRecordSet(sqlStmt)
            If reportRS.EOF = False Then
                rtbReport.Text = FVADODB(reportRS.Fields("data"))
            Else
                rtbReport.Text = Lt("No report generated")
            End If

        ElseIf whichReport = "US Qualification Report" Then
            sqlStmt = "SELECT * FROM Qualification_Report_Table"
            reportRS = ImpFile.DbTemp.OpenRecordSet(sqlStmt)
            If reportRS.EOF = False Then
                rtbReport.Text = FVADODB(reportRS.Fields("data"))
            Else
                rtbReport.Text = Lt("No report generated")
            End If
        ElseIf whichReport = "ValidationReport" Then
            sqlStmt = "SELECT * FROM ValidationReport"
            reportRS = ImpFile.DbTemp.OpenRecordSet(sqlStmt)
            If reportRS.EOF = False Then
                rtbReport.Text = FVADODB(reportRS.Fields("data"))
            Else
                rtbReport.Text = Lt("No report generated")
            End If
        Else
            sqlStmt = "SELECT * FROM Qualification_Report_Table"
            reportRS = ImpFile.DbTemp.OpenRecordSet(sqlStmt)
            rtbReport.Text = FVADODB(reportRS.Fields("data"))
        End If
        reportWidth = rtbReport.Width
        reportHeight = rtbReport.Height
        framOptionsTop = FrameOptions.Top
    End Sub

    ''' <summary>
    ''' This one routine prints every report kind. It rewinds to the first row so that printing
    ''' starts at page one, whatever page is on screen.
    ''' </summary>
    Public Sub doQualificationPrint()
        Dim sendLandscape As Boolean = False

        printDoc = New System.Drawing.Printing.PrintDocument
        printSettings = printFT.LoadPrinter()

        reportRS.MoveFirst()

        ''Let's set the orientation of net printing document 
        Dim i As Integer
        ' Field names are searched first, so the orientation column is read by name only when the
        ' recordset has it.
        For i = 0 To reportRS.Fields.Count - 1
            If UCase(reportRS.Fields(i).Name) = UCase("PortraitOrLandscape") Then
                sendLandscape = True
                Exit For
            End If
        Next

        ' Portrait is the default. Landscape is chosen only when the first row's non-null
        ' PortraitOrLandscape value equals modPrinting.VB6Printing.vbPRCMColor.
        printSettings.DefaultPageSettings.Landscape = False
        If sendLandscape = True Then
            If IsDBNull(reportRS.Fields("PortraitOrLandscape").Value) = False Then
                If reportRS.Fields("PortraitOrLandscape").Value = modPrinting.VB6Printing.vbPRCMColor Then
                    printSettings.DefaultPageSettings.Landscape = True
                Else
                    printSettings.DefaultPageSettings.Landscape = False
                End If
            End If
        End If

        printFont = New Drawing.Font(New Drawing.FontFamily("Courier New"), 10.0!, _
                                        System.Drawing.FontStyle.Regular, _
                                        Drawing.GraphicsUnit.Point)

        printDoc.PrinterSettings = printSettings
        ' Print raises BeginPrint, then PrintPage once per page, then EndPrint, all on this form's
        ' handlers.
        printDoc.Print()

    End Sub

    Private Sub PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles printDoc.BeginPrint
        printCopies = 1
    End Sub

    Private Sub PrintDocument_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles printDoc.QueryPageSettings

    End Sub

    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printDoc.PrintPage
        Dim printRS As Recordset
        ' printRS refers to the same recordset object as reportRS, so printing advances the form's
        ' cursor and leaves it at EOF.
        printRS = reportRS

        Try
            ' Each call draws the current row at (20, 20) and advances the cursor. With 3 rows and
            ' NumCopies 2, the pages come out as 1, 2, 3, 1, 2, 3: after the first row 3, 1 < 2,
            ' so the count becomes 2 and the cursor rewinds. After the second row 3, 2 < 2 fails,
            ' HasMorePages stays False and the job ends.
            e.Graphics.DrawString(FVADODB(printRS.Fields("data")), printFont, Brushes.Black, 20.0F, 20.0F)
            printRS.MoveNext()
            If Not printRS.EOF Then
                e.HasMorePages = True
            Else
                If (printCopies < printFT.NumCopies) Then
                    printCopies += 1
                    printRS.MoveFirst()
                    e.HasMorePages = True
                End If
            End If
        Catch ex As System.Exception
            GenericException(ex, "IADD:2175")
        End Try
    End Sub

    Private Sub PrintDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles printDoc.EndPrint

    End Sub


    Private Sub frmUSGenericReports_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel is written back unchanged, so this handler never blocks closing.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub FormUSGenericReports_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Frees the recordset once; the Nothing check keeps a second Closing event from closing it
        ' again.
        If reportRS IsNot Nothing Then
            reportRS.Close()
            reportRS = Nothing
        End If
    End Sub

End Class
