Partial Class FormWindowsLabels2
	Inherits System.Windows.Forms.Form

	Public WithEvents cmdNextRecord As Button
	Public WithEvents picBoxOneLabel As PictureBox
	Public WithEvents lblOneLabelTooBig As Label
	Public WithEvents _SSTab1_TabPage1 As TabPage
	Public WithEvents SSTab1 As TabControl
	Public WithEvents Label20 As Label
End Class
