' A modal dialog for editing the tray or sack label height, the label length and the page offsets,
' with a warning color on any value outside its recommended range. SetFormSize fills the boxes
' from its arguments and from TopSpacing and LeftSpacing, then shows the form. After it closes,
' the edits are read back into the shared label globals and into the passed LabelInfo, but only if
' OK was pressed. The TextChanged handlers recolor each box, and that color is the only signal
' SetFormSize uses to decide whether to ask for confirmation. Generic templates can be listed,
' applied, saved and deleted through Template, and loadingTemplates stops their handlers from
' re-entering each other.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms

Friend Class FormTrayLabelSize
    Inherits Form
    ''' <summary>
    ''' Cleared only by CmdOK_Click, so closing the form any other way, by Cancel or the window's
    ''' close box, discards the edits.
    ''' </summary>
    Private Cancel As Boolean
    ''' <summary>
    ''' This one value is both painted on out-of-range boxes and compared against in SetFormSize, so
    ''' the handlers must assign exactly this field for the warnings to be detected.
    ''' </summary>
    Private ReadOnly CherryRed As Color = Color.FromArgb(200, 0, 50)
    ''' <summary>
    ''' LabelType 1 edits the 1-inch sack height box, and any other value edits the 2-inch tray box.
    ''' The ByRef info receives the final margins.
    ''' </summary>
    Public Sub SetFormSize(ByRef parent As Form, ByVal LabelType As Short, ByVal labelheight As Double, ByVal labelwidth As Double, ByRef info As LabelInfo)
        ' Reset on every call so that an OK from an earlier showing of the dialog does not carry
        ' over.
        Cancel = True

        lblInfo.Text = Le("DMM [203.5.10] [203.6.5]") & Environment.NewLine & Lt("Physical Characteristics of a Tray/Sack Labels") & Environment.NewLine & Lt("A tray label must meet these specifications:") & Environment.NewLine & Environment.NewLine & Lt("a. Color: white or manila. (pink for periodicals).") & Environment.NewLine & Lt("b. Weight: minimum 70-pound stock (500 sheets, 24 by 36 inches).") & Environment.NewLine & Lt("c. Height (perpendicular to printing):") & Environment.NewLine & vbTab & Lt("1. For 1-inch labels: 0.937 inch minimum; 0.980 inch maximum. (Sacks Only)") & Environment.NewLine & vbTab & Lt("2. For 2-inch labels: 1.860 inches minimum; 2.015 inches maximum.") & Environment.NewLine & Lt("d. Length (parallel to printing): 3.250 inches minimum; 3.515 inches maximum.") & Environment.NewLine & Lt("e. Thickness: 0.005 inch minimum.")

        ' The unused height box gets the "----" placeholder. Its TextChanged handler skips
        ' validation for it, and TxtTopOffset_TextChanged reads it to pick which height is active.
        If LabelType = 1 Then
            txtHeight1.Enabled = True
            txtHeight1.Text = labelheight.ToString()
            txtHeight2.Enabled = False
            txtHeight2.Text = "----"
        Else
            txtHeight1.Enabled = False
            txtHeight1.Text = "----"
            txtHeight2.Enabled = True
            txtHeight2.Text = labelheight.ToString()
        End If
        txtLength.Text = labelwidth.ToString()

        ' Offsets are set after the heights and the length because setting them fires TextChanged,
        ' and the offset checks read those boxes. Example: with a height of 2 filled first, a top
        ' offset of 1.2 gives 1.2 + 10 > 11 and shows red.
        txtTopOffset.Text = Math.Round(TopSpacing, 4).ToString()
        txtLeftOffset.Text = Math.Round(LeftSpacing, 4).ToString()

        ' Blocks until the form closes. Everything below runs after the user has finished.
        ShowDialog(parent)

        If Cancel = False Then
            If LabelType = 1 Then
                ' If either box is red, the user must confirm. Answering No leaves both
                ' SACKLABELHEIGHT and SACKLABELWIDTH at their earlier values.
                If txtHeight1.ForeColor = CherryRed OrElse txtLength.ForeColor = CherryRed Then
                    Dim response As DialogResult = MsgBox(Lt("Height:") & Space(1) & txtHeight1.Text & Space(1) & Lt("x Length:") & Space(1) & txtLength.Text & Environment.NewLine & Lt("Is not a DMM recommended label size and may cause undesirable effects when printing.") & Environment.NewLine & Lt("Are you sure you want to continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Not Recommended"))
                    If response = DialogResult.Yes Then
                        SACKLABELHEIGHT = GetAnyNumber(txtHeight1.Text)
                        SACKLABELWIDTH = GetAnyNumber(txtLength.Text)
                    End If
                Else
                    SACKLABELHEIGHT = GetAnyNumber(txtHeight1.Text)
                    SACKLABELWIDTH = GetAnyNumber(txtLength.Text)
                End If
            Else
                ' The same confirmation for the tray box, writing TRAYLABELHEIGHT and
                ' TRAYLABELWIDTH instead.
                If txtHeight2.ForeColor = CherryRed OrElse txtLength.ForeColor = CherryRed Then
                    Dim response As DialogResult = MsgBox(Lt("Height:") & Space(1) & txtHeight2.Text & Space(1) & Lt("x Length:") & Space(1) & txtLength.Text & Environment.NewLine & Lt("Is not a DMM recommended label size and may cause undesirable effects when printing.") & Environment.NewLine & Lt("Are you sure you want to continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Not Recommended"))
                    If response = DialogResult.Yes Then
                        TRAYLABELHEIGHT = GetAnyNumber(txtHeight2.Text)
                        TRAYLABELWIDTH = GetAnyNumber(txtLength.Text)
                    End If
                Else
                    TRAYLABELHEIGHT = GetAnyNumber(txtHeight2.Text)
                    TRAYLABELWIDTH = GetAnyNumber(txtLength.Text)
                End If
            End If

            ' Answering No here keeps the earlier LeftSpacing and TopSpacing, and those earlier
            ' values are still copied into info below.
            If txtTopOffset.ForeColor = CherryRed OrElse txtLeftOffset.ForeColor = CherryRed Then
                Dim response As DialogResult = MsgBox(Lt("The label offsets are likely to cause page overflows on a standard sheet of paper.") & Environment.NewLine & Lt("Are you sure you want to continue?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Lt("Not Recommended"))
                If response = DialogResult.Yes Then
                    LeftSpacing = GetAnyNumber(txtLeftOffset.Text)
                    TopSpacing = GetAnyNumber(txtTopOffset.Text)
                End If
            Else
                LeftSpacing = GetAnyNumber(txtLeftOffset.Text)
                TopSpacing = GetAnyNumber(txtTopOffset.Text)
            End If

            ' A zero offset becomes 1, for example when "0" was typed and the box was never left,
            ' so the Leave clamp never ran.
            If LeftSpacing = 0.0 Then LeftSpacing = 1
            If TopSpacing = 0.0 Then TopSpacing = 1

            info.PageLeftMargin = LeftSpacing
            info.PageTopMargin = TopSpacing
        End If
    End Sub
    Private Sub CmdSaveGenericTemplate_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSaveGenericTemplate.Click
        ' An empty or whitespace name from SaveGenericTemplate is treated as nothing saved.
        ' Otherwise the list is rebuilt so that the new name appears and stays selected.
        Dim templateName = Template.SaveGenericTemplate(cmbGenericTemplate.Text, Me, Template.TemplateType.Generic)
        If Not String.IsNullOrWhiteSpace(templateName) Then
            cmbGenericTemplate.Text = templateName
            LoadTemplateList()
        End If
    End Sub
    Private Sub CmdDeleteGenericTemplate_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDeleteGenericTemplate.Click
        Dim newTemplate As New Template()
        ' The list is reloaded whether or not the name resolved. A name that is no longer listed
        ' makes LoadTemplateList fall back to index 0.
        If newTemplate.SetTemplateByTemplateName(cmbGenericTemplate.Text, Me.Name, Template.TemplateType.Generic) Then
            newTemplate.DeleteTemplateOnServer()
        End If
        LoadTemplateList()
    End Sub
    Private Sub CmbGenericTemplate_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbGenericTemplate.SelectedIndexChanged
        ' LoadTemplateList changes SelectedIndex while rebuilding, and that fires this handler.
        ' The flag stops a template from being applied during the rebuild.
        If loadingTemplates Then
            Return
        End If
        Try
            ' Also set here, so any combo changes made while a template is applied to the form do
            ' not re-enter this handler.
            loadingTemplates = True
            ' Do not try to load new templates
            If Not (Template.STR_NEW_TEMPLATE = cmbGenericTemplate.Text) Then
                Dim newTemplate As New Template()
                If newTemplate.SetTemplateByTemplateName(cmbGenericTemplate.Text, Me.Name, Template.TemplateType.Generic) Then
                    newTemplate.SetGenericTemplateToForm(Me)
                End If
            End If
        Finally
            loadingTemplates = False
        End Try
    End Sub
    ''' <summary>
    ''' Shared re-entrancy flag for CmbGenericTemplate_SelectedIndexChanged and LoadTemplateList.
    ''' Each sets it in a Try and clears it in Finally.
    ''' </summary>
    Dim loadingTemplates As Boolean = False
    Private Sub LoadTemplateList()
        If loadingTemplates Then
            Return
        End If
        Try
            loadingTemplates = True
            Dim templateList = Template.GetGenericTemplateList(Me.Name)
            ' Captured before Items.Clear, which would otherwise lose the current text.
            Dim previousSelectedItem = cmbGenericTemplate.Text

            cmbGenericTemplate.Items.Clear()
            ' The new-template entry is always item 0, and it is the fallback selection.
            cmbGenericTemplate.Items.Add(Template.STR_NEW_TEMPLATE)
            For Each templateItem As JSONGenericTemplate In templateList
                cmbGenericTemplate.Items.Add(templateItem.TemplateName)
            Next
            ' The previous selection is restored only if it still exists after the reload, for
            ' example after a save. A deleted name falls back to item 0.
            If Not String.IsNullOrWhiteSpace(previousSelectedItem) AndAlso cmbGenericTemplate.Items.Contains(previousSelectedItem) Then
                cmbGenericTemplate.SelectedItem = previousSelectedItem
            Else
                cmbGenericTemplate.SelectedIndex = 0
            End If
        Finally
            loadingTemplates = False
        End Try
    End Sub
    Private Sub CmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub CmdDMM_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDMM.Click
        LaunchBrowserDMM()
    End Sub
    Private Sub CmdOK_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click
        ' The only place Cancel becomes False, which tells SetFormSize to read the boxes.
        Cancel = False
        Me.Close()
    End Sub
    Private Sub FrmTrayLabelSize_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        LoadTemplateList()
    End Sub
    Private Sub PicMargGuide_Click(eventSender As Object, eventArgs As EventArgs) Handles picMargGuide.Click
        RefreshMarginGuide()
    End Sub
    Private Sub TxtLeftOffset_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtLeftOffset.Leave
        ' Any value below 0.0007, including negatives and 0, is replaced by "0.0007". The guide is
        ' then redrawn.
        If GetAnyNumber(txtLeftOffset.Text) < 0.0007 Then txtLeftOffset.Text = "0.0007"
        RefreshMarginGuide()
    End Sub
    Private Sub TxtLength_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtLength.TextChanged
        ' Lengths from 3.25 through 3.515 inclusive stay black. For example 3.6 or 3.2 turns red.
        If GetAnyNumber(txtLength.Text) > 3.515 Or GetAnyNumber(txtLength.Text) < 3.25 Then
            txtLength.ForeColor = CherryRed
        Else
            txtLength.ForeColor = Color.Black
        End If
    End Sub
    Private Sub TxtLength_KeyPress(eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtLength.KeyPress
        Dim keyAscii = Asc(eventArgs.KeyChar)
        ' TrapInvalidKeyDecimal returns 0 for a key it rejects. Handled is then set so that the
        ' keystroke is dropped. The other KeyPress handlers follow the same pattern.
        keyAscii = TrapInvalidKeyDecimal(txtLength.Text, keyAscii)
        eventArgs.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TxtHeight1_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtHeight1.TextChanged
        ' The placeholder is skipped, so the box keeps whatever color it had.
        If txtHeight1.Text = "----" Then
            Exit Sub
        End If
        ' The accepted 1-inch range is 0.937 to 0.98 inclusive.
        If GetAnyNumber(txtHeight1.Text) < 0.937 Or GetAnyNumber(txtHeight1.Text) > 0.98 Then
            txtHeight1.ForeColor = CherryRed
        Else
            txtHeight1.ForeColor = Color.Black
        End If
    End Sub
    Private Sub TxtHeight1_KeyPress(eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtHeight1.KeyPress
        Dim KeyAscii = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimal(txtHeight1.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TxtHeight2_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtHeight2.TextChanged
        If txtHeight2.Text = "----" Then
            Exit Sub
        End If
        ' The accepted 2-inch range is 1.86 to 2.015 inclusive.
        If GetAnyNumber(txtHeight2.Text) < 1.86 Or GetAnyNumber(txtHeight2.Text) > 2.015 Then
            txtHeight2.ForeColor = CherryRed
        Else
            txtHeight2.ForeColor = Color.Black
        End If
    End Sub
    Private Sub TxtHeight2_KeyPress(eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtHeight2.KeyPress
        Dim KeyAscii = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimal(txtHeight2.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TxtTopOffset_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtTopOffset.TextChanged
        Dim behightstr = ""
        ' The active height is whichever box does not hold the placeholder.
        If txtHeight1.Text = "----" Then
            behightstr = txtHeight2.Text
        Else
            behightstr = txtHeight1.Text
        End If
        ' The top offset plus five label heights must fit an 11-inch page. With a height of 2, an
        ' offset of 1.0 stays black and 1.01 turns red. The color is recomputed only when this
        ' box's text changes.
        If GetAnyNumber(txtTopOffset.Text) + GetAnyNumber(behightstr) * 5 > 11 Or GetAnyNumber(txtTopOffset.Text) < 0 Then
            txtTopOffset.ForeColor = CherryRed
        Else
            txtTopOffset.ForeColor = Color.Black
        End If
    End Sub
    Private Sub TxtTopOffset_KeyPress(eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtTopOffset.KeyPress
        Dim keyAscii = Asc(eventArgs.KeyChar)
        keyAscii = TrapInvalidKeyDecimal(txtTopOffset.Text, keyAscii)
        eventArgs.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TxtLeftOffset_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtLeftOffset.TextChanged
        ' The left offset plus two label lengths must fit 8.5 inches. With a length of 3.5,
        ' offsets up to 1.5 stay black.
        If GetAnyNumber(txtLeftOffset.Text) + GetAnyNumber(txtLength.Text) * 2 > 8.5 Or GetAnyNumber(txtLeftOffset.Text) < 0 Then
            txtLeftOffset.ForeColor = CherryRed
        Else
            txtLeftOffset.ForeColor = Color.Black
        End If
    End Sub
    Private Sub TxtLeftOffset_KeyPress(eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles txtLeftOffset.KeyPress
        Dim keyAscii = Asc(eventArgs.KeyChar)
        keyAscii = TrapInvalidKeyDecimal(txtLeftOffset.Text, keyAscii)
        eventArgs.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TxtTopOffset_Leave(eventSender As Object, eventArgs As EventArgs) Handles txtTopOffset.Leave
        If GetAnyNumber(txtTopOffset.Text) < 0.0007 Then txtTopOffset.Text = "0.0007"
        RefreshMarginGuide()
    End Sub
    Private Sub RefreshMarginGuide()
        ' Inches per pixel of an 11-inch page drawn at the box's height. Both offsets use this
        ' same vertical scale. For example, a 220-pixel box gives 0.05, so a 1-inch offset becomes
        ' 0.05.
        Dim yScale = 11 / picMargGuide.Height
        Dim x1, y1, Height, Width As Double
        x1 = GetAnyNumber(txtLeftOffset.Text) * yScale
        y1 = GetAnyNumber(txtTopOffset.Text) * yScale

        Using g As Graphics = picMargGuide.CreateGraphics()
            ' The box's size converted to inches from the device DPI, so that the guide lines span
            ' the whole box in inch units.
            Height = picMargGuide.Height / g.DpiY
            Width = picMargGuide.Width / g.DpiX
        End Using

        Using gClear As Graphics = picMargGuide.CreateGraphics()
            ' Content drawn through CreateGraphics is not kept across repaints. The guide is
            ' therefore wiped and redrawn on demand, on a click, on leaving an offset box or on
            ' the timer.
            gClear.Clear(Color.White)
        End Using
        Using objCurPrinter = New OBJPrinter()
            objCurPrinter.Constructor(New OBJPrinterParam() With {.objType = OBJPrinterType.graphic})
            objCurPrinter.SetRealObject(CObj(picMargGuide))
            objCurPrinter.SetScaleMode(ScaleModeConstants.Inch)
            ' A vertical line at the left offset and a horizontal line at the top offset, both
            ' drawn in the warning color.
            objCurPrinter.PenWidth(x1, 0, x1, Height, 1, CherryRed.ToArgb())
            objCurPrinter.PenWidth(0, y1, Width, y1, 1, CherryRed.ToArgb())
        End Using
    End Sub
    Private Sub TmrOneTimePreview_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrOneTimePreview.Tick
        RefreshMarginGuide()
        ' Stopped after the first tick, so the guide is drawn only once by the timer.
        tmrOneTimePreview.Stop()
        tmrOneTimePreview.Enabled = False
    End Sub
End Class
