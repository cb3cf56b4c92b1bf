' Prints rows of a DataTable as a grid of labels through documentPrinter. RunWindowsPrint stores
' the calling form and table, seeds the start and end record boxes and shows this form modally.
' The print buttons call DoWindowsPrint, which turns label form sizes into printer pixels, sets
' the label count cc and the starting row currentPosition, and looks up optional correction box
' offsets before calling Print. The PrintPage handler uses up cc and currentPosition page by page.
' The start and end boxes are mirrored into FromPage and ToPage, and Option Compare Text makes
' string comparisons such as the "Custom Form" check case-insensitive.
Option Compare Text

Friend Class FormWindowsPrint2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set to "" when the form is run and to "1" when Exit is clicked.
	''' </summary>
	Dim cancelPrint As String
    Dim winPrint As FormWindowsLabels2 = Nothing
    Private dt As DataTable
    ''' <summary>
    ''' Zero-based index of the next row to print; it counts down when optReverse is checked and up
    ''' otherwise.
    ''' </summary>
    Private currentPosition As Integer = 0      'Build your own pointer
    ''' <summary>
    ''' Labels still to print. DoWindowsPrint sets it to end - start + 1 (start 3, end 10 gives 8),
    ''' and PrintPage takes one off per label.
    ''' </summary>
    Private cc As Integer 'Contains number in a row a certain column

    ''' <summary>
    ''' Current label position in printer pixels; lenX and LenY are the label size and startx and
    ''' starty the top-left offset, all set in DoWindowsPrint.
    ''' </summary>
    Dim CurrX As Single
    Dim CurrY As Single
    Dim lenX As Single
    Dim startx As Single
    Dim starty As Single
    Dim LenY As Single

    Dim numDown As Integer
    Dim numAcross As Integer

    'CPC Canada position
    Private cpcPositionX As Double
    ''' <summary>
    ''' Offsets read from indiciaCanada for the chosen mailing type, or 0 when there is none, and
    ''' passed on to DoPrintLabelGlobal.
    ''' </summary>
    Private cpcPositionY As Double

    Public Sub RunWindowsPrint(ByRef winPrint As FormWindowsLabels2, ByRef inDatatable As DataTable)
        Try
            Me.winPrint = winPrint
            dt = inDatatable

            'Put some initial values in there
            txtStart.Text = "1"
            txtEnd.Text = dt.Rows.Count.ToString

            cancelPrint = ""

            SetPrinterInfo()

            'Show the box
            Me.ShowDialog(winPrint)
        Catch ex As Exception
            ' Error 484 gets a no-printer message; any other error goes to the generic handler.
            If Err.Number = 484 Then
                MsgBox(Lt("No printer setup on this computer"), MsgBoxStyle.OkOnly, "iAddress™")
            Else
                GenericException(ex, Le("IADD:2300"))
            End If
        End Try
    End Sub

    Public Sub LoadPrinter(ByRef parent As System.Windows.Forms.Form, _printDocument As System.Drawing.Printing.PrintDocument)
        Try
            ' Close and Dispose run in Finally, so the form is released even if ShowDialog throws.
            documentPrinter = _printDocument
            Me.ShowDialog(parent)
        Finally
            Me.Close()
            Me.Dispose()
        End Try
    End Sub

    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        cancelPrint = "1"
        Me.Close()

    End Sub

    ''' <summary>
    ''' Called after a failed correction box lookup in DoWindowsPrint.
    ''' </summary>
    Private Sub EnableAllFeatures()
        framSequence.Enabled = True
        optForward.Enabled = True
        optReverse.Enabled = True
        cmdPrint.Enabled = True
        cmdExit.Enabled = True
    End Sub

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Me.Cursor = Cursors.WaitCursor
        ' truncNotice is False during the print and set back to True afterwards.
        truncNotice = False
        DoWindowsPrint()
        truncNotice = True
        Me.Cursor = Cursors.Default

        'Save changes
        SetLastLabelTemplate((winPrint.cmbLabelForms.Text))
        SetLastLabelTemplateForm((winPrint.cmbTemplates.Text))

        Me.Close()
    End Sub

    Private Sub CmdPrintTestPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintTestPage.Click

        Dim num As Integer
        Dim tempStart As String
        Dim tempEnd As String

        ' A test page covers one full sheet, for example 3 across by 10 down prints records 1 to
        ' 30; the user's range is restored afterwards.
        If IsNumeric(windowsPrintOptions.LabelForm.LabelsAcross) And IsNumeric(windowsPrintOptions.LabelForm.LabelsDown) Then
            num = windowsPrintOptions.LabelForm.LabelsAcross * windowsPrintOptions.LabelForm.LabelsDown
        Else
            num = 1
        End If

        tempStart = txtStart.Text
        tempEnd = txtEnd.Text
        txtStart.Text = 1
        txtEnd.Text = num
        DoWindowsPrint()
        txtEnd.Text = tempEnd
        txtStart.Text = tempStart

    End Sub

    Private Sub CmdPrintTestRow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintTestRow.Click

        Dim num As Integer
        Dim tempStart As String
        Dim tempEnd As String

        ' A test row prints only as many records as fit across one row.
        If IsNumeric(windowsPrintOptions.LabelForm.LabelsAcross) Then
            num = windowsPrintOptions.LabelForm.LabelsAcross
        Else
            num = 1
        End If

        tempStart = txtStart.Text
        tempEnd = txtEnd.Text
        txtStart.Text = 1
        txtEnd.Text = num
        DoWindowsPrint()
        txtEnd.Text = tempEnd
        txtStart.Text = tempStart

    End Sub

    Private Sub CmdSelectPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectPrinter.Click

        If winPrint.cmbLabelForms.Text = "Custom Form" Then
            'Show whizzo custom form properties
            Using winCustom As New FormWindowsLabelsProperties2(winPrint)
                winCustom.LoadPrinter(winPrint, documentPrinter.PrinterSettings)
            End Using
        Else
            ' If the print dialog is cancelled, the method returns without refreshing the printer
            ' info.
            If Not ShowPrinterSetup() Then Exit Sub
        End If
        ' Refreshes the labels and resets the start and end boxes from FromPage and ToPage.
        SetPrinterInfo()

    End Sub

    Private Sub DoWindowsPrint()
        Dim DisplayProgress As Boolean
        Dim ProgressCaption As String
        Dim CanCancel As Boolean

        Me.Cursor = Cursors.WaitCursor

        ' A start after the end skips the rest of the method with no message.
        If GetAnyInteger(txtStart.Text) > GetAnyInteger(txtEnd.Text) Then GoTo abandon

        If GetAnyInteger(txtStart.Text) <= 0 Then txtStart.Text = "1"

        'Setup the printer options
        Me.Cursor = Cursors.WaitCursor

        DisplayProgress = True
        ProgressCaption = Lt("Windows Printing")
        CanCancel = False
        INDICATORS(DisplayProgress, CanCancel, True, ProgressCaption, 0)

        ' In reverse mode the end is clamped to the row count and printing starts there. For
        ' example, end 50 with 40 rows gives txtEnd 40 and currentPosition 39.
        If optReverse.Checked Then
            If GetAnyInteger(txtEnd.Text) > dt.Rows.Count Then
                txtEnd.Text = dt.Rows.Count.ToString
            End If
            currentPosition = GetAnyInteger(txtEnd.Text) - 1
        ElseIf txtStart.Text = "1" Then
            currentPosition = 0
        Else
            currentPosition = GetAnyInteger(txtStart.Text) - 1
        End If

        ' Offsets and label sizes are converted using the printer's DPI, horizontal values with
        ' DpiX and vertical ones with DpiY.
        Using gr As Graphics = MeasurementGraphics(documentPrinter.PrinterSettings)
            With windowsPrintOptions.LabelForm
                numDown = .LabelsDown
                numAcross = .LabelsAcross
                startx = ToPixels(winPrint.measurementSystem, gr.DpiX, "PRINTER", .LeftOffset, "")
                starty = ToPixels(winPrint.measurementSystem, gr.DpiY, "PRINTER", .TopOffset, "")
                lenX = ToPixels(winPrint.measurementSystem, gr.DpiX, "PRINTER", .Width, "")
                LenY = ToPixels(winPrint.measurementSystem, gr.DpiY, "PRINTER", .Height, "")
            End With
        End Using

        ' Checked again because reverse mode may have lowered the end. For example, start 45 and
        ' end 50 with 40 rows leaves end 40, and this message is shown.
        If GetAnyInteger(txtStart.Text) > GetAnyInteger(txtEnd.Text) Then
            INDICATORS(False, False, False, "-1", -1)
            Me.Cursor = Cursors.Default
            ProgressCaption = "End record must be greater than start record"
            MsgBox(Lt(ProgressCaption), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "iAddress™")
            Exit Sub
        End If

        'Handling starts here
        cc = GetAnyInteger(txtEnd.Text) - GetAnyInteger(txtStart.Text) + 1

        ' Reset so that offsets from an earlier mailing type are not reused.
        cpcPositionX = 0
        cpcPositionY = 0

        If Not String.IsNullOrEmpty(winPrint.cmbMailingType.Text) Then

            'Get the X and Y positions for the correction box
            Try
                'Open the database and get it
                Using dboleExchange As DBOLE = New DBOLE(GetLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                    If dboleExchange.DoesTableExist("indiciaCanada") Then
                        'Assume the table is opened
                        Dim dtExchange As DataTable

                        ' Single quotes are doubled so the name stays inside the SQL literal; only
                        ' the first matching row is used.
                        dtExchange = dboleExchange.GetDataTable("SELECT CPCpositionX, CPCpositionY FROM indiciaCanada where indiciaName = '" & Replace(Trim(winPrint.cmbMailingType.Text), "'", "''") & "'")

                        If dtExchange.Rows.Count > 0 Then
                            cpcPositionX = GetAnyDouble(dtExchange.Rows(0)("CPCpositionX").ToString())
                            cpcPositionY = GetAnyDouble(dtExchange.Rows(0)("CPCpositionY").ToString())
                        End If
                    End If
                End Using

            Catch ex As Exception
                ' If the lookup fails, the progress display is hidden, the controls are enabled
                ' again and nothing is printed.
                GenericError(Err, "IADD:2061" & Environment.NewLine & "Unable to open label template data.")
                INDICATORS(False, False, False, "-1", -1)
                EnableAllFeatures()
                Exit Sub
            End Try
        End If

        ' Print raises BeginPrint, then PrintPage until HasMorePages stays False, then EndPrint.
        documentPrinter.Print()

        With windowsPrintOptions
            INDICATORS(False, False, False, "-1", -1)
        End With
        Me.Cursor = Cursors.Default

abandon:
    End Sub

    Private Sub DocumentPrinter_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles documentPrinter.BeginPrint
    End Sub

    Private Sub DocumentPrinter_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles documentPrinter.QueryPageSettings
    End Sub

    ''' <summary>
    ''' Fills the page row by row from startx and starty. After each label X moves on by the label
    ''' width plus the horizontal spacing, and after each row X resets and Y moves down. With 3
    ''' across, 2 down and cc 8, page one prints 6 labels and page two prints 2.
    ''' </summary>
    Private Sub DocumentPrinter_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles documentPrinter.PrintPage
        'Print it
        Dim iDown As Integer
        Dim iAcross As Integer

        CurrX = startx
        CurrY = starty

        'Begin the down part
        For iDown = 1 To numDown
            If cc <= 0 Then Exit Sub

            ' Across the table
            For iAcross = 1 To numAcross
                If cc <= 0 Then Exit Sub
                If dt Is Nothing Then Exit Sub
                If currentPosition < 0 Then Exit Sub
                ' Leaving here also skips setting HasMorePages, so printing ends once the index
                ' runs off either end of the table, even if cc is still above zero.
                If currentPosition >= dt.Rows.Count Then Exit Sub

                ' The same row index is passed twice, so each label prints a single record.
                DoPrintLabelGlobal(winPrint, dt, currentPosition, currentPosition, CurrX, CurrY, "PRINTER", e.Graphics, cpcPositionX, cpcPositionY, 0, 0, 0, 0)

                cc -= 1
                CurrX = CurrX + lenX + winPrint.SpaceBetweenRowsHorizontal
                'figure out where to move the pointer next

                If optReverse.Checked Then
                    currentPosition -= 1
                Else
                    currentPosition += 1
                End If

            Next iAcross
            CurrY = CurrY + LenY + winPrint.SpaceBetweenRowsVertical
            CurrX = startx

        Next

        ' Another page is requested only when labels remain after the grid is full.
        If cc > 0 Then
            e.HasMorePages = True
        End If

    End Sub

    Private Sub DocumentPrinter_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles documentPrinter.EndPrint
    End Sub

    Private Sub SetPrinterInfo()

        ' Shares the current settings with windowsPrintOptions.
        windowsPrintOptions.PrinterSettings = documentPrinter.PrinterSettings

        lblPrinter.Text = documentPrinter.PrinterSettings.PrinterName

        ' Paper sizes are in hundredths of an inch, so 850 x 1100 shows as 8.5" x 11"; Chr(34) is
        ' the inch mark.
        lblPaperSize.Text = documentPrinter.PrinterSettings.DefaultPageSettings.PaperSize.PaperName & " (" & (documentPrinter.PrinterSettings.DefaultPageSettings.PaperSize.Width / 100) & Chr(34) & " x " & (documentPrinter.PrinterSettings.DefaultPageSettings.PaperSize.Height / 100.0) & Chr(34) & ")"

        lblOrientation.Text = If(Not documentPrinter.PrinterSettings.DefaultPageSettings.Landscape, Lt("Portrait"), Lt("Landscape"))

        lblPaperBn.Text = documentPrinter.PrinterSettings.DefaultPageSettings.PaperSource.SourceName

        ' These assignments fire the TextChanged handlers, which write the values back to FromPage
        ' and ToPage with their limits.
        txtStart.Text = documentPrinter.PrinterSettings.FromPage.ToString()
        txtEnd.Text = documentPrinter.PrinterSettings.ToPage.ToString()

    End Sub

    Public Function ShowPrinterSetup() As Boolean
        ' Displays the standard Windows Print Dialog box.

        Dim oDialog As System.Windows.Forms.PrintDialog
        Dim result As System.Windows.Forms.DialogResult

        oDialog = New PrintDialog

        With oDialog
            'Setup for page and printer options
            .AllowCurrentPage = False
            .AllowPrintToFile = False
            .AllowSelection = False
            .AllowSomePages = False
            ' The dialog edits documentPrinter's own settings object, and page range, selection
            ' and print-to-file options are hidden.
            .PrinterSettings = documentPrinter.PrinterSettings
        End With

        'Display the dialog
        result = oDialog.ShowDialog(Me)

        ' Returns True only when the user clicks OK.
        ShowPrinterSetup = result = System.Windows.Forms.DialogResult.OK

    End Function

    Private Sub TxtStart_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStart.TextChanged
        documentPrinter.PrinterSettings.FromPage = CInt(GetAnyNumber(txtStart.Text))
        ' A start of zero or less is stored as 1.
        If documentPrinter.PrinterSettings.FromPage <= 0 Then
            documentPrinter.PrinterSettings.FromPage = 1
        End If
    End Sub

    Private Sub TxtEnd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEnd.TextChanged
        documentPrinter.PrinterSettings.ToPage = CInt(GetAnyNumber(txtEnd.Text))
        ' The end is capped at the table's row count, so dt must be set before this box changes.
        If documentPrinter.PrinterSettings.ToPage > dt.Rows.Count Then
            documentPrinter.PrinterSettings.ToPage = dt.Rows.Count
        End If
    End Sub

    Private Sub FormWindowsPrint2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Form captions are updated each time the form is shown.
        UpdateCaptions(Me)
    End Sub

End Class
