' Collects an input file and a path for unparseable records, checks them, then drives the
' processing of the shared job object, either interactively from the Run button or unattended
' through runADM from an XML configuration. Both paths follow the same order: set the temporary
' .adm output path, detect the file type, and then either convert a label file or load the first
' table of the input. That data is corrected with CorrectCSV, and a common cleanup closes the data
' source, compacts the output unless job.cancel is set, and closes the form. job.cancel is the
' flag every step checks to abandon the rest of the chain.
Option Compare Text

Imports CanPocadCLI
Imports System.Runtime.InteropServices
Imports System.IO

Friend Class frmMain
	Inherits System.Windows.Forms.Form
	'   Declare variables used to access the hand cursor
	Private Const IDC_HAND As Short = 32649
	Private Const IDC_ARROW As Short = 32512
    Private Declare Function LoadCursor Lib "user32" Alias "LoadCursorA" (ByVal hInstance As Integer, ByVal lpCursorName As Integer) As Integer
    Private Declare Function SetCursor Lib "user32" (ByVal hCursor As Integer) As Integer

    ''' <summary>
    ''' The ANSI entry point is declared, and each string argument is marshalled by reference as a
    ''' VB string.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpOperation As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFile As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpParameters As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpDirectory As String, ByVal nShowCmd As Integer) As Integer

	Private Sub cmdBrowseInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseInput.Click
		' Every handler with this pattern re-raises the error with its original number, source and
		' help details, so it reaches the caller instead of being swallowed.
		On Error GoTo cmdBrowseInput_Click_Error

        Dim rejectPath As New AMFile
        ' An empty result means the open dialog was dismissed, and nothing is changed in that
        ' case.
        rejectPath.file = GetFileForOpen("", "")
        If Len(rejectPath.file) = 0 Then Exit Sub
        job.inputFile.file = rejectPath.file
        Me.txtInput.Text = job.inputFile.file
        ' The suggested reject name is rebuilt from the stored input path by appending .rej to the
        ' base name, so list.csv becomes list.rej.csv in the same folder.
        rejectPath.file = job.inputFile.file
        rejectPath.fileNameOnly = rejectPath.fileNameOnly & ".rej"

        Dim prompt As String = Lt("Would you like to update your output file path for unparseable") & vbCrLf & Lt("records to the same directory as your input file?") & vbCrLf & vbCrLf & Lt("New Output Path") & ":" & vbCrLf & rejectPath.file
        Dim title As String = Lt("Update Output Path?")
        ' Only a Yes answer moves job.rejectFile and the text box; any other answer keeps the
        ' earlier output path.
        If MsgBox(prompt, MsgBoxStyle.YesNo + MsgBoxStyle.OkOnly, title) = System.Windows.Forms.DialogResult.Yes Then
            job.rejectFile.file = rejectPath.file
            Me.txtOutput.Text = job.rejectFile.file
        End If
        Exit Sub

cmdBrowseInput_Click_Error:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
    End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Setting the shared flag marks the whole job as abandoned for any code that checks it
		' after this form closes.
		job.cancel = True
		Close()
	End Sub

	Private Sub cmdOutputBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOutputBrowse.Click
		On Error GoTo cmdOutputBrowse_Click_Error

        ' The save dialog opens in the input's folder with the default reject name, for example
        ' list.rej.csv for list.csv.
        Dim savePath As String = GetFileForSave(job.inputFile.filepath, job.inputFile.fileNameOnly & ".rej" & job.inputFile.fileExt)
        If Len(savePath) = 0 Then Exit Sub
        job.rejectFile.file = savePath
        ' Because Option Compare Text is on, this match ignores case, so .XLSX is also turned into
        ' .xlsb, the same rule checkOutputForXLSX applies.
        If job.rejectFile.fileExt = ".xlsx" Then job.rejectFile.fileExt = ".xlsb"
        Me.txtOutput.Text = job.rejectFile.file
        Exit Sub

cmdOutputBrowse_Click_Error:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
    End Sub

	Private Sub lblofficedownload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblOfficeDownload.Click
        Dim iRetVal As Integer
        ' The page is handed to the shell's default handler with the open verb, and a show command
        ' of 0.
        iRetVal = ShellExecute(Me.Handle.ToInt32, "open", "http://support.softwarevendor.example/downloadOffice2007Driver.html", vbNullString, vbNullString, 0)
    End Sub

    Private Sub lblofficedownload_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblOfficeDownload.MouseMove
        Dim Button As MouseButtons = e.Button
        Dim Shift As Boolean = (System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift
        Dim X As Integer = e.X
        Dim Y As Integer = e.Y

        ' Hovering over the label makes it look like a hyperlink: bold is removed, underline is
        ' added, the text is blue and the cursor is a hand.
        Dim style As FontStyle = Me.lblOfficeDownload.Font.Style
        If style.HasFlag(FontStyle.Bold) Then
            style = style And Not FontStyle.Bold
        End If
        If Not style.HasFlag(FontStyle.Underline) Then
            style = style Or FontStyle.Underline
        End If

        ' Font.Style cannot be set, so a new Font is built from the current one with the adjusted
        ' style.
        Me.lblOfficeDownload.Font = New Drawing.Font(Me.lblOfficeDownload.Font, style)
        Me.lblOfficeDownload.ForeColor = Color.Blue
        Me.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Fires only while the pointer is over the form itself, so it undoes the label's hover look:
    ''' underline removed and default cursor restored.
    ''' </summary>
    Private Sub frmMain_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim Button As MouseButtons = e.Button
        Dim Shift As Boolean = (System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift
        Dim X As Integer = e.X
        Dim Y As Integer = e.Y

        Dim style As FontStyle = Me.lblOfficeDownload.Font.Style
        If style.HasFlag(FontStyle.Bold) Then
            style = style And Not FontStyle.Bold
        End If
        If style.HasFlag(FontStyle.Underline) Then
            style = style And Not FontStyle.Underline
        End If
        Me.lblOfficeDownload.Font = New Drawing.Font(Me.lblOfficeDownload.Font, style)
        Me.lblOfficeDownload.ForeColor = Color.Blue
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtOutput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOutput.Leave
        ' Reapplies the .xlsx to .xlsb rule to whatever path the user typed by hand.
        checkOutputForXLSX()
    End Sub

    Private Sub cmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRun.Click
        On Error GoTo cmdRun_Click_Error

        ' The text boxes are the final source of the paths, so typed edits override earlier browse
        ' choices before validation runs.
        job.labelFile = Me.chkLabelFile.CheckState = CheckState.Checked
        job.rejectFile.file = Me.txtOutput.Text
        job.inputFile.file = Me.txtInput.Text

        ' Validate_Renamed shows its own message on failure, and the form stays open for
        ' correction.
        If Not Validate_Renamed Then Exit Sub
        If IO.File.Exists(job.rejectFile.file) Then
            ' The overwrite question is asked only when the output already exists; No returns with
            ' the form still open.
            If MsgBox(Lt("There is an existing output file named:") & " " & vbCrLf & job.rejectFile.file & vbCrLf & Lt("Would you like to overwrite this file?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Overwrite existing output file?")) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        job.hasHeader = False

        ' The intermediate result goes to the temp folder, under the input's file name with the
        ' extension .adm; this is the file compacted during cleanup.
        job.outputFile.filepath = IO.Path.GetTempPath
        job.outputFile.fileName = job.inputFile.fileName
        job.outputFile.fileExt = ".adm"

        job.fileType = GetFileType(job.inputFile)

        If job.labelFile = True Then
            job.txtFileType = "LABEL"
            job.hasHeader = False
            ' Label files skip loading the table: the main form is hidden and the conversion
            ' dialog runs modally. When it is not cancelled, control falls through to cleanup
            ' without a correction call here.
            Me.Hide()
            Using conv As New frmConvertLabel
                conv.ShowDialog()
                ' GoTo out of the Using block still disposes the dialog before cleanup runs.
                If job.cancel Then GoTo cleanup
            End Using
        Else
            If job.cancel Then GoTo cleanup

            Me.lblStatus.Text = Lt("Loading") & "..."
            Me.lblStatus.Visible = True
            ' DoEvents lets the status label paint before the load blocks the UI thread.
            Application.DoEvents()

            job.db = GetDatabase(job.fileType, job.inputFile, "", job.hasHeader)
            If job.cancel Then GoTo cleanup

            'if the file specified with the -in tag doesn't load then force a cancel
            If job.db Is Nothing Then
                job.cancel = True
            Else
                ' A text file is queried by its own file name as the table, while other types use
                ' the first name from getTablesList. The brackets let names with spaces through.
                If job.fileType = fileType.ft_txt Then
                    job.dt = job.db.GetDataTable("select * from [" & job.inputFile.fileName & "]")
                Else
                    Dim tmp As String = "select * from " & job.db.getTablesList(0)
                    job.dt = job.db.GetDataTable("select * from [" & job.db.getTablesList(0) & "]")
                End If

                If job.cancel Then GoTo cleanup
                job.tableName = job.db.getTablesList(0)

                If job.dt Is Nothing Then
                    job.cancel = True
                Else
                    'Display the Form Fix CSV
                    Me.Hide()
                    Using f As New frmFixCSV
                        f.ShowDialog()

                        ' The two combo indexes are read after the modal dialog closes but before
                        ' Using disposes it.
                        job.PreAdd = f.cmbPre.SelectedIndex
                        job.PostAdd = f.cmbPost.SelectedIndex

                        ' CreateWorkFile runs before the cancel check, and correction starts only
                        ' if the job is still active.
                        CreateWorkFile()
                        If Not job.cancel Then
                            Application.DoEvents()

                            'Start correcting
                            CorrectCSV(job)
                        End If
                    End Using
                End If
            End If
        End If

cleanup:
        ' Errors are ignored from here on, so a failure while closing cannot jump back into the
        ' error handler below.
        On Error Resume Next

        If Not job.dt Is Nothing Then job.dt = Nothing
        If Not job.db Is Nothing Then
            job.db.Close()
            job.db = Nothing
        End If
        ' Only a job that finished without cancelling gets its temporary .adm file compacted.
        If Not job.cancel Then CompactMDB(job.outputFile.file)
        Me.Close()
        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub

        'here we handle any errors in the above code
cmdRun_Click_Error:
        ' These two error numbers only report a message and a status line, leaving the form open
        ' so another file can be chosen. Any other error cancels the job and closes the form.
        If Err.Number = -2147210500 Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Error"))
            lblStatus.Text = Lt("Microsoft Office 2007 drivers not found. Cannot use Excel 2007 files.")
        ElseIf Err.Number = -2147210499 Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Error"))
            lblStatus.Text = Lt("Your operating system doesn't support Microsoft Office 2007. You will be unable to use Excel 2007 files.")
        Else
            MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Error"))
            job.cancel = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unattended run: every setting comes from the XML configuration, and no file or option dialog
    ''' is shown. If loadXML fails, the method returns before any cleanup runs.
    ''' </summary>
    Public Sub runADM(ByVal xmlCfg As String)
        Dim tmp As String

        On Error GoTo runADM_Error

        'read in the configuration file
        If Not job.loadXML(xmlCfg) Then Exit Sub

        job.hasHeader = False
        job.outputFile.filepath = Path.GetTempPath
        job.outputFile.fileName = job.inputFile.fileName
        job.outputFile.fileExt = ".adm"
        job.fileType = GetFileType(job.inputFile)

        If job.labelFile = True Then
            job.hasHeader = False
            ' The label type and fixed line count from the configuration replace the conversion
            ' dialog, and correction follows directly.
            ConvertLabel(CShort(job.labelType), job.fixedLines)
            If job.cancel Then GoTo cleanup
            CorrectCSV(job)
        Else
            If job.cancel Then GoTo cleanup

            Me.lblStatus.Text = Lt("Loading") & "..."
            Me.lblStatus.Visible = True
            Application.DoEvents()

            job.db = GetDatabase(job.fileType, job.inputFile, "", job.hasHeader)
            If job.cancel Then GoTo cleanup

            'if the file specified with the -in tag doesn't load then force a cancel
            If job.db Is Nothing Then
                job.cancel = True
            Else
                ' One table name serves both the query and job.tableName: the file name for text
                ' input, the first listed table otherwise.
                If job.fileType = fileType.ft_txt Then tmp = job.inputFile.fileName Else tmp = job.db.getTablesList(0)
                job.dt = job.db.GetDataTable("select * from [" & tmp & "]")
                If job.cancel Then GoTo cleanup
                job.tableName = tmp
                If job.dt Is Nothing Then
                    job.cancel = True
                Else
                    Me.Hide()

                    ' frmFixCSV is not shown on this path, so correction uses whatever PreAdd and
                    ' PostAdd values job holds after loading the configuration.
                    If Not job.cancel Then
                        CreateWorkFile()
                        Application.DoEvents()

                        'Start correcting
                        CorrectCSV(job)
                    End If
                End If
            End If
        End If
cleanup:
        On Error Resume Next

        If Not job.dt Is Nothing Then job.dt = Nothing
        If Not job.db Is Nothing Then
            job.db.Close()
            job.db = Nothing
        End If
        If Not job.cancel Then CompactMDB(job.outputFile.file)
        Me.Close()
        Exit Sub

        'here we handle any errors in the above code
runADM_Error:
        If Err.Number = -2147210500 Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Error"))
            lblStatus.Text = Lt("Microsoft Office 2007 drivers not found. Cannot use Excel 2007 files.")
        ElseIf Err.Number = -2147210499 Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Error"))
            lblStatus.Text = Lt("Your operating system doesn't support Microsoft Office 2007. You will be unable to use Excel 2007 files.")
        Else
            MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Error"))
            job.cancel = True
            Me.Close()
        End If
    End Sub

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo frmMain_Load_Error

        UpdateCaptions(Me)

        ' The input file is asked for as soon as the form loads; dismissing the dialog cancels the
        ' job and closes the form.
        job.inputFile.file = GetFileForOpen("", "")
        If Len(job.inputFile.file) = 0 Then
            job.cancel = True
            Me.Close()
        Else
            Me.txtInput.Text = job.inputFile.file
            ' The default reject path sits beside the input with .rej appended to the base name,
            ' and the .xlsx rule is applied to it at once.
            job.rejectFile.file = job.inputFile.file
            job.rejectFile.fileNameOnly = job.rejectFile.fileNameOnly & ".rej"
            Me.txtOutput.Text = job.rejectFile.file
            checkOutputForXLSX()
        End If
        Exit Sub

frmMain_Load_Error:
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
    End Sub

	'validate that there are values in the text boxes
	Public Function Validate_Renamed() As Boolean
		' The result starts as True, and the first failing check in the ElseIf chain sets it to
		' False and shows the only message.
		Validate_Renamed = True
		If Len(job.inputFile.file) = 0 Then
            MsgBox(Lt("You must enter an input file"), MsgBoxStyle.OkOnly, Lt("Input File Required"))
            Validate_Renamed = False
        ElseIf Len(job.rejectFile.file) = 0 Then
            MsgBox(Lt("You must enter an output file"), MsgBoxStyle.OkOnly, Lt("Output File Required"))
            Validate_Renamed = False
        ElseIf Dir(job.inputFile.file) = "" Then
            MsgBox(Lt("Input file doesn't exist"), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Input file doesn't exist"))
            Validate_Renamed = False
        ElseIf Dir(job.rejectFile.filepath, FileAttribute.Directory) = "" Then
            MsgBox(Lt("Output file doesn't exist"), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Output file doesn't exist"))
            Validate_Renamed = False
        ElseIf CanWriteToPath(job.rejectFile.filepath) = False Then
            MsgBox(Lt("Cannot write to output path"), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Cannot write to output path"))
            Validate_Renamed = False
        Else

            ' Label processing accepts only text input; otherwise only an unknown type is
            ' rejected.
            job.fileType = GetFileType(job.inputFile)
            If job.labelFile Then
                If job.fileType <> fileType.ft_txt Then
                    Validate_Renamed = False
                    MsgBox(Lt("Only text files can be processed as label files."), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Lt("Invalid File Type"))
                End If
            Else
                If job.fileType = fileType.ft_unknown Then
                    Validate_Renamed = False
                    MsgBox(Lt("Address Miner only supports text files or excel files. The file selected does not appear to be a supported file."), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Lt("Invalid File Type"))
                End If
            End If

            ' This runs whether or not the type check passed, so a .xlsx output path is rewritten
            ' either way.
            checkOutputForXLSX()
        End If
    End Function

    Private Sub checkOutputForXLSX()
        ' The path is parsed from the text box, and only a .xlsx extension triggers a change. For
        ' example, C:\out\list.rej.xlsx becomes C:\out\list.rej.xlsb in both job.rejectFile and
        ' the text box, while other extensions leave both untouched.
        Dim newFile As New AMFile
        newFile.file = Me.txtOutput.Text
        If newFile.fileExt = ".xlsx" Then
            newFile.fileExt = ".xlsb"
            job.rejectFile.file = newFile.file
            Me.txtOutput.Text = newFile.file
        End If
    End Sub
End Class
