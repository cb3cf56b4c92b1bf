' Shows a modal dialog where the user sets the label sheet layout and the output PDF path, and
' returns those settings as a PackageLabel. PrintJetPDF fills the paper combo and calls
' LoadDefaults, which fills blank values and loads style-sheet choices from the LaserForms Access
' database. It then shows the form and, on OK, copies the controls back through SetLabelFromForm.
' The field label is shared state: style-sheet loads write into it, Leave handlers push margin and
' spacing values into it, and MakeChange reads it to draw a scaled preview into picRep. Cancel
' starts True on each call and only the OK button clears it, so any other way of closing counts as
' a cancel.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Linq
Imports System.Management
Imports PdfSharp

Friend Class PDFLabelDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True at the start of each PrintJetPDF call; only CmdOK_Click sets it False, so closing
    ''' with the window box also reads as a cancel.
    ''' </summary>
    Private Cancel As Boolean
    ''' <summary>
    ''' Starting path handed to the file picker in CmdBrowse_Click and the first value of pdfSave in
    ''' LoadDefaults.
    ''' </summary>
    Private defaultFilename As String
    ''' <summary>
    ''' Upper bound for the last record to print; it seeds txtEnd when no PrintEnd is stored and
    ''' caps it in TxtEnd_Leave.
    ''' </summary>
    Private recordCount As Integer
    ''' <summary>
    ''' Output PDF path chosen in the dialog, kept in step with txtBrowse; CmdOK_Click refuses to
    ''' close while it is blank.
    ''' </summary>
    Public pdfSave As String
    ''' <summary>
    ''' Working label shared by every handler; LoadSelectedStyle writes into this field directly
    ''' rather than into a parameter.
    ''' </summary>
    Private label As PackageLabel
    ''' <summary>
    ''' Converts page inches into preview drawing units for OBJPrinter; for example, a 0.3 inch
    ''' margin is drawn at 0.1.
    ''' </summary>
    Private Const scalingFactor As Double = 1.0# / 3.0#

	''' <summary>
	''' Order matters here: recordCount must be stored before LoadDefaults, because LoadDefaults
	''' uses it as the default end record. The paper combo must be filled first so that
	''' SetFormFromLabel can select Letter or Legal by IndexOf. Returns Nothing when defaults fail
	''' to load or the user cancels.
	''' </summary>
	Public Function PrintJetPDF(ByRef parent As Form, _label As PackageLabel, recordCount As Integer, ByVal defaultFilename As String) As PackageLabel

		Me.Cancel = True
		Me.defaultFilename = defaultFilename
        Me.recordCount = recordCount
		' The combo items are the Le-localised names; every later comparison uses the same Le
		' strings, so the two must stay consistent.
		cmbPaperType.Items.Clear()
		cmbPaperType.Items.Add(Le("Letter"))
		cmbPaperType.Items.Add(Le("Legal"))
		cmbPaperType.SelectedIndex = 0
		' An empty template name takes the default-filling branch of LoadDefaults instead of a
		' template lookup.
		label = LoadDefaults(_label, String.Empty)
		If label Is Nothing Then
			Return Nothing
		End If
		' MakeChange exits while picRep is not yet visible, so the first preview is drawn from a
		' timer tick once ShowDialog has put the form on screen.
		tmrPreview.Enabled = True
		tmrPreview.Start()
		ShowDialog(parent)
		If (Cancel) Then
			Return Nothing
		End If
		' This can still return Nothing if the path box is empty or no paper type is selected.
		label = SetLabelFromForm(label)
		Return label
	End Function

    ''' <summary>
    ''' Fills a label with usable values, mirrors them into the controls, and fills the style-sheet
    ''' combo from the database. A value of zero counts as unset. A label of 0 x 0 becomes 6 high by
    ''' 4 wide, and sizes below 1 inch are raised to 1. With a non-blank templateName, the returned
    ''' label is a fresh one filled from the matching stored style. If that lookup fails, the result
    ''' is Nothing.
    ''' </summary>
    Public Function LoadDefaults(ByVal labelIn As PackageLabel, ByRef templateName As String) As PackageLabel

        If (labelIn) Is Nothing Then
            labelIn = New PackageLabel()
        End If
        ' PrintStart and PrintEnd are read back from the text boxes so that the label and the form
        ' start out with the same numbers.
        If (labelIn.PrintStart <> 0) Then
            txtStart.Text = labelIn.PrintStart.ToString()
        Else
            txtStart.Text = "1"
        End If
        If (labelIn.PrintEnd <> 0) Then
            txtEnd.Text = labelIn.PrintEnd.ToString()
        Else
            txtEnd.Text = recordCount.ToString()
        End If
        labelIn.PrintStart = GetAnyInteger(txtStart.Text)
        labelIn.PrintEnd = GetAnyInteger(txtEnd.Text)
        labelIn.LabelHeight = If((0 = labelIn.LabelHeight), 6.0, labelIn.LabelHeight)
        labelIn.LabelWidth = If((0 = labelIn.LabelWidth), 4.0, labelIn.LabelWidth)
        If labelIn.LabelHeight < 1 Then
            labelIn.LabelHeight = 1.0
        End If
        If labelIn.LabelWidth < 1 Then
            labelIn.LabelWidth = 1.0
        End If
        If PageSize.Undefined = labelIn.PaperType Then
            labelIn.PaperType = PageSize.Letter
        End If
        pdfSave = defaultFilename
        ' The database is opened read-only here; only CmdSaveTemplate_Click opens it for writing.
        Using lfdb As New DBOLE(AddDirSep(GetDataPath()) & Le("LaserForms.mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD")
            ' LoadStyleSheet needs the final label size, which is set just above, because it lists
            ' stock styles whose product size matches it.
            LoadStyleSheet(lfdb, labelIn)
            txtBrowse.Text = pdfSave
            If Not String.IsNullOrWhiteSpace(templateName) Then
                ' LoadSelectedStyle writes into the label field, so that field must point at the
                ' new object before the lookup runs.
                label = New PackageLabel()
                Dim errString = LoadStyleSheetTemplate(lfdb, templateName)
                If Not String.IsNullOrWhiteSpace(errString) Then
                    Return Nothing
                End If
                labelIn = label
            Else
                ' Default grid when none is stored: Letter gives 2 columns by 1 row, Legal
                ' portrait gives 2 by 2, and Legal landscape gives 3 by 1. Any other paper type is
                ' left at 0.
                If labelIn.Columns = 0 Then
                    If labelIn.PaperType = PageSize.Letter Then
                        labelIn.Columns = 2
                    Else
                        If labelIn.PaperType = PageSize.Legal Then
                            If labelIn.PaperOrientation = PageOrientation.Portrait Then
                                labelIn.Columns = 2
                            Else
                                labelIn.Columns = 3
                            End If
                        End If
                    End If
                End If
                If labelIn.Rows = 0 Then
                    If labelIn.PaperType = PageSize.Letter Then
                        labelIn.Rows = 1
                    Else
                        If labelIn.PaperType = PageSize.Legal Then
                            If labelIn.PaperOrientation = PageOrientation.Portrait Then
                                labelIn.Rows = 2
                            Else
                                labelIn.Rows = 1
                            End If
                        End If
                    End If
                End If

                ' Zero again means unset, so a stored spacing or margin of exactly 0 loads as
                ' these defaults (0.1, 0.2, 0.3, 0.3 inches).
                labelIn.SpaceBetweenColumns = If((0 <> labelIn.SpaceBetweenColumns), labelIn.SpaceBetweenColumns, 0.1)
                labelIn.SpaceBetweenRows = If((0 <> labelIn.SpaceBetweenRows), labelIn.SpaceBetweenRows, 0.2)
                labelIn.PageTopMargin = If((0 <> labelIn.PageTopMargin), labelIn.PageTopMargin, 0.3)
                labelIn.PageLeftMargin = If((0 <> labelIn.PageLeftMargin), labelIn.PageLeftMargin, 0.3)
                If String.IsNullOrWhiteSpace(labelIn.PrintReverse) Then
                    labelIn.PrintReverse = "N"
                End If
                ' The default delivery address is a pipe-separated sequence of field placeholders.
                If String.IsNullOrWhiteSpace(labelIn.DeliveryAddress) Then
                    labelIn.DeliveryAddress = "<<BAGBUN>>|<<NAME1>>|<<ADD>>|<<ADD2>>|<<CITY>> <<STATE>> <<ZIP>>"
                End If
                If String.IsNullOrWhiteSpace(labelIn.ReturnAddress) Then
                    labelIn.ReturnAddress = SetDefaultReturnAddress()
                End If
                ' Only this default branch sets the return address height, and it does so even
                ' when a value is already stored.
                labelIn.ReturnAddressHeight = 0.4375
            End If
            ' Setting the radio buttons and combo here raises their change events. Those events
            ' call MakeChange, which exits quietly until the form is visible.
            SetFormFromLabel(labelIn)
        End Using
        Return labelIn
    End Function

    ''' <summary>
    ''' Copies the label into the controls. A paper type other than Letter or Legal leaves the combo
    ''' selection as it was. Forward and reverse are set from the same PrintReverse value, so the
    ''' two options always end up opposite to each other.
    ''' </summary>
    Private Sub SetFormFromLabel(ByRef labelIn As PackageLabel)
        With labelIn

            txtColumns.Text = (.Columns).ToString()
            txtRows.Text = (.Rows).ToString()
            txtSpaceColumns.Text = (.SpaceBetweenColumns).ToString()
            txtSpaceRows.Text = (.SpaceBetweenRows).ToString()
            txtTopMargin.Text = (.PageTopMargin).ToString()
            txtLeftMargin.Text = (.PageLeftMargin).ToString()
            If (.PaperOrientation = PageOrientation.Landscape) Then
                optLandscape.Checked = True
            Else
                optPortrait.Checked = True
            End If
            If .PaperType = PageSize.Letter Then
                cmbPaperType.SelectedIndex = cmbPaperType.Items.IndexOf(Le("Letter"))
            Else
                If .PaperType = PageSize.Legal Then
                    cmbPaperType.SelectedIndex = cmbPaperType.Items.IndexOf(Le("Legal"))
                End If
            End If
            optReverse.Checked = GetAnyBoolean(.PrintReverse)
            optForward.Checked = Not GetAnyBoolean(.PrintReverse)
        End With
    End Sub

    ''' <summary>
    ''' Reads the controls back into the label after OK. Numbers are parsed with GetAnyInteger and
    ''' GetAnyNumber. It returns Nothing when no output path is entered or no paper type is
    ''' selected, and leaves the label untouched in that case.
    ''' </summary>
    Private Function SetLabelFromForm(ByRef labelIn As PackageLabel) As PackageLabel

        If String.IsNullOrWhiteSpace(txtBrowse.Text) OrElse -1 = cmbPaperType.SelectedIndex Then
            Return Nothing
        End If
        With labelIn
            ' pdfSave is refreshed from the text box, so a path typed by hand wins over one picked
            ' through the browse button.
            pdfSave = txtBrowse.Text
            If optPortrait.Checked Then
                label.PaperOrientation = PageOrientation.Portrait
            End If
            If optLandscape.Checked Then
                label.PaperOrientation = PageOrientation.Landscape
            End If

            Dim sPaperType As String = cmbPaperType.SelectedItem.ToString()

            ' The selected item is matched against the same localised strings that PrintJetPDF
            ' added to the combo.
            Select Case sPaperType
                Case Le("Letter")
                    .PaperType = PageSize.Letter
                Case Le("Legal")
                    .PaperType = PageSize.Legal
            End Select
            .PrintStart = GetAnyInteger(txtStart.Text)
            .PrintEnd = GetAnyInteger(txtEnd.Text)
            If optForward.Checked Then
                .PrintReverse = "N"
            Else
                If optReverse.Checked Then
                    .PrintReverse = "Y"
                End If
            End If
            .Columns = GetAnyInteger(txtColumns.Text)
            .Rows = GetAnyInteger(txtRows.Text)
            .PageTopMargin = GetAnyNumber(txtTopMargin.Text)
            .PageLeftMargin = GetAnyNumber(txtLeftMargin.Text)
            .SpaceBetweenRows = GetAnyNumber(txtSpaceRows.Text)
            .SpaceBetweenColumns = GetAnyNumber(txtSpaceColumns.Text)
        End With
        Return labelIn
    End Function

    ''' <summary>
    ''' Rebuilds the style-sheet combo in two passes. The first pass adds the user-saved Custom
    ''' styles by description alone. The second pass adds stock styles whose size matches the label,
    ''' as "id description". For a 4 x 6 label, only rows with Product_Height 6 and Product_Width 4
    ''' are listed. LoadStyleSheetTemplate splits on the first space, so it can tell these two forms
    ''' apart.
    ''' </summary>
    Private Sub LoadStyleSheet(ByRef lfdb As DBOLE, ByRef labelIn As PackageLabel)

        cmbStyleSheet.Items.Clear()
        Using listCmd As OleDbCommand = New OleDbCommand("SELECT * FROM Custom where AveryProductCategory='US_Labels' order by ID", lfdb.connection)
            Using listReader = listCmd.ExecuteReader
                Do While listReader.Read
                    cmbStyleSheet.Items.Add(FVS(listReader, "ProductDesc"))
                Loop
            End Using
        End Using
        ' Add two merged with a space in between.
        Using cmd As OleDbCommand = New OleDbCommand("SELECT * FROM US_Labels WHERE Product_Height = @pHeight and Product_Width = @pWidth order by ID", lfdb.connection)
            ' OleDb parameters bind by position, not by name, so they must be added in the same
            ' order as the placeholders in the SQL.
            cmd.Parameters.Add("@pHeight", OleDbType.Double).Value = labelIn.LabelHeight
            cmd.Parameters.Add("@pWidth", OleDbType.Double).Value = labelIn.LabelWidth
            Using reader = cmd.ExecuteReader
                Do While reader.Read
                    Dim uid As String = FVS(reader, "UniqueProductID")
                    Dim group As String = Space(1)
                    Dim description As String = FVS(reader, "ProductDesc")
                    cmbStyleSheet.Items.Add(uid & group & description)
                Loop
            End Using
        End Using
    End Sub

    Private Sub CmbPaperType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPaperType.SelectedIndexChanged
        MakeChange()
    End Sub

    ''' <summary>
    ''' Opens its own read-only connection for each selection. When the style is found, its values
    ''' are copied into the controls; when it is not, the form is left as it was and the message is
    ''' shown.
    ''' </summary>
    Private Sub CmbStyleSheet_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStyleSheet.SelectedIndexChanged
        Dim errString As String
        Using lfdb As New DBOLE(AddDirSep(GetDataPath()) & Le("LaserForms.mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD")
            errString = LoadStyleSheetTemplate(lfdb, cmbStyleSheet.SelectedItem.ToString())
        End Using
        If Not String.IsNullOrWhiteSpace(errString) Then
            MsgBox(errString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Failed to Load"))
        Else
            SetFormFromLabel(label)
        End If
    End Sub

    ''' <summary>
    ''' Resolves a combo entry to a stored style and loads it into the label field, returning an
    ''' empty string on success or a message on failure. Take "5163 Shipping Labels": the text
    ''' before the first space is numeric, so US_Labels is searched for id "5163" and description
    ''' "Shipping Labels". If that finds no row, or the text has no numeric prefix, the whole text
    ''' is looked up as a Custom description.
    ''' </summary>
    Private Function LoadStyleSheetTemplate(ByRef lfdb As DBOLE, ByVal templateName As String) As String
        If InStr(templateName, Space(1)) Then
            ' InStr returns 0 when there is no space; with Option Strict Off, a nonzero position
            ' counts as True.
            If (IsNumeric(Mid(templateName, 1, InStr(templateName, Space(1)) - 1))) Then
                Using cmd As OleDbCommand = New OleDbCommand("SELECT * FROM US_Labels WHERE UniqueProductID=@pID and ProductDesc = @pDesc", lfdb.connection)
                    cmd.Parameters.Add("@pID", OleDbType.VarWChar).Value = Mid(templateName, 1, InStr(templateName, " ") - 1)
                    cmd.Parameters.Add("@pDesc", OleDbType.VarWChar).Value = Mid(templateName, InStr(templateName, " ") + 1)
                    Using reader = cmd.ExecuteReader
                        ' This success path returns before the Try block, so the preview refresh
                        ' in Finally does not run for stock styles.
                        If (reader.Read()) Then
                            LoadSelectedStyle(reader)
                            Return String.Empty
                        End If
                    End Using
                End Using
            End If
        End If
        ' The Finally block redraws the preview on both outcomes of the Custom lookup, and
        ' DoEvents lets the form repaint before control returns.
        Try
            Using cmd As OleDbCommand = New OleDbCommand("SELECT * FROM Custom WHERE ProductDesc=@pDesc", lfdb.connection)
                cmd.Parameters.Add("@pDesc", OleDbType.VarWChar).Value = templateName
                Using reader = cmd.ExecuteReader
                    If reader.Read() Then
                        LoadSelectedStyle(reader)
                        Return String.Empty
                    End If
                    Return Lt("No label style matching the selection could be found.")
                End Using
            End Using
        Finally
            MakeChange()
            Application.DoEvents()
        End Try
    End Function

    ''' <summary>
    ''' Copies grid, spacing and margins from the current row into the label field. Paper size is
    ''' inferred from the sheet's long side: Sheet_Height in portrait and Sheet_Width in landscape.
    ''' 11 maps to Letter and 14 maps to Legal. Any other value, or an unrecognised orientation,
    ''' keeps the previous paper setting.
    ''' </summary>
    Private Sub LoadSelectedStyle(ByRef reader As OleDbDataReader)

        label.Columns = FVI(reader, "Columns")
        label.Rows = FVI(reader, "Rows")
        label.SpaceBetweenColumns = FVD(reader, "Space_Between_Hor")
        label.SpaceBetweenRows = FVD(reader, "Space_Between_Vert")
        label.PageTopMargin = FVD(reader, "Margin_Top_Bottom")
        label.PageLeftMargin = FVD(reader, "Margin_Left_Right")
        If Le("Portrait") = FVS(reader, "PrintOrient") Then
            label.PaperOrientation = PageOrientation.Portrait
            Dim value As Double = FVD(reader, "Sheet_Height")
            If 11 = value Then
                label.PaperType = PageSize.Letter
            Else
                If 14 = value Then
                    label.PaperType = PageSize.Legal
                End If
            End If
        ElseIf Le("Landscape") = FVS(reader, "PrintOrient") Then
            label.PaperOrientation = PageOrientation.Landscape
            Dim value As Double = FVD(reader, "Sheet_Width")
            If 11 = value Then
                label.PaperType = PageSize.Letter
            Else
                If 14 = value Then
                    label.PaperType = PageSize.Legal
                End If
            End If
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cancel = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Confirms the output file before closing as accepted. Answering No or Cancel to the overwrite
    ''' prompt keeps the dialog open. Yes deletes the existing file at once, before any new output
    ''' is written.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If String.IsNullOrWhiteSpace(pdfSave) Then
            MsgBox(Lt("A filename must be input."), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Select File"))
            Exit Sub
        End If

        If System.IO.File.Exists(pdfSave) Then
            If MsgBoxResult.Yes <> MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, Lt("OVERWRITE?")) Then
                Exit Sub
            Else
                System.IO.File.Delete(pdfSave)
            End If
        End If
        Cancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the current layout as a Custom style named by the combo text. The user confirms any
    ''' overwrite of a style with the same name, and that row is deleted before the new one is
    ''' inserted. The combo is then reloaded so the new name appears.
    ''' </summary>
    Private Sub CmdSaveTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveTemplate.Click

        Dim width = String.Empty
        Dim height = String.Empty
        Dim paperOrientation = String.Empty

        ' This is the only place the database is opened for writing.
        Using lfdb = New DBOLE(AddDirSep(GetDataPath()) & Le("LaserForms.mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "DB_PASSWORD")
            Using cmd = New OleDbCommand("SELECT * FROM Custom WHERE ProductDesc = @sValue1 and AveryProductCategory='US_Labels'", lfdb.connection)
                cmd.Parameters.Add("@sValue1", OleDbType.VarWChar).Value = cmbStyleSheet.Text
                Using reader = cmd.ExecuteReader
                    If reader.Read Then
                        If MsgBoxResult.No = MsgBox(cmbStyleSheet.Text & Space(1) & Lt("already exists, do you want to overwrite?"), MsgBoxStyle.Question +
                                                           MsgBoxStyle.YesNo, Lt("Overwrite?")) Then
                            Exit Sub
                        End If
                        Using deleteCmd = New OleDbCommand("DELETE FROM Custom WHERE ProductDesc=@dValue1 and AveryProductCategory=@dValue2", lfdb.connection)
                            deleteCmd.Parameters.Add("@dValue1", OleDbType.VarWChar).Value = cmbStyleSheet.Text
                            deleteCmd.Parameters.Add("@dValue2", OleDbType.VarWChar).Value = "US_Labels"
                            deleteCmd.ExecuteNonQuery()
                        End Using
                    End If
                End Using
            End Using
            ' Sheet dimensions follow paper and orientation: Letter portrait is 8.5 wide by 11
            ' high, and landscape swaps them. Legal uses 14 instead of 11. These are the values
            ' LoadSelectedStyle maps back to a paper type.
            If cmbPaperType.SelectedItem IsNot Nothing AndAlso cmbPaperType.SelectedItem.ToString.ToUpper = Le("LETTER") Then
                If optPortrait.Checked Then
                    width = "8.5"
                    height = "11"
                    paperOrientation = Le("Portrait")
                ElseIf optLandscape.Checked Then
                    width = "11"
                    height = "8.5"
                    paperOrientation = Le("Landscape")
                End If
            ElseIf cmbPaperType.SelectedItem IsNot Nothing AndAlso cmbPaperType.SelectedItem.ToString.ToUpper = Le("LEGAL") Then
                If optPortrait.Checked Then
                    width = "8.5"
                    height = "14"
                    paperOrientation = Le("Portrait")
                ElseIf optLandscape.Checked Then
                    width = "14"
                    height = "8.5"
                    paperOrientation = Le("Landscape")
                End If
            Else
                Exit Sub
            End If
            Using cmd = New OleDbCommand("INSERT INTO [Custom] ([ProductDesc], [AveryProductCategory], [PageSize_in], [Sheet_Height], [Sheet_Width], [PrintOrient], [LabelsperSheet], [Product_Height], [Product_Width], [Columns], [Rows], [Margin_Top_Bottom], [MarginBottom_in], [Margin_Left_Right], [MarginRight_in], [Space_Between_Hor], [Space_Between_Vert]) " &
" VALUES (@VProductDesc, @VAveryProductCategory, @VPageSize_in, @VSheet_Height, @VSheet_Width, @VPrintOrient, @VLabelsperSheet, @VProduct_Height, @VProduct_Width, @VColumns, @VRows, @VMargin_Top_Bottom, @VMarginBottom_in, @VMargin_Left_Right, @VMarginRight_in, @VSpace_Between_Hor, @VSpace_Between_Vert)", lfdb.connection)
                cmd.Parameters.Add("@VProductDesc", OleDbType.VarWChar, 255).Value = cmbStyleSheet.Text
                cmd.Parameters.Add("@VAveryProductCategory", OleDbType.VarWChar, 255).Value = "US_Labels"
                ' Stored as text, for example "8.5 x 11".
                cmd.Parameters.Add("@VPageSize_in", OleDbType.VarWChar, 255).Value = width & " x " & height
                cmd.Parameters.Add("@VSheet_Height", OleDbType.Double).Value = GetAnyNumber(height)
                cmd.Parameters.Add("@VSheet_Width", OleDbType.Double).Value = GetAnyNumber(width)
                cmd.Parameters.Add("@VPrintOrient", OleDbType.VarWChar, 255).Value = paperOrientation
                ' Labels per sheet is rows times columns, stored as text; for example, 2 rows by 3
                ' columns gives "6".
                cmd.Parameters.Add("@VLabelsperSheet", OleDbType.VarWChar, 255).Value = (GetAnyInteger(txtRows.Text) * GetAnyInteger(txtColumns.Text)).ToString()
                ' Label size comes from the label field, not the form, because the dialog has no
                ' size boxes.
                cmd.Parameters.Add("@VProduct_Height", OleDbType.Double).Value = label.LabelHeight
                cmd.Parameters.Add("@VProduct_Width", OleDbType.Double).Value = label.LabelWidth
                cmd.Parameters.Add("@VColumns", OleDbType.Double).Value = GetAnyNumber(txtColumns.Text)
                cmd.Parameters.Add("@VRows", OleDbType.Double).Value = GetAnyNumber(txtRows.Text)
                cmd.Parameters.Add("@VMargin_Top_Bottom", OleDbType.Double).Value = GetAnyNumber(txtTopMargin.Text)
                ' Bottom and right margins are written with the same values as top and left, so
                ' saved styles are symmetric.
                cmd.Parameters.Add("@VMarginBottom_in", OleDbType.Double).Value = GetAnyNumber(txtTopMargin.Text)
                cmd.Parameters.Add("@VMargin_Left_Right", OleDbType.Double).Value = GetAnyNumber(txtLeftMargin.Text)
                cmd.Parameters.Add("@VMarginRight_in", OleDbType.Double).Value = GetAnyNumber(txtLeftMargin.Text)
                cmd.Parameters.Add("@VSpace_Between_Hor", OleDbType.Double).Value = GetAnyNumber(txtSpaceColumns.Text)
                cmd.Parameters.Add("@VSpace_Between_Vert", OleDbType.Double).Value = GetAnyNumber(txtSpaceRows.Text)
                cmd.Prepare()
                cmd.ExecuteNonQuery()
            End Using
            ' Reuses the open connection to rebuild the combo list.
            LoadStyleSheet(lfdb, label)
        End Using
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' An empty result from the file picker keeps the previous path.
    ''' </summary>
    Private Sub CmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click
        Dim filename = GetPDFFileName(defaultFilename, Lt("Save Labels"))
        If Not String.IsNullOrWhiteSpace(filename) Then
            pdfSave = filename
            txtBrowse.Text = pdfSave
        End If
    End Sub

    Private Sub OptLandscape_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLandscape.CheckedChanged
        MakeChange()
    End Sub

    Private Sub OptPortrait_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPortrait.CheckedChanged
        MakeChange()
    End Sub

    ''' <summary>
    ''' Each KeyPress filter returns 0 for a rejected key. The handler then writes back Chr(0) and
    ''' marks the event handled, so the key is dropped. Integer boxes use TrapInvalidKeyInteger, and
    ''' decimal boxes also pass their current text to TrapInvalidKeyDecimalPos.
    ''' </summary>
    Private Sub TxtColumns_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtColumns.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimalPos(txtColumns.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtColumns_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumns.Leave
        MakeChange()
    End Sub

    Private Sub TxtEnd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtEnd.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyInteger(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clamps the end record, first to at least the start and then to at most recordCount. Because
    ''' the cap runs last, it decides the result. Start 5, end 3 and 8 records gives end 5; with
    ''' only 4 records, end becomes 4.
    ''' </summary>
    Private Sub TxtEnd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEnd.Leave
        If GetAnyInteger(txtEnd.Text) < GetAnyInteger(txtStart.Text) Then
            txtEnd.Text = txtStart.Text
        End If
        If GetAnyInteger(txtEnd.Text) > recordCount Then
            txtEnd.Text = Me.recordCount.ToString()
        End If
        MakeChange()
    End Sub

    ''' <summary>
    ''' MakeChange reads margins and spacing from the label rather than the text box, so each of
    ''' these Leave handlers copies the value into the label first. The rows and columns handlers
    ''' skip this because MakeChange reads those counts straight from the text boxes.
    ''' </summary>
    Private Sub TxtLeftMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLeftMargin.Leave
        label.PageLeftMargin = GetAnyNumber(txtLeftMargin.Text)
        MakeChange()
    End Sub

    Private Sub TxtRows_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRows.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimalPos(txtRows.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtLeftMargin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLeftMargin.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimalPos(txtLeftMargin.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtRows_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRows.Leave
        MakeChange()
    End Sub
    Private Sub TxtSpaceColumns_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpaceColumns.Leave
        label.SpaceBetweenColumns = GetAnyNumber(txtSpaceColumns.Text)
        MakeChange()
    End Sub

    Private Sub TxtSpaceRows_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpaceRows.Leave
        label.SpaceBetweenRows = GetAnyNumber(txtSpaceRows.Text)
        MakeChange()
    End Sub

    Private Sub TxtStart_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStart.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyInteger(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start is pulled down to the end value first and then raised to at least 1. An empty or zero
    ''' start becomes "1".
    ''' </summary>
    Private Sub TxtStart_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStart.Leave
        If GetAnyInteger(txtStart.Text) > GetAnyInteger(txtEnd.Text) Then
            txtStart.Text = txtEnd.Text
        End If
        If GetAnyInteger(txtStart.Text) <= 0 Then
            txtStart.Text = "1"
        End If
        MakeChange()
    End Sub

    Private Sub TxtTopMargin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTopMargin.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimalPos(txtTopMargin.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtSpaceColumns_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSpaceColumns.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimalPos(txtSpaceColumns.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtSpaceRows_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSpaceRows.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyAscii = TrapInvalidKeyDecimalPos(txtSpaceRows.Text, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtTopMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTopMargin.Leave
        label.PageTopMargin = GetAnyNumber(txtTopMargin.Text)
        MakeChange()
    End Sub

    ''' <summary>
    ''' Redraws the sheet preview. It returns early while picRep is hidden, no label is loaded, or
    ''' no paper type is selected. The preview area is 32 pixels per inch, so Letter portrait is 272
    ''' x 352. Adding the fixed border gives a 641 x 495 form. Label boxes are drawn in blue from
    ''' the label's size, spacing and margins. Red guide lines mark the margins on all four sides.
    ''' </summary>
    Private Sub MakeChange()
        If Not picRep.Visible OrElse label Is Nothing Then
            Exit Sub
        End If

        Dim offScreenHeight As Integer
        Dim offScreenWidth As Integer
        Dim printWidth As Double
        Dim printHeight As Double

        If cmbPaperType.SelectedItem IsNot Nothing AndAlso cmbPaperType.SelectedItem.ToString.ToUpper = Le("LETTER") Then
            If optPortrait.Checked Then
                offScreenWidth = 272
                offScreenHeight = 352
                printWidth = 8.5
                printHeight = 11
            ElseIf optLandscape.Checked Then
                offScreenWidth = 352
                offScreenHeight = 272
                printWidth = 11
                printHeight = 8.5
            End If
        ElseIf cmbPaperType.SelectedItem IsNot Nothing AndAlso cmbPaperType.SelectedItem.ToString.ToUpper = Le("LEGAL") Then
            If optPortrait.Checked Then
                offScreenWidth = 272
                offScreenHeight = 448
                printWidth = 8.5
                printHeight = 14
            ElseIf optLandscape.Checked Then
                offScreenWidth = 448
                offScreenHeight = 272
                printWidth = 14
                printHeight = 8.5
            End If
        Else
            Exit Sub
        End If
        'add in the window border
        offScreenWidth = offScreenWidth + 369
        offScreenHeight = offScreenHeight + 143
        'set the size for the form
        Me.Size = New System.Drawing.Size(offScreenWidth, offScreenHeight)
        ' Forces the resize to be painted now, before drawing into the picture box.
        Me.Invalidate()
        Me.Update()
        Using MyPrinter As New OBJPrinter(OBJPrinter.PICTURE_PRINTER, CObj(picRep))
            MyPrinter.SetScaleMode(5)
            MyPrinter.NewPage()
            ' Val of empty or non-numeric text gives 0, so the loop draws nothing rather than
            ' failing.
            For Row As Integer = 0 To CShort(Val(txtRows.Text)) - 1
                For Col As Integer = 0 To CShort(Val(txtColumns.Text)) - 1
                    ' A box's left edge is the left margin plus one label width and one gap per
                    ' earlier column. For 4 inch labels, a 0.1 gap and a 0.3 margin, column 1
                    ' starts at 4.4 inches, drawn at about 1.467.
                    MyPrinter.LineBox((label.PageLeftMargin + (label.LabelWidth + label.SpaceBetweenColumns) * Col) * scalingFactor,
                                   (label.PageTopMargin + (label.LabelHeight + label.SpaceBetweenRows) * Row) * scalingFactor,
                                   label.LabelWidth * scalingFactor,
                                   label.LabelHeight * scalingFactor, Color.Blue.ToArgb())
                Next
            Next
            MyPrinter.PenWidth(label.PageLeftMargin * scalingFactor, 0, label.PageLeftMargin * scalingFactor, printHeight * scalingFactor, 2, Color.Red.ToArgb())
            ' The right and bottom guides mirror the left and top margins. On Letter portrait with
            ' a 0.3 margin, the right guide sits at 8.2 inches, drawn at about 2.733.
            MyPrinter.PenWidth((printWidth - label.PageLeftMargin) * scalingFactor, 0, (printWidth - label.PageLeftMargin) * scalingFactor, printHeight * scalingFactor, 2, Color.Red.ToArgb())
            MyPrinter.PenWidth(0, label.PageTopMargin * scalingFactor, printWidth * scalingFactor, label.PageTopMargin * scalingFactor, 2, Color.Red.ToArgb())
            MyPrinter.PenWidth(0, (printHeight - label.PageTopMargin) * scalingFactor, printWidth * scalingFactor, (printHeight - label.PageTopMargin) * scalingFactor, 2, Color.Red.ToArgb())
        End Using
        ' Keeps the path box in step with pdfSave after every redraw.
        txtBrowse.Text = pdfSave
    End Sub

    ''' <summary>
    ''' Stopping and disabling the timer on the first tick makes it a one-shot trigger for the
    ''' initial preview.
    ''' </summary>
    Private Sub TmrPreview_Tick(sender As Object, e As EventArgs) Handles tmrPreview.Tick
        tmrPreview.Stop()
        tmrPreview.Enabled = False
        MakeChange()

    End Sub

    Private Sub PicRep_Click(sender As Object, e As EventArgs) Handles picRep.Click
        MakeChange()
    End Sub

    Private Sub txtEnd_TextChanged(sender As Object, e As EventArgs) Handles txtEnd.TextChanged

    End Sub

End Class
