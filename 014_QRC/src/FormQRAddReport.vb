' A modal dialog for building, ordering and removing the reports of the current campaign
' (QRCampaignID), and for setting whether each one makes a pie chart. The reports are stored in
' the QRReports table of an Access database. AddReports clears the dialog's state, fills the field
' list, loads the saved reports and shows the dialog. If the user pressed OK, WriteReports then
' replaces every stored row for the campaign. Report data lives in `reports` while lstReports
' holds the display order, and every handler pairs the two by report name.
Option Explicit On
Imports System.Data.OleDb

Friend Class FormQRAddReport
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set to True on each AddReports call, and set to False only by CmdOk_Click. Closing the
	''' dialog any other way leaves it True, so nothing is written.
	''' </summary>
	Dim Cancel As Boolean
	''' <summary>
	''' Holds the report definitions in no particular order. WriteReports takes the saved order from
	''' lstReports, not from this list.
	''' </summary>
	Dim reports As List(Of QRReport)

    ''' <summary>
    ''' Returns True only when the user pressed OK and the write succeeded. The pie-chart box stays
    ''' disabled until a report is selected.
    ''' </summary>
    Public Function AddReports(ByRef parent As Form, ByVal dbPath As String) As Boolean

        Cancel = True
        reports = New List(Of QRReport)
        chkCreatePieChart.Enabled = False

        LoadFields(dbPath)
        LoadReports(dbPath)

        ShowDialog(parent)

        If Not Cancel Then
            ' A failed write turns Cancel back to True, so the caller gets False.
            Cancel = Not WriteReports(dbPath)

            If Cancel Then
                MsgBox(Lt("Failed to save report information."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Failed to Save"))
            End If
        End If

        Return Not Cancel

    End Function

    ''' <summary>
    ''' Deletes the campaign's rows and inserts one row per list entry. A list entry with no report
    ''' of the same name is skipped.
    ''' </summary>
    Private Function WriteReports(ByVal dbPath As String) As Boolean
        Dim sql As String

        'write the reports to the db

        'delete the report info for this campaign

        sql = "INSERT INTO QRReports (CampaignID, ReportOrder, ReportName, ReportSQL, MakePieChart) VALUES (@V1, @V2, @V3, @V4, @V5)"

        Try
            Using conn As New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' The delete and all inserts run in one transaction and are committed only after every row
                ' succeeds; an exception skips Commit, so none of the new rows are kept.
                Using x = conn.connection.BeginTransaction()
                    Using del As New OleDbCommand("DELETE FROM QRReports WHERE CampaignID = @V1", conn.connection) With {.Transaction = x}
                        del.Parameters.Add("@V1", OleDbType.Integer).Value = QRCampaignID
                        del.ExecuteNonQuery()
                    End Using
                    Using cmd As New OleDbCommand(sql, conn.connection) With {.Transaction = x}
                        For i = 0 To lstReports.Items.Count - 1

                            'find the matching report
                            For r = 0 To reports.Count - 1
                                If lstReports.Items(i) = reports(r).ReportName Then

                                    ' The one command is reused for every row, so the parameters
                                    ' are cleared each time. OleDb binds parameters by position,
                                    ' so they must be added in the same order as the placeholders
                                    ' in the SQL.
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.Add("@V1", OleDbType.Integer).Value = QRCampaignID
                                    ' ReportOrder is the zero-based list position, which is how
                                    ' the up and down buttons are saved. For example, the third
                                    ' entry is stored as 2.
                                    cmd.Parameters.Add("@V2", OleDbType.Integer).Value = i
                                    cmd.Parameters.Add("@V3", OleDbType.VarWChar).Value = reports(r).ReportName
                                    cmd.Parameters.Add("@V4", OleDbType.VarWChar).Value = reports(r).ReportSQL
                                    cmd.Parameters.Add("@V5", OleDbType.Boolean).Value = reports(r).MakePieChart

                                    cmd.ExecuteNonQuery()

                                    Exit For
                                End If
                            Next
                        Next
                    End Using
                    x.Commit()
                End Using
            End Using

            Return True
        Catch e As Exception
            iAddressMessage(Err, MessageType.Errors, Lt("An error occurred saving report details"), Lt("Report Failed"))
            Return False
        End Try

    End Function

    Private Sub CmdAdd_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdAdd.Click

        Dim i As Short

        Dim newReport As New QRReport

        ' Find the position of the separator between global and campaign-sepcific responses
        For i = 0 To lstFields.Items.Count - 1
            ' The separator between the fixed labels and the table columns is deselected, so it
            ' can never become a column in the SQL.
            If lstFields.Items(i).ToString = Le("---------------------") Then
                lstFields.SetSelected(i, False)
            End If
        Next i

        ' Check to see if any fields have been selected
        If lstFields.SelectedItems.Count = 0 Then
            MsgBox(Lt("Please select a field to use in the report."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("No Fields Selected"))
            Exit Sub
        End If

        ' Look for a report name
        Dim isDupName As Boolean = False
        ' Asks for a name again until it is unique. A blank answer, or cancelling the InputBox
        ' (which returns an empty string), ends the add without changes.
        Do
            isDupName = False
            newReport.ReportName = InputBox(Lt("Choose a report name"), Lt("Report Name"))

            If String.IsNullOrWhiteSpace(newReport.ReportName) Then
                Exit Sub
            End If

            For i = 0 To lstReports.Items.Count - 1
                If lstReports.Items(i) = newReport.ReportName Then
                    ' 7 is MsgBoxResult.No, so answering No abandons the add.
                    If 7 = MsgBox(Lt("This report name already exists.") & Environment.NewLine & Lt("Try again?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Name Conflict")) Then
                        Exit Sub
                    End If

                    isDupName = True
                    Exit For
                End If
            Next
        Loop While isDupName

        ' Generate the report SQL
        Dim selectedFields As String = String.Empty

        ' Each label is compared with its Lt translation, so the mapping works in the active
        ' language. Any label not listed is taken as a raw addlist column name.
        For Each field As String In lstFields.SelectedItems

            Select Case field

                Case Lt("Hit Rate") : selectedFields &= ", [q.hitRate]"

                Case Lt("Initial Time and Date") : selectedFields &= ", [q.initialTimeDate]"

                Case Lt("Device Type") : selectedFields &= ", [q.deviceType]"

                Case Lt("Address 1") : selectedFields &= ", [a.ADD]"

                Case Lt("Address 2") : selectedFields &= ", [a.ADD2]"

                Case Lt("City") : selectedFields &= ", [a.CITY]"

                Case Lt("Province / State") : selectedFields &= ", [a.PROV]"

                Case Lt("PC / Zip") : selectedFields &= ", [a.PC]"

                Case Lt("Valid") : selectedFields &= ", [a.Valid]"

                Case Else : selectedFields &= ", [a." & field & "]"

            End Select

        Next

        ' Mid from position 2 drops the leading comma and Trim drops the space. For example,
        ' selecting City and Hit Rate gives "SELECT count(*) as cnt, [a.CITY], [q.hitRate] FROM
        ' ... GROUP BY [a.CITY], [q.hitRate]".
        newReport.ReportSQL = "SELECT count(*) as cnt" & selectedFields _
                              & " FROM addlist a, QRResponse q WHERE [a.iAddressID] = [q.id] GROUP BY " _
                              & Trim(Mid(selectedFields, 2))

        ' Record the new report
        reports.Add(newReport)
        ' Update the form
        lstReports.Items.Add(newReport.ReportName)

    End Sub

    ''' <summary>
    ''' Closes without clearing Cancel, so AddReports writes nothing.
    ''' </summary>
    Private Sub CmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Walks the selection from the end, because removing an item shrinks SelectedItems and would
    ''' shift the lower indexes. Any "Full Response Rate" entry, in English or French, is never
    ''' removed.
    ''' </summary>
    Private Sub CmdRemove_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdRemove.Click

        Dim i As Integer

        ' Or evaluates both operands; each check alone is enough to exit.
        If lstReports.SelectedItems.Count = 0 Or reports.Count <= 0 Then Exit Sub

        'remove the selected reports
        For i = lstReports.SelectedItems.Count - 1 To 0 Step -1
            If lstReports.SelectedItems(i).ToString <> Le("Full Response Rate") And
               lstReports.SelectedItems(i) <> ToFrench("Full Response Rate", False) Then

                For x = reports.Count - 1 To 0 Step -1
                    If reports(x).ReportName = lstReports.SelectedItems(i).ToString Then
                        reports.Remove(reports(x))
                        lstReports.Items.Remove(lstReports.SelectedItems(i))
                        Exit For
                    End If
                Next

            End If
        Next

    End Sub

    ''' <summary>
    ''' Swaps each selected item with the one above it. The loop starts at 1 because the top item
    ''' can't move up, and it runs upward so a block of selected items moves together. For example,
    ''' if items 2 and 3 are selected, they become 1 and 2.
    ''' </summary>
    Private Sub PicUp_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles picUp.Click
        Dim i As Integer
        Dim tmp As String
        For i = 1 To lstReports.Items.Count - 1
            If lstReports.GetSelected(i) Then
                tmp = CStr(lstReports.Items(i - 1))
                lstReports.Items(i - 1) = lstReports.Items(i)
                lstReports.Items(i) = tmp
                lstReports.SetSelected(i, False)
                lstReports.SetSelected(i - 1, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The mirror of PicUp_Click. It starts at the second-to-last item and runs downward, so a
    ''' block of selected items moves down together.
    ''' </summary>
    Private Sub PicDown_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles picDown.Click
        Dim i As Integer
        Dim tmp As String
        For i = lstReports.Items.Count - 2 To 0 Step -1
            If lstReports.GetSelected(i) Then
                tmp = CStr(lstReports.Items(i + 1))
                lstReports.Items(i + 1) = lstReports.Items(i)
                lstReports.Items(i) = tmp
                lstReports.SetSelected(i, False)
                lstReports.SetSelected(i + 1, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The only place Cancel becomes False, which tells AddReports to save.
    ''' </summary>
    Private Sub CmdOk_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdOK.Click
        Cancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each name is inserted at its stored ReportOrder position to rebuild the saved order. A
    ''' failure only shows a warning and keeps whatever reports had already loaded.
    ''' </summary>
    Private Sub LoadReports(ByVal dbPath As String)
        Try
            Dim sql As String = "SELECT * from QRReports where CampaignID = " & QRCampaignID.ToString

            Using d = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                Dim cmd As New OleDbCommand With {.Connection = d.connection, .CommandText = sql}

                Using rdr As OleDbDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        Dim nr As New QRReport

                        nr.ReportName = FVS(rdr, "ReportName")
                        nr.ReportSQL = FVS(rdr, "ReportSQL")
                        nr.MakePieChart = FVB(rdr, "MakePieChart")

                        reports.Add(nr)
                        lstReports.Items.Insert(FVI(rdr, "ReportOrder"), FVS(rdr, "ReportName"))
                    End While
                End Using
            End Using

        Catch ex As Exception
            iAddressMessage(Err, MessageType.Warnings, Lt("Failed to load reports."), Lt("Load Failed"))
        End Try
    End Sub

    ''' <summary>
    ''' Adds the fixed labels, the separator, then every addlist column that IsFieldiAddress doesn't
    ''' exclude. Exceptions are not caught here.
    ''' </summary>
    Private Sub LoadFields(ByVal dbPath As String)
        lstFields.Items.Add(Lt("Address 1"))
        lstFields.Items.Add(Lt("Address 2"))
        lstFields.Items.Add(Lt("City"))
        lstFields.Items.Add(Lt("Province / State"))
        lstFields.Items.Add(Lt("PC / Zip"))
        lstFields.Items.Add(Lt("Valid"))
        lstFields.Items.Add(Lt("Hit Rate"))
        lstFields.Items.Add(Lt("Initial Time and Date"))
        lstFields.Items.Add(Lt("Device Type"))
        lstFields.Items.Add(Le("---------------------"))

        Using d = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            ' WHERE 1=0 returns no rows, but the reader still exposes the table's column names.
            Dim cmd As New OleDbCommand With {.Connection = d.connection, .CommandText = "SELECT * FROM addlist WHERE 1=0"}

            Using rdr As OleDbDataReader = cmd.ExecuteReader()
                For i = 0 To rdr.FieldCount - 1
                    If Not IsFieldiAddress(rdr.GetName(i), True) Then
                        lstFields.Items.Add(rdr.GetName(i))
                    End If
                Next
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Keeps the checkbox matched to the selected report. Clearing the selection disables it.
    ''' </summary>
    Private Sub LstReports_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstReports.SelectedIndexChanged

        If -1 = lstReports.SelectedIndex Then
            chkCreatePieChart.Enabled = False
        Else
            For Each report In reports
                If report.ReportName = lstReports.SelectedItem.ToString Then
                    chkCreatePieChart.Enabled = True
                    ' Setting Checked raises ChkCreatePieChart_CheckedChanged, which writes the
                    ' same value back to the report.
                    chkCreatePieChart.Checked = report.MakePieChart
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Changes only the in-memory report; the flag reaches the database when OK triggers
    ''' WriteReports.
    ''' </summary>
    Private Sub ChkCreatePieChart_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreatePieChart.CheckedChanged

        For Each report In reports
            If report.ReportName = lstReports.SelectedItem.ToString Then
                report.MakePieChart = chkCreatePieChart.Checked
            End If
        Next

    End Sub

End Class
