''' <summary>
''' Shows a modal prompt when the Access database file already exists, letting the user replace the
''' file or add a new table, and reports the choice as a Short code. GetExportAccessOption resets
''' the shared fields, fills the prompt with the default table name "addlist" and blocks in
''' ShowDialog. The button handlers set ret and tableName and then close the form, and the function
''' reads both fields after the dialog returns. Cancel or the window's close box leaves ret at 12,
''' Replace sets 10, and Add Table sets 11 only after the name is validated.
''' </summary>
Friend Class FormExportAccessPrompt
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Stays 12 unless a button handler changes it, so any close that is not Replace or Add Table
	''' returns 12.
	''' </summary>
	Private ret As Short = 12
    Private tableName As String
    Private lDBFileName As String

    Private Sub CmdAddTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddTable.Click
        Dim tName As String = txtTable.Text
        ' check new table name for spaces or illegal values
        If Not ValidTableName(tName) Then
            tName = "Table name contans invalid characters"
            MsgBox(Lt(tName), MsgBoxStyle.OkOnly, "iAddress™")
            Return
        End If
        ' check if table already exists
        Using db As New DBOLE(lDBFileName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
            If db.DoesTableExist(txtTable.Text) Then
                MsgBox(Lt("The table") & " " & txtTable.Text & " " & Lt("already exists. Select a new table name."), MsgBoxStyle.OkOnly, "iAddress™")
                Return
            End If
            ' The brackets are added only on this path, so after Replace or Cancel the caller gets
            ' the unbracketed "addlist".
            tableName = "[" + txtTable.Text + "]"
        End Using
        ret = 11
        Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub CmdReplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReplace.Click
        ret = 10
        Close()
    End Sub

    Public Function GetExportAccessOption(ByRef parent As System.Windows.Forms.Form, ByRef dbFileName As String, ByRef addAccessTableName As String) As Short
        ' These fields are reset on every call, so a reused form instance does not return an
        ' earlier choice or name.
        ret = 12
        lDBFileName = dbFileName
        tableName = "addlist"
        lblPrompt.Text = Lt("The database") & " " &
            dbFileName & " " &
            Lt("already exists") & Environment.NewLine &
            Environment.NewLine &
            Lt("If you want to replace the file select replace") &
            Environment.NewLine &
            Lt("If you want to add a table to the Access file select add table")
        lblTableName.Text = Lt("Table Name")
        txtTable.Text = tableName
        ShowDialog(parent)
        addAccessTableName = tableName
        Return ret

    End Function

    Private Sub FormExportAccessPrompt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

End Class
