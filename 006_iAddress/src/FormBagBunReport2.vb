' Shows a report built by CreateBagBunReportList in a text box on load, and sends the same text to
' a printer, a PDF file or a text file. For printing, the report is split into lines kept in
' fields. PrintPageHandler then draws them page by page, moving printCurrentLine forward on each
' call and asking for another page until every line is out. Saving to text either asks for a file
' name, with an overwrite check, or under automation uses wizzardFileName, which
' SetwizzardFileName must set beforehand. Each export calls INDICATORS with True first and with
' False in a Finally block.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports iGeneral

Friend Class FormBagBunReport2
    Inherits System.Windows.Forms.Form
    Private MonoPalCalled As String
    Private brickPileReport As String
    'printing
    Dim printDoc As PrintDocument
    Dim printCopy As Short
    Dim printPage As Short
    ''' <summary>
    ''' PrintPageHandler reads these lines from printCurrentLine onward, so both fields must be
    ''' reset before every Print call or a second print would start past the end.
    ''' </summary>
    Dim printList() As String
    Dim printCurrentLine As Short
    ''' <summary>
    ''' Used only when Automation_ON is set; SaveToFile empties it after one use.
    ''' </summary>
    Public wizzardFileName As String

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Dim pft As New PrintFileType
        With GetFormPrinterSelect()
            ' pft is filled with the chosen printer, and printing runs only when SelectPrinter
            ' returns True.
            If (.SelectPrinter(pft)) Then
                doBagBunReportPrint(pft)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Splits the report on Environment.NewLine with empty entries kept, so blank report lines
    ''' still take a printed line. Print then raises PrintPage once per page. Any error is shown in
    ''' a message box, and the indicators are turned off in Finally either way.
    ''' </summary>
    Sub doBagBunReportPrint(ByRef pft As PrintFileType)

        Try
            INDICATORS(True, False, True, Lt("Creating Report (Bag/Bun):"), 1)

            ' sets up printer
            printDoc = New PrintDocument
            printDoc.PrinterSettings = pft.LoadPrinter()

            ' resets variables
            printCopy = 1
            printPage = 1
            printCurrentLine = 0
            printList = CreateBagBunReportList().ToString.Split(New String() {Environment.NewLine}, StringSplitOptions.None)


            ' The handler is attached only around this Print call and removed after it returns, so
            ' printing again does not add a second handler that would draw each page twice.
            AddHandler printDoc.PrintPage, AddressOf PrintPageHandler
            printDoc.Print()
            RemoveHandler printDoc.PrintPage, AddressOf PrintPageHandler
        Catch ex As Exception
            modIAddressMessage.MsgBox(ex.Message, MsgBoxStyle.Critical, Lt("Creating Report (Bag/Bun):"))
        Finally
            INDICATORS(False, False, False, "-1", -1)

        End Try
    End Sub
    ''' <summary>
    ''' Draws one page with an OBJPrinter wrapped around the page's Graphics, in 10-point Courier
    ''' New. Each line is printed at x 25.
    ''' </summary>
    Private Sub PrintPageHandler(ByVal sender As Object, ByVal args As PrintPageEventArgs)
        Dim prnObject As New OBJPrinter
        Dim prnParam As New OBJPrinterParam
        Dim VariableY As Double, innerY As Double      ' VariableY is used for tracking Y axis
        prnParam.objType = OBJPrinter.GRAPHICS_PRINTER
        prnObject.Constructor(prnParam)
        prnObject.SetScaleMode(0)
        prnObject.SetRealObject(args.Graphics)
        prnObject.Setfont("Courier New", 10, False, False)
        VariableY = prnObject.TEXTHEIGHT("X")
        prnObject.SetCurrentY(VariableY)
        innerY = VariableY * 2

        ' Each page starts two line heights down and takes lines until the next would pass the
        ' visible height. For example, with a line height of 15 and a height of 1000, innerY runs
        ' 30, 45, ... 990, which is 65 lines.
        ' Mono's printer Graphics has an empty visible clip: the page's height stands for it there.
        Dim pageHeight As Single = args.Graphics.VisibleClipBounds.Height
        If pageHeight = 0 Then pageHeight = args.PageBounds.Height
        Do While innerY < pageHeight And printCurrentLine < printList.Length
            prnObject.PrintText(printList(printCurrentLine), 25, -1)
            printCurrentLine += 1
            innerY += VariableY
        Loop
        ' HasMorePages makes PrintDocument call this handler again, and the next page resumes at
        ' printCurrentLine. When the last line exactly fills a page, no blank page follows.
        If printCurrentLine < printList.Length Then args.HasMorePages = True
    End Sub

    Private Sub CreateBagBunReportTextFile(ByRef fileName As String)
        Try
            INDICATORS(True, False, True, Lt("Creating Report (Bag/Bun):"), 0)

            Dim sb As StringBuilder = CreateBagBunReportList()
            If (sb IsNot Nothing) Then
                ' Append is False, so any existing file is replaced. The text is written in code
                ' page 1252, and nothing is written when the list is Nothing.
                My.Computer.FileSystem.WriteAllText(fileName, sb.ToString(), False, System.Text.Encoding.GetEncoding(1252))
            End If
        Finally
            INDICATORS(False, False, False, "", 100)
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub CmdPrintToPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintToPDF.Click
        Dim Filename As String = GenerateUniqueFileInTempFolder(Lt("BagBunReport"), Le(".pdf"))
        ' The temp file is registered for deletion before the PDF is written and opened.
        FilesToBeDeleted.Add(Filename)

        If Not String.IsNullOrWhiteSpace(Filename) Then
            DoSaveBagBunReportToPDF(Filename)
            ShowPDF(Filename)
        End If
    End Sub

    Private Sub CmdSavePDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSavePDF.Click
        Dim PDFFilename As String = GetPDFFileName("BagBunReport.pdf", Lt("Save Bag Bun Report"))
        If Not String.IsNullOrWhiteSpace(PDFFilename) Then
            DoSaveBagBunReportToPDF(PDFFilename)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Returns early without writing when the report list is Nothing; the Finally block still
    ''' resets the indicators and the cursor.
    ''' </summary>
    Public Sub DoSaveBagBunReportToPDF(ByVal PDFFileName As String)
        Try
            INDICATORS(True, False, True, Lt("Creating Report (Bag/Bun):"), 0)

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim sb As StringBuilder = CreateBagBunReportList()
            If (sb Is Nothing) Then
                Return
            End If
            StringToPDF(sb.ToString(), PDFFileName)

            INDICATORS(True, False, True, Lt("Creating Report:"), 100)
        Finally
            INDICATORS(False, False, False, "", 100)
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        SaveToFile()
    End Sub
    Public Sub SaveToFile()
        Try
            Dim filename As String
            ' Under automation no dialog appears, and the stored name is used once and cleared, so
            ' a later save needs SetwizzardFileName again.
            If Automation_ON Then
                filename = wizzardFileName
                wizzardFileName = ""
            Else
                Using dlg As New SaveFileDialog
                    dlg.Filter = "Text Files (*.txt)|*.txt"
                    dlg.FilterIndex = 1

                    If dlg.ShowDialog() = DialogResult.Cancel Then
                        Return
                    Else
                        If dlg.FileName = "" Then
                            Return
                        End If
                        ' Dir returns an empty string when no file matches, so a non-empty result
                        ' means the file exists. On Yes it is deleted before the new text is
                        ' written.
                        If Dir(dlg.FileName) <> "" Then
                            If modIAddressMessage.MsgBox(Lt("The file") & Space(1) & dlg.FileName & Space(1) & Lt("already exists") & Environment.NewLine &
                                              Lt("Do you want to overwrite the file?"), MsgBoxStyle.YesNo,
                                              Lt("File Already Exists")) = MsgBoxResult.No Then
                                Return
                            Else
                                Kill(dlg.FileName)
                            End If
                        End If
                        filename = dlg.FileName
                    End If
                End Using
            End If
            CreateBagBunReportTextFile(filename)
        Catch exp As Exception
            GenericException(exp, "IADD:2118")
        End Try
    End Sub

    Private Sub FormBagBunReport2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The report is built here for display only; printing and each export call
        ' CreateBagBunReportList again themselves.
        Dim sb As StringBuilder = CreateBagBunReportList()

        If sb IsNot Nothing Then
            txtReport.Text = sb.ToString()
        End If
    End Sub

    Private Sub FormBagBunReport2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        brickPileReport = ""
    End Sub
    ''' <summary>
    ''' filename is ByRef, so the caller's variable receives the final name. An empty name becomes
    ''' Bag_Bundle_Report.txt. If that file exists, every ".txt" is removed ignoring case and a
    ''' timestamp plus ".txt" is appended, so report.txt becomes reportYYYY-MM-DD_HH-mm-ss.txt with
    ''' no separator before the date.
    ''' </summary>
    Public Sub SetwizzardFileName(ByRef filename As String)
        If (filename = "") Then
            filename = "Bag_Bundle_Report.txt"
        End If
        If (Dir(filename) <> "") Then
            Dim timestampSuffix As String = Now.ToString("yyyy-MM-dd_HH-mm-ss") & ".txt"
            filename = Replace(filename, ".txt", "", , , CompareMethod.Text) + timestampSuffix
        End If
        wizzardFileName = filename
    End Sub

    Private Sub FormBagBunReport2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub
End Class
