' Collects a postal code mail text file, an optional PDF background, a barcode size, page settings
' and indents, and writes a PDF from them through modDraw2DDataMatrix.PrintPCTFileToPDFFile. The
' browse handlers only fill text boxes. DoPrint reads those boxes, checks them in order and calls
' the renderer. Create PDF and Preview both go through DoPrint and differ only in the output path
' and record range they pass. Option Compare Text makes = and <> on strings case-insensitive
' throughout, which the output extension check relies on.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO


Friend Class FormPCTPDF2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Puts the chosen background path into txtBackgroundTemplate. If the dialog is cancelled,
    ''' FileName stays empty and so does sFileName, so the length test is skipped and the text box
    ''' is cleared.
    ''' </summary>
    Private Sub CmdBrowseBackground_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseBackground.Click
        On Error GoTo ErrorHandler
        Dim sFileName As String = ""
        Dim sExtension As String = ".pdf"
        Dim sFilter As String = "PDF File (*.pdf)|*.pdf"
        Dim Dialog1 As New System.Windows.Forms.OpenFileDialog
        Dim dotPos As Short

        With Dialog1
            .Title = Lt("PDF background file")
            .Filter = sFilter
            .InitialDirectory = GetUserInputPath()
            .FileName = ""
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = ".pdf"
            .ShowDialog(Me)
            If .FileName <> "" Then
                sFileName = .FileName

            End If
        End With
        'Make sure that the proper extension has been included with the filename
        If Len(sFileName) > 4 Then
            ' InStr returns 0 when there is no match, and under Option Strict Off that compares
            ' equal to False. For "C:\bg.pdfx" the last four characters are "pdfx", which does not
            ' match. The dot is at 1-based position 6, so Substring(0, 5) gives "C:\bg" and the
            ' result is "C:\bg.pdf". "C:\bg.PDF" matches under the text compare and is kept as is.
            If InStr(1, Strings.Right(sFileName, 4), sExtension, CompareMethod.Text) = False Then
                dotPos = InStrRev(sFileName, ".", , CompareMethod.Text)
                If dotPos > 0 Then
                    sFileName = sFileName.Substring(0, dotPos - 1) & sExtension
                Else
                    sFileName = sFileName & sExtension
                End If
            End If
        End If

        Me.txtBackgroundTemplate.Text = sFileName
        Exit Sub

' Error 32755 is treated as a cancel and ignored. Any other error goes to GenericError with this
' handler's tag.
ErrorHandler:
        'the user canceled
        If Err.Number <> 32755 Then GenericError(Err(), "IADD:2245")
    End Sub

    ''' <summary>
    ''' Works the same way as the background browse, with ".txt" as the extension, and writes the
    ''' result to txtPCTFile.
    ''' </summary>
    Private Sub CmdBrowseInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseInput.Click
        On Error GoTo ErrorHandler
        Dim sFileName As String = ""
        Dim sExtension As String = ".txt"
        Dim sFilter As String = "Canada Post Postal Code Mail File (*.txt)|*.txt"
        Dim Dialog1 As New System.Windows.Forms.OpenFileDialog
        Dim dotPos As Short

        With Dialog1
            .Title = Lt("Canada Post Postal Code Mail file")
            .Filter = sFilter
            .InitialDirectory = GetUserInputPath()
            .FileName = ""
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = ".txt"
            .ShowDialog(Me)
            If .FileName <> "" Then
                sFileName = .FileName

            End If
        End With
        'Make sure that the proper extension has been included with the filename
        If Len(sFileName) > 4 Then
            If InStr(1, Strings.Right(sFileName, 4), sExtension, CompareMethod.Text) = False Then
                dotPos = InStrRev(sFileName, ".", , CompareMethod.Text)
                If dotPos > 0 Then
                    sFileName = sFileName.Substring(0, dotPos - 1) & sExtension
                Else
                    sFileName = sFileName & sExtension
                End If
            End If
        End If

        Me.txtPCTFile.Text = sFileName
        Exit Sub

ErrorHandler:
        'the user canceled
        If Err.Number <> 32755 Then GenericError(Err(), "IADD:2246")
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes 0 and 0 as the record range, where Preview passes 1 and 2. The form closes only when
    ''' DoPrint reports success.
    ''' </summary>
    Private Sub CmdCreatePDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreatePDF.Click
        Dim StartRecord As Integer = 0
        Dim EndRecord As Integer = 0
        Dim PDFFile As String = Me.txtPDFOutputFile.Text


        If DoPrint(StartRecord, EndRecord, PDFFile) Then

            If Me.chkOpenPDF.CheckState = System.Windows.Forms.CheckState.Checked Then
                ShowPDF(Me.txtPDFOutputFile.Text)
            End If
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Each failed check shows a message and jumps to ExitFunction, which returns False. PDFFile is
    ''' ByRef and is trimmed in place, so the caller's variable ends up holding the trimmed path.
    ''' </summary>
    Private Function DoPrint(ByRef startRecord As Integer, ByRef EndRecord As Integer, ByRef PDFFile As String) As Boolean

        Dim success As Boolean = False
        Dim LabelWidth As Double
        Dim XLocation As Double
        Dim YLocation As Double

        Dim sErr As String

        ' The trimmed value is written back to the text box, so the existence check and the
        ' renderer both see the same path.
        Me.txtPCTFile.Text = Trim(Me.txtPCTFile.Text)

        If Me.txtPCTFile.Text = "" Then
            MsgBox(Lt("A PCT input file must be specified"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        ElseIf Not File.Exists(Me.txtPCTFile.Text) Then
            MsgBox(Lt("PCT input file not found(" & Me.txtPCTFile.Text & ")"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If

        PDFFile = LTrim(RTrim(PDFFile))


        If PDFFile = "" Then
            MsgBox(Lt("A PDF output file must be specified"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If

        'make sure the file does not already exist
        If File.Exists(PDFFile) Then

            ' No abandons the run; Yes lets the existing file be deleted once the other checks pass.
            If MsgBoxResult.No = MsgBox(Lt("PDF file already exists (" & PDFFile & ")") & ". Do you want to overwrite the file?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Lt("OVERWRITE?")) Then

                GoTo ExitFunction

            Else
                'continue, file is deleted after the checks below

            End If


        End If


        ' Only numeric form is checked here. Zero and negative sizes pass through to the renderer
        ' unchanged.
        If IsNumeric(Me.cmbSize.Text) Then
            LabelWidth = CDbl(Me.cmbSize.Text)
        Else
            MsgBox(Lt("Barcode size value must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If


        If IsNumeric(Me.txtXLocation.Text) Then
            XLocation = CDbl(Me.txtXLocation.Text)
        Else
            MsgBox(Lt("The left indent value must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If

        ' Zero passes this check. Only negative indents are rejected.
        If XLocation < 0 Then
            MsgBox(Lt("The left indent value muse be greater and zero"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If

        If IsNumeric(Me.txtYLocation.Text) Then
            YLocation = CDbl(Me.txtYLocation.Text)
        Else
            MsgBox(Lt("The top indent value must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If

        If YLocation < 0 Then
            MsgBox(Lt("The top indent value muse be greater and zero"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If

        ' An empty background box is allowed. A path is checked for existence only when one has
        ' been entered.
        If Me.txtBackgroundTemplate.Text <> "" And Not File.Exists(Me.txtBackgroundTemplate.Text) Then
            MsgBox(Lt("PDF Background file does not exist (" & Me.txtBackgroundTemplate.Text & ")"), MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If


        ' Deletion waits until every check has passed, so a validation failure leaves the existing
        ' file untouched.
        If File.Exists(PDFFile) Then Kill(PDFFile)

        ' The parenthesised arguments are passed as expressions, so a ByRef parameter cannot write
        ' back into the text boxes. startRecord and EndRecord have no parentheses and carry any
        ' change back to the caller.
        sErr = modDraw2DDataMatrix.PrintPCTFileToPDFFile(PDFFile,
                                                         (Me.txtPCTFile.Text),
                                                         LabelWidth,
                                                         (Me.cmbPageSize.Text),
                                                         (Me.cmbOrientation.Text),
                                                         XLocation,
                                                         YLocation,
                                                         startRecord,
                                                         EndRecord,
                                                         Me.txtBackgroundTemplate.Text)

        ' An empty string means success. Any other text is shown to the user, and success stays
        ' False.
        If sErr <> "" Then
            MsgBox(Lt("Error occurred:") & sErr, MsgBoxStyle.OkOnly, "iAddress™")
            GoTo ExitFunction
        End If
        success = True

ExitFunction:

        Return success
    End Function
    ''' <summary>
    ''' Fills txtPDFOutputFile from a save dialog that opens with a default file name in the user
    ''' output folder.
    ''' </summary>
    Private Sub CmdBrowseOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseOutput.Click
        Dim filename As String
        Dim i As Short
        Dim ShowOpen As New Windows.Forms.SaveFileDialog

' The user is brought back here after answering No to the overwrite prompt, so they can pick
' another name.
FileNameGoesHere:

        With ShowOpen
            .Title = Lt("Generate PDF File")
            .FileName = AddDirSep(GetUserOutputPath()) & "PostalCodeTargeting.pdf"
            .Filter = "PDF File (*.PDF)|*.pdf"
            .FilterIndex = 1
        End With

        On Error GoTo SetErrFlag
        If ShowOpen.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

            Exit Sub
        End If
        On Error GoTo 0

        filename = ShowOpen.FileName
        ' Because of Option Compare Text, "X.PDF" is kept, while "report" becomes "report.pdf".
        If Strings.Right(filename, 4) <> ".pdf" Then
            filename = filename & ".pdf"
        End If
        If filename = "" Then
            Exit Sub
        End If

        If File.Exists(filename) Then
            ' Style 51 is YesNoCancel (3) plus Exclamation (48). The result is 6 for Yes, 7 for No
            ' and 2 for Cancel.
            i = MsgBox(Lt("The file selected already exists, overwrite?"), CType(51, Microsoft.VisualBasic.MsgBoxStyle), Lt("OVERWRITE?"))
            ' No reopens the dialog and Cancel leaves the text box as it was. Yes deletes the file
            ' at once, before any PDF has been produced.
            If 7 = i Then

                GoTo FileNameGoesHere
            Else
                If i = 2 Then
                    Exit Sub
                ElseIf i = 6 Then
                    'continue, delete file
                    Kill(filename)
                End If


            End If


        End If


        Me.txtPDFOutputFile.Text = filename
' An error from ShowDialog jumps here and ends the handler without setting the text box. Normal
' flow also falls through this label.
SetErrFlag:


    End Sub

    ''' <summary>
    ''' Renders records 1 to 2 into a uniquely named file in the work folder. Because DoPrint checks
    ''' the path it is given rather than txtPDFOutputFile, a preview works even while the output box
    ''' is empty. The preview file is not deleted here.
    ''' </summary>
    Private Sub CmdPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPreview.Click
        Dim StartRecord As Integer = 1
        Dim EndRecord As Integer = 2
        Dim preview As String = GenerateUniqueFileName(GetWorkPath(String.Empty), "", ".pdf")

        'do prints
        If Not DoPrint(StartRecord, EndRecord, preview) Then
            Exit Sub
        End If

        'display file
        ShowPDF(preview)

    End Sub
    ''' <summary>
    ''' These defaults are the page size and orientation text that DoPrint passes to the renderer
    ''' unless the user changes them.
    ''' </summary>
    Private Sub FormPCTPDF2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.cmbPageSize.Text = "LETTER"
        Me.cmbOrientation.Text = "PORTRAIT"

    End Sub
    ''' <summary>
    ''' Captions are refreshed once the form is displayed, which happens after Load has set the
    ''' combo defaults.
    ''' </summary>
    Private Sub FormPCTPDF2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
