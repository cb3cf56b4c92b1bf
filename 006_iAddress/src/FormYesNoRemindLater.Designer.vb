<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormYesNoRemindLater
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmbAction As System.Windows.Forms.ComboBox
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents lblMessage As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmbAction = New System.Windows.Forms.ComboBox()
		Me.cmdOk = New System.Windows.Forms.Button()
		Me.lblMessage = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'cmbAction
		'
		Me.cmbAction.BackColor = System.Drawing.SystemColors.Window
		Me.cmbAction.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbAction.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbAction.Items.AddRange(New Object() {"Download", "Remind in a Day", "Remind in 3 Days", "Remind in 7 Days", "Remind in 30 Days"})
		Me.cmbAction.Location = New System.Drawing.Point(12, 68)
		Me.cmbAction.Margin = New System.Windows.Forms.Padding(4)
		Me.cmbAction.Name = "cmbAction"
		Me.cmbAction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbAction.Size = New System.Drawing.Size(334, 24)
		Me.cmbAction.TabIndex = 1
		'
		'cmdOk
		'
		Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOk.ForeColor = System.Drawing.Color.White
		Me.cmdOk.Location = New System.Drawing.Point(354, 65)
		Me.cmdOk.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOk.Size = New System.Drawing.Size(104, 31)
		Me.cmdOk.TabIndex = 0
		Me.cmdOk.Text = "Ok"
		Me.cmdOk.UseVisualStyleBackColor = False
		'
		'lblMessage
		'
		Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
		Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMessage.Location = New System.Drawing.Point(9, 0)
		Me.lblMessage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMessage.Size = New System.Drawing.Size(449, 60)
		Me.lblMessage.TabIndex = 2
		'
		'FormYesNoRemindLater
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(468, 103)
		Me.Controls.Add(Me.cmbAction)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.lblMessage)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormYesNoRemindLater"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "iAddress"
		Me.ResumeLayout(False)

	End Sub
End Class
