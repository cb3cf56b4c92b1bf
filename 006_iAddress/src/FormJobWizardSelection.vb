' Lets the user pick one of three job wizard actions with radio buttons, then runs the matching
' routine when OK is pressed. On load, the Canadian and American options are enabled from
' subscription checks, and a checked but unavailable Canadian option gives way to the American
' one.
#Region "Imports"

Imports System.Windows.Forms

#End Region
Friend Class FormJobWizardSelection
	Inherits System.Windows.Forms.Form
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Hide()
		Me.Close()
	End Sub
	
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' The form is hidden before the chosen routine runs and closed only after it returns.
		Me.Hide()
		If Me.optCanadianJobWizard.Checked Then
			Call DoJobWiz()
        ElseIf Me.optJobWizardAmerican.Checked Then
            ' Passes this form's centre using integer division, e.g. Location (100, 50) and Size
            ' (400, 300) give (300, 200).
            Call DoJobWizUS(New Point(Me.Location.X + Me.Size.Width \ 2, Me.Location.Y + Me.Size.Height \ 2))
        ElseIf Me.optRunJob.Checked Then
            Call RunJobWizJob()
        End If
        Me.Close()
	End Sub
	
	Private Sub FormJobWizardSelection_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.optJobWizardAmerican.Enabled = Subscription.VerifyAnyUSDataProduct()

        Me.optCanadianJobWizard.Enabled = Subscription.VerifyAnyCADataProduct()
        ' The American option is selected here even if it was disabled above.
        If Me.optCanadianJobWizard.Checked And Not Subscription.VerifyAnyCADataProduct() Then
            Me.optJobWizardAmerican.Checked = True
        End If

    End Sub

    Private Sub FormJobWizardSelection_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call UpdateCaptions(Me)
    End Sub
End Class
