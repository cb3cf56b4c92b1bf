' Collects the NCOA export settings for the current job as one modal step of a wizard.
' JobWizNCOAExport shows the form and returns backPressed, which the Back, Cancel and Next buttons
' set before hiding it. On Shown, SetupForm copies any saved settings from
' JobFlow(JobNumber).moveUpdateOption into the controls. Next validates the filename and
' delimiter, then GrabInfo writes the controls back to the same record. The chosen format decides
' which of the delimiter, header-row and quote options can be edited.
Imports CanLCOMLib
Imports CanPocCOMLib
Imports jobWizcdcCOMLib
Imports jobWizDal

Friend Class FormNCOAexport
    ''' <summary>
    ''' Last valid index of DBType, used by DBType_Leave to restore the combo when typed text
    ''' matches no item; set to 6 on load.
    ''' </summary>
    Private holdIndex As Integer
    ''' <summary>
    ''' Wizard result read by JobWizNCOAExport: 1 for Back, -1 for Cancel, 0 for Next; reset to 0
    ''' before each showing.
    ''' </summary>
    Dim backPressed As Integer

    Private Sub CmdBack_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdBack.Click
        backPressed = 1
        Me.Hide()
    End Sub
    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        backPressed = -1
        Me.Hide()
    End Sub
    Private Sub CmdGetFilename_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdGetFilename.Click
        Dim SaveCD1 As New Windows.Forms.SaveFileDialog

        ' Same delimiter check as Next, so the dialog is not opened for a custom-delimited file
        ' with no delimiter.
        If (DBType.Text = "Specify Delimiter" And txtDelimiter.Text = "") Then
            Dim tmpString As String = "Please specify a delimiter."
            MsgBox(Lt(tmpString), vbInformation, Me.Text)
            txtDelimiter.Focus()
            Exit Sub
        End If
        ' Builds a single-entry filter such as "Comma Delimited (*.csv)|*.csv"; a format unknown
        ' to GetExtension gives "(*)|*".
        SaveCD1.Filter = DBType.Text & " (*" & GetExtension(DBType.Text) & ")|*" & GetExtension(DBType.Text)
        SaveCD1.InitialDirectory = GetUserOutputPath()
        If SaveCD1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        txtFilename.Text = SaveCD1.FileName

    End Sub
    Private Sub CmdNext_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdNext.Click
        ' The filename is checked before the delimiter, so only the first problem is reported on
        ' each click.
        If Trim(txtFilename.Text) = "" Then
            Dim tmpString As String = "A filename must be specified for export."
            MsgBox(Lt(tmpString), vbInformation, Me.Text)
            Exit Sub
        End If
        If (DBType.Text = "Specify Delimiter" And txtDelimiter.Text = "") Then
            Dim tmpString As String = "Please specify a delimiter."
            MsgBox(Lt(tmpString), vbInformation, Me.Text)
            txtDelimiter.Focus()
            Exit Sub
        End If
        ' Settings are saved only on Next; Back and Cancel hide the form without touching the job
        ' record.
        GrabInfo()
        backPressed = 0
        Me.Hide()
    End Sub
    Private Sub GrabInfo()
        With JobFlow(JobNumber).moveUpdateOption
            ' If no radio button is checked, the stored export choice is left as it was.
            If (optAll.Checked = True) Then
                .NcoaExportWhichExport = WhichExport_Type.All
            ElseIf (optMatches.Checked = True) Then
                .NcoaExportWhichExport = WhichExport_Type.Match
            ElseIf (optNixies.Checked = True) Then
                .NcoaExportWhichExport = WhichExport_Type.Nix
            End If
            .NcoaExportNCOAvalues = chkNCOA.Checked
            .NcoaExportORIGvalues = chkOriginal.Checked
            .NcoaExportCORRvalues = chkCorrect.Checked
            .NcoaExportCMAvalues = chkExportCMA.Checked
            .NcoaExportFilename = txtFilename.Text
            .NcoaExportType = DBType.Text
            .NcoaExportHeaderRow = chkHeaderRow.Checked
            .NcoaExportQuotes = chkQuotes.Checked
            .NcoaExportDelimiter = txtDelimiter.Text
        End With
    End Sub
    Public Sub SetupForm()
        With JobFlow(JobNumber).moveUpdateOption
            ' Radio buttons are set before chkNCOA so that the saved check state below overrides
            ' the value their CheckedChanged handlers force.
            Select Case (.NcoaExportWhichExport)
                Case WhichExport_Type.All
                    optAll.Checked = True
                Case WhichExport_Type.Nix
                    optNixies.Checked = True
                Case WhichExport_Type.Match
                    optMatches.Checked = True
            End Select
            chkNCOA.Checked = .NcoaExportNCOAvalues
            chkOriginal.Checked = .NcoaExportORIGvalues
            chkCorrect.Checked = .NcoaExportCORRvalues
            chkExportCMA.Checked = .NcoaExportCMAvalues

            txtFilename.Text = .NcoaExportFilename
            ' Setting Text can select another item and raise SelectedIndexChanged, which clears
            ' the header-row and quote boxes for non-delimited formats; setting them after this
            ' keeps the saved values.
            DBType.Text = .NcoaExportType

            chkHeaderRow.Checked = .NcoaExportHeaderRow
            chkQuotes.Checked = .NcoaExportQuotes
            txtDelimiter.Text = .NcoaExportDelimiter
        End With
    End Sub
    Private Sub FormNCOAexport_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        DBType.Items.Clear()
        DBType.Items.Add("MS Access ACCDB")
        DBType.Items.Add("Access 2000")
        DBType.Items.Add("DBase III")
        DBType.Items.Add("DBase IV")
        DBType.Items.Add("DBase V")
        DBType.Items.Add("Excel 97")
        DBType.Items.Add("Excel 2007 (XLSX)")
        DBType.Items.Add("Comma Delimited")
        DBType.Items.Add("Tab Delimited")
        DBType.Items.Add("Fixed Length")
        DBType.Items.Add("Specify Delimiter")
        ' Index 6 is "Excel 2007 (XLSX)" in the list above, the default format until SetupForm
        ' restores a saved one.
        holdIndex = 6
        DBType.SelectedIndex = 6
    End Sub
    Public Function JobWizNCOAExport() As Integer
        backPressed = 0
        Me.ShowDialog()
        JobWizNCOAExport = backPressed
    End Function
    ''' <summary>
    ''' All and Matches both force NCOA values on; only Nixies, below, turns them off and locks the
    ''' box.
    ''' </summary>
    Private Sub OptAll_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optAll.CheckedChanged
        If CType(eventSender, Windows.Forms.RadioButton).Checked Then
            chkNCOA.Checked = True
            chkNCOA.Enabled = True
        End If
    End Sub
    Private Sub OptMatches_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optMatches.CheckedChanged
        If CType(eventSender, Windows.Forms.RadioButton).Checked Then
            chkNCOA.Checked = True
            chkNCOA.Enabled = True
        End If
    End Sub
    Private Sub OptNixies_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optNixies.CheckedChanged
        If CType(eventSender, Windows.Forms.RadioButton).Checked Then
            chkNCOA.Checked = False
            chkNCOA.Enabled = False
        End If
    End Sub
    Private Sub TxtDelimiter_KeyPress(eventSender As Object, eventArgs As Windows.Forms.KeyPressEventArgs) Handles txtDelimiter.KeyPress
        ' Clearing the text before the key is applied keeps only the most recently typed character
        ' as the delimiter.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        txtDelimiter.Text = ""
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A null character is swallowed instead of being inserted.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Maps a DBType entry to the extension used in the save dialog filter; the three DBase
    ''' versions share ".dbf", and Fixed Length and Specify Delimiter share ".txt".
    ''' </summary>
    Private Function GetExtension(ByRef outType As String) As String
        Select Case (outType)
            Case "MS Access ACCDB"
                Return ".accdb"
            Case "Access 2000"
                Return ".mdb"
            Case "DBase III", "DBase IV", "DBase V"
                Return ".dbf"
            Case "Excel 2007 (XLSX)"
                Return ".xlsx"
            Case "Excel 97"
                Return ".xls"
            Case "Comma Delimited"
                Return ".csv"
            Case "Tab Delimited"
                Return ".tab"
            Case "Fixed Length", "Specify Delimiter"
                Return ".txt"
            Case Else
                Return ""
        End Select
    End Function
    Private Sub DBType_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles DBType.SelectedIndexChanged

        If (DBType.Text = "Specify Delimiter") Then
            txtDelimiter.Enabled = True
            lblDelimiter.Enabled = True
        Else
            txtDelimiter.Enabled = False
            lblDelimiter.Enabled = False
        End If
        ' Header row and quoting apply only to delimited text output; for other formats they are
        ' unchecked as well as disabled, so GrabInfo does not save stale choices.
        If (DBType.Text = "Comma Delimited" Or DBType.Text = "Tab Delimited" Or DBType.Text = "Specify Delimiter") Then
            chkQuotes.Enabled = True
            chkHeaderRow.Enabled = True
        Else
            chkHeaderRow.Checked = False
            chkHeaderRow.Enabled = False
            chkQuotes.Checked = False
            chkQuotes.Enabled = False
        End If
    End Sub
    Private Sub DBType_Leave(eventSender As Object, eventArgs As EventArgs) Handles DBType.Leave
        Dim testString As String
        Dim i As Integer
        testString = DBType.Text
        ' SelectedIndex is -1 when the user has typed free text. An item with equal text is
        ' selected; otherwise the combo falls back to holdIndex. For example, typing "Tab
        ' Delimited" selects index 8, while text matching no item reverts to the previous format.
        If (DBType.SelectedIndex = -1) Then
            For i = 0 To DBType.Items.Count - 1
                If (testString = DBType.Items(i).ToString) Then
                    holdIndex = i
                    DBType.SelectedIndex = i
                    ' Leaving here skips the delimiter block below; setting SelectedIndex raises
                    ' SelectedIndexChanged, which applies the same enable rules.
                    Exit Sub
                End If
            Next i
            DBType.SelectedIndex = holdIndex
        Else
            holdIndex = DBType.SelectedIndex
        End If

        If (DBType.Text = "Specify Delimiter") Then
            txtDelimiter.Enabled = True
            lblDelimiter.Enabled = True
        Else
            txtDelimiter.Enabled = False
            lblDelimiter.Enabled = False
        End If
    End Sub
    Private Sub FormNCOAexport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)

        ' A blank saved filename means the step has not been completed before, so the load-time
        ' defaults are kept.
        If jobFlow(jobWiz.JWiz_modGlobals.JobNumber).moveUpdateOption.NcoaExportFilename <> "" Then
            SetupForm()
        End If
    End Sub

End Class
