' Asks a modal yes/no question and returns the answer as text. GetResult clears three flags, shows
' the form, then reads the flags that the click and close handlers set, giving "YES" or "NO" plus
' "+APPLYTOALL" when the checkbox was ticked.
Option Strict Off
Option Explicit On
Friend Class FormYesNoApplyToAll
	Inherits System.Windows.Forms.Form
	
	Private yesClicked As Boolean
	Private noClicked As Boolean
	Private applyToAll As Boolean
	
	Function GetResult(ByRef Message As String) As String
		
		Dim sRes As String
		
		sRes = ""
		
		Me.Text = "YES/NO"
		txtmessage.Text = Message
		
		yesClicked = False
		noClicked = False
		applyToAll = False
		
		' ShowDialog blocks until the form closes, so FormClosed has set the flags before they are
		' read.
		Me.ShowDialog()
		
		If yesClicked Then
			sRes = "YES"
		End If
		If noClicked Then
			sRes = "NO"
		End If
		
		If applyToAll Then
			' Yes with the box ticked gives "YES+APPLYTOALL".
			sRes = sRes & "+" & "APPLYTOALL"
		End If
		
           GetResult = sRes

           applyToAll = False
           yesClicked = False
           noClicked = False

       End Function
	
	Private Sub CmdNo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNo.Click
		
		noClicked = True
		yesClicked = False
		
		Me.Close()
		
	End Sub
	
	Private Sub CmdYes_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdYes.Click
		
		yesClicked = True
		noClicked = False
		
		Me.Close()
		
	End Sub
	
	Private Sub JWiz_frmYesNoApplyToAll_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		
		UpdateCaptions(Me)
		
       End Sub
	
	Private Sub JWiz_frmYesNoApplyToAll_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed
		
		' A close without either button, such as the title-bar close box, counts as No.
		If Not (yesClicked) And Not (noClicked) Then
			noClicked = True
		End If
		
		If chkApplyToAll.CheckState = CheckState.Checked Then
			applyToAll = True
		End If
		
	End Sub
End Class
