<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOfficeOfDeposit2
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
	Public WithEvents gridOfficeDeposit As System.Windows.Forms.DataGridView
	Public WithEvents cmbFilterCity As System.Windows.Forms.ComboBox
	Public WithEvents cmbFilterProvince As System.Windows.Forms.ComboBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblFilterCity As System.Windows.Forms.Label
	Public WithEvents lblFilterProvince As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOfficeOfDeposit2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.gridOfficeDeposit = New System.Windows.Forms.DataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.cmbFilterCity = New System.Windows.Forms.ComboBox()
		Me.cmbFilterProvince = New System.Windows.Forms.ComboBox()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.lblFilterCity = New System.Windows.Forms.Label()
		Me.lblFilterProvince = New System.Windows.Forms.Label()
		CType(Me.gridOfficeDeposit, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'gridOfficeDeposit
		'
		Me.gridOfficeDeposit.AllowUserToAddRows = False
		Me.gridOfficeDeposit.AllowUserToDeleteRows = False
		Me.gridOfficeDeposit.AllowUserToOrderColumns = True
		Me.gridOfficeDeposit.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.gridOfficeDeposit.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
		Me.gridOfficeDeposit.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.gridOfficeDeposit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
		Me.gridOfficeDeposit.Location = New System.Drawing.Point(0, 0)
		Me.gridOfficeDeposit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.gridOfficeDeposit.MultiSelect = False
		Me.gridOfficeDeposit.Name = "gridOfficeDeposit"
		Me.gridOfficeDeposit.RowHeadersVisible = False
		Me.gridOfficeDeposit.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
		Me.gridOfficeDeposit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.gridOfficeDeposit.Size = New System.Drawing.Size(1249, 566)
		Me.gridOfficeDeposit.TabIndex = 6
		'
		'Column1
		'
		Me.Column1.HeaderText = "Outlet Name"
		Me.Column1.Name = "Column1"
		Me.Column1.Width = 104
		'
		'Column2
		'
		Me.Column2.HeaderText = "Address"
		Me.Column2.Name = "Column2"
		Me.Column2.Width = 79
		'
		'Column3
		'
		Me.Column3.HeaderText = "City"
		Me.Column3.Name = "Column3"
		Me.Column3.Width = 54
		'
		'Column4
		'
		Me.Column4.HeaderText = "Province"
		Me.Column4.Name = "Column4"
		Me.Column4.Width = 81
		'
		'Column5
		'
		Me.Column5.HeaderText = "Postal Code"
		Me.Column5.Name = "Column5"
		'
		'Column6
		'
		Me.Column6.HeaderText = "Outlet Number"
		Me.Column6.Name = "Column6"
		Me.Column6.Width = 116
		'
		'Column7
		'
		Me.Column7.HeaderText = "Machinable S/L"
		Me.Column7.Name = "Column7"
		Me.Column7.Width = 120
		'
		'Column8
		'
		Me.Column8.HeaderText = "Machinable O/S"
		Me.Column8.Name = "Column8"
		Me.Column8.Width = 123
		'
		'cmbFilterCity
		'
		Me.cmbFilterCity.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFilterCity.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFilterCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFilterCity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbFilterCity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFilterCity.Location = New System.Drawing.Point(189, 593)
		Me.cmbFilterCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbFilterCity.Name = "cmbFilterCity"
		Me.cmbFilterCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFilterCity.Size = New System.Drawing.Size(215, 22)
		Me.cmbFilterCity.TabIndex = 5
		'
		'cmbFilterProvince
		'
		Me.cmbFilterProvince.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFilterProvince.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFilterProvince.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFilterProvince.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbFilterProvince.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFilterProvince.Location = New System.Drawing.Point(11, 593)
		Me.cmbFilterProvince.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbFilterProvince.Name = "cmbFilterProvince"
		Me.cmbFilterProvince.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFilterProvince.Size = New System.Drawing.Size(159, 22)
		Me.cmbFilterProvince.TabIndex = 2
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(1156, 584)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.Color.White
		Me.cmdOK.Location = New System.Drawing.Point(1065, 584)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(85, 31)
		Me.cmdOK.TabIndex = 0
		Me.cmdOK.Text = "&Select"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'lblFilterCity
		'
		Me.lblFilterCity.BackColor = System.Drawing.Color.White
		Me.lblFilterCity.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFilterCity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilterCity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilterCity.Location = New System.Drawing.Point(189, 573)
		Me.lblFilterCity.Name = "lblFilterCity"
		Me.lblFilterCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFilterCity.Size = New System.Drawing.Size(76, 21)
		Me.lblFilterCity.TabIndex = 4
		Me.lblFilterCity.Text = "City:"
		'
		'lblFilterProvince
		'
		Me.lblFilterProvince.BackColor = System.Drawing.Color.White
		Me.lblFilterProvince.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFilterProvince.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilterProvince.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilterProvince.Location = New System.Drawing.Point(11, 573)
		Me.lblFilterProvince.Name = "lblFilterProvince"
		Me.lblFilterProvince.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFilterProvince.Size = New System.Drawing.Size(57, 21)
		Me.lblFilterProvince.TabIndex = 3
		Me.lblFilterProvince.Text = "Province:"
		'
		'FormOfficeOfDeposit2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(1253, 622)
		Me.Controls.Add(Me.gridOfficeDeposit)
		Me.Controls.Add(Me.cmbFilterCity)
		Me.Controls.Add(Me.cmbFilterProvince)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblFilterCity)
		Me.Controls.Add(Me.lblFilterProvince)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(252, 363)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormOfficeOfDeposit2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Offices of Deposit"
		CType(Me.gridOfficeDeposit, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Column1 As DataGridViewTextBoxColumn
	Friend WithEvents Column2 As DataGridViewTextBoxColumn
	Friend WithEvents Column3 As DataGridViewTextBoxColumn
	Friend WithEvents Column4 As DataGridViewTextBoxColumn
	Friend WithEvents Column5 As DataGridViewTextBoxColumn
	Friend WithEvents Column6 As DataGridViewTextBoxColumn
	Friend WithEvents Column7 As DataGridViewTextBoxColumn
	Friend WithEvents Column8 As DataGridViewTextBoxColumn
#End Region
End Class
