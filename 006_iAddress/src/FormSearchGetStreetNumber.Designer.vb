<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSearchGetStreetNumber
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
	Public WithEvents txtAptPOUnit As System.Windows.Forms.TextBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents txtStreetNumber As System.Windows.Forms.TextBox
	Public WithEvents lblAptSuitePO As System.Windows.Forms.Label
	Public WithEvents lblStreetNumber As System.Windows.Forms.Label
    Public WithEvents lblStreetName As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtAptPOUnit = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.txtStreetNumber = New System.Windows.Forms.TextBox
        Me.lblAptSuitePO = New System.Windows.Forms.Label
        Me.lblStreetNumber = New System.Windows.Forms.Label
        Me.lblStreetName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtAptPOUnit
        '
        Me.txtAptPOUnit.AcceptsReturn = True
        Me.txtAptPOUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtAptPOUnit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAptPOUnit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAptPOUnit.Location = New System.Drawing.Point(345, 30)
        Me.txtAptPOUnit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAptPOUnit.MaxLength = 0
        Me.txtAptPOUnit.Name = "txtAptPOUnit"
        Me.txtAptPOUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAptPOUnit.Size = New System.Drawing.Size(103, 23)
        Me.txtAptPOUnit.TabIndex = 2
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(364, 89)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(271, 89)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(85, 31)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'txtStreetNumber
        '
        Me.txtStreetNumber.AcceptsReturn = True
        Me.txtStreetNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtStreetNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStreetNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStreetNumber.Location = New System.Drawing.Point(28, 30)
        Me.txtStreetNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtStreetNumber.MaxLength = 0
        Me.txtStreetNumber.Name = "txtStreetNumber"
        Me.txtStreetNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStreetNumber.Size = New System.Drawing.Size(94, 23)
        Me.txtStreetNumber.TabIndex = 1
        '
        'lblAptSuitePO
        '
        Me.lblAptSuitePO.BackColor = System.Drawing.Color.White
        Me.lblAptSuitePO.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAptSuitePO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAptSuitePO.Location = New System.Drawing.Point(345, 10)
        Me.lblAptSuitePO.Name = "lblAptSuitePO"
        Me.lblAptSuitePO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAptSuitePO.Size = New System.Drawing.Size(104, 21)
        Me.lblAptSuitePO.TabIndex = 6
        Me.lblAptSuitePO.Text = "Apt/Suite"
        '
        'lblStreetNumber
        '
        Me.lblStreetNumber.BackColor = System.Drawing.Color.White
        Me.lblStreetNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStreetNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStreetNumber.Location = New System.Drawing.Point(28, 10)
        Me.lblStreetNumber.Name = "lblStreetNumber"
        Me.lblStreetNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStreetNumber.Size = New System.Drawing.Size(94, 31)
        Me.lblStreetNumber.TabIndex = 5
        Me.lblStreetNumber.Text = "Street # -"
        '
        'lblStreetName
        '
        Me.lblStreetName.BackColor = System.Drawing.Color.White
        Me.lblStreetName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStreetName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStreetName.Location = New System.Drawing.Point(131, 30)
        Me.lblStreetName.Name = "lblStreetName"
        Me.lblStreetName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStreetName.Size = New System.Drawing.Size(197, 50)
        Me.lblStreetName.TabIndex = 0
        Me.lblStreetName.Text = "StreetName"
        '
        'FormSearchGetStreetNumber
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(449, 121)
        Me.Controls.Add(Me.txtAptPOUnit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.txtStreetNumber)
        Me.Controls.Add(Me.lblAptSuitePO)
        Me.Controls.Add(Me.lblStreetNumber)
        Me.Controls.Add(Me.lblStreetName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSearchGetStreetNumber"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enter Street Number/Apt Number"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
