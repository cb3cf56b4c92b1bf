<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectFields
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
	Public WithEvents cmbName3 As System.Windows.Forms.ComboBox
	Public WithEvents cmbName2 As System.Windows.Forms.ComboBox
	Public WithEvents optCityProvPC0 As System.Windows.Forms.RadioButton
	Public WithEvents optCityProvPC1 As System.Windows.Forms.RadioButton
	Public WithEvents optCityProvPC2 As System.Windows.Forms.RadioButton
	Public WithEvents cmbField3 As System.Windows.Forms.ComboBox
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmbField2 As System.Windows.Forms.ComboBox
	Public WithEvents cmbField1 As System.Windows.Forms.ComboBox
	Public WithEvents lblName3 As System.Windows.Forms.Label
	Public WithEvents lblName2 As System.Windows.Forms.Label
	Public WithEvents lblFileName As System.Windows.Forms.Label
	Public WithEvents lblJobName As System.Windows.Forms.Label
	Public WithEvents lblField3 As System.Windows.Forms.Label
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	Public WithEvents lblField2 As System.Windows.Forms.Label
	Public WithEvents lblField1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmbName3 = New System.Windows.Forms.ComboBox()
		Me.cmbName2 = New System.Windows.Forms.ComboBox()
		Me.optCityProvPC0 = New System.Windows.Forms.RadioButton()
		Me.optCityProvPC1 = New System.Windows.Forms.RadioButton()
		Me.optCityProvPC2 = New System.Windows.Forms.RadioButton()
		Me.cmbField3 = New System.Windows.Forms.ComboBox()
		Me.cmdBack = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmbField2 = New System.Windows.Forms.ComboBox()
		Me.cmbField1 = New System.Windows.Forms.ComboBox()
		Me.lblName3 = New System.Windows.Forms.Label()
		Me.lblName2 = New System.Windows.Forms.Label()
		Me.lblFileName = New System.Windows.Forms.Label()
		Me.lblJobName = New System.Windows.Forms.Label()
		Me.lblField3 = New System.Windows.Forms.Label()
		Me.lblInstructions = New System.Windows.Forms.Label()
		Me.lblField2 = New System.Windows.Forms.Label()
		Me.lblField1 = New System.Windows.Forms.Label()
		Me.MSHFlexGrid1 = New System.Windows.Forms.DataGridView()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmbName3
		'
		Me.cmbName3.BackColor = System.Drawing.SystemColors.Window
		Me.cmbName3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbName3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbName3.Location = New System.Drawing.Point(253, 345)
		Me.cmbName3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbName3.Name = "cmbName3"
		Me.cmbName3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbName3.Size = New System.Drawing.Size(219, 24)
		Me.cmbName3.TabIndex = 19
		Me.cmbName3.Visible = False
		'
		'cmbName2
		'
		Me.cmbName2.BackColor = System.Drawing.SystemColors.Window
		Me.cmbName2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbName2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbName2.Location = New System.Drawing.Point(253, 285)
		Me.cmbName2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbName2.Name = "cmbName2"
		Me.cmbName2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbName2.Size = New System.Drawing.Size(219, 24)
		Me.cmbName2.TabIndex = 18
		Me.cmbName2.Visible = False
		'
		'optCityProvPC0
		'
		Me.optCityProvPC0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optCityProvPC0.Checked = True
		Me.optCityProvPC0.Cursor = System.Windows.Forms.Cursors.Default
		Me.optCityProvPC0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optCityProvPC0.Location = New System.Drawing.Point(150, 215)
		Me.optCityProvPC0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optCityProvPC0.Name = "optCityProvPC0"
		Me.optCityProvPC0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optCityProvPC0.Size = New System.Drawing.Size(268, 21)
		Me.optCityProvPC0.TabIndex = 11
		Me.optCityProvPC0.TabStop = True
		Me.optCityProvPC0.Text = "In separate columns"
		Me.optCityProvPC0.UseVisualStyleBackColor = False
		Me.optCityProvPC0.Visible = False
		'
		'optCityProvPC1
		'
		Me.optCityProvPC1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optCityProvPC1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optCityProvPC1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optCityProvPC1.Location = New System.Drawing.Point(150, 245)
		Me.optCityProvPC1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optCityProvPC1.Name = "optCityProvPC1"
		Me.optCityProvPC1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optCityProvPC1.Size = New System.Drawing.Size(268, 21)
		Me.optCityProvPC1.TabIndex = 12
		Me.optCityProvPC1.Text = "City and Province in one column"
		Me.optCityProvPC1.UseVisualStyleBackColor = False
		Me.optCityProvPC1.Visible = False
		'
		'optCityProvPC2
		'
		Me.optCityProvPC2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optCityProvPC2.Cursor = System.Windows.Forms.Cursors.Default
		Me.optCityProvPC2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optCityProvPC2.Location = New System.Drawing.Point(150, 274)
		Me.optCityProvPC2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optCityProvPC2.Name = "optCityProvPC2"
		Me.optCityProvPC2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optCityProvPC2.Size = New System.Drawing.Size(268, 21)
		Me.optCityProvPC2.TabIndex = 13
		Me.optCityProvPC2.Text = "All in the same column"
		Me.optCityProvPC2.UseVisualStyleBackColor = False
		Me.optCityProvPC2.Visible = False
		'
		'cmbField3
		'
		Me.cmbField3.BackColor = System.Drawing.SystemColors.Window
		Me.cmbField3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbField3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbField3.Location = New System.Drawing.Point(253, 218)
		Me.cmbField3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbField3.Name = "cmbField3"
		Me.cmbField3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbField3.Size = New System.Drawing.Size(219, 24)
		Me.cmbField3.TabIndex = 2
		Me.cmbField3.Visible = False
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
		Me.cmdBack.TabIndex = 5
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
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
		Me.cmdNext.Text = "&Next  >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmbField2
		'
		Me.cmbField2.BackColor = System.Drawing.SystemColors.Window
		Me.cmbField2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbField2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbField2.Location = New System.Drawing.Point(7, 285)
		Me.cmbField2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbField2.Name = "cmbField2"
		Me.cmbField2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbField2.Size = New System.Drawing.Size(219, 24)
		Me.cmbField2.TabIndex = 1
		'
		'cmbField1
		'
		Me.cmbField1.BackColor = System.Drawing.SystemColors.Window
		Me.cmbField1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbField1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbField1.Location = New System.Drawing.Point(7, 218)
		Me.cmbField1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbField1.Name = "cmbField1"
		Me.cmbField1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbField1.Size = New System.Drawing.Size(219, 24)
		Me.cmbField1.TabIndex = 0
		'
		'lblName3
		'
		Me.lblName3.BackColor = System.Drawing.Color.Transparent
		Me.lblName3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblName3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblName3.Location = New System.Drawing.Point(253, 325)
		Me.lblName3.Name = "lblName3"
		Me.lblName3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblName3.Size = New System.Drawing.Size(188, 21)
		Me.lblName3.TabIndex = 6
		Me.lblName3.Text = "Name3 (Optional)"
		Me.lblName3.Visible = False
		'
		'lblName2
		'
		Me.lblName2.BackColor = System.Drawing.Color.Transparent
		Me.lblName2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblName2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblName2.Location = New System.Drawing.Point(253, 249)
		Me.lblName2.Name = "lblName2"
		Me.lblName2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblName2.Size = New System.Drawing.Size(188, 32)
		Me.lblName2.TabIndex = 20
		Me.lblName2.Text = "Name2 (Optional)"
		Me.lblName2.Visible = False
		'
		'lblFileName
		'
		Me.lblFileName.BackColor = System.Drawing.Color.Transparent
		Me.lblFileName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFileName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFileName.Location = New System.Drawing.Point(65, 39)
		Me.lblFileName.Name = "lblFileName"
		Me.lblFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFileName.Size = New System.Drawing.Size(290, 41)
		Me.lblFileName.TabIndex = 17
		'
		'lblJobName
		'
		Me.lblJobName.BackColor = System.Drawing.Color.Transparent
		Me.lblJobName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblJobName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblJobName.Location = New System.Drawing.Point(65, 10)
		Me.lblJobName.Name = "lblJobName"
		Me.lblJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblJobName.Size = New System.Drawing.Size(290, 21)
		Me.lblJobName.TabIndex = 15
		'
		'lblField3
		'
		Me.lblField3.BackColor = System.Drawing.Color.Transparent
		Me.lblField3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblField3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblField3.Location = New System.Drawing.Point(253, 185)
		Me.lblField3.Name = "lblField3"
		Me.lblField3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblField3.Size = New System.Drawing.Size(188, 36)
		Me.lblField3.TabIndex = 10
		Me.lblField3.Text = "Name1"
		'
		'lblInstructions
		'
		Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
		Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblInstructions.Location = New System.Drawing.Point(7, 141)
		Me.lblInstructions.Name = "lblInstructions"
		Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInstructions.Size = New System.Drawing.Size(465, 39)
		Me.lblInstructions.TabIndex = 9
		Me.lblInstructions.Text = "Select the fields that contain the ZIP + 4, the Delivery Point and the Carrier R" &
    "oute"
		Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblField2
		'
		Me.lblField2.BackColor = System.Drawing.Color.Transparent
		Me.lblField2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblField2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblField2.Location = New System.Drawing.Point(7, 249)
		Me.lblField2.Name = "lblField2"
		Me.lblField2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblField2.Size = New System.Drawing.Size(188, 32)
		Me.lblField2.TabIndex = 8
		Me.lblField2.Text = "Address 2 (optional)"
		'
		'lblField1
		'
		Me.lblField1.BackColor = System.Drawing.Color.Transparent
		Me.lblField1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblField1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblField1.Location = New System.Drawing.Point(7, 185)
		Me.lblField1.Name = "lblField1"
		Me.lblField1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblField1.Size = New System.Drawing.Size(188, 36)
		Me.lblField1.TabIndex = 7
		Me.lblField1.Text = "Address 1"
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(7, 9)
		Me.MSHFlexGrid1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(465, 128)
		Me.MSHFlexGrid1.TabIndex = 21
		'
		'FormSelectFields
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(484, 412)
		Me.ControlBox = False
		Me.Controls.Add(Me.MSHFlexGrid1)
		Me.Controls.Add(Me.cmbName3)
		Me.Controls.Add(Me.cmbName2)
		Me.Controls.Add(Me.optCityProvPC2)
		Me.Controls.Add(Me.optCityProvPC1)
		Me.Controls.Add(Me.optCityProvPC0)
		Me.Controls.Add(Me.cmbField3)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmbField2)
		Me.Controls.Add(Me.cmbField1)
		Me.Controls.Add(Me.lblName3)
		Me.Controls.Add(Me.lblName2)
		Me.Controls.Add(Me.lblFileName)
		Me.Controls.Add(Me.lblJobName)
		Me.Controls.Add(Me.lblField3)
		Me.Controls.Add(Me.lblInstructions)
		Me.Controls.Add(Me.lblField2)
		Me.Controls.Add(Me.lblField1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormSelectFields"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Job Wizard"
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
	Friend WithEvents MSHFlexGrid1 As System.Windows.Forms.DataGridView
End Class
