' First page of the wizard. On load it sizes itself, applies translated captions and closes any
' open dbJobWiz connection. On Next it hands over to FormOpenFile.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormStart
	Inherits System.Windows.Forms.Form
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If CancelWizard() Then Close()
    End Sub
	
	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim nextForm As System.Windows.Forms.Form
		
		nextForm = New FormOpenFile
		
		' The next form is queued and shown before this one closes.
		AddNextForm(nextForm)
		MoveNextForm()
		
		Close()
	End Sub
	
	Private Sub JWiz_frmStart_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Size = New System.Drawing.Size(500, 450)
		
		InitInternationalization()
		
		UpdateCaptions(Me)
		
		If Not dbJobWiz Is Nothing Then
			dbJobWiz.Close()
			dbJobWiz = Nothing
		End If
		
		CloseInternationalization()
	End Sub
End Class
