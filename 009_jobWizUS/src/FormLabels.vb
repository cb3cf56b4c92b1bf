Option Strict Off
Option Explicit On
''' <summary>
''' Wizard step for the "print all labels" option chosen on FormExtras: the PDF files for the tray
''' and sack labels and the pallet placards, and the tray label size and margins that
''' JWiz_modRunParts writes to the configuration. Next hands on to GotoNextScreenWiz("PRINT_LABELS").
''' </summary>
Friend Class FormLabels
	Inherits System.Windows.Forms.Form

	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		MovePreviousForm()
		Me.Close()
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		If CancelWizard() Then Me.Close()
	End Sub

	Private Sub CmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		For Each t As TextBox In {txtTrayLabelHeight, txtTrayLabelWidth, txtTrayMarginLeft, txtTrayMarginTop}
			If Not IsNumeric(t.Text) Then
				MsgBox(Lt("Label sizes and margins must be numbers"), MsgBoxStyle.Exclamation, Me.Text)
				t.Focus()
				Exit Sub
			End If
		Next
		With JobFlow(JobNumber).printLabelsOptionUS
			.ContainerBagPDF = Trim(txtContainerBagPDF.Text)
			.PalletPlacardPDF = Trim(txtPalletPlacardPDF.Text)
			.US_Tray_Label_Height = CDbl(txtTrayLabelHeight.Text)
			.US_Tray_Label_Width = CDbl(txtTrayLabelWidth.Text)
			.US_Tray_Margin_Left = CDbl(txtTrayMarginLeft.Text)
			.US_Tray_Margin_Top = CDbl(txtTrayMarginTop.Text)
		End With
		Me.Close()
		GotoNextScreenWiz("PRINT_LABELS")
	End Sub

	Private Sub FormLabels_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Size = New System.Drawing.Size(500, 450)
		UpdateCaptions(Me)
		With JobFlow(JobNumber).printLabelsOptionUS
			txtContainerBagPDF.Text = .ContainerBagPDF
			txtPalletPlacardPDF.Text = .PalletPlacardPDF
			txtTrayLabelHeight.Text = CStr(.US_Tray_Label_Height)
			txtTrayLabelWidth.Text = CStr(.US_Tray_Label_Width)
			txtTrayMarginLeft.Text = CStr(.US_Tray_Margin_Left)
			txtTrayMarginTop.Text = CStr(.US_Tray_Margin_Top)
		End With
	End Sub
End Class
