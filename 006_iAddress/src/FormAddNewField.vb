' Adds one new column to the "addlist" table through ImpFile.DbTemp, with an optional default
' value that can also be written into rows already in the table. The type combo decides which
' default-value frame is visible (ShowCorrectFrame through ShowOneFrameHideAllOthers). The
' combine-fields checkbox narrows the types to TEXT and MEMO and turns the default text into a
' template of <<field>> tags. CmdAdd_Click runs validateInput first, closes ImpFile.Rstemp,
' creates and fills the column, and reopens Rstemp at exitSub on every path past validation. In
' combine mode, GetBreakDown splits the template into literal and tag pieces and GetValueFromRS
' rebuilds the value for each row. Option Compare Text makes the "=", Select Case and default
' InStr comparisons in this class ignore case.
Option Compare Text

Imports ADODB
Imports ADODB.DataTypeEnum
Imports System.Windows.Forms.CheckState

Friend Class FormAddNewField
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Type names shown in the combo and matched by every Select Case here. A new type would need
    ''' an entry in loadFieldTypes, ShowCorrectFrame, CmdAdd_Click and the key and validation
    ''' handlers.
    ''' </summary>
    Private Const TEXTSTR As String = "TEXT"
    Private Const INTSTRING As String = "INTEGER"
    Private Const DATESTR As String = "DATE"
    Private Const BOOLSTR As String = "BOOLEAN"
    Private Const MEMO As String = "MEMO"
    Private Const CURRSTR As String = "CURRENCY"
    Private Const LONGSTR As String = "LONG"
    Private Const DBLSTR As String = "DOUBLE"
    Private Const SNGSTR As String = "SINGLE"
    Private Const BYTESTR As String = "BYTE"
    ''' <summary>
    ''' Keeps the type chosen before combine mode replaced the list, so unchecking combine mode can
    ''' restore it. ChkQuickCity and GetBreakDown declare locals of the same name that hide this
    ''' field.
    ''' </summary>
    Private holdvalue As String
    ''' <summary>
    ''' Position at which ShowOneFrameHideAllOthers places the one frame it shows, so each
    ''' default-value frame appears in the same spot.
    ''' </summary>
    Private Const visibleFrameLeft As Short = 9
    Private Const visibleFrameTop As Short = 128

    ''' <summary>
    ''' Switches between combine mode and normal mode. In combine mode only TEXT or MEMO is offered,
    ''' fields are picked with cmdSelectFields, and the update-current-records option is hidden.
    ''' Normal mode restores the full list. Example: with DOUBLE selected, checking gives MEMO, and
    ''' unchecking reloads the list and puts DOUBLE back from holdvalue.
    ''' </summary>
    Private Sub ChkCombineFields_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCombineFields.CheckStateChanged
        Dim ctlname As String

        If chkCombineFields.CheckState = Checked Then
            ctlname = Lt("Field Values")
            cmdSelectFields.Visible = True
            ' Saved before the items are cleared, because the current text is needed both here and
            ' when combine mode is turned off.
            holdvalue = cmbFieldTypes.Text
            cmbFieldTypes.Items.Clear()
            cmbFieldTypes.Items.Add(TEXTSTR)
            cmbFieldTypes.Items.Add(MEMO)
            If holdvalue = MEMO Or holdvalue = TEXTSTR Then
                cmbFieldTypes.Text = holdvalue
            Else
                cmbFieldTypes.Text = MEMO
            End If
            ' In combine mode CmdAdd_Click always computes a value for every row, so the
            ' single-default update option does not apply.
            chkUpdateCurrentRecs.Visible = False
            chkQuickCity.Visible = True
        Else
            cmbFieldTypes.Items.Clear()
            ' loadFieldTypes selects TEXT and resets the date picker to ImpFile.mailingDate, so
            ' the saved type is put back only after it runs.
            Call loadFieldTypes()
            cmbFieldTypes.Text = holdvalue
            ctlname = Lt("Default Value")
            cmdSelectFields.Visible = False
            chkUpdateCurrentRecs.Visible = True
            chkQuickCity.Visible = False
        End If

        ' Called directly so that the frame and the truncation warning follow the new type even
        ' when the selected index did not change.
        CmbFieldTypes_SelectedIndexChanged(cmbFieldTypes, New System.EventArgs())

        ' All four frames share one caption: "Field Values" in combine mode and "Default Value"
        ' otherwise.
        FramDefaultValueNumeric.Text = ctlname
        FrameDefaultValueBoolean.Text = ctlname
        FrameDefaultValueDate.Text = ctlname
        framFieldTypeText.Text = ctlname
    End Sub

    ''' <summary>
    ''' Appends a fixed city, province and postal-code tag block to the default text, or removes its
    ''' first occurrence. 26 is the length of that block, so Mid from location+26 keeps the text
    ''' after it. Example: "Hi &lt;&lt;CITY&gt;&gt; &lt;&lt;PROV&gt;&gt;  &lt;&lt;PC&gt;&gt; "
    ''' becomes "Hi ". If the user edited the block, unchecking leaves the text as it is.
    ''' </summary>
    Private Sub ChkQuickCity_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkQuickCity.CheckStateChanged
        Dim holdvalue As String = txtDefaultValue.Text
        If chkQuickCity.CheckState = Checked Then
            txtDefaultValue.Text = holdvalue & "<<CITY>> <<PROV>>  <<PC>> "
        Else
            Dim location As Short = InStr(holdvalue, "<<CITY>> <<PROV>>  <<PC>> ")
            If location <> 0 Then
                txtDefaultValue.Text = Mid(holdvalue, 1, location - 1) & Mid(holdvalue, location + 26)
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the current date is used, CmdAdd_Click takes Now() instead of the picker value, so the
    ''' picker and its label are greyed out.
    ''' </summary>
    Private Sub ChkUseNow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseNow.CheckStateChanged
        If chkUseNow.CheckState = Checked Then
            DTPickerDefaultValue.Enabled = False
            lblDataValue.Enabled = False
        Else
            DTPickerDefaultValue.Enabled = True
            lblDataValue.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Normalises the typed name to trimmed upper case. The frame changes only when that name is in
    ''' the list. Otherwise a warning is shown and the text stays as typed, and validateInput
    ''' rejects it again at Add.
    ''' </summary>
    Private Sub CmbFieldTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFieldTypes.SelectedIndexChanged
        Dim errMsg As String

        cmbFieldTypes.Text = cmbFieldTypes.Text.Trim().ToUpper
        If StringInObjectComboBox(cmbFieldTypes, cmbFieldTypes.Text) Then
            ShowCorrectFrame()
        Else
            Dim correctfont As String
            correctfont = Lt("You have entered an invalid data type")
            errMsg = Lt("Invalid Data Type")
            MsgBox(correctfont, MsgBoxStyle.Exclamation, errMsg)
            Exit Sub
        End If

        ' Clears the red colour that msgboxFocusAndTextColor sets on a rejected type. This is
        ' reached only for a valid type.
        cmbFieldTypes.ForeColor = System.Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' Any keystroke clears the red error colour, and the character passes through unchanged.
    ''' </summary>
    Private Sub CmbFieldTypes_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbFieldTypes.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        cmbFieldTypes.ForeColor = System.Drawing.Color.Black
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Creates the column, then optionally fills rows. Errors route to ErrHandler until just before
    ''' each row update, where the handler is switched to one that reports the field and value.
    ''' Every handler resumes at exitSub, which the success path also reaches, so Rstemp is reopened
    ''' once per attempt past validation.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        On Error GoTo ErrHandler

        Dim defaultValue As String = ""
        Dim fieldName As String
        Dim fieldSize As Short
        Dim defaultDate As Date
        Dim Sql As String
        Dim SetDefault As String
        Dim rdosql As ADODB.Recordset = Nothing

        If Not validateInput() Then Exit Sub
        cmdAdd.Enabled = False ' So the user can't add the same field again
        cmbFieldTypes.Text = cmbFieldTypes.Text.Trim().ToUpper

        ' The shared recordset on addlist is closed while the table changes and reopened at
        ' exitSub, after the new column exists.
        ImpFile.Rstemp.Close()
        ImpFile.Rstemp = Nothing
        fieldName = txtFieldName.Text
        txtNumericValue.Text = Trim(txtNumericValue.Text)

        globalTableNameVariable = "addlist"

        Select Case Trim(cmbFieldTypes.Text)
            Case TEXTSTR
                ' A blank size passes 0 to CreateFieldInTable. validateInput bounds only a
                ' non-blank size to 1..255, and ShowCorrectFrame fills the box with 255.
                If txtDefaultSize.Text = "" Then
                    fieldSize = 0
                Else
                    fieldSize = txtDefaultSize.Text
                End If

                ' The unwrapped text is kept for the UPDATE below, before any quoting of a
                ' whitespace-only default.
                defaultValue = txtDefaultValue.Text
                If txtDefaultValue.Text <> "" And chkCombineFields.CheckState <> Checked Then
                    txtDefaultValue.Text = txtDefaultValue.Text
                    ' A default that is entirely spaces is wrapped in single quotes for the column
                    ' default. Example: "  " becomes "'  '".
                    If txtDefaultValue.Text.Length <> 0 And txtDefaultValue.Text.Trim = "" Then
                        txtDefaultValue.Text = "'" & txtDefaultValue.Text & "'"
                    End If
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adVarWChar, fieldSize, txtDefaultValue.Text)
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adVarWChar, fieldSize, Nothing)
                End If

                On Error GoTo ErrHandlerAddingDefaultValuesTEXT
                If txtDefaultValue.Text <> "" And chkUpdateCurrentRecs.CheckState = Checked And chkCombineFields.CheckState <> Checked Then
                    ' Single quotes are doubled so the value stays one SQL string literal.
                    ' Example: O'Neil is written as 'O''Neil'.
                    ImpFile.DbTemp.Execute("UPDATE addlist SET [" & fieldName & "]='" & defaultValue.Replace("'", "''") & "'")
                End If

            Case BYTESTR
                ' validateInput has already rounded and normalised txtNumericValue, so it is
                ' placed in the SQL as a bare number.
                If txtNumericValue.Text <> "" Then
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adUnsignedTinyInt, 0, txtNumericValue.Text)
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adUnsignedTinyInt, 0, Nothing)
                End If
                If txtNumericValue.Text <> "" And chkUpdateCurrentRecs.CheckState = Checked Then
                    Sql = "UPDATE Addlist SET addlist.[" & fieldName & "] = " & txtNumericValue.Text
                    On Error GoTo ErrHandlerAddingDefaultValues
                    ImpFile.DbTemp.Execute(Sql)
                End If

            ' INTEGER and LONG both create an adInteger column. They differ only in validateInput,
            ' which limits INTEGER defaults to -32768..32767.
            Case INTSTRING, LONGSTR
                If txtNumericValue.Text <> "" Then
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adInteger, 0, txtNumericValue.Text)
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adInteger, 0, Nothing)
                End If

                If txtNumericValue.Text <> "" And chkUpdateCurrentRecs.CheckState = Checked Then
                    Sql = "UPDATE Addlist SET addlist.[" & fieldName & "] = " & txtNumericValue.Text
                    On Error GoTo ErrHandlerAddingDefaultValues
                    ImpFile.DbTemp.Execute(Sql)
                End If

            Case CURRSTR
                If txtNumericValue.Text <> "" Then
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adCurrency, 0, txtNumericValue.Text)
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adCurrency, 0, Nothing)
                End If

                If txtNumericValue.Text <> "" And chkUpdateCurrentRecs.CheckState = Checked Then
                    Sql = "UPDATE Addlist SET addlist.[" & fieldName & "] = " & txtNumericValue.Text
                    On Error GoTo ErrHandlerAddingDefaultValues
                    ImpFile.DbTemp.Execute(Sql)
                End If

            Case DBLSTR
                If txtNumericValue.Text <> "" Then
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adDouble, 0, txtNumericValue.Text)
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adDouble, 0, Nothing)
                End If

                If txtNumericValue.Text <> "" And chkUpdateCurrentRecs.CheckState = Checked Then
                    Sql = "UPDATE Addlist SET addlist.[" & fieldName & "] = " & txtNumericValue.Text
                    On Error GoTo ErrHandlerAddingDefaultValues
                    ImpFile.DbTemp.Execute(Sql)
                End If
            Case SNGSTR
                If txtNumericValue.Text <> "" Then
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adSingle, 0, txtNumericValue.Text)
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adSingle, 0, Nothing)
                End If

                If txtNumericValue.Text <> "" And chkUpdateCurrentRecs.CheckState = Checked Then
                    Sql = "UPDATE Addlist SET addlist.[" & fieldName & "] = " & txtNumericValue.Text
                    On Error GoTo ErrHandlerAddingDefaultValues
                    ImpFile.DbTemp.Execute(Sql)
                End If

            ' The column default is passed as yyyy-MM-dd text. The row update uses an
            ' invariant-culture #yyyy/M/d# literal, so the month and day order do not depend on
            ' the user's locale.
            Case DATESTR
                If chkUsedefault.CheckState = Checked Then
                    ' DateSerial keeps only the calendar date, so any time of day on the picker
                    ' value is dropped.
                    defaultDate = DateSerial(DTPickerDefaultValue.Value.Year, DTPickerDefaultValue.Value.Month, DTPickerDefaultValue.Value.Day)
                    If (chkUseNow.CheckState = Unchecked) Then
                        ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adDate, 0, defaultDate.ToString("yyyy-MM-dd"))
                    Else
                        ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adDate, 0, Now().ToString("yyyy-MM-dd"))
                    End If
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adDate, 0, Nothing)
                End If

                ' defaultDate is assigned only when chkUsedefault is checked, and the same
                ' condition guards its use here.
                If chkUsedefault.CheckState = Checked And chkUpdateCurrentRecs.CheckState = Checked Then
                    If chkUseNow.CheckState = Unchecked Then
                        SetDefault = defaultDate.ToString("#yyyy/M/d#", System.Globalization.CultureInfo.InvariantCulture)
                    Else
                        SetDefault = Now().ToString("#yyyy/M/d#", System.Globalization.CultureInfo.InvariantCulture)
                    End If
                    Sql = "UPDATE Addlist SET addlist.[" & fieldName & "] = " & SetDefault
                    On Error GoTo ErrHandlerAddingDefaultValues
                    ImpFile.DbTemp.Execute(Sql)
                End If
            ' The column default is "-1" for true and "0" for false. The UPDATE embeds CStr of the
            ' Boolean, which gives True or False in the SQL text. With neither option chosen there
            ' is no default and no update. This UPDATE runs under ErrHandler, not the
            ' default-value handler.
            Case BOOLSTR
                If optTrue.Checked = True Or optFalse.Checked = True Then
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adBoolean, 0, If(optTrue.Checked, "-1", "0"))
                    If chkUpdateCurrentRecs.CheckState = Checked Then
                        Sql = "UPDATE Addlist SET addlist.[" & fieldName & "] = " & CStr(optTrue.Checked)
                        ImpFile.DbTemp.Execute(Sql)
                    End If
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adBoolean, 0, Nothing)
                End If
            ' MEMO rows are filled one by one through a recordset, with an Update on each row,
            ' instead of through a single UPDATE statement.
            Case MEMO

                If txtDefaultValue.Text <> "" And chkCombineFields.CheckState <> Checked Then
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adLongVarWChar, 0, txtDefaultValue.Text)
                Else
                    ImpFile.DbTemp.CreateFieldInTable("addlist", fieldName, adLongVarWChar, 0, Nothing)
                End If

                If txtDefaultValue.Text <> "" And chkUpdateCurrentRecs.CheckState = Checked And chkCombineFields.CheckState <> Checked Then
                    Sql = "Select * from addlist"
                    rdosql = ImpFile.DbTemp.OpenRecordSet(Sql)

                    While rdosql.EOF = False
                        On Error GoTo ErrHandlerAddingDefaultValues
                        rdosql(fieldName).Value = txtDefaultValue.Text
                        rdosql.Update()
                        rdosql.MoveNext()
                    End While

                    If Not rdosql Is Nothing Then
                        rdosql.Close()
                        rdosql = Nothing
                    End If
                End If


        End Select
        ' Starts empty; GetBreakDown grows it one piece at a time.
        Dim fields As String() = {}

        ' In combine mode every row gets its own value, built from the template and that row's
        ' other fields.
        If chkCombineFields.CheckState = Checked Then
            Call GetBreakDown(fields, txtDefaultValue.Text)

            Sql = "select * from addlist"
            rdosql = ImpFile.DbTemp.OpenRecordSet(Sql)
            ' MoveFirst is skipped on an empty table, where BOF and EOF are both true and the loop
            ' does not run.
            If Not (rdosql.BOF And rdosql.EOF) Then rdosql.MoveFirst()
            While rdosql.EOF = False
                defaultValue = GetValueFromRS(fields, rdosql)
                ' The result is cut to the column's DefinedSize. Example: with size 40, a combined
                ' value of 55 characters keeps its first 40.
                If defaultValue.Length > rdosql(fieldName).DefinedSize Then
                    defaultValue = defaultValue.Substring(0, rdosql(fieldName).DefinedSize)
                End If
                On Error GoTo ErrHandlerAddingDefaultValues
                rdosql(fieldName).Value = defaultValue
                rdosql.Update()
                rdosql.MoveNext()
            End While

            If Not rdosql Is Nothing Then
                rdosql.Close()
                rdosql = Nothing
            End If
        End If

        ' On success the form is closed. Execution then falls to exitSub, which reopens Rstemp.
        MsgBox(Lt("Field Added"), MsgBoxStyle.OkOnly, "iAddress™")
        cmdAdd.Enabled = True
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Close()
        GoTo exitSub
' Catches failures in column creation and in statements not covered by the value handlers. It
' re-enables Add so the user can retry.
ErrHandler:
        GenericError(Err(), "IADD:2149")
        cmdAdd.Enabled = True
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Resume exitSub
' Cancels any pending row edit before closing the recordset, so the row that failed is not left in
' edit mode.
ErrHandlerAddingDefaultValues:
        MsgBox(Lt("There was an error updating field ") & txtFieldName.Text & Lt("to value ") & txtDefaultValue.Text & vbNewLine & Lt("Error: ") & Err.Number & vbNewLine & Err.Description, MsgBoxStyle.Exclamation, "iAddress™")
        If Not rdosql Is Nothing Then
            If rdosql.EditMode <> EditModeEnum.adEditNone Then rdosql.CancelUpdate()
            rdosql.Close()
            rdosql = Nothing
        End If
        cmdAdd.Enabled = True
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Resume exitSub
ErrHandlerAddingDefaultValuesTEXT:
        MsgBox(Lt("There was an error adding field ") & txtFieldName.Text & vbNewLine &
               Lt("Of type ") & cmbFieldTypes.Text & vbNewLine &
               Lt("Field not added") & vbNewLine & Lt("Error: ") & Err.Number & vbNewLine & Err.Description, MsgBoxStyle.Exclamation, "iAddress™")
        cmdAdd.Enabled = True
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Resume exitSub
' Reached on success and after every handler. It reopens Rstemp on addlist even when the column
' was not created.
exitSub:
        ImpFile.Rstemp = ImpFile.DbTemp.OpenRecordSet("addlist")
        Exit Sub
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' AddField returns a field name, or "--Cancel--" when cancelled. The name is wrapped as
    ''' &lt;&lt;name&gt;&gt; and inserted at the caret. Mid is 1-based, so Mid(text, 1,
    ''' SelectionStart) is the text before the caret and Mid(text, SelectionStart + 1) is the rest.
    ''' Example: text "AB", caret 1, field X gives "A&lt;&lt;X&gt;&gt;B".
    ''' </summary>
    Private Sub CmdSelectFields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectFields.Click
        Dim Dflt As String
        Dflt = AddField(Me, Nothing)
        If Dflt = "--Cancel--" Then
            Exit Sub
        End If

        'Add delimiters
        Dflt = "<<" & Dflt & ">>"

        'Figure out where in text box to insert the string
        If txtDefaultValue.SelectionStart = 0 Then
            'Beginning of line
            txtDefaultValue.Text = Dflt & txtDefaultValue.Text
        Else
            txtDefaultValue.Text = Mid(txtDefaultValue.Text, 1, txtDefaultValue.SelectionStart) & Dflt & Mid(txtDefaultValue.Text, txtDefaultValue.SelectionStart + 1)
        End If
    End Sub

    ''' <summary>
    ''' Fills the list, which selects TEXT, and then shows the TEXT frame.
    ''' </summary>
    Private Sub FormAddNewField_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call loadFieldTypes()
        ShowCorrectFrame()
    End Sub

    ''' <summary>
    ''' Appends without clearing, so callers must clear the list first. ChkCombineFields does this,
    ''' and at Load the list starts empty. The first item added, TEXT, becomes the selection.
    ''' </summary>
    Private Sub loadFieldTypes()
        cmbFieldTypes.Items.Add(TEXTSTR)
        cmbFieldTypes.Items.Add(DATESTR)
        cmbFieldTypes.Items.Add(INTSTRING)
        cmbFieldTypes.Items.Add(LONGSTR)
        cmbFieldTypes.Items.Add(DBLSTR)
        cmbFieldTypes.Items.Add(SNGSTR)
        cmbFieldTypes.Items.Add(BOOLSTR)
        cmbFieldTypes.Items.Add(BYTESTR)
        cmbFieldTypes.Items.Add(CURRSTR)
        cmbFieldTypes.Items.Add(MEMO)
        cmbFieldTypes.Text = cmbFieldTypes.Items(0)

        DTPickerDefaultValue.Value = ImpFile.mailingDate
    End Sub

    ''' <summary>
    ''' Hides the size warning, then shows the frame for the current type. For TEXT the size box is
    ''' reset to 255 each time, so a size typed earlier is lost when the type or combine mode
    ''' changes. MEMO and unknown types use the text frame without the size box.
    ''' </summary>
    Private Sub ShowCorrectFrame()
        lblWarning.Text = ""
        lblWarning.Visible = False
        Select Case Trim(cmbFieldTypes.Text)
            Case TEXTSTR
                Call ShowOneFrameHideAllOthers(Me.Controls, framFieldTypeText.Name)
                txtDefaultSize.Visible = True
                txtDefaultSize.Text = 255
                lblSize.Visible = True
                ' Combined text is truncated to the size in CmdAdd_Click, so the user is warned
                ' here.
                If chkCombineFields.CheckState = Checked Then 'check to see if any field is longer than the size given and if so warn them
                    lblWarning.Text = Lt("If the combined field exceeds the size it will be truncated.")
                    lblWarning.Visible = True
                End If
            Case INTSTRING, LONGSTR, CURRSTR, SNGSTR, BYTESTR, DBLSTR
                Call ShowOneFrameHideAllOthers(Me.Controls, FramDefaultValueNumeric.Name)
            Case DATESTR
                Call ShowOneFrameHideAllOthers(Me.Controls, FrameDefaultValueDate.Name)
            Case BOOLSTR
                Call ShowOneFrameHideAllOthers(Me.Controls, FrameDefaultValueBoolean.Name)
            Case MEMO
                Call ShowOneFrameHideAllOthers(Me.Controls, framFieldTypeText.Name)
                txtDefaultSize.Visible = False
                lblSize.Visible = False
            Case Else
                Call ShowOneFrameHideAllOthers(Me.Controls, framFieldTypeText.Name)
                txtDefaultSize.Visible = False
                lblSize.Visible = False
        End Select
    End Sub
    ''' <summary>
    ''' Shows the group box whose Name matches and moves it to the fixed position, and hides every
    ''' other group box it reaches. GetType Is compares exact types, so only a collection of exactly
    ''' Form.ControlCollection is walked and only controls of exactly GroupBox are shown or hidden.
    ''' </summary>
    Private Sub ShowOneFrameHideAllOthers(ByRef controls As Object, ByRef frmName As String)
        Dim aControl As System.Windows.Forms.Control
        If controls.GetType() Is GetType(System.Windows.Forms.Form.ControlCollection) Then
            For Each aControl In CType(controls, System.Windows.Forms.Form.ControlCollection)
                If aControl.GetType() Is GetType(System.Windows.Forms.GroupBox) Then
                    Dim thisFrame As GroupBox = aControl
                    If thisFrame.Name = frmName Then
                        thisFrame.Visible = True
                        thisFrame.Left = visibleFrameLeft
                        thisFrame.Top = visibleFrameTop
                    Else
                        thisFrame.Visible = False
                    End If
                End If
                Call ShowOneFrameHideAllOthers(aControl.Controls, frmName)
            Next aControl
        End If
    End Sub
    ''' <summary>
    ''' Blocks the period so the size stays a whole number. TrapInvalidKey filters the other keys,
    ''' and a resulting 0 sets Handled so the key is dropped.
    ''' </summary>
    Private Sub txtDefaultSize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDefaultSize.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 46 Then 'period
            KeyAscii = 0
        End If
        KeyAscii = TrapInvalidKey(KeyAscii)
        txtDefaultSize.ForeColor = System.Drawing.Color.Black
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Filters keys by type. BYTE blocks dash and period. INTEGER and LONG block the period but let
    ''' the dash through without calling TrapInvalidKey. Every other type goes through
    ''' TrapInvalidKey only.
    ''' </summary>
    Private Sub txtNumericValue_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNumericValue.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Select Case cmbFieldTypes.Text
            Case BYTESTR
                If KeyAscii = 45 Or KeyAscii = 46 Then 'Dash or period
                    KeyAscii = 0
                Else
                    KeyAscii = TrapInvalidKey(KeyAscii)
                End If
            Case INTSTRING, LONGSTR
                If KeyAscii = 46 Then 'period
                    KeyAscii = 0
                ElseIf KeyAscii <> 45 Then 'Dash
                    KeyAscii = TrapInvalidKey(KeyAscii)
                End If
            Case Else
                KeyAscii = TrapInvalidKey(KeyAscii)
        End Select
        txtNumericValue.ForeColor = System.Drawing.Color.Black
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: type, empty name, duplicate column, then a per-type value check.
    ''' The first failure shows a message, focuses and reddens the control, and returns False. It
    ''' also rewrites the text boxes with trimmed, rounded values, which CmdAdd_Click then uses
    ''' directly.
    ''' </summary>
    Private Function validateInput() As Boolean
        Dim fName As String
        validateInput = False
        txtFieldName.Text = Trim(txtFieldName.Text)
        fName = Trim(txtFieldName.Text)

        If Not StringInObjectComboBox(cmbFieldTypes, cmbFieldTypes.Text) Then
            msgboxFocusAndTextColor(cmbFieldTypes, cmbFieldTypes.Text & Lt(" is not a valid datatype."), Lt("Data Type"))
        ElseIf fName = "" Then
            msgboxFocusAndTextColor(txtFieldName, Lt("New Field Must Have a name"), Lt("Field name"))
        ElseIf ImpFile.DbTemp.DoesFieldExist("addlist", fName) Then
            msgboxFocusAndTextColor(txtFieldName, Lt("There is already a column in this database with the name ") & fName, Lt("Field name"))
        Else
            Select Case Trim(cmbFieldTypes.Text)
                Case TEXTSTR
                    On Error GoTo ErrHandlerInvalidFormatTEXT
                    txtDefaultSize.Text = Trim(txtDefaultSize.Text)
                    If txtDefaultSize.Text <> "" Then
                        If IsNumeric(txtDefaultSize.Text) Then
                            ' The size is checked after CDbl. Example: "0" and "256" are rejected,
                            ' while "1" through "255" pass.
                            If CDbl(txtDefaultSize.Text) > 255 Or CDbl(txtDefaultSize.Text) < 1 Then
                                msgboxFocusAndTextColor(txtDefaultSize, Lt("The field length must be between 1 and 255"))
                                Exit Function
                            End If
                        Else
                            msgboxFocusAndTextColor(txtDefaultSize, Lt("The Default text size must be numeric"))
                            Exit Function
                        End If
                    End If
                Case BYTESTR
                    txtNumericValue.Text = Trim(txtNumericValue.Text)
                    If txtNumericValue.Text <> "" Then
                        If IsNumeric(txtNumericValue.Text) Then
                            ' Math.Round on a Double rounds a half to the even neighbour before
                            ' the range check. Example: "2.5" becomes 2, "255.4" becomes 255 and
                            ' passes, and "255.6" becomes 256 and is rejected.
                            txtNumericValue.Text = Math.Round(CDbl(txtNumericValue.Text), 0)
                            If CDbl(txtNumericValue.Text) > 255 Or CDbl(txtNumericValue.Text) < 0 Then
                                msgboxFocusAndTextColor(txtNumericValue, Lt("The default value for Bytes must be between between 0 and 255"))
                                Exit Function
                            End If
                        Else
                            msgboxFocusAndTextColor(txtNumericValue, Lt("The Default value for Bytes must be numeric"))
                            Exit Function
                        End If
                    End If
                Case INTSTRING
                    On Error GoTo ErrHandlerInvalidFormatINTEGER
                    txtNumericValue.Text = Trim(txtNumericValue.Text)
                    If txtNumericValue.Text <> "" Then
                        If IsNumeric(txtNumericValue.Text) Then
                            txtNumericValue.Text = Math.Round(CDbl(txtNumericValue.Text), 0)
                            ' The value is rounded first, so "32767.4" passes as 32767.
                            If CDbl(txtNumericValue.Text) > 32767 Or CDbl(txtNumericValue.Text) < -32768 Then
                                msgboxFocusAndTextColor(txtNumericValue, Lt("The default value for integers must be between between -32768 and 32767"))
                                Exit Function
                            End If
                        Else
                            msgboxFocusAndTextColor(txtNumericValue, Lt("The Default value for Integers must be numeric"))
                            Exit Function
                        End If
                    End If
                Case LONGSTR
                    On Error GoTo ErrHandlerInvalidFormatLONG
                    txtNumericValue.Text = Trim(txtNumericValue.Text)
                    If txtNumericValue.Text <> "" Then
                        If IsNumeric(txtNumericValue.Text) Then
                            ' CInt raises an error outside the Int32 range, which jumps to
                            ' ErrHandlerInvalidFormatLONG. CInt already rounds, so the Math.Round
                            ' call leaves the value unchanged.
                            txtNumericValue.Text = Math.Round(CInt(txtNumericValue.Text), 0)
                        Else
                            msgboxFocusAndTextColor(txtNumericValue, Lt("The Default value for Longs must be numeric"))
                            Exit Function
                        End If
                    End If
                Case DBLSTR
                    On Error GoTo ErrHandlerInvalidFormatDBLSTR
                    txtNumericValue.Text = Trim(txtNumericValue.Text)
                    If txtNumericValue.Text <> "" Then
                        If IsNumeric(txtNumericValue.Text) Then
                            ' The text is round-tripped through CDbl to normalise its form.
                            ' Example: "1.50" becomes "1.5" under a culture that uses "." as the
                            ' decimal point.
                            txtNumericValue.Text = CDbl(txtNumericValue.Text)
                        Else
                            msgboxFocusAndTextColor(txtNumericValue, Lt("The Default value for Doubles must be numeric"))
                            Exit Function
                        End If
                    End If
                Case SNGSTR
                    On Error GoTo ErrHandlerInvalidFormatSingle
                    txtNumericValue.Text = Trim(txtNumericValue.Text)
                    If txtNumericValue.Text <> "" Then
                        If IsNumeric(txtNumericValue.Text) Then
                            txtNumericValue.Text = CSng(txtNumericValue.Text)
                        Else
                            msgboxFocusAndTextColor(txtNumericValue, Lt("The Default value for Singles must be numeric"))
                            Exit Function
                        End If
                    End If
                Case CURRSTR
                    On Error GoTo ErrHandlerInvalidFormatCURRENCY
                    txtNumericValue.Text = Trim(txtNumericValue.Text)
                    If txtNumericValue.Text <> "" Then
                        If IsNumeric(txtNumericValue.Text) Then
                            ' The value is rounded to two places as a Decimal, with halves going
                            ' to the even digit. Example: 1.005 becomes 1.00 and 1.015 becomes
                            ' 1.02.
                            txtNumericValue.Text = Math.Round(CDec(txtNumericValue.Text), 2)
                        Else
                            msgboxFocusAndTextColor(txtNumericValue, Lt("The Default value for Currency must be numeric"))
                            Exit Function
                        End If
                    End If
            End Select
            ' Reached only when every check in the chosen case has passed.
            Return True
        End If
exitFunction:
        Exit Function
' Each handler below catches a conversion error raised in its own type's case. It shows a message
' and exits, so the function returns its initial False.
ErrHandlerInvalidFormatTEXT:
        msgboxFocusAndTextColor(txtDefaultSize, Lt("The Default text input is invalid"))
        Exit Function
ErrHandlerInvalidFormatINTEGER:
        msgboxFocusAndTextColor(txtNumericValue, Lt("The Default integer input is invalid"))
        Exit Function
ErrHandlerInvalidFormatLONG:
        msgboxFocusAndTextColor(txtNumericValue, Lt("The Default long input is invalid"))
        Exit Function
ErrHandlerInvalidFormatDBLSTR:
        msgboxFocusAndTextColor(txtNumericValue, Lt("The Default Double input is invalid"))
        Exit Function
ErrHandlerInvalidFormatSingle:
        msgboxFocusAndTextColor(txtNumericValue, Lt("The Default Single input is invalid"))
        Exit Function
ErrHandlerInvalidFormatCURRENCY:
        msgboxFocusAndTextColor(txtNumericValue, Lt("The Default byte input is invalid"))
        Exit Function
    End Function

    ''' <summary>
    ''' The red colour set here is cleared by the key handlers, and by
    ''' CmbFieldTypes_SelectedIndexChanged when a valid type is chosen.
    ''' </summary>
    Private Sub msgboxFocusAndTextColor(ByRef obj As System.Windows.Forms.Control, ByVal message As String, Optional ByVal header As String = "")
        MsgBox(message, MsgBoxStyle.Exclamation, header)
        obj.Select() 'Tell them what field they need and change border type
        obj.ForeColor = System.Drawing.Color.Red
    End Sub

    ''' <summary>
    ''' Splits the template into pieces through ByRef fields and always returns True. A closed tag
    ''' becomes "&lt;&lt;|&lt;&lt;name", and other text is kept as a literal. Example: "Dear
    ''' &lt;&lt;First&gt;&gt; &lt;&lt;Last&gt;&gt;" gives "Dear ", "&lt;&lt;|&lt;&lt;First", " ",
    ''' "&lt;&lt;|&lt;&lt;Last". A "&lt;&lt;" with another "&lt;&lt;" before its "&gt;&gt;" stays
    ''' literal: "&lt;&lt;A &lt;&lt;B&gt;&gt;" gives "&lt;&lt;A " and "&lt;&lt;|&lt;&lt;B". An empty
    ''' value leaves fields unchanged.
    ''' </summary>
    Private Function GetBreakDown(ByRef fields As String(), ByRef value As String) As Boolean
        Dim count As Short = -1
        Dim holdvalue As String = value
        While holdvalue.Length > 0
            count = count + 1
            ' Grows the array by one slot for each piece, keeping the earlier pieces.
            ReDim Preserve fields(0 To count)
            If holdvalue.StartsWith("<<") Then
                Dim location As Short = InStr(holdvalue, ">>")
                Dim tagLocation As Short = InStr(3, holdvalue, "<<")
                'Should extract a field name "<<fieldname>>"
                If location <> 0 And (tagLocation > location Or tagLocation = 0) Then
                    fields(count) = "<<|<<" & Mid(holdvalue, 3, location - 3)
                    holdvalue = Mid(holdvalue, location + 2)
                    GoTo nextLoop
                End If
            End If
            'Should extract text up to a "<<"
            Dim location2 As Short = InStr(holdvalue, "<<")
            ' A leading "<<" that did not form a tag is kept in this literal, and the search for
            ' the next "<<" starts past it so the loop still moves forward.
            If location2 = 1 Then
                location2 = InStr(3, holdvalue, "<<")
            End If
            If location2 = 0 Then
                fields(count) = holdvalue
                holdvalue = ""
            Else
                fields(count) = Mid(holdvalue, 1, location2 - 1)
                holdvalue = Mid(holdvalue, location2)
            End If
nextLoop:
        End While
        Return True
    End Function

    ''' <summary>
    ''' Joins the pieces in order. Literals are copied as they are, and each "&lt;&lt;|&lt;&lt;"
    ''' piece is replaced by the row's value for that field. Mid from 6 skips the five-character
    ''' marker. A tag naming a field not in the recordset adds nothing. Example: "Dear ",
    ''' "&lt;&lt;|&lt;&lt;First" gives "Dear " followed by that row's First value.
    ''' </summary>
    Private Function GetValueFromRS(ByRef fields As String(), ByRef rs As ADODB.Recordset) As String
        GetValueFromRS = ""
        Dim i As Short
        For i = 0 To UBound(fields)
            If InStr(fields(i), "<<|<<", vbTextCompare) = 1 Then
                Dim fieldname As String = Mid(fields(i), 6)
                If FieldExistsGeneric(fieldname, rs) Then
                    GetValueFromRS = GetValueFromRS & FVADODB(rs(Mid(fields(i), 6)))
                End If
            Else
                GetValueFromRS = GetValueFromRS & fields(i)
            End If
        Next i
        Return GetValueFromRS
    End Function

    Private Sub FormAddNewField_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UpdateCaptions(Me)
    End Sub
End Class
