<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormNCOA
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents lstAllFields As System.Windows.Forms.ListBox
	Public WithEvents txtNames As System.Windows.Forms.TextBox
	Public WithEvents _cmbNcoaCombos_4 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNcoaCombos_3 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNcoaCombos_2 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNcoaCombos_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNcoaCombos_0 As System.Windows.Forms.ComboBox
	Public WithEvents optSeperate As System.Windows.Forms.RadioButton
	Public WithEvents optCombined As System.Windows.Forms.RadioButton
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblFirstName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lstAllFields = New System.Windows.Forms.ListBox()
		Me.txtNames = New System.Windows.Forms.TextBox()
		Me._cmbNcoaCombos_4 = New System.Windows.Forms.ComboBox()
		Me._cmbNcoaCombos_3 = New System.Windows.Forms.ComboBox()
		Me._cmbNcoaCombos_2 = New System.Windows.Forms.ComboBox()
		Me._cmbNcoaCombos_1 = New System.Windows.Forms.ComboBox()
		Me._cmbNcoaCombos_0 = New System.Windows.Forms.ComboBox()
		Me.optSeperate = New System.Windows.Forms.RadioButton()
		Me.optCombined = New System.Windows.Forms.RadioButton()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdBack = New System.Windows.Forms.Button()
		Me.lblInstructions = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lblFirstName = New System.Windows.Forms.Label()
		Me.gridView = New System.Windows.Forms.DataGridView()
		Me.Panel1 = New System.Windows.Forms.Panel()
		CType(Me.gridView, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'lstAllFields
		'
		Me.lstAllFields.BackColor = System.Drawing.SystemColors.Window
		Me.lstAllFields.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstAllFields.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstAllFields.ItemHeight = 16
		Me.lstAllFields.Location = New System.Drawing.Point(373, 0)
		Me.lstAllFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.lstAllFields.Name = "lstAllFields"
		Me.lstAllFields.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstAllFields.Size = New System.Drawing.Size(271, 404)
		Me.lstAllFields.TabIndex = 17
		'
		'txtNames
		'
		Me.txtNames.AcceptsReturn = True
		Me.txtNames.BackColor = System.Drawing.SystemColors.Window
		Me.txtNames.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNames.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNames.Location = New System.Drawing.Point(128, 251)
		Me.txtNames.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtNames.MaxLength = 0
		Me.txtNames.Name = "txtNames"
		Me.txtNames.ReadOnly = True
		Me.txtNames.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNames.Size = New System.Drawing.Size(215, 23)
		Me.txtNames.TabIndex = 15
		Me.txtNames.Visible = False
		'
		'_cmbNcoaCombos_4
		'
		Me._cmbNcoaCombos_4.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNcoaCombos_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNcoaCombos_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmbNcoaCombos_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cmbNcoaCombos_4.Location = New System.Drawing.Point(128, 409)
		Me._cmbNcoaCombos_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._cmbNcoaCombos_4.Name = "_cmbNcoaCombos_4"
		Me._cmbNcoaCombos_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNcoaCombos_4.Size = New System.Drawing.Size(215, 24)
		Me._cmbNcoaCombos_4.TabIndex = 14
		'
		'_cmbNcoaCombos_3
		'
		Me._cmbNcoaCombos_3.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNcoaCombos_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNcoaCombos_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmbNcoaCombos_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cmbNcoaCombos_3.Location = New System.Drawing.Point(128, 369)
		Me._cmbNcoaCombos_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._cmbNcoaCombos_3.Name = "_cmbNcoaCombos_3"
		Me._cmbNcoaCombos_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNcoaCombos_3.Size = New System.Drawing.Size(215, 24)
		Me._cmbNcoaCombos_3.TabIndex = 13
		'
		'_cmbNcoaCombos_2
		'
		Me._cmbNcoaCombos_2.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNcoaCombos_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNcoaCombos_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmbNcoaCombos_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cmbNcoaCombos_2.Location = New System.Drawing.Point(128, 330)
		Me._cmbNcoaCombos_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._cmbNcoaCombos_2.Name = "_cmbNcoaCombos_2"
		Me._cmbNcoaCombos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNcoaCombos_2.Size = New System.Drawing.Size(215, 24)
		Me._cmbNcoaCombos_2.TabIndex = 12
		'
		'_cmbNcoaCombos_1
		'
		Me._cmbNcoaCombos_1.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNcoaCombos_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNcoaCombos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmbNcoaCombos_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cmbNcoaCombos_1.Location = New System.Drawing.Point(128, 291)
		Me._cmbNcoaCombos_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._cmbNcoaCombos_1.Name = "_cmbNcoaCombos_1"
		Me._cmbNcoaCombos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNcoaCombos_1.Size = New System.Drawing.Size(215, 24)
		Me._cmbNcoaCombos_1.TabIndex = 11
		'
		'_cmbNcoaCombos_0
		'
		Me._cmbNcoaCombos_0.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNcoaCombos_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNcoaCombos_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmbNcoaCombos_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cmbNcoaCombos_0.Location = New System.Drawing.Point(128, 251)
		Me._cmbNcoaCombos_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._cmbNcoaCombos_0.Name = "_cmbNcoaCombos_0"
		Me._cmbNcoaCombos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNcoaCombos_0.Size = New System.Drawing.Size(215, 24)
		Me._cmbNcoaCombos_0.TabIndex = 3
		'
		'optSeperate
		'
		Me.optSeperate.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optSeperate.Checked = True
		Me.optSeperate.Cursor = System.Windows.Forms.Cursors.Default
		Me.optSeperate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSeperate.Location = New System.Drawing.Point(9, 207)
		Me.optSeperate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optSeperate.Name = "optSeperate"
		Me.optSeperate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optSeperate.Size = New System.Drawing.Size(169, 40)
		Me.optSeperate.TabIndex = 5
		Me.optSeperate.TabStop = True
		Me.optSeperate.Text = "Separate Name Fields"
		Me.optSeperate.UseVisualStyleBackColor = False
		'
		'optCombined
		'
		Me.optCombined.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optCombined.Cursor = System.Windows.Forms.Cursors.Default
		Me.optCombined.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optCombined.Location = New System.Drawing.Point(187, 207)
		Me.optCombined.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optCombined.Name = "optCombined"
		Me.optCombined.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optCombined.Size = New System.Drawing.Size(169, 40)
		Me.optCombined.TabIndex = 4
		Me.optCombined.TabStop = True
		Me.optCombined.Text = "Combined Name Fields"
		Me.optCombined.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(172, 4)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 2
		Me.cmdNext.Text = "&Next  >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(266, 4)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdBack
		'
		Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(79, 4)
		Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 0
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'lblInstructions
		'
		Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
		Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblInstructions.Location = New System.Drawing.Point(9, 158)
		Me.lblInstructions.Name = "lblInstructions"
		Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInstructions.Size = New System.Drawing.Size(337, 40)
		Me.lblInstructions.TabIndex = 16
		Me.lblInstructions.Text = "Select the fields which contain the name information"
		Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(6, 409)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(113, 40)
		Me.Label5.TabIndex = 10
		Me.Label5.Text = "Company Name:"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(6, 369)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(113, 40)
		Me.Label4.TabIndex = 9
		Me.Label4.Text = "Name Suffix:"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(6, 330)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(113, 40)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "Last Name:"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(6, 291)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(113, 40)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "Middle Name:"
		'
		'lblFirstName
		'
		Me.lblFirstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblFirstName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFirstName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFirstName.Location = New System.Drawing.Point(6, 251)
		Me.lblFirstName.Name = "lblFirstName"
		Me.lblFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFirstName.Size = New System.Drawing.Size(113, 40)
		Me.lblFirstName.TabIndex = 6
		Me.lblFirstName.Text = "First Name:"
		'
		'gridView
		'
		Me.gridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.gridView.Location = New System.Drawing.Point(9, 3)
		Me.gridView.Name = "gridView"
		Me.gridView.Size = New System.Drawing.Size(337, 142)
		Me.gridView.TabIndex = 20
		'
		'Panel1
		'
		Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Controls.Add(Me.cmdNext)
		Me.Panel1.Controls.Add(Me.cmdBack)
		Me.Panel1.Controls.Add(Me.cmdCancel)
		Me.Panel1.Location = New System.Drawing.Point(0, 449)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(357, 40)
		Me.Panel1.TabIndex = 21
		'
		'FormNCOA
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(358, 489)
		Me.ControlBox = False
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.gridView)
		Me.Controls.Add(Me.lstAllFields)
		Me.Controls.Add(Me.txtNames)
		Me.Controls.Add(Me._cmbNcoaCombos_4)
		Me.Controls.Add(Me._cmbNcoaCombos_3)
		Me.Controls.Add(Me._cmbNcoaCombos_2)
		Me.Controls.Add(Me._cmbNcoaCombos_1)
		Me.Controls.Add(Me.optSeperate)
		Me.Controls.Add(Me.optCombined)
		Me.Controls.Add(Me._cmbNcoaCombos_0)
		Me.Controls.Add(Me.lblInstructions)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.lblFirstName)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormNCOA"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Job Wizard - Move Update"
		CType(Me.gridView, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents gridView As DataGridView
	Friend WithEvents Panel1 As Panel
#End Region
End Class
