<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormJobNameDate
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
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents txtJobName As System.Windows.Forms.TextBox
	Public WithEvents DTPicker As System.Windows.Forms.DateTimePicker
	Public WithEvents cmbCustomer As System.Windows.Forms.ComboBox
	Public WithEvents lblJobName As System.Windows.Forms.Label
	Public WithEvents lblMailingDate As System.Windows.Forms.Label
	Public WithEvents lblCustomer As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdBack = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.txtJobName = New System.Windows.Forms.TextBox()
		Me.DTPicker = New System.Windows.Forms.DateTimePicker()
		Me.cmbCustomer = New System.Windows.Forms.ComboBox()
		Me.lblJobName = New System.Windows.Forms.Label()
		Me.lblMailingDate = New System.Windows.Forms.Label()
		Me.lblCustomer = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'lblJobName
		'
		Me.lblJobName.Location = New System.Drawing.Point(30, 30)
		Me.lblJobName.Name = "lblJobName"
		Me.lblJobName.Size = New System.Drawing.Size(420, 21)
		Me.lblJobName.TabIndex = 6
		Me.lblJobName.Text = "Job Name"
		'
		'txtJobName
		'
		Me.txtJobName.Location = New System.Drawing.Point(30, 55)
		Me.txtJobName.MaxLength = 50
		Me.txtJobName.Name = "txtJobName"
		Me.txtJobName.Size = New System.Drawing.Size(420, 23)
		Me.txtJobName.TabIndex = 0
		'
		'lblMailingDate
		'
		Me.lblMailingDate.Location = New System.Drawing.Point(30, 100)
		Me.lblMailingDate.Name = "lblMailingDate"
		Me.lblMailingDate.Size = New System.Drawing.Size(420, 21)
		Me.lblMailingDate.TabIndex = 7
		Me.lblMailingDate.Text = "Mailing Date"
		'
		'DTPicker
		'
		Me.DTPicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
		Me.DTPicker.Location = New System.Drawing.Point(30, 125)
		Me.DTPicker.Name = "DTPicker"
		Me.DTPicker.Size = New System.Drawing.Size(200, 23)
		Me.DTPicker.TabIndex = 1
		'
		'lblCustomer
		'
		Me.lblCustomer.Location = New System.Drawing.Point(30, 170)
		Me.lblCustomer.Name = "lblCustomer"
		Me.lblCustomer.Size = New System.Drawing.Size(420, 21)
		Me.lblCustomer.TabIndex = 8
		Me.lblCustomer.Text = "Customer"
		'
		'cmbCustomer
		'
		Me.cmbCustomer.Location = New System.Drawing.Point(30, 195)
		Me.cmbCustomer.Name = "cmbCustomer"
		Me.cmbCustomer.Size = New System.Drawing.Size(420, 24)
		Me.cmbCustomer.TabIndex = 2
		'
		'cmdBack
		'
		Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(208, 375)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 4
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(299, 375)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 3
		Me.cmdNext.Text = "&Next  >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'FormJobNameDate
		'
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(484, 411)
		Me.Controls.Add(Me.lblJobName)
		Me.Controls.Add(Me.txtJobName)
		Me.Controls.Add(Me.lblMailingDate)
		Me.Controls.Add(Me.DTPicker)
		Me.Controls.Add(Me.lblCustomer)
		Me.Controls.Add(Me.cmbCustomer)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormJobNameDate"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Job Name and Date"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
