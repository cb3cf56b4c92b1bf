' Loads every row of the TRAY table from an Access database, sets label size, margins and per-page
' counts from the first row's container type, and then either shows a modal preview window or
' writes all labels to a PDF. Callers enter through StartupTrayLabels, which runs LoadDatabaseTray
' before ShowTrayLabels or DoSaveTrayLabelsToPDF, and UnloadDatabase in Finally blocks then
' releases the table. In the dialog, the navigation buttons and the record box move currentRowTray
' and RowTray together and redraw through PreviewLabel. Shared globals such as SACKSIZE, ISTRAY,
' the spacing and per-page values, and errorInfo carry layout and error state between these
' methods and from one load to the next.
Imports System.Runtime.CompilerServices
Partial Friend Class FormTrayLabels
    ' values used to preview and print the labels
    Private li As LabelInfo
    ''' <summary>
    ''' In-memory copy of the TRAY rows, ordered by the query in LoadDatabaseTray; it is Nothing
    ''' after UnloadDatabase, so the navigation handlers need a load to have run first.
    ''' </summary>
    Private TableTray As DataTable
    Private RowTray As DataRow
    ''' <summary>
    ''' Zero-based index into TableTray of the row in RowTray, or -1 when no row is selected; the
    ''' record box shows this value plus one.
    ''' </summary>
    Private currentRowTray As Integer

    Public Property DBPath As String

    ' extraneous information that cannot be stored in the database
    Private ReadOnly ExtraLabelInformation As New modLabels.LabelExtraneousInformation

    ''' <summary>
    ''' Field names read from TRAY at startup; if they come back as Nothing, startup stops before
    ''' the database is loaded.
    ''' </summary>
    Private FieldList As List(Of String)

    ' preview a label
    Public Function PreviewLabel() As Short
        ' Draws the current row into picLabel and returns RenderLabel's code; the navigation
        ' handlers close the form on any nonzero result.
        Using labelObject As New OBJPrinter
            Dim params As New OBJPrinterParam With {.objType = OBJPrinter.PICTURE_PRINTER}
            ' A printer object that cannot be built yields 0, which callers treat the same as a
            ' normal render.
            If labelObject.Constructor(params) = False Then Return 0
            ' a technique to preview the label
            labelObject.SetRealObject(CObj(picLabel))
            labelObject.SetScaleMode(5)
            labelObject.NewPage()
            Try
                ' SACKSPACE is raised only while the preview renders, and the Finally block
                ' restores 1.1 even if RenderLabel throws, so PDF output never sees 1.5.
                SACKSPACE = 1.5
                Return RenderLabel(labelObject, li, RowTray, 0, 0, ExtraLabelInformation)
            Finally
                SACKSPACE = 1.1
            End Try
        End Using
    End Function
    ' unload the database

    Private Sub UnloadDatabase()
        ' Clearing all three together keeps the index and row from pointing into a released table.
        currentRowTray = -1
        RowTray = Nothing
        TableTray = Nothing
    End Sub

    ' load the database
    Private Function LoadDatabaseTray(ByRef info As LabelInfo) As String
        ' Shows the position from before the reload; once the fill finds rows, the box is
        ' overwritten with record 1.
        If RowTray Is Nothing Then
            txtRecords.Text = String.Empty
        Else
            txtRecords.Text = (currentRowTray + 1).ToString
        End If
        li = info
        TableTray = New DataTable

        Dim db = New DBOLE(DBPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
        Using db
            ' This sort order fixes the order of records in the preview and of labels in the PDF.
            Using adapter As New OleDb.OleDbDataAdapter("SELECT * FROM TRAY ORDER BY Pallet_ID, TRAY_NUM, Order_Report", db.connection)
                adapter.Fill(TableTray)
                If TableTray.Rows.Count > 0 Then
                    currentRowTray = 0
                    RowTray = TableTray.Rows(0)
                Else
                    ' An empty table returns a message early, so all code below this point can
                    ' assume at least one row.
                    currentRowTray = -1
                    Return Lt("No trays in mailing")
                End If
            End Using
            txtRecords.Text = (currentRowTray + 1).ToString
            Dim rc As Short = BarcodeCheck(db)
            ' BarcodeCheck reports problems through the shared errorInfo, and any non-blank value
            ' stops the load.
            If Not String.IsNullOrWhiteSpace(errorInfo) Then
                Return Lt("Invalid barcode information")
            End If
            rc -= 1
            If TableTray.Rows.Count > 0 Then
                ' is this a tray or a sack?
                If SACK.IndexOf(FVS(RowTray, "CONTAINER_TYPE")) >= 0 Then
                    ISTRAY = False
                    ' Sacks keep a SACKSIZE chosen earlier so the size toggle survives a reload,
                    ' while trays are always forced to 2.
                    If SACKSIZE = 0 Then SACKSIZE = 2
                Else
                    ISTRAY = True
                    SACKSIZE = 2
                End If
                If PRINTERPAPERORIENTATION = 0 Then PRINTERPAPERORIENTATION = 1
                ' Margins are read from li on every load except a reload of 1-inch sacks, which
                ' keeps the spacing set by the sack size toggle. The per-page counts below are kept
                ' unless they are zero.
                If SACKSIZE <> 1 OrElse TopSpacing = 0 Then TopSpacing = (li.PageTopMargin)
                ' A zero margin in li falls back to a fixed default; for example, PageTopMargin of
                ' 0 gives 0.5625.
                If TopSpacing = 0 Then TopSpacing = 0.5625
                If SACKSIZE <> 1 OrElse LeftSpacing = 0 Then LeftSpacing = (li.PageLeftMargin)
                If LeftSpacing = 0 Then LeftSpacing = 0.875
                ' Zero counts default to 2 across by 5 down, or 10 labels per page, which matches
                ' the 2-inch layout set by the sack toggle.
                If XPERPAGE = 0 Then XPERPAGE = 2
                If YPERPAGE = 0 Then YPERPAGE = 5
            End If
            ' Label size follows SACKSIZE, so a tray, which is always 2, gets the tray dimensions.
            If SACKSIZE = 1 Then
                li.Labelheight = SACKLABELHEIGHT
                li.Labelwidth = SACKLABELWIDTH
            Else
                li.Labelheight = TRAYLABELHEIGHT
                li.Labelwidth = TRAYLABELWIDTH
            End If
            ' The destination and content lines come from the first row only, not from the row
            ' being previewed.
            li.DestinationLine = FVS(RowTray, "TRAY_LINE1")
            li.ContentLine = FVS(RowTray, "CIN_Verbiage")
            ' GetInfoLine may return the literal "error", which ShowTrayLabels checks for before
            ' it opens the dialog.
            li.InformationLine = GetInfoLine(db)
        End Using
        Return String.Empty
    End Function
    ' This is used to load the tray structure and prepare to either print directly or to print to create the pdf file.
    Public Function StartupTrayLabels(AutomationOn As Boolean, PDFFileName As String, ByRef info As LabelInfo) As String
        Try
            ' This runs before LoadDatabaseTray, so a database with no readable TRAY fields fails
            ' before any rows are read.
            FieldList = LoadAddFieldList(DBPath, "SELECT * FROM TRAY")
            If FieldList Is Nothing Then
                Return Lt("No Fields available for tray labels")
            End If
            Dim r As String = LoadDatabaseTray(info)
            If Not String.IsNullOrWhiteSpace(r) Then
                Return r
            End If
            li.FontSize = 10
            li.FontName = Le("MS sans Serif")

            ' Interactive use opens the dialog; automated use needs a file name and takes the
            ' stackable choice from the caller's info.
            If AutomationOn = False Then
                Return ShowTrayLabels()
            Else
                If PDFFileName <> "" Then
                    Return DoSaveTrayLabelsToPDF(PDFFileName, True, info.PrintStackable)
                Else
                    Return Lt("No pdf file name was provided")
                End If
            End If
        Finally
            ' This also runs after ShowTrayLabels returns, which means after the dialog has
            ' closed, so the table never outlives one startup call.
            UnloadDatabase()
        End Try
    End Function

    ' Show the tray labels form
    Public Function ShowTrayLabels() As String
        Try
            ' make sure the data is available
            If TableTray Is Nothing OrElse TableTray.Rows.Count = 0 Then
                ' Guards direct callers that did not go through StartupTrayLabels or whose load
                ' found no rows.
                Return "The database tried to load labels but there were no labels available to print."
            End If
            ' make sure there was no error message provided when we opened the database
            If Not String.IsNullOrWhiteSpace(errorInfo) Then
                Return errorInfo
            End If
            ' is there a key error?
            If li.InformationLine = "error" Then
                Return "The information line could not be created because of a key error."
            End If
            ' set the form
            Dim r As String = Setform()
            If Not String.IsNullOrWhiteSpace(r) Then
                Return r
            End If
            ' bring the form up
            ShowDialog()
            ' Handlers that hit an exception store its text in errorInfo before closing, so a
            ' blank return here means the session ended normally.
            Return errorInfo
        Catch ex As Exception
            ' The error number is captured, translated to text, and then written back so the
            ' caller can still read Err.Number.
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            Return errstring
        Finally
            UnloadDatabase()
        End Try
    End Function
    Private Function Setform() As String
        Try
            ' resize the form
            Me.Width = CInt(li.Labelwidth * 96 + 44)
            Me.Height = CInt(li.Labelheight * 96 + 145)
            ' Corrects the remaining difference until picLabel's client area matches the label
            ' exactly; a client width of 380 against a target of 384 grows the form by 4.
            Do While picLabel.ClientSize <> New Size(CInt(li.Labelwidth * 96), CInt(li.Labelheight * 96))
                Me.Width += CInt(li.Labelwidth * 96 - picLabel.ClientSize.Width)
                Me.Height += CInt(li.Labelheight * 96 - picLabel.ClientSize.Height)
            Loop
            ' Tray labels have a single size, so the toggle is shown but disabled for them.
            If ISTRAY Then
                mnuEditSacksize.Enabled = False
                mnuEditSacksize.Text = Lt("Switch to 1-inch Tray Labels")
            Else
                mnuEditSacksize.Enabled = True
                If SACKSIZE = 1 Then
                    mnuEditSacksize.Text = Lt("Switch to 2-inch Sack Labels")
                Else
                    mnuEditSacksize.Text = Lt("Switch to 1-inch Sack Labels")
                End If
            End If
            ' Clears the extra label information each time the form is set up for a new size or
            ' session.
            ExtraLabelInformation.Reset()
            Return String.Empty
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            Return errstring
        End Try
    End Function
    Private Sub Cmdbeginning_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdbeginning.Click
        Try
            currentRowTray = 0
            RowTray = TableTray.Rows(currentRowTray)
            txtRecords.Text = (currentRowTray + 1).ToString
            If PreviewLabel() <> 0 Then Me.Close()
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            ' Storing the message in errorInfo lets ShowTrayLabels return it once the dialog
            ' closes.
            errorInfo = errstring
            Me.Close()
        End Try
    End Sub
    Private Sub Cmdend_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdend.Click
        Try
            currentRowTray = TableTray.Rows.Count - 1
            RowTray = TableTray.Rows(currentRowTray)
            txtRecords.Text = (currentRowTray + 1).ToString
            If PreviewLabel() <> 0 Then Me.Close()
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            errorInfo = errstring
            Me.Close()
        End Try
    End Sub
    Private Sub Cmdjumpahead_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdjumpahead.Click
        Try
            ' Clamps to the last row; with 25 rows, index 12 moves to 22, but index 15 gives 25 >=
            ' 24 and lands on 24.
            If currentRowTray + 10 >= TableTray.Rows.Count - 1 Then
                currentRowTray = TableTray.Rows.Count - 1
            Else
                currentRowTray += 10
            End If
            RowTray = TableTray.Rows(currentRowTray)
            txtRecords.Text = (currentRowTray + 1).ToString
            If PreviewLabel() <> 0 Then Me.Close()
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            errorInfo = errstring
            Me.Close()
        End Try
    End Sub
    Private Sub Cmdjumpback_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdjumpback.Click
        Try
            ' Clamps to the first row, so index 7 goes to 0 and index 15 goes to 5.
            If currentRowTray < 10 Then
                currentRowTray = 0
            Else
                currentRowTray -= 10
            End If
            RowTray = TableTray.Rows(currentRowTray)
            txtRecords.Text = (currentRowTray + 1).ToString
            If PreviewLabel() <> 0 Then Me.Close()
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            errorInfo = errstring
            Me.Close()
        End Try
    End Sub
    Private Sub Cmdnext_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdnext.Click
        Try
            ' At the last row the index stays put, and the same label is redrawn.
            If currentRowTray < TableTray.Rows.Count - 1 Then
                currentRowTray += 1
            End If
            RowTray = TableTray.Rows(currentRowTray)
            txtRecords.Text = (currentRowTray + 1).ToString
            If PreviewLabel() <> 0 Then Me.Close()
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            errorInfo = errstring
            Me.Close()
        End Try
    End Sub
    Private Sub Cmdprevious_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdprevious.Click
        Try
            If currentRowTray > 0 Then
                currentRowTray -= 1
            End If
            RowTray = TableTray.Rows(currentRowTray)
            txtRecords.Text = (currentRowTray + 1).ToString
            If PreviewLabel() <> 0 Then Me.Close()
        Catch ex As Exception
            Dim errNumber = Err.Number
            Dim errstring = SETERRORCODE(errNumber)
            Err.Number = errNumber
            errorInfo = errstring
            Me.Close()
        End Try
    End Sub
    Public Sub MnuEditLabelSize_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuEditLabelSize.Click
        ' The size dialog writes the new dimensions into li and SACKSIZE before the reload that
        ' follows.
        Using frm As New FormTrayLabelSize
            frm.SetFormSize(Me, SACKSIZE, li.Labelheight, li.Labelwidth, li)
        End Using
        ' The reload resets the preview to record 1 and reapplies the margins from li, except
        ' for 1-inch sacks. The new
        ' size then reaches both the form and the preview.
        LoadDatabaseTray(li)
        Setform()
        PreviewLabel()
        ' The reload or preview can leave a message in errorInfo, and it is passed back through
        ' the closed dialog.
        If Not String.IsNullOrWhiteSpace(errorInfo) Then
            Me.Close()
        End If
    End Sub
    Public Sub MnuEditRefresh_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuEditRefresh.Click
        PreviewLabel()
    End Sub
    Public Sub MnuEditSacksize_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuEditSacksize.Click
        ' The 1-inch sack layout uses paper orientation 2 with 3 by 8, or 24, labels per page,
        ' while the 2-inch layout uses orientation 1 with 10 per page.
        If SACKSIZE = 1 Then
            ' toggle from 1 to 2
            SACKSIZE = 2
            li.Labelheight = TRAYLABELHEIGHT
            li.Labelwidth = TRAYLABELWIDTH
            PRINTERPAPERORIENTATION = 1
            TopSpacing = 0.5625
            LeftSpacing = 0.875
            XPERPAGE = 2
            YPERPAGE = 5
        Else
            ' toggle from 2 to 1
            SACKSIZE = 1
            li.Labelheight = SACKLABELHEIGHT
            li.Labelwidth = SACKLABELWIDTH
            PRINTERPAPERORIENTATION = 2
            TopSpacing = 0.1736111
            LeftSpacing = 0.5625
            XPERPAGE = 3
            YPERPAGE = 8
        End If
        ' Setform resizes the window to the new label size before the preview redraws at that
        ' size.
        Setform()
        PreviewLabel()
    End Sub
    Public Sub MnuFileClose_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFileClose.Click
        Me.Close()
    End Sub
    Public Sub MnuFileSaveToPDFStackable_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFileSavetopdfStackable.Click
        Dim fName As String = GetPDFFileName(Le("TrayLabels.pdf"), Lt("Save Tray Labels"))
        ' A blank file name comes back from DoSaveTrayLabelsToPDF as a message rather than an
        ' exception.
        Dim r As String = DoSaveTrayLabelsToPDF(fName, False, True)
        If String.IsNullOrWhiteSpace(r) Then
            ShowPDF(fName)
        Else
            MsgBox(r, MsgBoxStyle.Exclamation, Lt("iAddress"))
        End If
        ' DoSaveTrayLabelsToPDF unloads the table in its Finally block, so the data must be
        ' reloaded before navigation works again; this also returns the preview to record 1.
        LoadDatabaseTray(li)
        PreviewLabel()
    End Sub
    Public Sub MnuFileSaveToPDFStandard_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuFileSavetopdfStandard.Click
        Dim fName As String = GetPDFFileName(Le("TrayLabels.pdf"), Lt("Save Tray Labels"))
        Dim r As String = DoSaveTrayLabelsToPDF(fName, False, False)
        If String.IsNullOrWhiteSpace(r) Then
            ShowPDF(fName)
        Else
            MsgBox(r, MsgBoxStyle.Exclamation, Lt("iAddress"))
        End If
        LoadDatabaseTray(li)
        PreviewLabel()
    End Sub
    ''' <summary>
    ''' Returns a blank string on success or a message on failure, and with automate set it shows no
    ''' message box.
    ''' </summary>
    Public Function DoSaveTrayLabelsToPDF(ByRef fileName As String, ByRef automate As Boolean, ByRef stackable As Boolean) As String
        If String.IsNullOrWhiteSpace(fileName) Then
            Return Lt("No pdf filename provided")
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The form is disabled during output so navigation cannot change RowTray while every
            ' row is being printed.
            Me.Enabled = False
            If TableTray.Rows.Count = 0 Then
                Return "The database tried to load labels but there were no labels available to print."
            End If
            ' prepare the fields for printing
            If automate Then ExtraLabelInformation.Reset()
            Using labelObject As New OBJPrinter(OBJPrinter.PDF_SHARP, Nothing, fileName)
                With labelObject
                    .SetScaleMode(5)
                    .StartPage(1, PRINTERPAPERORIENTATION)
                    ' These print settings are written into the shared li, so later previews and
                    ' saves also see them.
                    li.PrintStartPage = 1
                    li.PrintEndPage = 0
                    li.PrintLabelStart = 1
                    li.PrintLabelEnd = 0
                    li.PrintDoPrint = True
                    li.PrintCopies = 1
                    li.PrintStackable = stackable
                    ' Frame1 holds the progress bar that GenericDoPrinting updates, and the
                    ' Finally block hides it again on every exit path.
                    Frame1.Visible = True
                    If Not GenericDoPrinting(labelObject, li, TableTray, pbar, lblpbar, ExtraLabelInformation) Then
                        Return Lt("Printing Failure")
                    End If
                End With
            End Using
            If automate = False Then
                MsgBox(Lt("Printing Complete"), MsgBoxStyle.Information, Lt("iAddress"))
            End If
            Return String.Empty
        Catch ex As Exception
            ' Any exception, including one from a missing table, becomes a message with the
            ' exception text appended.
            Return Lt("Printing failure") + Space(1) + ex.Message
        Finally
            Me.Frame1.Visible = False
            UnloadDatabase()
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            Me.Refresh()
        End Try
    End Function

    Private Sub TxtRecords_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtRecords.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Any key other than a digit, Enter or Backspace is turned into code 0 and then swallowed
        ' below.
        If Not IsNumeric(Chr(KeyAscii)) Then
            If Not KeyAscii = System.Windows.Forms.Keys.Return And Not KeyAscii = System.Windows.Forms.Keys.Back Then
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 13 Then
            ' The typed number is one-based, so it is lowered by one; unparsable text resets both
            ' the box and the index to the first row.
            If Not Integer.TryParse(txtRecords.Text, currentRowTray) Then
                txtRecords.Text = "0"
                currentRowTray = 0
            Else
                currentRowTray -= 1
            End If
            ' Out-of-range entries are clamped without rewriting the box; typing 5 with 3 rows
            ' gives index 4, which becomes 2, and row 3 is shown.
            If currentRowTray >= TableTray.Rows.Count Then
                currentRowTray = TableTray.Rows.Count - 1
            ElseIf currentRowTray < 0 Then
                currentRowTray = 0
            End If
            RowTray = TableTray.Rows(currentRowTray)
            PreviewLabel()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The first preview waits for the timer so picLabel already has its final size, and the timer
    ''' is stopped so it runs only once.
    ''' </summary>
    Private Sub TmrFirstPreview_Tick(sender As Object, e As EventArgs) Handles tmrFirstPreview.Tick
        PreviewLabel()
        tmrFirstPreview.Stop()
        tmrFirstPreview.Enabled = False
    End Sub
End Class
