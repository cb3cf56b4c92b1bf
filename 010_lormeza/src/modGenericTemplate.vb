' Saves and restores the values of a form's controls as named templates in the GenericTemplate
' table of the database opened by DBADO.OpenDatabaseEnvset. Each control is stored as one row
' keyed by template name, form name and control name. SaveGenericTemplate asks for a name, deletes
' any rows under that name and lets RecurseSaveControls insert a fresh row per control.
' loadGenericTemplate reads the rows into a dictionary, and RecurseLoadControls writes the values
' back by control name. Both recursions walk into tab controls, panels and group boxes, and they
' skip the same controls. A type column marks templates as normal or internal; SetTemplateName
' uses it to refuse internal names.
Imports System.Data.OleDb
Imports ADODB

Module modGenericTemplate
    ''' <summary>
    ''' Table name and also a skip marker: both recursions ignore any control whose name contains
    ''' this text.
    ''' </summary>
    Private Const GENERIC_TEMPLATE As String = "GenericTemplate"
	''' <summary>
	''' Values for the type column. RecurseSaveControls always writes the normal value, and
	''' IsTemplateInternal looks only for the internal one.
	''' </summary>
	Public Const TEMPLATE_TYPE_NORMAL As Short = 0
    Public Const TEMPLATE_TYPE_INTERNAL As Short = 1

    ''' <summary>
    ''' Rebuilds the combo list as "New Template" followed by each saved template for the form,
    ''' sorted by name. It keeps the current text if that name is still saved and otherwise resets
    ''' to "New Template". There is no Catch, so database errors reach the caller after the Finally
    ''' cleanup.
    ''' </summary>
    Public Sub LoadGenericTemplateList(ByRef theComboBox As ComboBox, formName As String)
        Dim theDatabase As DBADO
        Dim theRecordSet As ADODB.Recordset
        Dim selectedTemplate As String
        Dim selectedTemplateStillExists As Boolean

        theDatabase = Nothing
        theRecordSet = Nothing

        Try
            theDatabase = DBADO.OpenDatabaseEnvset
            ' This is the only shown call that creates the table when it is missing, so the other
            ' queries rely on the list having been loaded first.
            CreateGenericTemplate(theDatabase)

            ' Grouping collapses the one-row-per-control layout into one row per template name.
            theRecordSet = theDatabase.OpenRecordSet("Select Templatename from " & GENERIC_TEMPLATE & " where Formname='" & formName & "' group by Templatename order by Templatename")

            selectedTemplateStillExists = False
            ' The text is read before the items are cleared, so the earlier choice can be put back
            ' afterwards.
            selectedTemplate = theComboBox.Text
            theComboBox.Items.Clear()
            theComboBox.Items.Add("New Template")
            While Not theRecordSet.EOF
                ' This is an exact, case-sensitive match. For example, "report" does not keep a
                ' saved "Report" selected.
                If theRecordSet.Fields("Templatename").Value.ToString = selectedTemplate Then selectedTemplateStillExists = True
                theComboBox.Items.Add(FV(theRecordSet.Fields("Templatename")))
                theRecordSet.MoveNext()
            End While
            If selectedTemplateStillExists Then
                theComboBox.Text = selectedTemplate
            Else
                theComboBox.Text = "New Template"
            End If

        Finally
            If theRecordSet IsNot Nothing Then
                theRecordSet.Close()
                theRecordSet = Nothing
            End If

            If theDatabase IsNot Nothing Then
                theDatabase.Close()
                theDatabase = Nothing
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Returns False at once for "New Template", and also when the user answers No or any step
    ''' throws. It returns True only after the rows are deleted and the list is reloaded.
    ''' </summary>
    Public Function DeleteGenericTemplate(ByRef theComboBox As ComboBox, ByRef theForm As Form) As Boolean
        Dim msg As String
        Dim theDatabase As DBADO
        Dim theRecordSet As ADODB.Recordset
        Dim response As System.Windows.Forms.DialogResult

        If theComboBox.Text = "New Template" Then Exit Function

        theDatabase = Nothing
        theRecordSet = Nothing
        Try
            theDatabase = DBADO.OpenDatabaseEnvset
            If (theDatabase.DoesFieldExist(GENERIC_TEMPLATE, "type")) Then
                theRecordSet = theDatabase.OpenRecordSet("SELECT type FROM " & GENERIC_TEMPLATE & " WHERE Templatename = '" & Replace(theComboBox.Text, "'", "''") & "' AND Formname = '" & theForm.Name & "'")
            End If

            msg = "Are you sure you want to delete this template?"
            response = MessageBox.Show(Lt(msg), theForm.Text, MessageBoxButtons.YesNo)
            If response = System.Windows.Forms.DialogResult.No Then
                DeleteGenericTemplate = False
                ' Exit Function inside the Try still runs the Finally block, so the connection is
                ' closed.
                Exit Function
            End If
            ' Removes every control row of the template for this form; single quotes in the name
            ' are doubled for the SQL literal.
            theDatabase.Execute("Delete * from " & GENERIC_TEMPLATE & " where Templatename = '" & Replace(theComboBox.Text, "'", "''") & "' and Formname = '" & theForm.Name & "'")
            ' The deleted name is no longer found, so the reload resets the combo box to "New
            ' Template".
            LoadGenericTemplateList(theComboBox, theForm.Name)
            DeleteGenericTemplate = True

        Catch
            DeleteGenericTemplate = False
        Finally
            If theRecordSet IsNot Nothing Then theRecordSet.Close()
            If theDatabase IsNot Nothing Then theDatabase.Close()
        End Try


    End Function

    ''' <summary>
    ''' Does nothing for "New Template". Otherwise it builds a map of control name to stored value
    ''' and then applies it to the form. Read errors are swallowed, so the controls get whatever
    ''' rows were read before the failure.
    ''' </summary>
    Public Sub loadGenericTemplate(ByRef theComboBox As ComboBox, ByRef theForm As Form)
        Dim theDatabase As DBADO
        Dim theRecordSet As ADODB.Recordset
        Dim valueNameHash As Dictionary(Of String, String)
        Dim theTemplateName As String

        theDatabase = Nothing
        theRecordSet = Nothing
        valueNameHash = New Dictionary(Of String, String)()
        theTemplateName = theComboBox.Text
        If ("New Template" = theTemplateName) Then
            Exit Sub
        End If

        Try
            theDatabase = DBADO.OpenDatabaseEnvset
            theRecordSet = theDatabase.OpenRecordSet("SELECT Fieldname, theValue FROM " & GENERIC_TEMPLATE & " WHERE Templatename = '" & Replace(theTemplateName, "'", "''") & "' AND Formname = '" & theForm.Name & "'")
            While Not theRecordSet.EOF
                ' Dictionary.Add throws on a repeated field name. The Catch then ends the reading
                ' early, and the rows already read are still applied.
                valueNameHash.Add(FVS(theRecordSet.Fields("Fieldname")), FVS(theRecordSet.Fields("theValue")))
                theRecordSet.MoveNext()
            End While
        Catch ex As Exception

        Finally
            If Not theRecordSet Is Nothing Then
                theRecordSet.Close()
                theRecordSet = Nothing
            End If

            If Not theDatabase Is Nothing Then
                theDatabase.Close()
                theDatabase = Nothing
            End If
        End Try

        ' This runs even after a failed read. Controls with no entry in the map keep their current
        ' values.
        RecurseLoadControls(theForm.Controls, valueNameHash)
        theComboBox.Text = theTemplateName

    End Sub

    ''' <summary>
    ''' The order of the type checks matters. Excluded controls, and all children of excluded
    ''' containers, are passed over before any type test. A TabPage derives from Panel, so the
    ''' recursion into a TabControl also enters each of its pages. Control types not listed are left
    ''' untouched.
    ''' </summary>
    Private Sub RecurseLoadControls(ByRef controlList As Control.ControlCollection, ByRef hashMap As Dictionary(Of String, String))
        Dim controlObject As Control
        Dim stringValue As String
        stringValue = ""

        For Each controlObject In controlList
            If InStr(1, controlObject.Name, GENERIC_TEMPLATE) > 0 OrElse ((Not IsNothing(controlObject.Tag)) AndAlso InStr(1, controlObject.Tag.ToString, "excludefromtemplate", CompareMethod.Text) > 0) Then
            ElseIf TypeOf controlObject Is TabControl Or TypeOf controlObject Is System.Windows.Forms.Panel Or TypeOf controlObject Is GroupBox Then
                RecurseLoadControls(controlObject.Controls, hashMap)
            ElseIf TypeOf controlObject Is RadioButton Then
                If hashMap.TryGetValue(controlObject.Name, stringValue) Then
                    ' The stored text comes from BooleanToYesNo in RecurseSaveControls.
                    CType(controlObject, RadioButton).Checked = YesToBoolean(stringValue)
                End If
            ElseIf TypeOf controlObject Is CheckBox Then
                If hashMap.TryGetValue(controlObject.Name, stringValue) Then
                    CType(controlObject, CheckBox).Checked = YesToBoolean(stringValue)
                End If
            ElseIf TypeOf controlObject Is TextBox Then
                If hashMap.TryGetValue(controlObject.Name, stringValue) Then
                    controlObject.Text = stringValue
                End If
            ElseIf TypeOf controlObject Is ComboBox Then
                If hashMap.TryGetValue(controlObject.Name, stringValue) Then
                    controlObject.Text = stringValue
                    ' Text is set first, so the value shows even when it is not one of the list
                    ' items.
                    CType(controlObject, ComboBox).SelectedItem = stringValue
                End If
            ElseIf TypeOf controlObject Is ListBox Then
                If hashMap.TryGetValue(controlObject.Name, stringValue) Then
                    CType(controlObject, ListBox).Items.Clear()
                    ' The saved "|"-joined string is split back into items; for example "a|b"
                    ' gives two items, a and b. An empty value leaves the list empty.
                    If stringValue <> "" Then CType(controlObject, ListBox).Items.AddRange(stringValue.Split("|"c))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the form's existing template names, asks for a name until it is unique, non-empty or
    ''' confirmed as an overwrite, then rewrites that template's rows. It returns False only on
    ''' cancel. Database errors reach the caller without a Catch.
    ''' </summary>
    Public Function SaveGenericTemplate(ByRef theComboBox As ComboBox, ByRef theForm As Form) As Boolean
        Dim theDatabase As DBADO
        Dim theRecordSet As ADODB.Recordset

        Dim msg As String

        Dim selectedTemplate As String
        Dim templateList As ArrayList
        Dim inBox As FormInputBox

        theDatabase = Nothing
        theRecordSet = Nothing
        selectedTemplate = theComboBox.Text
        templateList = New ArrayList()
        inBox = New FormInputBox()


        Try
            theDatabase = DBADO.OpenDatabaseEnvset
            theRecordSet = theDatabase.OpenRecordSet("SELECT Templatename FROM " & GENERIC_TEMPLATE & " WHERE Formname='" & theForm.Name & "' GROUP BY Templatename")
            While Not theRecordSet.EOF
                templateList.Add(FV(theRecordSet.Fields("Templatename")))
                theRecordSet.MoveNext()
            End While
        Finally
            If Not theRecordSet Is Nothing Then
                theRecordSet.Close()
                theRecordSet = Nothing
            End If
            If Not theDatabase Is Nothing Then
                theDatabase.Close()
                theDatabase = Nothing
            End If
        End Try
        Do
            ' Cancel stops the save with a message and leaves the database unchanged.
            If (inBox.InputBox(selectedTemplate, Lt("Enter a Name for your template"), Lt("Template Name"), selectedTemplate) = InputBoxButtonsEnum.CANCEL_Renamed) Then
                msg = "Save template cancelled."
                MessageBox.Show(Lt(msg))
                Return False
            End If
            ' The match is exact and case-sensitive against the names just read. Answering Yes
            ' leaves the loop and overwrites the template.
            If templateList.Contains((selectedTemplate)) Then
                If DialogResult.Yes = MessageBox.Show(Lt("Template already exists, overwrite?"), Lt("Overwrite?"), MessageBoxButtons.YesNo) Then
                    Exit Do
                End If
            End If
        Loop While templateList.Contains(selectedTemplate) Or selectedTemplate = ""

        Try
            theDatabase = DBADO.OpenDatabaseEnvset
            ' Old rows are removed before the inserts, so an overwrite replaces the template
            ' rather than adding a second copy of each field. Duplicate field names would stop
            ' loadGenericTemplate's Dictionary.Add early.
            theDatabase.Execute("Delete * from " & GENERIC_TEMPLATE & " where Templatename = '" & Replace(selectedTemplate, "'", "''") & "' and Formname = '" & theForm.Name & "'")
            RecurseSaveControls(theForm.Controls, theDatabase, selectedTemplate, theForm.Name)
        Finally
            If Not theDatabase Is Nothing Then
                theDatabase.Close()
                theDatabase = Nothing
            End If
        End Try

        ' The text is set before the reload so that LoadGenericTemplateList finds the new name and
        ' keeps it selected.
        theComboBox.Text = selectedTemplate
        LoadGenericTemplateList(theComboBox, theForm.Name)
        SaveGenericTemplate = True
    End Function


    ''' <summary>
    ''' Inserts one row per saveable control, using the same skip and container rules as
    ''' RecurseLoadControls so that saved rows match what loading will apply. Controls of other
    ''' types are not saved.
    ''' </summary>
    Private Sub RecurseSaveControls(ByRef controlList As Control.ControlCollection, ByRef templateDB As DBADO, ByRef templateName As String, ByRef formName As String)
        Dim sqlStatment As String
        Dim saveControl As Boolean
        Dim controlValue As String
        For Each controlObject As Control In controlList
            saveControl = True
            controlValue = ""
            If InStr(controlObject.Name, GENERIC_TEMPLATE) > 0 Or (Not IsNothing(controlObject.Tag) AndAlso InStr(1, controlObject.Tag.ToString, "excludefromtemplate", CompareMethod.Text) > 0) Then
                saveControl = False
            ElseIf TypeOf controlObject Is TabControl Or TypeOf controlObject Is System.Windows.Forms.Panel Or TypeOf controlObject Is GroupBox Then
                RecurseSaveControls(controlObject.Controls, templateDB, templateName, formName)
                saveControl = False
            ElseIf TypeOf controlObject Is RadioButton Then
                Dim rButton As RadioButton
                rButton = CType(controlObject, RadioButton)
                Dim boolVal As Boolean = rButton.Checked
                ' Check states are stored as the yes/no text from BooleanToYesNo, which
                ' YesToBoolean turns back on load.
                controlValue = BooleanToYesNo(boolVal)
                rButton.Checked = boolVal
            ElseIf TypeOf controlObject Is CheckBox Then
                Dim rButton As CheckBox = CType(controlObject, CheckBox)
                Dim boolVal As Boolean = rButton.Checked
                controlValue = BooleanToYesNo(boolVal)
                rButton.Checked = boolVal
            ElseIf TypeOf controlObject Is TextBox Or TypeOf controlObject Is ComboBox Then
                ' Quotes are doubled here because the value is placed straight into the SQL
                ' literal below.
                controlValue = Replace(controlObject.Text, "'", "''")
            ElseIf TypeOf controlObject Is ListBox Then
                Dim opts As List(Of String) = New List(Of String)()
                For Each item In (CType(controlObject, ListBox).Items)
                    opts.Add(item.ToString)
                Next
                ' Items are joined with "|". For example, items a and b's become a|b''s in the
                ' SQL, and a|b's is stored.
                controlValue = Replace(String.Join("|", opts.ToArray()), "'", "''")
            Else
                saveControl = False
            End If
            If saveControl Then
                ' The check runs for each control, so tables that have a type column get the
                ' normal marker and tables without one still accept the row.
                If (templateDB.DoesFieldExist(GENERIC_TEMPLATE, "type")) Then
                    sqlStatment = "insert into " & GENERIC_TEMPLATE & " (TemplateName, Formname, Fieldname, theValue, type) values ('" & Replace(templateName, "'", "''") & "','" & formName & "','" & controlObject.Name & "','" & controlValue & "', " & TEMPLATE_TYPE_NORMAL & ")"
                    templateDB.Execute(sqlStatment)
                Else
                    sqlStatment = "insert into " & GENERIC_TEMPLATE & " (TemplateName, Formname, Fieldname, theValue) values ('" & Replace(templateName, "'", "''") & "','" & formName & "','" & controlObject.Name & "','" & controlValue & "')"
                    templateDB.Execute(sqlStatment)

                End If
            End If
        Next

    End Sub


    Public Sub CreateGenericTemplate(ByRef templateDB As DBADO)
        If (templateDB.DoesTableExist(GENERIC_TEMPLATE) = False) Then
            ' A table created here always has the type column, so new templates are marked normal.
            templateDB.Execute("CREATE TABLE " & GENERIC_TEMPLATE & " (Templatename text (75), Formname text (75), Fieldname text (75), theValue MEMO, type INTEGER ) ")
        End If
    End Sub

    Public Function IsControlArray(ByRef C As Control) As Boolean
        On Error Resume Next
    End Function

    ''' <summary>
    ''' Uses OleDb parameters, which are matched by position, not by name. That is why the form name
    ''' is added before the template name, in the order of the placeholders. The message appears
    ''' whenever no row was deleted, including when the template does not exist.
    ''' </summary>
    Public Sub DeleteTemplate(templateName As String, formName As String)
        Using theenv As New DBOLE(GetEnvsetFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
            Using theCommand As New OleDbCommand("DELETE FROM " & GENERIC_TEMPLATE & " WHERE Formname=@formname and Templatename=@templatename", theenv.connection)
                theCommand.Parameters.Add("@formname", OleDbType.VarWChar).Value = formName
                theCommand.Parameters.Add("@templatename", OleDbType.VarWChar).Value = templateName
                If (theCommand.ExecuteNonQuery() = 0) Then
                    MsgBox(Lt("Template could not be deleted"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Lt("Permissions Error"))
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Prompts until the name is not "New Template", not an internal template for the form and not
    ''' blank. On cancel it returns False and leaves templateName unchanged. On success it writes
    ''' back the trimmed name.
    ''' </summary>
    Public Function SetTemplateName(ByRef templateName As String, formName As String) As Boolean
        Dim theName As String
        Dim inBox As FormInputBox
        inBox = New FormInputBox()

        theName = templateName
        ' Or evaluates all three tests, so IsTemplateInternal queries the database on every pass,
        ' even for "New Template". That query checks the untrimmed name.
        While "New Template" = theName Or IsTemplateInternal(theName, formName) Or Trim(theName) = ""
            If InputBoxButtonsEnum.CANCEL_Renamed = inBox.InputBox(theName, Lt("Enter a Name for your template"), Lt("Template Name"), theName) Then
                Return False
            End If
        End While
        templateName = Trim(theName)
        Return True
    End Function

    ''' <summary>
    ''' Returns True when any row of the template has the internal type, and False when none does or
    ''' the table lacks a type column. Any error also returns True, so SetTemplateName keeps
    ''' prompting rather than accepting an unchecked name.
    ''' </summary>
    Public Function IsTemplateInternal(templateName As String, formName As String) As Boolean
        Dim theDatabase As DBADO
        Dim theRecordSet As ADODB.Recordset
        theDatabase = Nothing
        theRecordSet = Nothing

        On Error GoTo L1
        theDatabase = DBADO.OpenDatabaseEnvset
        If (theDatabase.DoesFieldExist(GENERIC_TEMPLATE, "type")) Then
            theRecordSet = theDatabase.OpenRecordSet("SELECT type FROM " & GENERIC_TEMPLATE & " WHERE templateName='" & Replace(templateName, "'", "''") & "' AND formName='" & formName & "' AND TYPE = " & TEMPLATE_TYPE_INTERNAL & ";")
            ' A freshly opened recordset that is at EOF or BOF holds no rows.
            If (Not (theRecordSet.EOF Or theRecordSet.BOF)) Then
                IsTemplateInternal = True
            End If
        End If
L0:
        ' Errors during cleanup are ignored, so a failed close cannot re-enter the L1 handler.
        On Error Resume Next
        If theRecordSet IsNot Nothing Then
            theRecordSet.Close()
            theRecordSet = Nothing
        End If
        If theDatabase IsNot Nothing Then
            theDatabase.Close()
            theDatabase = Nothing
        End If
        Exit Function
L1:
        IsTemplateInternal = True
        Resume L0
    End Function
End Module
