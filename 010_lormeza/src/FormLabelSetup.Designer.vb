<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormLabelSetup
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
	Public WithEvents txtFontSize As System.Windows.Forms.TextBox
	Public WithEvents cmdTemplateDelete As System.Windows.Forms.Button
	Public WithEvents cmdTemplateSave As System.Windows.Forms.Button
	Public WithEvents cmbTemplate As System.Windows.Forms.ComboBox
	Public WithEvents lstFields As System.Windows.Forms.ListBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txtAddressInfo As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtFontSize = New System.Windows.Forms.TextBox
		Me.cmdTemplateDelete = New System.Windows.Forms.Button
		Me.cmdTemplateSave = New System.Windows.Forms.Button
		Me.cmbTemplate = New System.Windows.Forms.ComboBox
		Me.lstFields = New System.Windows.Forms.ListBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.txtAddressInfo = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.txtFontSize.AcceptsReturn = True
		Me.txtFontSize.BackColor = System.Drawing.SystemColors.Window
		Me.txtFontSize.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFontSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFontSize.Location = New System.Drawing.Point(252, 9)
		Me.txtFontSize.Margin = New System.Windows.Forms.Padding(4)
		Me.txtFontSize.MaxLength = 0
		Me.txtFontSize.Name = "txtFontSize"
		Me.txtFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFontSize.Size = New System.Drawing.Size(75, 23)
		Me.txtFontSize.TabIndex = 16
		Me.txtFontSize.Text = "10"
		Me.cmdTemplateDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdTemplateDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTemplateDelete.ForeColor = System.Drawing.Color.White
		Me.cmdTemplateDelete.Location = New System.Drawing.Point(280, 338)
		Me.cmdTemplateDelete.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdTemplateDelete.Name = "cmdTemplateDelete"
		Me.cmdTemplateDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTemplateDelete.Size = New System.Drawing.Size(85, 26)
		Me.cmdTemplateDelete.TabIndex = 14
		Me.cmdTemplateDelete.Text = "Delete"
		Me.cmdTemplateDelete.UseVisualStyleBackColor = False
		Me.cmdTemplateSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdTemplateSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTemplateSave.ForeColor = System.Drawing.Color.White
		Me.cmdTemplateSave.Location = New System.Drawing.Point(177, 338)
		Me.cmdTemplateSave.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdTemplateSave.Name = "cmdTemplateSave"
		Me.cmdTemplateSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTemplateSave.Size = New System.Drawing.Size(94, 26)
		Me.cmdTemplateSave.TabIndex = 13
		Me.cmdTemplateSave.Text = "Save"
		Me.cmdTemplateSave.UseVisualStyleBackColor = False
		Me.cmbTemplate.BackColor = System.Drawing.SystemColors.Window
		Me.cmbTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbTemplate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbTemplate.Location = New System.Drawing.Point(177, 309)
		Me.cmbTemplate.Margin = New System.Windows.Forms.Padding(4)
		Me.cmbTemplate.Name = "cmbTemplate"
		Me.cmbTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbTemplate.Size = New System.Drawing.Size(262, 24)
		Me.cmbTemplate.TabIndex = 11
		Me.lstFields.BackColor = System.Drawing.SystemColors.Window
		Me.lstFields.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstFields.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstFields.ItemHeight = 16
		Me.lstFields.Location = New System.Drawing.Point(0, 0)
		Me.lstFields.Margin = New System.Windows.Forms.Padding(4)
		Me.lstFields.Name = "lstFields"
		Me.lstFields.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstFields.Size = New System.Drawing.Size(168, 356)
		Me.lstFields.TabIndex = 3
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(448, 334)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(76, 31)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.Color.White
		Me.cmdOK.Location = New System.Drawing.Point(448, 295)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(76, 31)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me.txtAddressInfo.AcceptsReturn = True
		Me.txtAddressInfo.BackColor = System.Drawing.SystemColors.Window
		Me.txtAddressInfo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAddressInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAddressInfo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAddressInfo.Location = New System.Drawing.Point(177, 40)
		Me.txtAddressInfo.Margin = New System.Windows.Forms.Padding(4)
		Me.txtAddressInfo.MaxLength = 0
		Me.txtAddressInfo.Multiline = True
		Me.txtAddressInfo.Name = "txtAddressInfo"
		Me.txtAddressInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAddressInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtAddressInfo.Size = New System.Drawing.Size(346, 236)
		Me.txtAddressInfo.TabIndex = 0
		Me.txtAddressInfo.WordWrap = False
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(177, 9)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(66, 21)
		Me.Label2.TabIndex = 15
		Me.Label2.Text = "Font Size:"
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(177, 289)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(85, 21)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Template"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(528, 372)
		Me.Controls.Add(txtFontSize)
		Me.Controls.Add(cmdTemplateDelete)
		Me.Controls.Add(cmdTemplateSave)
		Me.Controls.Add(cmbTemplate)
		Me.Controls.Add(lstFields)
		Me.Controls.Add(cmdCancel)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(txtAddressInfo)
		Me.Controls.Add(Label2)
		Me.Controls.Add(Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormLabelSetup"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Address Block"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
