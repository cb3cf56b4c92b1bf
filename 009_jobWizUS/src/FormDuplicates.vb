' Collects the duplicate-detection settings for the current job in one wizard step, storing
' checkbox and text values in JobFlow(JobNumber).dupeOption. On Next, GrabInfo copies the form
' first, then optional save dialogs pick report file names, and cancelling either dialog leaves
' the form open. The form then closes and, for each export option checked, sets DoExport and shows
' a modal FormExport before GotoNextScreenWiz moves on. On load, controls that need merged input
' and the name criteria the last file lacks are disabled, and the kill file defaults to 2 when
' unset.
Option Strict Off
Option Explicit On


Friend Class FormDuplicates
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds chkExportCommon's state, captured just before Me.Close, and read afterwards to decide
    ''' whether the common-records export dialog is shown.
    ''' </summary>
    Dim commonExport As Boolean

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Dim result As Short
        result = MsgBox(Lt("Are you sure you want to cancel the job wizard?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Cancel"))
        If result = MsgBoxResult.Yes Then
            'clear all entries of the JobFlow collection
            Array.Clear(JobFlow, 0, JobFlow.Length)
            Me.Close()
            globalJwizCancel = True
        Else
            globalJwizCancel = False
        End If
    End Sub

    Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click

        ' Runs before any dialog, so the criteria are already stored in dupeOption even if the
        ' user cancels a save dialog below.
        GrabInfo()

        With JobFlow(JobNumber).dupeOption
            'Report files
            If chkSaveDuplicateReport.Checked = True Then

                Using sFD As New SaveFileDialog()
                    sFD.Title = Lt("Save Duplicate Records Report")
                    sFD.Filter = "Text Files (*.txt)|*.txt"
                    sFD.FileName = "DupeRep.txt"

                    ' Cancelling returns without closing the form, so the common report dialog and
                    ' both exports are skipped for this click.
                    If sFD.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub

                    .dupeReportFilename = sFD.FileName

                End Using
            End If

            If chkSaveCommonReport.Checked = True Then

                Using sFD As New SaveFileDialog()
                    sFD.Title = Lt("Save Common Records Report")
                    sFD.Filter = "Text Files (*.txt)|*.txt"
                    sFD.FileName = "CommRep.txt"

                    If sFD.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    .commonReportFilename = sFD.FileName

                End Using
            End If

        End With
        commonExport = Me.chkExportCommon.Checked
        Me.Close()

        If chkExportDuplicates.Checked = True Then
            JobFlow(JobNumber).automationExportOption.DoExport = True
            ' The constructor gets 1 here and 2 for the common-records export below, and both
            ' exports set DoExport first.
            Using frmExport_Renamed As New FormExport(1)
                frmExport_Renamed.Text = Lt("Export Duplicates")
                frmExport_Renamed.ShowDialog(Me)
            End Using
        End If

        If commonExport = True Then
            JobFlow(JobNumber).automationExportOption.DoExport = True
            Using frmExport_Renamed As New FormExport(2)
                frmExport_Renamed.Text = Lt("Export Common Records")
                frmExport_Renamed.ShowDialog(Me)
            End Using
        End If

        ' Runs only after any export dialogs have been closed, since each is shown modally.
        GotoNextScreenWiz("DUPLICATES")
    End Sub


    Private Sub Cmdprevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious.Click
        MovePreviousForm()
        Me.Close()
    End Sub

    Private Sub GrabInfo()
        With JobFlow(JobNumber).dupeOption
            ' killFile is a 1-based position in jfi, with 0 meaning unset, so the default of 2
            ' selects jfi(1), the second input file.
            If .killFile = 0 Then
                .killFile = 2
            End If
            .checkAddress1 = Me.chkAdd1.Checked
            .checkAddress2 = Me.chkAdd2.Checked
            .checkCity = Me.chkCity.Checked
            .deleteDupes = Me.chkDelete.Checked
            ' When unchecked, the duplicate export is turned off and its option flags keep whatever
            ' values they already held.
            .exportDuplicate = Me.chkExportDuplicates.Checked
            If Me.chkExportDuplicates.Checked Then
                ' Both option values are stored as they are, so whichever radio button is checked
                ' becomes True and the other False.
                .exportDupes = optDupes.Checked
                .exportDupesPlusOriginal = optDupesAndOriginal.Checked
            End If
            .exportCommon = Me.chkExportCommon.Checked
            .checkFname = Me.chkFirstName.Checked
            .ignoreRural = Me.chkIgnoreRuralAddress.Checked
            .blankNamesAreDupes = Me.chkBlankAsDupe.Checked
            .checkLname = Me.chkLastName.Checked
            .checkName1 = Me.chkNameLine1.Checked
            .checkName2 = Me.chkNameLine2.Checked
            .checkName3 = Me.chkNameLine3.Checked
            .partialName = Me.chkPartialNames.Checked
            ' The percentage text is converted with GetAnyDouble rather than parsed directly.
            .percentMatch = GetAnyDouble(Me.txtPercent.Text)
            .checkPC = Me.chkZipCode.Checked
            .checkProv = Me.chkState.Checked
            .subtract = Me.chkSubtract.Checked
        End With

    End Sub

    Private Sub CmdSelectKillFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectKillFile.Click

        Using killFileForm As New FormDupeSelectKillFile

            ' Places the dialog offset from this form's top-left corner by half the dialog's own
            ' size; for example, a form at (100,100) and a 400x300 dialog give (300,250).
            killFileForm.Location = New Point(Me.Location.X + (killFileForm.Size.Width \ 2), Me.Location.Y + (killFileForm.Size.Height \ 2))
            killFileForm.ShowDialog()

        End Using

        ' Refreshes the label afterwards, because the dialog may have changed the selected kill
        ' file.
        DisplayKillFile()

    End Sub

    Private Sub Jwiz_frmDuplicates_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        UpdateCaptions(Me)

        Me.Size = New Size(500, 450)

        'enable subtract only if more than one file is input
        If JobFlow(JobNumber).doMerge = True Then
            cmdSelectKillFile.Enabled = True
            chkSubtract.Enabled = True
            Me.chkExportCommon.Enabled = True
            Me.chkSaveCommonReport.Enabled = True
            DisplayKillFile()
        Else
            cmdSelectKillFile.Enabled = False
            chkSubtract.Enabled = False
            Me.chkExportCommon.Enabled = False
            Me.chkSaveCommonReport.Enabled = False
        End If

        'disable the name criteria that the last file has no column for
        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).fNameColumn = "" Then
            chkFirstName.Enabled = False
        Else
            chkFirstName.Enabled = True
        End If
        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).lNameColumn = "" Then
            chkLastName.Enabled = False
        Else
            chkLastName.Enabled = True
        End If
        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name1Column = "" Then
            chkNameLine1.Enabled = False
        Else
            chkNameLine1.Enabled = True
        End If
        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name2Column = "" Then
            chkNameLine2.Enabled = False
        Else
            chkNameLine2.Enabled = True
        End If
        If JobFlow(JobNumber).jfi(JobFlow(JobNumber).numFiles - 1).name3Column = "" Then
            chkNameLine3.Enabled = False
        Else
            chkNameLine3.Enabled = True
        End If
    End Sub

    Private Sub DisplayKillFile()

        With JobFlow(JobNumber)

            ' Applies the same default as GrabInfo, so the label can be shown before any Next
            ' click has stored a value.
            If .dupeOption.killFile = 0 Then
                .dupeOption.killFile = 2
            End If

            ' Prefers currentTableName when it is non-blank and falls back to tableName; the label
            ' shows the input file name, a line break, " - " and the table name.
            If Not String.IsNullOrWhiteSpace(.jfi(.dupeOption.killFile - 1).currentTableName) Then
                lblSelectedKillFile.Text = (IO.Path.GetFileName(.jfi(.dupeOption.killFile - 1).InputFile)) + vbCrLf + " - " + (.jfi(.dupeOption.killFile - 1).currentTableName)
            Else
                lblSelectedKillFile.Text = (IO.Path.GetFileName(.jfi(.dupeOption.killFile - 1).InputFile)) + vbCrLf + " - " + (.jfi(.dupeOption.killFile - 1).tableName)
            End If

        End With

    End Sub

End Class
