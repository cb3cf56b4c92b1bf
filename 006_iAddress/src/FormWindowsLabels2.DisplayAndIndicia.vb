' Handles the windows label print form's preview. Text box edits, Enter key presses and focus
' changes all funnel into DisplayLabel, which uses a shared displayingLabel flag to refresh the
' record counters, the QR and USPS barcode samples, the unit captions and the picture box sizes,
' and then clears and redraws the sheet preview. displayPageView draws one page of records from
' the form's data table. It converts the sheet and label measurements from the current measurement
' system into zoomed pixels and adds the indicia position read from the laser forms database. The
' rest loads template lists from the Avery or custom label databases, converts positions between
' inches and millimetres, previews the Canada Post indicia image and text, and resets per-box
' print options.
Option Compare Text
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports CANLCPRPT64

Partial Friend Class FormWindowsLabels2
    Inherits System.Windows.Forms.Form

    Private Sub TxtQRCTop_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles txtQRCTop.Validating
        ' Keeps the incoming Cancel value so that refreshing the preview never changes whether
        ' validation of the field succeeds.
        Dim Cancel As Boolean = eventArgs.Cancel
        DisplayLabel()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub TxtQRCWidth_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtQRCWidth.KeyPress
        ' Only Enter (13) triggers a redraw. The character is written back unchanged, so typing in
        ' the width box is never filtered here.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            DisplayLabel()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtQRCWidth_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles txtQRCWidth.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        DisplayLabel()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub TxtTop_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtTop.TextChanged

        ' Text set while the form is loading or during a redraw is not treated as user input, so
        ' only real edits update the stored box position.
        If formLoading Or displayingLabel Then Exit Sub

        ' A top offset larger than the label height is rejected with a message, and the stored
        ' position keeps its previous value.
        If Val(txtTop.Text) > Val(CStr(formInfo.labelheight)) Then
            MsgBox(Lt("The value entered is outside the bounds of the label"), MsgBoxStyle.Exclamation, "iAddress™")
            Exit Sub
        End If

        With windowsPrintOptions.TextBox(currTextBox)

            ' Non-numeric text stores 0 for both the normal and zoomed corner, so the two y values
            ' always match after an edit.
            If IsNumeric(txtTop.Text) Then
                .topCorner.y = txtTop.Text
                .topCornerZoom.y = txtTop.Text
            Else
                .topCorner.y = 0
                .topCornerZoom.y = 0
            End If

        End With

    End Sub

    Public Sub Load_AveryDataBase()

        Dim dt As DataTable = Nothing

        'Clear out old list before loading.
        cmbTemplates.Items.Clear()

        ' If the laser forms database file is missing, the template combo is locked into list mode
        ' and disabled. This leaves it empty, because the items were cleared above.
        If File.Exists(GetLaserFormsDatabase) = False Then
            cmbTemplates.DropDownStyle = ComboBoxStyle.DropDownList
            cmbTemplates.Enabled = False
            Exit Sub
        Else
            cmbTemplates.DropDownStyle = ComboBoxStyle.DropDown
            cmbTemplates.Enabled = True
        End If

        Try

            ' A blank form-type selection falls back to "Custom Form", which reads from the user's
            ' own database instead of the shipped one.
            If String.IsNullOrWhiteSpace(cmbLabelForms.Text) Then
                cmbLabelForms.Text = "Custom Form"
            End If
            If cmbLabelForms.Text = "Avery A4" Then
                dt = DBOLE.GetDataTable(GetLaserFormsDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, DBADO.ULFPWD, "Select * from indexedAvery")
            ElseIf cmbLabelForms.Text = "Avery Standard" Then
                dt = DBOLE.GetDataTable(GetLaserFormsDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, DBADO.ULFPWD, "Select * from US_Labels")
            ElseIf cmbLabelForms.Text = "Custom Form" Then
                dt = DBOLE.GetDataTable(GetUserLaserFormsDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, DBADO.ULFPWD, "Select * from Custom order by id")
            End If

            Dim id As String

            ' Custom rows are listed as "ID (Description)". Avery rows add the product code and
            ' two spaces, for example ID 5 with code 5160 gives "5 (5160  Desc)".
            For Each row As DataRow In dt.Rows
                id = row("ID").ToString
                If cmbLabelForms.Text = "Custom Form" Then
                    cmbTemplates.Items.Add(id & " (" & row("ProductDesc").ToString & ")")
                Else
                    cmbTemplates.Items.Add(id & " (" & row("Product_Code").ToString.Trim & Space(2) & row("ProductDesc").ToString.Trim & ")")
                End If
            Next

            ' Selects the first entry. A form type other than the three handled leaves dt Nothing,
            ' and an empty table has no item 0; both throw and are reported by the Catch below.
            cmbTemplates.Text = cmbTemplates.Items.Item(0).ToString

        Catch ex As Exception
            GenericException(ex, Lt("Failed to load the Avery labels template database"))
        End Try

    End Sub

    Public Sub DisplayLabel()

        ' Re-entrancy guard: redraw steps change text boxes whose events call back into
        ' DisplayLabel. The Finally block always clears the flag, even if a step throws.
        If displayingLabel Then Exit Sub
        displayingLabel = True
        Try

        ' Shows the record counter one-based, so position 0 appears as 1.
        txtGotoRecordNumber.Text = (CurrentPosition + 1).ToString
        txtPreviewPageNumber.Text = CurrentPage.ToString

        Using g As Graphics = picQRCodeSample.CreateGraphics()

            ' The QR sample is drawn only when the import has a QR campaign (ID above 0), using
            ' the current record's QR_Code column at origin 0,0.
            If ImpFile.QRCampaignID > 0 Then
                DisplayQRCode(0, 0, dt.Rows(CurrentPosition).Item("QR_Code").ToString, g, 1)
            End If

        End Using

        DisplayIMB()

        ' to set the label measurements for labels set by the database.
        SetUnits()

        ' Order matters here: the picture box sizes must be set from the current form info before
        ' DrawPicBox clears them and paints the page.
        DisplayLabelCheckField()
        SetPicBoxSize()
        DrawPicBox()

        Finally
            displayingLabel = False
        End Try

    End Sub

    Private Sub DisplayIMB()


        ' The Intelligent Mail barcode is shown only in US_DB mode with the barcode box checked.
        ' CurrentPosition must also be inside the table, so a position past the last row leaves
        ' the previous barcode on screen.
        If ImpFile.currentCountryMode = "US_DB" Then
            If chkIncludeBarcode.Checked = True AndAlso CurrentPosition < dt.Rows.Count Then
                ' The label renders the encoded string in the USPS IMB font loaded from resources
                ' at 16 points, while lblBarcode shows the raw digits.
                lblUSPSIMBImage.Font = LoadFontResourceToFont(My.Resources.USPSIMBStandard, 16, FontStyle.Regular)
                lblUSPSIMBImage.Text = EncodeOneBarcode(dt.Rows(CurrentPosition).Item("Barcode").ToString)
                lblBarcode.Text = dt.Rows(CurrentPosition).Item("Barcode").ToString
            End If
        End If

    End Sub

    Private Sub DrawPicBox()

        ' Both preview surfaces are wiped to white before displayPageView repaints, so labels from
        ' the previous page do not remain underneath.
        Using gOne As Graphics = picBoxOneLabel.CreateGraphics
            gOne.Clear(Color.White)
        End Using

        Using gPreview As Graphics = picBoxPreview.CreateGraphics
            gPreview.Clear(Color.White)
        End Using

        displayPageView(CurrentPosition)

    End Sub

    Private Sub displayPageView(recordId As Integer)

        ' A form that loaded no records (no printer) has no sheet to draw either.
        If dt Is Nothing Then
            Exit Sub
        End If

        Dim oneLabelX As Double, oneLabelY As Double
        ' Rounds the record down to the first record on its page, for example 30 labels per page
        ' and record 47 gives floor(1.57) * 30 = 30.
        Dim i As Integer = Convert.ToInt32(Math.Floor(recordId / GetNumberOfLabelsPerPage())) * GetNumberOfLabelsPerPage()
        Dim r As Integer, c As Integer
        Dim labelLeft As Single, labelTop As Single
        Dim snapShotLeft As Single, snapShotTop As Single, oldLabelHeight As Single, oldLabelWidth As Single

        ' Zoom text such as "75%" becomes 0.75. If the parsed value is 0, the code uses 1 so that
        ' sizes are never multiplied down to nothing.
        Dim labelZoomFactor As Single = GetAnySingle(Trim(Replace(cmbZoom.Text, "%", "", , , CompareMethod.Text))) / 100.0!

        If labelZoomFactor = 0 Then
            labelZoomFactor = 1
        End If

        Using g As Graphics = picBoxPreview.CreateGraphics

            With windowsPrintOptions.LabelForm

            ' Rows per page come from LabelDown and columns from LabelAcross. The loops below fill
            ' each row left to right before moving down.
            Dim lDown As Integer = formInfo.LabelDown
            Dim lDroop As Integer = formInfo.LabelAcross

            'Find the first label in upper left
            'get the upper left of the first label and translate it into snapshot coordinates.
            snapShotLeft = modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", formInfo.LabelStartLeft)
            snapShotTop = modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", formInfo.LabelStartTop)

            'Get the height and width of a label and translate into snapshot coordinates.
            oldLabelWidth = modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", formInfo.labelwidth)
            oldLabelHeight = modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", formInfo.labelheight)

            'snapshot is on an unhidden form, so no need to adjust for twips per pixel.
            oldLabelWidth = oldLabelWidth * labelZoomFactor
            oldLabelHeight = oldLabelHeight * labelZoomFactor
            snapShotLeft = snapShotLeft * labelZoomFactor
            snapShotTop = snapShotTop * labelZoomFactor

            ' oneLabelX and oneLabelY start at 0 and become negative only when the matching
            ' one-label scroll bar is shown.
            OneLabelScrolling(oneLabelX, oneLabelY)

            ' Lets pending window messages, such as the clears done in DrawPicBox, run before
            ' drawing starts.
            System.Windows.Forms.Application.DoEvents()

            If picBoxPreview.Visible = True Then
                ' Draws the sheet outline in red, then resizes the box to the zoomed sheet plus
                ' one pixel. Imperial sizes are in inches, so 8.5 in at 96 dpi and 100% gives
                ' ceiling(816) + 1 = 817.
                g.DrawRectangle(Pens.Red, 0, 0, modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", formInfo.sheetWidth) * labelZoomFactor, modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", formInfo.sheetHeight) * labelZoomFactor)
                If "Imperial" = measurementSystem Then
                    picBoxPreview.Width = Convert.ToInt32(Math.Ceiling(formInfo.sheetWidth * g.DpiX * labelZoomFactor)) + 1
                    picBoxPreview.Height = Convert.ToInt32(Math.Ceiling(formInfo.sheetHeight * g.DpiY * labelZoomFactor)) + 1
                Else
                    ' Metric sheet sizes are in millimetres, and 0.0393701 converts them to inches
                    ' before multiplying by dots per inch.
                    picBoxPreview.Width = Convert.ToInt32(Math.Ceiling(formInfo.sheetWidth * g.DpiX * labelZoomFactor * 0.0393701)) + 1
                    picBoxPreview.Height = Convert.ToInt32(Math.Ceiling(formInfo.sheetHeight * g.DpiY * labelZoomFactor * 0.0393701)) + 1
                End If
            End If

            r = 1
            labelLeft = snapShotLeft
            labelTop = snapShotTop


            Dim X As Double = 0
            Dim Y As Double = 0

            ' The indicia offset is looked up only when a mailing type is chosen. Otherwise X and
            ' Y stay 0 and labels are drawn with no indicia shift.
            If String.IsNullOrEmpty(cmbMailingType.Text) = False Then

                Try

                    ' Step 3: Get the data for the selected Mailing Type
                    Using db As DBOLE = New DBOLE(GetLaserFormsDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "YOUR_DB_PASSWORD")

                        ' Checks that the table exists so that a laser forms database without
                        ' Canada Post indicia data gives a zero offset instead of a query error.
                        If db.DoesTableExist("indiciaCanada") Then

                            ' This dt is local to the Using block, so the page loop below still
                            ' reads the form's record table. Single quotes in the name are doubled
                            ' to keep the SQL literal intact.
                            Dim dt As DataTable = db.GetDataTable("SELECT CPCpositionX, CPCpositionY FROM indiciaCanada where indiciaName = '" & Replace(Trim(cmbMailingType.Text), "'", "''") & "'")

                            If dt.Rows.Count > 0 Then
                                X = modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", GetAnyDouble(dt.Rows(0).Item("CPCpositionX").ToString))
                                Y = modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", GetAnyDouble(dt.Rows(0).Item("CPCpositionY").ToString))
                            End If

                        End If
                    End Using

                Catch ex As Exception
                    ' A failed lookup is reported, but drawing still continues with whatever
                    ' offset was set before the failure.
                    GenericException(ex, Le("IADD:2125") & Environment.NewLine & Lt("Failed accessing indicia information."))
                End Try

            End If

            Try

                'Loop through the label form

                If dt Is Nothing Then Exit Sub

                ' The Exit Do at the end means only one page is drawn. Both inner loops stop the
                ' sub as soon as the records run out part-way through the page.
                Do While i < dt.Rows.Count

                    labelLeft = snapShotLeft
                    labelTop = snapShotTop

                    For r = 1 To lDown

                        If i >= dt.Rows.Count Then Exit Sub

                        For c = 1 To lDroop

                            'need to lookup and write record: i row (records), txtForm (list from form) cell (c, r)
                            If i >= dt.Rows.Count Then Exit Sub

                            ' Draws record i with its top-left at labelLeft and labelTop, passing
                            ' the indicia offset, the zoomed label size and the one-label scroll
                            ' offsets.
                            modWindowsPrint.DoPrintLabelGlobal(Me, dt, i, recordId, labelLeft, labelTop, "Picture Box", picBoxPreview.CreateGraphics, X, Y, oldLabelWidth, oldLabelHeight, oneLabelX, oneLabelY)

                            i = i + 1

                            labelLeft = labelLeft + oldLabelWidth

                        Next

                        ' After a full row, moves down one label height and returns to the left
                        ' margin of the first label.
                        labelTop = labelTop + oldLabelHeight

                        labelLeft = snapShotLeft

                    Next

                    Exit Do

                Loop

            Catch ex As Exception
                GenericException(ex, Le("IADD:2125") & Environment.NewLine & Lt("Please check the status of your printer"))
            Finally
                ' Restores the cursor on every exit path, including the early Exit Sub calls
                ' inside the loops.
                Me.Cursor = Cursors.Default
            End Try

            End With

        End Using

    End Sub

    Private Sub TxtTop_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles txtTop.KeyPress

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' Enter redraws the preview. Any other key goes through TrapInvalidKey, and a result of 0
        ' marks the key handled so it never reaches the box.
        If KeyAscii = 13 Then
            DisplayLabel()
        Else
            KeyAscii = TrapInvalidKey(KeyAscii)
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub


    Private Sub TxtTop_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtTop.Leave
        DisplayLabel()
    End Sub

    Private Sub SetUnits()

        ' Captions change only for the two known systems, so any other value keeps the previous
        ' unit text.
        If "Imperial" = measurementSystem Then
            lblTopunits.Text = Lt("in")
            lblLeftUnits.Text = Lt("in")
        ElseIf "Metric" = measurementSystem Then
            lblTopunits.Text = Lt("mm")
            lblLeftUnits.Text = Lt("mm")
        End If

    End Sub

    Private Function ValidateTemplate() As Boolean
        Dim i As Integer

        ' Returns True when the typed template text matches a list entry. Under Option Compare
        ' Text this match ignores case.
        For i = 0 To cmbTemplates.Items.Count - 1
            If cmbTemplates.Text = cmbTemplates.Items.Item(i).ToString Then
                ValidateTemplate = True
                Exit Function
            End If
        Next i
        ValidateTemplate = False

    End Function

    'When toggling units and switching from picking from a list to custom units the forminfo numbers must be
    'translated in metric units.
    Private Sub ConvertUnits()

        Dim CurrentBox As Integer

        ' When switching to metric, stored inches are multiplied by 25.4 and rounded to two
        ' places, for example 1.25 in gives 31.75 mm. Only boxes 0 to 6 and only topCorner are
        ' converted; topCornerZoom keeps its old units.
        If "Imperial" <> measurementSystem Then
            'Convert from inches to millimeters.

            'Forms conversion follows.
            ConvertFormInfo(VB6ScaleModeConstants.vbInches, VB6ScaleModeConstants.vbMillimeters, formInfo)

            For CurrentBox = 0 To 6 'for labels in a slide
                With windowsPrintOptions.TextBox(CurrentBox)
                    .topCorner.x = Math.Round(Val(CStr(.topCorner.x)) * 25.4#, 2)
                    .topCorner.y = Math.Round(Val(CStr(.topCorner.y)) * 25.4#, 2)
                End With
            Next

        Else

            'millimeters to inches:
            'Forms conversion follows.
            ConvertFormInfo(VB6ScaleModeConstants.vbMillimeters, VB6ScaleModeConstants.vbInches, formInfo)

            For CurrentBox = 0 To 6 'for labels in a slide
                With windowsPrintOptions.TextBox(CurrentBox)
                    ' Millimetres to inches divides by 25.4 with the same rounding, so 31.75 mm
                    ' returns 1.25 in.
                    .topCorner.x = Math.Round(Val(CStr(.topCorner.x)) / 25.4#, 2)
                    .topCorner.y = Math.Round(Val(CStr(.topCorner.y)) / 25.4#, 2)
                End With
            Next

        End If

    End Sub

    Private Sub SetPicBoxSize()

        ' Sizes are recalculated only in the normal window state, so a maximised or minimised form
        ' keeps its current layout.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub

        Dim usableWidth As Integer
        Dim usableHeight As Integer

        GetUsableScreenArea(Me, usableWidth, usableHeight)

        If Not cmbZoom.Text = "" Then

            Using g As Graphics = picBoxPreview.CreateGraphics

                ' Zoomed sheet size in pixels, for example 816 px wide at 50% gives 408. This uses
                ' CDbl, so non-numeric zoom text throws here, unlike displayPageView.
                boxWidth = modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", formInfo.sheetWidth) * (CDbl(Trim(Replace(cmbZoom.Text, "%", "", , , CompareMethod.Text))) / 100.0R)
                boxHeight = modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", formInfo.sheetHeight) * (CDbl(Trim(Replace(cmbZoom.Text, "%", "", , , CompareMethod.Text))) / 100.0R)

                Dim maxBoxWidth As Integer = usableWidth - (tabTextBoxes.Width + 30)  ' leave room for the textbox on the left.
                Dim maxBoxHeight As Integer = usableWidth - 50

                Dim maxOneLabelWidth As Integer = usableHeight - (cmdExit.Height + picBoxPreview.Top)  ' bottom is half screen
                Dim maxOneLabelHeight As Integer = usableHeight - 50

                'make sure the onelabel label box fits on the form.
                If SSTab1.SelectedIndex = 1 OrElse
                        SSTab1.SelectedIndex <> 0 Then

                    'Don't check with CanPocad, because it is always called in imperial, but the nw forms are
                    'in metric. Let's just not double say it is too big. Its annoying to the user.
                    Dim tmp As Double = modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", formInfo.labelwidth)
                    Dim tmp2 As Double = modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", formInfo.labelheight)

                    ' The one-label box is resized to the full label only when the label fits
                    ' inside limits given in twips. Otherwise its previous size is kept and the
                    ' scroll bars in OneLabelScrolling take over.
                    If Not (tmp > TwipsToPixels(g.DpiX, 4335 - 480) _
                                Or tmp2 > TwipsToPixels(g.DpiY, 1695 + 480)) Then


                        'This is to set the sizes of the onelabel tab labels.
                        picBoxOneLabel.Width = modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", formInfo.labelwidth)
                        picBoxOneLabel.Height = modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", formInfo.labelheight)
                        ' The tab is widened to hold the label plus the scroll bar and a 15-pixel
                        ' margin, but never below 4335 twips or its MinimumSize.
                        If picBoxOneLabel.Width + VScrollOneLabel.Width + 15 > TwipsToPixels(g.DpiX, 4335) Then
                            SSTab1.Width = (picBoxOneLabel.Width + VScrollOneLabel.Width + 15)
                        Else
                            SSTab1.Width = Floor(TwipsToPixels(g.DpiX, 4335))
                        End If
                        SSTab1.Height = picBoxOneLabel.Height + (15)

                    End If

                    If SSTab1.Width < SSTab1.MinimumSize.Width Then
                        SSTab1.Width = SSTab1.MinimumSize.Width
                    End If

                End If


                ' Aligns the templates frame with the Exit button row and the text box tabs each
                ' time sizes are recomputed.
                framWindowsTemplates.Top = cmdExit.Top
                framWindowsTemplates.Left = tabTextBoxes.Left

            End Using

        End If

    End Sub

    ''' <summary>
    ''' offsetX and offsetY are written only while the matching scroll bar is shown. Otherwise they
    ''' keep the caller's value, which is 0 in displayPageView.
    ''' </summary>
    Private Sub OneLabelScrolling(ByRef offsetX As Double, ByRef offsetY As Double)

        'find out if the horizontal scroll bar should be enabled
        Dim labelWidth As Double = Math.Round(formInfo.labelwidth - picBoxOneLabel.ClientRectangle.Width, 3)

        ' Scrolling is enabled when the label exceeds the visible area by more than 1.5. The
        ' offset is that excess times the thumb's fraction of its reachable range, for example
        ' Value 45, Maximum 100, LargeChange 10 gives 45/91 ≈ 0.49.
        If labelWidth > 1.5 Then
            offsetX = (labelWidth) * (HScrollOneLabel.Value / (HScrollOneLabel.Maximum - HScrollOneLabel.LargeChange + 1))
            offsetX = -offsetX 'this must be negative in the DrawString command
            HScrollOneLabel.Visible = True
        Else
            HScrollOneLabel.Visible = False
        End If

        'find out if the vertical scroll bar should be enabled
        Dim labelHeight As Double = Math.Round(formInfo.labelheight - picBoxOneLabel.ClientRectangle.Height, 3)

        If labelHeight > 1.5 Then
            offsetY = (labelHeight) * (VScrollOneLabel.Value / (VScrollOneLabel.Maximum - VScrollOneLabel.LargeChange + 1))
            offsetY = -offsetY
            VScrollOneLabel.Visible = True
        Else
            VScrollOneLabel.Visible = False
            ' A hidden vertical bar is reset to its minimum so that a later reappearance starts at
            ' the top.
            VScrollOneLabel.Value = VScrollOneLabel.Minimum
        End If

        If VScrollOneLabel.Visible = True Or HScrollOneLabel.Visible = True Then
            lblOneLabelTooBig.Visible = True
        Else
            lblOneLabelTooBig.Visible = False
            ' The horizontal bar is reset only when neither bar is shown, and the warning label is
            ' visible whenever at least one bar is.
            HScrollOneLabel.Value = HScrollOneLabel.Minimum
        End If

    End Sub

    Public Function GetFormInfoVariables(ByRef var As String) As Single
        ' Returns the label width or height for "WIDTH" or "HEIGHT" in any letter case. Any other
        ' name yields 0.
        Select Case var.ToUpper
            Case "WIDTH"
                GetFormInfoVariables = Convert.ToSingle(formInfo.labelwidth)
            Case "HEIGHT"
                GetFormInfoVariables = Convert.ToSingle(formInfo.labelheight)
            Case Else
                GetFormInfoVariables = 0
        End Select
    End Function

    Private Sub PreviewIndicia()
        'find the pictured datapath and show the picture in the picture window
        'Find the text font and size and preview it here
        Dim f As Font = Nothing
        Dim fam As FontFamily = Nothing
        Dim size As Single = 8
        Dim dt As DataTable
        Dim imgWidth As Double

        ' Exits before any database access when no mailing type is selected or its text is blank.
        If cmbMailingType.SelectedItem Is Nothing Then
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(cmbMailingType.SelectedItem.ToString) Then
            Exit Sub
        End If

        Try

            dt = DBOLE.GetDataTable(GetLaserFormsDatabase, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, DBADO.ULFPWD, "SELECT * FROM indiciaCanada where indiciaName = '" & Replace(Trim(cmbMailingType.Text), "'", "''") & "'")

            ' Display the Graphic of the selected Mailing Type
            SelectIndicia(cmbMailingType.SelectedItem.ToString)

            ' imgWidth is always 1 here, so the font size is the stored indicia size, or 10 when
            ' that size is 0.
            imgWidth = 1

            If indiciaFont.fontSize <> 0 And imgWidth <> 0 Then
                size = indiciaFont.fontSize * imgWidth
            ElseIf imgWidth <> 0 Then
                size = 10 / imgWidth
            End If

            ' Need to check here for the existence of the specified Font entry form the Laser form database
            ' and set the font accordingly. If None set to Arial
            If Not indiciaFont.name = "" Then
                ' Combines the bold, italic, strikeout and underline flags into one style. Each
                ' unset flag adds Regular, which is 0, so it contributes nothing.
                Dim iStyle As FontStyle = (If(indiciaFont.bold = True, FontStyle.Bold, FontStyle.Regular) Or
                                           If(indiciaFont.italic = True, FontStyle.Italic, FontStyle.Regular) Or
                                           If(indiciaFont.strike = True, FontStyle.Strikeout, FontStyle.Regular) Or
                                           If(indiciaFont.underline = True, FontStyle.Underline, FontStyle.Regular))

                fam = New FontFamily(indiciaFont.name)
                f = New Font(fam, size, iStyle)
            Else
                fam = New FontFamily("ARIAL")
                f = New Font(fam, size, FontStyle.Regular)
            End If

            If dt.Rows.Count > 0 Then
                If picIndiciaPreview IsNot Nothing Then
                    Using g As Graphics = picIndiciaPreview.CreateGraphics
                        Dim left As Integer, top As Integer
                        Dim textSize As SizeF = g.MeasureString(txtCPCNumber.Text, f)

                        ' Horizontally centres the CPC number text in the preview, then shifts it
                        ' right by the stored X position converted to pixels when that position is
                        ' not 0.
                        If Convert.ToDouble(dt.Rows(0).Item("CPCpositionX")) = 0 Then
                            left = Floor((picIndiciaPreview.ClientRectangle.Width / 2) - (textSize.Width / 2))
                        Else
                            left = Floor((picIndiciaPreview.ClientRectangle.Width / 2) - (textSize.Width / 2) + modWindowsPrint.ToPixels(measurementSystem, g.DpiX, "Picture Box", Convert.ToDouble(dt.Rows(0).Item("CPCpositionX"))))
                        End If

                        ' Y is measured up from the bottom edge and always converted as imperial,
                        ' with half the text height subtracted so the text is centred on that
                        ' point.
                        top = Floor(picIndiciaPreview.ClientRectangle.Height - modWindowsPrint.ToPixels(measurementSystem, g.DpiY, "Picture Box", Convert.ToDouble(dt.Rows(0).Item("CPCpositionY")), "Imperial") - (textSize.Height / 2))

                        g.DrawString(txtCPCNumber.Text, f, Brushes.Black, left, top)
                    End Using
                End If
            End If

        Catch ex As Exception
            GenericException(ex, Le("IADD:2367"))
        Finally
            ' The font and family are created inside the Try, so they are disposed here whether
            ' drawing succeeds or fails.
            If f IsNot Nothing Then f.Dispose()
            If fam IsNot Nothing Then fam.Dispose()
        End Try

    End Sub

    ' Center the graphic for the specific indicia
    Private Sub SelectIndicia(ByRef mailType As String)

        ' Paints the indicia picture stretched to fill the preview box. It does nothing when the
        ' mail type or the picture resource name is blank.
        If Not mailType = "" AndAlso
                Not String.IsNullOrWhiteSpace(windowsPrintOptions.Indicia.PictureName) Then
            Using g As Graphics = picIndiciaPreview.CreateGraphics
                Dim name As String = windowsPrintOptions.Indicia.PictureName

                g.Clear(Color.White)
                g.DrawImage(CType(My.Resources.ResourceManager.GetObject(name), Image), 0, 0, picIndiciaPreview.Width, picIndiciaPreview.Height)
            End Using
        End If

    End Sub

    Private Function SetIndiciaImageAspect(ByVal inputText As String, ByVal height As Boolean) As String
        Dim ImageSizeVariable As String = ""
        Dim AspectRatio As Double

        ' Zero, blank or non-numeric input returns "0.1" so that callers never divide by zero.
        If inputText = "0" Or inputText = "" Or Not IsNumeric(inputText) Then
            'return a very small amount (Division by 0 is not possible)
            ImageSizeVariable = "0.1"
            Return ImageSizeVariable
        End If

        ' With aspect locked, the other dimension follows the preview box's proportions, for
        ' example a 100x50 box with height 2 gives 2/50 * 100 = 4. This also loads the picture
        ' into the box.
        If chkAspect.Checked = True AndAlso cmbMailingType.Text <> "" Then
            picIndiciaPreview.Image = My.Resources.ResourceManager.GetObject(windowsPrintOptions.Indicia.PictureName)
            If height Then
                AspectRatio = GetAnyNumber(inputText) / picIndiciaPreview.ClientRectangle.Height
                ImageSizeVariable = Math.Round(picIndiciaPreview.ClientRectangle.Width * AspectRatio, 2)
            Else
                AspectRatio = GetAnyNumber(inputText) / picIndiciaPreview.ClientRectangle.Width
                ImageSizeVariable = Math.Round(picIndiciaPreview.ClientRectangle.Height * AspectRatio, 2)
            End If
        Else
            ' Without aspect locking, the other field's current text is returned unchanged.
            If height Then
                ImageSizeVariable = txtIndiciaWidth.Text
            Else
                ImageSizeVariable = txtIndiciaHeight.Text
            End If

        End If

        Return ImageSizeVariable

    End Function

    Private Sub SetTemplateList(ByVal templateName As String)
        Dim genericList As List(Of JSONGenericTemplate)

        ' The new-template entry is always item 0, so an unknown templateName falls back to it.
        cmbWindowsTemplate.Items.Clear()
        cmbWindowsTemplate.Items.Add(Template.STR_NEW_TEMPLATE)

        genericList = Template.GetGenericTemplateList("Windows_Print_Template")

        For Each option_template As JSONGenericTemplate In genericList
            cmbWindowsTemplate.Items.Add(option_template.TemplateName)
        Next

        If cmbWindowsTemplate.Items.Contains(templateName) Then
            cmbWindowsTemplate.SelectedItem = templateName
        Else
            cmbWindowsTemplate.SelectedIndex = 0
        End If

    End Sub

    Private Sub CleanUp()

        ' Resets boxes 0 to 9 to Arial 8-point regular, colour 0 and zero positions, and clears
        ' the picture location.
        pictureLocation = ""

        For currentBox As Integer = 0 To 9
            With windowsPrintOptions.TextBox(currentBox)
                .labelTemplate = ""
                .topCorner.x = 0
                .topCorner.y = 0
                .topCornerZoom.x = 0
                .topCornerZoom.y = 0
                .font.name = "Arial"
                .font.fontSize = 8
                .font.bold = False
                .font.italic = False
                .font.strike = False
                .font.underline = False
                .font.color = 0
            End With
        Next

    End Sub

End Class
