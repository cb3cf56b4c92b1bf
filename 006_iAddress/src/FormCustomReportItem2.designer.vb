<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCustomReportItem2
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
	Public WithEvents optFixedLength As System.Windows.Forms.RadioButton
	Public WithEvents optTabSeparated As System.Windows.Forms.RadioButton
	Public WithEvents chkShowHeader As System.Windows.Forms.CheckBox
	Public WithEvents cmbTables As System.Windows.Forms.ComboBox
	Public WithEvents txtSQL As System.Windows.Forms.TextBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdCreate As System.Windows.Forms.Button
	Public WithEvents lstFields As System.Windows.Forms.ListBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCustomReportItem2))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.optFixedLength = New System.Windows.Forms.RadioButton()
    Me.optTabSeparated = New System.Windows.Forms.RadioButton()
    Me.chkShowHeader = New System.Windows.Forms.CheckBox()
    Me.cmbTables = New System.Windows.Forms.ComboBox()
    Me.txtSQL = New System.Windows.Forms.TextBox()
    Me.cmdCancel = New System.Windows.Forms.Button()
    Me.cmdCreate = New System.Windows.Forms.Button()
    Me.lstFields = New System.Windows.Forms.ListBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'optFixedLength
    '
    Me.optFixedLength.BackColor = System.Drawing.Color.White
    Me.optFixedLength.Cursor = System.Windows.Forms.Cursors.Default
    Me.optFixedLength.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optFixedLength.Location = New System.Drawing.Point(212, 54)
    Me.optFixedLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.optFixedLength.Name = "optFixedLength"
    Me.optFixedLength.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.optFixedLength.Size = New System.Drawing.Size(312, 22)
    Me.optFixedLength.TabIndex = 10
    Me.optFixedLength.TabStop = True
    Me.optFixedLength.Text = "Fixed Length"
    Me.optFixedLength.UseVisualStyleBackColor = False
    '
    'optTabSeparated
    '
    Me.optTabSeparated.BackColor = System.Drawing.Color.White
    Me.optTabSeparated.Checked = True
    Me.optTabSeparated.Cursor = System.Windows.Forms.Cursors.Default
    Me.optTabSeparated.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optTabSeparated.Location = New System.Drawing.Point(212, 32)
    Me.optTabSeparated.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.optTabSeparated.Name = "optTabSeparated"
    Me.optTabSeparated.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.optTabSeparated.Size = New System.Drawing.Size(312, 22)
    Me.optTabSeparated.TabIndex = 9
    Me.optTabSeparated.TabStop = True
    Me.optTabSeparated.Text = "Tab Separated"
    Me.optTabSeparated.UseVisualStyleBackColor = False
    '
    'chkShowHeader
    '
    Me.chkShowHeader.BackColor = System.Drawing.Color.White
    Me.chkShowHeader.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkShowHeader.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkShowHeader.Location = New System.Drawing.Point(212, 10)
    Me.chkShowHeader.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.chkShowHeader.Name = "chkShowHeader"
    Me.chkShowHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkShowHeader.Size = New System.Drawing.Size(308, 22)
    Me.chkShowHeader.TabIndex = 8
    Me.chkShowHeader.Text = "Show Field Headers"
    Me.chkShowHeader.UseVisualStyleBackColor = False
    '
    'cmbTables
    '
    Me.cmbTables.BackColor = System.Drawing.SystemColors.Window
    Me.cmbTables.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbTables.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbTables.Items.AddRange(New Object() {"addlist"})
    Me.cmbTables.Location = New System.Drawing.Point(6, 30)
    Me.cmbTables.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.cmbTables.Name = "cmbTables"
    Me.cmbTables.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbTables.Size = New System.Drawing.Size(194, 24)
    Me.cmbTables.TabIndex = 4
    '
    'txtSQL
    '
    Me.txtSQL.AcceptsReturn = True
    Me.txtSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtSQL.BackColor = System.Drawing.SystemColors.Window
    Me.txtSQL.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtSQL.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtSQL.Location = New System.Drawing.Point(212, 96)
    Me.txtSQL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.txtSQL.MaxLength = 0
    Me.txtSQL.Multiline = True
    Me.txtSQL.Name = "txtSQL"
    Me.txtSQL.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtSQL.Size = New System.Drawing.Size(313, 198)
    Me.txtSQL.TabIndex = 3
    '
    'cmdCancel
    '
    Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
    Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancel.ForeColor = System.Drawing.Color.White
    Me.cmdCancel.Location = New System.Drawing.Point(384, 303)
    Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdCancel.Size = New System.Drawing.Size(141, 31)
    Me.cmdCancel.TabIndex = 2
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = False
    '
    'cmdCreate
    '
    Me.cmdCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
    Me.cmdCreate.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdCreate.ForeColor = System.Drawing.Color.White
    Me.cmdCreate.Location = New System.Drawing.Point(186, 303)
    Me.cmdCreate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.cmdCreate.Name = "cmdCreate"
    Me.cmdCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdCreate.Size = New System.Drawing.Size(192, 31)
    Me.cmdCreate.TabIndex = 1
    Me.cmdCreate.Text = "Create"
    Me.cmdCreate.UseVisualStyleBackColor = False
    '
    'lstFields
    '
    Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lstFields.BackColor = System.Drawing.SystemColors.Window
    Me.lstFields.Cursor = System.Windows.Forms.Cursors.Default
    Me.lstFields.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lstFields.ItemHeight = 16
    Me.lstFields.Location = New System.Drawing.Point(6, 96)
    Me.lstFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.lstFields.Name = "lstFields"
    Me.lstFields.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lstFields.Size = New System.Drawing.Size(196, 196)
    Me.lstFields.TabIndex = 0
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.Color.White
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.Location = New System.Drawing.Point(211, 80)
    Me.Label3.Name = "Label3"
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(309, 21)
    Me.Label3.TabIndex = 7
    Me.Label3.Text = "Enter SQL query:"
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.White
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Location = New System.Drawing.Point(3, 80)
    Me.Label2.Name = "Label2"
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(197, 21)
    Me.Label2.TabIndex = 6
    Me.Label2.Text = "Fields"
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.White
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(9, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(197, 22)
    Me.Label1.TabIndex = 5
    Me.Label1.Text = "Tables"
    '
    'FormCustomReportItem2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(531, 342)
    Me.Controls.Add(Me.optTabSeparated)
    Me.Controls.Add(Me.optFixedLength)
    Me.Controls.Add(Me.chkShowHeader)
    Me.Controls.Add(Me.cmbTables)
    Me.Controls.Add(Me.txtSQL)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.cmdCreate)
    Me.Controls.Add(Me.lstFields)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = My.Resources.Resources.IAFormIcon
    Me.Location = New System.Drawing.Point(8, 27)
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.Name = "FormCustomReportItem2"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Create Custom Report Item"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
#End Region 
End Class
