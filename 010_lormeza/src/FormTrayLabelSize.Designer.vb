<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTrayLabelSize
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
	Public WithEvents cmdDeleteGenericTemplate As System.Windows.Forms.Button
	Public WithEvents cmdSaveGenericTemplate As System.Windows.Forms.Button
	Public WithEvents cmbGenericTemplate As System.Windows.Forms.ComboBox
	Public WithEvents cmdDMM As System.Windows.Forms.Button
	Public WithEvents picMargGuide As System.Windows.Forms.PictureBox
	Public WithEvents txtLeftOffset As System.Windows.Forms.TextBox
	Public WithEvents txtTopOffset As System.Windows.Forms.TextBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtHeight1 As System.Windows.Forms.TextBox
	Public WithEvents txtHeight2 As System.Windows.Forms.TextBox
	Public WithEvents txtLength As System.Windows.Forms.TextBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblInfo As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdDeleteGenericTemplate = New System.Windows.Forms.Button()
		Me.cmdSaveGenericTemplate = New System.Windows.Forms.Button()
		Me.cmbGenericTemplate = New System.Windows.Forms.ComboBox()
		Me.cmdDMM = New System.Windows.Forms.Button()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.picMargGuide = New System.Windows.Forms.PictureBox()
		Me.txtLeftOffset = New System.Windows.Forms.TextBox()
		Me.txtTopOffset = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.txtHeight1 = New System.Windows.Forms.TextBox()
		Me.txtHeight2 = New System.Windows.Forms.TextBox()
		Me.txtLength = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.lblInfo = New System.Windows.Forms.Label()
		Me.tmrOneTimePreview = New System.Windows.Forms.Timer(Me.components)
		Me.Frame2.SuspendLayout()
		CType(Me.picMargGuide, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdDeleteGenericTemplate
		'
		Me.cmdDeleteGenericTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDeleteGenericTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDeleteGenericTemplate.ForeColor = System.Drawing.Color.White
		Me.cmdDeleteGenericTemplate.Location = New System.Drawing.Point(448, 394)
		Me.cmdDeleteGenericTemplate.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdDeleteGenericTemplate.Name = "cmdDeleteGenericTemplate"
		Me.cmdDeleteGenericTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDeleteGenericTemplate.Size = New System.Drawing.Size(85, 31)
		Me.cmdDeleteGenericTemplate.TabIndex = 25
		Me.cmdDeleteGenericTemplate.Text = "Delete"
		Me.cmdDeleteGenericTemplate.UseVisualStyleBackColor = False
		'
		'cmdSaveGenericTemplate
		'
		Me.cmdSaveGenericTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSaveGenericTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveGenericTemplate.ForeColor = System.Drawing.Color.White
		Me.cmdSaveGenericTemplate.Location = New System.Drawing.Point(355, 394)
		Me.cmdSaveGenericTemplate.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdSaveGenericTemplate.Name = "cmdSaveGenericTemplate"
		Me.cmdSaveGenericTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveGenericTemplate.Size = New System.Drawing.Size(85, 31)
		Me.cmdSaveGenericTemplate.TabIndex = 24
		Me.cmdSaveGenericTemplate.Text = "Save"
		Me.cmdSaveGenericTemplate.UseVisualStyleBackColor = False
		'
		'cmbGenericTemplate
		'
		Me.cmbGenericTemplate.BackColor = System.Drawing.SystemColors.Window
		Me.cmbGenericTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbGenericTemplate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbGenericTemplate.Location = New System.Drawing.Point(9, 394)
		Me.cmbGenericTemplate.Margin = New System.Windows.Forms.Padding(4)
		Me.cmbGenericTemplate.Name = "cmbGenericTemplate"
		Me.cmbGenericTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbGenericTemplate.Size = New System.Drawing.Size(336, 24)
		Me.cmbGenericTemplate.TabIndex = 23
		'
		'cmdDMM
		'
		Me.cmdDMM.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDMM.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDMM.ForeColor = System.Drawing.Color.White
		Me.cmdDMM.Location = New System.Drawing.Point(9, 433)
		Me.cmdDMM.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdDMM.Name = "cmdDMM"
		Me.cmdDMM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDMM.Size = New System.Drawing.Size(113, 31)
		Me.cmdDMM.TabIndex = 22
		Me.cmdDMM.Text = "Launch DMM"
		Me.cmdDMM.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.picMargGuide)
		Me.Frame2.Controls.Add(Me.txtLeftOffset)
		Me.Frame2.Controls.Add(Me.txtTopOffset)
		Me.Frame2.Controls.Add(Me.Label11)
		Me.Frame2.Controls.Add(Me.Label10)
		Me.Frame2.Controls.Add(Me.Label6)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(233, 236)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(300, 154)
		Me.Frame2.TabIndex = 11
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Margin Offset"
		'
		'picMargGuide
		'
		Me.picMargGuide.BackColor = System.Drawing.Color.White
		Me.picMargGuide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picMargGuide.Cursor = System.Windows.Forms.Cursors.Default
		Me.picMargGuide.ForeColor = System.Drawing.Color.Black
		Me.picMargGuide.Location = New System.Drawing.Point(149, 11)
		Me.picMargGuide.Margin = New System.Windows.Forms.Padding(4)
		Me.picMargGuide.Name = "picMargGuide"
		Me.picMargGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picMargGuide.Size = New System.Drawing.Size(102, 138)
		Me.picMargGuide.TabIndex = 21
		Me.picMargGuide.TabStop = False
		'
		'txtLeftOffset
		'
		Me.txtLeftOffset.AcceptsReturn = True
		Me.txtLeftOffset.BackColor = System.Drawing.SystemColors.Window
		Me.txtLeftOffset.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLeftOffset.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLeftOffset.Location = New System.Drawing.Point(9, 89)
		Me.txtLeftOffset.Margin = New System.Windows.Forms.Padding(4)
		Me.txtLeftOffset.MaxLength = 0
		Me.txtLeftOffset.Name = "txtLeftOffset"
		Me.txtLeftOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLeftOffset.Size = New System.Drawing.Size(66, 23)
		Me.txtLeftOffset.TabIndex = 14
		'
		'txtTopOffset
		'
		Me.txtTopOffset.AcceptsReturn = True
		Me.txtTopOffset.BackColor = System.Drawing.SystemColors.Window
		Me.txtTopOffset.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTopOffset.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTopOffset.Location = New System.Drawing.Point(9, 39)
		Me.txtTopOffset.Margin = New System.Windows.Forms.Padding(4)
		Me.txtTopOffset.MaxLength = 0
		Me.txtTopOffset.Name = "txtTopOffset"
		Me.txtTopOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTopOffset.Size = New System.Drawing.Size(66, 23)
		Me.txtTopOffset.TabIndex = 12
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(84, 89)
		Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(29, 21)
		Me.Label11.TabIndex = 20
		Me.Label11.Text = "in"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(84, 39)
		Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(29, 21)
		Me.Label10.TabIndex = 19
		Me.Label10.Text = "in"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(9, 69)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(76, 21)
		Me.Label6.TabIndex = 15
		Me.Label6.Text = "Left Offset"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(9, 20)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(76, 21)
		Me.Label5.TabIndex = 13
		Me.Label5.Text = "Top Offset"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.txtHeight1)
		Me.Frame1.Controls.Add(Me.txtHeight2)
		Me.Frame1.Controls.Add(Me.txtLength)
		Me.Frame1.Controls.Add(Me.Label9)
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.Controls.Add(Me.Label7)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(4, 236)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(225, 153)
		Me.Frame1.TabIndex = 3
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Label Size"
		'
		'txtHeight1
		'
		Me.txtHeight1.AcceptsReturn = True
		Me.txtHeight1.BackColor = System.Drawing.SystemColors.Window
		Me.txtHeight1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtHeight1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtHeight1.Location = New System.Drawing.Point(9, 59)
		Me.txtHeight1.Margin = New System.Windows.Forms.Padding(4)
		Me.txtHeight1.MaxLength = 0
		Me.txtHeight1.Name = "txtHeight1"
		Me.txtHeight1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtHeight1.Size = New System.Drawing.Size(56, 23)
		Me.txtHeight1.TabIndex = 6
		'
		'txtHeight2
		'
		Me.txtHeight2.AcceptsReturn = True
		Me.txtHeight2.BackColor = System.Drawing.SystemColors.Window
		Me.txtHeight2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtHeight2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtHeight2.Location = New System.Drawing.Point(9, 108)
		Me.txtHeight2.Margin = New System.Windows.Forms.Padding(4)
		Me.txtHeight2.MaxLength = 0
		Me.txtHeight2.Name = "txtHeight2"
		Me.txtHeight2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtHeight2.Size = New System.Drawing.Size(56, 23)
		Me.txtHeight2.TabIndex = 5
		'
		'txtLength
		'
		Me.txtLength.AcceptsReturn = True
		Me.txtLength.BackColor = System.Drawing.SystemColors.Window
		Me.txtLength.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLength.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLength.Location = New System.Drawing.Point(131, 39)
		Me.txtLength.Margin = New System.Windows.Forms.Padding(4)
		Me.txtLength.MaxLength = 0
		Me.txtLength.Name = "txtLength"
		Me.txtLength.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLength.Size = New System.Drawing.Size(56, 23)
		Me.txtLength.TabIndex = 4
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(196, 39)
		Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(20, 21)
		Me.Label9.TabIndex = 18
		Me.Label9.Text = "in"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(75, 108)
		Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(29, 21)
		Me.Label8.TabIndex = 17
		Me.Label8.Text = "in"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(75, 59)
		Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(29, 21)
		Me.Label7.TabIndex = 16
		Me.Label7.Text = "in"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(9, 20)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(104, 21)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "Height:"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(9, 39)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(132, 21)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "1-Inch Labels"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(9, 89)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(132, 21)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "2-Inch Labels"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(131, 20)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(76, 31)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "Length:"
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(448, 433)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.Color.White
		Me.cmdOK.Location = New System.Drawing.Point(355, 433)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(85, 31)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'lblInfo
		'
		Me.lblInfo.BackColor = System.Drawing.SystemColors.Control
		Me.lblInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInfo.Location = New System.Drawing.Point(9, 10)
		Me.lblInfo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblInfo.Name = "lblInfo"
		Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInfo.Size = New System.Drawing.Size(524, 218)
		Me.lblInfo.TabIndex = 0
		Me.lblInfo.Text = "d. Length (parallel to printing): 3.250 inches minimum; 3.515 inches maximum."
		'
		'tmrOneTimePreview
		'
		Me.tmrOneTimePreview.Enabled = True
		Me.tmrOneTimePreview.Interval = 10
		'
		'FormTrayLabelSize
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(539, 470)
		Me.Controls.Add(Me.cmdDeleteGenericTemplate)
		Me.Controls.Add(Me.cmdSaveGenericTemplate)
		Me.Controls.Add(Me.cmbGenericTemplate)
		Me.Controls.Add(Me.cmdDMM)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblInfo)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(8, 28)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.Name = "FormTrayLabelSize"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Tray Label Sizing"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		CType(Me.picMargGuide, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tmrOneTimePreview As System.Windows.Forms.Timer
#End Region
End Class
