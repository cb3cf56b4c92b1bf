' A modal dialog asks for a nine-digit facility zipcode, compares it with the code passed in, and
' hands the accepted digits back to the caller. AskUserDropPoint stores the incoming code, fills
' the embedded browser with instructions, and blocks in ShowDialog until the form closes. The OK
' button and the Enter key both run the same validation, which is the only code that sets the
' result fields.
Option Strict Off
Option Explicit On
Friend Class FormUserDropPoint
	Inherits System.Windows.Forms.Form
	
	Private zipIn As String
	''' <summary>
	''' Starts True, so any close that skips successful validation, including the window's close
	''' box, counts as a cancel.
	''' </summary>
	Private cancel As Boolean = True
	''' <summary>
	''' Holds the hyphen-free digits and is read only when cancel has been cleared.
	''' </summary>
	Private ret As String

	''' <summary>
	''' Returns the accepted 9-digit code without hyphen, or an empty string when the dialog is
	''' cancelled.
	''' </summary>
	Function AskUserDropPoint(ByRef zip As String) As String

           ' Kept for the prefix comparison in CompleteAction; the ByRef argument is not written
           ' back.
           zipIn = zip

           Dim htmlCode As String = Le("<html><body>")
           htmlCode &= Lt("Please provide the full 9-digit Zipcode for this facility.") & Le("<br />") & Lt("You can use the USPS FAST lookup tool to find the Zipcode for your facility and enter it below.") & Le("<br />")
           htmlCode &= Le("<a href='https://fast.usps.com/fast/fastApp/facility/facilityProfile.action' target='_blank'>") & Lt("USPS FAST Lookup Tool") & Le("</a>")

           wwwHtml.DocumentText = htmlCode

           ' Blocks until CompleteAction or the Cancel button closes the form, so cancel and ret
           ' are final below.
           ShowDialog()
           If Not cancel Then
               Return ret
           Else
               Return String.Empty
           End If

       End Function
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		CompleteAction()
	End Sub
	
	Private Sub CompleteAction()
		' Strips hyphens first so "12345-6789" counts as 9 digits.
		txtZipcode.Text = Replace(txtZipcode.Text, "-", "")
		' Length is tested before content, so "1234" gets the length message while "12345678a"
		' gets the invalid-digits message.
		If Len(txtZipcode.Text) <> 9 Then
               MsgBox(Lt("A 9-digit Zipcode is required."), MsgBoxStyle.OkOnly, Lt("Error"))
           ElseIf Not (System.Text.RegularExpressions.Regex.IsMatch(txtZipcode.Text, "^[0-9]+$")) Then
               MsgBox(Lt("The Zipcode entered is not a valid Zipcode."), MsgBoxStyle.OkOnly, Lt("Error"))
           Else
               ' Warns when the entry does not start with the original code, e.g. "12345" against
               ' "123456789" passes.
               If zipIn <> Strings.Left(txtZipcode.Text, Len(zipIn)) Then
                   If MsgBoxResult.No = MsgBox(Lt("The input facility is not in the same Zipcode area as the original facility.") & Environment.NewLine & Lt("Continue Anyway?"), MsgBoxStyle.YesNo, Lt("Error")) Then
                       ' Answering No leaves the dialog open for another entry.
                       Exit Sub
                   End If
               End If

               ret = txtZipcode.Text
               cancel = False
               Me.Close()
           End If
       End Sub

       Private Sub TxtZipcode_KeyDown(sender As Object, e As KeyEventArgs) Handles txtZipcode.KeyDown
           ' Enter submits exactly like OK, without moving focus to the button.
           If e.KeyCode = Keys.Enter Then
               CompleteAction()
           End If
       End Sub
   End Class
