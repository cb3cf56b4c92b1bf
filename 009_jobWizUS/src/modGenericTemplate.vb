' Stores and restores the values of a form's controls as named templates in the GenericTemplate
' table of the envset database, one row per control, keyed by template name, form name and control
' name. SaveGenericTemplate asks for a name, deletes that template's rows and walks the control
' tree, inserting a row for each supported control. loadGenericTemplate reads the rows into a
' dictionary and walks the same tree writing the values back. Both walks descend into tab
' controls, panels and group boxes. Both skip controls whose name contains GenericTemplate or
' whose Tag contains excludefromtemplate. The optional type column marks internal templates, which
' deletion refuses and naming avoids.
Imports System.Data.OleDb
Imports System.Reflection

Module modGenericTemplate
    ''' <summary>
    ''' Serves both as the table name and as the name fragment that marks the template-handling
    ''' controls, which are never saved or loaded.
    ''' </summary>
    Const GENERIC_TEMPLATE = "GenericTemplate"
    ''' <summary>
    ''' These are values of the type column. RecurseSaveControls writes TEMPLATE_TYPE_NORMAL
    ''' whenever the column exists.
    ''' </summary>
    Public Const TEMPLATE_TYPE_NORMAL As Short = 0
    Public Const TEMPLATE_TYPE_INTERNAL As Short = 1

    ''' <summary>
    ''' Refills the combo with New Template followed by the distinct template names saved for
    ''' formName, in alphabetical order. The previous text stays selected only if that name is still
    ''' listed. The table is created first so the query works on a settings database that lacks it.
    ''' </summary>
    Public Sub LoadGenericTemplateList(ByRef theComboBox As ComboBox, ByVal formName As String)
        Dim envSetDB As DBADO = Nothing
        Dim RS As ADODB.Recordset = Nothing

        Try

            Dim isTemplateInList As Boolean = False
            Dim currentTemplateSelection As String

            envSetDB = DBADO.OpenDatabaseEnvset()
            CreateGenericTemplate(envSetDB) ' Create the table if it doesn't exist

            ' GROUP BY collapses the one-row-per-control layout into one row per template name.
            ' Doubling single quotes keeps names that contain an apostrophe inside the SQL string
            ' literal.
            RS = envSetDB.OpenRecordSet("Select Templatename from GenericTemplate where Formname='" & Replace(formName, "'", "''") & "' group by Templatename order by Templatename")

            ' Save current text in template list box
            currentTemplateSelection = theComboBox.Text
            theComboBox.Items.Clear()
            theComboBox.Items.Add("New Template") 'Add the "New Template"

            Do While Not RS.EOF
                If RS.Fields("Templatename").Value.ToString = currentTemplateSelection Then
                    isTemplateInList = True
                End If
                theComboBox.Items.Add(FVADODB(RS.Fields("Templatename")))
                RS.MoveNext()
            Loop

            ' If the current selection was not in the list then leave it as "new template"
            If isTemplateInList Then
                theComboBox.Text = currentTemplateSelection
            Else
                theComboBox.Text = "New Template"
            End If

        Finally
            If RS IsNot Nothing Then
                RS.Close()
                RS = Nothing
            End If
            If envSetDB IsNot Nothing Then
                envSetDB.Close()
                envSetDB = Nothing
            End If
        End Try

    End Sub

    Public Function DeleteGenericTemplate(ByRef theComboBox As ComboBox, ByRef theForm As Form) As Boolean

        Dim envSetDB As DBADO = Nothing
        Dim RS As ADODB.Recordset = Nothing
        ' Returning Nothing from a Boolean function yields False, so the placeholder entry is
        ' never deleted and no message is shown.
        If theComboBox.Text = "New Template" Then Return Nothing
        Try
            Dim dr As DialogResult
            envSetDB = DBADO.OpenDatabaseEnvset()

            ' Older tables without the type column skip this check, which leaves all their
            ' templates deletable.
            If envSetDB.DoesFieldExist(GENERIC_TEMPLATE, "type") Then 'Do not delete internal templates
                RS = envSetDB.OpenRecordSet("SELECT type FROM GenericTemplate WHERE Templatename = '" & Replace(theComboBox.Text, "'", "''") & "' AND Formname = '" & Replace(theForm.Name, "'", "''") & "'")
                ' Only the first matching row is examined. The template counts as internal when
                ' that row's type equals TEMPLATE_TYPE_INTERNAL.
                If Not RS.EOF AndAlso FVIADODB(RS.Fields("type")) = TEMPLATE_TYPE_INTERNAL Then
                    MessageBox.Show(Lt("Internal templates cannot be deleted."), theForm.Text)
                    Return False
                End If
            End If

            ' The confirmation comes after the internal check, so the user is never asked about a
            ' template that would be refused.
            dr = MessageBox.Show(Lt("Are you sure you want to delete this template?"), theForm.Text, MessageBoxButtons.YesNo)
            If dr = Windows.Forms.DialogResult.No Then Return False

            ' Removes every control row of the template for this form, not just one.
            envSetDB.Execute("Delete * from GenericTemplate where Templatename = '" & Replace(theComboBox.Text, "'", "''") & "' and Formname = '" & Replace(theForm.Name, "'", "''") & "'")

            ' Reload the GenericTemplate database.
            ' Set the combo box back to "New Template"
            LoadGenericTemplateList(theComboBox, theForm.Name)

            Return True

        Catch ex As Exception
            ' Any failure, including one during the delete, is reported and returns False.
            MessageBox.Show(ex.Message, theForm.Text)
            Return False
        Finally
            If RS IsNot Nothing Then RS.Close()
            If envSetDB IsNot Nothing Then envSetDB.Close()
        End Try

    End Function

    ''' <summary>
    ''' Applies a saved template to theForm. All rows for the combo's template are read into a
    ''' dictionary keyed by control name and the connection is closed. The control tree is then
    ''' walked to set the values. Controls with no saved row keep their current value.
    ''' </summary>
    Public Sub loadGenericTemplate(ByRef theComboBox As ComboBox, ByRef theForm As Form)

        Dim envSetDB As DBADO = Nothing
        Dim RS As ADODB.Recordset = Nothing

        Dim hashMap As New Dictionary(Of String, String) ' Key = FieldName, Value = theValue

        Dim selectedTemplate As String = theComboBox.Text


        If "New Template" = selectedTemplate Then ' Not enough information to load anything so simply return
            Return
        End If

        Try
            envSetDB = DBADO.OpenDatabaseEnvset()
            RS = envSetDB.OpenRecordSet("SELECT Fieldname, theValue FROM GenericTemplate WHERE Templatename = '" & Replace(selectedTemplate, "'", "''") & "' AND Formname = '" & Replace(theForm.Name, "'", "''") & "'")
            While Not RS.EOF
                ' Add throws on a repeated Fieldname. The exception is reported, and only the
                ' fields read before it are applied.
                hashMap.Add(FVSADODB(RS.Fields("Fieldname")), FVSADODB(RS.Fields("theValue")))
                RS.MoveNext()
            End While

        Catch ex As Exception
            MessageBox.Show(ex.Message, theForm.Text)
        Finally
            If RS IsNot Nothing Then
                RS.Close()
                RS = Nothing
            End If
            If envSetDB IsNot Nothing Then
                envSetDB.Close()
                envSetDB = Nothing
            End If
        End Try

        ' This runs even after a read error, applying whatever rows were read before it. An empty
        ' dictionary changes nothing.
        RecurseLoadControls(theForm.Controls, hashMap)
        theComboBox.Text = selectedTemplate ' Must put in the selectedTemplate back into the box.

    End Sub

    ''' <summary>
    ''' Mirrors RecurseSaveControls, with the same skip rules, container types and value encodings,
    ''' so a saved value returns to the control of the same name. A TabControl's children are
    ''' TabPages, which derive from Panel, so the pages are descended through the container case.
    ''' </summary>
    Private Sub RecurseLoadControls(ByRef controlList As Control.ControlCollection, ByRef hashMap As Dictionary(Of String, String))
        Dim tempString As String = ""
        For Each theControl As Control In controlList
            If InStr(theControl.Name, GENERIC_TEMPLATE) > 0 Then
                Continue For
            End If
            ' CompareMethod.Text makes the Tag test case-insensitive, so ExcludeFromTemplate also
            ' excludes the control.
            If theControl.Tag IsNot Nothing AndAlso InStr(1, theControl.Tag.ToString, "excludefromtemplate", CompareMethod.Text) > 0 Then
                Continue For
            End If
            If TypeOf theControl Is TabControl Or TypeOf theControl Is Panel Or TypeOf theControl Is GroupBox Then
                ' Container, look for additional sub-containers
                RecurseLoadControls(theControl.Controls, hashMap)

            ElseIf TypeOf theControl Is RadioButton Then
                ' Optionbuttons
                If hashMap.TryGetValue(theControl.Name, tempString) Then
                    DirectCast(theControl, RadioButton).Checked = YesToBoolean(tempString)
                End If

            ElseIf TypeOf theControl Is CheckBox Then
                ' CheckBoxes
                If hashMap.TryGetValue(theControl.Name, tempString) Then
                    DirectCast(theControl, CheckBox).Checked = YesToBoolean(tempString)
                End If

            ElseIf TypeOf theControl Is TextBox Then
                ' Textboxes
                If hashMap.TryGetValue(theControl.Name, tempString) Then
                    theControl.Text = tempString
                End If

            ElseIf TypeOf theControl Is ComboBox Then
                ' ComboBoxes
                If hashMap.TryGetValue(theControl.Name, tempString) Then
                    theControl.Text = tempString
                    ' Text is assigned first, then SelectedItem is set to the same string so that
                    ' a matching list entry becomes the selection.
                    DirectCast(theControl, ComboBox).SelectedItem = tempString

                End If

            ElseIf TypeOf theControl Is ListBox Then
                ' ListBoxes
                If hashMap.TryGetValue(theControl.Name, tempString) Then
                    DirectCast(theControl, ListBox).Items.Clear()
                    ' Undoes the pipe join done on save. A stored a|b gives two items, and an
                    ' empty stored value gives one empty item rather than an empty list.
                    DirectCast(theControl, ListBox).Items.AddRange(tempString.Split("|"c))
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Saves the form's current control values under a name the user chooses, replacing any
    ''' template with that name. It returns False only when the name prompt is cancelled. Database
    ''' errors propagate to the caller.
    ''' </summary>
    Public Function SaveGenericTemplate(ByRef theComboBox As ComboBox, ByRef theForm As Form) As Boolean

        Dim envSetDB As DBADO = Nothing
        Dim RS As ADODB.Recordset = Nothing

        Dim templateName As String = theComboBox.Text

        Dim templateList As New ArrayList
        Dim inputBox As New FormInputBox()
        ' Create a list of the currently defined templates.
        Try
            envSetDB = DBADO.OpenDatabaseEnvset()
            RS = envSetDB.OpenRecordSet("SELECT Templatename FROM GenericTemplate WHERE Formname='" & Replace(theForm.Name, "'", "''") & "' GROUP BY Templatename")
            Do While RS.EOF = False
                templateList.Add(FVADODB(RS.Fields("Templatename")))
                RS.MoveNext()
            Loop
        Finally
            If RS IsNot Nothing Then
                RS.Close()
                RS = Nothing
            End If
            If envSetDB IsNot Nothing Then
                envSetDB.Close()
                envSetDB = Nothing
            End If
        End Try

        ' Get a template name
        Do
            ' The input box returning 2 is treated as cancel, and nothing is written.
            If 2 = inputBox.InputBox(templateName, Lt("Enter a Name for your template"), Lt("Template Name"), templateName) Then
                MessageBox.Show(Lt("Save template cancelled."))
                Return False
            ElseIf templateList.Contains(templateName) Then
                If DialogResult.Yes = MessageBox.Show(Lt("Template already exists, overwrite?"), Lt("Overwrite?"), MessageBoxButtons.YesNo) Then
                    Exit Do
                End If
            End If
        Loop While templateList.Contains(templateName) Or templateName = ""

        Try
            envSetDB = DBADO.OpenDatabaseEnvset()
            ' Deleting first makes an overwrite replace the whole template, so rows for controls
            ' no longer on the form do not linger.
            envSetDB.Execute("Delete * from GenericTemplate where Templatename = '" & Replace(templateName, "'", "''") & "' and Formname = '" & Replace(theForm.Name, "'", "''") & "'")
            RecurseSaveControls(theForm.Controls, envSetDB, templateName, theForm.Name)
        Finally
            If envSetDB IsNot Nothing Then
                envSetDB.Close()
                envSetDB = Nothing
            End If
        End Try

        ' Setting the text before the reload lets LoadGenericTemplateList find the name in the
        ' refreshed list and keep it selected.
        theComboBox.Text = templateName ' Reset the combobox back to normal
        LoadGenericTemplateList(theComboBox, theForm.Name)
        Return True

    End Function

    ''' <summary>
    ''' Inserts one row per saved control. Containers are descended into but not saved themselves.
    ''' Control types other than radio buttons, check boxes, text boxes, combo boxes and list boxes
    ''' are ignored. theValue is quote-escaped where it is built, while the name columns are escaped
    ''' in the INSERT.
    ''' </summary>
    Private Sub RecurseSaveControls(ByRef controlList As Control.ControlCollection, ByRef templateDB As DBADO, ByRef templateName As String, ByRef formName As String)

        Dim dbCommand As String

        For Each theControl As Control In controlList
            Dim saveUsingThisName As Boolean = True
            Dim theValue As String = ""
            If InStr(theControl.Name, GENERIC_TEMPLATE) > 0 Then
                ' Do not save controls related to the generic template.
                saveUsingThisName = False
            ElseIf theControl.Tag IsNot Nothing AndAlso InStr(1, theControl.Tag.ToString, "excludefromtemplate", CompareMethod.Text) > 0 Then
                saveUsingThisName = False
            ElseIf TypeOf theControl Is TabControl Or TypeOf theControl Is Panel Or TypeOf theControl Is GroupBox Then
                ' Container, look for additional sub-containers
                RecurseSaveControls(theControl.Controls, templateDB, templateName, formName)
                saveUsingThisName = False
            ElseIf TypeOf theControl Is RadioButton Then
                ' Optionbuttons
                Dim rBtn As RadioButton = CType(theControl, RadioButton)
                theValue = BooleanToYesNo(rBtn.Checked)
            ElseIf TypeOf theControl Is CheckBox Then
                ' Checkboxes
                Dim checkBox As CheckBox = CType(theControl, CheckBox)
                theValue = BooleanToYesNo(checkBox.Checked)
            ElseIf TypeOf theControl Is TextBox OrElse TypeOf theControl Is ComboBox Then
                ' Textboxes and ComboBoxes
                theValue = Replace(theControl.Text, "'", "''")
            ElseIf TypeOf theControl Is ListBox Then
                ' ListBoxes
                Dim listBoxValues As New List(Of String)
                For Each o In DirectCast(theControl, ListBox).Items
                    listBoxValues.Add(o.ToString)
                Next
                ' Items are joined with pipes, so a list holding a and b is stored as a|b, which
                ' RecurseLoadControls splits again.
                theValue = Replace(String.Join("|", listBoxValues.ToArray), "'", "''")

            Else
                saveUsingThisName = False
            End If

            ' The type column is probed for every saved control. Tables lacking the column get
            ' rows without a type; otherwise each row is marked TEMPLATE_TYPE_NORMAL.
            If saveUsingThisName Then
                ' Save the output
                If templateDB.DoesFieldExist(GENERIC_TEMPLATE, "type") Then
                    dbCommand = "insert into GenericTemplate (TemplateName, Formname, Fieldname, theValue, type) values ('" & Replace(templateName, "'", "''") & "','" & Replace(formName, "'", "''") & "','" & Replace(theControl.Name, "'", "''") & "','" & theValue & "', " & TEMPLATE_TYPE_NORMAL & ")"
                    templateDB.Execute(dbCommand)
                Else
                    dbCommand = "insert into GenericTemplate (TemplateName, Formname, Fieldname, theValue) values ('" & Replace(templateName, "'", "''") & "','" & Replace(formName, "'", "''") & "','" & Replace(theControl.Name, "'", "''") & "','" & theValue & "')"
                    templateDB.Execute(dbCommand)
                End If
            End If

        Next

    End Sub

    ' Create the GenericTemplate table if it does not exist.
    Public Sub CreateGenericTemplate(ByRef templateDB As DBADO)
        ' The text columns are declared with size 75, which bounds template, form and control
        ' names. theValue is a memo column so it can hold long values such as joined list items.
        If Not templateDB.DoesTableExist(GENERIC_TEMPLATE) Then
            templateDB.Execute("CREATE TABLE GenericTemplate (Templatename text (75), Formname text (75), Fieldname text (75), theValue MEMO, type INTEGER ) ")
        End If
    End Sub

    Public Function IsControlArray(ByRef C As Control) As Boolean
        On Error Resume Next
        Return False
    End Function

    ''' <summary>
    ''' Deletes a template from the settings file through a parameterised OleDb command. OleDb binds
    ''' parameters by position, not by name, so they are added in placeholder order: form name, then
    ''' template name. Zero affected rows, including the case where no such template exists, is
    ''' reported as a permissions error.
    ''' </summary>
    Public Sub DeleteTemplate(ByVal templateName As String, ByVal formName As String)

        Using setConnection As DBOLE = New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
            Using templateCommand As OleDbCommand = New OleDbCommand("DELETE FROM GenericTemplate WHERE Formname=@formname and Templatename=@templatename", setConnection.connection)

                templateCommand.Parameters.Add("@formname", OleDbType.VarWChar).Value = formName
                templateCommand.Parameters.Add("@templatename", OleDbType.VarWChar).Value = templateName

                If 0 = templateCommand.ExecuteNonQuery Then
                    MsgBox(Lt("Template could not be deleted"), MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Permissions Error"))
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Prompts until the name is not New Template, not blank and not an internal template of
    ''' formName, then writes the trimmed name back through templateName. Cancelling returns False
    ''' and leaves templateName unchanged.
    ''' </summary>
    Public Function SetTemplateName(ByRef templateName As String, ByVal formName As String) As Boolean

        Dim testValue = templateName
        Dim inputBox = New FormInputBox()

        While testValue = "New Template" Or IsTemplateInternal(testValue, formName) Or Trim(testValue) = ""
            If 2 = inputBox.InputBox(testValue, Lt("Enter a Name for your template"), Lt("Template Name"), testValue) Then
                Return False
            End If
        End While

        templateName = Trim(testValue)
        Return True

    End Function

    ''' <summary>
    ''' Returns True when a row of internal type exists for the name on formName. Returns False when
    ''' no such row exists or the type column is missing. Any error also gives True, so an
    ''' unreadable database keeps SetTemplateName prompting.
    ''' </summary>
    Public Function IsTemplateInternal(ByVal templateName As String, ByVal formName As String) As Boolean
        On Error GoTo L1
        Dim templateDB As DBADO
        Dim RS As ADODB.Recordset = Nothing

        templateDB = DBADO.OpenDatabaseEnvset()
        If templateDB.DoesFieldExist(GENERIC_TEMPLATE, "type") Then
            RS = templateDB.OpenRecordSet("SELECT type FROM GenericTemplate WHERE templateName='" & Replace(templateName, "'", "''") & "' AND formName='" & Replace(formName, "'", "''") & "' AND TYPE = " & TEMPLATE_TYPE_INTERNAL & ";")
            If Not (RS.EOF Or RS.BOF) Then
                IsTemplateInternal = True
            End If
        End If

L0:
        ' Errors during cleanup are ignored rather than re-entering the L1 handler, which would
        ' resume here again.
        On Error Resume Next

        If RS IsNot Nothing Then
            RS.Close()
            RS = Nothing
        End If

        If templateDB IsNot Nothing Then
            templateDB.Close()
            templateDB = Nothing
        End If

        Exit Function

L1:
        IsTemplateInternal = True
        Resume L0

    End Function

End Module
