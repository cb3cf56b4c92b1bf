<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNCOAchoose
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
	Public WithEvents chkReports As System.Windows.Forms.CheckBox
	Public WithEvents chkExport As System.Windows.Forms.CheckBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkReports = New System.Windows.Forms.CheckBox
		Me.chkExport = New System.Windows.Forms.CheckBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdBack = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		Me.chkReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReports.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReports.Location = New System.Drawing.Point(9, 123)
		Me.chkReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkReports.Name = "chkReports"
		Me.chkReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReports.Size = New System.Drawing.Size(272, 44)
		Me.chkReports.TabIndex = 5
		Me.chkReports.Text = "Save / Print move update reports"
		Me.chkReports.UseVisualStyleBackColor = False
		Me.chkExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkExport.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkExport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkExport.Location = New System.Drawing.Point(9, 79)
		Me.chkExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkExport.Name = "chkExport"
		Me.chkExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkExport.Size = New System.Drawing.Size(272, 44)
		Me.chkExport.TabIndex = 4
		Me.chkExport.Text = "Export move update values"
		Me.chkExport.UseVisualStyleBackColor = False
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(197, 5)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 3
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(104, 5)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 2
		Me.cmdNext.Text = "&Next  >"
		Me.cmdNext.UseVisualStyleBackColor = False
		Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(11, 5)
		Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 1
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(2, 2)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(289, 62)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Other move update Options"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Controls.Add(cmdNext)
		Me.Panel1.Controls.Add(cmdBack)
		Me.Panel1.Controls.Add(cmdCancel)
		Me.Panel1.Location = New System.Drawing.Point(0, 219)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(291, 43)
		Me.Panel1.TabIndex = 7
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7, 16)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.CancelButton = cmdCancel
		Me.ClientSize = New System.Drawing.Size(293, 262)
		Me.ControlBox = False
		Me.Controls.Add(Panel1)
		Me.Controls.Add(chkReports)
		Me.Controls.Add(chkExport)
		Me.Controls.Add(Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormNCOAchoose"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Job Wizard - Move Update"
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region 
End Class
