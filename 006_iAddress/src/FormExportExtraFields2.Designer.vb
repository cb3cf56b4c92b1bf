<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExportExtraFields2
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
    Public WithEvents cmdDeleteTemplate As System.Windows.Forms.Button
    Public WithEvents cmdSaveTemplate As System.Windows.Forms.Button
    Public WithEvents cmbGenericTemplate As System.Windows.Forms.ComboBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdClearAl As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdDone As System.Windows.Forms.Button
    Public WithEvents txtDisplay As System.Windows.Forms.TextBox
    Public WithEvents lstFields As System.Windows.Forms.CheckedListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmdDeleteTemplate = New System.Windows.Forms.Button
        Me.cmdSaveTemplate = New System.Windows.Forms.Button
        Me.cmbGenericTemplate = New System.Windows.Forms.ComboBox
        Me.cmdClearAl = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdDone = New System.Windows.Forms.Button
        Me.txtDisplay = New System.Windows.Forms.TextBox
        Me.lstFields = New System.Windows.Forms.CheckedListBox
        Me.cmdSelectAll = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.cmdDeleteTemplate)
        Me.Frame1.Controls.Add(Me.cmdSaveTemplate)
        Me.Frame1.Controls.Add(Me.cmbGenericTemplate)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(5, 398)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(345, 54)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Template"
        '
        'cmdDeleteTemplate
        '
        Me.cmdDeleteTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDeleteTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdDeleteTemplate.Location = New System.Drawing.Point(250, 20)
        Me.cmdDeleteTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDeleteTemplate.Name = "cmdDeleteTemplate"
        Me.cmdDeleteTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteTemplate.Size = New System.Drawing.Size(92, 26)
        Me.cmdDeleteTemplate.TabIndex = 8
        Me.cmdDeleteTemplate.Text = "Delete"
        Me.cmdDeleteTemplate.UseVisualStyleBackColor = False
        '
        'cmdSaveTemplate
        '
        Me.cmdSaveTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSaveTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdSaveTemplate.Location = New System.Drawing.Point(157, 20)
        Me.cmdSaveTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
        Me.cmdSaveTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveTemplate.Size = New System.Drawing.Size(91, 26)
        Me.cmdSaveTemplate.TabIndex = 7
        Me.cmdSaveTemplate.Text = "Save"
        Me.cmdSaveTemplate.UseVisualStyleBackColor = False
        '
        'cmbGenericTemplate
        '
        Me.cmbGenericTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbGenericTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGenericTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGenericTemplate.Location = New System.Drawing.Point(5, 20)
        Me.cmbGenericTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbGenericTemplate.Name = "cmbGenericTemplate"
        Me.cmbGenericTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGenericTemplate.Size = New System.Drawing.Size(152, 24)
        Me.cmbGenericTemplate.TabIndex = 6
        Me.cmbGenericTemplate.Text = "Combo1"
        '
        'cmdClearAl
        '
        Me.cmdClearAl.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClearAl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearAl.ForeColor = System.Drawing.Color.White
        Me.cmdClearAl.Location = New System.Drawing.Point(261, 68)
        Me.cmdClearAl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdClearAl.Name = "cmdClearAl"
        Me.cmdClearAl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearAl.Size = New System.Drawing.Size(76, 41)
        Me.cmdClearAl.TabIndex = 4
        Me.cmdClearAl.Text = "Clear All"
        Me.cmdClearAl.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(261, 307)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(76, 41)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdDone
        '
        Me.cmdDone.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDone.ForeColor = System.Drawing.Color.White
        Me.cmdDone.Location = New System.Drawing.Point(261, 259)
        Me.cmdDone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDone.Size = New System.Drawing.Size(76, 41)
        Me.cmdDone.TabIndex = 2
        Me.cmdDone.Text = "Done"
        Me.cmdDone.UseVisualStyleBackColor = False
        '
        'txtDisplay
        '
        Me.txtDisplay.AcceptsReturn = True
        Me.txtDisplay.BackColor = System.Drawing.SystemColors.Window
        Me.txtDisplay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDisplay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDisplay.Location = New System.Drawing.Point(9, 364)
        Me.txtDisplay.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDisplay.MaxLength = 0
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.ReadOnly = True
        Me.txtDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDisplay.Size = New System.Drawing.Size(345, 23)
        Me.txtDisplay.TabIndex = 1
        '
        'lstFields
        '
        Me.lstFields.BackColor = System.Drawing.SystemColors.Window
        Me.lstFields.CheckOnClick = True
        Me.lstFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFields.Location = New System.Drawing.Point(9, 20)
        Me.lstFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFields.Size = New System.Drawing.Size(234, 328)
        Me.lstFields.TabIndex = 0
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectAll.ForeColor = System.Drawing.Color.White
        Me.cmdSelectAll.Location = New System.Drawing.Point(261, 20)
        Me.cmdSelectAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectAll.Size = New System.Drawing.Size(76, 41)
        Me.cmdSelectAll.TabIndex = 6
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = False
        '
        'FormExportExtraFields2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(358, 457)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdClearAl)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.txtDisplay)
        Me.Controls.Add(Me.lstFields)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Global.iAddress.My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormExportExtraFields2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choose Control Fields to Export"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdSelectAll As System.Windows.Forms.Button
#End Region
End Class
