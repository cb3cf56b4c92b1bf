' Modal dialog that asks the user to pick an action from a combo box and returns the chosen
' position. Loading the form preselects the first entry.
Option Strict Off
Option Explicit On

Imports iAddress.modInternationalization


Friend Class FormYesNoRemindLater
	Inherits System.Windows.Forms.Form


	Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		If Not -1 = cmbAction.SelectedIndex Then
			Close()
		End If
	End Sub

	Private Sub FormYesNoRemindLater_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
		cmbAction.SelectedIndex = 0
	End Sub

    Public Function ChooseReminder(ByVal message As String) As String
        lblMessage.Text = message
        ShowDialog()
        ' If nothing is selected, this falls back to the first entry.
        If -1 = cmbAction.SelectedIndex Then
            cmbAction.SelectedIndex = 0
        End If
        ' With Option Strict Off the index is converted to text, so the second entry gives "1".
        Return cmbAction.SelectedIndex
    End Function
End Class
