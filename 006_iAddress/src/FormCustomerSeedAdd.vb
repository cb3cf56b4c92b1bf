''' <summary>
''' Edits a seed record's name and address in a modal dialog. AddEditSeed copies the record into the
''' text boxes, blocks on ShowDialog, and writes trimmed values back through the ByRef argument only
''' if the cancel flag was cleared. The OK handler clears that flag only after its checks pass, so
''' every other way of closing returns Cancel and leaves the record unchanged.
''' </summary>
Public Class FormCustomerSeedAdd
    Inherits System.Windows.Forms.Form
    Private cancel As Boolean = True


    Friend Function AddEditSeed(ByRef parent As System.Windows.Forms.Form, ByRef fields As modUtility.AddRecordsFields) As DialogResult


        txtFirstName.Text = fields.FNAM
        txtLastName.Text = fields.LNAM
        txtName1.Text = fields.NAME1
        txtName2.Text = fields.name2
        txtName3.Text = fields.name3
        txtAdd.Text = fields.ADD
        txtAdd2.Text = fields.add2
        txtSeedCity.Text = fields.city
        txtSeedProv.Text = fields.PROV_STATE
        txtSeedPC.Text = fields.PC_ZIP

        ' The ShowDialog result is ignored; the cancel flag alone decides the outcome.
        Me.ShowDialog(parent)

        If Not cancel Then
            fields.FNAM = Trim(txtFirstName.Text)
            fields.LNAM = Trim(txtLastName.Text)
            fields.NAME1 = Trim(txtName1.Text)
            fields.name2 = Trim(txtName2.Text)
            fields.name3 = Trim(txtName3.Text)
            fields.ADD = Trim(txtAdd.Text)
            fields.add2 = Trim(txtAdd2.Text)
            fields.city = Trim(txtSeedCity.Text)
            fields.PROV_STATE = Trim(txtSeedProv.Text)
            fields.PC_ZIP = Trim(txtSeedPC.Text)
            Return Windows.Forms.DialogResult.OK
        Else
            Return Windows.Forms.DialogResult.Cancel
        End If

    End Function

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim s As String
        Dim f As modUtility.AddRecordsFields

        ' Only the five address boxes are checked, untrimmed, so names may be empty and a box
        ' holding only spaces counts as filled.
        If txtAdd.Text.Length = 0 AndAlso txtAdd2.Text.Length = 0 AndAlso txtSeedCity.Text.Length = 0 AndAlso txtSeedProv.Text.Length = 0 AndAlso txtSeedPC.Text.Length = 0 Then
            s = "This seed record has no address information!"
            modIAddressMessage.MsgBox(modInternationalization.Lt(s), MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If

        ' A non-numeric code such as "K1A 0B1" goes through single-address correction, while
        ' "90210" skips it.
        If Not IsNumeric(txtSeedPC.Text) Then
            modStartUp.ImpFile.postalCACorrectionOptions.SetCountry = True
            f.FNAM = Trim(txtFirstName.Text)
            f.LNAM = Trim(txtLastName.Text)
            f.NAME1 = Trim(txtName1.Text)
            f.name2 = Trim(txtName2.Text)
            f.name3 = Trim(txtName3.Text)
            f.ADD = Trim(txtAdd.Text)
            f.add2 = Trim(txtAdd2.Text)
            f.city = Trim(txtSeedCity.Text)
            f.PROV_STATE = Trim(txtSeedProv.Text)
            f.PC_ZIP = Trim(txtSeedPC.Text)
            Try
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' If correction fails, the dialog stays open with cancel still True, and Finally
                ' restores the cursor.
                If Not modCACorrection.CorrectOneAddress(f) Then Exit Sub

            Finally
                Windows.Forms.Cursor.Current = Cursors.Default
            End Try
            ' Corrected values go back into the boxes, where AddEditSeed reads them after the
            ' dialog closes.
            txtFirstName.Text = f.FNAM
            txtLastName.Text = f.LNAM
            txtName1.Text = f.NAME1
            txtName2.Text = f.name2
            txtName3.Text = f.name3
            txtAdd.Text = f.ADD
            txtAdd2.Text = f.add2
            txtSeedCity.Text = f.city
            txtSeedProv.Text = f.PROV_STATE
            txtSeedPC.Text = f.PC_ZIP
        End If

        cancel = False
        Close()

    End Sub

    Private Sub CmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Cancel stays True here, so AddEditSeed returns Cancel without touching the record.
        Close()
    End Sub

End Class
