''' <summary>
''' Progress dialog whose cancel and seek buttons, and its closing, set the CancelPrint value
''' outside this class to "1"; the cancel button also sets FormIsUnloading, and loading the form
''' runs UpdateCaptions on it.
''' </summary>
Friend Class PrintProgressForm
    Inherits System.Windows.Forms.Form
#Region "Form Load, Resize & Unload"
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		CancelPrint = "1"
		FormIsUnloading = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub Form_Load_Renamed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		UpdateCaptions((Me))
		
	End Sub
	
	
	Private Sub Form_Unload(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		CancelPrint = "1"
	End Sub
#End Region
    Private Sub cmdSeek_Click(sender As Object, e As EventArgs) Handles cmdSeek.Click
        CancelPrint = "1"
    End Sub
End Class
