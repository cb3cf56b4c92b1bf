' Handles the buttons, combo boxes and option buttons of a Windows label printing form. It loads
' and saves named print templates as flat key/value fields, moves through the records of the data
' table dt by record, page or tenth, edits fonts, pictures and indicia, and checks every page for
' truncation. Most handlers change shared form state (windowsPrintOptions, currTextBox,
' CurrentPosition, CurrentPage, pictureLocation or control text) and then call DisplayLabel to
' redraw the preview. The loader and CmdSave_Click build the same key strings, so a key changed in
' one must be changed in the other. Option Compare Text makes every string = and <> test here
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Friend Class FormWindowsLabels2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the chosen saved template to the form by reading its field dictionary key by key. A
    ''' missing key generally leaves that control or setting as it was. The barcode and QR code
    ''' fields are the exception: they are blanked first, so a missing key leaves them empty.
    ''' </summary>
    Private Sub CmbWindowsTemplate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbWindowsTemplate.SelectedIndexChanged
        Dim holdcurrTextBox As Integer

        ' Selection changes raised while the form is still being filled are ignored, so no
        ' template is applied during setup.
        If formLoading Then Exit Sub

        ' The new-template placeholder and a blank entry have no stored template behind them, so
        ' nothing is loaded.
        If cmbWindowsTemplate.Text = Template.STR_NEW_TEMPLATE Then Exit Sub
        If String.IsNullOrWhiteSpace(cmbWindowsTemplate.Text) Then Exit Sub
        ' The loop below and the picture, barcode and indicia sections all overwrite currTextBox.
        ' The user's current box is kept here and restored just before the redraw.
        holdcurrTextBox = currTextBox

        Dim t As New Template
        ' If the lookup fails, the template list is rebuilt with an empty selection and the form
        ' keeps its current settings.
        If t.SetTemplateByTemplateName(cmbWindowsTemplate.Text, "Windows_Print_Template", Template.TemplateType.Generic) = False Then
            SetTemplateList(String.Empty)
            Exit Sub
        End If
        With t.jsonGenericTemplate

            If .Fields.ContainsKey("LabelForms") Then
                cmbLabelForms.Text = .Fields("LabelForms")
            End If

            If .Fields.ContainsKey("templateChosen") Then
                cmbTemplates.Text = .Fields("templateChosen")
            End If
            If .Fields.ContainsKey("IncludedExcludeUncoded") Then
                ' Both radio buttons are set explicitly so the pair always agrees, whichever one
                ' the stored Yes/No value selects.
                optIncludeUncoded.Checked = YesNoToBoolean(.Fields("IncludedExcludeUncoded"))
                optNoUncoded.Checked = Not optIncludeUncoded.Checked
            End If
            ' The previous picture and indicia are cleared before loading. A template without
            ' those fields therefore does not inherit them from the one shown before.
            Call DeletePicture()
            Call DeleteIndicia()
            ' Each text box slot is loaded in turn. Only labelTemplate is reset to empty first.
            ' Coordinates and font values keep their earlier values when their keys are missing.
            For ctb = 0 To windowsPrintOptions.TextBox.Length - 1
                currTextBox = ctb
                windowsPrintOptions.TextBox(ctb).labelTemplate = String.Empty


                'Text Box
                If .Fields.ContainsKey("Window_Print_Template_TextBox_Table" & ctb.ToString & "textBox") Then
                    windowsPrintOptions.TextBox(ctb).labelTemplate = .Fields("Window_Print_Template_TextBox_Table" & ctb.ToString & "textBox")

                End If

                If .Fields.ContainsKey("Window_Print_Template_TextBox_Table" & ctb.ToString & "leftNum") Then
                    ' The zoomed corner is reset to the stored corner, so a saved position is
                    ' shown unzoomed until the next redraw recalculates it.
                    windowsPrintOptions.TextBox(ctb).topCorner.X = GetAnyDouble(.Fields("Window_Print_Template_TextBox_Table" & ctb.ToString & "leftNum"))
                    windowsPrintOptions.TextBox(ctb).topCornerZoom.X = windowsPrintOptions.TextBox(ctb).topCorner.X
                End If
                If .Fields.ContainsKey("Window_Print_Template_TextBox_Table" & ctb.ToString & "topNum") Then
                    windowsPrintOptions.TextBox(ctb).topCorner.Y = GetAnyDouble(.Fields("Window_Print_Template_TextBox_Table" & ctb.ToString & "topNum"))
                    windowsPrintOptions.TextBox(ctb).topCornerZoom.Y = windowsPrintOptions.TextBox(ctb).topCorner.Y
                End If

                If .Fields.ContainsKey("Windows_Print_Template_Font_Table" & ctb.ToString & "bold") Then
                    windowsPrintOptions.TextBox(ctb).font.bold = YesNoToBoolean(.Fields("Windows_Print_Template_Font_Table" & ctb.ToString & "bold"))
                End If
                If .Fields.ContainsKey("Windows_Print_Template_Font_Table" & ctb.ToString & "italic") Then
                    windowsPrintOptions.TextBox(ctb).font.italic = YesNoToBoolean(.Fields("Windows_Print_Template_Font_Table" & ctb.ToString & "italic"))
                End If
                If .Fields.ContainsKey("Windows_Print_Template_Font_Table" & ctb.ToString & "color") Then
                    windowsPrintOptions.TextBox(ctb).font.color = GetAnyInteger(.Fields("Windows_Print_Template_Font_Table" & ctb.ToString & "color"))
                End If
                If .Fields.ContainsKey("Windows_Print_Template_Font_Table" & ctb.ToString & "size") Then
                    windowsPrintOptions.TextBox(ctb).font.fontSize = GetAnyInteger(.Fields("Windows_Print_Template_Font_Table" & ctb.ToString & "size"))
                End If
                If .Fields.ContainsKey("Windows_Print_Template_Font_Table" & ctb.ToString & "name") Then
                    windowsPrintOptions.TextBox(ctb).font.name = .Fields("Windows_Print_Template_Font_Table" & ctb.ToString & "name")
                End If
            Next ctb

            'PICTURE AREA
            If .Fields.ContainsKey("Windows_Print_Template_Picture_Tablelocation") Then
                ' Picture size and position fields are read only when a location key exists,
                ' because CmdSave_Click writes them only when a picture was chosen.
                currTextBox = 6
                If .Fields.ContainsKey("Windows_Print_Template_Picture_TableleftNum") Then
                    txtPicLeft.Text = .Fields("Windows_Print_Template_Picture_TableleftNum")
                End If
                If .Fields.ContainsKey("Windows_Print_Template_Picture_TabletopNum") Then
                    txtPicTop.Text = .Fields("Windows_Print_Template_Picture_TabletopNum")
                End If
                If .Fields.ContainsKey("Windows_Print_Template_Picture_TableHeight") Then
                    txtPicHeight.Text = .Fields("Windows_Print_Template_Picture_TableHeight")
                End If
                If .Fields.ContainsKey("Windows_Print_Template_Picture_TableWidth") Then
                    txtPicWidth.Text = .Fields("Windows_Print_Template_Picture_TableWidth")
                End If

                ' A stored path that no longer exists is skipped. pictureLocation then stays empty
                ' from DeletePicture, so the next save drops the picture fields.
                If System.IO.File.Exists(.Fields("Windows_Print_Template_Picture_Tablelocation")) Then
                    pictureLocation = .Fields("Windows_Print_Template_Picture_Tablelocation")
                    tpic.Image = System.Drawing.Image.FromFile(pictureLocation)
                End If
            End If

            'BARCODE AREA
            currTextBox = 7
            ' Barcode text is blanked before each lookup, so a template without barcode keys shows
            ' empty boxes rather than the previous template's values.
            txtBarLeft.Text = String.Empty
            If .Fields.ContainsKey("Windows_Print_Template_Barcode_TableleftNum") Then
                txtBarLeft.Text = .Fields("Windows_Print_Template_Barcode_TableleftNum")
            End If
            txtBarTop.Text = String.Empty
            If .Fields.ContainsKey("Windows_Print_Template_Barcode_TabletopNum") Then
                txtBarTop.Text = .Fields("Windows_Print_Template_Barcode_TabletopNum")
            End If
            ' The barcode is included only when both coordinates are present. For example, left
            ' "1.5" with no top key leaves the box unchecked.
            chkIncludeBarcode.Checked = Not String.IsNullOrWhiteSpace(txtBarTop.Text) AndAlso Not String.IsNullOrWhiteSpace(txtBarLeft.Text)


            'QRCODE AREA
            txtQRCLeft.Text = String.Empty
            If .Fields.ContainsKey("Windows_Print_Template_QRCode_TableleftNum") Then
                txtQRCLeft.Text = .Fields("Windows_Print_Template_QRCode_TableleftNum")
            End If
            txtQRCTop.Text = String.Empty
            If .Fields.ContainsKey("Windows_Print_Template_QRCode_TabletopNum") Then
                txtQRCTop.Text = .Fields("Windows_Print_Template_QRCode_TabletopNum")
            End If
            txtQRCWidth.Text = String.Empty
            If .Fields.ContainsKey("Windows_Print_Template_QRCode_TableqrWidth") Then
                txtQRCWidth.Text = .Fields("Windows_Print_Template_QRCode_TableqrWidth")
            End If
            ' The QR code needs all three values. A template saved with the QR box unchecked has
            ' none of these keys, so it loads unchecked.
            chkIncludeQRCode.Checked = Not String.IsNullOrWhiteSpace(txtQRCLeft.Text) AndAlso Not String.IsNullOrWhiteSpace(txtQRCTop.Text) AndAlso Not String.IsNullOrWhiteSpace(txtQRCWidth.Text)
            'INDICIA AREA
            currTextBox = 5

            If .Fields.ContainsKey("Windows_Print_Template_Indicia_TableleftNum") Then
                txtIndicaLeft.Text = .Fields("Windows_Print_Template_Indicia_TableleftNum")
            End If
            If .Fields.ContainsKey("Windows_Print_Template_Indicia_TabletopNum") Then
                txtIndiciaTop.Text = .Fields("Windows_Print_Template_Indicia_TabletopNum")
            End If
            If .Fields.ContainsKey("Windows_Print_Template_Indicia_TableHeight") Then
                txtIndiciaHeight.Text = .Fields("Windows_Print_Template_Indicia_TableHeight")
            End If
            If .Fields.ContainsKey("Windows_Print_Template_Indicia_TableWidth") Then
                txtIndiciaWidth.Text = .Fields("Windows_Print_Template_Indicia_TableWidth")
            End If
            If .Fields.ContainsKey("Windows_Print_Template_Indicia_Tablecpc_number") Then
                txtCPCNumber.Text = .Fields("Windows_Print_Template_Indicia_Tablecpc_number")
            End If
            If .Fields.ContainsKey("Windows_Print_Template_Indicia_TableListIndex") Then
                ' The index is applied first and the stored type text second. When both keys
                ' exist, the text decides the final selection.
                cmbMailingType.SelectedIndex = GetAnyInteger(.Fields("Windows_Print_Template_Indicia_TableListIndex"))
            End If
            If .Fields.ContainsKey("Windows_Print_Template_Indicia_TableType") Then
                cmbMailingType.Text = .Fields("Windows_Print_Template_Indicia_TableType")
            End If

        End With
        ' Restores the box the user had selected before the template loop moved currTextBox, then
        ' redraws once with all loaded values.
        currTextBox = holdcurrTextBox
        DisplayLabel()
    End Sub
    Private Sub CmbZoom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbZoom.SelectedIndexChanged
        If formLoading Then Exit Sub

        DisplayLabel()

    End Sub
    ''' <summary>
    ''' Accepts a typed zoom only if it matches one of the list entries exactly, ignoring case.
    ''' Anything else shows a message, resets the text to the first entry and keeps focus on the
    ''' combo.
    ''' </summary>
    Private Sub CmbZoom_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbZoom.Leave
        Dim i As Integer

        Dim bFound As Boolean = False
        For i = 0 To cmbZoom.Items.Count - 1
            If cmbZoom.Text = (CStr(cmbZoom.Items(i).ToString)) Then
                bFound = True
                Exit For
            End If
        Next
        If bFound Then
            DisplayLabel()
        Else
            MsgBox(Lt("The value entered is not a valid percentage"), MsgBoxStyle.OkOnly, "iAddress™")
            cmbZoom.Text = cmbZoom.Items(0).ToString
            cmbZoom.Focus()
        End If
    End Sub
    Private Sub CmdAddField_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddField.Click
        ' AddField returns the chosen field name, or the "--Cancel--" marker that AddFieldName
        ' ignores.
        AddFieldName(modIaddUtilities.AddField(Me, addFieldList))
    End Sub
    ''' <summary>
    ''' Deletes the selected template from the server after confirmation. The template is looked up
    ''' first, so a name with no stored template does nothing.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        If cmbWindowsTemplate.Text = Template.STR_NEW_TEMPLATE Then Exit Sub
        If String.IsNullOrWhiteSpace(cmbWindowsTemplate.Text) Then Exit Sub

        Dim t As New Template
        If t.SetTemplateByTemplateName(cmbWindowsTemplate.Text, "Windows_Print_Template", Template.TemplateType.Generic) = False Then Exit Sub

        ' A Yes/No box returns only Yes or No, so any answer other than No goes ahead with the
        ' delete. The list is then reset to the new-template placeholder.
        If Not vbNo = MsgBox(Lt("Are you sure you want to delete this template? "), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "iAddress™") Then
            t.DeleteTemplateOnServer()
            SetTemplateList(Template.STR_NEW_TEMPLATE)
        End If
    End Sub
    Private Sub CmdDeleteIndicia_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteIndicia.Click
        Call DeleteIndicia()
    End Sub
    ''' <summary>
    ''' Clears the CPC number, the position and the preview image. Height, width and mailing type
    ''' keep their values.
    ''' </summary>
    Private Sub DeleteIndicia()
        txtCPCNumber.Text = String.Empty
        txtIndicaLeft.Text = String.Empty
        txtIndiciaTop.Text = String.Empty
        picIndiciaPreview.Image = Nothing
        DisplayLabel()
    End Sub
    Private Sub CmdDeletePicture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeletePicture.Click
        DeletePicture()
    End Sub
    ''' <summary>
    ''' Detaches the old image from tpic before disposing it. Image.FromFile keeps the source file
    ''' open until the image is disposed. Height and width boxes are left as they are.
    ''' </summary>
    Private Sub DeletePicture()
        pictureLocation = String.Empty
        txtPicLeft.Text = String.Empty
        txtPicTop.Text = String.Empty
        Dim oldImage As System.Drawing.Image = tpic.Image
        tpic.Image = Nothing
        If oldImage IsNot Nothing Then oldImage.Dispose()
        DisplayLabel()
    End Sub
    Private Sub CmdFirstPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFirstPage.Click
        CmdFirstRecord_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Goes back to record 0. The first-page button reuses this handler, so "first page" and "first
    ''' record" are the same move.
    ''' </summary>
    Private Sub CmdFirstRecord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFirstRecord.Click
        CurrentPosition = 0
        DisplayLabel()

    End Sub
    ''' <summary>
    ''' Edits the font of the text box slot chosen by currTextBox and stores the colour as an OLE
    ''' colour integer.
    ''' </summary>
    Private Sub CmdFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFont.Click
        On Error GoTo errorHandler
        Using dlg As New FontDialog With {.ShowEffects = True, .ShowColor = True}
            With windowsPrintOptions.TextBox(currTextBox).font
                ' The dialog is seeded only when a font name is set, so an empty slot opens with
                ' the dialog's default font.
                If Not .name = "" Then
                    dlg.Font = SetFont(.name, .fontSize, .bold, .italic, .strike, .underline)
                End If
                dlg.Color = System.Drawing.ColorTranslator.FromOle(.color)
                ' The dialog result is not tested. Whatever font and colour the dialog holds when
                ' it closes are copied back into the slot.
                dlg.ShowDialog()
                .name = dlg.Font.Name
                .fontSize = CInt(dlg.Font.Size)
                .bold = dlg.Font.Bold
                .italic = dlg.Font.Italic
                .strike = dlg.Font.Strikeout
                .underline = dlg.Font.Underline
                .color = System.Drawing.ColorTranslator.ToOle(dlg.Color)
            End With
        End Using


        DisplayLabel()
        Exit Sub
errorHandler:
        ' Error 32755 is swallowed. Any other error is reported through GenericError, and in both
        ' cases DisplayLabel is skipped.
        If Err.Number = 32755 Then 'user cancelled

        Else
            Call GenericError(Err, "IADD:2062")
        End If
    End Sub
    ''' <summary>
    ''' Jumps ahead by a tenth of the rows with no range check here. Convert.ToInt32 rounds halves
    ''' to even: 25 rows gives 2.5, which becomes 2, and 35 rows gives 3.5, which becomes 4.
    ''' </summary>
    Private Sub CmdForward10PercentRecords_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdForward10PercentRecords.Click
        CurrentPosition += Convert.ToInt32((dt.Rows.Count * 0.1))
        DisplayLabel()

    End Sub
    ''' <summary>
    ''' Edits the separate indiciaFont, not a text box font. The dialog shows no colour choice, and
    ''' the indicia preview is rebuilt before the label redraw.
    ''' </summary>
    Private Sub CmdIndiciaFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIndiciaFont.Click
        On Error GoTo errorHandler
        Using dlg As New FontDialog
        With dlg
            .ShowEffects = True
            .Font = SetFont(indiciaFont.name, indiciaFont.fontSize, indiciaFont.bold, indiciaFont.italic, indiciaFont.strike, indiciaFont.underline)
            .ShowDialog()
            indiciaFont.name = .Font.Name
            indiciaFont.fontSize = CInt(.Font.Size)
            indiciaFont.bold = .Font.Bold
            indiciaFont.italic = .Font.Italic
            indiciaFont.strike = .Font.Strikeout
            indiciaFont.underline = .Font.Underline
        End With
        End Using
        PreviewIndicia()
        DisplayLabel()
        Exit Sub
errorHandler:
        If Err.Number = 32755 Then 'user cancelled

        Else
            Call GenericError(Err, "IADD:2062")
        End If
    End Sub
    ''' <summary>
    ''' Loads a picture chosen by the user. Cancelling leaves the current picture, and any failure,
    ''' such as an unreadable image file, is reported through GenericError.
    ''' </summary>
    Private Sub CmdInsertPicture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInsertPicture.Click
        On Error GoTo errorHandler

        Dim withBlock = New OpenFileDialog
        With withBlock
            .Title = Lt("Select Picture")
            .FileName = ""
            .Filter = "All Graphic Files|*.bmp;*.jpg;*.ico;*.wmf|Bitmaps (*.bmp)|*.bmp|Jpegs (*.jpg)|*.jpg|Icons (*.ico)|*.ico|Metafiles (*.wmf)|*.wmf|All Files (*.*)|*.*"

        End With
        If withBlock.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        pictureLocation = withBlock.FileName
        tpic.Image = System.Drawing.Image.FromFile(pictureLocation)
        DisplayLabel()
        Exit Sub
errorHandler:
        Call GenericError(Err, "IADD:2302")
    End Sub
    ''' <summary>
    ''' Moves to the last row's index, Count minus 1.
    ''' </summary>
    Private Sub CmdLastRecord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLastRecord.Click
        CurrentPosition = dt.Rows.Count - 1
        DisplayLabel()

    End Sub
    Private Sub CmdMoveForward10Percent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveForward10Percent.Click
        CmdForward10PercentRecords_Click(eventSender, eventArgs)
    End Sub
    ''' <summary>
    ''' Moves to the first record of the last full or partial page. For example, with 3 across and
    ''' 10 down (30 per page), 65 rows gives a remainder of 5 and position 60, while 60 rows gives a
    ''' remainder of 0 and position 30. A zero LabelAcross or LabelDown makes the Integer Mod throw
    ''' DivideByZeroException.
    ''' </summary>
    Private Sub CmdMoveLast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveLast.Click
        Dim labelsPerPage As Integer
        Dim NewPosition As Integer
        Dim [rem] As Integer

        labelsPerPage = formInfo.LabelAcross * formInfo.LabelDown
        [rem] = dt.Rows.Count Mod labelsPerPage
        If [rem] = 0 Then
            NewPosition = dt.Rows.Count - labelsPerPage
        Else
            NewPosition = dt.Rows.Count - [rem]
        End If
        CurrentPosition = NewPosition
        DisplayLabel()
    End Sub
    ''' <summary>
    ''' Moves back by a tenth of the rows, with the same half-to-even rounding as the forward jump:
    ''' 25 rows moves back 2.
    ''' </summary>
    Private Sub CmdMovePrevious10Percent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMovePrevious10Percent.Click
        CurrentPosition += Convert.ToInt32((dt.Rows.Count * -0.1))
        DisplayLabel()
    End Sub
    Private Sub CmdNextPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNextPage.Click
        CurrentPage += 1
        DisplayLabel()
    End Sub
    Private Sub CmdNextRecord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNextRecord.Click
        CurrentPosition += 1
        DisplayLabel()
    End Sub
    Private Sub CmdPrevious10PercentRecords_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious10PercentRecords.Click
        CmdMovePrevious10Percent_Click(eventSender, eventArgs)
    End Sub
    Private Sub CmdPreviousPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPreviousPage.Click
        CurrentPage -= 1
        DisplayLabel()
    End Sub
    Private Sub CmdPreviousRecord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPreviousRecord.Click
        CurrentPosition -= 1
        DisplayLabel()
    End Sub
    ''' <summary>
    ''' The properties form returns PrinterSettings, or Nothing. Nothing leaves the document's
    ''' current printer settings untouched.
    ''' </summary>
    Private Sub CmdProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProperties.Click
        Dim ps As PrinterSettings

        Using withBlock1 As New FormWindowsLabelsProperties2(Me)
            ps = withBlock1.LoadPrinter(Me, printDocument.PrinterSettings)
        End Using

        If ps IsNot Nothing Then
            printDocument.PrinterSettings = ps
        End If

    End Sub
    ''' <summary>
    ''' Saves the form's settings as a template under the combo's name. If the name is blank or the
    ''' placeholder, it first asks for a name.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click

        Dim tc As String = cmbWindowsTemplate.Text

        ' Keeps asking until a usable name is given. tc is handed to the input box and read again
        ' by the loop, so the typed name comes back through it.
        While String.IsNullOrWhiteSpace(tc) OrElse tc = Template.STR_NEW_TEMPLATE
            Using frm As New FormInputBox
                If vbCancel = frm.InputBox(tc, Lt("Please Enter a name for the new Template"), Lt("Name Template"), "") Then Exit Sub
            End Using
            Dim t As New Template
            ' If the typed name already exists and the user answers No, tc is cleared and the loop
            ' asks again. Any other answer deletes the stored copy so the new one replaces it. A
            ' name already in the combo skips this loop and this question.
            If t.SetTemplateByTemplateName(tc, "Windows_Print_Template", Template.TemplateType.Generic) = True Then
                If vbNo = MsgBox(Lt("Are you sure you want to update this template? "), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "iAddress™") Then
                    tc = String.Empty
                Else
                    t.DeleteTemplateOnServer()
                End If
            End If
        End While

        ' Keys here mirror the ones the selection handler reads, so a saved template reloads into
        ' the same controls.
        Dim ot As New JSONGenericTemplate With {.TemplateName = tc, .FormName = "Windows_Print_Template"}

        With ot
            .AddToFields("LabelForms", cmbLabelForms.Text)
            .AddToFields("templateChosen", cmbTemplates.Text)
            .AddToFields("IncludedExcludeUncoded", BooleanToYesNo(optIncludeUncoded.Checked))

            ' Every text box slot is written, including empty ones, along with its coordinates and
            ' font settings.
            For ctb = 0 To windowsPrintOptions.TextBox.Length - 1

                .AddToFields("Window_Print_Template_TextBox_Table" & ctb.ToString & "textBox", windowsPrintOptions.TextBox(ctb).labelTemplate)
                .AddToFields("Window_Print_Template_TextBox_Table" & ctb.ToString & "leftNum", windowsPrintOptions.TextBox(ctb).topCorner.X.ToString)
                .AddToFields("Window_Print_Template_TextBox_Table" & ctb.ToString & "topNum", windowsPrintOptions.TextBox(ctb).topCorner.Y.ToString)

                .AddToFields("Windows_Print_Template_Font_Table" & ctb.ToString & "bold", BooleanToYesNo(windowsPrintOptions.TextBox(ctb).font.bold))
                .AddToFields("Windows_Print_Template_Font_Table" & ctb.ToString & "italic", BooleanToYesNo(windowsPrintOptions.TextBox(ctb).font.italic))
                .AddToFields("Windows_Print_Template_Font_Table" & ctb.ToString & "color", windowsPrintOptions.TextBox(ctb).font.color.ToString)
                .AddToFields("Windows_Print_Template_Font_Table" & ctb.ToString & "size", windowsPrintOptions.TextBox(ctb).font.fontSize.ToString)
                .AddToFields("Windows_Print_Template_Font_Table" & ctb.ToString & "name", windowsPrintOptions.TextBox(ctb).font.name)

            Next ctb

            'PICTURE AREA
            If Not String.IsNullOrWhiteSpace(pictureLocation) Then
                .AddToFields("Windows_Print_Template_Picture_TableleftNum", txtPicLeft.Text)
                .AddToFields("Windows_Print_Template_Picture_TabletopNum", txtPicTop.Text)
                .AddToFields("Windows_Print_Template_Picture_TableHeight", txtPicHeight.Text)
                .AddToFields("Windows_Print_Template_Picture_TableWidth", txtPicWidth.Text)
                .AddToFields("Windows_Print_Template_Picture_Tablelocation", pictureLocation)
            End If


            'BARCODE AREA
            If chkIncludeBarcode.Checked Then
                .AddToFields("Windows_Print_Template_Barcode_TableleftNum", txtBarLeft.Text)
                .AddToFields("Windows_Print_Template_Barcode_TabletopNum", txtBarTop.Text)

            End If

            'QRCODE AREA
            If chkIncludeQRCode.Checked Then
                .AddToFields("Windows_Print_Template_QRCode_TableleftNum", txtQRCLeft.Text)
                .AddToFields("Windows_Print_Template_QRCode_TabletopNum", txtQRCTop.Text)
                .AddToFields("Windows_Print_Template_QRCode_TableqrWidth", txtQRCWidth.Text)
            End If

            'INDICIA AREA
            If Not String.IsNullOrWhiteSpace(cmbMailingType.SelectedIndex.ToString) Then

                .AddToFields("Windows_Print_Template_Indicia_TableleftNum", txtIndicaLeft.Text)
                .AddToFields("Windows_Print_Template_Indicia_TabletopNum", txtIndiciaTop.Text)
                .AddToFields("Windows_Print_Template_Indicia_TableHeight", txtIndiciaHeight.Text)
                .AddToFields("Windows_Print_Template_Indicia_TableWidth", txtIndiciaWidth.Text)
                .AddToFields("Windows_Print_Template_Indicia_Tablecpc_number", txtCPCNumber.Text)
                .AddToFields("Windows_Print_Template_Indicia_TableListIndex", cmbMailingType.SelectedIndex.ToString)
                .AddToFields("Windows_Print_Template_Indicia_TableType", cmbMailingType.Text)

            End If

        End With
        ' Wraps the field set in a Template, stores it, and rebuilds the template list with the
        ' saved name.
        Dim t2 As New Template(ot)
        t2.UpdateTemplate(True)
        SetTemplateList(tc)
    End Sub
    ''' <summary>
    ''' Pages through every label page looking for truncation warnings, starting from the first
    ''' page. It stops at the first warning, at the last page, or when the user cancels the progress
    ''' form.
    ''' </summary>
    Private Sub TestTruncCheck()
        ' The two messages are cleared before the first redraw, and a non-empty message after any
        ' redraw means truncation occurred on that page.
        truncWidthOccurred = ""
        truncHeightOccurred = ""
        CmdFirstPage_Click(cmdFirstPage, New System.EventArgs())
        If truncWidthOccurred <> "" Then
            MsgBox(truncWidthOccurred, MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        ElseIf truncHeightOccurred <> "" Then
            MsgBox(truncHeightOccurred, MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If

        Dim labelsPerPage As Integer
        Dim [rem] As Integer
        Dim lastPosition As Integer
        Dim recNum As Long

        ' lastPosition is the last row before the final partial page. For example, 65 rows at 30
        ' per page gives a remainder of 5 and lastPosition 59.
        labelsPerPage = formInfo.LabelAcross * formInfo.LabelDown
        [rem] = dt.Rows.Count Mod labelsPerPage
        lastPosition = dt.Rows.Count - 1 - [rem]

        Using frmProgress As New FormProgressBar

            frmProgress.SetCalledFromForm(Me.Text)
            frmProgress.SetDefaults()
            frmProgress.SetCaption(Lt("Checking for Truncation..."))
            frmProgress.Show(Me)
            CurrentPage = 0
            Dim lastRecNum As Long

            ' lastRecNum is declared just above and is still 0, so it always becomes the last row
            ' index and serves as the 100 percent mark.
            If lastRecNum = 0 Then
                lastRecNum = dt.Rows.Count - 1
            End If

            ' And evaluates both sides on every pass. The loop watches CurrentPosition, so it
            ' depends on CmdNextPage_Click moving that position when the page changes.
            Do While CurrentPosition <> lastPosition And Not GetFormProgressBar().cancelled
                ' DoEvents lets the progress form repaint and its cancel button register while the
                ' loop runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()
                CmdNextPage_Click(cmdNextPage, New System.EventArgs())
                System.Windows.Forms.Application.DoEvents()

                ' Stops once the page now shown reaches lastPosition. For example, at position 30
                ' with 30 per page, 30 - 1 + 30 = 59 reaches 59.
                If CurrentPosition - 1 + formInfo.LabelAcross * formInfo.LabelDown >= lastPosition Then
                    Exit Do
                End If

                recNum = CurrentPosition
                ' Progress is the current position as a percentage of the last row index. For
                ' example, position 30 of 64 gives 46.875, which CShort rounds to 47.
                frmProgress.SetValue(CShort((recNum / lastRecNum) * 100))
                If truncWidthOccurred <> "" Then
                    MsgBox(truncWidthOccurred, MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Do
                ElseIf truncHeightOccurred <> "" Then
                    MsgBox(truncHeightOccurred, MsgBoxStyle.OkOnly, "iAddress™")
                    Exit Do
                End If
            Loop
        End Using
        ' Returns the preview to the first page whether the check finished, found truncation or
        ' was cancelled.
        CmdFirstPage_Click(cmdFirstPage, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Closing and closed both clear dt and call CleanUp. The dt check avoids touching the table
    ''' twice, but CleanUp runs on both events.
    ''' </summary>
    Private Sub FormWindowsLabels2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If dt IsNot Nothing Then
            dt.Clear()
            dt = Nothing
        End If
        Call CleanUp()
    End Sub

    Private Sub FormWindowsLabels2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel is read and written back unchanged, so this handler never stops the form from
        ' closing.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If dt IsNot Nothing Then
            dt.Clear()
            dt = Nothing
        End If
        Call CleanUp()
        eventArgs.Cancel = Cancel

    End Sub
    ''' <summary>
    ''' Inserts "&lt;&lt;fieldname&gt;&gt;" at the caret and moves the caret just past it. For
    ''' example, text "Dear ," with the caret at 5 and field Name becomes "Dear
    ''' &lt;&lt;Name&gt;&gt;," with the caret at 13. An empty name leaves the text as it was and
    ''' puts the caret back where it was.
    ''' </summary>
    Private Sub AddFieldName(ByVal fieldname As String)
        If fieldname <> "--Cancel--" Then
            Dim inspos As Integer
            Dim newpos As Integer
            Dim temptext As String

            inspos = txtLabelTemplate.SelectionStart
            newpos = inspos
            temptext = ""
            If inspos > 0 Then
                ' Selected text is not replaced. The text before the caret and the text after it
                ' are both kept around the inserted marker.
                temptext = Strings.Left(txtLabelTemplate.Text, inspos)
            End If
            If Len(fieldname) > 0 Then
                temptext = temptext & "<<" & fieldname & ">>"
                newpos = Len(temptext)
            End If

            If inspos < Len(txtLabelTemplate.Text) Then
                temptext = temptext & Mid(txtLabelTemplate.Text, inspos + 1)

            End If

            txtLabelTemplate.Text = temptext
            txtLabelTemplate.SelectionStart = newpos
            txtLabelTemplate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Copies the editor text into the template of the slot selected by currTextBox. Call it before
    ''' currTextBox changes, or the edit is lost.
    ''' </summary>
    Public Sub SetCurrentTextBoxTemplateValues()
        windowsPrintOptions.TextBox(currTextBox).labelTemplate = txtLabelTemplate.Text
    End Sub
    Private Sub OptEnglish_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optEnglish.CheckedChanged
        If formLoading Then Exit Sub
        ' CheckedChanged fires for the button turning off as well as the one turning on. Only the
        ' newly checked button re-runs the mailing type handler.
        If CType(eventSender, RadioButton).Checked Then
            Call CmbMailingType_SelectedIndexChanged(cmbMailingType, New System.EventArgs())
        End If
    End Sub
    Private Sub OptFrench_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFrench.CheckedChanged
        If formLoading Then Exit Sub
        If CType(eventSender, RadioButton).Checked Then
            ' Unlike the English button, French refreshes only when a mailing type is set.
            If cmbMailingType.Text <> "" Then
                Call CmbMailingType_SelectedIndexChanged(cmbMailingType, New System.EventArgs())
            End If
        End If
    End Sub
    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if attached with AddHandler or called
    ''' directly. Units are set before existing values are converted, and the preview is redrawn
    ''' last.
    ''' </summary>
    Private Sub OptImperial_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If formLoading Then Exit Sub
        If CType(eventSender, RadioButton).Checked Then

            SetUnits()
            Call ConvertUnits()
            DisplayLabel()
        End If

    End Sub
    Private Sub OptIncludeUncoded_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optIncludeUncoded.CheckedChanged
        If formLoading Then Exit Sub
        If CType(eventSender, RadioButton).Checked Then

            ' The position is reset before the record set is rebuilt, because including or
            ' excluding uncoded rows can change the row count.
            CurrentPosition = 0
            WindowsLabelsSetRecordSet()
            DisplayLabel()
        End If
    End Sub
End Class
