' Dialog that lets the user pick one of three label formats and, for the second format only, a
' line count from 1 to 10. It then hides itself and runs ConvertLabel, followed by CorrectCSV on
' the shared job. doCancel starts True on load, and FormClosing copies it into job.cancel. As a
' result, closing the form without a successful run reports a cancel to the job. Key filtering and
' text checks keep the line-count box numeric.
Option Strict Off
Option Explicit On
Friend Class frmConvertLabel
	Inherits System.Windows.Forms.Form
	
	'--- Used for Quit Button ---
	Dim doCancel As Boolean

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		doCancel = True
		job.cancel = True
		Me.Close()
	End Sub

    Private Sub cmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRun.Click
        Dim type_Renamed As Short

        On Error GoTo Error_Handler

        If Not Validate_Renamed() Then Exit Sub

        job.cancel = False

        If _optLabelFormat_0.Checked Then
            type_Renamed = 0
        ElseIf _optLabelFormat_1.Checked Then
            type_Renamed = 1
        ElseIf _optLabelFormat_2.Checked Then
            type_Renamed = 2
        End If
        Me.Hide()
        ' Val gives 0 for text with no leading number, and the count is passed even for formats
        ' whose line-count box is disabled.
        ConvertLabel(type_Renamed, Val(txtFixedLine.Text))

        ' ConvertLabel may set job.cancel, in which case CorrectCSV is skipped and the form closes
        ' as cancelled.
        If job.cancel Then
            doCancel = True
            Me.Close()
        Else
            ' Lets pending window messages run before CorrectCSV starts.
            System.Windows.Forms.Application.DoEvents()
            CorrectCSV(job)
        End If
        doCancel = False
        Exit Sub

Error_Handler:
        ' Re-raises the same error to the caller, keeping its number, source and help data.
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)

    End Sub
	
	Private Sub frmConvertLabel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		doCancel = True
	End Sub
	
    Private Sub frmConvertLabel_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        job.cancel = doCancel
        ' Writes back the value read on entry, so closing is never blocked here.
        eventArgs.Cancel = cancel
    End Sub

    Private Sub LabelFormat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _optLabelFormat_2.CheckedChanged, _optLabelFormat_1.CheckedChanged, _optLabelFormat_0.CheckedChanged
        Dim rb As RadioButton = sender
        ' Each switch also fires for the button being unchecked; ignoring those events handles
        ' each change once.
        If Not rb.Checked Then Exit Sub

        Dim enabled As Boolean = (rb Is _optLabelFormat_1)

        txtFixedLine.Enabled = enabled
        udFixedLine.Enabled = enabled
        lblFixedLine.Enabled = enabled
    End Sub

    Private Function Validate_Renamed() As Boolean

        Return True

    End Function
    Private Sub txtFixedLine_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFixedLine.TextChanged
        Dim value As Short

        On Error GoTo VS_Error
        Dim ret As Boolean


        'Remove leading 0
        Do While Microsoft.VisualBasic.Left(txtFixedLine.Text, 1) = "0"
            ' "007" becomes "7"; each assignment fires TextChanged again.
            txtFixedLine.Text = Microsoft.VisualBasic.Right(txtFixedLine.Text, Len(txtFixedLine.Text) - 1)
        Loop

        'Valid entry range 1 to 10
        value = txtFixedLine.Text
        If value < 1 Then
            ret = True
            ToolTip1.SetToolTip(txtFixedLine, Lt("Labels must contain at least one line."))
        ElseIf value > 10 Then
            'Tip applies to: txtFixedLine
            ToolTip1.SetToolTip(txtFixedLine, Lt("Labels must contain 10 lines or less."))
            txtFixedLine.ForeColor = System.Drawing.Color.Red
            txtFixedLine.Text = 10
        Else
            txtFixedLine.ForeColor = System.Drawing.Color.Black
            ToolTip1.SetToolTip(txtFixedLine, "")
        End If
        Exit Sub

VS_Error: 
        txtFixedLine.ForeColor = System.Drawing.Color.Red
        txtFixedLine.Text = 1
        ToolTip1.SetToolTip(txtFixedLine, Lt("Only numbers allowed."))
    End Sub


	Private Sub txtFixedLine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFixedLine.Click

		'Select all text in control
		If txtFixedLine.Tag <> "selected" Then
			txtFixedLine.SelectionStart = 0
			txtFixedLine.SelectionLength = Len(txtFixedLine.Text)
		End If
		txtFixedLine.Tag = ""

	End Sub

    Private Sub txtFixedLine_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFixedLine.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Select Case KeyAscii
            ' Keys.D0 to Keys.D9 (48 to 57) match the ASCII digits and Keys.Back (8) is backspace.
            ' Any other key becomes 0 and is marked Handled, so the character is dropped.
            Case Keys.D0 To Keys.D9
            Case Keys.Back

            Case Else
                KeyAscii = 0
        End Select

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

End Class
