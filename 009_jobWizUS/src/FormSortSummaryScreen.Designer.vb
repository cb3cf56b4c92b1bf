<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormSortSummaryScreen
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents cmdSaveTemplate As System.Windows.Forms.Button
	Public WithEvents cmdCFGout As System.Windows.Forms.Button
	Public WithEvents cmdIntCfgOut As System.Windows.Forms.Button
	Public WithEvents rtbSortSummary As System.Windows.Forms.RichTextBox
	Public WithEvents frmSortSummary As System.Windows.Forms.GroupBox
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents picBack As System.Windows.Forms.PictureBox
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSortSummaryScreen))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.frmSortSummary = New System.Windows.Forms.GroupBox
		Me.rtbSortSummary = New System.Windows.Forms.RichTextBox
		Me.cmdSaveTemplate = New System.Windows.Forms.Button
		Me.cmdCFGout = New System.Windows.Forms.Button
		Me.cmdIntCfgOut = New System.Windows.Forms.Button
		Me.cmdBack = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.picBack = New System.Windows.Forms.PictureBox
		Me.lblInstructions = New System.Windows.Forms.Label
		Me.frmSortSummary.SuspendLayout()
		CType(Me.picBack, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'frmSortSummary
		'
		Me.frmSortSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.frmSortSummary.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmSortSummary.Controls.Add(Me.rtbSortSummary)
		Me.frmSortSummary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmSortSummary.Location = New System.Drawing.Point(9, 87)
		Me.frmSortSummary.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmSortSummary.Name = "frmSortSummary"
		Me.frmSortSummary.Padding = New System.Windows.Forms.Padding(0)
		Me.frmSortSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmSortSummary.Size = New System.Drawing.Size(469, 280)
		Me.frmSortSummary.TabIndex = 6
		Me.frmSortSummary.TabStop = False
		Me.frmSortSummary.Text = "Sort Parameters Summary"
		'
		'rtbSortSummary
		'
		Me.rtbSortSummary.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.rtbSortSummary.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.rtbSortSummary.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rtbSortSummary.Location = New System.Drawing.Point(9, 20)
		Me.rtbSortSummary.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.rtbSortSummary.Name = "rtbSortSummary"
		Me.rtbSortSummary.ReadOnly = True
		Me.rtbSortSummary.RightMargin = 434
		Me.rtbSortSummary.Size = New System.Drawing.Size(454, 256)
		Me.rtbSortSummary.TabIndex = 9
		Me.rtbSortSummary.Text = "Testing how far this should honestly be stretched, probably to about here and no " & _
			"farther."
		'
		'cmdSaveTemplate
		'
		Me.cmdSaveTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSaveTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveTemplate.ForeColor = System.Drawing.Color.White
		Me.cmdSaveTemplate.Location = New System.Drawing.Point(9, 375)
		Me.cmdSaveTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
		Me.cmdSaveTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveTemplate.Size = New System.Drawing.Size(113, 31)
		Me.cmdSaveTemplate.TabIndex = 7
		Me.cmdSaveTemplate.Text = "Save Template"
		Me.cmdSaveTemplate.UseVisualStyleBackColor = False
		'
		'cmdCFGout
		'
		Me.cmdCFGout.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCFGout.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCFGout.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCFGout.Location = New System.Drawing.Point(263, 425)
		Me.cmdCFGout.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCFGout.Name = "cmdCFGout"
		Me.cmdCFGout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCFGout.Size = New System.Drawing.Size(104, 21)
		Me.cmdCFGout.TabIndex = 10
		Me.cmdCFGout.Text = "Make Test CF&G"
		Me.cmdCFGout.UseVisualStyleBackColor = False
		'
		'cmdIntCfgOut
		'
		Me.cmdIntCfgOut.BackColor = System.Drawing.SystemColors.Control
		Me.cmdIntCfgOut.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIntCfgOut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdIntCfgOut.Location = New System.Drawing.Point(373, 425)
		Me.cmdIntCfgOut.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdIntCfgOut.Name = "cmdIntCfgOut"
		Me.cmdIntCfgOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdIntCfgOut.Size = New System.Drawing.Size(104, 21)
		Me.cmdIntCfgOut.TabIndex = 8
		Me.cmdIntCfgOut.Text = "Make Integration &Test CFG"
		Me.cmdIntCfgOut.UseVisualStyleBackColor = False
		'
		'cmdBack
		'
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(208, 375)
		Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 4
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(299, 375)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 3
		Me.cmdNext.Text = "Fi&nish"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'picBack
		'
		Me.picBack.BackColor = System.Drawing.SystemColors.Window
		Me.picBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.picBack.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picBack.Image = CType(resources.GetObject("picBack.Image"), System.Drawing.Image)
		Me.picBack.Location = New System.Drawing.Point(10, 11)
		Me.picBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.picBack.Name = "picBack"
		Me.picBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picBack.Size = New System.Drawing.Size(19, 21)
		Me.picBack.TabIndex = 5
		Me.picBack.TabStop = False
		'
		'lblInstructions
		'
		Me.lblInstructions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
		Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblInstructions.Location = New System.Drawing.Point(9, 10)
		Me.lblInstructions.Name = "lblInstructions"
		Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInstructions.Size = New System.Drawing.Size(469, 73)
		Me.lblInstructions.TabIndex = 0
		Me.lblInstructions.Text = "Select the type of sortation for this job"
		Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'FormSortSummaryScreen
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(484, 412)
		Me.ControlBox = False
		Me.Controls.Add(Me.frmSortSummary)
		Me.Controls.Add(Me.cmdSaveTemplate)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdCFGout)
		Me.Controls.Add(Me.cmdIntCfgOut)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.picBack)
		Me.Controls.Add(Me.lblInstructions)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormSortSummaryScreen"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Job Wizard"
		Me.frmSortSummary.ResumeLayout(False)
		CType(Me.picBack, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
