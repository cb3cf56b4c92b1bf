<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGetFixedLength
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdContinue As System.Windows.Forms.Button
	Public WithEvents txtlinenumber As System.Windows.Forms.TextBox
	Public WithEvents rtbPreview As System.Windows.Forms.RichTextBox
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.cmdContinue = New System.Windows.Forms.Button
Me.txtlinenumber = New System.Windows.Forms.TextBox
Me.rtbPreview = New System.Windows.Forms.RichTextBox
Me.lblInstructions = New System.Windows.Forms.Label
Me.SuspendLayout()
Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.Color.FromARGB(235, 240, 249)
Me.Text = "Fixed Length File"
Me.ClientSize = New System.Drawing.Size(422, 149)
Me.Location = New System.Drawing.Point(4, 30)
Me.Icon = My.Resources.IAFormIcon
Me.ControlBox = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Name = "FormGetFixedLength"
cmdContinue.BackColor = System.Drawing.Color.FromARGB(28, 104, 159)
cmdContinue.Text = "Continue"
cmdContinue.Size = New System.Drawing.Size(132, 25)
cmdContinue.Location = New System.Drawing.Point(280, 118)
cmdContinue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
cmdContinue.TabIndex = 2
cmdContinue.Cursor = System.Windows.Forms.Cursors.Default
cmdContinue.RightToLeft = System.Windows.Forms.RightToLeft.No
cmdContinue.UseVisualStyleBackColor = False
cmdContinue.ForeColor = System.Drawing.Color.White
cmdContinue.Name = "cmdContinue"
txtlinenumber.AcceptsReturn = True
txtlinenumber.BackColor = System.Drawing.SystemColors.Window
txtlinenumber.Size = New System.Drawing.Size(131, 23)
txtlinenumber.Location = New System.Drawing.Point(9, 118)
txtlinenumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
txtlinenumber.TabIndex = 1
txtlinenumber.Cursor = System.Windows.Forms.Cursors.IBeam
txtlinenumber.ForeColor = System.Drawing.SystemColors.WindowText
txtlinenumber.MaxLength = 0
txtlinenumber.RightToLeft = System.Windows.Forms.RightToLeft.No
txtlinenumber.Name = "txtlinenumber"
rtbPreview.Size = New System.Drawing.Size(402, 79)
rtbPreview.Location = New System.Drawing.Point(9, 0)
rtbPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
rtbPreview.TabIndex = 0
rtbPreview.Multiline = False
rtbPreview.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Horizontal
rtbPreview.Text = ""
rtbPreview.Name = "rtbPreview"
lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
lblInstructions.Text = "Please specify the number of characters for each record."
lblInstructions.Size = New System.Drawing.Size(402, 20)
lblInstructions.Location = New System.Drawing.Point(9, 89)
lblInstructions.TabIndex = 3
lblInstructions.BackColor = System.Drawing.SystemColors.Window
lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
lblInstructions.Name = "lblInstructions"
Me.Controls.Add(cmdContinue)
Me.Controls.Add(txtlinenumber)
Me.Controls.Add(rtbPreview)
Me.Controls.Add(lblInstructions)
Me.ResumeLayout(False)
Me.PerformLayout()
	End Sub
#End Region 
End Class
