' Shows a modal picker that lists the tables of a database with their row counts so the user can
' choose one. It fills the list in one of two ways: getTableNameFromODBC reads an ODBC schema, and
' RunFields reads a DBADO table list. Both drop internal tables, count each table's rows and skip
' any table that cannot be counted. If exactly one table is left they pick it without showing the
' form; otherwise they show it modally. The choice goes back through the shared
' globalTableNameVariable: Done, a double-click, Enter or the context menu store the selected
' name, and Cancel stores "NOTSELECTED".
Option Compare Text
Option Strict Off
Option Explicit On 
Friend Class FormSelectTable2
	Inherits System.Windows.Forms.Form
  Private mPopupMenu As System.Windows.Forms.ContextMenuStrip
  Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdcancel.Click

    ' Cancel also closes and drops ImpFile.DbTemp, so callers must not use that database after a
    ' cancelled selection.
    globalTableNameVariable = "NOTSELECTED"

    ImpFile.DbTemp.Close()
    ImpFile.DbTemp = Nothing

    Me.Close()

  End Sub
  Private Sub CmdDone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmddone.Click

    If Me.lstTables.SelectedItems.Count = 0 Then _
      MsgBox(Lt("A table must be selected to continue"), MsgBoxStyle.OkOnly, "iAddress™") : Exit Sub

    ' Only the first column of the first selected item is used. That column holds the name, and
    ' the second column holds the row count.
    globalTableNameVariable = Me.lstTables.SelectedItems(0).SubItems(0).Text

    ' Doubled apostrophes are collapsed, so "O''Neil" is returned as "O'Neil".
    globalTableNameVariable = Replace(globalTableNameVariable, "''", "'")

    Me.Close()

  End Sub
  Public Function getTableNameFromODBC(ByRef parent As System.Windows.Forms.Form, _
                                   ByVal odbcConnectionString As String) As String

    Dim strTableName, strPrompt, strRecordCount As String

    getTableNameFromODBC = ""

    Me.lstTables.Items.Clear()
    Try
      parent.Cursor = Cursors.WaitCursor
      Me.Cursor = Cursors.WaitCursor

      INDICATORS(True, True, False, Lt("Reading in Tables"), -1)


      ' The connection and the schema table are released by Using even when a count or the schema
      ' read throws.
      Using cnt As New Data.Odbc.OdbcConnection(odbcConnectionString)

        Try
          cnt.Open()


          Dim cmd As New Data.Odbc.OdbcCommand
          cmd.Connection = cnt
          ' The command is reused for every table, with only CommandText changing. The builder
          ' quotes each name with the driver's own identifier rules.
          Dim qb As New Data.Odbc.OdbcCommandBuilder
          Using dt As Data.DataTable = cnt.GetSchema("TABLES")

            Dim I As Integer = 0

            For Each r As Data.DataRow In dt.Rows
              strTableName = r("TABLE_NAME").ToString()

              I = I + 1
              ' The counter includes rows that are later skipped, so the caption reaches the full
              ' schema row count.
              SetMainCaption(Lt("Reading in tables") & " (" & I & "/" & dt.Rows.Count & ")")

              If r("TABLE_TYPE").ToString.Equals("SYSTEM TABLE") Then GoTo NextOne

              If r("TABLE_SCHEM").ToString.Equals("SYSTOOLS") Then GoTo NextOne
              'used in db2 only 

              If strTableName.StartsWith("MSys") Then GoTo NextOne
              If strTableName.EndsWith("_") Then GoTo NextOne
              If strTableName.EndsWith("#_FilterDatabase") Then GoTo NextOne
              Dim tbx As String, rc As String
              tbx = Replace(strTableName, "''", "'")
              cmd.CommandText = "SELECT COUNT(*) as TRows FROM " & qb.QuoteIdentifier(strTableName, cnt)
              Try
                ' Any table whose COUNT fails, such as a view that cannot be queried or a table
                ' without permission, is left out of the list rather than aborting the scan.
                rc = cmd.ExecuteScalar.ToString
              Catch exCount As Exception
                GoTo NextOne
              End Try

              Dim lvi As New ListViewItem
              ' Names under 50 characters are shown exactly as reported; longer ones are shown
              ' with doubled apostrophes collapsed.
              If Len(strTableName) < 50 Or tbx = "" Then
                lvi.SubItems(0).Text = strTableName
              Else
                lvi.SubItems(0).Text = tbx
              End If
              lvi.SubItems.Add(rc)
              lstTables.Items.Add(lvi)
NextOne:
            Next

          End Using

        Catch ex As Exception
          strPrompt = "Selected ODBC connection is invalid."
          MsgBox(Lt(strPrompt) & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "iAddress™")
          ' On a failed connection the previous global value is returned unchanged, and the
          ' Finally block still restores the cursors and indicators.
          Return globalTableNameVariable
        End Try
      End Using
    Finally
      parent.Cursor = Cursors.Default
      Me.Cursor = Cursors.Default
      INDICATORS(False, False, False, "-1", -1)
    End Try

    ' A single listed table is taken without any user interaction. With zero or several tables the
    ' dialog is shown, and the result is whatever the buttons left in globalTableNameVariable.
    If lstTables.Items.Count = 1 Then
      globalTableNameVariable = lstTables.Items(0).SubItems(0).Text

    Else
      Me.ShowDialog(parent)
    End If


    Return globalTableNameVariable

  End Function
  Public Sub RunFields(ByRef parent As System.Windows.Forms.Form, ByRef db As DBADO)
    Dim rsT As ADODB.Recordset = Nothing
    Dim strtable As String, strRecordCount As String

    Dim tblCount As Integer = 0
    Me.lstTables.Items.Clear()
    Try
      parent.Cursor = Cursors.WaitCursor
      Me.Cursor = Cursors.WaitCursor
      INDICATORS(True, True, False, Lt("Reading in Tables"), -1)
      Dim tables As List(Of String) = db.GetTableList

      For I As Integer = 0 To tables.Count - 1
        SetMainCaption(Lt("Reading in tables") & " (" & I + 1 & "/" & tables.Count & ")")
        ' DoEvents keeps the caption repainting during long scans of many tables.
        Application.DoEvents()
        If tables(I).StartsWith("MSys") Then GoTo NextOne
        If tables(I).EndsWith("_") Then GoTo NextOne
        ' These suffixes are hidden filter ranges that Excel sources report as extra tables.
        If tables(I).EndsWith("$_xlnm#_FilterDatabase") Then GoTo NextOne
        If tables(I).EndsWith("$'_FilterDatabase") Then GoTo NextOne

        ' This merges spreadsheet names that differ only by a trailing "$", so a sheet appears
        ' once.
        If CheckTableNameExistsAlready(tables(I)) Then GoTo NextOne

        ' This counts tables that pass the filters, before the row count is known, so it can
        ' exceed the number of listed items.
        tblCount = tblCount + 1

        strtable = Replace(tables(I), "''", "'")

        strRecordCount = "N/A"

        Try
          ' Closing brackets are doubled for bracket quoting, so "a]b" becomes "[a]]b]".
          rsT = db.OpenRecordSet("select count(*) as CC from [" & Replace(strtable, "]", "]]") & "]")
          If Not rsT Is Nothing Then
            strRecordCount = FVSADODB(rsT.Fields("CC"))
          End If
        Catch ex As Exception

        Finally

          ' Resetting rsT to Nothing matters: if a later OpenRecordSet throws, this block would
          ' otherwise close the previous table's recordset a second time.
          If Not rsT Is Nothing Then
            rsT.Close()
            rsT = Nothing
          End If
        End Try

        ' "N/A" remains only when the count failed, and such tables are left out.
        If strRecordCount <> "N/A" Then

          Dim lvi As New ListViewItem
          If Len(tables(I)) < 50 Or strtable = "" Then
            lvi.SubItems(0).Text = tables(I)
          Else
            lvi.SubItems(0).Text = strtable
          End If
          lvi.SubItems.Add(strRecordCount)
          lstTables.Items.Add(lvi)
        End If

NextOne:
      Next
    Finally
      parent.Cursor = Cursors.Default
      Me.Cursor = Cursors.Default
      INDICATORS(False, False, False, "-1", -1)
    End Try

    ' Decides on tblCount, and takes the table only when it was actually listed.
    If tblCount = 1 AndAlso lstTables.Items.Count = 1 Then
      ' For example, one readable table plus one that fails counting gives tblCount 2, so the
      ' dialog is shown with the single item.
      globalTableNameVariable = lstTables.Items(0).SubItems(0).Text

    Else
      Me.ShowDialog(parent)
    End If


  End Sub
	Private Sub FormSelectTable2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\letter.ico") Then
      Me.Icon = New System.Drawing.Icon(My.Application.Info.DirectoryPath & "\letter.ico")
    End If


  End Sub
  Private Sub Lsttables_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstTables.DoubleClick
    CmdDone_Click(cmddone, New System.EventArgs())
  End Sub
  Private Sub Lsttables_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles lstTables.KeyPress
    ' Both carriage return and line feed confirm the selection, the same as pressing Done.
    Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
    If KeyAscii = 13 Or KeyAscii = 10 Then
      CmdDone_Click(cmddone, New System.EventArgs())
    End If
    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then
      eventArgs.Handled = True
    End If
  End Sub

  Private Sub Lsttables_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstTables.MouseUp
    ' A new menu is built on each right-click, and the old one is disposed. The field keeps the
    ' latest menu so FormClosed can dispose it.
    If eventArgs.Button = System.Windows.Forms.MouseButtons.Right And Me.lstTables.SelectedItems.Count <> 0 Then
      If mPopupMenu IsNot Nothing Then mPopupMenu.Dispose()
      Dim fm As New System.Windows.Forms.ContextMenuStrip
      mPopupMenu = fm
      Dim mi As System.Windows.Forms.ToolStripMenuItem

      mi = DirectCast(fm.Items.Add("Select"), System.Windows.Forms.ToolStripMenuItem)
      mi.Tag = "Select"
      AddHandler mi.Click, AddressOf Me.ContextMenuClick
      fm.Show(Me.lstTables, eventArgs.Location)
    End If
  End Sub

  Public Sub MnuPopSelect(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    CmdDone_Click(Me.cmddone, eventArgs)
  End Sub

  Private Sub ContextMenuClick(ByVal sender As Object, ByVal e As EventArgs)

    ' The Tag match is case-insensitive because of Option Compare Text.
    If CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag.ToString = "Select" Then
      MnuPopSelect(sender, e)
    End If
  End Sub

  ''' <summary>
  ''' True if tableName is already listed, either as it is or with "$" added on either side. If
  ''' the list holds "Sheet1" and "Sheet1$" arrives, the entry becomes "Sheet1$".
  ''' </summary>
  Function CheckTableNameExistsAlready(ByRef tableName As String) As Boolean

    Dim pos As Integer, nme As String
    ' Under Option Compare Text these "=" comparisons ignore case, so "sheet1" matches "Sheet1".
    ' The first matching entry ends the search.
    For I As Integer = 0 To Me.lstTables.Items.Count - 1
      nme = Me.lstTables.Items(I).SubItems(0).Text

      If nme = tableName Then
        Return True
      End If
      If nme = tableName + "$" Then
        Return True
      End If


      If nme & "$" = tableName Then
        pos = InStr(Me.lstTables.Items(I).SubItems(0).Text, nme, CompareMethod.Text)
        If pos > 0 Then
          Me.lstTables.Items(I).SubItems(0).Text = nme & "$" & Mid(Me.lstTables.Items(I).SubItems(0).Text, pos + Len(nme))
        End If
        Return True
      End If

    Next I
    Return False


  End Function

  Private Sub Lsttables_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTables.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Right Then

      ' Get the item the mouse is below.
      Dim hitItem As ListViewItem = CType(sender, Windows.Forms.ListView).GetItemAt(e.X, e.Y)
      ' If the mouse is over an item, set its selection.
      If hitItem IsNot Nothing Then
        ' Selecting the item on mouse-down means the MouseUp handler sees a selection and offers
        ' the menu for the item under the pointer.
        hitItem.Selected = True
      End If

    End If

  End Sub

  Private Sub FormSelectTable2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    UpdateCaptions(Me)
  End Sub

  Private Sub FormSelectTable2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' This disposes the last context menu built by MouseUp.
    If mPopupMenu IsNot Nothing Then
      mPopupMenu.Dispose()
      mPopupMenu = Nothing
    End If
  End Sub
End Class
