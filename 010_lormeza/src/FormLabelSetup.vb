' Lets the user edit one address of a PackageLabel (delivery or return) together with its font
' size, and keeps named templates of those two values in the GenericTemplate table of the settings
' database. LoadAddressData fills the dialog from pipe-delimited strings, shows it modally, and
' writes the edited values back only if OK was pressed. Each template operation opens its own
' DBOLE connection to the settings file. Save and delete work through TemplateExists,
' RemoveTemplate and AddTemplate, then reload the template list. A template is stored as one row
' per control, keyed by form name, template name and field name.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Friend Class FormLabelSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every template query filters on this value and splices it into the SQL as a literal, so all
    ''' rows written by this dialog share it.
    ''' </summary>
    Private Const TEMPLATE_FORMNAME As String = "frmLabelSetup(US Package Labels)"

    ''' <summary>
    ''' Set to True at the start of LoadAddressData; only CmdOK_Click clears it, so closing the
    ''' dialog any other way leaves the label unchanged.
    ''' </summary>
    Private Cancel As Boolean

    ''' <summary>
    ''' Both fields and the stored address use "|" as the line separator; for example "Main
    ''' St|Springfield" shows as two lines and, after OK, is stored back as "Main St|Springfield".
    ''' </summary>
    Public Sub LoadAddressData(ByRef parent As System.Windows.Forms.Form, ByVal fields As String, ByRef pkgLabel As PackageLabel, ByVal deliveryAddress As Boolean)
        'Load the formlabel setup with data from the class
        Cancel = True
        Dim fieldnames() As String
        Dim theAddress() As String
        Dim lines As String
        Dim fSize As String
        If deliveryAddress Then
            lines = pkgLabel.DeliveryAddress
            fSize = pkgLabel.DeliveryAddressFontSize
        Else
            lines = pkgLabel.ReturnAddress
            fSize = pkgLabel.ReturnAddressFontSize
        End If
        ' Fills the template combo before the dialog is shown.
        LoadTemplates()
        lstFields.Items.Clear()
        fieldnames = Split(fields, "|")
        Dim i As Integer
        For i = 0 To fieldnames.Length - 1
            lstFields.Items.Add(fieldnames(i))
        Next
        txtAddressInfo.Text = ""
        theAddress = Split(lines, "|")
        For i = 0 To theAddress.Length - 1
            ' Adds a newline after every line except the last, so no blank line ends the text box.
            txtAddressInfo.Text = txtAddressInfo.Text & theAddress(i) & If(i = theAddress.Length - 1, String.Empty, Environment.NewLine)
        Next
        txtFontSize.Text = fSize
        ' Blocks until the dialog closes; Cancel then records which button closed it.
        Me.ShowDialog(parent)
        If Not Cancel Then
            If deliveryAddress Then
                ' Turns the edited lines back into the "|" form the label holds.
                pkgLabel.DeliveryAddress = Replace(txtAddressInfo.Text, Environment.NewLine, "|")
                pkgLabel.DeliveryAddressFontSize = txtFontSize.Text
            Else
                pkgLabel.ReturnAddress = Replace(txtAddressInfo.Text, Environment.NewLine, "|")
                pkgLabel.ReturnAddressFontSize = txtFontSize.Text
            End If
        End If

    End Sub

    Private Sub CmbTemplate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTemplate.SelectedIndexChanged
        ' Picking a template overwrites the address text and font size with its stored values.
        LoadSingleTemplate(cmbTemplate.Text)
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Cancel = False
        Me.Close()
    End Sub

    Private Sub CmdTemplateDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTemplateDelete.Click
        DeleteTemplate(cmbTemplate.Text)
    End Sub


    Private Sub CmdTemplateSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTemplateSave.Click
        SaveTemplate(cmbTemplate.Text)
    End Sub

    Private Sub LstFields_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstFields.DoubleClick
        ' Ignores a double-click that leaves no item selected.
        If lstFields.SelectedIndex < 0 Then Exit Sub
        ' Inserts the field name as a <<name>> placeholder, either replacing the selected text or
        ' at the caret.
        txtAddressInfo.SelectedText = "<<" & lstFields.Items(lstFields.SelectedIndex).ToString & ">>"
    End Sub

    Private Sub LoadTemplates()
        Try
            System.Windows.Forms.Application.DoEvents()
            'using statment will dispose the objects once code leaves the scope
            Using envDB As DBOLE = New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' Each template has one row per field, so a template name comes back several
                ' times.
                Using rsCmd As OleDbCommand = New OleDbCommand("SELECT * FROM GenericTemplate WHERE Formname='" & TEMPLATE_FORMNAME & "' ORDER BY Templatename, Fieldname", envDB.connection)
                    Using rs = rsCmd.ExecuteReader()
                        cmbTemplate.Items.Clear()
                        While rs.Read()
                            Dim name As String = FVS(rs, "Templatename")
                            ' Adds each name once despite the repeated rows; rows arrive sorted,
                            ' so the list is alphabetical.
                            If Not cmbTemplate.Items.Contains(name) Then cmbTemplate.Items.Add(name)
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:FLS1"), Le("Load Template"))
        End Try
    End Sub

    Private Sub DeleteTemplate(ByVal templateName As String)
        Try
            'using statment will dispose the objects once code leaves the scope
            Using envDB As DBOLE = New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' Leaving the Using block early still disposes the connection.
                If Not TemplateExists(templateName, envDB) Then Exit Sub 'nothing to delete
                If MsgBox(Lt("Are you sure you want to delete this template?"), vbQuestion + vbYesNo, Me.Text) = vbNo Then Exit Sub
                If Not RemoveTemplate(templateName, envDB) Then
                    MsgBox(Lt("Failed to remove the template"), vbInformation + vbOKOnly, Me.Text)
                    Exit Sub
                End If
            End Using
            ' Only reached after a successful removal, because each failure path exits first.
            LoadTemplates()
        Catch ex As Exception
            GenericException(ex, Le("IADD:FLS2"), Le("Delete Template"))
        End Try
    End Sub

    Private Sub SaveTemplate(ByVal templateName As String)
        ' InStr returns a position, which Option Strict Off converts to True when it is non-zero.
        ' This rejects any name containing ";".
        If InStr(templateName, ";") Then
            MsgBox(Lt("Template name contains invalid characters."), vbInformation + vbOKOnly, Me.Text)
            Exit Sub
        End If
        Try
            'using statment will dispose the objects once code leaves the scope
            Using envDB As DBOLE = New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' Overwriting means confirming with the user, deleting the old rows, then
                ' inserting fresh ones.
                If TemplateExists(templateName, envDB) Then
                    If MsgBox(Lt("This template already exists, overwrite?"), vbQuestion + vbYesNo, Me.Text) = vbNo Then Exit Sub
                    If Not RemoveTemplate(templateName, envDB) Then
                        MsgBox(Lt("Failed to clear existing template, template not saved."), vbInformation + vbOKOnly, Me.Text)
                        Exit Sub
                    End If
                End If
                ' A cancelled overwrite or a failed step exits before this point, so the list is
                ' reloaded only after a save completes.
                If Not AddTemplate(templateName, envDB) Then
                    MsgBox(Lt("Failed to create template, template not saved."), vbInformation + vbOKOnly, Me.Text)
                    Exit Sub
                End If
            End Using
            LoadTemplates()
        Catch ex As Exception
            GenericException(ex, Le("IADD:FLS3"), Le("Save Template"))
        End Try
    End Sub

    Private Sub LoadSingleTemplate(ByRef templateName As String)
        ' Names containing ";" are skipped silently, the same names SaveTemplate refuses.
        If InStr(templateName, ";") Then Exit Sub
        Try
            'using statment will dispose the objects once code leaves the scope
            Using envDB As DBOLE = New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Dim sql As String = "SELECT fieldname, theValue FROM GenericTemplate WHERE Formname='" & TEMPLATE_FORMNAME & "' AND Templatename=?"
                Using rsCmd As OleDbCommand = New OleDbCommand(sql, envDB.connection)
                    ' OleDb binds "?" placeholders by position, so the parameter name plays no
                    ' part in matching.
                    rsCmd.Parameters.AddWithValue("@Templatename", If(Replace(templateName, ";", ""), String.Empty))
                    Using rs = rsCmd.ExecuteReader()
                        While rs.Read()
                            ' Field names other than these two are ignored.
                            Select Case FVS(rs, "fieldname")
                                Case "txtAddressInfo"
                                    txtAddressInfo.Text = FVS(rs, "theValue")
                                Case "txtFontSize"
                                    txtFontSize.Text = FVS(rs, "theValue")
                            End Select
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:FLS4"), Le("Load Single Template"))
        End Try
    End Sub

    Private Function TemplateExists(ByRef templateName As String, ByRef envDB As DBOLE) As Boolean
        Dim sql As String = "SELECT count(*) as cnt FROM GenericTemplate WHERE Formname='" & TEMPLATE_FORMNAME & "' AND Templatename=?"
        Try
            Using rsCmd As OleDbCommand = New OleDbCommand(sql, envDB.connection)
                rsCmd.Parameters.AddWithValue("@Templatename", If(Replace(templateName, ";", ""), String.Empty))
                Using rs = rsCmd.ExecuteReader()
                    If rs.Read() Then
                        ' Any positive count means at least one row exists for the name.
                        Return 0 < FVI(rs, "cnt")
                    End If
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:FLS5"), Le("Template exists"))
        End Try
        ' Also reached when the query fails or returns no row, so an error counts as "does not
        ' exist".
        Return False
    End Function

    Private Function RemoveTemplate(ByRef templateName As String, ByRef envDB As DBOLE) As Boolean
        ' Strips ";" and doubles single quotes so the name fits inside the SQL literal; for
        ' example Bob's becomes 'Bob''s'.
        Dim sql As String = "DELETE FROM GenericTemplate WHERE Formname='" & TEMPLATE_FORMNAME & "' AND Templatename='" & Replace(Replace(templateName, ";", ""), "'", "''") & "'"
        Try
            ' Success means Execute returned a value above zero, so a name with no rows reports
            ' failure.
            Return 0 < envDB.Execute(sql)
        Catch ex As Exception
            GenericException(ex, Le("IADD:FLS6"), Le("Remove Template"))
        End Try
        Return False
    End Function

    Private Function AddTemplate(ByRef templateName As String, ByRef envDB As DBOLE) As Boolean
        Dim sql As String
        Try
            ' The first insert stores the address text under field name txtAddressInfo, with type
            ' 0.
            sql = "INSERT INTO GenericTemplate ([Templatename],[Formname],[fieldname],[theValue],[type]) VALUES ("
            sql += CheckNull(templateName.Replace(";", String.Empty))
            sql += ",'" & TEMPLATE_FORMNAME & "','txtAddressInfo',"
            sql += CheckNull(txtAddressInfo.Text)
            sql += ",0)"
            ' If the second insert throws, the function returns False with this first row already
            ' written.
            envDB.Execute(sql)
            ' The second insert stores the font size under field name txtFontSize, which
            ' LoadSingleTemplate maps back to its text box.
            sql = "INSERT INTO GenericTemplate ([Templatename],[Formname],[fieldname],[theValue],[type]) VALUES ("
            sql += CheckNull(templateName.Replace(";", String.Empty))
            sql += ",'" & TEMPLATE_FORMNAME & "','txtFontSize',"
            sql += CheckNull(txtFontSize.Text)
            sql += ",0)"
            envDB.Execute(sql)
            ' Returns True once both inserts run without throwing; their return values are not
            ' checked.
            Return True
        Catch ex As Exception
            GenericException(ex, Le("IADD:FLS7"), Le("Add Template"))
        End Try
        Return False
    End Function
End Class
