<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PrintProgressForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Percent As System.Windows.Forms.Label
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents txtProgress As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents cmdSeek As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Percent = New System.Windows.Forms.Label()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.txtProgress = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdSeek = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Percent
        '
        Me.Percent.BackColor = System.Drawing.Color.White
        Me.Percent.Cursor = System.Windows.Forms.Cursors.Default
        Me.Percent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Percent.Location = New System.Drawing.Point(120, 55)
        Me.Percent.Name = "Percent"
        Me.Percent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Percent.Size = New System.Drawing.Size(131, 22)
        Me.Percent.TabIndex = 3
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(164, 127)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(87, 29)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'txtProgress
        '
        Me.txtProgress.AcceptsReturn = True
        Me.txtProgress.BackColor = System.Drawing.SystemColors.Window
        Me.txtProgress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProgress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProgress.Location = New System.Drawing.Point(120, 20)
        Me.txtProgress.MaxLength = 0
        Me.txtProgress.Name = "txtProgress"
        Me.txtProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProgress.Size = New System.Drawing.Size(131, 23)
        Me.txtProgress.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(113, 31)
        Me.Label2.TabIndex = 0
        '
        'cmdSeek
        '
        Me.cmdSeek.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSeek.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSeek.ForeColor = System.Drawing.Color.White
        Me.cmdSeek.Location = New System.Drawing.Point(7, 127)
        Me.cmdSeek.Name = "cmdSeek"
        Me.cmdSeek.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSeek.Size = New System.Drawing.Size(87, 29)
        Me.cmdSeek.TabIndex = 8
        Me.cmdSeek.Text = "Seek"
        Me.cmdSeek.UseVisualStyleBackColor = False
        Me.cmdSeek.Visible = False
        '
        'PrintProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(258, 169)
        Me.Controls.Add(Me.cmdSeek)
        Me.Controls.Add(Me.Percent)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.txtProgress)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(121, 145)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintProgressForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Printing Progress"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
