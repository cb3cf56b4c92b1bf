' Keeps the label preview's record position and page number in step, and redraws the label
' whenever a labelling option, label form family, mailing type or template changes. Choosing a
' form family sets the measurement system and then calls the template handler directly. That
' handler reads the chosen template's row from a laser forms database, sets the printer's default
' paper size and orientation, copies the sheet geometry into formInfo and calls DisplayLabel.
' Every change handler except the Leave handler returns at once while formLoading is set, so
' filling controls during load does not trigger reloads. Because Option Compare Text is set, the
' string comparisons below ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO
Imports USZip4

Partial Friend Class FormWindowsLabels2
    Inherits System.Windows.Forms.Form

	'------------------------------------------------------------------
	'Name:				Form - frmPrintLabels
	'Description:		This is the main window where the user chain
	'                   sets the user-defined options for the sent
	'                   job.
    '------------------------------------------------------------------
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picBoxPreview As System.Windows.Forms.PictureBox
    Public WithEvents framePrintPreviewButtons As System.Windows.Forms.Panel
    Public WithEvents cmdFirstPage As System.Windows.Forms.Button
    Public WithEvents cmdMovePrevious10Percent As System.Windows.Forms.Button
    Public WithEvents cmdPreviousPage As System.Windows.Forms.Button
    Public WithEvents cmbZoom As System.Windows.Forms.ComboBox
    Public WithEvents cmdNextPage As System.Windows.Forms.Button
    Public WithEvents cmdMoveForward10Percent As System.Windows.Forms.Button
    Public WithEvents cmdMoveLast As System.Windows.Forms.Button

    '
    '-----------------------------------------------
    'varaibles for Label printing
    'Avery Dim here
    '-----------------------------------------------

    ' Labels are set up by giving a position
    Private Property CurrentPosition() As Integer
        Get
            Return _CurrentPosition
        End Get
        Set(ByVal Value As Integer)
            _CurrentPosition = Value

            ' Clamps the position into 0 to Rows.Count - 1. When the table has no rows, the second
            ' branch leaves the position at -1.
            If 0 > _CurrentPosition Then
                _CurrentPosition = 0
            ElseIf _CurrentPosition >= dt.Rows.Count Then
                _CurrentPosition = dt.Rows.Count - 1
            End If

            ' The page is worked out from the clamped position. With 3 across and 10 down there
            ' are 30 labels per page, so position 45 gives Floor(45 / 30) + 1 = page 2. When
            ' formInfo is not loaded, the count is 0 and the page is 1.
            If 0 >= GetNumberOfLabelsPerPage() Then
                _CurrentPage = 1
            Else
                _CurrentPage = CInt(Math.Floor(CDbl(CurrentPosition) / CDbl(GetNumberOfLabelsPerPage()))) + 1
            End If

        End Set
    End Property

    ' It is also possible to just set a page number
    Private Property CurrentPage() As Integer
        Get
            Return _CurrentPage
        End Get
        Set(ByVal Value As Integer)
            ' Setting a page goes through CurrentPosition, so the clamp and the page recalculation
            ' still apply. For example, page 2 at 30 labels per page gives position 30, and a page
            ' past the last row falls back to the last row's page.
            CurrentPosition = (Value - 1) * GetNumberOfLabelsPerPage()
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 while formInfo is not set, which the CurrentPosition setter treats as page 1.
    ''' </summary>
    Private Function GetNumberOfLabelsPerPage() As Integer
        If formInfo IsNot Nothing Then
            Return formInfo.LabelAcross * formInfo.LabelDown
        Else
            Return 0
        End If
    End Function
    '----------------------------------------------------------------------
    'The following procedures set the control source for the various
    'labeling options
    '----------------------------------------------------------------------
    Private Sub ChkAspect_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAspect.CheckStateChanged

        If formLoading Then
            Exit Sub
        End If
        If chkAspect.CheckState = CheckState.Checked Then
            ' Replays an Enter key press (character 13) through the height box's KeyPress handler,
            ' so its Enter processing runs now that the box is checked.
            Call TxtIndiciaHeight_KeyPress(txtIndiciaHeight, New System.Windows.Forms.KeyPressEventArgs(CChar(ChrW(13))))
        End If


    End Sub
    Private Sub ChkIncludeBarcode_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIncludeBarcode.CheckStateChanged
        If formLoading Then
            Exit Sub
        End If
        ' Because And evaluates both sides, the registry is read even when the box is being
        ' cleared. When IMB_ENCODE is "NO", the message is shown and the preview is not redrawn,
        ' while the box stays checked.
        If chkIncludeBarcode.CheckState = CheckState.Checked And gReg.ReadRegistryKey("SOFTWARE\Flagship\iAddress\Options", "IMB_ENCODE", "", True) = "NO" Then
            MsgBox(Lt("The IMB is not encoded and cannot be printed from this interface.") & Environment.NewLine & Lt("Select File->Settings and check to encode the IMB, then redo your sort to enable printing."), MsgBoxStyle.Information, (modFormControl.GetFormMainMenu().Text))
            Exit Sub
        End If
        DisplayLabel()
    End Sub
    Private Sub ChkIncludeMachineableBarcode_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIncludeMachineableBarcode.CheckStateChanged
        If formLoading Then
            Exit Sub
        End If

        DisplayLabel()


    End Sub
    Private Sub ChkIncludeQRCode_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIncludeQRCode.CheckStateChanged
        If formLoading Then
            Exit Sub
        End If
        DisplayLabel()
    End Sub
    Private Sub CmbLabelForms_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLabelForms.SelectedIndexChanged
        If formLoading Then
            Exit Sub
        End If

        ' LabelFormsText remembers the last family. labelFormChanged is only ever set here, and
        ' only on a real change of text.
        If cmbLabelForms.Text <> LabelFormsText Then
            LabelFormsText = cmbLabelForms.Text
            labelFormChanged = True
        End If

        Load_AveryDataBase()
        ' currTextBox is held at 0 during the unit conversion and restored afterwards, so the
        ' value it had before the family change is kept.
        Dim currTextBoxsave As Integer = currTextBox
        currTextBox = 0
        ' Errors from the conversion below are ignored until On Error GoTo 0 turns error handling
        ' back off.
        On Error Resume Next

        If cmbLabelForms.Text = "Avery Standard" Then
            'The paper sizes change depending on whether its the standard
            '  template down to the variable size label sht. Resetting the DefaultPage causes
            '  the DefaultPageMargin properties to use the last page setup used. Convert below
            '  needed to be sure the custom template values are correct.
            '--------------------------------------------------------------------------------------
            measurementSystem = "Imperial"
            ConvertUnits()

        ElseIf cmbLabelForms.Text = "Avery A4" Then
            ' The A4 family works in metric units. A custom form leaves the system as it is, and
            ' UpdateTemplateValues later sets it from the template's units column.
            measurementSystem = "Metric"
            ConvertUnits()
        ElseIf cmbLabelForms.Text = "Custom Form" Then
        End If
        On Error GoTo 0

        currTextBox = currTextBoxsave

        ' Runs the template handler directly, so the geometry reloads for the new family even
        ' though the template selection did not change.
        CmbTemplates_SelectedIndexChanged(cmbTemplates, New System.EventArgs())
    End Sub
    Private Sub CmbMailingType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMailingType.SelectedIndexChanged
        If formLoading Then
            Exit Sub
        End If
        ' Picks the indicia image from the mailing type and the language: "EN" when English is
        ' checked, otherwise "FR".
        windowsPrintOptions.Indicia.PictureName = IndiciaToGif(cmbMailingType.Text, If(optEnglish.Checked, "EN", "FR"))

        ' The width is recalculated from the current height so the image keeps its aspect ratio.
        txtIndiciaWidth.Text = SetIndiciaImageAspect(Me.txtIndiciaHeight.Text, True)
        If indiciaFont.name = "" Then indiciaFont.name = "Arial"
        If indiciaFont.fontSize = 0 Then indiciaFont.fontSize = 10
        ' An unset left offset puts the indicia at the right edge. For example, a label 4 wide
        ' with an indicia 1.5 wide gives 4 - 1.5 - 0.05 = 2.45. The number is converted to text
        ' implicitly under Option Strict Off.
        If GetAnyNumber(txtIndicaLeft.Text) = 0.0 Then
            txtIndicaLeft.Text = formInfo.labelwidth - GetAnyNumber(txtIndiciaWidth.Text) - 0.05
        End If
        If GetAnyNumber(txtIndiciaTop.Text) = 0.0 Then
            txtIndiciaTop.Text = 0.01
        End If
        ' The indicia preview is refreshed before the whole label is redrawn.
        PreviewIndicia()
        DisplayLabel()

    End Sub
    Private Sub CmbTemplates_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbTemplates.SelectedIndexChanged
        If formLoading Then
            Exit Sub
        End If
        UpdateTemplateValues()

    End Sub
    Private Sub UpdateTemplateValues()
        Dim cnt As Integer
        Dim tmpDt As DataTable = Nothing
        Dim paperSize As PaperSize = Nothing
        ' A blank template or the "Custom Form" entry uses the custom defaults and reads no
        ' database.
        If cmbTemplates.Text = "Custom Form" Or cmbTemplates.Text = "" Then
            SetCustomLabelsDefault()
            DisplayLabel()
            Exit Sub

        End If
        Try
            ' The template text must begin with its numeric id before "(", so "12 (Address)" gives
            ' cnt 12. If there is no "(", Left gets -1 and throws; an id outside the Short range
            ' also throws; both land in the Catch.
            Dim nLoc As Integer = InStr(cmbTemplates.Text, "(")
            cnt = CShort(Trim(Microsoft.VisualBasic.Left(cmbTemplates.Text, nLoc - 1)))

            Dim aRow As DataRow

            ' Each family reads its own table by id: indexedAvery with A4 paper, US_Labels with
            ' Letter paper, or the user's custom table. The chosen paper size is written into the
            ' printer's default page settings.
            If cmbLabelForms.Text = "Avery A4" Then
                tmpDt = DBOLE.GetDataTable(GetLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, DBADO.ULFPWD, "Select * from indexedAvery where id =" & cnt)
                Dim defaultPageSettings As Printing.PageSettings = printDocument.PrinterSettings.DefaultPageSettings
                paperSize = LoadPaperSize(printDocument.PrinterSettings, "A4", printDocument.PrinterSettings.DefaultPageSettings.PaperSize)
                defaultPageSettings.PaperSize = paperSize
            ElseIf cmbLabelForms.Text = "Avery Standard" Then
                tmpDt = DBOLE.GetDataTable(GetLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, DBADO.ULFPWD, "Select * from US_Labels where id = " & cnt)
                Dim DefaultPageSettings As Printing.PageSettings = printDocument.PrinterSettings.DefaultPageSettings
                paperSize = LoadPaperSize(printDocument.PrinterSettings, "Letter", printDocument.PrinterSettings.DefaultPageSettings.PaperSize)
                DefaultPageSettings.PaperSize = paperSize
            ElseIf cmbLabelForms.Text = "Custom Form" Then
                tmpDt = DBOLE.GetDataTable(GetUserLaserFormsDatabase(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, DBADO.ULFPWD, "Select * from custom where id = " & cnt & " Order by ID")
                ' When no custom row is found, the handler leaves without redrawing. The Exit Sub
                ' at the later row check also skips the DisplayLabel after the Try block.
                If tmpDt.Rows.Count = 0 Then Exit Sub

                ' Any units value other than IMPERIAL (compared ignoring case) is treated as
                ' metric.
                If tmpDt.Rows(0).Item("units").ToString = "IMPERIAL" Then
                    measurementSystem = "Imperial"
                Else
                    measurementSystem = "Metric"
                End If


                ' The stored paper code is cast to VB6Printing. A code of zero or less is replaced
                ' by vbPRCMMonochrome, and the result is then mapped to a .NET paper size name.
                Dim sheetSize As VB6Printing = CType(Convert.ToInt32(tmpDt.Rows(0).Item("paperSize")), VB6Printing)
                If sheetSize <= 0 Then sheetSize = VB6Printing.vbPRCMMonochrome
                Dim DefaultPageSettings As Printing.PageSettings = printDocument.PrinterSettings.DefaultPageSettings
                paperSize = LoadPaperSize(printDocument.PrinterSettings, FindNETPaperSizeName(sheetSize), printDocument.PrinterSettings.DefaultPageSettings.PaperSize)
                DefaultPageSettings.PaperSize = paperSize

            End If
            If tmpDt.Rows.Count = 0 Then Exit Sub
            aRow = tmpDt.Rows(0)



            ' Copies the sheet geometry from the row. The spacing values are stored twice: as
            ' Single in the form fields and as Double in formInfo.
            formInfo.LabelAcross = CInt(aRow.Item("Columns"))
            formInfo.LabelDown = CInt(aRow.Item("Rows"))
            formInfo.labelheight = CDbl(aRow.Item("Product_Height"))
            formInfo.labelwidth = CDbl(aRow.Item("Product_Width"))
            formInfo.LabelStartTop = CDbl(aRow.Item("Margin_Top_Bottom"))
            formInfo.LabelStartLeft = CDbl(aRow.Item("Margin_Left_Right"))
            formInfo.sheetWidth = CDbl(aRow.Item("Sheet_Width"))
            formInfo.sheetHeight = CDbl(aRow.Item("Sheet_Height"))
            SpaceBetweenRowsHorizontal = CSng(aRow.Item("Space_Between_Hor"))
            formInfo.SpaceBetweenRowsHorizontal = CDbl(aRow.Item("Space_Between_Hor"))
            SpaceBetweenRowsVertical = CSng(aRow.Item("Space_Between_Vert"))
            formInfo.SpaceBetweenRowsVertical = CDbl(aRow.Item("Space_Between_Vert"))
            formInfo.printerOrientation = aRow.Item("PrintOrient").ToString
            Dim defaultPsets As Printing.PageSettings = printDocument.PrinterSettings.DefaultPageSettings
            ' Landscape is set only when PrintOrient matches the localised text returned by
            ' Le("Landscape").
            defaultPsets.Landscape = formInfo.printerOrientation = Le("Landscape")
            ' Passes the updated printer settings on to the print options used for the job.
            windowsPrintOptions.PrinterSettings = printDocument.PrinterSettings
        Catch excep As Exception
            ' On any failure, such as a missing column or a DBNull that cannot be converted, the
            ' message is shown. The label is then still redrawn with whatever fields were assigned
            ' before the failure.
            MsgBox(Lt("Failed to load template values."), MsgBoxStyle.OkOnly, "iAddress™")
        End Try
        DisplayLabel()

    End Sub
    Private Sub CmbTemplates_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTemplates.Leave
        ' A blank template under the custom family is accepted without validation, so the user can
        ' go on to enter a new custom template.
        If cmbLabelForms.Text = "Custom Form" And Trim(cmbTemplates.Text) = "" Then
            'it is ok to leave this blank, this happens when the user is trying to enter a custom template
        Else


            ' An invalid entry is reset to the first item in the list, and focus returns to the
            ' box before the message appears; this needs the list to hold at least one item.
            If Not ValidateTemplate() Then
                cmbTemplates.Text = ""
                cmbTemplates.Text = cmbTemplates.Items(0).ToString
                cmbTemplates.Focus()
                MsgBox(Lt("The text entered is not a valid Label"), MsgBoxStyle.OkOnly, "iAddress™")
                Exit Sub

            End If
            DisplayLabel()

        End If

    End Sub


End Class
