' Lets the user pick an input file as the first wizard step and store it in the last input file
' entry of the current job. On Next, the file is given a globalFilter code based on its extension
' or signature. It may be copied into the work path, and it then moves on to the text format and
' field selection steps. DoPart shows the form modally and returns wizProceed, which the button
' handlers set before closing. Load and Shown refill the text box from the job's entry. Browse
' sets actualFilename, which Next then checks and loads.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports System.Text

Friend Class FormOpenFile
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Returned by DoPart. It stays False unless Next finishes every following step without a
	''' cancel or an error.
	''' </summary>
	Dim wizProceed As Boolean
	
	''' <summary>
	''' Path that is actually loaded. It can differ from txtFileName.Text once the file has been
	''' copied under a new name, because the text box keeps the name the user chose.
	''' </summary>
	Dim actualFilename As String

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until a handler closes the form, so the result reflects the last button
    ''' used.
    ''' </summary>
    Public Function DoPart() As Boolean
        Visible = False
        ShowDialog()
        Return wizProceed
    End Function

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click

        On Error GoTo _ErrorHandler
        ' Rejects empty names, missing files and directories. Any error raised while checking goes
        ' to _ErrorHandler, which shows the same message.
        If Not String.IsNullOrWhiteSpace(actualFilename) AndAlso File.Exists(actualFilename) AndAlso ((GetAttr(actualFilename) And FileAttribute.Directory) = 0) Then
            ' With an empty list, numFiles becomes 1 so the target index is 0. The loop then pads
            ' the list so that index exists. For example, numFiles 3 with Count 1 adds two entries
            ' and writes index 2.
            If JobFlow(JobNumber).jfi.Count = 0 Then
                JobFlow(JobNumber).numFiles = 1
            End If
            While JobFlow(JobNumber).numFiles > JobFlow(JobNumber).jfi.Count
                JobFlow(JobNumber).jfi.Add(New InputFileOptions)
            End While
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile = actualFilename
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).originalInputFile = txtFileName.Text
        Else
            Dim errMsg As String = Lt("This file does not exist, please check the file name entered")
            MsgBox(errMsg, MsgBoxStyle.OkOnly, Lt("Error"))
            Exit Sub
        End If
        ' From here on, errors go to _ErrorHandler2, which can retry once on a renamed copy.
        On Error GoTo _ErrorHandler2

        Dim tempString2 As String
        Dim bIsTextFile As Boolean
        tempString2 = ""
_Retry:
        ' Known extensions map straight to a code. Any other extension falls back to the code read
        ' from the file's own signature.
        Select Case LCase(StripButExtension(actualFilename))
            Case ".dbf"
                globalFilter = 4
            Case ".db"
                globalFilter = 11
            Case ".mdb", ".adm"
                globalFilter = 12
            Case ".accdb"
                globalFilter = 22
            Case ".xls"
                globalFilter = 15
            Case ".xlsx"
                globalFilter = 16
            Case ".txt", ".asc", ".csb", ".csv", ".tab"
                globalFilter = 21
            Case Else
                globalFilter = SigToInt(getFileSignature(actualFilename))
        End Select
        Dim WasLongName As Boolean = False
        ' When the name part holds a dot, the file is copied into the work path with dots changed
        ' to underscores and the extension kept. For example, "report.v2" with ".csv" becomes
        ' "report_v2.csv". The entry then points at the copy.
        If InStr(1, StripPathAndExtension(actualFilename), ".") > 0 Then
            Dim workFileName As String = Replace(StripPathAndExtension(actualFilename), ".", "_") & StripButExtension(actualFilename)
            ' A file locked by another program is refused before any copy is made.
            If FileLocked(actualFilename) Then
                MsgBox(actualFilename & Lt(" is currently open by another application. The file can not be loaded while it's open in another application"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub
            End If
            workFileName = GetWorkPath(workFileName)
            FileCopy(actualFilename, workFileName)
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile = workFileName
            actualFilename = workFileName
            WasLongName = True
        End If
        bIsTextFile = False
        ' Code 1 decides by the last three characters of the entry's path, so "data.CSV" gives
        ' "csv" and counts as text. Codes 17 to 21 are always text.
        Select Case globalFilter
            Case 1
                tempString2 = LCase(Strings.Right(JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile, 3))
                If tempString2 = "txt" Or tempString2 = "asc" Or tempString2 = "csb" Or tempString2 = "csv" Or tempString2 = "tab" Then
                    bIsTextFile = True
                End If
            Case 17, 18, 19, 20, 21
                bIsTextFile = True
        End Select
        If bIsTextFile Then
            ' Text input is copied to a .txt file in the work path, and both actualFilename and
            ' the entry now point at that copy.
            actualFilename = CopyToTempFile(actualFilename, GetWorkPath(""), StripPathName(actualFilename), ".txt", True)
            JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile = actualFilename

            ' The form stays hidden while the format step runs. If that step returns False, the
            ' form reappears and the wizard stays on this step.
            Hide()
            Using formSelTextFormat As New FormSelectTextFormat
                If Not formSelTextFormat.DoPart() Then
                    Show()
                    Exit Sub
                End If
            End Using
        End If
        ' Merge jobs also need field selection. A False result closes the wizard only when the
        ' global cancel flag is set; otherwise the user stays here.
        If JobFlow(JobNumber).doMerge Then
            If Not GetFormSelectFields.DoPart(False) Then
                If globalJWizCancel Then
                    wizProceed = False
                    Me.Close()
                    Exit Sub
                Else
                    Exit Sub
                End If
            End If
        End If
        wizProceed = True
        Me.Close()
        Exit Sub
' After a user cancel, the form simply closes. If the file had been copied under a new name, the
' flag is cleared and classification runs again from _Retry on the copy. A second failure then
' shows the error and closes.
_ErrorHandler2:
        wizProceed = False
        If Not globalJWizCancel Then
            If Not WasLongName Then
                If Err.Number <> 0 Then
                    Dim ErrNumb As Integer
                    Dim ErrDesc As String
                    ErrNumb = Err.Number
                    ErrDesc = Err.Description
                    MsgBox(Lt("Unexpected Error.") & vbLf & vbCr & ErrNumb & ":  " & ErrDesc, 48 + 0, Lt("Incorrect Database"))
                End If
                globalJWizCancel = False
                Me.Close()
            Else
                WasLongName = False
                GoTo _Retry
            End If
        Else
            Me.Close()
        End If
        Exit Sub
' Reached only by errors raised before the file is stored in the job.
_ErrorHandler:
        Dim errMessage As String = Lt("This file does not exist, please check the file name entered")
        MsgBox(errMessage, MsgBoxStyle.OkOnly, Lt("Error"))
    End Sub

    ''' <summary>
    ''' Sets actualFilename, and sometimes makes a copy, so that Next receives a name without dots
    ''' or hash signs.
    ''' </summary>
    Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        Dim newFilename As String
        Dim dlg As New OpenFileDialog
        dlg.Filter = "All Data Files |*.xls;*.xlsx;*.dbf;*.db;*.mdb;*.accdb;*.txt;*.asc;*.tab;*.csv" &
                     "|Dbase III (*.dbf)|*.dbf" &
                     "|Dbase VI (*.dbf)|*.dbf" &
                     "|Dbase 5.0 (*.dbf)|*.dbf" &
                     "|FoxPro 2.0 (*.dbf)|*.dbf" &
                     "|FoxPro 2.5 (*.dbf)|*.dbf" &
                     "|FoxPro 2.6 (*.dbf)|*.dbf" &
                     "|FoxPro 3.0 (*.dbf)|*.dbf" &
                     "|Paradox 3.X (*.db)|*.db" &
                     "|Paradox 4.X (*.db)|*.db" &
                     "|Paradox 5.X (*.db)|*.db" &
                     "|Access Files (*.mdb *.accdb)|*.mdb;*.accdb" &
                     "|Excel 97 (*.xls)|*.xls" &
                     "|Excel 2007 (*.xlsx)|*.xlsx" &
                     "|Text Files (*.txt)|*.txt" &
                     "|Ascii Files (*.txt)|*.asc" &
                     "|Tab Delimited (*.tab)|*.tab" &
                     "|Comma Separated (*.csv)|*.csv" &
                     "|All Files [Handled as Text] (*.*)|*.*"

        dlg.InitialDirectory = gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\UserPath", "Path64", "", True)
        dlg.FilterIndex = 1
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        With dlg
            .InitialDirectory = GetUserInputPath()
            .FileName = ""
            'Make sure the user hits cancel button
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                SaveUserInputPath(StripFileName(.FileName))
                globalFilter = .FilterIndex
                On Error GoTo errHand
                ' Files with the ".XXX" extension are copied to a unique .txt name in the work
                ' path and given text code 21.
                If StripButExtension(.FileName) = ".XXX" Then
                    globalFilter = 21
                    newFilename = GenerateUniqueFileName(GetWorkPath(""), "pjf64", ".txt")
                    File.Copy(.FileName, newFilename)
                    .FileName = newFilename
                End If
                ' Names longer than 64 characters are replaced by a temporary copy, which is
                ' queued in FilesToBeDeleted.
                If Len(StripPathName(.FileName)) > 64 Then
                    .FileName = CopyToTemporaryFile(.FileName)
                    FilesToBeDeleted.Add(dlg.FileName)
                End If

                ' Dots and then hash signs in the name part are replaced by underscores, and the
                ' file is copied into the work path. actualFilename points at that copy, while the
                ' text box shows the dialog's name.
                If InStr(1, StripPathAndExtension(.FileName), ".") > 0 Or InStr(1, StripPathAndExtension(.FileName), "#") > 0 Then
                    newFilename = dlg.FileName
                    newFilename = Replace(StripPathAndExtension(newFilename), ".", "_") & StripButExtension(newFilename)
                    newFilename = Replace(StripPathAndExtension(newFilename), "#", "_") & StripButExtension(newFilename)
                    FileCopy(.FileName, GetWorkPath(newFilename))
                    actualFilename = GetWorkPath(newFilename)
                Else
                    actualFilename = .FileName
                End If
                txtFileName.Text = .FileName
            End If
            Exit Sub
        End With
errHand:
        ' Any failure while copying is reported as a fatal generic error.
        GenericError(Err, "IADD:2023", modGenericError.MessageType.mtFatal, False)
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The wizard closes only if CancelWizard returns True; otherwise this step stays open.
        If (CancelWizard()) Then
            wizProceed = False
            Me.Close()
        End If
    End Sub

    Private Sub FormOpenFile_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Activate()
    End Sub

    Private Sub FormOpenFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Text = Lt("Job Wizard - Step ") & 1 & Lt(" of ") & 7
        ' Restores the last input file entry when index numFiles - 1 exists in the list. Otherwise
        ' the fields are cleared and Next is disabled.
        If JobFlow(JobNumber).numFiles - 1 > -1 Then
            If JobFlow(JobNumber).jfi.Count > JobFlow(JobNumber).numFiles - 1 Then
                txtFileName.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).originalInputFile
                actualFilename = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).InputFile
                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).originalInputFile <> "" Then
                    cmdNext.Enabled = True
                End If
            Else
                txtFileName.Text = ""
                actualFilename = ""
                cmdNext.Enabled = False
            End If
        Else
            txtFileName.Text = ""
            actualFilename = ""
            cmdNext.Enabled = False
        End If
        ' MailingDate is stamped with the current time on every load.
        JobFlow(JobNumber).MailingDate = Now
    End Sub

    ''' <summary>
    ''' Any edit enables Next. Next still checks actualFilename, which only Browse and Load set, not
    ''' the typed text.
    ''' </summary>
    Private Sub TxtFilename_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFileName.TextChanged
        If cmdNext.Enabled = False Then
            cmdNext.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Repeats the restore after the captions are updated. It leaves actualFilename alone and
    ''' disables Next when the stored original name is empty.
    ''' </summary>
    Private Sub FormOpenFile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
        If JobFlow(JobNumber).numFiles - 1 > -1 Then
            If JobFlow(JobNumber).jfi.Count > JobFlow(JobNumber).numFiles - 1 Then
                txtFileName.Text = JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).originalInputFile
                If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).originalInputFile <> "" Then
                    cmdNext.Enabled = True
                Else
                    cmdNext.Enabled = False
                End If
            Else
                txtFileName.Text = ""
                cmdNext.Enabled = False
            End If
        Else
            txtFileName.Text = ""
            cmdNext.Enabled = False
        End If
    End Sub
End Class
