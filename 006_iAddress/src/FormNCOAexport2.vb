' Collects the options for an NCOA export in a modal dialog and hands them to ExportNCOA. A caller
' opens it through DoNcoaExport or DoNcoaExportUS, which preselects a record option, fills the
' format list and shows the form. The export button asks for a target file whose extension comes
' from GetExtension, then disables the form while the export runs. holdIndex is shared between
' DoNcoaExport and DBType_Leave so that a typed format name that matches nothing falls back to the
' last valid choice. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Friend Class FormNCOAexport2

    ''' <summary>
    ''' Index of the last valid format in DBType, which DBType_Leave restores when the typed text
    ''' matches no item.
    ''' </summary>
    Dim holdIndex As Integer
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Hide()
    End Sub

    Private Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click

        ' A custom delimiter must be non-empty before the file dialog opens.
        If (DBType.Text = "Specify Delimiter") And txtDelimiter.Text = "" Then
            Dim Msg As String = "Please specify a delimiter."
            MsgBox(Lt(Msg), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
            txtDelimiter.Focus()
            Exit Sub
        End If
        ' For "Comma Delimited" the filter becomes "Comma Delimited (*.csv)|*.csv". An unlisted
        ' format gets an empty extension, giving "(*)|*".
        Using ofdSaveFile As New System.Windows.Forms.SaveFileDialog With {.Filter = DBType.Text & " (*" & GetExtension((DBType.Text)) & ")|*" & GetExtension((DBType.Text))}
            With ofdSaveFile
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                ' Finally re-enables the controls and closes the form even if ExportNCOA throws. A
                ' cancelled dialog exits earlier and leaves the form open.
                Try
                    EnableAll(False)
                    Dim Msg As String = ExportNCOA(Me, DBType.Text, .FileName, "")
                    If Msg <> "" Then MsgBox(Msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
                Finally
                    EnableAll(True)
                    Me.Close()
                End Try
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Maps a format name to its file extension. Any name not listed returns an empty string.
    ''' </summary>
    Private Function GetExtension(ByRef outType As String) As String
        Dim retType As String
        Select Case outType
            Case "MS Access ACCDB"
                retType = ".accdb"
            Case "Access 2000"
                retType = ".mdb"
            Case "DBase III", "DBase IV", "DBase V"
                retType = ".dbf"
            Case "Excel 2007 (XLSX)"
                retType = ".xlsx"
            Case "Excel 97"
                retType = ".xls"
            Case "Comma Delimited"
                retType = ".csv"
            Case "Tab Delimited"
                retType = ".tab"
            Case "Fixed Length", "Specify Delimiter"
                retType = ".txt"
            Case Else
                retType = ""
        End Select
        Return retType
    End Function

    Private Sub DBType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBType.SelectedIndexChanged
        UpdateExportType()
    End Sub

    ''' <summary>
    ''' The quote and header-row options apply only to the three delimited text formats. For every
    ''' other format they are unchecked as well as disabled, so stale ticks are not carried into the
    ''' export.
    ''' </summary>
    Private Sub UpdateExportType()
        If DBType.Text = "Specify Delimiter" Then
            txtDelimiter.Enabled = True
            lblDelimiter.Enabled = True
        Else
            txtDelimiter.Enabled = False
            lblDelimiter.Enabled = False
        End If
        If DBType.Text = "Comma Delimited" Or DBType.Text = "Tab Delimited" Or DBType.Text = "Specify Delimiter" Then
            chkQuotes.Enabled = True
            chkHeaderRow.Enabled = True
        Else
            chkHeaderRow.Checked = False
            chkHeaderRow.Enabled = False
            chkQuotes.Checked = False
            chkQuotes.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Handles text typed into the combo. An exact match, ignoring case, selects that item. For
    ''' example, "tab delimited" selects index 5. Setting SelectedIndex raises SelectedIndexChanged,
    ''' which refreshes the delimiter state before the early exit. If nothing matches, the selection
    ''' reverts to holdIndex.
    ''' </summary>
    Private Sub DBType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBType.Leave
        Dim I As Integer
        Dim tmp As String

        tmp = DBType.Text
        If DBType.SelectedIndex = -1 Then
            For I = 0 To DBType.Items.Count - 1
                If tmp = DBType.Items(I).ToString Then
                    holdIndex = I
                    DBType.SelectedIndex = I
                    Exit Sub
                End If
            Next
            DBType.SelectedIndex = holdIndex
        Else
            holdIndex = DBType.SelectedIndex
        End If
        If DBType.Text = "Specify Delimiter" Then
            txtDelimiter.Enabled = True
            lblDelimiter.Enabled = True
        Else
            txtDelimiter.Enabled = False
            lblDelimiter.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' "All" and "Matches" both require chkNCOA checked and enabled. "Nixies" clears and disables
    ''' it.
    ''' </summary>
    Private Sub OptAll_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAll.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            chkNCOA.Checked = True
            chkNCOA.Enabled = True
        End If
    End Sub

    Private Sub OptMatches_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMatches.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            chkNCOA.Checked = True
            chkNCOA.Enabled = True
        End If
    End Sub

    Private Sub OptNixies_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optNixies.CheckedChanged
        If CType(eventSender, System.Windows.Forms.RadioButton).Checked Then
            chkNCOA.Checked = False
            chkNCOA.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Unchecks and hides the CMA and CDL checkboxes before running the shared setup, so they
    ''' cannot be selected.
    ''' </summary>
    Sub DoNcoaExportUS(ByRef typeIn As Short)
        Me.chkExportCMA.Checked = False
        Me.chkExportCMA.Visible = False
        Me.chkExportCDL.Checked = False
        Me.chkExportCDL.Visible = False
        DoNcoaExport(typeIn)

    End Sub
    ''' <summary>
    ''' typeIn 0 selects matches, 1 selects nixies, and any other value selects all.
    ''' </summary>
    Sub DoNcoaExport(ByRef typeIn As Short)
        UpdateCaptions(Me)
        If typeIn = 0 Then
            Me.optMatches.Checked = True
        ElseIf typeIn = 1 Then
            Me.optNixies.Checked = True
        Else
            Me.optAll.Checked = True
        End If

        Me.DBType.Items.Clear()
        Me.DBType.Items.Add("Access 2000")
        Me.DBType.Items.Add("DBase III")
        Me.DBType.Items.Add("DBase IV")
        Me.DBType.Items.Add("DBase V")
        Me.DBType.Items.Add("Comma Delimited")
        Me.DBType.Items.Add("Tab Delimited")
        Me.DBType.Items.Add("Fixed Length")
        Me.DBType.Items.Add("Specify Delimiter")
        ' Index 6 is "Fixed Length" in the list just built. The default selection and holdIndex
        ' must agree.
        holdIndex = 6
        Me.DBType.SelectedIndex = 6

        ' Blocks until the dialog is hidden or closed by Cancel or Export.
        Me.ShowDialog()
        Me.Close()

    End Sub

    Private Sub TxtDelimiter_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDelimiter.KeyPress
        Dim KeyAscii As Integer = Asc((eventArgs.KeyChar))
        ' Clearing the box before each key lets the typed character replace the previous one, so
        ' the delimiter stays a single character.
        txtDelimiter.Text = ""
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Disabling every top-level control blocks input during the export. Re-enabling them all would
    ''' also enable chkNCOA and the format-dependent controls, so the same rules as the radio and
    ''' format handlers are applied again afterwards.
    ''' </summary>
    Private Sub EnableAll(ByRef on_off As Boolean)
        Dim objControl As System.Windows.Forms.Control
        If on_off Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            For Each objControl In Me.Controls
                objControl.Enabled = True
            Next
            If optAll.Checked OrElse optMatches.Checked Then
                chkNCOA.Checked = True
                chkNCOA.Enabled = True
            Else
                chkNCOA.Checked = False
                chkNCOA.Enabled = False
            End If
            UpdateExportType()
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            For Each objControl In Me.Controls
                objControl.Enabled = False
            Next
        End If

    End Sub


    ''' <summary>
    ''' UpdateCaptions also runs in DoNcoaExport before the dialog is shown.
    ''' </summary>
    Private Sub FormNCOAexport2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
End Class
