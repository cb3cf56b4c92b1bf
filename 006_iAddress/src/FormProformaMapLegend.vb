' A legend form with four close buttons that each just close it, while its Load handler passes the
' form to UpdateCaptions before it first appears.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormProformaMapLegend
	Inherits System.Windows.Forms.Form
	Private Sub cmdCloseNOCLegend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCloseNOCLegend.Click
		Me.Close()
	End Sub
	
	Private Sub cmdCloseWebLegend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCloseWebLegend.Click
		Me.Close()
	End Sub
	
	Private Sub cmdCloseEmailLegend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCloseEmailLegend.Click
		Me.Close()
	End Sub
	
	Private Sub cmdClosePayOnline_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClosePayOnline.Click
		Me.Close()
	End Sub
	
	Private Sub FormProformaMapLegend_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim tForm As System.Windows.Forms.Form
        tForm = Me
		' The extra parentheses pass tForm by value, so even if UpdateCaptions declares its
		' parameter ByRef it cannot replace this form reference.
		UpdateCaptions((tForm))
	End Sub
End Class
