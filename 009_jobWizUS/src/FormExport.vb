' Collects the export settings for one step of the job wizard and stores them on the current job.
' The format combo decides which format-specific controls are visible, and GrabInfo reads the
' template, delimiter and quote settings only while their controls are visible. On Next, GrabInfo
' copies every control into a new ExportOptions and files it under the job's automation export
' options in the list picked by exportType. The file extension is then checked against the format.
' Export types 1 and 2 just close the form, while any other type moves on to the next wizard
' screen.
Imports System.IO.Path
Imports Microsoft.VisualBasic.FileIO.FileSystem

Friend Class FormExport
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Toggle flag shared by the foreign and uncoded check handlers. It decides which branch each
	''' handler takes, flips on every call, and is reset to False when Next is pressed.
	''' </summary>
	Dim AmericanForeign As Boolean
	''' <summary>
	''' Chooses the list GrabInfo writes to: 0 regular, 1 dupe, 2 common. Any other value stores
	''' nothing.
	''' </summary>
	Dim exportType As Short

	Public Sub New(ByVal expType As Short)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		exportType = expType
	End Sub
	
	''' <summary>
	''' Returns False, storing nothing, only when the delimiter box is shown but blank. Otherwise it
	''' fills the first slot of the chosen list and returns True.
	''' </summary>
	Private Function GrabInfo() As Boolean

        Dim exportOpt As New ExportOptions

        With exportOpt
            .exportFile = txtFilename.Text
            .exportFileType = Dbtype.Text
            .exportLeadingZeros = chkAddLeadingZeros.Checked
            .exportAddOriginal = chkAddOriginalAddr.Checked
            .exportAddAddressComponents = chkAddAddressComponents.Checked
            .exportAddStatus = chkAddStatus.Checked
            ' Headers are forced on when their checkbox is hidden, which matches the Checked state
            ' DBType_SelectedIndexChanged gives it on hiding.
            If Not chkExportColumnHeaders.Visible Then
                .exportColumnHeader = True
            Else
                .exportColumnHeader = chkExportColumnHeaders.Checked
            End If
            .exportAmerican = chkUnitedStates.Checked
            .exportCorrectedAddress = chkCorrected.Checked
            .exportExtraControlFields = chkExtraControl.Checked
            .exportForeign = chkForeign.Checked
            .exportIncludeAllFields = chkIncludeOrigDB.Checked
            .exportOnlySortedRecords = chkOnlySorted.Checked
            .exportUncodedAddress = chkUncoded.Checked
            .exportValidAddress = chkValid.Checked
            .exportUncorrectable = chkUncorrectable.Checked
            .exportOriginalOrder = chkOrigOrder.Checked
            .exportReverseSortOrder = chkReverseSortOrder.Checked

            ' When hidden, the template keeps whatever default ExportOptions gives it.
            If txtTemplate.Visible Then .exportTemplate = txtTemplate.Text
            If txtDelimeter.Visible Then
                ' A delimiter of only spaces is rejected. A valid one is stored trimmed, so " | "
                ' becomes "|".
                If String.IsNullOrWhiteSpace(txtDelimeter.Text) Then
                    Dim sMsg As String = "Invalid Delimiter"
                    MsgBox(Lt(sMsg), vbOKOnly, "iAddress™")
                    Return False
                End If
                .exportSpecifyDelimiter = Trim(txtDelimeter.Text)
            End If

            If chkSurroundQuotes.Visible Then .exportSurroundWithQuotes = chkSurroundQuotes.Checked
        End With

        ' Only element 0 of each list is used. An existing entry is replaced rather than appended,
        ' so pressing Next again after a mismatch prompt does not pile up options.
        With typeAutomate.JobFlow(JobNumber).automationExportOption
            Select Case exportType
                Case 0
                    If .RegularExport.Count = 0 Then
                        .RegularExport.Add(exportOpt)
                    Else
                        .RegularExport(0) = exportOpt
                    End If
                Case 1
                    If .DupeExport.Count = 0 Then
                        .DupeExport.Add(exportOpt)
                    Else
                        .DupeExport(0) = exportOpt
                    End If
                Case 2
                    If .CommonExport.Count = 0 Then
                        .CommonExport.Add(exportOpt)
                    Else
                        .CommonExport(0) = exportOpt
                    End If
            End Select
        End With

        Return True

    End Function
	
	''' <summary>
	''' Alternates on the flag, not on chkForeign's own state. Clearing a checked chkUncoded raises
	''' its handler while the flag is still False. That handler disables chkForeign and sets the
	''' flag, and the lines after it then re-enable chkForeign and set the flag True again.
	''' </summary>
	Private Sub ChkForeign_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkForeign.CheckStateChanged
        If AmericanForeign Then
            chkUncoded.Enabled = True
            AmericanForeign = False
        Else
            chkUncoded.Checked = False
            chkUnitedStates.Checked = False
            chkUncoded.Enabled = False
            chkForeign.Enabled = True
            AmericanForeign = True
        End If
	End Sub
	
	''' <summary>
	''' Mirror of the foreign handler. With the flag False it locks chkForeign; otherwise it clears
	''' the United States box and unlocks chkForeign.
	''' </summary>
	Private Sub ChkUncoded_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUncoded.CheckStateChanged
        If Not (AmericanForeign) Then
            chkForeign.Enabled = False
            AmericanForeign = True
        Else
            chkUnitedStates.Checked = False
            chkForeign.Enabled = True
            AmericanForeign = False
        End If
	End Sub
	
	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        MovePreviousForm()
        Me.Close()

    End Sub

    ''' <summary>
    ''' The dialog filter follows the chosen format. Any format not named here, including the Access
    ''' entries, gets the .mdb filter.
    ''' </summary>
    Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        Using dlg As New SaveFileDialog
        If ((Dbtype.Text = "DBase III") Or (Dbtype.Text = "DBase V") Or (Dbtype.Text = "DBase IV")) Then
            dlg.Filter = "dBase/Foxpro (*.dbf)|*.dbf"
        ElseIf Dbtype.Text = "Excel 4.0" Or Dbtype.Text = "Excel 97" Or Dbtype.Text = "Excel 5.0" Then
            dlg.Filter = "Excel (*.xls)|*.xls"
        ElseIf (Dbtype.Text = "Tab Delimited") Then
            dlg.Filter = "Text Files (*.tab)|*.tab"
        ElseIf (Dbtype.Text = "Comma Delimited") Then
            dlg.Filter = "CSV Files (*.csv)|*.csv"
        ElseIf (Dbtype.Text = "Fixed Length") Then
            dlg.Filter = "Text Files (*.txt)|*.txt"
        ElseIf (Dbtype.Text = "Specify Delimiter") Then
            dlg.Filter = "Text Files (*.txt)|*.txt"
        Else
            dlg.Filter = "Microsoft Access Database (*.mdb)|*.mdb"
        End If
        ' Cancelling the dialog leaves the current filename unchanged.
        If Not (Windows.Forms.DialogResult.Cancel = dlg.ShowDialog(Me)) Then
            txtFilename.Text = dlg.FileName
        End If
        End Using
        ' Only enables Next. Disabling it for an empty name is left to TxtFilename_TextChanged.
        If Not txtFilename.Text = "" Then
            cmdNext.Enabled = True
        End If
    End Sub
	
	''' <summary>
	''' On Yes every JobFlow entry is reset to its default value, discarding all wizard settings for
	''' every job, and globalJwizCancel tells the caller the wizard was abandoned.
	''' </summary>
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Dim ret As Windows.Forms.DialogResult
        ret = MsgBox(Lt("Are you sure you want to cancel the job wizard?"), vbQuestion + vbYesNo, Lt("Cancel"))
        If ret = Windows.Forms.DialogResult.Yes Then
            Array.Clear(typeAutomate.JobFlow, 0, typeAutomate.JobFlow.Length)
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
            Exit Sub
        End If
    End Sub

    Private Sub CmdFindTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindTemplate.Click
        Using hFile As New OpenFileDialog()
            hFile.FileName = ""
            hFile.Filter = "Templates(*.tpl)|*.tpl"
            ' Browsing starts in the template folder and only offers .tpl files.
            hFile.InitialDirectory = GetTemplatePath()

            If (Windows.Forms.DialogResult.Cancel = hFile.ShowDialog(Me)) Then Return
            txtTemplate.Text = hFile.FileName
        End Using
    End Sub
	
	''' <summary>
	''' GrabInfo runs first, so the options are already saved even if the user then declines the
	''' extension prompt.
	''' </summary>
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        If Not GrabInfo() Then Exit Sub

        Dim Status As String
        AmericanForeign = False

        ' The result is compared with dotted extensions such as ".csv" in IsDbTypeMismatch.
        Dim fileExt As String = StripButExtension(txtFilename.Text)

        If IsDbTypeMismatch(Dbtype.Text, fileExt) Then
            Select Case MsgBox(Lt("Extension mismatch, are you sure you wish to continue with the extension " & StripButExtension(txtFilename.Text)), vbQuestion + vbYesNo, Lt("Extension Mismatch"))
                ' Answering No keeps the form open so the filename or format can be changed.
                Case Windows.Forms.DialogResult.No
                Case Else
                    Me.Close()
                    ' Dupe and common exports only close this form, without moving the wizard
                    ' forward.
                    If exportType = 1 OrElse exportType = 2 Then GoTo ret
                    Status = "EXPORTS"
                    GotoNextScreenWiz(Status)
            End Select
        Else
            Me.Close()
            If exportType = 2 OrElse exportType = 1 Then GoTo ret
            Status = "EXPORTS"
            GotoNextScreenWiz(Status)
        End If
ret:    Exit Sub

    End Sub

    ''' <summary>
    ''' Case-insensitive on the extension, so "Comma Delimited" with "report.CSV" gives ".csv" and
    ''' no mismatch. Formats without a case here, such as "Excel 97", never count as a mismatch.
    ''' </summary>
    Private Function IsDbTypeMismatch(ByVal dbTypeText As String, ByVal Extension As String) As Boolean
        Dim ext As String = Extension.ToLower
        Select Case dbTypeText
            Case "Access 97", "Access 2000"
                Return Not ext = ".mdb"
            Case "MS Access ACCD"
                Return Not ext = ".accdb"
            Case "DBase III", "DBase IV", "DBase V"
                Return Not ext = ".dbf"
            Case "Excel 2007"
                Return Not ext = ".xlsx"
            Case "Comma Delimited"
                Return Not ext = ".csv"
            Case "Tab Delimited"
                Return Not ext = ".tab"
            Case "Fixed Length", "Specify Delimiter"
                Return Not ext = ".txt"
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Hiding the template clears its text, and hiding the quotes option unchecks it. Hiding the
    ''' header option sets it to Checked, so stale values cannot leak into GrabInfo.
    ''' </summary>
    Private Sub DBType_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Dbtype.SelectedIndexChanged
        If (Dbtype.Text = "Fixed Length") Then
            txtTemplate.Visible = True
            cmdFindTemplate.Visible = True
        Else
            txtTemplate.Visible = False
            cmdFindTemplate.Visible = False
            txtTemplate.Text = ""
        End If
        If (Dbtype.Text = "Comma Delimited") Or (Dbtype.Text = "Tab Delimited") Or (Dbtype.Text = "Specify Delimiter") Then
            chkSurroundQuotes.Visible = True
        Else
            chkSurroundQuotes.Visible = False
            chkSurroundQuotes.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (Dbtype.Text = "Specify Delimiter") Then
            txtDelimeter.Visible = True
            lblDelimeter.Visible = True
        Else
            txtDelimeter.Visible = False
            lblDelimeter.Visible = False
        End If
        If Dbtype.Text = "Comma Delimited" Or Dbtype.Text = "Tab Delimited" Or Dbtype.Text = "Specify Delimiter" Then
            chkExportColumnHeaders.Visible = True
        Else
            chkExportColumnHeaders.Visible = False
            chkExportColumnHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Restores the last used format and sets up the quotes, header and delimiter controls for it.
    ''' The fixed size overrides any designer size.
    ''' </summary>
    Private Sub Jwiz_frmExport_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)

        Me.Size = New Size(500, 450)
        Dbtype.Items.Add("Access 2000")
        Dbtype.Items.Add("Access 97")
        Dbtype.Items.Add("DBase III")
        Dbtype.Items.Add("DBase IV")
        Dbtype.Items.Add("Excel 97")
        Dbtype.Items.Add("Comma Delimited")
        Dbtype.Items.Add("Tab Delimited")
        Dbtype.Items.Add("Fixed Length")
        Dbtype.Items.Add("Specify Delimiter")
        Dbtype.Text = GetLastExportType()
        If (Dbtype.Text = "Comma Delimited") Or (Dbtype.Text = "Tab Delimited") Or (Dbtype.Text = "Specify Delimiter") Then
            chkSurroundQuotes.Visible = True
            chkExportColumnHeaders.Visible = True
            chkExportColumnHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkSurroundQuotes.Visible = False
            chkExportColumnHeaders.Visible = False
        End If
        If (Dbtype.Text = "Specify Delimiter") Then
            txtDelimeter.Visible = True
            lblDelimeter.Visible = True
        Else
            txtDelimeter.Visible = False
            lblDelimeter.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Next is usable exactly when a filename is present, whether typed or picked by browsing.
    ''' </summary>
    Private Sub TxtFilename_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFilename.TextChanged
        If Not txtFilename.Text = "" Then
            cmdNext.Enabled = True
        Else
            cmdNext.Enabled = False
        End If
    End Sub

End Class
