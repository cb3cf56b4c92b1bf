<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAddress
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
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdDone As System.Windows.Forms.Button
	Public WithEvents cmdhelp As System.Windows.Forms.Button
	Public WithEvents lstFields As System.Windows.Forms.CheckedListBox
	Public WithEvents txtaddress As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdDone = New System.Windows.Forms.Button()
		Me.cmdhelp = New System.Windows.Forms.Button()
		Me.lstFields = New System.Windows.Forms.CheckedListBox()
		Me.txtaddress = New System.Windows.Forms.TextBox()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(289, 204)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(76, 50)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdDone
		'
		Me.cmdDone.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDone.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDone.ForeColor = System.Drawing.Color.White
		Me.cmdDone.Location = New System.Drawing.Point(289, 145)
		Me.cmdDone.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdDone.Name = "cmdDone"
		Me.cmdDone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDone.Size = New System.Drawing.Size(76, 50)
		Me.cmdDone.TabIndex = 3
		Me.cmdDone.Text = "&Done"
		Me.cmdDone.UseVisualStyleBackColor = False
		'
		'cmdhelp
		'
		Me.cmdhelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdhelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdhelp.ForeColor = System.Drawing.Color.White
		Me.cmdhelp.Location = New System.Drawing.Point(289, 10)
		Me.cmdhelp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdhelp.Name = "cmdhelp"
		Me.cmdhelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdhelp.Size = New System.Drawing.Size(76, 50)
		Me.cmdhelp.TabIndex = 2
		Me.cmdhelp.Text = "HELP"
		Me.cmdhelp.UseVisualStyleBackColor = False
		Me.cmdhelp.Visible = False
		'
		'lstFields
		'
		Me.lstFields.BackColor = System.Drawing.SystemColors.Window
		Me.lstFields.CheckOnClick = True
		Me.lstFields.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstFields.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstFields.Location = New System.Drawing.Point(9, 10)
		Me.lstFields.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.lstFields.Name = "lstFields"
		Me.lstFields.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstFields.Size = New System.Drawing.Size(261, 244)
		Me.lstFields.TabIndex = 0
		'
		'txtaddress
		'
		Me.txtaddress.AcceptsReturn = True
		Me.txtaddress.BackColor = System.Drawing.SystemColors.Window
		Me.txtaddress.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtaddress.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtaddress.Location = New System.Drawing.Point(9, 268)
		Me.txtaddress.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtaddress.MaxLength = 0
		Me.txtaddress.Name = "txtaddress"
		Me.txtaddress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtaddress.Size = New System.Drawing.Size(354, 23)
		Me.txtaddress.TabIndex = 1
		Me.txtaddress.TabStop = False
		'
		'FormAddress
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(370, 299)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdDone)
		Me.Controls.Add(Me.cmdhelp)
		Me.Controls.Add(Me.lstFields)
		Me.Controls.Add(Me.txtaddress)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(482, 239)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormAddress"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select Fields to Combine"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
