<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExportSQL2
#Region "Windows Form Designer generated code "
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
    Public WithEvents chkDoubleQuote As System.Windows.Forms.CheckBox
    Public WithEvents optOriginal As System.Windows.Forms.RadioButton
    Public WithEvents optNumeric As System.Windows.Forms.RadioButton
    Public WithEvents optText As System.Windows.Forms.RadioButton
    Public WithEvents chkAuditLog As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _cmbDBField_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbDBField_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbDBField_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbDBField_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbDBField_1 As System.Windows.Forms.ComboBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdUpdate As System.Windows.Forms.Button
    Public WithEvents _cmbDBField_0 As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExportSQL2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.chkDoubleQuote = New System.Windows.Forms.CheckBox()
        Me.optOriginal = New System.Windows.Forms.RadioButton()
        Me.optNumeric = New System.Windows.Forms.RadioButton()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkAuditLog = New System.Windows.Forms.CheckBox()
        Me._cmbDBField_5 = New System.Windows.Forms.ComboBox()
        Me._cmbDBField_4 = New System.Windows.Forms.ComboBox()
        Me._cmbDBField_3 = New System.Windows.Forms.ComboBox()
        Me._cmbDBField_2 = New System.Windows.Forms.ComboBox()
        Me._cmbDBField_1 = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me._cmbDBField_0 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkDoubleQuote
        '
        Me.chkDoubleQuote.BackColor = System.Drawing.Color.White
        Me.chkDoubleQuote.Checked = True
        Me.chkDoubleQuote.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDoubleQuote.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDoubleQuote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDoubleQuote.Location = New System.Drawing.Point(12, 293)
        Me.chkDoubleQuote.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDoubleQuote.Name = "chkDoubleQuote"
        Me.chkDoubleQuote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDoubleQuote.Size = New System.Drawing.Size(169, 21)
        Me.chkDoubleQuote.TabIndex = 19
        Me.chkDoubleQuote.Text = "Use double quote"
        Me.chkDoubleQuote.UseVisualStyleBackColor = False
        '
        'optOriginal
        '
        Me.optOriginal.BackColor = System.Drawing.Color.White
        Me.optOriginal.Checked = True
        Me.optOriginal.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOriginal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOriginal.Location = New System.Drawing.Point(21, 42)
        Me.optOriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optOriginal.Name = "optOriginal"
        Me.optOriginal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOriginal.Size = New System.Drawing.Size(325, 21)
        Me.optOriginal.TabIndex = 18
        Me.optOriginal.TabStop = True
        Me.optOriginal.Text = "Export with original type"
        Me.optOriginal.UseVisualStyleBackColor = False
        '
        'optNumeric
        '
        Me.optNumeric.BackColor = System.Drawing.Color.White
        Me.optNumeric.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNumeric.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNumeric.Location = New System.Drawing.Point(187, 71)
        Me.optNumeric.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNumeric.Name = "optNumeric"
        Me.optNumeric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNumeric.Size = New System.Drawing.Size(159, 22)
        Me.optNumeric.TabIndex = 17
        Me.optNumeric.TabStop = True
        Me.optNumeric.Text = "Export as numeric"
        Me.optNumeric.UseVisualStyleBackColor = False
        '
        'optText
        '
        Me.optText.BackColor = System.Drawing.Color.White
        Me.optText.Cursor = System.Windows.Forms.Cursors.Default
        Me.optText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optText.Location = New System.Drawing.Point(21, 71)
        Me.optText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optText.Name = "optText"
        Me.optText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optText.Size = New System.Drawing.Size(159, 21)
        Me.optText.TabIndex = 16
        Me.optText.TabStop = True
        Me.optText.Text = "Export as text"
        Me.optText.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.chkAuditLog)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 316)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(337, 60)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Audit Log"
        '
        'chkAuditLog
        '
        Me.chkAuditLog.BackColor = System.Drawing.Color.White
        Me.chkAuditLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAuditLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAuditLog.Location = New System.Drawing.Point(19, 20)
        Me.chkAuditLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAuditLog.Name = "chkAuditLog"
        Me.chkAuditLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAuditLog.Size = New System.Drawing.Size(122, 31)
        Me.chkAuditLog.TabIndex = 15
        Me.chkAuditLog.Text = "Export Audit Log"
        Me.chkAuditLog.UseVisualStyleBackColor = False
        '
        '_cmbDBField_5
        '
        Me._cmbDBField_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDBField_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDBField_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbDBField_5.Location = New System.Drawing.Point(149, 261)
        Me._cmbDBField_5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbDBField_5.Name = "_cmbDBField_5"
        Me._cmbDBField_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDBField_5.Size = New System.Drawing.Size(197, 24)
        Me._cmbDBField_5.TabIndex = 13
        '
        '_cmbDBField_4
        '
        Me._cmbDBField_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDBField_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDBField_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbDBField_4.Location = New System.Drawing.Point(149, 221)
        Me._cmbDBField_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbDBField_4.Name = "_cmbDBField_4"
        Me._cmbDBField_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDBField_4.Size = New System.Drawing.Size(197, 24)
        Me._cmbDBField_4.TabIndex = 12
        '
        '_cmbDBField_3
        '
        Me._cmbDBField_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDBField_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDBField_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbDBField_3.Location = New System.Drawing.Point(149, 181)
        Me._cmbDBField_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbDBField_3.Name = "_cmbDBField_3"
        Me._cmbDBField_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDBField_3.Size = New System.Drawing.Size(197, 24)
        Me._cmbDBField_3.TabIndex = 11
        '
        '_cmbDBField_2
        '
        Me._cmbDBField_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDBField_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDBField_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbDBField_2.Location = New System.Drawing.Point(149, 141)
        Me._cmbDBField_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbDBField_2.Name = "_cmbDBField_2"
        Me._cmbDBField_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDBField_2.Size = New System.Drawing.Size(197, 24)
        Me._cmbDBField_2.TabIndex = 10
        '
        '_cmbDBField_1
        '
        Me._cmbDBField_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDBField_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDBField_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbDBField_1.Location = New System.Drawing.Point(149, 101)
        Me._cmbDBField_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbDBField_1.Name = "_cmbDBField_1"
        Me._cmbDBField_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDBField_1.Size = New System.Drawing.Size(197, 24)
        Me._cmbDBField_1.TabIndex = 9
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(227, 384)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(122, 31)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdate.ForeColor = System.Drawing.Color.White
        Me.cmdUpdate.Location = New System.Drawing.Point(12, 384)
        Me.cmdUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdate.Size = New System.Drawing.Size(132, 31)
        Me.cmdUpdate.TabIndex = 7
        Me.cmdUpdate.Text = "&Write Update File"
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        '_cmbDBField_0
        '
        Me._cmbDBField_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDBField_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDBField_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbDBField_0.Location = New System.Drawing.Point(149, 10)
        Me._cmbDBField_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbDBField_0.Name = "_cmbDBField_0"
        Me._cmbDBField_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDBField_0.Size = New System.Drawing.Size(197, 24)
        Me._cmbDBField_0.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(9, 181)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(113, 21)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "City"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 221)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(113, 21)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Province"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(9, 261)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(113, 21)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Postal Code"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 141)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(113, 21)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Address 2"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(113, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Address 1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 21)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Unique ID Field"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FormExportSQL2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(363, 421)
        Me.Controls.Add(Me.chkDoubleQuote)
        Me.Controls.Add(Me.optOriginal)
        Me.Controls.Add(Me.optNumeric)
        Me.Controls.Add(Me.optText)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._cmbDBField_5)
        Me.Controls.Add(Me._cmbDBField_4)
        Me.Controls.Add(Me._cmbDBField_3)
        Me.Controls.Add(Me._cmbDBField_2)
        Me.Controls.Add(Me._cmbDBField_1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me._cmbDBField_0)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(509, 398)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormExportSQL2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export SQL Updates"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
