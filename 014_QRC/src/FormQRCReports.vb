''' <summary>
''' Downloads QR response data for the current campaign, stores it in a local Access database and
''' shows it in a tabbed form. Tab 0 draws pie charts, and every later tab shows text report data.
''' ViewReports and LoadQRCTable first count the addlist rows into recordCount. Unless the campaign
''' ID is "0", they then run DownloadReportInfo, which rewrites QRResponse, and UpdateTabs, which
''' rebuilds the reports list and the tab pages from QRReports. The drawing, printing and CSV
''' routines all receive dbPath, recordCount and reports, so those fields must be loaded before any
''' of them runs.
''' </summary>
Public Class FormQRCReports
    ''' <summary>
    ''' Copied from modQRGlobals.QRCampaignID on entry; the value "0" means there is no campaign,
    ''' and nothing is downloaded.
    ''' </summary>
    Private currentID As String
    Private reports As List(Of QRReport)
    ''' <summary>
    ''' True while UpdateTabs removes and adds tab pages, so that the SelectedIndexChanged handler
    ''' does not call DoShow against a half-built tab set.
    ''' </summary>
    Private updating As Boolean
    Private dbPath As String
    ''' <summary>
    ''' Row count of the addlist table, handed to every chart, report and export routine.
    ''' </summary>
    Private recordCount As Integer

    ''' <summary>
    ''' Resets the form state, counts the addlist rows, and opens the form modally only if the
    ''' download and the tab rebuild succeed.
    ''' </summary>
    Public Sub ViewReports(_dbPath As String)
        currentID = modQRGlobals.QRCampaignID
        updating = False
        reports = New List(Of QRReport)
        dbPath = _dbPath

        '' get num of records
        Using db = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            Using cmdr = New OleDb.OleDbCommand("SELECT count(*) as cnt FROM addlist", db.connection)
                Using rd = cmdr.ExecuteReader()
                    If rd.Read() Then
                        recordCount = modSTDRecordSetUtilsOLE.FVI(rd, "cnt")
                    End If
                End Using
            End Using
        End Using

        ' A campaign ID of "0" skips the download, so the dialog never opens.
        If currentID <> "0" Then
            If GetReport() Then
                ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same loading as ViewReports, but neither opens the dialog nor draws the selected
    ''' tab.
    ''' </summary>
    Public Sub LoadQRCTable(_dbPath As String)
        currentID = modQRGlobals.QRCampaignID
        updating = False
        reports = New List(Of QRReport)
        dbPath = _dbPath

        '' get num of records
        Using db = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            Using cmdr As New OleDb.OleDbCommand With {.Connection = db.connection, .CommandText = "SELECT count(*) as cnt FROM addlist"}
                Using rd As OleDb.OleDbDataReader = cmdr.ExecuteReader()
                    If rd.Read() Then
                        recordCount = modSTDRecordSetUtilsOLE.FVI(rd, "cnt")
                    End If
                End Using
            End Using
        End Using

        If currentID <> "0" Then
            GetQRCTable()
        End If
    End Sub

    Private Sub CmdClose_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    Private Sub CmdPrint_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdPrint.Click
        DoPrintQRToPDF(dbPath, Me, recordCount, reports, pic)
    End Sub

    Private Sub CmdRefresh_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdRefresh.Click
        ' Downloads again and rebuilds the tabs; on failure only a message is shown.
        GetReport()
    End Sub

    Private Sub CmdReportAdd_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdReportAdd.Click
        Using form = New FormQRAddReport()
            ' A True result means the stored reports may have changed, so the tabs are rebuilt
            ' from the table and the current tab is redrawn.
            If form.AddReports(Me, dbPath) Then
                UpdateTabs()
                DoShow()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns False after showing the server error; on success the tabs are rebuilt and the
    ''' selected tab is drawn.
    ''' </summary>
    Private Function GetReport() As Boolean
        Dim msg As String

        msg = DownloadReportInfo()
        If "" = msg Then
            UpdateTabs()
            DoShow()
        Else
            iAddressMessage(Nothing, MessageType.Failure, Lt("Failed to download statistics.") & Environment.NewLine & msg, Lt("Failed"))
            Return False
        End If
        Return True
    End Function

    Private Function GetQRCTable() As Boolean
        Dim msg As String

        msg = DownloadReportInfo()
        If "" = msg Then
            UpdateTabs()
        Else
            iAddressMessage(Nothing, MessageType.Failure, Lt("Failed to download statistics.") & Environment.NewLine & msg, Lt("Failed"))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Behaves exactly like GetReport.
    ''' </summary>
    Private Function LoadQRCTable() As Boolean
        Dim msg As String

        msg = DownloadReportInfo()
        If "" = msg Then
            UpdateTabs()
            DoShow()
        Else
            iAddressMessage(Nothing, MessageType.Failure, Lt("Failed to download statistics.") & Environment.NewLine & msg, Lt("Failed"))
            Return False
        End If
        Return True
    End Function

    Private Sub DoShow()
        ' Index 0 is the pie-chart page that UpdateTabs keeps; any other index is passed on as-is
        ' to ShowReportData.
        Select Case tabQRReports.SelectedIndex
            Case 0
                txtReport.Visible = False
                ShowPieCharts()
            Case Else
                txtReport.Visible = True
                txtReport.Text = ShowReportData(dbPath, tabQRReports.SelectedIndex, reports, recordCount)
        End Select
    End Sub

    Private Sub UpdateTabs()
        ' The list is emptied before the tab pages are rebuilt, so both are filled from the same
        ' rows in the same order.
        reports.Clear()
        Try
            updating = True

            Using db = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

                ' ORDER BY ReportOrder sets the order in which the list entries and tabs are
                ' added.
                Using cmdr As New OleDb.OleDbCommand With {.Connection = db.connection, .CommandText = "SELECT * FROM QRReports WHERE CampaignID = " & CStr(QRCampaignID) & " ORDER BY ReportOrder"}

                    Using rd As OleDb.OleDbDataReader = cmdr.ExecuteReader()
                        ' delete all pages of report first
                        For i As Integer = tabQRReports.TabPages.Count - 1 To 1 Step -1
                            tabQRReports.TabPages.RemoveAt(i)
                        Next i

                        ' add tabs name
                        While rd.Read()
                            Dim x As New QRReport()
                            x.ReportName = FVS(rd, "ReportName")
                            x.ReportSQL = FVS(rd, "ReportSQL")
                            x.MakePieChart = FVB(rd, "MakePieChart")
                            reports.Add(x)
                            tabQRReports.TabPages.Add(FVS(rd, "ReportName"))
                        End While
                    End Using
                End Using
            End Using

            ' Selects the last tab; with three reports there are four tabs, so index 3 is chosen.
            ' Because updating is still True, this does not trigger DoShow.
            tabQRReports.SelectedIndex = tabQRReports.TabPages.Count - 1
            btnPrintToCSV.Enabled = tabQRReports.SelectedIndex > 1

        Catch ex As Exception
            iAddressMessage(Err(), MessageType.Errors, Lt("Failed to load report information"), Lt("Failed"))
        Finally
            ' Runs on both success and failure, so later tab changes redraw again.
            updating = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" on success, otherwise a message for the caller to show. An empty or
    ''' whitespace-only server reply counts as failure before the database is touched.
    ''' </summary>
    Private Function DownloadReportInfo() As String
        Dim msg As String

        msg = DownloadReportData(currentID)

        If String.IsNullOrWhiteSpace(msg) Then
            Return Lt("No available report information from server.")
        End If

        Try
            Using db = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")

                '' check table and field, add them if necessary
                If Not db.DoesTableExist("QRReports") Then
                    db.Execute("CREATE TABLE QRReports (CampaignID LONG, ReportOrder LONG, ReportName TEXT, ReportSQL LONGTEXT, MakePieChart BIT DEFAULT TRUE)")
                    ' Single quotes in the translated name are doubled so that the text stays a
                    ' valid SQL string literal.
                    db.Execute("INSERT INTO QRReports (CampaignID, ReportOrder, ReportName, ReportSQL, MakePieChart) VALUES (" & CStr(QRCampaignID) & ", 0, '" & Replace(Lt("Full Response Rate"), "'", "''") & "', 'select count(*) as cnt from QRResponse', true)")
                ElseIf Not db.DoesFieldExist("QRReports", "MakePieChart") Then
                    db.Execute("ALTER TABLE QRReports ADD COLUMN MakePieChart BIT DEFAULT TRUE")
                End If

                If Not db.DoesTableExist("QRResponse") Then
                    db.Execute("CREATE TABLE QRResponse (id COUNTER, hitRate LONG, initialTimeDate TEXT, deviceType TEXT)")
                End If

                ' QRResponse is emptied on every download, so it holds only the latest server
                ' data; this delete runs before the transaction starts.
                db.Execute("DELETE FROM QRResponse")

                ' Each piece between "|" characters is spliced verbatim as the VALUES list of one
                ' row. The loop stops at UBound - 1, so "a|b|" splits into three pieces and only
                ' "a" and "b" are inserted.
                Dim sArray As String() = Split(msg, "|")

                ' Start a local transaction
                Using odt As OleDb.OleDbTransaction = db.connection.BeginTransaction()

                    ' Must assign both transaction object and connection
                    ' to Command object for a pending local transaction
                    Using cmd As New OleDb.OleDbCommand() With {.Connection = db.connection, .Transaction = odt}

                        For i As Integer = 0 To UBound(sArray) - 1
                            cmd.CommandText = "INSERT INTO QRResponse (id, hitRate, initialTimeDate, deviceType) VALUES (" & sArray(i) & ")"
                            cmd.ExecuteNonQuery()
                        Next

                        ' Commit comes only after every insert. If an insert throws, disposing the
                        ' uncommitted transaction rolls back the inserts, and the exception text
                        ' is returned.
                        odt.Commit()

                    End Using
                End Using
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try

        Return ""
    End Function

    Private Sub ShowPieCharts()
        Dim printX As Single
        Dim printY As Single
        ' A blank white bitmap replaces the picture before the charts are drawn, and the previous
        ' image is disposed only after it has been swapped out.
        Dim b As New Bitmap(picCharts.Width, picCharts.Height)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(Color.White)
        End Using
        Dim oldImage As Image = picCharts.Image
        picCharts.Image = b
        oldImage?.Dispose()

        Dim CPrinter As New GphPrinter()

        Using g As Graphics = Graphics.FromImage(picCharts.Image)
            ' Starting below zero makes the first chart land at (200,200). Later charts move right
            ' by 410 while printX + 600 < width, otherwise they wrap to a new row 410 lower. For a
            ' width of 1000, the positions are 200, then 610, then 200 on row y = 610.
            printX = -200
            printY = -200
            For i As Integer = 0 To reports.Count - 1
                If printX < 0 Or printY < 0 Then
                    printX = 200
                    printY = 200
                    vscrPieCharts.Enabled = False
                ElseIf (printX + 600) < picCharts.Width Then
                    printX += 410
                    vscrPieCharts.Enabled = False
                Else
                    printX = 200
                    printY += 410
                End If

                ' Charts are shifted up by the scrollbar value; if one chart fails to draw, the
                ' remaining charts are skipped.
                If Not MakeOnePieChart(dbPath, picCharts, recordCount, printX, printY - vscrPieCharts.Value, reports(i)) Then
                    Exit For
                End If
                picCharts.Invalidate()
                picCharts.Update()
            Next

            ' If the bottom of the last row, printY + 400, passes the picture height, scrolling is
            ' enabled. For example, printY = 610 gives Maximum 1010, with LargeChange capped at
            ' 500.
            If (printY + 400) > picCharts.Height Then
                vscrPieCharts.Enabled = True
                vscrPieCharts.Minimum = 0
                vscrPieCharts.Maximum = CInt(printY + 400)
                If vscrPieCharts.Maximum < 500 Then
                    vscrPieCharts.LargeChange = vscrPieCharts.Maximum
                Else
                    vscrPieCharts.LargeChange = 500
                End If
            Else
                vscrPieCharts.Enabled = False
            End If
        End Using
    End Sub

    Private Sub TabQRReports_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles tabQRReports.SelectedIndexChanged
        Static selectedIndex As Integer = tabQRReports.SelectedIndex
        If Not updating Then
            DoShow()
        End If
        selectedIndex = tabQRReports.SelectedIndex

        ' CSV export is offered only for tabs whose index is above 1.
        btnPrintToCSV.Enabled = tabQRReports.SelectedIndex > 1
    End Sub

    Private Sub VscrPieCharts_Scroll(eventSender As Object, eventArgs As ScrollEventArgs) Handles vscrPieCharts.Scroll
        Select Case eventArgs.Type
            ' The view is redrawn once, when the scroll ends, rather than on every scroll step.
            Case ScrollEventType.EndScroll
                DoShow()
                Exit Select
            Case Else
        End Select
    End Sub

    Private Sub BtnPrintToCSV_Click(sender As Object, e As EventArgs) Handles btnPrintToCSV.Click
        ' The pie-chart tab has no table to export.
        If tabQRReports.SelectedIndex < 1 Then
            Return
        End If

        Dim inifile As New WinRegistry
        Dim fullname As String
        Using dlg = New SaveFileDialog With {
        .CheckPathExists = True,
        .Filter = "Comma Delimited (*.csv)|*.csv",
        .InitialDirectory = inifile.GetUserOutputPath,
        .OverwritePrompt = True
    }
            ' Cancelling the dialog returns without writing any file.
            If DialogResult.Cancel = dlg.ShowDialog(Me) Then
                Return
            End If
            fullname = dlg.FileName
        End Using

        DoPrintQRToCSV(dbPath, tabQRReports.SelectedIndex, fullname, recordCount, reports)
    End Sub
End Class
