' Handles the settings form's control events. Check boxes and option buttons turn their paired
' text boxes and browse buttons on or off, browse buttons fill path boxes from a folder picker,
' and command buttons save, cancel, export or import the settings. Loading the form calls
' LoadSettings. Save closes the form only when DoSettingsSave returns True, and only after it
' reloads the main menu's dates and updates the captions. CheckEnteredValue and the OEL helpers
' are public utilities: the first checks a numeric box against a range, the others convert between
' combo box captions and the codes 4001 to 4004, compared case-insensitively under Option Compare
' Text.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Partial Friend Class FormSettings2
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' These controls are declared WithEvents so that Handles clauses in this class, such as
	''' cmdSpecifyBrowse.Click and the two work path option buttons, can bind to them.
	''' </summary>
	Public WithEvents cmdSpecifyBrowse As System.Windows.Forms.Button
	Public WithEvents txtSpecifyLocation As System.Windows.Forms.TextBox
	Public WithEvents optWorkPathSpecify As System.Windows.Forms.RadioButton
	Public WithEvents optWorkPathDefault As System.Windows.Forms.RadioButton
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents txtMonotainerMinFlatTubsOutProv As System.Windows.Forms.TextBox
	Public WithEvents txtPalletMinFlatTubsOutProv As System.Windows.Forms.TextBox
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents txtMonotainerMinLetterflatainersOutProv As System.Windows.Forms.TextBox
	Public WithEvents txtPalletMinLetterflatainersOutProv As System.Windows.Forms.TextBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents Label29 As System.Windows.Forms.Label
	Public WithEvents txtPalletMinHeightOutProv As System.Windows.Forms.TextBox
	Public WithEvents txtMonotainerMinHeightOutProv As System.Windows.Forms.TextBox
	Public WithEvents cmdLidsMonoPallet As System.Windows.Forms.Button
	Public WithEvents cmdMaximumMonoPallet As System.Windows.Forms.Button
	Public WithEvents cmdDefaultMonoPallet As System.Windows.Forms.Button
	Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents Label38 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' The days box can be edited only while auto-save deletion is exactly Checked; an
    ''' Indeterminate state counts as unchecked and disables it.
    ''' </summary>
    Private Sub ChkAutoSaveDelete_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAutoSaveDelete.CheckStateChanged

        If chkAutoSaveDelete.CheckState = CheckState.Checked Then
            txtDays.Enabled = True
        Else
            txtDays.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The bundle, container and pallet break marks follow the same rule: only Checked enables the
    ''' mark box, and Indeterminate disables it.
    ''' </summary>
    Private Sub ChkBundleBreak_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBundleBreak.CheckStateChanged
        If chkBundleBreak.CheckState = CheckState.Checked Then txtBundleBreakMark.Enabled = True Else txtBundleBreakMark.Enabled = False
    End Sub

    Private Sub ChkContainerBreak_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkContainerBreak.CheckStateChanged
        If chkContainerBreak.CheckState = CheckState.Checked Then txtContainerBreakMark.Enabled = True Else txtContainerBreakMark.Enabled = False
    End Sub

    ''' <summary>
    ''' Checking reloads the server name from the NCOA SERVER registry value under the Options key,
    ''' falling back to an empty string. Unchecking blanks the box, so a name that was typed but not
    ''' saved is lost.
    ''' </summary>
    Private Sub ChkNCOAserver_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If chkNCOAserver.CheckState = CheckState.Checked Then
            txtNCOAServer.Enabled = True
            txtNCOAServer.Text = gReg.ReadRegistryKey("SOFTWARE\Meldatra\iAddress\Options", "NCOA SERVER", "", True)
        Else
            txtNCOAServer.Enabled = False
            txtNCOAServer.Text = ""
        End If

    End Sub

    Private Sub ChkPalletMark_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPalletMark.CheckStateChanged
        If chkPalletMark.CheckState = CheckState.Checked Then txtPalletBreakMark.Enabled = True Else txtPalletBreakMark.Enabled = False
    End Sub

    ''' <summary>
    ''' This works the other way round from the break marks: a checked remember box disables the
    ''' fixed export path and its browse button, and unchecking enables them.
    ''' </summary>
    Private Sub ChkRememberExport_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRememberExport.CheckStateChanged
        If chkRememberExport.CheckState = CheckState.Checked Then
            txtSpecifyExport.Enabled = False
            cmdBrowseExport.Enabled = False
        Else
            txtSpecifyExport.Enabled = True
            cmdBrowseExport.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This tests Checked rather than CheckState. Checked is also True for Indeterminate, so here
    ''' an indeterminate box disables the path controls, unlike the export handler.
    ''' </summary>
    Private Sub ChkRememberImport_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRememberImport.CheckStateChanged
        txtSpecifyImport.Enabled = Not chkRememberImport.Checked
        cmdBrowseImport.Enabled = Not chkRememberImport.Checked
    End Sub

    ''' <summary>
    ''' Print paths use the same Checked-based rule as import.
    ''' </summary>
    Private Sub ChkRememberPrint_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRememberPrint.CheckStateChanged
        txtSpecifyPrint.Enabled = Not chkRememberPrint.Checked
        cmdBrowsePrinting.Enabled = Not chkRememberPrint.Checked
    End Sub
    ''' <summary>
    ''' Download paths use the same Checked-based rule as import.
    ''' </summary>
    Private Sub ChkRememberDownload_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRememberDownload.CheckStateChanged
        txtSpecifyDownload.Enabled = Not chkRememberDownload.Checked
        cmdBrowseDownload.Enabled = Not chkRememberDownload.Checked
    End Sub


    ''' <summary>
    ''' An empty result leaves the existing path alone, so cancelling the picker does not blank the
    ''' box; the other ShowBrowseForFolder handlers rely on the same check.
    ''' </summary>
    Private Sub CmdBrowseExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseExport.Click
        Dim sFile As String

        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for data export"), 0)
        If sFile <> "" Then txtSpecifyExport.Text = sFile

    End Sub

    Private Sub CmdBrowseImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseImport.Click
        Dim sFile As String
        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for data import"), 0)
        If sFile <> "" Then txtSpecifyImport.Text = sFile

    End Sub

    Private Sub CmdBrowsePrinting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowsePrinting.Click
        Dim sFile As String
        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for print export"), 0)
        If sFile <> "" Then txtSpecifyPrint.Text = sFile

    End Sub
    ''' <summary>
    ''' This uses the framework FolderBrowserDialog so the picker can start at the current download
    ''' path and offer a New Folder button; the box changes only when the user presses OK.
    ''' </summary>
    Private Sub CmdBrowseDownload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseDownload.Click

        Dim FBD As New FolderBrowserDialog()
        FBD.Description = Lt("Select a default folder for downloading jobs.")
        FBD.ShowNewFolderButton = True
        FBD.SelectedPath = modiAddressSave.GetUserDownloadPath()
        If System.Windows.Forms.DialogResult.OK = FBD.ShowDialog() Then
            txtSpecifyDownload.Text = FBD.SelectedPath
        End If

    End Sub
    Private Sub CmdBrowseUSData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseUSData.Click

        Dim sFile As String
        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for the US data"), 0)
        If sFile <> "" Then txtUSdata.Text = sFile

    End Sub

    ''' <summary>
    ''' Nothing is saved on this path; hiding first makes the form disappear before it closes.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
        Me.Close()
    End Sub

    Private Sub CmdCurrentBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCurrentBrowse.Click

        Dim sFile As String
        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for the current data"), 0)
        If sFile <> "" Then txtCurrentData.Text = sFile

    End Sub

    Private Sub CmdDataBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDataBrowse.Click

        Dim sFile As String
        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for the data"), 0)
        If sFile <> "" Then txtDataPath.Text = sFile

    End Sub


    ''' <summary>
    ''' The loop repeats until it has a usable folder. Cancelling the picker or the prompt exits
    ''' without exporting, Yes deletes the old settings.prop and goes on, and No reopens the picker
    ''' so another folder can be chosen.
    ''' </summary>
    Private Sub CmdExportSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExportSettings.Click
        Dim sExportPath As String
        Do
            sExportPath = ShowBrowseForFolder(Me, Lt("Select a folder in which to export data."), 0)
            If sExportPath = String.Empty Then Exit Sub
            If IO.File.Exists(AddDirSep(sExportPath) & "settings.prop") Then
                Dim response = MsgBox(Lt("A settings file already exists at this location, overwrite?"), vbExclamation + vbYesNoCancel, Lt("OVERWRITE?"))
                If response = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf response = MsgBoxResult.Yes Then
                    Kill(AddDirSep(sExportPath) & "settings.prop")
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        ' Any existing settings.prop was deleted above, so CompactMDB always writes the settings
        ' from GetSettingsFile to a target that does not exist yet.
        CompactMDB(GetSettingsFile, AddDirSep(sExportPath) & "settings.prop")
        MsgBox(Lt("Export Complete"), MsgBoxStyle.Information, Lt("Complete"))

    End Sub

    Private Sub CmdImportSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImportSettings.Click
        importSettings(Me, False)
    End Sub

    Private Sub CmdFutureBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFutureBrowse.Click

        Dim sFile As String
        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for the future data"), 0)
        If sFile <> "" Then txtFutureData.Text = sFile

    End Sub

    ''' <summary>
    ''' Opens the work folder in Explorer; any error from GetWorkPath or Shell is reported through
    ''' GenericError with code IADD:2007 instead of being raised to the caller.
    ''' </summary>
    Private Sub CmdGotoAutoSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGotoAutoSave.Click

        On Error GoTo ErrCond
        VB.Shell("explorer " & GetWorkPath(String.Empty), VB.AppWinStyle.NormalFocus)
        Exit Sub
ErrCond:
        Call GenericError(Err, "IADD:2007")

    End Sub

    ''' <summary>
    ''' The order matters: the dates are reloaded and the captions refreshed only after a successful
    ''' save. If the save fails, the form stays open so the entries can be corrected.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        If DoSettingsSave() Then
            GetFormMainMenu.ForceReLoadDates()

            UpdateCaptions(Me)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a numeric value between minValue and MaxValue inclusive. On any other
    ''' input it overwrites the box and returns False. For a range of 1 to 50, an entry of 0 becomes
    ''' 1; for a range of 0 to 50, an entry of -3 becomes 50.
    ''' </summary>
    Public Function CheckEnteredValue(ByRef txtBox As TextBox, ByRef ValueName As String, ByRef minValue As Single, ByRef MaxValue As Single) As Boolean

        If Trim(txtBox.Text) <> "" And IsNumeric(txtBox.Text) Then
            ' A value above the range is reset to MaxValue, and focus returns to the box so the
            ' user sees the change.
            If CDbl(txtBox.Text) > MaxValue Then
                MsgBox(Lt("The") & " " & ValueName & " " & Lt("entered is greater than maximum value of") & " " & MaxValue & ".", MsgBoxStyle.OkOnly, "iAddress™")
                txtBox.Text = MaxValue
                txtBox.Focus()
                CheckEnteredValue = False
            ElseIf CDbl(txtBox.Text) < minValue Then
                MsgBox(Lt("The") & " " & ValueName & " " & Lt("entered is less than minimum value of") & " " & minValue & ".", MsgBoxStyle.OkOnly, "iAddress™")
                ' A zero or negative minimum is never used as the replacement; MaxValue is used
                ' instead. Unlike the other failures, this branch leaves focus where it is.
                If minValue > 0 Then
                    txtBox.Text = minValue
                Else
                    txtBox.Text = MaxValue
                End If

                CheckEnteredValue = False
            Else
                CheckEnteredValue = True
            End If

        ElseIf Trim(txtBox.Text) <> "" Then
            MsgBox(Lt("The default size of") & " " & ValueName & " " & Lt("is Invalid."), MsgBoxStyle.OkOnly, "iAddress™")
            txtBox.Text = MaxValue
            txtBox.Focus()
            CheckEnteredValue = False
        ElseIf Trim(txtBox.Text) = "" Then
            txtBox.Text = MaxValue
            txtBox.Focus()
            CheckEnteredValue = False
        End If

    End Function

    Private Sub CmdSpecifyBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSpecifyBrowse.Click
        Dim sFile As String
        sFile = ShowBrowseForFolder(Me, Lt("Select a folder for the data"), 0)
        If sFile <> "" Then txtSpecifyLocation.Text = sFile
    End Sub

    ''' <summary>
    ''' All control values are filled in by LoadSettings when the form loads.
    ''' </summary>
    Private Sub FormSettings2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        LoadSettings()

    End Sub

    ''' <summary>
    ''' Maps the four fixed captions to codes 4001 to 4004; any other text, including an empty
    ''' combo, gives -1. These captions must match those added by PopulateOELLikeComboBox exactly,
    ''' apart from case.
    ''' </summary>
    Public Function GetOELLikeSelection(ByRef cmb As ComboBox) As Short

        If cmb.Text = "Every Piece" Then
            GetOELLikeSelection = 4004
        ElseIf cmb.Text = "First piece" Then
            GetOELLikeSelection = 4001
        ElseIf cmb.Text = "Last piece" Then
            GetOELLikeSelection = 4002
        ElseIf cmb.Text = "First & Last piece" Then
            GetOELLikeSelection = 4003
        Else
            GetOELLikeSelection = -1
        End If

    End Function

    ''' <summary>
    ''' Items are appended without clearing the list first. A code outside 4001 to 4004 leaves the
    ''' text unset. For example, i = 4003 selects "First &amp; Last piece", which
    ''' GetOELLikeSelection maps back to 4003.
    ''' </summary>
    Public Sub PopulateOELLikeComboBox(ByRef cmb As ComboBox, ByRef i As Short)

        cmb.Items.Add("Every Piece")
        cmb.Items.Add("First piece")
        cmb.Items.Add("Last piece")
        cmb.Items.Add("First & Last piece")

        If i = 4004 Then
            cmb.Text = "Every Piece"
        ElseIf i = 4001 Then
            cmb.Text = "First piece"
        ElseIf i = 4002 Then
            cmb.Text = "Last piece"
        ElseIf i = 4003 Then
            cmb.Text = "First & Last piece"
        End If

    End Sub

    ''' <summary>
    ''' Both option handlers act only for the button that became checked, because CheckedChanged
    ''' also fires for the button being cleared. Choosing Default disables the location controls and
    ''' fills the box with GetDefaultWorkPath, replacing any custom path typed earlier.
    ''' </summary>
    Private Sub OptWorkPathDefault_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optWorkPathDefault.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            txtSpecifyLocation.Enabled = optWorkPathSpecify.Checked
            cmdSpecifyBrowse.Enabled = optWorkPathSpecify.Checked
            If optWorkPathDefault.Checked Then
                txtSpecifyLocation.Text = GetDefaultWorkPath()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing Specify enables the location controls but keeps the current text, which is the
    ''' default path if Default was selected before.
    ''' </summary>
    Private Sub OptWorkPathSpecify_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optWorkPathSpecify.CheckedChanged
        If CType(eventSender, RadioButton).Checked Then
            txtSpecifyLocation.Enabled = optWorkPathSpecify.Checked
            cmdSpecifyBrowse.Enabled = optWorkPathSpecify.Checked
        End If
    End Sub

    ''' <summary>
    ''' Lets through only the digits 0 to 9 (Keys.D0 to Keys.D9 share the ASCII digit codes 48 to
    ''' 57) and Backspace (8). Any other key becomes Chr(0) and is marked handled, so it never
    ''' reaches the box.
    ''' </summary>
    Private Sub TxtOELstars_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOELstars.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If (KeyAscii < Keys.D0 Or KeyAscii > Keys.D9) And KeyAscii <> 8 Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' When focus leaves the box, any value below 2 is reset to 2 before the warning appears; blank
    ''' text counts, because Val reads it as 0.
    ''' </summary>
    Private Sub TxtOELstars_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOELstars.Leave

        If Val(txtOELstars.Text) < 2 Then
            txtOELstars.Text = "2"
            MsgBox(Lt("USPS standards require a minimum of 2 stars preceeding the Optional Endorsement Line."), MsgBoxStyle.Critical, GetFormMainMenu.Text)

        End If


    End Sub

End Class
