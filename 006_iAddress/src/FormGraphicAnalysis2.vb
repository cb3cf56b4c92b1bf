' Shows a text report in a modal dialog and lets the user print it or save it as a text file.
' ShowReport stores the text and opens the dialog, and the Load handler then fills the text box
' from it. Printing splits the stored text into lines, and each PrintPage event takes the next run
' of lines, so printLines and nextPrintLine carry the position from page to page. Saving writes
' the full stored text.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing.Printing
Friend Class FormGraphicAnalysis2
    Inherits System.Windows.Forms.Form
    'simple class that is designed to just show a text data.


    Dim reportString As String
    ' The report's lines and the first one that the next page prints.
    Dim printLines() As String
    Dim nextPrintLine As Integer
    ''' <summary>
    ''' reportString must be set before ShowDialog, because the Load handler reads it.
    ''' </summary>
    Sub ShowReport(ByRef parent As Form, ByRef _reportString As String)

        'show a dialog
        reportString = _reportString

        ShowDialog(parent)

    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Dim doc As New PrintDocument
        Dim printerSelected As New PrintFileType

        If GetFormPrinterSelect().SelectPrinter(printerSelected) Then


            doc.PrinterSettings = printerSelected.LoadPrinter()

            AddHandler doc.PrintPage, AddressOf PrintPageHandler

            ' The lines are split again on each print, and nextPrintLine is reset, so a second
            ' print starts from the first line.
            printLines = reportString.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
            nextPrintLine = 0
            ' Print raises PrintPage once per page until the handler sets HasMorePages to False.
            doc.Print()

            RemoveHandler doc.PrintPage, AddressOf PrintPageHandler
        End If

    End Sub
    ''' <summary>
    ''' Each page prints as many of the report's lines as fit, from where the page before stopped.
    ''' </summary>
    Private Sub PrintPageHandler(sender As Object, args As PrintPageEventArgs)

        ' The printer wrapper is built again on each page because each page event brings its own
        ' Graphics object.
        Dim printer As New OBJPrinter
        Dim prnparam As New OBJPrinterParam
        Dim realPrinter As Object
        prnparam.objType = OBJPrinter.GRAPHICS_PRINTER

        printer.Constructor(prnparam)
        printer.Setfont(txtData.Font.Name, txtData.Font.Size, txtData.Font.Bold, txtData.Font.Italic)
        realPrinter = args.Graphics
        printer.SetRealObject(realPrinter)


        ' A page takes the lines that fit between the text's top (0.25 in) and the bottom margin, in
        ' hundredths of an inch as MarginBounds and GetHeight give them.
        Dim lineCount As Integer = Math.Max(1, Math.Min(printLines.Length - nextPrintLine, CInt(Int((args.MarginBounds.Bottom - 25) / txtData.Font.GetHeight(args.Graphics)))))
        ' Example: MarginBounds.Bottom 1000 and a line height of 16.67 give Int(975 / 16.67) = 58
        ' lines. Math.Min keeps the last page within the remaining lines. Math.Max makes each page
        ' take at least one line even when a line is taller than the space, so printing always
        ' ends.
        printer.PrintParagraph(String.Join(Environment.NewLine, printLines, nextPrintLine, lineCount), 0.25, 0.25)
        nextPrintLine += lineCount
        args.HasMorePages = nextPrintLine < printLines.Length
        printer.EndDoc()


    End Sub

    Private Sub CmdSaveFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveFile.Click
        Dim fs As New SaveFileDialog
        Dim filename As String
        Dim filehandle As Short

        Dim answ As Short

        ' Answering No to the overwrite question shows the dialog again. A new file name jumps
        ' straight to goodFile.
        Do
            fs.Title = Lt("Save Graphic Analysis Report")
            fs.FileName = AddDirSep(GetUserOutputPath) & "graphic_analysis.txt"
            fs.Filter = "Text File (*.txt)|*.txt"
            fs.FilterIndex = 1

            If fs.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            On Error GoTo 0

            filename = fs.FileName
            'save the fs to the db
            SaveUserOutputPath(StripFileName(fs.FileName))

            If filename = "" Then Exit Sub
            If System.IO.File.Exists(filename) Then
                answ = MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, Lt("OVERWRITE?"))
            Else
                GoTo goodFile
            End If

        Loop While answ = vbNo

        ' When the loop ends, answ is either Yes or Cancel.
        If answ = vbCancel Then Exit Sub

        If answ = vbYes Then
            Kill(filename)
        End If

goodFile:

        'write the data to the file.

        If filename.EndsWith(".txt") = False Then filename = filename & ".txt"

        filehandle = FreeFile()
        FileOpen(filehandle, filename, OpenMode.Output)

        ' The whole report is written here, including any part the text box cut off.
        PrintLine(filehandle, reportString)
        FileClose(filehandle)

    End Sub

    Private Sub FormGraphicAnalysis2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Reports over 30000 characters show only their first 27000 characters plus a marker.
        ' Printing and saving still use the full text.
        If reportString.Length > 30000 Then
            txtData.Text = VB.Left(reportString, 27000) & System.Environment.NewLine & System.Environment.NewLine & Lt("---------------- Report Truncated --------------")
        Else
            txtData.Text = reportString
        End If
    End Sub


    Private Sub FormGraphicAnalysis2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        UpdateCaptions(Me)

    End Sub

End Class
