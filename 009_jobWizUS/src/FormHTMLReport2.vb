' Shows a caller-supplied HTML string in a modal browser window that offers print preview and an
' optional button that opens a second form. RequestReportShow stores that form, loads a blank
' page, writes the HTML into it and then blocks in ShowDialog. The view button first checks every
' RadioButton named optAll anywhere in the stored form's control tree, then shows that form
' modally over this one.
Option Strict Off
Option Explicit On

Friend Class FormHTMLReport2
	Inherits System.Windows.Forms.Form
	
	Private viewForm As Form
	
	Public Function RequestReportShow(ByRef html As String, ByRef title As String, ByRef _viewForm As Form, Optional ByRef showViewbutton As Boolean = False) As Boolean
		
		Me.Text = title
		' The view button is visible only when the caller asks for it and also passes a form.
		cmdView.Visible = showViewbutton And  _viewForm IsNot Nothing
		Me.viewForm = _viewForm
		
		If html <> "" Then
            'write html code to browser
			wwwReport.Navigate(New Uri(modInternationalization.Le("about:blank")))
			' Pumping messages here lets the blank-page navigation be processed so that Document
			' refers to that page before Write is called.
			Application.DoEvents()
			wwwReport.Document.Write(html)
            'show report
			ShowDialog()
		End If
		
		' Returns True in every case, including empty html, where no dialog is shown at all.
		Return True
		
	End Function
	
	Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
		wwwReport.ShowPrintPreviewDialog()
	End Sub
	
	Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdView.Click
		If viewForm IsNot Nothing Then
            CheckOptAll(viewForm.Controls)
            viewForm.ShowDialog(Me)
		End If
	End Sub
	
	Private Sub CmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
		' Hiding, rather than closing, ends the modal loop but keeps this instance usable for
		' another RequestReportShow call.
		Hide()
	End Sub
	
	Private Sub FormHTMLReport2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		UpdateCaptions(Me)
	End Sub
	
	Private Sub CheckOptAll(ByRef controls As Object)
		
		If viewForm Is Nothing Then
			Exit Sub
		End If
		
		If Not TypeOf controls Is Control.ControlCollection Then
			Exit Sub
		End If
		
		For Each ctrl As Control In CType(controls, Control.ControlCollection)
			' The exact type comparison excludes RadioButton subclasses. Recursion only descends
			' into controls that are not a matching optAll button.
			If ctrl.Name = "optAll" And ctrl.GetType Is GetType(RadioButton) Then
				CType(ctrl, RadioButton).Checked = True
			Else
				CheckOptAll(ctrl.Controls)
			End If
		Next 
	End Sub
End Class
