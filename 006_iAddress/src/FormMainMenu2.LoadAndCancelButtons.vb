' Sets up the main menu form and handles its cancel buttons. Cancel requests go to address
' correction (US or Canadian, chosen by ImpFile.currentCountryMode), to NCOA processing for both
' countries, or to AddressMiner. Red data-date labels act as links: depending on the error text
' the start-date functions return, they open the updates flow or the settings dialog. Renaming the
' job moves the working .pjf64 file to a new path, and ImpFile's database and recordset handles
' are reopened on that new file. Option Compare Text makes string comparisons in this file, such
' as the error-text checks, case-insensitive.
Option Compare Text

Imports AddressMiner
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.IO
Imports iAddress.OrderBusinessLayer
Imports iAddress.OrderDataAccessLayer
Imports iAddress.iAddressDataModels
Imports iAddress.iAddressDataBase
Imports System.Threading
Imports System.Web.UI
Imports System.ComponentModel

Partial Friend Class FormMainMenu2
    Inherits System.Windows.Forms.Form

    Public WithEvents lblMergedFilesHeader As System.Windows.Forms.Label
    Public WithEvents lblSortedRecordCount As System.Windows.Forms.Label
    Public WithEvents lblSortedCountWord As System.Windows.Forms.Label

#Region " Global Variables "

    Private ReadOnly InfoVisibility As New InfoControlsVisibility
    Private newsFeedHtml As String = String.Empty
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Main Menu Form Control Events "
    Private Sub CmdADMCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdADMCancel.Click
        AddressMiner.Cancel()
    End Sub
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        ' Only the exact text "US_DB" takes the US path; any other mode, including an empty one,
        ' cancels the Canadian correction.
        If ImpFile.currentCountryMode = "US_DB" Then
            CancelCorrectionUS(0)
        Else
            CancelCorrectionCA()
        End If

        ' After the cancel request, INDICATORS receives all-false flags, the message "-1" and the
        ' value -1.
        Dim p As Boolean = False
        Dim ns As Boolean = False
        Dim busy As Boolean = False
        Dim msg As String = "-1"
        INDICATORS(p, ns, busy, msg, -1)

        Me.Cursor = System.Windows.Forms.Cursors.Default
        cmdCancel.Visible = False

    End Sub
    Private Sub CmdCancelNcoa_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancelNcoa.Click
        'Regular Ncoa CANADA
        RegularNcoaCancel()


        'Regular Ncoa US
        RegularUSNcoaCancel()
        ' Both the Canadian and US NCOA cancels are requested whatever is running; disabling the
        ' button stops repeated requests while the caption shows the cancelling state.
        cmdCancelNcoa.Enabled = False
        SetMainCaption(Lt("(Cancelling) ") & lblautoview.Text)

    End Sub
    Private Sub LblDMDDates_Click(eventSender As Object, eventArgs As EventArgs) Handles lblDMDDates.Click, lblDMDDatesData.Click
        ' Serves both the caption label and its data label; only a label drawn in red reacts to a
        ' click.
        If eventSender.GetType() Is GetType(Label) Then
            Dim lbl As Label = DirectCast(eventSender, Label)
            If lbl.ForeColor = Color.Red Then
                ' The "Invalid Data Files" check comes first, so if one date reports bad files and
                ' the other a bad path, updates are offered rather than settings.
                If DMDStartDate1() = "Invalid Data Files" Or CORStartDate1() = "Invalid Data Files" Then
                    GetUpdates(-1)
                ElseIf DMDStartDate1() = "Invalid Data Path" Or CORStartDate1() = "Invalid Data Path" Then
                    Using settings As New FormSettings2()
                        settings.ShowDialog(Me)
                    End Using
                End If
            End If
        End If
    End Sub
    Private Sub LblDMDDatesFuture_Click(eventSender As Object, eventArgs As EventArgs) Handles lblDMDDatesFuture.Click, lblDMDDatesFutureData.Click
        If eventSender.GetType() Is GetType(Label) Then
            Dim lbl As Label = DirectCast(eventSender, Label)
            If lbl.ForeColor = Color.Red Then
                ' Same rule as the current dates, applied to the second (future) date pair.
                If DMDStartDate2() = "Invalid Data Files" Or CORStartDate2() = "Invalid Data Files" Then
                    GetUpdates(-1)
                ElseIf DMDStartDate2() = "Invalid Data Path" Or CORStartDate2() = "Invalid Data Path" Then
                    Using settings As New FormSettings2()
                        settings.ShowDialog(Me)
                    End Using
                End If
            End If
        End If


    End Sub
    Private Sub LblJobName_Leave(eventSender As Object, eventArgs As EventArgs)
        lblJobName.Text = lblJobName.Text
        If ImpFile.JOBNAME <> lblJobName.Text Then
            Dim oldJobName As String = ImpFile.JOBNAME
            ImpFile.JOBNAME = lblJobName.Text
            Dim path As String = GetWorkPath(String.Concat(ImpFile.JOBNAME, ".pjf64"))
            ' If the new name maps to the current work file, nothing is moved or reopened.
            If path <> ImpFile.WorkName Then

                ' Dir returns an empty string when no file matches; declining the overwrite
                ' restores both the job name and the label.
                If Dir(path) <> "" Then
                    If MsgBox(Lt("There is already a file named ") & ImpFile.JOBNAME & ".pjf64" _
                          & Lt(" in the working/AutoSave directory. Do you want to overwrite this file?"),
                           MsgBoxStyle.YesNo, "iAddress™") = MsgBoxResult.No Then
                        ImpFile.JOBNAME = oldJobName
                        lblJobName.Text = oldJobName
                        Exit Sub
                    End If
                    Kill(path)
                End If

                ' The recordset is closed before its database, and both before compaction, so
                ' neither handle stays on the old file while CompactPJF copies it to the new path.
                If Not ImpFile.Rstemp Is Nothing Then
                    ImpFile.Rstemp.Close()
                    ImpFile.Rstemp = Nothing
                End If
                If Not ImpFile.DbTemp Is Nothing Then
                    ImpFile.DbTemp.Close()
                    ImpFile.DbTemp = Nothing
                End If

                CompactPJF(ImpFile.WorkName, path)

                ' WorkName must be updated before reopening, since OpenDatabase reads it to open
                ' the compacted copy and its "addlist" table.
                ImpFile.WorkName = path

                ImpFile.DbTemp = DBADO.OpenDatabase(ImpFile.WorkName)
                ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet("addlist")
            End If
        End If

    End Sub
    Private Sub FrmMainMenu_Activated(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Activated
        ' Resyncs the label with ImpFile.JOBNAME on every activation, so a name changed elsewhere
        ' shows when the form regains focus.
        lblJobName.Text = ImpFile.JOBNAME
        DisableOptions()
    End Sub

    Private Sub SetCopyright()
        ' Get application version
        Dim AppInfo As System.Diagnostics.FileVersionInfo
        AppInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Dim ver As String = AppInfo.FileMajorPart.ToString + "." + AppInfo.FileMinorPart.ToString + "." + AppInfo.FileBuildPart.ToString + "." + AppInfo.FilePrivatePart.ToString("000")
        lblCopyright.Text = String.Concat(Lt("Copyright"), Space(1), System.DateTime.Now.ToString("yyyy"), System.Environment.NewLine, Lt("version"), Space(1), ver)
    End Sub
    Private Sub FrmMainMenu_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter FrmMainMenu_Load")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Reset and Start after StartNew restart the timer, so the logged elapsed time covers only
        ' LoadMainMenuForm.
        sw.Reset()
        sw.Start()
        LoadMainMenuForm()
        sw.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit FrmMainMenu_Load:" + sw.Elapsed.ToString)
    End Sub

#End Region


End Class
