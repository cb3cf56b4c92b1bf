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
	Public WithEvents chkExpandAddressFields As System.Windows.Forms.CheckBox
	Public WithEvents txt2 As System.Windows.Forms.TextBox
	Public WithEvents txt1 As System.Windows.Forms.TextBox
	Public WithEvents cmbName3 As System.Windows.Forms.ComboBox
	Public WithEvents cmbName2 As System.Windows.Forms.ComboBox
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents _optCityProvPC_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optCityProvPC_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optCityProvPC_0 As System.Windows.Forms.RadioButton
    Public WithEvents cmbField3 As System.Windows.Forms.ComboBox
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmbField2 As System.Windows.Forms.ComboBox
    Public WithEvents cmbField1 As System.Windows.Forms.ComboBox
    Public WithEvents lblName3 As System.Windows.Forms.Label
    Public WithEvents lblName2 As System.Windows.Forms.Label
    Public WithEvents lblFileName As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblJobName As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblField3 As System.Windows.Forms.Label
    Public WithEvents lblInstructions As System.Windows.Forms.Label
    Public WithEvents lblField2 As System.Windows.Forms.Label
    Public WithEvents lblField1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSelectFields))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkExpandAddressFields = New System.Windows.Forms.CheckBox()
        Me.txt2 = New System.Windows.Forms.TextBox()
        Me.txt1 = New System.Windows.Forms.TextBox()
        Me.cmbName3 = New System.Windows.Forms.ComboBox()
        Me.cmbName2 = New System.Windows.Forms.ComboBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me._optCityProvPC_2 = New System.Windows.Forms.RadioButton()
        Me._optCityProvPC_1 = New System.Windows.Forms.RadioButton()
        Me._optCityProvPC_0 = New System.Windows.Forms.RadioButton()
        Me.cmbField3 = New System.Windows.Forms.ComboBox()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmbField2 = New System.Windows.Forms.ComboBox()
        Me.cmbField1 = New System.Windows.Forms.ComboBox()
        Me.lblName3 = New System.Windows.Forms.Label()
        Me.lblName2 = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblJobName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblField3 = New System.Windows.Forms.Label()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.lblField2 = New System.Windows.Forms.Label()
        Me.lblField1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dataGrid = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        CType(Me.dataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkExpandAddressFields
        '
        Me.chkExpandAddressFields.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
        Me.chkExpandAddressFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExpandAddressFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExpandAddressFields.Location = New System.Drawing.Point(19, 426)
        Me.chkExpandAddressFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExpandAddressFields.Name = "chkExpandAddressFields"
        Me.chkExpandAddressFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExpandAddressFields.Size = New System.Drawing.Size(328, 23)
        Me.chkExpandAddressFields.TabIndex = 24
        Me.chkExpandAddressFields.Text = "Expand Address Fields"
        Me.chkExpandAddressFields.UseVisualStyleBackColor = False
        Me.chkExpandAddressFields.Visible = False
        '
        'txt2
        '
        Me.txt2.AcceptsReturn = True
        Me.txt2.BackColor = System.Drawing.SystemColors.Window
        Me.txt2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt2.Location = New System.Drawing.Point(196, 315)
        Me.txt2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt2.MaxLength = 10
        Me.txt2.Name = "txt2"
        Me.txt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt2.Size = New System.Drawing.Size(75, 23)
        Me.txt2.TabIndex = 23
        '
        'txt1
        '
        Me.txt1.AcceptsReturn = True
        Me.txt1.BackColor = System.Drawing.SystemColors.Window
        Me.txt1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt1.Location = New System.Drawing.Point(196, 276)
        Me.txt1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt1.MaxLength = 10
        Me.txt1.Name = "txt1"
        Me.txt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt1.Size = New System.Drawing.Size(75, 23)
        Me.txt1.TabIndex = 22
        '
        'cmbName3
        '
        Me.cmbName3.BackColor = System.Drawing.SystemColors.Window
        Me.cmbName3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbName3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbName3.Location = New System.Drawing.Point(196, 394)
        Me.cmbName3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbName3.Name = "cmbName3"
        Me.cmbName3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbName3.Size = New System.Drawing.Size(159, 24)
        Me.cmbName3.TabIndex = 19
        Me.cmbName3.Visible = False
        '
        'cmbName2
        '
        Me.cmbName2.BackColor = System.Drawing.SystemColors.Window
        Me.cmbName2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbName2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbName2.Location = New System.Drawing.Point(196, 354)
        Me.cmbName2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbName2.Name = "cmbName2"
        Me.cmbName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbName2.Size = New System.Drawing.Size(159, 24)
        Me.cmbName2.TabIndex = 18
        Me.cmbName2.Visible = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.White
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(569, 118)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(48, 50)
        Me.cmdHelp.TabIndex = 13
        Me.cmdHelp.TabStop = False
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.UseVisualStyleBackColor = False
        Me.cmdHelp.Visible = False
        '
        '_optCityProvPC_2
        '
        Me._optCityProvPC_2.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
        Me._optCityProvPC_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCityProvPC_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optCityProvPC_2.Location = New System.Drawing.Point(420, 295)
        Me._optCityProvPC_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optCityProvPC_2.Name = "_optCityProvPC_2"
        Me._optCityProvPC_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCityProvPC_2.Size = New System.Drawing.Size(234, 21)
        Me._optCityProvPC_2.TabIndex = 12
        Me._optCityProvPC_2.Text = "All in the same column"
        Me._optCityProvPC_2.UseVisualStyleBackColor = False
        Me._optCityProvPC_2.Visible = False
        '
        '_optCityProvPC_1
        '
        Me._optCityProvPC_1.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
        Me._optCityProvPC_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCityProvPC_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optCityProvPC_1.Location = New System.Drawing.Point(420, 266)
        Me._optCityProvPC_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optCityProvPC_1.Name = "_optCityProvPC_1"
        Me._optCityProvPC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCityProvPC_1.Size = New System.Drawing.Size(234, 21)
        Me._optCityProvPC_1.TabIndex = 11
        Me._optCityProvPC_1.Text = "City and Province in one column"
        Me._optCityProvPC_1.UseVisualStyleBackColor = False
        Me._optCityProvPC_1.Visible = False
        '
        '_optCityProvPC_0
        '
        Me._optCityProvPC_0.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
        Me._optCityProvPC_0.Checked = True
        Me._optCityProvPC_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCityProvPC_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optCityProvPC_0.Location = New System.Drawing.Point(420, 236)
        Me._optCityProvPC_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optCityProvPC_0.Name = "_optCityProvPC_0"
        Me._optCityProvPC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCityProvPC_0.Size = New System.Drawing.Size(234, 21)
        Me._optCityProvPC_0.TabIndex = 10
        Me._optCityProvPC_0.TabStop = True
        Me._optCityProvPC_0.Text = "In separate columns"
        Me._optCityProvPC_0.UseVisualStyleBackColor = False
        Me._optCityProvPC_0.Visible = False
        '
        'cmbField3
        '
        Me.cmbField3.BackColor = System.Drawing.SystemColors.Window
        Me.cmbField3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbField3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField3.Location = New System.Drawing.Point(196, 315)
        Me.cmbField3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbField3.Name = "cmbField3"
        Me.cmbField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField3.Size = New System.Drawing.Size(159, 24)
        Me.cmbField3.TabIndex = 2
        Me.cmbField3.Visible = False
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(28, 104, 159)
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(82, 4)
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
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(28, 104, 159)
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(269, 4)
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
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(28, 104, 159)
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(175, 4)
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
        Me.cmbField2.Location = New System.Drawing.Point(196, 276)
        Me.cmbField2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbField2.Name = "cmbField2"
        Me.cmbField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField2.Size = New System.Drawing.Size(159, 24)
        Me.cmbField2.TabIndex = 1
        '
        'cmbField1
        '
        Me.cmbField1.BackColor = System.Drawing.SystemColors.Window
        Me.cmbField1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbField1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField1.Location = New System.Drawing.Point(196, 236)
        Me.cmbField1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbField1.Name = "cmbField1"
        Me.cmbField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField1.Size = New System.Drawing.Size(159, 24)
        Me.cmbField1.TabIndex = 0
        '
        'lblName3
        '
        Me.lblName3.BackColor = System.Drawing.Color.Transparent
        Me.lblName3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName3.Location = New System.Drawing.Point(9, 394)
        Me.lblName3.Name = "lblName3"
        Me.lblName3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName3.Size = New System.Drawing.Size(181, 21)
        Me.lblName3.TabIndex = 21
        Me.lblName3.Text = "Name3 (Optional)"
        Me.lblName3.Visible = False
        '
        'lblName2
        '
        Me.lblName2.BackColor = System.Drawing.Color.Transparent
        Me.lblName2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName2.Location = New System.Drawing.Point(9, 354)
        Me.lblName2.Name = "lblName2"
        Me.lblName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName2.Size = New System.Drawing.Size(181, 21)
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
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(19, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(29, 21)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "File:"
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(19, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(29, 21)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Job:"
        '
        'lblField3
        '
        Me.lblField3.BackColor = System.Drawing.Color.Transparent
        Me.lblField3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField3.Location = New System.Drawing.Point(9, 315)
        Me.lblField3.Name = "lblField3"
        Me.lblField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField3.Size = New System.Drawing.Size(181, 21)
        Me.lblField3.TabIndex = 9
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
        Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(9, 167)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(346, 60)
        Me.lblInstructions.TabIndex = 8
        Me.lblInstructions.Text = "Select the fields which contain the Address information"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblField2
        '
        Me.lblField2.BackColor = System.Drawing.Color.Transparent
        Me.lblField2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField2.Location = New System.Drawing.Point(9, 276)
        Me.lblField2.Name = "lblField2"
        Me.lblField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField2.Size = New System.Drawing.Size(181, 21)
        Me.lblField2.TabIndex = 7
        Me.lblField2.Text = "Address 2 (optional)"
        '
        'lblField1
        '
        Me.lblField1.BackColor = System.Drawing.Color.Transparent
        Me.lblField1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField1.Location = New System.Drawing.Point(9, 236)
        Me.lblField1.Name = "lblField1"
        Me.lblField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField1.Size = New System.Drawing.Size(181, 21)
        Me.lblField1.TabIndex = 6
        Me.lblField1.Text = "Address 1"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 449)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 42)
        Me.Panel1.TabIndex = 26
        '
        'dataGrid
        '
        Me.dataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGrid.Location = New System.Drawing.Point(9, 4)
        Me.dataGrid.Name = "dataGrid"
        Me.dataGrid.Size = New System.Drawing.Size(346, 160)
        Me.dataGrid.TabIndex = 27
        '
        'FormSelectFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(365, 491)
        Me.ControlBox = False
        Me.Controls.Add(Me.dataGrid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkExpandAddressFields)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.cmbName3)
        Me.Controls.Add(Me.cmbName2)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me._optCityProvPC_2)
        Me.Controls.Add(Me._optCityProvPC_1)
        Me.Controls.Add(Me._optCityProvPC_0)
        Me.Controls.Add(Me.cmbField3)
        Me.Controls.Add(Me.cmbField2)
        Me.Controls.Add(Me.cmbField1)
        Me.Controls.Add(Me.lblName3)
        Me.Controls.Add(Me.lblName2)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblJobName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblField3)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.lblField2)
        Me.Controls.Add(Me.lblField1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectFields"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dataGrid As DataGridView
End Class
