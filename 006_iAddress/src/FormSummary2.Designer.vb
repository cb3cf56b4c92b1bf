<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSummary2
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
	Public WithEvents chkDisableWindow As System.Windows.Forms.CheckBox
	Public WithEvents cmdPrintAllReports As System.Windows.Forms.Button
	Public WithEvents cmdViewUncoded As System.Windows.Forms.Button
	Public WithEvents txtTaxRate As System.Windows.Forms.TextBox
	Public WithEvents txtofficeof As System.Windows.Forms.TextBox
	Public WithEvents cmbMailOnBeHalf As System.Windows.Forms.ComboBox
	Public WithEvents txtBehalfCustomerNumber As System.Windows.Forms.TextBox
	Public WithEvents txtBehalfCustomerName As System.Windows.Forms.TextBox
	Public WithEvents txtname As System.Windows.Forms.TextBox
	Public WithEvents txtcustomernum As System.Windows.Forms.TextBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdDeleteUncoded As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdPrintFile As System.Windows.Forms.Button
	Public cmnboxOpen As System.Windows.Forms.OpenFileDialog
	Public cmnboxSave As System.Windows.Forms.SaveFileDialog
	Public cmnboxFont As System.Windows.Forms.FontDialog
	Public cmnboxColor As System.Windows.Forms.ColorDialog
	Public cmnboxPrint As System.Windows.Forms.PrintDialog
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents rtbSummary As System.Windows.Forms.RichTextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSummary2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkDisableWindow = New System.Windows.Forms.CheckBox()
		Me.cmdPrintAllReports = New System.Windows.Forms.Button()
		Me.cmdViewUncoded = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.txtTaxRate = New System.Windows.Forms.TextBox()
		Me.txtofficeof = New System.Windows.Forms.TextBox()
		Me.cmbMailOnBeHalf = New System.Windows.Forms.ComboBox()
		Me.txtBehalfCustomerNumber = New System.Windows.Forms.TextBox()
		Me.txtBehalfCustomerName = New System.Windows.Forms.TextBox()
		Me.txtname = New System.Windows.Forms.TextBox()
		Me.txtcustomernum = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.cmdDeleteUncoded = New System.Windows.Forms.Button()
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.cmdPrintFile = New System.Windows.Forms.Button()
		Me.cmnboxOpen = New System.Windows.Forms.OpenFileDialog()
		Me.cmnboxSave = New System.Windows.Forms.SaveFileDialog()
		Me.cmnboxFont = New System.Windows.Forms.FontDialog()
		Me.cmnboxColor = New System.Windows.Forms.ColorDialog()
		Me.cmnboxPrint = New System.Windows.Forms.PrintDialog()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.rtbSummary = New System.Windows.Forms.RichTextBox()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.chkDisableWindow.BackColor = System.Drawing.Color.White
		Me.chkDisableWindow.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDisableWindow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDisableWindow.Location = New System.Drawing.Point(12, 136)
        Me.chkDisableWindow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkDisableWindow.Name = "chkDisableWindow"
		Me.chkDisableWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDisableWindow.Size = New System.Drawing.Size(542, 21)
		Me.chkDisableWindow.TabIndex = 7
		Me.chkDisableWindow.Text = "Do not display this window after the sortation completes"
		Me.chkDisableWindow.UseVisualStyleBackColor = False
        Me.cmdPrintAllReports.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdPrintAllReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrintAllReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintAllReports.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrintAllReports.ForeColor = System.Drawing.Color.White
        Me.cmdPrintAllReports.Location = New System.Drawing.Point(870, 311)
        Me.cmdPrintAllReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrintAllReports.Name = "cmdPrintAllReports"
		Me.cmdPrintAllReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintAllReports.Size = New System.Drawing.Size(141, 27)
		Me.cmdPrintAllReports.TabIndex = 11
		Me.cmdPrintAllReports.Text = "Print All Reports"
		Me.cmdPrintAllReports.UseVisualStyleBackColor = False
        Me.cmdViewUncoded.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdViewUncoded.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdViewUncoded.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdViewUncoded.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdViewUncoded.ForeColor = System.Drawing.Color.White
        Me.cmdViewUncoded.Location = New System.Drawing.Point(870, 155)
        Me.cmdViewUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdViewUncoded.Name = "cmdViewUncoded"
		Me.cmdViewUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewUncoded.Size = New System.Drawing.Size(141, 32)
		Me.cmdViewUncoded.TabIndex = 8
		Me.cmdViewUncoded.Text = "&View Uncoded"
		Me.cmdViewUncoded.UseVisualStyleBackColor = False
		Me.Frame1.BackColor = System.Drawing.Color.White
		Me.Frame1.Controls.Add(Me.txtTaxRate)
		Me.Frame1.Controls.Add(Me.txtofficeof)
		Me.Frame1.Controls.Add(Me.cmbMailOnBeHalf)
		Me.Frame1.Controls.Add(Me.txtBehalfCustomerNumber)
		Me.Frame1.Controls.Add(Me.txtBehalfCustomerName)
		Me.Frame1.Controls.Add(Me.txtname)
		Me.Frame1.Controls.Add(Me.txtcustomernum)
		Me.Frame1.Controls.Add(Me.Label11)
		Me.Frame1.Controls.Add(Me.Label10)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(7, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(1014, 128)
		Me.Frame1.TabIndex = 14
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Customer Information"
		Me.txtTaxRate.AcceptsReturn = True
		Me.txtTaxRate.BackColor = System.Drawing.SystemColors.Window
		Me.txtTaxRate.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTaxRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTaxRate.Location = New System.Drawing.Point(681, 84)
        Me.txtTaxRate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTaxRate.MaxLength = 0
		Me.txtTaxRate.Name = "txtTaxRate"
		Me.txtTaxRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTaxRate.Size = New System.Drawing.Size(87, 23)
		Me.txtTaxRate.TabIndex = 6
		Me.txtofficeof.AcceptsReturn = True
		Me.txtofficeof.BackColor = System.Drawing.SystemColors.Window
		Me.txtofficeof.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtofficeof.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtofficeof.Location = New System.Drawing.Point(681, 35)
        Me.txtofficeof.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtofficeof.MaxLength = 0
		Me.txtofficeof.Name = "txtofficeof"
		Me.txtofficeof.ReadOnly = True
		Me.txtofficeof.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtofficeof.Size = New System.Drawing.Size(318, 23)
		Me.txtofficeof.TabIndex = 5
		Me.cmbMailOnBeHalf.BackColor = System.Drawing.SystemColors.Window
		Me.cmbMailOnBeHalf.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbMailOnBeHalf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMailOnBeHalf.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMailOnBeHalf.Location = New System.Drawing.Point(356, 38)
        Me.cmbMailOnBeHalf.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbMailOnBeHalf.Name = "cmbMailOnBeHalf"
		Me.cmbMailOnBeHalf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMailOnBeHalf.Size = New System.Drawing.Size(318, 24)
		Me.cmbMailOnBeHalf.TabIndex = 2
		Me.txtBehalfCustomerNumber.AcceptsReturn = True
		Me.txtBehalfCustomerNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtBehalfCustomerNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBehalfCustomerNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBehalfCustomerNumber.Location = New System.Drawing.Point(356, 84)
        Me.txtBehalfCustomerNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtBehalfCustomerNumber.MaxLength = 0
		Me.txtBehalfCustomerNumber.Name = "txtBehalfCustomerNumber"
		Me.txtBehalfCustomerNumber.ReadOnly = True
		Me.txtBehalfCustomerNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBehalfCustomerNumber.Size = New System.Drawing.Size(318, 23)
		Me.txtBehalfCustomerNumber.TabIndex = 4
		Me.txtBehalfCustomerName.AcceptsReturn = True
		Me.txtBehalfCustomerName.BackColor = System.Drawing.SystemColors.Window
		Me.txtBehalfCustomerName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBehalfCustomerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBehalfCustomerName.Location = New System.Drawing.Point(825, 84)
        Me.txtBehalfCustomerName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtBehalfCustomerName.MaxLength = 0
		Me.txtBehalfCustomerName.Name = "txtBehalfCustomerName"
		Me.txtBehalfCustomerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBehalfCustomerName.Size = New System.Drawing.Size(10, 23)
		Me.txtBehalfCustomerName.TabIndex = 19
		Me.txtBehalfCustomerName.Visible = False
		Me.txtname.AcceptsReturn = True
		Me.txtname.BackColor = System.Drawing.SystemColors.Window
		Me.txtname.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtname.Location = New System.Drawing.Point(19, 35)
        Me.txtname.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtname.MaxLength = 0
		Me.txtname.Name = "txtname"
		Me.txtname.ReadOnly = True
		Me.txtname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtname.Size = New System.Drawing.Size(320, 23)
		Me.txtname.TabIndex = 1
		Me.txtcustomernum.AcceptsReturn = True
		Me.txtcustomernum.BackColor = System.Drawing.SystemColors.Window
		Me.txtcustomernum.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtcustomernum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtcustomernum.Location = New System.Drawing.Point(19, 84)
        Me.txtcustomernum.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtcustomernum.MaxLength = 0
		Me.txtcustomernum.Name = "txtcustomernum"
		Me.txtcustomernum.ReadOnly = True
		Me.txtcustomernum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtcustomernum.Size = New System.Drawing.Size(320, 23)
		Me.txtcustomernum.TabIndex = 3
		Me.Label11.BackColor = System.Drawing.Color.White
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(780, 89)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(29, 21)
		Me.Label11.TabIndex = 22
		Me.Label11.Text = "%"
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(681, 69)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(38, 21)
		Me.Label10.TabIndex = 21
		Me.Label10.Text = "Tax at"
		Me.Label5.BackColor = System.Drawing.Color.White
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(356, 69)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(299, 21)
		Me.Label5.TabIndex = 20
		Me.Label5.Text = "Customer's CPC Number"
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(19, 20)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(299, 21)
		Me.Label1.TabIndex = 18
		Me.Label1.Text = "Customer Name (Your Company Name)"
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(356, 20)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(299, 21)
		Me.Label2.TabIndex = 17
		Me.Label2.Text = "Mailing on Behalf Of"
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(19, 69)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(299, 21)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "Customer Number (Your number)"
		Me.Label8.BackColor = System.Drawing.Color.White
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(681, 20)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(299, 21)
		Me.Label8.TabIndex = 15
		Me.Label8.Text = "Office of Deposit "
        Me.cmdDeleteUncoded.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdDeleteUncoded.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDeleteUncoded.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDeleteUncoded.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDeleteUncoded.ForeColor = System.Drawing.Color.White
        Me.cmdDeleteUncoded.Location = New System.Drawing.Point(870, 203)
        Me.cmdDeleteUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdDeleteUncoded.Name = "cmdDeleteUncoded"
		Me.cmdDeleteUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteUncoded.Size = New System.Drawing.Size(141, 32)
		Me.cmdDeleteUncoded.TabIndex = 9
		Me.cmdDeleteUncoded.Text = "&Delete Uncoded"
		Me.cmdDeleteUncoded.UseVisualStyleBackColor = False
        Me.cmdPrint.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrint.ForeColor = System.Drawing.Color.White
        Me.cmdPrint.Location = New System.Drawing.Point(870, 268)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(141, 27)
		Me.cmdPrint.TabIndex = 10
		Me.cmdPrint.Text = "&Print"
		Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrintFile.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdPrintFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrintFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrintFile.ForeColor = System.Drawing.Color.White
        Me.cmdPrintFile.Location = New System.Drawing.Point(870, 377)
        Me.cmdPrintFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrintFile.Name = "cmdPrintFile"
		Me.cmdPrintFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintFile.Size = New System.Drawing.Size(141, 27)
		Me.cmdPrintFile.TabIndex = 12
		Me.cmdPrintFile.Text = "Save to &File"
		Me.cmdPrintFile.UseVisualStyleBackColor = False
        Me.cmdCancel.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(870, 420)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(141, 27)
		Me.cmdCancel.TabIndex = 13
		Me.cmdCancel.Text = "&Close"
		Me.cmdCancel.UseVisualStyleBackColor = False
        Me.rtbSummary.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
		Me.rtbSummary.BackColor = System.Drawing.Color.White
		Me.rtbSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.rtbSummary.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbSummary.Location = New System.Drawing.Point(7, 155)
        Me.rtbSummary.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.rtbSummary.Name = "rtbSummary"
		Me.rtbSummary.ReadOnly = True
        Me.rtbSummary.Size = New System.Drawing.Size(847, 448)
		Me.rtbSummary.TabIndex = 0
		Me.rtbSummary.Text = ""
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1027, 616)
		Me.Controls.Add(rtbSummary)
		Me.Controls.Add(chkDisableWindow)
		Me.Controls.Add(cmdPrintAllReports)
		Me.Controls.Add(cmdViewUncoded)
		Me.Controls.Add(Frame1)
		Me.Controls.Add(cmdDeleteUncoded)
		Me.Controls.Add(cmdPrint)
		Me.Controls.Add(cmdPrintFile)
		Me.Controls.Add(cmdCancel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
		Me.Name = "FormSummary2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Statement of Mailing Summary"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
