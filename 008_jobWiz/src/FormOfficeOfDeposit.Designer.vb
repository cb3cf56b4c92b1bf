<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormOfficeOfDeposit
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOfficeOfDeposit))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmbFilterCity = New System.Windows.Forms.ComboBox()
		Me.cmbFilterProvince = New System.Windows.Forms.ComboBox()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.lblFilterCity = New System.Windows.Forms.Label()
		Me.lblFilterProvince = New System.Windows.Forms.Label()
		Me.gridOfficeList = New System.Windows.Forms.DataGridView()
		Me.clmOutlet = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.clmAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.clmCity = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.clmProvince = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.clmPostalCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.clmOutletNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.clmMachinableSL = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.clmMachinableOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
		CType(Me.gridOfficeList, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmbFilterCity
		'
		Me.cmbFilterCity.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFilterCity.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFilterCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFilterCity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbFilterCity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFilterCity.Location = New System.Drawing.Point(187, 305)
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
		Me.cmbFilterProvince.Location = New System.Drawing.Point(9, 305)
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
		Me.cmdCancel.Location = New System.Drawing.Point(1069, 305)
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
		Me.cmdOK.Location = New System.Drawing.Point(966, 305)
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
		Me.lblFilterCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblFilterCity.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFilterCity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilterCity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilterCity.Location = New System.Drawing.Point(187, 286)
		Me.lblFilterCity.Name = "lblFilterCity"
		Me.lblFilterCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFilterCity.Size = New System.Drawing.Size(124, 21)
		Me.lblFilterCity.TabIndex = 4
		Me.lblFilterCity.Text = "City:"
		'
		'lblFilterProvince
		'
		Me.lblFilterProvince.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblFilterProvince.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFilterProvince.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFilterProvince.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFilterProvince.Location = New System.Drawing.Point(9, 286)
		Me.lblFilterProvince.Name = "lblFilterProvince"
		Me.lblFilterProvince.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFilterProvince.Size = New System.Drawing.Size(105, 21)
		Me.lblFilterProvince.TabIndex = 3
		Me.lblFilterProvince.Text = "Province:"
		'
		'gridOfficeList
		'
		Me.gridOfficeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.gridOfficeList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmOutlet, Me.clmAddress, Me.clmCity, Me.clmProvince, Me.clmPostalCode, Me.clmOutletNumber, Me.clmMachinableSL, Me.clmMachinableOS})
		Me.gridOfficeList.Location = New System.Drawing.Point(0, 0)
		Me.gridOfficeList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.gridOfficeList.MultiSelect = False
		Me.gridOfficeList.Name = "gridOfficeList"
		Me.gridOfficeList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.gridOfficeList.Size = New System.Drawing.Size(1162, 282)
		Me.gridOfficeList.TabIndex = 6
		'
		'clmOutlet
		'
		Me.clmOutlet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmOutlet.HeaderText = "Outlet"
		Me.clmOutlet.Name = "clmOutlet"
		Me.clmOutlet.ReadOnly = True
		Me.clmOutlet.Width = 67
		'
		'clmAddress
		'
		Me.clmAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmAddress.HeaderText = "Address"
		Me.clmAddress.Name = "clmAddress"
		Me.clmAddress.ReadOnly = True
		Me.clmAddress.Width = 79
		'
		'clmCity
		'
		Me.clmCity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmCity.HeaderText = "City"
		Me.clmCity.Name = "clmCity"
		Me.clmCity.ReadOnly = True
		Me.clmCity.Width = 54
		'
		'clmProvince
		'
		Me.clmProvince.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmProvince.HeaderText = "Province"
		Me.clmProvince.Name = "clmProvince"
		Me.clmProvince.ReadOnly = True
		Me.clmProvince.Width = 81
		'
		'clmPostalCode
		'
		Me.clmPostalCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmPostalCode.HeaderText = "Postal Code"
		Me.clmPostalCode.Name = "clmPostalCode"
		Me.clmPostalCode.ReadOnly = True
		Me.clmPostalCode.Width = 92
		'
		'clmOutletNumber
		'
		Me.clmOutletNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmOutletNumber.HeaderText = "Outlet Number"
		Me.clmOutletNumber.Name = "clmOutletNumber"
		Me.clmOutletNumber.ReadOnly = True
		Me.clmOutletNumber.Width = 106
		'
		'clmMachinableSL
		'
		Me.clmMachinableSL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmMachinableSL.HeaderText = "Machinable S/L"
		Me.clmMachinableSL.Name = "clmMachinableSL"
		Me.clmMachinableSL.ReadOnly = True
		Me.clmMachinableSL.Width = 110
		'
		'clmMachinableOS
		'
		Me.clmMachinableOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.clmMachinableOS.HeaderText = "Machinable O/S"
		Me.clmMachinableOS.Name = "clmMachinableOS"
		Me.clmMachinableOS.ReadOnly = True
		Me.clmMachinableOS.Width = 113
		'
		'FormOfficeOfDeposit
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(1162, 341)
		Me.Controls.Add(Me.gridOfficeList)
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
		Me.Name = "FormOfficeOfDeposit"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Offices of Deposit"
		CType(Me.gridOfficeList, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents gridOfficeList As System.Windows.Forms.DataGridView
	Friend WithEvents clmOutlet As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmAddress As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmCity As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmProvince As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmPostalCode As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmOutletNumber As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmMachinableSL As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmMachinableOS As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
