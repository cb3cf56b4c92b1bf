' Shows a modal dialog that splits the working address list by country and optionally by whether
' records are uncoded, then exports the chosen records and can delete them. StartSplitDatabase
' counts records per country through GetCount, lays out the form for the current program state,
' fills the format list and opens the dialog. On save, CheckCheckboxes records which groups are
' both ticked and non-empty, SaveSplitJob turns those into a WHERE clause for FormExportDatabase2,
' and the counts are then refreshed. The shared ImpFile.DbTemp and ImpFile.Rstemp objects are
' closed and reopened around deletes.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class FormSplitDatabase2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each layout value has a CORRECT version, used after validation, and a SORT version, used
	''' after sorting; the SORT versions make room for the extra sort rows in Frame1 and Frame2.
	''' </summary>
	Private Const FRAME1_CORRECT_HEIGHT As Integer = 75
	Private Const FRAME1_SORT_HEIGHT As Integer = 110

	Private Const FRAME2_CORRECT_HEIGHT As Integer = 75
	Private Const FRAME2_SORT_HEIGHT As Integer = 119

	Private Const FRAME2_CORRECT_TOP As Integer = 80
	Private Const FRAME2_SORT_TOP As Integer = 108

	Private Const FRAME3_CORRECT_TOP As Integer = 157
	Private Const FRAME3_SORT_TOP As Integer = 226

	Private Const FRAME4_CORRECT_TOP As Integer = 278
	Private Const FRAME4_SORT_TOP As Integer = 354

	Private Const BTNSAVE_CORRECT_TOP As Integer = 284
	Private Const BTNSAVE_SORT_TOP As Integer = 354

	Private Const BTNEXIT_CORRECT_TOP As Integer = 317
	Private Const BTNEXIT_SORT_TOP As Integer = 394

	Private Const FORM_CORRECT_HEIGHT As Integer = 392
	Private Const FORM_SORT_HEIGHT As Integer = 466

	''' <summary>
	''' Set by updateCountryCounts. unkCount is whatever remains after CA, US and UK, and codedCount
	''' is whatever remains after uncoded records.
	''' </summary>
	Private canCount As Integer
	Private usaCount As Integer
	Private ukCount As Integer
	Private unkCount As Integer
    Private uncodedCount As Integer
    Private codedCount As Integer

	''' <summary>
	''' Set by CheckCheckboxes, and read by SaveSplitJob to build its filter, so CheckCheckboxes
	''' must run first.
	''' </summary>
	Private canCheck As Boolean
	Private usaCheck As Boolean
	Private ukCheck As Boolean
	Private unkCheck As Boolean

    ''' <summary>
    ''' Counts are taken before the form is laid out so the percentage labels are filled when the
    ''' dialog opens.
    ''' </summary>
    Public Sub StartSplitDatabase(ByRef parent As Form)

        Call updateCountryCounts()

        Call SetForm()
        ' The current choice is saved before Items.Clear so a format picked on an earlier visit
        ' survives. On the first visit, when the text is empty, it defaults to "Excel 97".
        Dim currentDB As String = IIf(DBType.Text = "", "Excel 97", DBType.Text)
        DBType.Items.Clear()
        DBType.Items.Add("MS Access ACCDB")
        DBType.Items.Add("Access 2000")
        DBType.Items.Add("DBase III")
        DBType.Items.Add("DBase IV")
        DBType.Items.Add("DBase V")
        DBType.Items.Add("Excel 2007 (XLSB)")
        DBType.Items.Add("Excel 2007 (XLSX)")
        DBType.Items.Add("Excel 97")
        DBType.Items.Add("Comma Delimited")
        DBType.Items.Add("Tab Delimited")
        DBType.Items.Add("Fixed Length")
        DBType.Items.Add("Specify Delimiter")
        DBType.Text = currentDB

        UpdateCaptions(Me)
        ' ShowDialog makes the call modal, so StartSplitDatabase returns only after the form is
        ' hidden.
        ShowDialog(parent)

    End Sub
    ''' <summary>
    ''' Moves the frames and buttons between the CORRECT and SORT layouts. Before validation the
    ''' designer layout is left as it is.
    ''' </summary>
    Private Sub SetForm()

        If ImpFile.LastState = modSetProgramState.StateBeforeValidation Then
            'do nothing
        ElseIf ImpFile.LastState = modSetProgramState.StateAfterValidation Then
            Me.Frame1.Height = FRAME1_CORRECT_HEIGHT
            Me.Frame2.Height = FRAME2_CORRECT_HEIGHT
            Me.Frame2.Top = FRAME2_CORRECT_TOP
            Me.Frame3.Top = FRAME3_CORRECT_TOP
            Me.Frame4.Top = FRAME4_CORRECT_TOP
            Me.cmdSave.Top = BTNSAVE_CORRECT_TOP
            Me.cmdExit.Top = BTNEXIT_CORRECT_TOP
            Me.Height = FORM_CORRECT_HEIGHT

            ' If this box was checked, unchecking it raises ChkUncoded_CheckStateChanged, which
            ' locks and clears the current database's country box again.
            Me.chkUncoded.CheckState = System.Windows.Forms.CheckState.Unchecked

        ElseIf ImpFile.LastState = modSetProgramState.StateAfterSort Then
            'Show all sort records
            Me.Frame1.Height = FRAME1_SORT_HEIGHT
            Me.Frame2.Height = FRAME2_SORT_HEIGHT
            Me.Frame2.Top = FRAME2_SORT_TOP
            Me.Frame3.Top = FRAME3_SORT_TOP
            Me.Frame4.Top = FRAME4_SORT_TOP
            Me.cmdSave.Top = BTNSAVE_SORT_TOP
            Me.cmdExit.Top = BTNEXIT_SORT_TOP
            Me.Height = FORM_SORT_HEIGHT
        End If

        'disable canada only access if already opened from within a canada only database
        If ImpFile.currentCountryMode = "CA_DB" Then
            Me.chkCAN.Enabled = False
            Me.chkUSA.Enabled = True
        ElseIf ImpFile.currentCountryMode = "US_DB" Then
            Me.chkCAN.Enabled = True
            Me.chkUSA.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds each percentage as count divided by ImpFile.recordcount. For example, 250 CA records
    ''' out of 1000 gives "25.00%", and the tooltip shows 250.
    ''' </summary>
    Private Sub updateCountryCounts()

        ' Moves to the last row and then the first, so the shared recordset is positioned at its
        ' start before counting.
        ImpFile.Rstemp.MoveLast()
        ImpFile.Rstemp.MoveFirst()

        canCount = GetCount("COUNTRY = 'CA'")
        usaCount = GetCount("COUNTRY = 'US'")
        ukCount = GetCount("COUNTRY = 'UK'")

        ' Nulls and other codes both fall into the unknown group by subtraction, which matches the
        ' NULL branch SaveSplitJob adds for unkCheck.
        unkCount = ImpFile.recordcount - canCount - usaCount - ukCount

        uncodedCount = GetCount("BAGBUN is null")

        codedCount = ImpFile.recordcount - uncodedCount

        ' An empty list shows 0% everywhere instead of dividing by zero.
        If ImpFile.recordcount = 0 Then
            lblCANpercent.Text = "0%"
            ToolTip1.SetToolTip(lblCANpercent, Lt("Total Records:") & "  " & 0)
            lblUSApercent.Text = "0%"
            ToolTip1.SetToolTip(lblUSApercent, Lt("Total Records:") & "  " & 0)
            lblUKpercent.Text = "0%"
            ToolTip1.SetToolTip(lblUKpercent, Lt("Total Records:") & "  " & 0)
            lblUNKPercent.Text = "0%"
            ToolTip1.SetToolTip(lblUNKPercent, Lt("Total Records:") & "  " & 0)
            lblUNCODEpercent.Text = "0%"
            ToolTip1.SetToolTip(lblUNCODEpercent, Lt("Total Records:") & "  " & 0)
            lblSORTpercent.Text = "0%"
            ToolTip1.SetToolTip(lblSORTpercent, Lt("Total Records:") & "  " & 0)

        Else
            lblCANpercent.Text = (CDbl(canCount) / CDbl(ImpFile.recordcount) * 100).ToString("#0.00") & "%"
            ToolTip1.SetToolTip(lblCANpercent, Lt("Total Records:") & "  " & CStr(canCount))
            lblUSApercent.Text = (CDbl(usaCount) / CDbl(ImpFile.recordcount) * 100).ToString("#0.00") & "%"
            ToolTip1.SetToolTip(lblUSApercent, Lt("Total Records:  ") & "  " & CStr(usaCount))
            lblUKpercent.Text = (CDbl(ukCount) / CDbl(ImpFile.recordcount) * 100).ToString("#0.00") & "%"
            ToolTip1.SetToolTip(lblUKpercent, Lt("Total Records: ") & "  " & CStr(ukCount))
            lblUNKPercent.Text = (CDbl(unkCount) / CDbl(ImpFile.recordcount) * 100).ToString("#0.00") & "%"
            ToolTip1.SetToolTip(lblUNKPercent, Lt("Total Records  ") & "  " & CStr(unkCount))
            lblUNCODEpercent.Text = (CDbl(uncodedCount) / CDbl(ImpFile.recordcount) * 100).ToString("#0.00") & "%"
            ToolTip1.SetToolTip(lblUNCODEpercent, Lt("Total Records") & "  " & CStr(uncodedCount))
            lblSORTpercent.Text = (CDbl(codedCount) / CDbl(ImpFile.recordcount) * 100).ToString("#0.00") & "%"
            ToolTip1.SetToolTip(lblSORTpercent, Lt("Total Records: ") & "  " & CStr(codedCount))
        End If

    End Sub
    ''' <summary>
    ''' Runs a COUNT(*) against the table named by Rstemp.Source, with the given condition appended
    ''' after WHERE. An empty result set counts as 0.
    ''' </summary>
    Private Function GetCount(ByRef whereClause As String) As Integer
        Dim rs As ADODB.Recordset = ImpFile.DbTemp.OpenRecordSet("Select count(*) as cc from " & ImpFile.Rstemp.Source & " where " & whereClause)
        If rs.EOF Then
            GetCount = 0
        Else
            GetCount = FVADODB(rs.Fields("cc"))
        End If
        rs.Close()
        rs = Nothing
    End Function
    ''' <summary>
    ''' Hides the form instead of disposing it, which ends the ShowDialog call in
    ''' StartSplitDatabase.
    ''' </summary>
    Public Sub finishSplitDatabase()
        Me.Hide()
    End Sub
    Private Sub ChkUncoded_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUncoded.CheckStateChanged

        ' Asking for unsorted records frees both country boxes. Clearing it locks and clears only the current
        ' database's country again and leaves the other box as it was.
        If chkUncoded.CheckState = System.Windows.Forms.CheckState.Checked Then
            Me.chkCAN.Enabled = True
            Me.chkUSA.Enabled = True
        Else
            'disable canada or USA db from being selected if already set for that db
            If ImpFile.currentCountryMode = "CA_DB" Then
                Me.chkCAN.Enabled = False
                Me.chkCAN.CheckState = System.Windows.Forms.CheckState.Unchecked
            ElseIf ImpFile.currentCountryMode = "US_DB" Then
                Me.chkUSA.Enabled = False
                Me.chkUSA.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
    End Sub

	Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        finishSplitDatabase()
	End Sub

    Private Sub CmdHELP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHELP.Click
        Dim msg As String = "This includes all records foreign and domestic that are not coded after sortation."
		MsgBox(Lt(msg), MsgBoxStyle.Information, GetFormMainMenu().Text)
		Exit Sub
	End Sub
	
	''' <summary>
	''' With Option Compare Text these text comparisons ignore case. The second If runs last, so it
	''' decides whether the quote box is shown: it appears for all three delimited formats, while
	''' the delimiter box appears only for Specify Delimiter.
	''' </summary>
	Private Sub DBType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DBType.SelectedIndexChanged
		If DBType.Text = "Specify Delimiter" Then
			txtDelimiter.Visible = True
			txtDelimiter.Focus()
			lblDelimiter.Visible = True
			chkSurroundWitQuotes.Visible = True
		Else
			txtDelimiter.Visible = False
			lblDelimiter.Visible = False
			chkSurroundWitQuotes.Visible = False
		End If
		
		If DBType.Text = "Comma Delimited" Or DBType.Text = "Tab Delimited" Or DBType.Text = "Specify Delimiter" Then
			chkSurroundWitQuotes.Visible = True
			chkExportColumnHeaders.Visible = True
		Else
			chkSurroundWitQuotes.Visible = False
			chkExportColumnHeaders.Visible = False
		End If
	End Sub
	
	''' <summary>
	''' Closing runs through finishSplitDatabase, and the original Cancel value is written back
	''' unchanged.
	''' </summary>
	Private Sub FormSplitDatabase2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		Call finishSplitDatabase()
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Validates the choices first and saves only if at least one non-empty group is selected.
	''' SetForm runs at the end to restore the country locks and layout after the save or the
	''' refreshed counts.
	''' </summary>
	Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		
		Dim Enable As Boolean
		Enable = False
		Call enableForm(Enable)

		If CheckCheckboxes() = False Then
			Dim msg As String = "At least one type of records, with at least 1 record must be selected for saving."
			MsgBox(Lt(msg), MsgBoxStyle.Information, GetFormMainMenu().Text)
		Else
			If SaveSplitJob() Then
                'update the database to show the new counts
                Call updateCountryCounts()
			End If
		End If
		
		Enable = True
		Call enableForm(Enable)
        Call SetForm()

	End Sub
    Private Sub enableForm(ByRef enable As Boolean)
        Dim obj As System.Windows.Forms.Control
        For Each obj In Me.Controls
        Next
    End Sub

    ''' <summary>
    ''' A CheckState of 1 is Checked. A group counts only if its box is ticked and it holds records.
    ''' Asking for uncoded records when none exist fails regardless of the country boxes.
    ''' </summary>
    Private Function CheckCheckboxes() As Boolean

        'what is checked
        canCheck = (chkCAN.CheckState = 1) And canCount > 0
        usaCheck = (chkUSA.CheckState = 1) And usaCount > 0
        ukCheck = (chkUK.CheckState = 1) And ukCount > 0
        unkCheck = (chkUNK.CheckState = 1) And unkCount > 0

        If chkUncoded.CheckState = 1 And uncodedCount = 0 Then
            Return False
        Else
            Return (canCheck Or usaCheck Or ukCheck Or unkCheck)
        End If

    End Function

    ''' <summary>
    ''' Returns True when records were exported, and the caller then recounts. Returns False on
    ''' cancel or error.
    ''' </summary>
    Private Function SaveSplitJob() As Boolean

        Try

            ' Each chosen group adds " OR condition". For example, CA plus UK gives " OR COUNTRY =
            ' 'CA' OR COUNTRY = 'UK'".
            Dim whereClause As String = ""
            If canCheck Then
                whereClause = whereClause & " OR COUNTRY = 'CA'"
            End If

            If usaCheck Then
                whereClause = whereClause & " OR COUNTRY = 'US'"
            End If

            If ukCheck Then
                whereClause = whereClause & " OR COUNTRY = 'UK'"
            End If

            If unkCheck Then
                whereClause = whereClause & " OR (COUNTRY <> 'CA' AND COUNTRY <> 'US' AND COUNTRY <> 'UK') OR COUNTRY IS NULL"
            End If

            If whereClause <> "" Then
                ' Dropping the first four characters removes the leading " OR ". The example
                ' becomes " (COUNTRY = 'CA' OR COUNTRY = 'UK')", and the bracket keeps the later
                ' AND applied to the whole group.
                whereClause = " (" & VB.Right(whereClause, Len(whereClause) - 4) & ")"
                'if in sort state and sort is checked, then also bagbun is null
                If (ImpFile.LastState = modSetProgramState.StateAfterSort And chkUncoded.CheckState = System.Windows.Forms.CheckState.Checked) Then
                    whereClause = whereClause & " AND bagbun is NULL"
                End If
            End If

            ' The export form is prepared with this form's format choices and then given the
            ' filter. The Using block disposes it afterwards.
            Using frm As New FormExportDatabase2
                Call SetFormExport(frm)
                Call frm.DoDatabaseExport(whereClause, "", "")
            End Using

            ' If whereClause equals Le("CANCEL") after the export, nothing is deleted and the
            ' counts are not refreshed.
            If whereClause = Le("CANCEL") Then
                Return False
            End If

            'If the delete box is checked, REMOVE all rows just saved and saveed.
            If chkDelete.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' The shared recordset is closed and cleared before the DELETE and reopened on
                ' addlist afterwards. If the DELETE throws, the Finally block reopens it.
                ImpFile.Rstemp.Close()
                ImpFile.Rstemp = Nothing
                Dim newfile As String = "delete from addlist WHERE " & whereClause
                ImpFile.DbTemp.Execute(newfile)
                ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
            End If

            Return True

        Catch ex As Exception
            GenericException(ex, "IADD:2086")

            Return False

        Finally

            ' These checks reopen the database and the addlist recordset if either was left as
            ' Nothing, for example after a failed delete, so the rest of the program still has a
            ' positioned recordset.
            If ImpFile.DbTemp Is Nothing Then
                ImpFile.DbTemp = OpenDatabase(ImpFile.WorkName)
            End If

            If ImpFile.Rstemp Is Nothing Then
                ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
                ImpFile.Rstemp.MoveLast
                ImpFile.Rstemp.MoveFirst
            End If

        End Try
        

    End Function
    ''' <summary>
    ''' LoadForm runs before any control is set. Record filters are fixed for a full split, while
    ''' the format, delimiter, quote, header and line-ending choices come from this form.
    ''' </summary>
    Private Sub SetFormExport(ByRef frm As FormExportDatabase2)

        frm.LoadForm()

        With frm

            .DBType.Text = DBType.Text
            .chkForeignOnly.Checked = True
            .chkValidOnly.Checked = True
            .chkCorrectedOnly.Checked = True
            .chkInncorrectOnly.Checked = True
            .chkOrgOrder.Checked = False
            .chkSortedRecordsOnly.Checked = False
            .chkUnSortedEnd.Checked = False
            .chkReverseSortOrder.Checked = False
            .chkBundleReverse.Checked = False
            .chkCertExport.Checked = False
            .chkExtraControlFields.Checked = False
            .chkCorrectionFields.Checked = True
            .chkOriginalAdd.Checked = True
            .chkIncludeAll.Checked = True
            .chkAuditLog.Checked = False
            .chkLeadingZeros.Checked = False
            .chkAddStatus.Checked = False
            .chkAddAddressComponents.Checked = False
            .ChkChooseExport.Checked = False
            .chkSurroundWitQuotes.Checked = Me.chkSurroundWitQuotes.Checked
            .chkExportColumnHeaders.Checked = Me.chkExportColumnHeaders.Checked
            .txtDelimiter.Text = Me.txtDelimiter.Text
            .optWindows.Checked = Me.optWindows.Checked
            .optDos.Checked = Me.optDos.Checked

        End With

    End Sub

    Private Sub FormSplitDatabase2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

End Class
