' A modal dialog where the user enters an SQL query against the job's temporary database.
' CreateCustomItem shows the dialog and waits. Create or Cancel hides it, which ends ShowDialog.
' The header, tab-separated and fixed-length choices and the stored query are then copied into a
' new CustomItem, and the form is closed. customReportSQL carries the result between handlers:
' Cancel blanks it, and Create sets it to the trimmed query once that query passes TestSql.
Option Strict Off
Option Explicit On
Friend Class FormCustomReportItem2
	Inherits System.Windows.Forms.Form
	
  Private customReportSQL As String
	
  Public Function CreateCustomItem(ByRef parent As Form) As CustomItem
		
		Dim ci As New CustomItem
    ' ShowDialog returns when a handler calls Hide, so the controls can still be read below.
    Me.ShowDialog(parent)
		If chkShowHeader.CheckState = System.Windows.Forms.CheckState.Checked Then
			ci.header = True
		End If
		If optTabSeparated.Checked Then
			ci.tabFile = True
		End If
		If optFixedLength.Checked Then
			ci.fixedLengthFile = True
		End If
		
		ci.reportSQL = customReportSQL
		Me.Close()
		Return ci
		
	End Function
	
  Private Sub CmbTables_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTables.SelectedIndexChanged
		Dim I As Short
    Dim rs As ADODB.Recordset = Nothing
    Select Case cmbTables.SelectedIndex
      Case 0
        rs = ImpFile.DbTemp.OpenRecordSet("addlist")
      Case 1
        rs = ImpFile.DbTemp.OpenRecordSet("bag")
    End Select
    ' Fills the field list with the chosen table's column names, read from the Fields of a
    ' recordset opened on that table.
    lstFields.Items.Clear()
    For I = 0 To rs.Fields.Count - 1
      lstFields.Items.Add(rs.Fields(I).Name)
    Next
    rs.Close()
    rs = Nothing
  End Sub
	
  Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		customReportSQL = ""
    Me.Hide()
  End Sub
	
  Private Sub CmdCreate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreate.Click
    Dim s As String = Trim(txtSQL.Text)
		' When the test fails or the user declines, the dialog stays open so the query can be
		' edited.
		If TestSql(s) Then
			customReportSQL = Trim(txtSQL.Text)
			Me.Hide()
		End If		
	End Sub
	
  Private Sub FormCustomReportItem2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If ImpFile.DbTemp.DoesTableExist("bag") Then
			cmbTables.Items.Add("bag")
		End If
		txtSQL.Text = customReportSQL
	End Sub
	
  Private Function TestSql(ByRef sql As String) As Boolean
    On Error GoTo TestSqlErr
    Dim rs As ADODB.Recordset = Nothing
    Dim recordsetInUse As Boolean

    'warn about a possible injection in the sql string
    If InStr(sql, ";", CompareMethod.Text) Then
      ' Any semicolon triggers this prompt, even one inside a quoted literal, and answering No
      ' rejects the query.
      If MsgBox(Lt("Your sql might have an unintended injection that could cause serious harm to your job file, continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
        Return False
      End If
    End If

    rs = ImpFile.DbTemp.OpenRecordSet(sql)

    ' BOF and EOF both true means an empty result. Declining jumps to cleanup with TestSql still
    ' False.
    If rs.EOF And rs.BOF Then
      If MsgBox(Lt("Your query is valid but returns no results, continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
        GoTo TestSqlExit
      End If
    End If

    TestSql = True

TestSqlExit:
    If rs Is Nothing Then Exit Function

    recordsetInUse = True

    rs.Close()
    rs = Nothing

    Exit Function

TestSqlErr:
    Dim intErrNum As Integer = Err.Number
    Dim strErrMsg As String = Err.Description

    ' Any error raised while opening the query lands here. Resume then continues at cleanup, so
    ' the function returns False.
    MsgBox(Lt("Your sql has an error.  The returned error information is:") & System.Environment.NewLine & intErrNum & System.Environment.NewLine & strErrMsg, MsgBoxStyle.Exclamation, Me.Text)

    TestSql = False

    If recordsetInUse Then rs = Nothing

    Resume TestSqlExit
  End Function

  Private Sub FormCustomReportItem2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    UpdateCaptions(Me)
  End Sub
End Class
