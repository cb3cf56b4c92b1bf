''' <summary>
''' Modal message dialog with two modes. DisplayMsgBox hides Confirm, relabels Reject as OK and
''' returns Ok whatever the user does. DisplayConfirmMsgBox shows both buttons and returns retVal,
''' which each click handler sets to Yes or No before closing. Closing the dialog any other way
''' leaves No, because retVal is preset before showing. Load translates the captions through
''' UpdateCaptions.
''' </summary>
Friend Class FormMsgBox2

    Dim retVal As MsgBoxResult

    Private Sub CmdConfirm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConfirm.Click
        retVal = MsgBoxResult.Yes
        Me.Close()
    End Sub

    Private Sub CmdReject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReject.Click
        retVal = MsgBoxResult.No
        Me.Close()
    End Sub
    Private Sub FormMsgBox2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        modInternationalization.UpdateCaptions(Me)
        retVal = MsgBoxResult.No 'default return value = No
    End Sub
    Public Function DisplayMsgBox(ByRef title As String, ByRef msg As String) As MsgBoxResult

        Me.cmdConfirm.Visible = False
        Me.cmdReject.Text = Lt("OK")
        Me.Text = title
        Me.txtMessage.Text = msg
        Me.ShowDialog()
        Return MsgBoxResult.Ok
    End Function

    Public Function DisplayConfirmMsgBox(ByRef title As String, ByRef Msg As String) As MsgBoxResult
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'this will display a msgbox that has a confirm and cancel button
        ' the class level var retVal will hold the value of the confirm button
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        retVal = MsgBoxResult.No
        Me.cmdConfirm.Visible = True
        Me.cmdReject.Text = Lt("Cancel")
        Me.Text = title
        Me.txtMessage.Text = Msg
        Me.ShowDialog()
        ' retVal is read only after ShowDialog returns, so it holds the clicked button's value.
        DisplayConfirmMsgBox = retVal

    End Function

End Class
